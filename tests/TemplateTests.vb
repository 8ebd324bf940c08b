Imports System.IO
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel

' Templates and reports: a layout workbook is designed in 帳票設定 (open, row markers, group item,
' Excel保存), then chosen in the main window and output as a report with the Access data.
Public Class TemplateTests

    ''' <summary>
    ''' Designed templates, keyed by source kind and condition column, shared across the class so
    ''' each variant is designed once per process.
    ''' </summary>
    Private Shared ReadOnly dicTemplate As New Dictionary(Of String, String)

    ' The layout as a user would type it: title, headings, a group header per customer,
    ' a detail row per order, the customer's total, and an input item in the footer.
    Public Shared Function MakeLayout(ByVal strFile As String) As String
        ' Row r of arrRow becomes sheet row r, and entry c becomes cell c. Empty strings create no
        ' cell, so the detail row's first column is left blank.
        Dim objBook As New XSSFWorkbook()
        Dim objSheet As ISheet = objBook.CreateSheet("売上")
        Dim arrRow As String()() = {
            New String() {"売上一覧"},
            New String() {"得意先", "受注No", "金額"},
            New String() {"tbl[ORDERS.CUST_CD]"},
            New String() {"", "tbl[ORDERS.ORDER_NO]", "tbl[ORDERS.AMOUNT]"},
            New String() {"小計", "tbl件数[ORDERS.ORDER_NO]", "tbl合計[ORDERS.AMOUNT]"},
            New String() {"担当", "inp[担当者]"}}
        For r As Integer = 0 To arrRow.Length - 1
            ' GetRow returns Nothing for a row not yet created, and only then is the row created.
            Dim objRow As IRow = If(objSheet.GetRow(r), objSheet.CreateRow(r))
            For c As Integer = 0 To arrRow(r).Length - 1
                If arrRow(r)(c) <> "" Then objRow.CreateCell(c).SetCellValue(arrRow(r)(c))
            Next
        Next
        ' FileMode.Create overwrites any file already at that path.
        Using objStream As New FileStream(strFile, FileMode.Create)
            objBook.Write(objStream)
        End Using
        Return strFile
    End Function

    Public Shared Function OpenBook(ByVal strFile As String) As IWorkbook
        ' The workbook is built from the bytes in memory, and File.ReadAllBytes has already closed
        ' the file.
        Using objStream As New MemoryStream(File.ReadAllBytes(strFile))
            Return WorkbookFactory.Create(objStream)
        End Using
    End Function

    Public Shared Function Text(ByVal objSheet As ISheet, ByVal intRow As Integer, ByVal intColumn As Integer) As String
        ' Row and column are 1-based, as in Excel, so Text(sheet, 1, 1) is A1. A missing row or
        ' cell gives "".
        Dim objCell As ICell = objSheet.GetRow(intRow - 1)?.GetCell(intColumn - 1)
        If objCell Is Nothing Then Return ""
        ' Numeric cells go through Double.ToString, so a count of 1 reads "1".
        If objCell.CellType = CellType.Numeric Then Return objCell.NumericCellValue.ToString()
        Return objCell.ToString()
    End Function

    ' Row markers through 行設定, as the user picks rows and a marker.
    Private Shared Sub SetRows(ByVal frmDesigner As EXRMT010Form, ByVal intStart As Integer, ByVal intEnd As Integer, ByVal strMarker As String)
        ' The rows are typed as text, and the marker is chosen by its value.
        frmDesigner.txtReportStartRow.Text = CStr(intStart)
        frmDesigner.txtReportEndRow.Text = CStr(intEnd)
        frmDesigner.cboReportRowSetup.SelectedValue = strMarker
        ' Any dialog shown during the row setup fails the test, because the collected list must be
        ' empty.
        Assert.Empty(WithDialogs(Sub(f)
                                 End Sub, Sub() CallPrivate(frmDesigner, "ReportRowSetup")))
    End Sub

    ' 帳票設定 from the start: open the layout, connect, choose the fields (grouped by customer, a
    ' new page each, in order), mark the rows (markRows), save.
    Private Shared Sub Design(ByVal strFile As String, ByVal intKind As SourceKind, ByVal markRows As Action(Of EXRMT010Form),
                              Optional ByVal strJokenColumn As String = "", Optional ByVal strMark As String = "", Optional ByVal strValue As String = "")
        Dim frmDesigner As EXRMT010Form = OpenDesigner(strFile)
        Try
            Connect(frmDesigner, intKind, MakeSource(intKind))
            ' The three columns are output, with the optional condition column, mark and value
            ' passed through.
            SetMainTable(frmDesigner, "ORDERS", {"CUST_CD", "ORDER_NO", "AMOUNT"}, strJokenColumn, strMark, strValue)
            ' Sorts by customer first, then by order number.
            GridRow(frmDesigner.grdMainTable, "colMainName", "CUST_CD").Cells("colMainSortNo").Value = "1"
            GridRow(frmDesigner.grdMainTable, "colMainName", "ORDER_NO").Cells("colMainSortNo").Value = "2"
            frmDesigner.tabTableInfo.SelectedTab = frmDesigner.tabReport
            ' Group item 1 is the customer, with a new page at each change of customer.
            frmDesigner.cboReportGroupName1.Text = "ORDERS.CUST_CD"
            frmDesigner.chkReportPageKey1.Checked = True
            markRows(frmDesigner)
            Dim lstMessage As List(Of String) = WithDialogs(Sub(f)
                                                            End Sub, Sub() CallPrivate(frmDesigner, "ReportExcelSave"))
            ' The save has succeeded only if bolSaveFlg is set. Otherwise, the messages shown
            ' become the failure text.
            Assert.True(CBool(Field(frmDesigner, "bolSaveFlg")), String.Join(" / ", lstMessage))
        Finally
            CloseDesigner(frmDesigner)
        End Try
    End Sub

    ' The sales list, its condition a parameter: by default 開始日, the first order date.
    Public Shared Function DesignedTemplate(Optional ByVal intKind As SourceKind = SourceKind.Access, Optional ByVal strJokenColumn As String = "ORDER_DATE",
                                            Optional ByVal strMark As String = ">=", Optional ByVal strValue As String = "[※開始日]") As String
        ' Access with the default column gives the key "", so the file is 売上一覧.xlsx. Another kind
        ' adds CStr of the kind, and another column adds "_" and the column name, so Access with
        ' CUST_CD gives 売上一覧_CUST_CD.xlsx.
        Dim strKey As String = If(intKind = SourceKind.Access, "", CStr(intKind)) & If(strJokenColumn = "ORDER_DATE", "", "_" & strJokenColumn)
        ' The key leaves out strMark and strValue. A later call with the same kind and column
        ' therefore gets the template stored first.
        If dicTemplate.ContainsKey(strKey) Then Return dicTemplate(strKey)
        Dim strFile As String = MakeLayout(Path.Combine(TemplateFolder, "売上一覧" & strKey & ".xlsx"))
        Design(strFile, intKind, Sub(f)
                                     ' The title and headings, the customer row, the order row,
                                     ' the total and the footer each get their marker, in
                                     ' MakeLayout's row order.
                                     SetRows(f, 1, 2, "[RH]")
                                     SetRows(f, 3, 3, "[GH1]")
                                     SetRows(f, 4, 4, "[DT]")
                                     SetRows(f, 5, 5, "[GF1]")
                                     SetRows(f, 6, 6, "[RF]")
                                 End Sub, strJokenColumn, strMark, strValue)
        ' A template is cached only after Design's save assertion has passed.
        dicTemplate(strKey) = strFile
        Return strFile
    End Function

    Private Shared Function SystemValue(ByVal objSheet As ISheet, ByVal strKey As String) As String
        ' Scans column A for the key, including its "=", and returns column B of that row, or
        ' Nothing if the key is absent.
        For r As Integer = 0 To objSheet.LastRowNum
            If Text(objSheet, r + 1, 1) = strKey Then Return Text(objSheet, r + 1, 2)
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub Job_SaveTemplate_WritesMarkersAndTheHiddenSystemSheet()
        Dim objBook As IWorkbook = OpenBook(DesignedTemplate())
        Dim objLayout As ISheet = objBook.GetSheet("売上")
        ' Saving puts the marker in column A and moves the layout one column right, so the title
        ' typed in A1 is now in B1.
        Assert.Equal("[RH]", Text(objLayout, 1, 1))
        Assert.Equal("売上一覧", Text(objLayout, 1, 2))
        Assert.Equal("[GF1]", Text(objLayout, 5, 1))
        Dim objSystem As ISheet = objBook.GetSheet("system")
        Assert.True(objBook.IsSheetHidden(objBook.GetSheetIndex(objSystem)))
        ' Start and end rows for each marker. The marker this layout does not use has 0 for both.
        Assert.Equal({"1", "2", "0", "0", "3", "3", "4", "4", "5", "5", "6", "6"},
                     {"RHStartRow=", "RHEndRow=", "PHStartRow=", "PHEndRow=", "GH1StartRow=", "GH1EndRow=", "DTStartRow=", "DTEndRow=",
                      "GF1StartRow=", "GF1EndRow=", "RFStartRow=", "RFEndRow="}.Select(Function(k) SystemValue(objSystem, k)))
        Assert.Equal("3", SystemValue(objSystem, "Database="))
        ' The [※開始日] condition is stored with the para prefix.
        Assert.Equal("para[※開始日]", SystemValue(objSystem, "Joken1="))
        Assert.Equal("inp[担当者]", SystemValue(objSystem, "Input1="))
        Assert.Equal("ORDERS.CUST_CD", SystemValue(objSystem, "GroupName1="))
    End Sub

    <Fact>
    Public Sub Job_OpenTemplateInDesigner_RestoresLayoutAndSettings()
        Dim frmDesigner As EXRMT010Form = OpenDesigner(DesignedTemplate())
        Try
            With frmDesigner
                ' The grid is indexed by Excel's column and row numbers, with markers in column 1.
                ' So (1, 3) is row 3's marker, and (4, 4) is the amount, which has moved from C to
                ' D.
                Assert.Equal("[GH1]", .grdReportExcel(1, 3).Value)
                Assert.Equal("tbl[ORDERS.AMOUNT]", .grdReportExcel(4, 4).Value)
                Assert.True(.rdbDatabase3.Checked)
                Assert.Equal("ORDERS", .cboMainTable.Text)
                Assert.Equal(True, GridRow(.grdMainTable, "colMainName", "AMOUNT").Cells("colMainOutput").Value)
                Assert.Equal("ORDERS.CUST_CD", .cboReportGroupName1.Text)
                ' 再読込: the layout comes again from the file, markers included.
                .grdReportExcel(2, 1).Value = "変更"
                ' With False, ReportExcelRead reloads the layout from the file, so the typed 変更 is
                ' replaced.
                CallPrivate(frmDesigner, "ReportExcelRead", False)
                Assert.Equal("売上一覧", .grdReportExcel(2, 1).Value)
                Assert.Equal("[RH]", .grdReportExcel(1, 1).Value)
            End With
        Finally
            CloseDesigner(frmDesigner)
        End Try
    End Sub

    <Fact>
    Public Sub GroupRowsWithoutTheirGroupItem_AreRefusedWhateverTheToolbarShows()
        Dim frmDesigner As EXRMT010Form = OpenDesigner(DesignedTemplate())
        Try
            ' Group item 1 is cleared while the [GH1] and [GF1] rows stay in the layout. The
            ' toolbar's marker is set to [DT], which does not change the outcome.
            frmDesigner.cboReportGroupName1.Text = ""
            frmDesigner.chkReportPageKey1.Checked = False
            frmDesigner.cboReportRowSetup.SelectedValue = "[DT]"
            Dim lstMessage As List(Of String) = WithDialogs(Sub(f)
                                                            End Sub, Sub() Assert.False(CBool(CallPrivate(frmDesigner, "ReportExcelInputCheck"))))
            Assert.Equal({"グループ項目1が未指定です。"}, lstMessage)
        Finally
            CloseDesigner(frmDesigner)
        End Try
    End Sub

    ' The main window: choose the template in the tree; its conditions and input items are listed.
    Friend Shared Function SelectTemplate(Optional ByVal intKind As SourceKind = SourceKind.Access, Optional ByVal strFile As String = Nothing) As EXRMP010Form
        ' With no file given, the template designed for intKind is used.
        If strFile Is Nothing Then strFile = DesignedTemplate(intKind)
        Dim frmMain As EXRMP010Form = MainForm()
        CallPrivate(frmMain, "TemplateListSet", True)
        ' Nodes are found by a key equal to the full file path, searched on every level.
        frmMain.trvTemplateList.SelectedNode = frmMain.trvTemplateList.Nodes.Find(strFile, True)(0)
        CallPrivate(frmMain, "TemplateListSelect", False)
        Return frmMain
    End Function

    <Fact>
    Public Sub Job_SelectTemplate_ListsConditionsAndInputItems()
        Dim frmMain As EXRMP010Form = SelectTemplate()
        Assert.Equal("売上一覧.xlsx", frmMain.lblTemplateFile.Text)
        ' Rows without a condition name are skipped. The parameter is listed first, then the input
        ' item.
        Assert.Equal({"para[※開始日]", "inp[担当者]"}, frmMain.grdList.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("colJokenName").Value)).Where(Function(n) n IsNot Nothing))
    End Sub

    ' The date parameter keeps the orders from that day on (on SQL Server too, where the date is quoted text).
    <Theory>
    <InlineData(SourceKind.Access)>
    <InlineData(SourceKind.SqlServer)>
    Public Sub Job_OutputReport_GroupsTotalsAndInputItems(ByVal intKind As SourceKind)
        Dim frmMain As EXRMP010Form = SelectTemplate(intKind)
        ' Order 1 does not pass the date condition, so the report holds orders 2, 3 and 4 only.
        GridRow(frmMain.grdList, "colJokenName", "para[※開始日]").Cells("colNaiyo").Value = "2024/04/01"
        GridRow(frmMain.grdList, "colJokenName", "inp[担当者]").Cells("colNaiyo").Value = "山田"
        Dim lstMessage As List(Of String) = WithDialogs(Sub(f)
                                                        End Sub, Sub() CallPrivate(frmMain, "DataOutput"))
        Assert.Empty(lstMessage)
        ' The report goes in this terminal's subfolder of the output folder, under the template's
        ' file name.
        Dim strReport As String = Path.Combine(OutputFolder, Environ("COMPUTERNAME"), Path.GetFileName(DesignedTemplate(intKind)))
        Dim objBook As IWorkbook = OpenBook(strReport)
        Assert.Equal(1, objBook.NumberOfSheets)
        Dim objSheet As ISheet = objBook.GetSheetAt(0)
        Dim lstLine As New List(Of String)
        For r As Integer = 1 To objSheet.LastRowNum + 1
            lstLine.Add(String.Join("|", Enumerable.Range(1, 3).Select(Function(c) Text(objSheet, r, c))))
        Next
        ' Columns A to C are joined with "|". Each customer gets a header row, its orders, and a
        ' 小計 with count and sum. For example, C1 has only order 2 here, so the count is 1 and the
        ' sum 800.
        Assert.Equal({"売上一覧||", "得意先|受注No|金額",
                      "C1||", "|2|800", "小計|1|800",
                      "C2||", "|3|500", "小計|1|500",
                      "C9||", "|4|300", "小計|1|300",
                      "担当|山田|"}, lstLine)
        ' A new page for each customer after the first (改頁 of group item 1).
        Assert.Equal({4, 7}, objSheet.RowBreaks)
        Assert.Contains(Path.GetFileName(strReport), frmMain.grdOutputList.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)))
    End Sub

    ''' <summary>
    ''' Reads this terminal's report made from strTemplate, one line per sheet row, with the first
    ''' intColumns cells joined by "|".
    ''' </summary>
    Private Shared Function ReportLines(ByVal strTemplate As String, ByVal intColumns As Integer) As List(Of String)
        Dim objSheet As ISheet = OpenBook(Path.Combine(OutputFolder, Environ("COMPUTERNAME"), Path.GetFileName(strTemplate))).GetSheetAt(0)
        Dim lstLine As New List(Of String)
        For r As Integer = 1 To objSheet.LastRowNum + 1
            lstLine.Add(String.Join("|", Enumerable.Range(1, intColumns).Select(Function(c) Text(objSheet, r, c))))
        Next
        Return lstLine
    End Function

    ' A customer code typed as a text parameter goes to the database as a value: C1 gives C1's
    ' orders, and C1' (a stray quote) finds no orders instead of breaking the query.
    <Fact>
    Public Sub Output_TextParameter_IsPassedAsAValue()
        Dim strTemplate As String = DesignedTemplate(SourceKind.Access, "CUST_CD", "=", "[※得意先]")
        Dim frmMain As EXRMP010Form = SelectTemplate(strFile:=strTemplate)
        Dim objRow As DataGridViewRow = GridRow(frmMain.grdList, "colJokenName", "para[※得意先]")
        ' C1 gives both of its orders, 1200 and 800, for a total of 2000. The 担当 line is empty
        ' because no input value was typed.
        objRow.Cells("colNaiyo").Value = "C1"
        Assert.Empty(WithDialogs(Sub(f)
                                 End Sub, Sub() CallPrivate(frmMain, "DataOutput")))
        Assert.Equal({"売上一覧||", "得意先|受注No|金額", "C1||", "|1|1200", "|2|800", "小計|2|2000", "担当||"}, ReportLines(strTemplate, 3))
        ' A value with a quote finds no orders, and the no-data message is shown.
        objRow.Cells("colNaiyo").Value = "C1'"
        Assert.Equal({"該当データが存在しません。"}, WithDialogs(Sub(f)
                                                             End Sub, Sub() CallPrivate(frmMain, "DataOutput")))
    End Sub

    ' A 2-row page header, 2 rows a page and a 3-row detail block, a new page for each customer: where
    ' a block runs past the page, the header goes in before the row that runs over, which keeps its value.
    <Fact>
    Public Sub Output_PageHeader_InsertedWhereABlockRunsPastThePage()
        ' A layout built here: a title in A1, a heading in A2, and the detail's three fields in
        ' column B of rows 3 to 5.
        Dim strFile As String = Path.Combine(TemplateFolder, "明細.xlsx")
        Dim objBook As New XSSFWorkbook()
        Dim objSheet As ISheet = objBook.CreateSheet("明細")
        objSheet.CreateRow(0).CreateCell(0).SetCellValue("明細")
        objSheet.CreateRow(1).CreateCell(0).SetCellValue("受注")
        For r As Integer = 2 To 4
            objSheet.CreateRow(r).CreateCell(1).SetCellValue({"tbl[ORDERS.ORDER_NO]", "tbl[ORDERS.CUST_CD]", "tbl[ORDERS.AMOUNT]"}(r - 2))
        Next
        Using objStream As New FileStream(strFile, FileMode.Create)
            objBook.Write(objStream)
        End Using
        Design(strFile, SourceKind.Access, Sub(f)
                                               ' Rows 1 and 2 carry [PH], rows 3 to 5 form one
                                               ' detail block, and txtPageRow is 2.
                                               SetRows(f, 1, 2, "[PH]")
                                               SetRows(f, 3, 5, "[DT]")
                                               f.txtPageRow.Text = "2"
                                           End Sub)
        Dim frmMain As EXRMP010Form = SelectTemplate(strFile:=strFile)
        Assert.Empty(WithDialogs(Sub(f)
                                 End Sub, Sub() CallPrivate(frmMain, "DataOutput")))
        ' Columns A and B are joined. Order 1's amount 1200 comes after a second header, and each
        ' new customer (C2, C9) starts after the header again.
        Assert.Equal({"明細|", "受注|", "|1", "|C1", "明細|", "受注|", "|1200", "|2", "|C1", "|800",
                      "明細|", "受注|", "|3", "|C2", "|500", "明細|", "受注|", "|4", "|C9", "|300"}, ReportLines(strFile, 2))
    End Sub

    <Fact>
    Public Sub Output_WithNoMatchingRows_StopsWithAMessage()
        Dim frmMain As EXRMP010Form = SelectTemplate()
        ' A start date later than every order's date.
        GridRow(frmMain.grdList, "colJokenName", "para[※開始日]").Cells("colNaiyo").Value = "2030/01/01"
        Dim lstMessage As List(Of String) = WithDialogs(Sub(f)
                                                        End Sub, Sub() CallPrivate(frmMain, "DataOutput"))
        Assert.Equal({"該当データが存在しません。"}, lstMessage)
    End Sub

    <Fact>
    Public Sub TemplateNeverDesigned_IsRefused()
        Dim frmMain As EXRMP010Form = MainForm()
        ' This layout was never saved through the designer.
        Dim strFile As String = MakeLayout(Path.Combine(TemplateFolder, "未設定.xlsx"))
        CallPrivate(frmMain, "TemplateListSet", True)
        frmMain.trvTemplateList.SelectedNode = frmMain.trvTemplateList.Nodes.Find(strFile, True)(0)
        Dim lstMessage As List(Of String) = WithDialogs(Sub(f)
                                                        End Sub, Sub() CallPrivate(frmMain, "TemplateListSelect", False))
        Assert.Equal({"帳票設定されていないテンプレートファイルは処理できません。"}, lstMessage)
    End Sub

    <Fact>
    Public Sub Job_OpenOutputFile_StartsExcelWithTheFile()
        ' Outputs a report first, so the output list has a row to open.
        Job_OutputReport_GroupsTotalsAndInputItems(SourceKind.Access)
        ' An Excel.exe of the test's own on the PATH records what it is asked to open.
        Dim strFolder As String = NewFolder()
        ' A shell script named Excel.exe writes the arguments it receives to args.txt in the same
        ' folder.
        File.WriteAllText(Path.Combine(strFolder, "Excel.exe"), "#!/bin/sh" & vbLf & "echo ""$@"" > """ & strFolder & "/args.txt""" & vbLf)
        Process.Start("chmod", "+x """ & Path.Combine(strFolder, "Excel.exe") & """").WaitForExit()
        ' The folder is put first on PATH, so a lookup of Excel.exe by name finds the script.
        Environment.SetEnvironmentVariable("PATH", strFolder & ":" & Environment.GetEnvironmentVariable("PATH"))
        Dim frmMain As EXRMP010Form = MainForm()
        ' Selects the first listed report, the one output above.
        frmMain.grdOutputList.CurrentCell = frmMain.grdOutputList(0, 0)
        frmMain.grdOutputList.Rows(0).Selected = True
        CallPrivate(frmMain, "OutputFileOpen")
        Dim strArgs As String = Path.Combine(strFolder, "args.txt")
        ' Waits up to 50 × 100 ms, or 5 seconds, for the script to write its file.
        For i As Integer = 1 To 50
            If File.Exists(strArgs) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        ' The script receives the report's full path followed by /e.
        Assert.Equal(Path.Combine(OutputFolder, Environ("COMPUTERNAME"), "売上一覧.xlsx") & " /e", File.ReadAllText(strArgs).Trim())
    End Sub

End Class
