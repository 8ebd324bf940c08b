' Extends the grid's keyboard handling so Enter walks forward through visible, editable,
' non-button cells, wrapping back to the top, and adds a row when Enter is pressed on the last
' editable cell. ProcessDialogKey mainly sees keys that arrive while a cell is being edited, and
' ProcessDataGridViewKey sees keys the grid receives when not editing. Both methods repeat the
' same find-next-cell scan. Space opens combo cells or tabs onto a button to the right, Delete
' blanks selected text and combo cells, and Escape removes a trailing row that holds no data. Keys
' not handled here fall through to the base grid.
Imports System.Windows.Forms

''' <summary>
''' DataGridViewを拡張するクラス
''' </summary>
Public Class DataGridViewEx
    Inherits DataGridView

    ''' <summary>
    ''' エンターキーを押された場合の処理を制御する
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Masking with Keys.KeyCode drops the modifier bits, so Shift+Enter or Ctrl+Enter also
        ' take this branch.
        If (CInt(keyData) And CInt(Keys.KeyCode)) = Keys.Enter Then
            Dim boolSearch As Boolean
            Dim i As Integer
            Dim k As Integer
            ' Row-append check, run only when the grid is editable and allows row deletion. The
            ' scan starts at the bottom-right and walks left, then up, so the first visible
            ' non-read-only cell it meets is the last editable cell in the grid. Button columns
            ' are not excluded in this scan.
            If RowCount <> 0 And Not Me.ReadOnly And AllowUserToDeleteRows Then
                boolSearch = False
                For i = RowCount - 1 To 0 Step -1
                    For k = ColumnCount - 1 To 0 Step -1
                        If Columns.Item(k).Visible Then
                            If Not Rows.Item(i).Cells(k).ReadOnly Then
                                boolSearch = True
                                Exit For
                            End If
                        End If
                    Next k
                    ' k still holds the column where the inner loop stopped. Example in an unbound
                    ' grid: two visible columns, column 1 read-only, current cell (row 4, column
                    ' 0) in a five-row grid. The scan stops at (4, 0), which matches, so row 5 is
                    ' added and the search below then moves to (5, 0).
                    If boolSearch Then
                        If CurrentCell.RowIndex = i And CurrentCell.ColumnIndex = k Then
                            Rows.Add()
                        End If
                        Exit For
                    End If
                Next i
            End If
            ' Forward search covers the rest of the current row after the current column, then
            ' each following row from column 0. A candidate must be in a visible column, its
            ' column's cell type name must not be exactly DataGridViewButtonCell, and the cell
            ' must not be read-only.
            boolSearch = False
            For i = CurrentCell.RowIndex To RowCount - 1
                If i = CurrentCell.RowIndex Then
                    For k = CurrentCell.ColumnIndex + 1 To ColumnCount - 1
                        If Columns.Item(k).Visible Then
                            If Columns.Item(k).CellType.Name <> "DataGridViewButtonCell" Then
                                If Not Rows.Item(i).Cells(k).ReadOnly Then
                                    boolSearch = True
                                    Exit For
                                End If
                            End If
                        End If
                    Next k
                Else
                    For k = 0 To ColumnCount - 1
                        If Columns.Item(k).Visible Then
                            If Columns.Item(k).CellType.Name <> "DataGridViewButtonCell" Then
                                If Not Rows.Item(i).Cells(k).ReadOnly Then
                                    boolSearch = True
                                    Exit For
                                End If
                            End If
                        End If
                    Next k
                End If
                If boolSearch Then
                    ' Assigning CurrentCell moves the focus and ends editing of the previous cell.
                    CurrentCell = Rows.Item(i).Cells(k)
                    Exit For
                End If
            Next i
            ' When nothing is found ahead, the scan wraps to the top and checks rows 0 through the
            ' current row from column 0. The hit may therefore be earlier in the current row, or
            ' the current cell itself.
            If Not boolSearch Then
                Dim ii As Integer
                For ii = 0 To CurrentCell.RowIndex
                    For k = 0 To ColumnCount - 1
                        If Columns.Item(k).Visible Then
                            If Columns.Item(k).CellType.Name <> "DataGridViewButtonCell" Then
                                If Not Rows.Item(ii).Cells(k).ReadOnly Then
                                    boolSearch = True
                                    Exit For
                                End If
                            End If
                        End If
                    Next k
                    If boolSearch Then
                        ' If the wrap lands back on the current cell, that cell is the only
                        ' editable one, so the edit is committed with EndEdit instead of moving.
                        If CurrentCell.RowIndex <> ii Or CurrentCell.ColumnIndex <> k Then
                            CurrentCell = Rows.Item(ii).Cells(k)
                        Else
                            Me.EndEdit()
                        End If
                        Exit For
                    End If
                Next ii
            End If
            ' Returning True marks Enter as handled, so the base grid does not also move down a
            ' row, even when no editable cell was found.
            Return True
        ElseIf (CInt(keyData) And CInt(Keys.KeyCode)) = Keys.Space Then
            If Not CurrentCell.ReadOnly Then
                Dim strCellType As String
                Try
                    ' EditType names the hosted editing control, for example
                    ' DataGridViewTextBoxEditingControl. Check box and button cells have no
                    ' editing control, so reading Name throws and the column's cell type name is
                    ' used instead.
                    strCellType = CurrentCell.EditType.Name
                Catch ex As Exception
                    'エラー時（セルのEditTypeがコントロールをもつセル（ComboBox等）でない場合）
                    strCellType = Columns.Item(CurrentCell.ColumnIndex).CellType.Name
                End Try
                Select Case strCellType
                    Case "DataGridViewComboBoxEditingControl"
                        'ComboBoxセルの場合、スペースキーで展開
                        SendKeys.Send("{F4}")
                        ' SendKeys queues F4 to the active window, which opens the list. Returning
                        ' True keeps the space itself out of the combo box.
                        Return True
                    Case "DataGridViewTextBoxEditingControl"
                        'TextBoxセルの場合、その右隣セルがボタンであった場合はタブキー処理
                        If CurrentCell.ColumnIndex <> ColumnCount - 1 Then
                            ' The column-index check above keeps ColumnIndex + 1 in range. Only a
                            ' button in the very next column triggers the Tab; a space in any
                            ' other text cell goes on to the base handler.
                            If Columns.Item(CurrentCell.ColumnIndex + 1).CellType.Name = "DataGridViewButtonCell" Then
                                SendKeys.Send("{TAB}")
                                ' Tab carries the focus onto the button cell.
                                Return True
                            End If
                        End If
                End Select
            End If
        End If

        '上記以外
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' エンターキーを押された場合の処理を制御
    ''' </summary>
    Protected Overrides Function ProcessDataGridViewKey(ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        ' Handles Enter while not editing. With zero rows nothing below runs, and the key goes to
        ' the base handler.
        If e.KeyCode = Keys.Enter Then
            If RowCount <> 0 Then
                ' On a read-only current cell, Enter behaves as Tab, after possibly appending a
                ' row.
                If CurrentCell.ReadOnly Then
                    If Not Me.ReadOnly And AllowUserToDeleteRows Then
                        '読み取り専用で、フォーカスが最終行にある場合、行追加処理
                        If CurrentCell.RowIndex = RowCount - 1 Then
                            Dim i As Integer
                            ' Finds the rightmost visible column regardless of read-only state.
                            ' With no visible column the loop ends with i = -1, which never
                            ' matches the current column.
                            For i = ColumnCount - 1 To 0 Step -1
                                If Columns.Item(i).Visible Then
                                    Exit For
                                End If
                            Next i
                            If CurrentCell.ColumnIndex = i Then
                                Rows.Add()
                            End If
                        End If
                    End If
                    ' ProcessTabKey receives Keys.Enter, which carries no Shift, so the focus
                    ' moves forward as with a plain Tab.
                    Return Me.ProcessTabKey(e.KeyCode)
                Else
                    Dim boolSearch As Boolean
                    Dim i As Integer
                    Dim k As Integer
                    '読み取り専用でなく、行削除が可能に設定されていた場合の処理
                    If Not Me.ReadOnly And AllowUserToDeleteRows Then
                        '編集不可項目を排除して行追加チェック
                        boolSearch = False
                        ' Same last-editable-cell test as in ProcessDialogKey: a row is added only
                        ' when the current cell is the bottom-right visible, non-read-only cell.
                        For i = RowCount - 1 To 0 Step -1
                            For k = ColumnCount - 1 To 0 Step -1
                                If Columns.Item(k).Visible Then
                                    If Not Rows.Item(i).Cells(k).ReadOnly Then
                                        boolSearch = True
                                        Exit For
                                    End If
                                End If
                            Next k
                            If boolSearch Then
                                If CurrentCell.RowIndex = i And CurrentCell.ColumnIndex = k Then
                                    Rows.Add()
                                End If
                                Exit For
                            End If
                        Next i
                    End If
                    boolSearch = False
                    '編集可能なセルの検索
                    For i = CurrentCell.RowIndex To RowCount - 1
                        If i = CurrentCell.RowIndex Then
                            For k = CurrentCell.ColumnIndex + 1 To ColumnCount - 1
                                If Columns.Item(k).Visible Then
                                    If Columns.Item(k).CellType.Name <> "DataGridViewButtonCell" Then
                                        If Not Rows.Item(i).Cells(k).ReadOnly Then
                                            boolSearch = True
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next k
                        Else
                            For k = 0 To ColumnCount - 1
                                If Columns.Item(k).Visible Then
                                    If Columns.Item(k).CellType.Name <> "DataGridViewButtonCell" Then
                                        If Not Rows.Item(i).Cells(k).ReadOnly Then
                                            boolSearch = True
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next k
                        End If
                        If boolSearch Then
                            CurrentCell = Rows.Item(i).Cells(k)
                            Exit For
                        End If
                    Next i
                    If Not boolSearch Then
                        'フォーカスが現在位置より手前に移動した場合の処理
                        For i = 0 To CurrentCell.RowIndex
                            For k = 0 To ColumnCount - 1
                                If Columns.Item(k).Visible Then
                                    If Columns.Item(k).CellType.Name <> "DataGridViewButtonCell" Then
                                        If Not Rows.Item(i).Cells(k).ReadOnly Then
                                            boolSearch = True
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next k
                            If boolSearch Then
                                CurrentCell = Rows.Item(i).Cells(k)
                                Exit For
                            End If
                        Next i
                    End If
                End If

                ' Enter is reported as handled for any non-empty grid, so the base grid's
                ' move-down never runs.
                Return True
            End If
        ElseIf e.KeyCode = Keys.Delete Then
            ' Values are cleared only when no cell is in edit mode and at least one cell is
            ' selected. Afterwards the key still reaches the base handler at the end of the
            ' method.
            If RowCount <> 0 And Not Me.ReadOnly Then
                If Not CurrentCell.IsInEditMode And SelectedCells.Count <> 0 Then
                    Dim sCell As DataGridViewCell
                    Dim strEditType As String
                    For Each sCell In SelectedCells
                        ' Read-only cells and cells in hidden columns are skipped. The type name
                        ' is found as for Space: the editing control's name, or the column's cell
                        ' type name when the cell has no editing control.
                        If Not sCell.ReadOnly = True And Columns.Item(sCell.ColumnIndex).Visible Then
                            Try
                                strEditType = sCell.EditType.Name
                            Catch ex As Exception
                                strEditType = Columns.Item(sCell.ColumnIndex).CellType.Name
                            End Try
                            Select Case strEditType
                                Case "DataGridViewTextBoxEditingControl"
                                    ' Text cells get an empty string rather than Nothing.
                                    sCell.Value = ""
                                Case "DataGridViewComboBoxEditingControl"
                                    Dim cbo As DataGridViewComboBoxCell = CType(sCell, DataGridViewComboBoxCell)
                                    If cbo.DataSource Is Nothing Then
                                        sCell.Value = ""
                                    Else
                                        sCell.Value = ""
                                    End If
                                ' Check box and button cells are left unchanged.
                                Case "DataGridViewCheckBoxCell"
                                Case "DataGridViewButtonCell"
                            End Select
                        End If
                    Next
                End If
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' An empty trailing row is removed only when all of these hold: the grid is editable
            ' and allows deletion, nothing is in edit mode, no full row is selected, exactly one
            ' cell is selected, and that cell sits in the last row.
            If RowCount <> 0 And Not Me.ReadOnly And AllowUserToDeleteRows Then
                '編集中でなく、行が最終行、SelectedRowsが無い、SelectedCellsが一つの場合
                If Not CurrentCell.IsInEditMode And SelectedRows.Count = 0 And SelectedCells.Count = 1 And _
                    CurrentCell.RowIndex = RowCount - 1 Then
                    ' boolValue turns True at the first visible cell holding data; hidden columns
                    ' are ignored.
                    Dim boolValue As Boolean = False
                    Dim i As Integer
                    'カラムをループ
                    For i = 0 To ColumnCount - 1
                        If Columns.Item(i).Visible Then
                            Dim strEditType As String
                            Try
                                strEditType = Rows.Item(CurrentCell.RowIndex).Cells(i).EditType.Name
                            Catch ex As Exception
                                strEditType = Columns.Item(i).CellType.Name
                            End Try
                            '日付チェックはなし
                            '値が空でない場合フラグON
                            Select Case strEditType
                                Case "DataGridViewTextBoxEditingControl"
                                    ' A Nothing value compares equal to "" here, so an untouched
                                    ' text cell counts as empty. A number is compared as its text.
                                    If Convert.ToString(Rows.Item(CurrentCell.RowIndex).Cells(i).Value) <> "" Then
                                        boolValue = True
                                        Exit For
                                    End If
                                Case "DataGridViewComboBoxEditingControl"
                                    Dim cbo As DataGridViewComboBoxCell = DirectCast(Rows.Item(CurrentCell.RowIndex).Cells(i), DataGridViewComboBoxCell)
                                    If cbo.DataSource Is Nothing Then
                                        If Convert.ToString(Rows.Item(CurrentCell.RowIndex).Cells(i).Value) <> "" Then
                                            boolValue = True
                                            Exit For
                                        End If
                                    Else
                                        ' A bound combo's DataSource must be a DataTable for this
                                        ' cast. Its first row's ValueMember value counts as the
                                        ' empty choice. For example, with ValueMember ID and a
                                        ' first row whose ID is 0, a cell value of 0 means no data
                                        ' and 3 means data. An empty table leaves the flag off.
                                        Dim dt As DataTable = DirectCast(cbo.DataSource, DataTable)
                                        If dt.Rows.Count <> 0 Then
                                            If Rows.Item(CurrentCell.RowIndex).Cells(i).Value <> dt.Rows(0).Item(cbo.ValueMember) Then
                                                boolValue = True
                                                Exit For
                                            End If
                                        End If
                                    End If
                                Case "DataGridViewCheckBoxCell"
                                    ' Only a checked box counts as data.
                                    If Rows.Item(CurrentCell.RowIndex).Cells(i).Value = True Then
                                        boolValue = True
                                        Exit For
                                    End If
                                Case "DataGridViewButtonCell"
                            End Select
                        End If
                    Next i
                    '最終行にデータがない場合、行を削除（未確定の新規行は削除できないため除く）
                    If Not boolValue And Not CurrentRow.IsNewRow Then
                        ' After the removal, the base handler still receives Escape at the end of
                        ' the method.
                        Rows.Remove(CurrentRow)
                    End If
                End If
            End If
        End If

        ' Every path that did not return above, including Delete and Escape, reaches the base
        ' handler.
        Return MyBase.ProcessDataGridViewKey(e)
    End Function

End Class
