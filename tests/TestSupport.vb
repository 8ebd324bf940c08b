Imports System.IO
Imports System.Reflection

' Drives the program's own forms: answers the dialogs they open (a timer that ticks inside their
' modal loop), reaches private members by reflection, and starts the program once as a user
' would on a new machine (first start through オプション), so every job begins behind the trial check.
Public Module TestSupport

    Public ReadOnly RunFolder As String = NewFolder()
    Public ReadOnly TemplateFolder As String = Directory.CreateDirectory(Path.Combine(RunFolder, "template")).FullName
    Public ReadOnly OutputFolder As String = Directory.CreateDirectory(Path.Combine(RunFolder, "output")).FullName
    Public ReadOnly IniFile As String = Path.Combine(Application.StartupPath, "ExcelReportMaker.ini")

    Private objMainForm As EXRMP010Form
    Public FirstStartMessages As List(Of String)

    Public Function NewFolder() As String
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "exrm-test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strFolder)
        Return strFolder
    End Function

    ' The main window, started once: no INI yet, so オプション opens; the folders of this run are
    ' chosen there and OK is pressed.
    Public Function MainForm() As EXRMP010Form
        If objMainForm Is Nothing Then
            File.Delete(IniFile)
            objMainForm = New EXRMP010Form()
            FirstStartMessages = WithDialogs(Sub(f)
                                                 Dim frmOption As EXRMT030Form = TryCast(f, EXRMT030Form)
                                                 If frmOption Is Nothing Then Return
                                                 frmOption.lblTemplatePath.Text = TemplateFolder
                                                 frmOption.lblOutputPath.Text = OutputFolder
                                                 frmOption.cmdOk.PerformClick()
                                             End Sub, Sub() objMainForm.Show())
        End If
        Return objMainForm
    End Function

    ' Runs action; every form that appears meanwhile goes to answer. Returns the texts of the
    ' message boxes shown (each answered by answer, or by its default button when answer leaves it open).
    Public Function WithDialogs(ByVal answer As Action(Of Form), ByVal action As Action) As List(Of String)
        Dim lstSeen As New List(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim lstMessage As New List(Of String)
        Using objTimer As New Timer With {.Interval = 50}
            AddHandler objTimer.Tick, Sub()
                                          For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                              If lstSeen.Contains(f) OrElse Not f.Visible Then Continue For
                                              lstSeen.Add(f)
                                              If IsMessageBox(f) Then lstMessage.Add(CStr(Field(f, "msgbox_text")))
                                              ' Answered from the dialog's own message loop, so the timer goes on
                                              ' ticking for the dialogs the answer opens.
                                              Dim objForm As Form = f
                                              f.BeginInvoke(New Action(Sub()
                                                                           answer(objForm)
                                                                           If IsMessageBox(objForm) AndAlso objForm.Visible AndAlso objForm.DialogResult = DialogResult.None Then CType(Field(objForm, "buttons"), Button())(0).PerformClick()
                                                                       End Sub))
                                          Next
                                      End Sub
            objTimer.Start()
            action()
        End Using
        Return lstMessage
    End Function

    Public Function IsMessageBox(ByVal f As Form) As Boolean
        Return f.GetType().Name = "MessageBoxForm"
    End Function

    ' Answers the message box with result (Yes, No, OK ...), as its button for that result does.
    Public Sub Press(ByVal f As Form, ByVal result As DialogResult)
        f.DialogResult = result
    End Sub

    ' The program's registry values (RegInfo), read and written as its own GetSetting/SaveSetting
    ' do here, under the name the program runs as (the runner's).
    Public ReadOnly AppName As String = Reflection.Assembly.GetEntryAssembly().GetName().Name

    Public Function RegInfo(ByVal strKey As String) As String
        Return Setting.GetSetting(AppName, "RegInfo", strKey, "")
    End Function

    Public Sub SetRegInfo(ByVal strKey As String, ByVal strValue As String)
        Setting.SaveSetting(AppName, "RegInfo", strKey, strValue)
    End Sub

    Public Function Field(ByVal obj As Object, ByVal strName As String) As Object
        Dim objType As Type = obj.GetType()
        Do
            Dim objField As FieldInfo = objType.GetField(strName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
            If objField IsNot Nothing Then Return objField.GetValue(obj)
            objType = objType.BaseType
        Loop
    End Function

    ' A window message as the control receives it from the system (mouse, keys).
    Public Sub SendMessage(ByVal objControl As Control, ByVal intMsg As Integer, ByVal intWParam As Integer, ByVal objPoint As Drawing.Point)
        Dim m As Message = Message.Create(objControl.Handle, intMsg, New IntPtr(intWParam), New IntPtr(objPoint.Y << 16 Or objPoint.X))
        CallPrivate(objControl, "WndProc", m)
    End Sub

    Public Sub SetField(ByVal obj As Object, ByVal strName As String, ByVal objValue As Object)
        obj.GetType().GetField(strName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(obj, objValue)
    End Sub

    ' Calls a private method of the program, as its own event handlers do.
    Public Function CallPrivate(ByVal obj As Object, ByVal strName As String, ParamArray arrArgument As Object()) As Object
        Try
            Return obj.GetType().GetMethod(strName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(obj, arrArgument)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

End Module
