Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports ADOR
Imports System.Security.Cryptography

''' <summary>
''' Exposes SQL Server access to COM clients through a connection string that SetConnection stores
''' and ConnectionString reads back. Execute, Execute_id, TestConnection, SQLExec and the
''' one-argument SQLTable all use that string and open their own connection on each call. Statement
''' methods report the outcome as text: "Ok." on success, with the new identity appended by
''' Execute_id, or the exception text on failure. Query methods return a DataTable or, through
''' CreaRecordSet, an ADO Recordset built column by column. A private SQLBuilder collects fields
''' through the AddField overloads, and getSQL or Exec call its CreateQuery before reading its SQL.
''' </summary>
<ComClass(SQLServerToolsV20.ClassId, SQLServerToolsV20.InterfaceId, SQLServerToolsV20.EventsId)> _
Public Class SQLServerToolsV20
    ''' <summary>
    ''' Set only through SetConnection and read by every method that takes no connection argument.
    ''' </summary>
    Private m_ConnectionString As String = ""
    ''' <summary>
    ''' There is one builder per instance, so the Create*, AddField, Reset and Exec calls made on
    ''' this object all work on the same statement.
    ''' </summary>
    Private sb As New SQLBuilder

    Public Const ClassId As String = "e3b4a31c-c47c-4ce7-899d-bed86118f512"
    Public Const InterfaceId As String = "b13cb12b-5554-4919-8fb2-ec3622fba6c7"
    Public Const EventsId As String = "a213140c-eb09-46dd-ad97-cb2574cad16e"


    ''' <summary>
    ''' The parameter has no declared type, so it is Object and is converted to String when it is
    ''' assigned.
    ''' </summary>
    Public Sub SetConnection(ByVal sConnectionSring)
        m_ConnectionString = sConnectionSring
    End Sub

    Public Function ConnectionString() As String
        Return m_ConnectionString
    End Function

    ''' <summary>
    ''' The Using blocks dispose the command and the connection even when opening or executing
    ''' throws. Every exception is caught and its Message returned in place of "Ok.", so callers
    ''' must check the returned text rather than catch.
    ''' </summary>
    Public Function Execute(ByVal sSQL As String) As String
        Try
            Using oCnn As New SqlConnection
                oCnn.ConnectionString = ConnectionString()
                oCnn.Open()
                Using oCmd As SqlCommand = oCnn.CreateCommand
                    oCmd.CommandText = sSQL
                    oCmd.ExecuteNonQuery()
                End Using
            End Using
            Return "Ok."
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    Public Function SQLExec_id(ByVal sSQL As String) As String
        Return Execute_id(sSQL)
    End Function

    ''' <summary>
    ''' SQLExec_id forwards here, so both names behave identically.
    ''' </summary>
    Public Function Execute_id(ByVal sSQL As String) As String
        Try
            ' Adds a second statement to the same batch so that one round trip returns the
            ' identity generated in this scope. SQLTable keeps only the first result set, which is
            ' the identity SELECT when the caller's statement returns no rows. For example, an
            ' INSERT that creates row 42 yields "Ok.42".
            Dim tbl As DataTable = SQLTable(sSQL + ";SELECT SCOPE_IDENTITY() AS ID", ConnectionString())
            Return "Ok." & tbl.Rows(0).Item("ID")
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Uses the connection string passed in, not the stored one. The adapter opens and closes its
    ''' own connection during Fill, and only the first result table is converted.
    ''' </summary>
    Public Function CreaRecordSet(ByVal sSQL As String, ByVal sConnection As String) As Recordset
        Dim data As New SqlDataAdapter(sSQL, sConnection)
        Dim set1 As New DataSet()
        data.Fill(set1)

        Return ConvertToRecordset(set1.Tables(0))
    End Function




    ''' <summary>
    ''' Builds a client-side Recordset with no connection. Fields are appended while it is still
    ''' closed, it is then opened, and each row is added with AddNew and its values copied by column
    ''' position.
    ''' </summary>
    Public Shared Function ConvertToRecordset(inTable As DataTable) As ADOR.Recordset
        Dim result As New ADOR.Recordset()
        result.CursorLocation = ADOR.CursorLocationEnum.adUseClient

        Dim inColumns As System.Data.DataColumnCollection = inTable.Columns

        For Each inColumn As DataColumn In inColumns

            ' TranslateType maps the column type, and AllowDBNull becomes adFldIsNullable.
            ' MaxLength is passed as the DataColumn value, which is -1 when no limit was set.
            result.Fields.Append(inColumn.ColumnName _
              , TranslateType(inColumn.DataType) _
              , inColumn.MaxLength _
              , If(inColumn.AllowDBNull, ADOR.FieldAttributeEnum.adFldIsNullable, ADOR.FieldAttributeEnum.adFldUnspecified) _
              , Nothing)

        Next

        ' With Source and ActiveConnection passed as Missing, the recordset opens empty and
        ' unbound to any database.
        result.Open(System.Reflection.Missing.Value _
           , System.Reflection.Missing.Value _
           , ADOR.CursorTypeEnum.adOpenDynamic _
           , ADOR.LockTypeEnum.adLockOptimistic, 0)

        For Each dr As DataRow In inTable.Rows

            result.AddNew()

            For columnIndex As Integer = 0 To inColumns.Count - 1

                ' When a field rejects a value, that field keeps whatever AddNew gave it and the
                ' copy moves on to the next column.
                Try
                    result.Fields(columnIndex).Value = dr(columnIndex)
                Catch ex As Exception

                End Try


            Next

        Next

        ' For an empty table there is no record to move to. Otherwise the cursor would stay on the
        ' last row added.
        If result.RecordCount > 0 Then
            result.MoveFirst()
        End If

        Return result
    End Function

    ''' <summary>
    ''' Matches on the full type name. Any type not listed, such as String or Guid, falls through to
    ''' adVarChar, and System.Decimal becomes adCurrency.
    ''' </summary>
    Private Shared Function TranslateType(columnType As Type) As ADOR.DataTypeEnum
        Dim sColumn As String = columnType.UnderlyingSystemType.ToString()

        Select Case sColumn

            Case "System.Boolean"
                Return ADOR.DataTypeEnum.adBoolean
            Case "System.Byte"
                Return ADOR.DataTypeEnum.adUnsignedTinyInt
            Case "System.Char"
                Return ADOR.DataTypeEnum.adChar
            Case "System.DateTime"
                Return ADOR.DataTypeEnum.adDate
            Case "System.Decimal"
                Return ADOR.DataTypeEnum.adCurrency
            Case "System.Double"
                Return ADOR.DataTypeEnum.adDouble
            Case "System.Int16"
                Return ADOR.DataTypeEnum.adSmallInt
            Case "System.Int32"
                Return ADOR.DataTypeEnum.adInteger
            Case "System.Int64"
                Return ADOR.DataTypeEnum.adBigInt
            Case "System.SByte"
                Return ADOR.DataTypeEnum.adTinyInt
            Case "System.Single"
                Return ADOR.DataTypeEnum.adSingle
            Case "System.UInt16"
                Return ADOR.DataTypeEnum.adUnsignedSmallInt
            Case "System.UInt32"
                Return ADOR.DataTypeEnum.adUnsignedInt
            Case "System.UInt64"
                Return ADOR.DataTypeEnum.adUnsignedBigInt
            Case Else
                Return ADOR.DataTypeEnum.adVarChar
        End Select

    End Function

    ''' <summary>
    ''' Opens and closes a connection with the stored string only to check that it can connect,
    ''' returning "Ok." or the failure's Message.
    ''' </summary>
    Public Function TestConnection() As String
        Try
            Dim oConn As New SqlConnection
            oConn.ConnectionString = ConnectionString()
            oConn.Open()
            oConn.Close()
            oConn.Dispose()
            Return "Ok."
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Removes one entry for each listed keyword, in the order shown. The cleaned string is
    ''' returned and is not stored in the instance.
    ''' </summary>
    Public Function SQLNetConnection(sConnection As String) As String
        sConnection = RemoveSeccion(sConnection, "use encryption")
        sConnection = RemoveSeccion(sConnection, "tag with")
        sConnection = RemoveSeccion(sConnection, "mars connection")
        sConnection = RemoveSeccion(sConnection, "datatypecompatibility")
        sConnection = RemoveSeccion(sConnection, "trust server")
        sConnection = RemoveSeccion(sConnection, "Use Procedure")
        sConnection = RemoveSeccion(sConnection, "provider")
        sConnection = RemoveSeccion(sConnection, "auto translate")
        sConnection = RemoveSeccion(sConnection, "Extended Properties")
        Return sConnection
    End Function

    ''' <summary>
    ''' Finds the first case-insensitive occurrence of the keyword and collects characters up to and
    ''' including the next semicolon, or to the end of the string if none follows. Example:
    ''' "Provider=SQLOLEDB;Data Source=x" with "provider" collects "Provider=SQLOLEDB;" and returns
    ''' "Data Source=x".
    ''' </summary>
    Public Function RemoveSeccion(sData As String, sSeccion As String) As String
        Dim intPos As Integer = sData.ToLower().IndexOf(sSeccion.Trim().ToLower())
        Dim cadena As String = ""
        If intPos >= 0 Then
            Dim cCaracter As String
            For i As Integer = intPos To sData.Length - 1
                cCaracter = sData.Substring(i, 1)
                cadena += cCaracter
                If cCaracter = ";" Then Exit For
            Next

        End If
        ' A keyword that isn't found leaves cadena empty, so the input comes back unchanged.
        ' Otherwise Replace removes every exact copy of the collected text.
        If cadena.Trim().Length > 0 Then
            sData = sData.Replace(cadena, "")
        End If
        Return sData
    End Function

    ''' <summary>
    ''' There is no Try here, so connection and query errors reach the caller as exceptions, unlike
    ''' the string-returning methods. Only Tables(0), the first result set, is returned.
    ''' </summary>
    Public Function SQLTable(ByVal sSQL As String, ByVal sConnection As String) As System.Data.DataTable
        Using olecmd As New SqlClient.SqlDataAdapter(sSQL, sConnection)
            Dim my1 As New DataSet()
            olecmd.SelectCommand.CommandTimeout = 120000
            olecmd.Fill(my1)
            Return my1.Tables(0)
        End Using
    End Function

    ''' <summary>
    ''' Same as the two-argument overload, but it uses the stored connection string.
    ''' </summary>
    Public Function SQLTable(ByVal sSQL As String) As System.Data.DataTable
        Using olecmd As New SqlClient.SqlDataAdapter(sSQL, ConnectionString())
            Dim my1 As New DataSet()
            olecmd.SelectCommand.CommandTimeout = 120000
            olecmd.Fill(my1)
            Return my1.Tables(0)
        End Using
    End Function

    ''' <summary>
    ''' Follows the same flow as Execute, but the failure text is "Error:" followed by the
    ''' exception's full ToString, including type and stack trace.
    ''' </summary>
    Public Function SQLExec(ByVal sSQL As String) As String
        Try
            Using oCnn As New SqlConnection
                oCnn.ConnectionString = ConnectionString()
                oCnn.Open()
                Using oCmd As SqlCommand = oCnn.CreateCommand
                    oCmd.CommandText = sSQL
                    oCmd.ExecuteNonQuery()
                End Using
            End Using
            Return "Ok."
        Catch ex As Exception
            Return "Error:" & ex.ToString
        End Try
    End Function




    ''' <summary>
    ''' These builder members only forward to sb. Only Exec runs the statement they assemble.
    ''' </summary>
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
    ''' Unlike SQL(), this runs the builder's CreateQuery before reading its SQL property.
    ''' </summary>
    Public Function getSQL() As String
        sb.CreateQuery()
        Return sb.SQL
    End Function

    ''' <summary>
    ''' Builds the statement and runs it through Execute, so the result is "Ok." or the exception's
    ''' Message.
    ''' </summary>
    Public Function Exec() As String
        Me.sb.CreateQuery()
        Return Execute(sb.SQL)
    End Function

End Class
