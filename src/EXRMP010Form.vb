Option Strict Off
Option Explicit On

Imports System.IO

''' <summary>
''' Main report-output window: it lists Excel templates from a configured folder in a tree, reads
''' the chosen template's "system" sheet into a grid of extraction conditions and input items,
''' validates what the user typed, and hands the values to clsOutput.Print to produce a report.
''' Settings come from ExcelReportMaker.ini at load and from the option dialog later. They are kept
''' in the form's string fields, which the template tree, the output list and the output step all
''' read. A second grid lists saved output workbooks by computer folder for opening or deleting.
''' Every close is routed through FormClose, guarded by bolEndFlg.
''' </summary>
Public Class EXRMP010Form

    ''' <summary>
    ''' Set only by FormClose just before it calls Close. While it is False, Form_FormClosing
    ''' cancels every close request and reroutes it through FormClose, so the flag is what lets the
    ''' second Close complete instead of looping back into FormClose.
    ''' </summary>
    Private bolEndFlg As Boolean
    ''' <summary>
    ''' Set on Ctrl+C in grdList_KeyDown and consumed in grdList_KeyUp, which does the actual
    ''' clipboard write and then resets it, so the copy happens on key release rather than key
    ''' press.
    ''' </summary>
    Private bolClipboardFlg As Boolean
    ''' <summary>
    ''' Root folder of the template tree. It is read from the ini file at load and replaced from the
    ''' option dialog, and it serves both as the root node's key and as the folder
    ''' TemplateListFolderSet walks.
    ''' </summary>
    Private strTemplatePath As String
    ''' <summary>
    ''' Content text captured when a content cell starts editing, so grdList_CellEndEdit can tell
    ''' whether the text really changed before mirroring it to a linked input row.
    ''' </summary>
    Private strNaiyo As String
    ''' <summary>
    ''' "1" means output workbooks are kept in per-computer folders. Only with "1" does
    ''' OutputListSet fill the output list and InputCheck test whether the target file is in use;
    ''' any other value leaves the list empty.
    ''' </summary>
    Private strOutputAutoSave As String
    ''' <summary>
    ''' Folder holding one subfolder per computer name. OutputListSet scans its subfolders, and
    ''' InputCheck builds this computer's target folder as this path plus "\" plus COMPUTERNAME.
    ''' </summary>
    Private strOutputPath As String
    ''' <summary>
    ''' "1" lists only the current computer's subfolder in the output list and "2" lists every
    ''' subfolder; any other value lists none.
    ''' </summary>
    Private strOutputListKbn As String

    '************************************************************************************************
    '　処理概要　：画面アクティブ処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub Form_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        Me.Refresh()

    End Sub

    '************************************************************************************************
    '　処理概要　：画面ロード処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'フォーム位置設定
        clsCommon.SetMainFormPosition(Me)

        'アンカー設定
        spcMainContainer.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right Or AnchorStyles.Bottom
        ' The label and the grid stretch with the window while the two buttons stay pinned to the
        ' top-right corner, so resizing widens the label and keeps the buttons at the right edge.
        lblTemplateFile.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
        cmdOutput.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cmdEnd.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        grdList.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right Or AnchorStyles.Bottom

        'パラメータ読込
        'テンプレート保存先パス
        strTemplatePath = clsCommon.GetIniString("Option", "TemplatePath", "", Application.StartupPath & "\ExcelReportMaker.ini")
        '帳票出力後の保存
        strOutputAutoSave = clsCommon.GetIniString("Option", "OutputAutoSave", "1", Application.StartupPath & "\ExcelReportMaker.ini")
        '帳票出力先パス
        strOutputPath = clsCommon.GetIniString("Option", "OutputPath", "", Application.StartupPath & "\ExcelReportMaker.ini")
        '出力帳票一覧表示欄
        strOutputListKbn = clsCommon.GetIniString("Option", "OutputListKbn", "1", Application.StartupPath & "\ExcelReportMaker.ini")

        'テンプレート保存先パスが指定されていない場合、オプション設定画面を起動する
        If strTemplatePath = "" Then

            ' An empty template path is handled as a first start: the option dialog has to be
            ' confirmed before loading can continue, because without a template folder the tree
            ' has no root to walk.
            Dim objForm As New EXRMT030Form

            Me.Cursor = Cursors.WaitCursor

            'オプション設定画面表示
            If objForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                ' On OK the dialog's four values replace the ones just read from the ini file, so
                ' the rest of the load uses what the user has just chosen.
                strTemplatePath = objForm.TemplatePath
                strOutputAutoSave = objForm.OutputAutoSave
                strOutputPath = objForm.OutputPath
                strOutputListKbn = objForm.OutputListKbn

                ' An unset registry Date value is written as a single space here. The trial block
                ' below treats that single-space value as the first start and overwrites it with
                ' the encrypted start date.
                If GetSetting(My.Application.Info.AssemblyName, "RegInfo", "Date", "") = "" Then

                    Call SaveSetting(My.Application.Info.AssemblyName, "RegInfo", "Date", " ")

                End If

            Else

                ' Cancelling the dialog closes the window through FormClose, which also disposes
                ' the form. The IsDisposed test below then stops the rest of the load from
                ' touching disposed controls.
                Call FormClose()

            End If

            ' The dialog is disposed on both paths, after its values have been copied into the
            ' fields.
            objForm.Dispose()

            Me.Cursor = Cursors.Default

            'オプション設定がキャンセルされ画面を閉じた場合、以降の処理は行わない
            If IsDisposed Then Exit Sub

        End If

        'ライセンスが認証されていない場合、試用期間のチェック
        If clsCommon.CheckLicense(GetSetting(My.Application.Info.AssemblyName, "RegInfo", "License", "")) = False Then

            '初回起動
            If GetSetting(My.Application.Info.AssemblyName, "RegInfo", "Date", "") = " " Or clsCommon.GetRegEndDate() <> "" And clsCommon.GetRegEndDate() < Format$(DateAdd(DateInterval.Day, 14, File.GetLastWriteTime(Application.ExecutablePath)), "yyyy/MM/dd") Then

                ' This branch runs when the Date value still holds the single-space marker, or
                ' when clsCommon.GetRegEndDate returns a non-empty value earlier than the
                ' executable's last write time plus 14 days. And binds tighter than Or, and both
                ' sides are "yyyy/MM/dd" strings, so the text comparison follows date order.
                ' Today's date is then encrypted with STR_REG_DATEKEY and stored as the Date
                ' value.
                Dim strKey, strDate As String
                strKey = STR_REG_DATEKEY
                strDate = clsCommon.GetDateTimeNow.ToString("yyyy/MM/dd")
                strDate = clsCommon.GetEncryptString(strDate, strKey)
                Call SaveSetting(My.Application.Info.AssemblyName, "RegInfo", "Date", strDate)

            Else

                '試用期間チェック
                If clsCommon.CheckRegDate() = False Then

                    '試用期間が経過していた場合、メッセージ表示
                    MsgBox(My.Application.Info.ProductName & " 試用版の有効期限が切れました。" & vbCrLf &
                        "ライセンス認証を行ってください。", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.ProductName)

                End If

            End If

        End If

        'ライセンスが管理者用の場合、帳票設定メニューを許可
        If clsCommon.CheckLicenseAdmin(GetSetting(My.Application.Info.AssemblyName, "RegInfo", "License", "")) = True Then

            ' An admin license always enables the report-setting and fixed-phrase menus.
            ' Otherwise, they are enabled only when Shift is held while the form loads.
            mnuSetting.Enabled = True
            mnuWord.Enabled = True

        Else

            'Shiftキー同時押し時、帳票設定メニューを有効
            If Control.ModifierKeys = Keys.Shift Then

                ' ModifierKeys is read at the moment Load runs, so Shift must be held as the
                ' window opens. Because the test is an equality, Shift combined with Ctrl or Alt
                ' does not count.
                mnuSetting.Enabled = True
                mnuWord.Enabled = True

            Else

                mnuSetting.Enabled = False
                mnuWord.Enabled = False

            End If

        End If

        'パラメータ読込
        'メインスプリッタ幅
        spcMainContainer.SplitterDistance = CInt(GetSetting(My.Application.Info.AssemblyName, "RegInfo", "MainSplitterDistance", spcMainContainer.SplitterDistance.ToString))
        '右スプリッタ幅
        spcRightContainer.SplitterDistance = CInt(GetSetting(My.Application.Info.AssemblyName, "RegInfo", "RightSplitterDistance", spcRightContainer.SplitterDistance.ToString))

        'フォームクリア
        Call FormClear()

        'テンプレート一覧をセット
        Call TemplateListSet(False)

        '出力済ファイル一覧をセット
        Call OutputListSet()

    End Sub

    '************************************************************************************************
    '　処理概要　：フォームクローズ処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub Form_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' The first close request is cancelled here, whatever its reason, and rerouted through
        ' FormClose. FormClose sets bolEndFlg before calling Close again, so the second request
        ' passes this test.
        If bolEndFlg = False Then

            e.Cancel = True
            Call FormClose()

        End If

    End Sub

    '************************************************************************************************
    '　処理概要　：帳票出力処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub mnuOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOutput.Click

        'データ出力処理
        Call DataOutput()

    End Sub

    '************************************************************************************************
    '　処理概要　：終了処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub mnuEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEnd.Click

        ' Same path as the window's own close: FormClose saves the splitter widths, then closes
        ' and disposes the form.
        Call FormClose()

    End Sub

    '************************************************************************************************
    '　処理概要　：帳票設定処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub mnuSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSetting.Click

        ' Reachable only when mnuSetting was enabled in Form_Load or OpenLicenseForm.
        Call OpenSettingForm()

    End Sub

    '************************************************************************************************
    '　処理概要　：定型文登録処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub mnuWord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWord.Click

        ' Reachable only when mnuWord was enabled in Form_Load or OpenLicenseForm.
        Call OpenWordForm()

    End Sub

    '************************************************************************************************
    '　処理概要　：オプション設定処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub mnuOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOption.Click

        Call OpenOptionForm()

    End Sub

    '************************************************************************************************
    '　処理概要　：ライセンス認証処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub mnuLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLicense.Click

        Call OpenLicenseForm()

    End Sub

    '************************************************************************************************
    '　処理概要　：バージョン情報処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub mnuVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVersion.Click

        Call OpenVersionForm()

    End Sub

    '************************************************************************************************
    '　処理概要　：テンプレート一覧最新情報更新処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub mnuTemplateRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTemplateRefresh.Click

        ' True keeps the current selection and its expanded state across the rebuild, unlike the
        ' False used at load and after option or license changes.
        Call TemplateListSet(True)

    End Sub

    '************************************************************************************************
    '　処理概要　：内容編集処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub mnuNaiyoEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNaiyoEdit.Click

        Call OpenNaiyoEditForm()

    End Sub

    '************************************************************************************************
    '　処理概要　：出力済ファイル開く処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub mnuOutputOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOutputOpen.Click

        Call OutputFileOpen()

    End Sub

    '************************************************************************************************
    '　処理概要　：出力済ファイル削除処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub mnuOutputDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOutputDelete.Click

        Call OutputFileDelete()

    End Sub

    '************************************************************************************************
    '　処理概要　：出力済ファイル全ファイル削除処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub mnuOutputAllDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOutputAllDelete.Click

        Call OutputFileAllDelete()

    End Sub

    '************************************************************************************************
    '　処理概要　：出力済ファイル最新情報更新処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub mnuOutputRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOutputRefresh.Click

        ' Rescans the output folders without a file name, so the first row after sorting ends up
        ' selected.
        Call OutputListSet()

    End Sub

    '************************************************************************************************
    '　処理概要　：帳票出力処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub cmdOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOutput.Click

        'データ出力処理
        Call DataOutput()

    End Sub

    '************************************************************************************************
    '　処理概要　：終了処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub cmdEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnd.Click

        Call FormClose()

    End Sub

    '************************************************************************************************
    '　処理概要　：テンプレート一覧キーダウン処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub trvTemplateList_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles trvTemplateList.KeyDown

        'キーが[Enter]の場合、テンプレート一覧項目選択
        If e.KeyCode = Keys.Enter Then TemplateListSelect(True)

    End Sub

    '************************************************************************************************
    '　処理概要　：テンプレート一覧ダブルクリック処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub trvTemplateList_NodeMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trvTemplateList.NodeMouseDoubleClick

        'マウスクリック場合、テンプレート一覧項目選択
        TemplateListSelect(False)

    End Sub

    '************************************************************************************************
    '　処理概要　：リストセルBeginEdit処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub grdList_CellBeginEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grdList.CellBeginEdit

        ' Only the content column is tracked. Its value before editing is kept in strNaiyo for the
        ' comparison in grdList_CellEndEdit.
        Select Case grdList.Columns(e.ColumnIndex).Name

            Case colNaiyo.Name

                strNaiyo = grdList.Rows(e.RowIndex).Cells(colNaiyo.Name).Value

        End Select

    End Sub

    '************************************************************************************************
    '　処理概要　：リストセルEndEdit処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub grdList_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdList.CellEndEdit

        Dim intRowIndex As Integer

        Select Case grdList.Columns(e.ColumnIndex).Name

            Case colNaiyo.Name

                ' When a content value has changed and the row holds a linked input row index, the
                ' same text is copied to that input row. For example, if row 1 changes from "" to
                ' "A" and its colInputRowIndex is 5, row 5's content also becomes "A". Rows whose
                ' colInputRowIndex is "" are not mirrored.
                If strNaiyo <> grdList.Rows(e.RowIndex).Cells(colNaiyo.Name).Value Then

                    If CStr(grdList.Rows(e.RowIndex).Cells(colInputRowIndex.Name).Value) <> "" Then

                        intRowIndex = grdList.Rows(e.RowIndex).Cells(colInputRowIndex.Name).Value
                        grdList.Rows(intRowIndex).Cells(colNaiyo.Name).Value = grdList.Rows(e.RowIndex).Cells(colNaiyo.Name).Value

                    End If

                End If

        End Select

    End Sub

    '************************************************************************************************
    '　処理概要　：リストセルマウスダウン
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub grdList_CellMouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdList.CellMouseDown

        ' A right-click first makes the clicked cell current, so the context menu and
        ' OpenNaiyoEditForm act on that row. Header clicks, which have index -1, are ignored.
        If e.Button = Windows.Forms.MouseButtons.Right Then

            'マウスの右ボタンの場合

            '内容列の行のクリックの場合
            If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then

                grdList.CurrentCell = grdList(e.ColumnIndex, e.RowIndex)
                grdList.Focus()

                '内容列で選択可
                If grdList.Columns(e.ColumnIndex).Name = colNaiyo.Name And grdList.Rows(e.RowIndex).Cells(colNaiyo.Name).ReadOnly = False And
                    InStr(grdList.Rows(e.RowIndex).Cells(colJokenName.Name).Value, "inp[") <> 0 Then

                    ' The edit menu is attached per cell, and only to editable content cells of
                    ' input-item rows, whose JokenName contains "inp[". Once attached, it is not
                    ' removed by this code.
                    grdList.Rows(e.RowIndex).Cells(e.ColumnIndex).ContextMenuStrip = mnuNaiyo

                End If

            End If

        End If

    End Sub

    '************************************************************************************************
    '　処理概要　：リストフォーカス取得処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub grdList_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdList.Enter

        Dim i, j As Integer

        ' While the grid has focus, selections use a light blue highlight. Read-only columns and
        ' rows, and each editable content cell, get the same colour on their own styles. Cell, row
        ' and column styles take precedence over the grid default, and TemplateFileRead gives
        ' colName its own selection colour.
        grdList.DefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(RGB(198, 205, 255))

        For i = 0 To grdList.Columns.Count - 1

            If grdList.Columns(i).ReadOnly = True Then

                grdList.Columns(i).DefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(RGB(198, 205, 255))

            End If

        Next

        For j = 0 To grdList.Rows.Count - 1

            If grdList.Rows(j).ReadOnly = True Then

                grdList.Rows(j).DefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(RGB(198, 205, 255))

            Else

                ' Editable rows get the highlight only on their content cell, the one cell in the
                ' row that the user types into.
                grdList.Rows(j).Cells(colNaiyo.Name).Style.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(RGB(198, 205, 255))

            End If

        Next

    End Sub

    '************************************************************************************************
    '　処理概要　：リストキーダウン処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub grdList_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdList.KeyDown

        Dim i, y As Integer
        Dim intRowIndex, intStartRow, intEndRow, intStartCol, intEndCol As Integer

        ' Ctrl+V pastes through clsCommon.SetClipboardToGrid, which is handed the four bound
        ' variables. The loops then use whatever row and column bounds those variables hold after
        ' the call, and copy each pasted content value to its linked input row, the same mirroring
        ' grdList_CellEndEdit does for single edits.
        If e.Control And e.KeyCode = Keys.V Then

            'コントロール＋Vで貼り付け
            Call clsCommon.SetClipboardToGrid(grdList, intStartRow, intStartCol, intEndRow, intEndCol)

            For i = intStartCol To intEndCol

                Select Case grdList.Columns(i).Name

                    Case colNaiyo.Name

                        For y = intStartRow To intEndRow

                            If CStr(grdList.Rows(y).Cells(colInputRowIndex.Name).Value) <> "" Then

                                intRowIndex = grdList.Rows(y).Cells(colInputRowIndex.Name).Value
                                grdList.Rows(intRowIndex).Cells(colNaiyo.Name).Value = grdList.Rows(y).Cells(colNaiyo.Name).Value

                            End If

                        Next

                End Select

            Next

        End If

        ' The copy is only flagged here; the clipboard write happens in grdList_KeyUp.
        If e.Control And e.KeyCode = Keys.C Then

            'コントロール＋Cでコピー
            bolClipboardFlg = True

        End If

    End Sub

    '************************************************************************************************
    '　処理概要　：リストキーアップ処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub grdList_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdList.KeyUp

        Dim objCell As DataGridViewCell
        Dim intRowIndex As Integer

        ' Delete clears the linked input row's content for every selected content cell that has a
        ' link. This code does not change the selected cell's own value.
        If e.KeyCode = Keys.Delete Then

            'Deleteキーのとき、選択されたセルをクリア

            For Each objCell In grdList.SelectedCells

                Select Case grdList.Columns(objCell.ColumnIndex).Name

                    Case colNaiyo.Name

                        If CStr(grdList.Rows(objCell.RowIndex).Cells(colInputRowIndex.Name).Value) <> "" Then

                            intRowIndex = grdList.Rows(objCell.RowIndex).Cells(colInputRowIndex.Name).Value
                            grdList.Rows(intRowIndex).Cells(colNaiyo.Name).Value = ""

                        End If

                End Select

            Next

        End If

        If bolClipboardFlg = True Then

            ' The clipboard is replaced with the selection's plain text from GetClipboardContent.
            ' Any exception is swallowed, and the flag is reset either way, so one failed copy
            ' does not repeat on the next key release.
            Try

                'コントロール＋Cでコピー
                Clipboard.SetDataObject(grdList.GetClipboardContent.GetText)

            Catch ex As Exception

            End Try

            bolClipboardFlg = False

        End If

    End Sub

    '************************************************************************************************
    '　処理概要　：リストフォーカス消失処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub grdList_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdList.Leave

        Dim i, j As Integer

        ' Losing focus hides the selection. The grid default becomes white, and read-only columns,
        ' read-only rows and editable content cells each take their own background colour as their
        ' selection colour, which undoes what grdList_Enter set.
        grdList.DefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 255, 255))

        For i = 0 To grdList.Columns.Count - 1

            If grdList.Columns(i).ReadOnly = True Then

                grdList.Columns(i).DefaultCellStyle.SelectionBackColor = grdList.Columns(i).DefaultCellStyle.BackColor

            End If

        Next

        For j = 0 To grdList.Rows.Count - 1

            If grdList.Rows(j).ReadOnly = True Then

                grdList.Rows(j).DefaultCellStyle.SelectionBackColor = grdList.Rows(j).DefaultCellStyle.BackColor

            Else

                grdList.Rows(j).Cells(colNaiyo.Name).Style.SelectionBackColor = grdList.Rows(j).Cells(colNaiyo.Name).Style.BackColor

            End If

        Next

    End Sub

    '************************************************************************************************
    '　処理概要　：リストリサイズ処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub grdList_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdList.Resize

        ' The content column takes all width left after the row header and the name column, less
        ' 20. Example: a grid 600 wide with a 41-wide row header and a 150-wide name column gives
        ' 600 - 41 - 150 - 20 = 389.
        grdList.Columns(colNaiyo.Name).Width = grdList.Width - grdList.RowHeadersWidth - grdList.Columns(colName.Name).Width - 20

    End Sub

    '************************************************************************************************
    '　処理概要　：出力済ファイル一覧ダブルクリック処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub grdOutputList_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdOutputList.CellDoubleClick

        ' Double-clicks on the column header row, which has row index -1, do not open a file.
        If e.RowIndex >= 0 Then Call OutputFileOpen()

    End Sub

    '************************************************************************************************
    '　処理概要　：出力済ファイル一覧セルマウスダウン
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub grdOutputList_CellMouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdOutputList.CellMouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then

            'マウスの右ボタンの場合

            If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then

                grdOutputList.CurrentCell = grdOutputList(e.ColumnIndex, e.RowIndex)
                grdOutputList.Focus()
                ' The grid-wide context menu is attached only after a real cell is made current
                ' and focused, so Open and Delete act on the clicked row. Header right-clicks
                ' clear it.
                grdOutputList.ContextMenuStrip = mnuOutputList

            Else

                grdOutputList.ContextMenuStrip = Nothing

            End If

        End If

    End Sub

    '************************************************************************************************
    '　処理概要　：出力済ファイル一覧フォーカス取得処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub grdOutputList_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdOutputList.Enter

        ' Alternating rows carry their own style, so both styles need the focused highlight.
        grdOutputList.DefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(RGB(198, 205, 255))
        grdOutputList.AlternatingRowsDefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(RGB(198, 205, 255))

    End Sub

    '************************************************************************************************
    '　処理概要　：出力済ファイル一覧キープレス処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub grdOutputList_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdOutputList.KeyPress

        ' Enter opens the current output file when the list has rows. Handled marks the Enter
        ' character as consumed.
        If e.KeyChar = ControlChars.Cr Then

            If grdOutputList.Rows.Count <> 0 Then Call OutputFileOpen()
            e.Handled = True

        End If

    End Sub

    '************************************************************************************************
    '　処理概要　：出力済ファイル一覧フォーカス消失処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub grdOutputList_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdOutputList.Leave

        ' Without focus, normal rows show the selection in light grey and alternating rows show no
        ' visible selection colour.
        grdOutputList.DefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(RGB(230, 230, 230))
        grdOutputList.AlternatingRowsDefaultCellStyle.SelectionBackColor = grdOutputList.AlternatingRowsDefaultCellStyle.BackColor

    End Sub

    '************************************************************************************************
    '　処理概要　：出力済ファイル一覧リサイズ処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub grdOutputList_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdOutputList.Resize

        ' The file-name column takes the width left after the row header, computer-name and update
        ' columns, less 20. Example: 700 - 41 - 120 - 150 - 20 = 369.
        grdOutputList.Columns(colOutputFileName.Name).Width = grdOutputList.Width - grdOutputList.RowHeadersWidth - grdOutputList.Columns(colOutputComputerName.Name).Width -
                                                                grdOutputList.Columns(colOutputUpdate.Name).Width - 20

    End Sub

    '************************************************************************************************
    '　処理概要　：データ出力処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub DataOutput()

        ' The order is: validate, pass the template path and output settings to clsOutput, split
        ' the grid rows into condition and input arrays, print, then refresh the output list so
        ' the new workbook is selected.
        Me.Cursor = Cursors.WaitCursor

        '入力チェック処理
        If InputCheck() = False Then

            Me.Cursor = Cursors.Default
            Exit Sub

        End If

        'クラスプロパティに設定
        clsOutput.TemplatePath = lblTemplateFile.Tag
        clsOutput.OutputAutoSave = strOutputAutoSave
        clsOutput.OutputPath = strOutputPath

        'データ出力処理
        Dim i As Integer
        ' Each array grows by one element with ReDim Preserve and stays Nothing when no row of its
        ' kind exists, so clsOutput can receive Nothing for either pair.
        Dim intJokenCount As Integer = 0
        Dim strJokenName() As String = Nothing
        Dim strJokenNaiyo() As String = Nothing
        Dim intInputCount As Integer = 0
        Dim strInputName() As String = Nothing
        Dim strInputNaiyo() As String = Nothing

        ' Read-only rows are section headings and are skipped. Every other row goes to exactly one
        ' pair of arrays, decided by whether colJokenName starts with "inp". For example,
        ' "para[※Code]" goes to the condition arrays and "inp[Memo]" to the input arrays, each
        ' with its content text at the same index.
        For i = 0 To grdList.Rows.Count - 1

            '【抽出条件】データセット
            If grdList.Rows(i).ReadOnly = False And
                Not Mid(grdList.Rows(i).Cells(colJokenName.Name).Value, 1, 3) = "inp" Then

                'データ取得
                ReDim Preserve strJokenName(intJokenCount)
                ReDim Preserve strJokenNaiyo(intJokenCount)
                strJokenName(intJokenCount) = grdList.Rows(i).Cells(colJokenName.Name).Value
                strJokenNaiyo(intJokenCount) = grdList.Rows(i).Cells(colNaiyo.Name).Value
                intJokenCount = intJokenCount + 1

            End If

            '【入力項目】データセット
            If grdList.Rows(i).ReadOnly = False And
                Mid(grdList.Rows(i).Cells(colJokenName.Name).Value, 1, 3) = "inp" Then

                'データ取得
                ReDim Preserve strInputName(intInputCount)
                ReDim Preserve strInputNaiyo(intInputCount)
                strInputName(intInputCount) = grdList.Rows(i).Cells(colJokenName.Name).Value
                strInputNaiyo(intInputCount) = grdList.Rows(i).Cells(colNaiyo.Name).Value
                intInputCount = intInputCount + 1

            End If

        Next

        clsOutput.JokenName = strJokenName
        clsOutput.JokenNaiyo = strJokenNaiyo
        clsOutput.InputName = strInputName
        clsOutput.InputNaiyo = strInputNaiyo

        ' The progress text is painted at once with Refresh because Print runs synchronously on
        ' this thread, so the label would not repaint until Print returns.
        lblTemplateFile.Text = Path.GetFileName(lblTemplateFile.Tag) & " を処理中です。しばらくお待ちください。"
        lblTemplateFile.Refresh()

        '帳票出力処理
        If clsOutput.Print() = False Then

            ' On failure the label goes back to the plain file name. clsOutput.ErrorMessage is
            ' shown if it is set, otherwise a generic message pointing at the report settings.
            lblTemplateFile.Text = Path.GetFileName(lblTemplateFile.Tag)

            If clsOutput.ErrorMessage <> "" Then

                MsgBox(clsOutput.ErrorMessage, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.ProductName)

            Else

                MsgBox("帳票出力に失敗しました。帳票設定を確認してください。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.ProductName)

            End If

            Me.Cursor = Cursors.Default

            Exit Sub

        End If

        '一覧更新
        Call OutputListSet(Path.GetFileName(lblTemplateFile.Tag))

        ' The output list above was refreshed with the template's file name, which selects the
        ' matching workbook in this computer's folder; the label then drops the progress text.
        lblTemplateFile.Text = Path.GetFileName(lblTemplateFile.Tag)

        Me.Cursor = Cursors.Default

    End Sub

    '************************************************************************************************
    '　処理概要　：入力チェック処理
    '　戻り　　　：True  = OK
    '　　　　　　：False = エラー
    '　備考　　　：無し
    '************************************************************************************************
    Private Function InputCheck() As Boolean

        ' The checks run in a fixed order and stop at the first failure with a message: trial
        ' period, template chosen, template present, printer installed, target file free, then
        ' each condition row. Only condition rows are validated; input-item rows are passed on as
        ' typed.
        Dim i As Integer

        'ライセンスが認証されていない場合、試用期間のチェック
        If clsCommon.CheckLicense(GetSetting(My.Application.Info.AssemblyName, "RegInfo", "License", "")) = False Then

            ' This is the same trial test as at load, repeated so that an expired trial blocks
            ' output even when the window has stayed open.
            If clsCommon.CheckRegDate() = False Then

                '試用期限が経過していた場合、帳票出力を中止する
                MsgBox(My.Application.Info.ProductName & " 試用版の有効期限が切れました。" & vbCrLf &
                    "ライセンス認証を行ってください。", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.ProductName)
                Return False

            End If

        End If

        '※テンプレートファイルチェック
        If Trim(lblTemplateFile.Tag) = "" Then

            MsgBox("テンプレートファイルが未指定です。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            Return False

        End If

        ' The template file can have been moved or deleted after it was picked in the tree.
        If File.Exists(lblTemplateFile.Tag) = False Then

            MsgBox("テンプレートファイルが存在しません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            Return False

        End If

        'プリンタ存在確認
        If clsCommon.CheckPrinter() = False Then

            MsgBox("プリンタドライバがインストールされていないため、" & vbCrLf &
                    "帳票出力できません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            Return False

        End If

        ' The in-use test applies only when outputs are saved. It looks in this computer's
        ' subfolder for a file with the template's name. For example, output path D:\Out, computer
        ' PC1 and template a.xlsx checks D:\Out\PC1 for a.xlsx.
        If strOutputAutoSave = "1" Then

            '出力端末ファイルが他プロセスで使用中か確認
            If clsCommon.CheckOutputFile(strOutputPath & "\" & Environ("COMPUTERNAME"), Path.GetFileName(lblTemplateFile.Tag)) = False Then

                MsgBox("出力先ファイルが使用中です。" & vbCrLf &
                        Path.GetFileName(lblTemplateFile.Tag) & " を閉じてから実行してください。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                Return False

            End If

        End If

        '※入力チェック
        Dim row As DataGridViewRow
        Dim obj As Object
        ' Each editable row that is not an input item is checked. An empty value fails only when
        ' its JokenName contains "[※", the required marker that also gives the yellow background
        ' in TemplateFileRead. On failure that row's content cell is made current and focused.
        For i = 0 To grdList.Rows.Count - 1

            row = grdList.Rows(i)

            If row.ReadOnly = False And
                Not Mid(row.Cells(colJokenName.Name).Value, 1, 3) = "inp" Then

                If CStr(row.Cells(colNaiyo.Name).Value) = "" Then

                    If InStr(row.Cells(colJokenName.Name).Value, "[※") <> 0 Then

                        MsgBox("抽出条件 [" & row.Cells(colName.Name).Value & "] が未入力です。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                        grdList.CurrentCell = grdList(colNaiyo.Name, i)
                        grdList.Focus()
                        Return False

                    End If

                Else

                    ' colJokenTypeKbn decides the check. STR_TYPEKBN_CHAR accepts anything,
                    ' numeric uses IsNumeric, date uses IsDate, and yes/no accepts YES, NO, TRUE,
                    ' FALSE, 0 or -1. A type value that matches none of these cases is not checked
                    ' at all.
                    obj = row.Cells(colJokenTypeKbn.Name).Value

                    Select Case obj

                        Case STR_TYPEKBN_CHAR

                        Case STR_TYPEKBN_NUMERIC

                            If Not IsNumeric(row.Cells(colNaiyo.Name).Value) Then

                                MsgBox("抽出条件 [" & row.Cells(colName.Name).Value & "] には、数値を入力してください。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                                grdList.CurrentCell = grdList(colNaiyo.Name, i)
                                grdList.Focus()
                                Return False

                            End If

                        Case STR_TYPEKBN_DATE

                            If Not IsDate(row.Cells(colNaiyo.Name).Value) Then

                                MsgBox("抽出条件 [" & row.Cells(colName.Name).Value & "] には、日付を入力してください。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                                grdList.CurrentCell = grdList(colNaiyo.Name, i)
                                grdList.Focus()
                                Return False

                            End If

                        Case STR_TYPEKBN_YESNO

                            ' The value is upper-cased first, so "yes" and "True" pass, while "1"
                            ' or "Y" fail.
                            Select Case StrConv(row.Cells(colNaiyo.Name).Value, VbStrConv.Uppercase)

                                Case "YES", "NO"

                                Case "TRUE", "FALSE"

                                Case "0", "-1"

                                Case Else

                                    MsgBox("抽出条件 [" & row.Cells(colName.Name).Value & "] には、下記の値のいずれかを入力してください。" & vbCrLf &
                                            vbCrLf &
                                            "チェックあり： YES , TRUE , -1" & vbCrLf &
                                            "チェックなし： NO , FALSE , 0", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                                    grdList.CurrentCell = grdList(colNaiyo.Name, i)
                                    grdList.Focus()
                                    Return False

                            End Select

                    End Select

                End If

            End If

            row = Nothing

        Next

        ' Reached only when every condition row has passed.
        Return True

    End Function

    '************************************************************************************************
    '　処理概要　：フォームクリア処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub FormClear()

        '抽出条件クリア
        lblTemplateFile.Text = ""
        ' Tag holds the full template path and Text the file name shown. An empty Tag makes
        ' InputCheck and TemplateFileRead report that no template is chosen.
        lblTemplateFile.Tag = ""

        'リストクリア
        grdList.Rows.Clear()

    End Sub

    '************************************************************************************************
    '　処理概要　：フォームクローズ処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub FormClose()

        'メインスプリッタ幅セーブ
        Me.Cursor = Cursors.WaitCursor

        ' Splitter positions are stored only when the window is exactly 1024 by 737. Even then,
        ' each is written only when it differs from the stored value, and a missing value reads as
        ' 0.
        If Width = 1024 And Height = 737 Then

            If CInt(GetSetting(My.Application.Info.AssemblyName, "RegInfo", "MainSplitterDistance", "0")) <> spcMainContainer.SplitterDistance Then

                Call SaveSetting(My.Application.Info.AssemblyName, "RegInfo", "MainSplitterDistance", spcMainContainer.SplitterDistance.ToString)

            End If

            '右スプリッタ幅セーブ
            If CInt(GetSetting(My.Application.Info.AssemblyName, "RegInfo", "RightSplitterDistance", "0")) <> spcRightContainer.SplitterDistance Then

                Call SaveSetting(My.Application.Info.AssemblyName, "RegInfo", "RightSplitterDistance", spcRightContainer.SplitterDistance.ToString)

            End If

        End If

        'Shift押下時、スプリッタ幅設定初期化
        If Control.ModifierKeys = Keys.Shift Then

            '基本設定クリア
            '基本スプリッタ幅設定
            Call SaveSetting(My.Application.Info.AssemblyName, "RegInfo", "MainSplitterDistance", "231")
            '右スプリッタ幅設定
            Call SaveSetting(My.Application.Info.AssemblyName, "RegInfo", "RightSplitterDistance", "425")

        End If

        ' The Shift reset above runs after the saves, so holding Shift while closing always leaves
        ' 231 and 425 stored, and Form_Load reads those at the next start.
        Me.Cursor = Cursors.Default

        '終了フラグセット
        bolEndFlg = True

        '終了処理
        Me.Close()
        ' bolEndFlg has just been set, so Form_FormClosing lets this Close through. The immediate
        ' Dispose is what Form_Load's IsDisposed test detects when the first-start dialog is
        ' cancelled.
        Me.Dispose()

    End Sub

    '************************************************************************************************
    '　処理概要　：帳票設定起動
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub OpenSettingForm()

        ' The currently loaded template path, empty if none, is passed to the settings dialog. The
        ' tree is rebuilt, keeping its selection, only when the dialog reports SaveFlg.
        Dim objForm As New EXRMT010Form

        Me.Cursor = Cursors.WaitCursor

        'パラメータセット
        objForm.TemplatePath = lblTemplateFile.Tag

        '帳票設定画面表示
        objForm.ShowDialog(Me)

        If objForm.SaveFlg = True Then

            'テンプレート一覧更新
            Call TemplateListSet(True)

        End If

        objForm.Dispose()

        Me.Cursor = Cursors.Default

    End Sub

    '************************************************************************************************
    '　処理概要　：定型文登録起動
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub OpenWordForm()

        Dim objForm As New EXRMT020Form

        Me.Cursor = Cursors.WaitCursor

        '定型文登録画面表示
        objForm.ShowDialog(Me)

        objForm.Dispose()

        Me.Cursor = Cursors.Default

    End Sub

    '************************************************************************************************
    '　処理概要　：オプション設定起動
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub OpenOptionForm()

        ' On OK the template tree is rebuilt only if the folder changed, and the output list only
        ' if one of the three output settings changed. Cancel leaves all fields and both lists as
        ' they are.
        Dim objForm As New EXRMT030Form

        Me.Cursor = Cursors.WaitCursor

        'オプション設定画面表示
        If objForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

            'テンプレート保存先パスに変更があった場合、テンプレート一覧を更新
            If strTemplatePath <> objForm.TemplatePath Then

                strTemplatePath = objForm.TemplatePath
                Call TemplateListSet(False)

            End If

            '帳票出力後の保存 、帳票出力先パス に変更があった場合、出力済ファイル一覧を更新
            If strOutputAutoSave <> objForm.OutputAutoSave Or
                strOutputPath <> objForm.OutputPath Or strOutputListKbn <> objForm.OutputListKbn Then

                ' All three output fields are copied together whenever any one of them differs.
                strOutputAutoSave = objForm.OutputAutoSave
                strOutputPath = objForm.OutputPath
                strOutputListKbn = objForm.OutputListKbn
                Call OutputListSet()

            End If

        End If

        'オプション設定削除
        objForm.Dispose()

        Me.Cursor = Cursors.Default

    End Sub

    '************************************************************************************************
    '　処理概要　：ライセンス認証起動
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub OpenLicenseForm()

        ' After a confirmed license dialog, the tree is rebuilt because the license decides the
        ' five-file limit in TemplateListFolderSet, and the two admin menus are re-evaluated.
        ' Unlike Form_Load, Shift is not considered here.
        Dim objForm As New EXRMH010Form

        Me.Cursor = Cursors.WaitCursor

        'ライセンス認証画面表示
        If objForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

            Call TemplateListSet(False)

            '帳票設定メニュー制御
            If clsCommon.CheckLicenseAdmin(GetSetting(My.Application.Info.AssemblyName, "RegInfo", "License", "")) = True Then

                mnuSetting.Enabled = True
                mnuWord.Enabled = True

            Else

                mnuSetting.Enabled = False
                mnuWord.Enabled = False

            End If

        End If

        objForm.Dispose()

        Me.Cursor = Cursors.Default

    End Sub

    '************************************************************************************************
    '　処理概要　：バージョン情報起動
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub OpenVersionForm()

        Dim objForm As New EXRMH020Form

        Me.Cursor = Cursors.WaitCursor

        'バージョン情報画面表示
        objForm.ShowDialog(Me)

        objForm.Dispose()

        Me.Cursor = Cursors.Default

    End Sub

    '************************************************************************************************
    '　処理概要　：内容編集起動
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub OpenNaiyoEditForm()

        ' The current row's display name and content go to a separate edit dialog, and the text is
        ' written back only on OK. This relies on grdList.CurrentCell, which the right-click
        ' handler sets before the menu appears.
        Dim objForm As New EXRMP011Form

        Me.Cursor = Cursors.WaitCursor

        'パラメータセット
        objForm.NaiyoName = grdList.Rows(grdList.CurrentCell.RowIndex).Cells(colName.Name).Value
        objForm.Naiyo = grdList.Rows(grdList.CurrentCell.RowIndex).Cells(colNaiyo.Name).Value

        '内容編集画面表示
        If objForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

            ' The written value does not pass through grdList_CellEndEdit, because no cell edit
            ' takes place.
            grdList.Rows(grdList.CurrentCell.RowIndex).Cells(colNaiyo.Name).Value = objForm.Naiyo

        End If

        objForm.Dispose()

        Me.Cursor = Cursors.Default

    End Sub

    '************************************************************************************************
    '　処理概要　：テンプレートファイル読込処理
    '　戻り　　　：なし
    '　備考　　　：なし
    '************************************************************************************************
    Private Sub TemplateFileRead()

        ' Rebuilds grdList from the template's "system" sheet. The workbook is opened through
        ' clsExcel, and the sheet's used block is read into one 2-D array with a single
        ' Range.Value call. Two sections are then parsed: [JOKEN] gives condition rows and [INPUT]
        ' gives input rows. Both exits after ExcelStart call ExcelEnd.
        Dim objSheet As Object
        Dim i, k As Integer
        Dim iMax, jMax As Integer
        Dim objCells(,) As Object
        Dim bolExistsFlg As Boolean
        Dim intRowIndex As Integer

        'リストクリア
        grdList.Rows.Clear()

        'テンプレートファイルチェック
        If Trim(lblTemplateFile.Tag) = "" Then

            ' The grid has already been cleared, so a missing template leaves it empty.
            MsgBox("テンプレートファイルが未指定です。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            Exit Sub

        End If

        If File.Exists(lblTemplateFile.Tag) = False Then

            MsgBox("テンプレートファイルが存在しません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            Exit Sub

        End If

        Me.Cursor = Cursors.WaitCursor

        'Excel起動
        Call clsExcel.ExcelStart(lblTemplateFile.Tag, False)

        bolExistsFlg = False

        ' Excel sheet collections are 1-based. A workbook without a sheet named exactly "system"
        ' is rejected as not set up for reports.
        For i = 1 To clsExcel.objSheets.Count

            If clsExcel.objSheets(i).Name = "system" Then

                bolExistsFlg = True
                Exit For

            End If

        Next

        If bolExistsFlg = False Then

            Call clsExcel.ExcelEnd("", "", False, False, False)

            MsgBox("帳票設定されていないテンプレートファイルは処理できません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.ProductName)

            Me.Cursor = Cursors.Default

            Exit Sub

        End If

        clsExcel.objSheet = clsExcel.objSheets("system")
        objSheet = clsExcel.objSheet
        ' iMax is the last used row plus one, so the array always ends with a row beyond the used
        ' range whose key cell is empty. That empty cell stops the Do Until loops even when a
        ' section runs to the last used row. Example: used rows 1 to 40 give iMax 41.
        iMax = objSheet.UsedRange.Rows(objSheet.UsedRange.Rows.Count).Row + 1
        jMax = objSheet.UsedRange.Columns(objSheet.UsedRange.Columns.Count).Column
        ReDim objCells(iMax, jMax)

        'システムシートをイメージとして捉え、表示範囲のすべてのセル情報を取得
        objCells = objSheet.Range(objSheet.Cells(1, 1), objSheet.Cells(iMax, jMax)).Value

        '抽出条件セット
        For i = 1 To iMax

            ' Finds the row whose section column reads "[JOKEN]". Entries start on the next row
            ' and end at the first empty key cell.
            If objCells(i, INT_COL_SECTION) = "[JOKEN]" Then Exit For

        Next

        i = i + 1

        Do Until objCells(i, INT_COL_KEY) = ""

            Select Case objCells(i, INT_COL_KEY)

                Case "JokenCount="

                    ' "JokenCount=" is the section's count entry. A non-zero count adds the
                    ' read-only light-blue heading row, and zero adds none. Every other key in the
                    ' section is one condition.
                    If CInt(objCells(i, INT_COL_VALUE)) <> 0 Then

                        '抽出条件見出し項目
                        grdList.Rows.Add()
                        intRowIndex = grdList.Rows.Count - 1
                        grdList.Rows(intRowIndex).Cells(colName.Name).Value = "【抽出条件】"
                        grdList.Rows(intRowIndex).ReadOnly = True
                        grdList.Rows(intRowIndex).DefaultCellStyle.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(176, 224, 230))
                        grdList.Columns(colName.Name).DefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(RGB(176, 224, 230))

                    End If

                Case Else

                    grdList.Rows.Add()
                    intRowIndex = grdList.Rows.Count - 1
                    ' The display name strips the markers, so "para[※Code]" and "para[Code]" both
                    ' show as "Code". colInputRowIndex starts as "" and may be filled by the
                    ' [INPUT] pass below.
                    grdList.Rows(intRowIndex).Cells(colName.Name).Value = Replace(Replace(Replace(objCells(i, INT_COL_JOKENNAME), "para[※", ""), "para[", ""), "]", "")
                    grdList.Rows(intRowIndex).Cells(colNaiyo.Name).Value = ""
                    grdList.Rows(intRowIndex).Cells(colJokenName.Name).Value = objCells(i, INT_COL_JOKENNAME)
                    grdList.Rows(intRowIndex).Cells(colJokenTypeKbn.Name).Value = objCells(i, INT_COL_JOKENTYPEKBN)
                    grdList.Rows(intRowIndex).Cells(colInputRowIndex.Name).Value = ""

                    ' Names containing "[※" are required conditions. Their content cell gets a
                    ' light yellow background, and InputCheck rejects them when empty.
                    If InStr(grdList.Rows(intRowIndex).Cells(colJokenName.Name).Value, "[※") <> 0 Then grdList.Rows(intRowIndex).Cells(colNaiyo.Name).Style.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 255, 192))

            End Select

            i = i + 1

        Loop

        '入力値セット
        For i = 1 To iMax

            ' [INPUT] is searched again from the top, independently of where the [JOKEN] section
            ' ended.
            If objCells(i, INT_COL_SECTION) = "[INPUT]" Then Exit For

        Next

        i = i + 1

        Do Until objCells(i, INT_COL_KEY) = ""

            Select Case objCells(i, INT_COL_KEY)

                Case "InputCount="

                    If CInt(objCells(i, INT_COL_VALUE)) <> 0 Then

                        '入力項目見出し項目
                        grdList.Rows.Add()
                        intRowIndex = grdList.Rows.Count - 1
                        grdList.Rows(intRowIndex).Cells(colName.Name).Value = "【入力項目】"
                        grdList.Rows(intRowIndex).ReadOnly = True
                        grdList.Rows(intRowIndex).DefaultCellStyle.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(176, 224, 230))
                        grdList.Columns(colName.Name).DefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(RGB(176, 224, 230))

                    End If

                Case Else

                    grdList.Rows.Add()
                    intRowIndex = grdList.Rows.Count - 1
                    ' The display name drops the marker, so "inp[Memo]" shows as "Memo".
                    grdList.Rows(intRowIndex).Cells(colName.Name).Value = Replace(Replace(objCells(i, INT_COL_JOKENNAME), "inp[", ""), "]", "")
                    grdList.Rows(intRowIndex).Cells(colNaiyo.Name).Value = ""
                    grdList.Rows(intRowIndex).Cells(colJokenName.Name).Value = objCells(i, INT_COL_JOKENNAME)
                    grdList.Rows(intRowIndex).Cells(colJokenTypeKbn.Name).Value = objCells(i, INT_COL_JOKENTYPEKBN)
                    grdList.Rows(intRowIndex).Cells(colInputRowIndex.Name).Value = ""

                    ' The first earlier condition row with the same display name is linked to this
                    ' input row by storing this row's index in its colInputRowIndex. Edits, pastes
                    ' and deletes on that condition row are then mirrored here. If two input rows
                    ' share a name, the later one replaces the link.
                    For k = 0 To intRowIndex - 1

                        '既存の抽出条件行を確認
                        If grdList.Rows(k).ReadOnly = False And
                            Not Mid(grdList.Rows(k).Cells(colJokenName.Name).Value, 1, 3) = "inp" Then

                            '既存の行があった場合
                            If grdList.Rows(k).Cells(colName.Name).Value = grdList.Rows(intRowIndex).Cells(colName.Name).Value Then

                                '情報セット
                                grdList.Rows(k).Cells(colInputRowIndex.Name).Value = intRowIndex

                                Exit For

                            End If

                        End If

                    Next

                    ' Input cells wrap their text, and their rows can be resized by the user,
                    ' which allows multi-line content.
                    grdList.Rows(intRowIndex).Cells(colNaiyo.Name).Style.WrapMode = DataGridViewTriState.True
                    grdList.Rows(intRowIndex).Resizable = DataGridViewTriState.True

            End Select

            i = i + 1

        Loop

        ' A template with no entries in either section gets a single read-only 【抽出条件】 row showing
        ' なし, so the grid is not left blank.
        If grdList.Rows.Count = 0 Then

            '抽出条件なし項目
            grdList.Rows.Add()
            intRowIndex = grdList.Rows.Count - 1
            grdList.Rows(intRowIndex).Cells(colName.Name).Value = "【抽出条件】"
            grdList.Rows(intRowIndex).Cells(colNaiyo.Name).Value = "なし"
            grdList.Rows(intRowIndex).ReadOnly = True
            grdList.Rows(intRowIndex).DefaultCellStyle.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(176, 224, 230))
            grdList.Columns(colName.Name).DefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(RGB(176, 224, 230))

        End If

        'オブジェクト解放
        objSheet = Nothing

        Call clsExcel.ExcelEnd("", "", False, False, False)

        Me.Cursor = Cursors.Default

    End Sub

    '************************************************************************************************
    '　処理概要　：テンプレートリスト作成
    '　戻り　　　：なし
    '　備考　　　：なし
    '************************************************************************************************
    Private Sub TemplateListFolderSet(ByVal strFolderPath As String, ByVal objTreeNode As TreeNode, ByVal bolOsVersion As Boolean,
                                      ByVal bolLicense As Boolean, ByRef intFileCount As Integer, ByVal strSelectedPath As String, ByVal bolSelectedExpand As Boolean)

        ' Recursively fills objTreeNode with strFolderPath's subfolders, each filled completely
        ' before the next, and then with its .xls and .xlsx files. Node keys are full paths, and
        ' files get the Excel image keys that TemplateListSelect uses to tell files from folders.
        ' intFileCount is shared ByRef across the whole recursion.
        Dim strFolder, strFile, strFiles(), strExtension As String
        Dim k, intFileCnt As Integer

        'テンプレートフォルダ内のフォルダを一覧作成
        For Each strFolder In Directory.GetDirectories(strFolderPath)

            If bolOsVersion Then

                ' The label is the last path segment. For "C:\T\Sub", GetDirectoryName gives
                ' "C:\T" (length 4), so Mid from position 6 yields "Sub".
                objTreeNode.Nodes.Add(strFolder, Mid(strFolder, Len(Path.GetDirectoryName(strFolder)) + 2), "imgClose256", "imgOpen256")

            Else

                objTreeNode.Nodes.Add(strFolder, Mid(strFolder, Len(Path.GetDirectoryName(strFolder)) + 2), "imgClose16", "imgOpen16")

            End If

            ' The recursive fill runs before the selection is restored, so the node's children
            ' already exist when it is expanded or selected below.
            Call TemplateListFolderSet(strFolder, objTreeNode.Nodes(objTreeNode.Nodes.Count - 1), bolOsVersion, bolLicense, intFileCount, strSelectedPath, bolSelectedExpand)

            '選択項目がある場合
            If strSelectedPath <> "" Then

                ' A folder whose path occurs within the previously selected path is expanded so
                ' that the selection stays reachable. The selected folder itself is reselected,
                ' and it is expanded only if it was expanded before the refresh.
                If InStr(strSelectedPath, strFolder) <> 0 Then

                    If strSelectedPath = strFolder Then

                        If bolSelectedExpand = True Then objTreeNode.Nodes(objTreeNode.Nodes.Count - 1).Expand()

                        trvTemplateList.SelectedNode = objTreeNode.Nodes(objTreeNode.Nodes.Count - 1)
                        trvTemplateList.Focus()

                    Else

                        objTreeNode.Nodes(objTreeNode.Nodes.Count - 1).Expand()

                    End If

                End If

            End If

        Next

        strFiles = Nothing
        intFileCnt = 0

        'ファイル確認
        For Each strFile In Directory.GetFiles(strFolderPath, "*.xls*")

            ' The "*.xls*" pattern also matches other extensions such as .xlsm, so only exact .xls
            ' and .xlsx files are kept.
            strExtension = Path.GetExtension(strFile)

            If strExtension = ".xls" Or strExtension = ".xlsx" Then

                ReDim Preserve strFiles(intFileCnt)
                strFiles(intFileCnt) = strFile
                intFileCnt = intFileCnt + 1

            End If

        Next

        'テンプレートフォルダ内のファイルを一覧作成
        If intFileCnt <> 0 Then

            ' Directory.GetFiles gives no fixed order, so the full paths are sorted. Within one
            ' folder this orders the files by name.
            Array.Sort(strFiles)

            For k = 0 To UBound(strFiles)

                If bolLicense = False Then

                    ' Without a license, at most five template files appear in the whole tree. The
                    ' count is shared through the recursion, and subfolders are walked first, so
                    ' deeper files use up the limit before a folder's own. Reaching five ends this
                    ' folder's file listing, but folders are still added.
                    If intFileCount >= 5 Then Exit Sub
                    intFileCount = intFileCount + 1

                End If

                If bolOsVersion Then

                    objTreeNode.Nodes.Add(strFiles(k), Path.GetFileName(strFiles(k)), "imgExcel256", "imgExcel256")

                Else

                    objTreeNode.Nodes.Add(strFiles(k), Path.GetFileName(strFiles(k)), "imgExcel16", "imgExcel16")

                End If

                '選択項目がある場合
                If strSelectedPath <> "" Then

                    If strSelectedPath = strFiles(k) Then

                        trvTemplateList.SelectedNode = objTreeNode.Nodes(objTreeNode.Nodes.Count - 1)
                        trvTemplateList.Focus()

                    End If

                End If

            Next

        End If

    End Sub

    '************************************************************************************************
    '　処理概要　：テンプレートリスト選択処理
    '　戻り　　　：無し
    '　　　　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub TemplateListSelect(ByVal bolExpand As Boolean)

        ' bolExpand is True for Enter and False for a double-click, so only Enter toggles folders
        ' here.
        If trvTemplateList.SelectedNode Is Nothing Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        'ファイルが選択された場合、テンプレート設定
        If trvTemplateList.SelectedNode.SelectedImageKey = "imgExcel16" Or trvTemplateList.SelectedNode.SelectedImageKey = "imgExcel256" Then

            ' A file node is recognised by its Excel image key. clsCommon.CheckProgramFile is
            ' given the file path. On failure the message names Excel2007 for .xlsx files and
            ' plain Excel otherwise, and nothing is loaded.
            If clsCommon.CheckProgramFile(trvTemplateList.SelectedNode.Name) = False Then

                If Path.GetExtension(trvTemplateList.SelectedNode.Name) = ".xlsx" Then

                    MsgBox("Excel2007がインストールされていないため、" & vbCrLf &
                        trvTemplateList.SelectedNode.Text & " は帳票出力できません。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)

                Else

                    MsgBox("Excelがインストールされていないため、" & vbCrLf &
                        trvTemplateList.SelectedNode.Text & " は帳票出力できません。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)

                End If

                Me.Cursor = Cursors.Default
                Exit Sub

            End If

            ' Text is the file name shown, and Tag is the full path that TemplateFileRead,
            ' InputCheck and DataOutput all read.
            lblTemplateFile.Text = trvTemplateList.SelectedNode.Text
            lblTemplateFile.Tag = trvTemplateList.SelectedNode.Name

            'ファイル読込
            Call TemplateFileRead()

            cmdOutput.Focus()

        Else

            'フォルダ展開・閉じ処理
            If bolExpand = True Then

                If trvTemplateList.SelectedNode.IsExpanded = False Then

                    trvTemplateList.SelectedNode.Expand()

                Else

                    trvTemplateList.SelectedNode.Collapse()

                End If

            End If

        End If

        Me.Cursor = Cursors.Default

    End Sub

    '************************************************************************************************
    '　処理概要　：テンプレートリストセット
    '　戻り　　　：無し
    '　　　　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub TemplateListSet(ByVal bolRefresh As Boolean)

        ' Rebuilds the whole tree from strTemplatePath. With bolRefresh True, the selected node's
        ' path and expanded state are captured first and restored during the rebuild; with False,
        ' the selection is dropped. Any exception, such as a missing folder, shows the folder path
        ' and leaves whatever part of the tree was already built.
        Dim strSelectedPath As String
        Dim bolExpand, bolOsVersion, bolLicense As Boolean
        Dim intFileCount As Integer

        Try

            '選択項目を取得
            strSelectedPath = ""
            bolExpand = False

            If bolRefresh Then

                If Not trvTemplateList.SelectedNode Is Nothing Then

                    strSelectedPath = trvTemplateList.SelectedNode.Name
                    If trvTemplateList.SelectedNode.IsExpanded Then bolExpand = True Else bolExpand = False

                End If

            End If

            '一覧クリア
            trvTemplateList.Nodes.Clear()

            'OSバーション取得
            bolOsVersion = clsCommon.GetOsVersion()

            'バージョンにより格納先を変更
            If bolOsVersion Then

                ' The root node is keyed by the template folder path, so a refresh that had the
                ' root selected can reselect it below.
                trvTemplateList.Nodes.Add(strTemplatePath, "ﾃﾝﾌﾟﾚｰﾄ一覧", "imgClose256", "imgOpen256")

            Else

                trvTemplateList.Nodes.Add(strTemplatePath, "ﾃﾝﾌﾟﾚｰﾄ一覧", "imgClose16", "imgOpen16")

            End If

            'ライセンス有無確認
            bolLicense = clsCommon.CheckLicense(GetSetting(My.Application.Info.AssemblyName, "RegInfo", "License", ""))

            'リスト作成処理
            intFileCount = 0
            ' intFileCount is reset to 0 for each rebuild and passed ByRef, so every recursive
            ' call counts against the same limit.
            Call TemplateListFolderSet(strTemplatePath, trvTemplateList.Nodes(0), bolOsVersion, bolLicense, intFileCount, strSelectedPath, bolExpand)

            '階層展開
            trvTemplateList.Nodes(0).Expand()

            If strSelectedPath <> "" Then

                ' The root is not visited by TemplateListFolderSet's selection logic, so a
                ' selected root is restored here.
                If strSelectedPath = trvTemplateList.Nodes(0).Name Then

                    trvTemplateList.SelectedNode = trvTemplateList.Nodes(0)

                End If

            End If

        Catch ex As Exception

            MsgBox("テンプレートファイルの取得に失敗しました。" & vbCrLf &
                    "テンプレート保存先フォルダを確認してください。" & vbCrLf &
                strTemplatePath, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.ProductName)

        End Try

    End Sub

    '************************************************************************************************
    '　処理概要　：出力済ファイル一覧セット
    '　戻り　　　：無し
    '　　　　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub OutputListSet(Optional ByVal strFileName As String = "")

        ' Refills the output list from strOutputPath's per-computer subfolders. When strFileName
        ' is given, it selects the row with that file name from this computer's folder; when it is
        ' empty, the first row after sorting is selected.
        Dim intRowIndex As Integer
        Dim strFolder, strFile As String

        Try

            '一覧クリア
            grdOutputList.Rows.Clear()

            '帳票出力後の保存
            If strOutputAutoSave <> "1" Then Exit Sub

            '帳票出力先パス格納先フォルダ確認
            If Directory.Exists(strOutputPath) Then

                ' Subfolder names are compared with COMPUTERNAME. With OutputListKbn "1" only the
                ' matching folder is read, and with "2" every folder is read. The name is the last
                ' path segment, taken the same way as in TemplateListFolderSet.
                For Each strFolder In Directory.GetDirectories(strOutputPath)

                    '出力一覧欄表示
                    If (strOutputListKbn = "1" And Mid(strFolder, Len(Path.GetDirectoryName(strFolder)) + 2) = Environ("COMPUTERNAME")) Or strOutputListKbn = "2" Then

                        '格納先フォルダ内にEXCELファイルがある場合
                        For Each strFile In Directory.GetFiles(strFolder, "*.xls*")

                            ' Files whose names begin with "~$" are skipped, as are wildcard
                            ' matches whose extension is not exactly .xls or .xlsx.
                            If (Path.GetExtension(strFile) = ".xls" Or Path.GetExtension(strFile) = ".xlsx") And Mid(Path.GetFileName(strFile), 1, 2) <> "~$" Then

                                'リスト項目追加
                                grdOutputList.Rows.Add()
                                intRowIndex = grdOutputList.Rows.Count - 1
                                grdOutputList.Rows(intRowIndex).Cells(colOutputFileName.Name).Value = Path.GetFileName(strFile)
                                grdOutputList.Rows(intRowIndex).Cells(colOutputComputerName.Name).Value = Mid(strFolder, Len(Path.GetDirectoryName(strFolder)) + 2)
                                ' The fixed-width "yyyy/MM/dd HH:mm:ss" text sorts in time order
                                ' as a plain string, which the descending sort below relies on.
                                grdOutputList.Rows(intRowIndex).Cells(colOutputUpdate.Name).Value = Format$(File.GetLastWriteTime(strFile), "yyyy/MM/dd HH:mm:ss")
                                grdOutputList.Rows(intRowIndex).Cells(colOutputFilePath.Name).Value = strFile

                                '選択項目がある場合
                                If grdOutputList.Rows(intRowIndex).Cells(colOutputFileName.Name).Value = strFileName And
                                    grdOutputList.Rows(intRowIndex).Cells(colOutputComputerName.Name).Value = Environ("COMPUTERNAME") Then

                                    grdOutputList.CurrentCell = grdOutputList(colOutputFileName.Name, intRowIndex)
                                    grdOutputList.Rows(intRowIndex).Selected = True

                                End If

                            End If

                        Next

                    End If

                Next

                '更新日時順でソート
                grdOutputList.Sort(grdOutputList.Columns(colOutputUpdate.Name), System.ComponentModel.ListSortDirection.Descending)
                ' After sorting, the sort glyph is hidden and the view scrolls back to the top, so
                ' the newest file is visible first.
                grdOutputList.SortedColumn.HeaderCell.SortGlyphDirection = SortOrder.None

                If grdOutputList.Rows.Count <> 0 Then grdOutputList.FirstDisplayedScrollingRowIndex = 0

            End If

            ' Without a requested file name, the first row, which is the newest after the sort,
            ' becomes current and selected.
            If strFileName = "" Then

                If grdOutputList.Rows.Count <> 0 Then

                    grdOutputList.CurrentCell = grdOutputList(colOutputFileName.Name, 0)
                    grdOutputList.Rows(0).Selected = True

                End If

            End If

        Catch ex As Exception

            MsgBox("帳票出力ファイルの取得に失敗しました。" & vbCrLf &
                    "帳票出力先フォルダを確認してください。" & vbCrLf &
                strOutputPath, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.ProductName)

        End Try

    End Sub

    '************************************************************************************************
    '　処理概要　：出力済ファイル開く処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub OutputFileOpen()

        ' A selected row is required. The path comes from the current row and is wrapped in double
        ' quotes, so a path with spaces reaches Excel.exe as one argument, followed by the /e
        ' switch.
        If (grdOutputList.Rows.Count = 0 Or grdOutputList.SelectedRows.Count = 0) Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        'ファイルを開く
        Process.Start("Excel.exe", """" & grdOutputList.Rows(grdOutputList.CurrentRow.Index).Cells(colOutputFilePath.Name).Value & """ /e")

        Me.Cursor = Cursors.Default

    End Sub

    '************************************************************************************************
    '　処理概要　：出力済ファイル削除処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub OutputFileDelete()

        ' A file that still exists is checked for use by another process and confirmed before it
        ' is deleted. A file that is already gone skips straight to the refresh, which drops its
        ' stale row.
        Dim strFilePath As String

        If (grdOutputList.Rows.Count = 0 Or grdOutputList.SelectedRows.Count = 0) Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        strFilePath = grdOutputList.Rows(grdOutputList.CurrentRow.Index).Cells(colOutputFilePath.Name).Value

        If File.Exists(strFilePath) Then

            '出力端末ファイルが他プロセスで使用中か確認
            If clsCommon.CheckOutputFile(Path.GetDirectoryName(strFilePath), Path.GetFileName(strFilePath)) = False Then

                MsgBox("ファイルが使用中です。" & vbCrLf &
                        Path.GetFileName(strFilePath) & " を閉じてから実行してください。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                Me.Cursor = Cursors.Default
                Exit Sub

            End If

            If MsgBox(grdOutputList.Rows(grdOutputList.CurrentRow.Index).Cells(colOutputFileName.Name).Value & " を削除してもよろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.ProductName) = vbNo Then

                Me.Cursor = Cursors.Default
                Exit Sub

            End If

            File.Delete(strFilePath)

        End If

        '一覧更新
        Call OutputListSet()

        Me.Cursor = Cursors.Default

    End Sub

    '************************************************************************************************
    '　処理概要　：出力済ファイル全ファイル削除処理
    '　戻り　　　：無し
    '　備考　　　：無し
    '************************************************************************************************
    Private Sub OutputFileAllDelete()

        ' The same rows are walked twice. The first pass aborts the whole operation at the first
        ' file in use, before anything is deleted. Only after that pass and one confirmation does
        ' the second pass delete every listed file that still exists.
        Dim strFilePath As String
        Dim i As Integer

        If (grdOutputList.Rows.Count = 0 Or grdOutputList.SelectedRows.Count = 0) Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        For i = 0 To grdOutputList.Rows.Count - 1

            '存在確認処理
            strFilePath = grdOutputList.Rows(i).Cells(colOutputFilePath.Name).Value

            If File.Exists(strFilePath) Then

                '出力端末ファイルが他プロセスで使用中か確認
                If clsCommon.CheckOutputFile(Path.GetDirectoryName(strFilePath), Path.GetFileName(strFilePath)) = False Then

                    MsgBox("ファイルが使用中です。" & vbCrLf &
                            Path.GetFileName(strFilePath) & " を閉じてから実行してください。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                    Me.Cursor = Cursors.Default
                    Exit Sub

                End If

            End If

        Next

        If MsgBox("全てのファイルを削除してもよろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.ProductName) = vbNo Then

            Me.Cursor = Cursors.Default
            Exit Sub

        End If

        For i = 0 To grdOutputList.Rows.Count - 1

            '存在確認処理
            strFilePath = grdOutputList.Rows(i).Cells(colOutputFilePath.Name).Value

            If File.Exists(strFilePath) Then File.Delete(strFilePath)

        Next

        '一覧更新
        Call OutputListSet()

        Me.Cursor = Cursors.Default

    End Sub

    '************************************************************************************************
    '　処理概要　：出力済ファイル一覧行位置描画
    '　戻り　　　：なし
    '　備考　　　：なし
    '************************************************************************************************
    Private Sub ControlCellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles grdOutputList.CellPainting

        ' Column index -1 is the row header. Data rows, with RowIndex 0 or more, get their 1-based
        ' position drawn right-aligned, so the first row shows 1.
        If e.ColumnIndex < 0 And e.RowIndex >= 0 Then

            ' The header is first painted normally. The number is then drawn in a rectangle inset
            ' by 2 on each side, and Handled stops the grid from painting over it.
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)

            Dim rectIndex As Rectangle = e.CellBounds
            rectIndex.Inflate(-2, -2)
            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), e.CellStyle.Font,
                                  rectIndex, e.CellStyle.ForeColor,
                                  TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
            e.Handled = True

        End If

    End Sub

End Class
