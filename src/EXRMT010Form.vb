' Declares the form's controls and its private state: grids, combo boxes, buttons and labels for
' two child-table tabs named Sub1 and Sub2 and a view tab, plus typed grid columns, a menu item
' and a radio button. Every control field is WithEvents, so handler methods can attach to its
' events through Handles clauses. Every control field is also Friend, so any code in the same
' assembly can reach it. The member region holds Boolean flags for ending, changes, skipping, IME
' cancel, clipboard input and saving, which all event code in this class shares. It also holds one
' two-dimensional string array of input data for each child table and a template path.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class EXRMT010Form
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every grid on the form uses the same DataGridViewEx type from the ExcelReportMaker namespace
    ''' rather than the stock DataGridView. Any code that depends on its extra members therefore
    ''' applies to all six grids.
    ''' </summary>
    Friend WithEvents grdSub1Table As ExcelReportMaker.DataGridViewEx
    ''' <summary>
    ''' Sub1 and Sub2 each declare the same set of buttons: NotAllSelect, AllSelect, Update, Insert,
    ''' Clear and Delete. When controls are added to or removed from one tab, the matching fields
    ''' under the other prefix keep the two tabs parallel.
    ''' </summary>
    Friend WithEvents cmdSub1NotAllSelect As System.Windows.Forms.Button
    Friend WithEvents cmdSub1AllSelect As System.Windows.Forms.Button
    Friend WithEvents lblSub1TableTitle As System.Windows.Forms.Label
    Friend WithEvents cboSub1Table As System.Windows.Forms.ComboBox
    Friend WithEvents grdSub1List As ExcelReportMaker.DataGridViewEx
    Friend WithEvents cmdSub1Update As System.Windows.Forms.Button
    Friend WithEvents cmdSub1Insert As System.Windows.Forms.Button
    Friend WithEvents cmdSub1Clear As System.Windows.Forms.Button
    Friend WithEvents cmdSub1Delete As System.Windows.Forms.Button
    Friend WithEvents cboSub1Link As System.Windows.Forms.ComboBox
    Friend WithEvents tabSub2 As System.Windows.Forms.TabPage
    Friend WithEvents lblSub2Sub1Table As System.Windows.Forms.Label
    Friend WithEvents cboSub2Sub1Table As System.Windows.Forms.ComboBox
    Friend WithEvents grdSub2Sub1Table As ExcelReportMaker.DataGridViewEx
    Friend WithEvents cboSub2Link As System.Windows.Forms.ComboBox
    Friend WithEvents cmdSub2NotAllSelect As System.Windows.Forms.Button
    Friend WithEvents cmdSub2AllSelect As System.Windows.Forms.Button
    Friend WithEvents lblSub2TableTitle As System.Windows.Forms.Label
    Friend WithEvents cboSub2Table As System.Windows.Forms.ComboBox
    Friend WithEvents grdSub2Table As ExcelReportMaker.DataGridViewEx
    Friend WithEvents cmdSub2Update As System.Windows.Forms.Button
    Friend WithEvents cmdSub2Insert As System.Windows.Forms.Button
    Friend WithEvents cmdSub2Clear As System.Windows.Forms.Button
    Friend WithEvents cmdSub2Delete As System.Windows.Forms.Button
    Friend WithEvents grdSub2List As ExcelReportMaker.DataGridViewEx
    Friend WithEvents tabView As System.Windows.Forms.TabPage
    Friend WithEvents grdView As ExcelReportMaker.DataGridViewEx
    ''' <summary>
    ''' In this Sub2 column set, Output is the only checkbox column. Sort and the three JokenMark
    ''' columns are combo-box columns, so their cells offer choices from item lists. The remaining
    ''' columns are plain text cells.
    ''' </summary>
    Friend WithEvents colSub2No As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub2Name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub2Comment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub2Type As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub2TypeKbn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub2Length As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub2Output As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colSub2SortNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub2Sort As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colSub2LinkKey As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' JokenMark and JokenValue come in three numbered pairs, 1 to 3. Code that reads or clears
    ''' them has to cover all three pairs.
    ''' </summary>
    Friend WithEvents colSub2JokenMark1 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colSub2JokenValue1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub2JokenMark2 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colSub2JokenValue2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub2JokenMark3 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colSub2JokenValue3 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' The six colSub1Main columns are No, Name, Comment, Type, TypeKbn and Length. This is the
    ''' same layout that the colSub2Sub1 columns repeat below.
    ''' </summary>
    Friend WithEvents colSub1MainNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub1MainName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub1MainComment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub1MainType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub1MainTypeKbn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub1MainLength As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' These columns mirror the colSub1Main layout one for one. A column change made to one grid
    ''' needs the same change here to keep the two grids aligned.
    ''' </summary>
    Friend WithEvents colSub2Sub1No As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub2Sub1Name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub2Sub1Comment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub2Sub1Type As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub2Sub1TypeKbn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub2Sub1Length As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdViewCancel As System.Windows.Forms.Button
    ''' <summary>
    ''' Edit is a DataGridViewButtonColumn, so each row shows a clickable button whose clicks arrive
    ''' through the grid's cell events. The Sub1 list holds seven columns in total.
    ''' </summary>
    Friend WithEvents colSub1TableName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub1TableNameAs As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub1LinkName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub1Edit As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents colSub1LinkCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub1MaxArrIndex As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub1InputData As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub2Sub1TableName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub2Sub1TableNameAs As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' The Sub2 list repeats the Sub1 list's seven columns in the same order: TableName,
    ''' TableNameAs, LinkName, Edit, LinkCode, MaxArrIndex and InputData.
    ''' </summary>
    Friend WithEvents colSub2TableName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub2TableNameAs As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub2LinkName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub2Edit As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents colSub2LinkCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub2MaxArrIndex As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub2InputData As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' The view tab has three separate count labels, numbered as lblViewCount, lblViewCount1 and
    ''' lblViewCount2.
    ''' </summary>
    Friend WithEvents lblViewCount2 As System.Windows.Forms.Label
    Friend WithEvents lblViewCount1 As System.Windows.Forms.Label
    Friend WithEvents lblViewCount As System.Windows.Forms.Label
    Friend WithEvents mnuNew As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The five colReport columns are all text columns: No, TableName, Name, Comment and TypeKbn.
    ''' </summary>
    Friend WithEvents colReportNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colReportTableName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colReportName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colReportComment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colReportTypeKbn As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Radio buttons that share a parent container are mutually exclusive in Windows Forms.
    ''' Checking this one therefore clears any sibling radio button in the same container.
    ''' </summary>
    Friend WithEvents rdbDatabase4 As System.Windows.Forms.RadioButton

#Region "メンバー変数"

    'アンロードフラグ（Trueの時、アンロードしてもイベント処理を行わない）
    Private bolEndFlg As Boolean

    '変更フラグ（Trueの時、データが変更されている）
    Private bolChangeFlg As Boolean
    ''' <summary>
    ''' Per-child-table change flags kept alongside bolChangeFlg, so edits on the Sub1 tab and the
    ''' Sub2 tab can be tracked apart from the overall flag.
    ''' </summary>
    Private bolSub1ChangeFlg As Boolean
    ''' <summary>
    ''' Together with bolSub1ChangeFlg, this gives one flag per child-table tab. Both flags are
    ''' needed to tell which tab holds unsaved edits.
    ''' </summary>
    Private bolSub2ChangeFlg As Boolean

    'スキップフラグ（Trueの時、イベント処理でスキップする処理がある場合スキップする）
    Private bolSkipFlg As Boolean

    'キャンセルフラグ（Trueの時、IMEキャンセル処理をおこなう）
    Private bolCancelFlg As Boolean

    '一覧表入力クリップボード判定時スキップフラグ（Trueの時、クリップボード複写で無理な入力の件数がある）
    Private bolClipboardFlg As Boolean

    '子テーブル１入力格納用配列
    Private arrSub1InputData(,) As String
    '子テーブル２入力格納用配列
    Private arrSub2InputData(,) As String

    'ひな形Excelパス
    Private strTemplatePath As String

    'データベースセーブフラグ
    Private bolSaveFlg As Boolean

#End Region

End Class
