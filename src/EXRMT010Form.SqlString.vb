' Builds a SQL SELECT statement from this form's grid settings by appending to strSql in four
' passes: output columns, FROM/JOIN, WHERE conditions and ORDER BY. Main-table settings come from
' grdMainTable rows, while each row of grdSub1List and grdSub2List carries a 2D input array in a
' cell; sub table 1 rows join to the main table and sub table 2 rows join to a sub table 1 alias.
' The checked rdbDatabase radio button picks the dialect: comma joins with (+) in WHERE, nested
' parenthesised JOINs, or the main table alone. Bracketed condition values become para[...]
' placeholders collected in arrJokenName, arrJokenTypeKbn and intJokenCount, and when
' bolViewColumn is True grdView gets one column per output column.
Option Explicit On

Partial Public Class EXRMT010Form
    Inherits System.Windows.Forms.Form

    ''' <summary>SQL文を作成</summary>
    ''' <param name="strSql">作成したSQL文</param>
    ''' <param name="arrJokenName">検索条件項目名（パラメータ名）</param>
    ''' <param name="arrJokenTypeKbn">検索条件項目の型区分</param>
    ''' <param name="intJokenCount">検索条件項目数</param>
    ''' <param name="bolViewColumn">一覧に列追加する場合はTrue</param>
    Private Function SetSqlString(ByRef strSql As String, ByRef arrJokenName As String(), _
                                  ByRef arrJokenTypeKbn As String(), ByRef intJokenCount As Integer, _
                                  ByVal bolViewColumn As Boolean) As Boolean

        Dim i As Integer                                ' カウンタ
        Dim j As Integer                                ' カウンタ
        Dim r As Integer                                ' ループカウンタ（行）
        Dim c As Integer                                ' ループカウンタ（列）
        ' Holds the grid column name of the current operator cell, not the operator itself;
        ' strM1Val likewise holds the name of the value cell.
        Dim strM1Op As String = ""                      ' 条件１演算子格納用
        Dim strM1Val As String = ""                     ' 条件１値格納用
        Dim strBeforeSignpost As String                 ' SQLパラメータの前につける文字
        Dim strAfterSignpost As String                  ' SQLパラメータの後ろにつける文字
        ' Holds the upper row index of whichever stored input array is being read; despite its
        ' name it is also reused for sub table 2 arrays.
        Dim idx_Sub1Table As Integer                    ' サブテーブル１のindex呼び出し用
        Dim strJoken As String                          ' 条件
        Dim strVal As String                            ' 条件値用
        Dim strValSplit() As String                     ' 条件値項目複数用
        ' Only ever set to True and then compared with a radio button's Checked state, so a test
        ' such as bolQuotation = rdbDatabase1.Checked simply asks whether that option is checked.
        Dim bolQuotation As Boolean                     ' データベースの種類の判定用

        ' 入力チェック
        If MainTableInputCheck() = False Then
            ' Nothing has been appended to strSql yet, so a failed check leaves the caller's text
            ' unchanged.
            Return False
        End If

        ' -----------------
        ' ▼SELECT文
        i = 0

        ' メインテーブル
        For r = 0 To grdMainTable.Rows.Count - 1
            ' First pass: i counts output columns across all three sources, so it is both the
            ' position in the SELECT list and the grdView column index.
            With grdMainTable.Rows(r)
                ' 出力項目の追加
                If .Cells(colMainOutput.Name).Value = True Then
                    ' When rdbDatabase4 is checked no joins are built, so main columns are written
                    ' without the table prefix.
                    If rdbDatabase4.Checked = False Then
                        If i = 0 Then
                            ' The first output column opens the SELECT; every later one gets a
                            ' leading comma, whichever grid it comes from.
                            strSql &= " SELECT " & cboMainTable.Text & "." & .Cells(colMainName.Name).Value & vbCrLf
                        Else
                            strSql &= "       ," & cboMainTable.Text & "." & .Cells(colMainName.Name).Value & vbCrLf
                        End If
                    Else
                        If i = 0 Then
                            strSql &= " SELECT " & .Cells(colMainName.Name).Value & vbCrLf
                        Else
                            strSql &= "       ," & .Cells(colMainName.Name).Value & vbCrLf
                        End If
                    End If
                    If bolViewColumn Then
                        If .Cells(colMainComment.Name).Value <> "" Then
                            ' The header is the comment text when present, otherwise the column
                            ' name; the key colView plus i keeps keys unique within one call.
                            grdView.Columns.Add("colView" & i, .Cells(colMainComment.Name).Value)
                        Else
                            grdView.Columns.Add("colView" & i, .Cells(colMainName.Name).Value)
                        End If
                        ' grdView.Columns(i) is the column just added only if grdView had no
                        ' columns before this call.
                        If .Cells(colMainTypeKbn.Name).Value = STR_TYPEKBN_NUMERIC Then
                            ' 数字のデータは右寄せ表示
                            grdView.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        End If
                    End If
                    ' Advances only for output columns, keeping the SELECT position and the
                    ' grdView index in step.
                    i += 1
                End If
            End With
        Next

        ' サブテーブル１
        For r = 0 To grdSub1List.RowCount - 1
            With grdSub1List.Rows(r)
                ' MaxArrIndex holds the upper row bound of the 2D input array stored in the
                ' colSub1InputData cell.
                idx_Sub1Table = .Cells(colSub1MaxArrIndex.Name).Value

                ' 入力データ格納変数の変数サイズをデータグリッドのサイズに合わせる
                ReDim arrSub1InputData(idx_Sub1Table, grdSub1Table.ColumnCount - 1)
                ' The stored array replaces the one just sized; it is indexed by entry row and by
                ' grdSub1Table column index, and its values are strings, hence the comparison with
                ' "True".
                arrSub1InputData = .Cells(colSub1InputData.Name).Value

                ' 出力するデータにフィルタをかける
                For c = 0 To idx_Sub1Table

                    ' データが出力項目の場合
                    If arrSub1InputData(c, colSub1Output.Index) = "True" Then
                        If i = 0 Then
                            ' Sub table columns are always qualified with the table alias, even
                            ' when rdbDatabase4 is checked.
                            strSql &= " SELECT " & .Cells(colSub1TableNameAs.Name).Value & "." & _
                                                    arrSub1InputData(c, colSub1Name.Index) & vbCrLf
                        Else
                            strSql &= "       ," & .Cells(colSub1TableNameAs.Name).Value & "." & _
                                                    arrSub1InputData(c, colSub1Name.Index) & vbCrLf
                        End If
                        If bolViewColumn Then
                            If arrSub1InputData(c, colSub1Comment.Index) <> "" Then
                                grdView.Columns.Add("colView" & i, arrSub1InputData(c, colSub1Comment.Index))
                            Else
                                grdView.Columns.Add("colView" & i, arrSub1InputData(c, colSub1Name.Index))
                            End If
                            If arrSub1InputData(c, colSub1TypeKbn.Index) = STR_TYPEKBN_NUMERIC Then
                                ' 数字のデータは右寄せ表示
                                grdView.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                            End If
                        End If
                        i += 1
                    End If
                Next
            End With
        Next

        ' サブテーブル２
        For r = 0 To grdSub2List.RowCount - 1
            With grdSub2List.Rows(r)
                ' Same walk as for sub table 1 but over grdSub2List, with idx_Sub1Table now
                ' holding sub table 2's upper row bound.
                idx_Sub1Table = .Cells(colSub2MaxArrIndex.Name).Value

                ' 入力データ格納変数の変数サイズをデータグリッドのサイズに合わせる
                ReDim arrSub2InputData(idx_Sub1Table, grdSub2Table.ColumnCount - 1)
                arrSub2InputData = .Cells(colSub2InputData.Name).Value

                ' 出力するデータにフィルタをかける
                For c = 0 To idx_Sub1Table

                    ' データが出力項目の場合
                    If arrSub2InputData(c, colSub2Output.Index) = "True" Then
                        If i = 0 Then
                            strSql &= " SELECT " & .Cells(colSub2TableNameAs.Name).Value & "." & _
                                                    arrSub2InputData(c, colSub2Name.Index) & vbCrLf
                        Else
                            strSql &= "       ," & .Cells(colSub2TableNameAs.Name).Value & "." & _
                                                    arrSub2InputData(c, colSub2Name.Index) & vbCrLf
                        End If
                        If bolViewColumn Then
                            If arrSub2InputData(c, colSub2Comment.Index) <> "" Then
                                grdView.Columns.Add("colView" & i, arrSub2InputData(c, colSub2Comment.Index))
                            Else
                                grdView.Columns.Add("colView" & i, arrSub2InputData(c, colSub2Name.Index))
                            End If
                            If arrSub2InputData(c, colSub2TypeKbn.Index) = STR_TYPEKBN_NUMERIC Then
                                ' 数字のデータは右寄せ表示
                                grdView.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                            End If
                        End If
                        i += 1
                    End If
                Next
            End With
        Next

        ' i is still 0 only when no row in any grid is marked for output; in that case nothing has
        ' been appended yet and False is returned.
        If i = 0 Then
            MsgBox("出力項目を1つ以上選択してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
            Return False
        End If

        ' ----------------------
        ' ▼結合条件(FROM～JOIN)

        bolQuotation = True
        ' Dialect branch: the first block whose radio button is checked runs; if none of the four
        ' is checked, no FROM clause is written at all.
        If bolQuotation = rdbDatabase1.Checked Then
            ' Oracleの場合
            strSql &= " FROM " & cboMainTable.Text & vbCrLf

            ' サブテーブル１
            For r = 0 To grdSub1List.RowCount - 1
                ' Oracle style lists sub tables after commas with a space-separated alias and no
                ' AS; their join keys are written into WHERE further down.
                If grdSub1List.Rows(r).Cells(colSub1TableName.Name).Value <> grdSub1List.Rows(r).Cells(colSub1TableNameAs.Name).Value Then
                    strSql &= "     ," & grdSub1List.Rows(r).Cells(colSub1TableName.Name).Value & " " & _
                                          grdSub1List.Rows(r).Cells(colSub1TableNameAs.Name).Value & vbCrLf
                Else
                    strSql &= "     ," & grdSub1List.Rows(r).Cells(colSub1TableName.Name).Value & vbCrLf
                End If
            Next

            ' サブテーブル２
            For r = 0 To grdSub2List.RowCount - 1
                If grdSub2List.Rows(r).Cells(colSub2TableName.Name).Value <> grdSub2List.Rows(r).Cells(colSub2TableNameAs.Name).Value Then
                    strSql &= "     ," & grdSub2List.Rows(r).Cells(colSub2TableName.Name).Value & " " & _
                                          grdSub2List.Rows(r).Cells(colSub2TableNameAs.Name).Value & vbCrLf
                Else
                    strSql &= "     ," & grdSub2List.Rows(r).Cells(colSub2TableName.Name).Value & vbCrLf
                End If
            Next
        ElseIf bolQuotation = rdbDatabase2.Checked OrElse bolQuotation = rdbDatabase3.Checked Then
            ' SQL Server または Excelの場合

            If (grdSub1List.RowCount + grdSub2List.RowCount) >= 2 Then
                ' Nested join syntax needs one opening parenthesis per join after the first.
                ' Example: one sub table 1 row and two sub table 2 rows give FROM ((Main, and the
                ' first two joins below are each followed by a closing parenthesis.
                strSql &= " FROM " & New String("(", grdSub1List.RowCount + grdSub2List.RowCount - 1) & cboMainTable.Text & vbCrLf
            Else
                strSql &= " FROM " & cboMainTable.Text & vbCrLf
            End If

            ' j counts joins written across both sub table lists so that the last join is left
            ' without a closing parenthesis.
            j = 0
            ' サブテーブル１
            For r = 0 To grdSub1List.RowCount - 1
                ' The stored input array is needed here both for the condition text and for the
                ' join keys below.
                With grdSub1List.Rows(r)
                    idx_Sub1Table = .Cells(colSub1MaxArrIndex.Name).Value

                    ' 入力データ格納変数の変数サイズをデータグリッドのサイズに合わせる
                    ReDim arrSub1InputData(idx_Sub1Table, grdSub1Table.ColumnCount - 1)
                    arrSub1InputData = .Cells(colSub1InputData.Name).Value
                    ' INNER or LEFT JOIN
                    If rdbDatabase2.Checked Then
                        ' LinkCode "1" selects LEFT JOIN; any other value gives INNER JOIN. For
                        ' rdbDatabase2 the table is joined directly and its conditions are added
                        ' after the ON lines.
                        If .Cells(colSub1LinkCode.Name).Value = "1" Then
                            If .Cells(colSub1TableName.Name).Value <> .Cells(colSub1TableNameAs.Name).Value Then
                                ' AS alias is written only when the alias differs from the table
                                ' name.
                                strSql &= " LEFT JOIN " & .Cells(colSub1TableName.Name).Value & " AS " & .Cells(colSub1TableNameAs.Name).Value & vbCrLf
                            Else
                                strSql &= " LEFT JOIN " & .Cells(colSub1TableName.Name).Value & vbCrLf
                            End If
                        Else
                            If .Cells(colSub1TableName.Name).Value <> .Cells(colSub1TableNameAs.Name).Value Then
                                strSql &= " INNER JOIN " & .Cells(colSub1TableName.Name).Value & " AS " & .Cells(colSub1TableNameAs.Name).Value & vbCrLf
                            Else
                                strSql &= " INNER JOIN " & .Cells(colSub1TableName.Name).Value & vbCrLf
                            End If
                        End If
                    Else
                        ' 条件があるかチェック
                        strJoken = GetJokenSqlSub1Table(idx_Sub1Table, .Cells(colSub1TableNameAs.Name).Value, .Cells(colSub1LinkCode.Name).Value, arrJokenName, arrJokenTypeKbn, intJokenCount, bolViewColumn)

                        ' 条件がない場合
                        If Trim(strJoken) = "" Then
                            ' GetJokenSqlSub1Table was called above only to learn whether this
                            ' table has conditions; with none, the table is joined directly just
                            ' as for rdbDatabase2.
                            If .Cells(colSub1LinkCode.Name).Value = "1" Then
                                If .Cells(colSub1TableName.Name).Value <> .Cells(colSub1TableNameAs.Name).Value Then
                                    strSql &= " LEFT JOIN " & .Cells(colSub1TableName.Name).Value & " AS " & .Cells(colSub1TableNameAs.Name).Value & vbCrLf
                                Else
                                    strSql &= " LEFT JOIN " & .Cells(colSub1TableName.Name).Value & vbCrLf
                                End If
                            Else
                                If .Cells(colSub1TableName.Name).Value <> .Cells(colSub1TableNameAs.Name).Value Then
                                    strSql &= " INNER JOIN " & .Cells(colSub1TableName.Name).Value & " AS " & .Cells(colSub1TableNameAs.Name).Value & vbCrLf
                                Else
                                    strSql &= " INNER JOIN " & .Cells(colSub1TableName.Name).Value & vbCrLf
                                End If
                            End If

                        Else
                            If .Cells(colSub1LinkCode.Name).Value = "1" Then
                                ' With conditions the table becomes a filtered subquery; WHERE 1=1
                                ' gives the condition text a clause to attach to, in the same form
                                ' as the outer query.
                                strSql &= " LEFT JOIN (SELECT * FROM " & .Cells(colSub1TableName.Name).Value & " WHERE 1=1" & vbCrLf
                            Else
                                strSql &= " INNER JOIN (SELECT * FROM " & .Cells(colSub1TableName.Name).Value & " WHERE 1=1" & vbCrLf
                            End If

                            ' The text built once above is reused rather than calling
                            ' GetJokenSqlSub1Table a second time.
                            strSql &= strJoken

                            ' A derived table needs a name, so the table name itself serves as
                            ' alias when no separate alias is set.
                            If .Cells(colSub1TableName.Name).Value <> .Cells(colSub1TableNameAs.Name).Value Then
                                strSql &= " ) AS " & .Cells(colSub1TableNameAs.Name).Value & vbCrLf
                            Else
                                strSql &= " ) AS " & .Cells(colSub1TableName.Name).Value & vbCrLf
                            End If

                        End If
                    End If

                    ' 結合条件
                    c = 0
                    ' i is reused as the entry-row counter because the output count is no longer
                    ' needed; c counts keys written so the first becomes ON and the rest AND.
                    For i = 0 To idx_Sub1Table
                        ' Entries with an empty link key take no part in the join.
                        If arrSub1InputData(i, colSub1LinkKey.Index) = "" Then
                        Else
                            ' The link key is a 1-based row number in grdMainTable; a number past
                            ' the last row stops the build with a message and returns False,
                            ' leaving strSql partly built.
                            If grdMainTable.Rows.Count < arrSub1InputData(i, colSub1LinkKey.Index) Then
                                MsgBox("サブテーブル1（" & .Cells(colSub1TableNameAs.Name).Value & "）の結合キーに誤りがあります。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                                Return False
                            Else
                                If c = 0 Then
                                    ' Example: key "3" takes row 2 of grdMainTable, giving ON
                                    ' Main.<that row's name> = alias.<this entry's name>.
                                    strSql &= " ON " & cboMainTable.Text & "." & _
                                               grdMainTable.Rows(CInt(arrSub1InputData(i, colSub1LinkKey.Index)) - 1).Cells(colMainName.Name).Value & " = " & _
                                               .Cells(colSub1TableNameAs.Name).Value & "." & _
                                               arrSub1InputData(i, colSub1Name.Index) & vbCrLf
                                Else
                                    strSql &= " AND " & cboMainTable.Text & "." & _
                                               grdMainTable.Rows(CInt(arrSub1InputData(i, colSub1LinkKey.Index)) - 1).Cells(colMainName.Name).Value & " = " & _
                                               .Cells(colSub1TableNameAs.Name).Value & "." & _
                                               arrSub1InputData(i, colSub1Name.Index) & vbCrLf
                                End If
                                c += 1
                            End If
                        End If
                    Next

                    ' 条件項目
                    If rdbDatabase2.Checked Then
                        ' For rdbDatabase2 this text lands after the ON lines and before any
                        ' closing parenthesis, so it becomes part of this join's ON clause.
                        strSql &= GetJokenSqlSub1Table(idx_Sub1Table, .Cells(colSub1TableNameAs.Name).Value, .Cells(colSub1LinkCode.Name).Value, arrJokenName, arrJokenTypeKbn, intJokenCount, bolViewColumn)
                    End If

                    ' Closes the parenthesis opened in FROM after every join except the very last,
                    ' so the opening and closing counts match.
                    j += 1
                    If (grdSub1List.RowCount + grdSub2List.RowCount) >= 2 Then
                        If j < (grdSub1List.RowCount + grdSub2List.RowCount) Then
                            strSql &= " )" & vbCrLf
                        End If
                    End If
                End With
            Next

            ' サブテーブル２
            For r = 0 To grdSub2List.RowCount - 1

                With grdSub2List.Rows(r)

                    ' 結合元のサブテーブル１の入力データを取得
                    i = GetSub1ListIndex(.Cells(colSub2Sub1TableNameAs.Name).Value)

                    idx_Sub1Table = grdSub1List.Rows(i).Cells(colSub1MaxArrIndex.Name).Value
                    ReDim arrSub1InputData(idx_Sub1Table, grdSub1Table.ColumnCount - 1)
                    arrSub1InputData = grdSub1List.Rows(i).Cells(colSub1InputData.Name).Value

                    ' From here on idx_Sub1Table holds this sub table 2's own upper row bound,
                    ' which the join-key loop and GetJokenSqlSub2Table receive.
                    idx_Sub1Table = .Cells(colSub2MaxArrIndex.Name).Value

                    ' 入力データ格納変数の変数サイズをデータグリッドのサイズに合わせる
                    ReDim arrSub2InputData(idx_Sub1Table, grdSub2Table.ColumnCount - 1)

                    arrSub2InputData = .Cells(colSub2InputData.Name).Value

                    ' INNER or LEFT JOIN
                    If rdbDatabase2.Checked Then
                        ' Same LEFT/INNER choice, alias rule and derived-table form as for sub
                        ' table 1.
                        If .Cells(colSub2LinkCode.Name).Value = "1" Then
                            If .Cells(colSub2TableName.Name).Value <> .Cells(colSub2TableNameAs.Name).Value Then
                                strSql &= " LEFT JOIN " & .Cells(colSub2TableName.Name).Value & " AS " & .Cells(colSub2TableNameAs.Name).Value & vbCrLf
                            Else
                                strSql &= " LEFT JOIN " & .Cells(colSub2TableName.Name).Value & vbCrLf
                            End If
                        Else
                            If .Cells(colSub2TableName.Name).Value <> .Cells(colSub2TableNameAs.Name).Value Then
                                strSql &= " INNER JOIN " & .Cells(colSub2TableName.Name).Value & " AS " & .Cells(colSub2TableNameAs.Name).Value & vbCrLf
                            Else
                                strSql &= " INNER JOIN " & .Cells(colSub2TableName.Name).Value & vbCrLf
                            End If
                        End If
                    Else
                        ' 条件があるかチェック
                        strJoken = GetJokenSqlSub2Table(idx_Sub1Table, .Cells(colSub2TableNameAs.Name).Value, .Cells(colSub2LinkCode.Name).Value, arrJokenName, arrJokenTypeKbn, intJokenCount, bolViewColumn)

                        ' 条件がない場合
                        If Trim(strJoken) = "" Then
                            If .Cells(colSub2LinkCode.Name).Value = "1" Then
                                If .Cells(colSub2TableName.Name).Value <> .Cells(colSub2TableNameAs.Name).Value Then
                                    strSql &= " LEFT JOIN " & .Cells(colSub2TableName.Name).Value & " AS " & .Cells(colSub2TableNameAs.Name).Value & vbCrLf
                                Else
                                    strSql &= " LEFT JOIN " & .Cells(colSub2TableName.Name).Value & vbCrLf
                                End If
                            Else
                                If .Cells(colSub2TableName.Name).Value <> .Cells(colSub2TableNameAs.Name).Value Then
                                    strSql &= " INNER JOIN " & .Cells(colSub2TableName.Name).Value & " AS " & .Cells(colSub2TableNameAs.Name).Value & vbCrLf
                                Else
                                    strSql &= " INNER JOIN " & .Cells(colSub2TableName.Name).Value & vbCrLf
                                End If
                            End If

                        Else
                            If .Cells(colSub2LinkCode.Name).Value = "1" Then
                                strSql &= " LEFT JOIN (SELECT * FROM " & .Cells(colSub2TableName.Name).Value & " WHERE 1=1" & vbCrLf
                            Else
                                strSql &= " INNER JOIN (SELECT * FROM " & .Cells(colSub2TableName.Name).Value & " WHERE 1=1" & vbCrLf
                            End If

                            strSql &= strJoken

                            If .Cells(colSub2TableName.Name).Value <> .Cells(colSub2TableNameAs.Name).Value Then
                                strSql &= " ) AS " & .Cells(colSub2TableNameAs.Name).Value & vbCrLf
                            Else
                                strSql &= " ) AS " & .Cells(colSub2TableName.Name).Value & vbCrLf
                            End If

                        End If

                    End If

                    ' 結合条件
                    c = 0
                    For i = 0 To idx_Sub1Table
                        If arrSub2InputData(i, colSub2LinkKey.Index) = "" Then
                        Else
                            ' The key is a 1-based entry row in the parent's array; UBound of its
                            ' first dimension plus 1 is the parent's row count, so a larger key
                            ' means the parent changed after this row was set.
                            If UBound(arrSub1InputData) + 1 < arrSub2InputData(i, colSub2LinkKey.Index) Then
                                MsgBox("サブテーブル2（" & .Cells(colSub2TableNameAs.Name).Value & "）の結合キーに誤りがあります。" & vbCrLf & "サブテーブル1が設定後に変更された可能性があります。" & vbCrLf & "再度、サブテーブル1（" & .Cells(colSub2Sub1TableNameAs.Name).Value & "）を表示して更新しなおしてください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                                Return False
                            Else
                                If c = 0 Then
                                    ' Example: key "2" reads the name in row 1 of the parent's
                                    ' array, giving ON parentAlias.thatName = thisAlias.thisName.
                                    strSql &= " ON " & .Cells(colSub2Sub1TableNameAs.Name).Value & "." & arrSub1InputData(CInt(arrSub2InputData(i, colSub2LinkKey.Index)) - 1, colSub1Name.Index) & " = " & _
                                               .Cells(colSub2TableNameAs.Name).Value & "." & arrSub2InputData(i, colSub2Name.Index) & vbCrLf
                                Else
                                    strSql &= " AND " & .Cells(colSub2Sub1TableNameAs.Name).Value & "." & arrSub1InputData(CInt(arrSub2InputData(i, colSub2LinkKey.Index)) - 1, colSub1Name.Index) & " = " & _
                                               .Cells(colSub2TableNameAs.Name).Value & "." & arrSub2InputData(i, colSub2Name.Index) & vbCrLf
                                End If
                                c += 1
                            End If
                        End If
                    Next

                    ' 条件項目
                    If rdbDatabase2.Checked Then
                        ' As for sub table 1, rdbDatabase2 puts the condition text into this
                        ' join's ON clause.
                        strSql &= GetJokenSqlSub2Table(idx_Sub1Table, .Cells(colSub2TableNameAs.Name).Value, .Cells(colSub2LinkCode.Name).Value, arrJokenName, arrJokenTypeKbn, intJokenCount, bolViewColumn)
                    End If

                    ' j is shared with the sub table 1 loop, so only the last join overall, not
                    ' the last in each list, goes without a closing parenthesis.
                    j += 1
                    If (grdSub1List.RowCount + grdSub2List.RowCount) >= 2 Then
                        If j < (grdSub1List.RowCount + grdSub2List.RowCount) Then
                            strSql &= " )" & vbCrLf
                        End If
                    End If
                End With

            Next

        ElseIf bolQuotation = rdbDatabase4.Checked Then
            ' Accessの場合

            strSql &= " FROM [" & cboMainTable.Text & "]" & vbCrLf
        End If

        ' -------------------
        ' ▼条件項目(WHERE)
        strSql &= " WHERE 1=1" & vbCrLf

        ' Oracleの場合
        If rdbDatabase1.Checked Then
            ' サブテーブル１
            For r = 0 To grdSub1List.RowCount - 1
                ' Oracle has no JOIN clauses, so the join keys are checked again here and written
                ' as WHERE conditions, followed by each table's filter conditions.
                With grdSub1List.Rows(r)
                    idx_Sub1Table = .Cells(colSub1MaxArrIndex.Name).Value

                    ' 入力データ格納変数の変数サイズをデータグリッドのサイズに合わせる
                    ReDim arrSub1InputData(idx_Sub1Table, grdSub1Table.ColumnCount - 1)
                    arrSub1InputData = .Cells(colSub1InputData.Name).Value

                    ' 結合条件
                    For i = 0 To idx_Sub1Table
                        If arrSub1InputData(i, colSub1LinkKey.Index) = "" Then
                        Else
                            ' Same 1-based row check against grdMainTable as in the JOIN branch.
                            If grdMainTable.Rows.Count < arrSub1InputData(i, colSub1LinkKey.Index) Then
                                MsgBox("サブテーブル1（" & .Cells(colSub1TableNameAs.Name).Value & "）の結合キーに誤りがあります。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                                Return False
                            Else
                                ' LinkCode "1" appends (+) to the sub table column, Oracle's
                                ' outer-join marker. Example: AND Main.k = S1.k(+) keeps main rows
                                ' that have no match.
                                If .Cells(colSub1LinkCode.Name).Value = "1" Then
                                    strSql &= " AND " & cboMainTable.Text & "." & _
                                              grdMainTable.Rows(CInt(arrSub1InputData(i, colSub1LinkKey.Index)) - 1).Cells(colMainName.Name).Value & " = " & _
                                              .Cells(colSub1TableNameAs.Name).Value & "." & _
                                              arrSub1InputData(i, colSub1Name.Index) & "(+)" & vbCrLf
                                Else
                                    strSql &= " AND " & cboMainTable.Text & "." & _
                                              grdMainTable.Rows(CInt(arrSub1InputData(i, colSub1LinkKey.Index)) - 1).Cells(colMainName.Name).Value & " = " & _
                                              .Cells(colSub1TableNameAs.Name).Value & "." & _
                                              arrSub1InputData(i, colSub1Name.Index) & vbCrLf
                                End If

                            End If
                        End If
                    Next

                    ' 条件項目
                    strSql &= GetJokenSqlSub1Table(idx_Sub1Table, .Cells(colSub1TableNameAs.Name).Value, .Cells(colSub1LinkCode.Name).Value, arrJokenName, arrJokenTypeKbn, intJokenCount, bolViewColumn)

                End With
            Next

            ' サブテーブル２
            For r = 0 To grdSub2List.RowCount - 1

                With grdSub2List.Rows(r)
                    ' 結合元のサブテーブル１の入力データを取得
                    i = GetSub1ListIndex(.Cells(colSub2Sub1TableNameAs.Name).Value)

                    ' Loads the parent sub table 1 array so this row's link keys can be resolved,
                    ' then switches idx_Sub1Table to this row's own bound.
                    idx_Sub1Table = grdSub1List.Rows(i).Cells(colSub1MaxArrIndex.Name).Value
                    ReDim arrSub1InputData(idx_Sub1Table, grdSub1Table.ColumnCount - 1)
                    arrSub1InputData = grdSub1List.Rows(i).Cells(colSub1InputData.Name).Value

                    idx_Sub1Table = .Cells(colSub2MaxArrIndex.Name).Value
                    ReDim arrSub2InputData(idx_Sub1Table, grdSub2Table.ColumnCount - 1)
                    arrSub2InputData = .Cells(colSub2InputData.Name).Value

                    ' 結合条件
                    For i = 0 To idx_Sub1Table
                        If arrSub2InputData(i, colSub2LinkKey.Index) = "" Then
                        Else
                            ' Same 1-based range check against the parent's row count as in the
                            ' JOIN branch.
                            If UBound(arrSub1InputData) + 1 < arrSub2InputData(i, colSub2LinkKey.Index) Then
                                MsgBox("サブテーブル2（" & .Cells(colSub2TableNameAs.Name).Value & "）の結合キーに誤りがあります。" & vbCrLf & "サブテーブル1が設定後に変更された可能性があります。" & vbCrLf & "再度、サブテーブル1（" & .Cells(colSub2Sub1TableNameAs.Name).Value & "）を表示して更新しなおしてください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                                Return False
                            Else
                                If .Cells(colSub2LinkCode.Name).Value = "1" Then
                                    ' The outer-join marker goes on the sub table 2 side, so
                                    ' parent rows without a match are kept.
                                    strSql &= " AND " & .Cells(colSub2Sub1TableNameAs.Name).Value & "." & arrSub1InputData(CInt(arrSub2InputData(i, colSub2LinkKey.Index)) - 1, colSub1Name.Index) & " = " & _
                                        .Cells(colSub2TableNameAs.Name).Value & "." & arrSub2InputData(i, colSub2Name.Index) & "(+)" & vbCrLf
                                Else
                                    strSql &= " AND " & .Cells(colSub2Sub1TableNameAs.Name).Value & "." & arrSub1InputData(CInt(arrSub2InputData(i, colSub2LinkKey.Index)) - 1, colSub1Name.Index) & " = " & _
                                              .Cells(colSub2TableNameAs.Name).Value & "." & arrSub2InputData(i, colSub2Name.Index) & vbCrLf
                                End If
                            End If
                        End If
                    Next

                    ' 条件項目
                    strSql &= GetJokenSqlSub2Table(idx_Sub1Table, .Cells(colSub2TableNameAs.Name).Value, .Cells(colSub2LinkCode.Name).Value, arrJokenName, arrJokenTypeKbn, intJokenCount, bolViewColumn)
                End With
            Next

        End If

        ' メインテーブルの項目
        For r = 0 To grdMainTable.Rows.Count - 1
            ' Main table filters are written for every dialect, with up to three operator/value
            ' pairs per row.
            With grdMainTable.Rows(r)

                ' Cleared for each row; every condition below sets both markers again before it
                ' uses them.
                strM1Op = ""
                strM1Val = ""
                strBeforeSignpost = ""
                strAfterSignpost = ""

                ' メインテーブルの条件は最大3つまで
                For i = 1 To 3
                    ' Maps the loop values 1 to 3 onto the cell names of the first, second and
                    ' third pair.
                    Select Case i - 1
                        Case 0
                            strM1Op = colMainJokenMark1.Name
                            strM1Val = colMainJokenValue1.Name
                        Case 1
                            strM1Op = colMainJokenMark2.Name
                            strM1Val = colMainJokenValue2.Name
                        Case 2
                            strM1Op = colMainJokenMark3.Name
                            strM1Val = colMainJokenValue3.Name
                    End Select

                    ' A pair counts when either its operator or its value is filled in; the
                    ' operator is written exactly as entered, between the column and the value.
                    If .Cells(strM1Op).Value <> "" Or .Cells(strM1Val).Value <> "" Then
                        ' 型が日付型なら値の前後に日付指定を付ける
                        If .Cells(colMainTypeKbn.Name).Value = STR_TYPEKBN_DATE Then
                            ' Date values: Oracle wraps the value in to_date(' ... ','YYYY-MM-DD
                            ' HH24:MI:SS'), SQL Server in single quotes, and Excel and Access
                            ' wrap it in #.
                            bolQuotation = True
                            ' Because bolQuotation is True, the first checked radio button decides
                            ' the date wrapping; if none is checked, both markers stay empty.
                            If bolQuotation = rdbDatabase1.Checked Then
                                strBeforeSignpost = "to_date('"
                                strAfterSignpost = "','YYYY-MM-DD HH24:MI:SS')"
                            ElseIf bolQuotation = rdbDatabase2.Checked Then
                                strBeforeSignpost = "'"
                                strAfterSignpost = "'"
                            ElseIf bolQuotation = rdbDatabase3.Checked OrElse bolQuotation = rdbDatabase4.Checked Then
                                strBeforeSignpost = "#"
                                strAfterSignpost = "#"
                            End If
                        Else
                            ' National character types get an N prefix; the code adds no quotes
                            ' itself, so a value entered as 'abc' becomes N'abc'.
                            If .Cells(colMainType.Name).Value = "NCHAR" Or _
                                .Cells(colMainType.Name).Value = "NVARCHAR" Or _
                                .Cells(colMainType.Name).Value = "NVARCHAR2" Then
                                strBeforeSignpost = "N"
                                strAfterSignpost = ""
                            Else
                                ' Other types use the value exactly as typed, quotes included if
                                ' the user entered them.
                                strBeforeSignpost = ""
                                strAfterSignpost = ""
                            End If
                        End If
                        ' A comma means several alternatives joined with OR inside one bracketed
                        ' group. Example: operator = and value 1,2 give AND (Main.col = 1 OR
                        ' Main.col = 2 ).
                        If InStr(.Cells(strM1Val).Value, ",") <> 0 Then
                            ' 項目が複数ある場合
                            strValSplit = .Cells(strM1Val).Value.ToString().Split(",")

                            ' j now counts alternatives written; it decides between AND ( and OR
                            ' and whether a closing parenthesis is needed.
                            j = 0

                            For Each strVal In strValSplit
                                ' VB's And binds tighter than Or: with bolViewColumn False every
                                ' part is written, and with it True only parts containing neither
                                ' [ nor ] are written.
                                If Not bolViewColumn Or bolViewColumn And InStr(strVal, "[") = 0 And InStr(strVal, "]") = 0 Then
                                    If rdbDatabase4.Checked = False Then
                                        If j = 0 Then
                                            ' [ becomes para[, giving a bracketed name the same
                                            ' placeholder form that is stored in arrJokenName.
                                            strSql &= " AND (" & cboMainTable.Text & "." & .Cells(colMainName.Name).Value & " " & .Cells(strM1Op).Value & " " & strBeforeSignpost & Replace(strVal, "[", "para[") & strAfterSignpost & vbCrLf
                                        Else
                                            strSql &= " OR " & cboMainTable.Text & "." & .Cells(colMainName.Name).Value & " " & .Cells(strM1Op).Value & " " & strBeforeSignpost & Replace(strVal, "[", "para[") & strAfterSignpost & vbCrLf
                                        End If
                                    Else
                                        If j = 0 Then
                                            strSql &= " AND (" & .Cells(colMainName.Name).Value & " " & .Cells(strM1Op).Value & " " & strBeforeSignpost & Replace(strVal, "[", "para[") & strAfterSignpost & vbCrLf
                                        Else
                                            strSql &= " OR " & .Cells(colMainName.Name).Value & " " & .Cells(strM1Op).Value & " " & strBeforeSignpost & Replace(strVal, "[", "para[") & strAfterSignpost & vbCrLf
                                        End If
                                    End If

                                    j += 1
                                End If

                                ' A part containing both brackets is recorded as a parameter
                                ' whatever bolViewColumn is; intJokenCount is both the count and
                                ' the next free index, so each ReDim Preserve grows the arrays by
                                ' one.
                                If InStr(strVal, "[") <> 0 And InStr(strVal, "]") <> 0 Then
                                    ReDim Preserve arrJokenName(intJokenCount)
                                    ReDim Preserve arrJokenTypeKbn(intJokenCount)
                                    ' Single quotes are stripped before the para[ rewrite.
                                    ' Example: '[Code]' is stored as para[Code].
                                    arrJokenName(intJokenCount) = Replace(Replace(strVal, "'", ""), "[", "para[")
                                    arrJokenTypeKbn(intJokenCount) = .Cells(colMainTypeKbn.Name).Value
                                    intJokenCount += 1
                                End If
                            Next

                            ' If every part was skipped, no AND ( was written, so no closing
                            ' parenthesis is written either.
                            If j >= 1 Then
                                strSql &= " )" & vbCrLf
                            End If
                        Else
                            ' 項目が単一の場合
                            If Not bolViewColumn Or bolViewColumn And InStr(.Cells(strM1Val).Value, "[") = 0 And InStr(.Cells(strM1Val).Value, "]") = 0 Then
                                ' Same bolViewColumn filter as for split values; the column is
                                ' left unqualified only when rdbDatabase4 is checked.
                                If rdbDatabase4.Checked = False Then
                                    strSql &= " AND " & cboMainTable.Text & "." & .Cells(colMainName.Name).Value & " " & .Cells(strM1Op).Value & " " & strBeforeSignpost & Replace(.Cells(strM1Val).Value, "[", "para[") & strAfterSignpost & vbCrLf
                                Else
                                    strSql &= " AND " & .Cells(colMainName.Name).Value & " " & .Cells(strM1Op).Value & " " & strBeforeSignpost & Replace(.Cells(strM1Val).Value, "[", "para[") & strAfterSignpost & vbCrLf
                                End If
                            End If
                            ' Recorded whenever the value contains both brackets, whether or not
                            ' the condition itself was written above.
                            If InStr(.Cells(strM1Val).Value, "[") <> 0 And InStr(.Cells(strM1Val).Value, "]") <> 0 Then
                                ReDim Preserve arrJokenName(intJokenCount)
                                ReDim Preserve arrJokenTypeKbn(intJokenCount)
                                ' Here % wrappers around the brackets are removed as well.
                                ' Example: '%[Name]%' loses its quotes to become %[Name]%, then
                                ' [Name], and finally para[Name].
                                arrJokenName(intJokenCount) = Replace(Replace(Replace(Replace(.Cells(strM1Val).Value, "'", ""), "%[", "["), "]%", "]"), "[", "para[")
                                arrJokenTypeKbn(intJokenCount) = .Cells(colMainTypeKbn.Name).Value
                                intJokenCount += 1
                            End If
                        End If
                    End If
                Next
            End With
        Next

        ' --------------------
        ' ▼並び順(ORDER BY)
        i = 0

        Dim arrSortOrder() As String                                                ' ソート順項目用
        Dim arrSortItem() As String
        ' ※何をしているか？
        ' 「ソート順」と「入力順」を「-」でつないだ文字をソートキーとし、
        ' Array.Sortでソート順項目をソートキー順に並べ替えている。

        ' メインテーブル
        For r = 0 To grdMainTable.Rows.Count - 1
            With grdMainTable.Rows(r)
                ' Only rows with a sort number take part. Example: sort numbers 2, 1, 2 entered in
                ' that order give keys 002-000, 001-001 and 002-002, so the items sort as second,
                ' first, third.
                If .Cells(colMainSortNo.Name).Value <> "" Then
                    ' Both arrays grow together, so key i and item i stay paired for Array.Sort.
                    ReDim Preserve arrSortOrder(i)
                    ReDim Preserve arrSortItem(i)

                    ' 3桁の連番を付与し、ソート順の並を調整する
                    arrSortOrder(i) = Format(CType(.Cells(colMainSortNo.Name).Value, Integer), "000") & "-" & Format(i, "000")

                    ' When rdbDatabase4 is checked the main column is left unqualified, as in
                    ' SELECT and WHERE.
                    If Not rdbDatabase4.Checked Then
                        ' "1" sorts ascending; any other value adds DESC.
                        If .Cells(colMainSort.Name).Value = "1" Then
                            arrSortItem(i) = cboMainTable.Text & "." & .Cells(colMainName.Name).Value
                        Else
                            arrSortItem(i) = cboMainTable.Text & "." & .Cells(colMainName.Name).Value & " DESC"
                        End If
                    Else
                        If .Cells(colMainSort.Name).Value = "1" Then
                            arrSortItem(i) = .Cells(colMainName.Name).Value
                        Else
                            arrSortItem(i) = .Cells(colMainName.Name).Value & " DESC"
                        End If
                    End If

                    i += 1
                End If
            End With
        Next

        ' サブテーブル１
        For r = 0 To grdSub1List.RowCount - 1
            With grdSub1List.Rows(r)
                idx_Sub1Table = .Cells(colSub1MaxArrIndex.Name).Value

                ' 入力データ格納変数の変数サイズをデータグリッドのサイズに合わせる
                ReDim arrSub1InputData(idx_Sub1Table, grdSub1Table.ColumnCount - 1)
                arrSub1InputData = .Cells(colSub1InputData.Name).Value

                ' 出力するデータにフィルタをかける
                For c = 0 To idx_Sub1Table

                    ' データがソート項目の場合
                    If arrSub1InputData(c, colSub1SortNo.Index) <> "" Then
                        ' Sub table entries are numbered after the main rows, so on equal sort
                        ' numbers main columns come first, then sub table 1, then sub table 2,
                        ' each in entry order.
                        ReDim Preserve arrSortOrder(i)
                        ReDim Preserve arrSortItem(i)

                        ' 3桁の連番を付与し、ソート順の並を調整する
                        arrSortOrder(i) = Format(CType(arrSub1InputData(c, colSub1SortNo.Index), Integer), "000") & "-" & Format(i, "000")

                        If arrSub1InputData(c, colSub1Sort.Index) = "1" Then
                            arrSortItem(i) = .Cells(colSub1TableNameAs.Name).Value & "." & arrSub1InputData(c, colSub1Name.Index)
                        Else
                            arrSortItem(i) = .Cells(colSub1TableNameAs.Name).Value & "." & arrSub1InputData(c, colSub1Name.Index) & " DESC"
                        End If
                        i += 1
                    End If
                Next
            End With
        Next

        ' サブテーブル２
        For r = 0 To grdSub2List.RowCount - 1
            With grdSub2List.Rows(r)
                idx_Sub1Table = .Cells(colSub2MaxArrIndex.Name).Value

                ' 入力データ格納変数の変数サイズをデータグリッドのサイズに合わせる
                ReDim arrSub2InputData(idx_Sub1Table, grdSub2Table.ColumnCount - 1)
                arrSub2InputData = .Cells(colSub2InputData.Name).Value

                ' 出力するデータにフィルタをかける
                For c = 0 To idx_Sub1Table

                    ' データがソート項目の場合
                    If arrSub2InputData(c, colSub2SortNo.Index) <> "" Then

                        ReDim Preserve arrSortOrder(i)
                        ReDim Preserve arrSortItem(i)

                        ' 3桁の連番を付与し、ソート順の並を調整する
                        arrSortOrder(i) = Format(CType(arrSub2InputData(c, colSub2SortNo.Index), Integer), "000") & "-" & Format(i, "000")

                        If arrSub2InputData(c, colSub2Sort.Index) = "1" Then
                            arrSortItem(i) = .Cells(colSub2TableNameAs.Name).Value & "." & arrSub2InputData(c, colSub2Name.Index)
                        Else
                            arrSortItem(i) = .Cells(colSub2TableNameAs.Name).Value & "." & arrSub2InputData(c, colSub2Name.Index) & " DESC"
                        End If
                        i += 1
                    End If
                Next
            End With
        Next

        ' With no sort entries the arrays were never allocated, so ORDER BY is skipped entirely.
        If i <> 0 Then

            ' ソート順に項目配置
            Array.Sort(arrSortOrder, arrSortItem)

            ' ORDER BY句の作成
            For r = 0 To UBound(arrSortOrder)
                ' The first sorted item opens ORDER BY and the rest follow after commas.
                If r = 0 Then
                    strSql &= " ORDER BY " & arrSortItem(r) & vbCrLf
                Else
                    strSql &= "         ," & arrSortItem(r) & vbCrLf
                End If
            Next
        End If

        ' strSql now holds the full statement appended to whatever the caller passed in, and the
        ' parameter arrays hold every placeholder found in the main table conditions.
        Return True

    End Function
End Class
