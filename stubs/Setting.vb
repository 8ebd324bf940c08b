' Stand-in for VB's GetSetting/SaveSetting where the OS is not Windows: the same registry key
' (HKCU\Software\VB and VBA Program Settings\<app>\<section>), but Mono's registry drops a value
' that is only blanks when it reloads a key, so each value is kept behind a "'" and read back as given.
Imports Microsoft.Win32

Public Module Setting

    Private Const STR_SETTING_KEY As String = "Software\VB and VBA Program Settings\"

    Public Function GetSetting(ByVal AppName As String, ByVal Section As String, ByVal Key As String, Optional ByVal [Default] As String = "") As String
        Using objKey As RegistryKey = Registry.CurrentUser.OpenSubKey(STR_SETTING_KEY & AppName & "\" & Section)
            Dim objValue As Object = If(objKey Is Nothing, Nothing, objKey.GetValue(Key))
            If objValue Is Nothing Then Return [Default]
            Return Mid(CStr(objValue), 2)
        End Using
    End Function

    Public Sub SaveSetting(ByVal AppName As String, ByVal Section As String, ByVal Key As String, ByVal Setting As String)
        Using objKey As RegistryKey = Registry.CurrentUser.CreateSubKey(STR_SETTING_KEY & AppName & "\" & Section)
            objKey.SetValue(Key, "'" & Setting)
        End Using
    End Sub

End Module
