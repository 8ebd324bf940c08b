' Validates the up-to-three condition pairs (operator and value) of one row in the main grid or
' either sub grid. On the first problem it returns False, shows a message, moves the current cell
' to the offending column and focuses the grid. For the main grid it also switches to the main
' tab. For string-type rows it rewrites the value cells in place, wrapping each value in single
' quotes, so a True result can leave the row changed.
Partial Class EXRMT010Form
    Inherits System.Windows.Forms.Form

    '********************************************************************************
    '* [機能]  明細セルのエラーチェック（帳票条件）
    '* [引数]  grdList 明細セル
    '*         intIndex 行Index
    '* [戻値]  True:OK,False:NG
    '********************************************************************************
    Private Function JokenInputCheck(ByVal grdList As DataGridView, _
                                     ByVal intIndex As Integer) As Boolean

        ' Row and row are the same variable, because VB names are not case-sensitive.
        Dim Row As DataGridViewRow
        Dim strTypeColumn As String
        Dim strTypeKbnColumn As String
        Dim strJokenMarkColumn As String
        Dim strJokenValueColumn As String
		Dim strBuff As String
		Dim varBuff As Object
		Dim strArrayJoken() As String
		Dim i As Integer
		Dim strBefJoken As String
		Dim strJoken As String

        ''変換項目初期設定
        strTypeColumn = ""      '型
        strTypeKbnColumn = ""   '型区分
        strJokenMarkColumn = "" '条件式
        strJokenValueColumn = ""    '条件値
		' The row is fetched once; each pass of the loop below reads a different operator/value
		' column pair from this same row.
		row = grdList.Rows(intIndex)
		'項目名指定
		For i = 1 To 3
			'対象のデータグリッドの項目名をセット
			Select Case grdList.Name
				' Each grid is matched by comparing its Name, and the type and type-kind column
				' names are set again on every pass, so only the operator/value pair changes with
				' i.
				Case grdMainTable.Name
					strTypeColumn = colMainType.Name
					strTypeKbnColumn = colMainTypeKbn.Name
					Select Case i
						Case 1
							strJokenMarkColumn = colMainJokenMark1.Name
							strJokenValueColumn = colMainJokenValue1.Name
						Case 2
							strJokenMarkColumn = colMainJokenMark2.Name
							strJokenValueColumn = colMainJokenValue2.Name
						Case 3
							strJokenMarkColumn = colMainJokenMark3.Name
							strJokenValueColumn = colMainJokenValue3.Name
					End Select
				Case grdSub1Table.Name
					strTypeColumn = colSub1Type.Name
					strTypeKbnColumn = colSub1TypeKbn.Name
					Select Case i
						Case 1
							strJokenMarkColumn = colSub1JokenMark1.Name
							strJokenValueColumn = colSub1JokenValue1.Name
						Case 2
							strJokenMarkColumn = colSub1JokenMark2.Name
							strJokenValueColumn = colSub1JokenValue2.Name
						Case 3
							strJokenMarkColumn = colSub1JokenMark3.Name
							strJokenValueColumn = colSub1JokenValue3.Name
					End Select
				Case grdSub2Table.Name
					strTypeColumn = colSub2Type.Name
					strTypeKbnColumn = colSub2TypeKbn.Name
					Select Case i
						Case 1
							strJokenMarkColumn = colSub2JokenMark1.Name
							strJokenValueColumn = colSub2JokenValue1.Name
						Case 2
							strJokenMarkColumn = colSub2JokenMark2.Name
							strJokenValueColumn = colSub2JokenValue2.Name
						Case 3
							strJokenMarkColumn = colSub2JokenMark3.Name
							strJokenValueColumn = colSub2JokenValue3.Name
					End Select
			End Select

			'条件が入力されている
			If row.Cells(strJokenMarkColumn).Value <> "" Or row.Cells(strJokenValueColumn).Value <> "" Then
				'型が TEXT,NTEXT,数値(ﾚﾌﾟﾘ),Auto(ﾚﾌﾟﾘ) の場合は、必ず入力できない
				If row.Cells(strTypeColumn).Value = "TEXT" _
				  Or row.Cells(strTypeColumn).Value = "NTEXT" _
				  Or row.Cells(strTypeColumn).Value = "数値(ﾚﾌﾟﾘ)" _
				  Or row.Cells(strTypeColumn).Value = "Auto(ﾚﾌﾟﾘ)" Then
					' The tab is switched only for the main grid, which lets the cell selected
					' below be seen; for the sub grids the current tab is left as it is.
					If grdList.Name = grdMainTable.Name Then
						tabTableInfo.SelectedTab = tabMain
					End If
					' When both the operator and the value are filled in, the message names the
					' operator, because this check runs first.
					If row.Cells(strJokenMarkColumn).Value <> "" Then
						MsgBox(row.Cells(strTypeColumn).Value & "型の場合は、条件式は指定できません。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
						grdList.CurrentCell = grdList.Item(strJokenMarkColumn, intIndex)
					Else
						MsgBox(row.Cells(strTypeColumn).Value & "型の場合は、条件値は指定できません。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
						grdList.CurrentCell = grdList.Item(strJokenValueColumn, intIndex)
					End If
					grdList.Focus()
					Return False
				End If
				'条件式(必須)
				If row.Cells(strJokenMarkColumn).Value = "" Then
					If grdList.Name = grdMainTable.Name Then
						tabTableInfo.SelectedTab = tabMain
					End If
					MsgBox("条件式が未指定です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
					grdList.CurrentCell = grdList.Item(strJokenMarkColumn, intIndex)
					grdList.Focus()

					Return False
				End If
				'条件値(必須)
				If row.Cells(strJokenValueColumn).Value = "" Then
					If grdList.Name = grdMainTable.Name Then
						tabTableInfo.SelectedTab = tabMain
					End If
					MsgBox("条件値が未入力です。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
					grdList.CurrentCell = grdList.Item(strJokenValueColumn, intIndex)
					grdList.Focus()

					Return False
				End If
				' A comma-separated list is allowed only with "="; for example ">" with "1,2" is
				' rejected here, before any type-specific parsing.
				If row.Cells(strJokenMarkColumn).Value <> "=" And InStr(row.Cells(strJokenValueColumn).Value, ",") <> 0 Then
					If grdList.Name = grdMainTable.Name Then
						tabTableInfo.SelectedTab = tabMain
					End If
					'= 以外は,(カンマ)で区切った条件値を指定できない
					MsgBox("条件式 " & row.Cells(strJokenMarkColumn).Value & " の場合は、条件値に , （カンマ）は使用できません。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
					grdList.CurrentCell = grdList.Item(strJokenValueColumn, intIndex)
					grdList.Focus()

					Return False
				End If
				'行の値を取得
				varBuff = row.Cells(strTypeKbnColumn).Value

				' Type kinds other than the four constants handled below pass with no further
				' checks.
				Select Case varBuff
					'1:文字列型
					Case STR_TYPEKBN_CHAR
						'特殊文字の変換
						row.Cells(strJokenValueColumn).Value = _
						Replace(row.Cells(strJokenValueColumn).Value, """", "'")
						'前後半角スペース削除
						row.Cells(strJokenValueColumn).Value = Trim(row.Cells(strJokenValueColumn).Value)
						If InStr(row.Cells(strJokenValueColumn).Value, ",") <> 0 Then
							' Each comma piece is trimmed, so "a , 'b' ,c" gives the pieces a, 'b'
							' and c, and the loop rebuilds them as 'a','b','c'.
							strArrayJoken = row.Cells(strJokenValueColumn).Value.ToString.Split(CChar(",")).Select(Function(s) Trim(s)).ToArray()
							strJoken = ""
							'カンマ区切りの値の場合
							For Each strBefJoken In strArrayJoken
								'空の場合
								If strBefJoken = "" Then
									If grdList.Name = grdMainTable.Name Then
										tabTableInfo.SelectedTab = tabMain
									End If
									MsgBox("カンマ区切りの条件値で未入力の箇所があります。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
									grdList.CurrentCell = grdList.Item(strJokenValueColumn, intIndex)
									grdList.Focus()
									Return False
								End If
								'連結
								If strJoken <> "" Then
									strJoken = strJoken & ","
								End If
								'クオートがなければ追加
								If Mid(strBefJoken, 1, 1) <> "'" Then
									strJoken = strJoken & "'"
								End If
								strJoken = strJoken & strBefJoken
								'クオートがなければ追加
								If Mid(strBefJoken, Len(strBefJoken), 1) <> "'" Then
									strJoken = strJoken & "'"
								End If
							Next
							' The rebuilt list replaces the cell value, so running the check again
							' on the same row leaves it unchanged.
							row.Cells(strJokenValueColumn).Value = strJoken
						Else
							'メーカーファイルから読み込んだ場合はクォート削除されているため
							'先頭がクォートでなければクォートを追加
							If Mid(row.Cells(strJokenValueColumn).Value, 1, 1) <> "'" Then
								row.Cells(strJokenValueColumn).Value = "'" & row.Cells(strJokenValueColumn).Value
							End If
							'末尾がクォートでなければクォートを追加
							'もしくは条件値がクォートのだけの場合はクォートを追加。
							If Mid(row.Cells(strJokenValueColumn).Value, Len(row.Cells(strJokenValueColumn).Value), 1) <> "'" _
							Or row.Cells(strJokenValueColumn).Value = "'" Then
								row.Cells(strJokenValueColumn).Value = row.Cells(strJokenValueColumn).Value & "'"
							End If
						End If
					'2:数値型
					Case STR_TYPEKBN_NUMERIC
						'LIKEを使用しているか調べる
						If InStr(row.Cells(strJokenMarkColumn).Value, "LIKE") <> 0 Then
							If grdList.Name = grdMainTable.Name Then
								tabTableInfo.SelectedTab = tabMain
							End If
							'数値型には「LIKE」を指定できないため、エラーとする
							MsgBox("数値型の条件式に " & row.Cells(strJokenMarkColumn).Value & " は使用できません。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
							grdList.CurrentCell = grdList.Item(strJokenMarkColumn, intIndex)
							grdList.Focus()
							Return False
						End If
						'＠入力チェック（行入力チェックと同じロジック）
						'条件値 数値or配列変数
						'カンマ区切りの値 OK

						'カンマ区切りの値の場合
						If InStr(row.Cells(strJokenValueColumn).Value, ",") <> 0 Then
							'，（カンマ）で区切って配列を作る
							strArrayJoken = row.Cells(strJokenValueColumn).Value.ToString.Split(CChar(","))
							'１つづつチェックしていく
							For Each strBefJoken In strArrayJoken
								'空の場合（例　"aaa,,bbb"）
								If strBefJoken = "" Then
									If grdList.Name = grdMainTable.Name Then
										tabTableInfo.SelectedTab = tabMain
									End If
									'条件値でカンマ区切りで未入力はエラーとする
									MsgBox("カンマ区切りの条件値で未入力の箇所があります。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
									grdList.CurrentCell = grdList.Item(strJokenValueColumn, intIndex)
									grdList.Focus()
									Return False
								End If
								'配列指定ではない場合（［］で囲まれていればOK）
								If Mid(strBefJoken, 1, 1) <> "[" Or Mid(strBefJoken, Len(strBefJoken), 1) <> "]" Then
									'１つでも、変数でなければエラー
									'条件値が数値か調べる
									If IsNumeric(strBefJoken) = False Then
										If grdList.Name = grdMainTable.Name Then
											tabTableInfo.SelectedTab = tabMain
										End If
										MsgBox("条件値は数値を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
										grdList.CurrentCell = grdList.Item(strJokenValueColumn, intIndex)
										grdList.Focus()
										Return False
									End If
								End If
							Next
						Else
							' The same bracket-or-number rule is used for a value with no comma,
							' so [x] and 12.5 pass and abc fails.
							If Mid(row.Cells(strJokenValueColumn).Value, 1, 1) <> "[" Or Mid(row.Cells(strJokenValueColumn).Value, Len(row.Cells(strJokenValueColumn).Value), 1) <> "]" Then
								'条件値が数字か調べる
								If IsNumeric(row.Cells(strJokenValueColumn).Value) = False Then
									If grdList.Name = grdMainTable.Name Then
										tabTableInfo.SelectedTab = tabMain
									End If
									MsgBox("条件値は数値を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
									grdList.CurrentCell = grdList.Item(strJokenValueColumn, intIndex)
									grdList.Focus()
									Return False
								End If
							End If
						End If
					'3:日付型
					Case STR_TYPEKBN_DATE
						'LIKEを使用しているか調べる
						If InStr(row.Cells(strJokenMarkColumn).Value, "LIKE") <> 0 Then
							If grdList.Name = grdMainTable.Name Then
								tabTableInfo.SelectedTab = tabMain
							End If
							'日付型には「LIKE」を指定できないため、エラーとする
							MsgBox("日付型の条件式に " & row.Cells(strJokenMarkColumn).Value & " は使用できません。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
							grdList.CurrentCell = grdList.Item(strJokenMarkColumn, intIndex)
							grdList.Focus()
							Return False
						End If

						'@入力チェック（行入力チェックと同じロジック）
						'日付型 条件値 日付or配列変数
						'カンマ区切りの値 OK

						'カンマ区切りの値の場合
						If InStr(row.Cells(strJokenValueColumn).Value, ",") <> 0 Then
							'，（カンマ）で区切って配列を作る
							strArrayJoken = row.Cells(strJokenValueColumn).Value.ToString.Split(CChar(","))
							'１つづつチェックしていく
							For Each strBefJoken In strArrayJoken
								'空の場合（例　"aaa,,bbb"）
								If strBefJoken = "" Then
									If grdList.Name = grdMainTable.Name Then
										tabTableInfo.SelectedTab = tabMain
									End If
									'条件値でカンマ区切りで未入力はエラーとする
									MsgBox("カンマ区切りの条件値で未入力の箇所があります。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
									grdList.CurrentCell = grdList.Item(strJokenValueColumn, intIndex)
									grdList.Focus()
									Return False
								End If
								'配列指定ではない場合（［］で囲まれていればOK）
								If Mid(strBefJoken, 1, 1) <> "[" Or Mid(strBefJoken, Len(strBefJoken), 1) <> "]" Then
									'１つでも、変数でなければエラー
									'日付かチェック
									If IsDate(strBefJoken) = False Then
										If grdList.Name = grdMainTable.Name Then
											tabTableInfo.SelectedTab = tabMain
										End If
										MsgBox("条件値は日付を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
										grdList.CurrentCell = grdList.Item(strJokenValueColumn, intIndex)
										grdList.Focus()
										Return False
									End If
								End If
							Next
						Else
							' A single date value is checked by IsDate unless it is enclosed in
							' square brackets.
							If Mid(row.Cells(strJokenValueColumn).Value, 1, 1) <> "[" Or Mid(row.Cells(strJokenValueColumn).Value, Len(row.Cells(strJokenValueColumn).Value), 1) <> "]" Then
								'日付かチェック
								If IsDate(row.Cells(strJokenValueColumn).Value) = False Then
									If grdList.Name = grdMainTable.Name Then
										tabTableInfo.SelectedTab = tabMain
									End If
									MsgBox("条件値は日付を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
									grdList.CurrentCell = grdList.Item(strJokenValueColumn, intIndex)
									grdList.Focus()
									Return False
								End If
							End If
						End If
					'4:Yes/No型
					Case STR_TYPEKBN_YESNO
						'条件式が大なり，小なり，LIKEだった場合エラー
						If InStr(row.Cells(strJokenMarkColumn).Value, ">") <> 0 _
						Or InStr(row.Cells(strJokenMarkColumn).Value, "<") <> 0 _
						Or InStr(row.Cells(strJokenMarkColumn).Value, "LIKE") <> 0 Then
							If grdList.Name = grdMainTable.Name Then
								tabTableInfo.SelectedTab = tabMain
							End If
							MsgBox("Yes/No型の条件式に " & row.Cells(strJokenMarkColumn).Value & " は使用できません。", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
							grdList.CurrentCell = grdList.Item(strJokenMarkColumn, intIndex)
							grdList.Focus()
							Return False
						End If
						' The value is upper-cased only for the comparison; the cell keeps its
						' original casing, so "true" passes as TRUE without being rewritten.
						strBuff = StrConv(CStr(row.Cells(strJokenValueColumn).Value), VbStrConv.Uppercase)
						Select Case strBuff
							' The empty Case lets the six accepted spellings through; everything
							' else falls to the error message listing them.
							Case "YES", "NO", "TRUE", "FALSE", "0", "-1"
							Case Else
								If grdList.Name = grdMainTable.Name Then
									tabTableInfo.SelectedTab = tabMain
								End If
								MsgBox("条件値は下記の値のいずれかを入力してください。" & vbCrLf & vbCrLf & "チェックあり： YES , TRUE , -1" & vbCrLf & "チェックなし： NO , FALSE , 0", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
								grdList.CurrentCell = grdList.Item(strJokenValueColumn, intIndex)
								grdList.Focus()
								Return False
						End Select
				End Select
			End If
		Next

		' Reaching this point means every filled condition slot of all three passed for this row.
		Row = Nothing
		Return True

	End Function
End Class
