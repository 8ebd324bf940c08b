' Wraps the template path and save flag as public properties over the form's backing fields, and
' on every activation calls the shared owner-visibility helper with False before repainting.
Imports ExcelReportMaker.PublicModule
Partial Public Class EXRMT010Form
    Inherits System.Windows.Forms.Form

    Public Property TemplatePath As String
        Get
            Return strTemplatePath
        End Get
        Set(ByVal value As String)
            strTemplatePath = value
        End Set
    End Property

    Public Property SaveFlg As Boolean
        Get
            Return bolSaveFlg
        End Get
        Set(ByVal value As Boolean)
            bolSaveFlg = value
        End Set
    End Property


    Private Sub Form_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        clsCommon.OwnerFormVisible(Me, False)
        ' Repaints only after the helper call, so the form draws its state after that call.
        Me.Refresh()
    End Sub


End Class
