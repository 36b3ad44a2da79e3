Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Data.OleDb

Public Class Cls_connection
    ''' <summary>
    ''' Default connection string. Each Open method falls back to it when called with no argument or
    ''' with "".
    ''' </summary>
    Private mconnStr As String

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Sets the default string up front so the Open methods can be called without arguments.
    ''' </summary>
    Public Sub New(ByVal connStr As String)
        mconnStr = connStr
    End Sub

    Public Property connStr() As String
        Get
            Return mconnStr
        End Get
        Set(ByVal value As String)
            mconnStr = value
        End Set
    End Property

    ''' <summary>
    ''' Builds and opens a SQL Server connection from conStr, or from mconnStr when conStr is empty.
    ''' The returned connection is already open, and the caller owns it until passing it to
    ''' CloseConnection.
    ''' </summary>
    Public Function OpenConnection(Optional ByVal conStr As String = "") As SqlConnection
        If conStr = "" Then conStr = mconnStr
        Dim sqlCon As New SqlConnection(conStr)
        sqlCon.Open()
        Return sqlCon
    End Function

    ''' <summary>
    ''' Uses the same fallback rule as OpenConnection but opens an ODBC connection, so the string
    ''' must be in ODBC form. Pair it with CloseOleConnection.
    ''' </summary>
    Public Function OpenOleConnection(Optional ByVal conStr As String = "") As OdbcConnection
        If conStr = "" Then conStr = mconnStr
        Dim odbcCon As New OdbcConnection(conStr)
        odbcCon.Open()
        Return odbcCon
    End Function

    ''' <summary>
    ''' Uses the same fallback rule but opens an OLE DB connection. Pair it with CloseAccConnection.
    ''' </summary>
    Public Function OpenAccConnection(Optional ByVal conStr As String = "") As OleDbConnection
        If conStr = "" Then conStr = mconnStr
        Dim accCon As New OleDbConnection(conStr)
        accCon.Open()
        Return accCon
    End Function

    Public Sub CloseOleConnection(ByVal conn As OdbcConnection)
        conn.Close()
    End Sub

    Public Sub CloseAccConnection(ByVal conn As OleDbConnection)
        conn.Close()
    End Sub

    Public Sub CloseConnection(ByVal conn As SqlConnection)
        conn.Close()
    End Sub

    ''' <summary>
    ''' Runs StrSql on an already open connection and returns True only when at least one row was
    ''' affected. An UPDATE or DELETE that matches nothing gives False, as does a statement for
    ''' which ExecuteNonQuery returns -1. Database errors propagate to the caller.
    ''' </summary>
    Public Function Update_Insert_Delete_Data(ByVal StrSql As String, ByVal Conn As SqlConnection) As Boolean
        Dim cmd As New SqlCommand
        cmd.Connection = Conn
        cmd.CommandText = StrSql
        Dim rowCount As Integer = cmd.ExecuteNonQuery()
        If rowCount > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Fills a throwaway DataSet and returns only the row count, e.g. 3 for a query matching three
    ''' rows, and discards the rows. Fill opens a closed connection for the call and closes it
    ''' again.
    ''' </summary>
    Public Function SelectData(ByVal StrSql As String, ByVal tblName As String, ByVal Conn As SqlConnection) As Integer
        Dim da As SqlDataAdapter
        Dim dsData As New DataSet
        da = New SqlDataAdapter(StrSql, Conn)
        da.Fill(dsData, tblName)
        Return dsData.Tables(tblName).Rows.Count
    End Function

    ''' <summary>
    ''' Works like SelectData but returns the whole DataSet. Its single table is named tblName, so
    ''' callers fetch it with Tables(tblName).
    ''' </summary>
    Public Function SelectDataset(ByVal StrSql As String, ByVal tblName As String, ByVal Conn As SqlConnection) As DataSet
        Dim da As SqlDataAdapter
        Dim dsData As New DataSet
        da = New SqlDataAdapter(StrSql, Conn)
        da.Fill(dsData, tblName)
        Return dsData
    End Function

    ''' <summary>
    ''' Returns the adapter unfilled, so the query runs only when the caller calls Fill.
    ''' </summary>
    Public Function SelectDataAdapter(ByVal StrSql As String, ByVal tblName As String, ByVal Conn As SqlConnection) As SqlDataAdapter
        Dim da As SqlDataAdapter
        Dim dsData As New DataSet
        da = New SqlDataAdapter(StrSql, Conn)
        Return da
    End Function

    ''' <summary>
    ''' ODBC twin of Update_Insert_Delete_Data, returning True only when rows changed.
    ''' </summary>
    Public Function Update_Insert_Delete_OleData(ByVal StrSql As String, ByVal Conn As OdbcConnection) As Boolean
        Dim cmd As New OdbcCommand
        cmd.Connection = Conn
        cmd.CommandText = StrSql
        Dim rowCount As Integer = cmd.ExecuteNonQuery()
        If rowCount > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' ODBC twins of the three SQL Server select helpers start here. They behave the same, and only
    ''' the provider classes differ.
    ''' </summary>
    Public Function SelectOleData(ByVal StrSql As String, ByVal tblName As String, ByVal Conn As OdbcConnection) As Integer
        Dim da As OdbcDataAdapter
        Dim dsData As New DataSet
        da = New OdbcDataAdapter(StrSql, Conn)
        da.Fill(dsData, tblName)
        Return dsData.Tables(tblName).Rows.Count
    End Function

    Public Function SelectOleDataset(ByVal StrSql As String, ByVal tblName As String, ByVal Conn As OdbcConnection) As DataSet
        Dim da As OdbcDataAdapter
        Dim dsData As New DataSet
        da = New OdbcDataAdapter(StrSql, Conn)
        da.Fill(dsData, tblName)
        Return dsData
    End Function

    Public Function SelectOleDataAdapter(ByVal StrSql As String, ByVal tblName As String, ByVal Conn As OdbcConnection) As OdbcDataAdapter
        Dim da As OdbcDataAdapter
        Dim dsData As New DataSet
        da = New OdbcDataAdapter(StrSql, Conn)
        Return da
    End Function

    ''' <summary>
    ''' OLE DB twin of Update_Insert_Delete_Data. The three methods after it mirror the SQL Server
    ''' select helpers in the same way.
    ''' </summary>
    Public Function Update_Insert_Delete_Acc(ByVal StrSql As String, ByVal Conn As OleDbConnection) As Boolean
        Dim cmd As New OleDbCommand
        cmd.Connection = Conn
        cmd.CommandText = StrSql
        Dim rowCount As Integer = cmd.ExecuteNonQuery()
        If rowCount > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function SelectAccData(ByVal StrSql As String, ByVal tblName As String, ByVal Conn As OleDbConnection) As Integer
        Dim da As OleDbDataAdapter
        Dim dsData As New DataSet
        da = New OleDbDataAdapter(StrSql, Conn)
        da.Fill(dsData, tblName)
        Return dsData.Tables(tblName).Rows.Count
    End Function

    Public Function SelectAccDataset(ByVal StrSql As String, ByVal tblName As String, ByVal Conn As OleDbConnection) As DataSet
        Dim da As OleDbDataAdapter
        Dim dsData As New DataSet
        da = New OleDbDataAdapter(StrSql, Conn)
        da.Fill(dsData, tblName)
        Return dsData
    End Function

    Public Function SelectAccDataAdapter(ByVal StrSql As String, ByVal tblName As String, ByVal Conn As OleDbConnection) As OleDbDataAdapter
        Dim da As OleDbDataAdapter
        Dim dsData As New DataSet
        da = New OleDbDataAdapter(StrSql, Conn)
        Return da
    End Function
End Class
