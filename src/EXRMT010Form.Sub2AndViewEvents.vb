Partial Public Class EXRMT010Form
    Inherits System.Windows.Forms.Form

    '***************************************************************************
    '*　機能　　：サブ１の設定テーブル一覧行選択時の処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdSub1List_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdSub1List.CellContentClick

        ' A header click gives row -1. Only a click in the edit column loads the setting.
        If e.RowIndex >= 0 Then
            If grdSub1List.Columns(e.ColumnIndex).Name = colSub1Edit.Name Then
                Sub1TableSet()
            End If
        End If

    End Sub

    '***************************************************************************
    '*　機能　　：サブ１の設定テーブル一覧ダブルクリック時の処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdSub1List_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdSub1List.CellDoubleClick

        ' A double click on any data cell loads the setting, not only the edit column.
        If e.RowIndex >= 0 Then Sub1TableSet()

    End Sub
    '***************************************************************************
    '*　機能　　：サブ１設定テーブル一覧Enter
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdSub1List_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSub1List.Enter
        ' Focused grids use this selection color. The Leave handler restores the unfocused one.
        grdSub1List.DefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(RGB(198, 205, 255))
    End Sub
    '***************************************************************************
    '*　機能　　：サブ１設定テーブル一覧Leave
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdSub1List_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSub1List.Leave
        grdSub1List.DefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(RGB(230, 230, 230))
    End Sub

    '***************************************************************************
    '*　機能　　：サブ１設定データ参照の設定データ参照範囲のテーブル選択時の処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub cboSub2Sub1Table_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSub2Sub1Table.SelectedIndexChanged

        ' This passes the combo's SelectedValue. cboSub2Table_SelectedIndexChanged passes the
        ' displayed Text instead.
        Call SetTableInfo(grdSub2Sub1Table, CType(cboSub2Sub1Table.SelectedValue, String))

    End Sub

    '***************************************************************************
    '*　機能　　：サブ１設定シート参照の参照エリア設定値GridView　Enter
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdSub2Sub1Table_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSub2Sub1Table.Enter

        grdSub2Sub1Table.DefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(RGB(198, 205, 255))

    End Sub
    '***************************************************************************
    '*　機能　　：サブ１設定シート参照の参照エリア設定値GridView　Leave
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdSub2Sub1Table_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSub2Sub1Table.Leave

        grdSub2Sub1Table.DefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(RGB(230, 230, 230))

    End Sub

    Private Sub grdSub2Sub1Table_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdSub2Sub1Table.MouseDown

        Dim hti As DataGridView.HitTestInfo

        ' 左側クリックした際にDragイベントを開始する
        If e.Button = System.Windows.Forms.MouseButtons.Left Then

            ' クリック時のセルの情報を取得
            hti = grdSub2Sub1Table.HitTest(e.X, e.Y)

            If hti.Type = DataGridViewHitTestType.Cell Then
                ' Current cell and row selection are set before DoDragDrop because DoDragDrop does
                ' not return until the drop finishes or is cancelled.
                grdSub2Sub1Table.CurrentCell = grdSub2Sub1Table(hti.ColumnIndex, hti.RowIndex)
                grdSub2Sub1Table.Rows(hti.RowIndex).Selected = True
                ' The payload is the 1-based row number as a string (row index 0 gives "1"). It is
                ' the value grdSub2Table_DragDrop writes into the link key cell, so it matches the
                ' 1 to 999 range used in CellParsing.
                grdSub2Sub1Table.DoDragDrop(CStr(hti.RowIndex + 1), DragDropEffects.Copy)
            End If

        End If

    End Sub

    '***************************************************************************
    '*　機能　　：サブ１設定シート参照の設定データ参照　設定データ参照テーブル変更イベント
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub cboSub2Table_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSub2Table.SelectedIndexChanged

        ' This passes the displayed text, not SelectedValue as cboSub2Sub1Table does.
        Call SetTableInfo(grdSub2Table, cboSub2Table.Text)

    End Sub

    '***************************************************************************
    '*　機能　　：サブ１設定シート参照の設定データ参照　リンクキーテーブル変更イベント
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub cboSub2Link_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSub2Link.SelectedIndexChanged

        ' Changing the link key table only marks the settings as changed. The grid is not
        ' reloaded.
        bolSub2ChangeFlg = True

    End Sub

    '***************************************************************************
    '*　機能　　：サブ１設定シート参照の設定データ参照 選択テーブルの出力列すべてを選択する
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub cmdSub2AllSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSub2AllSelect.Click

        Dim intRow As Integer

        For intRow = 0 To grdSub2Table.Rows.Count - 1
            ' Read-only output cells keep their state, so rows that cannot be chosen are never
            ' switched on.
            If grdSub2Table.Rows(intRow).Cells(colSub2Output.Name).ReadOnly = False Then
                grdSub2Table.Rows(intRow).Cells(colSub2Output.Name).Value = True
            End If
        Next

    End Sub
    '***************************************************************************
    '*　機能　　：サブ１設定シート参照の設定データ参照 選択テーブルの出力列でチェックを解除する
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub cmdSub2NotAllSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSub2NotAllSelect.Click

        Dim intRow As Integer

        For intRow = 0 To grdSub2Table.Rows.Count - 1
            ' Only editable output cells are cleared. Read-only ones keep their value.
            If grdSub2Table.Rows(intRow).Cells(colSub2Output.Name).ReadOnly = False Then
                grdSub2Table.Rows(intRow).Cells(colSub2Output.Name).Value = False
            End If
        Next

    End Sub

    '***************************************************************************
    '*　機能　　：サブ１設定シート参照のフィルター設定データGridView 入力状態にするIMEモードの制御
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdSub2Table_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdSub2Table.CellEnter

        ' 編集文字の自動変換
        Select Case grdSub2Table.Columns(e.ColumnIndex).Name
            ' These columns, and any column not listed, leave ImeMode as the previous cell set it.
            Case colSub2Output.Name, colSub2SortNo.Name, colSub2Sort.Name
                ' 別に処理する
            Case colSub2LinkKey.Name, _
                colSub2JokenMark1.Name, colSub2JokenMark2.Name, colSub2JokenMark3.Name
                ' 全角を無効にする
                grdSub2Table.ImeMode = Windows.Forms.ImeMode.Disable
            ' Off starts with IME off but lets the user turn it on for condition values. The link
            ' key and operator columns use Disable, which blocks IME entirely.
            Case colSub2JokenValue1.Name, colSub2JokenValue2.Name, colSub2JokenValue3.Name
                ' IMEモードをオフに変更
                grdSub2Table.ImeMode = Windows.Forms.ImeMode.Off
        End Select

    End Sub
    '***************************************************************************
    '*　機能　　：サブ１設定シート参照のフィルター設定データGridView 右クリック時の処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdSub2Table_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdSub2Table.CellMouseDown

        Dim strColName As String

        If e.Button = MouseButtons.Right Then
            ' A negative index means a header was clicked, so no menu is shown.
            If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
                ' A right click does not move the current cell by default, so it is set here so
                ' the popup menu works on the clicked cell.
                grdSub2Table.CurrentCell = grdSub2Table(e.ColumnIndex, e.RowIndex)
                grdSub2Table.Focus()
                ' 右クリックメニュー
                strColName = grdSub2Table.Columns(e.ColumnIndex).Name
                Select Case strColName
                    Case colSub2JokenValue1.Name, colSub2JokenValue2.Name, colSub2JokenValue3.Name
                        JokenValueMenuPopup(grdSub2Table, e.RowIndex, e.ColumnIndex)
                End Select
            End If
        End If

    End Sub
    '***************************************************************************
    '*　機能　　：サブ１設定シート参照のフィルター設定データGridView クリック時にドロップダウンを開く
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdSub2Table_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdSub2Table.CellMouseUp

        If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
            Select Case grdSub2Table.Columns(e.ColumnIndex).Name
                Case colSub2Sort.Name, colSub2JokenMark1.Name, colSub2JokenMark2.Name, colSub2JokenMark3.Name
                    ' Opens the dropdown with one click only when a single cell is selected and
                    ' not yet editing, so range selection by dragging is left alone.
                    If grdSub2Table.SelectedCells.Count = 1 Then
                        If grdSub2Table.Rows(e.RowIndex).Cells(e.ColumnIndex).IsInEditMode = False Then
                            grdSub2Table.CurrentCell = grdSub2Table(e.ColumnIndex, e.RowIndex)
                            ' F4 goes to the focused control, so the current cell must be set
                            ' before sending it.
                            SendKeys.Send("{F4}")
                        End If
                    End If
            End Select
        End If

    End Sub

    '***************************************************************************
    '*　機能　　：サブ１設定シート参照のフィルター設定データGridView 編集文字の自動変換
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdSub2Table_CellParsing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellParsingEventArgs) Handles grdSub2Table.CellParsing

        Dim strColName As String
        Dim strArray() As String
        Dim strValue As String

        strColName = grdSub2Table.Columns(e.ColumnIndex).Name

        ' 数字のみにする
        Select Case strColName
            Case colSub2SortNo.Name, colSub2LinkKey.Name
                ' 先行処理
                If e.Value <> "" Then    ' スペースは処理しない
                    If IsNumeric(e.Value) = True Then
                        ' Both columns use the SortNo column's format. Math.Round rounds half to even,
                        ' so "2.5" becomes 2 and "3.5" becomes 4.
                        e.Value = Format(Math.Round(CDbl(e.Value)), colSub2SortNo.DefaultCellStyle.Format)
                        ' This guard keeps CDbl from being called on an empty formatted result.
                        If e.Value <> "" Then
                            ' Values outside 1 to 999, and non-numeric input, are blanked rather
                            ' than rejected, so the user can leave the cell.
                            If CDbl(e.Value) < 1 Or _
                                CDbl(e.Value) > 999 Then
                                e.Value = ""
                            End If
                        End If
                    Else
                        e.Value = ""
                    End If
                    ' Marks the value as final so the grid does not run its own parsing on it. An
                    ' empty value skips this step and gets default parsing.
                    e.ParsingApplied = True
                End If
                ' Leaves here so the filter value handling below never runs for these two columns.
                Exit Sub
        End Select

        ' 先行処理
        Select Case strColName
            Case colSub2JokenValue1.Name, colSub2JokenValue2.Name, colSub2JokenValue3.Name
                ' フィルターのみの処理
                If e.Value <> "" Then    ' スペースは処理しない
                    ' Values end up inside single-quoted literals, so double quotes are turned
                    ' into single quotes first.
                    e.Value = Replace(CStr(e.Value), """", "'")
                    e.Value = Trim(CStr(e.Value))
                    ' Quoting applies only when the row's type column holds "1". Other rows keep
                    ' the trimmed text with double quotes already replaced.
                    If grdSub2Table.Rows(e.RowIndex).Cells(colSub2TypeKbn.Name).Value = STR_TYPEKBN_CHAR Then
                        If InStr(CStr(e.Value), ",") <> 0 Then    ' 「,」が存在する場合
                            ' Each non-empty piece is quoted unless it already has the quote, and
                            ' empty pieces are dropped. For example, a,'b',,c becomes 'a','b','c'.
                            strArray = e.Value.ToString.Split(","c)

                            strValue = ""
                            For Each target As String In strArray
                                If target <> "" Then
                                    If strValue <> "" Then strValue += ","
                                    If Mid(target, 1, 1) <> "'" Then strValue += "'"
                                    strValue += target
                                    If Mid(target, Len(target), 1) <> "'" Then strValue += "'"
                                End If
                            Next
                            e.Value = strValue
                        Else
                            ' abc becomes 'abc'. A lone ' both starts and ends with a quote, so
                            ' the second test turns it into ''.
                            If Mid(CStr(e.Value), 1, 1) <> "'" Then e.Value = "'" & e.Value
                            If Mid(CStr(e.Value), Len(e.Value), 1) <> "'" Or _
                                e.Value = "'" Then e.Value &= "'"
                            ' This takes the column just left of the value as its operator column,
                            ' so each JokenMark column must stay directly before its JokenValue
                            ' column. The % rule applies only to a single value, never to a comma
                            ' list.
                            If InStr(CStr(grdSub2Table.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value), "LIKE") <> 0 Then
                                If InStr(CStr(e.Value), "%") = 0 Then
                                    If Mid(CStr(e.Value), Len(e.Value), 1) = "'" Then
                                        ' Inserts % before the closing quote, so 'abc' becomes
                                        ' 'abc%'. An existing % anywhere in the value leaves it
                                        ' unchanged.
                                        e.Value = Mid(CStr(e.Value), 1, Len(e.Value) - 1) & "%" & _
                                                    Mid(CStr(e.Value), Len(e.Value), 1)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    e.ParsingApplied = True
                End If
        End Select

    End Sub
    '***************************************************************************
    '*　機能　　：サブ１設定シート参照のフィルター設定データGridView 変更時の処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdSub2Table_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdSub2Table.CellValueChanged

        ' This is also raised when code sets a cell value, such as the drop at
        ' grdSub2Table_DragDrop or the select-all buttons, so those set the flag too.
        bolSub2ChangeFlg = True

    End Sub

    '***************************************************************************
    '*　機能　　：サブ１設定シート参照のフィルター設定データGridView チェックボックス変更時の処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdSub2Table_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSub2Table.CurrentCellDirtyStateChanged

        ' A checkbox edit is not committed until the cell is left. Committing while dirty raises
        ' CellValueChanged right away, which sets bolSub2ChangeFlg on the click itself.
        Select Case grdSub2Table.Columns(grdSub2Table.CurrentCell.ColumnIndex).Name
            Case colSub2Output.Name
                If grdSub2Table.IsCurrentCellDirty = True Then
                    grdSub2Table.CommitEdit(DataGridViewDataErrorContexts.Commit)
                End If
        End Select

    End Sub

    '***************************************************************************
    '*　機能　　：サブ１設定シート参照　テーブルJoin設定のコピー処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdSub2Table_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles grdSub2Table.DragDrop

        Dim hti As DataGridView.HitTestInfo

        ' Stringにデータが設定されているかを調べる
        If e.Data.GetDataPresent(GetType(System.String)) Then

            ' クリック時のセルの情報を取得
            hti = grdSub2Table.HitTest(grdSub2Table.PointToClient(New Point(e.X, e.Y)).X, grdSub2Table.PointToClient(New Point(e.X, e.Y)).Y)

            If hti.Type = DataGridViewHitTestType.Cell Then
                '読取専用のリンクキーは更新不可
                If grdSub2Table.Rows(hti.RowIndex).Cells(colSub2LinkKey.Name).ReadOnly = False Then
                    ' Setting Value directly bypasses CellParsing, so the 1 to 999 range check is
                    ' not applied to a dropped value. Any string payload is accepted, not only a
                    ' row number.
                    grdSub2Table.Rows(hti.RowIndex).Cells(colSub2LinkKey.Name).Value = e.Data.GetData(GetType(System.String))
                    grdSub2Table.CurrentCell = grdSub2Table(colSub2LinkKey.Name, hti.RowIndex)
                    grdSub2Table.Focus()
                End If
            End If

        End If

    End Sub
    '***************************************************************************
    '*　機能　　：サブ１設定シート参照　テーブルJoin設定DragEnter時の処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdSub2Table_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles grdSub2Table.DragEnter

        ' ドラッグされてきたデータが文字列か調べる
        If e.Data.GetDataPresent(GetType(System.String)) Then
            ' Without the Copy effect, DragDrop is never raised for this grid.
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    '***************************************************************************
    '*　機能　　：サブ１設定シート参照　テーブルJoin設定フォーカスEnter時の処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdSub2Table_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSub2Table.Enter

        Dim intColInd As Integer
        Dim intRowInd As Integer

        For intColInd = 0 To grdSub2Table.Columns.Count - 1
            If grdSub2Table.Columns(intColInd).Visible = True Then
                grdSub2Table.Columns(intColInd).DefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(RGB(198, 205, 255))
            End If
        Next

        For intRowInd = 0 To grdSub2Table.Rows.Count - 1
            ' A row's DefaultCellStyle overrides the column style, so read-only rows need their
            ' own selection color or they would keep the old one.
            If grdSub2Table.Rows(intRowInd).ReadOnly = True Then
                grdSub2Table.Rows(intRowInd).DefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(RGB(198, 205, 255))
            End If
        Next

    End Sub

    '***************************************************************************
    '*　機能　　：サブ１設定シート参照　テーブルJoin設定フォーカスLeave時の処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdSub2Table_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSub2Table.Leave

        Dim intColInd As Integer
        Dim intRowInd As Integer

        For intColInd = 0 To grdSub2Table.Columns.Count - 1
            If grdSub2Table.Columns(intColInd).Visible = True Then
                ' While the grid is unfocused, a selected cell is painted in its normal back
                ' color, so the selection is not visible.
                grdSub2Table.Columns(intColInd).DefaultCellStyle.SelectionBackColor = grdSub2Table.Columns(intColInd).DefaultCellStyle.BackColor
            End If
        Next

        For intRowInd = 0 To grdSub2Table.Rows.Count - 1
            If grdSub2Table.Rows(intRowInd).ReadOnly = True Then
                grdSub2Table.Rows(intRowInd).DefaultCellStyle.SelectionBackColor = grdSub2Table.Rows(intRowInd).DefaultCellStyle.BackColor
            End If
        Next

    End Sub

    '***************************************************************************
    '*　機能　　：サブ１設定シート参照　フィルター設定データKeyDown
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdSub2Table_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdSub2Table.KeyDown

        Dim PasteCol, PasteRow, PasteCount As Integer
        Dim IgnoreCol As Integer

        ' The four integers are declared locally and start at 0 when passed to SetClipboardToGrid.
        If e.Control = True And e.KeyCode = Keys.V Then
            Call clsCommon.SetClipboardToGrid(grdSub2Table, IgnoreCol, PasteCount, PasteRow, PasteCol)

        End If
        ' Ctrl+C only sets a flag here. The clipboard is rewritten on KeyUp, after the grid's
        ' built-in copy has run.
        If e.Control = True And e.KeyCode = Keys.C Then
            bolClipboardFlg = True
        End If

    End Sub

    '***************************************************************************
    '*　機能　　：サブ１設定シート参照　フィルター設定データKeyUp
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdSub2Table_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdSub2Table.KeyUp

        If bolClipboardFlg = True Then
            Try
                ' Replaces the grid's own copy with plain text only. GetClipboardContent returns
                ' Nothing when nothing is selected, and the resulting exception is swallowed.
                Clipboard.SetDataObject(grdSub2Table.GetClipboardContent.GetText)
            Catch ex As Exception
                ' 複数セルの指定時以外は取得できないことあり
            End Try
            ' The flag is cleared whether or not the copy succeeded, so the next key release does
            ' not copy again.
            bolClipboardFlg = False
        End If

    End Sub

    '***************************************************************************
    '*　機能　　：サブ１設定シート参照　設定リスト登録ボタンの処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub cmdSub2Insert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSub2Insert.Click

        Call Sub2ListEntry()

    End Sub

    '***************************************************************************
    '*　機能　　：サブ１設定シート参照　設定リスト更新ボタンの処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub cmdSub2Update_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSub2Update.Click

        ' Insert and update share Sub2ListEntry.
        Call Sub2ListEntry()

    End Sub

    '***************************************************************************
    '*　機能　　：サブ１設定シート参照　設定リスト削除ボタンの処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub cmdSub2Delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSub2Delete.Click

        Call Sub2ListDelete()

    End Sub

    '***************************************************************************
    '*　機能　　：サブ１設定シート参照　クリアボタンの処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub cmdSub2Clear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSub2Clear.Click

        Call Sub2TableClear()

    End Sub

    '***************************************************************************
    '*　機能　　：サブ１設定シート参照の設定テーブル一覧行選択時の処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdSub2List_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdSub2List.CellContentClick

        If e.RowIndex >= 0 Then
            If grdSub2List.Columns(e.ColumnIndex).Name = colSub2Edit.Name Then
                ' Same rule as the sub 1 list: only the edit column of a data row loads the
                ' setting.
                Call Sub2TableSet()
            End If
        End If

    End Sub

    '***************************************************************************
    '*　機能　　：サブ１設定シート参照の設定テーブル一覧ダブルクリック時の処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdSub2List_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdSub2List.CellDoubleClick

        If e.RowIndex >= 0 Then Sub2TableSet()

    End Sub
    '***************************************************************************
    '*　機能　　：サブ１設定シート参照の設定テーブル一覧Enter
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdSub2List_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSub2List.Enter
        grdSub2List.DefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(RGB(198, 205, 255))
    End Sub
    '***************************************************************************
    '*　機能　　：サブ１設定シート参照の設定テーブル一覧Leave
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdSub2List_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSub2List.Leave
        grdSub2List.DefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(RGB(230, 230, 230))
    End Sub

    '***************************************************************************
    '*　機能　　：参照シートの実行ボタン処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub cmdViewRun_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdViewRun.Click

        Call ViewRun()

    End Sub
    '***************************************************************************
    '*　機能　　：参照シートの中止ボタン処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub cmdViewCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdViewCancel.Click

        Call ViewCancel()

    End Sub

    '***************************************************************************
    '*　機能　　：参照シートのクリアボタン処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub cmdViewClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdViewClear.Click

        Call ViewClear()

    End Sub

    '***************************************************************************
    '*　機能　　：参照シートのGridViewのEnter時の処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdView_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdView.Enter

        grdView.DefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(RGB(198, 205, 255))

    End Sub

    '***************************************************************************
    '*　機能　　：参照シートのGridViewのLeave時の処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdView_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdView.Leave

        ' This grid returns to white when unfocused, unlike the list grids, which use the grey
        ' value.
        grdView.DefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 255, 255))

    End Sub


    '***************************************************************************
    '*　機能　　：参照シートのGridView選択KeyDown時の処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdView.KeyDown

        ' Same two-step copy as grdSub2Table: flag on KeyDown, clipboard rewritten on KeyUp.
        If e.Control = True And e.KeyCode = Keys.C Then
            bolClipboardFlg = True
        End If

    End Sub

    '***************************************************************************
    '*　機能　　：参照シートのGridView KeyUp時の処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdView_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdView.KeyUp

        If bolClipboardFlg = True Then
            Try
                ' GetClipboardContent returns Nothing when no cells are selected, so the exception
                ' is swallowed.
                Clipboard.SetDataObject(grdView.GetClipboardContent.GetText)
            Catch ex As Exception
                ' 複数セルの指定時以外は取得できないことあり
            End Try
            bolClipboardFlg = False
        End If

    End Sub

    '***************************************************************************
    '*　機能　　：参照シートのGridView選択変更時の処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdView_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdView.SelectionChanged

        ' An empty grid keeps its current copy mode.
        If grdView.Rows.Count = 0 Then
        Else
            ' Copying includes header text only when every row is selected, for example all 10 of
            ' 10 rows. A partial selection or a cell range, where SelectedRows is 0, copies
            ' without headers.
            If grdView.SelectedRows.Count = grdView.Rows.Count Then
                grdView.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
            Else
                grdView.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText
            End If
        End If

    End Sub

    '***************************************************************************
    '*　機能　　：設計シート設計一覧GridView Enter
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdReportTable_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdReportTable.Enter

        Dim intColInd As Integer
        Dim intRowInd As Integer

        For intColInd = 0 To grdReportTable.Columns.Count - 1
            If grdReportTable.Columns(intColInd).Visible = True Then
                grdReportTable.Columns(intColInd).DefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(RGB(198, 205, 255))
            End If
        Next

        For intRowInd = 0 To grdReportTable.Rows.Count - 1
            ' Only cells whose selection fore color equals Color.Black are skipped. Unstyled cells
            ' (Color.Empty) are changed too. A black built with FromArgb or FromOle does not
            ' compare equal to the named Color.Black.
            If grdReportTable.Rows(intRowInd).Cells(colReportTableName.Name).Style.SelectionForeColor <> Color.Black Then
                grdReportTable.Rows(intRowInd).Cells(colReportTableName.Name).Style.SelectionForeColor = System.Drawing.ColorTranslator.FromOle(RGB(198, 205, 255))
            End If
        Next

    End Sub

    '***************************************************************************
    '*　機能　　：設計シート設計一覧GridView Leave
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdReportTable_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdReportTable.Leave

        Dim intColInd As Integer
        Dim intRowInd As Integer

        For intColInd = 0 To grdReportTable.Columns.Count - 1
            If grdReportTable.Columns(intColInd).Visible = True Then
                grdReportTable.Columns(intColInd).DefaultCellStyle.SelectionBackColor = grdReportTable.Columns(intColInd).DefaultCellStyle.BackColor
            End If
        Next

        For intRowInd = 0 To grdReportTable.Rows.Count - 1
            If grdReportTable.Rows(intRowInd).Cells(colReportTableName.Name).Style.SelectionForeColor <> Color.Black Then
                ' Cells left at Color.Black keep their fore color. All others get the unfocused
                ' value.
                grdReportTable.Rows(intRowInd).Cells(colReportTableName.Name).Style.SelectionForeColor = System.Drawing.ColorTranslator.FromOle(RGB(230, 230, 230))
            End If
        Next

    End Sub

    '***************************************************************************
    '*　機能　　：設計シート設計一覧GridView MouseDown
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub grdReportTable_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdReportTable.MouseDown

        Dim hti As DataGridView.HitTestInfo

        ' 左側クリックした際にDragイベントを開始する
        If e.Button = System.Windows.Forms.MouseButtons.Left Then

            ' クリック時のセルの情報を取得
            hti = grdReportTable.HitTest(e.X, e.Y)

            If hti.Type = DataGridViewHitTestType.Cell Then
                grdReportTable.CurrentCell = grdReportTable(hti.ColumnIndex, hti.RowIndex)
                grdReportTable.Rows(hti.RowIndex).Selected = True
                If rdbDatabase4.Checked = False Then
                    ' The payload is "table.name" built from the two cells, for example T and C
                    ' give "T.C". With rdbDatabase4 checked, only the name is sent.
                    grdReportTable.DoDragDrop(CStr(grdReportTable.Rows(hti.RowIndex).Cells(colReportTableName.Name).Value & "." & _
                                              grdReportTable.Rows(hti.RowIndex).Cells(colReportName.Name).Value), DragDropEffects.Copy)
                Else
                    grdReportTable.DoDragDrop(CStr(grdReportTable.Rows(hti.RowIndex).Cells(colReportName.Name).Value), DragDropEffects.Copy)
                End If
            End If
        End If

    End Sub

    '***************************************************************************
    '*　機能　　：グループ名　選択変更時の処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：グループ名
    '***************************************************************************
    Private Sub cboReportGroupName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboReportGroupName3.SelectedIndexChanged, cboReportGroupName2.SelectedIndexChanged, cboReportGroupName1.SelectedIndexChanged

        ' Combo changes made while bolSkipFlg is on are not counted as user edits.
        If bolSkipFlg = False Then bolChangeFlg = True

    End Sub

    '***************************************************************************
    '*　機能　　：改ページキー１　選択変更時の処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：改ページキー１
    '***************************************************************************
    Private Sub chkReportPageKey1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkReportPageKey1.CheckedChanged

        ' The page keys keep the rule that key 3 needs key 2 and key 2 needs key 1. Unchecking key
        ' 1 clears both others. Each assignment raises that box's own handler, and the cascade
        ' stops because no handler undoes another.
        If chkReportPageKey1.Checked = False Then
            If chkReportPageKey3.Checked = True Then chkReportPageKey3.Checked = False
            If chkReportPageKey2.Checked = True Then chkReportPageKey2.Checked = False
        End If
        ' The page key handlers do not test bolSkipFlg, so changes made while reading Excel still
        ' set bolChangeFlg.
        bolChangeFlg = True

    End Sub

    '***************************************************************************
    '*　機能　　：改ページキー２　選択変更時の処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：改ページキー２
    '***************************************************************************
    Private Sub chkReportPageKey2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkReportPageKey2.CheckedChanged

        ' Checking key 2 forces key 1 on, and unchecking key 2 forces key 3 off.
        If chkReportPageKey2.Checked = True Then
            If chkReportPageKey1.Checked = False Then chkReportPageKey1.Checked = True
        Else
            If chkReportPageKey3.Checked = True Then chkReportPageKey3.Checked = False
        End If
        bolChangeFlg = True

    End Sub

    '***************************************************************************
    '*　機能　　：改ページキー３　選択変更時の処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：改ページキー３
    '***************************************************************************
    Private Sub chkReportPageKey3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkReportPageKey3.CheckedChanged

        ' Checking key 3 forces keys 1 and 2 on. For example, with none checked, checking 3 also
        ' checks 1, then 2, and key 2's handler finds key 1 already set.
        If chkReportPageKey3.Checked = True Then
            If chkReportPageKey1.Checked = False Then chkReportPageKey1.Checked = True
            If chkReportPageKey2.Checked = False Then chkReportPageKey2.Checked = True
        End If
        bolChangeFlg = True

    End Sub

    '***************************************************************************
    '*　機能　　：レポートシートの取込みボタン処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub cmdReportExcelRead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReportExcelRead.Click

        ' bolSkipFlg stays on during the read, so the group name combos it fills do not set
        ' bolChangeFlg.
        bolSkipFlg = True
        Call ReportExcelRead(False)
        bolSkipFlg = False

    End Sub

    '***************************************************************************
    '*　機能　　：レポートシートExcel出力行先頭行　離脱時の処理
    '*　引数１　：（I) sender object |* イベント発生元コントロール *|
    '*　引数２　：（I) e EventArgs    |* イベント発生時の引数 *|
    '*　備考　　：
    '***************************************************************************
    Private Sub txtReportStartRow_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtReportStartRow.Leave

        If IsNumeric(txtReportStartRow.Text) = True Then
            txtReportStartRow.Text = Format(Math.Round(CDbl(txtReportStartRow.Text)), "0")
            ' The valid range is 1 to Rows.Count - 1, so a grid of 21 rows allows 1 to 20. With no
            ' rows every value is cleared. Format with "0" normalizes text such as " 007" to 7.
            If CDbl(txtReportStartRow.Text) < 1 Or _
                CDbl(txtReportStartRow.Text) > grdReportExcel.Rows.Count - 1 Then
                txtReportStartRow.Text = ""
            End If
        Else
            txtReportStartRow.Text = ""
        End If

    End Sub

End Class
