' Handles user input for three grids and the controls of the sub-table panel on this form. In
' CellParsing, grdMainTable and grdSub1Table normalise typed values: order numbers become rounded
' integers from 1 to 999, and condition values become single-quoted literals. A condition value
' becomes a quoted comma list or a LIKE pattern with a trailing %, depending on the row's type
' cell and the cell to its left. Edits, checkbox commits and link-combo changes set bolChangeFlg
' or bolSub1ChangeFlg, which nothing here clears. Dragging a row out of grdSub1MainTable carries
' its 1-based row number, and dropping it on grdSub1Table writes that number into the link key
' cell. Ctrl+C copying spans KeyDown and KeyUp through the shared bolClipboardFlg.
Partial Public Class EXRMT010Form
    Inherits System.Windows.Forms.Form

#Region "テーブル1イベント処理"

    ''' <summary>
    ''' Rewrites the text the user typed before the grid stores it, switching on the column's name.
    ''' Empty input skips both branches, so ParsingApplied stays False and the grid's default
    ''' parsing handles the empty value.
    ''' </summary>
    Private Sub grdMainTable_CellParsing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellParsingEventArgs) Handles grdMainTable.CellParsing

        Dim strColName As String            'コントロール名称

        strColName = grdMainTable.Columns(e.ColumnIndex).Name       'コントロール名称

        '整形処理
        Select Case True
            Case strColName = colMainSortNo.Name
                '処理順
                If e.Value <> "" Then
                    ' Non-numeric text is blanked. Numeric text is rounded with Math.Round, which
                    ' rounds halves to even, and formatted with the column's display format. For
                    ' example, "12.6" becomes 13 and "2.5" becomes 2.
                    If IsNumeric(e.Value) Then
                        'フォーマットを変形
                        e.Value = Format(Math.Round(CDbl(e.Value)), colMainSortNo.DefaultCellStyle.Format)
                        ' The range check runs on the formatted text. "0.4" rounds to 0 and "1000"
                        ' stays 1000, so both end up empty, while "999.4" is kept as 999.
                        If e.Value <> "" Then
                            '１～999以外は無効値
                            If CDbl(e.Value) < 1 Or CDbl(e.Value) > 999 Then
                                e.Value = ""
                            End If
                        End If
                    Else
                        e.Value = ""
                    End If
                    ' Setting ParsingApplied keeps the grid from converting the value again after
                    ' this handler has set it.
                    e.ParsingApplied = True
                End If

            ' Condition value cells are only quoted when the row's type cell equals
            ' STR_TYPEKBN_CHAR. Other types get only the quote swap and the trim.
            Case strColName = colMainJokenValue1.Name, strColName = colMainJokenValue2.Name, strColName = colMainJokenValue3.Name

                If e.Value <> "" Then
                    ' The swap runs before the trim and before all quoting checks, so input like
                    ' "abc" is treated the same as 'abc'.
                    e.Value = Replace(e.Value, """", "'")           'ダブルクォーテーションはシングルクォーテーションに変換
                    e.Value = Trim(e.Value)                          '前後のスペースを削除

                    If grdMainTable.Rows(e.RowIndex).Cells(colMainTypeKbn.Name).Value = STR_TYPEKBN_CHAR Then
                        'IN句

                        If InStr(e.Value, ",") <> 0 Then
                            ' Each item is trimmed, empty items are dropped and each item is quoted
                            ' only at a missing end, so "a,,'b" becomes "'a','b'" and "a, b" becomes
                            ' "'a','b'".
                            Dim tmpValues As String() = e.Value.ToString.Split(CChar(",")).Select(Function(s) Trim(s)).ToArray()
                            ' The list is rebuilt from scratch. If every item is empty, as with
                            ' ",,", the cell ends up as an empty string but ParsingApplied is
                            ' still set.
                            Dim tmpBuffer As String = ""
                            For Each tmpValue As String In tmpValues
                                If tmpValue <> "" Then
                                    If tmpBuffer <> "" Then
                                        tmpBuffer &= ","
                                    End If
                                    If Mid(tmpValue, 1, 1) <> "'" Then
                                        tmpBuffer &= "'"
                                    End If

                                    tmpBuffer &= tmpValue

                                    If Mid(tmpValue, Len(tmpValue), 1) <> "'" Then
                                        tmpBuffer &= "'"
                                    End If

                                End If
                            Next
                            ' Single-item input takes the branch below instead, so "a" without a
                            ' comma never passes through this loop.
                            e.Value = tmpBuffer

                        Else
                            If Mid(e.Value, 1, 1) <> "'" Then
                                e.Value = "'" & e.Value       '先頭にシングルクォーテーションを追加
                            End If
                            ' The e.Value = "'" test covers a lone quote. Its last character is
                            ' already a quote, so without this test "'" would stay unbalanced;
                            ' with it, the result is "''".
                            If Mid(e.Value, Len(e.Value), 1) <> "'" Or e.Value = "'" Then
                                e.Value = e.Value & "'"       '末尾にシングルクォーテーションを追加
                            End If
                            ' Reads the cell one column to the left, so the condition value
                            ' columns must sit directly after their operator columns. When that
                            ' cell contains LIKE, a % goes before the closing quote unless one is
                            ' already present. For example, 'abc' becomes 'abc%', while 'a%c' is
                            ' left as typed.
                            If InStr(grdMainTable.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value, "LIKE") <> 0 Then
                                If InStr(e.Value, "%") = 0 Then
                                    If Mid(e.Value, Len(e.Value), 1) = "'" Then
                                        e.Value = Mid(e.Value, 1, Len(e.Value) - 1) & "%" & Mid(e.Value, Len(e.Value), 1)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    e.ParsingApplied = True
                End If

        End Select


    End Sub

    ''' <summary>
    ''' Any committed change to any cell marks the main grid as edited. This includes checkbox
    ''' clicks, which the dirty-state handler commits at once.
    ''' </summary>
    Private Sub grdMainTable_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdMainTable.CellValueChanged
        '入力値が更新された時の処理

        bolChangeFlg = True

    End Sub

    ''' <summary>
    ''' A checkbox cell normally holds its new value until the cell loses focus. Committing on the
    ''' dirty-state change makes CellValueChanged fire right after the click, so the change flag is
    ''' raised immediately.
    ''' </summary>
    Private Sub grdMainTable_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdMainTable.CurrentCellDirtyStateChanged
        '入力値が更新中の時の処理

        Dim strColName As String            'コントロール名称

        strColName = grdMainTable.Columns(grdMainTable.CurrentCell.ColumnIndex).Name       'コントロール名称

        If strColName = colMainOutput.Name Then
            'チェックボックスをコミット
            If grdMainTable.IsCurrentCellDirty Then
                'イベントを発生させる
                grdMainTable.CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If
        End If

    End Sub

    ''' <summary>
    ''' The selection highlight is set per visible column and per read-only row. A row's
    ''' DefaultCellStyle takes precedence over a column's, so read-only rows that have their own row
    ''' style would otherwise keep their old selection colour.
    ''' </summary>
    Private Sub grdMainTable_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdMainTable.Enter
        'フォーカスゲット時にselectionbackcolor設定
        For idx As Integer = 0 To grdMainTable.Columns.Count - 1
            If grdMainTable.Columns(idx).Visible = True Then
                grdMainTable.Columns(idx).DefaultCellStyle.SelectionBackColor = ColorTranslator.FromOle(RGB(198, 205, 255))
            End If
        Next

        'Readonly行の項目もSelectionBackColorを変更
        For idx As Integer = 0 To grdMainTable.Rows.Count - 1
            If grdMainTable.Rows(idx).ReadOnly = True Then
                grdMainTable.Rows(idx).DefaultCellStyle.SelectionBackColor = ColorTranslator.FromOle(RGB(198, 205, 255))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Restores the selection colour to each style's own BackColor, so selected cells look
    ''' unselected while another control has focus. This is the counterpart of grdMainTable_Enter.
    ''' </summary>
    Private Sub grdMainTable_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdMainTable.Leave
        'フォーカスロスト時にselectionbackcolor設定
        For idx As Integer = 0 To grdMainTable.Columns.Count - 1
            If grdMainTable.Columns(idx).Visible = True Then
                grdMainTable.Columns(idx).DefaultCellStyle.SelectionBackColor = grdMainTable.Columns(idx).DefaultCellStyle.BackColor
            End If
        Next

        'Readonly行の項目もSelectionBackColorを変更
        For idx As Integer = 0 To grdMainTable.Rows.Count - 1
            If grdMainTable.Rows(idx).ReadOnly = True Then
                grdMainTable.Rows(idx).DefaultCellStyle.SelectionBackColor = grdMainTable.Rows(idx).DefaultCellStyle.BackColor
            End If
        Next
    End Sub

    ''' <summary>
    ''' Paste and copy are handled differently: paste is delegated at once to
    ''' clsCommon.SetClipboardToGrid, while copy is only flagged here and finished in
    ''' grdMainTable_KeyUp.
    ''' </summary>
    Private Sub grdMainTable_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdMainTable.KeyDown
        'キー入力処理

        Dim stColIdx As Integer        '列
        ' The four index locals are declared only to be passed to the shared paste helper; nothing
        ' in this handler assigns them first.
        Dim stRowIdx As Integer        '行
        Dim enColIdx As Integer        '列
        Dim enRowIdx As Integer        '行

        If e.Control = True And e.KeyCode = Keys.V Then     '貼り付け
            clsCommon.SetClipboardToGrid(grdMainTable, stRowIdx, stColIdx, enRowIdx, enColIdx)
        End If

        If e.Control = True And e.KeyCode = Keys.C Then     'コピー
            ' bolClipboardFlg is shared by both editable grids, so a copy started in one grid is
            ' completed by whichever KeyUp handler runs next.
            bolClipboardFlg = True
        End If

    End Sub

    Private Sub grdMainTable_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdMainTable.KeyUp
        'キー入力処理

        If bolClipboardFlg Then
            'コピーの場合
            Try
                ' By the time the key is released, the grid has done its own Ctrl+C copy.
                ' Replacing the clipboard with GetText leaves only plain text there. Any failure
                ' is swallowed.
                Clipboard.SetDataObject(grdMainTable.GetClipboardContent.GetText)
            Catch ex As Exception
                'エラー処理なし
            End Try
            ' The flag is reset even when the copy fails, so later key releases don't rewrite the
            ' clipboard.
            bolClipboardFlg = False
        End If

    End Sub

#End Region

#Region "テーブル2イベント処理"

    ''' <summary>
    ''' grdSub1MainTable uses a single grid-wide selection colour instead of per-column and per-row
    ''' styles.
    ''' </summary>
    Private Sub grdSub1MainTable_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSub1MainTable.Enter
        'フォーカスゲット時にselectionbackcolor設定
        grdSub1MainTable.DefaultCellStyle.SelectionBackColor = ColorTranslator.FromOle(RGB(198, 205, 255))

    End Sub

    ''' <summary>
    ''' On leaving, the selection turns grey rather than disappearing, so the row picked as a drag
    ''' source stays visible.
    ''' </summary>
    Private Sub grdSub1MainTable_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSub1MainTable.Leave
        'フォーカスロスト時にselectionbackcolor設定
        grdSub1MainTable.DefaultCellStyle.SelectionBackColor = ColorTranslator.FromOle(RGB(230, 230, 230))

    End Sub

    ''' <summary>
    ''' A left press on a data cell selects that row and starts dragging its row number at once, so
    ''' each click on a cell also begins a drag.
    ''' </summary>
    Private Sub grdSub1MainTable_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdSub1MainTable.MouseDown
        'マウスを押すと左クリック動作

        Dim hti As DataGridView.HitTestInfo

        If e.Button = Windows.Forms.MouseButtons.Left Then
            hti = grdSub1MainTable.HitTest(e.X, e.Y)
            ' Header and empty-area hits are ignored, so clicking there starts no drag.
            If hti.Type = DataGridViewHitTestType.Cell Then   '行ヘッダー以外なら

                'フォーカスをその矩形に移動
                grdSub1MainTable.CurrentCell = grdSub1MainTable(hti.ColumnIndex, hti.RowIndex)

                '選択状態にする
                grdSub1MainTable.Rows(hti.RowIndex).Selected = True

                'ドラッグを開始
                grdSub1MainTable.DoDragDrop( _
                        CStr(hti.RowIndex + 1), _
                        DragDropEffects.Copy)

            End If
        End If


    End Sub

#End Region

#Region "テーブル3イベント処理"

    ''' <summary>
    ''' Hands the grid and the selected table's display text to SetTableInfo each time the selection
    ''' changes.
    ''' </summary>
    Private Sub cboSub1Table_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSub1Table.SelectedIndexChanged
        'テーブルコンボボックス選択

        SetTableInfo(grdSub1Table, cboSub1Table.Text)

    End Sub

    ''' <summary>
    ''' Changing the link key combo counts as an edit of the sub table, the same as a grid cell
    ''' change.
    ''' </summary>
    Private Sub cboSub1Link_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSub1Link.SelectedIndexChanged
        'リンクキーコンボボックス選択

        bolSub1ChangeFlg = True

    End Sub

    ''' <summary>
    ''' Walks every row of grdSub1Table, not just the selected or visible ones, and skips output
    ''' cells marked read-only.
    ''' </summary>
    Private Sub cmdSub1AllSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSub1AllSelect.Click
        '全選択ボタン押下

        'チェックボックスすべてをチェック状態にする
        For row As Integer = 0 To grdSub1Table.Rows.Count - 1
            'READONLYでない場合
            If grdSub1Table.Rows(row).Cells(colSub1Output.Name).ReadOnly = False Then
                grdSub1Table.Rows(row).Cells(colSub1Output.Name).Value = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors the all-select handler: every editable output cell is cleared, and read-only ones
    ''' keep their value.
    ''' </summary>
    Private Sub cmdSub1NotAllSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSub1NotAllSelect.Click
        '未選択ボタン押下

        'チェックボックスすべてを未チェック状態にする
        For row As Integer = 0 To grdSub1Table.Rows.Count - 1
            'READONLYでない場合
            If grdSub1Table.Rows(row).Cells(colSub1Output.Name).ReadOnly = False Then
                grdSub1Table.Rows(row).Cells(colSub1Output.Name).Value = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sets the grid's IME mode as the current cell moves. Columns not listed here keep whatever
    ''' mode the previous cell left behind.
    ''' </summary>
    Private Sub grdSub1Table_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdSub1Table.CellEnter
        'セル入場

        Dim strColName As String            'コントロール名称

        strColName = grdSub1Table.Columns(e.ColumnIndex).Name       'コントロール名称

        '整形処理
        Select Case True
            ' Checkbox, number and drop-down columns disable the IME, so only half-width input
            ' reaches them.
            Case strColName = colSub1Output.Name, strColName = colSub1SortNo.Name, strColName = colSub1Sort.Name, strColName = colSub1LinkKey.Name, strColName = colSub1JokenMark1.Name, strColName = colSub1JokenMark2.Name, strColName = colSub1JokenMark3.Name
                'IMEモードを使用不可にする（全角にしない）
                grdSub1Table.ImeMode = System.Windows.Forms.ImeMode.Disable

            ' Condition value columns turn the IME off but leave it available, so the user can
            ' switch it on to type full-width text.
            Case strColName = colSub1JokenValue1.Name, strColName = colSub1JokenValue2.Name, strColName = colSub1JokenValue3.Name
                grdSub1Table.ImeMode = System.Windows.Forms.ImeMode.Off

        End Select

    End Sub

    Private Sub grdSub1Table_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdSub1Table.CellMouseDown
        'マウスを押すと右クリック動作

        Dim strColName As String            'コントロール名称

        ' Only right clicks on real cells are handled. A negative row or column index means a
        ' header was clicked.
        If e.Button = Windows.Forms.MouseButtons.Right Then

            If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then    'カラムヘッダー・行ヘッダー以外なら

                'フォーカスをその矩形に移動
                grdSub1Table.CurrentCell = grdSub1Table(e.ColumnIndex, e.RowIndex)
                ' The current cell and focus move before the popup opens, so the menu acts on the
                ' clicked cell rather than the previous one.
                grdSub1Table.Focus()

                strColName = grdSub1Table.Columns(e.ColumnIndex).Name       'コントロール名称
                '項目によって処理
                Select Case True
                    Case strColName = colSub1JokenValue1.Name, strColName = colSub1JokenValue2.Name, strColName = colSub1JokenValue3.Name
                        ' The condition value popup is shown only for the three condition value
                        ' columns. Right clicks elsewhere only move the current cell.
                        JokenValueMenuPopup(grdSub1Table, e.RowIndex, e.ColumnIndex)
                End Select

            End If
        End If
    End Sub

    ''' <summary>
    ''' For the drop-down columns, a single click opens the list straight away instead of needing
    ''' several clicks.
    ''' </summary>
    Private Sub grdSub1Table_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdSub1Table.CellMouseUp
        'セル上のマウスを離す

        Dim strColName As String            'コントロール名称

        If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then

            strColName = grdSub1Table.Columns(e.ColumnIndex).Name       'コントロール名称

            '整形処理
            Select Case True
                ' Requiring exactly one selected cell keeps drag-selecting across several cells
                ' from opening a list.
                Case strColName = colSub1Sort.Name, strColName = colSub1JokenMark1.Name, strColName = colSub1JokenMark2.Name, strColName = colSub1JokenMark3.Name

                    'セルが１つ選択の場合、ドロップダウンで開く
                    If grdSub1Table.SelectedCells.Count = 1 Then
                        If grdSub1Table.Rows(e.RowIndex).Cells(e.ColumnIndex).IsInEditMode = False Then
                            ' F4 opens the drop-down of the current combo box cell, so the current
                            ' cell must be the clicked one before the key is sent. Cells already
                            ' in edit mode are skipped because their list is handled by the
                            ' editing control.
                            grdSub1Table.CurrentCell = grdSub1Table(e.ColumnIndex, e.RowIndex)
                            'F4キーを押下したことを知らせる
                            SendKeys.Send("{F4}")
                        End If
                    End If

            End Select

        End If

    End Sub

    ''' <summary>
    ''' Uses the same rules as grdMainTable_CellParsing. Here the link key column shares the 1 to
    ''' 999 check with the order column.
    ''' </summary>
    Private Sub grdSub1Table_CellParsing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellParsingEventArgs) Handles grdSub1Table.CellParsing
        '数値チェック

        Dim strColName As String            'コントロール名称

        strColName = grdSub1Table.Columns(e.ColumnIndex).Name       'コントロール名称

        '整形処理
        Select Case True
            ' Both columns are formatted with colSub1SortNo's display format, not with their own.
            ' For example, a link key typed as "4.6" becomes 5, and one typed as "0" becomes
            ' empty.
            Case strColName = colSub1SortNo.Name, strColName = colSub1LinkKey.Name
                '処理順
                If e.Value <> "" Then
                    If IsNumeric(e.Value) Then
                        'フォーマットを変形
                        e.Value = Format(Math.Round(CDbl(e.Value)), colSub1SortNo.DefaultCellStyle.Format)
                        If e.Value <> "" Then
                            '１～999以外は無効値
                            If CDbl(e.Value) < 1 Or CDbl(e.Value) > 999 Then
                                e.Value = ""
                            End If
                        End If
                    Else
                        e.Value = ""
                    End If
                    e.ParsingApplied = True
                End If

            Case strColName = colSub1JokenValue1.Name, strColName = colSub1JokenValue2.Name, strColName = colSub1JokenValue3.Name

                ' An empty value skips all steps and leaves ParsingApplied False, so clearing a
                ' cell is accepted as is.
                If e.Value <> "" Then
                    e.Value = Replace(e.Value, """", "'")           'ダブルクォーテーションはシングルクォーテーションに変換
                    e.Value = Trim(e.Value)                          '前後のスペースを削除

                    ' A comma in a character-type value gives a quoted list. For example, "x,'y',"
                    ' becomes "'x','y'": the trailing empty item is dropped, and the item already
                    ' ending in a quote isn't quoted again.
                    If grdSub1Table.Rows(e.RowIndex).Cells(colSub1TypeKbn.Name).Value = STR_TYPEKBN_CHAR Then
                        'IN句

                        If InStr(e.Value, ",") <> 0 Then
                            Dim tmpValues As String() = e.Value.ToString.Split(CChar(",")).Select(Function(s) Trim(s)).ToArray()
                            Dim tmpBuffer As String = ""
                            For Each tmpValue As String In tmpValues
                                If tmpValue <> "" Then
                                    If tmpBuffer <> "" Then
                                        tmpBuffer &= ","
                                    End If
                                    If Mid(tmpValue, 1, 1) <> "'" Then
                                        tmpBuffer &= "'"
                                    End If

                                    tmpBuffer &= tmpValue

                                    If Mid(tmpValue, Len(tmpValue), 1) <> "'" Then
                                        tmpBuffer &= "'"
                                    End If

                                End If
                            Next
                            e.Value = tmpBuffer

                        Else
                            If Mid(e.Value, 1, 1) <> "'" Then
                                e.Value = "'" & e.Value       '先頭にシングルクォーテーションを追加
                            End If
                            ' A lone quote typed on its own becomes "''", because its last
                            ' character already looks like a closing quote.
                            If Mid(e.Value, Len(e.Value), 1) <> "'" Or e.Value = "'" Then
                                e.Value = e.Value & "'"       '末尾にシングルクォーテーションを追加
                            End If
                            ' As in the main grid, the operator is read from the column directly
                            ' to the left. A LIKE there adds % before the closing quote only when
                            ' the value has none, so 'ab' becomes 'ab%'.
                            If InStr(grdSub1Table.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value, "LIKE") <> 0 Then
                                If InStr(e.Value, "%") = 0 Then
                                    If Mid(e.Value, Len(e.Value), 1) = "'" Then
                                        e.Value = Mid(e.Value, 1, Len(e.Value) - 1) & "%" & Mid(e.Value, Len(e.Value), 1)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    e.ParsingApplied = True
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Sets the sub-table change flag for every committed value change, including values written by
    ''' drops and by the select-all buttons.
    ''' </summary>
    Private Sub grdSub1Table_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdSub1Table.CellValueChanged
        '入力値が更新された時の処理

        bolSub1ChangeFlg = True

    End Sub

    ''' <summary>
    ''' Commits checkbox clicks at once, so CellValueChanged fires and sets bolSub1ChangeFlg without
    ''' waiting for the cell to lose focus.
    ''' </summary>
    Private Sub grdSub1Table_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSub1Table.CurrentCellDirtyStateChanged
        '入力値が更新中の時の処理

        Dim strColName As String            'コントロール名称

        strColName = grdSub1Table.Columns(grdSub1Table.CurrentCell.ColumnIndex).Name       'コントロール名称

        '整形処理
        Select Case True
            Case strColName = colSub1Output.Name
                'チェックボックスをコミット
                If grdSub1Table.IsCurrentCellDirty Then
                    'イベントを発生させる
                    grdSub1Table.CommitEdit(DataGridViewDataErrorContexts.Commit)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Receives the row number dragged from grdSub1MainTable and stores it in the link key cell of
    ''' the row under the drop point.
    ''' </summary>
    Private Sub grdSub1Table_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles grdSub1Table.DragDrop

        Dim hti As DataGridView.HitTestInfo

        If e.Data.GetDataPresent(GetType([String])) Then

            ' DragEventArgs gives screen coordinates, so they must be converted to client
            ' coordinates before HitTest, or the hit test would look at the wrong place.
            Dim pt As Point = _
                grdSub1Table.PointToClient( _
                    New Point(e.X, e.Y))

            hti = grdSub1Table.HitTest(pt.X, pt.Y)

            If hti.Type = DataGridViewHitTestType.Cell Then   '行ヘッダー以外なら

                    ' Drops on rows whose link key cell is read-only are ignored without feedback.
                    If grdSub1Table.Rows(hti.RowIndex).Cells(colSub1LinkKey.Name).ReadOnly = False Then

                        ' The value is written directly, so CellParsing does not run and the 1 to
                        ' 999 check is skipped. It is still the 1-based row number string, for
                        ' example "3" for the third source row.
                        grdSub1Table.Rows(hti.RowIndex).Cells(colSub1LinkKey.Name).Value = e.Data.GetData(GetType(String))

                        'フォーカスをその矩形に移動
                        grdSub1Table.CurrentCell = grdSub1Table(colSub1LinkKey.Name, hti.RowIndex)

                        ' The current cell moves to the link key column even when the drop landed
                        ' on another column of that row.
                        grdSub1Table.Focus()

                    End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Only string payloads are accepted, and only as a copy, which matches the Copy effect offered
    ''' by grdSub1MainTable's DoDragDrop.
    ''' </summary>
    Private Sub grdSub1Table_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles grdSub1Table.DragEnter
        If e.Data.GetDataPresent(GetType([String])) Then
            'Dataが文字列ならDropを許可する
            e.Effect = DragDropEffects.Copy
        Else
            'その他のデータならDropしない
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Same highlighting rule as grdMainTable_Enter: visible columns and read-only rows each get
    ''' the focus selection colour.
    ''' </summary>
    Private Sub grdSub1Table_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSub1Table.Enter
        'フォーカスゲット時にselectionbackcolor設定
        For idx As Integer = 0 To grdSub1Table.Columns.Count - 1
            If grdSub1Table.Columns(idx).Visible = True Then
                grdSub1Table.Columns(idx).DefaultCellStyle.SelectionBackColor = ColorTranslator.FromOle(RGB(198, 205, 255))
            End If
        Next

        'Readonly行の項目もSelectionBackColorを変更
        For idx As Integer = 0 To grdSub1Table.Rows.Count - 1
            If grdSub1Table.Rows(idx).ReadOnly = True Then
                grdSub1Table.Rows(idx).DefaultCellStyle.SelectionBackColor = ColorTranslator.FromOle(RGB(198, 205, 255))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Sets the selection colour back to each style's BackColor, so the selection is hidden while
    ''' the grid lacks focus.
    ''' </summary>
    Private Sub grdSub1Table_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSub1Table.Leave
        'フォーカスロスト時にselectionbackcolor設定
        For idx As Integer = 0 To grdSub1Table.Columns.Count - 1
            If grdSub1Table.Columns(idx).Visible = True Then
                grdSub1Table.Columns(idx).DefaultCellStyle.SelectionBackColor = grdSub1Table.Columns(idx).DefaultCellStyle.BackColor
            End If
        Next

        'Readonly行の項目もSelectionBackColorを変更
        For idx As Integer = 0 To grdSub1Table.Rows.Count - 1
            If grdSub1Table.Rows(idx).ReadOnly = True Then
                grdSub1Table.Rows(idx).DefaultCellStyle.SelectionBackColor = grdSub1Table.Rows(idx).DefaultCellStyle.BackColor
            End If
        Next
    End Sub

    ''' <summary>
    ''' Paste goes straight to clsCommon.SetClipboardToGrid with this grid. Copy only sets
    ''' bolClipboardFlg, which grdSub1Table_KeyUp reads.
    ''' </summary>
    Private Sub grdSub1Table_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdSub1Table.KeyDown
        'キー入力処理

        Dim stColIdx As Integer        '列
        Dim stRowIdx As Integer        '行
        Dim enColIdx As Integer        '列
        Dim enRowIdx As Integer        '行

        If e.Control = True And e.KeyCode = Keys.V Then     '貼り付け
            clsCommon.SetClipboardToGrid(grdSub1Table, stRowIdx, stColIdx, enRowIdx, enColIdx)
        End If

        If e.Control = True And e.KeyCode = Keys.C Then     'コピー
            ' This is the same flag used by the main grid's copy handlers, not a separate one for
            ' this grid.
            bolClipboardFlg = True
        End If

    End Sub

    Private Sub grdSub1Table_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdSub1Table.KeyUp
        'キー入力処理

        If bolClipboardFlg Then
            'コピーの場合
            Try
                ' Replaces the grid's own multi-format copy with plain text only. Exceptions are
                ' ignored so a failed copy never interrupts editing.
                Clipboard.SetDataObject(grdSub1Table.GetClipboardContent.GetText)
            Catch ex As Exception
                'エラー処理なし
            End Try
            bolClipboardFlg = False
        End If

    End Sub

#End Region

#Region "処理３関連イベント処理"

    ''' <summary>
    ''' Insert and update share Sub1ListEntry, so any difference between adding and updating must be
    ''' decided inside that routine, not here.
    ''' </summary>
    Private Sub cmdSub1Insert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSub1Insert.Click
        '処理３追加ボタン押下

        Sub1ListEntry()

    End Sub

    Private Sub cmdSub1Update_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSub1Update.Click
        '処理３更新ボタン押下

        Sub1ListEntry()

    End Sub

    ''' <summary>
    ''' Delete does not ask for confirmation here; the button goes straight to Sub1ListDelete.
    ''' </summary>
    Private Sub cmdSub1Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSub1Delete.Click
        '処理３削除ボタン押下

        Sub1ListDelete()

    End Sub

    ''' <summary>
    ''' Clearing is delegated entirely to Sub1TableClear; no flag or grid state is changed in this
    ''' handler.
    ''' </summary>
    Private Sub cmdSub1Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSub1Clear.Click
        'クリアボタン押下

        Sub1TableClear()

    End Sub

#End Region

End Class
