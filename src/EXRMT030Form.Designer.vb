Imports Microsoft.VisualBasic

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EXRMT030Form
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
        Me.lblTemplatePath = New System.Windows.Forms.Label
        Me.lblTemplatePathTitle = New System.Windows.Forms.Label
        Me.cmdTemplatePathHelp = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.grpOutput = New System.Windows.Forms.GroupBox
        Me.lblOutputPath = New System.Windows.Forms.Label
        Me.grpOutputListKbn = New System.Windows.Forms.GroupBox
        Me.rdbOutputListKbn2 = New System.Windows.Forms.RadioButton
        Me.rdbOutputListKbn1 = New System.Windows.Forms.RadioButton
        Me.lblOutputListKbn = New System.Windows.Forms.Label
        Me.cmdOutputPathHelp = New System.Windows.Forms.Button
        Me.lblOutputPathTitle = New System.Windows.Forms.Label
        Me.chkOutputAutoSave = New System.Windows.Forms.CheckBox
        Me.grpOutput.SuspendLayout()
        Me.grpOutputListKbn.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTemplatePath
        '
        Me.lblTemplatePath.AutoEllipsis = True
        Me.lblTemplatePath.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTemplatePath.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTemplatePath.Location = New System.Drawing.Point(146, 13)
        Me.lblTemplatePath.Name = "lblTemplatePath"
        Me.lblTemplatePath.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.lblTemplatePath.Size = New System.Drawing.Size(504, 20)
        Me.lblTemplatePath.TabIndex = 1
        Me.lblTemplatePath.Text = "XXXXXXXX10XXXXXXXX20XXXXXXXX30XXXXXXXX40XXXXXXXX50XXXXXXXX60XXXXXXXX70XXXXXXXX80"
        '
        'lblTemplatePathTitle
        '
        Me.lblTemplatePathTitle.AutoSize = True
        Me.lblTemplatePathTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTemplatePathTitle.Location = New System.Drawing.Point(13, 16)
        Me.lblTemplatePathTitle.Name = "lblTemplatePathTitle"
        Me.lblTemplatePathTitle.Size = New System.Drawing.Size(133, 13)
        Me.lblTemplatePathTitle.TabIndex = 0
        Me.lblTemplatePathTitle.Text = "ﾃﾝﾌﾟﾚｰﾄ保存先ﾌｫﾙﾀﾞ"
        '
        'cmdTemplatePathHelp
        '
        Me.cmdTemplatePathHelp.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdTemplatePathHelp.Location = New System.Drawing.Point(651, 11)
        Me.cmdTemplatePathHelp.Name = "cmdTemplatePathHelp"
        Me.cmdTemplatePathHelp.Size = New System.Drawing.Size(24, 24)
        Me.cmdTemplatePathHelp.TabIndex = 2
        Me.cmdTemplatePathHelp.Text = "..."
        Me.cmdTemplatePathHelp.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(570, 133)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 24)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "ｷｬﾝｾﾙ"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOk
        '
        Me.cmdOk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdOk.Location = New System.Drawing.Point(484, 133)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 24)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "O K"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'grpOutput
        '
        Me.grpOutput.Controls.Add(Me.lblOutputPath)
        Me.grpOutput.Controls.Add(Me.grpOutputListKbn)
        Me.grpOutput.Controls.Add(Me.lblOutputListKbn)
        Me.grpOutput.Controls.Add(Me.cmdOutputPathHelp)
        Me.grpOutput.Controls.Add(Me.lblOutputPathTitle)
        Me.grpOutput.Controls.Add(Me.chkOutputAutoSave)
        Me.grpOutput.Location = New System.Drawing.Point(7, 41)
        Me.grpOutput.Name = "grpOutput"
        Me.grpOutput.Size = New System.Drawing.Size(677, 86)
        Me.grpOutput.TabIndex = 3
        Me.grpOutput.TabStop = False
        '
        'lblOutputPath
        '
        Me.lblOutputPath.AutoEllipsis = True
        Me.lblOutputPath.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOutputPath.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblOutputPath.Location = New System.Drawing.Point(140, 21)
        Me.lblOutputPath.Name = "lblOutputPath"
        Me.lblOutputPath.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.lblOutputPath.Size = New System.Drawing.Size(504, 20)
        Me.lblOutputPath.TabIndex = 2
        Me.lblOutputPath.Text = "XXXXXXXX10XXXXXXXX20XXXXXXXX30XXXXXXXX40XXXXXXXX50XXXXXXXX60XXXXXXXX70XXXXXXXX80"
        '
        'grpOutputListKbn
        '
        Me.grpOutputListKbn.Controls.Add(Me.rdbOutputListKbn2)
        Me.grpOutputListKbn.Controls.Add(Me.rdbOutputListKbn1)
        Me.grpOutputListKbn.Location = New System.Drawing.Point(139, 43)
        Me.grpOutputListKbn.Name = "grpOutputListKbn"
        Me.grpOutputListKbn.Size = New System.Drawing.Size(505, 32)
        Me.grpOutputListKbn.TabIndex = 5
        Me.grpOutputListKbn.TabStop = False
        '
        'rdbOutputListKbn2
        '
        Me.rdbOutputListKbn2.AutoSize = True
        Me.rdbOutputListKbn2.Location = New System.Drawing.Point(184, 10)
        Me.rdbOutputListKbn2.Name = "rdbOutputListKbn2"
        Me.rdbOutputListKbn2.Size = New System.Drawing.Size(284, 17)
        Me.rdbOutputListKbn2.TabIndex = 1
        Me.rdbOutputListKbn2.TabStop = True
        Me.rdbOutputListKbn2.Text = "他端末出力ﾌｧｲﾙも含む(共有ﾌｫﾙﾀﾞ設定時)"
        Me.rdbOutputListKbn2.UseVisualStyleBackColor = True
        '
        'rdbOutputListKbn1
        '
        Me.rdbOutputListKbn1.AutoSize = True
        Me.rdbOutputListKbn1.Location = New System.Drawing.Point(13, 10)
        Me.rdbOutputListKbn1.Name = "rdbOutputListKbn1"
        Me.rdbOutputListKbn1.Size = New System.Drawing.Size(151, 17)
        Me.rdbOutputListKbn1.TabIndex = 0
        Me.rdbOutputListKbn1.TabStop = True
        Me.rdbOutputListKbn1.Text = "自端末出力ﾌｧｲﾙのみ"
        Me.rdbOutputListKbn1.UseVisualStyleBackColor = True
        '
        'lblOutputListKbn
        '
        Me.lblOutputListKbn.AutoSize = True
        Me.lblOutputListKbn.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblOutputListKbn.Location = New System.Drawing.Point(8, 55)
        Me.lblOutputListKbn.Name = "lblOutputListKbn"
        Me.lblOutputListKbn.Size = New System.Drawing.Size(112, 13)
        Me.lblOutputListKbn.TabIndex = 4
        Me.lblOutputListKbn.Text = "帳票出力ﾘｽﾄ表示"
        '
        'cmdOutputPathHelp
        '
        Me.cmdOutputPathHelp.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdOutputPathHelp.Location = New System.Drawing.Point(645, 19)
        Me.cmdOutputPathHelp.Name = "cmdOutputPathHelp"
        Me.cmdOutputPathHelp.Size = New System.Drawing.Size(24, 24)
        Me.cmdOutputPathHelp.TabIndex = 3
        Me.cmdOutputPathHelp.Text = "..."
        Me.cmdOutputPathHelp.UseVisualStyleBackColor = True
        '
        'lblOutputPathTitle
        '
        Me.lblOutputPathTitle.AutoSize = True
        Me.lblOutputPathTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblOutputPathTitle.Location = New System.Drawing.Point(8, 25)
        Me.lblOutputPathTitle.Name = "lblOutputPathTitle"
        Me.lblOutputPathTitle.Size = New System.Drawing.Size(112, 13)
        Me.lblOutputPathTitle.TabIndex = 1
        Me.lblOutputPathTitle.Text = "帳票出力先ﾌｫﾙﾀﾞ"
        '
        'chkOutputAutoSave
        '
        Me.chkOutputAutoSave.AutoSize = True
        Me.chkOutputAutoSave.Checked = True
        Me.chkOutputAutoSave.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOutputAutoSave.Location = New System.Drawing.Point(10, 0)
        Me.chkOutputAutoSave.Name = "chkOutputAutoSave"
        Me.chkOutputAutoSave.Size = New System.Drawing.Size(166, 17)
        Me.chkOutputAutoSave.TabIndex = 0
        Me.chkOutputAutoSave.Text = "自動保存(帳票出力時)"
        Me.chkOutputAutoSave.UseVisualStyleBackColor = True
        '
        'EXRMT030Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(702, 166)
        Me.Controls.Add(Me.grpOutput)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdTemplatePathHelp)
        Me.Controls.Add(Me.lblTemplatePathTitle)
        Me.Controls.Add(Me.lblTemplatePath)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EXRMT030Form"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "オプション"
        Me.grpOutput.ResumeLayout(False)
        Me.grpOutput.PerformLayout()
        Me.grpOutputListKbn.ResumeLayout(False)
        Me.grpOutputListKbn.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTemplatePath As System.Windows.Forms.Label
    Friend WithEvents lblTemplatePathTitle As System.Windows.Forms.Label
    Friend WithEvents cmdTemplatePathHelp As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents grpOutput As System.Windows.Forms.GroupBox
    Friend WithEvents chkOutputAutoSave As System.Windows.Forms.CheckBox
    Friend WithEvents lblOutputPath As System.Windows.Forms.Label
    Friend WithEvents grpOutputListKbn As System.Windows.Forms.GroupBox
    Friend WithEvents rdbOutputListKbn2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbOutputListKbn1 As System.Windows.Forms.RadioButton
    Friend WithEvents lblOutputListKbn As System.Windows.Forms.Label
    Friend WithEvents cmdOutputPathHelp As System.Windows.Forms.Button
    Friend WithEvents lblOutputPathTitle As System.Windows.Forms.Label
End Class
