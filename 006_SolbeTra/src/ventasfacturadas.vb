Imports System.IO
Imports System.Xml
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table
''' <summary>
''' Entity of the "ventasfacturadas" table keyed by RFC and a GUID RowKey, carrying the persisted
''' properties uuid and uuidnc; Mensaje and ContinuationTockenString are fields and are not stored.
''' </summary>
Public Class ventasfacturadas
    Inherits TableEntity
    Dim storageAccount As CloudStorageAccount
    Public Property uuid As String
    Public Property uuidnc As String
    Public Mensaje As String
    Public ContinuationTockenString As String = ""
    Dim Table As CloudTable
    Dim tableClient As CloudTableClient
    ''' <summary>
    ''' The three keyed constructors differ only in which of uuid and uuidnc they set; any property
    ''' left unset stays Nothing.
    ''' </summary>
    Public Sub New(RFC As String, GUID As String, UUID As String, UUIDNC As String)
        PartitionKey = RFC
        RowKey = GUID
        Me.uuid = UUID
        Me.uuidnc = UUIDNC
        Dim connectionString As String = gf.keyString(RFC, "3284388892433223434", "zaldatra")
        storageAccount = CloudStorageAccount.Parse(connectionString)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("ventasfacturadas")
        Table.CreateIfNotExists()
    End Sub

    Public Sub New(RFC As String, GUID As String, UUID As String)
        PartitionKey = RFC
        RowKey = GUID
        Me.uuid = UUID
        Dim connectionString As String = gf.keyString(RFC, "3284388892433223434", "zaldatra")
        storageAccount = CloudStorageAccount.Parse(connectionString)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("ventasfacturadas")
        Table.CreateIfNotExists()
    End Sub
    Public Sub New(RFC As String, GUID As String)
        PartitionKey = RFC
        RowKey = GUID
        Dim connectionString As String = gf.keyString(RFC, "3284388892433223434", "zaldatra")
        storageAccount = CloudStorageAccount.Parse(connectionString)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("ventasfacturadas")
        Table.CreateIfNotExists()
    End Sub
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Fails if a row with the same keys already exists.
    ''' </summary>
    Public Sub insertar()
        Dim insertOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub
    Public Sub update()
        ETag = "*"
        Dim replaceoperation = TableOperation.Replace(Me)
        Table.Execute(replaceoperation)
    End Sub

    ''' <summary>
    ''' Reads first, then uses Replace if the row exists or Insert if not, since Insert fails on an
    ''' existing row and Replace fails on a missing one.
    ''' </summary>
    Public Sub insertOrUpdate()
        Table = tableClient.GetTableReference("ventasfacturadas")
        Dim retrieveoperation = TableOperation.Retrieve(Of ventasfacturadas)(PartitionKey, RowKey)
        Dim result = Table.Execute(retrieveoperation)
        If Not result.Result Is Nothing Then
            update()
        Else
            insertar()
        End If

    End Sub
    ''' <summary>
    ''' Checks existence first so a missing row is skipped instead of making Delete raise the
    ''' not-found error.
    ''' </summary>
    Public Sub BorraRegistro()
        Dim retrieveoperation = TableOperation.Retrieve(Of ventasfacturadas)(PartitionKey, RowKey)
        Dim result = Table.Execute(retrieveoperation)
        If Not result.Result Is Nothing Then
            Delete()
        End If
    End Sub
    Public Sub Delete()
        ' "*" makes the delete unconditional on the stored version.
        ETag = "*"
        Dim deleteOperation = TableOperation.Delete(Me)
        Table.Execute(deleteOperation)
    End Sub
    ''' <summary>
    ''' Returns one page as XML text: a venta element per row, then a ContinuationString element
    ''' whose tocken attribute, when more rows remain, holds the value to pass back as
    ''' ContinuationString for the next page.
    ''' </summary>
    Public Function obtenerventas(filtro As String, ContinuationString As String) As String
        Dim client = storageAccount.CreateCloudTableClient()
        Table = client.GetTableReference("ventasfacturadas")
        Dim query = (New TableQuery(Of ventasfacturadas)()).Where(filtro)
        Dim cli = 0
        Dim tt As String = ""
        tt = tt & "<ventasfacturadas>" & vbCrLf
        Dim TokenResultados As TableContinuationToken = Nothing
        ' Nothing compares equal to "" in Visual Basic, so both Nothing and "" start from the
        ' first row.
        If ContinuationString <> "" Then
            TokenResultados = DeserializeToken(ContinuationString)
        End If
        Dim rr As TableQuerySegment(Of ventasfacturadas)
        ' An empty filtro runs an unfiltered query over the whole table.
        If String.IsNullOrEmpty(filtro) Then
            rr = Table.ExecuteQuerySegmented(Of ventasfacturadas)(New TableQuery(Of ventasfacturadas)(), TokenResultados, Nothing, Nothing)
        Else
            rr = Table.ExecuteQuerySegmented(Of ventasfacturadas)(query, TokenResultados, Nothing, Nothing)
        End If

        ' Kept so the closing element can carry it; Nothing here means this segment was the last
        ' page.
        TokenResultados = rr.ContinuationToken
        For Each registro As ventasfacturadas In rr.Results
            tt = tt & "<venta"
            ' SecurityElement.Escape replaces characters such as quotes and angle brackets with
            ' entities, so a key containing an apostrophe cannot end the single-quoted attribute.
            tt = tt & " PartitionKey='" & System.Security.SecurityElement.Escape(registro.PartitionKey) & "'"
            tt = tt & " RowKey='" & System.Security.SecurityElement.Escape(registro.RowKey) & "'"
            tt = tt & " UUID='" & System.Security.SecurityElement.Escape(registro.uuid) & "'"
            tt = tt & " Timestamp='" & registro.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            tt = tt & " />" & vbCrLf
        Next
        tt = tt & "<ContinuationString tocken='" & vbCrLf
        If Not TokenResultados Is Nothing Then
            ' The token travels as its XML form, UTF-8 encoded and then Base64, so it fits inside
            ' the attribute; DeserializeToken in this class undoes the Base64 and UTF-8 steps
            ' before reading the XML.
            Dim TokenString = SerializeToken(TokenResultados)
            Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(TokenString)
            Dim base64Str As String = Convert.ToBase64String(bytes)
            tt = tt & base64Str
        End If
        tt = tt & "'>" & vbCrLf
        tt = tt & "</ContinuationString>" & vbCrLf
        tt = tt & "</ventasfacturadas>" & vbCrLf
        Return tt
    End Function

    Public Function getGUIDVentaFromUUIDFactura(ByVal cuenta As String, ByVal uuid As String) As String
        Dim client = storageAccount.CreateCloudTableClient()
        Table = client.GetTableReference("ventasfacturadas")
        ' Quotes in the account and uuid are doubled for the OData literals, and Nothing becomes
        ' empty.
        Dim query = (New TableQuery(Of ventasfacturadas)()).Where("PartitionKey eq '" & If(cuenta, "").Replace("'", "''") & "' and uuid eq '" & If(uuid, "").Replace("'", "''") & "'")
        Dim cli = 0
        Dim tt As String = ""
        tt = tt & "<ventasfacturadas>" & vbCrLf

        Dim TokenResultados As TableContinuationToken = Nothing

        Dim rr As TableQuerySegment(Of ventasfacturadas)

        ' A segment can come back empty while still carrying a continuation token, so segments are
        ' read until a match appears or the token is Nothing; the first match's RowKey is
        ' returned, and "" means none was found.
        Do
            rr = Table.ExecuteQuerySegmented(Of ventasfacturadas)(query, TokenResultados, Nothing, Nothing)


            TokenResultados = rr.ContinuationToken
            For Each registro As ventasfacturadas In rr.Results
                Return registro.RowKey
            Next
        Loop While TokenResultados IsNot Nothing
        Return ""

    End Function
    Public Function getGUIDVentaFromUUIDEgreso(ByVal cuenta As String, ByVal uuid As String) As String
        Dim client = storageAccount.CreateCloudTableClient()
        Table = client.GetTableReference("ventasfacturadas")
        ' Same search as getGUIDVentaFromUUIDFactura, but matched on uuidnc instead of uuid.
        Dim query = (New TableQuery(Of ventasfacturadas)()).Where("PartitionKey eq '" & If(cuenta, "").Replace("'", "''") & "' and uuidnc eq '" & If(uuid, "").Replace("'", "''") & "'")
        Dim cli = 0
        Dim tt As String = ""
        tt = tt & "<ventasfacturadas>" & vbCrLf

        Dim TokenResultados As TableContinuationToken = Nothing

        Dim rr As TableQuerySegment(Of ventasfacturadas)

        Do
            rr = Table.ExecuteQuerySegmented(Of ventasfacturadas)(query, TokenResultados, Nothing, Nothing)


            TokenResultados = rr.ContinuationToken
            For Each registro As ventasfacturadas In rr.Results
                Return registro.RowKey
            Next
        Loop While TokenResultados IsNot Nothing
        Return ""
    End Function


    Public Function getUUIDFromGuidVenta(ByVal cuenta As String, ByVal guid As String) As String
        Dim client = storageAccount.CreateCloudTableClient()
        Table = client.GetTableReference("ventasfacturadas")
        Dim query = (New TableQuery(Of ventasfacturadas)()).Where("PartitionKey eq '" & If(cuenta, "").Replace("'", "''") & "' and RowKey eq '" & If(guid, "").Replace("'", "''") & "'")
        Dim cli = 0
        Dim tt As String = ""
        tt = tt & "<ventasfacturadas>" & vbCrLf

        Dim TokenResultados As TableContinuationToken = Nothing

        Dim rr As TableQuerySegment(Of ventasfacturadas)

        ' Both keys are fixed, so at most one row matches and a single segment is read.
        rr = Table.ExecuteQuerySegmented(Of ventasfacturadas)(query, TokenResultados, Nothing, Nothing)


        TokenResultados = rr.ContinuationToken
        For Each registro As ventasfacturadas In rr.Results
            ' Returns both ids joined by a comma; a missing uuidnc leaves a trailing comma, so
            ' uuid A with no uuidnc gives "A,".
            Return registro.uuid & "," & registro.uuidnc
        Next
        Return ""
    End Function
    ''' <summary>
    ''' Copies uuid and uuidnc of the stored row with the current keys into this instance and sets
    ''' Mensaje to the outcome.
    ''' </summary>
    Public Sub obtenerVentaFacturada()

        Dim retrieveoperation = TableOperation.Retrieve(Of ventasfacturadas)(Me.PartitionKey, Me.RowKey)
        Dim result = Table.Execute(retrieveoperation)
        If Not result.Result Is Nothing Then
            uuid = CType(result.Result, ventasfacturadas).uuid
            uuidnc = CType(result.Result, ventasfacturadas).uuidnc
            Mensaje = "Ok."

        Else
            Mensaje = "No se encontro emisor"

        End If

    End Sub
    ''' <summary>
    ''' Returns plain XML, or Nothing for a Nothing token; obtenerventas adds the Base64 layer
    ''' itself.
    ''' </summary>
    Public Shared Function SerializeToken(ByVal token As TableContinuationToken) As String
        Dim SerializedToken As String = Nothing
        If token IsNot Nothing Then
            Using mySw As New StringWriter()
                Using writer As XmlWriter = XmlWriter.Create(mySw)
                    token.WriteXml(writer)
                End Using
                SerializedToken = mySw.ToString()
            End Using
        End If
        Return SerializedToken
    End Function
    Public Shared Function DeserializeToken(ByVal token As String) As TableContinuationToken
        Dim DeserializedToken As TableContinuationToken = Nothing
        If Not String.IsNullOrWhiteSpace(token) Then
            ' Expects the Base64 form that obtenerventas emits, not the plain XML that
            ' SerializeToken returns; text that is not valid Base64 makes Convert.FromBase64String
            ' throw.
            Using mySr As New StringReader(System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(token)))
                DeserializedToken = New TableContinuationToken()
                Using reader As XmlReader = XmlReader.Create(mySr)
                    DeserializedToken.ReadXml(reader)
                End Using
            End Using
        End If
        Return DeserializedToken
    End Function
End Class
