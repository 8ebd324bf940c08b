Imports System.IO

' The program's grids (DataGridViewEx) as a user works them: a cell's menu on a right click, an
' edit committed through the program's parsing, Enter on a read-only list.
Public Class GridTests

    Private Const WM_KEYDOWN As Integer = &H100
    Private Const WM_CHAR As Integer = &H102
    Private Const VK_ESCAPE As Integer = &H1B
    Private Const VK_DELETE As Integer = &H2E
    Private Const WM_RBUTTONDOWN As Integer = &H204
    Private Const WM_RBUTTONUP As Integer = &H205

    <Fact>
    Public Sub RightClickOnAnInputItem_ShowsTheMenuTheProgramAttached()
        Dim frmMain As EXRMP010Form = TemplateTests.SelectTemplate()
        Dim objRow As DataGridViewRow = GridRow(frmMain.grdList, "colJokenName", "inp[担当者]")
        Dim objRect As Drawing.Rectangle = frmMain.grdList.GetCellDisplayRectangle(frmMain.colNaiyo.Index, objRow.Index, False)
        Dim objPoint As New Drawing.Point(objRect.X + 5, objRect.Y + 5)
        SendMessage(frmMain.grdList, WM_RBUTTONDOWN, 2, objPoint)
        SendMessage(frmMain.grdList, WM_RBUTTONUP, 0, objPoint)
        Try
            Assert.True(frmMain.mnuNaiyo.Visible)
        Finally
            frmMain.mnuNaiyo.Close()
        End Try
    End Sub

    ' Text typed into the current cell and committed, as the user's edit.
    Private Sub TypeInto(ByVal grdList As DataGridView, ByVal strText As String)
        grdList.BeginEdit(True)
        grdList.EditingControl.Text = strText
        grdList.EndEdit()
    End Sub

    ' A condition value typed on a text column is quoted, and 昇順 chosen from the list is stored
    ' as its code: the preview keeps customer C1's orders in ascending order.
    <Fact>
    Public Sub Job_EditsAreCommittedThroughTheProgramsParsing()
        Dim frmDesigner As EXRMT010Form = OpenDesigner()
        Try
            Connect(frmDesigner, SourceKind.Access, MakeSource(SourceKind.Access))
            SetMainTable(frmDesigner, "ORDERS", {"ORDER_NO"}, "CUST_CD", "=", "")
            With frmDesigner.grdMainTable
                .CurrentCell = GridRow(frmDesigner.grdMainTable, "colMainName", "CUST_CD").Cells("colMainJokenValue1")
                TypeInto(frmDesigner.grdMainTable, "C1, C2")
                Assert.Equal("'C1','C2'", .CurrentCell.Value)
                TypeInto(frmDesigner.grdMainTable, "C1")
                Assert.Equal("'C1'", .CurrentCell.Value)
                .CurrentCell = GridRow(frmDesigner.grdMainTable, "colMainName", "ORDER_NO").Cells("colMainSortNo")
                TypeInto(frmDesigner.grdMainTable, "1000")
                Assert.Equal("", .CurrentCell.Value)
                TypeInto(frmDesigner.grdMainTable, "1")
                .CurrentCell = GridRow(frmDesigner.grdMainTable, "colMainName", "ORDER_NO").Cells("colMainSort")
                .BeginEdit(True)
                CType(.EditingControl, ComboBox).SelectedIndex = CType(.EditingControl, ComboBox).FindStringExact("昇順")
                .EndEdit()
                Assert.Equal("1", .CurrentCell.Value)
            End With
            Assert.Equal({"1", "2"}, Preview(frmDesigner))
        Finally
            CloseDesigner(frmDesigner)
        End Try
    End Sub

    ' Enter on the middle phrase of a group opens that phrase in the phrase editor.
    <Fact>
    Public Sub EnterOnAPhraseRow_OpensThatPhrase()
        MainForm()
        Dim strWordIni As String = Path.Combine(TemplateFolder, "WordGroup_90.ini")
        clsCommon.SetIniString("Word", "Count", "3", strWordIni)
        For i As Integer = 1 To 3
            clsCommon.SetIniString("Word", "Word" & i, "定型文" & i & "^True^", strWordIni)
        Next
        Dim frmWord As New EXRMT021Form With {.GroupCode = "90", .GroupName = "挨拶"}
        frmWord.Show(MainForm())
        Dim strOpened As String = Nothing
        Try
            frmWord.grdList.CurrentCell = frmWord.grdList(frmWord.colWord.Index, 1)
            WithDialogs(Sub(f)
                            Dim frmEdit As EXRMT022Form = TryCast(f, EXRMT022Form)
                            If frmEdit Is Nothing Then Return
                            strOpened = frmEdit.txtWord.Text
                            frmEdit.cmdCancel.PerformClick()
                        End Sub, Sub()
                                     SendMessage(frmWord.grdList, WM_KEYDOWN, Keys.Enter, Drawing.Point.Empty)
                                     SendMessage(frmWord.grdList, WM_CHAR, 13, Drawing.Point.Empty)
                                 End Sub)
            Assert.Equal("定型文2", strOpened)
        Finally
            frmWord.Dispose()
            File.Delete(strWordIni)
        End Try
    End Sub

    ' The layout grid of 帳票設定 (grid indexes are Excel's row and column numbers): Enter goes to the
    ' next editable cell, and on the last one adds a row; Esc drops that empty last row; Delete
    ' clears the selected cell.
    <Fact>
    Public Sub GridKeys_EnterMovesOnAndAddsARow_EscDropsAnEmptyLastRow_DeleteClears()
        Dim frmDesigner As EXRMT010Form = OpenDesigner(TemplateTests.MakeLayout(Path.Combine(NewFolder(), "layout.xlsx")))
        Dim grdLayout As DataGridView = frmDesigner.grdReportExcel
        Try
            frmDesigner.tabTableInfo.SelectedTab = frmDesigner.tabReport
            grdLayout.CurrentCell = grdLayout(2, 1)
            SendMessage(grdLayout, WM_KEYDOWN, Keys.Enter, Drawing.Point.Empty)
            Assert.Equal(New Drawing.Point(3, 1), grdLayout.CurrentCellAddress)
            Dim intRows As Integer = grdLayout.RowCount
            grdLayout.CurrentCell = grdLayout(grdLayout.ColumnCount - 1, intRows - 1)
            SendMessage(grdLayout, WM_KEYDOWN, Keys.Enter, Drawing.Point.Empty)
            Assert.Equal(New Drawing.Point(2, intRows), grdLayout.CurrentCellAddress)
            SendMessage(grdLayout, WM_KEYDOWN, VK_ESCAPE, Drawing.Point.Empty)
            Assert.Equal(intRows, grdLayout.RowCount)
            grdLayout.CurrentCell = grdLayout(2, 1)
            SendMessage(grdLayout, WM_KEYDOWN, VK_DELETE, Drawing.Point.Empty)
            Assert.Equal("", grdLayout(2, 1).Value)
        Finally
            WithDialogs(Sub(f) If IsMessageBox(f) Then Press(f, DialogResult.No), Sub() CallPrivate(frmDesigner, "FormClose"))
        End Try
    End Sub

    ' Esc on the last row of a grid that adds rows: the new-row placeholder stays, and a last row
    ' holding a number is data, so it stays too.
    <Fact>
    Public Sub EscOnTheLastRow_KeepsTheNewRowAndARowHoldingANumber()
        Using frmGrid As New Form()
            Dim grdList As New DataGridViewEx()
            grdList.Columns.Add("colValue", "")
            frmGrid.Controls.Add(grdList)
            frmGrid.Show()
            grdList.Rows.Add(New Object() {5})
            grdList.CurrentCell = grdList(0, 1)
            SendMessage(grdList, WM_KEYDOWN, VK_ESCAPE, Drawing.Point.Empty)
            Assert.Equal(2, grdList.RowCount)
            grdList.CurrentCell = grdList(0, 0)
            grdList.AllowUserToAddRows = False
            SendMessage(grdList, WM_KEYDOWN, VK_ESCAPE, Drawing.Point.Empty)
            Assert.Equal(1, grdList.RowCount)
        End Using
    End Sub

End Class
