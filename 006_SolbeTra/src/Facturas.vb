Imports System.IO
Imports System.Xml
Imports Newtonsoft.Json
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table
''' <summary>
''' One row per invoice. The partition is the taxpayer RFC and the row key is the invoice UUID,
''' optionally prefixed with a timestamp. Only public properties are written to the table, so the
''' public fields and the private connection members are never stored.
''' </summary>
Public Class Facturas
    Inherits TableEntity
    Dim storageAccount As CloudStorageAccount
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
    ''' This is a field, not a property, so the table entity never persists it. It only reports the
    ''' outcome of obtenerFactura to the caller.
    ''' </summary>
    Public Mensaje As String
    Public ContinuationTockenString As String = ""
    Dim Table As CloudTable
    Dim tableClient As CloudTableClient

    ''' <summary>
    ''' Every construction parses the taxpayer's connection string and calls CreateIfNotExists,
    ''' which is a round trip to the service. All reads and writes on this instance then go to the
    ''' "FacturasNew" table of that account.
    ''' </summary>
    Sub New(RFC As String, UUID As String)
        Me.PartitionKey = RFC
        Me.RowKey = UUID
        Dim Cnx As String
        Cnx = gf.keyString(RFC, "3284388892433223434", "zaldatra")
        storageAccount = CloudStorageAccount.Parse(Cnx)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("FacturasNew")
        Table.CreateIfNotExists()
    End Sub
    ''' <summary>
    ''' Row keys compare as strings, so a fixed-width timestamp prefix orders a taxpayer's rows by
    ''' that time. A later lookup must rebuild the same prefix, because the UUID alone will not find
    ''' the row.
    ''' </summary>
    Sub New(RFC As String, UUID As String, MyTimeStamp As String)
        Me.PartitionKey = RFC
        Me.RowKey = MyTimeStamp + UUID
        Dim Cnx As String
        Cnx = gf.keyString(RFC, "3284388892433223434", "zaldatra")
        storageAccount = CloudStorageAccount.Parse(Cnx)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("FacturasNew")
        Table.CreateIfNotExists()
    End Sub
    ''' <summary>
    ''' Needed by the table library to create entities from query and retrieve results. Instances
    ''' made here have no table connection, so only their data properties are meaningful.
    ''' </summary>
    Sub New()


    End Sub
    ''' <summary>
    ''' Insert fails with a conflict if a row with the same PartitionKey and RowKey already exists.
    ''' </summary>
    Public Sub insertar()
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub
    Public Sub update()
        ' An ETag of "*" makes the replace unconditional, so it overwrites whatever is stored,
        ' including changes made by another writer. Replace still fails if the row does not exist.
        Me.ETag = "*"
        Dim replaceOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(replaceOperation)
    End Sub
    ''' <summary>
    ''' This takes two separate calls and is not atomic. If another writer creates the row between
    ''' the retrieve and the insert, the insert fails with a conflict.
    ''' </summary>
    Public Sub insertOrUpdate()
        Table = tableClient.GetTableReference("FacturasNew")
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of Facturas)(Me.PartitionKey, Me.RowKey)
        ' Execute the operation.
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
        If IsNothing(retrievedResult.Result) = False Then
            update()
        Else
            insertar()
        End If
    End Sub
    ''' <summary>
    ''' Only the fields below are copied from the stored row. PAC, moneda, tipoDeCambio and the
    ''' amount fields keep whatever this instance already held.
    ''' </summary>
    Public Sub obtenerFactura()
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of Facturas)(Me.PartitionKey, Me.RowKey)
        ' Execute the operation.
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
        If IsNothing(retrievedResult.Result) = False Then
            Me.Correo = DirectCast(retrievedResult.Result, Facturas).Correo
            Me.Folio = DirectCast(retrievedResult.Result, Facturas).Folio
            Me.Serie = DirectCast(retrievedResult.Result, Facturas).Serie
            Me.rfcReceptor = DirectCast(retrievedResult.Result, Facturas).rfcReceptor
            Me.NombreReceptor = DirectCast(retrievedResult.Result, Facturas).NombreReceptor
            Me.fechaTimbrado = DirectCast(retrievedResult.Result, Facturas).fechaTimbrado
            Me.Estado = DirectCast(retrievedResult.Result, Facturas).Estado
            Me.tipo = DirectCast(retrievedResult.Result, Facturas).tipo
            Me.correoenviado = DirectCast(retrievedResult.Result, Facturas).correoenviado
            Me.Mensaje = "Ok."
        Else
            Me.Mensaje = "No se encontro factura"
        End If

    End Sub
    ''' <summary>
    ''' Reads the local development storage account, not the taxpayer's account. The text is
    ''' returned only when the whole table comes back in one segment; otherwise the result is
    ''' Nothing.
    ''' </summary>
    Private Function obtenerTodasLasFacturas() As String
        Dim listaFacturas As New List(Of Facturas)

        ' Variables for the cloud storage.
        Dim storageAccount As CloudStorageAccount = CloudStorageAccount.DevelopmentStorageAccount
        Dim facturasTable As CloudTable = storageAccount.CreateCloudTableClient().GetTableReference("FacturasNew")

        ' Initialize the continuation token to null to start from the beginning of the table.
        Dim continuationToken As TableContinuationToken = Nothing

        ' Query the table for all of the records.
        Dim results As TableQuerySegment(Of Facturas) = facturasTable.ExecuteQuerySegmented(Of Facturas)(New TableQuery(Of Facturas)(), continuationToken)

        ' Assign the new continuation token to tell the service where to
        ' continue on the next iteration (or null if it has reached the end).
        continuationToken = results.ContinuationToken
        If IsNothing(continuationToken) = False Then
            Return Nothing
        End If
        Dim resultados As String = ""
        ' Print out some of the metadata about the result.
        For Each factura As Facturas In results.Results
            resultados = resultados + "<factura"
            resultados = resultados + " PartitionKey='" + System.Security.SecurityElement.Escape(factura.PartitionKey) + "'"
            resultados = resultados + " RowKey='" + System.Security.SecurityElement.Escape(factura.RowKey) + "'"
            resultados = resultados + " Timestamp='" + factura.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") + "'"
            resultados = resultados + " Correo='" + System.Security.SecurityElement.Escape(factura.Correo) + "'"
            resultados = resultados + " serie='" + System.Security.SecurityElement.Escape(factura.Serie) + "'"
            resultados = resultados + " folio='" + System.Security.SecurityElement.Escape(factura.Folio) + "'"
            resultados = resultados + " rfcReceptor='" + System.Security.SecurityElement.Escape(factura.rfcReceptor) + "'"
            resultados = resultados + " nombreReceptor='" + System.Security.SecurityElement.Escape(factura.NombreReceptor) + "'"
            resultados = resultados + " fechaTimbrado='" + System.Security.SecurityElement.Escape(factura.fechaTimbrado) + "'"
            resultados = resultados + " PAC='" + System.Security.SecurityElement.Escape(factura.PAC) + "'"
            resultados = resultados + " tipo='" + System.Security.SecurityElement.Escape(factura.tipo) + "'"
            resultados = resultados + " />" + vbCrLf

        Next factura
        resultados = resultados & "</facturas>" & vbCrLf
        Return resultados
    End Function
    ''' <summary>
    ''' Returns one page of results. The service sends at most 1000 entities per segment, possibly
    ''' fewer, together with a token when more remain. The instance must have been built with an
    ''' RFC, because the storage account is taken from it. An empty filtro lists every row of the
    ''' table.
    ''' </summary>
    Public Function obtenerFacturasCompleto(filtro As String, ContinuationString As String) As String
        ' Variables for the cloud storage.


        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("FacturasNew")
        Dim query As TableQuery(Of Facturas) = New TableQuery(Of Facturas)().Where(filtro)
        Dim i As Integer = 0
        Dim resultados As String = ""
        resultados = resultados & "<facturas>" & vbCrLf
        ' Initialize the continuation token to null to start from the beginning of the table.
        Dim continuationToken As TableContinuationToken = Nothing
        ' An empty ContinuationString starts from the first row. Any other value must be the token
        ' XML that DeserializeToken accepts.
        If ContinuationString <> "" Then
            continuationToken = DeserializeToken(ContinuationString)
        End If
        ' Query the table for all of the records.
        Dim results As TableQuerySegment(Of Facturas)
        If String.IsNullOrEmpty(filtro) = True Then
            results = Table.ExecuteQuerySegmented(Of Facturas)(New TableQuery(Of Facturas)(), continuationToken)
        Else
            results = Table.ExecuteQuerySegmented(Of Facturas)(query, continuationToken)
        End If

        ' Assign the new continuation token to tell the service where to
        ' continue on the next iteration (or null if it has reached the end).
        continuationToken = results.ContinuationToken

        ' Print out some of the metadata about the result.
        For Each factura As Facturas In results.Results

            resultados = resultados & "<factura"
            ' The ampersand is replaced first so that the entities added by the later replacements
            ' are not escaped a second time.
            resultados = resultados & " PartitionKey='" + If(factura.PartitionKey, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            resultados = resultados & " RowKey='" & System.Security.SecurityElement.Escape(factura.RowKey) & "'"
            ' The service sets Timestamp in UTC. The format writes seven fractional digits
            ' followed by a literal Z.
            resultados = resultados & " Timestamp='" & factura.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            resultados = resultados & " Correo='" + If(factura.Correo, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            resultados = resultados & " serie='" + If(factura.Serie, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            resultados = resultados & " folio='" + If(factura.Folio, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            resultados = resultados & " rfcReceptor='" + If(factura.rfcReceptor, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            resultados = resultados & " nombreReceptor='" + If(factura.NombreReceptor, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            resultados = resultados & " fechaTimbrado='" + If(factura.fechaTimbrado, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            resultados = resultados & " PAC='" & If(factura.PAC, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            resultados = resultados & " tipo='" & If(factura.tipo, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            resultados = resultados & " />" & vbCrLf

        Next factura

        ' Check whether the returned continuation token has been set to null. If not,
        ' pass the new state back to the client so they can call in again to get more
        ' results.
        resultados = resultados & "<ContinuationString tocken='" & vbCrLf
        ' When this is the last page the token is Nothing and the attribute stays empty. The
        ' Base64 text contains no quote or angle characters, so it can sit inside the attribute
        ' unescaped.
        If IsNothing(continuationToken) = False Then
            Dim tokenseri = SerializeToken(continuationToken)
            Dim tokenBytes As Byte() = Text.Encoding.UTF8.GetBytes(tokenseri)
            resultados = resultados & Convert.ToBase64String(tokenBytes)
        End If
        resultados = resultados & "'>" & vbCrLf
        resultados = resultados & "</ContinuationString>" & vbCrLf
        resultados = resultados & "</facturas>" & vbCrLf
        Return resultados
    End Function
    ''' <summary>
    ''' Same paging as obtenerFacturasCompleto, but each row carries only its keys and Timestamp.
    ''' </summary>
    Public Function obtenerFacturas(filtro As String, ContinuationString As String) As String
        ' Variables for the cloud storage.


        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("FacturasNew")
        Dim query As TableQuery(Of Facturas) = New TableQuery(Of Facturas)().Where(filtro)
        Dim i As Integer = 0
        Dim resultados As String = ""
        resultados = resultados & "<facturas>" & vbCrLf
        ' Initialize the continuation token to null to start from the beginning of the table.
        Dim continuationToken As TableContinuationToken = Nothing
        If ContinuationString <> "" Then
            continuationToken = DeserializeToken(ContinuationString)
        End If
        ' Query the table for all of the records.
        Dim results As TableQuerySegment(Of Facturas)
        If String.IsNullOrEmpty(filtro) = True Then
            results = Table.ExecuteQuerySegmented(Of Facturas)(New TableQuery(Of Facturas)(), continuationToken)
        Else
            results = Table.ExecuteQuerySegmented(Of Facturas)(query, continuationToken)
        End If

        ' Assign the new continuation token to tell the service where to
        ' continue on the next iteration (or null if it has reached the end).
        continuationToken = results.ContinuationToken

        ' Print out some of the metadata about the result.
        For Each factura As Facturas In results.Results

            resultados = resultados & "<factura"
            resultados = resultados & " PartitionKey='" & System.Security.SecurityElement.Escape(factura.PartitionKey) & "'"
            resultados = resultados & " RowKey='" & System.Security.SecurityElement.Escape(factura.RowKey) & "'"
            resultados = resultados & " Timestamp='" & factura.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            resultados = resultados & " />" & vbCrLf

        Next factura

        ' Check whether the returned continuation token has been set to null. If not,
        ' pass the new state back to the client so they can call in again to get more
        ' results.
        resultados = resultados & "<ContinuationString tocken='" & vbCrLf
        If IsNothing(continuationToken) = False Then
            Dim tokenseri = SerializeToken(continuationToken)
            Dim tokenBytes As Byte() = Text.Encoding.UTF8.GetBytes(tokenseri)
            resultados = resultados & Convert.ToBase64String(tokenBytes)
        End If
        resultados = resultados & "'>" & vbCrLf
        resultados = resultados & "</ContinuationString>" & vbCrLf
        resultados = resultados & "</facturas>" & vbCrLf
        Return resultados
    End Function
    ''' <summary>
    ''' Reads the "CancelacionesNew" table of the same account. The filtro is always passed as a
    ''' query, even when it is empty.
    ''' </summary>
    Public Function obtenerCancelaciones(filtro As String, ContinuationString As String) As String
        ' Variables for the cloud storage.


        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Dim Table As CloudTable = tableClient.GetTableReference("CancelacionesNew")
        Dim query As TableQuery(Of Facturas) = New TableQuery(Of Facturas)().Where(filtro)
        Dim i As Integer = 0
        Dim resultados As String = ""
        resultados = resultados & "<cancelaciones>" & vbCrLf
        Dim continuationToken As New TableContinuationToken
        If ContinuationString <> "" Then
            continuationToken = DeserializeToken(ContinuationString)
        End If
        ' Query the table for all of the records.
        Dim results As TableQuerySegment(Of Facturas) = Table.ExecuteQuerySegmented(Of Facturas)(query, continuationToken)

        ' Assign the new continuation token to tell the service where to
        ' continue on the next iteration (or null if it has reached the end).
        continuationToken = results.ContinuationToken

        ' Print out some of the metadata about the result.
        For Each factura As Facturas In results.Results

            resultados = resultados & "<cancelacion"
            resultados = resultados & " PartitionKey='" & System.Security.SecurityElement.Escape(factura.PartitionKey) & "'"
            resultados = resultados & " RowKey='" & System.Security.SecurityElement.Escape(factura.RowKey) & "'"
            resultados = resultados & " Timestamp='" & factura.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            resultados = resultados & " />" & vbCrLf

        Next factura

        ' Check whether the returned continuation token has been set to null. If not,
        ' pass the new state back to the client so they can call in again to get more
        ' results.
        resultados = resultados & "<ContinuationString tocken='" & vbCrLf
        If IsNothing(continuationToken) = False Then
            Dim tokenseri = SerializeToken(continuationToken)
            Dim tokenBytes As Byte() = Text.Encoding.UTF8.GetBytes(tokenseri)
            resultados = resultados & Convert.ToBase64String(tokenBytes)
        End If
        resultados = resultados & "'>" & vbCrLf
        resultados = resultados & "</ContinuationString>" & vbCrLf
        resultados = resultados & "</cancelaciones>" & vbCrLf
        Return resultados
    End Function
    ''' <summary>
    ''' Returns Nothing for a Nothing token. Otherwise it returns the XML produced by the token's
    ''' own WriteXml.
    ''' </summary>
    Public Shared Function SerializeToken(token As TableContinuationToken) As String
        Dim tokenstring As String = Nothing

        If token IsNot Nothing Then
            Using sw As New StringWriter()
                Using writer = XmlWriter.Create(sw)
                    token.WriteXml(writer)
                End Using
                tokenstring = sw.ToString()
            End Using
        End If

        Return tokenstring
    End Function
    ''' <summary>
    ''' Blank or whitespace input gives Nothing, which means a query starting from the first row.
    ''' Any other input must be XML in the form that WriteXml produces.
    ''' </summary>
    Public Shared Function DeserializeToken(token As String) As TableContinuationToken
        Dim deserializedToken As TableContinuationToken = Nothing

        If Not String.IsNullOrWhiteSpace(token) Then
            Using sr As New StringReader(System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(token)))
                deserializedToken = New TableContinuationToken()
                Using reader = XmlReader.Create(sr)
                    deserializedToken.ReadXml(reader)
                End Using

            End Using
        End If

        Return deserializedToken
    End Function
End Class
