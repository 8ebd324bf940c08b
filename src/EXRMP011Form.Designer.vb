<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EXRMP011Form
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.txtNaiyo = New System.Windows.Forms.TextBox()
        Me.cboGroupName = New System.Windows.Forms.ComboBox()
        Me.lblGroupName = New System.Windows.Forms.Label()
        Me.grdList = New ExcelReportMaker.DataGridViewEx()
        Me.colWord = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSelectKbn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colColor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.grdList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(440, 140)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 24)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "ｷｬﾝｾﾙ"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(354, 140)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 24)
        Me.cmdOk.TabIndex = 1
        Me.cmdOk.Text = "確 定"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'txtNaiyo
        '
        Me.txtNaiyo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNaiyo.Location = New System.Drawing.Point(4, 4)
        Me.txtNaiyo.Multiline = True
        Me.txtNaiyo.Name = "txtNaiyo"
        Me.txtNaiyo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNaiyo.Size = New System.Drawing.Size(516, 130)
        Me.txtNaiyo.TabIndex = 0
        '
        'cboGroupName
        '
        Me.cboGroupName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGroupName.FormattingEnabled = True
        Me.cboGroupName.Location = New System.Drawing.Point(101, 193)
        Me.cboGroupName.Name = "cboGroupName"
        Me.cboGroupName.Size = New System.Drawing.Size(333, 21)
        Me.cboGroupName.TabIndex = 4
        '
        'lblGroupName
        '
        Me.lblGroupName.AutoSize = True
        Me.lblGroupName.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGroupName.Location = New System.Drawing.Point(8, 197)
        Me.lblGroupName.Name = "lblGroupName"
        Me.lblGroupName.Size = New System.Drawing.Size(91, 13)
        Me.lblGroupName.TabIndex = 3
        Me.lblGroupName.Text = "定型文ｸﾞﾙｰﾌﾟ"
        '
        'grdList
        '
        Me.grdList.AllowUserToAddRows = False
        Me.grdList.AllowUserToDeleteRows = False
        Me.grdList.AllowUserToResizeRows = False
        Me.grdList.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.grdList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdList.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grdList.ColumnHeadersHeight = 21
        Me.grdList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colWord, Me.colSelectKbn, Me.colColor})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdList.DefaultCellStyle = DataGridViewCellStyle2
        Me.grdList.Location = New System.Drawing.Point(4, 220)
        Me.grdList.MultiSelect = False
        Me.grdList.Name = "grdList"
        Me.grdList.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer))
        DataGridViewCellStyle3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdList.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.grdList.RowHeadersVisible = False
        Me.grdList.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grdList.RowTemplate.Height = 21
        Me.grdList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdList.Size = New System.Drawing.Size(516, 338)
        Me.grdList.StandardTab = True
        Me.grdList.TabIndex = 5
        '
        'colWord
        '
        Me.colWord.HeaderText = "定型文"
        Me.colWord.Name = "colWord"
        Me.colWord.ReadOnly = True
        Me.colWord.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colWord.Width = 495
        '
        'colSelectKbn
        '
        Me.colSelectKbn.HeaderText = "選択区分"
        Me.colSelectKbn.Name = "colSelectKbn"
        Me.colSelectKbn.ReadOnly = True
        Me.colSelectKbn.Visible = False
        '
        'colColor
        '
        Me.colColor.HeaderText = "文字色"
        Me.colColor.Name = "colColor"
        Me.colColor.ReadOnly = True
        Me.colColor.Visible = False
        '
        'EXRMP011Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(532, 571)
        Me.Controls.Add(Me.lblGroupName)
        Me.Controls.Add(Me.grdList)
        Me.Controls.Add(Me.cboGroupName)
        Me.Controls.Add(Me.txtNaiyo)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EXRMP011Form"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "入力項目編集"
        CType(Me.grdList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents txtNaiyo As System.Windows.Forms.TextBox
    Friend WithEvents cboGroupName As System.Windows.Forms.ComboBox
    Friend WithEvents grdList As ExcelReportMaker.DataGridViewEx
    Friend WithEvents lblGroupName As System.Windows.Forms.Label
    Friend WithEvents colWord As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSelectKbn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colColor As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
