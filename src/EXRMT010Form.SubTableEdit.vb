' Edits the definitions of two levels of sub tables attached to a main table, keeping one
' definition per row of grdSub1List and grdSub2List. The Sub2 add path runs Sub2TableInputCheck,
' then copies every row of the detail grid into a two-dimensional array and stores that array,
' with its last row index, in cells of the list row. Sub1TableSet reverses this for Sub1 by
' matching stored rows to grid rows by column name. The Tag of each table combo holds the list row
' index being edited, and an enabled combo means a new entry rather than an edit. Deleting a Sub1
' row also removes every Sub2 row that names it as its parent.
Partial Public Class EXRMT010Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' サブテーブル1テーブル入力判定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Sub1TableInputCheck() As Boolean

        'メインテーブルは必ず入力されている！
        If lblSub1MainTable.Text = "" Then
            ' An empty main table label stops validation at once, so no grid row is checked.
            MsgBox("メインテーブルが未指定です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            Return False
        End If

        '新規登録の場合
        If cboSub1Table.Enabled = True Then

            'サブテーブルチェック
            If cboSub1Table.Text = "" Then
                ' The table-name checks run only while the combo is enabled, meaning a new entry;
                ' Sub1TableSet disables it, so an edited definition keeps its table.
                MsgBox("サブテーブルが未指定です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                cboSub1Table.Focus()
                Return False
            End If

            ' Plain text comparison of the main table label with the typed sub table name.
            If lblSub1MainTable.Text = cboSub1Table.Text Then
                MsgBox("メインテーブルと同じテーブルは指定できません。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                cboSub1Table.Focus()
                Return False
            End If

        End If

        '結合キーのチェック
        Dim intCnt As Integer                           'ループカウント
        Dim rowDetail As DataGridViewRow                'Rowオブジェクト

        ' Stays False unless at least one row passes the link key checks; other rows may leave the
        ' link key empty.
        Dim KetugouKeyKakunin As Boolean

        KetugouKeyKakunin = False

        ' Stops at the first failing row, moves the grid's current cell to the offending cell and
        ' focuses the grid so the user lands on the error.
        For intCnt = 0 To grdSub1Table.Rows.Count - 1

            rowDetail = grdSub1Table.Rows(intCnt)
            ' Late-bound comparison with an empty string; a cell holding Nothing also counts as
            ' empty and takes the Else branch.
            If rowDetail.Cells(colSub1SortNo.Name).Value <> "" Then

                'ソートNo指定している場合、文字系はNG
                If rowDetail.Cells(colSub1Type.Name).Value = "TEXT" Or rowDetail.Cells(colSub1Type.Name).Value = "NTEXT" Then
                    MsgBox(rowDetail.Cells(colSub1Type.Name).Value & "型の場合は、ソートNoは指定できません。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                    grdSub1Table.CurrentCell = grdSub1Table(colSub1SortNo.Name, intCnt)
                    grdSub1Table.Focus()
                    Return False
                End If

                ' IsNumeric accepts any numeric string, so a fractional value such as "1.5" passes
                ' here and also passes the range check below.
                If Not IsNumeric(rowDetail.Cells(colSub1SortNo.Name).Value) Then
                    MsgBox("ソートNoは数値で入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                    grdSub1Table.CurrentCell = grdSub1Table(colSub1SortNo.Name, intCnt)
                    grdSub1Table.Focus()
                    Return False
                End If

                ' Inclusive range: 1 and 999 pass, 0 and 1000 are refused.
                If CDbl(rowDetail.Cells(colSub1SortNo.Name).Value) < 1 Or CDbl(rowDetail.Cells(colSub1SortNo.Name).Value) > 999 Then
                    MsgBox("ソートNoは1～999の範囲で入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                    grdSub1Table.CurrentCell = grdSub1Table(colSub1SortNo.Name, intCnt)
                    grdSub1Table.Focus()
                    Return False
                End If

                '出力チェック
                If rowDetail.Cells(colSub1Output.Name).Value = False Then
                    ' A column with a sort number is forced to be output; the checkbox is switched
                    ' on silently instead of raising an error.
                    rowDetail.Cells(colSub1Output.Name).Value = True
                End If

                'ソート順
                If rowDetail.Cells(colSub1Sort.Name).Value = "" Then
                    ' Blank sort order defaults to "1" whenever a sort number is given.
                    rowDetail.Cells(colSub1Sort.Name).Value = "1"
                End If

            Else
                'ソートNoがない場合、ソート順がある場合はエラー
                If rowDetail.Cells(colSub1Sort.Name).Value <> "" Then
                    ' A sort order without a sort number is always refused; text types get the
                    ' type message on the order cell, others are told to enter a sort number and
                    ' sent to that cell.
                    If rowDetail.Cells(colSub1Type.Name).Value = "TEXT" Or rowDetail.Cells(colSub1Type.Name).Value = "NTEXT" Then
                        MsgBox(rowDetail.Cells(colSub1Type.Name).Value & "型の場合は、ソート順は指定できません。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                        grdSub1Table.CurrentCell = grdSub1Table(colSub1Sort.Name, intCnt)
                        grdSub1Table.Focus()
                        Return False
                    Else
                        MsgBox("ソートNoは数値で入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                        grdSub1Table.CurrentCell = grdSub1Table(colSub1SortNo.Name, intCnt)
                        grdSub1Table.Focus()
                        Return False
                    End If
                End If
            End If

            ' The link key is checked on every row independently of the sort checks above.
            If rowDetail.Cells(colSub1LinkKey.Name).Value <> "" Then
                '結合キー
                If Not IsNumeric(rowDetail.Cells(colSub1LinkKey.Name).Value) Then
                    MsgBox("結合キーは数値で入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                    grdSub1Table.CurrentCell = grdSub1Table(colSub1LinkKey.Name, intCnt)
                    grdSub1Table.Focus()
                    Return False
                End If

                ' The key is a 1-based row number of grdSub1MainTable; with 5 main rows, 1 to 5
                ' pass and 6 fails. CInt rounds, so "2.5" becomes 2.
                If CInt(rowDetail.Cells(colSub1LinkKey.Name).Value) < 1 Or CInt(rowDetail.Cells(colSub1LinkKey.Name).Value) > grdSub1MainTable.Rows.Count Then
                    MsgBox("結合キーはメインテーブルの行番号1～" & grdSub1MainTable.Rows.Count & "の範囲で入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                    grdSub1Table.CurrentCell = grdSub1Table(colSub1LinkKey.Name, intCnt)
                    grdSub1Table.Focus()
                    Return False
                End If

                ' Reached only after both key checks pass for this row.
                KetugouKeyKakunin = True

            End If

            '条件式の入力チェック
            If Not JokenInputCheck(grdSub1Table, intCnt) Then
                ' Condition checks are delegated per row with the grid and row index; a False
                ' result ends validation immediately.
                Return False
            End If

            rowDetail = Nothing


        Next

        ' After every row passes, a definition with no link key at all is still refused, and focus
        ' goes to the first row's link key.
        If Not KetugouKeyKakunin Then
            MsgBox("結合キーが未入力です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            grdSub1Table.CurrentCell = grdSub1Table(colSub1LinkKey.Name, 0)
            grdSub1Table.Focus()
            Return False

        End If

        ' True only when every row passed and at least one link key was found.
        Return True

    End Function

    ''' <summary>
    ''' サブテーブル1リスト行削除処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Sub1ListDelete()

        ' The wait cursor is set before confirmation, so each exit path must restore the default
        ' cursor.
        Me.Cursor = Cursors.WaitCursor

        ' Answering No restores the cursor and leaves the list untouched.
        If MsgBox("削除してもよろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.ProductName) = MsgBoxResult.No Then Me.Cursor = Cursors.Default : Exit Sub

        Dim cnt As Integer
        ' The Tag holds the list row index stored by Sub1TableSet and is converted implicitly to
        ' Integer.
        cnt = cboSub1Table.Tag

        With grdSub1List

            ' Removes the Sub1 definition being edited.
            .Rows.RemoveAt(cnt)

            cnt = 0
            ' Index advances only when a row is kept, because RemoveAt shifts later rows up; with
            ' Sub2 parents [A, B, A] and A deleted, row 0 goes, B moves to 0, the index moves to 1
            ' and the last A goes.
            Do While cnt <= grdSub2List.Rows.Count - 1
                ' Dependent Sub2 rows are matched by the Sub1 alias shown in lblSub1Table, which
                ' Sub2ListEntry stored in the alias column.
                If grdSub2List.Rows(cnt).Cells(colSub2Sub1TableNameAs.Name).Value = lblSub1Table.Text Then

                    grdSub2List.Rows.RemoveAt(cnt)
                    ' Clears the Sub2 edit area after each removal, since it may have shown a
                    ' removed row.
                    Sub2TableClear()
                Else
                    cnt += 1
                End If
            Loop

            ' Members are set before DataSource so the rebound list shows aliases and returns real
            ' names from the remaining Sub1 tables.
            cboSub2Sub1Table.ValueMember = "TABLE_NAME"
            cboSub2Sub1Table.DisplayMember = "TABLE_NAME_AS"
            cboSub2Sub1Table.DataSource = GetSub1TableName(True)
            ' An empty selection makes Sub2TableInputCheck refuse entry until a parent is chosen
            ' again.
            cboSub2Sub1Table.SelectedValue = ""

            ' Returns the Sub1 edit area to new-entry mode.
            Sub1TableClear()

            ' Flags the form as changed.
            bolChangeFlg = True

        End With

        ' Restores the cursor on the normal path.
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' サブテーブル1テーブルクリア
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Sub1TableClear()

        'テーブル
        cboSub1Table.Tag = ""
        ' Tag set to empty marks that no list row is being edited; the enabled combo re-enables
        ' the table-name checks.
        cboSub1Table.Text = ""

        cboSub1Table.Enabled = True
        cboSub1Table.Visible = True
        lblSub1Table.Text = ""
        ' The alias label is used only in edit mode, so it is hidden here and the combo shown.
        lblSub1Table.Visible = False

        'リンク番号
        cboSub1Link.SelectedValue = "1"

        '定義内容のスクロールバーを最初に戻す
        grdSub1Table.FirstDisplayedScrollingColumnIndex = colSub1Output.Index

        ' New-entry state: only insert is possible until a list row is loaded.
        cmdSub1Insert.Enabled = True
        cmdSub1Update.Enabled = False
        cmdSub1Delete.Enabled = False
        ' Resets the Sub1 edit flag after the clear.
        bolSub1ChangeFlg = False

    End Sub

    ''' <summary>
    ''' サブテーブル1テーブルセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Sub1TableSet()

        ' Highest row index of the stored array, read from the list row's MaxArrIndex cell.
        Dim Max As Integer
        Dim rowcnt As Integer         'ループカウント
        Dim itemcnt As Integer
        Dim intSub1ListRows As Integer

        ' Loads whichever list row is current, so a current row must exist.
        intSub1ListRows = grdSub1List.CurrentRow.Index

        'サブテーブル1テーブル
        cboSub1Table.Text = grdSub1List.Rows(intSub1ListRows).Cells(colSub1TableName.Name).Value
        ' Remembers the list row index for the later update or delete.
        cboSub1Table.Tag = intSub1ListRows

        ' Disabling the combo puts the form in edit mode, which skips the table-name checks, and
        ' the label shows the alias instead.
        cboSub1Table.Enabled = False
        cboSub1Table.Visible = False
        lblSub1Table.Text = grdSub1List.Rows(intSub1ListRows).Cells(colSub1TableNameAs.Name).Value
        lblSub1Table.Visible = True

        'リンク番号
        cboSub1Link.SelectedValue = grdSub1List.Rows(intSub1ListRows).Cells(colSub1LinkCode.Name).Value

        'インポート処理
        Max = grdSub1List.Rows(intSub1ListRows).Cells(colSub1MaxArrIndex.Name).Value

        ' The stored array assigned below replaces this one, so the cell value is what gets read.
        ReDim arrSub1InputData(0 To Max, 0 To grdSub1Table.ColumnCount - 1)

        arrSub1InputData = grdSub1List.Rows(intSub1ListRows).Cells(colSub1InputData.Name).Value

        With grdSub1Table

            Dim rowDetail As DataGridViewRow

            ' For each grid row, stored rows 0 to Max are searched; grid rows with no stored match
            ' keep their current values.
            For rowcnt = 0 To .Rows.Count - 1

                rowDetail = .Rows(rowcnt)

                With rowDetail

                    For itemcnt = 0 To Max

                        ' Matching is by column name, so a stored row applies to whichever grid
                        ' row has the same name, wherever it sits.
                        If .Cells(colSub1Name.Name).Value = arrSub1InputData(itemcnt, colSub1Name.Index) Then

                            .Cells(colSub1Output.Name).Value = arrSub1InputData(itemcnt, colSub1Output.Index)
                            .Cells(colSub1SortNo.Name).Value = arrSub1InputData(itemcnt, colSub1SortNo.Index)
                            .Cells(colSub1Sort.Name).Value = arrSub1InputData(itemcnt, colSub1Sort.Index)
                            .Cells(colSub1LinkKey.Name).Value = arrSub1InputData(itemcnt, colSub1LinkKey.Index)
                            .Cells(colSub1JokenMark1.Name).Value = arrSub1InputData(itemcnt, colSub1JokenMark1.Index)
                            .Cells(colSub1JokenValue1.Name).Value = arrSub1InputData(itemcnt, colSub1JokenValue1.Index)
                            .Cells(colSub1JokenMark2.Name).Value = arrSub1InputData(itemcnt, colSub1JokenMark2.Index)
                            .Cells(colSub1JokenValue2.Name).Value = arrSub1InputData(itemcnt, colSub1JokenValue2.Index)
                            .Cells(colSub1JokenMark3.Name).Value = arrSub1InputData(itemcnt, colSub1JokenMark3.Index)
                            .Cells(colSub1JokenValue3.Name).Value = arrSub1InputData(itemcnt, colSub1JokenValue3.Index)
                            ' The first match wins; later rows with the same name are ignored.
                            Exit For

                        End If

                    Next

                End With

                rowDetail = Nothing

            Next

            ' The table still exists only if its real name is among the combo's items; then update
            ' and delete are allowed and focus goes to the first output cell.
            If cboSub1Table.Items.Contains(grdSub1List.Rows(intSub1ListRows).Cells(colSub1TableName.Name).Value) Then

                .CurrentCell = grdSub1Table(colSub1Output.Name, 0)
                .FirstDisplayedScrollingRowIndex = 0
                .FirstDisplayedScrollingColumnIndex = colSub1Output.Index
                .Focus()

                cmdSub1Insert.Enabled = False
                cmdSub1Update.Enabled = True
                cmdSub1Delete.Enabled = True

            Else
                ' A missing table leaves only delete enabled, and the message asks the user to
                ' delete and add the Sub1 table again.
                cmdSub1Insert.Enabled = False
                cmdSub1Update.Enabled = False
                cmdSub1Delete.Enabled = True
                MsgBox(grdSub1List.Rows(intSub1ListRows).Cells(colSub1TableName.Name).Value & "がデータベースに存在しません。" & vbCrLf & "削除を実行後に、サブテーブル1を追加しなおして下さい。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                cmdSub1Delete.Focus()

            End If

            ' Loading counts as no change yet.
            bolSub1ChangeFlg = False

        End With

    End Sub

    ''' <summary>
    ''' サブテーブル2リスト行追加処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Sub2ListEntry()

        ' Each exit path resets this cursor.
        Me.Cursor = Cursors.WaitCursor

        ' Validation runs first; on failure the list is left unchanged.
        If Not Sub2TableInputCheck() Then Me.Cursor = Cursors.Default : Exit Sub

        Dim cnt As Integer        'リスト行インデックス
        Dim intRowsCnt As Integer         '行インデックス
        Dim rowDetail As DataGridViewRow

        '新規追加の場合インデックスをリストの行数に合わせる
        If cboSub2Table.Enabled = True Then
            'リスト追加
            grdSub2List.Rows.Add()
            'リストへデータセット
            cnt = grdSub2List.Rows.Count - 1        '行追加
            ' New rows store both the parent's alias and real name; Sub1ListDelete matches on this
            ' alias.
            grdSub2List.Rows(cnt).Cells(colSub2Sub1TableNameAs.Name).Value = cboSub2Sub1Table.Text
            grdSub2List.Rows(cnt).Cells(colSub2Sub1TableName.Name).Value = cboSub2Sub1Table.SelectedValue
            ' GetTableNameAs supplies the alias for the typed table name.
            grdSub2List.Rows(cnt).Cells(colSub2TableNameAs.Name).Value = GetTableNameAs(cboSub2Table.Text)
            grdSub2List.Rows(cnt).Cells(colSub2TableName.Name).Value = cboSub2Table.Text

        Else
            ' In edit mode the Tag holds the index of the list row being changed.
            cnt = cboSub2Table.Tag                  '行修正
        End If

        'リスト更新
        grdSub2List.Rows(cnt).Cells(colSub2LinkName.Name).Value = cboSub2Link.Text        'リンク番号
        ' Link name and code are refreshed for both new and edited rows.
        grdSub2List.Rows(cnt).Cells(colSub2LinkCode.Name).Value = cboSub2Link.SelectedValue

        'インポート処理
        ReDim arrSub2InputData(0 To grdSub2Table.Rows.Count - 1, 0 To grdSub2Table.ColumnCount - 1)

        ' The array was just sized rows by columns and each value goes to its grid column's Index,
        ' so the layout mirrors the grid; a fresh ReDim each call keeps earlier stored arrays
        ' separate.
        With grdSub2Table

            ' Copies every grid row, including rows left empty.
            For intRowsCnt = 0 To .Rows.Count - 1

                rowDetail = .Rows(intRowsCnt)
                With rowDetail

                    arrSub2InputData(intRowsCnt, colSub2Name.Index) = .Cells(colSub2Name.Name).Value                    'カラム名
                    arrSub2InputData(intRowsCnt, colSub2Comment.Index) = .Cells(colSub2Comment.Name).Value              'コメント
                    arrSub2InputData(intRowsCnt, colSub2Type.Index) = .Cells(colSub2Type.Name).Value                    '型
                    arrSub2InputData(intRowsCnt, colSub2TypeKbn.Index) = .Cells(colSub2TypeKbn.Name).Value
                    arrSub2InputData(intRowsCnt, colSub2Length.Index) = .Cells(colSub2Length.Name).Value                '桁数
                    arrSub2InputData(intRowsCnt, colSub2Output.Index) = .Cells(colSub2Output.Name).Value                '出力
                    arrSub2InputData(intRowsCnt, colSub2SortNo.Index) = .Cells(colSub2SortNo.Name).Value                'ソートNo
                    arrSub2InputData(intRowsCnt, colSub2Sort.Index) = .Cells(colSub2Sort.Name).Value                    'ソート順
                    arrSub2InputData(intRowsCnt, colSub2LinkKey.Index) = .Cells(colSub2LinkKey.Name).Value              '結合キー
                    arrSub2InputData(intRowsCnt, colSub2JokenMark1.Index) = .Cells(colSub2JokenMark1.Name).Value        '条件記号1
                    arrSub2InputData(intRowsCnt, colSub2JokenValue1.Index) = .Cells(colSub2JokenValue1.Name).Value        '条件値1
                    arrSub2InputData(intRowsCnt, colSub2JokenMark2.Index) = .Cells(colSub2JokenMark2.Name).Value        '条件記号2
                    arrSub2InputData(intRowsCnt, colSub2JokenValue2.Index) = .Cells(colSub2JokenValue2.Name).Value        '条件値2
                    arrSub2InputData(intRowsCnt, colSub2JokenMark3.Index) = .Cells(colSub2JokenMark3.Name).Value        '条件記号3
                    arrSub2InputData(intRowsCnt, colSub2JokenValue3.Index) = .Cells(colSub2JokenValue3.Name).Value        '条件値3

                End With

                rowDetail = Nothing

            Next

            ' Stores the last row index as the upper bound for reading back; 12 grid rows store
            ' 11.
            grdSub2List.Rows(cnt).Cells(colSub2MaxArrIndex.Name).Value = grdSub2Table.Rows.Count - 1
            ' The list cell keeps the array itself, which is what the Set routine reads back.
            grdSub2List.Rows(cnt).Cells(colSub2InputData.Name).Value = arrSub2InputData


            'テーブル
            Sub2TableClear()

            ' Marks the form as changed after the entry is stored.
            bolChangeFlg = True

            ' Restores the cursor once the entry is stored.
            Me.Cursor = Cursors.Default

        End With

    End Sub

    ''' <summary>
    ''' サブテーブル2テーブル入力判定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Sub2TableInputCheck() As Boolean

        ' A parent Sub1 table must be chosen; after Sub1ListDelete its value is empty and this
        ' check fails.
        If cboSub2Sub1Table.SelectedValue = "" Then
            MsgBox("サブテーブル1が未指定です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            cboSub2Sub1Table.Focus()
            Return False
        End If

        '新規登録の場合
        If cboSub2Table.Enabled = True Then

            'サブテーブルチェック
            If cboSub2Table.Text = "" Then
                ' The Sub2 table name is checked only for new entries, when the combo is enabled.
                MsgBox("サブテーブル2が未指定です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                cboSub2Table.Focus()
                Return False
            End If

            ' Compares the parent's real name, not its alias, with the typed Sub2 table name.
            If cboSub2Sub1Table.SelectedValue = cboSub2Table.Text Then
                MsgBox("サブテーブル1と同じテーブルは指定できません。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                cboSub2Table.Focus()
                Return False
            End If

        End If

        '結合キーのチェック
        Dim intCnt As Integer                           'ループカウント
        Dim rowDetail As DataGridViewRow                'Rowオブジェクト
        Dim KetugouKeyKakunin As Boolean

        KetugouKeyKakunin = False

        ' Same per-row rules as the Sub1 check, with link keys measured against the Sub1 grid.
        For intCnt = 0 To grdSub2Table.Rows.Count - 1

            rowDetail = grdSub2Table.Rows(intCnt)
            If rowDetail.Cells(colSub2SortNo.Name).Value <> "" Then

                'ソートNo指定している場合、文字系はNG
                If rowDetail.Cells(colSub2Type.Name).Value = "TEXT" Or rowDetail.Cells(colSub2Type.Name).Value = "NTEXT" Then
                    MsgBox(rowDetail.Cells(colSub2Type.Name).Value & "型の場合は、ソートNoは指定できません。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                    grdSub2Table.CurrentCell = grdSub2Table(colSub2SortNo.Name, intCnt)
                    grdSub2Table.Focus()
                    Return False
                End If

                If Not IsNumeric(rowDetail.Cells(colSub2SortNo.Name).Value) Then
                    MsgBox("ソートNoは数値で入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                    grdSub2Table.CurrentCell = grdSub2Table(colSub2SortNo.Name, intCnt)
                    grdSub2Table.Focus()
                    Return False
                End If

                If CDbl(rowDetail.Cells(colSub2SortNo.Name).Value) < 1 Or CDbl(rowDetail.Cells(colSub2SortNo.Name).Value) > 999 Then
                    MsgBox("ソートNoは1～999の範囲で入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                    grdSub2Table.CurrentCell = grdSub2Table(colSub2SortNo.Name, intCnt)
                    grdSub2Table.Focus()
                    Return False
                End If

                '出力チェック
                If rowDetail.Cells(colSub2Output.Name).Value = False Then
                    rowDetail.Cells(colSub2Output.Name).Value = True
                End If

                'ソート順
                If rowDetail.Cells(colSub2Sort.Name).Value = "" Then
                    rowDetail.Cells(colSub2Sort.Name).Value = "1"
                End If

            Else
                'ソートNoがない場合、ソート順がある場合はエラー
                If rowDetail.Cells(colSub2Sort.Name).Value <> "" Then
                    If rowDetail.Cells(colSub2Type.Name).Value = "TEXT" Or rowDetail.Cells(colSub2Type.Name).Value = "NTEXT" Then
                        MsgBox(rowDetail.Cells(colSub2Type.Name).Value & "型の場合は、ソート順は指定できません。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                        grdSub2Table.CurrentCell = grdSub2Table(colSub2Sort.Name, intCnt)
                        grdSub2Table.Focus()
                        Return False
                    Else
                        MsgBox("ソートNoは数値で入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                        grdSub2Table.CurrentCell = grdSub2Table(colSub2SortNo.Name, intCnt)
                        grdSub2Table.Focus()
                        Return False
                    End If
                End If
            End If

            If rowDetail.Cells(colSub2LinkKey.Name).Value <> "" Then
                '結合キー
                If Not IsNumeric(rowDetail.Cells(colSub2LinkKey.Name).Value) Then
                    MsgBox("結合キーは数値で入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                    grdSub2Table.CurrentCell = grdSub2Table(colSub2LinkKey.Name, intCnt)
                    grdSub2Table.Focus()
                    Return False
                End If

                ' Link keys are 1-based rows of grdSub2Sub1Table; with 3 rows, 1 to 3 pass and 4
                ' fails.
                If CInt(rowDetail.Cells(colSub2LinkKey.Name).Value) < 1 Or CInt(rowDetail.Cells(colSub2LinkKey.Name).Value) > grdSub2Sub1Table.Rows.Count Then
                    MsgBox("結合キーはサブテーブル1の行番号1～" & grdSub2Sub1Table.Rows.Count & "の範囲で入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                    grdSub2Table.CurrentCell = grdSub2Table(colSub2LinkKey.Name, intCnt)
                    grdSub2Table.Focus()
                    Return False
                End If

                KetugouKeyKakunin = True

            End If

            '条件式の入力チェック
            If Not JokenInputCheck(grdSub2Table, intCnt) Then
                ' Row condition checks are delegated with the grid and row index; False aborts
                ' validation.
                Return False
            End If
            rowDetail = Nothing

        Next

        ' At least one row must carry a link key for the Sub2 definition to pass.
        If Not KetugouKeyKakunin Then
            MsgBox("結合キーが未入力です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            grdSub2Table.CurrentCell = grdSub2Table(colSub2LinkKey.Name, 0)
            grdSub2Table.Focus()
            Return False


        End If

        ' Every row passed and a link key exists.
        Return True

    End Function

    ''' <summary>
    ''' サブテーブル2リスト行削除処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Sub2ListDelete()

        Me.Cursor = Cursors.WaitCursor

        If MsgBox("削除してもよろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.ProductName) = MsgBoxResult.No Then Me.Cursor = Cursors.Default : Exit Sub

        Dim cnt As Integer
        ' The Tag gives the list row being edited; unlike the Sub1 delete, no other rows depend on
        ' it.
        cnt = cboSub2Table.Tag

        ' Removes the Sub2 definition being edited.
        grdSub2List.Rows.RemoveAt(cnt)

        'テーブル
        Sub2TableClear()

        ' Marks the form as changed after the deletion.
        bolChangeFlg = True

        Me.Cursor = Cursors.Default

    End Sub



End Class
