Namespace My

    Partial Friend Class MyApplication

        'メインフォーム：帳票出力
        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ExcelReportMaker.EXRMP010Form
        End Sub

    End Class

End Namespace
