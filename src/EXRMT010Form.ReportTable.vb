' Rebuilds the report design grid from the fields marked for output in the main table grid and in
' the item arrays stored on each row of the two sub lists, and refills three group-name combo
' boxes with every field that has a numeric sort number, ordered by that number. The other
' routines drive two context menus on the Excel item grid: each popup routine reads the clicked
' cell's text prefix ("tbl", "inp", "=") to decide which menu items apply and attaches the menu,
' and each change routine rewrites the current cell's text when an item is chosen. The group popup
' looks up a field's type in the report grid, so it depends on ReportTableSet having filled that
' grid. bolSkipFlg is raised while the combo boxes are cleared and refilled.
Option Explicit On

Partial Public Class EXRMT010Form
    Inherits System.Windows.Forms.Form

#Region "コントロール イベントプロシージャ"
    ''' <summary>
    ''' 帳票デザインテーブルの設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReportTableSet()
        Dim intRow As Integer
        Dim intRow2 As Integer
        Dim intItemCount As Integer
        Dim intMainItemCount As Integer
        Dim strSortNo() As String = Nothing
        Dim strGroupNo() As String = Nothing
        Dim strTableNameAs As String
        Dim intReportRowIndex As Integer

        ' The current group selections are saved before the combo boxes are cleared, so they can
        ' be written back after the lists are rebuilt.
        Dim strGroupName1 As String = cboReportGroupName1.Text
        Dim strGroupName2 As String = cboReportGroupName2.Text
        Dim strGroupName3 As String = cboReportGroupName3.Text

        ' Each combo box is restarted with an empty item, so a blank group choice stays available
        ' even when no field has a sort number.
        bolSkipFlg = True
        grdReportTable.Rows.Clear()

        cboReportGroupName1.Items.Clear()
        cboReportGroupName1.Items.Add("")
        cboReportGroupName2.Items.Clear()
        cboReportGroupName2.Items.Add("")
        cboReportGroupName3.Items.Clear()
        cboReportGroupName3.Items.Add("")
        bolSkipFlg = False

        ' intMainItemCount counts entries in the sort and group arrays across all three sources,
        ' not rows of the report grid; it also serves as the tie-break index in the sort keys.
        intMainItemCount = 0
        strSortNo = Nothing
        strGroupNo = Nothing
        strTableNameAs = ""
        'メインテーブルの設定
        For intRow = 0 To grdMainTable.Rows.Count - 1
            With grdMainTable.Rows.Item(intRow)
                ' Only rows checked for output become report rows, but the sort-number check below
                ' is separate, so a field can appear in the group lists without being output.
                If .Cells(colMainOutput.Name).Value = True Then
                    grdReportTable.Rows.Add()
                    intReportRowIndex = grdReportTable.Rows.Count - 1
                    grdReportTable.Rows(intReportRowIndex).Cells(colReportNo.Name).Value = intReportRowIndex + 1
                    ' The table name is drawn in black only on the first row of a run for that
                    ' table, and in light gray (230,230,230) on later rows, so the name reads as
                    ' shown once per table. For the main table the run covers every output row,
                    ' because strTableNameAs is only reset before this loop.
                    If strTableNameAs <> cboMainTable.Text Then
                        strTableNameAs = cboMainTable.Text
                        grdReportTable.Rows(intReportRowIndex).Cells(colReportTableName.Name).Style.ForeColor = Color.Black
                        grdReportTable.Rows(intReportRowIndex).Cells(colReportTableName.Name).Style.SelectionForeColor = Color.Black
                    Else
                        grdReportTable.Rows(intReportRowIndex).Cells(colReportTableName.Name).Style.ForeColor = ColorTranslator.FromOle(RGB(230, 230, 230))
                        grdReportTable.Rows(intReportRowIndex).Cells(colReportTableName.Name).Style.SelectionForeColor = ColorTranslator.FromOle(RGB(230, 230, 230))
                    End If
                    grdReportTable.Rows(intReportRowIndex).Cells(colReportTableName.Name).Value = cboMainTable.Text
                    grdReportTable.Rows(intReportRowIndex).Cells(colReportName.Name).Value = .Cells(colMainName.Name).Value
                    grdReportTable.Rows(intReportRowIndex).Cells(colReportComment.Name).Value = .Cells(colMainComment.Name).Value
                    grdReportTable.Rows(intReportRowIndex).Cells(colReportTypeKbn.Name).Value = .Cells(colMainTypeKbn.Name).Value
                End If
                If IsNumeric(.Cells(colMainSortNo.Name).Value) Then
                    ReDim Preserve strSortNo(intMainItemCount)
                    ReDim Preserve strGroupNo(intMainItemCount)
                    ' The key is the sort number padded to three digits, a dash, then the running
                    ' index padded to three digits; e.g. sort number 5 on the twelfth entry gives
                    ' "005-011". Sorting these strings orders by sort number first and keeps
                    ' insertion order for equal numbers.
                    strSortNo(intMainItemCount) = Format(CInt(.Cells(colMainSortNo.Name).Value), "000") & "-" & Format(intMainItemCount, "000")
                    ' When rdbDatabase4 is checked the group entry is the bare field name;
                    ' otherwise it is table name, a dot, and field name, the same form the group
                    ' popup rebuilds when matching a cell.
                    If rdbDatabase4.Checked = False Then
                        strGroupNo(intMainItemCount) = cboMainTable.Text & "." & .Cells(colMainName.Name).Value
                    Else
                        strGroupNo(intMainItemCount) = .Cells(colMainName.Name).Value
                    End If
                    intMainItemCount = intMainItemCount + 1
                End If
            End With
        Next intRow

        'サブ１リストの設定
        For intRow = 0 To grdSub1List.Rows.Count - 1
            ' The list row stores the upper bound of its item array, so the inner loop runs from 0
            ' to that value inclusive.
            intItemCount = grdSub1List.Rows(intRow).Cells(colSub1MaxArrIndex.Name).Value
            ReDim arrSub1InputData(intItemCount, grdSub1Table.ColumnCount - 1)
            ' The list cell holds a two-dimensional array indexed by item row and by the column
            ' index of the sub table grid, which is why colSub1Output.Index and similar are used
            ' as the second subscript; the output flag is compared as the string "True".
            arrSub1InputData = grdSub1List.Rows(intRow).Cells(colSub1InputData.Name).Value
            ' Reset for each sub list row, so the first output row of every sub table gets its
            ' name in black.
            strTableNameAs = ""
            For intRow2 = 0 To intItemCount
                If arrSub1InputData(intRow2, colSub1Output.Index) = "True" Then
                    grdReportTable.Rows.Add()
                    intReportRowIndex = grdReportTable.Rows.Count - 1
                    grdReportTable.Rows(intReportRowIndex).Cells(colReportNo.Name).Value = intReportRowIndex + 1
                    If strTableNameAs <> grdSub1List.Rows(intRow).Cells(colSub1TableNameAs.Name).Value Then
                        strTableNameAs = grdSub1List.Rows(intRow).Cells(colSub1TableNameAs.Name).Value
                        grdReportTable.Rows(intReportRowIndex).Cells(colReportTableName.Name).Style.ForeColor = Color.Black
                        grdReportTable.Rows(intReportRowIndex).Cells(colReportTableName.Name).Style.SelectionForeColor = Color.Black
                    Else
                        grdReportTable.Rows(intReportRowIndex).Cells(colReportTableName.Name).Style.ForeColor = ColorTranslator.FromOle(RGB(230, 230, 230))
                        grdReportTable.Rows(intReportRowIndex).Cells(colReportTableName.Name).Style.SelectionForeColor = ColorTranslator.FromOle(RGB(230, 230, 230))
                    End If
                    grdReportTable.Rows(intReportRowIndex).Cells(colReportTableName.Name).Value = grdSub1List.Rows(intRow).Cells(colSub1TableNameAs.Name).Value
                    grdReportTable.Rows(intReportRowIndex).Cells(colReportName.Name).Value = arrSub1InputData(intRow2, colSub1Name.Index)
                    grdReportTable.Rows(intReportRowIndex).Cells(colReportComment.Name).Value = arrSub1InputData(intRow2, colSub1Comment.Index)
                    grdReportTable.Rows(intReportRowIndex).Cells(colReportTypeKbn.Name).Value = arrSub1InputData(intRow2, colSub1TypeKbn.Index)
                End If
                If IsNumeric(arrSub1InputData(intRow2, colSub1SortNo.Index)) Then
                    ReDim Preserve strSortNo(intMainItemCount)
                    ReDim Preserve strGroupNo(intMainItemCount)
                    strSortNo(intMainItemCount) = Format(CInt(arrSub1InputData(intRow2, colSub1SortNo.Index)), "000") & "-" & Format(intMainItemCount, "000")
                    ' Sub table entries always use the alias, a dot, and the field name, whatever
                    ' the state of rdbDatabase4.
                    strGroupNo(intMainItemCount) = grdSub1List.Rows(intRow).Cells(colSub1TableNameAs.Name).Value & "." & arrSub1InputData(intRow2, colSub1Name.Index)
                    intMainItemCount = intMainItemCount + 1
                End If
            Next intRow2
        Next intRow

        'サブ２リストの設定
        For intRow = 0 To grdSub2List.Rows.Count - 1
            intItemCount = grdSub2List.Rows(intRow).Cells(colSub2MaxArrIndex.Name).Value
            ReDim arrSub2InputData(intItemCount, grdSub2Table.ColumnCount - 1)
            arrSub2InputData = grdSub2List.Rows(intRow).Cells(colSub2InputData.Name).Value
            strTableNameAs = ""
            For intRow2 = 0 To intItemCount
                If arrSub2InputData(intRow2, colSub2Output.Index) = "True" Then
                    grdReportTable.Rows.Add()
                    intReportRowIndex = grdReportTable.Rows.Count - 1
                    grdReportTable.Rows(intReportRowIndex).Cells(colReportNo.Name).Value = intReportRowIndex + 1
                    If strTableNameAs <> grdSub2List.Rows(intRow).Cells(colSub2TableNameAs.Name).Value Then
                        strTableNameAs = grdSub2List.Rows(intRow).Cells(colSub2TableNameAs.Name).Value
                        grdReportTable.Rows(intReportRowIndex).Cells(colReportTableName.Name).Style.ForeColor = Color.Black
                        grdReportTable.Rows(intReportRowIndex).Cells(colReportTableName.Name).Style.SelectionForeColor = Color.Black
                    Else
                        grdReportTable.Rows(intReportRowIndex).Cells(colReportTableName.Name).Style.ForeColor = ColorTranslator.FromOle(RGB(230, 230, 230))
                        grdReportTable.Rows(intReportRowIndex).Cells(colReportTableName.Name).Style.SelectionForeColor = ColorTranslator.FromOle(RGB(230, 230, 230))
                    End If
                    grdReportTable.Rows(intReportRowIndex).Cells(colReportTableName.Name).Value = grdSub2List.Rows(intRow).Cells(colSub2TableNameAs.Name).Value
                    grdReportTable.Rows(intReportRowIndex).Cells(colReportName.Name).Value = arrSub2InputData(intRow2, colSub2Name.Index)
                    grdReportTable.Rows(intReportRowIndex).Cells(colReportComment.Name).Value = arrSub2InputData(intRow2, colSub2Comment.Index)
                    grdReportTable.Rows(intReportRowIndex).Cells(colReportTypeKbn.Name).Value = arrSub2InputData(intRow2, colSub2TypeKbn.Index)
                End If
                If IsNumeric(arrSub2InputData(intRow2, colSub2SortNo.Index)) Then
                    ReDim Preserve strSortNo(intMainItemCount)
                    ReDim Preserve strGroupNo(intMainItemCount)
                    strSortNo(intMainItemCount) = Format(CInt(arrSub2InputData(intRow2, colSub2SortNo.Index)), "000") & "-" & Format(intMainItemCount, "000")
                    strGroupNo(intMainItemCount) = grdSub2List.Rows(intRow).Cells(colSub2TableNameAs.Name).Value & "." & arrSub2InputData(intRow2, colSub2Name.Index)
                    intMainItemCount = intMainItemCount + 1
                End If
            Next intRow2
        Next intRow

        ' The comment column is hidden only when the grid has rows and every comment is empty; an
        ' empty grid keeps it visible.
        If grdReportTable.Rows.Count = 0 Then
            grdReportTable.Columns(colReportComment.Name).Visible = True
        Else
            grdReportTable.Columns(colReportComment.Name).Visible = False
            For intRow = 0 To grdReportTable.Rows.Count - 1
                If grdReportTable.Rows(intRow).Cells(colReportComment.Name).Value <> "" Then
                    grdReportTable.Columns(colReportComment.Name).Visible = True
                    Exit For
                End If
            Next
        End If

        ' The flag stays raised while the lists are refilled and the saved texts are written back.
        bolSkipFlg = True
        If intMainItemCount <> 0 Then
            ' Array.Sort with two arrays reorders strGroupNo in step with the sort keys, so group
            ' names come out in sort-number order.
            Array.Sort(strSortNo, strGroupNo)

            ' UBound(strSortNo) is intMainItemCount - 1 here, since every entry added grew both
            ' arrays by one.
            For intRow = 0 To UBound(strSortNo)
                cboReportGroupName1.Items.Add(strGroupNo(intRow))
                cboReportGroupName2.Items.Add(strGroupNo(intRow))
                cboReportGroupName3.Items.Add(strGroupNo(intRow))
            Next
        End If
        cboReportGroupName1.Text = strGroupName1
        cboReportGroupName2.Text = strGroupName2
        cboReportGroupName3.Text = strGroupName3
        bolSkipFlg = False
    End Sub
    ''' <summary>
    ''' Excel項目リストのグループ設定メニューの設定
    ''' </summary>
    ''' <param name="strGroup"></param>
    ''' <remarks></remarks>
    Private Sub ReportExcelGroupChange(ByVal strGroup As String)
        ' Keeps everything from the first "[" and replaces what precedes it with "tbl" plus the
        ' group keyword; e.g. "tbl合計[T.A]" with "件数" becomes "tbl件数[T.A]", and with "" becomes
        ' "tbl[T.A]". It relies on the cell holding "[", which ReportExcelGroupMenuPopup checks
        ' before attaching this menu.
        grdReportExcel.CurrentCell.Value = "tbl" & strGroup & Mid(grdReportExcel.CurrentCell.Value, InStr(grdReportExcel.CurrentCell.Value, "["))
    End Sub
    ''' <summary>
    ''' Excel項目リストのグループ設定メニューのメニューの状態設定
    ''' </summary>
    ''' <param name="intRowIndex">選択行</param>
    ''' <param name="intColumnIndex">選択列</param>
    ''' <returns>値アリ・ナシ</returns>
    ''' <remarks></remarks>
    Private Function ReportExcelGroupMenuPopup(ByVal intRowIndex As Integer, ByVal intColumnIndex As Integer) As Boolean
        Dim intRow As Integer
        Dim strValue As String
        Dim strGroup As String

        With grdReportExcel.Rows.Item(intRowIndex)
            ' The group menu applies only on rows whose second cell starts with "[G" or "[R"; on
            ' any other row the cell's menu is removed and False is returned.
            If Mid(.Cells(1).Value, 1, 2) = "[G" Or Mid(.Cells(1).Value, 1, 2) = "[R" Then
                ' The cell must start with "tbl" and contain both "[" and "]" to count as a table
                ' field reference.
                If Mid(.Cells(intColumnIndex).Value, 1, 3) = "tbl" _
                And InStr(.Cells(intColumnIndex).Value, "[") <> 0 _
                And InStr(.Cells(intColumnIndex).Value, "]") <> 0 Then
                    ' strValue is the bracketed tail, e.g. "[T.A]" from "tbl最大[T.A]", compared
                    ' against names rebuilt from the report grid in the same form as the group
                    ' lists.
                    strValue = Mid(.Cells(intColumnIndex).Value, InStr(.Cells(intColumnIndex).Value, "["))
                    strGroup = ""
                    ' A linear search that stops at the first report row whose bracketed name
                    ' matches; if none matches, strGroup stays empty.
                    For intRow = 0 To grdReportTable.Rows.Count - 1
                        If rdbDatabase4.Checked = False Then
                            If strValue = "[" & grdReportTable.Rows(intRow).Cells(colReportTableName.Name).Value & "." & grdReportTable.Rows(intRow).Cells(colReportName.Name).Value & "]" Then
                                strGroup = grdReportTable.Rows(intRow).Cells(colReportTypeKbn.Name).Value
                                Exit For
                            End If
                        Else
                            If strValue = "[" & grdReportTable.Rows(intRow).Cells(colReportName.Name).Value & "]" Then
                                strGroup = grdReportTable.Rows(intRow).Cells(colReportTypeKbn.Name).Value
                                Exit For
                            End If
                        End If
                    Next intRow
                    ' Summing is offered only for fields whose type is STR_TYPEKBN_NUMERIC; an
                    ' unmatched field leaves the sum item disabled.
                    If strGroup = STR_TYPEKBN_NUMERIC Then
                        mnuGroupSum.Enabled = True
                    Else
                        mnuGroupSum.Enabled = False
                    End If
                    mnuGroupFirst.Checked = False
                    mnuGroupSum.Checked = False
                    mnuGroupCount.Checked = False
                    mnuGroupMax.Checked = False
                    mnuGroupMin.Checked = False
                    ' Characters 4 and 5 follow the "tbl" prefix and hold the aggregate keyword
                    ' written by ReportExcelGroupChange; an empty or unknown keyword checks the
                    ' first-value item.
                    Select Case Mid(.Cells(intColumnIndex).Value, 4, 2)
                        Case "合計"
                            mnuGroupSum.Checked = True
                        Case "件数"
                            mnuGroupCount.Checked = True
                        Case "最大"
                            mnuGroupMax.Checked = True
                        Case "最小"
                            mnuGroupMin.Checked = True
                        Case Else
                            mnuGroupFirst.Checked = True
                    End Select

                    ' The menu is attached to the cell itself and True is returned, so the caller
                    ' can tell whether a group menu is available for this cell.
                    .Cells(intColumnIndex).ContextMenuStrip = mnuReportExcelGroup
                    ReportExcelGroupMenuPopup = True
                Else
                    .Cells(intColumnIndex).ContextMenuStrip = Nothing
                    ReportExcelGroupMenuPopup = False
                End If
            Else
                .Cells(intColumnIndex).ContextMenuStrip = Nothing
                ReportExcelGroupMenuPopup = False
            End If
        End With
    End Function
    ''' <summary>
    ''' Excel項目リストの入力設定メニューの設定
    ''' </summary>
    ''' <param name="strName"></param>
    ''' <remarks></remarks>
    Private Sub ReportExcelInputChange(ByVal strName As String)
        Select Case strName
            Case mnuInputFix.Name   '固定値
                ' Replace removes every "inp[" and every "]" anywhere in the text, so "inp[単価]"
                ' becomes "単価"; an empty cell is left as is.
                If grdReportExcel.CurrentCell.Value <> "" Then
                    grdReportExcel.CurrentCell.Value = Replace(Replace(grdReportExcel.CurrentCell.Value, "inp[", ""), "]", "")
                End If
            Case mnuInput.Name   '入力項目
                If grdReportExcel.CurrentCell.Value <> "" Then
                    ' Stripping before wrapping means choosing the input item on a cell already in
                    ' "inp[...]" form does not nest the brackets.
                    grdReportExcel.CurrentCell.Value = Replace(Replace(grdReportExcel.CurrentCell.Value, "inp[", ""), "]", "")
                    grdReportExcel.CurrentCell.Value = "inp[" & grdReportExcel.CurrentCell.Value & "]"
                Else
                    ' An empty cell gets a default name built from the Excel column label returned
                    ' by GetExcelColumn for the column index and from the grid's zero-based row
                    ' index.
                    grdReportExcel.CurrentCell.Value = "inp[入力項目" & PublicModule.clsCommon.GetExcelColumn(grdReportExcel.CurrentCell.ColumnIndex) & CStr(grdReportExcel.CurrentCell.RowIndex) & "]"
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Excel項目リストの入力設定メニューのメニューの状態設定
    ''' </summary>
    ''' <param name="intRowIndex">選択行</param>
    ''' <param name="intColumnIndex">選択列</param>
    ''' <remarks></remarks>
    Private Sub ReportExcelInputMenuPopup(ByVal intRowIndex As Integer, ByVal intColumnIndex As Integer)
        With grdReportExcel.Rows.Item(intRowIndex)
            ' All four items start unchecked and disabled, and exactly one branch below enables
            ' the ones that fit the cell's kind.
            mnuInputFix.Checked = False
            mnuInputFix.Enabled = False
            mnuInput.Checked = False
            mnuInput.Enabled = False
            mnuInputTable.Checked = False
            mnuInputTable.Enabled = False
            mnuInputCalculate.Checked = False
            mnuInputCalculate.Enabled = False

            ' An "inp[...]" cell can switch between fixed value and input item, with input
            ' checked; a "tbl[...]" cell only shows the table item, a cell starting with "=" only
            ' the calculation item, and any other text is treated as a fixed value that can be
            ' turned into an input item.
            If Mid(.Cells(intColumnIndex).Value, 1, 3) = "inp" _
            And InStr(.Cells(intColumnIndex).Value, "[") <> 0 _
            And InStr(.Cells(intColumnIndex).Value, "]") <> 0 Then
                mnuInputFix.Checked = False
                mnuInputFix.Enabled = True
                mnuInput.Checked = True
                mnuInput.Enabled = True
            Else
                If Mid(.Cells(intColumnIndex).Value, 1, 3) = "tbl" _
                And InStr(.Cells(intColumnIndex).Value, "[") <> 0 _
                And InStr(.Cells(intColumnIndex).Value, "]") <> 0 Then
                    mnuInputTable.Checked = True
                    mnuInputTable.Enabled = True
                Else
                    If Mid(.Cells(intColumnIndex).Value, 1, 1) = "=" Then
                        mnuInputCalculate.Checked = True
                        mnuInputCalculate.Enabled = True
                    Else
                        mnuInputFix.Checked = True
                        mnuInputFix.Enabled = True
                        mnuInput.Checked = False
                        mnuInput.Enabled = True
                    End If
                End If
            End If

            ' Unlike the group popup, this menu is attached to the cell whatever its content.
            .Cells(intColumnIndex).ContextMenuStrip = mnuReportExcelInput
        End With
    End Sub
#End Region

End Class
