Partial Class EXRMT010Form
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdViewClear As System.Windows.Forms.Button
    Friend WithEvents cmdViewRun As System.Windows.Forms.Button
    Friend WithEvents tabReport As System.Windows.Forms.TabPage
    Friend WithEvents grdReportTable As DataGridViewEx
    Friend WithEvents cmdReportExcelRead As System.Windows.Forms.Button
    Friend WithEvents grdReportExcel As DataGridViewEx
    Friend WithEvents cboReportRowSetup As System.Windows.Forms.ComboBox
    Friend WithEvents cmdReportRowSetup As System.Windows.Forms.Button
    Friend WithEvents txtReportStartRow As System.Windows.Forms.TextBox
    Friend WithEvents lblReportStartRow As System.Windows.Forms.Label
    Friend WithEvents txtReportEndRow As System.Windows.Forms.TextBox
    Friend WithEvents lblReportEndRow As System.Windows.Forms.Label
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdExcelSave As System.Windows.Forms.Button
    Friend WithEvents cmdEnd As System.Windows.Forms.Button
    Friend WithEvents lblSub1Table As System.Windows.Forms.Label
    Friend WithEvents lblSub2Table As System.Windows.Forms.Label
    Friend WithEvents mnuReportExcelGroup As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuGroupFirst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGroupSum As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGroupCount As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGroupMin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGroupMax As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGroupBar As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuGroupCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblReportGroupName3 As System.Windows.Forms.Label
    Friend WithEvents cboReportGroupName3 As System.Windows.Forms.ComboBox
    Friend WithEvents lblReportGroupName2 As System.Windows.Forms.Label
    Friend WithEvents cboReportGroupName2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblReportGroupName1 As System.Windows.Forms.Label
    Friend WithEvents cboReportGroupName1 As System.Windows.Forms.ComboBox
    Friend WithEvents chkReportPageKey3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkReportPageKey2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkReportPageKey1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblBlank As System.Windows.Forms.Label
    Friend WithEvents grpBlank As System.Windows.Forms.GroupBox
    Friend WithEvents lblBlankRow2 As System.Windows.Forms.Label
End Class
