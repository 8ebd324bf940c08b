Option Explicit On

Partial Public Class EXRMT010Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the extra WHERE conditions for the first sub-query table from the rows of
    ''' arrSub1InputData, and collects the bracketed parameter names found in them. Each row from 0
    ''' to intMaxArrIndex has three condition slots, each an operator column and a value column. A
    ''' slot with either one filled becomes one " AND alias.column op value" line, or an " AND ( ...
    ''' OR ... )" group when the value holds commas. The value is wrapped according to the selected
    ''' database radio button and the column type, and "[" is rewritten to "para[". Parameter names
    ''' and their type codes are appended to the ByRef arrays at index intJokenCount, which is
    ''' shared with GetJokenSqlSub2Table so that both calls add to one list.
    ''' </summary>
    Private Function GetJokenSqlSub1Table(ByVal intMaxArrIndex As Integer, _
                                          ByVal strSub1TableNameAs As String, _
                                          ByVal strSub1LinkCode As String, _
                                          ByRef arrJokenName() As String, _
                                          ByRef arrJokenTypeKbn() As String, _
                                          ByRef intJokenCount As Integer, _
                                          ByVal bolViewColumn As Boolean) As String
        Dim strSQL As String = String.Empty
        Dim intArrIndex As Integer
        Dim intMarkStartIndex As Integer 'マークが設定されたセル列のインデックスを格納します。
        Dim intValueStartIndex As Integer        '値が設定されたセル列のインデックスを格納します。
        Dim strStartDateStartBrackets As String  '開始日の始まり囲い文字を格納します。
        Dim strStartDateEndBrackets As String    '開始日の終わり囲い文字を格納します。
        Dim intInitJokenCount As Integer         '条件設定欄のループ変数です。
        Dim intSetCount As Integer               '副問い合わせの複数条件の件数をカウントします。
        Dim strMarkOuterJoin As String           '外部結合時のマークを格納します。
        Dim strValue As String                   '副問い合わせの値を格納します。
        Dim arrSetValue() As String = Nothing    '複数条件の値を1つずつ指定します。

        '外部結合の場合
        If rdbDatabase1.Checked And strSub1LinkCode = "1" Then
            ' The (+) marker goes right after the column name in every predicate, so with the
            ' first database choice and link code "1" each condition takes the form T.COL(+) = 5.
            ' Any other link code or database leaves it empty.
            strMarkOuterJoin = "(+)"
        Else
            strMarkOuterJoin = ""
        End If

        'シート数分のループ開始
        For intArrIndex = 0 To intMaxArrIndex
            ' Reset for each row. The slot loop below always sets both column indexes, and for
            ' non-date types it also sets both wrappers before they are used.
            intMarkStartIndex = 0
            intValueStartIndex = 0
            strStartDateStartBrackets = ""
            strStartDateEndBrackets = ""

            '条件欄の数分繰り返し
            For intInitJokenCount = 1 To 3

                '1つ目の場合
                Select Case intInitJokenCount
                    Case 1
                        ' Slots 1 to 3 map to fixed grid column pairs, and arrSub1InputData is
                        ' indexed by these grid column indexes, so the array's second dimension
                        ' must follow the grid's column order.
                        intMarkStartIndex = colSub1JokenMark1.Index
                        intValueStartIndex = colSub1JokenValue1.Index

                        '2つ目の場合
                    Case 2
                        intMarkStartIndex = colSub1JokenMark2.Index
                        intValueStartIndex = colSub1JokenValue2.Index

                        '3つ目の場合
                    Case 3
                        intMarkStartIndex = colSub1JokenMark3.Index
                        intValueStartIndex = colSub1JokenValue3.Index
                End Select

                '条件値が入力されている場合
                If arrSub1InputData(intArrIndex, intMarkStartIndex) <> "" Or 
                   arrSub1InputData(intArrIndex, intValueStartIndex) <> "" Then

                    '副問い合わせ1のデータ型が「時刻型」の場合
                    If arrSub1InputData(intArrIndex, colSub1TypeKbn.Index) = STR_TYPEKBN_DATE Then

                        ' Select Case True runs the first branch whose radio button is checked.
                        ' The value is placed between the two wrappers exactly as typed, so for
                        ' the first choice it must already be in YYYY-MM-DD HH24:MI:SS form. The
                        ' second choice wraps it in single quotes and the third in # marks.
                        Select Case True
                            '「データベース」が「Oracle」の場合
                            Case rdbDatabase1.Checked
                                strStartDateStartBrackets = "to_date('"
                                strStartDateEndBrackets = "','YYYY-MM-DD HH24:MI:SS')"
                            Case rdbDatabase2.Checked
                                strStartDateStartBrackets = "'"
                                strStartDateEndBrackets = "'"
                            Case rdbDatabase3.Checked
                                strStartDateStartBrackets = "#"
                                strStartDateEndBrackets = "#"
                        End Select
                    Else

                        '副問い合わせ1の型が文字列型の場合
                        If arrSub1InputData(intArrIndex, colSub1Type.Index) = "NCHAR" Or
                         arrSub1InputData(intArrIndex, colSub1Type.Index) = "NVARCHAR" Or
                         arrSub1InputData(intArrIndex, colSub1Type.Index) = "NVARCHAR2" Then
                            ' N is placed directly before the value text, so the value must carry
                            ' its own quotes: 'abc' becomes N'abc'. Other non-date types get no
                            ' wrapping at all, so string literals need their quotes typed into the
                            ' value.
                            strStartDateStartBrackets = "N"
                            strStartDateEndBrackets = ""
                        Else
                            strStartDateStartBrackets = ""
                            strStartDateEndBrackets = ""
                        End If
                    End If

                    '副問い合わせ1の値にカンマが含まれる場合
                    If InStr(arrSub1InputData(intArrIndex, intValueStartIndex), ",") <> 0 Then
                        ' Example: with alias T, column COL, operator = and value 'A','B', this
                        ' writes " AND (T.COL = 'A'" and then " OR T.COL = 'B'", each ending in
                        ' CRLF, and the group is closed below by " )". Every piece gets the same
                        ' operator and wrappers.
                        arrSetValue = arrSub1InputData(intArrIndex, intValueStartIndex).ToString.Split(",")
                        ' intSetCount counts the pieces actually written, not the pieces split, so
                        ' the first written piece opens the group even when earlier pieces were
                        ' skipped.
                        intSetCount = 0

                        '複数の値が設定された文字数の数分繰り返し
                        For Each strValue In arrSetValue

                            '表示される項目を出力する場合
                            If Not bolViewColumn Or (bolViewColumn And _
                                                     InStr(strValue, "[") = 0 And _
                                                     InStr(strValue, "]") = 0) Then

                                '1件目の場合
                                If intSetCount = 0 Then
                                    ' With bolViewColumn true, pieces containing [ or ] are left
                                    ' out of the SQL but are still recorded as parameters below.
                                    strSQL += " AND (" & _
                                              strSub1TableNameAs & "." & _
                                              arrSub1InputData(intArrIndex, colSub1Name.Index) & _
                                              strMarkOuterJoin & " " & _
                                              arrSub1InputData(intArrIndex, intMarkStartIndex) & " " & _
                                              strStartDateStartBrackets & _
                                              Replace(strValue, "[", "para[") & _
                                              strStartDateEndBrackets & _
                                              Chr(13) & Chr(10)

                                    '1件名以降の場合
                                Else
                                    strSQL += " OR " & _
                                              strSub1TableNameAs & "." & _
                                              arrSub1InputData(intArrIndex, colSub1Name.Index) & _
                                              strMarkOuterJoin & " " & _
                                              arrSub1InputData(intArrIndex, intMarkStartIndex) & " " & _
                                              strStartDateStartBrackets & _
                                              Replace(strValue, "[", "para[") & _
                                              strStartDateEndBrackets & _
                                              Chr(13) & Chr(10)
                                End If

                                intSetCount += 1
                            End If

                            '対象の値がパラメータの場合
                            If InStr(strValue, "[") <> 0 And InStr(strValue, "]") <> 0 Then

                                '配列の要素数を追加する
                                ReDim Preserve arrJokenName(intJokenCount)
                                ' ReDim Preserve raises the upper bound to intJokenCount, which
                                ' leaves room for exactly one new entry at that index and keeps
                                ' the earlier ones. It also works when the array is still Nothing.
                                ' Both arrays grow in step, so one index refers to the same
                                ' parameter in each.
                                ReDim Preserve arrJokenTypeKbn(intJokenCount)

                                '条件設定名を指定する
                                arrJokenName(intJokenCount) = Replace(Replace(strValue, "'", ""), "[", "para[")
                                ' Quotes are removed and [ becomes para[, so '[P1]' gives
                                ' para[P1], which matches the text written into the SQL. Nothing
                                ' checks for duplicates, so a name used twice is added twice.
                                arrJokenTypeKbn(intJokenCount) = arrSub1InputData(intArrIndex, colSub1TypeKbn.Index)
                                intJokenCount += 1
                            End If
                        Next

                        '1件目以降の場合
                        If intSetCount >= 1 Then
                            ' Closes only when something opened the group. If bolViewColumn hid
                            ' every piece, no " AND (" was written and no ")" is added, which
                            ' keeps the parentheses balanced.
                            strSQL += " )" & Chr(13) & Chr(10)
                        End If
                    Else

                        '表示される項目を出力する場合
                        If Not bolViewColumn Or (bolViewColumn And _
                                                 InStr(arrSub1InputData(intArrIndex, intValueStartIndex), "[") = 0 And _
                                                 InStr(arrSub1InputData(intArrIndex, intValueStartIndex), "]") = 0) Then
                            ' A single value is written as one line with [ rewritten to para[. For
                            ' example, [P1] with operator = gives " AND T.COL = para[P1]".
                            strSQL += " AND " & _
                                      strSub1TableNameAs & "." & _
                                      arrSub1InputData(intArrIndex, colSub1Name.Index) & _
                                      strMarkOuterJoin & " " & _
                                      arrSub1InputData(intArrIndex, intMarkStartIndex) & " " & _
                                      strStartDateStartBrackets & _
                                      Replace(arrSub1InputData(intArrIndex, intValueStartIndex), "[", "para[") & _
                            strStartDateEndBrackets & Chr(13) & Chr(10)
                        End If

                        '対象の値がパラメータの場合
                        If InStr(arrSub1InputData(intArrIndex, intValueStartIndex), "[") <> 0 And _
                           InStr(arrSub1InputData(intArrIndex, intValueStartIndex), "]") <> 0 Then

                            '配列の要素数を追加する
                            ReDim Preserve arrJokenName(intJokenCount)
                            ReDim Preserve arrJokenTypeKbn(intJokenCount)

                            '副問い合わせのパラメータの場合
                            arrJokenName(intJokenCount) = Replace(Replace(Replace(Replace(arrSub1InputData(intArrIndex, intValueStartIndex), "'", ""), "%[", "["), "]%", "]"), "[", "para[")
                            ' For single values, % next to the brackets is dropped before the para
                            ' prefix is added. '%[P1]%' loses its quotes to become %[P1]%, then %[
                            ' and ]% shrink it to [P1], and the result is para[P1]. The SQL text
                            ' above still keeps '%para[P1]%'.
                            arrJokenTypeKbn(intJokenCount) = arrSub1InputData(intArrIndex, colSub1TypeKbn.Index)
                            intJokenCount += 1
                        End If
                    End If
                End If
            Next
        Next

        ' Returns an empty string when no slot in any row has an operator or value. Every
        ' condition starts with AND and ends with CRLF, so this text needs a preceding condition
        ' to join to.
        Return strSQL
    End Function

    ''' <summary>
    ''' Builds the same kind of text as GetJokenSqlSub1Table, but reads arrSub2InputData and the
    ''' colSub2 grid columns, and uses strSub2LinkCode to decide the outer-join marker. Because
    ''' intJokenCount and both arrays are ByRef, calling this after the first function continues
    ''' where that one stopped: if two parameters were already recorded, the first one found here
    ''' goes to index 2.
    ''' </summary>
    Private Function GetJokenSqlSub2Table(ByVal intMaxArrIndex As Integer, _
                                          ByVal strSub2TableNameAs As String, _
                                          ByVal strSub2LinkCode As String, _
                                          ByRef arrJokenName() As String, _
                                          ByRef arrJokenTypeKbn() As String, _
                                          ByRef intJokenCount As Integer, _
                                          ByVal bolViewColumn As Boolean) As String
        Dim strSQL As String = String.Empty
        Dim intArrIndex As Integer
        Dim intMarkStartIndex As Integer 'マークが設定されたセル列のインデックスを格納します。
        Dim intValueStartIndex As Integer        '値が設定されたセル列のインデックスを格納します。
        Dim strStartDateStartBrackets As String  '開始日の始まり囲い文字を格納します。
        Dim strStartDateEndBrackets As String    '開始日の終わり囲い文字を格納します。
        Dim intInitJokenCount As Integer         '条件設定欄のループ変数です。
        Dim intSetCount As Integer               '副問い合わせの複数条件の件数をカウントします。
        Dim strMarkOuterJoin As String           '外部結合時のマークを格納します。
        Dim strValue As String                   '副問い合わせの値を格納します。
        Dim arrSetValue() As String = Nothing    '複数条件の値を1つずつ指定します。

        '外部結合の場合
        If rdbDatabase1.Checked And strSub2LinkCode = "1" Then
            ' Under the first database choice with link code "1", the marker is added to every
            ' sub-table 2 predicate. Otherwise it is empty.
            strMarkOuterJoin = "(+)"
        Else
            strMarkOuterJoin = ""
        End If

        'シート数分のループ開始
        For intArrIndex = 0 To intMaxArrIndex
            ' Reset for each row of sub-table 2, the same as for sub-table 1.
            intMarkStartIndex = 0
            intValueStartIndex = 0
            strStartDateStartBrackets = ""
            strStartDateEndBrackets = ""

            '条件欄の数分繰り返し
            For intInitJokenCount = 1 To 3

                '1つ目の場合
                Select Case intInitJokenCount
                    Case 1
                        intMarkStartIndex = colSub2JokenMark1.Index
                        intValueStartIndex = colSub2JokenValue1.Index

                        '2つ目の場合
                    Case 2
                        intMarkStartIndex = colSub2JokenMark2.Index
                        intValueStartIndex = colSub2JokenValue2.Index

                        '3つ目の場合
                    Case 3
                        intMarkStartIndex = colSub2JokenMark3.Index
                        intValueStartIndex = colSub2JokenValue3.Index
                End Select

                '条件値が入力されている場合
                If arrSub2InputData(intArrIndex, intMarkStartIndex) <> "" Or
                   arrSub2InputData(intArrIndex, intValueStartIndex) <> "" Then

                    '副問い合わせ2のデータ型が「時刻型」の場合
                    If arrSub2InputData(intArrIndex, colSub2TypeKbn.Index) = STR_TYPEKBN_DATE Then

                        ' Picks the date wrapper from the first checked radio button, using the
                        ' same three forms as sub-table 1.
                        Select Case True
                            '「データベース」が「Oracle」の場合
                            Case rdbDatabase1.Checked
                                strStartDateStartBrackets = "to_date('"
                                strStartDateEndBrackets = "','YYYY-MM-DD HH24:MI:SS')"
                            Case rdbDatabase2.Checked
                                strStartDateStartBrackets = "'"
                                strStartDateEndBrackets = "'"
                            Case rdbDatabase3.Checked
                                strStartDateStartBrackets = "#"
                                strStartDateEndBrackets = "#"
                        End Select
                    Else

                        '副問い合わせ2の型が文字列型の場合
                        If arrSub2InputData(intArrIndex, colSub2Type.Index) = "NCHAR" Or
                         arrSub2InputData(intArrIndex, colSub2Type.Index) = "NVARCHAR" Or
                         arrSub2InputData(intArrIndex, colSub2Type.Index) = "NVARCHAR2" Then
                            ' The N prefix is used only for the three national-character type
                            ' names. Any other type name, including an empty one, gets no wrapper.
                            strStartDateStartBrackets = "N"
                            strStartDateEndBrackets = ""
                        Else
                            strStartDateStartBrackets = ""
                            strStartDateEndBrackets = ""
                        End If
                    End If

                    '副問い合わせ2の値にカンマが含まれる場合
                    If InStr(arrSub2InputData(intArrIndex, intValueStartIndex), ",") <> 0 Then
                        ' Splits on every comma with no trimming, so a space after a comma stays
                        ' in the piece: "'A', 'B'" gives a second piece with a leading space,
                        ' which then sits between the operator and the value.
                        arrSetValue = arrSub2InputData(intArrIndex, intValueStartIndex).ToString.Split(",")
                        intSetCount = 0

                        '複数の値が設定された文字数の数分繰り返し
                        For Each strValue In arrSetValue

                            '表示される項目を出力する場合
                            If Not bolViewColumn Or (bolViewColumn And _
                                                     InStr(strValue, "[") = 0 And _
                                                     InStr(strValue, "]") = 0) Then

                                '1件目の場合
                                If intSetCount = 0 Then
                                    ' The first written piece opens the parenthesised group. Later
                                    ' pieces use OR, so the whole list counts as one AND
                                    ' condition.
                                    strSQL += " AND (" & _
                                              strSub2TableNameAs & "." & _
                                              arrSub2InputData(intArrIndex, colSub2Name.Index) & _
                                              strMarkOuterJoin & " " & _
                                              arrSub2InputData(intArrIndex, intMarkStartIndex) & " " & _
                                              strStartDateStartBrackets & _
                                              Replace(strValue, "[", "para[") & _
                                              strStartDateEndBrackets & _
                                              Chr(13) & Chr(10)

                                    '1件名以降の場合
                                Else
                                    strSQL += " OR " & _
                                              strSub2TableNameAs & "." & _
                                              arrSub2InputData(intArrIndex, colSub2Name.Index) & _
                                              strMarkOuterJoin & " " & _
                                              arrSub2InputData(intArrIndex, intMarkStartIndex) & " " & _
                                              strStartDateStartBrackets & _
                                              Replace(strValue, "[", "para[") & _
                                              strStartDateEndBrackets & _
                                              Chr(13) & Chr(10)
                                End If

                                ' Counted only when written, and this count decides whether the
                                ' next piece opens with AND ( or continues with OR.
                                intSetCount += 1
                            End If

                            '対象の値がパラメータの場合
                            If InStr(strValue, "[") <> 0 And InStr(strValue, "]") <> 0 Then

                                '配列の要素数を追加する
                                ReDim Preserve arrJokenName(intJokenCount)
                                ' A piece is recorded as a parameter only when it holds both [ and
                                ' ], whatever bolViewColumn is.
                                ReDim Preserve arrJokenTypeKbn(intJokenCount)

                                '条件設定名を指定する
                                arrJokenName(intJokenCount) = Replace(Replace(strValue, "'", ""), "[", "para[")
                                arrJokenTypeKbn(intJokenCount) = arrSub2InputData(intArrIndex, colSub2TypeKbn.Index)
                                intJokenCount += 1
                            End If
                        Next

                        '1件目以降の場合
                        If intSetCount >= 1 Then
                            ' The closing parenthesis goes on its own line, after the last OR
                            ' line's CRLF.
                            strSQL += " )" & Chr(13) & Chr(10)
                        End If
                    Else

                        '表示される項目を出力する場合
                        If Not bolViewColumn Or (bolViewColumn And _
                                                 InStr(arrSub2InputData(intArrIndex, intValueStartIndex), "[") = 0 And _
                                                 InStr(arrSub2InputData(intArrIndex, intValueStartIndex), "]") = 0) Then
                            ' A value without commas gives one AND line. When bolViewColumn is
                            ' true and the value holds [ and ], no line is written.
                            strSQL += " AND " & _
                                      strSub2TableNameAs & "." & _
                                      arrSub2InputData(intArrIndex, colSub2Name.Index) & _
                                      strMarkOuterJoin & " " & _
                                      arrSub2InputData(intArrIndex, intMarkStartIndex) & " " & _
                                      strStartDateStartBrackets & _
                                      Replace(arrSub2InputData(intArrIndex, intValueStartIndex), "[", "para[") & _
                                      strStartDateEndBrackets & Chr(13) & Chr(10)
                        End If

                        '対象の値がパラメータの場合
                        If InStr(arrSub2InputData(intArrIndex, intValueStartIndex), "[") <> 0 And _
                           InStr(arrSub2InputData(intArrIndex, intValueStartIndex), "]") <> 0 Then

                            '配列の要素数を追加する
                            ReDim Preserve arrJokenName(intJokenCount)
                            ' The index written here equals the count before the increment, so
                            ' after the call intJokenCount is the number of entries in each array.
                            ReDim Preserve arrJokenTypeKbn(intJokenCount)

                            '副問い合わせのパラメータの場合
                            arrJokenName(intJokenCount) = Replace(Replace(Replace(Replace(arrSub2InputData(intArrIndex, intValueStartIndex), "'", ""), "%[", "["), "]%", "]"), "[", "para[")
                            arrJokenTypeKbn(intJokenCount) = arrSub2InputData(intArrIndex, colSub2TypeKbn.Index)
                            intJokenCount += 1
                        End If
                    End If
                End If
            Next
        Next

        ' Returns only the sub-table 2 conditions, or an empty string when no sub-table 2 slot
        ' holds an operator or value.
        Return strSQL
    End Function

End Class
