' Loads a report template workbook through clsExcel and spreads its contents over the form's
' controls. The current sheet's used cells are copied into grdReportExcel, which gets a hidden row
' 0 and a hidden column 0 so that grid row and column numbers equal Excel's 1-based row and column
' numbers. When a sheet named "system" exists and bolAllRead is True, saved settings are then read
' from that sheet. The settings are laid out as section header rows ([EXCEL], [DATABASE], [MAIN],
' [SUB1], [SUB2], [GROUPNAME]) in INT_COL_SECTION, each followed by key rows that run until the
' first empty INT_COL_KEY cell. Order matters: DatabaseOpen runs before main-table fields are
' matched, all SUB1 rows exist before cboSub2Sub1Table is rebound, and ReportTableSet runs before
' group names are applied. Each early return after ExcelStart calls ExcelEnd first.
Partial Public Class EXRMT010Form
    Inherits System.Windows.Forms.Form

#Region "フォーム全体操作処理"

    '************************************************************************************************
    '* 機能      : レポートExcelシート読込処理
    '* 返り値    : なし
    '* 機能説明  : レポートExcelシートを読み込み、各コントロールに展開する
    '* 備考      :
    '************************************************************************************************
    Private Sub ReportExcelRead(ByVal bolAllRead As Boolean)
        ' The wait cursor is set before any check, and every return path below puts it back to
        ' Default before leaving.
        Me.Cursor = Cursors.WaitCursor

        ' Holds the cell values of the layout range; arrTableCell holds the R1C1 formulas of the
        ' same range, and the grid prefers a non-empty formula over the value.
        Dim arrArticleCell(,) As Object
        Dim arrTableCell(,) As Object
        ' Receives the system sheet's used range plus one extra trailing row, read as a 1-based
        ' 2-D array.
        Dim arrTemplate(,) As Object
        ' Becomes True only when a sheet named "system" is found; it decides both the column
        ' insert below and whether the settings pass runs at all.
        Dim TableSheetFlg As Boolean
        ' Counts field rows written so far into the current sub-table input array, restarting at 0
        ' for each table.
        Dim intArrIndex As Integer
        ' Upper bound of the first dimension used when a sub-table input array is re-dimensioned.
        Dim intMaxArrIndex As Integer
        ' Walks rows of the top-level sections in arrTemplate, and is reused by each section
        ' search in turn.
        Dim parRowIndex As Integer
        ' Walks rows of the per-table sections [SUB1-n] and [SUB2-n] while the outer parRowIndex
        ' stays on the list row.
        Dim parSubRowIndex As Integer
        ' Index of the grid row being filled, in grdMainTable for matching and in
        ' grdSub1List/grdSub2List for new rows.
        Dim parGridIndex As Integer

        '初期処理
        If Trim(lblTemplatePath.Text) = "" Then
            ' A blank or whitespace-only path stops here before Excel is started, so there is no
            ' workbook to close.
            MsgBox("テンプレート保存先が未指定です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            cmdTemplatePathHelp.Focus()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' The path is checked on disk as well, so a stale label value is refused before
        ' ExcelStart.
        If Not System.IO.File.Exists(lblTemplatePath.Text) Then
            MsgBox("存在しないテンプレート保存先が指定されています。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            cmdTemplatePathHelp.Focus()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        '使用中印刷が設定できないため終了する
        If clsCommon.CheckPrinter() = False Then
            ' When CheckPrinter returns False the method stops before starting Excel, and focus
            ' goes back to the path picker.
            MsgBox("プリンタドライバがインストールされていないため、" & vbCrLf & _
                   "テンプレートファイルが読み込めません。", _
                   MsgBoxStyle.Exclamation, _
                   My.Application.Info.ProductName)
            cmdTemplatePathHelp.Focus()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        'テンプレートEXCEL起動
        Call clsExcel.ExcelStart(lblTemplatePath.Text, False)

        'シートオブジェクトの設定
        TableSheetFlg = False
        ' Sheets is 1-based and the search stops at the first sheet named "system"; objSheet is
        ' not switched here, that happens only in the settings pass.
        For parSheetIndex As Integer = 1 To clsExcel.objSheets.Count
            If clsExcel.objSheets(parSheetIndex).Name = "system" Then
                TableSheetFlg = True
                Exit For
            End If
        Next

        ' Everything in this block works on the sheet that clsExcel.objSheet refers to after
        ' ExcelStart, treated as the report layout.
        With clsExcel.objSheet

            '作成日付セル、シート名セル、PC名セルの挿入処理
            If TableSheetFlg = False Then
                ' When there is no "system" sheet, a new column A is inserted and the existing
                ' columns shift right (INT_XLS_TORIGHT is Excel's xlShiftToRight). The used range measured
                ' below already includes this column.
                .Columns(1).Insert(Shift:=INT_XLS_TORIGHT)
                ' The new narrow column also flows into the grid: its width becomes 5 * 10 = 50 in
                ' grdReportExcel column 1.
                .Columns(1).ColumnWidth = 5
            End If

            'つかっている部分の行、列の取得
            Dim parZeroRowNo As Integer
            ' Both values are absolute row and column numbers of the last used cell, not counts.
            ' For example, a used range of B3:D10 gives 10 and 4, so reading from A1 still covers
            ' every used cell.
            Dim parZeroColNo As Integer

            '行の特定
            parZeroRowNo = .UsedRange.Rows(.UsedRange.Rows.Count).Row


            '列の特定
            parZeroColNo = .UsedRange.Columns(.UsedRange.Columns.Count).Column


            '値なし(はじめから)の場合
            If parZeroRowNo = 1 And parZeroColNo = 1 Then
                '行、列テンプレートの取得が失敗
                Call clsExcel.ExcelEnd("", "", False, False, False)
                ' 1 and 1 are what a blank sheet reports, and also a sheet whose only used cell is
                ' A1; both are refused. Excel is closed before the message, the path label is
                ' cleared and the form reset, so the user has to pick a template again.
                MsgBox("Excelシートが未入力です。" & vbCrLf & _
                       "先にレイアウトの設定を行ってください。", _
                       MsgBoxStyle.Exclamation, _
                       My.Application.Info.ProductName)
                lblTemplatePath.Text = ""
                Call FormClear(False, False, True)
                cmdTemplatePathHelp.Focus()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            ' Because the single-cell case was refused above, the range always has at least two
            ' cells and Value returns a 1-based [row, column] array rather than a single value;
            ' the loops below therefore start at 1.
            ReDim arrArticleCell(parZeroRowNo, parZeroColNo)
            '項目データの取得
            arrArticleCell = .Range(.Cells(1, 1), .Cells(parZeroRowNo, parZeroColNo)).Value

            ' Same shape as arrArticleCell; constants come back as text, empty cells as "", and
            ' formulas in R1C1 notation.
            ReDim arrTableCell(parZeroRowNo, parZeroColNo)
            '項目データの取得
            arrTableCell = .Range(.Cells(1, 1), .Cells(parZeroRowNo, parZeroColNo)).FormulaR1C1

            '出力ページ明細部設定
            If Trim(.PageSetup.PrintTitleRows) <> "" Then
                ' Print title rows on the sheet force page option 1 and lock grpPage; a later
                ' PageRow= entry is then skipped because it checks grpPage.Enabled.
                rdbPage1.Checked = True
                grpPage.Enabled = False
            Else
                grpPage.Enabled = True
            End If

            If tabTableInfo.Enabled = False Then
                ' Enabled here so the table settings tab can be used once a layout has been read.
                tabTableInfo.Enabled = True
            End If

            'レポートExcelグリッドの初期化
            grdReportExcel.Columns.Clear()
            'レポートExcelグリッドラインヘッド設定
            grdReportExcel.Columns.Add("colReportExcel0", "")
            ' Column 0 is a hidden, read-only placeholder so that grid column n lines up with
            ' Excel column n.
            grdReportExcel.Columns(0).ReadOnly = True
            grdReportExcel.Columns(0).Visible = False

            '空白部分の生成
            For parColIndex As Integer = 1 To parZeroColNo
                'カラム追加
                grdReportExcel.Columns.Add("colReportExcel" & parColIndex, clsCommon.GetExcelColumn(parColIndex))
                ' Sorting is turned off so grid row order always matches sheet row order.
                grdReportExcel.Columns.Item(parColIndex).SortMode = DataGridViewColumnSortMode.NotSortable
                ' Excel's ColumnWidth is multiplied by 10 and stored as an integer width; for
                ' example 8.43 gives 84.
                grdReportExcel.Columns.Item(parColIndex).Width = .Columns(parColIndex).ColumnWidth * 10
                ' Column 1 is frozen and read-only, so it stays visible while scrolling sideways
                ' and cannot be edited.
                If parColIndex = 1 Then
                    grdReportExcel.Columns.Item(parColIndex).DefaultCellStyle.BackColor = _
                        System.Drawing.ColorTranslator.FromOle(RGB(230, 230, 230))
                    grdReportExcel.Columns.Item(parColIndex).ReadOnly = True
                    grdReportExcel.Columns.Item(parColIndex).Frozen = True
                End If
            Next parColIndex

            'レポートExcelグリッドの行追加
            grdReportExcel.Rows.Clear()
            ' Rows are rebuilt from scratch; row 0 is hidden and read-only for the same index
            ' alignment as column 0.
            grdReportExcel.Rows.Add()
            grdReportExcel.Rows.Item(0).ReadOnly = True
            ' Adding parZeroRowNo rows after the hidden one gives indices 0 to parZeroRowNo, so
            ' Excel row r is grid row r.
            grdReportExcel.Rows.Item(0).Visible = False

            '空白部分の生成
            grdReportExcel.Rows.Add(parZeroRowNo)

            ' Each cell first gets its value, and then its formula text overwrites it whenever
            ' that text is non-empty; CStr turns empty cells into "".
            For parBlankRow As Integer = 1 To parZeroRowNo

                For parColIndex As Integer = 1 To parZeroColNo
                    '項目データの取得
                    grdReportExcel.Rows.Item(parBlankRow).Cells(parColIndex).Value = CStr(arrArticleCell(parBlankRow, parColIndex))

                    '項目データの取得
                    If CStr(arrTableCell(parBlankRow, parColIndex)) <> "" Then
                        grdReportExcel.Rows.Item(parBlankRow).Cells(parColIndex).Value = CStr(arrTableCell(parBlankRow, parColIndex))
                    End If
                Next parColIndex
            Next parBlankRow

            ' Uses the same RGB value as column 1, so selected cells and the frozen column look
            ' alike.
            grdReportExcel.DefaultCellStyle.SelectionBackColor = _
                System.Drawing.ColorTranslator.FromOle(RGB(230, 230, 230))

        End With

        ' With bolAllRead False only the layout grid is refreshed, and the change flags at the end
        ' are left as they were.
        If TableSheetFlg = True And bolAllRead = True Then
            ' objSheet now points at the system sheet and still does when ExcelEnd is called
            ' below.
            clsExcel.objSheet = clsExcel.objSheets("system")

            With clsExcel.objSheet

                ' When cmdDatabaseOpen is disabled, DatabaseClose(False, True, False) runs first,
                ' so the connection settings below are loaded before DatabaseOpen is called again.
                If cmdDatabaseOpen.Enabled = False Then
                    DatabaseClose(False, True, False)
                End If

                ' The extra row lies past the used range and is therefore empty, so a key loop
                ' that reaches the last entry on the sheet stops on "" instead of reading beyond
                ' the array.
                Dim parMaxRowNo As Integer = .UsedRange.Rows(.UsedRange.Rows.Count).Row + 1
                Dim parMaxColNo As Integer = .UsedRange.Columns(.UsedRange.Columns.Count).Column

                ReDim arrTemplate(parMaxRowNo, parMaxColNo)

                ' Settings are read as values only; formulas on this sheet are not looked at.
                arrTemplate = .Range(.Cells(1, 1), .Cells(parMaxRowNo, parMaxColNo)).Value

                ' Each section follows the same pattern: find the header row in INT_COL_SECTION,
                ' then step to the next row and read keys until an empty key cell.
                For parRowIndex = 1 To parMaxRowNo
                    If arrTemplate(parRowIndex, INT_COL_SECTION) = "[EXCEL]" Then
                        Exit For
                    End If
                Next parRowIndex

                ' Steps past the header row so that the first key row is read.
                parRowIndex = parRowIndex + 1
                Do While arrTemplate(parRowIndex, INT_COL_KEY) <> ""
                    ' Keys include the trailing "=", and any key not listed here is ignored.
                    Select Case arrTemplate(parRowIndex, INT_COL_KEY)
                        Case "Output="
                            ' Values other than "1" to "3" leave all three output radios as they
                            ' were.
                            Select Case arrTemplate(parRowIndex, INT_COL_VALUE)
                                Case "1"
                                    rdbOutput1.Checked = True
                                Case "2"
                                    rdbOutput2.Checked = True
                                Case "3"
                                    rdbOutput3.Checked = True
                            End Select
                        Case "NoData="
                            Select Case arrTemplate(parRowIndex, INT_COL_VALUE)
                                Case "1"
                                    rdbNoData1.Checked = True
                                Case "2"
                                    rdbNoData2.Checked = True
                            End Select
                        Case "BlankRow="
                            ' "0" selects rdbBlank1; any other value selects rdbBlank2 and is
                            ' copied verbatim into txtBlankRow.
                            If arrTemplate(parRowIndex, INT_COL_VALUE) = "0" Then
                                rdbBlank1.Checked = True
                            Else
                                rdbBlank2.Checked = True
                                txtBlankRow.Text = arrTemplate(parRowIndex, INT_COL_VALUE)
                            End If
                        Case "PageRow="
                            ' Skipped when print titles on the layout sheet have already forced
                            ' page option 1.
                            If grpPage.Enabled = True Then
                                If arrTemplate(parRowIndex, INT_COL_VALUE) = "0" Then
                                    rdbPage1.Checked = True
                                Else
                                    rdbPage2.Checked = True
                                    txtPageRow.Text = arrTemplate(parRowIndex, INT_COL_VALUE)
                                End If
                            End If
                    End Select

                    parRowIndex = parRowIndex + 1
                Loop

                For parRowIndex = 1 To parMaxRowNo
                    If arrTemplate(parRowIndex, INT_COL_SECTION) = "[DATABASE]" Then
                        Exit For
                    End If
                Next parRowIndex

                parRowIndex = parRowIndex + 1
                Do While arrTemplate(parRowIndex, INT_COL_KEY) <> ""
                    Select Case arrTemplate(parRowIndex, INT_COL_KEY)
                        Case "Database="
                            ' The value is matched against the clsDb constants; an unknown value
                            ' leaves the database radios unchanged.
                            Select Case arrTemplate(parRowIndex, INT_COL_VALUE)
                                Case clsDb.STR_ORACLE
                                    rdbDatabase1.Checked = True
                                Case clsDb.STR_SQLSERVER
                                    rdbDatabase2.Checked = True
                                Case clsDb.STR_ACCESS
                                    rdbDatabase3.Checked = True
                                Case clsDb.STR_CSV
                                    rdbDatabase4.Checked = True
                            End Select
                        Case "ServerName="
                            ' Each of the remaining keys copies its value cell verbatim into its
                            ' control.
                            txtServerName.Text = arrTemplate(parRowIndex, INT_COL_VALUE)
                        Case "DatabaseName="
                            txtDatabaseName.Text = arrTemplate(parRowIndex, INT_COL_VALUE)
                        Case "UserName="
                            txtUserName.Text = arrTemplate(parRowIndex, INT_COL_VALUE)
                        Case "Password="
                            txtPassword.Text = arrTemplate(parRowIndex, INT_COL_VALUE)
                        Case "AccessPath="
                            lblAccessPath.Text = arrTemplate(parRowIndex, INT_COL_VALUE)
                    End Select

                    parRowIndex = parRowIndex + 1
                Loop

                ' If DatabaseOpen returns False, Excel is closed and the method returns, leaving
                ' [MAIN] and the later sections unread and the change flags untouched.
                If DatabaseOpen() = False Then
                    Call clsExcel.ExcelEnd("", "", False, False, False)
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If

                For parRowIndex = 1 To parMaxRowNo
                    If arrTemplate(parRowIndex, INT_COL_SECTION) = "[MAIN]" Then
                        Exit For
                    End If
                Next parRowIndex

                parRowIndex = parRowIndex + 1
                Do While arrTemplate(parRowIndex, INT_COL_KEY) <> ""
                    Select Case arrTemplate(parRowIndex, INT_COL_KEY)
                        Case "TableName="
                            ' The name is set even when it is missing from cboMainTable's list;
                            ' the message is only a warning and loading carries on.
                            cboMainTable.Text = arrTemplate(parRowIndex, INT_COL_VALUE)

                            If cboMainTable.Items.Contains(arrTemplate(parRowIndex, INT_COL_VALUE)) = False Then
                                MsgBox("メインテーブル（" & arrTemplate(parRowIndex, INT_COL_VALUE) & "）がデータベースに存在しません。" & vbCrLf & "再度、メインテーブルを指定しなおして下さい。", _
                                       MsgBoxStyle.Exclamation, _
                                       My.Application.Info.ProductName)
                            End If
                        ' FieldCount= is ignored. Every other key is a field row, matched by
                        ' INT_COL_NAME against colMainName; the first matching grid row wins, and
                        ' names with no match are dropped.
                        Case "FieldCount="
                        Case Else
                            '項目名の一致するリスト位置に設定
                            For parGridIndex = 0 To grdMainTable.RowCount - 1
                                If grdMainTable.Rows(parGridIndex).Cells(colMainName.Name).Value = arrTemplate(parRowIndex, INT_COL_NAME) Then
                                    'メインテーブル項目出力
                                    If arrTemplate(parRowIndex, INT_COL_OUTPUT) = "True" Then
                                        grdMainTable.Rows(parGridIndex).Cells(colMainOutput.Name).Value = True
                                    Else
                                        grdMainTable.Rows(parGridIndex).Cells(colMainOutput.Name).Value = False
                                    End If
                                    'メインテーブル項目並び順
                                    grdMainTable.Rows(parGridIndex).Cells(colMainSortNo.Name).Value = arrTemplate(parRowIndex, INT_COL_SORTNO)
                                    'メインテーブル項目並び順
                                    grdMainTable.Rows(parGridIndex).Cells(colMainSort.Name).Value = arrTemplate(parRowIndex, INT_COL_SORT)
                                    'メインテーブル項目条件１マーク
                                    grdMainTable.Rows(parGridIndex).Cells(colMainJokenMark1.Name).Value = arrTemplate(parRowIndex, INT_COL_JOKENMARK1)
                                    'メインテーブル項目条件１内容
                                    grdMainTable.Rows(parGridIndex).Cells(colMainJokenValue1.Name).Value = Replace(arrTemplate(parRowIndex, INT_COL_JOKENVALUE1), """", "'")
                                    'メインテーブル項目条件２マーク
                                    grdMainTable.Rows(parGridIndex).Cells(colMainJokenMark2.Name).Value = arrTemplate(parRowIndex, INT_COL_JOKENMARK2)
                                    'メインテーブル項目条件２内容
                                    grdMainTable.Rows(parGridIndex).Cells(colMainJokenValue2.Name).Value = Replace(arrTemplate(parRowIndex, INT_COL_JOKENVALUE2), """", "'")
                                    'メインテーブル項目条件３マーク
                                    grdMainTable.Rows(parGridIndex).Cells(colMainJokenMark3.Name).Value = arrTemplate(parRowIndex, INT_COL_JOKENMARK3)
                                    'メインテーブル項目条件３内容
                                    grdMainTable.Rows(parGridIndex).Cells(colMainJokenValue3.Name).Value = Replace(arrTemplate(parRowIndex, INT_COL_JOKENVALUE3), """", "'")
                                    Exit For
                                End If
                            Next parGridIndex
                    End Select

                    parRowIndex = parRowIndex + 1
                Loop

                For parRowIndex = 1 To parMaxRowNo
                    If arrTemplate(parRowIndex, INT_COL_SECTION) = "[SUB1]" Then
                        Exit For
                    End If
                Next parRowIndex

                parRowIndex = parRowIndex + 1
                Do While arrTemplate(parRowIndex, INT_COL_KEY) <> ""
                    Select Case arrTemplate(parRowIndex, INT_COL_KEY)
                        ' TableCount= is ignored. Each other row adds one grdSub1List row, and the
                        ' n-th row added reads its fields from section [SUB1-n], because n is
                        ' taken from the grid's row count.
                        Case "TableCount="
                        Case Else
                            grdSub1List.Rows.Add()
                            parGridIndex = grdSub1List.Rows.Count() - 1

                            'サブ1テーブル1テーブル名
                            grdSub1List.Rows(parGridIndex).Cells(colSub1TableName.Name).Value = arrTemplate(parRowIndex, INT_COL_TABLENAME)
                            'サブ1テーブル1テーブル名・別名
                            grdSub1List.Rows(parGridIndex).Cells(colSub1TableNameAs.Name).Value = arrTemplate(parRowIndex, INT_COL_TABLENAMEAS)
                            'サブ1テーブル1結合設定
                            cboSub1Link.SelectedValue = arrTemplate(parRowIndex, INT_COL_LINKCODE)
                            ' cboSub1Link works as a lookup table: SelectedValue is set to the
                            ' stored link code, and its display Text is saved as the link name.
                            grdSub1List.Rows(parGridIndex).Cells(colSub1LinkName.Name).Value = cboSub1Link.Text
                            grdSub1List.Rows(parGridIndex).Cells(colSub1LinkCode.Name).Value = arrTemplate(parRowIndex, INT_COL_LINKCODE)
                            'サブ1テーブル1最大配列数
                            grdSub1List.Rows(parGridIndex).Cells(colSub1MaxArrIndex.Name).Value = arrTemplate(parRowIndex, INT_COL_MAXARRINDEX)

                            ' The ReDim makes a new array with rows 0 to intMaxArrIndex and one
                            ' column per grdSub1Table column, so colSub1X.Index addresses it; a
                            ' max of 4 with 12 columns gives 5 x 12.
                            intMaxArrIndex = grdSub1List.Rows(parGridIndex).Cells(colSub1MaxArrIndex.Name).Value
                            ' arrSub1InputData is not a local variable; each ReDim without
                            ' Preserve creates a fresh array, so the one already stored in an
                            ' earlier grid row is not overwritten.
                            ReDim arrSub1InputData(intMaxArrIndex, grdSub1Table.ColumnCount - 1)

                            For parSubRowIndex = 1 To parMaxRowNo
                                ' For example, the third list row has parGridIndex 2 and looks for
                                ' "[SUB1-3]".
                                If arrTemplate(parSubRowIndex, INT_COL_SECTION) = "[SUB1-" & parGridIndex + 1 & "]" Then
                                    Exit For
                                End If
                            Next parSubRowIndex

                            parSubRowIndex = parSubRowIndex + 1
                            intArrIndex = 0

                            ' Fields are stored in the order they appear in the section, starting
                            ' at array row 0.
                            Do While arrTemplate(parSubRowIndex, INT_COL_KEY) <> ""
                                Select Case arrTemplate(parSubRowIndex, INT_COL_KEY)
                                    Case "TableName="
                                        ' TableName= is checked against cboSub1Table using the
                                        ' INT_COL_NAME cell; a missing table only raises a
                                        ' warning.
                                        If Not cboSub1Table.Items.Contains(arrTemplate(parSubRowIndex, INT_COL_NAME)) Then
                                            MsgBox("サブテーブル1（" & arrTemplate(parSubRowIndex, INT_COL_NAME) & "）がデータベースに存在しません。" & vbCrLf & "再度、サブテーブル1を指定しなおして下さい。", _
                                                   MsgBoxStyle.Exclamation, _
                                                   My.Application.Info.ProductName)
                                        End If
                                    Case "FieldCount="
                                    Case Else
                                        'サブ1テーブル1項目名称
                                        arrSub1InputData(intArrIndex, colSub1Name.Index) = arrTemplate(parSubRowIndex, INT_COL_NAME)
                                        'サブ1テーブル1項目コメント
                                        arrSub1InputData(intArrIndex, colSub1Comment.Index) = arrTemplate(parSubRowIndex, INT_COL_COMMENT)
                                        'サブ1テーブル1項目データタイプ
                                        arrSub1InputData(intArrIndex, colSub1Type.Index) = arrTemplate(parSubRowIndex, INT_COL_TYPE)
                                        'サブ1テーブル1項目データタイプ区分
                                        arrSub1InputData(intArrIndex, colSub1TypeKbn.Index) = arrTemplate(parSubRowIndex, INT_COL_TYPEKBN)
                                        'サブ1テーブル1項目データ長
                                        arrSub1InputData(intArrIndex, colSub1Length.Index) = arrTemplate(parSubRowIndex, INT_COL_LENGTH)
                                        'サブ1テーブル1項目出力
                                        arrSub1InputData(intArrIndex, colSub1Output.Index) = arrTemplate(parSubRowIndex, INT_COL_OUTPUT)
                                        'サブ1テーブル1項目並び順
                                        arrSub1InputData(intArrIndex, colSub1SortNo.Index) = arrTemplate(parSubRowIndex, INT_COL_SORTNO)
                                        'サブ1テーブル1項目並び順
                                        arrSub1InputData(intArrIndex, colSub1Sort.Index) = arrTemplate(parSubRowIndex, INT_COL_SORT)
                                        'サブ1テーブル1項目結合キー
                                        arrSub1InputData(intArrIndex, colSub1LinkKey.Index) = arrTemplate(parSubRowIndex, INT_COL_LINKKEY)
                                        'サブ1テーブル1項目条件１マーク
                                        arrSub1InputData(intArrIndex, colSub1JokenMark1.Index) = arrTemplate(parSubRowIndex, INT_COL_JOKENMARK1)
                                        'サブ1テーブル1項目条件１内容
                                        arrSub1InputData(intArrIndex, colSub1JokenValue1.Index) = Replace(arrTemplate(parSubRowIndex, INT_COL_JOKENVALUE1), """", "'")
                                        'サブ1テーブル1項目条件２マーク
                                        arrSub1InputData(intArrIndex, colSub1JokenMark2.Index) = arrTemplate(parSubRowIndex, INT_COL_JOKENMARK2)
                                        'サブ1テーブル1項目条件２内容
                                        arrSub1InputData(intArrIndex, colSub1JokenValue2.Index) = Replace(arrTemplate(parSubRowIndex, INT_COL_JOKENVALUE2), """", "'")
                                        'サブ1テーブル1項目条件３マーク
                                        arrSub1InputData(intArrIndex, colSub1JokenMark3.Index) = arrTemplate(parSubRowIndex, INT_COL_JOKENMARK3)
                                        'サブ1テーブル1項目条件３内容
                                        arrSub1InputData(intArrIndex, colSub1JokenValue3.Index) = Replace(arrTemplate(parSubRowIndex, INT_COL_JOKENVALUE3), """", "'")

                                        ' Advances only on field rows; TableName= and FieldCount=
                                        ' rows take no array slot.
                                        intArrIndex = intArrIndex + 1
                                End Select

                                parSubRowIndex = parSubRowIndex + 1
                            Loop
                            ' The whole array is stored in the row's hidden input-data cell, so
                            ' each table row carries its own field settings.
                            grdSub1List.Rows(parGridIndex).Cells(colSub1InputData.Name).Value = arrSub1InputData
                    End Select

                    parRowIndex = parRowIndex + 1
                Loop

                ' Resets the lookup combo after it was moved around for each loaded row.
                cboSub1Link.SelectedValue = "1"

                ' Member names are set before DataSource, and the binding happens only after all
                ' SUB1 rows exist, so the list is built from the loaded sub1 tables.
                cboSub2Sub1Table.ValueMember = "TABLE_NAME"
                cboSub2Sub1Table.DisplayMember = "TABLE_NAME_AS"
                cboSub2Sub1Table.DataSource = GetSub1TableName(True)
                ' Leaves the combo on an empty value rather than on the first loaded sub1 table.
                cboSub2Sub1Table.SelectedValue = ""

                For parRowIndex = 1 To parMaxRowNo
                    If arrTemplate(parRowIndex, INT_COL_SECTION) = "[SUB2]" Then
                        Exit For
                    End If
                Next parRowIndex

                parRowIndex = parRowIndex + 1
                Do While arrTemplate(parRowIndex, INT_COL_KEY) <> ""
                    Select Case arrTemplate(parRowIndex, INT_COL_KEY)
                        Case "TableCount="
                        Case Else
                            grdSub2List.Rows.Add()
                            ' Follows the same pattern as SUB1, with the n-th row read from
                            ' section [SUB2-n].
                            parGridIndex = grdSub2List.Rows.Count() - 1

                            'サブ2テーブル1テーブル名
                            grdSub2List.Rows(parGridIndex).Cells(colSub2Sub1TableName.Name).Value = arrTemplate(parRowIndex, INT_COL_LINKTABLENAME)
                            'サブ2テーブル1テーブル名・別名
                            grdSub2List.Rows(parGridIndex).Cells(colSub2Sub1TableNameAs.Name).Value = arrTemplate(parRowIndex, INT_COL_LINKTABLENAMEAS)
                            'サブ2テーブル2テーブル名
                            grdSub2List.Rows(parGridIndex).Cells(colSub2TableName.Name).Value = arrTemplate(parRowIndex, INT_COL_TABLENAME)
                            'サブ2テーブル2テーブル名・別名
                            grdSub2List.Rows(parGridIndex).Cells(colSub2TableNameAs.Name).Value = arrTemplate(parRowIndex, INT_COL_TABLENAMEAS)
                            'サブ2テーブル2結合設定
                            cboSub2Link.SelectedValue = arrTemplate(parRowIndex, INT_COL_LINKCODE)
                            ' Uses the same code-to-text lookup as SUB1, this time through
                            ' cboSub2Link.
                            grdSub2List.Rows(parGridIndex).Cells(colSub2LinkName.Name).Value = cboSub2Link.Text
                            grdSub2List.Rows(parGridIndex).Cells(colSub2LinkCode.Name).Value = arrTemplate(parRowIndex, INT_COL_LINKCODE)
                            'サブ2テーブル2最大配列数
                            grdSub2List.Rows(parGridIndex).Cells(colSub2MaxArrIndex.Name).Value = arrTemplate(parRowIndex, INT_COL_MAXARRINDEX)


                            intMaxArrIndex = grdSub2List.Rows(parGridIndex).Cells(colSub2MaxArrIndex.Name).Value
                            ' Gives each SUB2 list row a fresh array sized from its own
                            ' MAXARRINDEX and the grdSub2Table column count.
                            ReDim arrSub2InputData(intMaxArrIndex, grdSub2Table.ColumnCount - 1)

                            For parSubRowIndex = 1 To parMaxRowNo
                                If arrTemplate(parSubRowIndex, INT_COL_SECTION) = "[SUB2-" & parGridIndex + 1 & "]" Then
                                    Exit For
                                End If
                            Next parSubRowIndex

                            parSubRowIndex = parSubRowIndex + 1
                            intArrIndex = 0

                            Do While arrTemplate(parSubRowIndex, INT_COL_KEY) <> ""
                                Select Case arrTemplate(parSubRowIndex, INT_COL_KEY)
                                    Case "TableName="
                                        ' Only a warning, as with SUB1; the table's fields are
                                        ' still loaded.
                                        If Not cboSub2Table.Items.Contains(arrTemplate(parSubRowIndex, INT_COL_NAME)) Then
                                            MsgBox("サブテーブル2（" & arrTemplate(parSubRowIndex, INT_COL_NAME) & "）がデータベースに存在しません。" & vbCrLf & "再度、サブテーブル2を指定しなおして下さい。", _
                                                   MsgBoxStyle.Exclamation, _
                                                   My.Application.Info.ProductName)
                                        End If
                                    Case "FieldCount="
                                    Case Else
                                        'サブ2テーブル1項目名称
                                        arrSub2InputData(intArrIndex, colSub2Name.Index) = arrTemplate(parSubRowIndex, INT_COL_NAME)
                                        'サブ2テーブル1項目コメント
                                        arrSub2InputData(intArrIndex, colSub2Comment.Index) = arrTemplate(parSubRowIndex, INT_COL_COMMENT)
                                        'サブ2テーブル1項目データタイプ
                                        arrSub2InputData(intArrIndex, colSub2Type.Index) = arrTemplate(parSubRowIndex, INT_COL_TYPE)
                                        'サブ2テーブル1項目データタイプ区分
                                        arrSub2InputData(intArrIndex, colSub2TypeKbn.Index) = arrTemplate(parSubRowIndex, INT_COL_TYPEKBN)
                                        'サブ2テーブル1項目データ長
                                        arrSub2InputData(intArrIndex, colSub2Length.Index) = arrTemplate(parSubRowIndex, INT_COL_LENGTH)
                                        'サブ2テーブル1項目出力
                                        arrSub2InputData(intArrIndex, colSub2Output.Index) = arrTemplate(parSubRowIndex, INT_COL_OUTPUT)
                                        'サブ2テーブル1項目並び順
                                        arrSub2InputData(intArrIndex, colSub2SortNo.Index) = arrTemplate(parSubRowIndex, INT_COL_SORTNO)
                                        'サブ2テーブル1項目並び順
                                        arrSub2InputData(intArrIndex, colSub2Sort.Index) = arrTemplate(parSubRowIndex, INT_COL_SORT)
                                        'サブ2テーブル1項目結合キー
                                        arrSub2InputData(intArrIndex, colSub2LinkKey.Index) = arrTemplate(parSubRowIndex, INT_COL_LINKKEY)
                                        'サブ2テーブル1項目条件１マーク
                                        arrSub2InputData(intArrIndex, colSub2JokenMark1.Index) = arrTemplate(parSubRowIndex, INT_COL_JOKENMARK1)
                                        'サブ2テーブル1項目条件１内容
                                        arrSub2InputData(intArrIndex, colSub2JokenValue1.Index) = Replace(arrTemplate(parSubRowIndex, INT_COL_JOKENVALUE1), """", "'")
                                        'サブ2テーブル1項目条件２マーク
                                        arrSub2InputData(intArrIndex, colSub2JokenMark2.Index) = arrTemplate(parSubRowIndex, INT_COL_JOKENMARK2)
                                        'サブ2テーブル1項目条件２内容
                                        arrSub2InputData(intArrIndex, colSub2JokenValue2.Index) = Replace(arrTemplate(parSubRowIndex, INT_COL_JOKENVALUE2), """", "'")
                                        'サブ2テーブル1項目条件３マーク
                                        arrSub2InputData(intArrIndex, colSub2JokenMark3.Index) = arrTemplate(parSubRowIndex, INT_COL_JOKENMARK3)
                                        'サブ2テーブル1項目条件３内容
                                        arrSub2InputData(intArrIndex, colSub2JokenValue3.Index) = Replace(arrTemplate(parSubRowIndex, INT_COL_JOKENVALUE3), """", "'")
                                        ' Counts field rows only, so array row k holds the k-th
                                        ' field row of the section.
                                        intArrIndex = intArrIndex + 1
                                End Select

                                parSubRowIndex = parSubRowIndex + 1
                            Loop
                            ' Stores this SUB2 row's field array in its hidden input-data cell.
                            grdSub2List.Rows(parGridIndex).Cells(colSub2InputData.Name).Value = arrSub2InputData
                    End Select

                    parRowIndex = parRowIndex + 1
                Loop

                ' Puts the SUB2 link combo back to code "1" once loading is done.
                cboSub2Link.SelectedValue = "1"

                ' Runs after the main table and both sub lists are loaded, and before the group
                ' name combos are set below.
                Call ReportTableSet()

                For parRowIndex = 1 To parMaxRowNo
                    If arrTemplate(parRowIndex, INT_COL_SECTION) = "[GROUPNAME]" Then
                        Exit For
                    End If
                Next parRowIndex

                parRowIndex = parRowIndex + 1
                Do While arrTemplate(parRowIndex, INT_COL_KEY) <> ""
                    Select Case arrTemplate(parRowIndex, INT_COL_KEY)
                        ' GroupNameCount= is ignored; there are at most three group slots, each
                        ' with a name and a page-key flag.
                        Case "GroupNameCount="
                        Case "GroupName1="
                            ' The text is set directly, without checking it against the combo's
                            ' items.
                            cboReportGroupName1.Text = arrTemplate(parRowIndex, INT_COL_POSNAME)
                            ' The page-key box is checked only for the exact text "True"; anything
                            ' else clears it.
                            If arrTemplate(parRowIndex, INT_COL_POSPAGEKEY) = "True" Then
                                chkReportPageKey1.Checked = True
                            Else
                                chkReportPageKey1.Checked = False
                            End If

                        Case "GroupName2="
                            cboReportGroupName2.Text = arrTemplate(parRowIndex, INT_COL_POSNAME)
                            If arrTemplate(parRowIndex, INT_COL_POSPAGEKEY) = "True" Then
                                chkReportPageKey2.Checked = True
                            Else
                                chkReportPageKey2.Checked = False
                            End If

                        Case "GroupName3="
                            cboReportGroupName3.Text = arrTemplate(parRowIndex, INT_COL_POSNAME)
                            If arrTemplate(parRowIndex, INT_COL_POSPAGEKEY) = "True" Then
                                chkReportPageKey3.Checked = True
                            Else
                                chkReportPageKey3.Checked = False
                            End If
                    End Select

                    parRowIndex = parRowIndex + 1
                Loop

            End With
        End If

        ' On the normal path Excel is closed whether or not the settings pass ran.
        Call clsExcel.ExcelEnd("", "", False, False, False)
        If bolAllRead = True Then
            ' Change flags are cleared only after a full read, so a layout-only reread keeps any
            ' unsaved-change state.
            bolChangeFlg = False
            bolSub1ChangeFlg = False
            bolSub2ChangeFlg = False
            '読込完了後、メインテンプレートリストを表示する
            tabMain.Focus()
        End If

        ' Restores the cursor on the normal path, matching the early returns.
        Me.Cursor = Cursors.Default

    End Sub


#End Region


End Class
