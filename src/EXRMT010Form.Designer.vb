Partial Class EXRMT010Form
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle45 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle74 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle48 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle52 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle53 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle54 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle55 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle68 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle69 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle70 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle66 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle67 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle49 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle50 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle51 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle47 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle56 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle57 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle75 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle76 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle60 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle61 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle62 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle63 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle71 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle64 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle65 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle58 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle59 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle44 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle73 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle77 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle72 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle78 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle79 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle80 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle81 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle82 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle83 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle84 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle85 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle86 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle87 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.lblTemplatePathTitle = New System.Windows.Forms.Label
        Me.mnuMenu = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEnd = New System.Windows.Forms.ToolStripMenuItem
        Me.lblTemplatePath = New System.Windows.Forms.Label
        Me.grpOutput = New System.Windows.Forms.GroupBox
        Me.rdbOutput3 = New System.Windows.Forms.RadioButton
        Me.rdbOutput2 = New System.Windows.Forms.RadioButton
        Me.rdbOutput1 = New System.Windows.Forms.RadioButton
        Me.lblOutput = New System.Windows.Forms.Label
        Me.grpConnectInfo = New System.Windows.Forms.GroupBox
        Me.rdbDatabase4 = New System.Windows.Forms.RadioButton
        Me.cmdDatabaseClose = New System.Windows.Forms.Button
        Me.cmdDatabaseOpen = New System.Windows.Forms.Button
        Me.cmdAccessPathHelp = New System.Windows.Forms.Button
        Me.lblAccessPath = New System.Windows.Forms.Label
        Me.lblAccessPathTitle = New System.Windows.Forms.Label
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.lblPassword = New System.Windows.Forms.Label
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.lblUserName = New System.Windows.Forms.Label
        Me.txtDatabaseName = New System.Windows.Forms.TextBox
        Me.lblDatabaseName = New System.Windows.Forms.Label
        Me.txtServerName = New System.Windows.Forms.TextBox
        Me.lblServerName = New System.Windows.Forms.Label
        Me.rdbDatabase3 = New System.Windows.Forms.RadioButton
        Me.rdbDatabase2 = New System.Windows.Forms.RadioButton
        Me.rdbDatabase1 = New System.Windows.Forms.RadioButton
        Me.cmdTemplatePathHelp = New System.Windows.Forms.Button
        Me.tabTableInfo = New System.Windows.Forms.TabControl
        Me.tabMain = New System.Windows.Forms.TabPage
        Me.cmdMainNotAllSelect = New System.Windows.Forms.Button
        Me.cmdMainAllSelect = New System.Windows.Forms.Button
        Me.lblMainTable = New System.Windows.Forms.Label
        Me.cboMainTable = New System.Windows.Forms.ComboBox
        Me.grdMainTable = New ExcelReportMaker.DataGridViewEx
        Me.colMainNo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colMainName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colMainComment = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colMainType = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colMainTypeKbn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colMainLength = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colMainOutput = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.colMainSortNo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colMainSort = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.colMainJokenMark1 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.colMainJokenValue1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colMainJokenMark2 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.colMainJokenValue2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colMainJokenMark3 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.colMainJokenValue3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tabSub1 = New System.Windows.Forms.TabPage
        Me.cboSub1Link = New System.Windows.Forms.ComboBox
        Me.cmdSub1Update = New System.Windows.Forms.Button
        Me.cmdSub1Insert = New System.Windows.Forms.Button
        Me.cmdSub1Clear = New System.Windows.Forms.Button
        Me.cmdSub1Delete = New System.Windows.Forms.Button
        Me.grdSub1List = New ExcelReportMaker.DataGridViewEx
        Me.colSub1TableName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub1TableNameAs = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub1LinkName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub1Edit = New System.Windows.Forms.DataGridViewButtonColumn
        Me.colSub1LinkCode = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub1MaxArrIndex = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub1InputData = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cmdSub1NotAllSelect = New System.Windows.Forms.Button
        Me.cmdSub1AllSelect = New System.Windows.Forms.Button
        Me.lblSub1TableTitle = New System.Windows.Forms.Label
        Me.grdSub1Table = New ExcelReportMaker.DataGridViewEx
        Me.colSub1No = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub1Name = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub1Comment = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub1Type = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub1TypeKbn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub1Length = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub1Output = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.colSub1SortNo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub1Sort = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.colSub1LinkKey = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub1JokenMark1 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.colSub1JokenValue1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub1JokenMark2 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.colSub1JokenValue2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub1JokenMark3 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.colSub1JokenValue3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lblSub1MainTable = New System.Windows.Forms.Label
        Me.lblSub1MainTableTitle = New System.Windows.Forms.Label
        Me.grdSub1MainTable = New ExcelReportMaker.DataGridViewEx
        Me.colSub1MainNo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub1MainName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub1MainComment = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub1MainType = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub1MainTypeKbn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub1MainLength = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cboSub1Table = New System.Windows.Forms.ComboBox
        Me.lblSub1Table = New System.Windows.Forms.Label
        Me.tabSub2 = New System.Windows.Forms.TabPage
        Me.cmdSub2Update = New System.Windows.Forms.Button
        Me.cmdSub2Insert = New System.Windows.Forms.Button
        Me.cmdSub2Clear = New System.Windows.Forms.Button
        Me.cmdSub2Delete = New System.Windows.Forms.Button
        Me.grdSub2List = New ExcelReportMaker.DataGridViewEx
        Me.colSub2Sub1TableName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub2Sub1TableNameAs = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub2TableName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub2TableNameAs = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub2LinkName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub2Edit = New System.Windows.Forms.DataGridViewButtonColumn
        Me.colSub2LinkCode = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub2MaxArrIndex = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub2InputData = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cboSub2Link = New System.Windows.Forms.ComboBox
        Me.cmdSub2NotAllSelect = New System.Windows.Forms.Button
        Me.cmdSub2AllSelect = New System.Windows.Forms.Button
        Me.lblSub2TableTitle = New System.Windows.Forms.Label
        Me.grdSub2Table = New ExcelReportMaker.DataGridViewEx
        Me.colSub2No = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub2Name = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub2Comment = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub2Type = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub2TypeKbn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub2Length = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub2Output = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.colSub2SortNo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub2Sort = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.colSub2LinkKey = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub2JokenMark1 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.colSub2JokenValue1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub2JokenMark2 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.colSub2JokenValue2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub2JokenMark3 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.colSub2JokenValue3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdSub2Sub1Table = New ExcelReportMaker.DataGridViewEx
        Me.colSub2Sub1No = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub2Sub1Name = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub2Sub1Comment = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub2Sub1Type = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub2Sub1TypeKbn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub2Sub1Length = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lblSub2Sub1Table = New System.Windows.Forms.Label
        Me.cboSub2Sub1Table = New System.Windows.Forms.ComboBox
        Me.cboSub2Table = New System.Windows.Forms.ComboBox
        Me.lblSub2Table = New System.Windows.Forms.Label
        Me.tabView = New System.Windows.Forms.TabPage
        Me.lblViewCount2 = New System.Windows.Forms.Label
        Me.lblViewCount1 = New System.Windows.Forms.Label
        Me.lblViewCount = New System.Windows.Forms.Label
        Me.grdView = New ExcelReportMaker.DataGridViewEx
        Me.cmdViewRun = New System.Windows.Forms.Button
        Me.cmdViewClear = New System.Windows.Forms.Button
        Me.cmdViewCancel = New System.Windows.Forms.Button
        Me.tabReport = New System.Windows.Forms.TabPage
        Me.chkReportPageKey3 = New System.Windows.Forms.CheckBox
        Me.chkReportPageKey2 = New System.Windows.Forms.CheckBox
        Me.chkReportPageKey1 = New System.Windows.Forms.CheckBox
        Me.lblReportGroupName3 = New System.Windows.Forms.Label
        Me.cboReportGroupName3 = New System.Windows.Forms.ComboBox
        Me.lblReportGroupName2 = New System.Windows.Forms.Label
        Me.cboReportGroupName2 = New System.Windows.Forms.ComboBox
        Me.lblReportGroupName1 = New System.Windows.Forms.Label
        Me.cboReportGroupName1 = New System.Windows.Forms.ComboBox
        Me.lblReportEndRow = New System.Windows.Forms.Label
        Me.txtReportStartRow = New System.Windows.Forms.TextBox
        Me.txtReportEndRow = New System.Windows.Forms.TextBox
        Me.lblReportStartRow = New System.Windows.Forms.Label
        Me.cmdReportRowSetup = New System.Windows.Forms.Button
        Me.cboReportRowSetup = New System.Windows.Forms.ComboBox
        Me.grdReportExcel = New ExcelReportMaker.DataGridViewEx
        Me.cmdReportExcelRead = New System.Windows.Forms.Button
        Me.grdReportTable = New ExcelReportMaker.DataGridViewEx
        Me.colReportNo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colReportTableName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colReportName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colReportComment = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colReportTypeKbn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cmdExcelSave = New System.Windows.Forms.Button
        Me.cmdEnd = New System.Windows.Forms.Button
        Me.mnuReportExcelGroup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuGroupFirst = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuGroupSum = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuGroupCount = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuGroupMax = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuGroupMin = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuGroupBar = New System.Windows.Forms.ToolStripSeparator
        Me.mnuGroupCancel = New System.Windows.Forms.ToolStripMenuItem
        Me.lblBlank = New System.Windows.Forms.Label
        Me.grpBlank = New System.Windows.Forms.GroupBox
        Me.rdbBlank2 = New System.Windows.Forms.RadioButton
        Me.lblBlankRow1 = New System.Windows.Forms.Label
        Me.lblBlankRow2 = New System.Windows.Forms.Label
        Me.txtBlankRow = New System.Windows.Forms.TextBox
        Me.rdbBlank1 = New System.Windows.Forms.RadioButton
        Me.grpPage = New System.Windows.Forms.GroupBox
        Me.rdbPage2 = New System.Windows.Forms.RadioButton
        Me.lblPageRow1 = New System.Windows.Forms.Label
        Me.lblPageRow2 = New System.Windows.Forms.Label
        Me.txtPageRow = New System.Windows.Forms.TextBox
        Me.rdbPage1 = New System.Windows.Forms.RadioButton
        Me.lblPage = New System.Windows.Forms.Label
        Me.mnuJokenValue = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuJokenFix = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuJokenParameter = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuJokenParameterOptional = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuJokenBar = New System.Windows.Forms.ToolStripSeparator
        Me.mnuJokenCancel = New System.Windows.Forms.ToolStripMenuItem
        Me.grpNoData = New System.Windows.Forms.GroupBox
        Me.rdbNoData2 = New System.Windows.Forms.RadioButton
        Me.rdbNoData1 = New System.Windows.Forms.RadioButton
        Me.lblNoData = New System.Windows.Forms.Label
        Me.mnuReportExcelInput = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuInputFix = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuInput = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuInputTable = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuInputCalculate = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuInputBar = New System.Windows.Forms.ToolStripSeparator
        Me.mnuInputCancel = New System.Windows.Forms.ToolStripMenuItem
        Me.tipMessage = New System.Windows.Forms.ToolTip(Me.components)
        Me.mnuMenu.SuspendLayout()
        Me.grpOutput.SuspendLayout()
        Me.grpConnectInfo.SuspendLayout()
        Me.tabTableInfo.SuspendLayout()
        Me.tabMain.SuspendLayout()
        CType(Me.grdMainTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSub1.SuspendLayout()
        CType(Me.grdSub1List, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdSub1Table, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdSub1MainTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSub2.SuspendLayout()
        CType(Me.grdSub2List, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdSub2Table, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdSub2Sub1Table, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabView.SuspendLayout()
        CType(Me.grdView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabReport.SuspendLayout()
        CType(Me.grdReportExcel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdReportTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuReportExcelGroup.SuspendLayout()
        Me.grpBlank.SuspendLayout()
        Me.grpPage.SuspendLayout()
        Me.mnuJokenValue.SuspendLayout()
        Me.grpNoData.SuspendLayout()
        Me.mnuReportExcelInput.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTemplatePathTitle
        '
        Me.lblTemplatePathTitle.AutoSize = True
        Me.lblTemplatePathTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTemplatePathTitle.Location = New System.Drawing.Point(9, 34)
        Me.lblTemplatePathTitle.Name = "lblTemplatePathTitle"
        Me.lblTemplatePathTitle.Size = New System.Drawing.Size(98, 13)
        Me.lblTemplatePathTitle.TabIndex = 1
        Me.lblTemplatePathTitle.Text = "ﾃﾝﾌﾟﾚｰﾄ保存先"
        '
        'mnuMenu
        '
        Me.mnuMenu.BackColor = System.Drawing.SystemColors.Control
        Me.mnuMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile})
        Me.mnuMenu.Location = New System.Drawing.Point(0, 0)
        Me.mnuMenu.Name = "mnuMenu"
        Me.mnuMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.mnuMenu.Size = New System.Drawing.Size(1016, 26)
        Me.mnuMenu.TabIndex = 0
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNew, Me.mnuOpen, Me.mnuSave, Me.mnuEnd})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(85, 22)
        Me.mnuFile.Text = "ファイル(&F)"
        '
        'mnuNew
        '
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.mnuNew.Size = New System.Drawing.Size(195, 22)
        Me.mnuNew.Text = "新規作成(&N)"
        '
        'mnuOpen
        '
        Me.mnuOpen.Name = "mnuOpen"
        Me.mnuOpen.ShortcutKeyDisplayString = ""
        Me.mnuOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuOpen.Size = New System.Drawing.Size(195, 22)
        Me.mnuOpen.Text = "開く(&O)..."
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuSave.Size = New System.Drawing.Size(195, 22)
        Me.mnuSave.Text = "Excel保存(&S)"
        '
        'mnuEnd
        '
        Me.mnuEnd.Name = "mnuEnd"
        Me.mnuEnd.Size = New System.Drawing.Size(195, 22)
        Me.mnuEnd.Text = "設定終了(&X)"
        '
        'lblTemplatePath
        '
        Me.lblTemplatePath.AutoEllipsis = True
        Me.lblTemplatePath.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTemplatePath.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTemplatePath.Location = New System.Drawing.Point(109, 31)
        Me.lblTemplatePath.Name = "lblTemplatePath"
        Me.lblTemplatePath.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.lblTemplatePath.Size = New System.Drawing.Size(700, 20)
        Me.lblTemplatePath.TabIndex = 2
        Me.lblTemplatePath.Text = "XXXXXXXX10XXXXXXXX20XXXXXXXX30XXXXXXXX40XXXXXXXX50XXXXXXXX60XXXXXXXX70XXXXXXXX80"
        '
        'grpOutput
        '
        Me.grpOutput.Controls.Add(Me.rdbOutput3)
        Me.grpOutput.Controls.Add(Me.rdbOutput2)
        Me.grpOutput.Controls.Add(Me.rdbOutput1)
        Me.grpOutput.Location = New System.Drawing.Point(545, 58)
        Me.grpOutput.Name = "grpOutput"
        Me.grpOutput.Size = New System.Drawing.Size(277, 31)
        Me.grpOutput.TabIndex = 6
        Me.grpOutput.TabStop = False
        '
        'rdbOutput3
        '
        Me.rdbOutput3.AutoSize = True
        Me.rdbOutput3.Location = New System.Drawing.Point(210, 9)
        Me.rdbOutput3.Name = "rdbOutput3"
        Me.rdbOutput3.Size = New System.Drawing.Size(53, 17)
        Me.rdbOutput3.TabIndex = 2
        Me.rdbOutput3.Text = "印刷"
        Me.rdbOutput3.UseVisualStyleBackColor = True
        '
        'rdbOutput2
        '
        Me.rdbOutput2.AutoSize = True
        Me.rdbOutput2.Location = New System.Drawing.Point(103, 9)
        Me.rdbOutput2.Name = "rdbOutput2"
        Me.rdbOutput2.Size = New System.Drawing.Size(102, 17)
        Me.rdbOutput2.TabIndex = 1
        Me.rdbOutput2.Text = "ﾌﾟﾚﾋﾞｭｰ表示"
        Me.rdbOutput2.UseVisualStyleBackColor = True
        '
        'rdbOutput1
        '
        Me.rdbOutput1.AutoSize = True
        Me.rdbOutput1.Location = New System.Drawing.Point(11, 9)
        Me.rdbOutput1.Name = "rdbOutput1"
        Me.rdbOutput1.Size = New System.Drawing.Size(88, 17)
        Me.rdbOutput1.TabIndex = 0
        Me.rdbOutput1.Text = "Excel表示"
        Me.rdbOutput1.UseVisualStyleBackColor = True
        '
        'lblOutput
        '
        Me.lblOutput.AutoSize = True
        Me.lblOutput.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblOutput.Location = New System.Drawing.Point(467, 69)
        Me.lblOutput.Name = "lblOutput"
        Me.lblOutput.Size = New System.Drawing.Size(63, 13)
        Me.lblOutput.TabIndex = 5
        Me.lblOutput.Text = "出力方法"
        '
        'grpConnectInfo
        '
        Me.grpConnectInfo.Controls.Add(Me.rdbDatabase4)
        Me.grpConnectInfo.Controls.Add(Me.cmdDatabaseClose)
        Me.grpConnectInfo.Controls.Add(Me.cmdDatabaseOpen)
        Me.grpConnectInfo.Controls.Add(Me.cmdAccessPathHelp)
        Me.grpConnectInfo.Controls.Add(Me.lblAccessPath)
        Me.grpConnectInfo.Controls.Add(Me.lblAccessPathTitle)
        Me.grpConnectInfo.Controls.Add(Me.txtPassword)
        Me.grpConnectInfo.Controls.Add(Me.lblPassword)
        Me.grpConnectInfo.Controls.Add(Me.txtUserName)
        Me.grpConnectInfo.Controls.Add(Me.lblUserName)
        Me.grpConnectInfo.Controls.Add(Me.txtDatabaseName)
        Me.grpConnectInfo.Controls.Add(Me.lblDatabaseName)
        Me.grpConnectInfo.Controls.Add(Me.txtServerName)
        Me.grpConnectInfo.Controls.Add(Me.lblServerName)
        Me.grpConnectInfo.Controls.Add(Me.rdbDatabase3)
        Me.grpConnectInfo.Controls.Add(Me.rdbDatabase2)
        Me.grpConnectInfo.Controls.Add(Me.rdbDatabase1)
        Me.grpConnectInfo.Location = New System.Drawing.Point(5, 59)
        Me.grpConnectInfo.Name = "grpConnectInfo"
        Me.grpConnectInfo.Size = New System.Drawing.Size(444, 156)
        Me.grpConnectInfo.TabIndex = 4
        Me.grpConnectInfo.TabStop = False
        Me.grpConnectInfo.Text = "接続情報"
        '
        'rdbDatabase4
        '
        Me.rdbDatabase4.AutoSize = True
        Me.rdbDatabase4.Location = New System.Drawing.Point(351, 14)
        Me.rdbDatabase4.Name = "rdbDatabase4"
        Me.rdbDatabase4.Size = New System.Drawing.Size(46, 17)
        Me.rdbDatabase4.TabIndex = 3
        Me.rdbDatabase4.Text = "CSV"
        Me.rdbDatabase4.UseVisualStyleBackColor = True
        '
        'cmdDatabaseClose
        '
        Me.cmdDatabaseClose.Location = New System.Drawing.Point(318, 104)
        Me.cmdDatabaseClose.Name = "cmdDatabaseClose"
        Me.cmdDatabaseClose.Size = New System.Drawing.Size(48, 24)
        Me.cmdDatabaseClose.TabIndex = 13
        Me.cmdDatabaseClose.Text = "切断"
        Me.cmdDatabaseClose.UseVisualStyleBackColor = True
        '
        'cmdDatabaseOpen
        '
        Me.cmdDatabaseOpen.Location = New System.Drawing.Point(270, 104)
        Me.cmdDatabaseOpen.Name = "cmdDatabaseOpen"
        Me.cmdDatabaseOpen.Size = New System.Drawing.Size(48, 24)
        Me.cmdDatabaseOpen.TabIndex = 12
        Me.cmdDatabaseOpen.Text = "接続"
        Me.cmdDatabaseOpen.UseVisualStyleBackColor = True
        '
        'cmdAccessPathHelp
        '
        Me.cmdAccessPathHelp.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdAccessPathHelp.Location = New System.Drawing.Point(415, 127)
        Me.cmdAccessPathHelp.Name = "cmdAccessPathHelp"
        Me.cmdAccessPathHelp.Size = New System.Drawing.Size(24, 24)
        Me.cmdAccessPathHelp.TabIndex = 16
        Me.cmdAccessPathHelp.Text = "..."
        Me.cmdAccessPathHelp.UseVisualStyleBackColor = True
        '
        'lblAccessPath
        '
        Me.lblAccessPath.AutoEllipsis = True
        Me.lblAccessPath.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAccessPath.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblAccessPath.Location = New System.Drawing.Point(84, 129)
        Me.lblAccessPath.Name = "lblAccessPath"
        Me.lblAccessPath.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.lblAccessPath.Size = New System.Drawing.Size(330, 20)
        Me.lblAccessPath.TabIndex = 15
        Me.lblAccessPath.Text = "XXXXXXXX10XXXXXXXX20XXXXXXXX30XXXXXXXX40XXXXXXXX50"
        '
        'lblAccessPathTitle
        '
        Me.lblAccessPathTitle.AutoSize = True
        Me.lblAccessPathTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblAccessPathTitle.Location = New System.Drawing.Point(5, 132)
        Me.lblAccessPathTitle.Name = "lblAccessPathTitle"
        Me.lblAccessPathTitle.Size = New System.Drawing.Size(63, 13)
        Me.lblAccessPathTitle.TabIndex = 14
        Me.lblAccessPathTitle.Text = "保存場所"
        '
        'txtPassword
        '
        Me.txtPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPassword.Location = New System.Drawing.Point(84, 106)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(185, 20)
        Me.txtPassword.TabIndex = 11
        Me.txtPassword.Text = "XXXXXXXX10XXXXXXXX20"
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPassword.Location = New System.Drawing.Point(5, 109)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(56, 13)
        Me.lblPassword.TabIndex = 10
        Me.lblPassword.Text = "ﾊﾟｽﾜｰﾄﾞ"
        '
        'txtUserName
        '
        Me.txtUserName.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUserName.Location = New System.Drawing.Point(84, 83)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(185, 20)
        Me.txtUserName.TabIndex = 9
        Me.txtUserName.Text = "XXXXXXXX10XXXXXXXX20"
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserName.Location = New System.Drawing.Point(5, 86)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(70, 13)
        Me.lblUserName.TabIndex = 8
        Me.lblUserName.Text = "接続ﾕｰｻﾞｰ"
        '
        'txtDatabaseName
        '
        Me.txtDatabaseName.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDatabaseName.Location = New System.Drawing.Point(84, 60)
        Me.txtDatabaseName.Name = "txtDatabaseName"
        Me.txtDatabaseName.Size = New System.Drawing.Size(185, 20)
        Me.txtDatabaseName.TabIndex = 7
        Me.txtDatabaseName.Text = "XXXXXXXX10XXXXXXXX20"
        '
        'lblDatabaseName
        '
        Me.lblDatabaseName.AutoSize = True
        Me.lblDatabaseName.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDatabaseName.Location = New System.Drawing.Point(5, 63)
        Me.lblDatabaseName.Name = "lblDatabaseName"
        Me.lblDatabaseName.Size = New System.Drawing.Size(77, 13)
        Me.lblDatabaseName.TabIndex = 6
        Me.lblDatabaseName.Text = "ﾃﾞｰﾀﾍﾞｰｽ名"
        '
        'txtServerName
        '
        Me.txtServerName.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtServerName.Location = New System.Drawing.Point(84, 37)
        Me.txtServerName.Name = "txtServerName"
        Me.txtServerName.Size = New System.Drawing.Size(185, 20)
        Me.txtServerName.TabIndex = 5
        Me.txtServerName.Text = "XXXXXXXX10XXXXXXXX20"
        '
        'lblServerName
        '
        Me.lblServerName.AutoSize = True
        Me.lblServerName.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblServerName.Location = New System.Drawing.Point(5, 40)
        Me.lblServerName.Name = "lblServerName"
        Me.lblServerName.Size = New System.Drawing.Size(56, 13)
        Me.lblServerName.TabIndex = 4
        Me.lblServerName.Text = "ｻｰﾊﾞｰ名"
        '
        'rdbDatabase3
        '
        Me.rdbDatabase3.AutoSize = True
        Me.rdbDatabase3.Location = New System.Drawing.Point(271, 14)
        Me.rdbDatabase3.Name = "rdbDatabase3"
        Me.rdbDatabase3.Size = New System.Drawing.Size(67, 17)
        Me.rdbDatabase3.TabIndex = 2
        Me.rdbDatabase3.Text = "Access"
        Me.rdbDatabase3.UseVisualStyleBackColor = True
        '
        'rdbDatabase2
        '
        Me.rdbDatabase2.AutoSize = True
        Me.rdbDatabase2.Location = New System.Drawing.Point(165, 14)
        Me.rdbDatabase2.Name = "rdbDatabase2"
        Me.rdbDatabase2.Size = New System.Drawing.Size(95, 17)
        Me.rdbDatabase2.TabIndex = 1
        Me.rdbDatabase2.Text = "SQL Server"
        Me.rdbDatabase2.UseVisualStyleBackColor = True
        '
        'rdbDatabase1
        '
        Me.rdbDatabase1.AutoSize = True
        Me.rdbDatabase1.Location = New System.Drawing.Point(86, 14)
        Me.rdbDatabase1.Name = "rdbDatabase1"
        Me.rdbDatabase1.Size = New System.Drawing.Size(67, 17)
        Me.rdbDatabase1.TabIndex = 0
        Me.rdbDatabase1.Text = "Oracle"
        Me.rdbDatabase1.UseVisualStyleBackColor = True
        '
        'cmdTemplatePathHelp
        '
        Me.cmdTemplatePathHelp.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdTemplatePathHelp.Location = New System.Drawing.Point(810, 29)
        Me.cmdTemplatePathHelp.Name = "cmdTemplatePathHelp"
        Me.cmdTemplatePathHelp.Size = New System.Drawing.Size(24, 24)
        Me.cmdTemplatePathHelp.TabIndex = 3
        Me.cmdTemplatePathHelp.Text = "..."
        Me.cmdTemplatePathHelp.UseVisualStyleBackColor = True
        '
        'tabTableInfo
        '
        Me.tabTableInfo.Controls.Add(Me.tabMain)
        Me.tabTableInfo.Controls.Add(Me.tabSub1)
        Me.tabTableInfo.Controls.Add(Me.tabSub2)
        Me.tabTableInfo.Controls.Add(Me.tabView)
        Me.tabTableInfo.Controls.Add(Me.tabReport)
        Me.tabTableInfo.Location = New System.Drawing.Point(5, 221)
        Me.tabTableInfo.Name = "tabTableInfo"
        Me.tabTableInfo.SelectedIndex = 0
        Me.tabTableInfo.Size = New System.Drawing.Size(1000, 474)
        Me.tabTableInfo.TabIndex = 15
        '
        'tabMain
        '
        Me.tabMain.BackColor = System.Drawing.SystemColors.Control
        Me.tabMain.Controls.Add(Me.cmdMainNotAllSelect)
        Me.tabMain.Controls.Add(Me.cmdMainAllSelect)
        Me.tabMain.Controls.Add(Me.lblMainTable)
        Me.tabMain.Controls.Add(Me.cboMainTable)
        Me.tabMain.Controls.Add(Me.grdMainTable)
        Me.tabMain.Location = New System.Drawing.Point(4, 23)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMain.Size = New System.Drawing.Size(992, 447)
        Me.tabMain.TabIndex = 0
        Me.tabMain.Text = "ﾒｲﾝﾃｰﾌﾞﾙ"
        '
        'cmdMainNotAllSelect
        '
        Me.cmdMainNotAllSelect.Location = New System.Drawing.Point(925, 5)
        Me.cmdMainNotAllSelect.Name = "cmdMainNotAllSelect"
        Me.cmdMainNotAllSelect.Size = New System.Drawing.Size(60, 24)
        Me.cmdMainNotAllSelect.TabIndex = 4
        Me.cmdMainNotAllSelect.TabStop = False
        Me.cmdMainNotAllSelect.Text = "全解除"
        Me.cmdMainNotAllSelect.UseVisualStyleBackColor = True
        '
        'cmdMainAllSelect
        '
        Me.cmdMainAllSelect.Location = New System.Drawing.Point(865, 5)
        Me.cmdMainAllSelect.Name = "cmdMainAllSelect"
        Me.cmdMainAllSelect.Size = New System.Drawing.Size(60, 24)
        Me.cmdMainAllSelect.TabIndex = 3
        Me.cmdMainAllSelect.TabStop = False
        Me.cmdMainAllSelect.Text = "全選択"
        Me.cmdMainAllSelect.UseVisualStyleBackColor = True
        '
        'lblMainTable
        '
        Me.lblMainTable.AutoSize = True
        Me.lblMainTable.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMainTable.Location = New System.Drawing.Point(7, 10)
        Me.lblMainTable.Name = "lblMainTable"
        Me.lblMainTable.Size = New System.Drawing.Size(63, 13)
        Me.lblMainTable.TabIndex = 0
        Me.lblMainTable.Text = "ﾒｲﾝﾃｰﾌﾞﾙ"
        '
        'cboMainTable
        '
        Me.cboMainTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMainTable.FormattingEnabled = True
        Me.cboMainTable.Location = New System.Drawing.Point(80, 6)
        Me.cboMainTable.Name = "cboMainTable"
        Me.cboMainTable.Size = New System.Drawing.Size(185, 21)
        Me.cboMainTable.TabIndex = 1
        '
        'grdMainTable
        '
        Me.grdMainTable.AllowUserToAddRows = False
        Me.grdMainTable.AllowUserToDeleteRows = False
        Me.grdMainTable.AllowUserToResizeRows = False
        Me.grdMainTable.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.grdMainTable.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdMainTable.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdMainTable.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grdMainTable.ColumnHeadersHeight = 42
        Me.grdMainTable.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdMainTable.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colMainNo, Me.colMainName, Me.colMainComment, Me.colMainType, Me.colMainTypeKbn, Me.colMainLength, Me.colMainOutput, Me.colMainSortNo, Me.colMainSort, Me.colMainJokenMark1, Me.colMainJokenValue1, Me.colMainJokenMark2, Me.colMainJokenValue2, Me.colMainJokenMark3, Me.colMainJokenValue3})
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle30.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle30.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle30.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle30.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        DataGridViewCellStyle30.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle30.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdMainTable.DefaultCellStyle = DataGridViewCellStyle30
        Me.grdMainTable.Location = New System.Drawing.Point(5, 33)
        Me.grdMainTable.Name = "grdMainTable"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdMainTable.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdMainTable.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grdMainTable.RowTemplate.Height = 21
        Me.grdMainTable.Size = New System.Drawing.Size(980, 397)
        Me.grdMainTable.TabIndex = 2
        '
        'colMainNo
        '
        Me.colMainNo.Frozen = True
        Me.colMainNo.HeaderText = "項目No"
        Me.colMainNo.Name = "colMainNo"
        Me.colMainNo.Visible = False
        '
        'colMainName
        '
        DataGridViewCellStyle27.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        DataGridViewCellStyle27.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colMainName.DefaultCellStyle = DataGridViewCellStyle27
        Me.colMainName.Frozen = True
        Me.colMainName.HeaderText = "項目名"
        Me.colMainName.Name = "colMainName"
        Me.colMainName.ReadOnly = True
        Me.colMainName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMainName.Width = 140
        '
        'colMainComment
        '
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colMainComment.DefaultCellStyle = DataGridViewCellStyle6
        Me.colMainComment.Frozen = True
        Me.colMainComment.HeaderText = "ｺﾒﾝﾄ"
        Me.colMainComment.Name = "colMainComment"
        Me.colMainComment.ReadOnly = True
        Me.colMainComment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMainComment.Width = 130
        '
        'colMainType
        '
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colMainType.DefaultCellStyle = DataGridViewCellStyle9
        Me.colMainType.Frozen = True
        Me.colMainType.HeaderText = "型"
        Me.colMainType.Name = "colMainType"
        Me.colMainType.ReadOnly = True
        Me.colMainType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMainType.Width = 90
        '
        'colMainTypeKbn
        '
        Me.colMainTypeKbn.Frozen = True
        Me.colMainTypeKbn.HeaderText = "型区分"
        Me.colMainTypeKbn.Name = "colMainTypeKbn"
        Me.colMainTypeKbn.Visible = False
        '
        'colMainLength
        '
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle32.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        DataGridViewCellStyle32.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colMainLength.DefaultCellStyle = DataGridViewCellStyle32
        Me.colMainLength.Frozen = True
        Me.colMainLength.HeaderText = "桁"
        Me.colMainLength.Name = "colMainLength"
        Me.colMainLength.ReadOnly = True
        Me.colMainLength.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMainLength.Width = 40
        '
        'colMainOutput
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle7.NullValue = False
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.White
        Me.colMainOutput.DefaultCellStyle = DataGridViewCellStyle7
        Me.colMainOutput.HeaderText = "出力"
        Me.colMainOutput.Name = "colMainOutput"
        Me.colMainOutput.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colMainOutput.Width = 25
        '
        'colMainSortNo
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle8.Format = "#"
        DataGridViewCellStyle8.NullValue = Nothing
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.White
        Me.colMainSortNo.DefaultCellStyle = DataGridViewCellStyle8
        Me.colMainSortNo.HeaderText = "ｿｰﾄNo"
        Me.colMainSortNo.MaxInputLength = 3
        Me.colMainSortNo.Name = "colMainSortNo"
        Me.colMainSortNo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMainSortNo.Width = 45
        '
        'colMainSort
        '
        DataGridViewCellStyle37.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle37.SelectionBackColor = System.Drawing.Color.White
        Me.colMainSort.DefaultCellStyle = DataGridViewCellStyle37
        Me.colMainSort.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.colMainSort.HeaderText = "ｿｰﾄ順"
        Me.colMainSort.Name = "colMainSort"
        Me.colMainSort.Width = 40
        '
        'colMainJokenMark1
        '
        DataGridViewCellStyle38.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle38.SelectionBackColor = System.Drawing.Color.White
        Me.colMainJokenMark1.DefaultCellStyle = DataGridViewCellStyle38
        Me.colMainJokenMark1.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.colMainJokenMark1.HeaderText = ""
        Me.colMainJokenMark1.Name = "colMainJokenMark1"
        Me.colMainJokenMark1.Width = 70
        '
        'colMainJokenValue1
        '
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.White
        Me.colMainJokenValue1.DefaultCellStyle = DataGridViewCellStyle10
        Me.colMainJokenValue1.HeaderText = "条件1"
        Me.colMainJokenValue1.Name = "colMainJokenValue1"
        Me.colMainJokenValue1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMainJokenValue1.Width = 110
        '
        'colMainJokenMark2
        '
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.Color.White
        Me.colMainJokenMark2.DefaultCellStyle = DataGridViewCellStyle11
        Me.colMainJokenMark2.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.colMainJokenMark2.HeaderText = ""
        Me.colMainJokenMark2.Name = "colMainJokenMark2"
        Me.colMainJokenMark2.Width = 70
        '
        'colMainJokenValue2
        '
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.Color.White
        Me.colMainJokenValue2.DefaultCellStyle = DataGridViewCellStyle12
        Me.colMainJokenValue2.HeaderText = "条件2"
        Me.colMainJokenValue2.Name = "colMainJokenValue2"
        Me.colMainJokenValue2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMainJokenValue2.Width = 110
        '
        'colMainJokenMark3
        '
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.White
        Me.colMainJokenMark3.DefaultCellStyle = DataGridViewCellStyle13
        Me.colMainJokenMark3.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.colMainJokenMark3.HeaderText = ""
        Me.colMainJokenMark3.Name = "colMainJokenMark3"
        Me.colMainJokenMark3.Width = 70
        '
        'colMainJokenValue3
        '
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.Color.White
        Me.colMainJokenValue3.DefaultCellStyle = DataGridViewCellStyle14
        Me.colMainJokenValue3.HeaderText = "条件3"
        Me.colMainJokenValue3.Name = "colMainJokenValue3"
        Me.colMainJokenValue3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMainJokenValue3.Width = 110
        '
        'tabSub1
        '
        Me.tabSub1.BackColor = System.Drawing.SystemColors.Control
        Me.tabSub1.Controls.Add(Me.cboSub1Link)
        Me.tabSub1.Controls.Add(Me.cmdSub1Update)
        Me.tabSub1.Controls.Add(Me.cmdSub1Insert)
        Me.tabSub1.Controls.Add(Me.cmdSub1Clear)
        Me.tabSub1.Controls.Add(Me.cmdSub1Delete)
        Me.tabSub1.Controls.Add(Me.grdSub1List)
        Me.tabSub1.Controls.Add(Me.cmdSub1NotAllSelect)
        Me.tabSub1.Controls.Add(Me.cmdSub1AllSelect)
        Me.tabSub1.Controls.Add(Me.lblSub1TableTitle)
        Me.tabSub1.Controls.Add(Me.grdSub1Table)
        Me.tabSub1.Controls.Add(Me.lblSub1MainTable)
        Me.tabSub1.Controls.Add(Me.lblSub1MainTableTitle)
        Me.tabSub1.Controls.Add(Me.grdSub1MainTable)
        Me.tabSub1.Controls.Add(Me.cboSub1Table)
        Me.tabSub1.Controls.Add(Me.lblSub1Table)
        Me.tabSub1.Location = New System.Drawing.Point(4, 23)
        Me.tabSub1.Name = "tabSub1"
        Me.tabSub1.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSub1.Size = New System.Drawing.Size(992, 447)
        Me.tabSub1.TabIndex = 1
        Me.tabSub1.Text = "ｻﾌﾞﾃｰﾌﾞﾙ1"
        '
        'cboSub1Link
        '
        Me.cboSub1Link.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSub1Link.FormattingEnabled = True
        Me.cboSub1Link.Location = New System.Drawing.Point(606, 6)
        Me.cboSub1Link.Name = "cboSub1Link"
        Me.cboSub1Link.Size = New System.Drawing.Size(67, 21)
        Me.cboSub1Link.TabIndex = 5
        '
        'cmdSub1Update
        '
        Me.cmdSub1Update.Location = New System.Drawing.Point(841, 311)
        Me.cmdSub1Update.Name = "cmdSub1Update"
        Me.cmdSub1Update.Size = New System.Drawing.Size(48, 24)
        Me.cmdSub1Update.TabIndex = 10
        Me.cmdSub1Update.Text = "更新"
        Me.cmdSub1Update.UseVisualStyleBackColor = True
        '
        'cmdSub1Insert
        '
        Me.cmdSub1Insert.Location = New System.Drawing.Point(793, 311)
        Me.cmdSub1Insert.Name = "cmdSub1Insert"
        Me.cmdSub1Insert.Size = New System.Drawing.Size(48, 24)
        Me.cmdSub1Insert.TabIndex = 9
        Me.cmdSub1Insert.Text = "追加"
        Me.cmdSub1Insert.UseVisualStyleBackColor = True
        '
        'cmdSub1Clear
        '
        Me.cmdSub1Clear.Location = New System.Drawing.Point(937, 311)
        Me.cmdSub1Clear.Name = "cmdSub1Clear"
        Me.cmdSub1Clear.Size = New System.Drawing.Size(48, 24)
        Me.cmdSub1Clear.TabIndex = 12
        Me.cmdSub1Clear.Text = "ｸﾘｱ"
        Me.cmdSub1Clear.UseVisualStyleBackColor = True
        '
        'cmdSub1Delete
        '
        Me.cmdSub1Delete.Location = New System.Drawing.Point(889, 311)
        Me.cmdSub1Delete.Name = "cmdSub1Delete"
        Me.cmdSub1Delete.Size = New System.Drawing.Size(48, 24)
        Me.cmdSub1Delete.TabIndex = 11
        Me.cmdSub1Delete.Text = "削除"
        Me.cmdSub1Delete.UseVisualStyleBackColor = True
        '
        'grdSub1List
        '
        Me.grdSub1List.AllowUserToAddRows = False
        Me.grdSub1List.AllowUserToDeleteRows = False
        Me.grdSub1List.AllowUserToResizeRows = False
        Me.grdSub1List.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.grdSub1List.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdSub1List.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        DataGridViewCellStyle3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdSub1List.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.grdSub1List.ColumnHeadersHeight = 21
        Me.grdSub1List.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdSub1List.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSub1TableName, Me.colSub1TableNameAs, Me.colSub1LinkName, Me.colSub1Edit, Me.colSub1LinkCode, Me.colSub1MaxArrIndex, Me.colSub1InputData})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdSub1List.DefaultCellStyle = DataGridViewCellStyle4
        Me.grdSub1List.Location = New System.Drawing.Point(345, 344)
        Me.grdSub1List.MultiSelect = False
        Me.grdSub1List.Name = "grdSub1List"
        Me.grdSub1List.ReadOnly = True
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        DataGridViewCellStyle5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdSub1List.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.grdSub1List.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grdSub1List.RowTemplate.Height = 21
        Me.grdSub1List.Size = New System.Drawing.Size(640, 86)
        Me.grdSub1List.TabIndex = 13
        '
        'colSub1TableName
        '
        Me.colSub1TableName.HeaderText = "ｻﾌﾞﾃｰﾌﾞﾙ1(実名)"
        Me.colSub1TableName.Name = "colSub1TableName"
        Me.colSub1TableName.ReadOnly = True
        Me.colSub1TableName.Visible = False
        '
        'colSub1TableNameAs
        '
        DataGridViewCellStyle46.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colSub1TableNameAs.DefaultCellStyle = DataGridViewCellStyle46
        Me.colSub1TableNameAs.HeaderText = "ｻﾌﾞﾃｰﾌﾞﾙ1"
        Me.colSub1TableNameAs.Name = "colSub1TableNameAs"
        Me.colSub1TableNameAs.ReadOnly = True
        Me.colSub1TableNameAs.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub1TableNameAs.Width = 200
        '
        'colSub1LinkName
        '
        DataGridViewCellStyle74.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colSub1LinkName.DefaultCellStyle = DataGridViewCellStyle74
        Me.colSub1LinkName.HeaderText = "結合方法"
        Me.colSub1LinkName.Name = "colSub1LinkName"
        Me.colSub1LinkName.ReadOnly = True
        Me.colSub1LinkName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub1LinkName.Width = 85
        '
        'colSub1Edit
        '
        Me.colSub1Edit.HeaderText = ""
        Me.colSub1Edit.Name = "colSub1Edit"
        Me.colSub1Edit.ReadOnly = True
        Me.colSub1Edit.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colSub1Edit.Text = "編集"
        Me.colSub1Edit.UseColumnTextForButtonValue = True
        Me.colSub1Edit.Width = 45
        '
        'colSub1LinkCode
        '
        Me.colSub1LinkCode.HeaderText = "結合方法ｺｰﾄﾞ"
        Me.colSub1LinkCode.Name = "colSub1LinkCode"
        Me.colSub1LinkCode.ReadOnly = True
        Me.colSub1LinkCode.Visible = False
        '
        'colSub1MaxArrIndex
        '
        Me.colSub1MaxArrIndex.HeaderText = "最大配列ｲﾝﾃﾞｯｸｽ"
        Me.colSub1MaxArrIndex.Name = "colSub1MaxArrIndex"
        Me.colSub1MaxArrIndex.ReadOnly = True
        Me.colSub1MaxArrIndex.Visible = False
        '
        'colSub1InputData
        '
        Me.colSub1InputData.HeaderText = "入力ﾃﾞｰﾀ"
        Me.colSub1InputData.Name = "colSub1InputData"
        Me.colSub1InputData.ReadOnly = True
        Me.colSub1InputData.Visible = False
        '
        'cmdSub1NotAllSelect
        '
        Me.cmdSub1NotAllSelect.Location = New System.Drawing.Point(925, 5)
        Me.cmdSub1NotAllSelect.Name = "cmdSub1NotAllSelect"
        Me.cmdSub1NotAllSelect.Size = New System.Drawing.Size(60, 24)
        Me.cmdSub1NotAllSelect.TabIndex = 7
        Me.cmdSub1NotAllSelect.TabStop = False
        Me.cmdSub1NotAllSelect.Text = "全解除"
        Me.cmdSub1NotAllSelect.UseVisualStyleBackColor = True
        '
        'cmdSub1AllSelect
        '
        Me.cmdSub1AllSelect.Location = New System.Drawing.Point(865, 5)
        Me.cmdSub1AllSelect.Name = "cmdSub1AllSelect"
        Me.cmdSub1AllSelect.Size = New System.Drawing.Size(60, 24)
        Me.cmdSub1AllSelect.TabIndex = 6
        Me.cmdSub1AllSelect.TabStop = False
        Me.cmdSub1AllSelect.Text = "全選択"
        Me.cmdSub1AllSelect.UseVisualStyleBackColor = True
        '
        'lblSub1TableTitle
        '
        Me.lblSub1TableTitle.AutoSize = True
        Me.lblSub1TableTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSub1TableTitle.Location = New System.Drawing.Point(345, 10)
        Me.lblSub1TableTitle.Name = "lblSub1TableTitle"
        Me.lblSub1TableTitle.Size = New System.Drawing.Size(70, 13)
        Me.lblSub1TableTitle.TabIndex = 3
        Me.lblSub1TableTitle.Text = "ｻﾌﾞﾃｰﾌﾞﾙ1"
        '
        'grdSub1Table
        '
        Me.grdSub1Table.AllowDrop = True
        Me.grdSub1Table.AllowUserToAddRows = False
        Me.grdSub1Table.AllowUserToDeleteRows = False
        Me.grdSub1Table.AllowUserToResizeRows = False
        Me.grdSub1Table.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.grdSub1Table.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdSub1Table.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle42.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        DataGridViewCellStyle42.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle42.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle42.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle42.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle42.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdSub1Table.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle42
        Me.grdSub1Table.ColumnHeadersHeight = 42
        Me.grdSub1Table.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdSub1Table.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSub1No, Me.colSub1Name, Me.colSub1Comment, Me.colSub1Type, Me.colSub1TypeKbn, Me.colSub1Length, Me.colSub1Output, Me.colSub1SortNo, Me.colSub1Sort, Me.colSub1LinkKey, Me.colSub1JokenMark1, Me.colSub1JokenValue1, Me.colSub1JokenMark2, Me.colSub1JokenValue2, Me.colSub1JokenMark3, Me.colSub1JokenValue3})
        DataGridViewCellStyle75.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle75.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle75.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle75.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle75.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        DataGridViewCellStyle75.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle75.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdSub1Table.DefaultCellStyle = DataGridViewCellStyle75
        Me.grdSub1Table.Location = New System.Drawing.Point(345, 33)
        Me.grdSub1Table.Name = "grdSub1Table"
        DataGridViewCellStyle76.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle76.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        DataGridViewCellStyle76.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle76.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle76.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle76.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle76.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdSub1Table.RowHeadersDefaultCellStyle = DataGridViewCellStyle76
        Me.grdSub1Table.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grdSub1Table.RowTemplate.Height = 21
        Me.grdSub1Table.Size = New System.Drawing.Size(640, 271)
        Me.grdSub1Table.TabIndex = 8
        '
        'colSub1No
        '
        Me.colSub1No.Frozen = True
        Me.colSub1No.HeaderText = "項目No"
        Me.colSub1No.Name = "colSub1No"
        Me.colSub1No.Visible = False
        '
        'colSub1Name
        '
        DataGridViewCellStyle43.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        DataGridViewCellStyle43.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colSub1Name.DefaultCellStyle = DataGridViewCellStyle43
        Me.colSub1Name.Frozen = True
        Me.colSub1Name.HeaderText = "項目名"
        Me.colSub1Name.Name = "colSub1Name"
        Me.colSub1Name.ReadOnly = True
        Me.colSub1Name.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub1Name.Width = 140
        '
        'colSub1Comment
        '
        DataGridViewCellStyle60.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        DataGridViewCellStyle60.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colSub1Comment.DefaultCellStyle = DataGridViewCellStyle60
        Me.colSub1Comment.Frozen = True
        Me.colSub1Comment.HeaderText = "ｺﾒﾝﾄ"
        Me.colSub1Comment.Name = "colSub1Comment"
        Me.colSub1Comment.ReadOnly = True
        Me.colSub1Comment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub1Comment.Width = 130
        '
        'colSub1Type
        '
        DataGridViewCellStyle61.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        DataGridViewCellStyle61.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colSub1Type.DefaultCellStyle = DataGridViewCellStyle61
        Me.colSub1Type.Frozen = True
        Me.colSub1Type.HeaderText = "型"
        Me.colSub1Type.Name = "colSub1Type"
        Me.colSub1Type.ReadOnly = True
        Me.colSub1Type.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub1Type.Width = 90
        '
        'colSub1TypeKbn
        '
        Me.colSub1TypeKbn.Frozen = True
        Me.colSub1TypeKbn.HeaderText = "型区分"
        Me.colSub1TypeKbn.Name = "colSub1TypeKbn"
        Me.colSub1TypeKbn.Visible = False
        '
        'colSub1Length
        '
        DataGridViewCellStyle62.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle62.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        DataGridViewCellStyle62.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colSub1Length.DefaultCellStyle = DataGridViewCellStyle62
        Me.colSub1Length.Frozen = True
        Me.colSub1Length.HeaderText = "桁"
        Me.colSub1Length.Name = "colSub1Length"
        Me.colSub1Length.ReadOnly = True
        Me.colSub1Length.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub1Length.Width = 40
        '
        'colSub1Output
        '
        DataGridViewCellStyle63.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle63.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle63.NullValue = False
        DataGridViewCellStyle63.SelectionBackColor = System.Drawing.Color.White
        Me.colSub1Output.DefaultCellStyle = DataGridViewCellStyle63
        Me.colSub1Output.HeaderText = "出力"
        Me.colSub1Output.Name = "colSub1Output"
        Me.colSub1Output.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colSub1Output.Width = 25
        '
        'colSub1SortNo
        '
        DataGridViewCellStyle64.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle64.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle64.Format = "#"
        DataGridViewCellStyle64.NullValue = Nothing
        DataGridViewCellStyle64.SelectionBackColor = System.Drawing.Color.White
        Me.colSub1SortNo.DefaultCellStyle = DataGridViewCellStyle64
        Me.colSub1SortNo.HeaderText = "ｿｰﾄNo"
        Me.colSub1SortNo.MaxInputLength = 3
        Me.colSub1SortNo.Name = "colSub1SortNo"
        Me.colSub1SortNo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub1SortNo.Width = 45
        '
        'colSub1Sort
        '
        DataGridViewCellStyle65.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle65.SelectionBackColor = System.Drawing.Color.White
        Me.colSub1Sort.DefaultCellStyle = DataGridViewCellStyle65
        Me.colSub1Sort.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.colSub1Sort.HeaderText = "ｿｰﾄ順"
        Me.colSub1Sort.Name = "colSub1Sort"
        Me.colSub1Sort.Width = 40
        '
        'colSub1LinkKey
        '
        DataGridViewCellStyle44.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle44.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle44.Format = "#"
        DataGridViewCellStyle44.SelectionBackColor = System.Drawing.Color.White
        Me.colSub1LinkKey.DefaultCellStyle = DataGridViewCellStyle44
        Me.colSub1LinkKey.HeaderText = "結合ｷｰ"
        Me.colSub1LinkKey.MaxInputLength = 3
        Me.colSub1LinkKey.Name = "colSub1LinkKey"
        Me.colSub1LinkKey.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub1LinkKey.Width = 45
        '
        'colSub1JokenMark1
        '
        DataGridViewCellStyle73.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle73.SelectionBackColor = System.Drawing.Color.White
        Me.colSub1JokenMark1.DefaultCellStyle = DataGridViewCellStyle73
        Me.colSub1JokenMark1.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.colSub1JokenMark1.HeaderText = ""
        Me.colSub1JokenMark1.Name = "colSub1JokenMark1"
        Me.colSub1JokenMark1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colSub1JokenMark1.Width = 60
        '
        'colSub1JokenValue1
        '
        DataGridViewCellStyle77.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle77.SelectionBackColor = System.Drawing.Color.White
        Me.colSub1JokenValue1.DefaultCellStyle = DataGridViewCellStyle77
        Me.colSub1JokenValue1.HeaderText = "条件1"
        Me.colSub1JokenValue1.Name = "colSub1JokenValue1"
        Me.colSub1JokenValue1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub1JokenValue1.Width = 95
        '
        'colSub1JokenMark2
        '
        DataGridViewCellStyle72.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle72.SelectionBackColor = System.Drawing.Color.White
        Me.colSub1JokenMark2.DefaultCellStyle = DataGridViewCellStyle72
        Me.colSub1JokenMark2.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.colSub1JokenMark2.HeaderText = ""
        Me.colSub1JokenMark2.Name = "colSub1JokenMark2"
        Me.colSub1JokenMark2.Width = 60
        '
        'colSub1JokenValue2
        '
        DataGridViewCellStyle20.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.Color.White
        Me.colSub1JokenValue2.DefaultCellStyle = DataGridViewCellStyle20
        Me.colSub1JokenValue2.HeaderText = "条件2"
        Me.colSub1JokenValue2.Name = "colSub1JokenValue2"
        Me.colSub1JokenValue2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub1JokenValue2.Width = 95
        '
        'colSub1JokenMark3
        '
        DataGridViewCellStyle21.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.Color.White
        Me.colSub1JokenMark3.DefaultCellStyle = DataGridViewCellStyle21
        Me.colSub1JokenMark3.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.colSub1JokenMark3.HeaderText = ""
        Me.colSub1JokenMark3.Name = "colSub1JokenMark3"
        Me.colSub1JokenMark3.Width = 60
        '
        'colSub1JokenValue3
        '
        DataGridViewCellStyle22.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.Color.White
        Me.colSub1JokenValue3.DefaultCellStyle = DataGridViewCellStyle22
        Me.colSub1JokenValue3.HeaderText = "条件3"
        Me.colSub1JokenValue3.Name = "colSub1JokenValue3"
        Me.colSub1JokenValue3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub1JokenValue3.Width = 95
        '
        'lblSub1MainTable
        '
        Me.lblSub1MainTable.AutoEllipsis = True
        Me.lblSub1MainTable.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSub1MainTable.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSub1MainTable.Location = New System.Drawing.Point(80, 7)
        Me.lblSub1MainTable.Name = "lblSub1MainTable"
        Me.lblSub1MainTable.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.lblSub1MainTable.Size = New System.Drawing.Size(187, 20)
        Me.lblSub1MainTable.TabIndex = 1
        Me.lblSub1MainTable.Text = "XXXXXXXX10XXXXXXXX20"
        '
        'lblSub1MainTableTitle
        '
        Me.lblSub1MainTableTitle.AutoSize = True
        Me.lblSub1MainTableTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSub1MainTableTitle.Location = New System.Drawing.Point(7, 10)
        Me.lblSub1MainTableTitle.Name = "lblSub1MainTableTitle"
        Me.lblSub1MainTableTitle.Size = New System.Drawing.Size(63, 13)
        Me.lblSub1MainTableTitle.TabIndex = 0
        Me.lblSub1MainTableTitle.Text = "ﾒｲﾝﾃｰﾌﾞﾙ"
        '
        'grdSub1MainTable
        '
        Me.grdSub1MainTable.AllowUserToAddRows = False
        Me.grdSub1MainTable.AllowUserToDeleteRows = False
        Me.grdSub1MainTable.AllowUserToResizeRows = False
        Me.grdSub1MainTable.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.grdSub1MainTable.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdSub1MainTable.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle34.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        DataGridViewCellStyle34.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle34.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle34.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle34.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle34.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdSub1MainTable.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle34
        Me.grdSub1MainTable.ColumnHeadersHeight = 42
        Me.grdSub1MainTable.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdSub1MainTable.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSub1MainNo, Me.colSub1MainName, Me.colSub1MainComment, Me.colSub1MainType, Me.colSub1MainTypeKbn, Me.colSub1MainLength})
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle35.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle35.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle35.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle35.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        DataGridViewCellStyle35.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle35.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdSub1MainTable.DefaultCellStyle = DataGridViewCellStyle35
        Me.grdSub1MainTable.Location = New System.Drawing.Point(5, 33)
        Me.grdSub1MainTable.MultiSelect = False
        Me.grdSub1MainTable.Name = "grdSub1MainTable"
        Me.grdSub1MainTable.ReadOnly = True
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle36.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        DataGridViewCellStyle36.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle36.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle36.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle36.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle36.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdSub1MainTable.RowHeadersDefaultCellStyle = DataGridViewCellStyle36
        Me.grdSub1MainTable.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grdSub1MainTable.RowTemplate.Height = 21
        Me.grdSub1MainTable.Size = New System.Drawing.Size(330, 397)
        Me.grdSub1MainTable.TabIndex = 2
        '
        'colSub1MainNo
        '
        Me.colSub1MainNo.HeaderText = "項目No"
        Me.colSub1MainNo.Name = "colSub1MainNo"
        Me.colSub1MainNo.ReadOnly = True
        Me.colSub1MainNo.Visible = False
        '
        'colSub1MainName
        '
        DataGridViewCellStyle55.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colSub1MainName.DefaultCellStyle = DataGridViewCellStyle55
        Me.colSub1MainName.HeaderText = "項目名"
        Me.colSub1MainName.Name = "colSub1MainName"
        Me.colSub1MainName.ReadOnly = True
        Me.colSub1MainName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub1MainName.Width = 140
        '
        'colSub1MainComment
        '
        DataGridViewCellStyle68.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colSub1MainComment.DefaultCellStyle = DataGridViewCellStyle68
        Me.colSub1MainComment.HeaderText = "ｺﾒﾝﾄ"
        Me.colSub1MainComment.Name = "colSub1MainComment"
        Me.colSub1MainComment.ReadOnly = True
        Me.colSub1MainComment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub1MainComment.Width = 130
        '
        'colSub1MainType
        '
        DataGridViewCellStyle69.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colSub1MainType.DefaultCellStyle = DataGridViewCellStyle69
        Me.colSub1MainType.HeaderText = "型"
        Me.colSub1MainType.Name = "colSub1MainType"
        Me.colSub1MainType.ReadOnly = True
        Me.colSub1MainType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub1MainType.Width = 90
        '
        'colSub1MainTypeKbn
        '
        Me.colSub1MainTypeKbn.HeaderText = "型区分"
        Me.colSub1MainTypeKbn.Name = "colSub1MainTypeKbn"
        Me.colSub1MainTypeKbn.ReadOnly = True
        Me.colSub1MainTypeKbn.Visible = False
        '
        'colSub1MainLength
        '
        DataGridViewCellStyle70.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle70.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colSub1MainLength.DefaultCellStyle = DataGridViewCellStyle70
        Me.colSub1MainLength.HeaderText = "桁"
        Me.colSub1MainLength.Name = "colSub1MainLength"
        Me.colSub1MainLength.ReadOnly = True
        Me.colSub1MainLength.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub1MainLength.Width = 40
        '
        'cboSub1Table
        '
        Me.cboSub1Table.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSub1Table.FormattingEnabled = True
        Me.cboSub1Table.Location = New System.Drawing.Point(418, 6)
        Me.cboSub1Table.Name = "cboSub1Table"
        Me.cboSub1Table.Size = New System.Drawing.Size(185, 21)
        Me.cboSub1Table.TabIndex = 4
        '
        'lblSub1Table
        '
        Me.lblSub1Table.AutoEllipsis = True
        Me.lblSub1Table.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSub1Table.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSub1Table.Location = New System.Drawing.Point(418, 7)
        Me.lblSub1Table.Name = "lblSub1Table"
        Me.lblSub1Table.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.lblSub1Table.Size = New System.Drawing.Size(186, 20)
        Me.lblSub1Table.TabIndex = 14
        Me.lblSub1Table.Text = "XXXXXXXX10XXXXXXXX20"
        '
        'tabSub2
        '
        Me.tabSub2.BackColor = System.Drawing.SystemColors.Control
        Me.tabSub2.Controls.Add(Me.cmdSub2Update)
        Me.tabSub2.Controls.Add(Me.cmdSub2Insert)
        Me.tabSub2.Controls.Add(Me.cmdSub2Clear)
        Me.tabSub2.Controls.Add(Me.cmdSub2Delete)
        Me.tabSub2.Controls.Add(Me.grdSub2List)
        Me.tabSub2.Controls.Add(Me.cboSub2Link)
        Me.tabSub2.Controls.Add(Me.cmdSub2NotAllSelect)
        Me.tabSub2.Controls.Add(Me.cmdSub2AllSelect)
        Me.tabSub2.Controls.Add(Me.lblSub2TableTitle)
        Me.tabSub2.Controls.Add(Me.grdSub2Table)
        Me.tabSub2.Controls.Add(Me.grdSub2Sub1Table)
        Me.tabSub2.Controls.Add(Me.lblSub2Sub1Table)
        Me.tabSub2.Controls.Add(Me.cboSub2Sub1Table)
        Me.tabSub2.Controls.Add(Me.cboSub2Table)
        Me.tabSub2.Controls.Add(Me.lblSub2Table)
        Me.tabSub2.Location = New System.Drawing.Point(4, 23)
        Me.tabSub2.Name = "tabSub2"
        Me.tabSub2.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSub2.Size = New System.Drawing.Size(992, 447)
        Me.tabSub2.TabIndex = 2
        Me.tabSub2.Text = "ｻﾌﾞﾃｰﾌﾞﾙ2"
        '
        'cmdSub2Update
        '
        Me.cmdSub2Update.Location = New System.Drawing.Point(841, 311)
        Me.cmdSub2Update.Name = "cmdSub2Update"
        Me.cmdSub2Update.Size = New System.Drawing.Size(48, 24)
        Me.cmdSub2Update.TabIndex = 10
        Me.cmdSub2Update.Text = "更新"
        Me.cmdSub2Update.UseVisualStyleBackColor = True
        '
        'cmdSub2Insert
        '
        Me.cmdSub2Insert.Location = New System.Drawing.Point(793, 311)
        Me.cmdSub2Insert.Name = "cmdSub2Insert"
        Me.cmdSub2Insert.Size = New System.Drawing.Size(48, 24)
        Me.cmdSub2Insert.TabIndex = 9
        Me.cmdSub2Insert.Text = "追加"
        Me.cmdSub2Insert.UseVisualStyleBackColor = True
        '
        'cmdSub2Clear
        '
        Me.cmdSub2Clear.Location = New System.Drawing.Point(937, 311)
        Me.cmdSub2Clear.Name = "cmdSub2Clear"
        Me.cmdSub2Clear.Size = New System.Drawing.Size(48, 24)
        Me.cmdSub2Clear.TabIndex = 12
        Me.cmdSub2Clear.Text = "ｸﾘｱ"
        Me.cmdSub2Clear.UseVisualStyleBackColor = True
        '
        'cmdSub2Delete
        '
        Me.cmdSub2Delete.Location = New System.Drawing.Point(889, 311)
        Me.cmdSub2Delete.Name = "cmdSub2Delete"
        Me.cmdSub2Delete.Size = New System.Drawing.Size(48, 24)
        Me.cmdSub2Delete.TabIndex = 11
        Me.cmdSub2Delete.Text = "削除"
        Me.cmdSub2Delete.UseVisualStyleBackColor = True
        '
        'grdSub2List
        '
        Me.grdSub2List.AllowUserToAddRows = False
        Me.grdSub2List.AllowUserToDeleteRows = False
        Me.grdSub2List.AllowUserToResizeRows = False
        Me.grdSub2List.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.grdSub2List.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdSub2List.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle47.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle47.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        DataGridViewCellStyle47.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle47.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle47.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle47.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle47.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdSub2List.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle47
        Me.grdSub2List.ColumnHeadersHeight = 21
        Me.grdSub2List.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdSub2List.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSub2Sub1TableName, Me.colSub2Sub1TableNameAs, Me.colSub2TableName, Me.colSub2TableNameAs, Me.colSub2LinkName, Me.colSub2Edit, Me.colSub2LinkCode, Me.colSub2MaxArrIndex, Me.colSub2InputData})
        DataGridViewCellStyle48.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle48.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle48.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle48.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle48.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        DataGridViewCellStyle48.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle48.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdSub2List.DefaultCellStyle = DataGridViewCellStyle48
        Me.grdSub2List.Location = New System.Drawing.Point(345, 344)
        Me.grdSub2List.MultiSelect = False
        Me.grdSub2List.Name = "grdSub2List"
        Me.grdSub2List.ReadOnly = True
        DataGridViewCellStyle49.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle49.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        DataGridViewCellStyle49.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle49.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle49.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle49.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle49.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdSub2List.RowHeadersDefaultCellStyle = DataGridViewCellStyle49
        Me.grdSub2List.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grdSub2List.RowTemplate.Height = 21
        Me.grdSub2List.Size = New System.Drawing.Size(640, 86)
        Me.grdSub2List.TabIndex = 13
        '
        'colSub2Sub1TableName
        '
        Me.colSub2Sub1TableName.HeaderText = "ｻﾌﾞﾃｰﾌﾞﾙ1(実名)"
        Me.colSub2Sub1TableName.Name = "colSub2Sub1TableName"
        Me.colSub2Sub1TableName.ReadOnly = True
        Me.colSub2Sub1TableName.Visible = False
        '
        'colSub2Sub1TableNameAs
        '
        DataGridViewCellStyle50.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colSub2Sub1TableNameAs.DefaultCellStyle = DataGridViewCellStyle50
        Me.colSub2Sub1TableNameAs.HeaderText = "ｻﾌﾞﾃｰﾌﾞﾙ1"
        Me.colSub2Sub1TableNameAs.Name = "colSub2Sub1TableNameAs"
        Me.colSub2Sub1TableNameAs.ReadOnly = True
        Me.colSub2Sub1TableNameAs.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub2Sub1TableNameAs.Width = 200
        '
        'colSub2TableName
        '
        Me.colSub2TableName.HeaderText = "ｻﾌﾞﾃｰﾌﾞﾙ2(実名)"
        Me.colSub2TableName.Name = "colSub2TableName"
        Me.colSub2TableName.ReadOnly = True
        Me.colSub2TableName.Visible = False
        '
        'colSub2TableNameAs
        '
        DataGridViewCellStyle51.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colSub2TableNameAs.DefaultCellStyle = DataGridViewCellStyle51
        Me.colSub2TableNameAs.HeaderText = "ｻﾌﾞﾃｰﾌﾞﾙ2"
        Me.colSub2TableNameAs.Name = "colSub2TableNameAs"
        Me.colSub2TableNameAs.ReadOnly = True
        Me.colSub2TableNameAs.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub2TableNameAs.Width = 200
        '
        'colSub2LinkName
        '
        DataGridViewCellStyle52.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colSub2LinkName.DefaultCellStyle = DataGridViewCellStyle52
        Me.colSub2LinkName.HeaderText = "結合方法"
        Me.colSub2LinkName.Name = "colSub2LinkName"
        Me.colSub2LinkName.ReadOnly = True
        Me.colSub2LinkName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub2LinkName.Width = 85
        '
        'colSub2Edit
        '
        Me.colSub2Edit.HeaderText = ""
        Me.colSub2Edit.Name = "colSub2Edit"
        Me.colSub2Edit.ReadOnly = True
        Me.colSub2Edit.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colSub2Edit.Text = "編集"
        Me.colSub2Edit.UseColumnTextForButtonValue = True
        Me.colSub2Edit.Width = 45
        '
        'colSub2LinkCode
        '
        Me.colSub2LinkCode.HeaderText = "結合方法ｺｰﾄﾞ"
        Me.colSub2LinkCode.Name = "colSub2LinkCode"
        Me.colSub2LinkCode.ReadOnly = True
        Me.colSub2LinkCode.Visible = False
        '
        'colSub2MaxArrIndex
        '
        Me.colSub2MaxArrIndex.HeaderText = "最大配列ｲﾝﾃﾞｯｸｽ"
        Me.colSub2MaxArrIndex.Name = "colSub2MaxArrIndex"
        Me.colSub2MaxArrIndex.ReadOnly = True
        Me.colSub2MaxArrIndex.Visible = False
        '
        'colSub2InputData
        '
        Me.colSub2InputData.HeaderText = "入力ﾃﾞｰﾀ"
        Me.colSub2InputData.Name = "colSub2InputData"
        Me.colSub2InputData.ReadOnly = True
        Me.colSub2InputData.Visible = False
        '
        'cboSub2Link
        '
        Me.cboSub2Link.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSub2Link.FormattingEnabled = True
        Me.cboSub2Link.Location = New System.Drawing.Point(606, 6)
        Me.cboSub2Link.Name = "cboSub2Link"
        Me.cboSub2Link.Size = New System.Drawing.Size(67, 21)
        Me.cboSub2Link.TabIndex = 5
        '
        'cmdSub2NotAllSelect
        '
        Me.cmdSub2NotAllSelect.Location = New System.Drawing.Point(925, 5)
        Me.cmdSub2NotAllSelect.Name = "cmdSub2NotAllSelect"
        Me.cmdSub2NotAllSelect.Size = New System.Drawing.Size(60, 24)
        Me.cmdSub2NotAllSelect.TabIndex = 7
        Me.cmdSub2NotAllSelect.TabStop = False
        Me.cmdSub2NotAllSelect.Text = "全解除"
        Me.cmdSub2NotAllSelect.UseVisualStyleBackColor = True
        '
        'cmdSub2AllSelect
        '
        Me.cmdSub2AllSelect.Location = New System.Drawing.Point(865, 5)
        Me.cmdSub2AllSelect.Name = "cmdSub2AllSelect"
        Me.cmdSub2AllSelect.Size = New System.Drawing.Size(60, 24)
        Me.cmdSub2AllSelect.TabIndex = 6
        Me.cmdSub2AllSelect.TabStop = False
        Me.cmdSub2AllSelect.Text = "全選択"
        Me.cmdSub2AllSelect.UseVisualStyleBackColor = True
        '
        'lblSub2TableTitle
        '
        Me.lblSub2TableTitle.AutoSize = True
        Me.lblSub2TableTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSub2TableTitle.Location = New System.Drawing.Point(345, 10)
        Me.lblSub2TableTitle.Name = "lblSub2TableTitle"
        Me.lblSub2TableTitle.Size = New System.Drawing.Size(70, 13)
        Me.lblSub2TableTitle.TabIndex = 3
        Me.lblSub2TableTitle.Text = "ｻﾌﾞﾃｰﾌﾞﾙ2"
        '
        'grdSub2Table
        '
        Me.grdSub2Table.AllowDrop = True
        Me.grdSub2Table.AllowUserToAddRows = False
        Me.grdSub2Table.AllowUserToDeleteRows = False
        Me.grdSub2Table.AllowUserToResizeRows = False
        Me.grdSub2Table.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.grdSub2Table.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdSub2Table.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle26.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        DataGridViewCellStyle26.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle26.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle26.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle26.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle26.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdSub2Table.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle26
        Me.grdSub2Table.ColumnHeadersHeight = 42
        Me.grdSub2Table.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdSub2Table.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSub2No, Me.colSub2Name, Me.colSub2Comment, Me.colSub2Type, Me.colSub2TypeKbn, Me.colSub2Length, Me.colSub2Output, Me.colSub2SortNo, Me.colSub2Sort, Me.colSub2LinkKey, Me.colSub2JokenMark1, Me.colSub2JokenValue1, Me.colSub2JokenMark2, Me.colSub2JokenValue2, Me.colSub2JokenMark3, Me.colSub2JokenValue3})
        DataGridViewCellStyle53.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle53.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle53.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle53.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle53.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        DataGridViewCellStyle53.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle53.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdSub2Table.DefaultCellStyle = DataGridViewCellStyle53
        Me.grdSub2Table.Location = New System.Drawing.Point(345, 33)
        Me.grdSub2Table.Name = "grdSub2Table"
        DataGridViewCellStyle54.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle54.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        DataGridViewCellStyle54.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle54.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle54.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle54.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle54.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdSub2Table.RowHeadersDefaultCellStyle = DataGridViewCellStyle54
        Me.grdSub2Table.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grdSub2Table.RowTemplate.Height = 21
        Me.grdSub2Table.Size = New System.Drawing.Size(640, 271)
        Me.grdSub2Table.TabIndex = 8
        '
        'colSub2No
        '
        Me.colSub2No.Frozen = True
        Me.colSub2No.HeaderText = "項目No"
        Me.colSub2No.Name = "colSub2No"
        Me.colSub2No.Visible = False
        '
        'colSub2Name
        '
        DataGridViewCellStyle39.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        DataGridViewCellStyle39.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colSub2Name.DefaultCellStyle = DataGridViewCellStyle39
        Me.colSub2Name.Frozen = True
        Me.colSub2Name.HeaderText = "項目名"
        Me.colSub2Name.Name = "colSub2Name"
        Me.colSub2Name.ReadOnly = True
        Me.colSub2Name.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub2Name.Width = 140
        '
        'colSub2Comment
        '
        DataGridViewCellStyle40.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        DataGridViewCellStyle40.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colSub2Comment.DefaultCellStyle = DataGridViewCellStyle40
        Me.colSub2Comment.Frozen = True
        Me.colSub2Comment.HeaderText = "ｺﾒﾝﾄ"
        Me.colSub2Comment.Name = "colSub2Comment"
        Me.colSub2Comment.ReadOnly = True
        Me.colSub2Comment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub2Comment.Width = 130
        '
        'colSub2Type
        '
        DataGridViewCellStyle41.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        DataGridViewCellStyle41.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colSub2Type.DefaultCellStyle = DataGridViewCellStyle41
        Me.colSub2Type.Frozen = True
        Me.colSub2Type.HeaderText = "型"
        Me.colSub2Type.Name = "colSub2Type"
        Me.colSub2Type.ReadOnly = True
        Me.colSub2Type.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub2Type.Width = 90
        '
        'colSub2TypeKbn
        '
        Me.colSub2TypeKbn.Frozen = True
        Me.colSub2TypeKbn.HeaderText = "型区分"
        Me.colSub2TypeKbn.Name = "colSub2TypeKbn"
        Me.colSub2TypeKbn.Visible = False
        '
        'colSub2Length
        '
        DataGridViewCellStyle78.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle78.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        DataGridViewCellStyle78.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colSub2Length.DefaultCellStyle = DataGridViewCellStyle78
        Me.colSub2Length.Frozen = True
        Me.colSub2Length.HeaderText = "桁"
        Me.colSub2Length.Name = "colSub2Length"
        Me.colSub2Length.ReadOnly = True
        Me.colSub2Length.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub2Length.Width = 40
        '
        'colSub2Output
        '
        DataGridViewCellStyle56.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle56.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle56.NullValue = False
        DataGridViewCellStyle56.SelectionBackColor = System.Drawing.Color.White
        Me.colSub2Output.DefaultCellStyle = DataGridViewCellStyle56
        Me.colSub2Output.HeaderText = "出力"
        Me.colSub2Output.Name = "colSub2Output"
        Me.colSub2Output.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colSub2Output.Width = 25
        '
        'colSub2SortNo
        '
        DataGridViewCellStyle57.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle57.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle57.Format = "#"
        DataGridViewCellStyle57.NullValue = Nothing
        DataGridViewCellStyle57.SelectionBackColor = System.Drawing.Color.White
        Me.colSub2SortNo.DefaultCellStyle = DataGridViewCellStyle57
        Me.colSub2SortNo.HeaderText = "ｿｰﾄNo"
        Me.colSub2SortNo.MaxInputLength = 3
        Me.colSub2SortNo.Name = "colSub2SortNo"
        Me.colSub2SortNo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub2SortNo.Width = 45
        '
        'colSub2Sort
        '
        DataGridViewCellStyle58.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle58.SelectionBackColor = System.Drawing.Color.White
        Me.colSub2Sort.DefaultCellStyle = DataGridViewCellStyle58
        Me.colSub2Sort.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.colSub2Sort.HeaderText = "ｿｰﾄ順"
        Me.colSub2Sort.Name = "colSub2Sort"
        Me.colSub2Sort.Width = 40
        '
        'colSub2LinkKey
        '
        DataGridViewCellStyle59.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle59.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle59.Format = "#"
        DataGridViewCellStyle59.SelectionBackColor = System.Drawing.Color.White
        Me.colSub2LinkKey.DefaultCellStyle = DataGridViewCellStyle59
        Me.colSub2LinkKey.HeaderText = "結合ｷｰ"
        Me.colSub2LinkKey.MaxInputLength = 3
        Me.colSub2LinkKey.Name = "colSub2LinkKey"
        Me.colSub2LinkKey.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub2LinkKey.Width = 45
        '
        'colSub2JokenMark1
        '
        DataGridViewCellStyle66.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle66.SelectionBackColor = System.Drawing.Color.White
        Me.colSub2JokenMark1.DefaultCellStyle = DataGridViewCellStyle66
        Me.colSub2JokenMark1.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.colSub2JokenMark1.HeaderText = ""
        Me.colSub2JokenMark1.Name = "colSub2JokenMark1"
        Me.colSub2JokenMark1.Width = 60
        '
        'colSub2JokenValue1
        '
        DataGridViewCellStyle67.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle67.SelectionBackColor = System.Drawing.Color.White
        Me.colSub2JokenValue1.DefaultCellStyle = DataGridViewCellStyle67
        Me.colSub2JokenValue1.HeaderText = "条件1"
        Me.colSub2JokenValue1.Name = "colSub2JokenValue1"
        Me.colSub2JokenValue1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub2JokenValue1.Width = 95
        '
        'colSub2JokenMark2
        '
        DataGridViewCellStyle79.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle79.SelectionBackColor = System.Drawing.Color.White
        Me.colSub2JokenMark2.DefaultCellStyle = DataGridViewCellStyle79
        Me.colSub2JokenMark2.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.colSub2JokenMark2.HeaderText = ""
        Me.colSub2JokenMark2.Name = "colSub2JokenMark2"
        Me.colSub2JokenMark2.Width = 60
        '
        'colSub2JokenValue2
        '
        DataGridViewCellStyle80.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle80.SelectionBackColor = System.Drawing.Color.White
        Me.colSub2JokenValue2.DefaultCellStyle = DataGridViewCellStyle80
        Me.colSub2JokenValue2.HeaderText = "条件2"
        Me.colSub2JokenValue2.Name = "colSub2JokenValue2"
        Me.colSub2JokenValue2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub2JokenValue2.Width = 95
        '
        'colSub2JokenMark3
        '
        DataGridViewCellStyle81.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle81.SelectionBackColor = System.Drawing.Color.White
        Me.colSub2JokenMark3.DefaultCellStyle = DataGridViewCellStyle81
        Me.colSub2JokenMark3.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.colSub2JokenMark3.HeaderText = ""
        Me.colSub2JokenMark3.Name = "colSub2JokenMark3"
        Me.colSub2JokenMark3.Width = 60
        '
        'colSub2JokenValue3
        '
        DataGridViewCellStyle82.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle82.SelectionBackColor = System.Drawing.Color.White
        Me.colSub2JokenValue3.DefaultCellStyle = DataGridViewCellStyle82
        Me.colSub2JokenValue3.HeaderText = "条件3"
        Me.colSub2JokenValue3.Name = "colSub2JokenValue3"
        Me.colSub2JokenValue3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub2JokenValue3.Width = 95
        '
        'grdSub2Sub1Table
        '
        Me.grdSub2Sub1Table.AllowUserToAddRows = False
        Me.grdSub2Sub1Table.AllowUserToDeleteRows = False
        Me.grdSub2Sub1Table.AllowUserToResizeRows = False
        Me.grdSub2Sub1Table.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.grdSub2Sub1Table.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdSub2Sub1Table.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        DataGridViewCellStyle15.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdSub2Sub1Table.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.grdSub2Sub1Table.ColumnHeadersHeight = 42
        Me.grdSub2Sub1Table.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdSub2Sub1Table.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSub2Sub1No, Me.colSub2Sub1Name, Me.colSub2Sub1Comment, Me.colSub2Sub1Type, Me.colSub2Sub1TypeKbn, Me.colSub2Sub1Length})
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle16.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdSub2Sub1Table.DefaultCellStyle = DataGridViewCellStyle16
        Me.grdSub2Sub1Table.Location = New System.Drawing.Point(5, 33)
        Me.grdSub2Sub1Table.MultiSelect = False
        Me.grdSub2Sub1Table.Name = "grdSub2Sub1Table"
        Me.grdSub2Sub1Table.ReadOnly = True
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        DataGridViewCellStyle17.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdSub2Sub1Table.RowHeadersDefaultCellStyle = DataGridViewCellStyle17
        Me.grdSub2Sub1Table.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grdSub2Sub1Table.RowTemplate.Height = 21
        Me.grdSub2Sub1Table.Size = New System.Drawing.Size(330, 397)
        Me.grdSub2Sub1Table.TabIndex = 2
        '
        'colSub2Sub1No
        '
        Me.colSub2Sub1No.HeaderText = "項目No"
        Me.colSub2Sub1No.Name = "colSub2Sub1No"
        Me.colSub2Sub1No.ReadOnly = True
        Me.colSub2Sub1No.Visible = False
        '
        'colSub2Sub1Name
        '
        DataGridViewCellStyle28.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colSub2Sub1Name.DefaultCellStyle = DataGridViewCellStyle28
        Me.colSub2Sub1Name.HeaderText = "項目名"
        Me.colSub2Sub1Name.Name = "colSub2Sub1Name"
        Me.colSub2Sub1Name.ReadOnly = True
        Me.colSub2Sub1Name.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub2Sub1Name.Width = 140
        '
        'colSub2Sub1Comment
        '
        DataGridViewCellStyle29.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colSub2Sub1Comment.DefaultCellStyle = DataGridViewCellStyle29
        Me.colSub2Sub1Comment.HeaderText = "ｺﾒﾝﾄ"
        Me.colSub2Sub1Comment.Name = "colSub2Sub1Comment"
        Me.colSub2Sub1Comment.ReadOnly = True
        Me.colSub2Sub1Comment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub2Sub1Comment.Width = 130
        '
        'colSub2Sub1Type
        '
        DataGridViewCellStyle31.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colSub2Sub1Type.DefaultCellStyle = DataGridViewCellStyle31
        Me.colSub2Sub1Type.HeaderText = "型"
        Me.colSub2Sub1Type.Name = "colSub2Sub1Type"
        Me.colSub2Sub1Type.ReadOnly = True
        Me.colSub2Sub1Type.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub2Sub1Type.Width = 90
        '
        'colSub2Sub1TypeKbn
        '
        Me.colSub2Sub1TypeKbn.HeaderText = "型区分"
        Me.colSub2Sub1TypeKbn.Name = "colSub2Sub1TypeKbn"
        Me.colSub2Sub1TypeKbn.ReadOnly = True
        Me.colSub2Sub1TypeKbn.Visible = False
        '
        'colSub2Sub1Length
        '
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle33.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colSub2Sub1Length.DefaultCellStyle = DataGridViewCellStyle33
        Me.colSub2Sub1Length.HeaderText = "桁"
        Me.colSub2Sub1Length.Name = "colSub2Sub1Length"
        Me.colSub2Sub1Length.ReadOnly = True
        Me.colSub2Sub1Length.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSub2Sub1Length.Width = 40
        '
        'lblSub2Sub1Table
        '
        Me.lblSub2Sub1Table.AutoSize = True
        Me.lblSub2Sub1Table.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSub2Sub1Table.Location = New System.Drawing.Point(7, 10)
        Me.lblSub2Sub1Table.Name = "lblSub2Sub1Table"
        Me.lblSub2Sub1Table.Size = New System.Drawing.Size(70, 13)
        Me.lblSub2Sub1Table.TabIndex = 0
        Me.lblSub2Sub1Table.Text = "ｻﾌﾞﾃｰﾌﾞﾙ1"
        '
        'cboSub2Sub1Table
        '
        Me.cboSub2Sub1Table.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSub2Sub1Table.FormattingEnabled = True
        Me.cboSub2Sub1Table.Location = New System.Drawing.Point(80, 6)
        Me.cboSub2Sub1Table.Name = "cboSub2Sub1Table"
        Me.cboSub2Sub1Table.Size = New System.Drawing.Size(185, 21)
        Me.cboSub2Sub1Table.TabIndex = 1
        '
        'cboSub2Table
        '
        Me.cboSub2Table.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSub2Table.FormattingEnabled = True
        Me.cboSub2Table.Location = New System.Drawing.Point(418, 6)
        Me.cboSub2Table.Name = "cboSub2Table"
        Me.cboSub2Table.Size = New System.Drawing.Size(185, 21)
        Me.cboSub2Table.TabIndex = 4
        '
        'lblSub2Table
        '
        Me.lblSub2Table.AutoEllipsis = True
        Me.lblSub2Table.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSub2Table.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSub2Table.Location = New System.Drawing.Point(418, 7)
        Me.lblSub2Table.Name = "lblSub2Table"
        Me.lblSub2Table.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.lblSub2Table.Size = New System.Drawing.Size(186, 20)
        Me.lblSub2Table.TabIndex = 15
        Me.lblSub2Table.Text = "XXXXXXXX10XXXXXXXX20"
        '
        'tabView
        '
        Me.tabView.BackColor = System.Drawing.SystemColors.Control
        Me.tabView.Controls.Add(Me.lblViewCount2)
        Me.tabView.Controls.Add(Me.lblViewCount1)
        Me.tabView.Controls.Add(Me.lblViewCount)
        Me.tabView.Controls.Add(Me.grdView)
        Me.tabView.Controls.Add(Me.cmdViewRun)
        Me.tabView.Controls.Add(Me.cmdViewClear)
        Me.tabView.Controls.Add(Me.cmdViewCancel)
        Me.tabView.Location = New System.Drawing.Point(4, 23)
        Me.tabView.Name = "tabView"
        Me.tabView.Padding = New System.Windows.Forms.Padding(3)
        Me.tabView.Size = New System.Drawing.Size(992, 447)
        Me.tabView.TabIndex = 3
        Me.tabView.Text = "ﾃﾞｰﾀ抽出"
        '
        'lblViewCount2
        '
        Me.lblViewCount2.AutoSize = True
        Me.lblViewCount2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblViewCount2.Location = New System.Drawing.Point(956, 11)
        Me.lblViewCount2.Name = "lblViewCount2"
        Me.lblViewCount2.Size = New System.Drawing.Size(21, 13)
        Me.lblViewCount2.TabIndex = 4
        Me.lblViewCount2.Text = "件"
        '
        'lblViewCount1
        '
        Me.lblViewCount1.AutoSize = True
        Me.lblViewCount1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblViewCount1.Location = New System.Drawing.Point(798, 11)
        Me.lblViewCount1.Name = "lblViewCount1"
        Me.lblViewCount1.Size = New System.Drawing.Size(63, 13)
        Me.lblViewCount1.TabIndex = 2
        Me.lblViewCount1.Text = "抽出件数"
        '
        'lblViewCount
        '
        Me.lblViewCount.AutoEllipsis = True
        Me.lblViewCount.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblViewCount.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblViewCount.Location = New System.Drawing.Point(865, 8)
        Me.lblViewCount.Name = "lblViewCount"
        Me.lblViewCount.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.lblViewCount.Size = New System.Drawing.Size(89, 20)
        Me.lblViewCount.TabIndex = 3
        Me.lblViewCount.Text = "9,999,999"
        Me.lblViewCount.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'grdView
        '
        Me.grdView.AllowUserToAddRows = False
        Me.grdView.AllowUserToDeleteRows = False
        Me.grdView.AllowUserToOrderColumns = True
        Me.grdView.AllowUserToResizeRows = False
        Me.grdView.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.grdView.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdView.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        DataGridViewCellStyle71.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle71.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        DataGridViewCellStyle71.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle71.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle71.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle71.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle71.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle71
        Me.grdView.ColumnHeadersHeight = 21
        Me.grdView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle83.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle83.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle83.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle83.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle83.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle83.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle83.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdView.DefaultCellStyle = DataGridViewCellStyle83
        Me.grdView.Location = New System.Drawing.Point(5, 33)
        Me.grdView.Name = "grdView"
        Me.grdView.ReadOnly = True
        DataGridViewCellStyle84.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle84.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        DataGridViewCellStyle84.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle84.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle84.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle84.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle84.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdView.RowHeadersDefaultCellStyle = DataGridViewCellStyle84
        Me.grdView.RowTemplate.Height = 21
        Me.grdView.Size = New System.Drawing.Size(980, 397)
        Me.grdView.TabIndex = 5
        '
        'cmdViewRun
        '
        Me.cmdViewRun.Location = New System.Drawing.Point(4, 5)
        Me.cmdViewRun.Name = "cmdViewRun"
        Me.cmdViewRun.Size = New System.Drawing.Size(48, 24)
        Me.cmdViewRun.TabIndex = 0
        Me.cmdViewRun.Text = "実行"
        Me.cmdViewRun.UseVisualStyleBackColor = True
        '
        'cmdViewClear
        '
        Me.cmdViewClear.Location = New System.Drawing.Point(52, 5)
        Me.cmdViewClear.Name = "cmdViewClear"
        Me.cmdViewClear.Size = New System.Drawing.Size(48, 24)
        Me.cmdViewClear.TabIndex = 1
        Me.cmdViewClear.Text = "ｸﾘｱ"
        Me.cmdViewClear.UseVisualStyleBackColor = True
        '
        'cmdViewCancel
        '
        Me.cmdViewCancel.Location = New System.Drawing.Point(4, 5)
        Me.cmdViewCancel.Name = "cmdViewCancel"
        Me.cmdViewCancel.Size = New System.Drawing.Size(48, 24)
        Me.cmdViewCancel.TabIndex = 1
        Me.cmdViewCancel.Text = "中断"
        Me.cmdViewCancel.UseVisualStyleBackColor = True
        '
        'tabReport
        '
        Me.tabReport.BackColor = System.Drawing.SystemColors.Control
        Me.tabReport.Controls.Add(Me.chkReportPageKey3)
        Me.tabReport.Controls.Add(Me.chkReportPageKey2)
        Me.tabReport.Controls.Add(Me.chkReportPageKey1)
        Me.tabReport.Controls.Add(Me.lblReportGroupName3)
        Me.tabReport.Controls.Add(Me.cboReportGroupName3)
        Me.tabReport.Controls.Add(Me.lblReportGroupName2)
        Me.tabReport.Controls.Add(Me.cboReportGroupName2)
        Me.tabReport.Controls.Add(Me.lblReportGroupName1)
        Me.tabReport.Controls.Add(Me.cboReportGroupName1)
        Me.tabReport.Controls.Add(Me.lblReportEndRow)
        Me.tabReport.Controls.Add(Me.txtReportStartRow)
        Me.tabReport.Controls.Add(Me.txtReportEndRow)
        Me.tabReport.Controls.Add(Me.lblReportStartRow)
        Me.tabReport.Controls.Add(Me.cmdReportRowSetup)
        Me.tabReport.Controls.Add(Me.cboReportRowSetup)
        Me.tabReport.Controls.Add(Me.grdReportExcel)
        Me.tabReport.Controls.Add(Me.cmdReportExcelRead)
        Me.tabReport.Controls.Add(Me.grdReportTable)
        Me.tabReport.Location = New System.Drawing.Point(4, 23)
        Me.tabReport.Name = "tabReport"
        Me.tabReport.Padding = New System.Windows.Forms.Padding(3)
        Me.tabReport.Size = New System.Drawing.Size(992, 447)
        Me.tabReport.TabIndex = 4
        Me.tabReport.Text = "帳票設定"
        '
        'chkReportPageKey3
        '
        Me.chkReportPageKey3.AutoSize = True
        Me.chkReportPageKey3.Location = New System.Drawing.Point(309, 415)
        Me.chkReportPageKey3.Name = "chkReportPageKey3"
        Me.chkReportPageKey3.Size = New System.Drawing.Size(54, 17)
        Me.chkReportPageKey3.TabIndex = 9
        Me.chkReportPageKey3.Text = "改頁"
        Me.chkReportPageKey3.UseVisualStyleBackColor = True
        '
        'chkReportPageKey2
        '
        Me.chkReportPageKey2.AutoSize = True
        Me.chkReportPageKey2.Location = New System.Drawing.Point(309, 389)
        Me.chkReportPageKey2.Name = "chkReportPageKey2"
        Me.chkReportPageKey2.Size = New System.Drawing.Size(54, 17)
        Me.chkReportPageKey2.TabIndex = 6
        Me.chkReportPageKey2.Text = "改頁"
        Me.chkReportPageKey2.UseVisualStyleBackColor = True
        '
        'chkReportPageKey1
        '
        Me.chkReportPageKey1.AutoSize = True
        Me.chkReportPageKey1.Location = New System.Drawing.Point(309, 363)
        Me.chkReportPageKey1.Name = "chkReportPageKey1"
        Me.chkReportPageKey1.Size = New System.Drawing.Size(54, 17)
        Me.chkReportPageKey1.TabIndex = 3
        Me.chkReportPageKey1.Text = "改頁"
        Me.chkReportPageKey1.UseVisualStyleBackColor = True
        '
        'lblReportGroupName3
        '
        Me.lblReportGroupName3.AutoSize = True
        Me.lblReportGroupName3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblReportGroupName3.Location = New System.Drawing.Point(6, 415)
        Me.lblReportGroupName3.Name = "lblReportGroupName3"
        Me.lblReportGroupName3.Size = New System.Drawing.Size(84, 13)
        Me.lblReportGroupName3.TabIndex = 7
        Me.lblReportGroupName3.Text = "ｸﾞﾙｰﾌﾟ項目3"
        '
        'cboReportGroupName3
        '
        Me.cboReportGroupName3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReportGroupName3.FormattingEnabled = True
        Me.cboReportGroupName3.Location = New System.Drawing.Point(93, 412)
        Me.cboReportGroupName3.Name = "cboReportGroupName3"
        Me.cboReportGroupName3.Size = New System.Drawing.Size(211, 21)
        Me.cboReportGroupName3.TabIndex = 8
        '
        'lblReportGroupName2
        '
        Me.lblReportGroupName2.AutoSize = True
        Me.lblReportGroupName2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblReportGroupName2.Location = New System.Drawing.Point(6, 389)
        Me.lblReportGroupName2.Name = "lblReportGroupName2"
        Me.lblReportGroupName2.Size = New System.Drawing.Size(84, 13)
        Me.lblReportGroupName2.TabIndex = 4
        Me.lblReportGroupName2.Text = "ｸﾞﾙｰﾌﾟ項目2"
        '
        'cboReportGroupName2
        '
        Me.cboReportGroupName2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReportGroupName2.FormattingEnabled = True
        Me.cboReportGroupName2.Location = New System.Drawing.Point(93, 386)
        Me.cboReportGroupName2.Name = "cboReportGroupName2"
        Me.cboReportGroupName2.Size = New System.Drawing.Size(211, 21)
        Me.cboReportGroupName2.TabIndex = 5
        '
        'lblReportGroupName1
        '
        Me.lblReportGroupName1.AutoSize = True
        Me.lblReportGroupName1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblReportGroupName1.Location = New System.Drawing.Point(6, 363)
        Me.lblReportGroupName1.Name = "lblReportGroupName1"
        Me.lblReportGroupName1.Size = New System.Drawing.Size(84, 13)
        Me.lblReportGroupName1.TabIndex = 1
        Me.lblReportGroupName1.Text = "ｸﾞﾙｰﾌﾟ項目1"
        '
        'cboReportGroupName1
        '
        Me.cboReportGroupName1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReportGroupName1.FormattingEnabled = True
        Me.cboReportGroupName1.Location = New System.Drawing.Point(93, 360)
        Me.cboReportGroupName1.Name = "cboReportGroupName1"
        Me.cboReportGroupName1.Size = New System.Drawing.Size(211, 21)
        Me.cboReportGroupName1.TabIndex = 2
        '
        'lblReportEndRow
        '
        Me.lblReportEndRow.AutoSize = True
        Me.lblReportEndRow.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblReportEndRow.Location = New System.Drawing.Point(741, 10)
        Me.lblReportEndRow.Name = "lblReportEndRow"
        Me.lblReportEndRow.Size = New System.Drawing.Size(21, 13)
        Me.lblReportEndRow.TabIndex = 14
        Me.lblReportEndRow.Text = "行"
        '
        'txtReportStartRow
        '
        Me.txtReportStartRow.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtReportStartRow.Location = New System.Drawing.Point(641, 7)
        Me.txtReportStartRow.MaxLength = 5
        Me.txtReportStartRow.Name = "txtReportStartRow"
        Me.txtReportStartRow.Size = New System.Drawing.Size(30, 20)
        Me.txtReportStartRow.TabIndex = 11
        Me.txtReportStartRow.Text = "999"
        Me.txtReportStartRow.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtReportEndRow
        '
        Me.txtReportEndRow.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtReportEndRow.Location = New System.Drawing.Point(709, 7)
        Me.txtReportEndRow.MaxLength = 5
        Me.txtReportEndRow.Name = "txtReportEndRow"
        Me.txtReportEndRow.Size = New System.Drawing.Size(30, 20)
        Me.txtReportEndRow.TabIndex = 13
        Me.txtReportEndRow.Text = "999"
        Me.txtReportEndRow.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblReportStartRow
        '
        Me.lblReportStartRow.AutoSize = True
        Me.lblReportStartRow.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblReportStartRow.Location = New System.Drawing.Point(673, 10)
        Me.lblReportStartRow.Name = "lblReportStartRow"
        Me.lblReportStartRow.Size = New System.Drawing.Size(35, 13)
        Me.lblReportStartRow.TabIndex = 12
        Me.lblReportStartRow.Text = "行～"
        '
        'cmdReportRowSetup
        '
        Me.cmdReportRowSetup.Location = New System.Drawing.Point(920, 5)
        Me.cmdReportRowSetup.Name = "cmdReportRowSetup"
        Me.cmdReportRowSetup.Size = New System.Drawing.Size(65, 24)
        Me.cmdReportRowSetup.TabIndex = 17
        Me.cmdReportRowSetup.Text = "行設定"
        Me.cmdReportRowSetup.UseVisualStyleBackColor = True
        '
        'cboReportRowSetup
        '
        Me.cboReportRowSetup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReportRowSetup.FormattingEnabled = True
        Me.cboReportRowSetup.Location = New System.Drawing.Point(765, 6)
        Me.cboReportRowSetup.Name = "cboReportRowSetup"
        Me.cboReportRowSetup.Size = New System.Drawing.Size(153, 21)
        Me.cboReportRowSetup.TabIndex = 15
        '
        'grdReportExcel
        '
        Me.grdReportExcel.AllowDrop = True
        Me.grdReportExcel.AllowUserToAddRows = False
        Me.grdReportExcel.AllowUserToResizeRows = False
        Me.grdReportExcel.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.grdReportExcel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdReportExcel.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle18.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        DataGridViewCellStyle18.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdReportExcel.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.grdReportExcel.ColumnHeadersHeight = 21
        Me.grdReportExcel.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle19.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdReportExcel.DefaultCellStyle = DataGridViewCellStyle19
        Me.grdReportExcel.Location = New System.Drawing.Point(372, 33)
        Me.grdReportExcel.Name = "grdReportExcel"
        DataGridViewCellStyle85.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle85.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        DataGridViewCellStyle85.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle85.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle85.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle85.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle85.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdReportExcel.RowHeadersDefaultCellStyle = DataGridViewCellStyle85
        Me.grdReportExcel.RowTemplate.Height = 21
        Me.grdReportExcel.Size = New System.Drawing.Size(613, 401)
        Me.grdReportExcel.TabIndex = 18
        '
        'cmdReportExcelRead
        '
        Me.cmdReportExcelRead.Location = New System.Drawing.Point(372, 5)
        Me.cmdReportExcelRead.Name = "cmdReportExcelRead"
        Me.cmdReportExcelRead.Size = New System.Drawing.Size(65, 24)
        Me.cmdReportExcelRead.TabIndex = 10
        Me.cmdReportExcelRead.Text = "再読込"
        Me.cmdReportExcelRead.UseVisualStyleBackColor = True
        '
        'grdReportTable
        '
        Me.grdReportTable.AllowUserToAddRows = False
        Me.grdReportTable.AllowUserToDeleteRows = False
        Me.grdReportTable.AllowUserToResizeRows = False
        Me.grdReportTable.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.grdReportTable.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdReportTable.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle23.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        DataGridViewCellStyle23.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle23.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdReportTable.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle23
        Me.grdReportTable.ColumnHeadersHeight = 21
        Me.grdReportTable.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdReportTable.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colReportNo, Me.colReportTableName, Me.colReportName, Me.colReportComment, Me.colReportTypeKbn})
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle24.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle24.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle24.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle24.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        DataGridViewCellStyle24.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle24.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdReportTable.DefaultCellStyle = DataGridViewCellStyle24
        Me.grdReportTable.Location = New System.Drawing.Point(5, 33)
        Me.grdReportTable.MultiSelect = False
        Me.grdReportTable.Name = "grdReportTable"
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle25.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        DataGridViewCellStyle25.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle25.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle25.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdReportTable.RowHeadersDefaultCellStyle = DataGridViewCellStyle25
        Me.grdReportTable.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grdReportTable.RowTemplate.Height = 21
        Me.grdReportTable.Size = New System.Drawing.Size(350, 317)
        Me.grdReportTable.TabIndex = 0
        '
        'colReportNo
        '
        Me.colReportNo.HeaderText = "項目No"
        Me.colReportNo.Name = "colReportNo"
        Me.colReportNo.Visible = False
        '
        'colReportTableName
        '
        DataGridViewCellStyle45.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colReportTableName.DefaultCellStyle = DataGridViewCellStyle45
        Me.colReportTableName.HeaderText = "ﾃｰﾌﾞﾙ"
        Me.colReportTableName.Name = "colReportTableName"
        Me.colReportTableName.ReadOnly = True
        Me.colReportTableName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colReportTableName.Width = 150
        '
        'colReportName
        '
        DataGridViewCellStyle86.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colReportName.DefaultCellStyle = DataGridViewCellStyle86
        Me.colReportName.HeaderText = "項目名"
        Me.colReportName.Name = "colReportName"
        Me.colReportName.ReadOnly = True
        Me.colReportName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colReportName.Width = 140
        '
        'colReportComment
        '
        DataGridViewCellStyle87.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colReportComment.DefaultCellStyle = DataGridViewCellStyle87
        Me.colReportComment.HeaderText = "ｺﾒﾝﾄ"
        Me.colReportComment.Name = "colReportComment"
        Me.colReportComment.ReadOnly = True
        Me.colReportComment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colReportComment.Width = 150
        '
        'colReportTypeKbn
        '
        Me.colReportTypeKbn.HeaderText = "型区分"
        Me.colReportTypeKbn.Name = "colReportTypeKbn"
        Me.colReportTypeKbn.Visible = False
        '
        'cmdExcelSave
        '
        Me.cmdExcelSave.Location = New System.Drawing.Point(843, 29)
        Me.cmdExcelSave.Name = "cmdExcelSave"
        Me.cmdExcelSave.Size = New System.Drawing.Size(80, 24)
        Me.cmdExcelSave.TabIndex = 13
        Me.cmdExcelSave.Text = "Excel保存"
        Me.cmdExcelSave.UseVisualStyleBackColor = True
        '
        'cmdEnd
        '
        Me.cmdEnd.Location = New System.Drawing.Point(924, 29)
        Me.cmdEnd.Name = "cmdEnd"
        Me.cmdEnd.Size = New System.Drawing.Size(80, 24)
        Me.cmdEnd.TabIndex = 14
        Me.cmdEnd.Text = "設定終了"
        Me.cmdEnd.UseVisualStyleBackColor = True
        '
        'mnuReportExcelGroup
        '
        Me.mnuReportExcelGroup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGroupFirst, Me.mnuGroupSum, Me.mnuGroupCount, Me.mnuGroupMax, Me.mnuGroupMin, Me.mnuGroupBar, Me.mnuGroupCancel})
        Me.mnuReportExcelGroup.Name = "mnuContext"
        Me.mnuReportExcelGroup.Size = New System.Drawing.Size(217, 142)
        '
        'mnuGroupFirst
        '
        Me.mnuGroupFirst.Checked = True
        Me.mnuGroupFirst.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuGroupFirst.Name = "mnuGroupFirst"
        Me.mnuGroupFirst.Size = New System.Drawing.Size(216, 22)
        Me.mnuGroupFirst.Text = "テーブル項目（標準）(&F)"
        '
        'mnuGroupSum
        '
        Me.mnuGroupSum.Name = "mnuGroupSum"
        Me.mnuGroupSum.Size = New System.Drawing.Size(216, 22)
        Me.mnuGroupSum.Text = "テーブル項目（合計）(&S)"
        '
        'mnuGroupCount
        '
        Me.mnuGroupCount.Name = "mnuGroupCount"
        Me.mnuGroupCount.Size = New System.Drawing.Size(216, 22)
        Me.mnuGroupCount.Text = "テーブル項目（件数）(&C)"
        '
        'mnuGroupMax
        '
        Me.mnuGroupMax.Name = "mnuGroupMax"
        Me.mnuGroupMax.Size = New System.Drawing.Size(216, 22)
        Me.mnuGroupMax.Text = "テーブル項目（最大）(&M)"
        '
        'mnuGroupMin
        '
        Me.mnuGroupMin.Name = "mnuGroupMin"
        Me.mnuGroupMin.Size = New System.Drawing.Size(216, 22)
        Me.mnuGroupMin.Text = "テーブル項目（最小）(&N)"
        '
        'mnuGroupBar
        '
        Me.mnuGroupBar.Name = "mnuGroupBar"
        Me.mnuGroupBar.Size = New System.Drawing.Size(213, 6)
        '
        'mnuGroupCancel
        '
        Me.mnuGroupCancel.Name = "mnuGroupCancel"
        Me.mnuGroupCancel.Size = New System.Drawing.Size(216, 22)
        Me.mnuGroupCancel.Text = "キャンセル(&X)"
        '
        'lblBlank
        '
        Me.lblBlank.AutoSize = True
        Me.lblBlank.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBlank.Location = New System.Drawing.Point(467, 132)
        Me.lblBlank.Name = "lblBlank"
        Me.lblBlank.Size = New System.Drawing.Size(63, 13)
        Me.lblBlank.TabIndex = 9
        Me.lblBlank.Text = "余白明細"
        '
        'grpBlank
        '
        Me.grpBlank.Controls.Add(Me.rdbBlank2)
        Me.grpBlank.Controls.Add(Me.lblBlankRow1)
        Me.grpBlank.Controls.Add(Me.lblBlankRow2)
        Me.grpBlank.Controls.Add(Me.txtBlankRow)
        Me.grpBlank.Controls.Add(Me.rdbBlank1)
        Me.grpBlank.Location = New System.Drawing.Point(545, 120)
        Me.grpBlank.Name = "grpBlank"
        Me.grpBlank.Size = New System.Drawing.Size(403, 31)
        Me.grpBlank.TabIndex = 10
        Me.grpBlank.TabStop = False
        '
        'rdbBlank2
        '
        Me.rdbBlank2.AutoSize = True
        Me.rdbBlank2.Location = New System.Drawing.Point(103, 9)
        Me.rdbBlank2.Name = "rdbBlank2"
        Me.rdbBlank2.Size = New System.Drawing.Size(81, 17)
        Me.rdbBlank2.TabIndex = 1
        Me.rdbBlank2.Text = "設定あり"
        Me.rdbBlank2.UseVisualStyleBackColor = True
        '
        'lblBlankRow1
        '
        Me.lblBlankRow1.AutoSize = True
        Me.lblBlankRow1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBlankRow1.Location = New System.Drawing.Point(188, 11)
        Me.lblBlankRow1.Name = "lblBlankRow1"
        Me.lblBlankRow1.Size = New System.Drawing.Size(140, 13)
        Me.lblBlankRow1.TabIndex = 2
        Me.lblBlankRow1.Text = "(ｸﾞﾙｰﾌﾟ毎の明細行数"
        '
        'lblBlankRow2
        '
        Me.lblBlankRow2.AutoSize = True
        Me.lblBlankRow2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBlankRow2.Location = New System.Drawing.Point(361, 11)
        Me.lblBlankRow2.Name = "lblBlankRow2"
        Me.lblBlankRow2.Size = New System.Drawing.Size(28, 13)
        Me.lblBlankRow2.TabIndex = 4
        Me.lblBlankRow2.Text = "行)"
        '
        'txtBlankRow
        '
        Me.txtBlankRow.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBlankRow.Location = New System.Drawing.Point(329, 8)
        Me.txtBlankRow.MaxLength = 3
        Me.txtBlankRow.Name = "txtBlankRow"
        Me.txtBlankRow.Size = New System.Drawing.Size(30, 20)
        Me.txtBlankRow.TabIndex = 3
        Me.txtBlankRow.Text = "999"
        Me.txtBlankRow.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'rdbBlank1
        '
        Me.rdbBlank1.AutoSize = True
        Me.rdbBlank1.Location = New System.Drawing.Point(11, 9)
        Me.rdbBlank1.Name = "rdbBlank1"
        Me.rdbBlank1.Size = New System.Drawing.Size(81, 17)
        Me.rdbBlank1.TabIndex = 0
        Me.rdbBlank1.Text = "設定なし"
        Me.rdbBlank1.UseVisualStyleBackColor = True
        '
        'grpPage
        '
        Me.grpPage.Controls.Add(Me.rdbPage2)
        Me.grpPage.Controls.Add(Me.lblPageRow1)
        Me.grpPage.Controls.Add(Me.lblPageRow2)
        Me.grpPage.Controls.Add(Me.txtPageRow)
        Me.grpPage.Controls.Add(Me.rdbPage1)
        Me.grpPage.Location = New System.Drawing.Point(545, 151)
        Me.grpPage.Name = "grpPage"
        Me.grpPage.Size = New System.Drawing.Size(403, 31)
        Me.grpPage.TabIndex = 12
        Me.grpPage.TabStop = False
        '
        'rdbPage2
        '
        Me.rdbPage2.AutoSize = True
        Me.rdbPage2.Location = New System.Drawing.Point(103, 9)
        Me.rdbPage2.Name = "rdbPage2"
        Me.rdbPage2.Size = New System.Drawing.Size(81, 17)
        Me.rdbPage2.TabIndex = 1
        Me.rdbPage2.Text = "設定あり"
        Me.rdbPage2.UseVisualStyleBackColor = True
        '
        'lblPageRow1
        '
        Me.lblPageRow1.AutoSize = True
        Me.lblPageRow1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPageRow1.Location = New System.Drawing.Point(188, 11)
        Me.lblPageRow1.Name = "lblPageRow1"
        Me.lblPageRow1.Size = New System.Drawing.Size(140, 13)
        Me.lblPageRow1.TabIndex = 2
        Me.lblPageRow1.Text = "(1ﾍﾟｰｼﾞ毎の明細行数"
        '
        'lblPageRow2
        '
        Me.lblPageRow2.AutoSize = True
        Me.lblPageRow2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPageRow2.Location = New System.Drawing.Point(361, 11)
        Me.lblPageRow2.Name = "lblPageRow2"
        Me.lblPageRow2.Size = New System.Drawing.Size(28, 13)
        Me.lblPageRow2.TabIndex = 4
        Me.lblPageRow2.Text = "行)"
        '
        'txtPageRow
        '
        Me.txtPageRow.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPageRow.Location = New System.Drawing.Point(329, 8)
        Me.txtPageRow.MaxLength = 3
        Me.txtPageRow.Name = "txtPageRow"
        Me.txtPageRow.Size = New System.Drawing.Size(30, 20)
        Me.txtPageRow.TabIndex = 3
        Me.txtPageRow.Text = "999"
        Me.txtPageRow.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'rdbPage1
        '
        Me.rdbPage1.AutoSize = True
        Me.rdbPage1.Location = New System.Drawing.Point(11, 9)
        Me.rdbPage1.Name = "rdbPage1"
        Me.rdbPage1.Size = New System.Drawing.Size(81, 17)
        Me.rdbPage1.TabIndex = 0
        Me.rdbPage1.Text = "設定なし"
        Me.rdbPage1.UseVisualStyleBackColor = True
        '
        'lblPage
        '
        Me.lblPage.AutoSize = True
        Me.lblPage.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPage.Location = New System.Drawing.Point(467, 163)
        Me.lblPage.Name = "lblPage"
        Me.lblPage.Size = New System.Drawing.Size(77, 13)
        Me.lblPage.TabIndex = 11
        Me.lblPage.Text = "ﾍﾟｰｼﾞﾍｯﾀﾞｰ"
        '
        'mnuJokenValue
        '
        Me.mnuJokenValue.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuJokenFix, Me.mnuJokenParameter, Me.mnuJokenParameterOptional, Me.mnuJokenBar, Me.mnuJokenCancel})
        Me.mnuJokenValue.Name = "mnuJokenValue"
        Me.mnuJokenValue.Size = New System.Drawing.Size(264, 98)
        '
        'mnuJokenFix
        '
        Me.mnuJokenFix.Checked = True
        Me.mnuJokenFix.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuJokenFix.Name = "mnuJokenFix"
        Me.mnuJokenFix.Size = New System.Drawing.Size(263, 22)
        Me.mnuJokenFix.Text = "固定条件(&F)"
        '
        'mnuJokenParameter
        '
        Me.mnuJokenParameter.Name = "mnuJokenParameter"
        Me.mnuJokenParameter.Size = New System.Drawing.Size(263, 22)
        Me.mnuJokenParameter.Text = "パラメーター条件（必須入力）(&P)"
        '
        'mnuJokenParameterOptional
        '
        Me.mnuJokenParameterOptional.Name = "mnuJokenParameterOptional"
        Me.mnuJokenParameterOptional.Size = New System.Drawing.Size(263, 22)
        Me.mnuJokenParameterOptional.Text = "パラメーター条件（任意入力）(&O)"
        '
        'mnuJokenBar
        '
        Me.mnuJokenBar.Name = "mnuJokenBar"
        Me.mnuJokenBar.Size = New System.Drawing.Size(260, 6)
        '
        'mnuJokenCancel
        '
        Me.mnuJokenCancel.Name = "mnuJokenCancel"
        Me.mnuJokenCancel.Size = New System.Drawing.Size(263, 22)
        Me.mnuJokenCancel.Text = "キャンセル(&X)"
        '
        'grpNoData
        '
        Me.grpNoData.Controls.Add(Me.rdbNoData2)
        Me.grpNoData.Controls.Add(Me.rdbNoData1)
        Me.grpNoData.Location = New System.Drawing.Point(545, 89)
        Me.grpNoData.Name = "grpNoData"
        Me.grpNoData.Size = New System.Drawing.Size(277, 31)
        Me.grpNoData.TabIndex = 8
        Me.grpNoData.TabStop = False
        '
        'rdbNoData2
        '
        Me.rdbNoData2.AutoSize = True
        Me.rdbNoData2.Location = New System.Drawing.Point(187, 9)
        Me.rdbNoData2.Name = "rdbNoData2"
        Me.rdbNoData2.Size = New System.Drawing.Size(81, 17)
        Me.rdbNoData2.TabIndex = 1
        Me.rdbNoData2.Text = "処理続行"
        Me.rdbNoData2.UseVisualStyleBackColor = True
        '
        'rdbNoData1
        '
        Me.rdbNoData1.AutoSize = True
        Me.rdbNoData1.Location = New System.Drawing.Point(11, 9)
        Me.rdbNoData1.Name = "rdbNoData1"
        Me.rdbNoData1.Size = New System.Drawing.Size(172, 17)
        Me.rdbNoData1.TabIndex = 0
        Me.rdbNoData1.Text = "処理中断 (ﾒｯｾｰｼﾞ表示)"
        Me.rdbNoData1.UseVisualStyleBackColor = True
        '
        'lblNoData
        '
        Me.lblNoData.AutoSize = True
        Me.lblNoData.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNoData.Location = New System.Drawing.Point(467, 100)
        Me.lblNoData.Name = "lblNoData"
        Me.lblNoData.Size = New System.Drawing.Size(63, 13)
        Me.lblNoData.TabIndex = 7
        Me.lblNoData.Text = "ﾃﾞｰﾀなし"
        '
        'mnuReportExcelInput
        '
        Me.mnuReportExcelInput.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuInputFix, Me.mnuInput, Me.mnuInputTable, Me.mnuInputCalculate, Me.mnuInputBar, Me.mnuInputCancel})
        Me.mnuReportExcelInput.Name = "mnuReportExcelInput"
        Me.mnuReportExcelInput.Size = New System.Drawing.Size(167, 120)
        '
        'mnuInputFix
        '
        Me.mnuInputFix.Name = "mnuInputFix"
        Me.mnuInputFix.Size = New System.Drawing.Size(166, 22)
        Me.mnuInputFix.Text = "固定項目(&F)"
        '
        'mnuInput
        '
        Me.mnuInput.Name = "mnuInput"
        Me.mnuInput.Size = New System.Drawing.Size(166, 22)
        Me.mnuInput.Text = "入力項目(&I)"
        '
        'mnuInputTable
        '
        Me.mnuInputTable.Name = "mnuInputTable"
        Me.mnuInputTable.Size = New System.Drawing.Size(166, 22)
        Me.mnuInputTable.Text = "テーブル項目(&T)"
        '
        'mnuInputCalculate
        '
        Me.mnuInputCalculate.Name = "mnuInputCalculate"
        Me.mnuInputCalculate.Size = New System.Drawing.Size(166, 22)
        Me.mnuInputCalculate.Text = "計算式(&C)"
        '
        'mnuInputBar
        '
        Me.mnuInputBar.Name = "mnuInputBar"
        Me.mnuInputBar.Size = New System.Drawing.Size(163, 6)
        '
        'mnuInputCancel
        '
        Me.mnuInputCancel.Name = "mnuInputCancel"
        Me.mnuInputCancel.Size = New System.Drawing.Size(166, 22)
        Me.mnuInputCancel.Text = "キャンセル(&X)"
        '
        'EXRMT010Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 703)
        Me.Controls.Add(Me.grpOutput)
        Me.Controls.Add(Me.grpNoData)
        Me.Controls.Add(Me.grpBlank)
        Me.Controls.Add(Me.grpPage)
        Me.Controls.Add(Me.lblNoData)
        Me.Controls.Add(Me.lblPage)
        Me.Controls.Add(Me.lblBlank)
        Me.Controls.Add(Me.cmdEnd)
        Me.Controls.Add(Me.cmdExcelSave)
        Me.Controls.Add(Me.tabTableInfo)
        Me.Controls.Add(Me.grpConnectInfo)
        Me.Controls.Add(Me.mnuMenu)
        Me.Controls.Add(Me.lblOutput)
        Me.Controls.Add(Me.cmdTemplatePathHelp)
        Me.Controls.Add(Me.lblTemplatePath)
        Me.Controls.Add(Me.lblTemplatePathTitle)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyPreview = True
        Me.Name = "EXRMT010Form"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Excel帳票設定"
        Me.mnuMenu.ResumeLayout(False)
        Me.mnuMenu.PerformLayout()
        Me.grpOutput.ResumeLayout(False)
        Me.grpOutput.PerformLayout()
        Me.grpConnectInfo.ResumeLayout(False)
        Me.grpConnectInfo.PerformLayout()
        Me.tabTableInfo.ResumeLayout(False)
        Me.tabMain.ResumeLayout(False)
        Me.tabMain.PerformLayout()
        CType(Me.grdMainTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSub1.ResumeLayout(False)
        Me.tabSub1.PerformLayout()
        CType(Me.grdSub1List, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdSub1Table, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdSub1MainTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSub2.ResumeLayout(False)
        Me.tabSub2.PerformLayout()
        CType(Me.grdSub2List, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdSub2Table, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdSub2Sub1Table, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabView.ResumeLayout(False)
        Me.tabView.PerformLayout()
        CType(Me.grdView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabReport.ResumeLayout(False)
        Me.tabReport.PerformLayout()
        CType(Me.grdReportExcel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdReportTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuReportExcelGroup.ResumeLayout(False)
        Me.grpBlank.ResumeLayout(False)
        Me.grpBlank.PerformLayout()
        Me.grpPage.ResumeLayout(False)
        Me.grpPage.PerformLayout()
        Me.mnuJokenValue.ResumeLayout(False)
        Me.grpNoData.ResumeLayout(False)
        Me.grpNoData.PerformLayout()
        Me.mnuReportExcelInput.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
