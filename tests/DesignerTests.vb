' 帳票設定: sub-table-2 joins (add, edit, update, clear), table aliases, and the CSV tab lock.
Public Class DesignerTests

    <Fact>
    Public Sub Job_SubTable2AddEditAndUpdate()
        ' Each test opens its own designer and closes it in Finally, so a failed assertion still
        ' closes the form before the next test starts.
        Dim frmDesigner As EXRMT010Form = OpenDesigner()
        Try
            Connect(frmDesigner, SourceKind.Access, MakeSource(SourceKind.Access))
            ' ORDERS is the main table, with ORDER_NO output and the condition ORDER_NO = 3, so
            ' the preview at the end has a single row, for order 3.
            SetMainTable(frmDesigner, "ORDERS", {"ORDER_NO"}, "ORDER_NO", "=", "3")
            AddSub1OuterJoin(frmDesigner, "CUSTOMER", "CUST_CD", {"CUST_NAME"})
            With frmDesigner
                ' The customer's orders again, joined to sub-table 1: the main table's name is taken, so it gets an alias.
                .cboSub2Sub1Table.Text = "CUSTOMER"
                .cboSub2Table.Text = "ORDERS"
                ' The link key is the 1-based position of CUST_CD in the sub-table-1 grid, written
                ' as text. For example, a grid index of 0 gives "1".
                GridRow(.grdSub2Table, "colSub2Name", "CUST_CD").Cells("colSub2LinkKey").Value = CStr(GridRow(.grdSub2Sub1Table, "colSub2Sub1Name", "CUST_CD").Index + 1)
                GridRow(.grdSub2Table, "colSub2Name", "ORDER_NO").Cells("colSub2Output").Value = True
                ' Sub2ListEntry adds the join as a row of grdSub2List. ORDERS is already the main
                ' table, so the alias ORDERS_2 is stored, and the table combo stays enabled for
                ' the next entry.
                CallPrivate(frmDesigner, "Sub2ListEntry")
                Assert.Equal("ORDERS_2", .grdSub2List(.colSub2TableNameAs.Index, 0).Value)
                Assert.True(.cboSub2Table.Enabled)

                ' 編集: the row comes back into the editor, then AMOUNT is output instead and 更新 saves it.
                .grdSub2List.CurrentCell = .grdSub2List(.colSub2Edit.Index, 0)
                ' With the current cell on the edit column of row 0, Sub2TableSet loads that row
                ' back into the editor: the combo locks, the label shows the alias, and 更新 is
                ' enabled.
                CallPrivate(frmDesigner, "Sub2TableSet")
                Assert.False(.cboSub2Table.Enabled)
                Assert.Equal("ORDERS_2", .lblSub2Table.Text)
                Assert.True(.cmdSub2Update.Enabled)
                Assert.Equal(True, GridRow(.grdSub2Table, "colSub2Name", "ORDER_NO").Cells("colSub2Output").Value)
                GridRow(.grdSub2Table, "colSub2Name", "ORDER_NO").Cells("colSub2Output").Value = False
                GridRow(.grdSub2Table, "colSub2Name", "AMOUNT").Cells("colSub2Output").Value = True
                ' In edit mode, Sub2ListEntry replaces the row instead of adding one. The count
                ' stays 1, and the editor returns to add mode with 更新 disabled.
                CallPrivate(frmDesigner, "Sub2ListEntry")
                Assert.Equal(1, .grdSub2List.Rows.Count)
                Assert.True(.cboSub2Table.Enabled)
                Assert.False(.cmdSub2Update.Enabled)
                ' The preview line is order 3, then the customer name taken through sub-table 1,
                ' then the amount 500 taken through ORDERS_2, which now outputs AMOUNT in place of
                ' ORDER_NO.
                Assert.Equal({"3|桜工業|500"}, Preview(frmDesigner))
            End With
        Finally
            CloseDesigner(frmDesigner)
        End Try
    End Sub

    <Fact>
    Public Sub TableAlias_IsUniqueInTheQuery()
        Dim frmDesigner As EXRMT010Form = OpenDesigner()
        Try
            Connect(frmDesigner, SourceKind.Access, MakeSource(SourceKind.Access))
            With frmDesigner
                ' Once ORDERS is the main table, an unused name such as CUSTOMER comes back
                ' unchanged, and ORDERS itself gets the suffix _2.
                .cboMainTable.Text = "ORDERS"
                Assert.Equal("CUSTOMER", CallPrivate(frmDesigner, "GetTableNameAs", "CUSTOMER"))
                Assert.Equal("ORDERS_2", CallPrivate(frmDesigner, "GetTableNameAs", "ORDERS"))
                .grdSub1List.Rows.Add()
                .grdSub1List(.colSub1TableNameAs.Index, 0).Value = "CUSTOMER"
                .grdSub2List.Rows.Add()
                .grdSub2List(.colSub2TableNameAs.Index, 0).Value = "CUSTOMER_2"
                ' Names in both join lists count as taken. CUSTOMER in list 1 and CUSTOMER_2 in
                ' list 2 push the next alias to CUSTOMER_3.
                Assert.Equal("CUSTOMER_3", CallPrivate(frmDesigner, "GetTableNameAs", "CUSTOMER"))
                .cboMainTable.Items.Add("[売上 明細]")
                .cboMainTable.Text = "[売上 明細]"
                ' A bracketed name keeps its brackets, and the suffix goes inside them.
                Assert.Equal("[売上 明細_2]", CallPrivate(frmDesigner, "GetTableNameAs", "[売上 明細]"))
                ' The rows added by hand here are removed before the form closes.
                .grdSub1List.Rows.Clear()
                .grdSub2List.Rows.Clear()
            End With
        Finally
            CloseDesigner(frmDesigner)
        End Try
    End Sub

    <Fact>
    Public Sub Csv_SubTableTabsAreLockedButOthersCanBeLeft()
        Dim frmDesigner As EXRMT010Form = OpenDesigner()
        Try
            Connect(frmDesigner, SourceKind.Csv, MakeSource(SourceKind.Csv))
            With frmDesigner
                .tabTableInfo.SelectedTab = .tabSub1
                ' On a CSV source, choosing the sub-table-1 tab leaves the main tab selected. The
                ' view tab, and the main tab again, can still be chosen.
                Assert.Same(.tabMain, .tabTableInfo.SelectedTab)
                .tabTableInfo.SelectedTab = .tabView
                Assert.Same(.tabView, .tabTableInfo.SelectedTab)
                .tabTableInfo.SelectedTab = .tabMain
                Assert.Same(.tabMain, .tabTableInfo.SelectedTab)
            End With
        Finally
            CloseDesigner(frmDesigner)
        End Try
    End Sub

End Class
