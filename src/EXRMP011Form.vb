''' <summary>
''' A modal editor for one text value that lets the user type freely or insert predefined words
''' taken from INI-defined word groups. The caller sets NaiyoName and Naiyo before showing the form.
''' Form_Load reads the template folder, fills the group combo from WordGroup.ini and preselects the
''' group whose name matches NaiyoName. Picking a group loads its words into grdList, and
''' double-click or Enter inserts the current word at the caret in txtNaiyo. OK copies the text back
''' to Naiyo, and every close path goes through FormClose, whose flag lets FormClosing allow the
''' close.
''' </summary>
Public Class EXRMP011Form

    ''' <summary>
    ''' Set only by FormClose; while False, FormClosing cancels the close and reroutes it through
    ''' FormClose with Cancel, so closing from the window frame still yields DialogResult.Cancel.
    ''' </summary>
    Private bolEndFlg As Boolean

    ''' <summary>
    ''' Folder holding WordGroup.ini and the per-group word files; it must be read before
    ''' GetGroupTable runs in Form_Load.
    ''' </summary>
    Private strTemplatePath As String

    Private strNaiyoName As String
    Public Property NaiyoName() As String
        Get
            Return strNaiyoName
        End Get
        Set(ByVal value As String)
            strNaiyoName = value
        End Set
    End Property

    Private strNaiyo As String
    ''' <summary>
    ''' Holds the input text before showing; only cmdOk_Click overwrites it, so after Cancel it
    ''' keeps the caller's value.
    ''' </summary>
    Public Property Naiyo() As String
        Get
            Return strNaiyo
        End Get
        Set(ByVal value As String)
            strNaiyo = value
        End Set
    End Property

    '***********************************************************************************************
    '機能：フォーム アクティベイト
    '***********************************************************************************************
    Private Sub Form_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        Me.Refresh()

    End Sub

    '***********************************************************************************************
    '機能：フォームロード
    '***********************************************************************************************
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' フォーム表示位置設定
        clsCommon.SetSubFormPosition(Me, 540, 600)

        ' The text box stretches sideways and the grid fills the rest of the form on resize, while
        ' the buttons stay at the top right.
        txtNaiyo.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        cmdOk.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cmdCancel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        lblGroupName.Anchor = AnchorStyles.Top Or AnchorStyles.Left
        cboGroupName.Anchor = AnchorStyles.Top Or AnchorStyles.Left
        grdList.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right

        ' Read before the combo is bound, because GetGroupTable builds its file path from this
        ' folder.
        strTemplatePath = clsCommon.GetIniString("Option", "TemplatePath", "", Application.StartupPath & "\ExcelReportMaker.ini")

        ' ValueMember and DisplayMember are set before DataSource, so SelectedValue is the CODE
        ' column and the shown text is NAME. The leading blank row has an empty CODE, for which
        ' the grid stays empty.
        cboGroupName.ValueMember = "CODE"
        cboGroupName.DisplayMember = "NAME"
        cboGroupName.DataSource = Me.GetGroupTable(True)

        Me.Text = "入力項目編集 - [" & strNaiyoName & "]"

        txtNaiyo.Text = strNaiyo

        ' Setting Text selects the item whose NAME equals NaiyoName, which raises
        ' SelectedIndexChanged and fills the grid for that group.
        cboGroupName.Text = strNaiyoName

    End Sub

    '***********************************************************************************************
    '機能：フォームクローズ
    '***********************************************************************************************
    Private Sub Form_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' The first close is cancelled; FormClose then sets the flag and calls Close again, so the
        ' second FormClosing passes through.
        If bolEndFlg = False Then
            e.Cancel = True
            ' フォームクローズ処理
            Me.FormClose(DialogResult.Cancel)
        End If

    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        Me.Cursor = Cursors.WaitCursor

        strNaiyo = txtNaiyo.Text

        Me.Cursor = Cursors.Default

        ' フォームクローズ処理
        Me.FormClose(DialogResult.OK)

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        ' フォームクローズ処理
        Me.FormClose(DialogResult.Cancel)

    End Sub

    Private Sub cboGroupName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGroupName.SelectedIndexChanged

        Dim intRow As Integer, intIdx As Integer
        Dim strWord As String

        Dim intWordCount As Integer

        ' Cleared first so switching groups, or choosing the blank entry, never leaves the
        ' previous group's words.
        grdList.Rows.Clear()

        If cboGroupName.SelectedValue <> "" Then
            ' The group file name is WordGroup.ini with "_" and the code inserted before ".ini",
            ' e.g. code 03 gives WordGroup_03.ini; Count in section Word bounds the loop, and a
            ' missing key gives 0 rows.
            intWordCount = clsCommon.GetIniString("Word", "Count", "0", strTemplatePath & "\" & Replace("WordGroup.ini", ".ini", "_" & cboGroupName.SelectedValue & ".ini"))

            For intIdx = 1 To intWordCount
                ' Each WordN entry is a "^"-separated record: word text, select flag, colour.
                ' Blank entries are skipped, so gaps in the numbering add no empty rows.
                strWord = clsCommon.GetIniString("Word", "Word" & intIdx, "", strTemplatePath & "\" & Replace("WordGroup.ini", ".ini", "_" & cboGroupName.SelectedValue & ".ini"))

                If Trim(strWord) <> "" Then
                    grdList.Rows.Add()
                    intRow = grdList.Rows.Count - 1
                    ' "~" marks a line break in the stored word; the grid keeps it as LF and
                    ' NaiyoWordSet expands it to CRLF on insert.
                    grdList.Rows(intRow).Cells(colWord.Name).Value = Replace(clsCommon.GetWord(strWord, "^", 1), "~", vbLf)
                    grdList.Rows(intRow).Cells(colSelectKbn.Name).Value = clsCommon.GetWord(strWord, "^", 2)
                    grdList.Rows(intRow).Cells(colColor.Name).Value = clsCommon.GetWord(strWord, "^", 3)

                    Call Me.ForeColorSet(intRow)
                End If
            Next
        End If

    End Sub

    Private Sub grdList_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdList.CellDoubleClick

        If e.RowIndex >= 0 Then
            Call Me.NaiyoWordSet()
        End If

    End Sub

    Private Sub grdList_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdList.Enter

        ' The highlight colour shows only while the grid has focus; grdList_Leave resets it to
        ' white, hiding the selection.
        grdList.DefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(RGB(198, 205, 255))

    End Sub

    Private Sub grdList_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdList.KeyPress

        ' The row check keeps NaiyoWordSet from reading CurrentRow on an empty grid; Enter is
        ' always marked handled so the grid does not act on it.
        If e.KeyChar = ControlChars.Cr Then
            If grdList.Rows.Count <> 0 Then
                Call Me.NaiyoWordSet()
            End If
            e.Handled = True
        End If

    End Sub

    Private Sub grdList_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdList.Leave

        grdList.DefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 255, 255))

    End Sub

    Private Sub grdList_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdList.Resize

        ' The word column follows the grid width, leaving 20 pixels.
        grdList.Columns(colWord.Name).Width = grdList.Width - 20

    End Sub

    '***********************************************************************************************
    '機能：フォームクローズ処理
    '
    '引数：intDialogResult(IN) ダイアログ結果
    '
    '戻値：なし
    '
    '***********************************************************************************************
    Private Sub FormClose(ByVal intDialogResult As Windows.Forms.DialogResult)

        ' The flag must be set before Close, or FormClosing would cancel again; DialogResult is
        ' set first so ShowDialog returns it. Naiyo reads a field, not a control, so the caller
        ' can still read it after Dispose.
        bolEndFlg = True
        Me.DialogResult = intDialogResult

        ' フォームクローズ
        Me.Close()

        ' フォーム リソース解放
        Me.Dispose()

    End Sub

    '***********************************************************************************************
    '機能：グループテーブル作成処理
    '
    '引数：bolNoData(IN) 空白データ作成フラグ
    '
    '戻値：生成テーブル
    '
    '***********************************************************************************************
    Private Function GetGroupTable(ByVal bolNoData As Boolean) As DataTable

        Dim tblWork As DataTable

        Dim strGroup As String

        Dim intRet As Integer, intIdx As Integer

        tblWork = New DataTable()

        ' These column names must match the ValueMember and DisplayMember set in Form_Load.
        tblWork.Columns.Add("CODE", Type.GetType("System.String"))
        tblWork.Columns.Add("NAME", Type.GetType("System.String"))

        If bolNoData = True Then
            tblWork.Rows.Add("", "")
        End If

        intRet = clsCommon.GetIniString("Group", "Count", "0", strTemplatePath & "\WordGroup.ini")

        ' Each GroupN entry is "code^name"; blank entries are skipped.
        For intIdx = 1 To intRet
            strGroup = clsCommon.GetIniString("Group", "Group" & intIdx, "", strTemplatePath & "\WordGroup.ini")

            If Trim(strGroup) <> "" Then
                tblWork.Rows.Add(clsCommon.GetWord(strGroup, "^", 1), clsCommon.GetWord(strGroup, "^", 2))
            End If
        Next intIdx

        Return tblWork

    End Function

    Private Sub ForeColorSet(ByVal intRowIndex As Integer)

        ' The colour cell holds a Win32 colour number; anything non-numeric, including empty,
        ' gives black. Setting SelectionForeColor too keeps the colour when the row is selected.
        If IsNumeric(grdList.Rows(intRowIndex).Cells(colColor.Name).Value) = True Then
            grdList.Rows(intRowIndex).DefaultCellStyle.ForeColor = System.Drawing.ColorTranslator.FromWin32(grdList.Rows(intRowIndex).Cells(colColor.Name).Value)
            grdList.Rows(intRowIndex).DefaultCellStyle.SelectionForeColor = System.Drawing.ColorTranslator.FromWin32(grdList.Rows(intRowIndex).Cells(colColor.Name).Value)
        Else
            grdList.Rows(intRowIndex).DefaultCellStyle.ForeColor = Color.Black
            grdList.Rows(intRowIndex).DefaultCellStyle.SelectionForeColor = Color.Black
        End If

    End Sub

    ''' <summary>
    ''' 内容に転送するデータをセットする処理
    ''' </summary>
    Private Sub NaiyoWordSet()

        Dim intIdx As Integer

        ' Rows whose select flag is not exactly the string "True" are ignored; the If branch is
        ' empty on purpose of the condition.
        If grdList.Rows(grdList.CurrentRow.Index).Cells(colSelectKbn.Name).Value <> "True" Then
        Else
            ' The caret is saved because assigning Text resets it. Example: text "abcd", caret 2,
            ' word "X" gives "ab" & "X" & "cd" = "abXcd" and caret 3. Any selected text is kept,
            ' with the word inserted at the selection start.
            intIdx = txtNaiyo.SelectionStart
            If txtNaiyo.SelectionStart = 0 Then
                txtNaiyo.Text = Replace(grdList.Rows(grdList.CurrentRow.Index).Cells(colWord.Name).Value, vbLf, vbCrLf) & txtNaiyo.Text
            Else
                txtNaiyo.Text = Mid(txtNaiyo.Text, 1, txtNaiyo.SelectionStart) & Replace(grdList.Rows(grdList.CurrentRow.Index).Cells(colWord.Name).Value, vbLf, vbCrLf) & Mid(txtNaiyo.Text, txtNaiyo.SelectionStart + 1)
            End If
            ' The length of the CRLF-expanded word is used, so the caret lands after any inserted
            ' line breaks.
            txtNaiyo.SelectionStart = intIdx + Len(Replace(grdList.Rows(grdList.CurrentRow.Index).Cells(colWord.Name).Value, vbLf, vbCrLf))
        End If

    End Sub

    Private Sub ControlEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNaiyo.Enter

        sender.SelectAll()

    End Sub

    Private Sub ControlKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboGroupName.KeyDown

        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            ' Enter in the combo moves focus to the next control, Shift+Enter to the previous one.
            Me.SelectNextControl(sender, Not e.Shift, True, True, True)
            e.Handled = True
        End If

    End Sub

    Private Sub ControlKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNaiyo.KeyPress, cboGroupName.KeyPress

        Dim strControlName As String

        ' The branch uses ActiveControl rather than sender, since one handler serves both
        ' controls.
        strControlName = Me.ActiveControl.Name

        If strControlName = cboGroupName.Name Then
            ' [半角スペース]
            If e.KeyChar = " "c Then
                ' A space opens the drop-down instead of typing into the combo.
                e.Handled = True
                sender.DroppedDown = True
            End If
        Else
            ' 入力可能文字ではない場合、処理を行わない
            If clsCommon.CheckInputKey(e.KeyChar, CommonClass.InputType.All) = False Then
                e.Handled = True
            End If
        End If

    End Sub

End Class
