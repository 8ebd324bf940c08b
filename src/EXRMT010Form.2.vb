Partial Public Class EXRMT010Form
    Inherits System.Windows.Forms.Form

End Class
