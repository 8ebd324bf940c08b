<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EXRMP010Form
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EXRMP010Form))
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.mnuMenu = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOutput = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEnd = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTool = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSetting = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWord = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOption = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLicense = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuVersion = New System.Windows.Forms.ToolStripMenuItem
        Me.ilsImage = New System.Windows.Forms.ImageList(Me.components)
        Me.spcMainContainer = New System.Windows.Forms.SplitContainer
        Me.trvTemplateList = New System.Windows.Forms.TreeView
        Me.mnuTemplateList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuTemplateRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTemplateBar = New System.Windows.Forms.ToolStripSeparator
        Me.mnuTemplateCancel = New System.Windows.Forms.ToolStripMenuItem
        Me.spcRightContainer = New System.Windows.Forms.SplitContainer
        Me.cmdEnd = New System.Windows.Forms.Button
        Me.cmdOutput = New System.Windows.Forms.Button
        Me.lblTemplateFile = New System.Windows.Forms.Label
        Me.mnuOutputList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuOutputOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOutputDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOutputAllDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOutputBar1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuOutputRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOutputBar2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuOutputCancel = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNaiyo = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuNaiyoEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNaiyoBar = New System.Windows.Forms.ToolStripSeparator
        Me.mnuNaiyoCancel = New System.Windows.Forms.ToolStripMenuItem
        Me.grdList = New ExcelReportMaker.DataGridViewEx
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colNaiyo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colJokenName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colJokenTypeKbn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colInputRowIndex = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdOutputList = New ExcelReportMaker.DataGridViewEx
        Me.colOutputFileName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colOutputComputerName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colOutputUpdate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colOutputFilePath = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.mnuMenu.SuspendLayout()
        Me.spcMainContainer.Panel1.SuspendLayout()
        Me.spcMainContainer.Panel2.SuspendLayout()
        Me.spcMainContainer.SuspendLayout()
        Me.mnuTemplateList.SuspendLayout()
        Me.spcRightContainer.Panel1.SuspendLayout()
        Me.spcRightContainer.Panel2.SuspendLayout()
        Me.spcRightContainer.SuspendLayout()
        Me.mnuOutputList.SuspendLayout()
        Me.mnuNaiyo.SuspendLayout()
        CType(Me.grdList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdOutputList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuMenu
        '
        Me.mnuMenu.BackColor = System.Drawing.SystemColors.Control
        Me.mnuMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuTool, Me.mnuHelp})
        Me.mnuMenu.Location = New System.Drawing.Point(0, 0)
        Me.mnuMenu.Name = "mnuMenu"
        Me.mnuMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.mnuMenu.Size = New System.Drawing.Size(1016, 26)
        Me.mnuMenu.TabIndex = 0
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOutput, Me.mnuEnd})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(85, 22)
        Me.mnuFile.Text = "ファイル(&F)"
        '
        'mnuOutput
        '
        Me.mnuOutput.Name = "mnuOutput"
        Me.mnuOutput.Size = New System.Drawing.Size(143, 22)
        Me.mnuOutput.Text = "帳票出力(&O)"
        '
        'mnuEnd
        '
        Me.mnuEnd.Name = "mnuEnd"
        Me.mnuEnd.Size = New System.Drawing.Size(143, 22)
        Me.mnuEnd.Text = "終了(&X)"
        '
        'mnuTool
        '
        Me.mnuTool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSetting, Me.mnuWord, Me.mnuOption})
        Me.mnuTool.Name = "mnuTool"
        Me.mnuTool.Size = New System.Drawing.Size(74, 22)
        Me.mnuTool.Text = "ツール(&T)"
        '
        'mnuSetting
        '
        Me.mnuSetting.Name = "mnuSetting"
        Me.mnuSetting.Size = New System.Drawing.Size(170, 22)
        Me.mnuSetting.Text = "帳票設定(&S)..."
        '
        'mnuWord
        '
        Me.mnuWord.Name = "mnuWord"
        Me.mnuWord.Size = New System.Drawing.Size(170, 22)
        Me.mnuWord.Text = "定型文登録(&W)..."
        '
        'mnuOption
        '
        Me.mnuOption.Name = "mnuOption"
        Me.mnuOption.Size = New System.Drawing.Size(170, 22)
        Me.mnuOption.Text = "オプション(&O)..."
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLicense, Me.mnuVersion})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(75, 22)
        Me.mnuHelp.Text = "ヘルプ(&H)"
        '
        'mnuLicense
        '
        Me.mnuLicense.Name = "mnuLicense"
        Me.mnuLicense.Size = New System.Drawing.Size(190, 22)
        Me.mnuLicense.Text = "ライセンス認証(&L)..."
        '
        'mnuVersion
        '
        Me.mnuVersion.Name = "mnuVersion"
        Me.mnuVersion.Size = New System.Drawing.Size(190, 22)
        Me.mnuVersion.Text = "バージョン情報(&V)..."
        '
        'ilsImage
        '
        Me.ilsImage.ImageStream = CType(resources.GetObject("ilsImage.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilsImage.TransparentColor = System.Drawing.Color.Transparent
        Me.ilsImage.Images.SetKeyName(0, "imgClose16")
        Me.ilsImage.Images.SetKeyName(1, "imgOpen16")
        Me.ilsImage.Images.SetKeyName(2, "imgExcel16")
        Me.ilsImage.Images.SetKeyName(3, "imgClose256")
        Me.ilsImage.Images.SetKeyName(4, "imgOpen256")
        Me.ilsImage.Images.SetKeyName(5, "imgExcel256")
        '
        'spcMainContainer
        '
        Me.spcMainContainer.Location = New System.Drawing.Point(5, 29)
        Me.spcMainContainer.Name = "spcMainContainer"
        '
        'spcMainContainer.Panel1
        '
        Me.spcMainContainer.Panel1.Controls.Add(Me.trvTemplateList)
        '
        'spcMainContainer.Panel2
        '
        Me.spcMainContainer.Panel2.Controls.Add(Me.spcRightContainer)
        Me.spcMainContainer.Size = New System.Drawing.Size(996, 662)
        Me.spcMainContainer.SplitterDistance = 231
        Me.spcMainContainer.TabIndex = 1
        '
        'trvTemplateList
        '
        Me.trvTemplateList.ContextMenuStrip = Me.mnuTemplateList
        Me.trvTemplateList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvTemplateList.HideSelection = False
        Me.trvTemplateList.ImageIndex = 0
        Me.trvTemplateList.ImageList = Me.ilsImage
        Me.trvTemplateList.Location = New System.Drawing.Point(0, 0)
        Me.trvTemplateList.Name = "trvTemplateList"
        Me.trvTemplateList.SelectedImageIndex = 0
        Me.trvTemplateList.Size = New System.Drawing.Size(231, 662)
        Me.trvTemplateList.TabIndex = 0
        '
        'mnuTemplateList
        '
        Me.mnuTemplateList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTemplateRefresh, Me.mnuTemplateBar, Me.mnuTemplateCancel})
        Me.mnuTemplateList.Name = "mnuTemplateList"
        Me.mnuTemplateList.Size = New System.Drawing.Size(191, 54)
        '
        'mnuTemplateRefresh
        '
        Me.mnuTemplateRefresh.Name = "mnuTemplateRefresh"
        Me.mnuTemplateRefresh.Size = New System.Drawing.Size(190, 22)
        Me.mnuTemplateRefresh.Text = "最新の情報に更新(&R)"
        '
        'mnuTemplateBar
        '
        Me.mnuTemplateBar.Name = "mnuTemplateBar"
        Me.mnuTemplateBar.Size = New System.Drawing.Size(187, 6)
        '
        'mnuTemplateCancel
        '
        Me.mnuTemplateCancel.Name = "mnuTemplateCancel"
        Me.mnuTemplateCancel.Size = New System.Drawing.Size(190, 22)
        Me.mnuTemplateCancel.Text = "キャンセル(&X)"
        '
        'spcRightContainer
        '
        Me.spcRightContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spcRightContainer.Location = New System.Drawing.Point(0, 0)
        Me.spcRightContainer.Name = "spcRightContainer"
        Me.spcRightContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spcRightContainer.Panel1
        '
        Me.spcRightContainer.Panel1.Controls.Add(Me.cmdEnd)
        Me.spcRightContainer.Panel1.Controls.Add(Me.cmdOutput)
        Me.spcRightContainer.Panel1.Controls.Add(Me.grdList)
        Me.spcRightContainer.Panel1.Controls.Add(Me.lblTemplateFile)
        '
        'spcRightContainer.Panel2
        '
        Me.spcRightContainer.Panel2.Controls.Add(Me.grdOutputList)
        Me.spcRightContainer.Size = New System.Drawing.Size(761, 662)
        Me.spcRightContainer.SplitterDistance = 425
        Me.spcRightContainer.TabIndex = 11
        '
        'cmdEnd
        '
        Me.cmdEnd.Location = New System.Drawing.Point(682, -1)
        Me.cmdEnd.Name = "cmdEnd"
        Me.cmdEnd.Size = New System.Drawing.Size(80, 24)
        Me.cmdEnd.TabIndex = 2
        Me.cmdEnd.Text = "終 了"
        Me.cmdEnd.UseVisualStyleBackColor = True
        '
        'cmdOutput
        '
        Me.cmdOutput.Location = New System.Drawing.Point(601, -1)
        Me.cmdOutput.Name = "cmdOutput"
        Me.cmdOutput.Size = New System.Drawing.Size(80, 24)
        Me.cmdOutput.TabIndex = 1
        Me.cmdOutput.Text = "帳票出力"
        Me.cmdOutput.UseVisualStyleBackColor = True
        '
        'lblTemplateFile
        '
        Me.lblTemplateFile.AutoEllipsis = True
        Me.lblTemplateFile.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTemplateFile.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTemplateFile.Location = New System.Drawing.Point(0, 0)
        Me.lblTemplateFile.Name = "lblTemplateFile"
        Me.lblTemplateFile.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.lblTemplateFile.Size = New System.Drawing.Size(599, 20)
        Me.lblTemplateFile.TabIndex = 0
        Me.lblTemplateFile.Text = "XXXXXXXX10XXXXXXXX20XXXXXXXX30XXXXXXXX40XXXXXXXX50XXXXXXXX60XXXXXXXX70XXXXXXXX80" & _
            ""
        '
        'mnuOutputList
        '
        Me.mnuOutputList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOutputOpen, Me.mnuOutputDelete, Me.mnuOutputAllDelete, Me.mnuOutputBar1, Me.mnuOutputRefresh, Me.mnuOutputBar2, Me.mnuOutputCancel})
        Me.mnuOutputList.Name = "mnuOutputList"
        Me.mnuOutputList.Size = New System.Drawing.Size(191, 126)
        '
        'mnuOutputOpen
        '
        Me.mnuOutputOpen.Name = "mnuOutputOpen"
        Me.mnuOutputOpen.Size = New System.Drawing.Size(190, 22)
        Me.mnuOutputOpen.Text = "開く(&O)"
        '
        'mnuOutputDelete
        '
        Me.mnuOutputDelete.Name = "mnuOutputDelete"
        Me.mnuOutputDelete.Size = New System.Drawing.Size(190, 22)
        Me.mnuOutputDelete.Text = "削除(&D)"
        '
        'mnuOutputAllDelete
        '
        Me.mnuOutputAllDelete.Name = "mnuOutputAllDelete"
        Me.mnuOutputAllDelete.Size = New System.Drawing.Size(190, 22)
        Me.mnuOutputAllDelete.Text = "全ファイル削除(&A)"
        '
        'mnuOutputBar1
        '
        Me.mnuOutputBar1.Name = "mnuOutputBar1"
        Me.mnuOutputBar1.Size = New System.Drawing.Size(187, 6)
        '
        'mnuOutputRefresh
        '
        Me.mnuOutputRefresh.Name = "mnuOutputRefresh"
        Me.mnuOutputRefresh.Size = New System.Drawing.Size(190, 22)
        Me.mnuOutputRefresh.Text = "最新の情報に更新(&R)"
        '
        'mnuOutputBar2
        '
        Me.mnuOutputBar2.Name = "mnuOutputBar2"
        Me.mnuOutputBar2.Size = New System.Drawing.Size(187, 6)
        '
        'mnuOutputCancel
        '
        Me.mnuOutputCancel.Name = "mnuOutputCancel"
        Me.mnuOutputCancel.Size = New System.Drawing.Size(190, 22)
        Me.mnuOutputCancel.Text = "キャンセル(&X)"
        '
        'mnuNaiyo
        '
        Me.mnuNaiyo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNaiyoEdit, Me.mnuNaiyoBar, Me.mnuNaiyoCancel})
        Me.mnuNaiyo.Name = "mnuNaiyo"
        Me.mnuNaiyo.Size = New System.Drawing.Size(155, 54)
        '
        'mnuNaiyoEdit
        '
        Me.mnuNaiyoEdit.Name = "mnuNaiyoEdit"
        Me.mnuNaiyoEdit.Size = New System.Drawing.Size(154, 22)
        Me.mnuNaiyoEdit.Text = "編集(&E)..."
        '
        'mnuNaiyoBar
        '
        Me.mnuNaiyoBar.Name = "mnuNaiyoBar"
        Me.mnuNaiyoBar.Size = New System.Drawing.Size(151, 6)
        '
        'mnuNaiyoCancel
        '
        Me.mnuNaiyoCancel.Name = "mnuNaiyoCancel"
        Me.mnuNaiyoCancel.Size = New System.Drawing.Size(154, 22)
        Me.mnuNaiyoCancel.Text = "キャンセル(&X)"
        '
        'grdList
        '
        Me.grdList.AllowUserToAddRows = False
        Me.grdList.AllowUserToDeleteRows = False
        Me.grdList.AllowUserToResizeRows = False
        Me.grdList.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.grdList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdList.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        DataGridViewCellStyle7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.grdList.ColumnHeadersHeight = 21
        Me.grdList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colName, Me.colNaiyo, Me.colJokenName, Me.colJokenTypeKbn, Me.colInputRowIndex})
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdList.DefaultCellStyle = DataGridViewCellStyle8
        Me.grdList.Location = New System.Drawing.Point(0, 23)
        Me.grdList.Name = "grdList"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        DataGridViewCellStyle9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdList.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.grdList.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grdList.RowTemplate.Height = 21
        Me.grdList.Size = New System.Drawing.Size(761, 400)
        Me.grdList.TabIndex = 3
        '
        'colName
        '
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colName.DefaultCellStyle = DataGridViewCellStyle4
        Me.colName.HeaderText = "項目"
        Me.colName.Name = "colName"
        Me.colName.ReadOnly = True
        Me.colName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colName.Width = 250
        '
        'colNaiyo
        '
        Me.colNaiyo.HeaderText = "内容"
        Me.colNaiyo.Name = "colNaiyo"
        Me.colNaiyo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colNaiyo.Width = 450
        '
        'colJokenName
        '
        Me.colJokenName.HeaderText = "条件項目名"
        Me.colJokenName.Name = "colJokenName"
        Me.colJokenName.Visible = False
        '
        'colJokenTypeKbn
        '
        Me.colJokenTypeKbn.HeaderText = "条件型区分"
        Me.colJokenTypeKbn.Name = "colJokenTypeKbn"
        Me.colJokenTypeKbn.Visible = False
        '
        'colInputRowIndex
        '
        Me.colInputRowIndex.HeaderText = "入力項目行インデックス"
        Me.colInputRowIndex.Name = "colInputRowIndex"
        Me.colInputRowIndex.Visible = False
        '
        'grdOutputList
        '
        Me.grdOutputList.AllowUserToAddRows = False
        Me.grdOutputList.AllowUserToDeleteRows = False
        Me.grdOutputList.AllowUserToResizeRows = False
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.grdOutputList.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle10
        Me.grdOutputList.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.grdOutputList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdOutputList.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        DataGridViewCellStyle11.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdOutputList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.grdOutputList.ColumnHeadersHeight = 21
        Me.grdOutputList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdOutputList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colOutputFileName, Me.colOutputComputerName, Me.colOutputUpdate, Me.colOutputFilePath})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdOutputList.DefaultCellStyle = DataGridViewCellStyle2
        Me.grdOutputList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdOutputList.Location = New System.Drawing.Point(0, 0)
        Me.grdOutputList.MultiSelect = False
        Me.grdOutputList.Name = "grdOutputList"
        Me.grdOutputList.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        DataGridViewCellStyle3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdOutputList.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.grdOutputList.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grdOutputList.RowTemplate.Height = 21
        Me.grdOutputList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdOutputList.Size = New System.Drawing.Size(761, 233)
        Me.grdOutputList.StandardTab = True
        Me.grdOutputList.TabIndex = 0
        '
        'colOutputFileName
        '
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colOutputFileName.DefaultCellStyle = DataGridViewCellStyle12
        Me.colOutputFileName.HeaderText = "ﾌｧｲﾙ名"
        Me.colOutputFileName.Name = "colOutputFileName"
        Me.colOutputFileName.ReadOnly = True
        Me.colOutputFileName.Width = 400
        '
        'colOutputComputerName
        '
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colOutputComputerName.DefaultCellStyle = DataGridViewCellStyle1
        Me.colOutputComputerName.HeaderText = "出力端末名"
        Me.colOutputComputerName.Name = "colOutputComputerName"
        Me.colOutputComputerName.ReadOnly = True
        Me.colOutputComputerName.Width = 150
        '
        'colOutputUpdate
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.colOutputUpdate.DefaultCellStyle = DataGridViewCellStyle5
        Me.colOutputUpdate.HeaderText = "更新日時"
        Me.colOutputUpdate.Name = "colOutputUpdate"
        Me.colOutputUpdate.ReadOnly = True
        Me.colOutputUpdate.Width = 150
        '
        'colOutputFilePath
        '
        Me.colOutputFilePath.HeaderText = "ﾌｧｲﾙﾊﾟｽ"
        Me.colOutputFilePath.Name = "colOutputFilePath"
        Me.colOutputFilePath.ReadOnly = True
        Me.colOutputFilePath.Visible = False
        '
        'EXRMP010Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 703)
        Me.Controls.Add(Me.mnuMenu)
        Me.Controls.Add(Me.spcMainContainer)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyPreview = True
        Me.Name = "EXRMP010Form"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Excel帳票出力"
        Me.mnuMenu.ResumeLayout(False)
        Me.mnuMenu.PerformLayout()
        Me.spcMainContainer.Panel1.ResumeLayout(False)
        Me.spcMainContainer.Panel2.ResumeLayout(False)
        Me.spcMainContainer.ResumeLayout(False)
        Me.mnuTemplateList.ResumeLayout(False)
        Me.spcRightContainer.Panel1.ResumeLayout(False)
        Me.spcRightContainer.Panel2.ResumeLayout(False)
        Me.spcRightContainer.ResumeLayout(False)
        Me.mnuOutputList.ResumeLayout(False)
        Me.mnuNaiyo.ResumeLayout(False)
        CType(Me.grdList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdOutputList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEnd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ilsImage As System.Windows.Forms.ImageList
    Friend WithEvents spcMainContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents trvTemplateList As System.Windows.Forms.TreeView
    Friend WithEvents spcRightContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents grdList As ExcelReportMaker.DataGridViewEx
    Friend WithEvents lblTemplateFile As System.Windows.Forms.Label
    Friend WithEvents grdOutputList As ExcelReportMaker.DataGridViewEx
    Friend WithEvents cmdEnd As System.Windows.Forms.Button
    Friend WithEvents cmdOutput As System.Windows.Forms.Button
    Friend WithEvents mnuOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTemplateList As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuTemplateRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTemplateBar As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuTemplateCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOutputList As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuOutputOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOutputDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOutputAllDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOutputBar1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuOutputRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOutputBar2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuOutputCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWord As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNaiyo As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuNaiyoEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNaiyoBar As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuNaiyoCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colOutputFileName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOutputComputerName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOutputUpdate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOutputFilePath As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLicense As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVersion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNaiyo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colJokenName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colJokenTypeKbn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colInputRowIndex As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
