' An options dialog for four report settings stored in the "Option" section of
' ExcelReportMaker.ini, next to the executable. The settings are a template folder, an auto-save
' switch, an output folder and a list display kind. Form_Load fills the controls from the ini, and
' PathHelp lets the user pick folders. DataOk runs InputCheck, then writes the values both to the
' ini and to the fields behind the public properties. Every close goes through FormClose, which
' sets the end flag and DialogResult so that FormClosing lets the close through. Callers should
' read the properties after ShowDialog returns OK, because only DataOk fills the fields.
Imports Microsoft.VisualBasic

Public Class EXRMT030Form
    '***************************************************************************************************
    '   オプション
    '***************************************************************************************************

    '****************************************
    '   モジュール変数宣言
    '****************************************
    Private bolEndFlg As Boolean                          '終了フラグ

    ''' <summary>
    ''' Template folder path, copied from lblTemplatePath by DataOk; Form_Load does not set it.
    ''' </summary>
    Private strTemplatePath As String                     'ﾃﾝﾌﾟﾚｰﾄ保存先フォルダ
    ''' <summary>
    ''' "1" when automatic saving is on, "2" when off, as written by DataOk.
    ''' </summary>
    Private strOutputAutoSave As String                   '帳票出力自動保存
    Private strOutputPath As String                       '帳票出力先フォルダ
    ''' <summary>
    ''' "1" when the first list-kind radio button is chosen, "2" for the second.
    ''' </summary>
    Private strOutputListKbn As String                    '帳票出力リスト表示区分

    '****************************************
    '   プロパティ定義
    '****************************************
    Public Property TemplatePath() As String
        Get
            ' Returns whatever DataOk or the caller last assigned; it does not reread the ini or
            ' the label.
            Return strTemplatePath
        End Get
        Set(ByVal Value As String)
            strTemplatePath = Value
        End Set
    End Property

    Public Property OutputAutoSave() As String
        Get
            Return strOutputAutoSave
        End Get
        Set(ByVal Value As String)
            strOutputAutoSave = Value
        End Set
    End Property

    Public Property OutputPath() As String
        Get
            Return strOutputPath
        End Get
        Set(ByVal Value As String)
            strOutputPath = Value
        End Set
    End Property

    Public Property OutputListKbn() As String
        Get
            Return strOutputListKbn
        End Get
        Set(ByVal Value As String)
            strOutputListKbn = Value
        End Set
    End Property

    '******************************
    '   フォーム・アクティブ時
    '******************************
    Private Sub Form_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        '画面の再描画
        Me.Refresh()

    End Sub
    '******************************
    '   フォームロード時
    '******************************
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'フォーム表示位置の設定
        clsCommon.SetSubFormPosition(Me, 700, 200)

        '画面初期表示
        lblTemplatePath.Text = clsCommon.GetIniString("Option", "TemplatePath", "", Application.StartupPath & "\ExcelReportMaker.ini")
        ' A missing key defaults to "1", so auto-save starts on; any stored value other than "1"
        ' leaves it unchecked.
        If clsCommon.GetIniString("Option", "OutputAutoSave", "1", Application.StartupPath & "\ExcelReportMaker.ini") = "1" Then
            chkOutputAutoSave.Checked = True
        Else
            chkOutputAutoSave.Checked = False
        End If
        lblOutputPath.Text = clsCommon.GetIniString("Option", "OutputPath", "", Application.StartupPath & "\ExcelReportMaker.ini")
        ' Same rule as above: "1" or a missing key selects the first radio button, and anything
        ' else selects the second.
        If clsCommon.GetIniString("Option", "OutputListKbn", "1", Application.StartupPath & "\ExcelReportMaker.ini") = "1" Then
            rdbOutputListKbn1.Checked = True
        Else
            rdbOutputListKbn2.Checked = True
        End If

        'テンプレート保存先パスの非活性
        If Not clsCommon.CheckLicenseAdmin(GetSetting(My.Application.Info.AssemblyName, "RegInfo", "License", "")) Then
            ' Without an admin license the template folder cannot be changed. Its stored value is
            ' still checked by InputCheck and written back unchanged by DataOk.
            lblTemplatePathTitle.Enabled = False
            ' Hides the path text by drawing it in the background colour, while the label keeps
            ' its value.
            lblTemplatePath.ForeColor = lblTemplatePath.BackColor
            cmdTemplatePathHelp.Enabled = False
        End If

    End Sub
    '******************************
    '   フォームクローズ時
    '******************************
    Private Sub Form_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        '画面を閉じるキャンセル処理
        If bolEndFlg = False Then
            ' Cancels the user's close, such as the title-bar X, and closes through FormClose
            ' instead, so the result is Cancel. The Close inside FormClose re-enters this handler
            ' with the flag already set and is not cancelled.
            e.Cancel = True

            '画面クローズ
            Call FormClose(Windows.Forms.DialogResult.Cancel)
        End If

    End Sub
    '******************************
    '   パスヘルプボタンクリック時
    '******************************
    Private Sub cmdTemplatePathHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTemplatePathHelp.Click

        ' The control name tells PathHelp which label to update and which prompt to show.
        Call PathHelp(lblTemplatePath.Name)

    End Sub
    '******************************
    '   チェックボックスチェンジ時
    '******************************
    Private Sub chkOutputAutoSave_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOutputAutoSave.CheckedChanged

        '画面表示制御
        If chkOutputAutoSave.Checked = True Then
            ' Output folder and list kind only matter when reports are saved automatically.
            lblOutputPathTitle.Enabled = True
            lblOutputPath.Enabled = True
            cmdOutputPathHelp.Enabled = True
            lblOutputListKbn.Enabled = True
            grpOutputListKbn.Enabled = True
        Else
            ' Disabled values are still saved by DataOk, but InputCheck skips validating them
            ' while auto-save is off.
            lblOutputPathTitle.Enabled = False
            lblOutputPath.Enabled = False
            cmdOutputPathHelp.Enabled = False
            lblOutputListKbn.Enabled = False
            grpOutputListKbn.Enabled = False
        End If

    End Sub
    '******************************
    '   パスヘルプボタンクリック時
    '******************************
    Private Sub cmdOutputPathHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOutputPathHelp.Click

        ' Same dispatch as the template button, keyed on the output label's name.
        Call PathHelp(lblOutputPath.Name)

    End Sub
    '******************************
    '   OKボタンクリック時
    '******************************
    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        'データ登録処理
        Call DataOk()

    End Sub
    '******************************
    '   キャンセルボタンクリック時
    '******************************
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        '画面クローズ
        Call FormClose(Windows.Forms.DialogResult.Cancel)

    End Sub
    '*********************************************************************************
    '   機能      : データ登録処理
    '   返り値    : なし
    '   機能説明　: データ登録処理
    '****************************************
    Private Sub DataOk()

        'マウスポインタをビジー状態にする
        Me.Cursor = Cursors.WaitCursor

        '入力チェック
        If Not InputCheck() Then
            ' Restores the cursor before leaving; InputCheck has already shown the message and
            ' moved focus.
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        'iniファイルに設定情報を書込み
        clsCommon.SetIniString("Option", "TemplatePath", lblTemplatePath.Text, Application.StartupPath & "\ExcelReportMaker.ini")
        ' Stored as "1" or "2"; Form_Load treats only "1" as checked.
        If chkOutputAutoSave.Checked = True Then
            clsCommon.SetIniString("Option", "OutputAutoSave", "1", Application.StartupPath & "\ExcelReportMaker.ini")
        Else
            clsCommon.SetIniString("Option", "OutputAutoSave", "2", Application.StartupPath & "\ExcelReportMaker.ini")
        End If
        ' Written even when auto-save is off, so a previously chosen folder survives toggling the
        ' checkbox.
        clsCommon.SetIniString("Option", "OutputPath", lblOutputPath.Text, Application.StartupPath & "\ExcelReportMaker.ini")
        If rdbOutputListKbn1.Checked = True Then
            clsCommon.SetIniString("Option", "OutputListKbn", "1", Application.StartupPath & "\ExcelReportMaker.ini")
        Else
            clsCommon.SetIniString("Option", "OutputListKbn", "2", Application.StartupPath & "\ExcelReportMaker.ini")
        End If

        'メモリに設定情報を記録
        Me.strTemplatePath = lblTemplatePath.Text
        ' Mirrors the values just written to the ini, so the caller can read them through the
        ' properties without rereading the file.
        If chkOutputAutoSave.Checked = True Then
            Me.strOutputAutoSave = "1"
        Else
            Me.strOutputAutoSave = "2"
        End If
        Me.strOutputPath = lblOutputPath.Text
        If rdbOutputListKbn1.Checked = True Then
            Me.strOutputListKbn = "1"
        Else
            Me.strOutputListKbn = "2"
        End If

        'マウスポインタをビジー状態から元に戻す
        Me.Cursor = Cursors.Default

        '画面クローズ
        Call FormClose(Windows.Forms.DialogResult.OK)

    End Sub
    '*********************************************************************************
    '   機能      : 入力チェック
    '   返り値    : True:正常  False:エラー
    '   機能説明　: 入力チェック
    '****************************************
    Private Function InputCheck() As Boolean

        'テンプレート保存先フォルダの存在チェック
        If Trim(lblTemplatePath.Text) = "" Then
            ' Trim rejects a path made only of spaces; the existence check below uses the
            ' untrimmed text.
            MsgBox("テンプレート保存先フォルダが未指定です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            cmdTemplatePathHelp.Focus()
            Return False
        ElseIf IO.Directory.Exists(lblTemplatePath.Text) = False Then
            MsgBox("存在しないテンプレート保存先フォルダが指定されています。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            cmdTemplatePathHelp.Focus()
            Return False
        End If

        'パスの妥当性チェック
        If chkOutputAutoSave.Checked = True Then
            ' Output folder rules apply only while auto-save is checked.
            If Trim(lblOutputPath.Text) = "" Then
                MsgBox("帳票出力先フォルダが未指定です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                cmdOutputPathHelp.Focus()
                Return False
            ElseIf IO.Directory.Exists(lblOutputPath.Text) = False Then
                MsgBox("存在しない帳票出力先フォルダが指定されています。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                cmdOutputPathHelp.Focus()
                Return False
            ElseIf lblOutputPath.Text = lblTemplatePath.Text Then
                MsgBox("テンプレート保存先フォルダと同一フォルダは指定できません。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                cmdOutputPathHelp.Focus()
                Return False
            ElseIf InStr(lblOutputPath.Text & IO.Path.DirectorySeparatorChar, lblTemplatePath.Text & IO.Path.DirectorySeparatorChar) <> 0 Then
                MsgBox("テンプレート保存先フォルダ内に帳票出力先フォルダは指定できません。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                cmdOutputPathHelp.Focus()
                Return False
            End If
        End If

        ' Reached only when every applicable check passed; with auto-save off, only the template
        ' folder was checked.
        Return True

    End Function
    '*********************************************************************************
    '   機能      : 画面クローズ処理
    '   返り値    : なし
    '   機能説明　: 画面クローズ処理
    '****************************************
    Private Sub FormClose(ByVal intDialogResult As DialogResult)

        ' DialogResult is set before closing so that ShowDialog returns this value to the caller.
        ' This flag must be set before Close. Close raises FormClosing again, and without the flag
        ' that handler would cancel and call FormClose again.
        bolEndFlg = True
        Me.DialogResult = intDialogResult

        '画面クローズ
        Me.Close()
        ' Close on a dialog shown with ShowDialog hides it rather than disposing it, so it is
        ' disposed here. The property values live in plain fields, which the caller reads
        ' afterward.
        Me.Dispose()

    End Sub
    '*********************************************************************************
    '   機能      : パスヘルプ処理
    '   返り値    : なし
    '   機能説明　: パスヘルプ処理
    '****************************************
    Private Sub PathHelp(ByVal strName As String)

        'フォルダ選択画面生成
        Dim siDlg As New FolderBrowserDialog

        'フォルダ選択画面表示
        Select Case strName
            ' Each Case compares the given name with a label's Name; a name matching neither label
            ' shows no dialog.
            Case lblTemplatePath.Name
                With siDlg
                    .Description = "ﾃﾝﾌﾟﾚｰﾄ保存先ﾌｫﾙﾀﾞを選択してください。"
                    .RootFolder = Environment.SpecialFolder.Desktop
                    ' Starts browsing at the current folder; an empty label starts at the Desktop
                    ' root.
                    .SelectedPath = lblTemplatePath.Text
                    .ShowNewFolderButton = True
                    ' Only OK replaces the label text, so cancelling keeps the previous path.
                    If .ShowDialog() = DialogResult.OK Then
                        lblTemplatePath.Text = .SelectedPath
                    End If
                    .Dispose()
                End With
            Case lblOutputPath.Name
                With siDlg
                    .Description = "帳票出力先ﾌｫﾙﾀﾞを選択してください。"
                    .RootFolder = Environment.SpecialFolder.Desktop
                    .SelectedPath = lblOutputPath.Text
                    .ShowNewFolderButton = True
                    If .ShowDialog() = DialogResult.OK Then
                        lblOutputPath.Text = .SelectedPath
                    End If
                    .Dispose()
                End With
        End Select

    End Sub
    '****************************************************************************
    '   機能      : コントロールでのエンター押下時の移動処理
    '   引数      : sender Object     イベント発生させたオブジェクト
    '               e      KeyEventArgs イベントデータ
    '   返り値    : なし
    '*****************************************************************************
    Private Sub ControlKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                Handles chkOutputAutoSave.KeyDown, rdbOutputListKbn1.KeyDown, rdbOutputListKbn2.KeyDown

        '次項目へ移動
        If e.KeyCode = Keys.Enter Then
            ' Shift+Enter moves backward, because Not e.Shift is False. The remaining arguments
            ' limit the move to tab stops, include nested controls and wrap around at the ends.
            Me.SelectNextControl(CType(sender, Windows.Forms.Control), Not e.Shift, True, True, True)
            e.Handled = True    'フォームのエンター処理を無効
        End If

    End Sub

End Class
