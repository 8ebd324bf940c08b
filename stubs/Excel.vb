' Stand-in for Excel (the host program the report jobs drive by late-bound COM), compiled in only where
' the OS is not Windows: CreateObject("Excel.Application") finds ExcelApplication by its ProgId.
' Only the members the program calls are here. Workbooks are read and written with NPOI (.xls and .xlsx);
' printing and showing a window are the printer's and screen's business: the call is only reported
' on standard error.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

Namespace Global.ExcelReportMaker.ExcelStandIn

    <ProgId("Excel.Application")>
    Public Class ExcelApplication
        Public Property Visible As Object = False
        ''' <summary>
        ''' Stored, but nothing in this stub reads it.
        ''' </summary>
        Public Property DisplayAlerts As Object = True
        Public ReadOnly Property Workbooks As New ExcelWorkbooks()
        ' Rows copied by Range.Copy, inserted by Range.Insert (Excel's copy mode).
        Friend Shared objCopied As ExcelRange

        Public Property CutCopyMode As Object
            Get
                Return objCopied IsNot Nothing
            End Get
            Set(ByVal value As Object)
                If Not CBool(value) Then objCopied = Nothing
            End Set
        End Property

        Public ReadOnly Property Version As String
            Get
                ' Always 16.0 in this stub, whereas Excel reports its own installed version.
                Return "16.0"
            End Get
        End Property

        ''' <summary>
        ''' Only ends copy mode here, whereas Excel's Quit closes the application.
        ''' </summary>
        Public Sub Quit()
            objCopied = Nothing
        End Sub
    End Class

    Public Class ExcelWorkbooks
        ' A new unsaved workbook from the template file; the file itself is not kept open.
        Public Function Add(ByVal Template As Object) As ExcelWorkbook
            Using objStream As New MemoryStream(File.ReadAllBytes(CStr(Template)))
                Return New ExcelWorkbook(WorkbookFactory.Create(objStream))
            End Using
        End Function
    End Class

    Public Class ExcelWorkbook
        Friend ReadOnly objBook As IWorkbook
        Friend ReadOnly lstSheet As New List(Of ExcelWorksheet)

        Friend Sub New(ByVal objWorkbook As IWorkbook)
            objBook = objWorkbook
            For i As Integer = 0 To objBook.NumberOfSheets - 1
                lstSheet.Add(New ExcelWorksheet(Me, objBook.GetSheetAt(i)))
            Next
        End Sub

        Public ReadOnly Property Worksheets As ExcelSheets
            Get
                Return New ExcelSheets(Me)
            End Get
        End Property

        ''' <summary>
        ''' SaveChanges is ignored and nothing is written, whereas Excel saves the workbook first
        ''' when SaveChanges is True.
        ''' </summary>
        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing)
            objBook.Close()
        End Sub
    End Class

    Public Class ExcelSheets
        Private ReadOnly objWorkbook As ExcelWorkbook

        Friend Sub New(ByVal objBook As ExcelWorkbook)
            objWorkbook = objBook
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return objWorkbook.lstSheet.Count
            End Get
        End Property

        ' By 1-based position or by name (without case).
        Default Public ReadOnly Property Item(ByVal Index As Object) As ExcelWorksheet
            Get
                If TypeOf Index Is String Then
                    ' A name that matches no sheet gives Nothing in this stub, whereas Excel
                    ' raises an error.
                    Return objWorkbook.lstSheet.Find(Function(s) String.Equals(s.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                End If
                Return objWorkbook.lstSheet(CInt(Index) - 1)
            End Get
        End Property

        Public Function Add() As ExcelWorksheet
            ' The new sheet always goes last here, whereas Excel's Add with no arguments puts it
            ' before the active sheet.
            Dim intNo As Integer = objWorkbook.lstSheet.Count + 1
            Do While objWorkbook.objBook.GetSheet("Sheet" & intNo) IsNot Nothing
                intNo += 1
            Loop
            Dim objSheet As New ExcelWorksheet(objWorkbook, objWorkbook.objBook.CreateSheet("Sheet" & intNo))
            objWorkbook.lstSheet.Add(objSheet)
            Return objSheet
        End Function
    End Class

    Public Class ExcelWorksheet
        Friend ReadOnly objWorkbook As ExcelWorkbook
        Friend ReadOnly objSheet As ISheet
        ' Manual page breaks, as "before this row" (1-based); they follow inserted and deleted rows.
        Friend ReadOnly lstBreak As New List(Of Integer)

        Friend Sub New(ByVal objBook As ExcelWorkbook, ByVal objNpoiSheet As ISheet)
            objWorkbook = objBook
            objSheet = objNpoiSheet
            For Each intRow As Integer In objSheet.RowBreaks
                lstBreak.Add(intRow + 2)
            Next
        End Sub

        Private ReadOnly Property Index As Integer
            Get
                Return objWorkbook.objBook.GetSheetIndex(objSheet)
            End Get
        End Property

        Public Property Name As String
            Get
                Return objSheet.SheetName
            End Get
            Set(ByVal value As String)
                objWorkbook.objBook.SetSheetName(Index, value)
            End Set
        End Property

        ' -1 visible, 0 hidden, 2 very hidden, as Excel's XlSheetVisibility.
        Public Property Visible As Object
            Get
                If objWorkbook.objBook.IsSheetVeryHidden(Index) Then Return 2
                Return If(objWorkbook.objBook.IsSheetHidden(Index), 0, -1)
            End Get
            Set(ByVal value As Object)
                objWorkbook.objBook.SetSheetHidden(Index, If(CInt(value) = 2, SheetState.VeryHidden, If(CBool(value), SheetState.Visible, SheetState.Hidden)))
            End Set
        End Property

        Public ReadOnly Property UsedRange As ExcelRange
            Get
                ' Starts at A1 here whatever the data, whereas Excel's UsedRange begins at the
                ' first used cell.
                Dim intLastRow As Integer = 1, intLastColumn As Integer = 1
                For Each objRow As IRow In objSheet
                    If objRow.LastCellNum > 0 Then
                        intLastRow = Math.Max(intLastRow, objRow.RowNum + 1)
                        intLastColumn = Math.Max(intLastColumn, CInt(objRow.LastCellNum))
                    End If
                Next
                Return New ExcelRange(Me, 1, 1, intLastRow, intLastColumn)
            End Get
        End Property

        Public ReadOnly Property Cells As ExcelRange
            Get
                Return New ExcelRange(Me, 1, 1, ExcelRange.MaxRow(Me), ExcelRange.MaxColumn(Me))
            End Get
        End Property

        ' Range("A1"), Range("A1:B2") or Range(cell, cell); setting it sets the range's Value.
        Public Property Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Object
            Get
                Dim objFirst As ExcelRange = If(TypeOf Cell1 Is ExcelRange, CType(Cell1, ExcelRange), ExcelRange.Parse(Me, CStr(Cell1)))
                If Cell2 Is Nothing Then Return objFirst
                Dim objLast As ExcelRange = If(TypeOf Cell2 Is ExcelRange, CType(Cell2, ExcelRange), ExcelRange.Parse(Me, CStr(Cell2)))
                Return New ExcelRange(Me, Math.Min(objFirst.intRow1, objLast.intRow1), Math.Min(objFirst.intColumn1, objLast.intColumn1), _
                                      Math.Max(objFirst.intRow2, objLast.intRow2), Math.Max(objFirst.intColumn2, objLast.intColumn2))
            End Get
            Set(ByVal value As Object)
                CType(Range(Cell1, Cell2), ExcelRange).Value = value
            End Set
        End Property

        Public ReadOnly Property Rows(Optional ByVal Index As Object = Nothing) As ExcelRange
            Get
                Return Cells.Rows(Index)
            End Get
        End Property

        Public ReadOnly Property Columns(Optional ByVal Index As Object = Nothing) As ExcelRange
            Get
                Return Cells.Columns(Index)
            End Get
        End Property

        Public ReadOnly Property PageSetup As ExcelPageSetup
            Get
                Return New ExcelPageSetup(Me)
            End Get
        End Property

        Public ReadOnly Property HPageBreaks As ExcelPageBreaks
            Get
                Return New ExcelPageBreaks(Me)
            End Get
        End Property

        ''' <summary>
        ''' Removes the sheet with no prompt, whatever DisplayAlerts holds, unlike Excel, which asks
        ''' first while alerts are on.
        ''' </summary>
        Public Sub Delete()
            objWorkbook.objBook.RemoveSheetAt(Index)
            objWorkbook.lstSheet.Remove(Me)
        End Sub

        ' Writes the whole workbook, in the format of the file it was made from.
        Public Sub SaveAs(ByVal Filename As Object)
            For Each objWorksheet As ExcelWorksheet In objWorkbook.lstSheet
                For Each intRow As Integer In objWorksheet.objSheet.RowBreaks.ToArray()
                    objWorksheet.objSheet.RemoveRowBreak(intRow)
                Next
                For Each intBefore As Integer In objWorksheet.lstBreak
                    If intBefore > 1 Then objWorksheet.objSheet.SetRowBreak(intBefore - 2)
                Next
            Next
            ' FileMode.Create overwrites an existing file with no prompt, whereas Excel asks first
            ' while DisplayAlerts is True.
            Using objStream As New FileStream(CStr(Filename), FileMode.Create)
                objWorkbook.objBook.Write(objStream, True)
            End Using
        End Sub

        Public Sub PrintOut()
            ' Only writes a line to standard error and prints nothing, unlike Excel's PrintOut.
            ' PrintPreview below likewise shows no preview.
            Console.Error.WriteLine("Excel: PrintOut " & Name)
        End Sub

        Public Sub PrintPreview()
            Console.Error.WriteLine("Excel: PrintPreview " & Name)
        End Sub
    End Class

    Public Class ExcelPageSetup
        Private ReadOnly objWorksheet As ExcelWorksheet

        Friend Sub New(ByVal objSheet As ExcelWorksheet)
            objWorksheet = objSheet
        End Sub

        Public ReadOnly Property PrintTitleRows As String
            Get
                ' Read-only in this stub, whereas Excel's PrintTitleRows can also be set.
                Dim objRows As CellRangeAddress = objWorksheet.objSheet.RepeatingRows
                If objRows Is Nothing Then Return ""
                Return "$" & (objRows.FirstRow + 1) & ":$" & (objRows.LastRow + 1)
            End Get
        End Property
    End Class

    Public Class ExcelPageBreaks
        Private ReadOnly objWorksheet As ExcelWorksheet

        Friend Sub New(ByVal objSheet As ExcelWorksheet)
            objWorksheet = objSheet
        End Sub

        Public Function Add(ByVal Before As ExcelRange) As Object
            ' Returns Nothing, whereas Excel returns the new HPageBreak.
            If Not objWorksheet.lstBreak.Contains(Before.intRow1) Then objWorksheet.lstBreak.Add(Before.intRow1)
            Return Nothing
        End Function
    End Class

    ' A rectangle of cells, 1-based, or whole rows/columns.
    Public Class ExcelRange
        Friend ReadOnly objWorksheet As ExcelWorksheet
        Friend ReadOnly intRow1, intColumn1, intRow2, intColumn2 As Integer

        Friend Sub New(ByVal objSheet As ExcelWorksheet, ByVal intR1 As Integer, ByVal intC1 As Integer, ByVal intR2 As Integer, ByVal intC2 As Integer)
            objWorksheet = objSheet
            intRow1 = intR1 : intColumn1 = intC1 : intRow2 = intR2 : intColumn2 = intC2
        End Sub

        Friend Shared Function MaxRow(ByVal objSheet As ExcelWorksheet) As Integer
            Return objSheet.objWorkbook.objBook.SpreadsheetVersion.MaxRows
        End Function

        Friend Shared Function MaxColumn(ByVal objSheet As ExcelWorksheet) As Integer
            Return objSheet.objWorkbook.objBook.SpreadsheetVersion.MaxColumns
        End Function

        ' "$C$10", "A1:B2", "3:5" or "A:T".
        Friend Shared Function Parse(ByVal objSheet As ExcelWorksheet, ByVal strAddress As String) As ExcelRange
            Dim arrPart As String() = strAddress.Replace("$", "").Split(":"c)
            Dim objFirst As Match = Regex.Match(arrPart(0), "^([A-Za-z]*)(\d*)$")
            Dim objLast As Match = Regex.Match(arrPart(arrPart.Length - 1), "^([A-Za-z]*)(\d*)$")
            Dim intR1 As Integer = If(objFirst.Groups(2).Value = "", 1, CInt(objFirst.Groups(2).Value))
            Dim intR2 As Integer = If(objLast.Groups(2).Value = "", MaxRow(objSheet), CInt(objLast.Groups(2).Value))
            Dim intC1 As Integer = If(objFirst.Groups(1).Value = "", 1, CellReference.ConvertColStringToIndex(objFirst.Groups(1).Value) + 1)
            Dim intC2 As Integer = If(objLast.Groups(1).Value = "", MaxColumn(objSheet), CellReference.ConvertColStringToIndex(objLast.Groups(1).Value) + 1)
            Return New ExcelRange(objSheet, intR1, intC1, intR2, intC2)
        End Function

        Public ReadOnly Property Row As Integer
            Get
                Return intRow1
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return intColumn1
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return (intRow2 - intRow1 + 1) * (intColumn2 - intColumn1 + 1)
            End Get
        End Property

        Public ReadOnly Property Address As String
            Get
                Dim strFirst As String = "$" & CellReference.ConvertNumToColString(intColumn1 - 1) & "$" & intRow1
                If intRow1 = intRow2 And intColumn1 = intColumn2 Then Return strFirst
                Return strFirst & ":$" & CellReference.ConvertNumToColString(intColumn2 - 1) & "$" & intRow2
            End Get
        End Property

        ' Cells(r, c), relative to the range.
        Default Public ReadOnly Property Item(ByVal RowIndex As Object, Optional ByVal ColumnIndex As Object = Nothing) As ExcelRange
            Get
                Dim intR As Integer = intRow1 + CInt(RowIndex) - 1
                Dim intC As Integer = intColumn1 + If(ColumnIndex Is Nothing, 1, CInt(ColumnIndex)) - 1
                Return New ExcelRange(objWorksheet, intR, intC, intR, intC)
            End Get
        End Property

        ' Rows(n) or Rows("a:b") of this range; Rows with no index = the range itself.
        Public ReadOnly Property Rows(Optional ByVal Index As Object = Nothing) As ExcelRange
            Get
                If Index Is Nothing Then Return Me
                Dim arrPart As String() = CStr(Index).Split(":"c)
                Return New ExcelRange(objWorksheet, intRow1 + CInt(arrPart(0)) - 1, intColumn1, intRow1 + CInt(arrPart(arrPart.Length - 1)) - 1, intColumn2)
            End Get
        End Property

        Public ReadOnly Property Columns(Optional ByVal Index As Object = Nothing) As ExcelRange
            Get
                If Index Is Nothing Then Return Me
                If TypeOf Index Is String Then
                    Dim objColumns As ExcelRange = Parse(objWorksheet, CStr(Index))
                    Return New ExcelRange(objWorksheet, intRow1, intColumn1 + objColumns.intColumn1 - 1, intRow2, intColumn1 + objColumns.intColumn2 - 1)
                End If
                Return New ExcelRange(objWorksheet, intRow1, intColumn1 + CInt(Index) - 1, intRow2, intColumn1 + CInt(Index) - 1)
            End Get
        End Property

        Private ReadOnly Property IsWholeRows As Boolean
            Get
                Return intColumn1 = 1 And intColumn2 = MaxColumn(objWorksheet)
            End Get
        End Property

        Private Function GetCell(ByVal intR As Integer, ByVal intC As Integer, ByVal bolCreate As Boolean) As ICell
            Dim objRow As IRow = objWorksheet.objSheet.GetRow(intR - 1)
            If objRow Is Nothing Then
                If Not bolCreate Then Return Nothing
                objRow = objWorksheet.objSheet.CreateRow(intR - 1)
            End If
            Dim objCell As ICell = objRow.GetCell(intC - 1)
            If objCell Is Nothing AndAlso bolCreate Then
                objCell = objRow.CreateCell(intC - 1)
                Dim objStyle As ICellStyle = objWorksheet.objSheet.GetColumnStyle(intC - 1)
                If objStyle IsNot Nothing Then objCell.CellStyle = objStyle
            End If
            Return objCell
        End Function

        ' The last row and column that hold cells, within this range.
        Private Function LastUsedRow() As Integer
            Return Math.Min(intRow2, objWorksheet.objSheet.LastRowNum + 1)
        End Function

        ' Value: a scalar for one cell, else a 1-based 2-D array (Nothing for empty cells).
        Public Property Value As Object
            Get
                If intRow1 = intRow2 And intColumn1 = intColumn2 Then Return CellValue(GetCell(intRow1, intColumn1, False))
                Dim arrValue As Array = Array.CreateInstance(GetType(Object), {intRow2 - intRow1 + 1, intColumn2 - intColumn1 + 1}, {1, 1})
                For r As Integer = intRow1 To LastUsedRow()
                    For c As Integer = intColumn1 To intColumn2
                        arrValue.SetValue(CellValue(GetCell(r, c, False)), r - intRow1 + 1, c - intColumn1 + 1)
                    Next
                Next
                Return arrValue
            End Get
            Set(ByVal value As Object)
                If TypeOf value Is Array AndAlso CType(value, Array).Rank = 2 Then
                    Dim arrValue As Array = CType(value, Array)
                    Dim intRows As Integer = Math.Min(intRow2 - intRow1 + 1, arrValue.GetLength(0))
                    Dim intColumns As Integer = Math.Min(intColumn2 - intColumn1 + 1, arrValue.GetLength(1))
                    For r As Integer = 0 To intRows - 1
                        For c As Integer = 0 To intColumns - 1
                            SetCellValue(intRow1 + r, intColumn1 + c, arrValue.GetValue(arrValue.GetLowerBound(0) + r, arrValue.GetLowerBound(1) + c))
                        Next
                    Next
                Else
                    For r As Integer = intRow1 To intRow2
                        For c As Integer = intColumn1 To intColumn2
                            SetCellValue(r, c, value)
                        Next
                    Next
                End If
            End Set
        End Property

        Private Function CellValue(ByVal objCell As ICell) As Object
            If objCell Is Nothing Then Return Nothing
            Dim intType As CellType = objCell.CellType
            If intType = CellType.Formula Then intType = objCell.CachedFormulaResultType
            Select Case intType
                Case CellType.Numeric
                    If DateUtil.IsCellDateFormatted(objCell) Then Return objCell.DateCellValue
                    Return objCell.NumericCellValue
                Case CellType.String
                    If objCell.StringCellValue = "" Then Return Nothing
                    Return objCell.StringCellValue
                Case CellType.Boolean
                    Return objCell.BooleanCellValue
                Case Else
                    Return Nothing
            End Select
        End Function

        ' As if typed: numbers, dates and True/False become values, "=" text a formula (A1 or R1C1);
        ' a text-formatted ("@") cell keeps the text; Nothing clears the cell.
        Private Sub SetCellValue(ByVal intR As Integer, ByVal intC As Integer, ByVal objValue As Object)
            If objValue Is Nothing OrElse TypeOf objValue Is DBNull Then
                Dim objOld As ICell = GetCell(intR, intC, False)
                If objOld IsNot Nothing Then objOld.SetBlank()
                Return
            End If
            Dim objCell As ICell = GetCell(intR, intC, True)
            If objCell.CellType = CellType.Formula Then objCell.SetBlank()
            Dim strValue As String = CStr(objValue)
            Dim dblValue As Double, datValue As Date, bolValue As Boolean
            If TypeOf objValue Is Date Then
                SetDate(objCell, CDate(objValue))
            ElseIf TypeOf objValue Is Boolean Then
                objCell.SetCellValue(CBool(objValue))
            ElseIf objCell.CellStyle.GetDataFormatString() = "@" OrElse strValue = "" Then
                objCell.SetCellValue(strValue)
            ElseIf strValue.StartsWith("=") Then
                Try
                    objCell.SetCellFormula(ToA1(strValue.Substring(1), intR, intC))
                Catch ex As Exception
                    objCell.SetCellValue(strValue)
                End Try
            ElseIf Double.TryParse(strValue, Globalization.NumberStyles.Float Or Globalization.NumberStyles.AllowThousands, Globalization.CultureInfo.InvariantCulture, dblValue) Then
                objCell.SetCellValue(dblValue)
            ElseIf Regex.IsMatch(strValue, "^\d{1,4}[/-]\d{1,2}([/-]\d{1,4})?( |$)") AndAlso Date.TryParse(strValue, datValue) Then
                SetDate(objCell, datValue)
            ElseIf Boolean.TryParse(strValue, bolValue) Then
                objCell.SetCellValue(bolValue)
            Else
                objCell.SetCellValue(strValue)
            End If
        End Sub

        Private Sub SetDate(ByVal objCell As ICell, ByVal datValue As Date)
            objCell.SetCellValue(datValue)
            If Not DateUtil.IsCellDateFormatted(objCell) Then
                Dim objBook As IWorkbook = objWorksheet.objWorkbook.objBook
                Dim objStyle As ICellStyle = objBook.CreateCellStyle()
                objStyle.CloneStyleFrom(objCell.CellStyle)
                objStyle.DataFormat = objBook.CreateDataFormat().GetFormat(If(datValue.TimeOfDay.Ticks = 0, "yyyy/m/d", "yyyy/m/d h:mm"))
                objCell.CellStyle = objStyle
            End If
        End Sub

        ' Formulas as R1C1 text ("" for empty cells, constants as text).
        Public ReadOnly Property FormulaR1C1 As Object
            Get
                Dim arrValue As Array = Array.CreateInstance(GetType(Object), {intRow2 - intRow1 + 1, intColumn2 - intColumn1 + 1}, {1, 1})
                For r As Integer = intRow1 To intRow2
                    For c As Integer = intColumn1 To intColumn2
                        Dim objCell As ICell = GetCell(r, c, False)
                        Dim strValue As String = ""
                        If objCell IsNot Nothing Then
                            If objCell.CellType = CellType.Formula Then
                                strValue = "=" & ToR1C1(objCell.CellFormula, r, c)
                            Else
                                Dim objValue As Object = CellValue(objCell)
                                If objValue IsNot Nothing Then strValue = CStr(If(TypeOf objValue Is Date, objCell.NumericCellValue, objValue))
                            End If
                        End If
                        arrValue.SetValue(strValue, r - intRow1 + 1, c - intColumn1 + 1)
                    Next
                Next
                If arrValue.Length = 1 Then Return arrValue.GetValue(1, 1)
                Return arrValue
            End Get
        End Property

        Private Const STR_A1 As String = "(?<![\w.$:!""'])(\$?)([A-Z]{1,3})(\$?)(\d+)(?![\w(!])"
        Private Const STR_R1C1 As String = "(?<![\w.])R(\[-?\d+\]|\d*)C(\[-?\d+\]|\d*)(?![\w(])"

        Private Shared Function ToR1C1(ByVal strFormula As String, ByVal intR As Integer, ByVal intC As Integer) As String
            Return Regex.Replace(strFormula, STR_A1, Function(m)
                Dim intRow As Integer = CInt(m.Groups(4).Value), intColumn As Integer = CellReference.ConvertColStringToIndex(m.Groups(2).Value) + 1
                Return "R" & If(m.Groups(3).Value = "$", CStr(intRow), If(intRow = intR, "", "[" & (intRow - intR) & "]")) & _
                       "C" & If(m.Groups(1).Value = "$", CStr(intColumn), If(intColumn = intC, "", "[" & (intColumn - intC) & "]"))
            End Function)
        End Function

        Private Shared Function ToA1(ByVal strFormula As String, ByVal intR As Integer, ByVal intC As Integer) As String
            Return Regex.Replace(strFormula, STR_R1C1, Function(m)
                Dim strRow As String = m.Groups(1).Value, strColumn As String = m.Groups(2).Value
                Dim intRow As Integer = If(strRow = "", intR, If(strRow.StartsWith("["), intR + CInt(strRow.Trim("["c, "]"c)), CInt(strRow)))
                Dim intColumn As Integer = If(strColumn = "", intC, If(strColumn.StartsWith("["), intC + CInt(strColumn.Trim("["c, "]"c)), CInt(strColumn)))
                Return If(strColumn <> "" And Not strColumn.StartsWith("["), "$", "") & CellReference.ConvertNumToColString(intColumn - 1) & _
                       If(strRow <> "" And Not strRow.StartsWith("["), "$", "") & intRow
            End Function)
        End Function

        Public Sub ClearContents()
            For r As Integer = intRow1 To LastUsedRow()
                For c As Integer = intColumn1 To intColumn2
                    Dim objCell As ICell = GetCell(r, c, False)
                    If objCell IsNot Nothing Then objCell.SetBlank()
                Next
            Next
        End Sub

        Public WriteOnly Property NumberFormatLocal As Object
            Set(ByVal value As Object)
                ' Only sets the default style of the range's columns, up to the first 256. Cells
                ' that already exist keep their format, and there is no getter, whereas Excel
                ' formats every cell in the range and can read the format back.
                Dim objBook As IWorkbook = objWorksheet.objWorkbook.objBook
                Dim objStyle As ICellStyle = objBook.CreateCellStyle()
                objStyle.DataFormat = objBook.CreateDataFormat().GetFormat(CStr(value))
                For c As Integer = intColumn1 To Math.Min(intColumn2, 256)
                    objWorksheet.objSheet.SetDefaultColumnStyle(c - 1, objStyle)
                Next
            End Set
        End Property

        Public Property ColumnWidth As Object
            Get
                Return objWorksheet.objSheet.GetColumnWidth(intColumn1 - 1) / 256
            End Get
            Set(ByVal value As Object)
                For c As Integer = intColumn1 To intColumn2
                    objWorksheet.objSheet.SetColumnWidth(c - 1, CInt(CDbl(value) * 256))
                Next
            End Set
        End Property

        Public Sub Copy()
            ExcelApplication.objCopied = Me
        End Sub

        ' Rows: the copied rows (or as many blank rows) go in here and the rows below move down.
        ' Columns: blank columns go in here and the cells move right.
        Public Sub Insert(Optional ByVal Shift As Object = Nothing)
            ' Shift is ignored: any range that is not whole rows is handled as whole columns
            ' across every row, whereas Excel moves only the range's cells, right or down as Shift
            ' says.
            Dim objSheet As ISheet = objWorksheet.objSheet
            If IsWholeRows Then
                Dim objSource As ExcelRange = ExcelApplication.objCopied
                Dim intCount As Integer = If(objSource Is Nothing, intRow2 - intRow1 + 1, objSource.intRow2 - objSource.intRow1 + 1)
                If intRow1 - 1 <= objSheet.LastRowNum Then objSheet.ShiftRows(intRow1 - 1, objSheet.LastRowNum, intCount, True, False)
                For i As Integer = 0 To objWorksheet.lstBreak.Count - 1
                    If objWorksheet.lstBreak(i) >= intRow1 Then objWorksheet.lstBreak(i) += intCount
                Next
                If objSource Is Nothing Then Return
                Dim intFrom As Integer = objSource.intRow1 + If(objSource.intRow1 >= intRow1, intCount, 0)
                For i As Integer = 0 To intCount - 1
                    Dim objFrom As IRow = objSource.objWorksheet.objSheet.GetRow(intFrom + i - 1)
                    If objFrom Is Nothing Then Continue For
                    Dim objTo As IRow = If(objSheet.GetRow(intRow1 + i - 1), objSheet.CreateRow(intRow1 + i - 1))
                    objTo.Height = objFrom.Height
                    For Each objCell As ICell In objFrom.Cells
                        CopyCell(objCell, objTo.CreateCell(objCell.ColumnIndex))
                    Next
                Next
            Else
                Dim intCount As Integer = intColumn2 - intColumn1 + 1
                For Each objRow As IRow In objSheet
                    For c As Integer = objRow.LastCellNum - 1 To intColumn1 - 1 Step -1
                        MoveCell(objRow, c, c + intCount)
                    Next
                Next
                For c As Integer = 254 - intCount To intColumn1 - 1 Step -1
                    objSheet.SetColumnWidth(c + intCount, objSheet.GetColumnWidth(c))
                Next
            End If
        End Sub

        Public Sub Delete()
            Dim objSheet As ISheet = objWorksheet.objSheet
            ' As in Insert, a range that is not whole rows removes whole columns in every row,
            ' whereas Excel shifts only the range's cells.
            If IsWholeRows Then
                Dim intCount As Integer = intRow2 - intRow1 + 1
                For r As Integer = intRow1 To Math.Min(intRow2, objSheet.LastRowNum + 1)
                    Dim objRow As IRow = objSheet.GetRow(r - 1)
                    If objRow IsNot Nothing Then objSheet.RemoveRow(objRow)
                Next
                If intRow2 <= objSheet.LastRowNum Then objSheet.ShiftRows(intRow2, objSheet.LastRowNum, -intCount, True, False)
                objWorksheet.lstBreak.RemoveAll(Function(b) b >= intRow1 And b <= intRow2)
                For i As Integer = 0 To objWorksheet.lstBreak.Count - 1
                    If objWorksheet.lstBreak(i) > intRow2 Then objWorksheet.lstBreak(i) -= intCount
                Next
            Else
                Dim intCount As Integer = intColumn2 - intColumn1 + 1
                For Each objRow As IRow In objSheet
                    Dim intLast As Integer = objRow.LastCellNum
                    For c As Integer = intColumn1 - 1 To intLast - 1
                        MoveCell(objRow, c + intCount, c)
                    Next
                Next
                For c As Integer = intColumn1 - 1 To 254 - intCount
                    objSheet.SetColumnWidth(c, objSheet.GetColumnWidth(c + intCount))
                Next
            End If
        End Sub

        Private Shared Sub MoveCell(ByVal objRow As IRow, ByVal intFrom As Integer, ByVal intTo As Integer)
            Dim objFrom As ICell = objRow.GetCell(intFrom)
            Dim objTo As ICell = objRow.GetCell(intTo)
            If objTo IsNot Nothing Then objRow.RemoveCell(objTo)
            If objFrom Is Nothing Then Return
            CopyCell(objFrom, objRow.CreateCell(intTo))
            objRow.RemoveCell(objFrom)
        End Sub

        Private Shared Sub CopyCell(ByVal objFrom As ICell, ByVal objTo As ICell)
            objTo.CellStyle = objFrom.CellStyle
            Select Case objFrom.CellType
                ' The formula text is copied unchanged, whereas Excel shifts relative references
                ' when copied rows are inserted.
                Case CellType.Formula : objTo.SetCellFormula(objFrom.CellFormula)
                Case CellType.Numeric : objTo.SetCellValue(objFrom.NumericCellValue)
                Case CellType.String : objTo.SetCellValue(objFrom.RichStringCellValue)
                Case CellType.Boolean : objTo.SetCellValue(objFrom.BooleanCellValue)
            End Select
        End Sub

        ' The first cell (by rows, after the top-left one) whose text holds What, without case.
        Public Function Find(ByVal What As Object) As ExcelRange
            strFindWhat = CStr(What)
            Return FindFrom(intRow1, intColumn1)
        End Function

        Public Function FindNext(Optional ByVal After As Object = Nothing) As ExcelRange
            Dim objAfter As ExcelRange = CType(After, ExcelRange)
            ' With no After, objAfter is Nothing and this line fails, whereas Excel carries on
            ' from the cell found by the last Find.
            Return FindFrom(objAfter.intRow1, objAfter.intColumn1)
        End Function

        Private Shared strFindWhat As String

        Private Function FindFrom(ByVal intAfterRow As Integer, ByVal intAfterColumn As Integer) As ExcelRange
            Dim lstFound As New List(Of ExcelRange)
            For Each objRow As IRow In objWorksheet.objSheet
                For Each objCell As ICell In objRow.Cells
                    Dim r As Integer = objRow.RowNum + 1, c As Integer = objCell.ColumnIndex + 1
                    If r < intRow1 Or r > intRow2 Or c < intColumn1 Or c > intColumn2 Then Continue For
                    Dim strText As String = If(objCell.CellType = CellType.Formula, objCell.CellFormula, CStr(If(CellValue(objCell), "")))
                    If strText.IndexOf(strFindWhat, StringComparison.OrdinalIgnoreCase) >= 0 Then lstFound.Add(New ExcelRange(objWorksheet, r, c, r, c))
                Next
            Next
            If lstFound.Count = 0 Then Return Nothing
            Dim objNext As ExcelRange = lstFound.Find(Function(f) f.intRow1 > intAfterRow Or (f.intRow1 = intAfterRow And f.intColumn1 > intAfterColumn))
            Return If(objNext, lstFound(0))
        End Function
    End Class

End Namespace
