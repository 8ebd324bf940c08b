' Event handlers for a window that sets up database tables and writes a report to an Excel
' template: on load they lay out the controls and fill the lookup lists, then they pass each menu
' item, button, radio button, text box, tab and grid event to routines kept elsewhere in the class
' (FormClear, FormClose, PathHelp, DatabaseOpen/DatabaseClose, JokenValueChange and the
' ReportExcel routines). Several menu items and buttons call the same routine, so the two paths
' behave the same. The handlers share form-level flags: option changes set bolChangeFlg, load
' resets bolSaveFlg, tab changes set bolCancelFlg, and bolEndFlg decides whether a close request
' really closes the window. The load order is position, anchors, lookup lists, clear, then the
' license check and the optional template read. Option Strict Off allows the implicit conversions
' used below, such as CDbl on text.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class EXRMT010Form
	Inherits System.Windows.Forms.Form

	'********************************************************************************
	'*  処理概要     :  ファイル名          :  EXRMT010:Formイベント処理
	'*
    '*  更新  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************

	'********************************************************************************
	'*  処理概要     :  Formロード処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' The form is positioned before any anchors are set. WinForms records each control's
		' distances to the parent's edges at the moment Anchor is assigned, so the layout at this
		' point becomes the baseline for every later resize.
		Call clsCommon.SetMainFormPosition(Me)

        'リサイズ対応
        lblTemplatePath.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        ' Buttons and labels anchored Top|Right keep their distance from the right edge, so they
        ' slide sideways when the form widens instead of staying put.
        cmdTemplatePathHelp.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cmdExcelSave.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cmdEnd.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        lblOutput.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        grpOutput.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        lblNoData.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        grpNoData.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        lblBlank.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        grpBlank.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        lblPage.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        grpPage.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        ' Controls anchored Left and Right together stretch horizontally with the form while
        ' keeping their height.
        grpConnectInfo.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        lblAccessPath.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        cmdAccessPathHelp.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        ' The tab control is anchored on all four sides, so it takes up all extra width and
        ' height; the grids inside it then share that space according to their own anchors.
        tabTableInfo.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        cmdMainAllSelect.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cmdMainNotAllSelect.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        grdMainTable.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        ' This grid is anchored Top|Bottom|Left with no Right, so it grows only in height and
        ' keeps a fixed width on the left. The grdSub1Table beside it, anchored on all sides,
        ' takes the extra width.
        grdSub1MainTable.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left
        cmdSub1AllSelect.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cmdSub1NotAllSelect.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        grdSub1Table.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        ' The Sub1 insert/update/delete/clear buttons follow the bottom-right corner, staying
        ' below the growing table grid.
        cmdSub1Insert.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        cmdSub1Update.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        cmdSub1Delete.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        cmdSub1Clear.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        ' The list grid stays pinned to the bottom and widens with the form, but its height stays
        ' fixed, so vertical growth goes to grdSub1Table above it.
        grdSub1List.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        ' The Sub2 tab uses the same layout as Sub1: a fixed-width left grid, a table grid that
        ' stretches both ways, buttons at the bottom right and a bottom list grid that only
        ' widens.
        grdSub2Sub1Table.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left
        cmdSub2AllSelect.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cmdSub2NotAllSelect.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        grdSub2Table.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        cmdSub2Insert.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        cmdSub2Update.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        cmdSub2Delete.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        cmdSub2Clear.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        grdSub2List.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        ' The view grid stretches both ways, and its count labels move with the right edge above
        ' it.
        grdView.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        lblViewCount1.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        lblViewCount.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        lblViewCount2.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        ' The report table grid grows only in height. The three group-name label/combo/checkbox
        ' sets below it are anchored Bottom|Left, so they move down with the bottom edge instead
        ' of overlapping the grid.
        grdReportTable.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left
        lblReportGroupName1.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        cboReportGroupName1.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        chkReportPageKey1.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        lblReportGroupName2.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        cboReportGroupName2.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        chkReportPageKey2.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        lblReportGroupName3.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        cboReportGroupName3.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        chkReportPageKey3.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        ' The start/end row fields and the row-setup controls follow the top-right corner, while
        ' grdReportExcel stretches in both directions to use the remaining space.
        txtReportStartRow.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        lblReportStartRow.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        txtReportEndRow.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        lblReportEndRow.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cboReportRowSetup.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cmdReportRowSetup.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        grdReportExcel.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        'コンボボックスデータセット
        With Me.colMainSort
            ' Each combo column or box binds CODE as the stored value and NAME as the displayed
            ' text of the table that GetKbnTable returns. The first argument selects the kind of
            ' list.
            .ValueMember = "CODE"
            .DisplayMember = "NAME"
            ' Grid combo columns pass True as GetKbnTable's second argument. The link and
            ' row-setup combo boxes further down pass False.
            .DataSource = clsCommon.GetKbnTable("SORT", True)
        End With
        With Me.colMainJokenMark1
            .ValueMember = "CODE"
            .DisplayMember = "NAME"
            ' GetKbnTable is called once for each of the three condition-mark columns rather than
            ' reusing one result, so each column gets its own DataSource reference from its own
            ' call.
            .DataSource = clsCommon.GetKbnTable("JOKENMARK", True)
        End With
        With Me.colMainJokenMark2
            .ValueMember = "CODE"
            .DisplayMember = "NAME"
            .DataSource = clsCommon.GetKbnTable("JOKENMARK", True)
        End With
        With Me.colMainJokenMark3
            .ValueMember = "CODE"
            .DisplayMember = "NAME"
            .DataSource = clsCommon.GetKbnTable("JOKENMARK", True)
        End With
        ' The Sub1 and Sub2 grids repeat the main grid's setup: one SORT list and three JOKENMARK
        ' lists, so all three grids offer the same sort and condition choices.
        With Me.colSub1Sort
            .ValueMember = "CODE"
            .DisplayMember = "NAME"
            .DataSource = clsCommon.GetKbnTable("SORT", True)
        End With
        With Me.colSub1JokenMark1
            .ValueMember = "CODE"
            .DisplayMember = "NAME"
            .DataSource = clsCommon.GetKbnTable("JOKENMARK", True)
        End With
        With Me.colSub1JokenMark2
            .ValueMember = "CODE"
            .DisplayMember = "NAME"
            .DataSource = clsCommon.GetKbnTable("JOKENMARK", True)
        End With
        With Me.colSub1JokenMark3
            .ValueMember = "CODE"
            .DisplayMember = "NAME"
            .DataSource = clsCommon.GetKbnTable("JOKENMARK", True)
        End With
        With Me.colSub2Sort
            .ValueMember = "CODE"
            .DisplayMember = "NAME"
            .DataSource = clsCommon.GetKbnTable("SORT", True)
        End With
        With Me.colSub2JokenMark1
            .ValueMember = "CODE"
            .DisplayMember = "NAME"
            .DataSource = clsCommon.GetKbnTable("JOKENMARK", True)
        End With
        With Me.colSub2JokenMark2
            .ValueMember = "CODE"
            .DisplayMember = "NAME"
            .DataSource = clsCommon.GetKbnTable("JOKENMARK", True)
        End With
        With Me.colSub2JokenMark3
            .ValueMember = "CODE"
            .DisplayMember = "NAME"
            .DataSource = clsCommon.GetKbnTable("JOKENMARK", True)
        End With
        With Me.cboSub1Link
            .ValueMember = "CODE"
            .DisplayMember = "NAME"
            ' Both link combo boxes use the LINK list with False as the second argument, unlike
            ' the grid columns.
            .DataSource = clsCommon.GetKbnTable("LINK", False)
        End With
        With Me.cboSub2Link
            .ValueMember = "CODE"
            .DisplayMember = "NAME"
            .DataSource = clsCommon.GetKbnTable("LINK", False)
        End With
        With Me.cboReportRowSetup
            .ValueMember = "CODE"
            .DisplayMember = "NAME"
            ' The report row-setup combo box uses the ROWSETUP list. Its selection is read with
            ' cmdReportRowSetup, which sits beside it in the layout.
            .DataSource = clsCommon.GetKbnTable("ROWSETUP", False)
        End With
        'コントロールのツールチップ
        tipMessage.SetToolTip(Me.cboSub1Link, "外部：ﾒｲﾝﾃｰﾌﾞﾙ全件、内部：ﾒｲﾝ/ｻﾌﾞﾃｰﾌﾞﾙ結合で一致する件数")
        ' The tooltips describe the two link choices: outer gives every row of the parent table
        ' (the main table for Sub1, Sub1 for Sub2), and inner gives only the rows that match
        ' through the join.
        tipMessage.SetToolTip(Me.cboSub2Link, "外部：ｻﾌﾞﾃｰﾌﾞﾙ1全件、内部：ｻﾌﾞ1/ｻﾌﾞ2ﾃｰﾌﾞﾙ結合で一致する件数")
        '初期化処理
        Call FormClear(True, True, True)
		' FormClear runs first with all three arguments True, then the save flag is reset, so a
		' freshly loaded form starts in the cleared state with no pending save.
		bolSaveFlg = False
		' In Visual Basic a Nothing string compares equal to "", so this test skips the template
		' step both when strTemplatePath is unset and when it is empty.
		If Not strTemplatePath = "" Then
            'ライセンス確認
            If Not clsCommon.CheckLicense(GetSetting(My.Application.Info.AssemblyName, "RegInfo", "License", "")) Then
                ' The license value is read with GetSetting from the RegInfo section under the
                ' assembly name, and "" is the default when it is missing. CheckRegDate is
                ' consulted only when CheckLicense returns False, so a valid license skips the
                ' date test completely.
                If Not clsCommon.CheckRegDate Then
                    MsgBox(My.Application.Info.ProductName & " 試用版の有効期限が切れました。" & vbCrLf & _
                           "ライセンス認証を行ってください。", MsgBoxStyle.Information, My.Application.Info.ProductName)
                    ' Exiting here skips only the template display and read. The form still opens,
                    ' already cleared by FormClear above.
                    Exit Sub
                End If
            End If
			' The path is shown in lblTemplatePath before the read, so ReportExcelRead and the
			' later save operate with the label already holding the template path.
			lblTemplatePath.Text = strTemplatePath
			Call ReportExcelRead(True)
		End If
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  Formクローズ処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub Form_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' Every close request, including the title-bar button and Alt+F4, is cancelled while
		' bolEndFlg is False and sent through FormClose instead. The same FormClose is called by
		' the End menu and the End button, so all paths to exit share one closing routine.
		If bolEndFlg = False Then
			e.Cancel = True
			Call FormClose()
		End If
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  新規メニュー処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub mnuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNew.Click
		'データベース接続解除
		If cmdDatabaseOpen.Enabled = False Then
			' A disabled open button is used as the sign that a connection is open. Only then is
			' DatabaseClose called, with the same arguments as the Close button, before FormClear
			' resets every section.
			Call DatabaseClose(False, True, False)
		End If
		'項目クリア
		Call FormClear(True, True, True)
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  開くメニュー処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub mnuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpen.Click
		' PathHelp is keyed by the label's Name string. The Open menu and the template browse
		' button pass lblTemplatePath.Name, and the Access browse button passes
		' lblAccessPath.Name, so renaming either label changes the key that PathHelp receives.
		Call PathHelp(lblTemplatePath.Name)
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  上書き保存メニュー処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub mnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click
		' The Save menu and the Excel save button both call ReportExcelSave, so they behave the
		' same.
		Call ReportExcelSave()
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  終了メニュー処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub mnuEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEnd.Click
		' Routing the End menu through FormClose keeps it on the same path as the Close event
		' handler above.
		Call FormClose()
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  条件固定値設定メニュー処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub mnuJokenFix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJokenFix.Click
		' Each condition-value menu item passes its own Name to JokenValueChange, which uses that
		' string to tell the fixed, parameter and optional-parameter choices apart.
		Call JokenValueChange(mnuJokenFix.Name)
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  条件パラメータ設定メニュー処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub mnuJokenParameter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJokenParameter.Click
		' Same routine as the fixed-value menu item. Only the Name string passed differs.
		Call JokenValueChange(mnuJokenParameter.Name)
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  条件任意設定メニュー処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub mnuJokenParameterOptional_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJokenParameterOptional.Click
		' Same routine again, selected by mnuJokenParameterOptional's Name.
		Call JokenValueChange(mnuJokenParameterOptional.Name)
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  集計行設定メニュー（先頭行）処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub mnuGroupFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGroupFirst.Click
		' The group-row menu items pass literal labels instead of control names. The first-row
		' item passes "", and the others pass the Japanese words for sum, count, max and min.
		Call ReportExcelGroupChange("")
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  集計行設定メニュー（合計）処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub mnuGroupSum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGroupSum.Click
		' Passes the sum label to ReportExcelGroupChange.
		Call ReportExcelGroupChange("合計")
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  集計行設定メニュー（件数）処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub mnuGroupCount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGroupCount.Click
		' Passes the count label to ReportExcelGroupChange.
		Call ReportExcelGroupChange("件数")
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  集計行設定メニュー（最大）処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub mnuGroupMax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGroupMax.Click
		' Passes the max label to ReportExcelGroupChange.
		Call ReportExcelGroupChange("最大")
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  集計行設定メニュー（最小）処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub mnuGroupMin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGroupMin.Click
		' Passes the min label to ReportExcelGroupChange.
		Call ReportExcelGroupChange("最小")
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  入力選択メニュー（固定）処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub mnuInputFix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInputFix.Click
		' As with the condition menus, the input-choice items pass their own Name, so
		' ReportExcelInputChange tells fixed and input apart by that string.
		Call ReportExcelInputChange(mnuInputFix.Name)
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  入力選択メニュー（入力）処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub mnuInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInput.Click
		' Uses the same routine as mnuInputFix_Click, keyed by mnuInput's Name.
		Call ReportExcelInputChange(mnuInput.Name)
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  ﾚﾎﾟｰﾄ用Excelﾊﾟﾎﾟﾌｧｲﾙ参照ボタン処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub cmdTemplatePathHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTemplatePathHelp.Click
		' Shares PathHelp and its key with the Open menu item.
		Call PathHelp(lblTemplatePath.Name)
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  Excelファイル作成ボタン処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub cmdExcelSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExcelSave.Click
		' Shares ReportExcelSave with the Save menu item.
		Call ReportExcelSave()
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  終了ボタン処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub cmdEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnd.Click
		' Shares FormClose with the End menu and the FormClosing handler.
		Call FormClose()
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  データベース参照選択処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
    Private Sub rdbDatabase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbDatabase3.CheckedChanged, rdbDatabase2.CheckedChanged, rdbDatabase1.CheckedChanged, rdbDatabase4.CheckedChanged
		'接続情報入力制御
		Call ConnectInfoEnable(True)
		' One handler serves all four database radio buttons. CheckedChanged fires both for the
		' button losing the check and for the one gaining it, so ConnectInfoEnable and this flag
		' run twice for each switch.
		bolChangeFlg = True
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  データベース開くボタン処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub cmdDatabaseOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDatabaseOpen.Click
		'カーソル制御
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		'データベースオープン
		Call DatabaseOpen()
		'カーソル制御
		Me.Cursor = System.Windows.Forms.Cursors.Default
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  データベース閉じるボタン処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub cmdDatabaseClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDatabaseClose.Click
		'カーソル制御
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		'データベース閉じる
		Call DatabaseClose(False, True, False)
		'カーソル制御
		Me.Cursor = System.Windows.Forms.Cursors.Default
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  Accessファイル参照ボタン処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub cmdAccessPathHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAccessPathHelp.Click
		' The Access browse button calls the same PathHelp as the template browse button, told
		' apart by lblAccessPath's Name.
		Call PathHelp(lblAccessPath.Name)
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  レポート出力選択処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
    Private Sub rdbOutput_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbOutput1.CheckedChanged, rdbOutput3.CheckedChanged, rdbOutput2.CheckedChanged
		' Choosing an output option only marks the settings as changed. No other control depends
		' on this choice here.
		bolChangeFlg = True
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  ﾃﾞｰﾀなし時の出力処理選択処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
    Private Sub rdbNoData_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbNoData2.CheckedChanged, rdbNoData1.CheckedChanged
		' Choosing a no-data option only sets the change flag.
		bolChangeFlg = True
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  空白行出力選択処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
    Private Sub rdbBlank_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbBlank2.CheckedChanged, rdbBlank1.CheckedChanged
		' The blank-row count box is enabled only for the rdbBlank2 choice, together with its two
		' labels.
		If rdbBlank2.Checked = True Then
			' The box is emptied in both branches, so any switch between the blank-row options
			' discards a count entered earlier.
			txtBlankRow.Text = ""
			txtBlankRow.Enabled = True
			lblBlankRow1.Enabled = True
			lblBlankRow2.Enabled = True
		Else
			txtBlankRow.Text = ""
			txtBlankRow.Enabled = False
			lblBlankRow1.Enabled = False
			lblBlankRow2.Enabled = False
		End If
		' Set after the controls are updated, for both the check and the uncheck event of the
		' pair.
		bolChangeFlg = True
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  空白行フォーカスロスト処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub txtBlankRow_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBlankRow.Leave
		' IsNumeric accepts decimals and grouped digits, and Math.Round rounds to the nearest even
		' integer. So "2.5" becomes "2", "3.5" becomes "4", and "1,000" becomes 1000, which is
		' then cleared as out of range.
		If VB.IsNumeric(txtBlankRow.Text) = True Then
			' Rounding is done before the range test, so the test sees the whole number that the
			' box now shows.
			txtBlankRow.Text = VB.Strings.Format(Math.Round(CDbl(txtBlankRow.Text)), "0")
			' The accepted range is 0 to 999 inclusive. For example "999" stays, while "1000" and
			' "-1" are cleared.
			If (CDbl(txtBlankRow.Text) < 0 Or CDbl(txtBlankRow.Text) > 999) Then
				txtBlankRow.Text = ""
			End If
		Else
			' Text that is not numeric, including an empty box, leaves the box empty instead of
			' showing an error.
			txtBlankRow.Text = ""
		End If
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  改頁選択処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
    Private Sub rdbPage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbPage2.CheckedChanged, rdbPage1.CheckedChanged
		' When rdbPage2 is checked, rdbPage1 is disabled and the page-row box with its labels is
		' enabled. In the other branch this is reversed, so whichever radio button is checked
		' stays enabled and the other is disabled.
		If rdbPage2.Checked = True Then
			rdbPage1.Enabled = False
			rdbPage2.Enabled = True
			' As with the blank-row option, the page-row box is cleared whenever the choice
			' changes, in either direction.
			txtPageRow.Text = ""
			txtPageRow.Enabled = True
			lblPageRow1.Enabled = True
			lblPageRow2.Enabled = True
		Else
			rdbPage1.Enabled = True
			rdbPage2.Enabled = False
			txtPageRow.Text = ""
			txtPageRow.Enabled = False
			lblPageRow1.Enabled = False
			lblPageRow2.Enabled = False
		End If
		' Marks the settings as changed for both the check and the uncheck event.
		bolChangeFlg = True
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  改頁フォーカスロスト処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub txtPageRow_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPageRow.Leave
		' Uses the same rules as the blank-row box. For example "12.7" rounds to 13 and is kept,
		' while "abc" or an empty box stays empty.
		If VB.IsNumeric(txtPageRow.Text) = True Then
			' Formatting with "0" writes the rounded value back as a plain integer string, which
			' the range check below converts again.
			txtPageRow.Text = VB.Strings.Format(Math.Round(CDbl(txtPageRow.Text)), "0")
			' Values outside 0 to 999 are cleared, so a later read of txtPageRow finds either ""
			' or an integer in that range.
			If (CDbl(txtPageRow.Text) < 0 Or CDbl(txtPageRow.Text) > 999) Then
				txtPageRow.Text = ""
			End If
		Else
			' Non-numeric input is discarded silently.
			txtPageRow.Text = ""
		End If
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  ﾃｰﾌﾞﾙ情報選択タブチェンジ処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub tabTableInfo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabTableInfo.SelectedIndexChanged
		' bolCancelFlg is set on every tab change, whichever tab is now selected, before the
		' report-tab test.
		bolCancelFlg = True
		' The report table list is rebuilt each time the report tab is entered, so it reflects
		' changes made on the other tabs since the last visit.
		If tabTableInfo.SelectedTab.Name = tabReport.Name Then
			'ﾚﾎﾟｰﾄタブ選択時
			'ﾚﾎﾟｰﾄ対象ﾃｰﾌﾞﾙの設定
			Call ReportTableSet()
		End If
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  ﾃｰﾌﾞﾙ情報選択タブ選択前処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub tabTableInfo_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles tabTableInfo.Selecting
		' Selecting also fires when code changes the selected tab, so with rdbDatabase4 checked a
		' programmatic switch to Sub1 or Sub2 is blocked as well.
		If rdbDatabase4.Checked = True Then
			' Selecting fires before the tab changes, so e.TabPage is the tab being chosen. With
			' rdbDatabase4 checked, moving to the Sub1 or
			' Sub2 tab is cancelled.
			If e.TabPage.Name = tabSub1.Name Or e.TabPage.Name = tabSub2.Name Then
				' Cancelling leaves the current tab selected, and SelectedIndexChanged does not
				' fire for the blocked switch.
				e.Cancel = True
			End If
		End If
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  メインテーブル選択時処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
    Private Sub cboMainTable_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMainTable.SelectedIndexChanged
		' The main table grid is loaded from the chosen table name.
		SetTableInfo(grdMainTable, cboMainTable.Text)
        ' The name is copied to lblSub1MainTable first, because the next call reads that label, so
        ' the Sub1 tab's left grid always shows the same table as the main selection.
        lblSub1MainTable.Text = cboMainTable.Text
        SetTableInfo(grdSub1MainTable, lblSub1MainTable.Text)
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  ﾒｲﾝ全件選択ボタン処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub cmdMainAllSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMainAllSelect.Click
		' Only cells that are not read-only are checked, so rows whose output cell is locked keep
		' their value. An empty grid makes the loop run from 0 to -1 and do nothing.
		Dim intRow As Integer
		For intRow = 0 To grdMainTable.Rows.Count - 1
			If grdMainTable.Rows.Item(intRow).Cells(colMainOutput.Name).ReadOnly = False Then
				grdMainTable.Rows.Item(intRow).Cells(colMainOutput.Name).Value = True
			End If
		Next 
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  ﾒｲﾝ全件非選択ボタン処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub cmdMainNotAllSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMainNotAllSelect.Click
		' Mirrors the select-all handler but clears the output checkbox, again skipping read-only
		' cells.
		Dim intRow As Integer
		For intRow = 0 To grdMainTable.Rows.Count - 1
			If grdMainTable.Rows.Item(intRow).Cells(colMainOutput.Name).ReadOnly = False Then
				grdMainTable.Rows.Item(intRow).Cells(colMainOutput.Name).Value = False
			End If
		Next 
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  ﾒｲﾝｸﾞﾘｯﾄﾞｾﾙフォーカス時の処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
	Private Sub grdMainTable_CellEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdMainTable.CellEnter
		'フォーカスカラム名
		Dim strFocusColumn As String
		'フォーカスカラム名の設定
		strFocusColumn = grdMainTable.Columns.Item(e.ColumnIndex).Name
		' The IME setting follows the column just entered. Columns not listed fall to Case Else
		' and keep the ImeMode set by the previous cell.
		Select Case strFocusColumn
			' Checkbox, sort-number, sort and condition-mark columns take no free text, so the IME
			' is disabled there.
			Case colMainOutput.Name, colMainSortNo.Name, colMainSort.Name, colMainJokenMark1.Name, colMainJokenMark2.Name, colMainJokenMark3.Name
				'チェックボックス、数値、コンボボックスの場合
				grdMainTable.ImeMode = ImeMode.Disable
			' Condition-value columns accept free text, so the IME is turned off but not disabled,
			' and the user can still switch it on to type Japanese.
			Case colMainJokenValue1.Name, colMainJokenValue2.Name, colMainJokenValue3.Name
				'条件欄の場合
				grdMainTable.ImeMode = ImeMode.Off
			' Other columns keep the current ImeMode.
			Case Else
		End Select
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  ﾒｲﾝｸﾞﾘｯﾄﾞｾﾙマウスダウン時の処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
    Private Sub grdMainTable_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdMainTable.CellMouseDown
		'右クリックされた場合
		If e.Button = System.Windows.Forms.MouseButtons.Right Then
			'セル範囲内クリックの場合
			If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
				'右クリックされたセルが現在のセルの場合でもCurrentCellが変更されるようにする
				grdMainTable.CurrentCell = grdMainTable(e.ColumnIndex, e.RowIndex)
				'グリッドフォーカスをセット
				grdMainTable.Focus()
				'フォーカスカラム名
				Dim strFocusColumn As String
				'フォーカスカラム名の設定
				strFocusColumn = grdMainTable.Columns(e.ColumnIndex).Name
				' Header clicks report index -1 and are excluded above. Among data cells, only the
				' three condition-value columns open the condition menu, for the clicked row and
				' column.
				Select Case strFocusColumn
					Case colMainJokenValue1.Name, colMainJokenValue2.Name, colMainJokenValue3.Name
						'条件値欄の場合
						'メニュー表示
						Call JokenValueMenuPopup(grdMainTable, e.RowIndex, e.ColumnIndex)
					' A right-click on other columns only moves the current cell and focus.
					Case Else
				End Select
			End If
		End If
	End Sub
	
	'********************************************************************************
	'*  処理概要     :  ﾒｲﾝｸﾞﾘｯﾄﾞｾﾙマウスアップ時の処理
	'*
	'*  備　考       :  
	'*
	'*  履　歴       :  YYYY/MM/DD  XXXXXXXXXXXXXX  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
	'********************************************************************************
    Private Sub grdMainTable_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdMainTable.CellMouseUp
        'セル範囲内クリックの場合
        If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
            'フォーカスカラム名
            Dim strFocusColumn As String
            'フォーカスカラム名の設定
            strFocusColumn = grdMainTable.Columns.Item(e.ColumnIndex).Name
            ' Only the sort and condition-mark combo columns are handled. The sort-number column
            ' is not in this list, so it gets no automatic drop-down.
            Select Case strFocusColumn
                ' When exactly one cell is selected and it is not already editing, the handler
                ' makes it the current cell and sends F4, which opens a DataGridView combo cell's
                ' list, so one click drops the list down. Multi-cell selections, such as Shift or
                ' Ctrl clicks, are left alone.
                Case colMainSort.Name, colMainJokenMark1.Name, colMainJokenMark2.Name, colMainJokenMark3.Name
                    '単一セルが選択されている場合
                    If grdMainTable.SelectedCells.Count = 1 Then
                        '起動したてのをクリックした場合、IsInEditModeはFalseで、当クリック時点ではTrueではない
                        If grdMainTable.Rows(e.RowIndex).Cells(e.ColumnIndex).IsInEditMode = False Then
                            '現在のセルとしてセットする
                            grdMainTable.CurrentCell = grdMainTable(e.ColumnIndex, e.RowIndex)
                            'F4キーを押す
                            System.Windows.Forms.SendKeys.Send("{F4}")
                        End If
                    End If

                ' Clicks on any other column need no extra handling.
                Case Else
            End Select
        End If
    End Sub
End Class
