' Shows and changes the product's license registration in a dialog. On load it reads the stored
' key from the per-user settings under the assembly name, section RegInfo, key License. Whether
' the textbox ends up enabled decides both the labels and what the OK button does: enabled means
' register a new key, and disabled means release the stored one. Closing goes through FormClose,
' which sets the end flag so FormClosing lets the close proceed. A close started any other way is
' turned into a Cancel result.
Option Explicit On

Public Class EXRMH010Form
    'フォーム終了フラグ
    Private bolEndFlg As Boolean

    ''' <summary>
    ''' フォーム清算後再表示の為の再描画
    ''' </summary>
    Private Sub Form_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' フォームロード
    ''' </summary>
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PublicModule.clsCommon.SetSubFormPosition(Me, 300, 190)

        '登録情報を取得する
        Me.txtLicense.Text = GetSetting(My.Application.Info.AssemblyName, "RegInfo", "License", "")
        If Me.txtLicense.Text <> "" Then
            ' A stored key that fails CheckLicense is discarded, and the form falls back to
            ' registration mode, the same as when no key is stored.
            If PublicModule.clsCommon.CheckLicense(Me.txtLicense.Text) = True Then
                ' A valid key is masked and locked. DataOk reads the disabled textbox as release
                ' mode.
                Me.txtLicense.PasswordChar = CChar("*")
                Me.txtLicense.Enabled = False
                Me.cmdOk.Text = "解 除"
            Else
                Me.txtLicense.Text = ""
                Me.txtLicense.Enabled = True
                Me.cmdOk.Text = "登 録"
            End If
        Else
            Me.txtLicense.Text = ""
            Me.txtLicense.Enabled = True
            Me.cmdOk.Text = "登 録"
        End If

        ' The enabled state set above, not the stored string, chooses between the purchased and
        ' trial messages.
        If Me.txtLicense.Enabled = False Then
            'ライセンスキーを入力してある場合の表示
            Me.lblMessage1.Text = My.Application.Info.ProductName & " 製品版"
            Me.lblMessage2.Text = "ご購入ありがとうございました。"
        Else
            '試用版の場合
            Me.lblMessage1.Text = My.Application.Info.ProductName & " 試用版"
            ' In trial mode, CheckRegDate decides between an expired notice and the end date
            ' returned by GetRegEndDate.
            If PublicModule.clsCommon.CheckRegDate() = False Then
                Me.lblMessage2.Text = "有効期限切れです。登録して下さい。"
            Else
                Me.lblMessage2.Text = PublicModule.clsCommon.GetRegEndDate & " まで試用可能です。"
            End If
        End If
    End Sub

    Private Sub Form_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' FormClose sets the flag before it calls Close, so that re-entry passes through here. Any
        ' other close is cancelled and repeated as a Cancel close, which keeps DialogResult
        ' consistent.
        If bolEndFlg = False Then
            e.Cancel = True
            FormClose(Windows.Forms.DialogResult.Cancel)
        End If
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        DataOk()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        FormClose(Windows.Forms.DialogResult.Cancel)
    End Sub

    ''' <summary>
    ''' 処理開始
    ''' </summary>
    Private Sub DataOk()
        Me.Cursor = Cursors.WaitCursor
        ' To register, the key is validated and then saved to the same RegInfo/License setting
        ' that Form_Load reads. To release, after a Yes the setting is overwritten with an empty
        ' string, which Form_Load treats as unregistered.
        If Me.txtLicense.Enabled = True Then
            '登録処理の場合は、キーをチェック
            If InputCheck() = False Then
                ' Each early exit resets the cursor because the form stays open.
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            '登録情報を保存する
            SaveSetting(My.Application.Info.AssemblyName, "RegInfo", "License", Me.txtLicense.Text)
            MsgBox("登録が完了しました。", MsgBoxStyle.Information, My.Application.Info.ProductName)
        Else
            If MsgBox("解除してもよろしいですか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Application.Info.ProductName) = MsgBoxResult.No Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            SaveSetting(My.Application.Info.AssemblyName, "RegInfo", "License", "")
        End If

        Me.Cursor = Cursors.Default
        ' OK is returned both after a registration and after a release.
        FormClose(Windows.Forms.DialogResult.OK)
    End Sub

    ''' <summary>
    ''' 入力チェック
    ''' </summary>
    Private Function InputCheck() As Boolean
        ' Rejects an empty or all-space entry first. It then rejects any length other than 14 or
        ' 19 (14 plus the length of "ADMIN"), and only after that calls CheckLicense.
        If Me.txtLicense.TextLength = 0 Or Trim(Me.txtLicense.Text) = "" Then
            MsgBox("ライセンスキーが未入力です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            Me.txtLicense.Focus()
            Return False
        End If
        If Me.txtLicense.TextLength <> 14 And Me.txtLicense.TextLength <> 14 + Len("ADMIN") Then
            MsgBox("ライセンスキーの内容に誤りがないか確認してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            Me.txtLicense.Focus()
            Return False
        End If
        If PublicModule.clsCommon.CheckLicense(Me.txtLicense.Text) = False Then
            MsgBox("ライセンスキーの内容に誤りがないか確認してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            Me.txtLicense.Focus()
            ' Exit Function returns the Boolean default False, the same result as the earlier
            ' branches.
            Exit Function
        End If
        Return True
    End Function

    ''' <summary>
    ''' フォームクリア後に閉じる
    ''' </summary>
    Private Sub FormClose(ByVal intDialogResult As System.Windows.Forms.DialogResult)
        ' The flag must be set before Close, so that Form_FormClosing does not cancel and call
        ' back here.
        bolEndFlg = True
        Me.DialogResult = intDialogResult
        Me.Close()
        ' The form is disposed right after closing, so showing it again needs a new instance.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' sender is called late-bound, so SelectAll is resolved at run time on the control that raised
    ''' Enter.
    ''' </summary>
    Private Sub ControlEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLicense.Enter
        'TextBoxの内容を全選択する
        sender.SelectAll()
    End Sub

    Private Sub ControlKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLicense.KeyDown
        ' Key code 13 is Enter. It moves focus forward, or backward with Shift, and is marked
        ' handled so it goes no further.
        If e.KeyCode = 13 Then
            '次(Shift押下時は前)のコントロールへ移動
            Me.SelectNextControl(CType(sender, Control), Not e.Shift, True, True, True)
            e.Handled = True
        End If
    End Sub

    Private Sub ControlKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLicense.KeyPress
        ' Only txtLicense is wired to this handler, so typing is limited to what CheckInputKey
        ' allows for AlphaNumHyphen. Marking a key as handled drops the character.
        Dim strCtrlName As String = Me.ActiveControl.Name
        Select Case strCtrlName
            Case Me.txtLicense.Name
                If PublicModule.clsCommon.CheckInputKey(e.KeyChar, CommonClass.InputType.AlphaNumHyphen) = False Then
                    e.Handled = True
                End If
            Case Else
                If PublicModule.clsCommon.CheckInputKey(e.KeyChar, CommonClass.InputType.All) = False Then
                    e.Handled = True
                End If
        End Select
    End Sub

End Class
