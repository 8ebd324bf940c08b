Option Explicit On

''' <summary>
''' 定型文グループ一覧。グループの追加・編集はEXRMT021Form、一覧はWordGroup.iniの[Group]に保存します。
''' </summary>
Public Class EXRMT020Form

    ''' <summary>
    ''' Only FormClose sets this to True. While it is False, FormClosing cancels the close and calls
    ''' FormClose, so every way of closing (the End button or the title bar) shows the owner form
    ''' again first.
    ''' </summary>
    Private bolEndFlg As Boolean        'True:Close時のメッセージ出し抑止
    ''' <summary>
    ''' Read once in Form_Load. Every WordGroup.ini path and the deleted group file's path are built
    ''' from it, so GroupSearch, GroupWrite and DataDelete rely on Load having run first.
    ''' </summary>
    Private strTemplatePath As String   '帳票テンプレートフォルダパス

    '//****************************************************************************
    '//  機能      : Activatedイベント。オーナーフォームの非表示を行います
    '//****************************************************************************
    Private Sub Form_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        Call PublicModule.clsCommon.OwnerFormVisible(Me, False)        'オーナー非表示

        Me.Refresh()

    End Sub

    '//****************************************************************************
    '//  機能      : Loadイベント。定型文グループの検索を行います
    '//****************************************************************************
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Call PublicModule.clsCommon.SetSubFormPosition(Me, 432, 496)   '位置・大きさ設定

        strTemplatePath = PublicModule.clsCommon.GetIniString("Option", "TemplatePath", "", _
                                        Application.StartupPath & "\" & "ExcelReportMaker.ini")    'テンプレートパスを取得

        Call GroupSearch()                  '定型文グループの検索

    End Sub

    ''' <summary>
    ''' On the first pass the close is cancelled and FormClose runs. Its own Me.Close comes back
    ''' here with bolEndFlg True and goes through.
    ''' </summary>
    Private Sub Form_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        If bolEndFlg = False Then
            e.Cancel = True                     'Close中止

            Call FormClose()
        End If

    End Sub

    ''' <summary>
    ''' e.RowIndex is -1 for the column header row, which has no group to edit.
    ''' </summary>
    Private Sub grdList_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdList.CellDoubleClick

        'インデックスの範囲に該当しないヘッダーの場合、処理を終了
        If e.RowIndex < 0 Then Exit Sub

        Call DataEdit()

    End Sub

    Private Sub grdList_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdList.KeyPress

        'Enterキーの時、グループを編集
        If e.KeyChar = ChrW(Keys.Enter) Then
            ' DataEdit reads grdList.CurrentRow.Index, so it is only called when the grid has
            ' rows. The Edit and Delete buttons use the same check.
            If grdList.Rows.Count <> 0 Then
                Call DataEdit()
            End If

            ' Handled is set even when the grid is empty, so the Enter character is never passed
            ' on to the grid.
            e.Handled = True
        End If

    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click

        Call DataAdd()

    End Sub

    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click

        If grdList.Rows.Count <> 0 Then
            Call DataEdit()
        End If

    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click

        If grdList.Rows.Count <> 0 Then
            Call DataDelete()
        End If

    End Sub

    Private Sub cmdEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnd.Click

        Call FormClose()

    End Sub

    '//****************************************************************************
    '//  機能      : WordGroup.iniから定型文グループ（コード^グループ名）を一覧に表示します
    '//****************************************************************************
    Private Sub GroupSearch()

        Dim intGroupCount As Integer
        Dim strGroup As String
        Dim i As Integer

        grdList.Rows.Clear()

        ' The value comes back as text and is converted implicitly to Integer. With no Count key
        ' the default "0" makes the loop below run zero times.
        intGroupCount = PublicModule.clsCommon.GetIniString("Group", "Count", "0", _
                                     strTemplatePath & "\" & "WordGroup.ini")
        For i = 1 To intGroupCount
            strGroup = PublicModule.clsCommon.GetIniString("Group", "Group" & i, "", _
                                     strTemplatePath & "\" & "WordGroup.ini")
            ' Missing or blank entries are skipped, so a gap in Group1 to GroupN gives no empty
            ' row. A kept entry such as "03^Quotes" fills the code column with 03 and the name
            ' column with Quotes.
            If Trim(strGroup) <> "" Then
                grdList.Rows.Add(PublicModule.clsCommon.GetWord(strGroup, "^", 1), _
                                 PublicModule.clsCommon.GetWord(strGroup, "^", 2))
            End If
        Next

    End Sub

    '//****************************************************************************
    '//  機能      : 一覧の内容でWordGroup.iniの[Group]を書き直します（Group1～n、Count=n）
    '//****************************************************************************
    Private Sub GroupWrite()

        Dim intOldCount As Integer
        Dim i As Integer

        ' The old Count is read before anything is written, so the entries beyond the new row
        ' count can be cleared below.
        intOldCount = PublicModule.clsCommon.GetIniString("Group", "Count", "0", _
                                     strTemplatePath & "\" & "WordGroup.ini")

        ' Rows are written in grid order as Group1 to GroupN, so positions close up after a
        ' delete. With five stored groups and the third row removed, the old fourth and fifth
        ' become Group3 and Group4, the loop below runs for i = 5 only, and Count becomes 4.
        For i = 0 To grdList.Rows.Count - 1
            Call PublicModule.clsCommon.SetIniString("Group", "Group" & i + 1, _
                              grdList.Rows(i).Cells(colGroupCode.Name).Value & "^" & grdList.Rows(i).Cells(colGroupName.Name).Value, _
                              strTemplatePath & "\" & "WordGroup.ini")
        Next
        '件数を超える古いデータを削除
        For i = grdList.Rows.Count + 1 To intOldCount
            Call PublicModule.clsCommon.SetIniString("Group", "Group" & i, Nothing, _
                              strTemplatePath & "\" & "WordGroup.ini")
        Next
        ' Count is written last, from the same row count used for the entries above.
        Call PublicModule.clsCommon.SetIniString("Group", "Count", grdList.Rows.Count, _
                          strTemplatePath & "\" & "WordGroup.ini")

    End Sub

    '//****************************************************************************
    '//  機能      : 新しい定型文グループを追加します
    '//****************************************************************************
    Private Sub DataAdd()

        Dim frmWord As New EXRMT021Form

        ' An add passes an empty code and name, where DataEdit passes the current row's values.
        frmWord.GroupCode = ""
        frmWord.GroupName = ""

        If frmWord.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            'EXRMT021Formで採番したコードとグループ名を追加
            grdList.Rows.Add(frmWord.GroupCode, frmWord.GroupName)
            ' The whole [Group] section is rewritten from the grid, so the new row is stored as
            ' the last GroupN.
            Call GroupWrite()
            ' Moves the current cell to the new row, so Enter or the Edit button acts on it next.
            grdList.CurrentCell = grdList(colGroupName.Name, grdList.Rows.Count - 1)
        End If

    End Sub

    '//****************************************************************************
    '//  機能      : 選択中の定型文グループを編集します
    '//****************************************************************************
    Private Sub DataEdit()

        Dim frmWord As New EXRMT021Form
        ' The index is taken before the dialog opens, and the result is written back to that same
        ' row.
        Dim intIndex As Integer = grdList.CurrentRow.Index

        frmWord.GroupCode = grdList.Rows(intIndex).Cells(colGroupCode.Name).Value
        frmWord.GroupName = grdList.Rows(intIndex).Cells(colGroupName.Name).Value

        If frmWord.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' Only the name is copied back. The code is kept, which keeps the row tied to the
            ' WordGroup_<code>.ini file that DataDelete removes.
            grdList.Rows(intIndex).Cells(colGroupName.Name).Value = frmWord.GroupName
            Call GroupWrite()
        End If

    End Sub

    '//****************************************************************************
    '//  機能      : 選択中の定型文グループと、その定型文ファイルを削除します
    '//****************************************************************************
    Private Sub DataDelete()

        Dim strGroupCode As String

        ' Answering No leaves the grid, the INI and the group file untouched.
        If MsgBox("削除してもよろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.ProductName) = MsgBoxResult.No Then Exit Sub

        ' The code must be read before RemoveAt, since the row is gone afterwards.
        strGroupCode = grdList.CurrentRow.Cells(colGroupCode.Name).Value
        grdList.Rows.RemoveAt(grdList.CurrentRow.Index)

        Call GroupWrite()

        ' Replace turns the INI name into the group's own file name: code 03 gives
        ' WordGroup_03.ini in the template folder. File.Delete does not throw when that file does
        ' not exist.
        System.IO.File.Delete(strTemplatePath & "\" & Replace("WordGroup.ini", ".ini", "_" & strGroupCode & ".ini"))

    End Sub

    Private Sub FormClose()

        Call PublicModule.clsCommon.OwnerFormVisible(Me, True)     'オーナー表示

        ' The flag must be True before Me.Close, or FormClosing would cancel this close and call
        ' FormClose again.
        bolEndFlg = True                    'Close時のメッセージ出し抑止

        Me.Close()
        Me.Dispose()

    End Sub

End Class
