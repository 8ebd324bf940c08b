' Works the report designer (帳票設定, EXRMT010Form) as a user does: connect, pick tables, tick
' output columns, set conditions and joins, through the form's own handlers and methods.
Public Module DesignerDriver

    Public Function OpenDesigner(Optional ByVal strTemplate As String = "") As EXRMT010Form
        ' MainForm is called first because it is the owner passed to Show, and the data folder
        ' variable is set before the designer is constructed.
        MainForm()
        Environment.SetEnvironmentVariable("EXRM_DATA_DIR", DataFolder)
        Dim frmDesigner As New EXRMT010Form()
        ' TemplatePath is set before Show, so it is already in place when the form opens.
        frmDesigner.TemplatePath = strTemplate
        ' Show runs inside WithDialogs with a handler that does nothing with each dialog form.
        WithDialogs(Sub(f)
                    End Sub, Sub() frmDesigner.Show(MainForm()))
        Return frmDesigner
    End Function

    ' 接続 with the fields each kind asks for; returns the messages shown.
    Public Function Connect(ByVal frmDesigner As EXRMT010Form, ByVal intKind As SourceKind, ByVal strSource As String) As List(Of String)
        With frmDesigner
            ' Each kind ticks its radio button and fills just the fields it uses; Access and CSV
            ' both take their file path in lblAccessPath.
            Select Case intKind
                Case SourceKind.Oracle
                    .rdbDatabase1.Checked = True
                    .txtDatabaseName.Text = "SALES" : .txtUserName.Text = "scott" : .txtPassword.Text = "tiger"
                Case SourceKind.SqlServer
                    .rdbDatabase2.Checked = True
                    .txtServerName.Text = "DBSV01" : .txtDatabaseName.Text = "SALES" : .txtUserName.Text = "sa" : .txtPassword.Text = "pw"
                Case SourceKind.Access
                    .rdbDatabase3.Checked = True
                    .lblAccessPath.Text = strSource
                Case SourceKind.Csv
                    .rdbDatabase4.Checked = True
                    .lblAccessPath.Text = strSource
            End Select
            ' DatabaseOpen is private and is reached through CallPrivate. The returned messages
            ' are what callers check, with an empty list taken as a good connection.
            Return WithDialogs(Sub(f)
                               End Sub, Sub() CallPrivate(frmDesigner, "DatabaseOpen"))
        End With
    End Function

    ''' <summary>
    ''' Returns the first row whose strColumn cell reads strName. A missing name throws, so a test
    ''' fails at the step that named it rather than on a null row.
    ''' </summary>
    Public Function GridRow(ByVal grdList As DataGridView, ByVal strColumn As String, ByVal strName As String) As DataGridViewRow
        For Each objRow As DataGridViewRow In grdList.Rows
            If CStr(objRow.Cells(strColumn).Value) = strName Then Return objRow
        Next
        Throw New ArgumentException(strName & " is not in " & grdList.Name)
    End Function

    ' The main table with output columns and one condition (operator, value) on a column.
    Public Sub SetMainTable(ByVal frmDesigner As EXRMT010Form, ByVal strTable As String, ByVal arrOutput As String(), _
                            Optional ByVal strJokenColumn As String = "", Optional ByVal strMark As String = "", Optional ByVal strValue As String = "")
        With frmDesigner
            ' A disabled table box, as with CSV, already holds its only table, so strTable is
            ' ignored then.
            If .cboMainTable.Enabled Then .cboMainTable.Text = strTable
            For Each strColumn As String In arrOutput
                GridRow(.grdMainTable, "colMainName", strColumn).Cells("colMainOutput").Value = True
            Next
            ' Only the first condition slot (JokenMark1 and JokenValue1) is used, and an empty
            ' column name sets no condition.
            If strJokenColumn <> "" Then
                GridRow(.grdMainTable, "colMainName", strJokenColumn).Cells("colMainJokenMark1").Value = strMark
                GridRow(.grdMainTable, "colMainName", strJokenColumn).Cells("colMainJokenValue1").Value = strValue
            End If
        End With
    End Sub

    ' サブテーブル1: an outer join of strTable on strKey (= the main table's column of that name).
    Public Sub AddSub1OuterJoin(ByVal frmDesigner As EXRMT010Form, ByVal strTable As String, ByVal strKey As String, ByVal arrOutput As String())
        With frmDesigner
            .cboSub1Table.Text = strTable
            .cboSub1Link.SelectedValue = "1"
            ' The link key cell takes the 1-based position of the same-named column in
            ' grdSub1MainTable; a row at index 1 gives "2".
            GridRow(.grdSub1Table, "colSub1Name", strKey).Cells("colSub1LinkKey").Value = CStr(GridRow(.grdSub1MainTable, "colSub1MainName", strKey).Index + 1)
            For Each strColumn As String In arrOutput
                GridRow(.grdSub1Table, "colSub1Name", strColumn).Cells("colSub1Output").Value = True
            Next
            ' Sub1ListEntry runs last, once the key and output cells of the sub table are filled.
            CallPrivate(frmDesigner, "Sub1ListEntry")
        End With
    End Sub

    ' ﾃﾞｰﾀ抽出 実行: the preview rows as text.
    Public Function Preview(ByVal frmDesigner As EXRMT010Form) As List(Of String)
        ' ViewRun fills grdView. Nothing or DBNull cells become empty text, which is how an
        ' unmatched outer-join column shows as a trailing empty field.
        CallPrivate(frmDesigner, "ViewRun")
        Dim lstRow As New List(Of String)
        For Each objRow As DataGridViewRow In frmDesigner.grdView.Rows
            lstRow.Add(String.Join("|", objRow.Cells.Cast(Of DataGridViewCell)().Select(Function(c) If(c.Value Is Nothing OrElse c.Value Is DBNull.Value, "", c.Value.ToString()))))
        Next
        Return lstRow
    End Function

    Public Sub CloseDesigner(ByVal frmDesigner As EXRMT010Form)
        ' FormClose may ask a question. Any message box is answered Yes so closing is not held up,
        ' and other dialog forms are left untouched.
        WithDialogs(Sub(f) If IsMessageBox(f) Then Press(f, DialogResult.Yes), Sub() CallPrivate(frmDesigner, "FormClose"))
    End Sub

End Module
