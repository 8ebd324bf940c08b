Imports System.IO

' 定型文登録: the group list (EXRMT020Form) over one group's phrases (EXRMT021Form, EXRMT022Form),
' kept in WordGroup.ini and WordGroup_<code>.ini of the template folder.
Public Class PhraseTests

    ''' <summary>
    ''' The group list. Each group's phrases go in WordGroup_&lt;code&gt;.ini, next to this file.
    ''' </summary>
    Private ReadOnly strGroupIni As String = Path.Combine(TemplateFolder, "WordGroup.ini")

    ''' <summary>
    ''' Each test instance starts with no group or phrase files, so counts begin at zero and codes
    ''' start afresh.
    ''' </summary>
    Public Sub New()
        MainForm()
        For Each strFile As String In Directory.GetFiles(TemplateFolder, "WordGroup*.ini")
            File.Delete(strFile)
        Next
    End Sub

    ''' <summary>
    ''' Reads one key of the [Group] section, giving "" when the key is absent.
    ''' </summary>
    Private Function Group(ByVal strKey As String) As String
        Return clsCommon.GetIniString("Group", strKey, "", strGroupIni)
    End Function

    ' Answers EXRMT021Form with the group name (and new phrases), then 設定保存.
    Private Function SaveGroup(ByVal frmGroup As EXRMT020Form, ByVal strMethod As String, ByVal strName As String, ParamArray arrPhrase As String()) As List(Of String)
        ' Counts the phrase editors answered so far, so the Nth click on the add button is given
        ' the Nth phrase.
        Dim intPhrase As Integer = 0
        Return WithDialogs(Sub(f)
                               If TypeOf f Is EXRMT021Form Then
                                   Dim frmWord As EXRMT021Form = CType(f, EXRMT021Form)
                                   frmWord.txtGroupName.Text = strName
                                   For Each strPhrase As String In arrPhrase
                                       ' Each click on the add button opens a phrase editor, which
                                       ' the EXRMT022Form branch below answers.
                                       frmWord.cmdAdd.PerformClick()
                                   Next
                                   frmWord.cmdOk.PerformClick()
                                   ' If OK was refused, for example for a duplicate name, the form
                                   ' is still open. Cancel then closes it so the call can return.
                                   If Not frmWord.IsDisposed Then frmWord.cmdCancel.PerformClick()
                               ElseIf TypeOf f Is EXRMT022Form Then
                                   CType(f, EXRMT022Form).txtWord.Text = arrPhrase(intPhrase)
                                   intPhrase += 1
                                   CType(f, EXRMT022Form).cmdOk.PerformClick()
                               ElseIf IsMessageBox(f) Then
                                   ' Every message box is answered Yes, confirmations included.
                                   ' The texts shown come back in the returned list.
                                   Press(f, DialogResult.Yes)
                               End If
                           End Sub, Sub() CallPrivate(frmGroup, strMethod))
    End Function

    <Fact>
    Public Sub Job_AddRenameAndDeleteAGroupOfPhrases()
        Dim frmGroup As New EXRMT020Form()
        frmGroup.Show(MainForm())

        ' The first group gets code 1, stored in Group1 as "code^name". Its two phrases go to
        ' WordGroup_1.ini.
        SaveGroup(frmGroup, "DataAdd", "挨拶", "いつもお世話になっております。", "よろしくお願いいたします。")
        Assert.Equal("1", Group("Count"))
        Assert.Equal("1^挨拶", Group("Group1"))
        Dim strWordIni As String = Path.Combine(TemplateFolder, "WordGroup_1.ini")
        Assert.Equal("2", clsCommon.GetIniString("Word", "Count", "", strWordIni))
        ' Only the start of the entry is fixed: the text followed by ^True^.
        Assert.StartsWith("よろしくお願いいたします。^True^", clsCommon.GetIniString("Word", "Word2", "", strWordIni))

        ' DataEdit acts on the current row, which is row 0 here.
        frmGroup.grdList.CurrentCell = frmGroup.grdList(1, 0)
        ' Renaming keeps the code and the phrase file, so the phrase count is still 2.
        SaveGroup(frmGroup, "DataEdit", "挨拶文")
        Assert.Equal("1^挨拶文", Group("Group1"))
        Assert.Equal("挨拶文", frmGroup.grdList(1, 0).Value)
        Assert.Equal("2", clsCommon.GetIniString("Word", "Count", "", strWordIni))

        ' Deleting the only group sets Count to 0, removes the Group1 key and deletes its phrase
        ' file.
        WithDialogs(Sub(f) Press(f, DialogResult.Yes), Sub() CallPrivate(frmGroup, "DataDelete"))
        Assert.Equal("0", Group("Count"))
        Assert.Equal("", Group("Group1"))
        Assert.False(File.Exists(strWordIni))
        frmGroup.cmdEnd.PerformClick()
    End Sub

    <Fact>
    Public Sub NewCodeIsMaxPlusOne_DuplicateNameRefused_DeleteKeepsEntriesContiguous()
        ' Count says 3, but only Group1 and Group3 exist. The grid shows just those two entries.
        clsCommon.SetIniString("Group", "Count", "3", strGroupIni)
        clsCommon.SetIniString("Group", "Group1", "3^見積", strGroupIni)
        clsCommon.SetIniString("Group", "Group3", "7^請求", strGroupIni)
        Dim frmGroup As New EXRMT020Form()
        frmGroup.Show(MainForm())
        Assert.Equal(2, frmGroup.grdList.Rows.Count)

        ' A name that is already used is refused with a message, and no row is added.
        Dim lstMessage As List(Of String) = SaveGroup(frmGroup, "DataAdd", "見積", "定型文")
        Assert.Contains("入力されたグループ名は既に登録されています。", lstMessage)
        Assert.Equal(2, frmGroup.grdList.Rows.Count)

        ' The new code is the highest existing code plus one, 7 + 1 = 8. It is written to Group3,
        ' right after the two loaded entries.
        SaveGroup(frmGroup, "DataAdd", "納品", "納品書を送付いたします。")
        Assert.Equal("8^納品", Group("Group3"))

        ' Selects the first row, 見積, for deletion.
        frmGroup.grdList.CurrentCell = frmGroup.grdList(1, 0)
        WithDialogs(Sub(f) Press(f, DialogResult.Yes), Sub() CallPrivate(frmGroup, "DataDelete"))
        ' The remaining entries move up, so the keys run Group1 to Group2 with no gap, and the old
        ' last key is removed.
        Assert.Equal("2", Group("Count"))
        Assert.Equal("7^請求", Group("Group1"))
        Assert.Equal("8^納品", Group("Group2"))
        Assert.Equal("", Group("Group3"))
        frmGroup.cmdEnd.PerformClick()
    End Sub

    <Fact>
    Public Sub Job_InputItemEditor_InsertsPhrasesOfTheGroupNamedLikeTheItem()
        Dim frmGroup As New EXRMT020Form()
        frmGroup.Show(MainForm())
        ' The group is named like the input item inp[担当者].
        SaveGroup(frmGroup, "DataAdd", "担当者", "山田 太郎")
        frmGroup.cmdEnd.PerformClick()

        Dim frmMain As EXRMP010Form = TemplateTests.SelectTemplate()
        Dim objRow As DataGridViewRow = GridRow(frmMain.grdList, "colJokenName", "inp[担当者]")
        ' OpenNaiyoEditForm works on the current cell, which is this item's 内容 cell.
        frmMain.grdList.CurrentCell = objRow.Cells("colNaiyo")
        WithDialogs(Sub(f)
                        Dim frmEdit As EXRMP011Form = TryCast(f, EXRMP011Form)
                        If frmEdit Is Nothing Then Return
                        ' The editor preselects the group whose name matches the name inside
                        ' inp[...].
                        Assert.Equal("担当者", frmEdit.cboGroupName.Text)
                        frmEdit.grdList.CurrentCell = frmEdit.grdList(0, 0)
                        ' With phrase row 0 current, NaiyoWordSet puts that phrase into the
                        ' content, and OK writes it back to the grid cell.
                        CallPrivate(frmEdit, "NaiyoWordSet")
                        frmEdit.cmdOk.PerformClick()
                    End Sub, Sub() CallPrivate(frmMain, "OpenNaiyoEditForm"))
        Assert.Equal("山田 太郎", objRow.Cells("colNaiyo").Value)
    End Sub

End Class
