' Manages the report-layout grid and the database connection panel of the form. Grid events keep
' the start and end row boxes in step with the user's selection or double-click, turn dragged
' strings into "tbl[...]" cell values, and copy and paste through the clipboard. Cell edits raise
' the shared bolChangeFlg that FormClose checks before it discards work. DatabaseOpen first
' validates the inputs with DatabaseOpenInputCheck, then pushes them into the shared
' PublicModule.clsDb settings, fills the three table combo boxes, and locks the connection fields
' through ConnectInfoEnable(False). DatabaseClose closes the connection, clears the form with
' FormClear and only then calls ConnectInfoEnable(True), so that the radio buttons FormClear
' resets decide which fields become editable. The Enabled state of cmdDatabaseOpen doubles as the
' record of whether a connection is open.
Imports System.IO

Partial Public Class EXRMT010Form
    Inherits System.Windows.Forms.Form

    '終了行を入力する
    Private Sub txtReportEndRow_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtReportEndRow.Leave

        '終了値が正の整数かチェック
        If IsNumeric(txtReportEndRow.Text) Then
            ' Math.Round rounds a decimal entry before it is written back, so "3.6" becomes "4".
            txtReportEndRow.Text = Format(Math.Round(CDbl(txtReportEndRow.Text)), "0")

            '終了値が行数を超えていないかチェック
            If CDbl(txtReportEndRow.Text) < 1 _
            Or CDbl(txtReportEndRow.Text) > grdReportExcel.Rows.Count - 1 _
            Then
                ' Row 0 is treated as a header, so a valid end row runs from 1 to Rows.Count - 1;
                ' with 11 grid rows, an entry of "12" or "0" is erased here.
                txtReportEndRow.Text = ""
            End If
        Else
            ' A non-numeric entry, including an empty box, is blanked silently rather than
            ' reported, so the box can hold an empty string after focus leaves it.
            txtReportEndRow.Text = ""
        End If

    End Sub

    'Sub:行設定ボタンをクリックする
    Private Sub cmdReportRowSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReportRowSetup.Click

        '行設定ブック作成処理を呼び出す
        ReportRowSetup()

    End Sub

    'Sub:CellをDoubleClickする
    Private Sub grdReportExcel_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdReportExcel.CellDoubleClick

        ' Only a double-click in column 1 reacts; the unbroken run of equal values around the
        ' clicked row becomes the start and end rows.
        Dim intRowCnt As Integer

        'カーソルを砂時計にする
        Me.Cursor = Cursors.WaitCursor

        '有効なCellかチェックする
        If (e.RowIndex >= 0) And (e.ColumnIndex = 1) Then

            '選択しているCell内容がブランクかチェックする
            If Trim(CStr(grdReportExcel.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)) <> "" Then

                'Cell内容があればコンボボックスに設定する
                cboReportRowSetup.SelectedValue = grdReportExcel.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            Else

                'Cell内容がブランクであればコンボボックスをブランクに設定する
                cboReportRowSetup.SelectedValue = ""
            End If

            '開始行の検索
            '選択位置から一致する上の行を検索する
            For intRowCnt = e.RowIndex To 1 Step -1

                'Cell内容が一致すればその行数を開始行にする
                If grdReportExcel.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = grdReportExcel.Rows(intRowCnt).Cells(e.ColumnIndex).Value Then
                    ' The upward scan stops at row 1 and never examines row 0, and the clicked row
                    ' always matches itself. Example: rows 3 to 6 hold "A" and row 2 holds "B";
                    ' double-clicking row 5 gives start 3. If row 0 is clicked, the loop runs zero
                    ' times and the start box keeps its previous text.
                    txtReportStartRow.Text = CStr(intRowCnt)
                Else

                    '一致しなければループを終了する
                    Exit For
                End If
            Next

            '終了行の検索
            '選択位置から一致する下の行を検索する
            For intRowCnt = e.RowIndex To grdReportExcel.Rows.Count - 1

                'Cell内容が一致すればその行数を終了行にする
                If grdReportExcel.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = grdReportExcel.Rows(intRowCnt).Cells(e.ColumnIndex).Value Then
                    ' The downward scan mirrors the upward one and can run to the last grid row;
                    ' in the same example, if row 7 differs, the end row becomes 6.
                    txtReportEndRow.Text = CStr(intRowCnt)
                Else

                    '一致しなければループを終了する
                    Exit For
                End If
            Next
        End If

        'カーソルを元に戻す
        Me.Cursor = Cursors.Default

    End Sub

    '右クリックのポップアップ
    Private Sub grdReportExcel_CellMouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdReportExcel.CellMouseDown

        'マウスの右クリックか判断
        If e.Button = Windows.Forms.MouseButtons.Right Then

            'Cell以外を除く
            If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then

                'カレントセルに押された座標を設定
                grdReportExcel.CurrentCell = grdReportExcel(e.ColumnIndex, e.RowIndex)

                'カレントセルにフォーカスを設定
                grdReportExcel.Focus()

                '列が区分以外
                If e.ColumnIndex <> 1 Then

                    '区分セル以外で入力規則が設定されていればポップアップを設定
                    If ReportExcelGroupMenuPopup(e.RowIndex, e.ColumnIndex) = False Then

                        '入力規則設定のポップアップ
                        ReportExcelInputMenuPopup(e.RowIndex, e.ColumnIndex)
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' While bolSkipFlg is set, value changes do not mark the settings as changed; otherwise every
    ''' change, including a drop, raises bolChangeFlg for FormClose to check.
    ''' </summary>
    Private Sub grdReportExcel_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdReportExcel.CellValueChanged

        '値の変更
        If bolSkipFlg = False Then

            '変更フラグを有効にする
            bolChangeFlg = True
        End If

    End Sub

    ''' <summary>
    ''' Dropping a string on any cell outside column 1 stores it wrapped as a table reference, so
    ''' dragging "ORDERS" produces "tbl[ORDERS]".
    ''' </summary>
    Private Sub grdReportExcel_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles grdReportExcel.DragDrop

        Dim myHitTest As System.Windows.Forms.DataGridView.HitTestInfo

        Dim myClientPoint As System.Drawing.Point

        'データが文字列形式かチェック
        If e.Data.GetDataPresent(GetType(String)) Then

            'マウスポインタの位置にあるセルを特定する
            myClientPoint = grdReportExcel.PointToClient(New Point(e.X, e.Y))
            ' The drag coordinates arrive in screen space, so they are converted to grid client
            ' coordinates before the hit test; the same client point later positions the popup
            ' menu.
            myHitTest = grdReportExcel.HitTest(myClientPoint.X, myClientPoint.Y)

            'セルかチェック
            If myHitTest.Type = DataGridViewHitTestType.Cell Then

                '印刷項目列かチェック
                If myHitTest.ColumnIndex <> 1 Then

                    'カレントセルを設定する
                    grdReportExcel.CurrentCell = grdReportExcel(myHitTest.ColumnIndex, myHitTest.RowIndex)
                    ' The drop cell is made current and focused first, so it is shown as selected
                    ' while the confirmation prompt is open.
                    grdReportExcel.Focus()

                    '既存データがブランクでなく置換するデータと異なる場合に確認メッセージを表示
                    If Trim(CStr(grdReportExcel.Rows(myHitTest.RowIndex).Cells(myHitTest.ColumnIndex).Value)) <> "" _
                    And grdReportExcel.Rows(myHitTest.RowIndex).Cells(myHitTest.ColumnIndex).Value <> "tbl[" & e.Data.GetData(GetType(String)) & "]" Then

                        ' The prompt names the cell by column header plus row index, so header "B"
                        ' and row 4 give "B4", and it shows the old and new values. No prompt
                        ' appears when the cell is blank or already holds the same reference.
                        If MsgBox(grdReportExcel.Columns(myHitTest.ColumnIndex).HeaderText & CStr(myHitTest.RowIndex) & _
                                  "のセルを置き換えてもよろしいですか？" & vbCrLf & vbCrLf & _
                                  "置換前：" & grdReportExcel.Rows(myHitTest.RowIndex).Cells(myHitTest.ColumnIndex).Value & vbCrLf & _
                                  "置換後：" & "tbl" & "[" & e.Data.GetData(GetType(String)) & "]", _
                                  MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.ProductName) = vbNo Then

                            ' Answering No leaves the cell untouched and also skips the popup
                            ' menu.
                            Exit Sub
                        End If
                    End If

                    'データのドロップ（セルの値を置換）
                    grdReportExcel.Rows(myHitTest.RowIndex).Cells(myHitTest.ColumnIndex).Value = "tbl" & "[" & e.Data.GetData(GetType(String)) & "]"

                    '対象セルに入力規則が設定されていればポップアップを設定
                    If ReportExcelGroupMenuPopup(myHitTest.RowIndex, myHitTest.ColumnIndex) Then
                        ' The group popup opens at the drop point only when
                        ' ReportExcelGroupMenuPopup returns True for that cell; otherwise the drop
                        ' ends without a menu.
                        mnuReportExcelGroup.Show(CType(sender, Control), myClientPoint)
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub grdReportExcel_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles grdReportExcel.DragEnter

        'データが文字列形式かチェック
        If e.Data.GetDataPresent(GetType(String)) Then
            ' Copy is the only effect offered, and only for string data, which matches the string
            ' check in DragDrop.
            e.Effect = DragDropEffects.Copy

            '文字列形式でない場合には
        Else
            ' With the effect set to None, the cursor shows a no-drop sign and this drag cannot be
            ' dropped on the grid.
            e.Effect = DragDropEffects.None
        End If

    End Sub

    'フォーカスをセットする
    Private Sub grdReportExcel_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdReportExcel.Enter

        ' On focus, the selection highlight switches to light blue.
        Dim intColCnt As Integer

        '選択している場合は背景色を変える（読み取り専用列以外）
        grdReportExcel.DefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(RGB(198, 205, 255))
        ' A column's own DefaultCellStyle.SelectionBackColor, once set, overrides the grid-wide
        ' value, so read-only columns are set one by one as well.
        For intColCnt = 0 To grdReportExcel.Columns.Count - 1
            If grdReportExcel.Columns.Item(intColCnt).ReadOnly = True Then
                grdReportExcel.Columns.Item(intColCnt).DefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(RGB(198, 205, 255))
            End If
        Next

    End Sub

    'フォーカスを外す
    Private Sub grdReportExcel_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdReportExcel.Leave

        Dim intColCnt As Integer

        '選択している解除の場合は背景色を元に戻す（読み取り専用列以外)
        grdReportExcel.DefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 255, 255))
        ' On leaving focus, the grid-wide highlight turns white and each read-only column's
        ' highlight is set to its own BackColor, so selected cells stop standing out while another
        ' control has focus.
        For intColCnt = 0 To grdReportExcel.Columns.Count - 1
            If grdReportExcel.Columns.Item(intColCnt).ReadOnly = True Then
                grdReportExcel.Columns.Item(intColCnt).DefaultCellStyle.SelectionBackColor = grdReportExcel.Columns.Item(intColCnt).DefaultCellStyle.BackColor
            End If
        Next

    End Sub

    'KeyDown
    Private Sub grdReportExcel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdReportExcel.KeyDown

        ' These four values start at 0 and are only passed to SetClipboardToGrid; this handler
        ' never reads them afterwards.
        Dim intPasteStartRow As Integer
        Dim intPasteEndRow As Integer
        Dim intPasteStartCol As Integer
        Dim intPasteEndCol As Integer

        'PASTEかチェック
        If e.Control = True And e.KeyCode = Keys.V Then

            'PASTE処理を実行する
            PublicModule.clsCommon.SetClipboardToGrid(grdReportExcel, intPasteEndCol, intPasteStartCol, intPasteEndRow, intPasteStartRow)
        End If

        'コピーをチェックする
        If e.Control = True And e.KeyCode = Keys.C Then

            'コピーフラグを有効にする
            bolClipboardFlg = True
        End If

    End Sub

    'KeyUp
    Private Sub grdReportExcel_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdReportExcel.KeyUp

        ' Ctrl+C only raises a flag in KeyDown; the clipboard is written here on key release and
        ' is replaced with just the plain text of the selected cells.
        If bolClipboardFlg = True Then

            'COPY処理を実行する
            Try
                ' GetClipboardContent returns Nothing when no cell is selected, and the clipboard
                ' can be held by another process; either failure is swallowed, and the flag is
                ' cleared in every case.
                Clipboard.SetDataObject(grdReportExcel.GetClipboardContent.GetText)
            Catch ex As Exception
            End Try

            'コピーフラグを無効にする
            bolClipboardFlg = False
        End If

    End Sub

    '選択行が変わった場合は開始行終了行を設定する
    Private Sub grdReportExcel_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdReportExcel.SelectionChanged

        ' SelectedRows lists only rows selected as whole rows, so this runs for full-row
        ' selections. Row 0 is skipped as a header; among the other rows the smallest index
        ' becomes the start and the largest the end, so selecting rows 7, 2 and 4 gives 2 and 7.
        Dim objSelectedRow As DataGridViewRow
        Dim intCnt_St As Integer
        Dim intCnt_Ed As Integer

        '選択行がある場合のみ実行する
        If grdReportExcel.SelectedRows.Count <> 0 Then

            '開始行、終了行の初期値設定
            intCnt_St = grdReportExcel.Rows.Count - 1
            ' The start is seeded with the last row index and the end with 0, so any real selected
            ' row replaces both; if only row 0 is selected, the boxes show Rows.Count - 1 and 0.
            intCnt_Ed = 0

            '選択している行を順次チェックする
            For Each objSelectedRow In grdReportExcel.SelectedRows

                'ヘッダー行以外の場合
                If objSelectedRow.Index <> 0 Then

                    'キーが開始行より上ならば開始行の変数へセットしなおす
                    If intCnt_St > objSelectedRow.Index Then
                        intCnt_St = objSelectedRow.Index
                    End If

                    'キーが終了行より下ならば終了行の変数へセットしなおす
                    If intCnt_Ed < objSelectedRow.Index Then
                        intCnt_Ed = objSelectedRow.Index
                    End If
                End If
            Next

            '開始行、終了行の設定
            txtReportStartRow.Text = CStr(intCnt_St)
            ' These assignments overwrite whatever was typed or set by a double-click.
            txtReportEndRow.Text = CStr(intCnt_Ed)
        End If

    End Sub

    '行の削除を行わないように制御する
    Private Sub grdReportExcel_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles grdReportExcel.UserDeletingRow

        'キャンセルを設定する
        e.Cancel = True

    End Sub

    '初期化
    Private Sub FormClear(ByVal bolConnectInfoClear As Boolean, ByVal bolTableInfoClear As Boolean, ByVal bolReportInfoClear As Boolean)

        '接続情報クリアの場合
        If bolConnectInfoClear = True Then

            'Excel設定ファイル名
            lblTemplatePath.Text = ""

            '出力Excel設定
            rdbOutput1.Checked = True

            'データなし時リスト作成
            rdbNoData1.Checked = True

            '2ページ目以降複数区分での空白行上書き
            rdbBlank1.Checked = True

            '複数ページ対応
            grpPage.Enabled = True
            ' grpPage is re-enabled as well as reset, so the page option can be used again after a
            ' clear.
            rdbPage1.Checked = True

            '接続先データベース
            rdbDatabase1.Checked = True
            ' Together with selecting rdbDatabase1, clearing every connection field returns the
            ' panel to its Oracle default; ConnectInfoEnable(True) later decides which of these
            ' fields are editable.
            txtServerName.Text = ""
            txtDatabaseName.Text = ""
            txtUserName.Text = ""
            txtPassword.Text = ""
            lblAccessPath.Text = ""
        End If

        'テーブル情報クリアの場合
        If bolTableInfoClear = True Then

            'メイン（タブ）
            cboMainTable.Text = ""
            grdMainTable.Rows.Clear()

            'サブ１
            '（１）サブ１のマスター
            lblSub1MainTable.Text = ""
            grdSub1MainTable.Rows.Clear()

            '（２）サブ１のテーブル
            cboSub1Table.Tag = ""
            cboSub1Table.Text = ""

            ' Each sub-table section returns to an editable combo box with the label hidden, link
            ' type "1" and only the Insert button enabled, as if nothing had been registered yet.
            cboSub1Table.Enabled = True
            cboSub1Table.Visible = True
            lblSub1Table.Text = ""
            lblSub1Table.Visible = False
            cboSub1Link.SelectedValue = "1"
            grdSub1Table.Rows.Clear()

            cmdSub1Insert.Enabled = True
            cmdSub1Update.Enabled = False
            cmdSub1Delete.Enabled = False
            ' The sub-table change flags are cleared here with their tables; bolChangeFlg is
            ' handled separately at the end.
            bolSub1ChangeFlg = False

            grdSub1List.Rows.Clear()

            'サブ２
            '（１）サブ２のマスター
            cboSub2Sub1Table.Enabled = True
            cboSub2Sub1Table.SelectedValue = ""
            grdSub2Sub1Table.Rows.Clear()

            '（２）サブ２のテーブル
            cboSub2Table.Tag = ""
            cboSub2Table.Text = ""

            cboSub2Table.Enabled = True
            cboSub2Table.Visible = True
            lblSub2Table.Text = ""
            lblSub2Table.Visible = False
            cboSub2Link.SelectedValue = "1"
            grdSub2Table.Rows.Clear()

            cmdSub2Insert.Enabled = True
            cmdSub2Update.Enabled = False
            cmdSub2Delete.Enabled = False
            bolSub2ChangeFlg = False

            grdSub2List.Rows.Clear()

            'View
            lblViewCount.Text = "0"
            grdView.Rows.Clear()
            ' grdView loses its columns as well as its rows, so the next view starts with no
            ' column layout.
            grdView.Columns.Clear()
        End If

        '帳票設定クリアの場合
        If bolReportInfoClear = True Then

            '出力テーブル
            grdReportTable.Rows.Clear()

            '出力グループ
            cboReportGroupName1.Items.Clear()
            cboReportGroupName2.Items.Clear()
            cboReportGroupName3.Items.Clear()
            chkReportPageKey1.Checked = False
            chkReportPageKey2.Checked = False
            chkReportPageKey3.Checked = False

            '行設定
            txtReportStartRow.Text = ""
            txtReportEndRow.Text = ""
            cboReportRowSetup.SelectedValue = ""

            '帳票
            '新規にExcelテンプレートが採用された場合には一旦リセットする（グループ行の色など）
            grdReportExcel.Rows.Clear()
            ' Removing the columns of grdReportExcel too means the next template rebuilds the
            ' layout, including group row colours, from scratch.
            grdReportExcel.Columns.Clear()
        End If

        '変更フラグをクリア
        If bolConnectInfoClear = True Then
            ' bolChangeFlg is reset only when connection info is cleared; clearing only tables or
            ' report settings leaves any pending-change state for FormClose to see.
            bolChangeFlg = False
        End If

    End Sub

    '終了
    Private Sub FormClose()

        '変更がある場合
        If bolChangeFlg Or bolSub1ChangeFlg Or bolSub2ChangeFlg = True Then

            '終了の確認メッセージを表示
            If MsgBox("帳票設定に変更があります。" & vbCrLf & _
                      "変更を保存せずに終了しますか？", _
                       MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.ProductName) = vbNo Then

                ' The prompt appears when any of the three change flags is set, and answering No
                ' keeps the form open with everything intact.
                Exit Sub
            End If
        End If

        'データベースが使用可能の状態

        If cmdDatabaseOpen.Enabled = False Then

            'データベースのクローズ処理を呼び出す
            PublicModule.clsDb.DbClose()
        End If

        PublicModule.clsCommon.OwnerFormVisible(Me, True)

        ' The connection above is closed only when cmdDatabaseOpen is disabled, which is the state
        ' a successful DatabaseOpen leaves. bolEndFlg is set before Close, so it is already True
        ' while the closing events raised by Close run.
        bolEndFlg = True

        'フォームを閉じる
        Me.Close()

        'フォームを破棄する
        Me.Dispose()

    End Sub

    'データベースオープン
    Private Function DatabaseOpen() As Boolean

        ' Only the TABLE_NAME column of the list returned by GetTableName(True) is used.
        Dim tblDbRecSet As DataTable
        Dim intRowCnt As Integer

        '入力値チェック
        If DatabaseOpenInputCheck() = False Then
            ' A failed check has already shown its own message and focused the control, so this
            ' returns without touching the connection.
            Return False
        End If

        Try

            'データベースオープン
            '選択されているデータベースに接続する
            Select Case True
                ' Select Case True runs the branch of the first checked radio button; each branch
                ' sets only the clsDb properties its database type uses, then calls DbOpen.
                Case rdbDatabase1.Checked
                    ' For Oracle, the database name box carries the connect target and no server
                    ' name is set.
                    PublicModule.clsDb.Database = PublicModule.clsDb.STR_ORACLE '「Oracle」
                    PublicModule.clsDb.DatabaseName = txtDatabaseName.Text
                    PublicModule.clsDb.UserId = txtUserName.Text
                    PublicModule.clsDb.Password = txtPassword.Text
                    PublicModule.clsDb.DbOpen()

                Case rdbDatabase2.Checked
                    PublicModule.clsDb.Database = PublicModule.clsDb.STR_SQLSERVER '「SQLServer」
                    PublicModule.clsDb.ServerName = txtServerName.Text
                    PublicModule.clsDb.DatabaseName = txtDatabaseName.Text
                    PublicModule.clsDb.UserId = txtUserName.Text
                    PublicModule.clsDb.Password = txtPassword.Text
                    PublicModule.clsDb.DbOpen()

                Case rdbDatabase3.Checked
                    PublicModule.clsDb.Database = PublicModule.clsDb.STR_ACCESS '「Access」
                    ' For Access, the full file path shown in lblAccessPath is the database name;
                    ' DatabaseOpenInputCheck does not require the password here, so it may be
                    ' empty.
                    PublicModule.clsDb.DatabaseName = lblAccessPath.Text
                    PublicModule.clsDb.Password = txtPassword.Text
                    PublicModule.clsDb.DbOpen()

                Case rdbDatabase4.Checked
                    PublicModule.clsDb.Database = PublicModule.clsDb.STR_CSV 'CSV
                    ' For CSV, the connection points at the folder holding the chosen file, so
                    ' "data\orders.csv" gives "data"; no credentials are set.
                    PublicModule.clsDb.DatabaseName = Path.GetDirectoryName(lblAccessPath.Text)
                    PublicModule.clsDb.DbOpen()

            End Select

            'テーブル情報クリア
            cboMainTable.Items.Clear()
            ' All three combo boxes are emptied and refilled from one list, so the main table and
            ' both sub tables offer the same table names.
            cboSub1Table.Items.Clear()
            cboSub2Table.Items.Clear()

            '対象となる全テーブルを取得
            tblDbRecSet = GetTableName(True)

            For intRowCnt = 0 To tblDbRecSet.Rows.Count - 1

                cboMainTable.Items.Add(tblDbRecSet.Rows(intRowCnt)("TABLE_NAME").ToString)
                cboSub1Table.Items.Add(tblDbRecSet.Rows(intRowCnt)("TABLE_NAME").ToString)
                cboSub2Table.Items.Add(tblDbRecSet.Rows(intRowCnt)("TABLE_NAME").ToString)
            Next

            'CSVの場合にはテーブル名の設定が不要のため最後のテーブルを選択する
            If rdbDatabase4.Checked = True Then
                ' For CSV, the last listed table is selected automatically, and
                ' ConnectInfoEnable(False) then disables the main combo. An empty list gives
                ' SelectedIndex -1, which means no selection.
                cboMainTable.SelectedIndex = cboMainTable.Items.Count - 1
            End If

            'データベース接続情報を無効にする
            ConnectInfoEnable(False)
            cboMainTable.Focus()

            ' The function returns through its own name, and True is reached only after both the
            ' connection and the table listing have succeeded.
            DatabaseOpen = True
        Catch ex As Exception

            'データベース接続のエラーメッセージを表示
            MsgBox("データベースに接続できませんでした。接続情報を確認して下さい。" & vbCrLf & vbCrLf & ex.Message, _
                   MsgBoxStyle.Critical, My.Application.Info.ProductName)
            ' An exception from DbOpen or GetTableName lands here before ConnectInfoEnable(False)
            ' runs, so the connection fields stay editable and the error text appears under the
            ' fixed message.
            DatabaseOpen = False
        End Try

    End Function

    'データベースクローズ
    Private Sub DatabaseClose(ByVal bolConnectInfoClear As Boolean, _
                              ByVal bolTableInfoClear As Boolean, ByVal bolReportInfoClear As Boolean)

        'データベースクローズ
        PublicModule.clsDb.DbClose()

        'データベースクリア
        FormClear(bolConnectInfoClear, bolTableInfoClear, bolReportInfoClear)

        'データベース接続情報を有効にする
        ConnectInfoEnable(True)

    End Sub

    'データベース接続情報を有効・無効
    Private Sub ConnectInfoEnable(ByVal bolEnable As Boolean)

        ' True unlocks the connection panel for a new connection; False locks it after a
        ' successful open and unlocks the table tabs. The Enabled state chosen here for each field
        ' also decides which fields DatabaseOpenInputCheck requires.
        If bolEnable = True Then

            '選択されているデータベース種類によって、各項目の使用可能状態を設定する
            rdbDatabase1.Enabled = True
            rdbDatabase2.Enabled = True
            rdbDatabase3.Enabled = True
            rdbDatabase4.Enabled = True

            Select Case True
                Case rdbDatabase1.Checked 'Oracle
                    ' Oracle takes no server name, so the box is cleared before it is disabled.
                    txtServerName.Text = ""
                    txtServerName.Enabled = False
                    txtDatabaseName.Enabled = True
                    txtUserName.Enabled = True
                    txtPassword.Enabled = True
                    lblAccessPath.Text = ""
                    cmdAccessPathHelp.Enabled = False

                ' SQL Server is the only type that keeps the server name and requires it.
                Case rdbDatabase2.Checked 'SQLServer
                    txtServerName.Enabled = True
                    txtDatabaseName.Enabled = True
                    txtUserName.Enabled = True
                    txtPassword.Enabled = True
                    lblAccessPath.Text = ""
                    cmdAccessPathHelp.Enabled = False

                ' Access needs only a file path and an optional password; a path left from another
                ' type is kept only if it ends in ".mdb" or ".accdb", so "sales.csv" is cleared.
                Case rdbDatabase3.Checked 'Access
                    txtServerName.Text = ""
                    txtServerName.Enabled = False
                    txtDatabaseName.Text = ""
                    txtDatabaseName.Enabled = False
                    txtUserName.Text = ""
                    txtUserName.Enabled = False
                    txtPassword.Text = ""
                    txtPassword.Enabled = True
                    If lblAccessPath.Text <> "" Then
                        If Path.GetExtension(lblAccessPath.Text) <> ".mdb" And Path.GetExtension(lblAccessPath.Text) <> ".accdb" Then
                            lblAccessPath.Text = ""
                        End If
                    End If
                    cmdAccessPathHelp.Enabled = True

                ' CSV needs only a file path, and a leftover path is kept only when its extension
                ' is ".csv".
                Case rdbDatabase4.Checked 'CSV
                    txtServerName.Text = ""
                    txtServerName.Enabled = False
                    txtDatabaseName.Text = ""
                    txtDatabaseName.Enabled = False
                    txtUserName.Text = ""
                    txtUserName.Enabled = False
                    txtPassword.Text = ""
                    txtPassword.Enabled = False
                    If lblAccessPath.Text <> "" Then
                        If Path.GetExtension(lblAccessPath.Text) <> ".csv" Then
                            lblAccessPath.Text = ""
                        End If
                    End If
                    cmdAccessPathHelp.Enabled = True

            End Select

            ' While no connection is open, the table tabs are disabled and reset to the main tab.
            cmdDatabaseOpen.Enabled = True
            cmdDatabaseClose.Enabled = False
            tabTableInfo.Enabled = False
            tabTableInfo.SelectedTab = tabMain
            cboMainTable.Enabled = True
            cboMainTable.Text = ""

        Else
            rdbDatabase1.Enabled = False
            rdbDatabase2.Enabled = False
            rdbDatabase3.Enabled = False
            rdbDatabase4.Enabled = False
            txtServerName.Enabled = False
            txtDatabaseName.Enabled = False
            txtUserName.Enabled = False
            txtPassword.Enabled = False
            cmdAccessPathHelp.Enabled = False
            cmdDatabaseOpen.Enabled = False
            cmdDatabaseClose.Enabled = True
            tabTableInfo.Enabled = True

            ' For CSV, DatabaseOpen has already picked the main table, so its combo is disabled.
            If rdbDatabase4.Checked = True Then
                cboMainTable.Enabled = False
            Else
                cboMainTable.Enabled = True
            End If
        End If

    End Sub

    'データベースオープン入力値チェック
    Private Function DatabaseOpenInputCheck() As Boolean

        '-----------------------
        '登録商品チェック（起動時にチェック済み）
        '-----------------------
        If PublicModule.clsCommon.CheckLicense(GetSetting(My.Application.Info.AssemblyName, "RegInfo", "License", "")) = False Then
            '試用期間を過ぎているか判断
            If PublicModule.clsCommon.CheckRegDate() = False Then
                ' The license read from the application's RegInfo settings is checked first; only
                ' an unlicensed copy for which CheckRegDate returns False is stopped here.
                MsgBox(My.Application.Info.ProductName & " 試用版の有効期限が切れました。" & vbCrLf & _
                       "ライセンス認証を行ってください。", vbInformation, My.Application.Info.ProductName)
                Return False
            End If
        End If

        'サーバー名が使用可能な場合は入力チェックを実行する
        If txtServerName.Enabled = True Then

            '未入力チェック
            If txtServerName.TextLength = 0 Then

                'サーバー名未入力のエラーメッセージを表示する
                MsgBox("サーバー名が未入力です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                ' Each check runs only for a field ConnectInfoEnable left enabled; the checks go
                ' from server to database to user, and the first blank field is focused and stops
                ' the open.
                txtServerName.Focus()
                Return False
            End If
        End If

        'データベース名が使用可能な場合は入力チェックを実行する
        If txtDatabaseName.Enabled = True Then

            '未入力チェック
            If txtDatabaseName.TextLength = 0 Then

                'データベース名未入力のエラーメッセージを表示する
                MsgBox("データベース名が未入力です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                txtDatabaseName.Focus()
                Return False
            End If
        End If

        'ユーザー名が使用可能な場合は入力チェックを実行する
        If txtUserName.Enabled = True Then

            '未入力チェック
            If txtUserName.TextLength = 0 Then

                'ユーザー名未入力のエラーメッセージを表示する
                MsgBox("接続ユーザーが未入力です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                txtUserName.Focus()
                Return False
            End If
        End If

        'OracleまたはSQLServerの場合はパスワードの入力チェックを実行する
        If rdbDatabase1.Checked Or rdbDatabase2.Checked Then

            '未入力チェック
            If txtPassword.TextLength = 0 Then

                'パスワード未入力のエラーメッセージを表示する
                MsgBox("パスワードが未入力です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                ' The password is required only for Oracle and SQL Server; Access may open without
                ' one, and CSV uses none.
                txtPassword.Focus()
                Return False
            End If
        End If

        'AccessまたはCSVの場合は入力チェックを実行する
        If rdbDatabase3.Checked Or rdbDatabase4.Checked Then

            '未入力チェック
            If (Trim(lblAccessPath.Text)) = "" Then

                'ファイル名未入力のエラーメッセージを表示する
                If rdbDatabase3.Checked = True Then
                    MsgBox("Accessファイルの保存場所が未指定です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                Else
                    MsgBox("CSVファイルの保存場所が未指定です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                End If
                ' A path made only of spaces counts as missing, and focus goes to the browse
                ' button because the path label cannot be typed into.
                cmdAccessPathHelp.Focus()
                Return False
            End If
        End If

        ' Reaching this line means every check that applies to the selected database type has
        ' passed.
        Return True

    End Function

End Class
