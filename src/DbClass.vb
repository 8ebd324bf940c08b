' Wraps a single OleDb connection for Oracle, SQL Server, Access or CSV text files, choosing the
' provider string from the code held in Database. DbOpen must run first: it opens the connection
' and creates the one command object that GetDataTable, ExecuteQuery and Execute all reuse.
' BeginTran stores a transaction that each of those three methods attaches before running, until
' CommitTran or RollBackTran clears it. Provider errors are rethrown as a plain Exception carrying
' only the original message.
Option Strict On

Imports System.Data.OleDb
Imports System.Data.SqlClient

Public Class DbClass

    ''' <summary>
    ''' Created with the instance and reused; DbOpen sets its connection string each time it runs.
    ''' </summary>
    Private objCn As New OleDbConnection()
    ''' <summary>
    ''' Nothing until DbOpen runs. Every query method uses this same command, so its text is
    ''' overwritten by the next call.
    ''' </summary>
    Private objCmd As OleDbCommand
    ''' <summary>
    ''' Set by BeginTran and cleared after a successful commit or rollback.
    ''' </summary>
    Private objTrans As OleDbTransaction

    ''' <summary>
    ''' Holds one of the STR_ codes below; DbOpen compares it with them to choose the provider.
    ''' </summary>
    Public Property Database() As String
        Get
            Return strDatabase
        End Get
        Set(ByVal value As String)
            strDatabase = value
        End Set
    End Property
    Public Property ServerName() As String
        Get
            Return strServerName
        End Get
        Set(ByVal value As String)
            strServerName = value
        End Set
    End Property
    Public Property UserId() As String
        Get
            Return strUserId
        End Get
        Set(ByVal value As String)
            strUserId = value
        End Set
    End Property
    Public Property Password() As String
        Get
            Return strPassword
        End Get
        Set(ByVal value As String)
            strPassword = value
        End Set
    End Property
    ''' <summary>
    ''' Serves as the Oracle data source, the SQL Server catalog, the Access file path, or the Data
    ''' Source of the Jet text driver for CSV.
    ''' </summary>
    Public Property DatabaseName() As String
        Get
            Return strDatabaseName
        End Get
        Set(ByVal value As String)
            strDatabaseName = value
        End Set
    End Property

    Private strDatabase As String
    Private strServerName As String
    Private strUserId As String
    Private strPassword As String
    Private strDatabaseName As String

    ''' <summary>
    ''' Codes are compared as strings. With any other code no connection string is set, so Open runs
    ''' with whatever string the connection already holds. On a first call that string is empty, and
    ''' the resulting error is not an OleDbException, so it propagates unwrapped.
    ''' </summary>
    Public STR_ORACLE As String = "1"
    Public STR_SQLSERVER As String = "2"
    Public STR_ACCESS As String = "3"
    Public STR_CSV As String = "4"


    ''' <summary>
    ''' All settings start empty, so the properties must be set before DbOpen.
    ''' </summary>
    Public Sub New()
        strDatabase = ""
        strServerName = ""
        strUserId = ""
        strPassword = ""
        strDatabaseName = ""
    End Sub

    Public Sub New(ByVal Database As String, ByVal ServerName As String, ByVal UserId As String, ByVal Password As String, ByVal DatabaseName As String)
        strDatabase = Database
        strServerName = ServerName
        strUserId = UserId
        strPassword = Password
        strDatabaseName = DatabaseName
    End Sub

    Public Sub DbOpen()

        Try
            Select Case strDatabase
                Case STR_ORACLE
                    objCn.ConnectionString = "Provider=MSDAORA;User ID=" & strUserId & _
                                                    ";Password=" & strPassword & _
                                                    ";Data Source=" & strDatabaseName
                Case STR_SQLSERVER
                    ' The login attempt gives up after 6 seconds.
                    objCn.ConnectionString = "Provider=SQLOLEDB;Server=" & strServerName & _
                                                    ";User ID=" & strUserId & _
                                                    ";Password=" & strPassword & _
                                                    ";Initial Catalog=" & strDatabaseName & _
                                                    ";Connect Timeout=6"
                Case STR_ACCESS
                    ' GetExtension includes the dot and the comparison is case-sensitive, so only
                    ' a lowercase .accdb selects the ACE provider; every other name uses Jet 4.0.
                    If System.IO.Path.GetExtension(strDatabaseName) = ".accdb" Then
                        'accdb拡張子の場合
                        objCn.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & strDatabaseName & ";Jet OLEDB:Database Password=" & strPassword
                    Else
                        'それ以外の場合
                        objCn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDatabaseName & ";Jet OLEDB:Database Password=" & strPassword
                    End If
                Case STR_CSV
                    ' For the Jet text driver, Data Source is a folder and each file in it is
                    ' queried as a table. HDR=Yes reads each file's first line as column names.
                    objCn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDatabaseName & _
                        ";Extended Properties=""text;HDR=Yes;FMT=Delimited"""
            End Select
            'コネクションオープン
            objCn.Open()
            'コマンドオブジェクト生成
            objCmd = objCn.CreateCommand()

        Catch ex As OleDbException
            ' Only an OleDbException is wrapped here. The new Exception keeps the message but not
            ' the original type or stack trace.
            Throw New Exception(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Each value of arrParameter fills the next ? of strSql, in order.
    ''' </summary>
    Public Function GetDataTable(ByVal strSql As String, ByVal ParamArray arrParameter() As Object) As DataTable

        Dim objDa As New OleDbDataAdapter()
        Dim objDt As New DataTable()

        Try
            'トランザクションオブジェクトをセットしてSQL発行
            If Not IsNothing(objTrans) Then objCmd.Transaction = objTrans
            objCmd.CommandText = strSql
            ' Clearing first stops values from an earlier call from being sent. An empty
            ' arrParameter leaves the command with no parameters.
            objCmd.Parameters.Clear()
            For Each objParameter As Object In arrParameter
                ' OleDb binds parameters by position, so every parameter can share the name ?.
                ' AddWithValue infers each parameter's type from its value.
                objCmd.Parameters.AddWithValue("?", objParameter)
            Next
            'データセットオブジェクトにセット
            objDa.SelectCommand = objCmd
            ' Fill uses the already open connection and leaves it open.
            objDa.Fill(objDt)
            GetDataTable = objDt

        Catch ex As Exception
            ' Any failure here, not just an OleDbException, is rewrapped.
            Throw New Exception(ex.Message)
        End Try

    End Function

    Public Function GetSchema(ByVal strCollectionName As String, ByVal arrRestrictionValues() As String) As DataTable

        Dim objDt As New DataTable()

        Try

            ' Schema reads go straight to the connection, so no transaction is attached.
            objDt = objCn.GetSchema(strCollectionName, arrRestrictionValues)

            GetSchema = objDt

        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function

    Public Function ExecuteQuery(ByVal strSql As String) As OleDbDataReader
        Try
            If Not IsNothing(objTrans) Then objCmd.Transaction = objTrans
            'SQLを発行してデータリーダーを返却
            objCmd.CommandText = strSql
            ' The reader stays open on the shared connection until the caller closes it.
            Return objCmd.ExecuteReader()
        Catch ex As OleDbException
            Throw New Exception(ex.Message)
        End Try
    End Function

    Public Sub Execute(ByVal strSql As String)
        Try
            If Not IsNothing(objTrans) Then objCmd.Transaction = objTrans
            'SQLを発行
            objCmd.CommandText = strSql
            ' The affected-row count from ExecuteNonQuery is discarded.
            objCmd.ExecuteNonQuery()
        Catch ex As OleDbException
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Public Sub BeginTran(Optional ByVal intIsolationLevel As System.Data.IsolationLevel = System.Data.IsolationLevel.ReadUncommitted)

        Try
            ' ReadCommitted, ReadUncommitted, RepeatableRead and Serializable pass through
            ' unchanged. Any other level, such as Snapshot or Unspecified, is replaced with
            ' ReadUncommitted, which is also the default.
            Select Case intIsolationLevel
                Case System.Data.IsolationLevel.ReadCommitted
                Case System.Data.IsolationLevel.ReadUncommitted
                Case System.Data.IsolationLevel.RepeatableRead
                Case System.Data.IsolationLevel.Serializable
                Case Else
                    intIsolationLevel = System.Data.IsolationLevel.ReadUncommitted
            End Select
            ' Later Execute, ExecuteQuery and GetDataTable calls pick up this transaction through
            ' objTrans.
            objTrans = objCn.BeginTransaction(intIsolationLevel)
        Catch ex As OleDbException
            Throw New Exception(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Needs a prior BeginTran. objTrans is Nothing until then, and again after the commit.
    ''' </summary>
    Public Sub CommitTran()
        Try
            objTrans.Commit()
            ' The field is cleared only after Commit returns, so if Commit throws, objTrans still
            ' holds the transaction.
            objTrans = Nothing
        Catch ex As OleDbException
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Public Sub RollBackTran()
        Try
            objTrans.Rollback()
            ' The field is cleared only after Rollback returns, so if Rollback throws, objTrans
            ' still holds the transaction.
            objTrans = Nothing
        Catch ex As OleDbException
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Public Sub DbClose()
        Try
            'コネクションのクローズ
            objCn.Close()
            ' Closing rolls back any transaction that was not committed; Dispose then releases the
            ' connection.
            objCn.Dispose()
        Catch ex As OleDbException
            Throw New Exception(ex.Message)
        End Try
    End Sub

End Class
