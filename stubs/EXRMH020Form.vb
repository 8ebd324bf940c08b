' Where the OS is not Windows: Mono's Process.Start of an address finds xdg-open on the PATH, then
' fails ("Cannot find the specified file"), where Windows opens the address in the browser. So the
' version dialog's link hands its address to xdg-open itself.
Partial Class EXRMH020Form

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        RemoveHandler lnkUrl.LinkClicked, AddressOf lnkUrl_LinkClicked
        AddHandler lnkUrl.LinkClicked, Sub() Process.Start("xdg-open", Me.lnkUrl.Links(0).LinkData.ToString)
        MyBase.OnLoad(e)
    End Sub

End Class
