Partial Class EXRMT010Form
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblTemplatePathTitle As System.Windows.Forms.Label
    Friend WithEvents mnuMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEnd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblTemplatePath As System.Windows.Forms.Label
    Friend WithEvents grpOutput As System.Windows.Forms.GroupBox
    Friend WithEvents rdbOutput1 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbOutput3 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbOutput2 As System.Windows.Forms.RadioButton
    Friend WithEvents lblOutput As System.Windows.Forms.Label
    Friend WithEvents grpConnectInfo As System.Windows.Forms.GroupBox
    Friend WithEvents rdbDatabase3 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbDatabase2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbDatabase1 As System.Windows.Forms.RadioButton
    Friend WithEvents txtServerName As System.Windows.Forms.TextBox
    Friend WithEvents lblServerName As System.Windows.Forms.Label
    Friend WithEvents txtDatabaseName As System.Windows.Forms.TextBox
    Friend WithEvents lblDatabaseName As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label

    Friend WithEvents lblAccessPathTitle As System.Windows.Forms.Label
    Friend WithEvents lblAccessPath As System.Windows.Forms.Label
    Friend WithEvents cmdTemplatePathHelp As System.Windows.Forms.Button
    Friend WithEvents cmdAccessPathHelp As System.Windows.Forms.Button
    Friend WithEvents cmdDatabaseClose As System.Windows.Forms.Button
    Friend WithEvents cmdDatabaseOpen As System.Windows.Forms.Button
    Friend WithEvents tabTableInfo As System.Windows.Forms.TabControl
    Friend WithEvents tabMain As System.Windows.Forms.TabPage
    Friend WithEvents lblMainTable As System.Windows.Forms.Label
    Friend WithEvents cboMainTable As System.Windows.Forms.ComboBox
    Friend WithEvents grdMainTable As ExcelReportMaker.DataGridViewEx
    Friend WithEvents cmdMainNotAllSelect As System.Windows.Forms.Button
    Friend WithEvents cmdMainAllSelect As System.Windows.Forms.Button
    Friend WithEvents tabSub1 As System.Windows.Forms.TabPage
    Friend WithEvents grdSub1MainTable As ExcelReportMaker.DataGridViewEx
    Friend WithEvents lblSub1MainTableTitle As System.Windows.Forms.Label
    Friend WithEvents lblSub1MainTable As System.Windows.Forms.Label

End Class
