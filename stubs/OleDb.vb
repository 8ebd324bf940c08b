' Stand-in for System.Data.OleDb, compiled in only where the OS is not Windows (Mono has no OLE DB).
' It serves the four kinds of source DbClass opens, all on SQLite through Mono.Data.Sqlite:
'   Oracle (Provider=MSDAORA)   <data folder>/oracle/<Data Source>.sqlite, USER_* dictionary built at open
'   SQL Server (SQLOLEDB)       <data folder>/<Server>/<Initial Catalog>.sqlite, schema sys built at open
'   Access (Jet/ACE)            the chosen .mdb/.accdb file, opened as an SQLite database file
'   CSV (Jet text driver)       every *.csv of the Data Source folder, loaded into memory as table "x.csv"
' The data folder is the environment setting EXRM_DATA_DIR (default: "data" beside the program).
' Only the members DbClass and the designer's preview call are here.
Imports System.Data.Common
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbException
        Inherits Exception
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class OleDbConnection
        Implements IDisposable

        Private strConnectionString As String = ""
        Friend objSqlite As SqliteConnection
        Friend strKind As String = ""    'ORACLE, SQLSERVER, ACCESS, CSV

        Public Property ConnectionString As String
            Get
                Return strConnectionString
            End Get
            Set(ByVal value As String)
                If objSqlite IsNot Nothing Then Throw New InvalidOperationException("The connection is open.")
                strConnectionString = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike OleDbConnection, which throws InvalidOperationException when Open is called on an
        ''' open connection, a second Open here opens another SQLite connection and replaces
        ''' objSqlite.
        ''' </summary>
        Public Sub Open()
            If strConnectionString = "" Then Throw New InvalidOperationException("The ConnectionString property has not been initialized.")
            Dim objBuilder As New DbConnectionStringBuilder()
            objBuilder.ConnectionString = strConnectionString
            Dim strProvider As String = UCase(Value(objBuilder, "Provider"))
            Dim strSource As String = Value(objBuilder, "Data Source")
            Dim strFile As String
            Dim strDataDir As String = Environment.GetEnvironmentVariable("EXRM_DATA_DIR")
            If String.IsNullOrEmpty(strDataDir) Then strDataDir = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")

            ' The provider must match exactly, so a versioned name such as "SQLOLEDB.1", which
            ' OleDbConnection accepts, falls through to the Access branch here.
            If strProvider = "MSDAORA" Then
                strKind = "ORACLE"
                strFile = Path.Combine(strDataDir, "oracle", strSource & ".sqlite")
            ElseIf strProvider = "SQLOLEDB" Then
                strKind = "SQLSERVER"
                strFile = Path.Combine(strDataDir, Value(objBuilder, "Server").Replace("\", "_"), Value(objBuilder, "Initial Catalog") & ".sqlite")
            ElseIf InStr(UCase(Value(objBuilder, "Extended Properties")), "TEXT") > 0 Then
                strKind = "CSV"
                strFile = ":memory:"
            Else
                strKind = "ACCESS"
                strFile = strSource.Replace("\", "/")
            End If
            If strFile <> ":memory:" AndAlso Not File.Exists(strFile) Then
                Throw New OleDbException("データベースが見つかりません: " & strFile)
            End If

            SqlFunctions.Register()
            Dim objCn As New SqliteConnection("Data Source=" & strFile & ";Version=3")
            Try
                objCn.Open()
                Select Case strKind
                    Case "ORACLE" : BuildOracleDictionary(objCn)
                    Case "SQLSERVER" : BuildSqlServerCatalog(objCn)
                    Case "CSV" : LoadCsvFolder(objCn, strSource.Replace("\", "/"))
                End Select
            Catch ex As SqliteException
                objCn.Dispose()
                Throw New OleDbException(ex.Message)
            End Try
            objSqlite = objCn
        End Sub

        Private Shared Function Value(ByVal objBuilder As DbConnectionStringBuilder, ByVal strKey As String) As String
            Dim objValue As Object = Nothing
            If objBuilder.TryGetValue(strKey, objValue) Then Return CStr(objValue)
            Return ""
        End Function

        Public Function CreateCommand() As OleDbCommand
            Return New OleDbCommand(Me)
        End Function

        Public Function BeginTransaction(ByVal isolationLevel As IsolationLevel) As OleDbTransaction
            ' The isolation level is ignored here, though OleDbConnection passes it to the
            ' provider. On a closed connection this fails with a null reference rather than the
            ' InvalidOperationException OleDbConnection throws.
            Return New OleDbTransaction(objSqlite.BeginTransaction())
        End Function

        ' "Tables" (TABLE_NAME, TABLE_TYPE; restriction 3 = type) and "Columns" (restriction 2 = table), as Jet gives them.
        Public Function GetSchema(ByVal collectionName As String, ByVal restrictionValues As String()) As DataTable
            Dim tblRet As New DataTable(collectionName)
            Dim strRestriction As String = Nothing
            If UCase(collectionName) = "TABLES" Then
                ' Only these two columns are returned, whereas OleDbConnection's Tables collection
                ' also carries catalog, schema, description and date columns. Jet also lists
                ' system and access tables, which never appear here.
                tblRet.Columns.Add("TABLE_NAME", GetType(String))
                tblRet.Columns.Add("TABLE_TYPE", GetType(String))
                If restrictionValues IsNot Nothing AndAlso restrictionValues.Length > 3 Then strRestriction = restrictionValues(3)
                For Each objRow As DataRow In UserObjects(objSqlite).Rows
                    Dim strType As String = If(CStr(objRow(1)) = "view", "VIEW", "TABLE")
                    If strRestriction Is Nothing OrElse strRestriction = strType Then tblRet.Rows.Add(objRow(0), strType)
                Next
                Return tblRet
            End If
            ' Any collection name other than "Tables" lands here and is answered as Columns, where
            ' OleDbConnection throws ArgumentException for a collection it does not define.
            ' DESCRIPTION is always null here, while Jet returns each field's description.
            For Each strColumn As String In {"TABLE_NAME", "COLUMN_NAME", "DESCRIPTION", "COLUMN_DEFAULT"}
                tblRet.Columns.Add(strColumn, GetType(String))
            Next
            For Each strColumn As String In {"ORDINAL_POSITION", "COLUMN_FLAGS", "CHARACTER_MAXIMUM_LENGTH", "NUMERIC_PRECISION", "NUMERIC_SCALE"}
                tblRet.Columns.Add(strColumn, GetType(Long))
            Next
            tblRet.Columns.Add("DATA_TYPE", GetType(Integer))
            If restrictionValues IsNot Nothing AndAlso restrictionValues.Length > 2 Then strRestriction = restrictionValues(2)
            For Each objTable As DataRow In UserObjects(objSqlite).Rows
                If strRestriction IsNot Nothing AndAlso UCase(strRestriction) <> UCase(CStr(objTable(0))) Then Continue For
                For Each objColumn As DataRow In TableColumns(objSqlite, CStr(objTable(0))).Rows
                    Dim objType As DeclaredType = DeclaredType.Parse(CStr(objColumn("type")))
                    Dim bolNotNull As Boolean = CLng(objColumn("notnull")) <> 0
                    Dim intType As Integer, lngFlags As Long = If(bolNotNull, 90, 122)
                    Select Case objType.Name
                        Case "TEXT", "VARCHAR", "CHAR", "NVARCHAR" : intType = 130 : lngFlags = If(bolNotNull, 74, 106)
                        Case "MEMO", "LONGTEXT" : intType = 130 : lngFlags = 234
                        Case "COUNTER", "AUTOINCREMENT" : intType = 3 : lngFlags = 90
                        Case "LONG", "INTEGER", "INT" : intType = 3 : lngFlags = 122
                        Case "SHORT", "SMALLINT" : intType = 2
                        Case "BYTE", "TINYINT" : intType = 17
                        Case "SINGLE", "REAL" : intType = 4
                        Case "DOUBLE", "FLOAT" : intType = 5
                        Case "CURRENCY", "MONEY" : intType = 6
                        Case "DECIMAL", "NUMERIC" : intType = 131
                        Case "DATETIME", "DATE" : intType = 7
                        Case "YESNO", "BIT", "BOOLEAN" : intType = 11
                        Case "GUID" : intType = 72
                        Case Else : intType = 128
                    End Select
                    tblRet.Rows.Add(objTable(0), objColumn("name"), DBNull.Value, If(objColumn("dflt_value"), DBNull.Value), _
                                    CLng(objColumn("cid")) + 1, lngFlags, If(intType = 130, CObj(CLng(objType.Length)), DBNull.Value), _
                                    objType.Precision, objType.Scale, intType)
                Next
            Next
            Return tblRet
        End Function

        Public Sub Close()
            If objSqlite IsNot Nothing Then objSqlite.Dispose()
            objSqlite = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

        ' The program's own tables and views of the SQLite file (name, type).
        Private Shared Function UserObjects(ByVal objCn As SqliteConnection) As DataTable
            Return Query(objCn, "SELECT name, type FROM main.sqlite_master WHERE type IN ('table','view')" & _
                                " AND name NOT LIKE 'sqlite%' ORDER BY name")
        End Function

        Private Shared Function TableColumns(ByVal objCn As SqliteConnection, ByVal strTable As String) As DataTable
            Dim objCmd As New SqliteCommand("SELECT * FROM pragma_table_info(@t)", objCn)
            objCmd.Parameters.AddWithValue("@t", strTable)
            Return Load(objCmd)
        End Function

        Private Shared Function Query(ByVal objCn As SqliteConnection, ByVal strSql As String) As DataTable
            Return Load(New SqliteCommand(strSql, objCn))
        End Function

        Private Shared Function Load(ByVal objCmd As SqliteCommand) As DataTable
            Dim tblRet As New DataTable()
            Using objReader As SqliteDataReader = objCmd.ExecuteReader()
                For i As Integer = 0 To objReader.FieldCount - 1
                    tblRet.Columns.Add(objReader.GetName(i), GetType(Object))
                Next
                Dim arrValue(objReader.FieldCount - 1) As Object
                Do While objReader.Read()
                    objReader.GetValues(arrValue)
                    tblRet.Rows.Add(arrValue)
                Loop
            End Using
            Return tblRet
        End Function

        Private Shared Sub Execute(ByVal objCn As SqliteConnection, ByVal strSql As String, ParamArray arrValue As Object())
            Using objCmd As New SqliteCommand(strSql, objCn)
                For i As Integer = 0 To arrValue.Length - 1
                    objCmd.Parameters.AddWithValue("@p" & i, arrValue(i))
                Next
                objCmd.ExecuteNonQuery()
            End Using
        End Sub

        ' Oracle data dictionary views the program reads, from the SQLite schema (comments are empty).
        Private Shared Sub BuildOracleDictionary(ByVal objCn As SqliteConnection)
            Execute(objCn, "PRAGMA case_sensitive_like = ON")
            Execute(objCn, "CREATE TEMP TABLE USER_TABLES (TABLE_NAME TEXT)")
            Execute(objCn, "CREATE TEMP TABLE USER_VIEWS (VIEW_NAME TEXT)")
            Execute(objCn, "CREATE TEMP TABLE USER_TAB_COLUMNS (TABLE_NAME TEXT, COLUMN_NAME TEXT, DATA_TYPE TEXT, DATA_LENGTH INTEGER, DATA_PRECISION INTEGER, DATA_SCALE INTEGER, COLUMN_ID INTEGER)")
            Execute(objCn, "CREATE TEMP TABLE USER_COL_COMMENTS (TABLE_NAME TEXT, COLUMN_NAME TEXT, COMMENTS TEXT)")
            For Each objTable As DataRow In UserObjects(objCn).Rows
                Dim strTable As String = CStr(objTable(0))
                Execute(objCn, If(CStr(objTable(1)) = "view", "INSERT INTO USER_VIEWS VALUES (@p0)", "INSERT INTO USER_TABLES VALUES (@p0)"), strTable)
                For Each objColumn As DataRow In TableColumns(objCn, strTable).Rows
                    Dim objType As DeclaredType = DeclaredType.Parse(CStr(objColumn("type")))
                    Dim objLength As Object = objType.Length
                    Select Case objType.Name
                        Case "NUMBER", "FLOAT" : objLength = 22
                        Case "DATE" : objLength = 7
                        Case "NCHAR", "NVARCHAR2" : objLength = objType.Length * 2
                    End Select
                    Execute(objCn, "INSERT INTO USER_TAB_COLUMNS VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)", _
                            strTable, objColumn("name"), objType.Name, objLength, objType.Precision, objType.Scale, CLng(objColumn("cid")) + 1)
                Next
            Next
        End Sub

        ' SQL Server catalog views the program reads, in an attached schema "sys".
        Private Shared Sub BuildSqlServerCatalog(ByVal objCn As SqliteConnection)
            Dim lstType As New List(Of String) From {"sysname"}
            Dim intObjectId As Integer = 0
            Execute(objCn, "ATTACH ':memory:' AS sys")
            Execute(objCn, "CREATE TABLE sys.objects (OBJECT_ID INTEGER, NAME TEXT, TYPE TEXT)")
            Execute(objCn, "CREATE TABLE sys.columns (OBJECT_ID INTEGER, COLUMN_ID INTEGER, NAME TEXT, SYSTEM_TYPE_ID INTEGER, USER_TYPE_ID INTEGER, MAX_LENGTH INTEGER, PRECISION INTEGER, SCALE INTEGER)")
            Execute(objCn, "CREATE TABLE sys.types (SYSTEM_TYPE_ID INTEGER, USER_TYPE_ID INTEGER, NAME TEXT)")
            Execute(objCn, "CREATE TABLE sys.extended_properties (CLASS INTEGER, MAJOR_ID INTEGER, MINOR_ID INTEGER, NAME TEXT, VALUE TEXT)")
            For Each objTable As DataRow In UserObjects(objCn).Rows
                intObjectId += 1
                Execute(objCn, "INSERT INTO sys.objects VALUES (@p0, @p1, @p2)", intObjectId, objTable(0), If(CStr(objTable(1)) = "view", "V", "U"))
                For Each objColumn As DataRow In TableColumns(objCn, CStr(objTable(0))).Rows
                    Dim objType As DeclaredType = DeclaredType.Parse(CStr(objColumn("type")))
                    Dim strName As String = LCase(objType.Name)
                    If Not lstType.Contains(strName) Then lstType.Add(strName)
                    Dim intLength As Integer = If(objType.Length Is DBNull.Value, 0, CInt(objType.Length))
                    If strName = "nchar" Or strName = "nvarchar" Then intLength *= 2
                    Execute(objCn, "INSERT INTO sys.columns VALUES (@p0, @p1, @p2, @p3, @p3, @p4, @p5, @p6)", intObjectId, CLng(objColumn("cid")) + 1, _
                            objColumn("name"), lstType.IndexOf(strName) + 1, intLength, If(objType.Precision, 0), If(objType.Scale, 0))
                Next
            Next
            For i As Integer = 0 To lstType.Count - 1
                Execute(objCn, "INSERT INTO sys.types VALUES (@p0, @p0, @p1)", i + 1, lstType(i))
            Next
        End Sub

        ' Jet text driver: each *.csv is a table named by its file name, first line = column names,
        ' each column typed by its values (Int32, Double, DateTime, else text); Shift_JIS unless a UTF-8 BOM.
        Private Shared Sub LoadCsvFolder(ByVal objCn As SqliteConnection, ByVal strFolder As String)
            For Each strFile As String In Directory.GetFiles(strFolder, "*.csv")
                Dim lstRow As New List(Of String())
                Dim bytHead As Byte() = File.ReadAllBytes(strFile)
                Dim objEncoding As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
                If bytHead.Length >= 3 AndAlso bytHead(0) = &HEF AndAlso bytHead(1) = &HBB AndAlso bytHead(2) = &HBF Then objEncoding = Text.Encoding.UTF8
                Using objParser As New Microsoft.VisualBasic.FileIO.TextFieldParser(strFile, objEncoding)
                    objParser.SetDelimiters(",")
                    objParser.HasFieldsEnclosedInQuotes = True
                    Do While Not objParser.EndOfData
                        lstRow.Add(objParser.ReadFields())
                    Loop
                End Using
                If lstRow.Count = 0 Then Continue For
                Dim arrHead As String() = lstRow(0)
                Dim arrType(arrHead.Length - 1) As String
                Dim lstColumn As New List(Of String)
                For c As Integer = 0 To arrHead.Length - 1
                    arrType(c) = CsvType(lstRow, c)
                    lstColumn.Add("""" & If(arrHead(c) = "", "F" & (c + 1), arrHead(c)).Replace("""", """""") & """ " & arrType(c))
                Next
                Dim strTable As String = """" & Path.GetFileName(strFile).Replace("""", """""") & """"
                Execute(objCn, "CREATE TABLE " & strTable & " (" & String.Join(", ", lstColumn) & ")")
                Dim strParameters As String = String.Join(", ", Enumerable.Range(0, arrHead.Length).Select(Function(i) "@p" & i))
                For r As Integer = 1 To lstRow.Count - 1
                    Dim arrValue(arrHead.Length - 1) As Object
                    For c As Integer = 0 To arrHead.Length - 1
                        Dim strValue As String = If(c < lstRow(r).Length, lstRow(r)(c), "")
                        If strValue = "" Then
                            arrValue(c) = DBNull.Value
                        ElseIf arrType(c) = "DATETIME" Then
                            arrValue(c) = CDate(strValue).ToString("yyyy-MM-dd HH:mm:ss")
                        Else
                            arrValue(c) = strValue
                        End If
                    Next
                    Execute(objCn, "INSERT INTO " & strTable & " VALUES (" & strParameters & ")", arrValue)
                Next
            Next
        End Sub

        Private Shared Function CsvType(ByVal lstRow As List(Of String()), ByVal intColumn As Integer) As String
            Dim bolInt As Boolean = True, bolDouble As Boolean = True, bolDate As Boolean = True, intDummy As Integer, dblDummy As Double, datDummy As Date
            For r As Integer = 1 To lstRow.Count - 1
                If intColumn >= lstRow(r).Length OrElse lstRow(r)(intColumn) = "" Then Continue For
                Dim strValue As String = lstRow(r)(intColumn)
                bolInt = bolInt AndAlso Integer.TryParse(strValue, intDummy)
                bolDouble = bolDouble AndAlso Double.TryParse(strValue, dblDummy)
                bolDate = bolDate AndAlso Not bolDouble AndAlso Date.TryParse(strValue, datDummy)
            Next
            If bolInt Then Return "INT32"
            If bolDouble Then Return "DOUBLE"
            If bolDate Then Return "DATETIME"
            Return "TEXT"
        End Function

    End Class

    Public Class OleDbTransaction
        Friend objSqlite As SqliteTransaction
        Friend Sub New(ByVal objTrans As SqliteTransaction)
            objSqlite = objTrans
        End Sub
        Public Sub Commit()
            objSqlite.Commit()
        End Sub
        Public Sub Rollback()
            objSqlite.Rollback()
        End Sub
    End Class

    Public Class OleDbCommand
        Private ReadOnly objConnection As OleDbConnection
        Public Property CommandText As String
        Public Property Transaction As OleDbTransaction
        Public ReadOnly Property Parameters As New OleDbParameterCollection()

        ''' <summary>
        ''' Only CreateCommand builds a command here, whereas OleDbCommand also has public
        ''' constructors, including one that takes the text and the connection.
        ''' </summary>
        Friend Sub New(ByVal objCn As OleDbConnection)
            objConnection = objCn
        End Sub

        Friend Function CreateSqlite() As SqliteCommand
            ' Unlike OleDbCommand, which sends CommandText to the provider unchanged, the text is
            ' first rewritten by SqlDialect for the connection's kind.
            Dim objCmd As New SqliteCommand(SqlDialect.Rewrite(CommandText, objConnection.strKind), objConnection.objSqlite)
            ' OleDbCommand throws when its connection has a pending transaction and Transaction is
            ' not set. Here the command simply runs on the SQLite connection.
            If Transaction IsNot Nothing Then objCmd.Transaction = Transaction.objSqlite
            For Each objValue As Object In Parameters
                objCmd.Parameters.Add(New SqliteParameter() With {.Value = objValue})
            Next
            Return objCmd
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Try
                Return New OleDbDataReader(CreateSqlite().ExecuteReader())
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message)
            End Try
        End Function

        Public Function ExecuteNonQuery() As Integer
            Try
                Return CreateSqlite().ExecuteNonQuery()
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message)
            End Try
        End Function
    End Class

    ' The values of the command's ? markers, in order.
    Public Class OleDbParameterCollection
        Inherits List(Of Object)
        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            Add(value)
        End Sub
    End Class

    ' Rows with .NET types taken from each column's declared type (never from the first row's value).
    Public Class OleDbDataReader
        Private ReadOnly objReader As SqliteDataReader
        Friend ReadOnly arrType As Type()

        Friend Sub New(ByVal objSqliteReader As SqliteDataReader)
            objReader = objSqliteReader
            ReDim arrType(objReader.FieldCount - 1)
            For i As Integer = 0 To objReader.FieldCount - 1
                arrType(i) = DeclaredType.Parse(objReader.GetDataTypeName(i)).ClrType
            Next
        End Sub

        Public ReadOnly Property FieldCount As Integer
            Get
                Return objReader.FieldCount
            End Get
        End Property

        Friend Function GetName(ByVal i As Integer) As String
            Return objReader.GetName(i)
        End Function

        Public Function Read() As Boolean
            Try
                Return objReader.Read()
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message)
            End Try
        End Function

        Public Function GetValues(ByVal values As Object()) As Integer
            For i As Integer = 0 To Math.Min(values.Length, FieldCount) - 1
                Dim objValue As Object = objReader.GetValue(i)
                If objValue Is DBNull.Value OrElse arrType(i) Is GetType(Object) Then
                    values(i) = objValue
                ElseIf arrType(i) Is GetType(Boolean) Then
                    values(i) = CDbl(objValue) <> 0
                ElseIf arrType(i) Is GetType(Date) Then
                    values(i) = CDate(objValue)
                Else
                    values(i) = Convert.ChangeType(objValue, arrType(i), Globalization.CultureInfo.InvariantCulture)
                End If
            Next
            Return Math.Min(values.Length, FieldCount)
        End Function

        Public Sub Close()
            objReader.Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            ' DbDataAdapter.Fill opens a closed connection and closes it again afterwards. This
            ' stub does not, so the connection must already be open.
            Dim objReader As OleDbDataReader = SelectCommand.ExecuteReader()
            Dim intCount As Integer = 0
            Try
                For i As Integer = 0 To objReader.FieldCount - 1
                    Dim strName As String = objReader.GetName(i), intNo As Integer = 0
                    ' DbDataAdapter.Fill reuses a table column that already has the result
                    ' column's name. Here any existing name gets a new column with a number
                    ' appended, so the table should start with no columns.
                    Do While dataTable.Columns.Contains(If(intNo = 0, strName, strName & intNo))
                        intNo += 1
                    Loop
                    dataTable.Columns.Add(If(intNo = 0, strName, strName & intNo), objReader.arrType(i))
                Next
                Dim arrValue(objReader.FieldCount - 1) As Object
                Do While objReader.Read()
                    objReader.GetValues(arrValue)
                    dataTable.Rows.Add(arrValue)
                    intCount += 1
                Loop
            Catch ex As Exception When Not TypeOf ex Is OleDbException
                Throw New OleDbException(ex.Message)
            Finally
                objReader.Close()
            End Try
            Return intCount
        End Function
    End Class

    ' A column's declared type: name (upper case, before "("), length, precision, scale and .NET type.
    Friend Class DeclaredType
        Public Name As String = ""
        Public Length As Object = DBNull.Value
        Public Precision As Object = DBNull.Value
        Public Scale As Object = DBNull.Value

        Public Shared Function Parse(ByVal strDeclared As String) As DeclaredType
            Dim objRet As New DeclaredType()
            Dim objMatch As Match = Regex.Match(If(strDeclared, ""), "^\s*([^(]*?)\s*(?:\(\s*(\d+)\s*(?:,\s*(\d+)\s*)?\))?\s*$")
            objRet.Name = UCase(objMatch.Groups(1).Value)
            If objMatch.Groups(2).Success Then
                objRet.Length = CInt(objMatch.Groups(2).Value)
                If objRet.Name = "NUMBER" Or objRet.Name = "DECIMAL" Or objRet.Name = "NUMERIC" Then
                    objRet.Length = DBNull.Value
                    objRet.Precision = CInt(objMatch.Groups(2).Value)
                    objRet.Scale = If(objMatch.Groups(3).Success, CInt(objMatch.Groups(3).Value), 0)
                End If
            End If
            Return objRet
        End Function

        Public ReadOnly Property ClrType As Type
            Get
                Select Case Name
                    Case "" : Return GetType(Object)
                    Case "INT", "INTEGER", "INT32", "LONG", "COUNTER", "AUTOINCREMENT" : Return GetType(Integer)
                    Case "BIGINT" : Return GetType(Long)
                    Case "SMALLINT", "SHORT" : Return GetType(Short)
                    Case "TINYINT", "BYTE" : Return GetType(Byte)
                    Case "BIT", "YESNO", "BOOLEAN" : Return GetType(Boolean)
                    Case "NUMBER", "DECIMAL", "NUMERIC", "MONEY", "SMALLMONEY", "CURRENCY" : Return GetType(Decimal)
                    Case "FLOAT", "DOUBLE" : Return GetType(Double)
                    Case "REAL", "SINGLE" : Return GetType(Single)
                    Case "DATE", "DATETIME", "SMALLDATETIME", "DATETIME2", "TIMESTAMP" : Return GetType(Date)
                    Case "BLOB", "RAW", "LONG RAW", "BINARY", "VARBINARY", "IMAGE", "OLEOBJECT" : Return GetType(Byte())
                    Case Else : Return GetType(String)
                End Select
            End Get
        End Property
    End Class

    ' What each kind's SQL needs before SQLite runs it.
    Friend Class SqlDialect

        ' Replaces the parts of the SQL outside quotes and brackets.
        Private Shared Function OutsideLiterals(ByVal strSql As String, ByVal objEvaluator As Func(Of String, String)) As String
            Dim objResult As New Text.StringBuilder()
            For Each objMatch As Match In Regex.Matches(strSql, "('[^']*')+|""[^""]*""|\[[^\]]*\]|[^'""\[]+|.")
                Dim strPart As String = objMatch.Value
                If strPart.StartsWith("'") Or strPart.StartsWith("""") Or strPart.StartsWith("[") Then
                    objResult.Append(strPart)
                Else
                    objResult.Append(objEvaluator(strPart))
                End If
            Next
            Return objResult.ToString()
        End Function

        Public Shared Function Rewrite(ByVal strSql As String, ByVal strKind As String) As String
            'N'…' literals
            strSql = Regex.Replace(strSql, "(?<![\w'])[Nn]'", "'")
            Select Case strKind
                Case "ACCESS", "CSV"
                    strSql = OutsideLiterals(strSql, Function(s) _
                        Regex.Replace(Regex.Replace(Regex.Replace(s, "#([^#]+)#", Function(m) "'" & CDate(m.Groups(1).Value).ToString("yyyy-MM-dd HH:mm:ss") & "'"), _
                            "(=|<>)\s*(YES|TRUE)\b", "$1 -1", RegexOptions.IgnoreCase), "(=|<>)\s*(NO|FALSE)\b", "$1 0", RegexOptions.IgnoreCase))
                Case "ORACLE"
                    If strSql.Contains("(+)") Then strSql = OuterJoin(strSql)
                Case "SQLSERVER"
                    'a date written as text ('yyyy/MM/dd', with or without a time) or given as a parameter, compared with a column
                    strSql = Regex.Replace(strSql, "([\w.\[\]]+)\s*(<>|<=|>=|=|<|>)\s*('\d{4}/\d{1,2}/\d{1,2}(?: \d{1,2}:\d{2}(?::\d{2})?)?'|\?)", "$1 $2 SQLSERVER_DATE($1, $3)")
            End Select
            Return strSql
        End Function

        ' Oracle "(+)" joins: each WHERE condition that marks a table with (+) becomes the ON of a LEFT JOIN of that table.
        Private Shared Function OuterJoin(ByVal strSql As String) As String
            Dim strMasked As String = Regex.Replace(strSql, "'[^']*'", Function(m) New String("_"c, m.Length))
            Dim objFrom As Match = Regex.Match(strMasked, "\sFROM\s", RegexOptions.IgnoreCase)
            Dim objWhere As Match = Regex.Match(strMasked, "\sWHERE\s", RegexOptions.IgnoreCase)
            Dim objOrder As Match = Regex.Match(strMasked, "\sORDER\s+BY\s", RegexOptions.IgnoreCase)
            Dim intEnd As Integer = If(objOrder.Success, objOrder.Index, strSql.Length)
            Dim arrFrom As String() = Split(strSql.Substring(objFrom.Index + objFrom.Length, objWhere.Index - objFrom.Index - objFrom.Length), ",")
            Dim strWhere As String = strSql.Substring(objWhere.Index + objWhere.Length, intEnd - objWhere.Index - objWhere.Length)
            Dim strWhereMasked As String = strMasked.Substring(objWhere.Index + objWhere.Length, strWhere.Length)
            Dim lstKeep As New List(Of String)
            Dim dicJoin As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
            Dim intStart As Integer = 0
            For Each objAnd As Match In Regex.Matches(strWhereMasked & " AND ", "\sAND\s", RegexOptions.IgnoreCase)
                Dim strCondition As String = (strWhere & " AND ").Substring(intStart, objAnd.Index - intStart)
                intStart = objAnd.Index + objAnd.Length
                Dim objMark As Match = Regex.Match(strCondition, "([\w""$#]+)\s*\.\s*[\w""$#]+\s*\(\+\)")
                If objMark.Success Then
                    If Not dicJoin.ContainsKey(objMark.Groups(1).Value) Then dicJoin(objMark.Groups(1).Value) = New List(Of String)
                    dicJoin(objMark.Groups(1).Value).Add(strCondition.Replace("(+)", ""))
                Else
                    lstKeep.Add(strCondition)
                End If
            Next
            Dim objResult As New Text.StringBuilder(strSql.Substring(0, objFrom.Index + objFrom.Length))
            For i As Integer = 0 To arrFrom.Length - 1
                Dim arrWord As String() = arrFrom(i).Trim().Split({" "c, vbTab(0), vbCr(0), vbLf(0)}, StringSplitOptions.RemoveEmptyEntries)
                Dim strName As String = arrWord(arrWord.Length - 1)
                If i > 0 AndAlso dicJoin.ContainsKey(strName) Then
                    objResult.Append(" LEFT JOIN " & arrFrom(i).Trim() & " ON " & String.Join(" AND ", dicJoin(strName)))
                Else
                    objResult.Append(If(i > 0, " , ", "") & arrFrom(i).Trim())
                End If
            Next
            objResult.Append(" WHERE " & String.Join(" AND ", lstKeep) & strSql.Substring(intEnd))
            Return objResult.ToString()
        End Function

    End Class

    ' Oracle to_date(text, format), SQL Server SERVERPROPERTY('productversion') and its date comparison as SQLite functions.
    Friend Class SqlFunctions
        Private Shared bolRegistered As Boolean

        Public Shared Sub Register()
            If bolRegistered Then Return
            SqliteFunction.RegisterFunction(GetType(ToDate))
            SqliteFunction.RegisterFunction(GetType(ServerProperty))
            SqliteFunction.RegisterFunction(GetType(SqlServerDate))
            bolRegistered = True
        End Sub

        <SqliteFunction(Name:="to_date", Arguments:=2, FuncType:=FunctionType.Scalar)>
        Public Class ToDate
            Inherits SqliteFunction
            Public Overrides Function Invoke(ByVal args As Object()) As Object
                If args(0) Is Nothing OrElse TypeOf args(0) Is DBNull Then Return DBNull.Value
                ' The format argument is ignored and the text is parsed by CDate under the current
                ' culture, while Oracle's to_date reads the text by its format.
                Return CDate(CStr(args(0))).ToString("yyyy-MM-dd HH:mm:ss")
            End Function
        End Class

        ' SQL Server compares a datetime column with a date written as text by date: where the column's
        ' value is a date (kept as yyyy-MM-dd HH:mm:ss), the text is put in that form; else it stays text.
        <SqliteFunction(Name:="SQLSERVER_DATE", Arguments:=2, FuncType:=FunctionType.Scalar)>
        Public Class SqlServerDate
            Inherits SqliteFunction
            Public Overrides Function Invoke(ByVal args As Object()) As Object
                If TypeOf args(0) Is String AndAlso Regex.IsMatch(CStr(args(0)), "^\d{4}-\d{2}-\d{2} \d{2}:\d{2}:\d{2}$") Then Return CDate(CStr(args(1))).ToString("yyyy-MM-dd HH:mm:ss")
                Return args(1)
            End Function
        End Class

        <SqliteFunction(Name:="SERVERPROPERTY", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class ServerProperty
            Inherits SqliteFunction
            Public Overrides Function Invoke(ByVal args As Object()) As Object
                ' Gives the same fixed version string whatever file is open, and NULL for every
                ' other property, where SQL Server reports its own values.
                If LCase(CStr(args(0))) = "productversion" Then Return "10.50.6000.34"
                Return DBNull.Value
            End Function
        End Class
    End Class

End Namespace
