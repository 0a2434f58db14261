Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices.Marshal

''' <summary>
''' Each public search issues its own HTTP request; the DataTable and recordset forms share one
''' parsing path.
''' </summary>
Public Class productossat
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Sends a GET to the configured index's docs endpoint with ToSearch appended to the query
    ''' string as given, and returns the body unparsed; HTTP errors raise WebException from
    ''' DownloadString.
    ''' </summary>
    Public Function SearchProductAsString(ToSearch As String) As String
        Dim clientWeb As New System.Net.WebClient

        clientWeb.Headers.Add("Accept: application/json")
        clientWeb.Headers.Add("api-key: YOUR_SEARCH_API_KEY")

        Return clientWeb.DownloadString(My.MySettings.Default.CFDI33_productossat_index & "/docs?" & "api-version=2016-09-01" & "&search=" & ToSearch)

    End Function

    Public Function SearchProductAsDataTable(ToSearch As String) As DataTable
        Dim stringJson As String
        Dim clientWeb As New System.Net.WebClient

        clientWeb.Headers.Add("Accept: application/json")
        clientWeb.Headers.Add("api-key: YOUR_SEARCH_API_KEY")

        stringJson = clientWeb.DownloadString(My.MySettings.Default.CFDI33_productossat_index & "/docs?" & "api-version=2016-09-01" & "&search=" & ToSearch)

        Dim reader As JsonTextReader = New JsonTextReader(New System.IO.StringReader(stringJson))

        ' All six columns are String typed, because Add with only a name creates a String column.
        Dim Table As DataTable = New DataTable

        Table.Columns.Add("Producto")
        Table.Columns.Add("descripcion")
        Table.Columns.Add("tipo")
        Table.Columns.Add("division")
        Table.Columns.Add("grupo")
        Table.Columns.Add("clase")
        ' A row is started each time a PartitionKey property name is met; a response with none
        ' yields an empty table that still has the six columns.
        While reader.Read()
            If reader.TokenType = JsonToken.PropertyName Then
                Dim row As Data.DataRow = Nothing
                If reader.Value = "PartitionKey" Then

                    ' Positions below are fixed token counts from PartitionKey, so every property
                    ' value must be a single token. Three reads pass the PartitionKey value and
                    ' the next name, landing on the following property's value.
                    row = Table.NewRow
                    reader.Read()
                    reader.Read()
                    reader.Read()
                    ' Lookup by "producto" finds the "Producto" column because
                    ' DataColumnCollection falls back to a case-insensitive match.
                    row.Item("producto") = reader.Value

                    reader.Read()
                    reader.Read()
                    reader.Read()
                    reader.Read()
                    reader.Read()
                    reader.Read()
                    reader.Read()
                    reader.Read()
                    ' Eight more reads skip four name-value pairs, so descripcion is the value
                    ' four properties after the one stored in producto.
                    row.Item("descripcion") = reader.Value

                    reader.Read()
                    reader.Read()
                    reader.Read()
                    reader.Read()
                    reader.Read()
                    reader.Read()
                    reader.Read()
                    reader.Read()
                    reader.Read()
                    reader.Read()
                    reader.Read()
                    reader.Read()
                    reader.Read()
                    reader.Read()
                    reader.Read()
                    reader.Read()
                    reader.Read()
                    reader.Read()
                    ' Eighteen reads skip nine pairs to reach tipo; division, grupo and clase then
                    ' come from the next three consecutive properties, two reads each.
                    row.Item("tipo") = reader.Value
                    reader.Read()
                    reader.Read()
                    row.Item("division") = reader.Value
                    reader.Read()
                    reader.Read()
                    row.Item("grupo") = reader.Value
                    reader.Read()
                    reader.Read()
                    row.Item("clase") = reader.Value

                    ' Steps past the clase value so the outer loop resumes after it.
                    reader.Read()

                    Table.Rows.Add(row)

                End If
            End If
        End While


        Return Table

    End Function

    Public Function SearchProductAsRecordSet(ToSearch As String) As ADOR.Recordset
        Return ConvertToRecordset(SearchProductAsDataTable(ToSearch))
    End Function

    Private Function ConvertToRecordset(ByVal inTable As DataTable) As ADOR.Recordset
        Dim result As ADOR.Recordset = New ADOR.Recordset
        ' A client-side cursor, with fields appended before an Open that has no source or
        ' connection, gives a standalone in-memory recordset.
        result.CursorLocation = ADOR.CursorLocationEnum.adUseClient

        Dim inColumns As DataColumnCollection = inTable.Columns

        Dim inColumn As DataColumn
        For Each inColumn In inColumns
            ' One field per column, typed by TranslateType; every column here is String, so each
            ' becomes adVarChar.
            result.Fields.Append(inColumn.ColumnName, TranslateType(inColumn.DataType), inColumn.MaxLength, If(inColumn.AllowDBNull, ADOR.FieldAttributeEnum.adFldIsNullable, ADOR.FieldAttributeEnum.adFldUnspecified), Nothing)
        Next

        CType(result, ADOR._Recordset).Open(System.Reflection.Missing.Value, System.Reflection.Missing.Value, ADOR.CursorTypeEnum.adOpenDynamic, ADOR.LockTypeEnum.adLockOptimistic, 0)

        Dim inRow As DataRow
        For Each inRow In inTable.Rows
            CType(result, ADOR._Recordset).AddNew(System.Reflection.Missing.Value, System.Reflection.Missing.Value)
            For colCount As Integer = 0 To inColumns.Count - 1
                Try
                    ' A value the field rejects is skipped silently, so the row is still added
                    ' with that field left unset.
                    result.Fields(colCount).Value = inRow(colCount)
                Catch ex As Exception
                End Try
            Next
        Next


        ' Puts the cursor on the first row; an empty recordset is left alone because MoveFirst
        ' would fail there.
        If result.RecordCount > 0 Then result.MoveFirst()

        Return result

    End Function

    Private Function TranslateType(ByVal columnType As Type) As ADOR.DataTypeEnum
        ' Matches on the full .NET type name; Decimal maps to adCurrency, and String or any
        ' unlisted type falls through to adVarChar.
        Select Case columnType.UnderlyingSystemType.ToString()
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

End Class
