' Manages the condition-value cells and the main and sub-table column grids of the form.
' JokenValueChange rewrites the current cell of whichever of the three column grids has focus,
' depending on the menu item chosen: a fixed value, a required parameter marked "[※…]", or an
' optional parameter "[…]". JokenValueMenuPopup reads that same bracket syntax back to set the
' menu check marks, and attaches the menu only to editable cells. MainTableInputCheck validates
' the main grid row by row, stops at the first error and moves focus to the faulty cell.
' Sub1ListEntry validates the sub-1 input, adds or updates a row in grdSub1List, and stores a
' snapshot of grdSub1Table in that row through the shared arrSub1InputData array.
Partial Public Class EXRMT010Form
    Inherits System.Windows.Forms.Form

#Region "共通関数"
    '--------------------------------------------------
    '名前      : JokenValueChange
    '機能      : 条件値にて入力された値を項目一覧に設定する
    '引数      : [I/ ]strName:メニュー名
    '戻り値    : なし
    '機能説明  : なし
    '備考      : なし
    '--------------------------------------------------
    Private Sub JokenValueChange(ByVal strName As String)

        ' The grid and its name and type columns are picked from the control that has focus, so
        ' the call acts only when one of the three column grids is active; any other control
        ' leaves the routine without changes.
        Dim strTarget As String = Me.ActiveControl.Name
        Dim grdList As DataGridView
        Dim strColumnName As String
        Dim strTypeKbnName As String
        If strTarget = grdMainTable.Name Then
            grdList = grdMainTable
            strColumnName = colMainName.Name
            strTypeKbnName = colMainTypeKbn.Name
        ElseIf strTarget = grdSub1Table.Name Then
            grdList = grdSub1Table
            strColumnName = colSub1Name.Name
            strTypeKbnName = colSub1TypeKbn.Name
        ElseIf strTarget = grdSub2Table.Name Then
            grdList = grdSub2Table
            strColumnName = colSub2Name.Name
            strTypeKbnName = colSub2TypeKbn.Name
        Else
            Exit Sub
        End If

        'メニューに対応する処理を行う
        Dim strValue As String
        Dim strName2 As String
        Select Case strName
            '固定
            Case mnuJokenFix.Name
                ' "Fixed" strips the "[※" marker first and then any remaining brackets, while
                ' quotes stay: "'[※CODE]'" becomes "'CODE]'" and then "'CODE'". An empty cell is
                ' left as it is.
                If grdList.CurrentCell.Value <> "" Then
                    grdList.CurrentCell.Value = Replace(grdList.CurrentCell.Value, "[※", "")
                    grdList.CurrentCell.Value = Replace(Replace(grdList.CurrentCell.Value, "[", ""), "]", "")
                End If
            '入力パラメータあるいは入力パラメータ(任意)
            Case mnuJokenParameter.Name, mnuJokenParameterOptional.Name
                ' strName2 holds the marker that separates a required parameter ("[※X]") from an
                ' optional one ("[X]"); JokenValueMenuPopup later looks for exactly this marker.
                If strName = mnuJokenParameter.Name Then
                    strName2 = "※"
                Else
                    strName2 = ""
                End If
                ' Existing markers and brackets are removed before wrapping, so switching between
                ' parameter kinds never nests brackets.
                If grdList.CurrentCell.Value <> "" Then
                    If InStr(grdList.CurrentCell.Value, ",") <> 0 Then
                        grdList.CurrentCell.Value = Replace(grdList.CurrentCell.Value, "[※", "")
                        grdList.CurrentCell.Value = Replace(Replace(grdList.CurrentCell.Value, "[", ""), "]", "")
                        ' A comma-separated value is wrapped item by item. For a character column,
                        ' the required value "A,'B'" becomes "'[※A]','[※B]'" because each item
                        ' loses its own quotes and is re-quoted. For another type, the optional
                        ' value "1,2" becomes "[1],[2]".
                        Dim arr() As String = grdList.CurrentCell.Value.ToString().Split(",")
                        strValue = ""
                        For Each strWork As String In arr
                            If strValue <> "" Then
                                strValue += ","
                            End If
                            ' The row's type class decides the quoting: character columns get
                            ' single quotes outside the brackets, and every other type gets bare
                            ' brackets.
                            If grdList.Rows(grdList.CurrentCell.RowIndex).Cells(strTypeKbnName).Value = STR_TYPEKBN_CHAR Then
                                strValue += "'[" & strName2 & Replace(strWork, "'", "") & "]'"
                            Else
                                strValue += "[" & strName2 & strWork & "]"
                            End If
                        Next
                        grdList.CurrentCell.Value = strValue
                    Else
                        grdList.CurrentCell.Value = Replace(grdList.CurrentCell.Value, "[※", "")
                        grdList.CurrentCell.Value = Replace(Replace(grdList.CurrentCell.Value, "[", ""), "]", "")
                        If grdList.Rows(grdList.CurrentCell.RowIndex).Cells(strTypeKbnName).Value = STR_TYPEKBN_CHAR Then
                            ' The cell just left of the value cell is read as the operator. When
                            ' it contains LIKE and the user typed no "%", a trailing wildcard is
                            ' added outside the brackets, so the required value "ABC" becomes
                            ' "'[※ABC]%'".
                            If InStr(grdList.Rows(grdList.CurrentCell.RowIndex).Cells(grdList.CurrentCell.ColumnIndex - 1).Value, "LIKE") <> 0 Then
                                If InStr(grdList.CurrentCell.Value, "%") = 0 Then
                                    grdList.CurrentCell.Value = "'[" & strName2 & Replace(grdList.CurrentCell.Value, "'", "") & "]%'"
                                Else
                                    ' Wildcards the user typed are moved outside the brackets. For
                                    ' the required value "%ABC%", the text first becomes
                                    ' "'[※%ABC%]'", then "'%[※ABC%]'", and finally "'%[※ABC]%'".
                                    grdList.CurrentCell.Value = "'[" & strName2 & Replace(grdList.CurrentCell.Value, "'", "") & "]'"
                                    grdList.CurrentCell.Value = Replace(grdList.CurrentCell.Value, "[" & strName2 & "%", "%[" & strName2)
                                    grdList.CurrentCell.Value = Replace(grdList.CurrentCell.Value, "%]", "]%")
                                End If
                            Else
                                grdList.CurrentCell.Value = "'[" & strName2 & Replace(grdList.CurrentCell.Value, "'", "") & "]'"
                            End If
                        Else
                            ' Non-character types get brackets only, e.g. the required value "10"
                            ' becomes "[※10]".
                            grdList.CurrentCell.Value = "[" & strName2 & grdList.CurrentCell.Value & "]"
                        End If
                    End If
                Else
                    '未入力の場合は項目名をパラメータ名とする
                    strValue = grdList.Rows(grdList.CurrentCell.RowIndex).Cells(strColumnName).Value
                    ' An empty cell takes the column name as the parameter name, with one
                    ' surrounding pair of double quotes or brackets removed, so "[ORDER]" becomes
                    ' "ORDER". And binds tighter than Or here, so either pair on its own
                    ' qualifies.
                    If Mid(strValue, 1, 1) = """" And Strings.Right(strValue, 1) = """" Or Mid(strValue, 1, 1) = "[" And Strings.Right(strValue, 1) = "]" Then
                        strValue = Mid(strValue, 2, Len(strValue) - 2)
                    End If
                    ' The same quoting and LIKE rules apply as for a typed value, but only a
                    ' trailing "%" is added. For example, the character column CODE under LIKE as
                    ' a required parameter gives "'[※CODE]%'".
                    If grdList.Rows(grdList.CurrentCell.RowIndex).Cells(strTypeKbnName).Value = STR_TYPEKBN_CHAR Then
                        If InStr(grdList.Rows(grdList.CurrentCell.RowIndex).Cells(grdList.CurrentCell.ColumnIndex - 1).Value, "LIKE") <> 0 Then
                            grdList.CurrentCell.Value = "'[" & strName2 & strValue & "]%'"
                        Else
                            grdList.CurrentCell.Value = "'[" & strName2 & strValue & "]'"
                        End If
                    Else
                        grdList.CurrentCell.Value = "[" & strName2 & strValue & "]"
                    End If
                End If
        End Select
    End Sub

    '--------------------------------------------------
    '名前      : JokenValueMenuPopup
    '機能      : 条件値メニューのチェック状態とコンテキストメニューを設定する
    '引数      : [I/ ]grdList:データグリッドビュー
    '          : [I/ ]intRowIndex:行インデックス
    '          : [I/ ]intColumnIndex:カラムインデックス
    '戻り値    : なし
    '機能説明  : なし
    '備考      : なし
    '--------------------------------------------------
    Private Sub JokenValueMenuPopup(ByVal grdList As DataGridView, ByVal intRowIndex As Integer, ByVal intColumnIndex As Integer)
        ' Exactly one of the three menu items ends up checked. A cell with both "[" and "]"
        ' anywhere counts as a parameter, which is required if "[※" is present and optional
        ' otherwise. Any other text, including an empty cell, counts as fixed.
        With grdList.Rows(intRowIndex)
            'メニューにチェックを入れる
            If InStr(.Cells(intColumnIndex).Value, "[") <> 0 And InStr(.Cells(intColumnIndex).Value, "]") <> 0 Then
                mnuJokenFix.Checked = False
                If InStr(.Cells(intColumnIndex).Value, "[※") <> 0 Then
                    mnuJokenParameter.Checked = True
                    mnuJokenParameterOptional.Checked = False
                Else
                    mnuJokenParameter.Checked = False
                    mnuJokenParameterOptional.Checked = True
                End If
            Else
                mnuJokenFix.Checked = True
                mnuJokenParameter.Checked = False
                mnuJokenParameterOptional.Checked = False
            End If

            ' The menu is attached only to editable cells, so a read-only cell offers no way to
            ' rewrite its condition value.
            If .Cells(intColumnIndex).ReadOnly = False Then
                .Cells(intColumnIndex).ContextMenuStrip = mnuJokenValue
            Else
                .Cells(intColumnIndex).ContextMenuStrip = Nothing
            End If
        End With
    End Sub

#End Region

#Region "メインテーブルタブの関数"
    '--------------------------------------------------
    '名前      : MainTableInputCheck
    '機能      : メインテーブル入力チェック処理を行う
    '引数      : なし
    '戻り値    : True：正常　False：異常
    '機能説明  : なし
    '備考      : なし
    '--------------------------------------------------
    Private Function MainTableInputCheck() As Boolean

        'メインテーブルが指定されているかをチェックする
        If cboMainTable.Text = "" Then
            ' Every failed check follows the same pattern: switch to the main tab, show a message,
            ' focus the field or cell, and return False at once, so only the first problem is
            ' reported.
            tabTableInfo.SelectedTab = tabMain
            MsgBox("メインテーブルが未指定です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            cboMainTable.Focus()
            Return False
        End If

        'メインテーブルの入力チェックを行う
        Dim intRow As Integer
        For intRow = 0 To grdMainTable.Rows.Count - 1
            With grdMainTable.Rows(intRow)
                'ソートNoが入力されている場合
                If .Cells(colMainSortNo.Name).Value <> "" Then
                    'ソート順指定可能な型かチェックする
                    If .Cells(colMainType.Name).Value = "TEXT" Or .Cells(colMainType.Name).Value = "NTEXT" Then
                        tabTableInfo.SelectedTab = tabMain
                        MsgBox(.Cells(colMainType.Name).Value & "型の場合は、ソートNoは指定できません。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                        grdMainTable.CurrentCell = grdMainTable(colMainSortNo.Name, intRow)
                        grdMainTable.Focus()
                        Return False
                    End If
                    '数値チェック
                    If Not IsNumeric(.Cells(colMainSortNo.Name).Value) Then
                        tabTableInfo.SelectedTab = tabMain
                        MsgBox("ソートNoは数値で入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                        grdMainTable.CurrentCell = grdMainTable(colMainSortNo.Name, intRow)
                        grdMainTable.Focus()
                        Return False
                    End If
                    ' IsNumeric is checked first so that CDbl cannot fail here. The range 1 to 999
                    ' is inclusive and compared as Double, so a value such as 1.5 also passes.
                    If CDbl(.Cells(colMainSortNo.Name).Value) < 1 Or CDbl(.Cells(colMainSortNo.Name).Value) > 999 Then
                        tabTableInfo.SelectedTab = tabMain
                        MsgBox("ソートNoは1～999の範囲で入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                        grdMainTable.CurrentCell = grdMainTable(colMainSortNo.Name, intRow)
                        grdMainTable.Focus()
                        Return False
                    End If
                    ' Validation also changes the grid: a valid sort number forces the output flag
                    ' on and fills a blank sort order with "1".
                    If .Cells(colMainOutput.Name).Value = False Then
                        .Cells(colMainOutput.Name).Value = True
                    End If
                    If .Cells(colMainSort.Name).Value = "" Then
                        .Cells(colMainSort.Name).Value = "1"
                    End If
                Else
                    ' A sort order without a sort number is always rejected. TEXT and NTEXT rows
                    ' get the type message on the sort-order cell; every other row is asked for a
                    ' sort number, with focus on the sort-number cell.
                    If .Cells(colMainSort.Name).Value <> "" Then
                        'ソート順指定可能な型かチェックする
                        If .Cells(colMainType.Name).Value = "TEXT" Or .Cells(colMainType.Name).Value = "NTEXT" Then
                            tabTableInfo.SelectedTab = tabMain
                            MsgBox(.Cells(colMainType.Name).Value & "型の場合は、ソート順は指定できません。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                            grdMainTable.CurrentCell = grdMainTable(colMainSort.Name, intRow)
                            grdMainTable.Focus()
                            Return False
                        Else
                            tabTableInfo.SelectedTab = tabMain
                            MsgBox("ソートNoは数値で入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                            grdMainTable.CurrentCell = grdMainTable(colMainSortNo.Name, intRow)
                            grdMainTable.Focus()
                            Return False
                        End If
                    End If
                End If
                '条件のチェックを行う
                If JokenInputCheck(grdMainTable, intRow) = False Then
                    Return False
                End If
            End With
        Next
        ' Reached only when every row passes; a grid with no rows also passes as long as a main
        ' table is chosen.
        Return True
    End Function

#End Region

#Region "サブ1リストタブの処理"
    '--------------------------------------------------
    '名前      : Sub1ListEntry
    '機能      : サブ1の入力内容を登録する
    '引数      : なし
    '戻り値    : なし
    '機能説明  : なし
    '備考      : なし
    '--------------------------------------------------
    Private Sub Sub1ListEntry()

        ' The wait cursor is reset on both the failure exit and the normal end.
        Me.Cursor = Cursors.WaitCursor

        'サブ1テーブル入力チェック
        If Sub1TableInputCheck() = False Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        '追加処理か更新処理かを判断する
        Dim intRow As Integer
        ' An enabled table combo means a new entry: a list row is added, holding the alias from
        ' GetTableNameAs and the table name. A disabled combo means an existing entry is being
        ' edited, and its list row index is taken from cboSub1Table.Tag.
        If cboSub1Table.Enabled = True Then
            '追加処理
            grdSub1List.Rows.Add()
            intRow = grdSub1List.Rows.Count - 1
            grdSub1List.Rows(intRow).Cells(colSub1TableNameAs.Name).Value = GetTableNameAs(cboSub1Table.Text)
            grdSub1List.Rows(intRow).Cells(colSub1TableName.Name).Value = cboSub1Table.Text
        Else
            '更新処理
            intRow = cboSub1Table.Tag
        End If

        '画面において選択しているサブ1テーブルの情報を設定する
        grdSub1List.Rows(intRow).Cells(colSub1LinkName.Name).Value = cboSub1Link.Text
        ' Both the link's display text and its selected value are stored, so the row keeps both
        ' the label and the code.
        grdSub1List.Rows(intRow).Cells(colSub1LinkCode.Name).Value = cboSub1Link.SelectedValue

        'データグリッドビューのサブ1データを一時配列に設定する
        ReDim arrSub1InputData(0 To grdSub1Table.Rows.Count - 1, 0 To grdSub1Table.ColumnCount - 1)
        Dim intRowIndex As Integer
        For intRowIndex = 0 To grdSub1Table.Rows.Count - 1
            With grdSub1Table.Rows(intRowIndex)
                arrSub1InputData(intRowIndex, colSub1Name.Index) = .Cells(colSub1Name.Name).Value
                arrSub1InputData(intRowIndex, colSub1Comment.Index) = .Cells(colSub1Comment.Name).Value
                arrSub1InputData(intRowIndex, colSub1Type.Index) = .Cells(colSub1Type.Name).Value
                arrSub1InputData(intRowIndex, colSub1TypeKbn.Index) = .Cells(colSub1TypeKbn.Name).Value
                arrSub1InputData(intRowIndex, colSub1Length.Index) = .Cells(colSub1Length.Name).Value
                arrSub1InputData(intRowIndex, colSub1Output.Index) = .Cells(colSub1Output.Name).Value
                arrSub1InputData(intRowIndex, colSub1SortNo.Index) = .Cells(colSub1SortNo.Name).Value
                arrSub1InputData(intRowIndex, colSub1Sort.Index) = .Cells(colSub1Sort.Name).Value
                arrSub1InputData(intRowIndex, colSub1LinkKey.Index) = .Cells(colSub1LinkKey.Name).Value
                arrSub1InputData(intRowIndex, colSub1JokenMark1.Index) = .Cells(colSub1JokenMark1.Name).Value
                arrSub1InputData(intRowIndex, colSub1JokenValue1.Index) = .Cells(colSub1JokenValue1.Name).Value
                arrSub1InputData(intRowIndex, colSub1JokenMark2.Index) = .Cells(colSub1JokenMark2.Name).Value
                arrSub1InputData(intRowIndex, colSub1JokenValue2.Index) = .Cells(colSub1JokenValue2.Name).Value
                arrSub1InputData(intRowIndex, colSub1JokenMark3.Index) = .Cells(colSub1JokenMark3.Name).Value
                arrSub1InputData(intRowIndex, colSub1JokenValue3.Index) = .Cells(colSub1JokenValue3.Name).Value
            End With
        Next
        ' The last row index of the snapshot is stored next to the array itself, so the array's
        ' size is known for that list row.
        grdSub1List.Rows(intRow).Cells(colSub1MaxArrIndex.Name).Value = grdSub1Table.Rows.Count - 1
        grdSub1List.Rows(intRow).Cells(colSub1InputData.Name).Value = arrSub1InputData

        '追加処理であればサブ1の上に載せることができるテーブル一覧を作り直す
        If cboSub1Table.Enabled = True Then
            'サブ1テーブル一覧設定
            cboSub2Sub1Table.ValueMember = "TABLE_NAME"
            ' After an add, the sub-2 parent combo is rebound from GetSub1TableName(True) so that
            ' the new sub-1 table can be chosen. Its members are set before the DataSource, the
            ' selection is reset and the sub-2 input is cleared.
            cboSub2Sub1Table.DisplayMember = "TABLE_NAME_AS"
            cboSub2Sub1Table.DataSource = GetSub1TableName(True)
            cboSub2Sub1Table.SelectedValue = ""
            Sub2TableClear()
        End If

        'サブ1テーブルに設定されている内容を削除し、初期値を設定する
        Sub1TableClear()

        ' The shared change flag is set only after a successful entry, since the failure path
        ' leaves earlier.
        bolChangeFlg = True

        Me.Cursor = Cursors.Default

    End Sub

#End Region

End Class
