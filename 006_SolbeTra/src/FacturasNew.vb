Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table
Imports System.IO
Imports System.Xml
Public Class FacturasNew
    Inherits TableEntity
    Dim storageAccount As CloudStorageAccount
    Public Property Correo As String
    Public Property Folio As String
    Public Property Serie As String
    Public Property rfcEmisor As String
    Public Property NombreEmisor As String
    Public Property rfcReceptor As String
    Public Property NombreReceptor As String
    Public Property fechaTimbrado As String
    Public Property fechaFactura As String
    Public Property PAC As String
    Public Property Estado As String
    Public Property tipo As String
    Public Property importe As String
    Public Property impuesto As String
    Public Property total As String
    Public Property moneda As String
    Public Property tipoDeCambio As String
    Public Property correoenviado As String
    Public Property RowKeyBase As String
    Dim mUuid As String
    Dim mRfc As String
    Public Mensaje As String
    Public ContinuationTockenString As String = ""
    Dim Table As CloudTable
    Dim tableClient As CloudTableClient
    Public ContinuationTocken As TableContinuationToken = Nothing
    ''' <summary>
    ''' Builds the key pair for a new invoice record and opens its table. The RowKey is a
    ''' 28-character UTC timestamp followed directly by UUID with no separator, so rows in one RFC
    ''' partition sort by creation time. The UUID begins at character 28. The result of keyString is
    ''' parsed as a storage connection string, so it must be in the format CloudStorageAccount.Parse
    ''' accepts, or Parse throws here.
    ''' </summary>
    Public Sub New(ByVal RFC As String, ByVal UUID As String)
        Me.PartitionKey = RFC
        Me.RowKey = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & UUID
        ' RowKeyBase is a persisted property, so the timestamped key travels with every copy that
        ' insertarFactura writes, even after RowKey is later replaced by the UUID.
        Me.RowKeyBase = Me.RowKey
        mUuid = UUID
        mRfc = RFC
        Dim cadena As String = keyString(RFC, "3284388892433223434", "zaldatra")
        storageAccount = CloudStorageAccount.Parse(cadena)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("FacturasNew")
        Table.CreateIfNotExists()
    End Sub
    ''' <summary>
    ''' Rebuilds the key of an existing record from its stored timestamp prefix, for use with the
    ''' parameterless obtenerFactura. Unlike the first constructor, it leaves RowKeyBase, mUuid and
    ''' mRfc unassigned.
    ''' </summary>
    Public Sub New(ByVal RFC As String, ByVal UUID As String, ByVal MyTimeStamp As String)
        Me.PartitionKey = RFC
        Me.RowKey = MyTimeStamp & UUID
        Dim cadena As String = keyString(RFC, "3284388892433223434", "zaldatra")
        storageAccount = CloudStorageAccount.Parse(cadena)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("FacturasNew")
        Table.CreateIfNotExists()
    End Sub
    ''' <summary>
    ''' The table SDK needs a public parameterless constructor to materialize rows in Retrieve(Of
    ''' FacturasNew) and TableQuery(Of FacturasNew). Instances made this way have no table client,
    ''' so they carry data only.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Writes to whatever table was last assigned to Table. The service rejects an Insert when a
    ''' row with the same PartitionKey and RowKey already exists, which is why the insertOrUpdate
    ''' methods retrieve first.
    ''' </summary>
    Public Sub insertar()
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub
    Public Sub update()
        ' An ETag of "*" makes Replace unconditional, overwriting the stored row whatever its
        ' current version. Replace still fails if no row exists, so callers only reach this after
        ' a successful retrieve.
        Me.ETag = "*"
        Dim operation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(operation)
    End Sub
    ''' <summary>
    ''' Writes the same entity to four tables in sequence and reports the outcome as text instead of
    ''' throwing. The order is required because each step rewrites PartitionKey and RowKey.
    ''' FacturasNew must be written first, while the keys are still RFC plus the timestamped RowKey.
    ''' facturasporfecha appends the date to the RFC partition still in place. comprasporfecha then
    ''' replaces the partition entirely. Writes completed before a failure are not undone.
    ''' </summary>
    Public Function insertarFactura() As String
        Try
            insertOrUpdate()
            insertOrUpdateFacturas()
            insertOrUpdateFacturasPorFecha()
            insertOrUpdateComprasPorFecha()
            Return "Ok."
        Catch ex As Exception
            ' ex.ToString includes the exception type, message and stack trace. A missing
            ' rfcReceptor, for example, surfaces here as a NullReferenceException raised by
            ' comprasporfecha.
            Return "Error: " & ex.ToString
        End Try
    End Function
    Public Sub insertOrUpdate()
        ' Table is reassigned at the start of every write method, because insertar and update use
        ' the shared field rather than a parameter.
        Table = tableClient.GetTableReference("FacturasNew")
        Table.CreateIfNotExists()
        Dim UsrRetrieveOperation As TableOperation = TableOperation.Retrieve(Of FacturasNew)(Me.PartitionKey, Me.RowKey)
        Dim myresult As TableResult = Table.Execute(UsrRetrieveOperation)
        If Not myresult.Result Is Nothing Then
            update()
        Else
            insertar()
        End If
    End Sub
    Public Sub insertOrUpdateFacturas()
        Table = tableClient.GetTableReference("facturas")
        Table.CreateIfNotExists()
        ' From here on the entity is keyed by the bare UUID. This makes the facturas copy directly
        ' addressable by RFC and UUID, which is the lookup the two-argument obtenerFactura
        ' performs.
        Me.RowKey = mUuid
        Dim UsrRetrieveOperation As TableOperation = TableOperation.Retrieve(Of FacturasNew)(Me.PartitionKey, mUuid)
        Dim myresult As TableResult = Table.Execute(UsrRetrieveOperation)
        If Not myresult.Result Is Nothing Then
            update()
        Else
            insertar()
        End If
    End Sub
    Public Sub insertOrUpdateFacturasPorFecha()
        Table = tableClient.GetTableReference("facturasporfecha")
        Table.CreateIfNotExists()
        ' This step relies on PartitionKey still being the RFC set by the constructor. Called
        ' twice without resetting the keys, it would append the date again, so a partition like
        ' "R-F" would become "R-F-F".
        Me.PartitionKey = Me.PartitionKey & "-" & fechaFactura
        Me.RowKey = mUuid
        Dim UsrRetrieveOperation As TableOperation = TableOperation.Retrieve(Of FacturasNew)(Me.PartitionKey, Me.RowKey)
        Dim myresult As TableResult = Table.Execute(UsrRetrieveOperation)
        If Not myresult.Result Is Nothing Then
            update()
        Else
            insertar()
        End If
    End Sub
    Public Sub insertOrUpdateComprasPorFecha()
        Table = tableClient.GetTableReference("comprasporfecha")
        Table.CreateIfNotExists()

        ' The partition is the buyer, not the issuer. For example, rfcReceptor " xyz1 " with
        ' fechaFactura "F" gives the partition "XYZ1-F". Trim and ToUpper throw if rfcReceptor is
        ' Nothing.
        Me.PartitionKey = rfcReceptor.ToUpper.Trim & "-" & fechaFactura
        Me.RowKey = mUuid
        Dim UsrRetrieveOperation As TableOperation = TableOperation.Retrieve(Of FacturasNew)(Me.PartitionKey, Me.RowKey)
        Dim myresult As TableResult = Table.Execute(UsrRetrieveOperation)
        If Not myresult.Result Is Nothing Then
            update()
        Else
            insertar()
        End If
    End Sub
    ''' <summary>
    ''' Same write as comprasporfecha but without the date suffix, so all of a buyer's invoices
    ''' share one partition. insertarFactura does not call this method.
    ''' </summary>
    Public Sub insertOrUpdateCompras()
        Table = tableClient.GetTableReference("compras")
        Table.CreateIfNotExists()

        Me.PartitionKey = rfcReceptor.ToUpper.Trim
        Me.RowKey = mUuid
        Dim UsrRetrieveOperation As TableOperation = TableOperation.Retrieve(Of FacturasNew)(Me.PartitionKey, Me.RowKey)
        Dim myresult As TableResult = Table.Execute(UsrRetrieveOperation)
        If Not myresult.Result Is Nothing Then
            update()
        Else
            insertar()
        End If
    End Sub
    ''' <summary>
    ''' Indexes the issuer's invoices by series and folio, trimmed and concatenated. For example,
    ''' Serie "A " and Folio " 15" give the RowKey "A15". It uses mRfc because earlier steps may
    ''' have overwritten PartitionKey. insertarFactura does not call this method either.
    ''' </summary>
    Public Sub insertOrUpdateSerieFolio()
        Table = tableClient.GetTableReference("seriesfolios")
        Table.CreateIfNotExists()
        Me.PartitionKey = mRfc
        Me.RowKey = Serie.Trim & Folio.Trim
        Dim UsrRetrieveOperation As TableOperation = TableOperation.Retrieve(Of FacturasNew)(Me.PartitionKey, Me.RowKey)
        Dim myresult As TableResult = Table.Execute(UsrRetrieveOperation)
        If Not myresult.Result Is Nothing Then
            update()
        Else
            insertar()
        End If
    End Sub
    ''' <summary>
    ''' Looks up the record by the instance's current keys, normally those built by the timestamp
    ''' constructor. The lowercase table name reaches the same table as "FacturasNew", since Azure
    ''' table names are case-insensitive. On a miss, the properties keep their previous values and
    ''' only Mensaje changes.
    ''' </summary>
    Public Function obtenerFactura() As String
        Dim myre As FacturasNew
        Table = tableClient.GetTableReference("facturasnew")
        Dim myOperation As TableOperation = TableOperation.Retrieve(Of FacturasNew)(Me.PartitionKey, Me.RowKey)
        Dim myresult As TableResult = Table.Execute(myOperation)
        If Not myresult.Result Is Nothing Then
            myre = myresult.Result
            Correo = myre.Correo
            Folio = myre.Folio
            Serie = myre.Serie
            rfcReceptor = myre.rfcReceptor
            NombreReceptor = myre.NombreReceptor
            fechaTimbrado = myre.fechaTimbrado
            Estado = myre.Estado
            tipo = myre.tipo
            importe = myre.importe
            impuesto = myre.impuesto
            total = myre.total
            moneda = myre.moneda
            tipoDeCambio = myre.tipoDeCambio
            rfcEmisor = myre.rfcEmisor
            NombreEmisor = myre.NombreEmisor
            correoenviado = myre.correoenviado
            RowKeyBase = myre.RowKeyBase
            Mensaje = "Ok."
        Else
            Mensaje = "No se encontro factura"
        End If
        Return Mensaje
    End Function
    ''' <summary>
    ''' Repoints the instance's keys at RFC and uuid before reading. Those keys stay in place
    ''' afterwards, so a later insertar or update on the same instance targets this row.
    ''' </summary>
    Public Function obtenerFactura(ByVal RFC As String, uuid As String) As String
        Dim myre As FacturasNew
        Me.PartitionKey = RFC
        Me.RowKey = uuid
        Table = tableClient.GetTableReference("facturas")
        Dim myOperation As TableOperation = TableOperation.Retrieve(Of FacturasNew)(Me.PartitionKey, Me.RowKey)
        Dim myresult As TableResult = Table.Execute(myOperation)
        If Not myresult.Result Is Nothing Then
            myre = myresult.Result
            Correo = myre.Correo
            Folio = myre.Folio
            Serie = myre.Serie
            rfcReceptor = myre.rfcReceptor
            NombreReceptor = myre.NombreReceptor
            fechaTimbrado = myre.fechaTimbrado
            Estado = myre.Estado
            tipo = myre.tipo
            importe = myre.importe
            impuesto = myre.impuesto
            total = myre.total
            moneda = myre.moneda
            tipoDeCambio = myre.tipoDeCambio
            correoenviado = myre.correoenviado
            RowKeyBase = myre.RowKeyBase
            Mensaje = "Ok."
        Else
            Mensaje = "No se encontro factura"
        End If
        Return Mensaje
    End Function

    ''' <summary>
    ''' Reads from the local development storage emulator, not the instance's account, and fetches
    ''' only one segment. If the service reports more rows remain, the method returns Nothing
    ''' instead of partial XML.
    ''' </summary>
    Private Function obtenerTodasLasFacturas() As String
        Dim todaslasfacturas As New List(Of Facturasporfecha)
        Dim storageAccount As CloudStorageAccount = CloudStorageAccount.DevelopmentStorageAccount
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Dim tablaFacturas As CloudTable = tableClient.GetTableReference("FacturasNew")
        Dim continuationtocken As TableContinuationToken = Nothing
        Dim resultSegment As TableQuerySegment(Of FacturasNew) = tablaFacturas.ExecuteQuerySegmented(Of FacturasNew)(New TableQuery(Of FacturasNew)(), continuationtocken)
        continuationtocken = resultSegment.ContinuationToken
        If Not continuationtocken Is Nothing Then
            Return Nothing
        End If
        Dim myouput As String = "<facturas>" & vbCrLf
        For Each myrec As FacturasNew In resultSegment.Results
            myouput = myouput & "<factura"
            ' SecurityElement.Escape replaces the five XML-special characters. It returns Nothing
            ' for Nothing, which VB concatenation turns into an empty attribute value.
            myouput = myouput & " PartitionKey='" & System.Security.SecurityElement.Escape(myrec.PartitionKey) & "'"
            myouput = myouput & " RowKey='" & System.Security.SecurityElement.Escape(myrec.RowKey) & "'"
            myouput = myouput & " Timestamp='" & myrec.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            myouput = myouput & " Correo='" & System.Security.SecurityElement.Escape(myrec.Correo) & "'"
            myouput = myouput & " serie='" & System.Security.SecurityElement.Escape(myrec.Serie) & "'"
            myouput = myouput & " folio='" & System.Security.SecurityElement.Escape(myrec.Folio) & "'"
            myouput = myouput & " rfcReceptor='" & System.Security.SecurityElement.Escape(myrec.rfcReceptor) & "'"
            myouput = myouput & " nombreReceptor='" & System.Security.SecurityElement.Escape(myrec.NombreReceptor) & "'"
            myouput = myouput & " fechaTimbrado='" & System.Security.SecurityElement.Escape(myrec.fechaTimbrado) & "'"
            myouput = myouput & " PAC='" & System.Security.SecurityElement.Escape(myrec.PAC) & "'"
            myouput = myouput & " tipo='" & System.Security.SecurityElement.Escape(myrec.tipo) & "'"
            myouput = myouput & " />" & vbCrLf
        Next
        myouput = myouput & "</facturas>" & vbCrLf
        Return myouput
    End Function
    ''' <summary>
    ''' filtro is an OData filter string. When it is empty, an unfiltered query is run instead of
    ''' query1. ContinuationString must be the Base64 text emitted in a previous response's
    ''' ContinuationString element. An empty string starts from the first segment. Each call returns
    ''' one segment, so callers loop until the token attribute comes back empty.
    ''' </summary>
    Public Function obtenerFacturasCompleto(ByVal filtro As String, ByVal ContinuationString As String) As String
        Dim tableClient2 As CloudTableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient2.GetTableReference("FacturasNew")
        Dim query1 As TableQuery(Of FacturasNew) = (New TableQuery(Of FacturasNew)()).Where(filtro)

        Dim totalRecords As Integer = 0
        Dim myresult As String = ""
        myresult += "<facturas>" & vbCrLf
        Dim continuationtocken As TableContinuationToken = Nothing
        If ContinuationString <> "" Then
            continuationtocken = DeserializeToken(ContinuationString)
        End If

        Dim resultSegment As TableQuerySegment(Of FacturasNew)
        If String.IsNullOrEmpty(filtro) Then
            resultSegment = Table.ExecuteQuerySegmented(Of FacturasNew)(New TableQuery(Of FacturasNew)(), continuationtocken)
        Else
            resultSegment = Table.ExecuteQuerySegmented(Of FacturasNew)(query1, continuationtocken)
        End If
        continuationtocken = resultSegment.ContinuationToken
        For Each rec In resultSegment.Results
            myresult = myresult & "<factura"
            ' Replacing "&" first matters. If it ran later, it would re-escape the ampersands of
            ' the entities added by the other replacements. If(x, "") keeps a missing property
            ' from throwing on Replace.
            myresult = myresult & " PartitionKey='" & (If(rec.PartitionKey, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;")) & "'"
            myresult = myresult & " RowKey='" & System.Security.SecurityElement.Escape(rec.RowKey) & "'"
            myresult = myresult & " Timestamp='" & rec.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            myresult = myresult & " Correo='" & (If(rec.Correo, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;")) & "'"
            myresult = myresult & " serie='" & (If(rec.Serie, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;")) & "'"
            myresult = myresult & " folio='" & (If(rec.Folio, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;")) & "'"
            myresult = myresult & " rfcReceptor='" & (If(rec.rfcReceptor, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;")) & "'"
            myresult = myresult & " nombreReceptor='" & (If(rec.NombreReceptor, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;")) & "'"
            myresult = myresult & " fechaTimbrado='" & (If(rec.fechaTimbrado, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;")) & "'"
            myresult = myresult & " PAC='" & (If(rec.PAC, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;")) & "'"
            myresult = myresult & " tipo='" & (If(rec.tipo, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;")) & "'"
            myresult = myresult & " />" & vbCrLf
        Next
        ' The attribute value starts with a line break and then holds the Base64 token, if any.
        ' DeserializeToken can read it back unchanged because Convert.FromBase64String skips
        ' whitespace.
        myresult += "<ContinuationString tocken='" & vbCrLf

        If Not continuationtocken Is Nothing Then
            Dim tockenstring As String = SerializeToken(continuationtocken)
            ' SerializeToken yields XML containing quotes and angle brackets. Base64 of its UTF-8
            ' bytes uses only letters, digits, "+", "/" and "=", so it can sit inside the
            ' single-quoted attribute without escaping.
            Dim by As Byte() = System.Text.Encoding.UTF8.GetBytes(tockenstring)
            Dim mytockenstring As String = Convert.ToBase64String(by)
            myresult += mytockenstring
        End If
        myresult += "'>" & vbCrLf
        myresult += "</ContinuationString>" & vbCrLf
        myresult += "</facturas>" & vbCrLf

        Return myresult
    End Function


    ''' <summary>
    ''' Same paging contract as obtenerFacturasCompleto, but each row carries only its keys and
    ''' Timestamp. This suits listing keys to fetch individually later.
    ''' </summary>
    Public Function obtenerFacturas(ByVal filtro As String, ByVal ContinuationString As String) As String
        Dim tableClient2 As CloudTableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient2.GetTableReference("FacturasNew")
        Dim query1 As TableQuery(Of FacturasNew) = (New TableQuery(Of FacturasNew)()).Where(filtro)

        Dim totalRecords As Integer = 0
        Dim myresult As String = ""
        myresult += "<facturas>" & vbCrLf
        Dim continuationtocken As TableContinuationToken = Nothing
        If ContinuationString <> "" Then
            continuationtocken = DeserializeToken(ContinuationString)
        End If

        Dim resultSegment As TableQuerySegment(Of FacturasNew)
        If String.IsNullOrEmpty(filtro) Then
            resultSegment = Table.ExecuteQuerySegmented(Of FacturasNew)(New TableQuery(Of FacturasNew)(), continuationtocken)
        Else
            resultSegment = Table.ExecuteQuerySegmented(Of FacturasNew)(query1, continuationtocken)
        End If
        continuationtocken = resultSegment.ContinuationToken
        For Each rec In resultSegment.Results
            myresult = myresult & "<factura"
            myresult = myresult & " PartitionKey='" & System.Security.SecurityElement.Escape(rec.PartitionKey) & "'"
            myresult = myresult & " RowKey='" & System.Security.SecurityElement.Escape(rec.RowKey) & "'"
            myresult = myresult & " Timestamp='" & rec.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            myresult = myresult & " />" & vbCrLf
        Next
        myresult += "<ContinuationString tocken='" & vbCrLf

        If Not continuationtocken Is Nothing Then
            Dim tockenstring As String = SerializeToken(continuationtocken)
            Dim by As Byte() = System.Text.Encoding.UTF8.GetBytes(tockenstring)
            Dim mytockenstring As String = Convert.ToBase64String(by)
            myresult += mytockenstring
        End If
        myresult += "'>" & vbCrLf
        myresult += "</ContinuationString>" & vbCrLf
        myresult += "</facturas>" & vbCrLf

        Return myresult
    End Function

    ''' <summary>
    ''' The local Table shadows the field, so this query leaves the instance's current write target
    ''' unchanged. Rows from CancelacionesNew are materialized as FacturasNew, and only their keys
    ''' and Timestamp are emitted. The filter is always applied through query1, whether or not
    ''' filtro is empty.
    ''' </summary>
    Public Function obtenerCancelaciones(ByVal filtro As String, ByVal ContinuationString As String) As String
        Dim tableClient2 As CloudTableClient = storageAccount.CreateCloudTableClient()
        Dim Table As CloudTable = tableClient2.GetTableReference("CancelacionesNew")
        Dim query1 As TableQuery(Of FacturasNew) = (New TableQuery(Of FacturasNew)()).Where(filtro)

        Dim totalRecords As Integer = 0
        Dim myresult As String = ""
        myresult += "<cancelaciones>" & vbCrLf
        ' This starts from a new, empty TableContinuationToken rather than Nothing when no
        ' ContinuationString is given.
        Dim continuationtocken As New TableContinuationToken
        If ContinuationString <> "" Then
            continuationtocken = DeserializeToken(ContinuationString)
        End If
        Dim resultSegment As TableQuerySegment(Of FacturasNew)
        resultSegment = Table.ExecuteQuerySegmented(Of FacturasNew)(query1, continuationtocken)
        continuationtocken = resultSegment.ContinuationToken
        For Each rec In resultSegment.Results
            myresult = myresult & "<cancelacion"
            myresult = myresult & " PartitionKey='" & System.Security.SecurityElement.Escape(rec.PartitionKey) & "'"
            myresult = myresult & " RowKey='" & System.Security.SecurityElement.Escape(rec.RowKey) & "'"
            myresult = myresult & " Timestamp='" & rec.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            myresult = myresult & " />" & vbCrLf
        Next
        myresult += "<ContinuationString tocken='" & vbCrLf

        If Not continuationtocken Is Nothing Then
            Dim tockenstring As String = SerializeToken(continuationtocken)
            Dim by As Byte() = System.Text.Encoding.UTF8.GetBytes(tockenstring)
            Dim mytockenstring As String = Convert.ToBase64String(by)
            myresult += mytockenstring
        End If
        myresult += "'>" & vbCrLf
        myresult += "</ContinuationString>" & vbCrLf
        myresult += "</cancelaciones>" & vbCrLf

        Return myresult
    End Function
    ''' <summary>
    ''' Returns the token's raw XML, or Nothing for a Nothing token. The output is not Base64, so it
    ''' cannot be passed straight to DeserializeToken. The paging methods encode it first.
    ''' </summary>
    Public Shared Function SerializeToken(ByVal token As TableContinuationToken) As String
        Dim serializedToken As String = Nothing
        If token IsNot Nothing Then
            Using ms As New StringWriter()
                Using xmlWriter As XmlWriter = XmlWriter.Create(ms)
                    token.WriteXml(xmlWriter)
                End Using
                serializedToken = ms.ToString()
            End Using
        End If
        Return serializedToken
    End Function
    ''' <summary>
    ''' Expects Base64-encoded UTF-8 XML and returns Nothing for empty or whitespace input, which
    ''' means start from the first segment. Text that is not valid Base64 throws FormatException
    ''' before any XML is read.
    ''' </summary>
    Public Shared Function DeserializeToken(ByVal token As String) As TableContinuationToken
        Dim deserializedToken As TableContinuationToken = Nothing
        If Not String.IsNullOrWhiteSpace(token) Then
            Using ms As New StringReader(System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(token)))
                deserializedToken = New TableContinuationToken()
                Using xmlReader As XmlReader = XmlReader.Create(ms)
                    deserializedToken.ReadXml(xmlReader)
                End Using
            End Using
        End If
        Return deserializedToken
    End Function
    ''' <summary>
    ''' Pages through the public ContinuationTocken field instead of a string. Each call reads the
    ''' segment after the stored token and stores the next one, so repeated calls walk the query
    ''' until the field is Nothing. Callers set the field back to Nothing to start over. Unlike the
    ''' string overloads, the filter is applied even when filtro is empty.
    ''' </summary>
    Public Function obtenerFacturas(ByVal filtro As String) As List(Of FacturasNew)
        Dim tableClient2 As CloudTableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient2.GetTableReference("FacturasNew")


        Dim query1 As TableQuery(Of FacturasNew) = (New TableQuery(Of FacturasNew)()).Where(filtro)

        Dim totalRecords As Integer = 0
        Dim myresult As String = ""
        Dim resultSegment As TableQuerySegment(Of FacturasNew) = Table.ExecuteQuerySegmented(Of FacturasNew)(query1, ContinuationTocken)


        ContinuationTocken = resultSegment.ContinuationToken
        Return resultSegment.Results
    End Function
End Class
