' Where the OS is not Windows: what Windows' DataGridView does and Mono's does not, for the
' program's grids (all DataGridViewEx).
' - A right click on a cell shows the cell's ContextMenuStrip, as the program's CellMouseDown
'   handlers attach it.
' - A combo cell bound with ValueMember/DisplayMember shows the DisplayMember of its value, and
'   stores the chosen item's ValueMember.
' - A user's edit, when committed, raises CellParsing with the edited text if it changed; an
'   unchanged edit keeps the cell's value.
' - A check-box cell given the text "True"/"False" is ticked/unticked (it keeps the Boolean, so
'   a click toggles it as on Windows).
' - With StandardTab set, ProcessTabKey leaves a plain Tab (or the Enter the grid hands it) to the
'   form and moves no cell; Mono's moves on, even into a hidden column, leaving CurrentCell Nothing.
Partial Class DataGridViewEx

    Private Const WM_CONTEXTMENU As Integer = &H7B

    Private objEditStartValue As Object         '編集開始時の表示値
    Private objParsedCell As DataGridViewCell   '解析済セル
    Private objParsedValue As Object            '解析済の値

    Protected Overrides Sub WndProc(ByRef m As Message)
        If m.Msg = WM_CONTEXTMENU Then
            Dim objPoint As Point = PointToClient(New Point(m.LParam.ToInt32() And &HFFFF, m.LParam.ToInt32() >> 16))
            Dim objHit As HitTestInfo = HitTest(objPoint.X, objPoint.Y)
            Dim objMenu As ContextMenuStrip = If(objHit.RowIndex < 0 OrElse objHit.ColumnIndex < 0, Nothing, Me(objHit.ColumnIndex, objHit.RowIndex).ContextMenuStrip)
            If objMenu IsNot Nothing Then
                objMenu.Show(Me, objPoint)
                Return
            End If
        End If
        MyBase.WndProc(m)
    End Sub

    Protected Shadows Function ProcessTabKey(ByVal keyData As Keys) As Boolean
        If StandardTab AndAlso (keyData And Keys.Control) <> Keys.Control Then Return False
        Return MyBase.ProcessTabKey(keyData)
    End Function

    Protected Overrides Sub OnCellBeginEdit(ByVal e As DataGridViewCellCancelEventArgs)
        objEditStartValue = Me(e.ColumnIndex, e.RowIndex).FormattedValue
        MyBase.OnCellBeginEdit(e)
    End Sub

    Protected Overrides Sub OnEditingControlShowing(ByVal e As DataGridViewEditingControlShowingEventArgs)
        Dim cboEdit As ComboBox = TryCast(e.Control, ComboBox)
        If cboEdit IsNot Nothing AndAlso cboEdit.ValueMember <> "" AndAlso CurrentCell.Value IsNot Nothing Then cboEdit.SelectedValue = CurrentCell.Value
        MyBase.OnEditingControlShowing(e)
    End Sub

    ' Mono's CommitEdit stores the edited text as it is, after CellValidating: the value Windows
    ' would store is worked out here and put in place when the edit ends.
    Protected Overrides Sub OnCellValidating(ByVal e As DataGridViewCellValidatingEventArgs)
        MyBase.OnCellValidating(e)
        Dim objCell As DataGridViewCell = Me(e.ColumnIndex, e.RowIndex)
        If e.Cancel OrElse Not objCell.IsInEditMode Then Return
        objParsedCell = objCell
        objParsedValue = objCell.Value
        If CStr(e.FormattedValue) = CStr(objEditStartValue) Then Return
        Dim objArgs As New DataGridViewCellParsingEventArgs(e.RowIndex, e.ColumnIndex, e.FormattedValue, objCell.ValueType, objCell.InheritedStyle)
        OnCellParsing(objArgs)
        Dim cboEdit As ComboBox = TryCast(EditingControl, ComboBox)
        Dim intItem As Integer = If(cboEdit Is Nothing OrElse cboEdit.ValueMember = "", -1, cboEdit.FindStringExact(CStr(objArgs.Value)))
        If objArgs.ParsingApplied Then
            objParsedValue = objArgs.Value
        ElseIf intItem >= 0 Then
            cboEdit.SelectedIndex = intItem
            objParsedValue = cboEdit.SelectedValue
        Else
            objParsedValue = objCell.ParseFormattedValue(objArgs.Value, objArgs.InheritedCellStyle, Nothing, Nothing)
        End If
    End Sub

    Protected Overrides Sub OnCellEndEdit(ByVal e As DataGridViewCellEventArgs)
        If objParsedCell Is Me(e.ColumnIndex, e.RowIndex) Then
            objParsedCell = Nothing
            Me(e.ColumnIndex, e.RowIndex).Value = objParsedValue
        End If
        MyBase.OnCellEndEdit(e)
    End Sub

    Protected Overrides Sub OnCellFormatting(ByVal e As DataGridViewCellFormattingEventArgs)
        Dim cboCell As DataGridViewComboBoxCell = If(e.RowIndex < 0 OrElse e.ColumnIndex < 0, Nothing, TryCast(Me(e.ColumnIndex, e.RowIndex), DataGridViewComboBoxCell))
        If cboCell IsNot Nothing AndAlso cboCell.DataSource IsNot Nothing AndAlso cboCell.ValueMember <> "" AndAlso cboCell.DisplayMember <> "" Then
            For Each objItem As Object In CType(BindingContext(cboCell.DataSource), CurrencyManager).List
                Dim objProperties As ComponentModel.PropertyDescriptorCollection = ComponentModel.TypeDescriptor.GetProperties(objItem)
                If Convert.ToString(objProperties(cboCell.ValueMember).GetValue(objItem)) = Convert.ToString(e.Value) Then
                    e.Value = objProperties(cboCell.DisplayMember).GetValue(objItem)
                    e.FormattingApplied = True
                    Exit For
                End If
            Next
        End If
        MyBase.OnCellFormatting(e)
    End Sub

    Protected Overrides Sub OnCellValueChanged(ByVal e As DataGridViewCellEventArgs)
        Dim chkCell As DataGridViewCheckBoxCell = If(e.RowIndex < 0 OrElse e.ColumnIndex < 0, Nothing, TryCast(Me(e.ColumnIndex, e.RowIndex), DataGridViewCheckBoxCell))
        Dim bolChecked As Boolean
        If chkCell IsNot Nothing AndAlso TypeOf chkCell.Value Is String AndAlso Boolean.TryParse(CStr(chkCell.Value), bolChecked) Then
            chkCell.Value = bolChecked
            Return
        End If
        MyBase.OnCellValueChanged(e)
    End Sub

End Class
