Option Strict Off

Imports System.IO
Imports System.Text.RegularExpressions
''' <summary>
''' Builds an Excel report from a template workbook. A sheet named "system" holds the settings: SQL,
''' database connection, band rows and cell positions. Print reads that sheet, runs the query and
''' fills the first other sheet. It inserts copies of template band rows for each data row and
''' stages their values in an in-memory grid, which is written to the sheet in one block at the end.
''' GetGroupTableValue supplies group aggregates and SetPageHeader inserts page headers; both share
''' Print's running row index by reference. Callers set the properties, call Print, and read
''' ErrorMessage when it returns False.
''' </summary>
Public Class OutputClass
    '********************************************************************************
    'プロパティ定義
    '********************************************************************************
    'テンプレートファイルのパス
    Private strTemplatePath As String

    ''' <summary>
    ''' Template workbook path. Print rejects a blank path or a missing file, and the extension
    ''' picks the row limit: ".xlsx" uses INT_XLS_MAXROWCOUNT2 and anything else
    ''' INT_XLS_MAXROWCOUNT1. Its file name also names the output file.
    ''' </summary>
    Public Property TemplatePath() As String
        Get
            Return strTemplatePath
        End Get
        Set(ByVal Value As String)
            strTemplatePath = Value
        End Set
    End Property
    '帳票出力先フォルダ・ファイルをオートセーブするか区分
    Private strOutputAutoSave As String

    ''' <summary>
    ''' "1" makes Print check the output folder and whether the target file is in use. When this is
    ''' empty but OutputPath is set, Print sets it to "1" itself, so reading it after Print can show
    ''' a changed value.
    ''' </summary>
    Public Property OutputAutoSave() As String
        Get
            Return strOutputAutoSave
        End Get
        Set(ByVal Value As String)
            strOutputAutoSave = Value
        End Set
    End Property
    '帳票出力先フォルダのパス
    Private strOutputPath As String

    ''' <summary>
    ''' Print strips one trailing backslash and writes the stripped value back here. In desktop mode
    ''' the checked location is a subfolder named after the COMPUTERNAME environment variable; in
    ''' web mode it is this folder, which Print creates when missing.
    ''' </summary>
    Public Property OutputPath() As String
        Get
            Return strOutputPath
        End Get
        Set(ByVal Value As String)
            strOutputPath = Value
        End Set
    End Property
    '抽出条件名
    Private strJokenName() As String

    ''' <summary>
    ''' Condition placeholder names, matched by index with JokenNaiyo. When Nothing, Print fills it
    ''' from the [JOKEN] section, and it then stays set, so a later Print on the same instance skips
    ''' [JOKEN]. Each name is searched for verbatim in the SQL lines.
    ''' </summary>
    Public Property JokenName() As String()
        Get
            Return strJokenName
        End Get
        Set(ByVal Value() As String)
            strJokenName = Value
        End Set
    End Property
    '抽出条件の内容
    Private strJokenNaiyo() As String

    ''' <summary>
    ''' Values for JokenName at the same index. An empty string means the condition is unused, which
    ''' drops the SQL line containing it. Print grows this array to JokenCount and keeps values
    ''' already supplied.
    ''' </summary>
    Public Property JokenNaiyo() As String()
        Get
            Return strJokenNaiyo
        End Get
        Set(ByVal Value() As String)
            strJokenNaiyo = Value
        End Set
    End Property
    '入力項目の項目名
    Private strInputName() As String

    ''' <summary>
    ''' Text searched for in the output sheet; each matching cell gets the InputNaiyo value at the
    ''' same index. Filled from the [INPUT] section when Nothing.
    ''' </summary>
    Public Property InputName() As String()
        Get
            Return strInputName
        End Get
        Set(ByVal Value() As String)
            strInputName = Value
        End Set
    End Property
    '入力項目の内容
    Private strInputNaiyo() As String

    ''' <summary>
    ''' Values for InputName. Entries left Nothing become "", unless the input name matches a
    ''' condition name once its wrapper is stripped; then they take that condition's value.
    ''' </summary>
    Public Property InputNaiyo() As String()
        Get
            Return strInputNaiyo
        End Get
        Set(ByVal Value() As String)
            strInputNaiyo = Value
        End Set
    End Property
    'エラーメッセージ
    Private strErrorMessage As String

    ''' <summary>
    ''' Print clears this at the start and sets it before returning False; DatabaseOpen sets it for
    ''' connection failures. It only carries meaning after a False result.
    ''' </summary>
    Public Property ErrorMessage() As String
        Get
            Return strErrorMessage
        End Get
        Set(ByVal Value As String)
            strErrorMessage = Value
        End Set
    End Property
    'RDログイン区分
    Private bolWebKbn As Boolean

    ''' <summary>
    ''' True selects web mode. Print then creates the output folder if needed and checks OutputPath
    ''' itself rather than a computer-name subfolder. It ends Excel with all three flags False,
    ''' whatever Output= says.
    ''' </summary>
    Public Property WebKbn() As Boolean
        Get
            Return bolWebKbn
        End Get
        Set(ByVal Value As Boolean)
            bolWebKbn = Value
        End Set
    End Property
    '********************************************************************************
    'コンストラクタ定義
    '********************************************************************************
#Region " コンストラクタ定義 "
    ''' <summary>
    ''' No setup happens here; every input comes from the properties, which must be set before
    ''' Print.
    ''' </summary>
    Public Sub New()
        MyBase.New()


    End Sub
#End Region
#Region " 全ての帳票出力メソッド "
    '********************************************************************************
    '*  機能      ：全てのシートの帳票を作成する
    '*  戻り値    ：True      処理結果
    '*  備考      ：
    '********************************************************************************
    Public Function Print() As Boolean

        ' Print returns True once the sheet is filled and handed to clsExcel.ExcelEnd. Each False
        ' return sets strErrorMessage and ends Excel; once the settings are parsed, it also calls
        ' DatabaseClose. objExcelArray receives the system sheet as a 1-based grid. Each section
        ' is found by scanning the INT_COL_SECTION column for a header such as [EXCEL], then
        ' reading key/value rows until the INT_COL_KEY cell is empty.
        Dim objExcelArray(,) As Object
        Dim objExcelSheet As Object
        Dim objTable As DataTable
        Dim strName As String
        Dim strNaiyo As String
        Dim strSql As String
        Dim lstParameter As New List(Of Object)

        Dim i As Integer
        Dim j As Integer


        Dim strOutKbn As String
        Dim intBlankRow As Integer
        Dim intBlankCount As Integer
        Dim intPageRow As Integer

        Dim intGroupName1ColumnNo As Integer
        Dim intGroupName2ColumnNo As Integer
        Dim intGroupName3ColumnNo As Integer
        Dim bolGH1 As Boolean
        Dim bolGH2 As Boolean
        Dim bolGH3 As Boolean

        Dim intDTStartRow As Integer
        Dim intDTEndRow As Integer

        Dim intGF3StartRow As Integer
        Dim intGF3EndRow As Integer
        Dim intGF2StartRow As Integer
        Dim intGF2EndRow As Integer
        Dim intGF1StartRow As Integer
        Dim intGF1EndRow As Integer

        Dim intGH1StartRow As Integer
        Dim intGH1EndRow As Integer
        Dim intGH2StartRow As Integer
        Dim intGH2EndRow As Integer
        Dim intGH3StartRow As Integer
        Dim intGH3EndRow As Integer

        Dim intRHStartRow As Integer
        Dim intRHEndRow As Integer
        Dim intPHStartRow As Integer
        Dim intPHEndRow As Integer

        Dim intRFStartRow As Integer
        Dim intRFEndRow As Integer

        Dim intReYobiInsertRowCount As Integer

        ' arrData is indexed by sheet row and sheet column, and the band fills below stage their
        ' values here. It is written to the sheet in one block after the loop. Its row bound
        ' equals the Excel row limit, so a report that grows past it throws while staging.
        Dim arrData(,) As Object
        Dim arrPrintData(,) As Object
        ' intReYobiInsertRowIndex collects the sheet rows where a page-key group began; they
        ' become horizontal page breaks after the loop. intReYobiInsertRowCount is the first sheet
        ' row at which output bands are inserted.
        Dim intReYobiInsertRowIndex() As Integer
        Dim intReYobiInsertIndexCount As Integer
        ' intPageDTEndRowIndex is the next free sheet row, where the next band copy goes.
        ' intPageDTCount counts rows on the current page; both are passed by reference into
        ' SetPageHeader, which adjusts them.
        Dim intPageDTEndRowIndex As Integer
        Dim intPageDTCount As Integer

        ' Last seen group key text per level. Each level stores its own key and every outer key,
        ' so level 3 compares three values and any difference breaks it.
        Dim strGH1BreakValue As String
        Dim strGH2BreakValue1 As String
        Dim strGH2BreakValue2 As String
        Dim strGH3BreakValue1 As String
        Dim strGH3BreakValue2 As String
        Dim strGH3BreakValue3 As String

        ' intPosition keeps the JokenCount read from [JOKEN]. It stays 0 when the caller supplied
        ' JokenName, and 0 disables input-to-condition matching. intPositionColumnNo is the
        ' objExcelArray row where the position entries start.
        Dim intPosition As Integer
        Dim intInputCount As Integer
        Dim intPositionColumnNo As Integer

        Dim intSystemRowCount As Integer
        Dim intSystemColumnCount As Integer
        Dim intColumnCount As Integer
        Dim intRowCount As Integer

        Dim strDatabase As String
        Dim strServerName As String
        Dim strDatabaseName1 As String
        Dim strUserName As String
        Dim strPassword As String
        Dim strAccessPath As String

        Dim objRange As Object
        Dim strSheetName As String
        Dim bolExists As Boolean

        ' Cleared first so a successful call leaves no earlier message behind.
        strErrorMessage = ""

        '出力対象のテンプレートファイルのパスを確認
        If Trim(strTemplatePath) = "" Then
            strErrorMessage = "テンプレートファイルが未指定です。"
            Return False
        End If

        'テンプレートファイルの存在確認
        If File.Exists(strTemplatePath) = False Then
            strErrorMessage = "テンプレートファイルが存在しません。"
            Return False
        End If

        '出力先フォルダの存在確認
        If strOutputAutoSave = "" And Trim(strOutputPath) <> "" Then
            ' An output path with no mode set implies auto-save. In web mode the folder is created
            ' here, so the existence check below passes for it.
            strOutputAutoSave = "1"
            If bolWebKbn = True Then
                ' Removes one trailing backslash so later joins with "\" don't double it; e.g.
                ' "out\" becomes "out".
                If Microsoft.VisualBasic.Right(strOutputPath, 1) = "\" Then strOutputPath = Microsoft.VisualBasic.Mid(strOutputPath, 1, Len(strOutputPath) - 1)
                If IO.Directory.Exists(strOutputPath) = False Then
                    IO.Directory.CreateDirectory(strOutputPath)
                End If
            End If
        End If
        ' Auto-save checks run in order: path given, folder exists, then the target file not in
        ' use. The first failure returns with its own message.
        If strOutputAutoSave = "1" Then
            If Trim(strOutputPath) = "" Then
                strErrorMessage = "出力先フォルダが未指定です。" & vbNewLine & "オプションの帳票出力先フォルダを設定してください。"
                Return False
            End If
            ' Repeats the strip for desktop mode and for paths the caller marked "1" directly;
            ' only one trailing backslash is removed.
            If Microsoft.VisualBasic.Right(strOutputPath, 1) = "\" Then strOutputPath = Microsoft.VisualBasic.Mid(strOutputPath, 1, Len(strOutputPath) - 1)
            If Directory.Exists(strOutputPath) = False Then
                strErrorMessage = "出力先フォルダが存在しません。"
                Return False
            End If
            If bolWebKbn = False Then
                ' In desktop mode the check targets the computer-name subfolder, the same folder
                ' later passed to ExcelEnd. A False from clsCommon.CheckOutputFile is reported as
                ' the file being in use.
                If clsCommon.CheckOutputFile(strOutputPath & "\" & Environ("COMPUTERNAME"), System.IO.Path.GetFileName(strTemplatePath)) = False Then
                    strErrorMessage = "出力先ファイルが使用中です。" & vbNewLine & System.IO.Path.GetFileName(strTemplatePath) & " を閉じてから実行してください。"
                    Return False
                End If
            Else
                ' In web mode the check uses OutputPath directly, matching the web ExcelEnd call
                ' at the end.
                If clsCommon.CheckOutputFile(strOutputPath, System.IO.Path.GetFileName(strTemplatePath)) = False Then
                    strErrorMessage = "出力先ファイルが使用中です。" & vbNewLine & System.IO.Path.GetFileName(strTemplatePath) & " を閉じてから実行してください。"
                    Return False
                End If
            End If
        End If

        ' Opens the template through clsExcel. From here every failure path calls ExcelEnd with
        ' empty names and False flags before returning.
        clsExcel.ExcelStart(strTemplatePath, False)

        'データ取得までに失敗した場合は、Excelとデータベースを閉じてから戻る
        Try

        ' First scan: whether a sheet named exactly "system" exists; the comparison is
        ' case-sensitive.
        bolExists = False
        For intCount = 1 To clsExcel.objSheets.Count
            If clsExcel.objSheets(intCount).Name = "system" Then
                bolExists = True
                Exit For
            End If
        Next

        ' Second scan: the name of the first sheet that is not "system"; that sheet receives the
        ' report.
        strSheetName = ""
        For intCount = 1 To clsExcel.objSheets.Count
            If clsExcel.objSheets(intCount).Name <> "system" Then
                strSheetName = clsExcel.objSheets(intCount).Name
                Exit For
            End If
        Next

        ' Without a system sheet there are no settings to read, so Excel is ended before
        ' returning. This return happens inside the Try, so the Catch is not involved.
        If bolExists = False Then
            clsExcel.ExcelEnd("", "", False, False, False)
            strErrorMessage = "帳票設定されていないテンプレートファイルは処理できません。"
            Return False
        End If

        ' The system sheet is read through clsExcel.objSheet; it is switched to the report sheet
        ' once the database is open.
        clsExcel.objSheet = clsExcel.objSheets("system")

        objRange = clsExcel.objSheet
        ' The row count is the absolute number of the last used row plus one. The grid therefore
        ' always ends with an empty row, and every key-reading loop stops there at the latest;
        ' e.g. used rows ending at 40 read rows 1 to 41. The column count likewise uses the last
        ' used column's absolute number, so reading starts at cell (1,1).
        intSystemRowCount = objRange.UsedRange.Rows(objRange.UsedRange.Rows.Count).Row + 1
        intSystemColumnCount = objRange.UsedRange.Columns(objRange.UsedRange.Columns.Count).Column
        ReDim objExcelArray(intSystemRowCount, intSystemColumnCount)
        ' Range.Value returns a 1-based two-dimensional array, which is why every index below
        ' starts at 1.
        objExcelArray = objRange.Range(objRange.Cells(1, 1), objRange.Cells(intSystemRowCount, intSystemColumnCount)).Value

        ' The settings are in memory before the sheet is deleted, so the output never contains
        ' them. Alerts are off only around Delete, so Excel shows no confirmation prompt.
        clsExcel.objApp.DisplayAlerts = False
        objRange.Delete()
        clsExcel.objApp.DisplayAlerts = True

        objRange = Nothing

        ' Pattern used for every section: this loop leaves i on the header row and the next line
        ' moves to its first key row. If the header is missing, i ends past the last row and the
        ' next read throws; the Catch below reports that as a settings failure.
        For i = 1 To intSystemRowCount
            If objExcelArray(i, INT_COL_SECTION) = "[EXCEL]" Then
                Exit For
            End If
        Next

        i = i + 1

        '------------------------------------------------------------------------------------------
        'Excelの帳票出力設定
        '------------------------------------------------------------------------------------------
        strOutKbn = ""
        strNaiyo = ""
        intBlankRow = 0
        ' Keys include the trailing "=" and match exactly; unknown keys are skipped. Output=
        ' chooses how Excel is ended at the close of Print. NoData="1" makes an empty result an
        ' error. BlankRow pads groups to a fixed number of rows. PageRow is the number of rows per
        ' page, and 0 means no page headers. CInt throws into the Catch on non-numeric text.
        Do While objExcelArray(i, INT_COL_KEY) <> ""
            Select Case objExcelArray(i, INT_COL_KEY)
                Case "Output="
                    strOutKbn = CStr(objExcelArray(i, INT_COL_VALUE))
                Case "NoData="
                    strNaiyo = CStr(objExcelArray(i, INT_COL_VALUE))
                Case "BlankRow="
                    intBlankRow = CInt(objExcelArray(i, INT_COL_VALUE))
                Case "PageRow="
                    intPageRow = CInt(objExcelArray(i, INT_COL_VALUE))
            End Select
            i = i + 1
        Loop

        '------------------------------------------------------------------------------------------
        'Excelの抽出条件設定
        '------------------------------------------------------------------------------------------
        If strJokenName Is Nothing Then
            For i = 1 To intSystemRowCount
                If objExcelArray(i, INT_COL_SECTION) = "[JOKEN]" Then
                    Exit For
                End If
            Next
            i = i + 1
            j = 0
            Do While objExcelArray(i, INT_COL_KEY) <> ""
                Select Case objExcelArray(i, INT_COL_KEY)
                    Case "JokenCount="
                        intPosition = CInt(objExcelArray(i, INT_COL_VALUE))
                        If intPosition <> 0 Then
                            If strJokenNaiyo Is Nothing Then
                                ' ReDim Preserve keeps values the caller already set and grows the
                                ' array only when it is shorter than JokenCount. E.g. two supplied
                                ' values and JokenCount 3 give three slots, the third Nothing.
                                ReDim Preserve strJokenNaiyo(intPosition - 1)
                            ElseIf UBound(strJokenNaiyo) < intPosition - 1 Then
                                ReDim Preserve strJokenNaiyo(intPosition - 1)
                            End If
                        End If
                    Case Else
                        ' Each non-count row appends its name from INT_COL_JOKENNAME. A missing
                        ' value becomes "" so later comparisons and replacements work on text.
                        ReDim Preserve strJokenName(j)
                        strJokenName(j) = objExcelArray(i, INT_COL_JOKENNAME)
                        If strJokenNaiyo(j) Is Nothing Then
                            strJokenNaiyo(j) = ""
                        End If
                        j = j + 1
                End Select
                i = i + 1
            Loop
        End If


        '------------------------------------------------------------------------------------------
        'Excelの入力項目設定
        '------------------------------------------------------------------------------------------
        If strInputName Is Nothing Then
            For i = 1 To intSystemRowCount
                If objExcelArray(i, INT_COL_SECTION) = "[INPUT]" Then
                    Exit For
                End If
            Next
            i = i + 1
            j = 0
            Do While objExcelArray(i, INT_COL_KEY) <> ""
                Select Case objExcelArray(i, INT_COL_KEY)
                    Case "InputCount="
                        intInputCount = CInt(objExcelArray(i, INT_COL_VALUE))
                        If intInputCount <> 0 Then
                            If strInputNaiyo Is Nothing Then
                                ReDim Preserve strInputNaiyo(intInputCount - 1)
                            ElseIf UBound(strInputNaiyo) < intInputCount - 1 Then
                                ReDim Preserve strInputNaiyo(intInputCount - 1)
                            End If
                        End If
                    Case Else
                        ' Names are appended in sheet order, so index j pairs each name with
                        ' strInputNaiyo(j).
                        ReDim Preserve strInputName(j)
                        strInputName(j) = objExcelArray(i, INT_COL_JOKENNAME)
                        If strInputNaiyo(j) Is Nothing Then
                            strInputNaiyo(j) = ""

                            If intPosition <> 0 Then '抽出条件数が0ではない場合

                                For intPositionCounter = 0 To intPosition - 1

                                    ' Names are compared with their wrappers removed: "inp[" and
                                    ' "]" from the input name, and "para[※", "para[" and "]" from
                                    ' the condition name. E.g. "inp[Code]" and "para[※Code]" both
                                    ' reduce to "Code", so the input takes that condition's value.
                                    ' The first match wins.
                                    If Replace(Replace(strInputName(j), "inp[", ""), "]", "") = Replace(Replace(Replace(strJokenName(intPositionCounter), "para[※", ""), "para[", ""), "]", "") Then

                                        strInputNaiyo(j) = strJokenNaiyo(intPositionCounter)
                                        Exit For

                                    End If

                                Next

                            End If

                        End If
                        j = j + 1
                End Select
                i = i + 1
            Loop
        End If


        '------------------------------------------------------------------------------------------
        'ExcelのDatabase設定
        '------------------------------------------------------------------------------------------
        For i = 1 To intSystemRowCount
            If objExcelArray(i, INT_COL_SECTION) = "[DATABASE]" Then
                Exit For
            End If
        Next
        i = i + 1
        strDatabase = ""
        strServerName = ""
        strDatabaseName1 = ""
        strUserName = ""
        strPassword = ""
        strAccessPath = ""
        Do While objExcelArray(i, INT_COL_KEY) <> ""
            Select Case objExcelArray(i, INT_COL_KEY)
                Case "Database="
                    strDatabase = CStr(objExcelArray(i, INT_COL_VALUE))
                Case "ServerName="
                    strServerName = CStr(objExcelArray(i, INT_COL_VALUE))
                Case "DatabaseName="
                    strDatabaseName1 = CStr(objExcelArray(i, INT_COL_VALUE))
                Case "UserName="
                    strUserName = CStr(objExcelArray(i, INT_COL_VALUE))
                Case "Password="
                    strPassword = CStr(objExcelArray(i, INT_COL_VALUE))
                Case "AccessPath="
                    strAccessPath = CStr(objExcelArray(i, INT_COL_VALUE))

            End Select
            i = i + 1
        Loop

        'データベースに接続
        If DatabaseOpen(strDatabase, strServerName, strDatabaseName1, strUserName, strPassword, strAccessPath) = False Then
            clsExcel.ExcelEnd("", "", False, False, False)
            Return False
        End If

        ' From here objExcelSheet is the report sheet. clsExcel.objSheet is pointed at it too,
        ' because SetPageHeader takes the sheet from clsExcel.
        clsExcel.objSheet = clsExcel.objSheets(strSheetName)
        objExcelSheet = clsExcel.objSheet

        For i = 1 To intSystemRowCount
            If objExcelArray(i, INT_COL_SECTION) = "[SQL]" Then
                Exit For
            End If
        Next

        ' [SQL] lines are concatenated, each followed by a newline, and SqlCount= is ignored.
        i = i + 1
        strSql = ""
        Do While objExcelArray(i, INT_COL_KEY) <> ""
            Select Case objExcelArray(i, INT_COL_KEY)
                Case "SqlCount="

                Case Else
                    ' A line with a "para[" marker and a "]" is handled for the first condition
                    ' name found in it. If no condition name occurs in it, or JokenName is
                    ' Nothing, the line is left out of the SQL.
                    If InStr(CStr(objExcelArray(i, INT_COL_VALUE)), "para[") <> 0 And InStr(CStr(objExcelArray(i, INT_COL_VALUE)), "]") <> 0 Then

                        If Not strJokenName Is Nothing Then

                            For j = 0 To UBound(strJokenName)

                                If InStr(CStr(objExcelArray(i, INT_COL_VALUE)), strJokenName(j)) <> 0 Then

                                    If strJokenNaiyo(j) <> "" Then
                                        '空白以外であれば

                                        'クォートで囲まれた条件値はパラメータで渡し、それ以外（入力チェック済の数値・日付等）は置き換える
                                        strSql = strSql & Replace(Regex.Replace(CStr(objExcelArray(i, INT_COL_VALUE)), "N?'([^']*)" & Regex.Escape(strJokenName(j)) & "([^']*)'",
                                                                                Function(m As Match)
                                                                                    ' Each quoted literal containing the placeholder,
                                                                                    ' with or without an N prefix, becomes one "?". Its
                                                                                    ' text, with the value spliced in, is added to
                                                                                    ' lstParameter; e.g. N'%para[Name]%' with value abc
                                                                                    ' leaves ? and adds %abc%. The outer Replace then
                                                                                    ' substitutes unquoted occurrences directly.
                                                                                    ' Parameters are appended in SQL text order, which
                                                                                    ' the positional "?" markers rely on.
                                                                                    lstParameter.Add(m.Groups(1).Value & strJokenNaiyo(j) & m.Groups(2).Value)
                                                                                    Return "?"
                                                                                End Function), strJokenName(j), strJokenNaiyo(j)) & vbNewLine


                                    Else
                                        'パラメータの値が空白であった場合、AND条件は無効とし戻り値が必ず"False"となるようにする。
                                        '2つ目の条件を使用する場合の1つ目の条件で、Aで「<>」、Bで「<=」を条件としてセットしている場合、
                                        'パラメータの値が空白であってもセットしたAND条件が適用される。（この場合、Aが必ず真なのでBの真偽で戻り値が決まってしまう）
                                        If Mid(CStr(objExcelArray(i, INT_COL_VALUE)), 1, 6) = " AND (" Then

                                            ' An always-false seed " AND (1<>1" replaces the empty
                                            ' condition, with no newline, so lines that follow
                                            ' inside the group attach to it.
                                            strSql &= " AND (1<>1"

                                        End If

                                    End If

                                    ' Stops at the first matching condition, so a line uses at
                                    ' most one condition value.
                                    Exit For

                                End If

                            Next

                        End If

                    Else

                        ' Lines without a placeholder are copied unchanged, including group
                        ' closers.
                        strSql &= objExcelArray(i, INT_COL_VALUE) & vbNewLine

                    End If

            End Select
            i = i + 1
        Loop

        ' Removes groups in which every condition was empty. E.g. " AND (1<>1" followed by a line
        ' " )" gives "AND (1<>1 )", and deleting that text drops the whole group. The match is
        ' exact, so other spacing leaves the false seed in place.
        If InStr(strSql, "AND (1<>1 )") <> 0 Then

            strSql = Replace(strSql, "AND (1<>1 )", "")

        End If

        For i = 1 To intSystemRowCount
            If objExcelArray(i, INT_COL_SECTION) = "[ROW]" Then
                Exit For
            End If
        Next
        ' [ROW] gives start and end sheet rows for each band. 0, also the default for an absent
        ' key, means the band is not used.
        i = i + 1
        intReYobiInsertRowCount = 0
        Do While objExcelArray(i, INT_COL_KEY) <> ""
            Select Case objExcelArray(i, INT_COL_KEY)
                Case "RHStartRow="
                    intRHStartRow = CInt(objExcelArray(i, INT_COL_VALUE))
                Case "RHEndRow="
                    intRHEndRow = CInt(objExcelArray(i, INT_COL_VALUE))
                Case "PHStartRow="
                    intPHStartRow = CInt(objExcelArray(i, INT_COL_VALUE))
                Case "PHEndRow="
                    intPHEndRow = CInt(objExcelArray(i, INT_COL_VALUE))
                Case "GH1StartRow="
                    intGH1StartRow = CInt(objExcelArray(i, INT_COL_VALUE))
                Case "GH1EndRow="
                    intGH1EndRow = CInt(objExcelArray(i, INT_COL_VALUE))
                    ' intReYobiInsertRowCount tracks the largest end row among the GH, DT and GF
                    ' bands only; the RH, PH and RF rows are not considered.
                    If intReYobiInsertRowCount < intGH1EndRow Then
                        intReYobiInsertRowCount = intGH1EndRow
                    End If
                Case "GH2StartRow="
                    intGH2StartRow = CInt(objExcelArray(i, INT_COL_VALUE))
                Case "GH2EndRow="
                    intGH2EndRow = CInt(objExcelArray(i, INT_COL_VALUE))
                    If intReYobiInsertRowCount < intGH2EndRow Then
                        intReYobiInsertRowCount = intGH2EndRow
                    End If
                Case "GH3StartRow="
                    intGH3StartRow = CInt(objExcelArray(i, INT_COL_VALUE))
                Case "GH3EndRow="
                    intGH3EndRow = CInt(objExcelArray(i, INT_COL_VALUE))
                    If intReYobiInsertRowCount < intGH3EndRow Then
                        intReYobiInsertRowCount = intGH3EndRow
                    End If
                Case "DTStartRow="
                    intDTStartRow = CInt(objExcelArray(i, INT_COL_VALUE))
                Case "DTEndRow="
                    intDTEndRow = CInt(objExcelArray(i, INT_COL_VALUE))
                    If intReYobiInsertRowCount < intDTEndRow Then
                        intReYobiInsertRowCount = intDTEndRow
                    End If
                Case "GF3StartRow="
                    intGF3StartRow = CInt(objExcelArray(i, INT_COL_VALUE))
                Case "GF3EndRow="
                    intGF3EndRow = CInt(objExcelArray(i, INT_COL_VALUE))
                    If intReYobiInsertRowCount < intGF3EndRow Then
                        intReYobiInsertRowCount = intGF3EndRow
                    End If
                Case "GF2StartRow="
                    intGF2StartRow = CInt(objExcelArray(i, INT_COL_VALUE))
                Case "GF2EndRow="
                    intGF2EndRow = CInt(objExcelArray(i, INT_COL_VALUE))
                    If intReYobiInsertRowCount < intGF2EndRow Then
                        intReYobiInsertRowCount = intGF2EndRow
                    End If
                Case "GF1StartRow="
                    intGF1StartRow = CInt(objExcelArray(i, INT_COL_VALUE))
                Case "GF1EndRow="
                    intGF1EndRow = CInt(objExcelArray(i, INT_COL_VALUE))
                    If intReYobiInsertRowCount < intGF1EndRow Then
                        intReYobiInsertRowCount = intGF1EndRow
                    End If
                Case "RFStartRow="
                    intRFStartRow = CInt(objExcelArray(i, INT_COL_VALUE))
                Case "RFEndRow="
                    intRFEndRow = CInt(objExcelArray(i, INT_COL_VALUE))
            End Select
            i = i + 1
        Loop
        ' One past that maximum is the first row below those bands, where output starts; e.g. GH1
        ' at 5–5, DT at 6–6 and GF1 at 7–8 give 9. The template bands stay above the output until
        ' they are deleted at the end. With none of these bands the value stays 0, and the final
        ' block write is skipped.
        If intReYobiInsertRowCount <> 0 Then
            intReYobiInsertRowCount = intReYobiInsertRowCount + 1
        End If
        '------------------------------------------------------------------------------------------
        'Excelのグループ設定
        '------------------------------------------------------------------------------------------
        For i = 1 To intSystemRowCount
            If objExcelArray(i, INT_COL_SECTION) = "[POSITION]" Then
                Exit For
            End If
        Next
        ' [POSITION]: PositionCount= rows are skipped, and the loop stops at the first other key,
        ' which is the first position entry.
        i = i + 1
        Do While objExcelArray(i, INT_COL_KEY) <> ""
            Select Case objExcelArray(i, INT_COL_KEY)
                Case "PositionCount="

                Case Else
                    Exit Do
            End Select
            i = i + 1
        Loop

        ' Every band fill later starts at this row and walks until an empty key. It uses the
        ' entries whose INT_COL_POSROWSETUP tag names the band being filled.
        intPositionColumnNo = i

        ' [GROUPNAME]: a non-empty name gives the level's DataTable column from INT_COL_POSINDEX.
        ' "True" in INT_COL_POSPAGEKEY makes a change of that group start a new page. An empty
        ' name sets -1, which disables the level; a level whose key row is absent keeps 0 and
        ' groups on column 0.
        For i = 1 To intSystemRowCount
            If objExcelArray(i, INT_COL_SECTION) = "[GROUPNAME]" Then
                Exit For
            End If
        Next
        i = i + 1
        Do While objExcelArray(i, INT_COL_KEY) <> ""
            Select Case objExcelArray(i, INT_COL_KEY)
                Case "GroupNameCount="

                Case "GroupName1="
                    If objExcelArray(i, INT_COL_POSNAME) <> "" Then
                        intGroupName1ColumnNo = objExcelArray(i, INT_COL_POSINDEX)
                        If objExcelArray(i, INT_COL_POSPAGEKEY) = "True" Then
                            bolGH1 = True
                        Else
                            bolGH1 = False
                        End If
                    Else
                        intGroupName1ColumnNo = -1
                        bolGH1 = False
                    End If
                Case "GroupName2="
                    If objExcelArray(i, INT_COL_POSNAME) <> "" Then
                        intGroupName2ColumnNo = objExcelArray(i, INT_COL_POSINDEX)
                        If objExcelArray(i, INT_COL_POSPAGEKEY) = "True" Then
                            bolGH2 = True
                        Else
                            bolGH2 = False
                        End If
                    Else
                        intGroupName2ColumnNo = -1
                        bolGH2 = False
                    End If
                Case "GroupName3="
                    If objExcelArray(i, INT_COL_POSNAME) <> "" Then
                        intGroupName3ColumnNo = objExcelArray(i, INT_COL_POSINDEX)
                        If objExcelArray(i, INT_COL_POSPAGEKEY) = "True" Then
                            bolGH3 = True
                        Else
                            bolGH3 = False
                        End If
                    Else
                        intGroupName3ColumnNo = -1
                        bolGH3 = False
                    End If
            End Select
            i = i + 1
        Loop

        ' Break values start as "", so the first row opens each group unless its key text is
        ' itself empty.
        strGH1BreakValue = ""
        strGH2BreakValue1 = ""
        strGH2BreakValue2 = ""
        strGH3BreakValue1 = ""
        strGH3BreakValue2 = ""
        strGH3BreakValue3 = ""
        intReYobiInsertRowIndex = Nothing
        intReYobiInsertIndexCount = 0
        intBlankCount = 0
        intPageDTCount = 0

        '拡張子により出力可能行数が異なる
        If Path.GetExtension(strTemplatePath) = ".xlsx" Then
            intRowCount = INT_XLS_MAXROWCOUNT2
        Else
            intRowCount = INT_XLS_MAXROWCOUNT1
        End If

        ' Column count comes from the report sheet's last used column; arrData spans the row limit
        ' by this many columns.
        intColumnCount = objExcelSheet.UsedRange.Columns(objExcelSheet.UsedRange.Columns.Count).Column
        ReDim arrData(intRowCount, intColumnCount)

        Catch ex As Exception
            ' Failures while parsing the settings land here. DatabaseClose is called even if the
            ' database was not yet opened.
            DatabaseClose()
            clsExcel.ExcelEnd("", "", False, False, False)
            strErrorMessage = "帳票出力に失敗しました。帳票設定を確認してください。"
            Return False
        End Try

        '出力するデータを取得
        Try
            ' Parameters are passed as an array in the order they were collected while building
            ' the SQL.
            objTable = clsDb.GetDataTable(strSql, lstParameter.ToArray())
        Catch ex As Exception
            DatabaseClose()
            clsExcel.ExcelEnd("", "", False, False, False)
            strErrorMessage = "データ抽出に失敗しました。帳票設定を確認してください。"
            Return False
        End Try
        ' With no rows and NoData not "1", processing continues. Only literal positions and page
        ' headers appear, because the row loop does not run.
        If objTable.Rows.Count = 0 And strNaiyo = "1" Then
            DatabaseClose()
            clsExcel.ExcelEnd("", "", False, False, False)
            strErrorMessage = "該当データが存在しません。"
            Return False
        End If

        Try
            '------------------------------------------------------------------------------------------
            '定位置印字列設定（冒頭）
            '------------------------------------------------------------------------------------------
            If intRHStartRow <> 0 Then
                intRowCount = intRHEndRow - intRHStartRow + 1
                ' arrPrintData is 0-based. POSROWINDEX is the row offset inside the band, and
                ' POSCOLUMNINDEX the column offset, with 0 meaning sheet column 1.
                ReDim arrPrintData(intRowCount - 1, intColumnCount - 1)
                i = intPositionColumnNo
                Do While objExcelArray(i, INT_COL_KEY) <> ""
                    If objExcelArray(i, INT_COL_POSROWSETUP) = "[RH]" Then
                        If CStr(objExcelArray(i, INT_COL_POSINDEX)) <> "" Then
                            ' Data-bound entries are skipped for an empty table, since there is no
                            ' row to read; literal entries are still written.
                            If objTable.Rows.Count <> 0 Then
                                arrPrintData(CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX))) = _
                                        GetGroupTableValue(objTable, 0, True, True, "0", -1, -1, -1, "", "", "", CStr(objExcelArray(i, INT_COL_POSNAME)), CInt(objExcelArray(i, INT_COL_POSINDEX)), CStr(objExcelArray(i, INT_COL_POSTYPEKBN)))

                            End If
                        Else
                            arrPrintData(CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX))) = objExcelArray(i, INT_COL_POSNAME)
                        End If
                    End If
                    i = i + 1
                Loop
                objExcelSheet.Range(objExcelSheet.Cells(intRHStartRow, 1), objExcelSheet.Cells(intRHEndRow, intColumnCount)).Value = arrPrintData
            End If

            '------------------------------------------------------------------------------------------
            '定位置印字列設定（後行）
            '------------------------------------------------------------------------------------------
            If intRFStartRow <> 0 Then
                intRowCount = intRFEndRow - intRFStartRow + 1
                ReDim arrPrintData(intRowCount - 1, intColumnCount - 1)
                i = intPositionColumnNo
                Do While objExcelArray(i, INT_COL_KEY) <> ""
                    If objExcelArray(i, INT_COL_POSROWSETUP) = "[RF]" Then
                        If CStr(objExcelArray(i, INT_COL_POSINDEX)) <> "" Then
                            If objTable.Rows.Count <> 0 Then
                                arrPrintData(CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX))) = _
                                        GetGroupTableValue(objTable, objTable.Rows.Count - 1, True, False, "0", -1, -1, -1, "", "", "", CStr(objExcelArray(i, INT_COL_POSNAME)), CInt(objExcelArray(i, INT_COL_POSINDEX)), CStr(objExcelArray(i, INT_COL_POSTYPEKBN)))

                            End If
                        Else
                            arrPrintData(CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX))) = objExcelArray(i, INT_COL_POSNAME)
                        End If
                    End If
                    i = i + 1
                Loop
                objExcelSheet.Range(objExcelSheet.Cells(intRFStartRow, 1), objExcelSheet.Cells(intRFEndRow, intColumnCount)).Value = arrPrintData
            End If

            '------------------------------------------------------------------------------------------
            '定位置印字列設定
            '------------------------------------------------------------------------------------------
            intPageDTEndRowIndex = intReYobiInsertRowCount
            If intPageRow <> 0 Then
                intPageDTCount = intPageRow
                SetPageHeader(clsExcel, intPageRow, intPageDTCount, intPHStartRow, intPHEndRow, intPositionColumnNo, objExcelArray, intPageDTEndRowIndex, arrData, objTable, 0)
            End If

            '------------------------------------------------------------------------------------------
            'グループ処理設定
            '------------------------------------------------------------------------------------------

            For intIndex = 0 To objTable.Rows.Count - 1

                If intGroupName1ColumnNo <> -1 Then

                    If strGH1BreakValue <> objTable.Rows(intIndex)(intGroupName1ColumnNo).ToString Then
                        strGH1BreakValue = objTable.Rows(intIndex)(intGroupName1ColumnNo).ToString

                        ' The blank-row counter belongs to the innermost configured level; this
                        ' reset applies only when level 1 is the only level.
                        If intBlankRow <> 0 And intGroupName1ColumnNo <> -1 And intGroupName2ColumnNo = -1 And intGroupName3ColumnNo = -1 Then
                            intBlankCount = 0
                        End If

                        ' A level-1 change starts a new page only when level 1 is the innermost
                        ' page-key level. Deeper page-key levels record the break themselves,
                        ' because their keys include level 1. The first row is excluded. The
                        ' recorded row is the insertion point before the page header. Forcing the
                        ' count to PageRow makes SetPageHeader insert a header with no rows to
                        ' move.
                        If bolGH1 = True And bolGH2 = False And bolGH3 = False And intIndex <> 0 Then

                            ReDim Preserve intReYobiInsertRowIndex(intReYobiInsertIndexCount)
                            intReYobiInsertRowIndex(intReYobiInsertIndexCount) = intPageDTEndRowIndex
                            intReYobiInsertIndexCount = intReYobiInsertIndexCount + 1

                            If intPageRow <> 0 Then
                                intPageDTCount = intPageRow
                                SetPageHeader(clsExcel, intPageRow, intPageDTCount, intPHStartRow, intPHEndRow, intPositionColumnNo, objExcelArray, intPageDTEndRowIndex, arrData, objTable, intIndex)
                            End If

                        End If


                        If intGH1StartRow <> 0 Then

                            If intPageRow <> 0 Then
                                ' SetPageHeader is called before Copy because it copies the PH
                                ' rows itself, which would replace the band just copied.
                                SetPageHeader(clsExcel, intPageRow, intPageDTCount, intPHStartRow, intPHEndRow, intPositionColumnNo, objExcelArray, intPageDTEndRowIndex, arrData, objTable, intIndex)
                            End If
                            objExcelSheet.Rows(intGH1StartRow & ":" & intGH1EndRow).Copy()
                            '行を挿入する行にリストを代入する
                            objExcelSheet.Rows(intPageDTEndRowIndex).Insert(Shift:=INT_XLS_DOWN)

                            i = intPositionColumnNo
                            Do While objExcelArray(i, INT_COL_KEY) <> ""
                                If objExcelArray(i, INT_COL_POSROWSETUP) = "[GH1]" Then
                                    If CStr(objExcelArray(i, INT_COL_POSINDEX)) <> "" Then
                                        ' The arrData row is the insertion row plus POSROWINDEX,
                                        ' and the column is POSCOLUMNINDEX + 1 so it matches sheet
                                        ' columns; e.g. insertion at row 12 with offsets 0 and 2
                                        ' stages at arrData(12, 3). Start True with header True
                                        ' makes GetGroupTableValue read forward from this first
                                        ' row of the group.
                                        arrData(intPageDTEndRowIndex + CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX)) + 1) = _
                                            GetGroupTableValue(objTable, intIndex, True, True, "1", intGroupName1ColumnNo, -1, -1, objTable.Rows(intIndex)(intGroupName1ColumnNo).ToString, "", "", CStr(objExcelArray(i, INT_COL_POSNAME)), CInt(objExcelArray(i, INT_COL_POSINDEX)), CStr(objExcelArray(i, INT_COL_POSTYPEKBN)))

                                    Else
                                        arrData(intPageDTEndRowIndex + CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX)) + 1) = objExcelArray(i, INT_COL_POSNAME)
                                    End If

                                End If
                                i = i + 1
                            Loop

                            ' The index advances by the band height; e.g. GH1 at rows 3–4 adds 2.
                            intPageDTEndRowIndex = intPageDTEndRowIndex + (intGH1EndRow - intGH1StartRow + 1)

                            If intPageRow <> 0 Then
                                intPageDTCount = intPageDTCount + (intGH1EndRow - intGH1StartRow + 1)
                            End If

                        End If
                    End If

                End If

                If intGroupName2ColumnNo <> -1 Then

                    ' Level 2 breaks when either the level-1 or the level-2 value changes, so a
                    ' new outer group always reopens inner groups. This reads the level-1 column,
                    ' so level 2 requires level 1 to be configured.
                    If strGH2BreakValue1 <> objTable.Rows(intIndex)(intGroupName1ColumnNo).ToString Or _
                       strGH2BreakValue2 <> objTable.Rows(intIndex)(intGroupName2ColumnNo).ToString Then
                        strGH2BreakValue1 = objTable.Rows(intIndex)(intGroupName1ColumnNo).ToString
                        strGH2BreakValue2 = objTable.Rows(intIndex)(intGroupName2ColumnNo).ToString

                        If intBlankRow <> 0 And intGroupName1ColumnNo <> -1 And intGroupName2ColumnNo <> -1 And intGroupName3ColumnNo = -1 Then
                            intBlankCount = 0
                        End If

                        ' Level 2 records the page break when levels 1 and 2 are page keys and
                        ' level 3 is not.
                        If bolGH1 = True And bolGH2 = True And bolGH3 = False And intIndex <> 0 Then

                            ReDim Preserve intReYobiInsertRowIndex(intReYobiInsertIndexCount)
                            intReYobiInsertRowIndex(intReYobiInsertIndexCount) = intPageDTEndRowIndex
                            intReYobiInsertIndexCount = intReYobiInsertIndexCount + 1

                            If intPageRow <> 0 Then
                                intPageDTCount = intPageRow
                                SetPageHeader(clsExcel, intPageRow, intPageDTCount, intPHStartRow, intPHEndRow, intPositionColumnNo, objExcelArray, intPageDTEndRowIndex, arrData, objTable, intIndex)
                            End If

                        End If

                        If intGH2StartRow <> 0 Then

                            If intPageRow <> 0 Then
                                SetPageHeader(clsExcel, intPageRow, intPageDTCount, intPHStartRow, intPHEndRow, intPositionColumnNo, objExcelArray, intPageDTEndRowIndex, arrData, objTable, intIndex)
                            End If

                            objExcelSheet.Rows(intGH2StartRow & ":" & intGH2EndRow).Copy()
                            '行を挿入する行にリストを代入する
                            objExcelSheet.Rows(intPageDTEndRowIndex).Insert(Shift:=INT_XLS_DOWN)

                            i = intPositionColumnNo
                            Do While objExcelArray(i, INT_COL_KEY) <> ""
                                If objExcelArray(i, INT_COL_POSROWSETUP) = "[GH2]" Then
                                    If CStr(objExcelArray(i, INT_COL_POSINDEX)) <> "" Then
                                        arrData(intPageDTEndRowIndex + CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX)) + 1) = _
                                            GetGroupTableValue(objTable, intIndex, True, True, "2", intGroupName1ColumnNo, intGroupName2ColumnNo, -1, objTable.Rows(intIndex)(intGroupName1ColumnNo).ToString, objTable.Rows(intIndex)(intGroupName2ColumnNo).ToString, "", CStr(objExcelArray(i, INT_COL_POSNAME)), CInt(objExcelArray(i, INT_COL_POSINDEX)), CStr(objExcelArray(i, INT_COL_POSTYPEKBN)))

                                    Else
                                        arrData(intPageDTEndRowIndex + CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX)) + 1) = objExcelArray(i, INT_COL_POSNAME)
                                    End If
                                End If
                                i = i + 1
                            Loop

                            intPageDTEndRowIndex = intPageDTEndRowIndex + (intGH2EndRow - intGH2StartRow + 1)
                            If intPageRow <> 0 Then
                                intPageDTCount = intPageDTCount + (intGH2EndRow - intGH2StartRow + 1)
                            End If

                        End If

                    End If
                End If

                If intGroupName3ColumnNo <> -1 Then

                    ' Level 3 breaks on any change in the three keys and records the page break
                    ' only when all three are page keys.
                    If strGH3BreakValue1 <> objTable.Rows(intIndex)(intGroupName1ColumnNo).ToString Or _
                       strGH3BreakValue2 <> objTable.Rows(intIndex)(intGroupName2ColumnNo).ToString Or _
                       strGH3BreakValue3 <> objTable.Rows(intIndex)(intGroupName3ColumnNo).ToString Then

                        strGH3BreakValue1 = objTable.Rows(intIndex)(intGroupName1ColumnNo).ToString
                        strGH3BreakValue2 = objTable.Rows(intIndex)(intGroupName2ColumnNo).ToString
                        strGH3BreakValue3 = objTable.Rows(intIndex)(intGroupName3ColumnNo).ToString

                        If intBlankRow <> 0 And intGroupName1ColumnNo <> -1 And intGroupName2ColumnNo <> -1 And intGroupName3ColumnNo <> -1 Then
                            intBlankCount = 0
                        End If

                        If bolGH1 = True And bolGH2 = True And bolGH3 = True And intIndex <> 0 Then

                            ReDim Preserve intReYobiInsertRowIndex(intReYobiInsertIndexCount)
                            intReYobiInsertRowIndex(intReYobiInsertIndexCount) = intPageDTEndRowIndex
                            intReYobiInsertIndexCount = intReYobiInsertIndexCount + 1

                            If intPageRow <> 0 Then
                                intPageDTCount = intPageRow
                                SetPageHeader(clsExcel, intPageRow, intPageDTCount, intPHStartRow, intPHEndRow, intPositionColumnNo, objExcelArray, intPageDTEndRowIndex, arrData, objTable, intIndex)
                            End If

                        End If

                        If intGH3StartRow <> 0 Then

                            If intPageRow <> 0 Then
                                SetPageHeader(clsExcel, intPageRow, intPageDTCount, intPHStartRow, intPHEndRow, intPositionColumnNo, objExcelArray, intPageDTEndRowIndex, arrData, objTable, intIndex)
                            End If

                            objExcelSheet.Rows(intGH3StartRow & ":" & intGH3EndRow).Copy()
                            '行を挿入する行にリストを代入する
                            objExcelSheet.Rows(intPageDTEndRowIndex).Insert(Shift:=INT_XLS_DOWN)

                            i = intPositionColumnNo
                            Do While objExcelArray(i, INT_COL_KEY) <> ""
                                If objExcelArray(i, INT_COL_POSROWSETUP) = "[GH3]" Then
                                    If CStr(objExcelArray(i, INT_COL_POSINDEX)) <> "" Then
                                        arrData(intPageDTEndRowIndex + CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX)) + 1) = _
                                            GetGroupTableValue(objTable, intIndex, True, True, "3", intGroupName1ColumnNo, intGroupName2ColumnNo, intGroupName3ColumnNo, objTable.Rows(intIndex)(intGroupName1ColumnNo).ToString, objTable.Rows(intIndex)(intGroupName2ColumnNo).ToString, objTable.Rows(intIndex)(intGroupName3ColumnNo).ToString, CStr(objExcelArray(i, INT_COL_POSNAME)), CInt(objExcelArray(i, INT_COL_POSINDEX)), CStr(objExcelArray(i, INT_COL_POSTYPEKBN)))

                                    Else
                                        arrData(intPageDTEndRowIndex + CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX)) + 1) = objExcelArray(i, INT_COL_POSNAME)
                                    End If
                                End If
                                i = i + 1
                            Loop
                            intPageDTEndRowIndex = intPageDTEndRowIndex + (intGH3EndRow - intGH3StartRow + 1)
                            If intPageRow <> 0 Then
                                intPageDTCount = intPageDTCount + (intGH3EndRow - intGH3StartRow + 1)
                            End If
                        End If
                    End If
                End If

                'データテーブルセット行の場合
                If intDTStartRow <> 0 Then

                    If intPageRow <> 0 Then
                        ' The DT band is inserted once per data row, after any headers.
                        SetPageHeader(clsExcel, intPageRow, intPageDTCount, intPHStartRow, intPHEndRow, intPositionColumnNo, objExcelArray, intPageDTEndRowIndex, arrData, objTable, intIndex)
                    End If
                    objExcelSheet.Rows(intDTStartRow & ":" & intDTEndRow).Copy()
                    '行を挿入する行にリストを代入する
                    objExcelSheet.Rows(intPageDTEndRowIndex).Insert(Shift:=INT_XLS_DOWN)

                    i = intPositionColumnNo
                    Do While objExcelArray(i, INT_COL_KEY) <> ""
                        If objExcelArray(i, INT_COL_POSROWSETUP) = "[DT]" Then
                            If CStr(objExcelArray(i, INT_COL_POSINDEX)) <> "" Then
                                ' Detail entries take the raw text of this row's column via
                                ' ToString, with no aggregation; e.g. DBNull becomes "".
                                arrData(intPageDTEndRowIndex + CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX)) + 1) = objTable.Rows(intIndex)(CInt(objExcelArray(i, INT_COL_POSINDEX))).ToString
                            Else
                                arrData(intPageDTEndRowIndex + CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX)) + 1) = objExcelArray(i, INT_COL_POSNAME)
                            End If
                        End If
                        i = i + 1
                    Loop
                    intPageDTEndRowIndex = intPageDTEndRowIndex + (intDTEndRow - intDTStartRow + 1)

                    ' Detail rows count toward the blank-row quota only when BlankRow is set.
                    If intBlankRow <> 0 Then intBlankCount = intBlankCount + (intDTEndRow - intDTStartRow + 1)

                    If intPageRow <> 0 Then
                        intPageDTCount = intPageDTCount + (intDTEndRow - intDTStartRow + 1)
                    End If


                End If

                If intGroupName3ColumnNo <> -1 Then

                    ' The footer runs when this is the last row or the next row differs in any
                    ' level-3 key. OrElse keeps Rows(intIndex + 1) from being read past the end.
                    If intIndex = objTable.Rows.Count - 1 OrElse _
                       (strGH3BreakValue1 <> objTable.Rows(intIndex + 1)(intGroupName1ColumnNo).ToString Or _
                        strGH3BreakValue2 <> objTable.Rows(intIndex + 1)(intGroupName2ColumnNo).ToString Or _
                        strGH3BreakValue3 <> objTable.Rows(intIndex + 1)(intGroupName3ColumnNo).ToString) Then

                        ' For the innermost level, empty DT copies are inserted until the group's
                        ' shown rows reach BlankRow. Nothing is staged for them in arrData, so
                        ' they end up blank; e.g. BlankRow 5 with a one-row DT and three rows
                        ' shown adds two.
                        If intBlankRow <> 0 And intGroupName1ColumnNo <> -1 And intGroupName2ColumnNo <> -1 And intGroupName3ColumnNo <> -1 Then
                            '空白行が0ではない場合

                            Do While intBlankCount < intBlankRow

                                If intPageRow <> 0 Then
                                    SetPageHeader(clsExcel, intPageRow, intPageDTCount, intPHStartRow, intPHEndRow, intPositionColumnNo, objExcelArray, intPageDTEndRowIndex, arrData, objTable, intIndex)
                                End If
                                objExcelSheet.Rows(intDTStartRow & ":" & intDTEndRow).Copy()
                                '行を挿入する行にリストを代入する
                                objExcelSheet.Rows(intPageDTEndRowIndex).Insert(Shift:=INT_XLS_DOWN)

                                intPageDTEndRowIndex = intPageDTEndRowIndex + (intDTEndRow - intDTStartRow + 1)

                                intBlankCount = intBlankCount + (intDTEndRow - intDTStartRow + 1)

                                If intPageRow <> 0 Then
                                    intPageDTCount = intPageDTCount + (intDTEndRow - intDTStartRow + 1)
                                End If


                            Loop

                        End If


                        ' Start True with header False makes GetGroupTableValue aggregate backward
                        ' from this last row of the group.
                        If intGF3StartRow <> 0 Then

                            If intPageRow <> 0 Then
                                SetPageHeader(clsExcel, intPageRow, intPageDTCount, intPHStartRow, intPHEndRow, intPositionColumnNo, objExcelArray, intPageDTEndRowIndex, arrData, objTable, intIndex)
                            End If

                            objExcelSheet.Rows(intGF3StartRow & ":" & intGF3EndRow).Copy()
                            '行を挿入する行にリストを代入する
                            objExcelSheet.Rows(intPageDTEndRowIndex).Insert(Shift:=INT_XLS_DOWN)

                            i = intPositionColumnNo
                            Do While objExcelArray(i, INT_COL_KEY) <> ""
                                If objExcelArray(i, INT_COL_POSROWSETUP) = "[GF3]" Then
                                    If CStr(objExcelArray(i, INT_COL_POSINDEX)) <> "" Then
                                        arrData(intPageDTEndRowIndex + CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX)) + 1) = _
                                            GetGroupTableValue(objTable, intIndex, True, False, "3", intGroupName1ColumnNo, intGroupName2ColumnNo, intGroupName3ColumnNo, objTable.Rows(intIndex)(intGroupName1ColumnNo).ToString, objTable.Rows(intIndex)(intGroupName2ColumnNo).ToString, objTable.Rows(intIndex)(intGroupName3ColumnNo).ToString, CStr(objExcelArray(i, INT_COL_POSNAME)), CInt(objExcelArray(i, INT_COL_POSINDEX)), CStr(objExcelArray(i, INT_COL_POSTYPEKBN)))

                                    Else
                                        arrData(intPageDTEndRowIndex + CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX)) + 1) = objExcelArray(i, INT_COL_POSNAME)
                                    End If
                                End If
                                i = i + 1
                            Loop
                            intPageDTEndRowIndex = intPageDTEndRowIndex + (intGF3EndRow - intGF3StartRow + 1)
                            If intPageRow <> 0 Then
                                intPageDTCount = intPageDTCount + (intGF3EndRow - intGF3StartRow + 1)
                            End If

                        End If
                    Else
                        ' The group continues: once BlankRow detail rows have been shown, the
                        ' group is split. The counter resets, and a GF3 and a fresh GH3 are
                        ' inserted mid-group. Both pass start False, so GetGroupTableValue first
                        ' finds the group's boundary and covers the whole group. E.g. BlankRow 5
                        ' with a 7-row group gives 5 rows, footer, header, 2 rows, 3 blank rows,
                        ' footer.
                        If intBlankRow <> 0 And intGroupName1ColumnNo <> -1 And intGroupName2ColumnNo <> -1 And intGroupName3ColumnNo <> -1 Then
                            '空白行が0ではない場合

                            If intBlankCount >= intBlankRow Then

                                intBlankCount = 0

                                '合計行があるか確認(あった場合は空白行がその後で挿入されるため)
                                If intGF3StartRow <> 0 Then

                                    If intPageRow <> 0 Then
                                        SetPageHeader(clsExcel, intPageRow, intPageDTCount, intPHStartRow, intPHEndRow, intPositionColumnNo, objExcelArray, intPageDTEndRowIndex, arrData, objTable, intIndex)
                                    End If
                                    objExcelSheet.Rows(intGF3StartRow & ":" & intGF3EndRow).Copy()
                                    '行を挿入する行にリストを代入する
                                    objExcelSheet.Rows(intPageDTEndRowIndex).Insert(Shift:=INT_XLS_DOWN)

                                    i = intPositionColumnNo
                                    Do While objExcelArray(i, INT_COL_KEY) <> ""
                                        If objExcelArray(i, INT_COL_POSROWSETUP) = "[GF3]" Then
                                            If CStr(objExcelArray(i, INT_COL_POSINDEX)) <> "" Then

                                                arrData(intPageDTEndRowIndex + CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX)) + 1) = _
                                                    GetGroupTableValue(objTable, intIndex, False, False, "3", intGroupName1ColumnNo, intGroupName2ColumnNo, intGroupName3ColumnNo, objTable.Rows(intIndex)(intGroupName1ColumnNo).ToString, objTable.Rows(intIndex)(intGroupName2ColumnNo).ToString, objTable.Rows(intIndex)(intGroupName3ColumnNo).ToString, CStr(objExcelArray(i, INT_COL_POSNAME)), CInt(objExcelArray(i, INT_COL_POSINDEX)), CStr(objExcelArray(i, INT_COL_POSTYPEKBN)))

                                            Else
                                                arrData(intPageDTEndRowIndex + CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX)) + 1) = objExcelArray(i, INT_COL_POSNAME)
                                            End If
                                        End If
                                        i = i + 1
                                    Loop

                                    intPageDTEndRowIndex = intPageDTEndRowIndex + (intGF3EndRow - intGF3StartRow + 1)
                                    If intPageRow <> 0 Then
                                        intPageDTCount = intPageDTCount + (intGF3EndRow - intGF3StartRow + 1)
                                    End If

                                End If

                                ' The repeated header reads from the group's first row (start
                                ' False, header True), so it matches the original header.
                                If intGH3StartRow <> 0 Then

                                    If intPageRow <> 0 Then
                                        SetPageHeader(clsExcel, intPageRow, intPageDTCount, intPHStartRow, intPHEndRow, intPositionColumnNo, objExcelArray, intPageDTEndRowIndex, arrData, objTable, intIndex)
                                    End If
                                    objExcelSheet.Rows(intGH3StartRow & ":" & intGH3EndRow).Copy()
                                    '行を挿入する行にリストを代入する
                                    objExcelSheet.Rows(intPageDTEndRowIndex).Insert(Shift:=INT_XLS_DOWN)


                                    i = intPositionColumnNo
                                    Do While objExcelArray(i, INT_COL_KEY) <> ""
                                        If objExcelArray(i, INT_COL_POSROWSETUP) = "[GH3]" Then
                                            If CStr(objExcelArray(i, INT_COL_POSINDEX)) <> "" Then
                                                arrData(intPageDTEndRowIndex + CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX)) + 1) = _
                                                    GetGroupTableValue(objTable, intIndex, False, True, "3", intGroupName1ColumnNo, intGroupName2ColumnNo, intGroupName3ColumnNo, objTable.Rows(intIndex)(intGroupName1ColumnNo).ToString, objTable.Rows(intIndex)(intGroupName2ColumnNo).ToString, objTable.Rows(intIndex)(intGroupName3ColumnNo).ToString, CStr(objExcelArray(i, INT_COL_POSNAME)), CInt(objExcelArray(i, INT_COL_POSINDEX)), CStr(objExcelArray(i, INT_COL_POSTYPEKBN)))

                                            Else
                                                arrData(intPageDTEndRowIndex + CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX)) + 1) = objExcelArray(i, INT_COL_POSNAME)
                                            End If
                                        End If
                                        i = i + 1
                                    Loop

                                    intPageDTEndRowIndex = intPageDTEndRowIndex + (intGH3EndRow - intGH3StartRow + 1)

                                    If intPageRow <> 0 Then
                                        intPageDTCount = intPageDTCount + (intGH3EndRow - intGH3StartRow + 1)
                                    End If

                                End If
                            End If

                        End If

                    End If

                End If

                If intGroupName2ColumnNo <> -1 Then

                    ' The level-2 footer uses the same scheme and runs after level 3, so inner
                    ' footers are placed first.
                    If intIndex = objTable.Rows.Count - 1 OrElse _
                       (strGH2BreakValue1 <> objTable.Rows(intIndex + 1)(intGroupName1ColumnNo).ToString Or _
                        strGH2BreakValue2 <> objTable.Rows(intIndex + 1)(intGroupName2ColumnNo).ToString) Then

                        ' Padding for level 2 applies only when level 2 is the innermost
                        ' configured level.
                        If intBlankRow <> 0 And intGroupName1ColumnNo <> -1 And intGroupName2ColumnNo <> -1 And intGroupName3ColumnNo = -1 Then
                            '空白行が0ではない場合

                            Do While intBlankCount < intBlankRow

                                If intPageRow <> 0 Then
                                    SetPageHeader(clsExcel, intPageRow, intPageDTCount, intPHStartRow, intPHEndRow, intPositionColumnNo, objExcelArray, intPageDTEndRowIndex, arrData, objTable, intIndex)
                                End If
                                objExcelSheet.Rows(intDTStartRow & ":" & intDTEndRow).Copy()
                                '行を挿入する行にリストを代入する
                                objExcelSheet.Rows(intPageDTEndRowIndex).Insert(Shift:=INT_XLS_DOWN)

                                intPageDTEndRowIndex = intPageDTEndRowIndex + (intDTEndRow - intDTStartRow + 1)

                                intBlankCount = intBlankCount + (intDTEndRow - intDTStartRow + 1)

                                If intPageRow <> 0 Then
                                    intPageDTCount = intPageDTCount + (intDTEndRow - intDTStartRow + 1)
                                End If

                            Loop

                        End If

                        If intGF2StartRow <> 0 Then

                            If intPageRow <> 0 Then
                                SetPageHeader(clsExcel, intPageRow, intPageDTCount, intPHStartRow, intPHEndRow, intPositionColumnNo, objExcelArray, intPageDTEndRowIndex, arrData, objTable, intIndex)
                            End If
                            objExcelSheet.Rows(intGF2StartRow & ":" & intGF2EndRow).Copy()
                            '行を挿入する行にリストを代入する
                            objExcelSheet.Rows(intPageDTEndRowIndex).Insert(Shift:=INT_XLS_DOWN)

                            i = intPositionColumnNo
                            Do While objExcelArray(i, INT_COL_KEY) <> ""
                                If objExcelArray(i, INT_COL_POSROWSETUP) = "[GF2]" Then
                                    If CStr(objExcelArray(i, INT_COL_POSINDEX)) <> "" Then
                                        arrData(intPageDTEndRowIndex + CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX)) + 1) = _
                                            GetGroupTableValue(objTable, intIndex, True, False, "2", intGroupName1ColumnNo, intGroupName2ColumnNo, -1, objTable.Rows(intIndex)(intGroupName1ColumnNo).ToString, objTable.Rows(intIndex)(intGroupName2ColumnNo).ToString, "", CStr(objExcelArray(i, INT_COL_POSNAME)), CInt(objExcelArray(i, INT_COL_POSINDEX)), CStr(objExcelArray(i, INT_COL_POSTYPEKBN)))

                                    Else
                                        arrData(intPageDTEndRowIndex + CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX)) + 1) = objExcelArray(i, INT_COL_POSNAME)
                                    End If
                                End If
                                i = i + 1
                            Loop
                            intPageDTEndRowIndex = intPageDTEndRowIndex + (intGF2EndRow - intGF2StartRow + 1)
                            If intPageRow <> 0 Then
                                intPageDTCount = intPageDTCount + (intGF2EndRow - intGF2StartRow + 1)
                            End If

                        End If
                    Else
                        ' Mid-group split for level 2, used when it is the innermost level and
                        ' BlankRow rows have been shown.
                        If intBlankRow <> 0 And intGroupName1ColumnNo <> -1 And intGroupName2ColumnNo <> -1 And intGroupName3ColumnNo = -1 Then
                            '空白行が0ではない場合

                            If intBlankCount >= intBlankRow Then

                                intBlankCount = 0

                                '合計行があるか確認(あった場合は空白行がその後で挿入されるため)
                                If intGF2StartRow <> 0 Then

                                    If intPageRow <> 0 Then
                                        SetPageHeader(clsExcel, intPageRow, intPageDTCount, intPHStartRow, intPHEndRow, intPositionColumnNo, objExcelArray, intPageDTEndRowIndex, arrData, objTable, intIndex)
                                    End If

                                    objExcelSheet.Rows(intGF2StartRow & ":" & intGF2EndRow).Copy()
                                    '行を挿入する行にリストを代入する
                                    objExcelSheet.Rows(intPageDTEndRowIndex).Insert(Shift:=INT_XLS_DOWN)

                                    i = intPositionColumnNo
                                    Do While objExcelArray(i, INT_COL_KEY) <> ""
                                        If objExcelArray(i, INT_COL_POSROWSETUP) = "[GF2]" Then
                                            If CStr(objExcelArray(i, INT_COL_POSINDEX)) <> "" Then
                                                arrData(intPageDTEndRowIndex + CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX)) + 1) = _
                                                    GetGroupTableValue(objTable, intIndex, False, False, "2", intGroupName1ColumnNo, intGroupName2ColumnNo, -1, objTable.Rows(intIndex)(intGroupName1ColumnNo).ToString, objTable.Rows(intIndex)(intGroupName2ColumnNo).ToString, "", CStr(objExcelArray(i, INT_COL_POSNAME)), CInt(objExcelArray(i, INT_COL_POSINDEX)), CStr(objExcelArray(i, INT_COL_POSTYPEKBN)))

                                            Else
                                                arrData(intPageDTEndRowIndex + CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX)) + 1) = objExcelArray(i, INT_COL_POSNAME)
                                            End If
                                        End If
                                        i = i + 1
                                    Loop
                                    intPageDTEndRowIndex = intPageDTEndRowIndex + (intGF2EndRow - intGF2StartRow + 1)
                                    If intPageRow <> 0 Then
                                        intPageDTCount = intPageDTCount + (intGF2EndRow - intGF2StartRow + 1)
                                    End If

                                End If

                                If intGH2StartRow <> 0 Then

                                    If intPageRow <> 0 Then
                                        SetPageHeader(clsExcel, intPageRow, intPageDTCount, intPHStartRow, intPHEndRow, intPositionColumnNo, objExcelArray, intPageDTEndRowIndex, arrData, objTable, intIndex)
                                    End If
                                    objExcelSheet.Rows(intGH2StartRow & ":" & intGH2EndRow).Copy()
                                    '行を挿入する行にリストを代入する
                                    objExcelSheet.Rows(intPageDTEndRowIndex).Insert(Shift:=INT_XLS_DOWN)

                                    i = intPositionColumnNo
                                    Do While objExcelArray(i, INT_COL_KEY) <> ""
                                        If objExcelArray(i, INT_COL_POSROWSETUP) = "[GH2]" Then
                                            If CStr(objExcelArray(i, INT_COL_POSINDEX)) <> "" Then
                                                arrData(intPageDTEndRowIndex + CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX)) + 1) = _
                                                    GetGroupTableValue(objTable, intIndex, False, True, "2", intGroupName1ColumnNo, intGroupName2ColumnNo, -1, objTable.Rows(intIndex)(intGroupName1ColumnNo).ToString, objTable.Rows(intIndex)(intGroupName2ColumnNo).ToString, "", CStr(objExcelArray(i, INT_COL_POSNAME)), CInt(objExcelArray(i, INT_COL_POSINDEX)), CStr(objExcelArray(i, INT_COL_POSTYPEKBN)))

                                            Else
                                                arrData(intPageDTEndRowIndex + CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX)) + 1) = objExcelArray(i, INT_COL_POSNAME)

                                            End If
                                        End If
                                        i = i + 1
                                    Loop

                                    intPageDTEndRowIndex = intPageDTEndRowIndex + (intGH2EndRow - intGH2StartRow + 1)
                                    If intPageRow <> 0 Then
                                        intPageDTCount = intPageDTCount + (intGH2EndRow - intGH2StartRow + 1)
                                    End If
                                End If
                            End If

                        End If
                    End If

                End If

                If intGroupName1ColumnNo <> -1 Then

                    ' The level-1 footer runs last, closing the outermost group after any inner
                    ' footers.
                    If intIndex = objTable.Rows.Count - 1 OrElse _
                       strGH1BreakValue <> objTable.Rows(intIndex + 1)(intGroupName1ColumnNo).ToString Then

                        If intBlankRow <> 0 And intGroupName1ColumnNo <> -1 And intGroupName2ColumnNo = -1 And intGroupName3ColumnNo = -1 Then
                            '空白行が0ではない場合

                            Do While intBlankCount < intBlankRow

                                If intPageRow <> 0 Then
                                    SetPageHeader(clsExcel, intPageRow, intPageDTCount, intPHStartRow, intPHEndRow, intPositionColumnNo, objExcelArray, intPageDTEndRowIndex, arrData, objTable, intIndex)
                                End If
                                objExcelSheet.Rows(intDTStartRow & ":" & intDTEndRow).Copy()
                                '行を挿入する行にリストを代入する
                                objExcelSheet.Rows(intPageDTEndRowIndex).Insert(Shift:=INT_XLS_DOWN)

                                intPageDTEndRowIndex = intPageDTEndRowIndex + (intDTEndRow - intDTStartRow + 1)

                                intBlankCount = intBlankCount + (intDTEndRow - intDTStartRow + 1)

                                If intPageRow <> 0 Then
                                    intPageDTCount = intPageDTCount + (intDTEndRow - intDTStartRow + 1)
                                End If

                            Loop

                        End If

                        ' The GF1 aggregate walks backward from the last row through every row
                        ' sharing the level-1 key.
                        If intGF1StartRow <> 0 Then

                            If intPageRow <> 0 Then
                                SetPageHeader(clsExcel, intPageRow, intPageDTCount, intPHStartRow, intPHEndRow, intPositionColumnNo, objExcelArray, intPageDTEndRowIndex, arrData, objTable, intIndex)
                            End If
                            objExcelSheet.Rows(intGF1StartRow & ":" & intGF1EndRow).Copy()
                            '行を挿入する行にリストを代入する
                            objExcelSheet.Rows(intPageDTEndRowIndex).Insert(Shift:=INT_XLS_DOWN)

                            i = intPositionColumnNo
                            Do While objExcelArray(i, INT_COL_KEY) <> ""
                                If objExcelArray(i, INT_COL_POSROWSETUP) = "[GF1]" Then
                                    If CStr(objExcelArray(i, INT_COL_POSINDEX)) <> "" Then
                                        arrData(intPageDTEndRowIndex + CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX)) + 1) = _
                                            GetGroupTableValue(objTable, intIndex, True, False, "1", intGroupName1ColumnNo, -1, -1, objTable.Rows(intIndex)(intGroupName1ColumnNo).ToString, "", "", CStr(objExcelArray(i, INT_COL_POSNAME)), CInt(objExcelArray(i, INT_COL_POSINDEX)), CStr(objExcelArray(i, INT_COL_POSTYPEKBN)))

                                    Else
                                        arrData(intPageDTEndRowIndex + CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX)) + 1) = objExcelArray(i, INT_COL_POSNAME)
                                    End If
                                End If
                                i = i + 1
                            Loop
                            intPageDTEndRowIndex = intPageDTEndRowIndex + (intGF1EndRow - intGF1StartRow + 1)
                            If intPageRow <> 0 Then
                                intPageDTCount = intPageDTCount + (intGF1EndRow - intGF1StartRow + 1)
                            End If

                        End If
                    Else
                        ' Mid-group split for level 1, used when it is the only configured level.
                        If intBlankRow <> 0 And intGroupName1ColumnNo <> -1 And intGroupName2ColumnNo = -1 And intGroupName3ColumnNo = -1 Then
                            '空白行が0ではない場合

                            If intBlankCount >= intBlankRow Then

                                intBlankCount = 0

                                '合計行があるか確認(あった場合は空白行がその後で挿入されるため)
                                If intGF1StartRow <> 0 Then

                                    If intPageRow <> 0 Then
                                        SetPageHeader(clsExcel, intPageRow, intPageDTCount, intPHStartRow, intPHEndRow, intPositionColumnNo, objExcelArray, intPageDTEndRowIndex, arrData, objTable, intIndex)
                                    End If
                                    objExcelSheet.Rows(intGF1StartRow & ":" & intGF1EndRow).Copy()
                                    '行を挿入する行にリストを代入する
                                    objExcelSheet.Rows(intPageDTEndRowIndex).Insert(Shift:=INT_XLS_DOWN)


                                    i = intPositionColumnNo
                                    Do While objExcelArray(i, INT_COL_KEY) <> ""
                                        If objExcelArray(i, INT_COL_POSROWSETUP) = "[GF1]" Then
                                            If CStr(objExcelArray(i, INT_COL_POSINDEX)) <> "" Then
                                                arrData(intPageDTEndRowIndex + CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX)) + 1) = _
                                                    GetGroupTableValue(objTable, intIndex, False, False, "1", intGroupName1ColumnNo, -1, -1, objTable.Rows(intIndex)(intGroupName1ColumnNo).ToString, "", "", CStr(objExcelArray(i, INT_COL_POSNAME)), CInt(objExcelArray(i, INT_COL_POSINDEX)), CStr(objExcelArray(i, INT_COL_POSTYPEKBN)))

                                            Else
                                                arrData(intPageDTEndRowIndex + CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX)) + 1) = objExcelArray(i, INT_COL_POSNAME)
                                            End If
                                        End If
                                        i = i + 1
                                    Loop


                                    intPageDTEndRowIndex = intPageDTEndRowIndex + (intGF1EndRow - intGF1StartRow + 1)
                                    If intPageRow <> 0 Then
                                        intPageDTCount = intPageDTCount + (intGF1EndRow - intGF1StartRow + 1)
                                    End If
                                End If

                                If intGH1StartRow <> 0 Then

                                    If intPageRow <> 0 Then
                                        SetPageHeader(clsExcel, intPageRow, intPageDTCount, intPHStartRow, intPHEndRow, intPositionColumnNo, objExcelArray, intPageDTEndRowIndex, arrData, objTable, intIndex)
                                    End If
                                    objExcelSheet.Rows(intGH1StartRow & ":" & intGH1EndRow).Copy()
                                    '行を挿入する行にリストを代入する
                                    objExcelSheet.Rows(intPageDTEndRowIndex).Insert(Shift:=INT_XLS_DOWN)


                                    i = intPositionColumnNo
                                    Do While objExcelArray(i, INT_COL_KEY) <> ""
                                        If objExcelArray(i, INT_COL_POSROWSETUP) = "[GH1]" Then
                                            If CStr(objExcelArray(i, INT_COL_POSINDEX)) <> "" Then
                                                arrData(intPageDTEndRowIndex + CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX)) + 1) = _
                                                    GetGroupTableValue(objTable, intIndex, False, True, "1", intGroupName1ColumnNo, -1, -1, objTable.Rows(intIndex)(intGroupName1ColumnNo).ToString, "", "", CStr(objExcelArray(i, INT_COL_POSNAME)), CInt(objExcelArray(i, INT_COL_POSINDEX)), CStr(objExcelArray(i, INT_COL_POSTYPEKBN)))

                                            Else
                                                arrData(intPageDTEndRowIndex + CInt(objExcelArray(i, INT_COL_POSROWINDEX)), CInt(objExcelArray(i, INT_COL_POSCOLUMNINDEX)) + 1) = objExcelArray(i, INT_COL_POSNAME)

                                            End If
                                        End If
                                        i = i + 1
                                    Loop

                                    intPageDTEndRowIndex = intPageDTEndRowIndex + (intGH1EndRow - intGH1StartRow + 1)

                                    If intPageRow <> 0 Then
                                        intPageDTCount = intPageDTCount + (intGH1EndRow - intGH1StartRow + 1)
                                    End If
                                End If
                            End If

                        End If
                    End If

                End If

            Next

            ' After the loop the index points at the last written row instead of the next free
            ' one.
            intPageDTEndRowIndex = intPageDTEndRowIndex - 1

        Catch ex As Exception

            DatabaseClose()
            clsExcel.ExcelEnd("", "", False, False, False)
            ' arrData's row bound is the Excel row limit, so overrunning it throws while staging.
            ' Comparing the last index with that limit separates this case from other failures.
            If Path.GetExtension(strTemplatePath) = ".xlsx" Then
                If intPageDTEndRowIndex >= INT_XLS_MAXROWCOUNT2 Then
                    strErrorMessage = "Excelの出力可能行数を超えたため、処理できません。" & vbNewLine & "帳票設定の抽出条件により絞込むなどの対処が必要です。"
                Else
                    strErrorMessage = "帳票出力に失敗しました。帳票設定を確認してください。"
                End If
            Else
                If intPageDTEndRowIndex >= INT_XLS_MAXROWCOUNT1 Then
                    strErrorMessage = "Excelの出力可能行数を超えたため、処理できません。" & vbNewLine & "帳票設定の抽出条件により絞込むなどの対処が必要です。"
                Else
                    strErrorMessage = "帳票出力に失敗しました。帳票設定を確認してください。"
                End If
            End If

            Return False
        End Try


        '------------------------------------------------------------------------------------------
        'Excelの繰り返し行の印字列設定
        '------------------------------------------------------------------------------------------

        If intReYobiInsertRowCount <> 0 Then

            ' Copies rows intReYobiInsertRowCount through intPageDTEndRowIndex from arrData into a
            ' 0-based block, shifting columns by one; e.g. first row 9 and last row 58 give 50
            ' rows. One assignment writes it and replaces every cell in those rows up to
            ' intColumnCount. This must run before the row deletions below, which would shift the
            ' rows arrData addresses.
            intRowCount = intPageDTEndRowIndex - intReYobiInsertRowCount + 1
            ReDim arrPrintData(intRowCount - 1, intColumnCount - 1)
            For i = 0 To intRowCount - 1
                For j = 0 To intColumnCount - 1
                    arrPrintData(i, j) = arrData(intReYobiInsertRowCount + i, j + 1)
                Next
            Next
            objExcelSheet.Range(objExcelSheet.Cells(intReYobiInsertRowCount, 1), objExcelSheet.Cells(intReYobiInsertRowCount + intRowCount - 1, intColumnCount)).Value = arrPrintData

        End If

        '------------------------------------------------------------------------------------------
        'Excelの入力項目値設定
        '------------------------------------------------------------------------------------------

        If strInputName IsNot Nothing Then
            ' Find then FindNext visit every cell matching the input name and set the whole cell
            ' to its value. FindNext wraps around, so the loop stops when it comes back to the
            ' first address held in strName.
            For i = 0 To UBound(strInputName)
                objRange = objExcelSheet.Cells.Find(strInputName(i))
                If Not objRange Is Nothing Then
                    strName = objRange.address
                    Do
                        objExcelSheet.Range(objRange.address) = strInputNaiyo(i)
                        objRange = objExcelSheet.Cells.FindNext(objRange)
                        If objRange Is Nothing Then
                            Exit Do
                        End If
                        If objRange.address = strName Then
                            Exit Do
                        End If
                    Loop

                End If

            Next
        End If


        ' Page breaks are added before any template rows are deleted, so Excel moves them along
        ' with their rows.
        If intReYobiInsertIndexCount <> 0 Then
            For i = 0 To UBound(intReYobiInsertRowIndex)
                objExcelSheet.HPageBreaks.Add(before:=objExcelSheet.Rows(intReYobiInsertRowIndex(i)))
            Next
        End If


        ' Each delete shifts only rows below it. The stored row numbers stay valid if the bands
        ' lie, top to bottom, PH, GH1, GH2, GH3, DT, GF3, GF2, GF1. RH and RF rows are kept.
        If intGF1StartRow <> 0 Then
            objExcelSheet.Rows(intGF1StartRow & ":" & intGF1EndRow).Delete()
        End If
        If intGF2StartRow <> 0 Then
            objExcelSheet.Rows(intGF2StartRow & ":" & intGF2EndRow).Delete()
        End If
        If intGF3StartRow <> 0 Then
            objExcelSheet.Rows(intGF3StartRow & ":" & intGF3EndRow).Delete()
        End If
        If intDTStartRow <> 0 Then
            objExcelSheet.Rows(intDTStartRow & ":" & intDTEndRow).Delete()
        End If
        If intGH3StartRow <> 0 Then
            objExcelSheet.Rows(intGH3StartRow & ":" & intGH3EndRow).Delete()
        End If
        If intGH2StartRow <> 0 Then
            objExcelSheet.Rows(intGH2StartRow & ":" & intGH2EndRow).Delete()
        End If
        If intGH1StartRow <> 0 Then
            objExcelSheet.Rows(intGH1StartRow & ":" & intGH1EndRow).Delete()
        End If
        If intPHStartRow <> 0 Then
            objExcelSheet.Rows(intPHStartRow & ":" & intPHEndRow).Delete()
        End If

        ' Column 1 is removed after all placement, shifting the whole report one column left.
        objExcelSheet.Columns(1).Delete()

        '参照設定を解除
        objExcelSheet = Nothing

        'データベース設定を解除
        DatabaseClose()

        'クリップボードをクリアする（Excel編集時に出るアラートを表示させない為）
        Try
            ' A failure to clear the clipboard is ignored, and output continues.
            Clipboard.SetDataObject("", True)
        Catch ex As Exception

        End Try


        '出力後Excel処理
        If bolWebKbn = False Then
            ' Output= picks the flags passed to ExcelEnd: "1" gives True, False, False; "2" gives
            ' True, True, False; "3" gives False, False, True. Any other value makes no ExcelEnd
            ' call.
            Select Case strOutKbn
                Case "1"
                    ' With auto-save the folder is OutputPath plus the computer-name subfolder,
                    ' and the name is the template's file name.
                    If strOutputAutoSave = "1" Then
                        clsExcel.ExcelEnd(strOutputPath & "\" & Environ("COMPUTERNAME"), System.IO.Path.GetFileName(strTemplatePath), True, False, False)
                    Else
                        ' Without auto-save no folder is passed, and the name is the template's
                        ' base name with "1" appended; e.g. Sales.xlsx gives Sales1.
                        clsExcel.ExcelEnd("", System.IO.Path.GetFileNameWithoutExtension(strTemplatePath) & "1", True, False, False)
                    End If
                Case "2"
                    If strOutputAutoSave = "1" Then
                        clsExcel.ExcelEnd(strOutputPath & "\" & Environ("COMPUTERNAME"), System.IO.Path.GetFileName(strTemplatePath), True, True, False)
                    Else
                        clsExcel.ExcelEnd("", System.IO.Path.GetFileNameWithoutExtension(strTemplatePath) & "1", True, True, False)
                    End If
                Case "3"
                    If strOutputAutoSave = "1" Then
                        clsExcel.ExcelEnd(strOutputPath & "\" & Environ("COMPUTERNAME"), System.IO.Path.GetFileName(strTemplatePath), False, False, True)
                    Else
                        clsExcel.ExcelEnd("", System.IO.Path.GetFileNameWithoutExtension(strTemplatePath) & "1", False, False, True)
                    End If
            End Select
        Else
            ' Web mode ignores Output= and passes OutputPath with the template's file name and all
            ' flags False.
            clsExcel.ExcelEnd(strOutputPath, System.IO.Path.GetFileName(strTemplatePath), False, False, False)
        End If

        Return True
    End Function

    '********************************************************************************
    '*  機能      ：テーブルの値取得
    '*  戻り値    ：目的の値
    '*  備考      ：
    '********************************************************************************
    Private Function GetGroupTableValue(ByVal objTable As DataTable, ByVal intIndex As Integer, ByVal bolStartIndex As Boolean, ByVal bolHeader As Boolean, ByVal strGroupLevel As String, _
                                        ByVal intGroupNameIndex1 As Integer, ByVal intGroupNameIndex2 As Integer, ByVal intGroupNameIndex3 As Integer, _
                                        ByVal strGroupNameValue1 As String, ByVal strGroupNameValue2 As String, ByVal strGroupNameValue3 As String, _
                                        ByVal strPositionName As String, ByVal intPositionIndex As Integer, ByVal strPositionTypeKbn As String) As String

        ' Returns one cell value for a band. intIndex is the current data row. strGroupLevel ("0"
        ' whole table, "1"–"3" group depth) with the key columns and values identifies the group.
        ' bolHeader sets the direction: forward from the group's first row for headers, backward
        ' from its last row for footers. bolStartIndex says intIndex already is that boundary row.
        Dim decCountSum As Decimal
        Dim strCount() As String
        Dim decCount() As Decimal
        Dim intCountIndex As Integer
        Dim intCount As Integer
        Dim strValue As String


        '-------------------------------------------------------------------------------------------------------------------------
        'グループの始まり行目であった場合の処理
        '-------------------------------------------------------------------------------------------------------------------------
        If bolStartIndex = False And strGroupLevel <> "0" Then

            ' Boundary search for a mid-group index: headers step backward until a row leaves the
            ' group and then move forward one; footers do the reverse. E.g. a header for rows 3–5
            ' called at 5 checks 5, 4, 3, meets 2 and returns 3. The loop also stops at row 0 or
            ' the last row, so a group touching either end stops there.
            Do Until intIndex <= 0 Or intIndex >= objTable.Rows.Count - 1

                Select Case strGroupLevel
                    Case "1"
                        If strGroupNameValue1 <> objTable.Rows(intIndex)(intGroupNameIndex1).ToString Then
                            If bolHeader = True Then
                                intIndex = intIndex + 1
                            Else
                                intIndex = intIndex - 1
                            End If
                            Exit Do
                        End If
                    Case "2"
                        If strGroupNameValue1 <> objTable.Rows(intIndex)(intGroupNameIndex1).ToString Or _
                           strGroupNameValue2 <> objTable.Rows(intIndex)(intGroupNameIndex2).ToString Then
                            If bolHeader = True Then
                                intIndex = intIndex + 1
                            Else
                                intIndex = intIndex - 1
                            End If
                            Exit Do
                        End If
                    Case "3"
                        If strGroupNameValue1 <> objTable.Rows(intIndex)(intGroupNameIndex1).ToString Or _
                           strGroupNameValue2 <> objTable.Rows(intIndex)(intGroupNameIndex2).ToString Or _
                           strGroupNameValue3 <> objTable.Rows(intIndex)(intGroupNameIndex3).ToString Then
                            If bolHeader = True Then
                                intIndex = intIndex + 1
                            Else
                                intIndex = intIndex - 1
                            End If
                            Exit Do
                        End If
                End Select

                If bolHeader = True Then
                    intIndex = intIndex - 1
                Else
                    intIndex = intIndex + 1
                End If

            Loop

        End If


        '-------------------------------------------------------------------------------------------------------------------------
        'グループの終わり行目になった場合の処理
        '-------------------------------------------------------------------------------------------------------------------------
        strValue = ""

        ' "tbl[" entries return that column's text from the boundary row, with no aggregation.
        If Mid(strPositionName, 1, 4) = "tbl[" Then
            '項目が[tbl[]の場合
            strValue = objTable.Rows(intIndex)(intPositionIndex).ToString
        Else

            'ポジション行項目に合計があった場合の処理
            decCountSum = 0
            decCount = Nothing
            strCount = Nothing
            intCountIndex = -1
            intCount = 0

            ' Aggregation walks from the boundary in the band's direction until the index leaves
            ' the table or a row leaves the group. Level "0" never stops early, so it covers every
            ' row.
            Do Until intIndex < 0 Or intIndex > objTable.Rows.Count - 1

                Select Case strGroupLevel
                    Case "0"

                    Case "1"
                        If strGroupNameValue1 <> objTable.Rows(intIndex)(intGroupNameIndex1).ToString Then
                            Exit Do
                        End If
                    Case "2"

                        If strGroupNameValue1 <> objTable.Rows(intIndex)(intGroupNameIndex1).ToString Or _
                           strGroupNameValue2 <> objTable.Rows(intIndex)(intGroupNameIndex2).ToString Then
                            Exit Do
                        End If

                    Case "3"

                        If strGroupNameValue1 <> objTable.Rows(intIndex)(intGroupNameIndex1).ToString Or _
                           strGroupNameValue2 <> objTable.Rows(intIndex)(intGroupNameIndex2).ToString Or _
                           strGroupNameValue3 <> objTable.Rows(intIndex)(intGroupNameIndex3).ToString Then
                            Exit Do
                        End If

                End Select

                ' The two characters at positions 4–5 of the position name pick the aggregate: 合計
                ' sum, 最大 max, 最小 min, 件数 count. Any other name returns "".
                Select Case Mid(strPositionName, 4, 2)
                    Case "合計"
                        If Not (IsDBNull(objTable.Rows(intIndex)(intPositionIndex))) Then
                            ' DBNull values are skipped. Others are added to a Decimal through
                            ' late-bound conversion, so a non-numeric text value throws.
                            decCountSum = decCountSum + objTable.Rows(intIndex)(intPositionIndex)
                        End If


                    Case "最大", "最小"

                        If Not (IsDBNull(objTable.Rows(intIndex)(intPositionIndex))) Then
                            ' A numeric type kbn collects Decimals. Any other kind collects
                            ' ToString text, so max and min compare as strings.
                            If strPositionTypeKbn = STR_TYPEKBN_NUMERIC Then

                                intCountIndex = intCountIndex + 1
                                ReDim Preserve decCount(intCountIndex)

                                decCount(intCountIndex) = objTable.Rows(intIndex)(intPositionIndex)

                            Else

                                intCountIndex = intCountIndex + 1
                                ReDim Preserve strCount(intCountIndex)
                                strCount(intCountIndex) = objTable.Rows(intIndex)(intPositionIndex).ToString

                            End If
                        End If


                    Case "件数"

                        ' The count includes rows whose column is null.
                        intCount = intCount + 1

                End Select

                If bolHeader = True Then
                    intIndex = intIndex + 1
                Else
                    intIndex = intIndex - 1
                End If

            Loop

            Select Case Mid(strPositionName, 4, 2)

                Case "合計"
                    ' The sum converts to text implicitly; an empty group gives "0".
                    strValue = decCountSum

                Case "最大"
                    '空文字と0の比較をしている場合にFALSEと判断されるケースあり
                    If intCountIndex <> -1 Then

                        If strPositionTypeKbn = STR_TYPEKBN_NUMERIC Then
                            ' Sorts ascending and takes the last item as the max. Text uses the
                            ' default string comparer, so "10" sorts before "9" and the text max
                            ' of those two is "9".
                            Array.Sort(decCount)
                            strValue = decCount(intCountIndex)
                        Else
                            Array.Sort(strCount)
                            strValue = strCount(intCountIndex)

                        End If
                    Else

                        ' No non-null values: numeric columns give "0", others "".
                        If strPositionTypeKbn = STR_TYPEKBN_NUMERIC Then
                            strValue = "0"
                        Else
                            strValue = ""
                        End If

                    End If


                Case "最小"
                    If intCountIndex <> -1 Then

                        If strPositionTypeKbn = STR_TYPEKBN_NUMERIC Then
                            ' The min takes the first item after the same ascending sort.
                            Array.Sort(decCount)
                            strValue = decCount(0)
                        Else
                            Array.Sort(strCount)
                            strValue = strCount(0)

                        End If

                    Else

                        If strPositionTypeKbn = STR_TYPEKBN_NUMERIC Then
                            strValue = "0"
                        Else
                            strValue = ""
                        End If

                    End If

                Case "件数"
                    ' Count of rows walked in the group.
                    strValue = CStr(intCount)

            End Select


        End If

        Return strValue

    End Function

    '********************************************************************************
    '*  機能      ：ページヘッダーをセットする
    '*  戻り値    ：
    '*  備考      ：
    '********************************************************************************
    Private Sub SetPageHeader(ByVal clsExcel As ExcelClass, ByVal intPageRow As Integer, ByRef intPageDTCount As Integer, ByVal intPHStartRow As Integer, ByVal intPHEndRow As Integer, ByVal intPositionStartRow As Integer, _
                              ByVal arrSystem(,) As Object, ByRef intRow As Integer, ByRef arrData(,) As Object, ByVal objTable As DataTable, ByVal intIndex As Integer)

        ' Inserts the PH band once the current page is full. intPageDTCount is the rows on the
        ' page and intRow is Print's next free row; both come back updated. When the count exceeds
        ' PageRow, the overflow rows staged last are moved down by the PH height in arrData. The
        ' header goes in front of them, and the overflow becomes the new page's count.
        Dim objExcelSheet As Object
        Dim intMoveCount As Integer
        Dim intRowCount As Integer
        Dim i As Integer

        ' Returns unchanged until the count reaches PageRow; Print forces a header by setting the
        ' count equal to PageRow.
        If intPageRow > intPageDTCount Then
            Exit Sub
        End If

        objExcelSheet = clsExcel.objSheet
        ' Overflow from the band just added; e.g. PageRow 20 and count 22 give 2.
        intMoveCount = intPageDTCount - intPageRow

        If intMoveCount <> 0 Then
            'ページを超えた行の値を、挿入するページヘッダーの行数だけ下へ（下の行から）移す
            intRowCount = intRow - 1
            ' Moves staged rows from the bottom up so nothing is overwritten before it is copied;
            ' e.g. intRow 30, overflow 2 and a 2-row PH move rows 29 and 28 to 31 and 30 and clear
            ' the originals.
            Do While intRowCount >= intRow - intMoveCount
                For j = 0 To UBound(arrData, 2)
                    arrData(intRowCount + (intPHEndRow - intPHStartRow + 1), j) = arrData(intRowCount, j)
                    arrData(intRowCount, j) = Nothing
                Next
                intRowCount = intRowCount - 1
            Loop
            ' intRow moves back to the first overflow row, where the header is inserted. The sheet
            ' insert pushes the overflow rows down by the same distance as the arrData move.
            intRow = intRow - intMoveCount
        End If

        objExcelSheet.Rows(intPHStartRow & ":" & intPHEndRow).Copy()
        '行を挿入する行にリストを代入する
        objExcelSheet.Rows(intRow).Insert(Shift:=INT_XLS_DOWN)


        'ポジションセルへの設定
        i = intPositionStartRow
        ' [PH] entries take columns from data row intIndex (only when the table has rows) or
        ' literal names, staged at the header rows.
        Do While arrSystem(i, INT_COL_KEY) <> ""
            If arrSystem(i, INT_COL_POSROWSETUP) = "[PH]" Then
                If CStr(arrSystem(i, INT_COL_POSINDEX)) <> "" Then
                    If objTable.Rows.Count <> 0 Then
                        arrData(intRow + CInt(arrSystem(i, INT_COL_POSROWINDEX)), CInt(arrSystem(i, INT_COL_POSCOLUMNINDEX)) + 1) = objTable.Rows(intIndex)(CInt(arrSystem(i, INT_COL_POSINDEX))).ToString
                    End If
                Else
                    arrData(intRow + CInt(arrSystem(i, INT_COL_POSROWINDEX)), CInt(arrSystem(i, INT_COL_POSCOLUMNINDEX)) + 1) = arrSystem(i, INT_COL_POSNAME)
                End If
            End If
            i = i + 1
        Loop

        ' The index moves past the header and then past the moved rows; in the example 28 + 2 + 2
        ' = 32, and the page count becomes 2. PH rows never count toward the page.
        intRow = intRow + (intPHEndRow - intPHStartRow + 1)

        If intMoveCount <> 0 Then intRow = intRow + intMoveCount
        intPageDTCount = intMoveCount

        objExcelSheet = Nothing

    End Sub


#End Region
#Region " データベース関連メソッド "
    '********************************************************************************
    '*  機能      ：データベースに接続
    '*  戻り値    ：
    '*  備考      ：
    '********************************************************************************
    Private Function DatabaseOpen(ByVal strDatabase As String, ByVal strServerName As String, ByVal strDatabaseName As String, _
                                  ByVal strUserName As String, ByVal strPassword As String, ByVal strAccessPath As String) As Boolean

        ' Copies the values that apply to the chosen type into clsDb and opens it. Oracle uses
        ' database name, user and password; SQL Server adds the server name; Access uses
        ' AccessPath as the database name plus the password; CSV uses AccessPath's folder. A type
        ' matching none of these opens nothing and still returns True.
        Try

            Select Case strDatabase
                Case clsDb.STR_ORACLE
                    clsDb.Database = clsDb.STR_ORACLE
                    clsDb.DatabaseName = strDatabaseName
                    clsDb.UserId = strUserName
                    clsDb.Password = strPassword
                    clsDb.DbOpen()
                Case clsDb.STR_SQLSERVER
                    clsDb.Database = clsDb.STR_SQLSERVER
                    clsDb.ServerName = strServerName
                    clsDb.DatabaseName = strDatabaseName
                    clsDb.UserId = strUserName
                    clsDb.Password = strPassword
                    clsDb.DbOpen()
                Case clsDb.STR_ACCESS
                    clsDb.Database = clsDb.STR_ACCESS
                    clsDb.DatabaseName = strAccessPath
                    clsDb.Password = strPassword
                    clsDb.DbOpen()
                Case clsDb.STR_CSV
                    clsDb.Database = clsDb.STR_CSV
                    ' GetDirectoryName drops the file name; e.g. data\list.csv gives data.
                    clsDb.DatabaseName = Path.GetDirectoryName(strAccessPath)
                    clsDb.DbOpen()

            End Select

            Return True
        Catch ex As Exception
            ' The exception text is appended after a blank line so the connection error reaches
            ' the caller through ErrorMessage.
            strErrorMessage = "データベースに接続できませんでした。帳票設定で接続情報を確認して下さい。" & vbNewLine & vbNewLine & ex.Message
            Return False
        End Try

    End Function
    '********************************************************************************
    '*  機能      ：データベースを切断
    '*  戻り値    ：
    '*  備考      ：
    '********************************************************************************
    Private Sub DatabaseClose()
        ' Print calls this on every exit after the settings are parsed, including when no
        ' connection was opened.
        clsDb.DbClose()
    End Sub
#End Region

End Class
