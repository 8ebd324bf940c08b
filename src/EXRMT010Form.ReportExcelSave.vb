' Saves the report designer's settings into the Excel template named by lblTemplatePath. It checks
' the input first, builds the SQL and condition lists with SetSqlString, and rejects duplicate
' condition names, all before Excel is opened. It then copies grdReportExcel onto the template's
' active sheet. Next it writes an INI-style block of sections and key= rows onto a hidden "system"
' sheet, which it creates on the first save and clears on later ones. It restores the original
' sheet and saves through clsExcel.ExcelEnd. Both sheets are filled by building an Object array
' and assigning it to a Range in one step; strSet, strSetJoken and intSetJoken from SetSqlString
' are reused all the way down.
Option Explicit On

Imports System.IO

Partial Public Class EXRMT010Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every early exit resets the cursor before Exit Sub, because the wait cursor is set at the
    ''' start. Once Excel has been started there are no further exits, so the Excel session always
    ''' reaches ExcelEnd.
    ''' </summary>
    Private Sub ReportExcelSave()

        ' Any path that returns before the end must set Cursors.Default again, or the form keeps
        ' showing the wait cursor.
        Me.Cursor = Cursors.WaitCursor

        '入力チェック（帳票EXCEL情報）
        If ReportExcelSaveInputCheck() = False Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' SetSqlString fills strSet with the SQL text. The same string is later copied to the
        ' clipboard and split into the Sql1..SqlN rows of the [SQL] section.
        Dim strSet As String = ""

        'SQL文設定
        Dim strSetJoken() As String = Nothing
        Dim strSetJokenValue() As String = Nothing
        ' Assigning Nothing to an Integer gives 0, so the count starts at zero until SetSqlString
        ' sets it.
        Dim intSetJoken As Integer = Nothing

        '5.1.SQL文DISABLEを追加 START
        If SetSqlString(strSet, strSetJoken, strSetJokenValue, intSetJoken, False) = False Then
            '5.1.SQL文DISABLEを追加 END

            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        'クリップボードへコピー設定
        If InStr(StrConv(lblTemplatePath.Text, VbStrConv.Uppercase), "\\REPORTHOST.EXAMPLE") <> 0 Then
            ' The copy happens only when the uppercased template path contains the given host
            ' text. Any clipboard exception is swallowed so that it cannot stop the save. The True
            ' argument asks for the data to stay on the clipboard after the program exits.
            Try : Clipboard.SetDataObject(strSet, True) : Catch ex As Exception : End Try
        End If


        'パラメーター条件チェック
        If intSetJoken <> 0 Then
            ' Pairwise comparison of all condition names. For names A, B, A, the pair i=0, j=2
            ' matches, the message shows "A", and the method returns before Excel is started. Only
            ' the first duplicate found is reported.
            For i As Integer = 0 To intSetJoken - 1
                For j As Integer = i + 1 To intSetJoken - 1
                    If strSetJoken(i) = strSetJoken(j) Then
                        MsgBox("パラメーター条件の名称が重複しています。" & ControlChars.CrLf & strSetJoken(i), MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                Next
            Next
        End If


        '入力チェック（帳票EXCEL）
        If ReportExcelInputCheck() = False Then
            ' This check runs after the SQL and condition checks and before ExcelStart, so a
            ' failure here never leaves an Excel session open.
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        'EXCEL起動
        clsExcel.ExcelStart(lblTemplatePath.Text, False)

        '***のシートが存在するかチェック
        Dim bolSheet As Boolean = False
        ' The Excel sheet collection is 1-based. bolSheet records whether the template already has
        ' a "system" sheet from an earlier save, and that choice drives the column insert, the
        ' sheet creation and the clearing below. The name match is exact.
        For i As Integer = 1 To clsExcel.objSheets.Count
            If clsExcel.objSheets(i).Name = "system" Then
                bolSheet = True
                Exit For
            End If
        Next

        Dim strSheetName As String
        Dim intRow As Integer
        Dim intCol As Integer
        With clsExcel.objSheet
            strSheetName = .Name
            ' Only on the first save, a narrow column is inserted at A and the template's existing
            ' columns shift right. On later saves the column is already there, so it is not
            ' inserted again.
            If bolSheet = False Then
                .Columns(1).Insert(Shift:=INT_XLS_TORIGHT)    'xlToRight
                .Columns(1).ColumnWidth = 5
            End If


            '入力内容チェック
            intRow = grdReportExcel.RowCount - 1
            intCol = grdReportExcel.ColumnCount - 1
            Dim v(intRow - 1, intCol - 1) As Object
            For row1 As Integer = 1 To intRow
                For col As Integer = 1 To intCol
                    v(row1 - 1, col - 1) = grdReportExcel.Rows(row1).Cells(col).Value
                Next
            Next
            ' Assigning the whole 2D array to the range writes every cell in one call instead of
            ' one call per cell.
            .Range(.Cells(1, 1), .Cells(intRow, intCol)).Value = v
        End With


        'システム領域情報
        If bolSheet = False Then
            ' A new sheet is created only when none was found. Its name must be exactly "system"
            ' so that the lookup above finds it on the next save.
            clsExcel.objSheets.Add().Name = "system"
        End If

        ' objSheet now points at the system sheet. The original sheet's name, kept in
        ' strSheetName, is used to switch back before the workbook is saved.
        clsExcel.objSheet = clsExcel.objSheets("system")
        With clsExcel.objSheet
            If bolSheet = True Then
                ' On a re-save the old block is cleared first, so a shorter new block leaves no
                ' stale key rows behind. .Row and .Column give absolute sheet positions even when
                ' UsedRange does not start at A1.
                intRow = .UsedRange.Rows(.UsedRange.Rows.Count).Row
                intCol = .UsedRange.Columns(.UsedRange.Columns.Count).Column

                .Range(.Cells(1, 1), .Cells(intRow, intCol)).ClearContents()
            End If


            '書式設定
            .Columns(clsCommon.GetExcelColumn(1) & ":" & clsCommon.GetExcelColumn(20)).NumberFormatLocal = "@"


            ' The buffer is 65536 rows by 20 columns, matching the A:T range formatted as text
            ' above. Column 0 holds the key or section header, column 1 its value, and columns 2
            ' to 19 hold extra fields. row starts at 0 because Integer Nothing is 0.
            Dim value(65535, 19) As Object
            Dim row As Integer = Nothing


            ' Each section is a bracketed header row followed by key rows. An extra row = row + 1
            ' before the next header leaves one blank row between sections.
            value(row, 0) = "[EXCEL]"
            row = row + 1
            ' Select Case True takes the first radio button that is checked. row advances inside
            ' each Case, so the key row is completed only when one of the buttons matches.
            value(row, 0) = "Output="              '2010/02/09 帳票EXCEL情報追加
            Select Case True
                Case rdbOutput1.Checked : value(row, 1) = "1" : row = row + 1
                Case rdbOutput2.Checked : value(row, 1) = "2" : row = row + 1
                Case rdbOutput3.Checked : value(row, 1) = "3" : row = row + 1
            End Select
            value(row, 0) = "NoData="        '2010/02/09 帳票EXCEL情報追加
            Select Case True
                Case rdbNoData1.Checked : value(row, 1) = "1" : row = row + 1
                Case rdbNoData2.Checked : value(row, 1) = "2" : row = row + 1
            End Select
            value(row, 0) = "BlankRow="
            Select Case True
                ' A BlankRow or PageRow value of "0" is written when the first option is chosen.
                ' Otherwise the text box content is stored as typed.
                Case rdbBlank1.Checked : value(row, 1) = "0" : row = row + 1
                Case rdbBlank2.Checked : value(row, 1) = txtBlankRow.Text : row = row + 1
            End Select
            value(row, 0) = "PageRow="
            Select Case True
                Case rdbPage1.Checked : value(row, 1) = "0" : row = row + 1
                Case rdbPage2.Checked : value(row, 1) = txtPageRow.Text : row = row + 1
            End Select
            row = row + 1
            value(row, 0) = "[DATABASE]"
            row = row + 1
            value(row, 0) = "Database="
            Select Case True
                ' The stored database value is one of the clsDb constants, chosen from the four
                ' database radio buttons.
                Case rdbDatabase1.Checked : value(row, 1) = clsDb.STR_ORACLE : row = row + 1
                Case rdbDatabase2.Checked : value(row, 1) = clsDb.STR_SQLSERVER : row = row + 1
                Case rdbDatabase3.Checked : value(row, 1) = clsDb.STR_ACCESS : row = row + 1
                Case rdbDatabase4.Checked : value(row, 1) = clsDb.STR_CSV : row = row + 1        '2013/04/01 PrivateDBの追加
            End Select
            ' The connection fields are copied straight from the text boxes and the Access path
            ' label, one key row each.
            value(row, 0) = "ServerName="        '2010/02/09 帳票EXCEL情報追加
            value(row, 1) = txtServerName.Text
            row = row + 1
            value(row, 0) = "DatabaseName="        '2010/02/09 帳票EXCEL情報追加
            value(row, 1) = txtDatabaseName.Text
            row = row + 1
            value(row, 0) = "UserName="        '2010/02/09 帳票EXCEL情報追加
            value(row, 1) = txtUserName.Text
            row = row + 1
            value(row, 0) = "Password="        '2010/02/09 帳票EXCEL情報追加
            value(row, 1) = txtPassword.Text
            row = row + 1
            value(row, 0) = "AccessPath="
            value(row, 1) = lblAccessPath.Text
            row = row + 1
            row = row + 1
            value(row, 0) = "[SQL]"
            row = row + 1


            ' CRLF is turned into LF so that a single split on LF breaks the SQL into lines
            ' whether or not it used Windows line endings.
            strSet = Replace(strSet, vbCrLf, vbLf)
            Dim Sql() As String = strSet.Split(CChar(vbLf))
            ' SqlCount is the number of non-empty pieces, the Sql rows written below. For example,
            ' "A" & vbLf & "B" & vbLf gives 3 pieces and SqlCount 2.
            value(row, 0) = "SqlCount=" : value(row, 1) = Sql.Count(Function(s) s <> "") : row = row + 1

            ' Numbering follows intSqlCount rather than the position of the piece, so Sql1..SqlN
            ' stay contiguous and agree with SqlCount even when blank lines are skipped.
            Dim intSqlCount As Integer = 0
            For Each _Sql As String In Sql
                If _Sql <> "" Then
                    value(row, 0) = "Sql" & CStr(intSqlCount + 1) & "=" : value(row, 1) = _Sql : row = row + 1
                    intSqlCount = intSqlCount + 1
                End If
            Next

            row = row + 1
            value(row, 0) = "[JOKEN]"
            row = row + 1
            ' Each Joken row holds the condition name in column 1 and its value in column 2. These
            ' are the same arrays that were checked for duplicate names above.
            value(row, 0) = "JokenCount=" : value(row, 1) = intSetJoken : row = row + 1
            If intSetJoken <> 0 Then
                For i As Integer = 0 To intSetJoken - 1
                    value(row, 0) = "Joken" & CStr(i + 1) & "=" : value(row, 1) = strSetJoken(i) : value(row, 2) = strSetJokenValue(i) : row = row + 1
                Next
            End If

            row = row + 1
            value(row, 0) = "[INPUT]"
            row = row + 1
            ' "0" is a placeholder. It is overwritten after the scan whenever at least one input
            ' cell is found.
            value(row, 0) = "InputCount="
            value(row, 1) = "0"
            row = row + 1
            Dim saveFlg As Boolean
            Dim strInput() As String = Nothing
            Dim intInput As Integer = 0
            ' The scan starts at grid column 2, skipping the marker column. It looks for cells
            ' whose text starts with "inp" and contains both "[" and "]". Each distinct text is
            ' written once, with column 2 set to "1".
            For row1 As Integer = 1 To grdReportExcel.RowCount - 1
                For col As Integer = 2 To grdReportExcel.ColumnCount - 1
                    If Mid(grdReportExcel.Rows(row1).Cells(col).Value, 1, 3) = "inp" And _
                       InStr(grdReportExcel.Rows(row1).Cells(col).Value, "[") <> 0 And InStr(grdReportExcel.Rows(row1).Cells(col).Value, "]") <> 0 Then
                        ' strInput holds the texts already written and is searched linearly. ReDim
                        ' Preserve grows it by one element for each new text, so intInput always
                        ' equals its length.
                        saveFlg = True          'ADD 2013/06/13
                        If intInput <> 0 Then       'ADD 2013/06/13
                            For i As Integer = 0 To intInput - 1
                                If strInput(i) = grdReportExcel.Rows(row1).Cells(col).Value Then
                                    saveFlg = False
                                    Exit For
                                End If
                            Next
                        End If
                        If saveFlg = True Then
                            ReDim Preserve strInput(intInput)
                            strInput(intInput) = grdReportExcel.Rows(row1).Cells(col).Value
                            intInput = intInput + 1
                            value(row, 0) = "Input" & intInput & "=" : value(row, 1) = grdReportExcel.Rows(row1).Cells(col).Value : value(row, 2) = "1" : row = row + 1
                        End If
                    End If
                Next
            Next
            ' The InputCount row sits intInput + 1 rows above the current row. For example, with
            ' the header at row 30, three inputs at rows 31 to 33 and row now 34, the target is 34
            ' - 3 - 1 = 30.
            If intInput <> 0 Then value(row - intInput - 1, 1) = intInput

            row = row + 1
            value(row, 0) = "[ROW]"
            row = row + 1
            ' GetReportExcelRow is called for each band marker, with True for the StartRow key and
            ' False for the EndRow key. This gives 20 key rows across the ten markers.
            value(row, 0) = "RHStartRow=" : value(row, 1) = GetReportExcelRow("[RH]", True) : row = row + 1
            value(row, 0) = "RHEndRow=" : value(row, 1) = GetReportExcelRow("[RH]", False) : row = row + 1
            value(row, 0) = "PHStartRow=" : value(row, 1) = GetReportExcelRow("[PH]", True) : row = row + 1
            value(row, 0) = "PHEndRow=" : value(row, 1) = GetReportExcelRow("[PH]", False) : row = row + 1
            value(row, 0) = "GH1StartRow=" : value(row, 1) = GetReportExcelRow("[GH1]", True) : row = row + 1
            value(row, 0) = "GH1EndRow=" : value(row, 1) = GetReportExcelRow("[GH1]", False) : row = row + 1
            value(row, 0) = "GH2StartRow=" : value(row, 1) = GetReportExcelRow("[GH2]", True) : row = row + 1
            value(row, 0) = "GH2EndRow=" : value(row, 1) = GetReportExcelRow("[GH2]", False) : row = row + 1
            value(row, 0) = "GH3StartRow=" : value(row, 1) = GetReportExcelRow("[GH3]", True) : row = row + 1
            value(row, 0) = "GH3EndRow=" : value(row, 1) = GetReportExcelRow("[GH3]", False) : row = row + 1
            value(row, 0) = "DTStartRow=" : value(row, 1) = GetReportExcelRow("[DT]", True) : row = row + 1
            value(row, 0) = "DTEndRow=" : value(row, 1) = GetReportExcelRow("[DT]", False) : row = row + 1
            value(row, 0) = "GF3StartRow=" : value(row, 1) = GetReportExcelRow("[GF3]", True) : row = row + 1
            value(row, 0) = "GF3EndRow=" : value(row, 1) = GetReportExcelRow("[GF3]", False) : row = row + 1
            value(row, 0) = "GF2StartRow=" : value(row, 1) = GetReportExcelRow("[GF2]", True) : row = row + 1
            value(row, 0) = "GF2EndRow=" : value(row, 1) = GetReportExcelRow("[GF2]", False) : row = row + 1
            value(row, 0) = "GF1StartRow=" : value(row, 1) = GetReportExcelRow("[GF1]", True) : row = row + 1
            value(row, 0) = "GF1EndRow=" : value(row, 1) = GetReportExcelRow("[GF1]", False) : row = row + 1
            value(row, 0) = "RFStartRow=" : value(row, 1) = GetReportExcelRow("[RF]", True) : row = row + 1
            value(row, 0) = "RFEndRow=" : value(row, 1) = GetReportExcelRow("[RF]", False) : row = row + 1

            row = row + 1
            value(row, 0) = "[POSITION]"                 '2015/08/12 ADD START Ⅰ.2.(4)
            row = row + 1
            ' As with InputCount, this "0" is overwritten after the loop when any position is
            ' written.
            value(row, 0) = "PositionCount="
            value(row, 1) = "0"
            row = row + 1
            Dim bkNo As String = ""
            Dim no As Integer = 0
            Dim bkRow As Integer
            For row1 As Integer = 1 To grdReportExcel.RowCount - 1
                ' Rows with an empty column 1 are skipped. bkRow remembers the first grid row of
                ' each run of equal column-1 values, so column 5 holds the offset within that run.
                ' For example, with "[DT]" on rows 7 to 9, a cell at row 9, column 4 gives column
                ' 4 = "[DT]", column 5 = 2 and column 6 = 3.
                If grdReportExcel.Rows(row1).Cells(1).Value <> "" Then
                    If bkNo <> grdReportExcel.Rows(row1).Cells(1).Value Then
                        bkNo = grdReportExcel.Rows(row1).Cells(1).Value
                        bkRow = row1
                    End If
                    For col As Integer = 2 To grdReportExcel.ColumnCount - 1
                        If grdReportExcel.Rows(row1).Cells(col).Value <> "" Then
                            no = no + 1
                            value(row, 0) = "Position" & no & "=" : value(row, 1) = grdReportExcel.Rows(row1).Cells(col).Value
                            ' For "tbl" cells, strValue is the text from the first "[" onward; for
                            ' example "tbl[T.F]" gives "[T.F]". It is matched against
                            ' "[table.name]" from grdReportTable, or only "[name]" when
                            ' rdbDatabase4 is checked. The matching row index goes into column 2
                            ' and its type into column 3. When nothing matches, both columns stay
                            ' unset.
                            If Mid(grdReportExcel.Rows(row1).Cells(col).Value, 1, 3) = "tbl" And _
                               InStr(grdReportExcel.Rows(row1).Cells(col).Value, "[") <> 0 And InStr(grdReportExcel.Rows(row1).Cells(col).Value, "]") <> 0 Then
                                Dim strValue As String = Mid(grdReportExcel.Rows(row1).Cells(col).Value, InStr(grdReportExcel.Rows(row1).Cells(col).Value, "["))
                                For i As Integer = 0 To grdReportTable.Rows.Count - 1
                                    If rdbDatabase4.Checked = False Then '2013/04.01 PrivateDBのみ固定値内のテーブル見出しを[表示テーブル名.項目名]で表示する
                                        If strValue = "[" & grdReportTable.Rows(i).Cells(colReportTableName.Name).Value & "." & grdReportTable.Rows(i).Cells(colReportName.Name).Value & "]" Then
                                            value(row, 2) = i
                                            value(row, 3) = grdReportTable.Rows(i).Cells(colReportTypeKbn.Name).Value
                                            Exit For
                                        End If
                                    Else
                                        If strValue = "[" & grdReportTable.Rows(i).Cells(colReportName.Name).Value & "]" Then
                                            value(row, 2) = i
                                            value(row, 3) = grdReportTable.Rows(i).Cells(colReportTypeKbn.Name).Value
                                            Exit For
                                        End If
                                    End If
                                Next
                            Else
                                ' Cells that are not "tbl" references get empty strings in the
                                ' index and type columns, so those two fields are always present.
                                value(row, 2) = "" : value(row, 3) = ""
                            End If
                            value(row, 4) = grdReportExcel.Rows(row1).Cells(1).Value
                            value(row, 5) = row1 - bkRow
                            value(row, 6) = col - 1

                            row = row + 1
                        End If
                    Next
                End If
            Next
            ' This back-fills PositionCount, using the same offset arithmetic as InputCount: no
            ' positions plus the header row above the current row.
            If no <> 0 Then value(row - no - 1, 1) = no
            row = row + 1
            value(row, 0) = "[GROUPNAME]"        '2011/10/05 ADD
            row = row + 1
            value(row, 0) = "GroupNameCount="
            ' The count is always 3. All three GroupName key rows are written even when a combo
            ' box is empty, in which case only the key is filled.
            value(row, 1) = "3"
            row = row + 1
            value(row, 0) = "GroupName1="        '2014/07/11 ADD20140901-00013
            ' The combo text is matched to grdReportTable the same way as positions: "table.name",
            ' or just "name" when rdbDatabase4 is checked. The row index goes into column 2 and
            ' the page-key check box into column 7 as "True" or "False".
            If cboReportGroupName1.Text <> "" Then
                value(row, 1) = cboReportGroupName1.Text
                For i As Integer = 0 To grdReportTable.Rows.Count - 1
                    If rdbDatabase4.Checked = False Then
                        If cboReportGroupName1.Text = grdReportTable.Rows(i).Cells(colReportTableName.Name).Value & "." & grdReportTable.Rows(i).Cells(colReportName.Name).Value Then
                            value(row, 2) = i
                            Exit For
                        End If
                    Else
                        If cboReportGroupName1.Text = grdReportTable.Rows(i).Cells(colReportName.Name).Value Then
                            value(row, 2) = i
                            Exit For
                        End If
                    End If
                Next
                If chkReportPageKey1.Checked = True Then
                    value(row, 7) = "True"
                Else
                    value(row, 7) = "False"
                End If
            End If
            row = row + 1
            value(row, 0) = "GroupName2="
            If cboReportGroupName2.Text <> "" Then
                value(row, 1) = cboReportGroupName2.Text
                For i As Integer = 0 To grdReportTable.Rows.Count - 1
                    If rdbDatabase4.Checked = False Then
                        If cboReportGroupName2.Text = grdReportTable.Rows(i).Cells(colReportTableName.Name).Value & "." & grdReportTable.Rows(i).Cells(colReportName.Name).Value Then
                            value(row, 2) = i
                            Exit For
                        End If
                    Else
                        If cboReportGroupName2.Text = grdReportTable.Rows(i).Cells(colReportName.Name).Value Then
                            value(row, 2) = i
                            Exit For
                        End If
                    End If
                Next
                If chkReportPageKey2.Checked = True Then
                    value(row, 7) = "True"
                Else
                    value(row, 7) = "False"
                End If
            End If
            row = row + 1
            value(row, 0) = "GroupName3="
            If cboReportGroupName3.Text <> "" Then
                value(row, 1) = cboReportGroupName3.Text
                For i As Integer = 0 To grdReportTable.Rows.Count - 1
                    If rdbDatabase4.Checked = False Then
                        If cboReportGroupName3.Text = grdReportTable.Rows(i).Cells(colReportTableName.Name).Value & "." & grdReportTable.Rows(i).Cells(colReportName.Name).Value Then
                            value(row, 2) = i
                            Exit For
                        End If
                    Else
                        If cboReportGroupName3.Text = grdReportTable.Rows(i).Cells(colReportName.Name).Value Then
                            value(row, 2) = i
                            Exit For
                        End If
                    End If
                Next
                If chkReportPageKey3.Checked = True Then
                    value(row, 7) = "True"
                Else
                    value(row, 7) = "False"
                End If
            End If
            row = row + 1
            row = row + 1

            value(row, 0) = "[MAIN]"
            row = row + 1
            ' Each Field row uses a fixed column layout: 1 name, 2 type, 3 type code, 4 length, 5
            ' output flag, 6 sort number, 7 sort, then 8 to 13 as three condition mark/value
            ' pairs, and 15 the comment.
            value(row, 0) = "TableName=" : value(row, 1) = cboMainTable.Text : row = row + 1
            value(row, 0) = "FieldCount=" : value(row, 1) = grdMainTable.Rows.Count : row = row + 1
            For i As Integer = 0 To grdMainTable.RowCount - 1
                value(row, 0) = "Field" & CStr(i + 1) & "=" : value(row, 1) = grdMainTable.Rows(i).Cells(colMainName.Name).Value : value(row, 15) = grdMainTable.Rows(i).Cells(colMainComment.Name).Value : value(row, 2) = grdMainTable.Rows(i).Cells(colMainType.Name).Value : value(row, 3) = grdMainTable.Rows(i).Cells(colMainTypeKbn.Name).Value : value(row, 4) = grdMainTable.Rows(i).Cells(colMainLength.Name).Value
                If grdMainTable.Rows(i).Cells(colMainOutput.Name).Value = True Then
                    value(row, 5) = "True"
                Else
                    value(row, 5) = "False"
                End If
                ' Single quotes in the condition values are stored as double quotes; for example,
                ' 'ABC' is written as "ABC".
                value(row, 6) = grdMainTable.Rows(i).Cells(colMainSortNo.Name).Value : value(row, 7) = grdMainTable.Rows(i).Cells(colMainSort.Name).Value : value(row, 8) = grdMainTable.Rows(i).Cells(colMainJokenMark1.Name).Value : value(row, 9) = Replace(grdMainTable.Rows(i).Cells(colMainJokenValue1.Name).Value, "'", """") : value(row, 10) = grdMainTable.Rows(i).Cells(colMainJokenMark2.Name).Value : value(row, 11) = Replace(grdMainTable.Rows(i).Cells(colMainJokenValue2.Name).Value, "'", """") : value(row, 12) = grdMainTable.Rows(i).Cells(colMainJokenMark3.Name).Value : value(row, 13) = Replace(grdMainTable.Rows(i).Cells(colMainJokenValue3.Name).Value, "'", """")
                row = row + 1
            Next

            row = row + 1
            value(row, 0) = "[SUB1]"
            row = row + 1
            ' The Table rows keep table name and alias in columns 1 and 2. Column 16 holds the
            ' main table name as parent, 18 the link code and 19 the highest field index.
            value(row, 0) = "TableCount=" : value(row, 1) = grdSub1List.Rows.Count : row = row + 1
            For i As Integer = 0 To grdSub1List.RowCount - 1
                value(row, 0) = "Table" & CStr(i + 1) & "=" : value(row, 1) = grdSub1List.Rows(i).Cells(colSub1TableName.Name).Value : value(row, 2) = grdSub1List.Rows(i).Cells(colSub1TableNameAs.Name).Value : value(row, 16) = cboMainTable.Text : value(row, 18) = grdSub1List.Rows(i).Cells(colSub1LinkCode.Name).Value : value(row, 19) = grdSub1List.Rows(i).Cells(colSub1MaxArrIndex.Name).Value
                row = row + 1
            Next

            row = row + 1
            ' Each sub-table gets its own [SUB1-n] section, numbered from 1 in list order.
            ' FieldCount is MaxArrIndex + 1 because the fields run from 0 to MaxArrIndex; a value
            ' of 4 gives 5 fields.
            For i As Integer = 0 To grdSub1List.RowCount - 1
                value(row, 0) = "[SUB1-" & CStr(i + 1) & "]"
                row = row + 1
                value(row, 0) = "TableName=" : value(row, 1) = grdSub1List.Rows(i).Cells(colSub1TableName.Name).Value
                row = row + 1
                value(row, 0) = "FieldCount=" : value(row, 1) = grdSub1List.Rows(i).Cells(colSub1MaxArrIndex.Name).Value + 1
                row = row + 1


                ' intRow is reused here as the last field index. The field data come from the 2D
                ' array stored in the list row's InputData cell, read with the column positions of
                ' grdSub1Table.
                intRow = grdSub1List.Rows(i).Cells(colSub1MaxArrIndex.Name).Value
                ReDim arrSub1InputData(intRow, grdSub1Table.ColumnCount - 1)
                arrSub1InputData = grdSub1List.Rows(i).Cells(colSub1InputData.Name).Value

                For j As Integer = 0 To intRow
                    value(row, 0) = "Field" & CStr(j + 1) & "=" : value(row, 1) = arrSub1InputData(j, colSub1Name.Index)
                    value(row, 15) = arrSub1InputData(j, colSub1Comment.Index)
                    value(row, 2) = arrSub1InputData(j, colSub1Type.Index)
                    value(row, 3) = arrSub1InputData(j, colSub1TypeKbn.Index)
                    value(row, 4) = arrSub1InputData(j, colSub1Length.Index)
                    ' Unlike the main table, the output flag is copied as stored. Column 14
                    ' carries the link key, which the main table rows do not have.
                    value(row, 5) = arrSub1InputData(j, colSub1Output.Index)
                    value(row, 6) = arrSub1InputData(j, colSub1SortNo.Index)
                    value(row, 7) = arrSub1InputData(j, colSub1Sort.Index)
                    value(row, 14) = arrSub1InputData(j, colSub1LinkKey.Index)
                    value(row, 8) = arrSub1InputData(j, colSub1JokenMark1.Index)
                    value(row, 9) = Replace(arrSub1InputData(j, colSub1JokenValue1.Index), "'", """")
                    value(row, 10) = arrSub1InputData(j, colSub1JokenMark2.Index)
                    value(row, 11) = Replace(arrSub1InputData(j, colSub1JokenValue2.Index), "'", """")
                    value(row, 12) = arrSub1InputData(j, colSub1JokenMark3.Index)
                    value(row, 13) = Replace(arrSub1InputData(j, colSub1JokenValue3.Index), "'", """")
                    row = row + 1
                Next
                row = row + 1
            Next

            value(row, 0) = "[SUB2]"
            row = row + 1
            ' SUB2 rows use the same layout as SUB1, except that columns 16 and 17 hold the parent
            ' sub-table name and alias taken from the list row.
            value(row, 0) = "TableCount=" : value(row, 1) = grdSub2List.Rows.Count : row = row + 1
            For i As Integer = 0 To grdSub2List.RowCount - 1
                value(row, 0) = "Table" & CStr(i + 1) & "=" : value(row, 1) = grdSub2List.Rows(i).Cells(colSub2TableName.Name).Value : value(row, 2) = grdSub2List.Rows(i).Cells(colSub2TableNameAs.Name).Value : value(row, 16) = grdSub2List.Rows(i).Cells(colSub2Sub1TableName.Name).Value : value(row, 17) = grdSub2List.Rows(i).Cells(colSub2Sub1TableNameAs.Name).Value : value(row, 18) = grdSub2List.Rows(i).Cells(colSub2LinkCode.Name).Value : value(row, 19) = grdSub2List.Rows(i).Cells(colSub2MaxArrIndex.Name).Value
                row = row + 1
            Next

            row = row + 1
            For i As Integer = 0 To grdSub2List.RowCount - 1
                value(row, 0) = "[SUB2-" & CStr(i + 1) & "]"
                row = row + 1
                value(row, 0) = "TableName=" : value(row, 1) = grdSub2List.Rows(i).Cells(colSub2TableName.Name).Value
                row = row + 1
                value(row, 0) = "FieldCount=" : value(row, 1) = grdSub2List.Rows(i).Cells(colSub2MaxArrIndex.Name).Value + 1
                row = row + 1


                ' Field data are read from the array stored in each SUB2 list row, indexed by
                ' grdSub2Table column positions, exactly as for SUB1.
                intRow = grdSub2List.Rows(i).Cells(colSub2MaxArrIndex.Name).Value
                ReDim arrSub2InputData(intRow, grdSub2Table.ColumnCount - 1)
                arrSub2InputData = grdSub2List.Rows(i).Cells(colSub2InputData.Name).Value

                For j As Integer = 0 To intRow
                    value(row, 0) = "Field" & CStr(j + 1) & "=" : value(row, 1) = arrSub2InputData(j, colSub2Name.Index)
                    value(row, 15) = arrSub2InputData(j, colSub2Comment.Index)
                    value(row, 2) = arrSub2InputData(j, colSub2Type.Index)
                    value(row, 3) = arrSub2InputData(j, colSub2TypeKbn.Index)
                    value(row, 4) = arrSub2InputData(j, colSub2Length.Index)
                    value(row, 5) = arrSub2InputData(j, colSub2Output.Index)
                    value(row, 6) = arrSub2InputData(j, colSub2SortNo.Index)
                    value(row, 7) = arrSub2InputData(j, colSub2Sort.Index)
                    value(row, 14) = arrSub2InputData(j, colSub2LinkKey.Index)
                    value(row, 8) = arrSub2InputData(j, colSub2JokenMark1.Index)
                    value(row, 9) = Replace(arrSub2InputData(j, colSub2JokenValue1.Index), "'", """")
                    value(row, 10) = arrSub2InputData(j, colSub2JokenMark2.Index)
                    value(row, 11) = Replace(arrSub2InputData(j, colSub2JokenValue2.Index), "'", """")
                    value(row, 12) = arrSub2InputData(j, colSub2JokenMark3.Index)
                    value(row, 13) = Replace(arrSub2InputData(j, colSub2JokenValue3.Index), "'", """")
                    row = row + 1
                Next
                row = row + 1
            Next

            'システム領域設定
            .Range(.Cells(1, 1), .Cells(row + 1, 20)).Value = value
            ' The system sheet is hidden after writing, so the block stays in the workbook without
            ' being shown.
            .Visible = False
        End With


        'EXCEL終了
        clsExcel.objSheet = clsExcel.objSheets(strSheetName)
        ' The workbook is saved under the template's own directory and file name, so the template
        ' file itself is updated after the original sheet has been made current again.
        clsExcel.ExcelEnd(Path.GetDirectoryName(lblTemplatePath.Text), Path.GetFileName(lblTemplatePath.Text), False, False, False)

        ' These flags record that the template has been saved and that no unsaved changes remain.
        bolSaveFlg = True
        bolChangeFlg = False

        ' Reached only after a complete save; all failure paths reset the cursor earlier.
        Me.Cursor = Cursors.Default

    End Sub

End Class
