Imports System.IO
Imports Mono.Data.Sqlite

' Small sales data for each kind of source, made where the data-source stand-in looks for it:
' ORDERS (4 orders, one for customer C9 that CUSTOMER lacks) and CUSTOMER.
Public Module TestData

    ''' <summary>
    ''' Made once, on first use of the module, as a fresh temp folder from NewFolder; every source
    ''' kind is written beneath it, so repeated calls in one run overwrite the same files.
    ''' </summary>
    Public ReadOnly DataFolder As String = NewFolder()

    Public Enum SourceKind
        Oracle = 1
        SqlServer = 2
        Access = 3
        Csv = 4
    End Enum

    ' Column types of ORDERS (ORDER_NO, CUST_CD, AMOUNT, ORDER_DATE) and CUSTOMER (CUST_CD, CUST_NAME).
    Private Function Types(ByVal intKind As SourceKind) As String()
        ' Always five types in the same order: index 1 serves CUST_CD in both tables and index 4
        ' serves CUST_NAME. Access and Csv share the last list, though MakeSource never asks for
        ' Csv types.
        Select Case intKind
            Case SourceKind.Oracle : Return {"NUMBER(10)", "VARCHAR2(10)", "NUMBER(10,2)", "DATE", "NVARCHAR2(20)"}
            Case SourceKind.SqlServer : Return {"int", "varchar(10)", "decimal(10,2)", "datetime", "nvarchar(20)"}
            Case Else : Return {"LONG", "TEXT(10)", "CURRENCY", "DATETIME", "TEXT(20)"}
        End Select
    End Function

    ''' <summary>
    ''' Dates are held as text "yyyy-MM-dd HH:mm:ss" so the database insert and the CSV line can
    ''' both be derived from the same value.
    ''' </summary>
    Private ReadOnly arrOrder As Object()() = {
        New Object() {1, "C1", 1200, "2024-03-31 00:00:00"},
        New Object() {2, "C1", 800, "2024-04-01 00:00:00"},
        New Object() {3, "C2", 500, "2024-04-15 00:00:00"},
        New Object() {4, "C9", 300, "2024-05-01 00:00:00"}}
    Private ReadOnly arrCustomer As Object()() = {New Object() {"C1", "青葉商事"}, New Object() {"C2", "桜工業"}}

    ' Makes the data and returns the path the program is given (the database file, or the CSV file).
    Public Function MakeSource(ByVal intKind As SourceKind) As String
        Select Case intKind
            Case SourceKind.Csv
                Dim strFolder As String = Directory.CreateDirectory(Path.Combine(DataFolder, "csv")).FullName
                ' The customer names are non-ASCII, so both CSV files are written in this encoding
                ' rather than the default.
                Dim objSjis As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
                File.WriteAllLines(Path.Combine(strFolder, "customer.csv"), {"CUST_CD,CUST_NAME", "C1,青葉商事", "C2,桜工業"}, objSjis)
                ' Each order row becomes one line with the date cut to its first 10 characters and
                ' dashes turned to slashes, e.g. {1, "C1", 1200, "2024-03-31 00:00:00"} gives
                ' "1,C1,1200,2024/03/31"; the header is put first.
                File.WriteAllLines(Path.Combine(strFolder, "orders.csv"), arrOrder.Select(Function(r) String.Format("{0},{1},{2},{3}", r(0), r(1), r(2), CStr(r(3)).Substring(0, 10).Replace("-", "/"))).Prepend("ORDER_NO,CUST_CD,AMOUNT,ORDER_DATE"), objSjis)
                ' customer.csv lies in the same folder as the returned orders file.
                Return Path.Combine(strFolder, "orders.csv")
            Case SourceKind.Oracle
                Return MakeDatabase(Path.Combine(DataFolder, "oracle", "SALES.sqlite"), intKind)
            Case SourceKind.SqlServer
                Return MakeDatabase(Path.Combine(DataFolder, "DBSV01", "SALES.sqlite"), intKind)
            Case Else
                ' Despite the .mdb name, this file is written by MakeDatabase as SQLite, like the
                ' other two.
                Return MakeDatabase(Path.Combine(DataFolder, "access", "sales.mdb"), intKind)
        End Select
    End Function

    Private Function MakeDatabase(ByVal strFile As String, ByVal intKind As SourceKind) As String
        Directory.CreateDirectory(Path.GetDirectoryName(strFile))
        ' Deleting first makes each run start from an empty file, so CREATE TABLE cannot meet
        ' tables left from before.
        File.Delete(strFile)
        Dim arrType As String() = Types(intKind)
        Using objCn As New SqliteConnection("Data Source=" & strFile & ";Version=3")
            objCn.Open()
            ' SQLite accepts these vendor type names as declared column types.
            Execute(objCn, String.Format("CREATE TABLE ORDERS (ORDER_NO {0} NOT NULL, CUST_CD {1}, AMOUNT {2}, ORDER_DATE {3})", arrType(0), arrType(1), arrType(2), arrType(3)))
            Execute(objCn, String.Format("CREATE TABLE CUSTOMER (CUST_CD {0}, CUST_NAME {1})", arrType(1), arrType(4)))
            For Each arrRow As Object() In arrOrder
                Execute(objCn, "INSERT INTO ORDERS VALUES (@p0, @p1, @p2, @p3)", arrRow)
            Next
            For Each arrRow As Object() In arrCustomer
                Execute(objCn, "INSERT INTO CUSTOMER VALUES (@p0, @p1)", arrRow)
            Next
        End Using
        Return strFile
    End Function

    Private Sub Execute(ByVal objCn As SqliteConnection, ByVal strSql As String, ParamArray arrValue As Object())
        Using objCmd As New SqliteCommand(strSql, objCn)
            For i As Integer = 0 To arrValue.Length - 1
                objCmd.Parameters.AddWithValue("@p" & i, arrValue(i))
            Next
            objCmd.ExecuteNonQuery()
        End Using
    End Sub

End Module
