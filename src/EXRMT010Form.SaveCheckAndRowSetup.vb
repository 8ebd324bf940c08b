' Validates and applies settings on the template editing form: a save-time check of the template
' path, the blank-row and page-header options and pending sub-table edits; a row-setup routine
' that writes a row-type tag such as [DT], [PH] or [GH1] into column 1 of grdReportExcel for a
' chosen row range; and a browse handler for the template and data-source paths. ReportRowSetup
' calls ReportRowSetupInputCheck first and touches the grid only when it returns True. The tags
' ReportRowSetup writes are the ones ReportExcelSaveInputCheck later searches for. ReportRowSetup
' also flips rdbPage1/rdbPage2 according to whether any [PH] row exists, so the grid and the page
' radio buttons act as shared state. Each check reports the first problem it meets in a message
' box, moves focus to the control to fix, and stops.
Option Explicit On

Imports System.IO

Partial Public Class EXRMT010Form
    Inherits System.Windows.Forms.Form

    '==========================================================
    ' Form         : EXRMT010Form
    ' Function     : テンプレート編集フォーム
    '----------------------------------------------------------
    ' Histroy      :
    '    1.00 新規作成
    '==========================================================

#Region "テンプレート保存入力チェック"
    ''' <summary>
    ''' Returns True only when every save precondition holds. The checks run in a fixed order: path,
    ''' blank-row option, page-header option, then pending sub-table edits. The first failure shows
    ''' its message, focuses the related control and returns False, so a call shows at most one
    ''' message. Where the control sits on the report or a sub-table tab, that tab is selected
    ''' before the message so the user sees it.
    ''' </summary>
    Private Function ReportExcelSaveInputCheck() As Boolean

        ' One flag is reused for two grid searches: first whether any row is tagged [DT], later
        ' whether any row is tagged [RH]. It is reset to False before each search.
        Dim bolDtFg As Boolean
        Dim i As Integer

        ' 保存先 未入力チェック
        If Trim(lblTemplatePath.Text) = "" Then
            ' A path made only of spaces counts as unspecified because the text is trimmed before
            ' the comparison.
            MsgBox("テンプレート保存先が未指定です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            cmdTemplatePathHelp.Focus()
            Return False
        End If

        ' 保存先 ファイル存在チェック
        If Not File.Exists(lblTemplatePath.Text) Then
            ' The untrimmed label text is tested, so a file must already exist at exactly that
            ' path.
            MsgBox("存在しないテンプレート保存先が指定されています。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            cmdTemplatePathHelp.Focus()
            Return False
        End If

        ' 保存先 ファイル使用中チェック
        If Not clsCommon.CheckOutputFile(Path.GetDirectoryName(lblTemplatePath.Text), Path.GetFileName(lblTemplatePath.Text)) Then
            ' Reached when clsCommon.CheckOutputFile returns False for the folder and file name
            ' split from the path. The message names only the file part and asks the user to close
            ' it.
            MsgBox("保存先ファイルが使用中です。" & vbCrLf & _
                   Path.GetFileName(lblTemplatePath.Text) & " を閉じてから実行してください。", _
                   MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            cmdTemplatePathHelp.Focus()
            Return False
        End If

        ' Excel出力 改頁タイプ自由出力 余白明細行 未入力チェック
        If rdbBlank2.Checked Then
            ' The blank-row count is validated only while rdbBlank2 is selected; otherwise this
            ' save check ignores the text box.
            If Trim(txtBlankRow.Text) = "" Then
                MsgBox("余白明細行が未入力です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                txtBlankRow.Focus()
                Return False
            ElseIf Not IsNumeric(txtBlankRow.Text) Then
                MsgBox("余白明細行は数値で入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                txtBlankRow.Focus()
                Return False
            ElseIf CDbl(txtBlankRow.Text) < 1 Or CDbl(txtBlankRow.Text) > 999 Then
                MsgBox("余白明細行は1～999の範囲で入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                txtBlankRow.Focus()
                Return False
            End If

            ' Excel出力 改頁タイプ自由出力 余白明細行設定時 グループ項目設定チェック
            If cboReportGroupName1.Text = "" And _
                cboReportGroupName2.Text = "" And _
                cboReportGroupName3.Text = "" Then

                ' This fails only when all three group combo boxes are empty, so any one group
                ' item satisfies it.
                tabTableInfo.SelectedTab = tabReport
                MsgBox("余白明細行を設定する場合はグループ項目を指定してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                cboReportGroupName1.Focus()
                Return False
            End If

            ' Excel出力 改頁タイプ自由出力 余白明細行設定時　[DT]行設定チェック
            bolDtFg = False
            ' Scans column 1 of the report grid and stops at the first row whose value equals
            ' [DT]. Blank-row output requires at least one such row, so an empty grid never sets
            ' the flag and fails.
            For i = 0 To grdReportExcel.Rows.Count - 1
                If grdReportExcel.Rows(i).Cells(1).Value = "[DT]" Then
                    bolDtFg = True
                    Exit For
                End If
            Next i

            If bolDtFg = False Then
                tabTableInfo.SelectedTab = tabReport
                MsgBox("余白明細行を設定する場合は [DT] の行設定をしてください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                grdReportExcel.Focus()
                Return False
            End If
        End If

        ' Excel出力 ページ毎に改頁ページヘッダー行 未入力チェック
        If rdbPage2.Checked Then
            ' These page-row checks mirror the blank-row checks and run only while rdbPage2 is
            ' selected, with the same 1 to 999 range.
            If Trim(txtPageRow.Text) = "" Then
                MsgBox("ページ明細行が未入力です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                txtPageRow.Focus()
                Return False
            ElseIf Not IsNumeric(txtPageRow.Text) Then
                MsgBox("ページ明細行は数値で入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                txtPageRow.Focus()
                Return False
            ElseIf CDbl(txtPageRow.Text) < 1 Or CDbl(txtPageRow.Text) > 999 Then
                MsgBox("ページ明細行は1～999の範囲で入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                txtPageRow.Focus()
                Return False
            End If

            ' Excel出力 ページ毎に改頁ページヘッダー行設定時 グループ項目設定チェック
            If cboReportGroupName1.Text = "" And _
                cboReportGroupName2.Text = "" And _
                cboReportGroupName3.Text = "" Then

                ' The page-header option has the same requirement as the blank-row option: at
                ' least one group item must be named.
                tabTableInfo.SelectedTab = tabReport
                MsgBox("ページヘッダー行を設定する場合はグループ項目を指定してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                cboReportGroupName1.Focus()
                Return False
            End If

            ' Excel出力 ページ毎に改頁ページヘッダー行設定時 物理改頁設定チェック
            If chkReportPageKey1.Checked = False And _
                chkReportPageKey2.Checked = False And _
                chkReportPageKey3.Checked = False Then

                ' At least one of the three page-break check boxes must also be ticked; with all
                ' three cleared, focus goes to the first.
                tabTableInfo.SelectedTab = tabReport
                MsgBox("ページヘッダー行を設定する場合はグループ項目の改頁を設定してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                chkReportPageKey1.Focus()
                Return False
            End If

            ' Excel出力 ページ毎に改頁ページヘッダー行設定時　[RH]行設定チェック
            bolDtFg = False
            ' This search is the reverse of the [DT] search: finding a [RH] row is the failure
            ' here, so the page-header option and [RH] rows cannot both be present when saving.
            For i = 0 To grdReportExcel.Rows.Count - 1
                If grdReportExcel.Rows(i).Cells(1).Value = "[RH]" Then
                    bolDtFg = True
                    Exit For
                End If
            Next i

            If bolDtFg = True Then
                tabTableInfo.SelectedTab = tabReport
                MsgBox("ページヘッダー行を設定する場合は [RH] の行設定はできません。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                grdReportExcel.Focus()
                Return False
            End If
        End If

        ' サブテーブル1 保存チェック
        If bolSub1ChangeFlg = True Then
            ' Sub-table edits are checked only after every report check passes. Because of the
            ' ElseIf, when both sub-tables have pending changes only sub-table 1 is reported;
            ' sub-table 2 is reported on a later save attempt.
            tabTableInfo.SelectedTab = tabSub1
            ' The enabled state of cmdSub1Insert decides the wording and the focus target. While
            ' it is enabled, the user is told to add or clear and focus goes to the insert button;
            ' otherwise the user is told to update or clear and focus goes to the update button.
            If cmdSub1Insert.Enabled = True Then
                MsgBox("サブテーブル1が編集中です。" & vbCrLf & _
                        "追加またはクリア処理を行ってください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                cmdSub1Insert.Focus()
                Return False
            Else
                MsgBox("サブテーブル1が編集中です。" & vbCrLf & _
                        "更新またはクリア処理を行ってください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                cmdSub1Update.Focus()
                Return False
            End If
        ElseIf bolSub2ChangeFlg = True Then  ' サブテーブル2 保存チェック
            tabTableInfo.SelectedTab = tabSub2
            ' Sub-table 2 follows the same rule as sub-table 1, using its own insert and update
            ' buttons.
            If cmdSub2Insert.Enabled = True Then
                MsgBox("サブテーブル2が編集中です。" & vbCrLf & _
                        "追加またはクリア処理を行ってください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                cmdSub2Insert.Focus()
                Return False
            Else
                MsgBox("サブテーブル2が編集中です。" & vbCrLf & _
                        "更新またはクリア処理を行ってください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                cmdSub2Update.Focus()
                Return False
            End If
        End If

        Return True
    End Function
#End Region

#Region " 行設定 "
    ''' <summary>
    ''' Writes the selected row type into a range of grid rows. The wait cursor is set first and has
    ''' to be restored on every exit, which is why the failed-check branch resets it before leaving.
    ''' </summary>
    Private Sub ReportRowSetup()

        Dim i As Integer

        Dim bolGroupChangeFlg As Boolean

        Dim intReportStartRow As Integer
        Dim intReportEndRow As Integer

        Me.Cursor = Cursors.WaitCursor

        ' 入力チェック
        If Not ReportRowSetupInputCheck() Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' The text is assigned straight to Integer variables. ReportRowSetupInputCheck has already
        ' confirmed that both values are numeric, lie within 1 to Rows.Count - 1, and that start
        ' does not come after end, so the grid indexing below stays in range.
        intReportStartRow = txtReportStartRow.Text
        intReportEndRow = txtReportEndRow.Text

        ' The loop is inclusive: start 3 and end 5 write cboReportRowSetup.SelectedValue into
        ' column 1 of rows 3, 4 and 5, overwriting any tag they held. Row 0 is outside the
        ' accepted range, so it is never changed here.
        For i = intReportStartRow To intReportEndRow
            grdReportExcel.Rows(i).Cells(1).Value = cboReportRowSetup.SelectedValue
        Next i

        '-----------------------------------
        ' ページタイプが選択されている場合
        '-----------------------------------
        If grpPage.Enabled = True Then
            ' Keeps the page radio buttons in step with the grid after each change. Any [PH] row
            ' anywhere switches rdbPage1 to rdbPage2, and no [PH] row switches rdbPage2 back to
            ' rdbPage1. While grpPage is disabled, the buttons are left alone.
            bolGroupChangeFlg = False
            For i = 0 To grdReportExcel.Rows.Count - 1
                If grdReportExcel.Rows(i).Cells(1).Value = "[PH]" Then
                    bolGroupChangeFlg = True
                    Exit For
                End If
            Next i

            If bolGroupChangeFlg = True Then
                If rdbPage1.Checked = True Then
                    rdbPage2.Checked = True
                End If
            Else
                If rdbPage2.Checked = True Then
                    rdbPage1.Checked = True
                End If
            End If
        End If

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Validates the row-range text boxes and the selected row type before ReportRowSetup writes
    ''' anything. Each field is tested for missing, non-numeric and out-of-range input, start before
    ''' end, and the start/end order is tested last.
    ''' </summary>
    Private Function ReportRowSetupInputCheck() As Boolean

        ' SelectedValue is held as Object, so the comparisons with the tag strings below are
        ' resolved at run time.
        Dim RowType As Object

        ' ------------------------------------------------------
        ' 行設定
        ' ------------------------------------------------------

        ' 行設定 データ行数チェック
        If grdReportExcel.Rows.Count = 0 Then
            ' An empty grid fails silently, with no message and no focus change; the caller still
            ' restores the cursor.
            Return False
        End If

        ' 行設定 開始行 未入力チェック
        If Trim(txtReportStartRow.Text) = "" Then
            MsgBox("開始行が未入力です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            txtReportStartRow.Focus()
            Return False

            ' 行設定 開始行 数値チェック
        ElseIf Not IsNumeric(txtReportStartRow.Text) Then
            MsgBox("開始行は数値で入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            txtReportStartRow.Focus()
            Return False

            ' 行設定 開始行 範囲チェック
        ElseIf CInt(txtReportStartRow.Text) < 1 Or CInt(txtReportStartRow.Text) > grdReportExcel.Rows.Count - 1 Then
            ' The upper bound is Rows.Count - 1, so with 10 grid rows the accepted range is 1 to
            ' 9, and the message shows that computed bound.
            MsgBox("開始行は1～" & grdReportExcel.Rows.Count - 1 & "の範囲で入力してください。", _
                    MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            txtReportStartRow.Focus()
            Return False

            ' 行設定 終了行 未入力チェック
        ElseIf Trim(txtReportEndRow.Text) = "" Then
            MsgBox("終了行が未入力です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            txtReportEndRow.Focus()
            Return False

            ' 行設定 終了行 数値チェック
        ElseIf Not IsNumeric(txtReportEndRow.Text) Then
            MsgBox("終了行は数値で入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            txtReportEndRow.Focus()
            Return False

            ' 行設定 終了行 範囲チェック
        ElseIf CInt(txtReportEndRow.Text) < 1 Or CInt(txtReportEndRow.Text) > grdReportExcel.Rows.Count - 1 Then
            MsgBox("終了行は1～" & grdReportExcel.Rows.Count - 1 & "の範囲で入力してください。", _
                    MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            txtReportEndRow.Focus()
            Return False

            ' 行設定 開始行 終了行 前後関係チェック
        ElseIf CInt(txtReportStartRow.Text) > CInt(txtReportEndRow.Text) Then
            ' Start greater than end fails, for example start 6 and end 4. Equal values pass and
            ' set a single row.
            MsgBox("開始行と終了行の前後関係に誤りがあります。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            txtReportStartRow.Focus()
            Return False
        End If

        ' 行タイプ毎のチェック
        RowType = cboReportRowSetup.SelectedValue

        '-----------------------------------
        ' [PH]ページヘッダー行選択時
        '-----------------------------------
        If RowType = "[PH]" Then
            ' ページタイプが選択されていない場合
            If grpPage.Enabled = False Then
                ' [PH] is refused while grpPage is disabled, and the message links that state to
                ' title rows set in Excel's page setup. When grpPage is enabled, [PH] needs no
                ' further check. Types outside [PH] and the group header and footer tags, such as
                ' [DT], pass without a type check.
                MsgBox("Excelのページ設定で行のタイトルを設定している場合は、" & vbCrLf & _
                        "[PH] の行設定はできません。", _
                        MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                Return False
            End If
        Else
            '-----------------------------------
            ' [GH1]グループヘッダー1行 または [GF1]グループフッター1行選択時
            '-----------------------------------
            If RowType = "[GH1]" Or RowType = "[GF1]" Then
                If cboReportGroupName1.Text = "" Then
                    ' 行設定 グループ項目1 未入力チェック
                    If cboReportGroupName1.Items.Count >= 2 Then
                        ' Header or footer level 1 needs group item 1. When that combo box holds
                        ' two or more items, the user is told to choose one. With fewer items, the
                        ' message asks for sort numbers to be set on the main table or a sub-table
                        ' instead.
                        MsgBox("グループ項目1が未指定です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                        cboReportGroupName1.Focus()
                        Return False
                    Else
                        MsgBox("メインテーブルまたはサブテーブルでソートNoを設定してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                        cboReportGroupName1.Focus()
                        Return False
                    End If
                End If
            ElseIf RowType = "[GH2]" Or RowType = "[GF2]" Then
                ' [GH2]グループヘッダー2行 または [GF2]グループフッター2行選択時
                If cboReportGroupName2.Text = "" Then
                    ' 行設定 グループ項目2 未入力チェック
                    If cboReportGroupName2.Items.Count >= 2 Then
                        ' Level 2 checks group item 2 first and then group item 1. For example,
                        ' with group 1 set and group 2 empty, group 2 is reported.
                        MsgBox("グループ項目2が未指定です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                        cboReportGroupName2.Focus()
                        Return False
                    Else
                        MsgBox("メインテーブルまたはサブテーブルでソートNoを設定してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                        cboReportGroupName2.Focus()
                        Return False
                    End If
                ElseIf cboReportGroupName1.Text = "" Then
                    ' [GH2]グループヘッダー2行 または [GF2]グループフッター2行選択時はグループ1も必須
                    ' 行設定 グループ項目1 未入力チェック
                    If cboReportGroupName1.Items.Count >= 2 Then
                        MsgBox("グループ項目1が未指定です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                        cboReportGroupName1.Focus()
                        Return False
                    Else
                        MsgBox("メインテーブルまたはサブテーブルでソートNoを設定してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                        cboReportGroupName1.Focus()
                        Return False
                    End If
                End If
            ElseIf RowType = "[GH3]" Or RowType = "[GF3]" Then
                ' [GH3]グループヘッダー3行 または [GF3]グループフッター3行選択時
                If cboReportGroupName3.Text = "" Then
                    ' 行設定 グループ項目3 未入力チェック
                    If cboReportGroupName3.Items.Count >= 2 Then
                        ' Level 3 checks groups from 3 down to 1 and reports the first empty one.
                        ' For example, with groups 1 and 3 filled and group 2 empty, [GH3] fails
                        ' on group 2 and focus goes to that combo box.
                        MsgBox("グループ項目3が未指定です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                        cboReportGroupName3.Focus()
                        Return False
                    Else
                        MsgBox("メインテーブルまたはサブテーブルでソートNoを設定してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                        cboReportGroupName3.Focus()
                        Return False
                    End If
                ElseIf cboReportGroupName2.Text = "" Then
                    ' [GH3]グループヘッダー3行 または [GF3]グループフッター3行選択時はグループ1、2も必須
                    ' 行設定 グループ項目2 未入力チェック
                    If cboReportGroupName2.Items.Count >= 2 Then
                        MsgBox("グループ項目2が未指定です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                        cboReportGroupName2.Focus()
                        Return False
                    Else
                        MsgBox("メインテーブルまたはサブテーブルでソートNoを設定してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                        cboReportGroupName2.Focus()
                        Return False
                    End If
                ElseIf cboReportGroupName1.Text = "" Then
                    ' 行設定 グループ項目1 未入力チェック
                    If cboReportGroupName1.Items.Count >= 2 Then
                        MsgBox("グループ項目1が未指定です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                        cboReportGroupName1.Focus()
                        Return False
                    Else
                        MsgBox("メインテーブルまたはサブテーブルでソートNoを設定してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                        cboReportGroupName1.Focus()
                        Return False
                    End If
                End If
            End If
        End If

        Return True

    End Function

    ' テンプレート保存先パスボタンクリック処理
    Private Sub PathHelp(ByVal strName As String)

        ' One dialog instance serves whichever branch runs. strName is matched against the Name
        ' property of the two path labels, and any other name does nothing.
        Dim dlgPath As New OpenFileDialog

        ' Before any dialog opens, if the stored license value fails clsCommon.CheckLicense and
        ' clsCommon.CheckRegDate also returns False, the user is told the trial period has ended
        ' and the routine leaves.
        If Not clsCommon.CheckLicense(GetSetting(My.Application.Info.AssemblyName, "RegInfo", "License", "")) Then
            ' ライセンスキーが登録されていない場合

            If Not clsCommon.CheckRegDate() Then
                ' 有効期限が切れてた場合
                MsgBox(My.Application.Info.ProductName & " 試用版の有効期限が切れました。" & vbCrLf & _
                        "ライセンス認証を行ってください。", MsgBoxStyle.Information, My.Application.Info.ProductName)
                Exit Sub
            End If
        End If

        Select Case strName
            Case lblTemplatePath.Name

                With dlgPath
                    .Filter = "Excelファイル(*.xls;*.xlsx)|*.xls;*.xlsx"
                    .FilterIndex = 1

                    ' The dialog starts in the folder of the current path when that file exists.
                    ' Otherwise it starts in the TemplatePath value from the Option section of the
                    ' .ini file in the startup folder, or an empty string when the value is
                    ' missing. All three branches use this rule and the same key.
                    If File.Exists(lblTemplatePath.Text) Then
                        .InitialDirectory = Path.GetDirectoryName(lblTemplatePath.Text)
                    Else
                        .InitialDirectory = clsCommon.GetIniString("Option", "TemplatePath", "", _
                                                            Application.StartupPath & "\ExcelReportMaker.ini")

                    End If

                    If .ShowDialog() = Windows.Forms.DialogResult.OK Then

                        ' The chosen workbook must pass clsCommon.CheckProgramFile; on failure the
                        ' label is left unchanged. The message depends on an exact, case-sensitive
                        ' match against ".xlsx", so a file ending ".XLSX" gets the general Excel
                        ' message.
                        If Not clsCommon.CheckProgramFile(.FileName) Then
                            If Path.GetExtension(.FileName) = ".xlsx" Then
                                MsgBox("Excel2007がインストールされていないため、" & vbCrLf & _
                                       "開くことができません。", _
                                       MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                            Else
                                MsgBox("Excelがインストールされていないため、" & vbCrLf & _
                                       "開くことができません。", _
                                       MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                            End If
                            Exit Sub
                        End If

                        lblTemplatePath.Text = .FileName

                        ' The path is stored only after the check passes, and then ReportExcelRead
                        ' is called with True. This branch does not set bolChangeFlg here.
                        ReportExcelRead(True)
                    End If
                End With

            Case lblAccessPath.Name
                ' rdbDatabase3 selects browsing for an Access file; any other choice browses for
                ' CSV files. Both write into lblAccessPath.
                If rdbDatabase3.Checked Then
                    With dlgPath
                        .Filter = "Accessファイル(*.mdb;*.accdb)|*.mdb;*.accdb"
                        .FilterIndex = 1

                        If File.Exists(lblAccessPath.Text) Then
                            .InitialDirectory = Path.GetDirectoryName(lblAccessPath.Text)
                        Else
                            .InitialDirectory = clsCommon.GetIniString("Option", "TemplatePath", "", _
                                                                Application.StartupPath & "\ExcelReportMaker.ini")

                        End If

                        If .ShowDialog() = Windows.Forms.DialogResult.OK Then

                            ' Only .accdb files (in any case) go through CheckProgramFile. A .mdb
                            ' file is accepted without it.
                            If LCase(Path.GetExtension(.FileName)) = ".accdb" Then
                                If Not clsCommon.CheckProgramFile(.FileName) Then
                                    MsgBox("Access2007がインストールされていないため、" & vbCrLf & _
                                           "接続することができません。", _
                                           MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                                    Exit Sub
                                End If
                            End If


                            lblAccessPath.Text = .FileName
                            ' Choosing a data source marks the form as changed before DatabaseOpen
                            ' is called with the new path now in lblAccessPath.
                            bolChangeFlg = True

                            DatabaseOpen()
                        End If
                    End With
                Else
                    With dlgPath
                        .Filter = "CSVファイル(*.csv)|*.csv"
                        .FilterIndex = 1

                        If File.Exists(lblAccessPath.Text) Then
                            .InitialDirectory = Path.GetDirectoryName(lblAccessPath.Text)
                        Else
                            .InitialDirectory = clsCommon.GetIniString("Option", "TemplatePath", "", _
                                                                Application.StartupPath & "\ExcelReportMaker.ini")

                        End If

                        ' CSV files get no program check, so any selected file is stored, flagged
                        ' as a change, and opened.
                        If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                            lblAccessPath.Text = .FileName
                            bolChangeFlg = True

                            DatabaseOpen()
                        End If
                    End With
                End If
        End Select

    End Sub
#End Region
End Class
