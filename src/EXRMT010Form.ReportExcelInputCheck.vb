' Validates the report output settings on this form before output, returning False at the first
' problem found and True otherwise. After ReportTableSet refreshes the table output settings, it
' checks the three group fields: a lower level needs every upper level filled, no two levels may
' name the same item, upper levels must not sit later in the combo list, and each page-break
' checkbox needs its group filled. It then walks column 1 of grdReportExcel, where row markers
' must follow the fixed order [RH] to [RF], each marker's rows must be contiguous, and group
' markers need their group fields. Every failure switches tabTableInfo to tabReport, shows a
' warning and focuses the offending control or cell.
Partial Public Class EXRMT010Form
    Inherits System.Windows.Forms.Form

#Region "画面項目入力データチェック"

    ' ************************************************************************************************
    '　機能：帳票出力設定画面の入力チェック
    '
    '　引数：なし
    '
    '　戻値：True：入力エラーなし、　False：入力エラーあり
    ' ************************************************************************************************
    Private Function ReportExcelInputCheck() As Boolean

        ' テーブル出力設定情報設定
        ReportTableSet()

        ' ************************************************************************************************
        '　２；グループ設定
        ' ************************************************************************************************

        ' 選択されている列名にもとづいてソートされているか：上位グループから下位グループ順にソートされている必要がある

        If cboReportGroupName3.Text <> "" Then
            ' Level 3 is accepted only when levels 2 and 1 are both filled; level 2 is tested
            ' first, so when both are empty the message and focus go to field 2.
            If cboReportGroupName2.Text = "" Then
                ' The report tab is selected before each message so that the control focused
                ' afterwards is on the visible page; the same pairing repeats for every check
                ' below.
                tabTableInfo.SelectedTab = tabReport
                MsgBox("グループ項目2が未指定です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                cboReportGroupName2.Focus()
                Return False
            End If
            If cboReportGroupName1.Text = "" Then
                tabTableInfo.SelectedTab = tabReport
                MsgBox("グループ項目1が未指定です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                cboReportGroupName1.Focus()
                Return False
            End If
            ' Or evaluates both sides, and either match rejects the input. Level 1 against level 2
            ' is not compared here because the level-2 block below also runs for this input and
            ' covers that pair.
            If cboReportGroupName2.Text = cboReportGroupName3.Text Or cboReportGroupName1.Text = cboReportGroupName3.Text Then
                tabTableInfo.SelectedTab = tabReport
                MsgBox("同一のグループ項目は指定できません。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                cboReportGroupName3.Focus()
                Return False
            End If
            ' Order is judged by position in the combo lists, not by text: with group 1 at index 4
            ' and group 3 at index 2, 4 > 2 fails and focus goes to field 3.
            If cboReportGroupName2.SelectedIndex > cboReportGroupName3.SelectedIndex Or cboReportGroupName1.SelectedIndex > cboReportGroupName3.SelectedIndex Then
                tabTableInfo.SelectedTab = tabReport
                MsgBox("グループ項目はソート順に指定してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                cboReportGroupName3.Focus()
                Return False
            End If
        End If
        ' Runs whenever level 2 is filled, including after the level-3 block has passed, so the
        ' pair 1/2 is checked for emptiness, duplication and order in every such case.
        If cboReportGroupName2.Text <> "" Then
            If cboReportGroupName1.Text = "" Then
                tabTableInfo.SelectedTab = tabReport
                MsgBox("グループ項目1が未指定です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                cboReportGroupName1.Focus()
                Return False
            End If
            If cboReportGroupName1.Text = cboReportGroupName2.Text Then
                tabTableInfo.SelectedTab = tabReport
                MsgBox("同一のグループ項目は指定できません。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                cboReportGroupName2.Focus()
                Return False
            End If
            If cboReportGroupName1.SelectedIndex > cboReportGroupName2.SelectedIndex Then
                tabTableInfo.SelectedTab = tabReport
                MsgBox("グループ項目はソート順に指定してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                cboReportGroupName2.Focus()
                Return False
            End If
        End If
        ' A page break for a level is allowed only when that level has a group field; each
        ' checkbox is tied to the group field with the same number.
        If chkReportPageKey1.Checked = True And cboReportGroupName1.Text = "" Then
            tabTableInfo.SelectedTab = tabReport
            MsgBox("グループ項目1が未指定の場合は改頁できません。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            chkReportPageKey1.Focus()
            Return False
        End If
        If chkReportPageKey2.Checked And cboReportGroupName2.Text = "" Then
            tabTableInfo.SelectedTab = tabReport
            MsgBox("グループ項目2が未指定の場合は改頁できません。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            chkReportPageKey2.Focus()
            Return False
        End If
        If chkReportPageKey3.Checked And cboReportGroupName3.Text = "" Then
            tabTableInfo.SelectedTab = tabReport
            MsgBox("グループ項目3が未指定の場合は改頁できません。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            chkReportPageKey3.Focus()
            Return False
        End If

        ' 直前の行設定
        Dim pRow As Integer = 0

        ' 帳票行タイプに使われているグループから外れている場合でもチェック対象とする
        Dim dataGridViewRow As DataGridViewRow
        ' Holds the marker text of the current row, used by the Select Case below and compared
        ' against later rows in the run scan.
        Dim rowSetup As String
        ' Rows are visited top to bottom; pRow carries the rank of the last marker seen ([RH]=1
        ' through [RF]=10) across rows, so each row's order is judged against everything above it.
        For kRows As Integer = 0 To grdReportExcel.Rows.Count - 1

            dataGridViewRow = grdReportExcel.Rows(kRows)

            ' Rows without a marker are skipped and leave pRow unchanged, so blank rows between
            ' sections do not affect the order check; a cell with no value compares equal to the
            ' empty string here.
            If dataGridViewRow.Cells(1).Value <> "" Then

                ' CType turns the cell's Object value into the String used by the Select Case and
                ' by the later scans.
                rowSetup = CType(dataGridViewRow.Cells(1).Value, String)

                ' チェックフラグ（True:不適切な設定）

                Dim wrkError As Boolean = False
                ' Marks the first row of a new run of a marker; only that row triggers the
                ' contiguity scan and the group-field requirement, so later rows of the same run
                ' are not rechecked.
                Dim wrkContinueCheck As Boolean = False

                ' Each case compares the marker's fixed rank with pRow: a lower rank than the last
                ' one is an order error, a higher rank starts a new run, and an equal rank
                ' continues the current run with no checks. Example: [RH], [PH], [DT] give ranks
                ' 1, 2, 6; a following [PH] meets pRow 6 > 2 and fails. Marker text matching no
                ' case sets neither flag and leaves pRow as it was.
                Select Case rowSetup
                    Case "[RH]"

                        ' 同じ行より前で設定されていた場合はＮＧ
                        If pRow > 1 Then
                            wrkError = True
                        End If

                        ' 初めて設定された場合は連続チェック対象
                        If pRow < 1 Then
                            ' pRow < 1 holds only before any marker has been seen, so only the
                            ' first [RH] row starts checks; pRow = 1 means this row extends that
                            ' run.
                            wrkContinueCheck = True
                        End If

                        ' 今回設定値を保持
                        pRow = 1

                    Case "[PH]"

                        ' 同じ行より前で設定されていた場合はＮＧ
                        If pRow > 2 Then
                            wrkError = True
                        End If

                        ' 初めて設定された場合は連続チェック対象
                        If pRow < 2 Then
                            wrkContinueCheck = True
                        End If

                        ' 今回設定値を保持
                        pRow = 2

                    Case "[GH1]"

                        ' 同じ行より前で設定されていた場合はＮＧ
                        If pRow > 3 Then
                            wrkError = True
                        End If

                        ' 初めて設定された場合は連続チェック対象
                        If pRow < 3 Then
                            wrkContinueCheck = True
                        End If

                        ' 今回設定値を保持
                        pRow = 3

                    Case "[GH2]"

                        ' 同じ行より前で設定されていた場合はＮＧ
                        If pRow > 4 Then
                            wrkError = True
                        End If

                        ' 初めて設定された場合は連続チェック対象
                        If pRow < 4 Then
                            wrkContinueCheck = True
                        End If

                        ' 今回設定値を保持
                        pRow = 4

                    Case "[GH3]"

                        ' 同じ行より前で設定されていた場合はＮＧ
                        If pRow > 5 Then
                            wrkError = True
                        End If

                        ' 初めて設定された場合は連続チェック対象
                        If pRow < 5 Then
                            wrkContinueCheck = True
                        End If

                        ' 今回設定値を保持
                        pRow = 5

                    Case "[DT]"

                        ' 同じ行より前で設定されていた場合はＮＧ
                        If pRow > 6 Then
                            wrkError = True
                        End If

                        ' 初めて設定された場合は連続チェック対象
                        If pRow < 6 Then
                            wrkContinueCheck = True
                        End If

                        ' 今回設定値を保持
                        pRow = 6

                    Case "[GF3]"

                        ' 同じ行より前で設定されていた場合はＮＧ
                        If pRow > 7 Then
                            wrkError = True
                        End If

                        ' 初めて設定された場合は連続チェック対象
                        If pRow < 7 Then
                            wrkContinueCheck = True
                        End If

                        ' 今回設定値を保持
                        pRow = 7

                    Case "[GF2]"

                        ' 同じ行より前で設定されていた場合はＮＧ
                        If pRow > 8 Then
                            wrkError = True
                        End If

                        ' 初めて設定された場合は連続チェック対象
                        If pRow < 8 Then
                            wrkContinueCheck = True
                        End If

                        ' 今回設定値を保持
                        pRow = 8

                    Case "[GF1]"

                        ' 同じ行より前で設定されていた場合はＮＧ
                        If pRow > 9 Then
                            wrkError = True
                        End If

                        ' 初めて設定された場合は連続チェック対象
                        If pRow < 9 Then
                            wrkContinueCheck = True
                        End If

                        ' 今回設定値を保持
                        pRow = 9

                    ' Rank 10 is the highest, so [RF] itself never raises an order error; any
                    ' other marker placed after it fails instead.
                    Case "[RF]"

                        ' 同じ行より前で設定されていた場合はＮＧ
                        If pRow > 10 Then
                            wrkError = True
                        End If

                        ' 初めて設定された場合は連続チェック対象
                        If pRow < 10 Then
                            wrkContinueCheck = True
                        End If

                        ' 今回設定値を保持
                        pRow = 10

                End Select

                ' The first out-of-order row stops validation, and the message lists the allowed
                ' order.
                If wrkError = True Then
                    tabTableInfo.SelectedTab = tabReport
                    MsgBox("行設定の順番に誤りがあります。下記の順番で設定してください。" + vbCrLf _
                                                                                + "[RH] > [PH] > [GH1] > [GH2] > [GH3]" + vbCrLf _
                                                                                + "[DT] > [GF3] > [GF2] > [GF1] > [RF]" _
                                                                                , MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                    ' The grid indexer takes column then row, so this selects the marker cell of
                    ' row kRows.
                    grdReportExcel.CurrentCell = grdReportExcel(1, kRows)
                    grdReportExcel.Focus()
                    Return False
                End If

                ' 同じ設定は連続化しているかをチェック
                If wrkContinueCheck = True Then

                    ' 同じ設定が離れて存在する場合
                    Dim nextRow As Integer = kRows + 1
                    ' Steps over the rest of this run; at the first row with a different value it
                    ' also steps past that row and stops, so the second loop starts after the
                    ' run's end. Empty cells count as different.
                    While nextRow <= grdReportExcel.Rows.Count - 1
                        If rowSetup <> grdReportExcel.Rows(nextRow).Cells(1).Value Then
                            nextRow = nextRow + 1
                            Exit While
                        Else
                            nextRow = nextRow + 1
                        End If
                    End While

                    ' Any later row carrying the same marker means the run was split. Example:
                    ' [DT], blank, [DT] passes the order check because the blank row is skipped
                    ' and pRow stays 6, but this loop finds the third row and reports it.
                    While nextRow <= grdReportExcel.Rows.Count - 1
                        If rowSetup = grdReportExcel.Rows(nextRow).Cells(1).Value Then

                            tabTableInfo.SelectedTab = tabReport
                            MsgBox("行設定 " + rowSetup + " は間を空けずに連続で設定してください。" _
                                                                                    , MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                            ' Focus goes to the later, separated row rather than to the run's
                            ' first row.
                            grdReportExcel.CurrentCell = grdReportExcel(1, nextRow)
                            grdReportExcel.Focus()
                            Return False

                        Else
                            nextRow = nextRow + 1
                        End If
                    End While
                End If

                ' ２；各行の行設定に必要な情報があることをチェック

                ' グループタイプの場合、列選択要
                If wrkContinueCheck = True Then
                    ' Which group fields are required follows the marker of this run. A
                    ' level-n value needs group fields n down to 1 all
                    ' filled, checked from the deepest level upward, so focus goes to the deepest
                    ' empty field.
                    Select Case rowSetup
                        ' Markers [RH], [PH], [DT] and [RF] match no case here and need no group
                        ' field.
                        Case "[GH1]", "[GF1]"
                            If cboReportGroupName1.Text = "" Then
                                tabTableInfo.SelectedTab = tabReport
                                MsgBox("グループ項目1が未指定です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                                cboReportGroupName1.Focus()
                                Return False
                            End If
                        Case "[GH2]", "[GF2]"
                            If cboReportGroupName2.Text = "" Then
                                tabTableInfo.SelectedTab = tabReport
                                MsgBox("グループ項目2が未指定です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                                cboReportGroupName2.Focus()
                                Return False
                            End If
                            If cboReportGroupName1.Text = "" Then
                                tabTableInfo.SelectedTab = tabReport
                                MsgBox("グループ項目1が未指定です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                                cboReportGroupName1.Focus()
                                Return False
                            End If
                        Case "[GH3]", "[GF3]"
                            If cboReportGroupName3.Text = "" Then
                                tabTableInfo.SelectedTab = tabReport
                                MsgBox("グループ項目3が未指定です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                                cboReportGroupName3.Focus()
                                Return False
                            End If
                            If cboReportGroupName2.Text = "" Then
                                tabTableInfo.SelectedTab = tabReport
                                MsgBox("グループ項目2が未指定です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                                cboReportGroupName2.Focus()
                                Return False
                            End If
                            If cboReportGroupName1.Text = "" Then
                                tabTableInfo.SelectedTab = tabReport
                                MsgBox("グループ項目1が未指定です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                                cboReportGroupName1.Focus()
                                Return False
                            End If
                    End Select
                End If

            End If

        Next kRows

        ' Reached only when every marked row passed; a grid that is empty or has no markers also
        ' returns True.
        Return True

    End Function
#End Region

End Class
