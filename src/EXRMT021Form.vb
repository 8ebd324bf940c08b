' Lets the user edit the list of fixed phrases for one phrase group, along with the group's name,
' and saves them to a per-group INI file under the report template folder. On load, the form reads
' the template path from ExcelReportMaker.ini and fills the grid from WordGroup_<code>.ini. Add,
' insert, edit, delete and move act only on the grid, and each sets a shared change flag. OK
' checks the group name, rewrites the group file from the grid and closes. Cancel, or closing the
' window, asks for confirmation when the flag is set, and every close goes through FormClose.
Option Explicit On

Public Class EXRMT021Form

    '//============================================================================
    '//  機能      : 定型文設定用のメンバー変数、プロパティを定義します
    '//  引数      : なし
    '//  説明      :
    '//============================================================================

    Private bolEndFlg As Boolean        'True:Close時のメッセージ出し抑止
    ''' <summary>
    ''' Set to True by every grid edit and by any change to the group name text, and reset to False
    ''' only at the end of WordSearch. FormClose reads it to decide whether a Cancel needs the
    ''' discard confirmation.
    ''' </summary>
    Private bolChangeFlg As Boolean     '定型文設定に変更が加えられたことを示すフラグ
    ''' <summary>
    ''' Folder read in Form_Load from the Option/TemplatePath key of ExcelReportMaker.ini in the
    ''' startup folder, with an empty string as the default. Every group file path in this form is
    ''' built as this folder plus a backslash plus a file name, so it must be set before WordSearch
    ''' or DataOk runs.
    ''' </summary>
    Private strTemplatePath As String   '帳票テンプレートフォルダパス

    '//** プロパティ領域 Start **//
    Private strGroupCode As String      '定型文グループコードのプロパティ変数
    ''' <summary>
    ''' The caller sets this before showing the form. An empty code means a new group: InputCheck
    ''' then runs the duplicate-name check, and DataOk assigns the next free numeric code here, so
    ''' after OK the field holds the code the phrases were written under.
    ''' </summary>
    Public Property GroupCode() As String
        '//****************************************************************************
        '//  機能      : GroupCode変数に対してGetを行います
        '//  注意点    :
        '//****************************************************************************
        Get
            GroupCode = strGroupCode
        End Get

        '//****************************************************************************
        '//  機能      : GroupCode変数に対してLetを行います
        '//  注意点    :
        '//****************************************************************************
        Set(ByVal Value As String)
            strGroupCode = Value
        End Set
    End Property

    Private strGroupName As String      '定型文グループ名のプロパティ変数
    ''' <summary>
    ''' Copied into the name text box on load and written back from the text box only in DataOk,
    ''' after a successful save, so a Cancel leaves the value the caller passed in.
    ''' </summary>
    Public Property GroupName() As String
        '//****************************************************************************
        '//  機能      : GroupName変数に対してGetを行います
        '//  注意点    :
        '//****************************************************************************
        Get
            GroupName = strGroupName
        End Get

        '//****************************************************************************
        '//  機能      : GroupName変数に対してLetを行います
        '//  注意点    :
        '//****************************************************************************
        Set(ByVal Value As String)
            strGroupName = Value
        End Set
    End Property
    '//** プロパティ領域 End   **//

    '//============================================================================
    '//  機能      : 定型文設定フォームに関連するコントロールの動作定義を行います
    '//  引数      : なし
    '//  説明      :
    '//============================================================================

    '//****************************************************************************
    '//  機能      : Activatedイベント。オーナーフォームの非表示を行います
    '//  引数      : (sender : System.Object)通常のイベント引数と同じ
    '//              (e : System.EventArgs)通常のイベント引数と同じ
    '//  戻り値    : なし
    '//  機能説明  : オーナーフォームを非表示にして再描画する
    '//  備考      :
    '//****************************************************************************
    Private Sub Form_Activated(ByVal sender As Object, _
                               ByVal e As System.EventArgs) _
                               Handles Me.Activated

        ' Runs on every activation, so the owner stays hidden while this dialog is up, including
        ' after a child dialog returns. FormClose makes the matching call with True to show the
        ' owner again.
        Call PublicModule.clsCommon.OwnerFormVisible(Me, False)        'オーナー非表示

        Me.Refresh()

    End Sub

    '//****************************************************************************
    '//  機能      : Loadイベント。定型文の検索を行います
    '//  引数      : (sender : System.Object)通常のイベント引数と同じ
    '//              (e : System.EventArgs)通常のイベント引数と同じ
    '//  戻り値    : なし
    '//  機能説明  :
    '//  備考      :
    '//****************************************************************************
    Private Sub Form_Load(ByVal sender As Object, _
                          ByVal e As System.EventArgs) _
                          Handles Me.Load

        ' Sizes and places the dialog, then sets anchors so the phrase grid stretches with the
        ' form, the edit buttons follow the top-right corner and OK/Cancel follow the bottom-right
        ' corner.
        Call PublicModule.clsCommon.SetSubFormPosition(Me, 540, 600)   '位置・大きさ設定

        'コントロールアンカー処理

        'フォーム上部コントロール列
        txtGroupName.Anchor = AnchorStyles.Left _
                            Or AnchorStyles.Top _
                            Or AnchorStyles.Right

        '真ん中上寄せコントロール列
        grdList.Anchor = AnchorStyles.Top _
                       Or AnchorStyles.Left _
                       Or AnchorStyles.Bottom _
                       Or AnchorStyles.Right

        'ボタン類右上
        cmdAdd.Anchor = AnchorStyles.Top _
                      Or AnchorStyles.Right
        cmdInsert.Anchor = AnchorStyles.Top _
                         Or AnchorStyles.Right
        cmdEdit.Anchor = AnchorStyles.Top _
                       Or AnchorStyles.Right
        cmdDelete.Anchor = AnchorStyles.Top _
                         Or AnchorStyles.Right
        cmdUp.Anchor = AnchorStyles.Top _
                     Or AnchorStyles.Right
        cmdDown.Anchor = AnchorStyles.Top _
                       Or AnchorStyles.Right

        'ボタン類右下
        cmdOk.Anchor = AnchorStyles.Bottom _
                     Or AnchorStyles.Right
        cmdCancel.Anchor = AnchorStyles.Bottom _
                         Or AnchorStyles.Right

        ' This must run before WordSearch, because WordSearch builds the group file path from
        ' strTemplatePath.
        strTemplatePath = PublicModule.clsCommon.GetIniString("Option", "TemplatePath", "", _
                                        Application.StartupPath & "\" & "ExcelReportMaker.ini")    'テンプレートパスを取得
        ' Assigning Text raises TextChanged, which sets bolChangeFlg to True. WordSearch runs
        ' afterwards and clears the flag, so merely opening the form never triggers the
        ' unsaved-changes prompt. Keep this order.
        txtGroupName.Text = strGroupName    'グループ名をフォームに表示

        ' Fills the grid and resets bolChangeFlg. ButtonEnabled must follow it so the button
        ' states match the number of rows just loaded.
        Call WordSearch()                   '定型文の検索

        Call ButtonEnabled()                'ボタン類の有効・無効設定

    End Sub

    '//****************************************************************************
    '//  機能      : FormClosingイベントが発生した時に処理を行います
    '//  引数      : sender: イベントの発生元
    '//              e: FormClosingEventArgs
    '//  戻り値    : なし
    '//  機能説明  :
    '//  備考      : フォームコントロールのKeyDownイベントはすべてのコントロールで反応を返さないためKeyPreviewを利用
    '//****************************************************************************
    Private Sub Form_FormClosing(ByVal sender As Object, _
                                 ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                                 Handles MyBase.FormClosing

        ' Any close that does not come from FormClose (for example the title-bar close button) is
        ' cancelled and sent through FormClose as a Cancel, so it gets the same confirmation.
        ' FormClose sets bolEndFlg before calling Close, which lets that second pass through here
        ' without being cancelled again.
        If bolEndFlg = False Then
            e.Cancel = True                     'Close中止

            Call FormClose(Windows.Forms.DialogResult.Cancel)
        End If

    End Sub

    '//****************************************************************************
    '//  機能      : 定型文一覧がダブルクリックされた時に処理を行います
    '//  引数      : (sender : System.Object)通常のイベント引数と同じ
    '//              (e : System.EventArgs)通常のイベント引数と同じ
    '//  戻り値    : なし
    '//  機能説明  : グリッド外のスペースをダブルクリックした時は何もしない
    '//****************************************************************************
    Private Sub grdList_CellDoubleClick(ByVal sender As Object, _
                                        ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
                                        Handles grdList.CellDoubleClick

        'インデックスの範囲に該当しないヘッダーの場合、処理を終了
        If e.RowIndex < 0 Then Exit Sub

        ' A header double-click has RowIndex -1 and was rejected above. For a data cell the click
        ' has already made it the current cell, which is the row DataEdit reads.
        Call DataEdit()                     '定型文をフォームに表示

    End Sub

    '//****************************************************************************
    '//  機能      : 定型文一覧上でEnterが押された時に処理を行います
    '//  引数      : (sender : System.Object)通常のイベント引数と同じ
    '//              (e : System.Windows.Forms.KeyPressEventArgs)通常のイベント引数と同じ
    '//  戻り値    : なし
    '//  機能説明  :
    '//  備考      :
    '//****************************************************************************
    Private Sub grdList_KeyPress(ByVal sender As System.Object, _
                                 ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                 Handles grdList.KeyPress

        'Enterキーの時、定型文を編集
        If e.KeyChar = ChrW(Keys.Enter) Then
            ' DataEdit reads grdList.CurrentCell, so Enter on an empty grid opens nothing.
            If grdList.Rows.Count <> 0 Then

                Call DataEdit()             '定型文をフォームに表示
            End If

            ' The key is marked handled whether or not a row was edited, so the grid never gets
            ' the Enter key press.
            e.Handled = True
        End If

    End Sub

    '//****************************************************************************
    '//  機能      : 定型文一覧のサイズが変更された時に処理を行います
    '//  引数      : (sender : System.Object)通常のイベント引数と同じ
    '//              (e : System.EventArgs)通常のイベント引数と同じ
    '//  戻り値    : なし
    '//  機能説明  :
    '//  備考      : 検索結果一覧部分のサイズが変更された時に単語表示部分の幅を変更する
    '//              グリッドサイズの変更に伴う横幅の処理を行わないとエラーになる
    '//****************************************************************************
    Private Sub grdList_Resize(ByVal sender As Object, _
                               ByVal e As System.EventArgs) _
                               Handles grdList.Resize

        '定型文の列幅をセットする
        grdList.Columns.Item(colWord.Name).Width = grdList.Width - 20

    End Sub

    '//****************************************************************************
    '//  機能      : 定型文追加が押された時に処理を行います
    '//  引数      : (sender : System.Object)通常のイベント引数と同じ
    '//              (e : System.EventArgs)通常のイベント引数と同じ
    '//  戻り値    : なし
    '//  機能説明  :
    '//  備考      :
    '//****************************************************************************
    Private Sub cmdAdd_Click(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) _
                             Handles cmdAdd.Click

        ' False appends the new phrase after the last row. This works even on an empty grid, and
        ' ButtonEnabled never disables cmdAdd.
        Call DataAdd(False)                 '定型文を一番後ろに追加

    End Sub

    '//****************************************************************************
    '//  機能      : 定型文挿入が押された時に処理を行います
    '//  引数      : (sender : System.Object)通常のイベント引数と同じ
    '//              (e : System.EventArgs)通常のイベント引数と同じ
    '//  戻り値    : なし
    '//  機能説明  :
    '//  備考      :
    '//****************************************************************************
    Private Sub cmdInsert_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles cmdInsert.Click

        ' True inserts above the current row. This needs a current cell, and ButtonEnabled
        ' disables cmdInsert while the grid has no rows.
        Call DataAdd(True)                  '選択されている定型文の上に定型文を挿入

    End Sub

    '//****************************************************************************
    '//  機能      : 定型文編集が押された時に処理を行います
    '//  引数      : (sender : System.Object)通常のイベント引数と同じ
    '//              (e : System.EventArgs)通常のイベント引数と同じ
    '//  戻り値    : なし
    '//  機能説明  :
    '//  備考      :
    '//****************************************************************************
    Private Sub cmdEdit_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) _
                              Handles cmdEdit.Click

        Call DataEdit()                     '選択されている定型文を編集

    End Sub

    '//****************************************************************************
    '//  機能      : 定型文削除が押された時に処理を行います
    '//  引数      : (sender : System.Object)通常のイベント引数と同じ
    '//              (e : System.EventArgs)通常のイベント引数と同じ
    '//  戻り値    : なし
    '//  機能説明  :
    '//  備考      :
    '//****************************************************************************
    Private Sub cmdDelete_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles cmdDelete.Click

        Call DataDelete()                   '選択されている定型文を削除

    End Sub

    '//****************************************************************************
    '//  機能      : 上へ移動が押された時に処理を行います
    '//  引数      : (sender : System.Object)通常のイベント引数と同じ
    '//              (e : System.EventArgs)通常のイベント引数と同じ
    '//  戻り値    : なし
    '//  機能説明  :
    '//  備考      :
    '//****************************************************************************
    Private Sub cmdUp_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) _
                            Handles cmdUp.Click

        ' True moves the current phrase up one row. DataMove refuses the first row and shows a
        ' message.
        Call DataMove(True)                 '選択されている定型文を一つ上へ移動

    End Sub

    '//****************************************************************************
    '//  機能      : 下へ移動が押された時に処理を行います
    '//  引数      : (sender : System.Object)通常のイベント引数と同じ
    '//              (e : System.EventArgs)通常のイベント引数と同じ
    '//  戻り値    : なし
    '//  機能説明  :
    '//  備考      :
    '//****************************************************************************
    Private Sub cmdDown_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) _
                              Handles cmdDown.Click

        ' False moves the current phrase down one row. DataMove refuses the last row and shows a
        ' message.
        Call DataMove(False)                '選択されている定型文を一つ下へ移動

    End Sub

    '//****************************************************************************
    '//  機能      : 設定保存が押された時に処理を行います
    '//  引数      : (sender : System.Object)通常のイベント引数と同じ
    '//              (e : System.EventArgs)通常のイベント引数と同じ
    '//  戻り値    : なし
    '//  機能説明  :
    '//  備考      :
    '//****************************************************************************
    Private Sub cmdOk_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) _
                            Handles cmdOk.Click

        ' Only DataOk writes anything to disk, and it closes the form only when InputCheck passes.
        Call DataOk()                       'グループ名、定型文をINIファイルへ保存

    End Sub

    '//****************************************************************************
    '//  機能      : キャンセルが押された時に処理を行います
    '//  引数      : (sender : System.Object)通常のイベント引数と同じ
    '//              (e : System.EventArgs)通常のイベント引数と同じ
    '//  戻り値    : なし
    '//  機能説明  :
    '//  備考      :
    '//****************************************************************************
    Private Sub cmdCancel_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles cmdCancel.Click

        ' Passes Cancel so FormClose asks before discarding edits when bolChangeFlg is set.
        Call FormClose(Windows.Forms.DialogResult.Cancel)

    End Sub

    '//============================================================================
    '//  機能      : 定型文設定フォームで使用する関数の定義を行います
    '//  引数      : なし
    '//  説明      :
    '//============================================================================

    '//****************************************************************************
    '//  機能      : 定型文の追加を行います
    '//  引数      : bolInsert (I)    True  -> 選択されている定型文の上に挿入を行います
    '//                               False -> 定型文一覧の一番後ろに追加を行います
    '//  戻り値    : なし
    '//  機能説明  : 入力された定型文をグリッドに追加します
    '//  備考      :
    '//****************************************************************************
    Private Sub DataAdd(ByVal bolInsert As Boolean)

        ' Index of the row that receives the new phrase. It is chosen differently for append and
        ' insert below.
        Dim intIndex As Integer             '行インデックス
        ' A fresh EXRMT022Form dialog for each call, disposed at the end whether or not the user
        ' pressed OK.
        Dim frm As New EXRMT022Form         '定型文追加・編集フォーム

        Me.Cursor = Cursors.WaitCursor                          '待機中カーソル

        '画面項目初期化
        frm.Word = ""
        ' New phrases start with a selection category of the string "True" and an empty color. An
        ' empty color makes ForeColorSet draw the row in black.
        frm.SelectKbn = "True"
        frm.Color = ""

        ' The grid changes only when the dialog returns OK. Any other result leaves the grid and
        ' bolChangeFlg unchanged.
        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

            ' Append: the new row is the last one, so with three rows the new phrase gets index 3.
            If bolInsert = False Then
                grdList.Rows.Add()                              '行を加える
                intIndex = grdList.Rows.Count - 1               '追加（挿入）データの行インデックス
            Else
                ' Inserting at the current row index pushes the current row down one place, and
                ' the current cell moves with it. For example, with the current cell on row 2, the
                ' new row becomes row 2 and the current cell moves to row 3, so subtracting one on
                ' the next line gives back 2.
                grdList.Rows.Insert(grdList.CurrentCell.RowIndex)   '挿入
                intIndex = grdList.CurrentCell.RowIndex - 1         '追加（挿入）データの行インデックス
            End If

            ' The word, selection category and color go into three cells of the same row. DataOk,
            ' DataMove and WordSearch all work on these same three columns.
            grdList.Rows(intIndex).Cells(colWord.Name).Value = frm.Word         '定型文をセット
            grdList.Rows(intIndex).Cells(colSelectKbn.Name).Value = frm.SelectKbn '選択区分をセット
            grdList.Rows(intIndex).Cells(colColor.Name).Value = frm.Color       '文字色をセット

            ' Applies the chosen color to the row now that its color cell is filled. The row
            ' starts with the grid's default style.
            Call ForeColorSet(intIndex)                         '文字色のセット

            ' Makes the new phrase the selected, current row, so a following Insert, Edit or Move
            ' acts on it.
            grdList.Rows(intIndex).Selected = True              '行を選択状態にする
            grdList.CurrentCell = grdList.Item(colWord.Name, intIndex)

            grdList.Focus()                                     'カーソルをグリッドに移動

            ' The first phrase added to an empty grid turns on Insert, Edit and Delete. A second
            ' phrase turns on Up and Down.
            Call ButtonEnabled()                                'ボタンの状態更新

            ' Marks the grid as changed, so a later Cancel asks for confirmation.
            bolChangeFlg = True                                 '設定に変更があった状態にする

        End If

        ' Runs on both the OK and the cancel path, so the dialog is always released.
        frm.Dispose()
        Me.Cursor = Cursors.Default                             '元に戻す

    End Sub

    '//****************************************************************************
    '//  機能      : 定型文の編集を行います
    '//  引数      : なし
    '//  戻り値    : なし
    '//  機能説明  :
    '//  備考      :
    '//****************************************************************************
    Private Sub DataEdit()

        ' Index of the row being edited, taken from the current cell after the dialog closes.
        Dim intIndex As Integer             '行インデックス
        ' A separate dialog instance loaded with the current row's three cell values. Its OK
        ' result writes all three values back to the same row.
        Dim frm As New EXRMT022Form         '定型文追加・編集フォーム

        Me.Cursor = Cursors.WaitCursor                          '待機中カーソル

        '選択されている定型文をフォームに表示
        frm.Word = grdList.Rows(grdList.CurrentCell.RowIndex).Cells(colWord.Name).Value
        ' The selection category and color are passed exactly as stored in the cells, so a row
        ' loaded from the file keeps its own values when edited.
        frm.SelectKbn = grdList.Rows(grdList.CurrentCell.RowIndex).Cells(colSelectKbn.Name).Value     '選択区分をセット
        frm.Color = grdList.Rows(grdList.CurrentCell.RowIndex).Cells(colColor.Name).Value             '文字色をセット

        ' Any result other than OK leaves the row and bolChangeFlg unchanged.
        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

            ' The dialog is modal, so the current cell is the same row that was read above.
            intIndex = grdList.CurrentCell.RowIndex             '編集データの行インデックス

            grdList.Rows(intIndex).Cells(colWord.Name).Value = frm.Word
            grdList.Rows(intIndex).Cells(colSelectKbn.Name).Value = frm.SelectKbn '選択区分をセット
            grdList.Rows(intIndex).Cells(colColor.Name).Value = frm.Color       '文字色をセット

            ' Recolors the row, because the dialog may have returned a different color value.
            Call ForeColorSet(intIndex)                             '文字色のセット

            grdList.Focus()                                         'カーソルをグリッドに移動

            ' The flag is set on any OK result, even if the values did not change.
            bolChangeFlg = True                                     '設定に変更があった状態にする

        End If

        frm.Dispose()
        Me.Cursor = Cursors.Default                                 '元に戻す

    End Sub

    '//****************************************************************************
    '//  機能      : 定型文の削除を行います
    '//  引数      : なし
    '//  戻り値    : なし
    '//  機能説明  :
    '//  備考      :
    '//****************************************************************************
    Private Sub DataDelete()

        '削除の確認
        If MsgBox("[" & Replace(grdList.Rows(grdList.CurrentCell.RowIndex).Cells(colWord.Name).Value, vbLf, "") & "] を削除してもよろしいですか？", _
                   MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.ProductName) = vbNo Then Exit Sub

        ' Reached only after the user answers Yes to the prompt above. That prompt removes line
        ' feeds from the phrase so a multi-line phrase shows on one line.
        Me.Cursor = Cursors.WaitCursor                      '待機中カーソル

        ' Removes the current row from the grid only. The group file is rewritten from the grid as
        ' a whole in DataOk.
        grdList.Rows.Remove(grdList.CurrentRow)             '行を削除

        ' Deleting the last remaining row disables every button except Add, OK and Cancel, and
        ' going from two rows to one disables Up and Down.
        Call ButtonEnabled()                                'ボタンの状態更新

        bolChangeFlg = True                                 '設定に変更があった状態にする

        Me.Cursor = Cursors.Default                         '元に戻す

    End Sub

    '//****************************************************************************
    '//  機能      : 定型文の移動を行います
    '//  引数      : bolUpDown     True  -> 一つ上の行に移動を行います
    '//                            False -> 一つ下の行に移動を行います
    '//  戻り値    : なし
    '//  機能説明  : 選択行と移動先の行の内容を入れ替える
    '//  備考      :
    '//****************************************************************************
    Private Sub DataMove(ByVal bolUpDown As Boolean)

        ' The move swaps the three cell values between the current row and its neighbor, rather
        ' than moving row objects. Each row keeps its position and gets its color again from
        ' ForeColorSet.
        Dim intChangeSourceIndex As Integer         '選択中（ソース）
        Dim intChangeDestIndex As Integer           '変更先（ディスティネーション）
        Dim strWordNo As String                     '選択区分
        Dim strWordCode As String                   '文字色
        Dim strWord As String                       '定型文

        '移動範囲のチェック
        If bolUpDown = True Then
            '移動範囲外の行が選択された場合は終了
            If grdList.CurrentCell.RowIndex = 0 Then
                ' Moving up from row 0 would address row -1, so the move stops here with a
                ' message.
                MsgBox("先頭行のため、移動できません。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                Exit Sub
            End If
            intChangeSourceIndex = grdList.CurrentCell.RowIndex
            intChangeDestIndex = grdList.CurrentCell.RowIndex - 1
        Else
            ' Moving down from the last row would address a row past the end, so the move stops
            ' here with a message.
            If grdList.CurrentCell.RowIndex = grdList.Rows.Count - 1 Then
                MsgBox("最終行のため、移動できません。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                Exit Sub
            End If
            intChangeSourceIndex = grdList.CurrentCell.RowIndex
            intChangeDestIndex = grdList.CurrentCell.RowIndex + 1
        End If

        ' For example, with the current cell on row 3 and Up pressed, the source is row 3 and the
        ' destination is row 2.
        Me.Cursor = Cursors.WaitCursor                                  '待機中カーソル

        '選択中（ソース）の行データ退避
        strWord = grdList.Rows(intChangeSourceIndex).Cells(colWord.Name).Value
        ' All three values of the source row are saved first, because the next block overwrites
        ' them with the destination's values.
        strWordNo = grdList.Rows(intChangeSourceIndex).Cells(colSelectKbn.Name).Value
        strWordCode = grdList.Rows(intChangeSourceIndex).Cells(colColor.Name).Value

        'ターゲットの行を表示上変更
        grdList.Rows(intChangeSourceIndex).Cells(colWord.Name).Value = grdList.Rows(intChangeDestIndex).Cells(colWord.Name).Value
        ' The source row now takes the destination row's category and color as well as its word,
        ' so all three fields travel together.
        grdList.Rows(intChangeSourceIndex).Cells(colSelectKbn.Name).Value = grdList.Rows(intChangeDestIndex).Cells(colSelectKbn.Name).Value
        grdList.Rows(intChangeSourceIndex).Cells(colColor.Name).Value = grdList.Rows(intChangeDestIndex).Cells(colColor.Name).Value
        ' Colors are stored in the row style rather than the cell values, so each changed row
        ' needs ForeColorSet again.
        Call ForeColorSet(intChangeSourceIndex)

        '選択中（ソース）の行を表示上変更
        grdList.Rows(intChangeDestIndex).Cells(colWord.Name).Value = strWord
        grdList.Rows(intChangeDestIndex).Cells(colSelectKbn.Name).Value = strWordNo
        grdList.Rows(intChangeDestIndex).Cells(colColor.Name).Value = strWordCode
        ' The destination row now holds the phrase that was current before the move.
        Call ForeColorSet(intChangeDestIndex)

        ' The selection follows the moved phrase, so pressing Up or Down again keeps moving the
        ' same phrase.
        grdList.Rows(intChangeDestIndex).Selected = True                        '選択行を設定
        grdList.CurrentCell = grdList.Item(colWord.Name, intChangeDestIndex)

        grdList.Focus()                                                         'カーソルをグリッドに移動

        ' The new order reaches the file only when DataOk rewrites the group file.
        bolChangeFlg = True                                                     '設定に変更があった状態にする

        Me.Cursor = Cursors.Default                     '元に戻す

    End Sub

    '//****************************************************************************
    '//  機能      : 定型文の設定保存を行います
    '//  引数      : なし
    '//  戻り値    : なし
    '//  機能説明  :
    '//  備考      : 最後に定型文設定画面を閉じます。
    '//****************************************************************************
    Private Sub DataOk()

        ' Grid row index used when writing the rows out. Each row becomes key Word<index+1>, so
        ' row 0 is written to Word1.
        Dim i As Integer            ' ループインデックス
        Dim intIndex As Integer     ' 行インデックス
        Dim intGroupCount As Integer        '定型グループ数
        Dim strGroupCodeTmp As String       '定型グループ初期化用
        Dim intWordCount As Integer         '定型文数
        Dim strWordData As String           '定型文INIファイル書き込み用
        Dim intGroupCodeMax As Integer      '定型文グループ番号最大値

        ' The cursor is reset on both exits: the failed-check exit and the save path.
        Me.Cursor = Cursors.WaitCursor      '待機カーソル

        'テキストボックス入力チェック
        If Not InputCheck() Then
            ' A failed check has already shown a message and moved focus to the name box, and the
            ' form stays open with the grid untouched.
            Me.Cursor = Cursors.Default                                     '元に戻す
            Exit Sub
        End If

        '定型文グループ設定ファイルにデータを保存
        If strGroupCode <> "" Then  '定型文グループコードが取得できていた場合

            '初期化（既存の定型文を全て消す）
            intWordCount = PublicModule.clsCommon.GetIniString("Word", "Count", "0", _
                                        strTemplatePath & "\" & Replace("WordGroup.ini", ".ini", "_" & strGroupCode & ".ini"))
            '定型文の件数回ループ
            For i = 1 To intWordCount
                ' Existing group: uses the Count stored in the file to walk Word1 through WordN
                ' and passes Nothing as each value before rewriting. For example, a file with
                ' Count 5 saved from a three-row grid gets Word1 to Word5 cleared and then Word1
                ' to Word3 written.
                Call PublicModule.clsCommon.SetIniString("Word", "Word" & i, Nothing, _
                                  strTemplatePath & "\" & Replace("WordGroup.ini", ".ini", "_" & strGroupCode & ".ini"))   'データを初期化
            Next

        Else            '定型文グループコードが取得できていない場合はグループcodeを設定
            ' New group: the code becomes one more than the highest code listed in the Group
            ' section of WordGroup.ini. With no groups listed the loop does not run, and the code
            ' is 1.
            intGroupCodeMax = 0
            ' Each GroupN entry holds fields separated by "^", with the numeric code in field 1
            ' and the name in field 2, the same layout InputCheck reads.
            intGroupCount = PublicModule.clsCommon.GetIniString("Group", "Count", "0", _
                                         strTemplatePath & "\" & "WordGroup.ini")                '定型グループ数を取得
            For i = 1 To intGroupCount
                strGroupCodeTmp = PublicModule.clsCommon.GetIniString("Group", "Group" & i, "", _
                                               strTemplatePath & "\" & "WordGroup.ini")
                If Trim(strGroupCodeTmp) <> "" Then
                    ' Blank entries are skipped. A non-blank entry is expected to have an integer
                    ' in field 1, because CInt converts it. For example, the entries "3^Greetings"
                    ' and "7^Notes" give a maximum of 7.
                    If intGroupCodeMax < CInt(PublicModule.clsCommon.GetWord(strGroupCodeTmp, "^", 1)) Then  '最大値を取得
                        intGroupCodeMax = CInt(PublicModule.clsCommon.GetWord(strGroupCodeTmp, "^", 1))      '格納
                    End If
                End If
            Next

            ' Continuing that example, 7 + 1 becomes the string "8", so the phrases go to
            ' WordGroup_8.ini. This form writes no Group entry itself, and the new code is left in
            ' the GroupCode property.
            strGroupCode = intGroupCodeMax + 1
        End If

        ' The file name comes from replacing ".ini" in "WordGroup.ini", giving for example
        ' WordGroup_8.ini. Count is the current grid row count, and it matches the number of Word
        ' keys written below.
        Call PublicModule.clsCommon.SetIniString("Word", "Count", grdList.Rows.Count, _
                          strTemplatePath & "\" & Replace("WordGroup.ini", ".ini", "_" & strGroupCode & ".ini"))
        ' Rows are written in grid order, so the order set with Up and Down is the order in the
        ' file.
        For intIndex = 0 To grdList.Rows.Count - 1
            'グループ設定ファイルに書き込む定型文データを生成
            strWordData = ""
            ' Each entry is word^category^color. Line feeds in the word are stored as "~", because
            ' an INI value holds a single line, and WordSearch turns "~" back into line feeds. For
            ' example, a two-line phrase "A" + LF + "B" with category True and color 255 is stored
            ' as "A~B^True^255".
            strWordData &= Replace(grdList.Rows(intIndex).Cells(colWord.Name).Value, vbLf, "~")
            strWordData &= "^" & grdList.Rows(intIndex).Cells(colSelectKbn.Name).Value
            strWordData &= "^" & grdList.Rows(intIndex).Cells(colColor.Name).Value

            'グリッドの値をINIファイルに保存
            Call PublicModule.clsCommon.SetIniString("Word", "Word" & intIndex + 1, strWordData, _
                              strTemplatePath & "\" & Replace("WordGroup.ini", ".ini", "_" & strGroupCode & ".ini"))
        Next

        ' The name is copied into the property only after a successful save, so a canceled dialog
        ' leaves GroupName as the caller set it.
        strGroupName = txtGroupName.Text    'グループ名を設定

        Me.Cursor = Cursors.Default        '元に戻す

        ' OK skips the unsaved-changes confirmation in FormClose.
        Call FormClose(Windows.Forms.DialogResult.OK)

    End Sub

    '//****************************************************************************
    '//  機能      : 入力チェックを行います
    '//  引数      : 
    '//  戻り値    : 処理結果     True:OK、False:エラー
    '//  機能説明  : グループ名称が正しく入力されているかを判断します。    
    '//  備考      : 
    '//****************************************************************************
    Private Function InputCheck() As Boolean

        ' Counts the name's length in Shift_JIS bytes: full-width characters take two bytes and
        ' half-width ASCII characters take one. The 40-byte limit below therefore allows 20
        ' full-width or 40 half-width characters.
        Dim sEnc As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        Dim intGroupCount As Integer        '定型グループ数
        Dim strGroupCodeTmp As String       '定型グループ初期化用
        Dim intLoop1 As Integer             'ループインデックス

        '定型グループ名がブランクまたは未設定の場合の処理 
        If txtGroupName.TextLength = 0 Or Trim(txtGroupName.Text) = "" Then
            ' An empty name, or one made only of spaces, is rejected before the length and
            ' duplicate checks run.
            MsgBox("グループ名が未入力です。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.ProductName)
            txtGroupName.Focus()
            Return False
        End If

        '定型グループ名が40バイトを超えている場合の処理
        If sEnc.GetByteCount(txtGroupName.Text) > 40 Then
            ' For example, 21 full-width characters are 42 bytes and are rejected, while 20
            ' full-width characters plus nothing else are exactly 40 bytes and pass.
            MsgBox("グループ名は全角20文字以内で入力してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.ProductName)
            txtGroupName.Focus()
            Return False
        End If

        '定型グループ名重複チェック
        If strGroupCode = "" Then                                               ' 新規グループの場合のみ重複チェックを行う
            ' The duplicate check runs only for a new group, that is, when strGroupCode is empty.
            ' It reads the same Group section that DataOk scans to assign the new code.
            intGroupCount = PublicModule.clsCommon.GetIniString("Group", "Count", "0", _
                                         strTemplatePath & "\" & "WordGroup.ini")
            'ファイルに書かれているグループ数のループ
            For intLoop1 = 1 To intGroupCount
                strGroupCodeTmp = PublicModule.clsCommon.GetIniString("Group", "Group" & intLoop1, "", _
                                strTemplatePath & "\" & "WordGroup.ini")        '定型文グループをINIファイルから取得
                If Trim(strGroupCodeTmp) <> "" Then
                    ' Compares the entered name with field 2 of each non-blank GroupN entry. The
                    ' comparison is exact and case-sensitive, and it does not trim the text.
                    If txtGroupName.Text = PublicModule.clsCommon.GetWord(strGroupCodeTmp, "^", 2) Then        'グループ名を比較
                        MsgBox("入力されたグループ名は既に登録されています。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.ProductName)
                        txtGroupName.Focus()
                        Return False
                    End If
                End If
            Next
        End If

        ' Reached only when all the checks pass for this kind of group.
        Return True

    End Function

    '//****************************************************************************
    '//  機能      : フォームを閉じます
    '//  引数      : DialogResult
    '//  戻り値    : なし
    '//  機能説明  : フォームへの戻り値を設定しフォームを閉じます
    '//  備考      : キャンセル時、未保存の変更があれば確認を行います。
    '//****************************************************************************
    Private Sub FormClose(ByVal intDialogResult As Windows.Forms.DialogResult)

        'キャンセル処理時、変更の破棄を確認する
        If intDialogResult = Windows.Forms.DialogResult.Cancel Then
            '設定に変更が加えられている場合、警告を出す
            If bolChangeFlg = True Then
                ' Only a Cancel with unsaved edits asks. Answering No returns without closing, so
                ' the form and its edits stay as they are.
                If MsgBox("定型文設定に変更があります。" & vbCrLf _
                            & "変更を保存せずに終了しますか？", _
                            MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                            My.Application.Info.ProductName) _
                            = MsgBoxResult.No _
                Then
                    ' Exiting here also leaves bolEndFlg False. A close that came from FormClosing
                    ' has already been cancelled there, so the window stays open.
                    Exit Sub
                End If
            End If
        End If

        ' Shows the owner form again, undoing the hide done in Form_Activated.
        Call PublicModule.clsCommon.OwnerFormVisible(Me, True)     'オーナー表示

        ' Must be set before Close. Otherwise Form_FormClosing would cancel this close and call
        ' FormClose again.
        bolEndFlg = True                    'Close時のメッセージ出し抑止
        Me.DialogResult = intDialogResult

        ' Close raises FormClosing, which now lets the close through because bolEndFlg is True.
        ' The dialog result set above is what the caller's ShowDialog returns.
        Me.Close()
        Me.Dispose()

    End Sub

    '//****************************************************************************
    '//  機能      : ボタンの有効・無効の設定を行います
    '//  引数      : なし
    '//  戻り値    : なし
    '//  機能説明  : グリッドに表示するアイテムがない場合
    '//              上へ・下へ移動、挿入、編集、削除ボタンを無効にする
    '//  備考      :
    '//****************************************************************************
    Private Sub ButtonEnabled()

        ' Every button that needs a current row is disabled on an empty grid, because those
        ' handlers read grdList.CurrentCell or CurrentRow. Add, OK and Cancel are never changed
        ' here.
        If grdList.Rows.Count = 0 Then
            'アイテムが読み込まれていない場合、ボタンを無効にする
            cmdInsert.Enabled = False
            cmdEdit.Enabled = False
            cmdDelete.Enabled = False
            cmdUp.Enabled = False
            cmdDown.Enabled = False
        Else
            cmdInsert.Enabled = True
            cmdEdit.Enabled = True
            cmdDelete.Enabled = True

            ' Up and Down need at least two rows. With a single row they could only hit the
            ' first-row or last-row message in DataMove.
            If grdList.Rows.Count >= 2 Then
                cmdUp.Enabled = True
                cmdDown.Enabled = True
            Else
                cmdUp.Enabled = False
                cmdDown.Enabled = False
            End If

        End If

    End Sub

    '//****************************************************************************
    '//  機能      : 定型文の検索を行います
    '//  引数      : なし
    '//  戻り値    : なし
    '//  機能説明  : 選択されているグループの定型文を全て画面に表示する
    '//  備考      :
    '//****************************************************************************
    Private Sub WordSearch()

        ' Loads the group file named from strGroupCode into the grid. An empty code points at a
        ' file whose name ends in "_.ini". When that file has no Count key, the default "0" leaves
        ' the grid empty.
        Dim intWordCount As Integer     '定型文数
        Dim intLoop As Integer          '単語インデックス
        Dim intDispIndex As Integer     '行インデックス
        Dim strWordData As String       'INIファイルから取得した定型文情報

        '全件追加ループで行数が大量にある事に伴い行が錯綜してくるためAllRowsのRemoveだと誤動作を無くせない場合がある為、Clear
        grdList.Rows.Clear()

        '定型文情報を全件読み込み、定型文一覧に追加する
        intWordCount = PublicModule.clsCommon.GetIniString("Word", "Count", "0", _
                                    strTemplatePath & "\" & Replace("WordGroup.ini", ".ini", "_" & strGroupCode & ".ini"))
        ' Walks Word1 to WordN using the stored Count. Blank entries are skipped, so the grid can
        ' have fewer rows than Count. For example, Count 3 with an empty Word2 gives two rows, and
        ' a later save rewrites them as Word1 and Word2 with Count 2.
        For intLoop = 1 To intWordCount
            strWordData = PublicModule.clsCommon.GetIniString("Word", "Word" & intLoop, "", _
                                       strTemplatePath & "\" & Replace("WordGroup.ini", ".ini", "_" & strGroupCode & ".ini"))
            ' A blank entry adds no row, which keeps the grid row indexes continuous even when the
            ' file has gaps.
            If Trim(strWordData) <> "" Then
                grdList.Rows.Add()      ' グリッドに行を追加
                intDispIndex = grdList.Rows.Count - 1
                ' Reverses the format written by DataOk: field 1 is the word with "~" turned back
                ' into line feeds, field 2 is the category and field 3 is the color.
                grdList.Rows(intDispIndex).Cells(colWord.Name).Value = Replace(PublicModule.clsCommon.GetWord(strWordData, "^", 1), "~", vbLf)     '定型文をコントロール上に表示する為のコード置換
                grdList.Rows(intDispIndex).Cells(colSelectKbn.Name).Value = PublicModule.clsCommon.GetWord(strWordData, "^", 2)                    '選択区分を取得
                grdList.Rows(intDispIndex).Cells(colColor.Name).Value = PublicModule.clsCommon.GetWord(strWordData, "^", 3)                        '文字色を取得
                Call ForeColorSet(intDispIndex)
            End If
        Next

        ' Loading rows does not count as a change, so a Cancel right after opening closes without
        ' asking.
        bolChangeFlg = False            '設定に変更がない状態にする

    End Sub

    '//****************************************************************************
    '//  機能      : 文字色の設定を行います
    '//  引数      : intRowIndex     (I)   変更対象の行インデックス
    '//  戻り値    : なし
    '//  機能説明  : 一覧の文字色と選択状態の文字色を変更する
    '//  備考      :
    '//****************************************************************************
    Private Sub ForeColorSet(ByVal intRowIndex As Integer)

        '文字色設定がされており数値データである場合、文字色を変更する
        If IsNumeric(grdList.Rows(intRowIndex).Cells(colColor.Name).Value) = True Then
            ' A numeric color value is read as a Win32 COLORREF, whose low byte is red, so 255
            ' gives pure red. The selection fore color is set too, so a selected row keeps its
            ' text color.
            grdList.Rows(intRowIndex).DefaultCellStyle.ForeColor = ColorTranslator.FromWin32(grdList.Rows(intRowIndex).Cells(colColor.Name).Value)          'グリッド
            grdList.Rows(intRowIndex).DefaultCellStyle.SelectionForeColor = ColorTranslator.FromWin32(grdList.Rows(intRowIndex).Cells(colColor.Name).Value)  '選択時グリッド
        Else
            ' An empty or non-numeric color, such as the empty string given to new phrases, falls
            ' back to black for both the normal and the selected state.
            grdList.Rows(intRowIndex).DefaultCellStyle.ForeColor = Color.Black          'グリッド
            grdList.Rows(intRowIndex).DefaultCellStyle.SelectionForeColor = Color.Black '選択時グリッド
        End If

    End Sub

    '//****************************************************************************
    '//  機能      : テキスト入力コントロールでフォーカス取得時に処理を行います
    '//  引数      : sender: イベントの発生元
    '//              e: イベントデータ
    '//  戻り値    : なし
    '//  機能説明  : 全ての文字が選択状態になります
    '//  備考      :
    '//****************************************************************************
    Private Sub ControlEnter(ByVal sender As Object, ByVal e As System.EventArgs) _
                             Handles txtGroupName.Enter

        ' Selecting all the text on focus means typing replaces the whole group name.
        sender.SelectAll()          '文字列を全選択
    End Sub

    '//****************************************************************************
    '//  機能      : テキスト入力コントロールで何かボタンが押された時に処理を行います
    '//  引数      : sender: イベントの発生元
    '//              e: イベントデータ
    '//  戻り値    : なし
    '//  機能説明  : リターンキーが押された時は次のコントロールへフォーカスを移します
    '//  備考      :
    '//****************************************************************************
    Private Sub ControlKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                               Handles txtGroupName.KeyDown

        ' Enter moves focus instead of being typed. Shift+Enter moves backward, and the last
        ' argument lets the move wrap around past the last or first control.
        If e.KeyCode = Keys.Enter Then
            ' The arguments choose forward when Shift is not held, only controls with TabStop set,
            ' nested controls included, and wrapping at the ends.
            Me.SelectNextControl(sender, Not e.Shift, True, True, True)
            e.Handled = True
        End If

    End Sub

    '//****************************************************************************
    '//  機能      : テキスト入力コントロールでキーが押された時に処理を行います
    '//  引数      : sender: イベントの発生元
    '//              e: イベントデータ
    '//  戻り値    : なし
    '//  機能説明  : 入力可能ボックスに設定されている文字以外は入力できません
    '//  備考      :
    '//****************************************************************************
    Private Sub ControlKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                Handles txtGroupName.KeyPress

        '半角数字・半角英字・全角のみ入力可とする
        If Not PublicModule.clsCommon.CheckInputKey(e.KeyChar, CommonClass.InputType.All) Then
            ' A key that CheckInputKey rejects for InputType.All is marked handled, so the
            ' character never reaches the text box.
            e.Handled = True
        End If

    End Sub

    '//****************************************************************************
    '//  機能      : テキスト入力コントロールのテキストが変更された時に処理を行います
    '//  引数      : sender: イベントの発生元
    '//              e: イベントデータ
    '//  戻り値    : なし
    '//  機能説明  : 設定に変更があった状態に設定します
    '//  備考      :
    '//****************************************************************************
    Private Sub ControlTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                   Handles txtGroupName.TextChanged

        ' Also fires when Form_Load fills the text box. WordSearch then clears the flag again, so
        ' only later typing counts as a change.
        bolChangeFlg = True             '設定に変更があった状態にする
    End Sub

End Class
