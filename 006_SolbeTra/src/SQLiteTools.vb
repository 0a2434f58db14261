Imports Mono.Data.Sqlite

''' <summary>
''' SQLServerToolsV20's members that part 003 calls, over a local SQLite file (Mono.Data.Sqlite),
''' with CFDI33.SQLiteBuilder for the INSERT/UPDATE text.
''' </summary>
Public Class SQLiteTools
    ''' <summary>
    ''' Empty until SetConnection is called. Execute, SQLExec, Exec and the one-argument SQLTable
    ''' all read it.
    ''' </summary>
    Private m_ConnectionString As String = ""
    ''' <summary>
    ''' One builder per instance. Fields added with AddField stay in it across calls until Reset,
    ''' and CreateQuery, SQL and Exec work on whatever it holds at that moment.
    ''' </summary>
    Private sb As New CFDI33.SQLiteBuilder

    Public Sub SetConnection(ByVal sConnectionSring)
        m_ConnectionString = sConnectionSring
    End Sub

    ''' <summary>
    ''' Failures come back as text, never as exceptions. Execute returns only the message, while
    ''' SQLExec returns "Error:" followed by the full exception text.
    ''' </summary>
    Public Function Execute(ByVal sSQL As String) As String
        Try
            RunNonQuery(sSQL)
            Return "Ok."
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    Public Function SQLExec(ByVal sSQL As String) As String
        Try
            RunNonQuery(sSQL)
            Return "Ok."
        Catch ex As Exception
            Return "Error:" & ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Opens and disposes a new connection for each statement, so nothing stays open between calls
    ''' and each statement commits on its own.
    ''' </summary>
    Private Sub RunNonQuery(ByVal sSQL As String)
        Using oCnn As New SqliteConnection(m_ConnectionString)
            oCnn.Open()
            Using oCmd As SqliteCommand = oCnn.CreateCommand
                oCmd.CommandText = sSQL
                oCmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Unlike Execute, errors propagate to the caller. The method returns the first table of the
    ''' filled DataSet, and uses the given connection string instead of m_ConnectionString.
    ''' </summary>
    Public Function SQLTable(ByVal sSQL As String, ByVal sConnection As String) As System.Data.DataTable
        Using olecmd As New SqliteDataAdapter(sSQL, sConnection)
            Dim my1 As New DataSet()
            olecmd.SelectCommand.CommandTimeout = 120000
            olecmd.Fill(my1)
            Return my1.Tables(0)
        End Using
    End Function

    Public Function SQLTable(ByVal sSQL As String) As System.Data.DataTable
        Return SQLTable(sSQL, m_ConnectionString)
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

    Public Sub AddField(FieldName As String, Value As Long)
        sb.AddField(FieldName, Value)
    End Sub

    Public Sub AddField(FieldName As String, Value As Boolean)
        sb.AddField(FieldName, Value)
    End Sub

    Public Sub Reset()
        sb.Reset()
    End Sub

    ''' <summary>
    ''' Builds the query from the builder's current state and runs it through Execute, returning
    ''' "Ok." or the error message. The builder is not reset afterwards.
    ''' </summary>
    Public Function Exec() As String
        Me.sb.CreateQuery()
        Return Execute(sb.SQL)
    End Function

End Class
