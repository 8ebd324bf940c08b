<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EXRMT022Form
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
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.txtWord = New System.Windows.Forms.TextBox()
        Me.grpSelectKbn = New System.Windows.Forms.GroupBox()
        Me.rdbSelectKbn2 = New System.Windows.Forms.RadioButton()
        Me.rdbSelectKbn1 = New System.Windows.Forms.RadioButton()
        Me.lblSelectKbn = New System.Windows.Forms.Label()
        Me.lblColorTitle = New System.Windows.Forms.Label()
        Me.lblColor = New System.Windows.Forms.Label()
        Me.cmdColorHelp = New System.Windows.Forms.Button()
        Me.grpSelectKbn.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(500, 182)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 24)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "ｷｬﾝｾﾙ"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(414, 182)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 24)
        Me.cmdOk.TabIndex = 6
        Me.cmdOk.Text = "O K"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'txtWord
        '
        Me.txtWord.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtWord.Location = New System.Drawing.Point(4, 4)
        Me.txtWord.Multiline = True
        Me.txtWord.Name = "txtWord"
        Me.txtWord.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtWord.Size = New System.Drawing.Size(576, 130)
        Me.txtWord.TabIndex = 0
        '
        'grpSelectKbn
        '
        Me.grpSelectKbn.Controls.Add(Me.rdbSelectKbn2)
        Me.grpSelectKbn.Controls.Add(Me.rdbSelectKbn1)
        Me.grpSelectKbn.Location = New System.Drawing.Point(82, 134)
        Me.grpSelectKbn.Name = "grpSelectKbn"
        Me.grpSelectKbn.Size = New System.Drawing.Size(205, 31)
        Me.grpSelectKbn.TabIndex = 2
        Me.grpSelectKbn.TabStop = False
        '
        'rdbSelectKbn2
        '
        Me.rdbSelectKbn2.AutoSize = True
        Me.rdbSelectKbn2.Location = New System.Drawing.Point(105, 9)
        Me.rdbSelectKbn2.Name = "rdbSelectKbn2"
        Me.rdbSelectKbn2.Size = New System.Drawing.Size(81, 17)
        Me.rdbSelectKbn2.TabIndex = 1
        Me.rdbSelectKbn2.TabStop = True
        Me.rdbSelectKbn2.Text = "選択不可"
        Me.rdbSelectKbn2.UseVisualStyleBackColor = True
        '
        'rdbSelectKbn1
        '
        Me.rdbSelectKbn1.AutoSize = True
        Me.rdbSelectKbn1.Location = New System.Drawing.Point(21, 9)
        Me.rdbSelectKbn1.Name = "rdbSelectKbn1"
        Me.rdbSelectKbn1.Size = New System.Drawing.Size(67, 17)
        Me.rdbSelectKbn1.TabIndex = 0
        Me.rdbSelectKbn1.TabStop = True
        Me.rdbSelectKbn1.Text = "選択可"
        Me.rdbSelectKbn1.UseVisualStyleBackColor = True
        '
        'lblSelectKbn
        '
        Me.lblSelectKbn.AutoSize = True
        Me.lblSelectKbn.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSelectKbn.Location = New System.Drawing.Point(13, 146)
        Me.lblSelectKbn.Name = "lblSelectKbn"
        Me.lblSelectKbn.Size = New System.Drawing.Size(63, 13)
        Me.lblSelectKbn.TabIndex = 1
        Me.lblSelectKbn.Text = "選択区分"
        '
        'lblColorTitle
        '
        Me.lblColorTitle.AutoSize = True
        Me.lblColorTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColorTitle.Location = New System.Drawing.Point(303, 146)
        Me.lblColorTitle.Name = "lblColorTitle"
        Me.lblColorTitle.Size = New System.Drawing.Size(49, 13)
        Me.lblColorTitle.TabIndex = 3
        Me.lblColorTitle.Text = "文字色"
        '
        'lblColor
        '
        Me.lblColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColor.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColor.Location = New System.Drawing.Point(355, 143)
        Me.lblColor.Name = "lblColor"
        Me.lblColor.Size = New System.Drawing.Size(32, 19)
        Me.lblColor.TabIndex = 4
        '
        'cmdColorHelp
        '
        Me.cmdColorHelp.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdColorHelp.Location = New System.Drawing.Point(388, 141)
        Me.cmdColorHelp.Name = "cmdColorHelp"
        Me.cmdColorHelp.Size = New System.Drawing.Size(24, 24)
        Me.cmdColorHelp.TabIndex = 5
        Me.cmdColorHelp.TabStop = False
        Me.cmdColorHelp.Text = "..."
        Me.cmdColorHelp.UseVisualStyleBackColor = True
        '
        'EXRMT022Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(592, 216)
        Me.Controls.Add(Me.txtWord)
        Me.Controls.Add(Me.cmdColorHelp)
        Me.Controls.Add(Me.lblColor)
        Me.Controls.Add(Me.lblColorTitle)
        Me.Controls.Add(Me.grpSelectKbn)
        Me.Controls.Add(Me.lblSelectKbn)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EXRMT022Form"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "定型文入力"
        Me.grpSelectKbn.ResumeLayout(False)
        Me.grpSelectKbn.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents txtWord As System.Windows.Forms.TextBox
    Friend WithEvents grpSelectKbn As System.Windows.Forms.GroupBox
    Friend WithEvents rdbSelectKbn2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbSelectKbn1 As System.Windows.Forms.RadioButton
    Friend WithEvents lblSelectKbn As System.Windows.Forms.Label
    Friend WithEvents lblColorTitle As System.Windows.Forms.Label
    Friend WithEvents lblColor As System.Windows.Forms.Label
    Friend WithEvents cmdColorHelp As System.Windows.Forms.Button

End Class
