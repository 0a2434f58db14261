Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Security.Cryptography


''' <summary>
''' Mirrors the SQLServerToolsV20 calls but sends every statement to a remote service through a
''' SQLWebConnection.SQLConnection proxy, passing a connection string with each request. The
''' constructor sets the connection string and the service URL. Each SQLResult reply is turned into
''' "Ok." text, into its LastError, or, for SQLTable, into a thrown exception. A private SQLBuilder
''' gathers fields, and Exec or getSQL call its CreateQuery before reading SQL.
''' </summary>
Public Class SQLWebTools
    ''' <summary>
    ''' This field is public and is also set by SetConnectionString. It is sent with each request
    ''' instead of opening a local connection.
    ''' </summary>
    Public ConnectionString As String = ""
    Private sqlweb As New SQLWebConnection.SQLConnection
    ''' <summary>
    ''' Kept alongside sqlweb.Url so that getUrl returns the value last set.
    ''' </summary>
    Private m_url As String = ""
    Private sb As New SQLBuilder

    Public Sub New(url As String, ConnectionString As String)
        SetConnectionString(ConnectionString)
        SetUrl(url)
    End Sub

    ''' <summary>
    ''' The parameter has no declared type, so it is Object.
    ''' </summary>
    Public Sub SetConnectionString(ConnectionString)
        Me.ConnectionString = ConnectionString
    End Sub


    Public Sub SetUrl(url As String)
        sqlweb.Url = url
        m_url = url
    End Sub

    Public Function getUrl() As String
        Return m_url
    End Function

    ''' <summary>
    ''' On success this returns "Ok." plus the reply's LastID, for example "Ok.42". A failed reply
    ''' returns LastError with no prefix, and a thrown exception returns only its Message.
    ''' </summary>
    Public Function SQLExec_id(ByVal SQL As String) As String
        Try
            Dim rt As SQLWebConnection.SQLResult = sqlweb.ExecSQL_ID(SQL, ConnectionString)
            If rt.IsOk Then
                Return "Ok." & rt.LastID.ToString
            Else
                Return rt.LastError
            End If
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' A failed reply is raised as an Exception carrying LastError, so callers must catch it. This
    ''' overload uses sConnection instead of the field.
    ''' </summary>
    Public Function SQLTable(ByVal SQL As String, ByVal sConnection As String) As System.Data.DataTable
        Dim rt As SQLWebConnection.SQLResult
        rt = sqlweb.SelectSQL(SQL, sConnection)
        If rt.IsOk Then Return rt.Table Else Throw New Exception(rt.LastError)
    End Function

    Public Function SQLTable(ByVal SQL As String) As System.Data.DataTable
        Dim rt As SQLWebConnection.SQLResult
        rt = sqlweb.SelectSQL(SQL, ConnectionString)
        If rt.IsOk Then Return rt.Table Else Throw New Exception(rt.LastError)
    End Function

    ''' <summary>
    ''' The failure text depends on the path: a failed reply gives the bare LastError, while a
    ''' thrown exception gives "Error:" plus the full ToString.
    ''' </summary>
    Public Function SQLExec(ByVal sSQL As String) As String
        Try
            Dim rt As SQLWebConnection.SQLResult = sqlweb.ExecSQL(sSQL, ConnectionString)
            If rt.IsOk Then
                Return "Ok."
            Else
                Return rt.LastError
            End If
        Catch ex As Exception
            Return "Error:" & ex.ToString
        End Try
    End Function


    ''' <summary>
    ''' The ConnectionString parameter hides the field of the same name, so the value passed here is
    ''' the one sent. Exceptions become "Error:" text.
    ''' </summary>
    Public Function ExecRemoteProcess(scriptName As String, ConnectionString As String, parameters As String, Uid As String, Estacion As String, AppPath As String) As String
        Try
            Return sqlweb.ExecRemoteProcess(scriptName, ConnectionString, parameters, Uid, Estacion, AppPath)
        Catch ex As Exception
            Return "Error:" & ex.ToString
        End Try
    End Function

    Public Sub CreateInsert(TableName As String)
        sb.CreateInsert(TableName)
    End Sub
    Public Sub CreateUpdate(TableName As String, Condition As String)
        sb.CreateUpdate(TableName, Condition)
    End Sub


    Public Function CreateQuery() As String
        Return sb.CreateQuery()
    End Function

    Public Function SQL() As String
        Return sb.SQL
    End Function

    Public Sub AddField(FieldName As String, Value As String)
        sb.AddField(FieldName, Value)
    End Sub


    Public Sub AddField(FieldName As String, Value As Double)
        sb.AddField(FieldName, Value)
    End Sub


    Public Sub AddField(FieldName As String, Value As Date)
        sb.AddField(FieldName, Value)
    End Sub


    Public Sub AddField(FieldName As String, Value As Integer)
        sb.AddField(FieldName, Value)
    End Sub


    Public Sub Reset()
        sb.Reset()
    End Sub


    Public Function getSQL() As String
        sb.CreateQuery()
        Return sb.SQL
    End Function

    ''' <summary>
    ''' Builds the statement and sends it through SQLExec, so its result rules apply.
    ''' </summary>
    Public Function Exec() As String
        Me.sb.CreateQuery()
        Return SQLExec(sb.SQL)
    End Function


End Class
