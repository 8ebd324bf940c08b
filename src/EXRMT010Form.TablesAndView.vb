Partial Public Class EXRMT010Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' サブテーブル2テーブルクリア
    ''' </summary>
    ''' <remarks>The list grdSub2List is kept.</remarks>
    Private Sub Sub2TableClear()

        'サブ２のマスター
        cboSub2Sub1Table.Enabled = True

        'テーブル
        cboSub2Table.Tag = ""
        ' The Tag value cleared above marks that no grdSub2List row is being edited. Sub2TableSet
        ' stores the list row index there, so "" is the "new entry" state.
        cboSub2Table.Text = ""

        ' This undoes the swap made by Sub2TableSet, which hides the table combo and shows the
        ' read-only alias label for an existing entry. After the swap back, a new table can be
        ' picked.
        cboSub2Table.Enabled = True
        cboSub2Table.Visible = True
        lblSub2Table.Text = ""
        lblSub2Table.Visible = False

        'リンク番号
        cboSub2Link.SelectedValue = "1"

        '定義内容のスクロールバーを最初に戻す
        grdSub2Table.FirstDisplayedScrollingColumnIndex = colSub2Output.Index

        ' With no list row loaded, only Insert makes sense. The change flag is reset so that
        ' clearing the inputs does not count as an unsaved edit.
        cmdSub2Insert.Enabled = True
        cmdSub2Update.Enabled = False
        cmdSub2Delete.Enabled = False
        bolSub2ChangeFlg = False

    End Sub

    ''' <summary>
    ''' サブテーブル2テーブルセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Sub2TableSet()

        ' Max is the highest first-dimension index of the stored item array, read from the list
        ' row. For example, Max = 2 means items 0, 1 and 2 are scanned.
        Dim Max As Integer
        Dim rowcnt As Integer         'ループカウント
        Dim itemcnt As Integer
        Dim intSub2ListRows As Integer

        ' This needs a selected row in grdSub2List. If CurrentRow is Nothing, reading .Index
        ' throws.
        intSub2ListRows = grdSub2List.CurrentRow.Index

        'サブ２のマスター（別名で選択）
        cboSub2Sub1Table.Text = grdSub2List.Rows(intSub2ListRows).Cells(colSub2Sub1TableNameAs.Name).Value
        ' The master table of an existing entry is locked while it is being edited.
        cboSub2Sub1Table.Enabled = False

        'サブテーブル2テーブル
        cboSub2Table.Text = grdSub2List.Rows(intSub2ListRows).Cells(colSub2TableName.Name).Value
        ' The Tag now holds the list row index of the entry being edited. Sub2TableClear resets it
        ' to "".
        cboSub2Table.Tag = intSub2ListRows

        ' For an existing entry the table combo is swapped for a label that shows the alias, so
        ' the table itself cannot be changed.
        cboSub2Table.Enabled = False
        cboSub2Table.Visible = False
        lblSub2Table.Text = grdSub2List.Rows(intSub2ListRows).Cells(colSub2TableNameAs.Name).Value
        lblSub2Table.Visible = True

        'リンク番号
        cboSub2Link.SelectedValue = grdSub2List.Rows(intSub2ListRows).Cells(colSub2LinkCode.Name).Value

        'インポート処理
        Max = grdSub2List.Rows(intSub2ListRows).Cells(colSub2MaxArrIndex.Name).Value
        ' The list cell holds a two-dimensional array indexed as (item, column index of
        ' grdSub2Table), which is why each value below is read with a grdSub2Table column's Index.
        ' The array is kept in the shared field arrSub2InputData.
        arrSub2InputData = grdSub2List.Rows(intSub2ListRows).Cells(colSub2InputData.Name).Value

        With grdSub2Table

            ' Each grdSub2Table row is matched to a stored item by name, with a linear scan over
            ' items 0 to Max. Rows with no matching item keep whatever values they already had,
            ' because nothing resets them here.
            For rowcnt = 0 To .Rows.Count - 1

                With .Rows(rowcnt)

                    For itemcnt = 0 To Max

                        If .Cells(colSub2Name.Name).Value = arrSub2InputData(itemcnt, colSub2Name.Index) Then

                            .Cells(colSub2Output.Name).Value = arrSub2InputData(itemcnt, colSub2Output.Index)
                            .Cells(colSub2SortNo.Name).Value = arrSub2InputData(itemcnt, colSub2SortNo.Index)
                            .Cells(colSub2Sort.Name).Value = arrSub2InputData(itemcnt, colSub2Sort.Index)
                            .Cells(colSub2LinkKey.Name).Value = arrSub2InputData(itemcnt, colSub2LinkKey.Index)
                            .Cells(colSub2JokenMark1.Name).Value = arrSub2InputData(itemcnt, colSub2JokenMark1.Index)
                            .Cells(colSub2JokenValue1.Name).Value = arrSub2InputData(itemcnt, colSub2JokenValue1.Index)
                            .Cells(colSub2JokenMark2.Name).Value = arrSub2InputData(itemcnt, colSub2JokenMark2.Index)
                            .Cells(colSub2JokenValue2.Name).Value = arrSub2InputData(itemcnt, colSub2JokenValue2.Index)
                            .Cells(colSub2JokenMark3.Name).Value = arrSub2InputData(itemcnt, colSub2JokenMark3.Index)
                            .Cells(colSub2JokenValue3.Name).Value = arrSub2InputData(itemcnt, colSub2JokenValue3.Index)
                            ' Exit For leaves only the inner item loop. The first item with a
                            ' matching name wins, and the outer loop moves on to the next row.
                            Exit For

                        End If

                    Next

                End With

            Next

            ' The stored table name is looked up in the combo's current item list. If it is there,
            ' the entry can be edited. If not, only Delete is offered.
            If cboSub2Table.Items.Contains(grdSub2List.Rows(intSub2ListRows).Cells(colSub2TableName.Name).Value) Then

                ' Setting CurrentCell to row 0 assumes grdSub2Table has at least one row. The view
                ' is also scrolled back to the top-left input column.
                .CurrentCell = grdSub2Table(colSub2Output.Name, 0)
                .FirstDisplayedScrollingRowIndex = 0
                .FirstDisplayedScrollingColumnIndex = colSub2Output.Index
                .Focus()

                cmdSub2Insert.Enabled = False
                cmdSub2Update.Enabled = True
                cmdSub2Delete.Enabled = True

            Else
                ' Insert and Update stay off, so the only way forward is deleting the entry; focus
                ' goes to Delete after the message.
                cmdSub2Insert.Enabled = False
                cmdSub2Update.Enabled = False
                cmdSub2Delete.Enabled = True
                MsgBox(grdSub2List.Rows(intSub2ListRows).Cells(colSub2TableName.Name).Value & "がデータベースに存在しません。" & vbCrLf & "削除を実行後に、サブテーブル2を追加しなおして下さい。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                cmdSub2Delete.Focus()

            End If

            ' The flag is reset after loading, so the values just copied into the grid start as
            ' unchanged.
            bolSub2ChangeFlg = False

        End With

    End Sub

    ''' <summary>
    ''' サブテーブル1のテーブル名一覧（TABLE_NAME:テーブル名、TABLE_NAME_AS:別名）
    ''' </summary>
    Private Function GetSub1TableName(ByVal bolNoData As Boolean) As DataTable

        ' The result has two string columns holding sub table 1 names and aliases, in grdSub1List
        ' row order. When bolNoData is True, a blank first row is added for a "none" choice.
        Dim tblRet As DataTable = New DataTable()
        Dim i As Integer

        tblRet.Columns.Add("TABLE_NAME", System.Type.GetType("System.String"))
        tblRet.Columns.Add("TABLE_NAME_AS", System.Type.GetType("System.String"))

        If bolNoData = True Then
            tblRet.Rows.Add("", "")
        End If

        For i = 0 To grdSub1List.Rows.Count - 1
            tblRet.Rows.Add(grdSub1List.Rows(i).Cells(colSub1TableName.Name).Value, _
                            grdSub1List.Rows(i).Cells(colSub1TableNameAs.Name).Value)
        Next

        Return tblRet

    End Function

    ''' <summary>
    ''' SQL内で重複しないテーブル別名を取得（使用済みの場合は「名前_2」「名前_3」…）
    ''' </summary>
    Private Function GetTableNameAs(ByVal strTableName As String) As String

        ' If the name is unused it is returned as is. Otherwise a suffix starting at _2 is added
        ' and raised until it is unused. For example, ORDERS becomes ORDERS_2, then ORDERS_3 if
        ' ORDERS_2 is also taken.
        Dim strHead As String = ""
        Dim strBase As String = strTableName
        Dim strTail As String = ""
        Dim strRet As String = strTableName
        Dim intNo As Integer = 1

        '"～" や [～] の名前は括りの内側に番号を付ける
        If Len(strTableName) > 2 And _
           ((Strings.Left(strTableName, 1) = """" And Strings.Right(strTableName, 1) = """") Or _
            (Strings.Left(strTableName, 1) = "[" And Strings.Right(strTableName, 1) = "]")) Then
            ' For a quoted or bracketed name, the suffix goes inside the wrapper: [Order Detail]
            ' becomes [Order Detail_2]. The length check above means a two-character name such as
            ' [] is not unwrapped.
            strHead = Strings.Left(strTableName, 1)
            strTail = Strings.Right(strTableName, 1)
            strBase = Mid(strTableName, 2, Len(strTableName) - 2)
        End If

        ' The check ignores case, so orders collides with ORDERS. intNo was set to 1 so that the
        ' first suffix tried is 2.
        Do While CheckTableNameAsUsed(strRet)
            intNo += 1
            strRet = strHead & strBase & "_" & intNo & strTail
        Loop

        Return strRet

    End Function

    'メイン・サブ1・サブ2で別名が使用済みかを判定
    Private Function CheckTableNameAsUsed(ByVal strTableNameAs As String) As Boolean

        Dim i As Integer

        ' The main table text, every sub table 1 alias and every sub table 2 alias are compared,
        ' with UCase making the comparison case-insensitive. The first hit returns True.
        If UCase(cboMainTable.Text) = UCase(strTableNameAs) Then Return True
        For i = 0 To grdSub1List.Rows.Count - 1
            If UCase(grdSub1List.Rows(i).Cells(colSub1TableNameAs.Name).Value) = UCase(strTableNameAs) Then Return True
        Next
        For i = 0 To grdSub2List.Rows.Count - 1
            If UCase(grdSub2List.Rows(i).Cells(colSub2TableNameAs.Name).Value) = UCase(strTableNameAs) Then Return True
        Next

        Return False

    End Function

    ''' <summary>
    ''' 別名からサブテーブル1一覧の行インデックスを取得（無い場合は-1）
    ''' </summary>
    Private Function GetSub1ListIndex(ByVal strTableNameAs As String) As Integer

        ' Unlike CheckTableNameAsUsed, this comparison is exact and case-sensitive. The first
        ' matching row index is returned.
        Dim i As Integer

        For i = 0 To grdSub1List.Rows.Count - 1
            If grdSub1List.Rows(i).Cells(colSub1TableNameAs.Name).Value = strTableNameAs Then
                Return i
            End If
        Next

        Return -1

    End Function

    ''' <summary>
    ''' 行設定の開始行（bolStart=True）または終了行を取得（設定なしは0）
    ''' </summary>
    ''' <remarks>グリッドの行インデックスがExcelの行番号</remarks>
    Private Function GetReportExcelRow(ByVal strRowType As String, ByVal bolStart As Boolean) As Integer

        ' The scan starts at row 1 because a grid row index equals the Excel row number, so row 0
        ' never maps to a sheet row. Column 1 holds the row type.
        Dim i As Integer
        Dim intRet As Integer = 0

        ' For a start row the first match returns at once; for an end row the last match is kept.
        ' For example, with the type on rows 3, 4 and 5, the start is 3 and the end is 5. If the
        ' type never appears, both are 0.
        For i = 1 To grdReportExcel.Rows.Count - 1
            If grdReportExcel.Rows(i).Cells(1).Value = strRowType Then
                If bolStart Then Return i
                intRet = i
            End If
        Next

        Return intRet

    End Function

    ''' <summary>
    ''' 接続中データベースのテーブル・ビュー一覧（TABLE_NAME）
    ''' </summary>
    Private Function GetTableName(ByVal bolNoData As Boolean) As DataTable

        Dim tblRet As DataTable = New DataTable()
        Dim dt As DataTable
        Dim strSQL As String = ""
        Dim strName As String
        Dim i As Integer

        ' There is a single string column. With bolNoData a blank first row is added, and the rest
        ' are filled per database type.
        tblRet.Columns.Add("TABLE_NAME", System.Type.GetType("System.String"))

        If bolNoData = True Then
            tblRet.Rows.Add("")
        End If

        Select Case clsDb.Database

            Case clsDb.STR_ORACLE
                ' Tables and views owned by the current user are merged and sorted by name, and
                ' UNION also drops duplicate names. Names that need quoting are wrapped in double
                ' quotes with inner quotes doubled, so My"Tab becomes "My""Tab".
                strSQL = " SELECT TABLE_NAME FROM USER_TABLES" & _
                         " UNION SELECT VIEW_NAME AS TABLE_NAME FROM USER_VIEWS" & _
                         " ORDER BY TABLE_NAME"
                dt = clsDb.GetDataTable(strSQL)
                For i = 0 To dt.Rows.Count - 1
                    strName = dt.Rows(i)("TABLE_NAME").ToString()
                    '小文字・漢字等の場合は""を付ける
                    If clsCommon.CheckSpecialChar(strName, clsDb.STR_ORACLE) = True Then
                        strName = """" & Replace(strName, """", """""") & """"
                    End If
                    tblRet.Rows.Add(strName)
                Next

            Case clsDb.STR_SQLSERVER
                '2005以降かをチェック
                dt = clsDb.GetDataTable(" SELECT SERVERPROPERTY('productversion') AS PRODUCTVERSION")
                If CInt(clsCommon.GetWord(dt.Rows(0).Item("PRODUCTVERSION").ToString(), ".", 1)) >= 9 Then
                    strSQL = " SELECT NAME FROM sys.objects WHERE TYPE = 'U' OR TYPE = 'V' ORDER BY NAME"
                Else
                    strSQL = " SELECT NAME FROM sysobjects WHERE TYPE = 'U' OR TYPE = 'V' ORDER BY NAME"
                End If
                dt = clsDb.GetDataTable(strSQL)
                For i = 0 To dt.Rows.Count - 1
                    strName = dt.Rows(i)("NAME").ToString()
                    '小文字・漢字等の場合は[]を付ける
                    If clsCommon.CheckSpecialChar(strName, clsDb.STR_SQLSERVER) = True Then
                        ' Names that need quoting are bracketed, and a closing bracket inside is
                        ' doubled, so a]b becomes [a]]b].
                        strName = "[" & Replace(strName, "]", "]]") & "]"
                    End If
                    tblRet.Rows.Add(strName)
                Next

            Case clsDb.STR_ACCESS
                ' Passing all four schema restrictions as Nothing returns every table-like object.
                ' Only TABLE and VIEW rows are kept, which leaves out other types such as system
                ' tables.
                dt = clsDb.GetSchema("Tables", New String() {Nothing, Nothing, Nothing, Nothing})
                For i = 0 To dt.Rows.Count - 1
                    If dt.Rows(i)("TABLE_TYPE").ToString() = "TABLE" Or dt.Rows(i)("TABLE_TYPE").ToString() = "VIEW" Then
                        strName = dt.Rows(i)("TABLE_NAME").ToString()
                        '小文字・漢字等の場合は[]を付ける
                        If clsCommon.CheckSpecialChar(strName, clsDb.STR_ACCESS) = True Then
                            ' Access names are bracketed without any escaping of inner brackets.
                            strName = "[" & strName & "]"
                        End If
                        tblRet.Rows.Add(strName)
                    End If
                Next

            ' For CSV the only entry is the file name taken from the chosen path.
            Case clsDb.STR_CSV
                '選択したCSVファイル（呼出し元で最後の行を選択する）
                tblRet.Rows.Add(System.IO.Path.GetFileName(lblAccessPath.Text))

        End Select

        Return tblRet

    End Function

    ''' <summary>
    ''' データ抽出の実行（中断ボタンまたはタブ切替で中断）
    ''' </summary>
    Private Sub ViewRun()

        ' The flow is: clear the result grid, build the SQL and grid columns through SetSqlString,
        ' hide the run button while reading, then restore it. A False result from SetSqlString
        ' stops the run before any query is sent.
        Dim strSql As String = ""
        Dim arrJokenName() As String = Nothing
        Dim arrJokenTypeKbn() As String = Nothing
        Dim intJokenCount As Integer = 0
        Dim objReader As System.Data.OleDb.OleDbDataReader = Nothing
        Dim arrValue() As Object
        Dim intCount As Integer = 0

        Me.Cursor = Cursors.WaitCursor

        Call ViewClear()

        'SQL文作成（一覧の列も作成、パラメータ条件は除く）
        If SetSqlString(strSql, arrJokenName, arrJokenTypeKbn, intJokenCount, True) = False Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        '実行中は中断ボタンを表示
        bolCancelFlg = False
        cmdViewRun.Visible = False

        Try
            objReader = clsDb.ExecuteQuery(strSql)
            ' The value buffer is sized once to the reader's field count. GetValues fills it for
            ' each row, and it is passed as the new grid row's cell values.
            ReDim arrValue(objReader.FieldCount - 1)

            Do While bolCancelFlg = False AndAlso objReader.Read()
                objReader.GetValues(arrValue)
                grdView.Rows.Add(arrValue)
                intCount += 1
                ' Every 100 rows the count label is refreshed and DoEvents lets pending clicks
                ' run, which is where ViewCancel can set the flag. For 250 rows, the label shows
                ' 100 and then 200 while reading, and 250 at the end.
                If intCount Mod 100 = 0 Then
                    lblViewCount.Text = Format(intCount, "#,##0")
                    Application.DoEvents()
                End If
            Loop

        Catch ex As Exception
            MsgBox("データを抽出できませんでした。" & vbCrLf & vbCrLf & ex.Message, _
                   MsgBoxStyle.Critical, My.Application.Info.ProductName)
        Finally
            ' The reader is closed on completion, cancel or error alike. Rows read before a
            ' failure or cancel remain in the grid, and the count below reports them.
            If Not objReader Is Nothing Then objReader.Close()
        End Try

        lblViewCount.Text = Format(intCount, "#,##0")
        cmdViewRun.Visible = True
        Me.Cursor = Cursors.Default

    End Sub

    'データ抽出の中断
    Private Sub ViewCancel()

        ' Only the flag is set here. The read loop checks it before each row, so a cancel handled
        ' during DoEvents stops the run at the next row.
        bolCancelFlg = True

    End Sub

    'データ抽出結果のクリア
    Private Sub ViewClear()

        ' Columns are removed as well as rows, because SetSqlString rebuilds the grid columns on
        ' each run.
        lblViewCount.Text = "0"
        grdView.Rows.Clear()
        grdView.Columns.Clear()

    End Sub

    '入力コントロールEnter時：内容を全選択
    Private Sub ControlEnter(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtBlankRow.Enter, txtDatabaseName.Enter, txtPageRow.Enter, txtPassword.Enter, _
                txtReportEndRow.Enter, txtReportStartRow.Enter, txtServerName.Enter, txtUserName.Enter

        ' sender is typed Object, so SelectAll is called late-bound; every control listed in
        ' Handles must expose it.
        sender.SelectAll()

    End Sub

    '入力コントロールKeyDown時：Enterで次(Shift押下時は前)のコントロールへ移動
    Private Sub ControlKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles cboMainTable.KeyDown, cboReportGroupName1.KeyDown, cboReportGroupName2.KeyDown, cboReportGroupName3.KeyDown, _
                cboReportRowSetup.KeyDown, cboSub1Link.KeyDown, cboSub1Table.KeyDown, cboSub2Link.KeyDown, _
                cboSub2Sub1Table.KeyDown, cboSub2Table.KeyDown, chkReportPageKey1.KeyDown, chkReportPageKey2.KeyDown, _
                chkReportPageKey3.KeyDown, rdbBlank1.KeyDown, rdbBlank2.KeyDown, rdbDatabase1.KeyDown, _
                rdbDatabase2.KeyDown, rdbDatabase3.KeyDown, rdbDatabase4.KeyDown, rdbNoData1.KeyDown, _
                rdbNoData2.KeyDown, rdbOutput1.KeyDown, rdbOutput2.KeyDown, rdbOutput3.KeyDown, _
                rdbPage1.KeyDown, rdbPage2.KeyDown, txtBlankRow.KeyDown, txtDatabaseName.KeyDown, _
                txtPageRow.KeyDown, txtPassword.KeyDown, txtReportEndRow.KeyDown, txtReportStartRow.KeyDown, _
                txtServerName.KeyDown, txtUserName.KeyDown

        ' Enter moves forward, or backward with Shift, through tab stops, including nested
        ' controls, and wraps at the ends. Handled keeps Enter from doing anything else.
        If e.KeyCode = Keys.Enter Then
            Me.SelectNextControl(CType(sender, Control), Not e.Shift, True, True, True)
            e.Handled = True
        End If

    End Sub

    '入力コントロールKeyPress時：入力可能な文字以外は入力不可
    Private Sub ControlKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles cboMainTable.KeyPress, cboReportGroupName1.KeyPress, cboReportGroupName2.KeyPress, cboReportGroupName3.KeyPress, _
                cboReportRowSetup.KeyPress, cboSub1Link.KeyPress, cboSub1Table.KeyPress, cboSub2Link.KeyPress, _
                cboSub2Sub1Table.KeyPress, cboSub2Table.KeyPress, chkReportPageKey1.KeyPress, chkReportPageKey2.KeyPress, _
                chkReportPageKey3.KeyPress, txtBlankRow.KeyPress, txtDatabaseName.KeyPress, txtPageRow.KeyPress, _
                txtPassword.KeyPress, txtReportEndRow.KeyPress, txtReportStartRow.KeyPress, txtServerName.KeyPress, _
                txtUserName.KeyPress

        ' All characters pass by default. The four row-count boxes accept numbers only, and a
        ' rejected key is dropped by setting Handled.
        Dim intInputType As CommonClass.InputType = CommonClass.InputType.All

        '行数は数字のみ
        If sender Is txtBlankRow Or sender Is txtPageRow Or sender Is txtReportStartRow Or sender Is txtReportEndRow Then
            intInputType = CommonClass.InputType.Number
        End If

        If clsCommon.CheckInputKey(e.KeyChar, intInputType) = False Then
            e.Handled = True
        End If

    End Sub

    '入力コントロールTextChanged時：設定に変更があった状態にする
    Private Sub ControlTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles txtBlankRow.TextChanged, txtDatabaseName.TextChanged, txtPageRow.TextChanged, txtPassword.TextChanged, _
                txtServerName.TextChanged, txtUserName.TextChanged

        ' Only the boxes listed in Handles mark the settings as changed; the report start and end
        ' row boxes are not among them.
        bolChangeFlg = True

    End Sub

    'グリッドの行番号描画（帳票レイアウトは行インデックスがExcelの行番号）
    Private Sub ControlCellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) _
        Handles grdMainTable.CellPainting, grdReportExcel.CellPainting, grdReportTable.CellPainting, grdSub1List.CellPainting, _
                grdSub1MainTable.CellPainting, grdSub1Table.CellPainting, grdSub2List.CellPainting, _
                grdSub2Sub1Table.CellPainting, grdSub2Table.CellPainting, grdView.CellPainting

        ' A negative column index with a non-negative row index is a row header cell, so column
        ' headers are left alone. Numbers are 1-based, except in grdReportExcel, where the row
        ' index is shown as is so that it matches the Excel row.
        If e.ColumnIndex < 0 And e.RowIndex >= 0 Then

            Dim intRowNo As Integer = e.RowIndex + 1
            If sender Is grdReportExcel Then intRowNo = e.RowIndex

            ' The default header is painted first, then the number is drawn right-aligned inside
            ' the cell shrunk by 2 pixels per side. Handled stops a second default paint.
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)

            Dim rectIndex As Rectangle = e.CellBounds
            rectIndex.Inflate(-2, -2)
            TextRenderer.DrawText(e.Graphics, intRowNo.ToString(), e.CellStyle.Font,
                                  rectIndex, e.CellStyle.ForeColor,
                                  TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
            e.Handled = True

        End If

    End Sub

End Class
