''' <summary>
''' A modal editor for one stock phrase: the caller fills Word, SelectKbn and Color, Form_Load
''' copies them into the controls, and cmdOk_Click validates and writes the edited values back
''' before closing with OK. Word is stored with LF line breaks and shown with CRLF, SelectKbn is the
''' string "True" or "False" tied to the two radio buttons, and Color is a Win32 color integer kept
''' as text. Every close goes through FormClose, which sets bolEndFlg so that Form_FormClosing lets
''' the close proceed. Any other close, such as the title-bar button, is cancelled and redone as a
''' Cancel. The properties change only on OK, so after Cancel the caller still reads the values it
''' passed in.
''' </summary>
Public Class EXRMT022Form

    ''' <summary>
    ''' Set only in FormClose, so a close that did not come through FormClose is caught and
    ''' redirected in Form_FormClosing.
    ''' </summary>
    Dim bolEndFlg As Boolean     '終了フラグ
    Dim strWord As String        '定型文
    Dim strSelectKbn As String   '選択区分
    ''' <summary>
    ''' Holds the integer from ColorTranslator.ToWin32 as text, so pure red is stored as "255".
    ''' </summary>
    Dim strColor As String       '文字色

#Region " プロパティプロシージャー "
    Public Property Word() As String
        Get
            Return strWord
        End Get
        Set(ByVal Value As String)
            strWord = Value
        End Set
    End Property

    ''' <summary>
    ''' Only the exact text "True" selects rdbSelectKbn1 on load, and any other value, including
    ''' Nothing, selects rdbSelectKbn2.
    ''' </summary>
    Public Property SelectKbn() As String
        Get
            Return strSelectKbn
        End Get
        Set(ByVal Value As String)
            strSelectKbn = Value
        End Set
    End Property

    Public Property Color() As String
        Get
            Return strColor
        End Get
        Set(ByVal Value As String)
            strColor = Value
        End Set
    End Property
#End Region

#Region " フォームイベント "
    Private Sub Form_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Refresh()
    End Sub

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'サブフォーム表示位置設定(微調整あり)
        Call clsCommon.SetSubFormPosition(Me, 600, 250)

        'コントロールのアンカー設定
        txtWord.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom, AnchorStyles)
        lblSelectKbn.Anchor = CType(AnchorStyles.Left Or AnchorStyles.Bottom, AnchorStyles)
        grpSelectKbn.Anchor = CType(AnchorStyles.Left Or AnchorStyles.Bottom, AnchorStyles)
        lblColorTitle.Anchor = CType(AnchorStyles.Left Or AnchorStyles.Bottom, AnchorStyles)
        lblColor.Anchor = CType(AnchorStyles.Left Or AnchorStyles.Bottom, AnchorStyles)
        cmdColorHelp.Anchor = CType(AnchorStyles.Left Or AnchorStyles.Bottom, AnchorStyles)
        cmdOk.Anchor = CType(AnchorStyles.Right Or AnchorStyles.Bottom, AnchorStyles)
        cmdCancel.Anchor = CType(AnchorStyles.Right Or AnchorStyles.Bottom, AnchorStyles)

        '定型文の設定
        txtWord.Text = Replace(strWord, vbLf, vbCrLf)

        '選択区分の設定
        If strSelectKbn = "True" Then
            rdbSelectKbn1.Checked = True
        Else
            rdbSelectKbn2.Checked = True
        End If

        '色情報の設定
        If IsNumeric(strColor) Then
            ' A numeric string becomes a color here, so "255" shows red. An empty, missing or
            ' non-numeric value falls back to black.
            lblColor.BackColor = System.Drawing.ColorTranslator.FromWin32(CInt(strColor))
        Else
            lblColor.BackColor = System.Drawing.Color.Black
        End If

    End Sub

    Private Sub Form_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' A close from the title bar or Alt+F4 arrives with the flag unset. It is cancelled and
        ' repeated through FormClose with Cancel, which sets the flag so the nested Close passes
        ' this check.
        If bolEndFlg <> True Then
            '中断
            e.Cancel = True
            FormClose(DialogResult.Cancel)
        End If
    End Sub
#End Region

#Region " コントロールイベント "
    Private Sub cmdColorHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdColorHelp.Click
        '選択オブジェクトチェック
        ColorHelp(lblColor.Name)
    End Sub

    ''' <summary>
    ''' The check runs before anything is written back, so a rejected entry leaves Word, SelectKbn
    ''' and Color unchanged and the dialog stays open.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Me.Cursor = Cursors.WaitCursor

        '入力チェック
        If Me.InputCheck = False Then
            Me.Cursor = Cursors.Default

            Exit Sub
        End If

        '定型文情報の取得
        strWord = Replace(txtWord.Text, vbCrLf, vbLf)

        '選択区分の取得
        If rdbSelectKbn1.Checked = True Then
            strSelectKbn = "True"
        Else
            strSelectKbn = "False"
        End If

        '色情報の取得
        strColor = CStr(System.Drawing.ColorTranslator.ToWin32(lblColor.BackColor))

        Me.Cursor = Cursors.Default

        FormClose(DialogResult.OK)
    End Sub

    Private Function InputCheck() As Boolean
        'SJISコード取得
        Dim encSJIS_LANG As System.Text.Encoding
        ' The length limit counts Shift_JIS bytes, not characters. Full-width characters take two
        ' bytes and half-width ones take one, so 100 full-width or 200 half-width characters pass,
        ' while 101 full-width (202 bytes) fail.
        encSJIS_LANG = System.Text.Encoding.GetEncoding("Shift_JIS")

        '必須入力ﾁｪｯｸ()
        If (txtWord.TextLength = 0) Or (txtWord.Text.Trim() = "") Then
            ' Text made only of spaces fails too, because Trim leaves it empty.
            MsgBox("定型文が未入力です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)

            txtWord.Focus()
            Return False
        End If

        '最大入力数チェック
        If encSJIS_LANG.GetByteCount(txtWord.Text) > 200 Then
            MsgBox("定型文は全角100文字以内で入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)

            txtWord.Focus()
            Return False
        End If

        Return True
    End Function

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        FormClose(DialogResult.Cancel)
    End Sub

#End Region

#Region " 内部メソッド "
    Private Sub FormClose(ByVal intDialogResult As DialogResult)
        'ダイアログ戻り情報のセット
        '終了フラグを立てる
        bolEndFlg = True
        ' DialogResult is set before Close so the caller's ShowDialog returns it. The three values
        ' stay readable after Dispose because they live in plain string fields, not in controls.
        Me.DialogResult = intDialogResult

        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub ColorHelp(ByVal strName As String)
        Dim oColor As New ColorDialog()

        ' Only lblColor's name opens the dialog, and any other name does nothing. The label keeps
        ' its color when the dialog is cancelled.
        Select Case strName
            Case lblColor.Name
                With oColor
                    .AllowFullOpen = True
                    .Color = lblColor.BackColor
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        lblColor.BackColor = .Color
                    End If
                End With
        End Select
    End Sub

#Region "コントロール制御系処理"
    Private Sub ControlEnter(ByVal sender As Object, ByVal e As EventArgs) Handles txtWord.Enter
        ' Selecting all text on entry lets typing replace the whole phrase.
        sender.SelectAll()
    End Sub

    Private Sub ControlKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles rdbSelectKbn1.KeyDown, rdbSelectKbn2.KeyDown
        If e.KeyCode = Keys.Return Then
            ' Enter on either radio button moves focus forward and Shift+Enter moves it back, and
            ' marking the key handled stops any further handling.
            Me.SelectNextControl(CType(sender, Control), Not e.Shift, True, True, True)
            e.Handled = True
        End If
    End Sub

    Private Sub ControlKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtWord.KeyPress
        ' A character that CheckInputKey rejects is dropped before it reaches the text box.
        If clsCommon.CheckInputKey(e.KeyChar, CommonClass.InputType.All) = False Then
            e.Handled = True
        End If

    End Sub
#End Region

#End Region

End Class
