' Loads the column definitions of one table into one of five column grids on the form, reading
' them from whichever database the shared clsDb connection targets. The grid's name picks which of
' its column names receive each value. A branch per database kind then reads column metadata:
' Oracle and SQL Server through catalog queries, Access through the OLE DB schema, and CSV through
' a query's result columns. Each branch adds one grid row per table column and fills its number,
' name, comment, type, type category, length, output flag and sort cells. Afterwards the comment
' column is hidden when every comment turned out empty.
Partial Public Class EXRMT010Form
    Inherits Form

    ''' <summary>
    ''' OLEテーブル選択画面でEXITボタンを押された時に呼ばれる
    ''' </summary>
    ''' <param name="grdList">データグリッドビュー</param>
    ''' <param name="strTableName">テーブル名</param>
    ''' <remarks></remarks>
    Private Sub SetTableInfo(ByVal grdList As DataGridView, ByVal strTableName As String)
        ' Holds the four schema restriction slots, indexes 0 to 3, for the Access branch. Only
        ' index 2 is filled, with the table name. The other slots stay Nothing, so catalog, schema
        ' and column are not restricted.
        Dim VARtblRestrictions(3) As String '取得するスキーマの範囲を設定する文字列の配列

        'データグリッドビューからデータを一旦削除
        grdList.Rows.Clear()

        Dim dt As DataTable 'データテーブル
        ' Each of these holds the name of a grid column, or "" when the chosen grid has no such
        ' column. Every fill step below checks for "" first, so a missing column is skipped
        ' instead of written. The caller must pass one of the five grids matched below; the
        ' comment column name is used before any check.
        Dim strNo As String = "" 'NO格納列
        Dim strName As String = "" '名称格納列
        Dim strComment As String = "" 'コメント格納列
        Dim strColType As String = "" '項目タイプ格納列
        Dim strColTypeKbn As String = "" '項目タイプ区分格納列
        Dim strColLength As String = "" '桁数格納列
        Dim strColOutput As String = "" '出力格納列
        Dim strColSortNo As String = "" 'ソート番号格納列
        Dim strColSort As String = "" 'ソート格納列
        Dim strSQL As String
        Dim i As Integer
        Dim dr As DataRow

        '各グリッドから情報を取得
        Select Case grdList.Name
            ' The main, Sub1 and Sub2 grids carry all nine columns, including output, sort number
            ' and sort.
            Case grdMainTable.Name
                strNo = colMainNo.Name
                strName = colMainName.Name
                strComment = colMainComment.Name
                strColType = colMainType.Name
                strColTypeKbn = colMainTypeKbn.Name
                strColLength = colMainLength.Name
                strColOutput = colMainOutput.Name
                strColSortNo = colMainSortNo.Name
                strColSort = colMainSort.Name
            ' The Sub1Main and Sub2Sub1 grids have no output, sort-number or sort columns. Those
            ' names stay "", so the loops leave those cells alone.
            Case grdSub1MainTable.Name
                strNo = colSub1MainNo.Name
                strName = colSub1MainName.Name
                strComment = colSub1MainComment.Name
                strColType = colSub1MainType.Name
                strColTypeKbn = colSub1MainTypeKbn.Name
                strColLength = colSub1MainLength.Name
            Case grdSub1Table.Name
                strNo = colSub1No.Name
                strName = colSub1Name.Name
                strComment = colSub1Comment.Name
                strColType = colSub1Type.Name
                strColTypeKbn = colSub1TypeKbn.Name
                strColLength = colSub1Length.Name
                strColOutput = colSub1Output.Name
                strColSortNo = colSub1SortNo.Name
                strColSort = colSub1Sort.Name
            Case grdSub2Sub1Table.Name
                strNo = colSub2Sub1No.Name
                strName = colSub2Sub1Name.Name
                strComment = colSub2Sub1Comment.Name
                strColType = colSub2Sub1Type.Name
                strColTypeKbn = colSub2Sub1TypeKbn.Name
                strColLength = colSub2Sub1Length.Name
            Case grdSub2Table.Name
                strNo = colSub2No.Name
                strName = colSub2Name.Name
                strComment = colSub2Comment.Name
                strColType = colSub2Type.Name
                strColTypeKbn = colSub2TypeKbn.Name
                strColLength = colSub2Length.Name
                strColOutput = colSub2Output.Name
                strColSortNo = colSub2SortNo.Name
                strColSort = colSub2Sort.Name
        End Select

        'コメント列は必ず可視にしておく
        grdList.Columns(strComment).Visible = True

        'テーブル名を設定していない場合
        If Trim(strTableName) = "" Then
            ' Trim makes a name of only spaces count as blank. The grid is then left empty with
            ' its comment column visible, because the hiding step at the end is never reached.
            Exit Sub
        End If

        ' clsDb.Database selects the metadata source. Each branch refills the cleared grid, and an
        ' unmatched value falls through to Case Else, which adds no rows.
        Select Case clsDb.Database

            Case clsDb.STR_ORACLE

                ' A name wrapped in double quotes is unwrapped and its doubled quotes are
                ' collapsed. For example, "ab""c" with outer quotes becomes ab""c, then ab"c, with
                ' any single quote doubled for the SQL literal. An unwrapped name is compared
                ' exactly as typed.
                If (Mid(strTableName, 1, 1) = """") And _
                   (Strings.Right(strTableName, 1) = """") Then
                    strTableName = Mid(strTableName, 2, Len(strTableName) - 2)
                    strTableName = Replace(Replace(strTableName, "'", "''"), """""", """")
                Else
                    ' Only single quotes are doubled here, so O'X is sent as O''X inside the
                    ' quoted literal.
                    strTableName = Replace(strTableName, "'", "''")
                End If

                'SELECT文の作成
                strSQL = ""
                ' The (+) outer joins keep columns that have no comment row. For those, COMMENTS
                ' comes back as DBNull, and its ToString gives "".
                strSQL = strSQL & " SELECT USER_TAB_COLUMNS.COLUMN_NAME"
                strSQL = strSQL & "       ,USER_COL_COMMENTS.COMMENTS"
                strSQL = strSQL & "       ,USER_TAB_COLUMNS.DATA_TYPE"
                strSQL = strSQL & "       ,USER_TAB_COLUMNS.DATA_LENGTH"
                strSQL = strSQL & "       ,USER_TAB_COLUMNS.DATA_PRECISION"
                strSQL = strSQL & "       ,USER_TAB_COLUMNS.DATA_SCALE"
                strSQL = strSQL & " FROM   USER_TAB_COLUMNS"
                strSQL = strSQL & "       ,USER_COL_COMMENTS"
                strSQL = strSQL & " WHERE  USER_TAB_COLUMNS.TABLE_NAME = '" & strTableName & "'"
                strSQL = strSQL & " AND    USER_TAB_COLUMNS.TABLE_NAME = USER_COL_COMMENTS.TABLE_NAME(+)"
                strSQL = strSQL & " AND    USER_TAB_COLUMNS.COLUMN_NAME = USER_COL_COMMENTS.COLUMN_NAME(+)"
                ' Ordering by COLUMN_ID returns columns in table-definition order, which the
                ' running number below follows.
                strSQL = strSQL & " ORDER BY USER_TAB_COLUMNS.COLUMN_ID"

                'データテーブルの取得
                dt = clsDb.GetDataTable(strSQL)

                '取得したデータテーブルに登録されている件数分、グリッドの行を追加し情報を設定する
                For i = 0 To dt.Rows.Count - 1
                    ' The loop walks the result rows, and each one becomes exactly one grid row.
                    dr = dt.Rows(i)
                    ' Rows(i) below refers to the row just added only because the grid was cleared
                    ' at the start of the method. Without that clear, values would land on older
                    ' rows.
                    grdList.Rows.Add()
                    'No.設定
                    If strNo <> "" Then
                        ' The number is 1-based, so the first column shows 1.
                        grdList.Rows(i).Cells(strNo).Value = i + 1
                    End If
                    '列名称設定
                    If strName <> "" Then
                        'カラムエイリアスの小文字・漢字等の場合は自動で""を付ける
                        If clsCommon.CheckSpecialChar(dr.Item("COLUMN_NAME").ToString(), clsDb.STR_ORACLE) = True Then
                            ' A name that CheckSpecialChar flags is wrapped in double quotes, with
                            ' inner quotes doubled. For example, a"b is shown as "a""b", while abc
                            ' with no quote becomes "abc".
                            If InStr(dr.Item("COLUMN_NAME").ToString(), """") <> 0 Then
                                grdList.Rows(i).Cells(strName).Value = _
                                            """" & Replace(dr.Item("COLUMN_NAME").ToString(), """", """""") & """"
                            Else
                                grdList.Rows(i).Cells(strName).Value = _
                                            """" & dr.Item("COLUMN_NAME").ToString() & """"
                            End If
                        Else
                            grdList.Rows(i).Cells(strName).Value = dr.Item("COLUMN_NAME").ToString()
                        End If
                    End If
                    'コメント設定
                    If strComment <> "" Then
                        ' A column without a comment gets "" from DBNull.ToString, which the final
                        ' visibility check treats as empty.
                        grdList.Rows(i).Cells(strComment).Value = dr.Item("COMMENTS").ToString()
                    End If
                    '項目タイプ設定
                    If strColType <> "" Then
                        grdList.Rows(i).Cells(strColType).Value = dr.Item("DATA_TYPE").ToString()
                    End If
                    '項目タイプ区分設定
                    'Oracleのデータタイプ一覧は下記より
                    'http://docs.oracle.com/cd/B28359_01/server.111/b28298/datatype.htm#sthref458
                    If strColTypeKbn <> "" Then
                        ' DATA_TYPE maps to a category: character, numeric, date, or other. Only
                        ' the exact text TIMESTAMP(0) is listed, so any other spelling, such as a
                        ' timestamp with a different precision, falls to Case Else and becomes
                        ' other.
                        Select Case dr.Item("DATA_TYPE").ToString()
                            Case "LONG", "RAW", "LONG RAW", "TIMESTAMP(0)", _
                                    "BFILE", "BLOB", "CLOB", "NCLOB", _
                                    "ROWID", "UROWID"
                                grdList.Rows(i).Cells(strColTypeKbn).Value = STR_TYPEKBN_OTHER
                            Case "CHAR", "VARCHAR2", "NCHAR", "NVARCHAR2"
                                grdList.Rows(i).Cells(strColTypeKbn).Value = STR_TYPEKBN_CHAR
                            Case "NUMBER", "FLOAT"
                                grdList.Rows(i).Cells(strColTypeKbn).Value = STR_TYPEKBN_NUMERIC
                            Case "DATE"
                                grdList.Rows(i).Cells(strColTypeKbn).Value = STR_TYPEKBN_DATE
                            Case Else
                                grdList.Rows(i).Cells(strColTypeKbn).Value = STR_TYPEKBN_OTHER
                        End Select
                        '不明やバイナリに値が入らないようにReadOnlyに上書き（但しサービス管理・ユーザー登録画面は除く）
                        If grdList.ReadOnly = False Then
                            ' This runs only on an editable grid. A row in the other category is
                            ' made read-only and shaded gray, so its cells cannot be edited.
                            If grdList.Rows(i).Cells(strColTypeKbn).Value = STR_TYPEKBN_OTHER Then
                                grdList.Rows(i).ReadOnly = True
                                ' RGB gives an OLE color value that FromOle turns into a Color.
                                ' The same gray is set for the selected state, so the row keeps
                                ' its shading when selected.
                                grdList.Rows(i).DefaultCellStyle.BackColor = _
                                                ColorTranslator.FromOle(RGB(230, 230, 230))
                                '選択中の背景色
                                grdList.Rows(i).DefaultCellStyle.SelectionBackColor = _
                                                ColorTranslator.FromOle(RGB(230, 230, 230))
                            End If
                        End If
                    End If
                    '桁数設定
                    If strColLength <> "" Then
                        Select Case dr.Item("DATA_TYPE").ToString()
                            Case "CHAR", "VARCHAR2", "RAW"
                                ' For these types, DATA_LENGTH is shown unchanged, so VARCHAR2
                                ' with length 20 shows 20.
                                grdList.Rows(i).Cells(strColLength).Value = dr.Item("DATA_LENGTH").ToString()
                            Case "NCHAR", "NVARCHAR2"
                                ' The stored length is halved before display. A DATA_LENGTH of 40
                                ' shows as 20.
                                grdList.Rows(i).Cells(strColLength).Value = CStr(dr.Item("DATA_LENGTH") * 0.5)
                            Case "NUMBER"
                                ' With a precision, the cell shows "precision,scale", so
                                ' NUMBER(10,2) shows 10,2. A NUMBER without precision has DBNull
                                ' there, whose ToString is "", so the cell is left blank.
                                If Trim(dr.Item("DATA_PRECISION").ToString()) <> "" Then
                                    grdList.Rows(i).Cells(strColLength).Value = _
                                            dr.Item("DATA_PRECISION").ToString() & "," & _
                                            dr.Item("DATA_SCALE").ToString()
                                Else
                                    grdList.Rows(i).Cells(strColLength).Value = ""
                                End If
                            Case "LONG", "LONG RAW", "FLOAT", _
                                    "DATE", "TIMESTAMP(0)", _
                                    "BFILE", "BLOB", "CLOB", "NCLOB", _
                                    "ROWID", "UROWID"
                                grdList.Rows(i).Cells(strColLength).Value = ""
                            Case Else
                                ' Any type not listed in either case list is marked 不明.
                                grdList.Rows(i).Cells(strColLength).Value = "不明"
                        End Select
                    End If
                    '項目設定
                    If strColOutput <> "" Then
                        ' Every new row starts with output unchecked and both sort cells empty, in
                        ' grids that have those columns.
                        grdList.Rows(i).Cells(strColOutput).Value = False
                    End If
                    'ソート番号設定
                    If strColSortNo <> "" Then
                        grdList.Rows(i).Cells(strColSortNo).Value = ""
                    End If
                    'ソート設定
                    If strColSort <> "" Then
                        grdList.Rows(i).Cells(strColSort).Value = ""
                    End If
                    dr = Nothing
                Next i


            Case clsDb.STR_SQLSERVER

                ' A bracketed name is unwrapped and its doubled closing brackets are collapsed.
                ' For example, [a]]b] becomes a]]b and then a]b, with single quotes doubled for
                ' the literal.
                If (Mid(strTableName, 1, 1) = "[") And _
                   (Strings.Right(strTableName, 1) = "]") Then
                    strTableName = Mid(strTableName, 2, Len(strTableName) - 2)
                    strTableName = Replace(Replace(strTableName, "'", "''"), "]]", "]")
                Else
                    strTableName = Replace(strTableName, "'", "''")
                End If

                '2005以降かをチェック
                strSQL = ""
                ' The server's product version string is read first, to choose between two catalog
                ' queries.
                strSQL = strSQL & " SELECT SERVERPROPERTY('productversion') AS PRODUCTVERSION"
                dt = clsDb.GetDataTable(strSQL)

                ' The leading dot-separated part of the version, as returned by GetWord, is
                ' converted with CInt and compared with 9. At 9 or above the sys catalog views are
                ' queried; otherwise the older system tables are. CInt throws if that part is not
                ' numeric.
                If CInt(clsCommon.GetWord(dt.Rows(0).Item("PRODUCTVERSION").ToString(), ".", 1)) >= 9 Then

                    'SELECT文の作成
                    strSQL = ""
                    ' Both user tables (U) and views (V) are matched. The extended-property join
                    ' brings in the MS_Description text as VALUE, and it yields DBNull when a
                    ' column has none.
                    strSQL = strSQL & " SELECT sys.columns.NAME"
                    strSQL = strSQL & "       ,sys.extended_properties.VALUE"
                    strSQL = strSQL & "       ,sys.types.NAME AS TYPE"
                    strSQL = strSQL & "       ,sys.columns.MAX_LENGTH AS LENGTH"
                    strSQL = strSQL & "       ,sys.columns.PRECISION AS PREC"
                    strSQL = strSQL & "       ,sys.columns.SCALE"
                    strSQL = strSQL & " FROM   sys.objects"
                    strSQL = strSQL & "   LEFT JOIN sys.columns"
                    strSQL = strSQL & "        ON   sys.objects.OBJECT_ID = sys.columns.OBJECT_ID"
                    strSQL = strSQL & "   LEFT JOIN sys.types"
                    strSQL = strSQL & "        ON   sys.columns.SYSTEM_TYPE_ID = sys.types.SYSTEM_TYPE_ID"
                    strSQL = strSQL & "        AND  sys.columns.USER_TYPE_ID = sys.types.USER_TYPE_ID"
                    strSQL = strSQL & "   LEFT JOIN sys.extended_properties"
                    strSQL = strSQL & "        ON   sys.columns.OBJECT_ID = sys.extended_properties.MAJOR_ID"
                    strSQL = strSQL & "        AND  sys.columns.COLUMN_ID = sys.extended_properties.MINOR_ID"
                    strSQL = strSQL & "        AND  sys.extended_properties.CLASS = 1"
                    strSQL = strSQL & "        AND  sys.extended_properties.NAME = 'MS_Description'"
                    strSQL = strSQL & " WHERE (sys.objects.TYPE = 'U'"
                    strSQL = strSQL & " OR     sys.objects.TYPE = 'V')"
                    strSQL = strSQL & " AND    sys.objects.NAME = '" & strTableName & "'"
                    ' Rows whose type name is sysname are dropped from the result, so no column is
                    ' listed under that type.
                    strSQL = strSQL & " AND    sys.types.NAME <> 'sysname'"
                    strSQL = strSQL & " ORDER BY sys.columns.COLUMN_ID"

                Else

                    'SELECT文の作成
                    strSQL = ""
                    ' This older query returns the same six column aliases as the sys version, so
                    ' the loop below reads both results the same way.
                    strSQL = strSQL & " SELECT syscolumns.NAME"
                    strSQL = strSQL & "       ,sysproperties.VALUE"
                    strSQL = strSQL & "       ,systypes.NAME AS TYPE"
                    strSQL = strSQL & "       ,syscolumns.LENGTH"
                    strSQL = strSQL & "       ,syscolumns.PREC"
                    strSQL = strSQL & "       ,syscolumns.SCALE"
                    strSQL = strSQL & " FROM   sysobjects"
                    strSQL = strSQL & "   LEFT JOIN syscolumns"
                    strSQL = strSQL & "        ON   sysobjects.ID = syscolumns.ID"
                    strSQL = strSQL & "   LEFT JOIN systypes"
                    strSQL = strSQL & "        ON   syscolumns.XTYPE = systypes.XTYPE"
                    strSQL = strSQL & "   LEFT JOIN sysproperties"
                    strSQL = strSQL & "        ON   syscolumns.ID = sysproperties.ID"
                    strSQL = strSQL & "        AND  syscolumns.COLID = sysproperties.SMALLID"
                    strSQL = strSQL & "        AND  sysproperties.TYPE = 4"
                    strSQL = strSQL & "        AND  sysproperties.NAME = 'MS_Description'"
                    strSQL = strSQL & " WHERE (sysobjects.TYPE = 'U'"
                    strSQL = strSQL & " OR     sysobjects.TYPE = 'V')"
                    strSQL = strSQL & " AND    sysobjects.NAME = '" & strTableName & "'"
                    strSQL = strSQL & " AND    systypes.NAME <> 'sysname'"
                    strSQL = strSQL & " ORDER BY syscolumns.COLID"

                End If

                'データテーブルの取得
                dt = clsDb.GetDataTable(strSQL)

                '取得したデータテーブルに登録されている件数分、グリッドの行を追加し情報を設定する
                For i = 0 To dt.Rows.Count - 1
                    dr = dt.Rows(i)
                    grdList.Rows.Add()
                    'No.設定
                    If strNo <> "" Then
                        grdList.Rows(i).Cells(strNo).Value = i + 1
                    End If
                    '列名称設定
                    If strName <> "" Then
                        'カラムエイリアスの小文字・漢字等の場合は自動で[]を付ける
                        If clsCommon.CheckSpecialChar(dr.Item("NAME").ToString(), clsDb.STR_SQLSERVER) = True Then
                            ' A flagged name is wrapped in brackets, with inner closing brackets
                            ' doubled. For example, a]b becomes [a]]b], while ab becomes [ab].
                            If InStr(dr.Item("NAME").ToString(), "]") <> 0 Then
                                grdList.Rows(i).Cells(strName).Value = _
                                            "[" & _
                                            Replace(dr.Item("NAME").ToString(), "]", "]]") & _
                                            "]"
                            Else
                                grdList.Rows(i).Cells(strName).Value = "[" & dr.Item("NAME").ToString() & "]"
                            End If
                        Else
                            grdList.Rows(i).Cells(strName).Value = dr.Item("NAME").ToString()
                        End If
                    End If
                    'コメント設定
                    If strComment <> "" Then
                        grdList.Rows(i).Cells(strComment).Value = dr.Item("VALUE").ToString()
                    End If
                    '項目タイプ設定
                    If strColType <> "" Then
                        ' The type name is uppercased here and in both Select blocks, so "int"
                        ' from the catalog matches the "INT" literal.
                        grdList.Rows(i).Cells(strColType).Value = StrConv(dr.Item("TYPE").ToString(), vbUpperCase)
                    End If
                    '項目タイプ区分設定
                    'SQLServer2000以前のデータタイプ一覧は下記より
                    'http://technet.microsoft.com/ja-jp/library/ms187752(v=sql.80).aspx
                    'SQLServer2005以降のデータタイプ一覧は下記より
                    'http://technet.microsoft.com/ja-jp/library/ms187752(v=sql.100).aspx
                    If strColTypeKbn <> "" Then
                        Select Case StrConv(dr.Item("TYPE").ToString(), vbUpperCase)
                            ' This category list mirrors the Oracle one. Binary, spatial, XML and
                            ' similar types become other, which makes their rows read-only below.
                            Case "BINARY", "VARBINARY", "IMAGE", "SQL_VARIANT", _
                                    "TIMESTAMP", "UNIQUEIDENTIFIER", "XML", _
                                    "DATETIMEOFFSET", "GEOGRAPHY", "GEOMETRY", "HIERARCHYID"
                                grdList.Rows(i).Cells(strColTypeKbn).Value = STR_TYPEKBN_OTHER
                            Case "CHAR", "VARCHAR", "NCHAR", "NVARCHAR", "TEXT", "NTEXT"
                                grdList.Rows(i).Cells(strColTypeKbn).Value = STR_TYPEKBN_CHAR
                            Case "NUMERIC", "DECIMAL", "BIGINT", "INT", "SMALLINT", "TINYINT", "BIT", _
                                    "SMALLMONEY", "REAL", "FLOAT", "MONEY"
                                grdList.Rows(i).Cells(strColTypeKbn).Value = STR_TYPEKBN_NUMERIC
                            Case "DATETIME", "SMALLDATETIME", "DATE", "DATETIME2", "TIME"
                                grdList.Rows(i).Cells(strColTypeKbn).Value = STR_TYPEKBN_DATE
                            Case Else
                                grdList.Rows(i).Cells(strColTypeKbn).Value = STR_TYPEKBN_OTHER
                        End Select
                        '不明やバイナリに値が入らないようにReadOnlyに上書き（但しサービス管理・ユーザー登録画面は除く）
                        If grdList.ReadOnly = False Then
                            If grdList.Rows(i).Cells(strColTypeKbn).Value = STR_TYPEKBN_OTHER Then
                                grdList.Rows(i).ReadOnly = True
                                grdList.Rows(i).DefaultCellStyle.BackColor = _
                                                ColorTranslator.FromOle(RGB(230, 230, 230))
                                '選択中の背景色
                                grdList.Rows(i).DefaultCellStyle.SelectionBackColor = _
                                                ColorTranslator.FromOle(RGB(230, 230, 230))
                            End If
                        End If
                    End If
                    '桁数設定
                    If strColLength <> "" Then
                        Select Case StrConv(dr.Item("TYPE").ToString(), vbUpperCase)
                            Case "CHAR", "VARCHAR", "BINARY", "VARBINARY"
                                ' A length of zero or less shows blank. For example, a
                                ' VARCHAR(MAX) column, whose stored length is -1, gets an empty
                                ' cell.
                                If dr.Item("LENGTH") > 0 Then
                                    grdList.Rows(i).Cells(strColLength).Value = dr.Item("LENGTH").ToString()
                                Else
                                    grdList.Rows(i).Cells(strColLength).Value = ""
                                End If
                            Case "NCHAR", "NVARCHAR"
                                If dr.Item("LENGTH") > 0 Then
                                    ' The stored byte length is halved. NVARCHAR(50) is stored as
                                    ' 100 and shown as 50.
                                    grdList.Rows(i).Cells(strColLength).Value = CStr(dr.Item("LENGTH") * 0.5)
                                Else
                                    grdList.Rows(i).Cells(strColLength).Value = ""
                                End If
                            Case "NUMERIC", "DECIMAL"
                                ' Precision and scale are joined with a comma, so DECIMAL(18,2)
                                ' shows 18,2.
                                grdList.Rows(i).Cells(strColLength).Value = _
                                        dr.Item("PREC").ToString() & "," & _
                                        dr.Item("SCALE").ToString()
                            Case "BIGINT", "INT", "SMALLINT", "TINYINT", "BIT", _
                                    "SMALLMONEY", "REAL", "DATETIME", "SMALLDATETIME", _
                                    "TEXT", "NTEXT", "IMAGE", "SQL_VARIANT", "TIMESTAMP", _
                                    "UNIQUEIDENTIFIER", "XML", "SYSNAME", "DATE", "DATETIME2", _
                                    "DATETIMEOFFSET", "FLOAT", "GEOGRAPHY", "GEOMETRY", "HIERARCHYID", _
                                    "MONEY", "TIME"
                                grdList.Rows(i).Cells(strColLength).Value = ""
                            Case Else
                                ' A type name absent from both lists above shows 不明.
                                grdList.Rows(i).Cells(strColLength).Value = "不明"
                        End Select
                    End If
                    '項目設定
                    If strColOutput <> "" Then
                        grdList.Rows(i).Cells(strColOutput).Value = False
                    End If
                    'ソート番号設定
                    If strColSortNo <> "" Then
                        grdList.Rows(i).Cells(strColSortNo).Value = ""
                    End If
                    'ソート設定
                    If strColSort <> "" Then
                        grdList.Rows(i).Cells(strColSort).Value = ""
                    End If
                    dr = Nothing
                Next i


            Case clsDb.STR_ACCESS


                'スキーマから列の情報を取得する
                strTableName = Replace(Replace(strTableName, "[", ""), "]", "")

                'テーブル名取得
                VARtblRestrictions(2) = strTableName
                'スキーマを取得
                dt = clsDb.GetSchema("Columns", VARtblRestrictions)

                '取得したデータテーブルに登録されている件数分、グリッドの行を追加し情報を設定する
                For i = 0 To dt.Rows.Count - 1
                    dr = dt.Rows(i)
                    grdList.Rows.Add()
                    'No.設定
                    If strNo <> "" Then
                        ' The number comes from ORDINAL_POSITION, not the loop index. The grid is
                        ' sorted by it after the loop, because the schema rows are not ordered
                        ' here.
                        grdList.Rows(i).Cells(strNo).Value = dr.Item("ORDINAL_POSITION")
                    End If
                    '列名称設定
                    If strName <> "" Then
                        'カラムエイリアスの小文字・漢字等の場合は自動で[]を付ける
                        If clsCommon.CheckSpecialChar(dr.Item("COLUMN_NAME").ToString(), clsDb.STR_ACCESS) = True Then
                            ' A flagged name is wrapped in brackets as it stands, with no doubling
                            ' of inner characters.
                            grdList.Rows(i).Cells(strName).Value = _
                                            "[" & dr.Item("COLUMN_NAME").ToString() & "]"
                        Else
                            grdList.Rows(i).Cells(strName).Value = dr.Item("COLUMN_NAME").ToString()
                        End If
                    End If
                    'コメント設定
                    If strComment <> "" Then
                        ' DESCRIPTION supplies the comment, and an empty description gives "".
                        grdList.Rows(i).Cells(strComment).Value = dr.Item("DESCRIPTION").ToString()
                    End If
                    '項目タイプ設定
                    If strColType <> "" Then
                        'データ型の一覧は下記より
                        'http://msdn.microsoft.com/en-us/library/bb177829.aspx
                        Select Case dr.Item("DATA_TYPE")
                            ' This block turns DATA_TYPE, and for some codes COLUMN_FLAGS or
                            ' COLUMN_DEFAULT, into a display label. The category step below
                            ' matches on these same label strings, so a label changed here must
                            ' also change there.
                            Case 130
                                'WCHAR
                                Select Case dr.Item("COLUMN_FLAGS")
                                    ' Only text-labelled columns get a length. The Access branch
                                    ' has no separate length step, so every other row's length
                                    ' cell is left as added.
                                    Case 106, 102, 70, 74, 98
                                        'テキスト型
                                        grdList.Rows(i).Cells(strColType).Value = "テキスト"
                                        '桁数設定
                                        If strColLength <> "" Then
                                            grdList.Rows(i).Cells(strColLength).Value = dr.Item("CHARACTER_MAXIMUM_LENGTH").ToString()
                                        End If
                                    Case 234, 230
                                        'メモ型
                                        grdList.Rows(i).Cells(strColType).Value = "メモ"
                                    ' An unlisted flag value produces a "type(flags)" label, such
                                    ' as 130(999). No category case matches that label, so the row
                                    ' becomes other.
                                    Case Else
                                        grdList.Rows(i).Cells(strColType).Value = _
                                                            dr.Item("DATA_TYPE") & "(" & _
                                                            dr.Item("COLUMN_FLAGS") & ")"
                                End Select
                            Case 17
                                'TINYINT
                                grdList.Rows(i).Cells(strColType).Value = "数値(ﾊﾞｲﾄ)"
                            Case 2
                                'SMALLINT
                                grdList.Rows(i).Cells(strColType).Value = "数値(整数)"
                            Case 3
                                'INTEGER
                                Select Case dr.Item("COLUMN_FLAGS")
                                    Case 122, 118, 114
                                        '数値型
                                        grdList.Rows(i).Cells(strColType).Value = "数値(長整)"
                                    Case 90
                                        '自動型
                                        grdList.Rows(i).Cells(strColType).Value = "Auto(長整)"
                                    Case Else
                                        grdList.Rows(i).Cells(strColType).Value = _
                                                            dr.Item("DATA_TYPE") & "(" & _
                                                            dr.Item("COLUMN_FLAGS") & ")"
                                End Select
                            Case 4
                                'REAL
                                grdList.Rows(i).Cells(strColType).Value = "数値(単精)"
                            Case 5
                                'FLOAT
                                grdList.Rows(i).Cells(strColType).Value = "数値(倍精)"
                            Case 72
                                'UNIQUEIDENTIFIER
                                Select Case dr.Item("COLUMN_DEFAULT").ToString()
                                    ' COLUMN_DEFAULT tells the two labels apart. An empty default
                                    ' gives the plain numeric label, GenGUID() gives the Auto
                                    ' label, and any other default falls back to "type(flags)".
                                    Case ""
                                        '数値型
                                        grdList.Rows(i).Cells(strColType).Value = "数値(ﾚﾌﾟﾘ)"
                                    Case "GenGUID()"
                                        '自動型
                                        grdList.Rows(i).Cells(strColType).Value = "Auto(ﾚﾌﾟﾘ)"
                                    Case Else
                                        grdList.Rows(i).Cells(strColType).Value = _
                                                            dr.Item("DATA_TYPE") & "(" & _
                                                            dr.Item("COLUMN_FLAGS") & ")"
                                End Select
                            Case 131
                                'NUMERIC
                                grdList.Rows(i).Cells(strColType).Value = "数値(十進)"
                            Case 7
                                'DATE
                                grdList.Rows(i).Cells(strColType).Value = "日付/時刻"
                            Case 6
                                'CURRENCY
                                grdList.Rows(i).Cells(strColType).Value = "通貨"
                            Case 11
                                'BIT
                                grdList.Rows(i).Cells(strColType).Value = "Yes/No"
                            Case 128
                                'BINARY
                                grdList.Rows(i).Cells(strColType).Value = "OLE Object"
                            ' An unlisted type code is shown as its number, which puts the row in
                            ' the other category.
                            Case Else
                                grdList.Rows(i).Cells(strColType).Value = _
                                                            dr.Item("DATA_TYPE").ToString()
                        End Select
                    End If
                    '項目タイプ区分設定
                    'Accessのデータ型一覧は下記より
                    'http://msdn.microsoft.com/en-us/library/bb177829.aspx
                    If strColTypeKbn <> "" Then
                        ' The category is chosen from the label set above, not from the raw code.
                        ' Yes/No maps to a category used only in this branch.
                        Select Case grdList.Rows(i).Cells(strColType).Value
                            Case "OLE Object"
                                grdList.Rows(i).Cells(strColTypeKbn).Value = STR_TYPEKBN_OTHER
                            Case "テキスト", "メモ"
                                grdList.Rows(i).Cells(strColTypeKbn).Value = STR_TYPEKBN_CHAR
                            Case "数値(ﾊﾞｲﾄ)", "数値(整数)", "数値(長整)", "Auto(長整)", _
                                    "数値(単精)", "数値(倍精)", "数値(ﾚﾌﾟﾘ)", "Auto(ﾚﾌﾟﾘ)", _
                                    "数値(十進)", "通貨"
                                grdList.Rows(i).Cells(strColTypeKbn).Value = STR_TYPEKBN_NUMERIC
                            Case "日付/時刻"
                                grdList.Rows(i).Cells(strColTypeKbn).Value = STR_TYPEKBN_DATE
                            Case "Yes/No"
                                grdList.Rows(i).Cells(strColTypeKbn).Value = STR_TYPEKBN_YESNO
                            Case Else
                                grdList.Rows(i).Cells(strColTypeKbn).Value = STR_TYPEKBN_OTHER
                        End Select
                        '不明やバイナリに値が入らないようにReadOnlyに上書き（但しサービス管理・ユーザー登録画面は除く）
                        If grdList.ReadOnly = False Then
                            If grdList.Rows(i).Cells(strColTypeKbn).Value = STR_TYPEKBN_OTHER Then
                                grdList.Rows(i).ReadOnly = True
                                grdList.Rows(i).DefaultCellStyle.BackColor = _
                                                ColorTranslator.FromOle(RGB(230, 230, 230))
                                '選択中の背景色
                                grdList.Rows(i).DefaultCellStyle.SelectionBackColor = _
                                                ColorTranslator.FromOle(RGB(230, 230, 230))
                            End If
                        End If
                    End If
                    '項目設定
                    If strColOutput <> "" Then
                        grdList.Rows(i).Cells(strColOutput).Value = False
                    End If
                    'ソート番号設定
                    If strColSortNo <> "" Then
                        grdList.Rows(i).Cells(strColSortNo).Value = ""
                    End If
                    'ソート設定
                    If strColSort <> "" Then
                        grdList.Rows(i).Cells(strColSort).Value = ""
                    End If
                    dr = Nothing
                Next i

                'No.情報があればNO順に並び直す
                If strNo <> "" Then
                    ' The rows are re-sorted in ascending order by the ordinal number, so the grid
                    ' follows table-definition order.
                    grdList.Sort(grdList.Columns(strNo), System.ComponentModel.ListSortDirection.Ascending)
                    'アクティブCELLの変更
                    If grdList.Rows.Count <> 0 Then
                        ' After sorting, the current cell moves to the name cell of the first row,
                        ' but only when the grid has rows.
                        grdList.CurrentCell = grdList.Item(strName, 0)
                    End If
                End If

            Case clsDb.STR_CSV


                'ダミーのSQL文
                'スキーマから列の情報を取得する
                strSQL = ""
                ' The query reads the file's contents only to learn its result columns. The table
                ' name is placed between brackets exactly as passed.
                strSQL &= "SELECT * FROM [" & strTableName & "]"

                'データテーブルの取得
                dt = clsDb.GetDataTable(strSQL)

                '取得したデータテーブルの列数分、グリッドの行を追加し情報を設定する
                For i = 0 To dt.Columns.Count - 1
                    ' This loop runs over result columns, not data rows, so a file with no data
                    ' rows still lists its columns.
                    grdList.Rows.Add()
                    'No.設定
                    If strNo <> "" Then
                        grdList.Rows(i).Cells(strNo).Value = i + 1
                    End If
                    '列名称設定
                    If strName <> "" Then
                        'カラムエイリアスの小文字・漢字等の場合は自動で[]を付ける
                        If clsCommon.CheckSpecialChar(dt.Columns(i).ColumnName, clsDb.STR_CSV) = True Then
                            grdList.Rows(i).Cells(strName).Value = "[" & dt.Columns(i).ColumnName & "]"
                        Else
                            grdList.Rows(i).Cells(strName).Value = dt.Columns(i).ColumnName
                        End If
                    End If
                    'コメント設定
                    If strComment <> "" Then
                        grdList.Rows(i).Cells(strComment).Value = ""
                    End If
                    '項目タイプ設定
                    If strColType <> "" Then
                        ' The .NET type name of each result column picks the label. For example,
                        ' Int32 and Double both become 数値, and an unlisted type such as Decimal is
                        ' shown by its own name.
                        Select Case dt.Columns(i).DataType.Name
                            Case "String"
                                grdList.Rows(i).Cells(strColType).Value = "テキスト"
                            Case "Int32", "Double"
                                grdList.Rows(i).Cells(strColType).Value = "数値"
                            Case "DateTime"
                                grdList.Rows(i).Cells(strColType).Value = "日付/時刻"
                            Case Else
                                grdList.Rows(i).Cells(strColType).Value = _
                                        dt.Columns(i).DataType.Name
                        End Select
                    End If
                    '項目タイプ区分設定
                    If strColTypeKbn <> "" Then
                        ' The category again depends on the label just written, so both Select
                        ' blocks must agree on the label strings.
                        Select Case grdList.Rows(i).Cells(strColType).Value
                            Case "テキスト"
                                grdList.Rows(i).Cells(strColTypeKbn).Value = STR_TYPEKBN_CHAR
                            Case "数値"
                                grdList.Rows(i).Cells(strColTypeKbn).Value = STR_TYPEKBN_NUMERIC
                            Case "日付/時刻"
                                grdList.Rows(i).Cells(strColTypeKbn).Value = STR_TYPEKBN_DATE
                            Case Else
                                grdList.Rows(i).Cells(strColTypeKbn).Value = STR_TYPEKBN_OTHER
                        End Select
                    End If
                    '不明やバイナリに値が入らないようにReadOnlyに上書き（但しサービス管理・ユーザー登録画面は除く）
                    If grdList.ReadOnly = False Then
                        ' Unlike the other branches, this read-only step sits outside the category
                        ' check, so it reads the category cell even when no category name was set.
                        If grdList.Rows(i).Cells(strColTypeKbn).Value = STR_TYPEKBN_OTHER Then
                            grdList.Rows(i).ReadOnly = True
                            grdList.Rows(i).DefaultCellStyle.BackColor = _
                                            ColorTranslator.FromOle(RGB(230, 230, 230))
                            '選択中の背景色
                            grdList.Rows(i).DefaultCellStyle.SelectionBackColor = _
                                            ColorTranslator.FromOle(RGB(230, 230, 230))
                        End If
                    End If
                    '桁数設定
                    If strColLength <> "" Then
                        ' The file source gives no length, so the cell is always blank.
                        grdList.Rows(i).Cells(strColLength).Value = ""
                    End If
                    '項目設定
                    If strColOutput <> "" Then
                        grdList.Rows(i).Cells(strColOutput).Value = False
                    End If
                    'ソート番号設定
                    If strColSortNo <> "" Then
                        grdList.Rows(i).Cells(strColSortNo).Value = ""
                    End If
                    'ソート設定
                    If strColSort <> "" Then
                        grdList.Rows(i).Cells(strColSort).Value = ""
                    End If
                Next i

            ' Nothing is added for an unrecognised source, and the comment column stays visible
            ' because no rows exist.
            Case Else
                '未対応のデータタイプ・総称名が入っていた

        End Select

        'コメント全て空だったコメントを非表示にする
        If grdList.Rows.Count <> 0 Then
            'コメント列は一旦非表示
            grdList.Columns(strComment).Visible = False
            ' The comment column stays hidden unless some row has a non-empty comment. In VB, a
            ' Nothing value compares equal to "", so unset cells count as empty. For a CSV source
            ' every comment is "", so its comment column always ends hidden.
            For i = 0 To grdList.Rows.Count - 1
                If grdList.Rows(i).Cells(strComment).Value <> "" Then
                    'コメントに値がある行が１行でもあればコメント列を表示する
                    grdList.Columns(strComment).Visible = True
                    Exit For
                End If
            Next i
        End If

    End Sub

End Class
