' An about dialog that shows the product name, a short version string with the executable's
' last-write date, and a link that opens in the default browser. All closing goes through
' FormClose, which sets bolEndFlg before calling Close. The FormClosing handler lets a close
' through only when that flag is set. It cancels any other close, such as the title-bar button,
' and sends it into FormClose, so every exit ends with the form disposed.
Option Explicit On

Imports System.IO

Public Class EXRMH020Form

    '================================================================================
    '  終了フラグ
    '================================================================================
    Private bolEndFlg As Boolean

    'メソッド

    '================================================================================
    '  機能      : アクティブ時
    '  返り値    : なし
    '  機能説明  : アクティブ時
    '  備考      :
    '================================================================================
    Private Sub Form_Activated(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles Me.Activated

        ' Forces an immediate repaint each time the dialog becomes the active window.
        Me.Refresh()

    End Sub

    '================================================================================
    '  機能      : フォームロード
    '  返り値    : なし
    '  機能説明  :
    '  備考      :
    '================================================================================
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles MyBase.Load

        '自身の位置を設定
        PublicModule.clsCommon.SetSubFormPosition(Me, 300, 190)

        '自身の最終更新日取得（実行ファイルの更新日付をバージョンとする）
        Dim dtmUpdateDate As DateTime = File.GetLastWriteTime(Application.ExecutablePath)

        'アプリケーションタイトル設定
        Me.lblProductName.Text = My.Application.Info.ProductName()

        'バージョン表示設定
        Dim strVersion() As String = Application.ProductVersion.Split("."c)
        Me.lblVersion.Text = "Ver" & strVersion(0) & "." & strVersion(1) & _
                             " (" & Format(dtmUpdateDate, "yyyy/MM/dd") & ")"

        ' This text is also the link target. The Links.Add call below covers the whole text, from
        ' index 0 for its full length, and stores the same string as LinkData, which the click
        ' handler reads from Links(0).
        Me.lnkUrl.Text = "http://www.sample-corp.example"

        'リンクを追加
        Me.lnkUrl.Links.Add(0, Me.lnkUrl.Text.Length, Me.lnkUrl.Text)

    End Sub

    '================================================================================
    '  機能      : フォームクロース
    '  返り値    : なし
    '  機能説明  : フォームクロース
    '  備考      :
    '================================================================================
    Private Sub Form_FormClosing(ByVal sender As Object, _
                                 ByVal e As System.Windows.Forms.FormClosingEventArgs) _
    Handles Me.FormClosing

        ' A false flag means the close did not start in FormClose, so it is cancelled and redone
        ' there.
        If Not Me.bolEndFlg Then
            e.Cancel = True
            Call FormClose()
        End If

    End Sub

    '================================================================================
    '  機能      : リンク
    '  返り値    : なし
    '  機能説明  :
    '  備考      :
    '================================================================================
    Private Sub lnkUrl_LinkClicked(ByVal sender As Object, _
                                   ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) _
    Handles lnkUrl.LinkClicked

        'リンクをブラウザで開く
        System.Diagnostics.Process.Start(Me.lnkUrl.Links(0).LinkData.ToString)

    End Sub

    '================================================================================
    '  機能      : OKボタン押下
    '  返り値    : なし
    '  機能説明  : OKボタン押下
    '  備考      :
    '================================================================================
    Private Sub cmdOk_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) _
    Handles cmdOk.Click

        ' The OK button uses the same closing path as every other way out.
        Call FormClose()

    End Sub

    '================================================================================
    '  機能      : フォーム終了処理
    '  返り値    : なし
    '  機能説明  : フォーム終了処理
    '  備考      :
    '================================================================================
    Private Sub FormClose()

        ' Must be set before Close; otherwise FormClosing would cancel again and call FormClose
        ' over and over.
        Me.bolEndFlg = True

        Me.Close()
        ' Frees the form's controls and window handle once it has closed.
        Me.Dispose()

    End Sub

End Class
