Imports System.IO
Imports System.Reflection

' The main window's output list (refresh, delete, delete all), オプション and 終了.
Public Class MainWindowTests

    ' An output folder of this test's own: this terminal's reports (one a lock file of Excel's,
    ' one not a workbook) and another terminal's, written at known times.
    Private Function OutputFolderWithReports(ByVal frmMain As EXRMP010Form) As String
        ' Each file goes in a subfolder named after its terminal: this machine's name from
        ' COMPUTERNAME for four files, and PC99 for the other one.
        Dim strFolder As String = NewFolder()
        Dim arrFile As String()() = {New String() {Environ("COMPUTERNAME"), "古い.xlsx"}, New String() {Environ("COMPUTERNAME"), "新しい.xls"},
                                     New String() {Environ("COMPUTERNAME"), "~$新しい.xls"}, New String() {Environ("COMPUTERNAME"), "memo.txt"},
                                     New String() {"PC99", "他端末.xlsx"}}
        ' File i gets a write time i hours after the first file's. So 新しい.xls (i = 1) is newer
        ' than 古い.xlsx (i = 0), and 他端末.xlsx (i = 4) is the newest of all.
        For i As Integer = 0 To arrFile.Length - 1
            Dim strFile As String = Path.Combine(Directory.CreateDirectory(Path.Combine(strFolder, arrFile(i)(0))).FullName, arrFile(i)(1))
            File.WriteAllText(strFile, "")
            File.SetLastWriteTime(strFile, New DateTime(2024, 4, 1).AddHours(i))
        Next
        ' Points the form's private output path at this folder, so listing and deleting act on it.
        ' Each test puts OutputFolder back in its Finally.
        SetField(frmMain, "strOutputPath", strFolder)
        Return strFolder
    End Function

    Private Function Listed(ByVal frmMain As EXRMP010Form) As String()
        ' The first cell of each output-list row holds the file name, and that cell is what these
        ' tests compare.
        Return frmMain.grdOutputList.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)).ToArray()
    End Function

    <Fact>
    Public Sub Job_RefreshOutputList_ThisTerminalsWorkbooksNewestFirst_OrEveryTerminals()
        Dim frmMain As EXRMP010Form = MainForm()
        Try
            OutputFolderWithReports(frmMain)
            ' In the default list mode, only this terminal's folder is listed, with workbooks
            ' newest first. The ~$ lock file and memo.txt are not listed.
            CallPrivate(frmMain, "OutputListSet", "")
            Assert.Equal({"新しい.xls", "古い.xlsx"}, Listed(frmMain))
            ' List mode "2" takes every terminal's folder, still newest first, so the other
            ' terminal's file, written last, comes first.
            SetField(frmMain, "strOutputListKbn", "2")
            CallPrivate(frmMain, "OutputListSet", "")
            Assert.Equal({"他端末.xlsx", "新しい.xls", "古い.xlsx"}, Listed(frmMain))
        Finally
            ' Restores the mode, the path and the list, so later tests that use the shared main
            ' window see the usual output folder.
            SetField(frmMain, "strOutputListKbn", "1")
            SetField(frmMain, "strOutputPath", OutputFolder)
            CallPrivate(frmMain, "OutputListSet", "")
        End Try
    End Sub

    <Fact>
    Public Sub Job_DeleteOutputFiles_OneOrAllListed_NoKeepsThem()
        Dim frmMain As EXRMP010Form = MainForm()
        Try
            Dim strFolder As String = Path.Combine(OutputFolderWithReports(frmMain), Environ("COMPUTERNAME"))
            CallPrivate(frmMain, "OutputListSet", "")
            ' The current row is the newest file, 新しい.xls. Answering No to the confirmation leaves
            ' it on disk.
            WithDialogs(Sub(f) Press(f, DialogResult.No), Sub() CallPrivate(frmMain, "OutputFileDelete"))
            Assert.True(File.Exists(Path.Combine(strFolder, "新しい.xls")))
            WithDialogs(Sub(f) Press(f, DialogResult.Yes), Sub() CallPrivate(frmMain, "OutputFileDelete"))
            Assert.False(File.Exists(Path.Combine(strFolder, "新しい.xls")))
            ' After the delete, the list is rebuilt without the removed file.
            Assert.Equal({"古い.xlsx"}, Listed(frmMain))
            WithDialogs(Sub(f) Press(f, DialogResult.No), Sub() CallPrivate(frmMain, "OutputFileAllDelete"))
            Assert.True(File.Exists(Path.Combine(strFolder, "古い.xlsx")))
            WithDialogs(Sub(f) Press(f, DialogResult.Yes), Sub() CallPrivate(frmMain, "OutputFileAllDelete"))
            ' Delete-all removes only what the list held. The lock file and the text file, which
            ' the list left out, remain in the folder.
            Assert.Equal({"memo.txt", "~$新しい.xls"}, Directory.GetFiles(strFolder).Select(Function(n) Path.GetFileName(n)).OrderBy(Function(n) n, StringComparer.Ordinal))
            Assert.Empty(Listed(frmMain))
        Finally
            SetField(frmMain, "strOutputPath", OutputFolder)
            CallPrivate(frmMain, "OutputListSet", "")
        End Try
    End Sub

    ' An output folder inside the template folder is refused; O K then writes [Option].
    <Fact>
    Public Sub Job_Options_WritesTheIni_RefusesAnOutputFolderInsideTheTemplateFolder()
        Dim frmMain As EXRMP010Form = MainForm()
        Try
            ' The handler runs for each dialog that appears, and acts only on the options form.
            Dim lstMessage As List(Of String) = WithDialogs(Sub(f)
                                                                Dim frmOption As EXRMT030Form = TryCast(f, EXRMT030Form)
                                                                If frmOption Is Nothing Then Return
                                                                ' The first OK, with an output folder inside the
                                                                ' template folder, is refused with a message and the
                                                                ' form stays open. That is what lets the second OK,
                                                                ' with OutputFolder and list mode 2, go through.
                                                                frmOption.lblOutputPath.Text = Directory.CreateDirectory(Path.Combine(TemplateFolder, "出力")).FullName
                                                                frmOption.cmdOk.PerformClick()
                                                                frmOption.lblOutputPath.Text = OutputFolder
                                                                frmOption.rdbOutputListKbn2.Checked = True
                                                                frmOption.cmdOk.PerformClick()
                                                            End Sub, Sub() CallPrivate(frmMain, "OpenOptionForm"))
            Assert.Equal({"テンプレート保存先フォルダ内に帳票出力先フォルダは指定できません。"}, lstMessage)
            ' The accepted OK writes both values to the [Option] section, and the main window's
            ' own field follows the new mode.
            Assert.Equal("2", clsCommon.GetIniString("Option", "OutputListKbn", "", IniFile))
            Assert.Equal(OutputFolder, clsCommon.GetIniString("Option", "OutputPath", "", IniFile))
            Assert.Equal("2", Field(frmMain, "strOutputListKbn"))
        Finally
            ' Puts mode 1 back in both the INI and the form, so later tests list only this
            ' terminal's files.
            clsCommon.SetIniString("Option", "OutputListKbn", "1", IniFile)
            SetField(frmMain, "strOutputListKbn", "1")
        End Try
    End Sub

    ' Holds Shift down as Mono's X11 driver records it, for the program's Control.ModifierKeys.
    Private Sub HoldShift(ByVal bolDown As Boolean)
        ' The keyboard object is a non-public static field of Mono's X11 driver type, so it is
        ' reached through reflection.
        Dim objKeyboard As Object = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("Keyboard", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        ' Only this table entry is written. The Finally block of the exit test calls
        ' HoldShift(False), so Shift never stays down for later tests.
        CType(Field(objKeyboard, "key_state_table"), Byte())(&H10) = If(bolDown, CByte(&H80), CByte(0))
    End Sub

    ' A second main window, ended with 終 了: its splitter positions are kept, or reset with Shift held.
    <Fact>
    Public Sub Job_Exit_SavesTheSplitterPositions_ShiftResetsThem()
        MainForm()
        ' The same exit is run twice, first without Shift and then with it held.
        For Each bolShift As Boolean In {False, True}
            ' A new window is used, so the shared one returned by MainForm stays open.
            Dim frmMain As New EXRMP010Form()
            frmMain.Show()
            frmMain.spcMainContainer.SplitterDistance = 250
            frmMain.spcRightContainer.SplitterDistance = 400
            HoldShift(bolShift)
            Try
                ' 終了 disposes the window and writes both splitter distances to the settings that
                ' RegInfo reads back.
                frmMain.cmdEnd.PerformClick()
            Finally
                HoldShift(False)
            End Try
            Assert.True(frmMain.IsDisposed)
            ' Without Shift, the distances set above (250, 400) are saved. With Shift held, the
            ' stored values are 231 and 425 instead.
            Assert.Equal(If(bolShift, {"231", "425"}, {"250", "400"}), {RegInfo("MainSplitterDistance"), RegInfo("RightSplitterDistance")})
        Next
    End Sub

End Class
