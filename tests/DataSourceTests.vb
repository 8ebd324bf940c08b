' Each kind of data source, connected and queried through the designer and DbClass as the program
' joins them: table list, column list, a preview with a condition and an outer join.
Public Class DataSourceTests

    ''' <summary>
    ''' Opens a designer and connects it to the source MakeSource gives for that kind. An empty
    ''' message list is taken to mean the connection raised no dialog, and the open form is returned
    ''' for the caller to close.
    ''' </summary>
    Private Function ConnectTo(ByVal intKind As SourceKind) As EXRMT010Form
        Dim frmDesigner As EXRMT010Form = OpenDesigner()
        Assert.Empty(Connect(frmDesigner, intKind, MakeSource(intKind)))
        Return frmDesigner
    End Function

    ' Orders of 800 or less, with the customer's name: order 4's customer C9 is not in CUSTOMER.
    Private Sub AssertPreviewWithOuterJoin(ByVal intKind As SourceKind)
        Dim frmDesigner As EXRMT010Form = ConnectTo(intKind)
        Try
            Assert.Contains("ORDERS", frmDesigner.cboMainTable.Items.Cast(Of String)())
            Assert.Contains("CUSTOMER", frmDesigner.cboMainTable.Items.Cast(Of String)())
            ' Only ORDER_NO and AMOUNT are ticked for output, and AMOUNT <= 800 keeps orders 2, 3
            ' and 4.
            SetMainTable(frmDesigner, "ORDERS", {"ORDER_NO", "AMOUNT"}, "AMOUNT", "<=", "800")
            ' The grid lists every ORDERS column in table order, ticked or not, so the type-code
            ' check below lines up with these four names.
            Assert.Equal({"ORDER_NO", "CUST_CD", "AMOUNT", "ORDER_DATE"}, frmDesigner.grdMainTable.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("colMainName").Value)))
            ' ORDER_NO and AMOUNT share code 2, CUST_CD gets 1 and ORDER_DATE gets 3, and every
            ' database kind must agree.
            Assert.Equal({"2", "1", "2", "3"}, frmDesigner.grdMainTable.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("colMainTypeKbn").Value)))
            AddSub1OuterJoin(frmDesigner, "CUSTOMER", "CUST_CD", {"CUST_NAME"})
            ' Each row is order number, amount and customer name joined by "|". The outer join
            ' keeps order 4 with an empty name instead of dropping it.
            Assert.Equal({"2|800|青葉商事", "3|500|桜工業", "4|300|"}, Preview(frmDesigner))
            ' The count label must agree with the three preview rows.
            Assert.Equal("3", frmDesigner.lblViewCount.Text)
        Finally
            ' Closing in Finally keeps a failed assert from leaving this form open while later
            ' tests run.
            CloseDesigner(frmDesigner)
        End Try
    End Sub

    <Fact>
    Public Sub Oracle_TablesColumnsAndOuterJoin()
        AssertPreviewWithOuterJoin(SourceKind.Oracle)
    End Sub

    <Fact>
    Public Sub SqlServer_TablesColumnsAndOuterJoin()
        AssertPreviewWithOuterJoin(SourceKind.SqlServer)
    End Sub

    <Fact>
    Public Sub Access_TablesColumnsAndOuterJoin()
        AssertPreviewWithOuterJoin(SourceKind.Access)
    End Sub

    <Fact>
    Public Sub Csv_TheChosenFileWithTypedColumns()
        Dim frmDesigner As EXRMT010Form = ConnectTo(SourceKind.Csv)
        Try
            ' For CSV the chosen file is the only table, so the box is filled with the file name
            ' and disabled, and SetMainTable leaves it alone.
            Assert.Equal("orders.csv", frmDesigner.cboMainTable.Text)
            Assert.False(frmDesigner.cboMainTable.Enabled)
            ' The condition is on AMOUNT, which is not ticked for output; "> 500" keeps orders 1
            ' and 2, both of customer C1.
            SetMainTable(frmDesigner, "orders.csv", {"ORDER_NO", "CUST_CD"}, "AMOUNT", ">", "500")
            ' CSV columns get the same type codes as the database columns, so the file's values
            ' are typed rather than all treated alike.
            Assert.Equal({"2", "1", "2", "3"}, frmDesigner.grdMainTable.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("colMainTypeKbn").Value)))
            Assert.Equal({"1|C1", "2|C1"}, Preview(frmDesigner))
        Finally
            CloseDesigner(frmDesigner)
        End Try
    End Sub

    <Theory>
    <InlineData(SourceKind.Oracle)>
    <InlineData(SourceKind.SqlServer)>
    <InlineData(SourceKind.Access)>
    <InlineData(SourceKind.Csv)>
    Public Sub DateCondition_KeepsTheDaysFromTheDateOn(ByVal intKind As SourceKind)
        Dim frmDesigner As EXRMT010Form = ConnectTo(intKind)
        Try
            ' The same slash-written date and ">=" must keep orders 2 to 4 on every kind, CSV
            ' included.
            SetMainTable(frmDesigner, If(intKind = SourceKind.Csv, "orders.csv", "ORDERS"), {"ORDER_NO"}, "ORDER_DATE", ">=", "2024/04/01")
            Assert.Equal({"2", "3", "4"}, Preview(frmDesigner))
        Finally
            CloseDesigner(frmDesigner)
        End Try
    End Sub

    ' A text condition given as a list with a space after each comma (as a saved template gives
    ' it back, unquoted) keeps the orders of each customer listed.
    <Fact>
    Public Sub TextConditionList_ItemsAreTrimmed()
        Dim frmDesigner As EXRMT010Form = ConnectTo(SourceKind.Access)
        Try
            ' The value is entered as an unquoted list with a space after the comma.
            SetMainTable(frmDesigner, "ORDERS", {"ORDER_NO"}, "CUST_CD", "=", "C1, C2")
            Assert.Equal({"1", "2", "3"}, Preview(frmDesigner))
            ' The cell ends up holding the list with each item trimmed and wrapped in single
            ' quotes.
            Assert.Equal("'C1','C2'", GridRow(frmDesigner.grdMainTable, "colMainName", "CUST_CD").Cells("colMainJokenValue1").Value)
        Finally
            CloseDesigner(frmDesigner)
        End Try
    End Sub

    <Fact>
    Public Sub MissingDatabase_IsRefused()
        Dim frmDesigner As EXRMT010Form = OpenDesigner()
        Try
            frmDesigner.rdbDatabase1.Checked = True
            ' A database name that does not exist is tried on the first kind, the one Connect uses
            ' for Oracle.
            frmDesigner.txtDatabaseName.Text = "NOSUCHDB" : frmDesigner.txtUserName.Text = "scott" : frmDesigner.txtPassword.Text = "tiger"
            ' The dialog handler does nothing with each form; the returned list is what the
            ' dialogs said.
            Dim lstMessage As List(Of String) = WithDialogs(Sub(f)
                                                            End Sub, Sub() CallPrivate(frmDesigner, "DatabaseOpen"))
            Assert.Single(lstMessage)
            ' Exactly one message, the connection failure, and the connect button stays enabled
            ' for another try.
            Assert.StartsWith("データベースに接続できませんでした。", lstMessage(0))
            Assert.True(frmDesigner.cmdDatabaseOpen.Enabled)
        Finally
            CloseDesigner(frmDesigner)
        End Try
    End Sub

    <Fact>
    Public Sub WrongSql_IsReportedAsAnError()
        MakeSource(SourceKind.Access)
        ' DbClass is used without the form: DbOpen must come before GetDataTable, and DbClose runs
        ' in Finally.
        Dim objDb As New DbClass With {.Database = "3", .DatabaseName = MakeSource(SourceKind.Access)}
        objDb.DbOpen()
        Try
            ' An unknown column surfaces as a plain Exception whose message names that column.
            Dim ex As Exception = Assert.Throws(Of Exception)(Function() objDb.GetDataTable("SELECT NOSUCH FROM ORDERS"))
            Assert.Contains("NOSUCH", ex.Message)
        Finally
            objDb.DbClose()
        End Try
    End Sub

End Class
