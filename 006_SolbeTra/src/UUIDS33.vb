Imports System.IO
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table
Imports System.Xml

''' <summary>
''' Each instance is one row of the UUIDS33 table. Its public properties are the stored columns. The
''' storage fields and the Mensaje and ContinuationTockenString fields are not written, because the
''' table entity serializer reflects over public properties only.
''' </summary>
Public Class UUIDS33 : Inherits TableEntity
    ''' <summary>
    ''' Only the two parameterized constructors set this. The query methods build fresh clients from
    ''' it, so they need an instance made that way.
    ''' </summary>
    Dim storageAccount As CloudStorageAccount
    Public Property rfc As String
    Public Property Correo As String
    Public Property Folio As String
    Public Property Serie As String
    Public Property rfcReceptor As String
    Public Property NombreReceptor As String
    Public Property fechaTimbrado As String
    Public Property PAC As String
    Public Property Estado As String
    Public Property Total As String
    Public Property Moneda As String
    Public Property tipoDeCambio As String
    Public Property tipo As String
    ''' <summary>
    ''' obtenerFactura fills this with "Ok." or a not-found text, so callers read it after the
    ''' lookup instead of checking a return value.
    ''' </summary>
    Public Mensaje As String
    Public ContinuationTockenString As String = ""
    ''' <summary>
    ''' Points at UUIDS33 after construction. obtenerUUIDS and obtenerUUIDSCompleto reassign it to
    ''' the same table, while obtenerCancelaciones uses its own local variable, so this field stays
    ''' on UUIDS33.
    ''' </summary>
    Dim Table As CloudTable
    Dim tableClient As CloudTableClient

    Public Sub New(ByVal UUID As String, ByVal RFC As String, ByVal correo As String, ByVal folio As String, ByVal serie As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal fechaTimbrado As String, ByVal PAC As String, ByVal estado As String, ByVal Total As String, ByVal Moneda As String, ByVal TipoDeCambio As String, ByVal tipo As String)
        ' The clock is read once so PartitionKey and RowKey share the same instant. Two separate
        ' reads could straddle midnight and put the row in a partition whose date differs from its
        ' key prefix.
        Dim ahora As DateTime = DateTime.UtcNow
        ' Rows are partitioned by UTC day, so a filter on PartitionKey selects one day of records.
        Me.PartitionKey = ahora.ToString("yyyy-MM-dd")
        ' The 28-character sortable timestamp comes first, so rows in a partition list in time
        ' order. The UUID follows with no separator: a 36-character UUID gives a 64-character
        ' RowKey whose UUID starts at index 28.
        Me.RowKey = ahora.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & UUID
        Me.rfc = RFC
        Me.Correo = correo
        Me.Folio = folio
        Me.Serie = serie
        Me.rfcReceptor = rfcReceptor
        Me.NombreReceptor = nombreReceptor
        Me.fechaTimbrado = fechaTimbrado
        Me.PAC = PAC
        Me.Estado = estado
        Me.Total = Total
        Me.Moneda = Moneda
        Me.tipoDeCambio = TipoDeCambio
        Me.tipo = tipo
        ' The result is parsed as the storage connection string, so which account receives the row
        ' depends on the RFC passed in.
        Dim mystorageconnectionstring As String = gf.keyString(RFC, "3284388892433223434", "zaldatra")
        storageAccount = CloudStorageAccount.Parse(mystorageconnectionstring)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("UUIDS33")
        ' Creates the table on first use. This is a service request made every time a
        ' parameterized constructor runs.
        Table.CreateIfNotExists()
    End Sub

    ''' <summary>
    ''' Rebuilds an entity's keys from a known timestamp instead of the clock. Passing the first 28
    ''' characters of a RowKey made by the first constructor, with the same UUID, reproduces both
    ''' keys, so obtenerFactura, update or insertOrUpdate can address that stored row.
    ''' </summary>
    Public Sub New(ByVal MyTimeStamp As String, ByVal UUID As String, ByVal RFC As String, ByVal correo As String, ByVal folio As String, ByVal serie As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal fechaTimbrado As String, ByVal PAC As String, ByVal estado As String, ByVal Total As String, ByVal Moneda As String, ByVal TipoDeCambio As String, ByVal tipo As String)
        ' MyTimeStamp must hold at least 10 characters, otherwise Substring throws. Its first 10
        ' characters are the yyyy-MM-dd day used as the partition.
        Me.PartitionKey = MyTimeStamp.Substring(0, 10)
        Me.RowKey = MyTimeStamp & UUID
        Me.rfc = RFC
        Me.Correo = correo
        Me.Folio = folio
        Me.Serie = serie
        Me.rfcReceptor = rfcReceptor
        Me.NombreReceptor = nombreReceptor
        Me.fechaTimbrado = fechaTimbrado
        Me.PAC = PAC
        Me.Estado = estado
        Me.Total = Total
        Me.Moneda = Moneda
        Me.tipoDeCambio = TipoDeCambio
        Me.tipo = tipo
        Dim mystorageconnectionstring As String = gf.keyString(RFC, "3284388892433223434", "zaldatra")
        storageAccount = CloudStorageAccount.Parse(mystorageconnectionstring)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("UUIDS33")
        Table.CreateIfNotExists()

    End Sub


    ''' <summary>
    ''' The table library creates entities through a parameterless constructor when it reads rows,
    ''' so this constructor is needed. Objects made this way have no storage account, client or
    ''' table, so the instance methods that use those fields cannot run on them.
    ''' </summary>
    Public Sub New()

    End Sub


    ''' <summary>
    ''' Insert fails with a conflict when a row with the same PartitionKey and RowKey already
    ''' exists.
    ''' </summary>
    Sub insertar()
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub

    Sub update()
        ' The wildcard ETag makes Replace unconditional, overwriting the stored row whatever its
        ' current version. Replace still fails if the row does not exist, which is why
        ' insertOrUpdate checks first.
        Me.ETag = "*"
        Dim updateOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(updateOperation)
    End Sub

    Sub insertOrUpdate()
        Table = tableClient.GetTableReference("UUIDS33")
        ' Looks the row up by its two keys and picks update or insertar from the result, so
        ' Replace is issued only for a row that was found and Insert only for one that was not.
        Dim RegExiste As TableOperation = TableOperation.Retrieve(Of UUIDS33)(Me.PartitionKey, Me.RowKey)
        Dim SeEcncontro As TableResult = Table.Execute(RegExiste)

        If SeEcncontro.Result IsNot Nothing Then
            update()
        Else
            insertar()
        End If
    End Sub

    ''' <summary>
    ''' Requires PartitionKey and RowKey to be set already, typically through the timestamp
    ''' constructor. On a hit it copies every stored column into this object except the keys,
    ''' Timestamp and ETag. When nothing matches it reports through Mensaje rather than an
    ''' exception.
    ''' </summary>
    Sub obtenerFactura()
        Dim RegExiste As TableOperation = TableOperation.Retrieve(Of UUIDS33)(Me.PartitionKey, Me.RowKey)
        Dim SeEcncontro As TableResult = Table.Execute(RegExiste)
        If SeEcncontro.Result IsNot Nothing Then
            Me.rfc = DirectCast(SeEcncontro.Result, UUIDS33).rfc
            Me.PAC = DirectCast(SeEcncontro.Result, UUIDS33).PAC
            Me.Total = DirectCast(SeEcncontro.Result, UUIDS33).Total
            Me.Moneda = DirectCast(SeEcncontro.Result, UUIDS33).Moneda
            Me.tipoDeCambio = DirectCast(SeEcncontro.Result, UUIDS33).tipoDeCambio
            Me.Correo = DirectCast(SeEcncontro.Result, UUIDS33).Correo
            Me.Folio = DirectCast(SeEcncontro.Result, UUIDS33).Folio
            Me.Serie = DirectCast(SeEcncontro.Result, UUIDS33).Serie
            Me.rfcReceptor = DirectCast(SeEcncontro.Result, UUIDS33).rfcReceptor
            Me.NombreReceptor = DirectCast(SeEcncontro.Result, UUIDS33).NombreReceptor
            Me.fechaTimbrado = DirectCast(SeEcncontro.Result, UUIDS33).fechaTimbrado
            Me.Estado = DirectCast(SeEcncontro.Result, UUIDS33).Estado
            Me.tipo = DirectCast(SeEcncontro.Result, UUIDS33).tipo
            Me.Mensaje = "Ok."
        Else
            Me.Mensaje = "No se encontro factura"
        End If
    End Sub

    ''' <summary>
    ''' Reads from the local development storage emulator, not the RFC-specific account, and fetches
    ''' a single unfiltered segment.
    ''' </summary>
    Private Function obtenerTodasLasUUIDS() As String
        Dim storageAccount As CloudStorageAccount = CloudStorageAccount.DevelopmentStorageAccount
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Dim cliente As CloudTable = tableClient.GetTableReference("UUIDS33")
        Dim tokenContinuacion As TableContinuationToken = Nothing
        Dim ConsultaSegmentada As TableQuerySegment(Of UUIDS33) = cliente.ExecuteQuerySegmented(Of UUIDS33)(New TableQuery(Of UUIDS33)(), tokenContinuacion)
        tokenContinuacion = ConsultaSegmentada.ContinuationToken
        ' A continuation token means the table holds more than the first segment; in that case the
        ' function returns Nothing instead of partial XML.
        If tokenContinuacion IsNot Nothing Then
            Return Nothing
        End If
        Dim xml As String = ""
        For Each item In ConsultaSegmentada.Results
            xml &= "<factura"
            xml &= " PartitionKey='" & System.Security.SecurityElement.Escape(item.PartitionKey) & "'"
            xml &= " RowKey='" & System.Security.SecurityElement.Escape(item.RowKey) & "'"
            xml &= " Timestamp='" & item.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            xml &= " Correo='" & System.Security.SecurityElement.Escape(item.Correo) & "'"
            xml &= " serie='" & System.Security.SecurityElement.Escape(item.Serie) & "'"
            xml &= " folio='" & System.Security.SecurityElement.Escape(item.Folio) & "'"
            xml &= " rfcReceptor='" & System.Security.SecurityElement.Escape(item.rfcReceptor) & "'"
            xml &= " nombreReceptor='" & System.Security.SecurityElement.Escape(item.NombreReceptor) & "'"
            xml &= " fechaTimbrado='" & System.Security.SecurityElement.Escape(item.fechaTimbrado) & "'"
            xml &= " PAC='" & System.Security.SecurityElement.Escape(item.PAC) & "'"
            xml &= " tipo='" & System.Security.SecurityElement.Escape(item.tipo) & "'"
            xml &= " />" & vbCrLf
        Next
        xml &= "</UUIDS>" & vbCrLf
        Return xml
    End Function

    ''' <summary>
    ''' Returns one page of rows matching filtro, a table-query filter string such as a PartitionKey
    ''' comparison, as XML with every column. The caller pages by feeding the returned tocken value
    ''' back as ContinuationString.
    ''' </summary>
    Public Function obtenerUUIDSCompleto(filtro As String, ContinuationString As String) As String
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("UUIDS33")
        Dim Query As TableQuery(Of UUIDS33) = New TableQuery(Of UUIDS33)().Where(filtro)
        Dim xml As String = ""
        Dim tokenContinuacion As TableContinuationToken = Nothing
        ' An empty ContinuationString starts from the first row. Otherwise it must be the Base64
        ' text this method wrote in the tocken attribute.
        If Not ContinuationString = "" Then tokenContinuacion = DeserializeToken(ContinuationString)
        Dim ConsultaSegmentada As TableQuerySegment(Of UUIDS33)
        ' An empty or Nothing filter runs an unfiltered query over the whole table instead of the
        ' filtered one.
        If String.IsNullOrEmpty(filtro) Then
            ConsultaSegmentada = Table.ExecuteQuerySegmented(Of UUIDS33)(New TableQuery(Of UUIDS33)(), tokenContinuacion)
        Else
            ConsultaSegmentada = Table.ExecuteQuerySegmented(Of UUIDS33)(Query, tokenContinuacion)
        End If
        tokenContinuacion = ConsultaSegmentada.ContinuationToken
        xml &= "<UUIDS>" & vbCrLf
        For Each item In ConsultaSegmentada.Results
            xml &= "<factura"
            ' If(..., "") turns a missing column into an empty attribute. The & is replaced first
            ' so the entities added by the later replacements are not escaped again: A&B<C becomes
            ' A&amp;B&lt;C.
            xml &= " PartitionKey='" & If(item.PartitionKey, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            xml &= " RowKey='" & If(item.RowKey, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            xml &= " rfc='" & If(item.rfc, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            ' The service sets Timestamp on each write, so it reflects the last change, not the
            ' creation time held in RowKey.
            xml &= " Timestamp='" & item.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            xml &= " Correo='" & If(item.Correo, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            xml &= " serie='" & If(item.Serie, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            xml &= " folio='" & If(item.Folio, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            xml &= " rfcReceptor='" & If(item.rfcReceptor, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            xml &= " nombreReceptor='" & If(item.NombreReceptor, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            xml &= " fechaTimbrado='" & If(item.fechaTimbrado, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            xml &= " estado='" & If(item.Estado, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            xml &= " total='" & If(item.Total, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            xml &= " tipoDeCambio='" & If(item.tipoDeCambio, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            xml &= " moneda='" & If(item.Moneda, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            xml &= " PAC='" & If(item.PAC, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            xml &= " tipo='" & If(item.tipo, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            xml &= " />" & vbCrLf
        Next
        ' The attribute value opens with a line break, which DeserializeToken accepts because
        ' Convert.FromBase64String ignores white space. When no token follows, the value is only
        ' white space, and passing that back becomes Nothing and restarts from the first row. A
        ' caller must stop paging on a blank value.
        xml &= "<ContinuationString tocken='" & vbCrLf
        If Not tokenContinuacion Is Nothing Then
            Dim serializedToken As String = SerializeToken(tokenContinuacion)
            ' The token's XML is encoded as UTF-8 and then as Base64 so it can sit inside a
            ' single-quoted attribute; DeserializeToken reverses both steps.
            Dim ToBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(serializedToken)
            xml &= Convert.ToBase64String(ToBytes)
        End If
        xml &= "'>" & vbCrLf
        xml &= "</ContinuationString>" & vbCrLf
        xml &= "</UUIDS>" & vbCrLf
        Return xml
    End Function

    ''' <summary>
    ''' Uses the same paging and filter handling as obtenerUUIDSCompleto, but each row lists only
    ''' its keys and Timestamp. The RowKey splits at index 28 into the timestamp and UUID that the
    ''' timestamp constructor takes.
    ''' </summary>
    Function obtenerUUIDS(ByVal filtro As String, ContinuationString As String) As String
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("UUIDS33")
        Dim Query As TableQuery(Of UUIDS33) = New TableQuery(Of UUIDS33)().Where(filtro)
        Dim xml As String = ""
        xml &= "<UUIDS>" & vbCrLf
        Dim tokenContinuacion As TableContinuationToken = Nothing
        If Not ContinuationString = "" Then tokenContinuacion = DeserializeToken(ContinuationString)
        Dim ConsultaSegmentada As TableQuerySegment(Of UUIDS33)
        If String.IsNullOrEmpty(filtro) Then
            ConsultaSegmentada = Table.ExecuteQuerySegmented(Of UUIDS33)(New TableQuery(Of UUIDS33)(), tokenContinuacion)
        Else
            ConsultaSegmentada = Table.ExecuteQuerySegmented(Of UUIDS33)(Query, tokenContinuacion)
        End If
        tokenContinuacion = ConsultaSegmentada.ContinuationToken

        For Each item In ConsultaSegmentada.Results
            xml &= "<factura"
            ' SecurityElement.Escape replaces the same five characters as the Replace chain in
            ' obtenerUUIDSCompleto.
            xml &= " PartitionKey='" & System.Security.SecurityElement.Escape(item.PartitionKey) & "'"
            xml &= " RowKey='" & System.Security.SecurityElement.Escape(item.RowKey) & "'"
            xml &= " Timestamp='" & item.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            xml &= " />" & vbCrLf
        Next
        xml &= "<ContinuationString tocken='" & vbCrLf
        If Not tokenContinuacion Is Nothing Then
            Dim serializedToken As String = SerializeToken(tokenContinuacion)
            Dim ToBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(serializedToken)
            xml &= Convert.ToBase64String(ToBytes)
        End If
        xml &= "'>" & vbCrLf
        xml &= "</ContinuationString>" & vbCrLf
        xml &= "</UUIDS>" & vbCrLf
        Return xml
    End Function

    ''' <summary>
    ''' Queries the Cancelaciones table in the same account, reading its rows as UUIDS33 entities,
    ''' and returns one page of keys and timestamps under a cancelaciones root.
    ''' </summary>
    Function obtenerCancelaciones(ByVal filtro As String, ContinuationString As String) As String
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        ' This local variable shadows the Table field, so the field keeps pointing at UUIDS33 for
        ' later calls on this object.
        Dim Table As CloudTable = tableClient.GetTableReference("Cancelaciones")
        Dim Query As TableQuery(Of UUIDS33) = New TableQuery(Of UUIDS33)().Where(filtro)
        Dim xml As String = ""
        xml &= "<cancelaciones>" & vbCrLf
        Dim tokenContinuacion As TableContinuationToken = New TableContinuationToken
        If Not ContinuationString = "" Then tokenContinuacion = DeserializeToken(ContinuationString)
        ' The filter is passed through unchanged, with no branch for an empty filtro as in the
        ' UUIDS33 queries.
        Dim ConsultaSegmentada As TableQuerySegment(Of UUIDS33) = Table.ExecuteQuerySegmented(Of UUIDS33)(Query, tokenContinuacion)
        tokenContinuacion = ConsultaSegmentada.ContinuationToken
        For Each item In ConsultaSegmentada.Results
            xml &= "<cancelacion"
            xml &= " PartitionKey='" & System.Security.SecurityElement.Escape(item.PartitionKey) & "'"
            xml &= " RowKey='" & System.Security.SecurityElement.Escape(item.RowKey) & "'"
            xml &= " Timestamp='" & item.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            xml &= " />" & vbCrLf
        Next
        xml &= "<ContinuationString tocken='" & vbCrLf
        If Not tokenContinuacion Is Nothing Then
            Dim serializedToken As String = SerializeToken(tokenContinuacion)
            Dim ToBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(serializedToken)
            xml &= Convert.ToBase64String(ToBytes)
        End If
        xml &= "'>" & vbCrLf
        xml &= "</ContinuationString>" & vbCrLf
        xml &= "</cancelaciones>" & vbCrLf
        Return xml
    End Function

    ''' <summary>
    ''' Shared, so it needs no storage connection. It returns Nothing for a Nothing token and
    ''' otherwise the token's raw XML, not Base64; the calling methods add the Base64 step.
    ''' </summary>
    Public Shared Function SerializeToken(ByVal token As TableContinuationToken) As String
        Dim serializedToken As String = Nothing
        If token IsNot Nothing Then
            Using ms As New StringWriter
                ' The inner Using disposes the XmlWriter before ms.ToString runs. Disposal flushes
                ' buffered output, so reading the StringWriter earlier could miss the end of the
                ' XML.
                Using xmlWriter = System.Xml.XmlWriter.Create(ms)
                    token.WriteXml(xmlWriter)
                End Using
                serializedToken = ms.ToString()
            End Using
        End If
        Return serializedToken
    End Function

    ''' <summary>
    ''' Expects the Base64 form the query methods emit, not SerializeToken's raw output. Blank or
    ''' white-space input gives Nothing, and text that is not valid Base64 makes
    ''' Convert.FromBase64String throw a FormatException.
    ''' </summary>
    Public Shared Function DeserializeToken(ByVal token As String) As TableContinuationToken
        Dim deserializedToken As TableContinuationToken = Nothing
        If Not String.IsNullOrWhiteSpace(token) Then
            Using ms As New StringReader(System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(token)))
                deserializedToken = New TableContinuationToken()
                Using xmlReader = System.Xml.XmlReader.Create(ms)
                    deserializedToken.ReadXml(xmlReader)
                End Using
            End Using
        End If
        Return deserializedToken
    End Function

End Class
