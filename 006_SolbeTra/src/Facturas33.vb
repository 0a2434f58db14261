' Maps one invoice row of an Azure Table Storage table to this TableEntity, and runs its reads and
' writes against the CloudTable that the keyed constructors open. Callers set PartitionKey and
' RowKey through a constructor, fill the properties, then call insertar, update or insertOrUpdate;
' obtenerFactura works the other way and copies a stored row into this object. The listing methods
' read one segment at a time and return XML with a ContinuationString element holding a base64
' token, which the caller sends back to get the next segment. Several methods reassign the shared
' Table field, so later single-row calls act on whichever table was set last.
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table
Imports System.IO
Imports System.Xml
Imports Newtonsoft.Json

Public Class Facturas33 : Inherits TableEntity

    Private storageAccount As CloudStorageAccount
    ''' <summary>
    ''' TableEntity stores the public read-write properties as columns; every column here is a
    ''' string, so amounts such as importe and total are kept as text.
    ''' </summary>
    Public Property Correo As String
    Public Property Folio As String
    Public Property Serie As String
    Public Property rfcReceptor As String
    Public Property NombreReceptor As String
    Public Property fechaTimbrado As String
    Public Property PAC As String
    Public Property Estado As String
    Public Property tipo As String
    Public Property importe As String
    Public Property impuesto As String
    Public Property total As String
    Public Property moneda As String
    Public Property tipoDeCambio As String
    Public Property correoenviado As String
    ''' <summary>
    ''' Mensaje and the two continuation members are public fields, not properties, so TableEntity
    ''' reflection does not persist them; they only carry state between calls on this instance.
    ''' </summary>
    Public Mensaje As String
    Public ContinuationTockenString As String = ""
    ''' <summary>
    ''' The list overload of obtenerFacturas uses this both as input and output; Nothing means start
    ''' from the first row.
    ''' </summary>
    Public ContinuationTocken As TableContinuationToken = Nothing
    Private Table As CloudTable
    Private tableClient As CloudTableClient
    ''' <summary>
    ''' Creating the table if it is missing makes construction a network call, which throws if the
    ''' storage account cannot be reached.
    ''' </summary>
    Sub New(RFC As String, UUID As String)
        ' Initialize the storage connection 
        Me.PartitionKey = RFC
        Me.RowKey = UUID
        ' CloudStorageAccount.Parse receives the returned value and throws if it is not a valid
        ' connection string.
        Dim ConnectionString = gf.keyString(RFC, "3284388892433223434", "zaldatra")
        storageAccount = CloudStorageAccount.Parse(ConnectionString)
        'table initialization
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("Facturas33")
        Table.CreateIfNotExists()

    End Sub
    Sub New(RFC As String, UUID As String, MyTimeStamp As String)
        ' Initialize the storage connection 
        Me.PartitionKey = RFC
        ' Table Storage orders rows in a partition by RowKey as a string, so the prefix decides
        ' their order; for example MyTimeStamp "0005" and UUID "ABC" give RowKey "0005ABC", and a
        ' lookup needs that full value.
        Me.RowKey = MyTimeStamp + UUID
        Dim ConnectionString = gf.keyString(RFC, "3284388892433223434", "zaldatra")
        storageAccount = CloudStorageAccount.Parse(ConnectionString)
        'table initialization
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("Facturas33")
        Table.CreateIfNotExists()

    End Sub

    ''' <summary>
    ''' The storage client needs a parameterless constructor to build rows during Retrieve and
    ''' queries; instances built this way have no table, so their data methods throw
    ''' NullReferenceException.
    ''' </summary>
    Sub New()

    End Sub
    ''' <summary>
    ''' Insert throws a storage exception if a row with the same PartitionKey and RowKey already
    ''' exists.
    ''' </summary>
    Public Sub insertar()
        Dim insertOperation = TableOperation.Insert(Me)
        ' Execute the insert operation.
        Table.Execute(insertOperation)
    End Sub
    Public Sub update()
        ' An ETag of "*" makes the replace unconditional, so it overwrites the stored row even if
        ' another writer changed it; Replace still fails when no row has these keys, and it
        ' replaces the whole row, so properties left Nothing are dropped.
        ETag = "*"
        ' Create the Replace TableOperation
        Dim updateOperation = TableOperation.Replace(Me)

        ' Execute the replace operation.
        Table.Execute(updateOperation)
    End Sub

    Public Sub insertOrUpdate()
        ' Pointing Table back at Facturas33 undoes any earlier reassignment by the listing
        ' methods, before the existence check and the write that follows.
        Table = tableClient.GetTableReference("Facturas33")
        ' This takes two round trips: the retrieve picks Replace or Insert, and if another writer
        ' creates the row between the two, insertar throws.
        Dim opt = TableOperation.Retrieve(Of Facturas33)(PartitionKey, RowKey)
        Dim results As TableResult = Table.Execute(opt)

        If results.Result IsNot Nothing Then
            Me.update()
        Else
            Me.insertar()
        End If
    End Sub

    ''' <summary>
    ''' Only eight columns are copied back; PAC, the amounts, moneda, tipoDeCambio and correoenviado
    ''' keep their current values. Mensaje reports a missing row instead of an exception being
    ''' raised.
    ''' </summary>
    Public Sub obtenerFactura()
        Dim opt = TableOperation.Retrieve(Of Facturas33)(PartitionKey, RowKey)
        Dim results As TableResult = Table.Execute(opt)

        If results.Result IsNot Nothing Then
            Correo = DirectCast(results.Result, Facturas33).Correo
            Folio = DirectCast(results.Result, Facturas33).Folio
            Serie = DirectCast(results.Result, Facturas33).Serie
            rfcReceptor = DirectCast(results.Result, Facturas33).rfcReceptor
            NombreReceptor = DirectCast(results.Result, Facturas33).NombreReceptor
            fechaTimbrado = DirectCast(results.Result, Facturas33).fechaTimbrado
            Estado = DirectCast(results.Result, Facturas33).Estado
            tipo = DirectCast(results.Result, Facturas33).tipo
            Mensaje = "Ok."
        Else
            Mensaje = "No se encontro factura"
        End If
    End Sub

    ''' <summary>
    ''' Builds XML for the whole table, but reads the local development storage emulator, not the
    ''' account the constructors opened.
    ''' </summary>
    Private Function obtenerTodasLasFacturas() As String
        Dim lista As New List(Of Facturas33)
        Dim storageAccount = CloudStorageAccount.DevelopmentStorageAccount
        Dim tableClient = storageAccount.CreateCloudTableClient()
        Dim Table = tableClient.GetTableReference("Facturas33")


        Dim continuationToken As TableContinuationToken = Nothing

        Dim queryResult = Table.ExecuteQuerySegmented(Of Facturas33)(New TableQuery(Of Facturas33)(), continuationToken)
        continuationToken = queryResult.ContinuationToken

        ' If the first segment is not the last one, the method returns Nothing instead of partial
        ' XML, so it returns XML only when every row fits in one segment.
        If continuationToken IsNot Nothing Then
            Return Nothing
        End If


        Dim response = ""
        response += "<facturas>" + vbNewLine
        For Each cliente In queryResult
            response += "<factura"
            ' SecurityElement.Escape replaces the five XML special characters, so values cannot
            ' end the single-quoted attribute early.
            response += " PartitionKey='" + System.Security.SecurityElement.Escape(cliente.PartitionKey) + "'"
            response += " RowKey='" + System.Security.SecurityElement.Escape(cliente.RowKey) + "'"
            ' T and Z are not format specifiers and are copied into the output literally.
            response += " Timestamp='" + cliente.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") + "'"
            response += " Correo='" + System.Security.SecurityElement.Escape(cliente.Correo) + "'"
            response += " serie='" + System.Security.SecurityElement.Escape(cliente.Serie) + "'"
            response += " folio='" + System.Security.SecurityElement.Escape(cliente.Folio) + "'"
            response += " rfcReceptor='" + System.Security.SecurityElement.Escape(cliente.rfcReceptor) + "'"
            response += " nombreReceptor='" + System.Security.SecurityElement.Escape(cliente.NombreReceptor) + "'"
            response += " fechaTimbrado='" + System.Security.SecurityElement.Escape(cliente.fechaTimbrado) + "'"
            response += " PAC='" + System.Security.SecurityElement.Escape(cliente.PAC) + "'"
            response += " tipo='" + System.Security.SecurityElement.Escape(cliente.tipo) + "'"
            response += " />" + vbNewLine
        Next
        response += "</facturas>" + vbNewLine
        Return response
    End Function
    ''' <summary>
    ''' Returns one segment of Facturas33 rows that match an OData filter string, with all listed
    ''' columns, plus a token for the next segment.
    ''' </summary>
    Public Function obtenerFacturasCompleto(filtro As String, ContinuationString As String) As String
        Dim tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("Facturas33")
        Dim query As TableQuery(Of Facturas33) = New TableQuery(Of Facturas33)().Where(filtro)
        Dim nClientes As Integer = 0
        Dim response As String = ""

        response += "<facturas>" + vbNewLine
        Dim continuationToken As TableContinuationToken = Nothing
        ' In Visual Basic a Nothing string compares equal to "", so a null ContinuationString also
        ' starts from the first row.
        If ContinuationString <> "" Then
            continuationToken = DeserializeToken(ContinuationString)
        End If
        Dim queryResult As TableQuerySegment(Of Facturas33)
        ' An empty filter runs an unfiltered query instead of one built with an empty Where
        ' clause.
        If String.IsNullOrEmpty(filtro) Then
            queryResult = Table.ExecuteQuerySegmented(Of Facturas33)(New TableQuery(Of Facturas33)(), continuationToken)
        Else
            queryResult = Table.ExecuteQuerySegmented(Of Facturas33)(query, continuationToken)
        End If

        continuationToken = queryResult.ContinuationToken
        For Each cliente In queryResult
            response += "<factura"
            ' Ampersand is replaced first so the entities added by later replacements are not
            ' escaped again; ?. turns a null column into Nothing, which concatenates as an empty
            ' attribute.
            response += " PartitionKey='" + cliente.PartitionKey?.Replace("&", "&amp;")?.Replace("<", "&lt;")?.Replace(">", "&gt;")?.Replace("""", "&quot;")?.Replace("'", "&apos;") + "'"
            response += " RowKey='" + cliente.RowKey?.Replace("&", "&amp;")?.Replace("<", "&lt;")?.Replace(">", "&gt;")?.Replace("""", "&quot;")?.Replace("'", "&apos;") + "'"
            response += " Timestamp='" + cliente.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") + "'"
            response += " Correo='" + cliente.Correo?.Replace("&", "&amp;")?.Replace("<", "&lt;")?.Replace(">", "&gt;")?.Replace("""", "&quot;")?.Replace("'", "&apos;") + "'"
            response += " serie='" + cliente.Serie?.Replace("&", "&amp;")?.Replace("<", "&lt;")?.Replace(">", "&gt;")?.Replace("""", "&quot;")?.Replace("'", "&apos;") + "'"
            response += " folio='" + cliente.Folio?.Replace("&", "&amp;")?.Replace("<", "&lt;")?.Replace(">", "&gt;")?.Replace("""", "&quot;")?.Replace("'", "&apos;") + "'"
            response += " rfcReceptor='" + cliente.rfcReceptor?.Replace("&", "&amp;")?.Replace("<", "&lt;")?.Replace(">", "&gt;")?.Replace("""", "&quot;")?.Replace("'", "&apos;") + "'"
            response += " nombreReceptor='" + cliente.NombreReceptor?.Replace("&", "&amp;")?.Replace("<", "&lt;")?.Replace(">", "&gt;")?.Replace("""", "&quot;")?.Replace("'", "&apos;") + "'"
            response += " fechaTimbrado='" + cliente.fechaTimbrado?.Replace("&", "&amp;")?.Replace("<", "&lt;")?.Replace(">", "&gt;")?.Replace("""", "&quot;")?.Replace("'", "&apos;") + "'"
            response += " PAC='" + cliente.PAC?.Replace("&", "&amp;")?.Replace("<", "&lt;")?.Replace(">", "&gt;")?.Replace("""", "&quot;")?.Replace("'", "&apos;") + "'"
            response += " tipo='" + cliente.tipo?.Replace("&", "&amp;")?.Replace("<", "&lt;")?.Replace(">", "&gt;")?.Replace("""", "&quot;")?.Replace("'", "&apos;") + "'"
            response += " />" + vbNewLine
        Next
        ' The tocken attribute value starts with a line break, and holds only that when no rows
        ' remain; Convert.FromBase64String ignores this whitespace when the value is sent back.
        response += "<ContinuationString tocken='" & vbNewLine
        If continuationToken IsNot Nothing Then
            Dim NewstrToken = SerializeToken(continuationToken)
            ' Base64 over the UTF-8 XML keeps the token's own markup and quotes out of the
            ' attribute.
            Dim RetVal As Byte() = System.Text.Encoding.UTF8.GetBytes(NewstrToken)
            response += Convert.ToBase64String(RetVal)
        End If
        response += "'>" & vbNewLine
        response += "</ContinuationString>" & vbNewLine
        response += "</facturas>" + vbNewLine
        Return response
    End Function
    ''' <summary>
    ''' Pages the same way as obtenerFacturasCompleto, but reads the FacturasNew table and emits
    ''' only keys and Timestamp. It leaves Table pointing at FacturasNew, so insertar, update and
    ''' obtenerFactura called afterwards on this instance use that table.
    ''' </summary>
    Public Function obtenerFacturas(filtro As String, ContinuationString As String) As String
        Dim tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("FacturasNew")
        Dim query As TableQuery(Of Facturas33) = New TableQuery(Of Facturas33)().Where(filtro)
        Dim nClientes As Integer = 0
        Dim response As String = ""

        response += "<facturas>" + vbNewLine
        Dim continuationToken As TableContinuationToken = Nothing
        If ContinuationString <> "" Then
            continuationToken = DeserializeToken(ContinuationString)
        End If
        Dim queryResult As TableQuerySegment(Of Facturas33)
        If String.IsNullOrEmpty(filtro) Then
            queryResult = Table.ExecuteQuerySegmented(Of Facturas33)(New TableQuery(Of Facturas33)(), continuationToken)
        Else
            queryResult = Table.ExecuteQuerySegmented(Of Facturas33)(query, continuationToken)
        End If

        continuationToken = queryResult.ContinuationToken
        For Each cliente In queryResult
            response += "<factura"
            response += " PartitionKey='" + System.Security.SecurityElement.Escape(cliente.PartitionKey) + "'"
            response += " RowKey='" + System.Security.SecurityElement.Escape(cliente.RowKey) + "'"
            response += " Timestamp='" + cliente.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") + "'"
            response += " />" + vbNewLine
        Next
        response += "<ContinuationString tocken='" & vbNewLine
        If continuationToken IsNot Nothing Then
            Dim NewstrToken = SerializeToken(continuationToken)
            Dim RetVal As Byte() = System.Text.Encoding.UTF8.GetBytes(NewstrToken)
            response += Convert.ToBase64String(RetVal)
        End If
        response += "'>" & vbNewLine
        response += "</ContinuationString>" & vbNewLine
        response += "</facturas>" + vbNewLine
        Return response
    End Function
    ''' <summary>
    ''' Pages through CancelacionesNew through a local table reference, so the shared Table field is
    ''' left unchanged.
    ''' </summary>
    Public Function obtenerCancelaciones(filtro As String, ContinuationString As String) As String
        Dim tableClient = storageAccount.CreateCloudTableClient()
        Dim Table As CloudTable = tableClient.GetTableReference("CancelacionesNew")
        Dim query As TableQuery(Of Facturas33) = New TableQuery(Of Facturas33)().Where(filtro)
        Dim nClientes As Integer = 0
        Dim response As String = ""

        response += "<cancelaciones>" + vbNewLine
        Dim continuationToken As New TableContinuationToken
        If ContinuationString <> "" Then
            continuationToken = DeserializeToken(ContinuationString)
        End If


        Dim queryResult = Table.ExecuteQuerySegmented(Of Facturas33)(query, continuationToken)

        continuationToken = queryResult.ContinuationToken
        For Each cliente In queryResult
            response += "<cancelacion"
            response += " PartitionKey='" + System.Security.SecurityElement.Escape(cliente.PartitionKey) + "'"
            response += " RowKey='" + System.Security.SecurityElement.Escape(cliente.RowKey) + "'"
            response += " Timestamp='" + cliente.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") + "'"
            response += " />" + vbNewLine
        Next
        response += "<ContinuationString tocken='" & vbNewLine
        If continuationToken IsNot Nothing Then
            Dim NewstrToken = SerializeToken(continuationToken)
            Dim RetVal As Byte() = System.Text.Encoding.UTF8.GetBytes(NewstrToken)
            response += Convert.ToBase64String(RetVal)
        End If
        response += "'>" & vbNewLine
        response += "</ContinuationString>" & vbNewLine
        response += "</cancelaciones>" + vbNewLine
        Return response
    End Function


    ''' <summary>
    ''' Returns one segment as entities and stores the next token in ContinuationTocken. Calling
    ''' again on the same instance fetches the following segment; after the last one the field is
    ''' Nothing, so another call starts over.
    ''' </summary>
    Public Function obtenerFacturas(filtro As String) As List(Of Facturas33)
        Dim tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("Facturas33")
        Dim query As TableQuery(Of Facturas33) = New TableQuery(Of Facturas33)().Where(filtro)
        Dim nClientes As Integer = 0
        Dim response As String = ""
        Dim queryResult = Table.ExecuteQuerySegmented(Of Facturas33)(query, ContinuationTocken)

        ContinuationTocken = queryResult.ContinuationToken

        Return queryResult.Results

    End Function
    ''' <summary>
    ''' Serializes Token to string for enabling conversion to text
    ''' </summary>
    ''' <returns>Serialized value of a Token</returns>
    Public Shared Function SerializeToken(token As TableContinuationToken) As String
        ' Stays Nothing for a null token, so the method returns Nothing.
        Dim ret As String = Nothing

        If token IsNot Nothing Then
            Using writer = New StringWriter()
                Using xmlWriter As XmlWriter = XmlWriter.Create(writer)
                    token.WriteXml(xmlWriter)
                End Using
                ' This is read only after the inner Using has disposed the XmlWriter, which
                ' flushes its buffered output into the StringWriter.
                ret = writer.ToString()
            End Using
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Deserializes Token from a string
    ''' </summary>
    ''' <param name="token">Serialized token value created by SerializeToken method</param>
    ''' <returns>Deserialized Token instance</returns>
    Public Shared Function DeserializeToken(token As String) As TableContinuationToken
        Dim ret As TableContinuationToken = Nothing

        ' Expects base64 text of UTF-8 XML, as the listing methods emit, not the raw string
        ' SerializeToken returns; whitespace-only input yields Nothing, and text that is not
        ' base64 throws FormatException.
        If Not String.IsNullOrWhiteSpace(token) Then
            Using reader = New StringReader(System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(token)))
                ret = New TableContinuationToken()

                Using xmlReader = System.Xml.XmlReader.Create(reader)
                    ret.ReadXml(xmlReader)
                End Using
            End Using
        End If

        Return ret
    End Function
End Class
