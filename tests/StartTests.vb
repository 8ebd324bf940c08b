Imports System.IO

' The start (first start through オプション, trial record), the main window's template tree,
' バージョン情報, ライセンス認証, and the INI and trial rules they rest on.
Public Class StartTests

    <Fact>
    Public Sub FirstStart_WritesOptionsToIniAndRecordsTheTrialStart()
        ' MainForm's first start writes these option values to the INI.
        MainForm()
        Assert.Equal(TemplateFolder, clsCommon.GetIniString("Option", "TemplatePath", "", IniFile))
        Assert.Equal(OutputFolder, clsCommon.GetIniString("Option", "OutputPath", "", IniFile))
        Assert.Equal("1", clsCommon.GetIniString("Option", "OutputAutoSave", "", IniFile))
        Assert.Equal("1", clsCommon.GetIniString("Option", "OutputListKbn", "", IniFile))
        ' That first start showed no messages.
        Assert.Empty(FirstStartMessages)
        ' The start date is written and read back with the same key: the trial runs.
        Assert.True(clsCommon.CheckRegDate())
        Assert.True(MainForm().mnuSetting.Enabled)
    End Sub

    ' オプション cancelled on a first start: the main window closes, with no error about the
    ' template folder.
    <Fact>
    Public Sub FirstStart_OptionsCancelled_ClosesTheWindow()
        MainForm()
        ' The INI's bytes are kept so that Finally can put the file back whatever the outcome.
        Dim bytIni As Byte() = File.ReadAllBytes(IniFile)
        ' With no INI, the new window's start takes the first-start path and shows オプション.
        File.Delete(IniFile)
        Dim frmMain As New EXRMP010Form()
        Try
            ' Cancelling shows no message and leaves the window disposed.
            Assert.Empty(WithDialogs(Sub(f)
                                         If TypeOf f Is EXRMT030Form Then CType(f, EXRMT030Form).cmdCancel.PerformClick()
                                     End Sub, Sub() frmMain.Show()))
            Assert.True(frmMain.IsDisposed)
        Finally
            File.WriteAllBytes(IniFile, bytIni)
        End Try
    End Sub

    <Fact>
    Public Sub TrialStartedFifteenDaysAgo_HasExpired()
        MainForm()
        ' The stored start date is kept here and restored in Finally.
        Dim strDate As String = RegInfo("Date")
        Try
            ' A start 15 days back fails the check, and 13 days back passes, so the trial ends
            ' somewhere between the two.
            SetRegInfo("Date", clsCommon.GetEncryptString(Today.AddDays(-15).ToString("yyyy/MM/dd"), STR_REG_DATEKEY))
            Assert.False(clsCommon.CheckRegDate())
            SetRegInfo("Date", clsCommon.GetEncryptString(Today.AddDays(-13).ToString("yyyy/MM/dd"), STR_REG_DATEKEY))
            Assert.True(clsCommon.CheckRegDate())
        Finally
            SetRegInfo("Date", strDate)
        End Try
    End Sub

    <Fact>
    Public Sub TemplateTree_ListsTheWorkbooksOfTheFolder()
        Dim frmMain As EXRMP010Form = MainForm()
        Directory.CreateDirectory(Path.Combine(TemplateFolder, "月次"))
        File.WriteAllText(Path.Combine(TemplateFolder, "月次", "売上.xlsx"), "")
        File.WriteAllText(Path.Combine(TemplateFolder, "memo.txt"), "")
        ' Rebuilds the tree after the folder and files above are created.
        CallPrivate(frmMain, "TemplateListSet", True)
        Dim lstName As New List(Of String)
        ' Walks every node breadth first: children are appended to the queue as each node is taken
        ' off the front, so nested names are collected too.
        Dim lstNode As New List(Of TreeNode)(frmMain.trvTemplateList.Nodes.Cast(Of TreeNode)())
        Do While lstNode.Count > 0
            lstName.Add(lstNode(0).Text)
            lstNode.AddRange(lstNode(0).Nodes.Cast(Of TreeNode)())
            lstNode.RemoveAt(0)
        Loop
        Assert.Contains("月次", lstName)
        Assert.Contains("売上.xlsx", lstName)
        ' Folders and workbooks are listed, but the text file is not.
        Assert.DoesNotContain("memo.txt", lstName)
    End Sub

    <Fact>
    Public Sub VersionDialog_Opens()
        Dim strTitle As String = ""
        WithDialogs(Sub(f)
                        ' Keeps the title of whatever dialog appears, then closes it. A non-empty
                        ' title shows that a form opened.
                        strTitle = f.Text
                        f.Close()
                    End Sub, Sub() CallPrivate(MainForm(), "OpenVersionForm"))
        Assert.NotEqual("", strTitle)
    End Sub

    <Fact>
    Public Sub LicenseRegistration_RefusesAKeyOfTheWrongLength()
        Dim lstMessage As List(Of String) = WithDialogs(Sub(f)
                                                            Dim frmLicense As EXRMH010Form = TryCast(f, EXRMH010Form)
                                                            If frmLicense Is Nothing Then Return
                                                            ' A key of the wrong length makes OK show a message
                                                            ' and keeps the form open, so Cancel then closes it.
                                                            frmLicense.txtLicense.Text = "ABCD-1234"
                                                            frmLicense.cmdOk.PerformClick()
                                                            frmLicense.cmdCancel.PerformClick()
                                                        End Sub, Sub() CallPrivate(MainForm(), "OpenLicenseForm"))
        Assert.Equal({"ライセンスキーの内容に誤りがないか確認してください。"}, lstMessage)
        ' After the refusal, nothing is stored under License.
        Assert.Equal("", RegInfo("License"))
    End Sub

    <Fact>
    Public Sub IniFiles_DefaultDeleteAndJapaneseText()
        ' The file is in a fresh folder and does not exist yet, so the first read returns the
        ' default passed in.
        Dim strFile As String = NewFolder() & "\テスト.ini"
        Assert.Equal("既定", clsCommon.GetIniString("Group", "Count", "既定", strFile))
        clsCommon.SetIniString("Group", "Group1", "1^売上グループ", strFile)
        ' Section and key names match without regard to case, so "GROUP"/"group1" find the entry
        ' written as Group/Group1.
        clsCommon.SetIniString("group", "Count", "1", strFile)
        Assert.Equal("1^売上グループ", clsCommon.GetIniString("GROUP", "group1", "", strFile))
        Assert.Equal("1", clsCommon.GetIniString("Group", "Count", "0", strFile))
        ' Writing Nothing removes that key only. Count in the same section stays.
        clsCommon.SetIniString("Group", "Group1", Nothing, strFile)
        Assert.Equal("", clsCommon.GetIniString("Group", "Group1", "", strFile))
        Assert.Equal("1", clsCommon.GetIniString("Group", "Count", "0", strFile))
    End Sub

End Class
