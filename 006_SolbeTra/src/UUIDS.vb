Imports System.Xml
Imports CFDI33
Imports System.IO
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table
''' <summary>
''' Each instance is both one stored invoice record (all values as strings) and the handle that
''' reads and writes it. It is keyed by PartitionKey = UTC day "yyyy-MM-dd" and RowKey = full UTC
''' timestamp followed by the UUID. The shared methods turn paging tokens into text and back.
''' </summary>
Public Class UUIDS
    Inherits TableEntity

    ''' <summary>
    ''' Set only by the two parameterized constructors; obtenerUUIDSCompleto, obtenerUUIDS and
    ''' obtenerCancelaciones build their clients from it, so they need an instance created through
    ''' one of those constructors.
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
    ''' A public field rather than a property, used by obtenerFactura to report whether the lookup
    ''' found a row.
    ''' </summary>
    Public Mensaje As String

    Public ContinuationTockenString As String = ""
    ''' <summary>
    ''' Used by insertar, update and obtenerFactura as built by the constructor; insertOrUpdate,
    ''' obtenerUUIDSCompleto and obtenerUUIDS reassign it to the same "UUIDS" table before use.
    ''' </summary>
    Private Table As CloudTable
    Dim tableClient As CloudTableClient
    ''' <summary>
    ''' Builds a new record stamped with the current UTC time. The format
    ''' "yyyy-MM-ddTHH:mm:ss.fffffffZ" yields 10 + 1 + 8 + 1 + 7 + 1 = 28 characters. The UUID is
    ''' appended directly after them, so rows within one day's partition sort by creation time. Two
    ''' records with the same UUID created at different ticks get different keys.
    ''' </summary>
    Sub New(ByVal UUID As String, ByVal RFC As String, ByVal correo As String, ByVal folio As String, ByVal serie As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal fechaTimbrado As String, ByVal PAC As String, ByVal estado As String, ByVal Total As String, ByVal Moneda As String, ByVal TipoDeCambio As String, ByVal tipo As String)
        Dim ahora As DateTime = DateTime.UtcNow
        Me.PartitionKey = ahora.ToString("yyyy-MM-dd")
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

        Dim connectionstring As String
        ' Which storage account is used depends on the RFC passed in; CloudStorageAccount.Parse
        ' throws if the returned text is not a valid connection string.
        connectionstring = gf.keyString(RFC, "3284388892433223434", "zaldatra")
        storageAccount = CloudStorageAccount.Parse(connectionstring)
        tableClient = storageAccount.CreateCloudTableClient()

        Table = tableClient.GetTableReference("UUIDS")
        ' CreateIfNotExists is a call to the service on every construction, so even building an
        ' entity requires the storage account to be reachable.
        Table.CreateIfNotExists()
    End Sub
    ''' <summary>
    ''' Rebuilds a record from an existing timestamp instead of the clock. MyTimeStamp must be at
    ''' least 10 characters or Substring throws, and its first 10 become the partition. Passing the
    ''' same 28-character timestamp and UUID the first constructor used reproduces its keys, which
    ''' is what lets obtenerFactura and insertOrUpdate find that row.
    ''' </summary>
    Sub New(ByVal MyTimeStamp As String, ByVal UUID As String, ByVal RFC As String, ByVal correo As String, ByVal folio As String, ByVal serie As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal fechaTimbrado As String, ByVal PAC As String, ByVal estado As String, ByVal Total As String, ByVal Moneda As String, ByVal TipoDeCambio As String, ByVal tipo As String)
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

        Dim connectionstring As String
        connectionstring = gf.keyString(RFC, "3284388892433223434", "zaldatra")
        storageAccount = CloudStorageAccount.Parse(connectionstring)
        tableClient = storageAccount.CreateCloudTableClient()

        ' A second client from the same account; Table comes from this one, while insertOrUpdate
        ' later uses the tableClient field set just above.
        Dim clienteTabla As CloudTableClient = storageAccount.CreateCloudTableClient()
        Table = clienteTabla.GetTableReference("UUIDS")
        Table.CreateIfNotExists()
    End Sub

    ''' <summary>
    ''' The table library needs a parameterless constructor to create entities from Retrieve(Of
    ''' UUIDS) and query results. Instances made this way have no storage account or table, so their
    ''' data methods cannot be called.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Insert adds a new row only; if a row with the same PartitionKey and RowKey exists, the
    ''' service rejects it and Execute throws a StorageException.
    ''' </summary>
    Sub insertar()
        Dim insert As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insert)
    End Sub
    Sub update()
        ' An ETag of "*" makes the Replace unconditional, overwriting whatever version is stored;
        ' the row must still exist or the service rejects the call.
        Me.ETag = "*"
        Dim update As TableOperation = TableOperation.Replace(Me)
        Table.Execute(update)
    End Sub

    ''' <summary>
    ''' Reads the row by its keys first and then chooses the operation. A found row is replaced
    ''' entirely with this instance's values; otherwise a new row is inserted. That costs two calls
    ''' to the service.
    ''' </summary>
    Sub insertOrUpdate()
        'Create a retrieve operation that takes a transaction entity.
        Table = tableClient.GetTableReference("UUIDS")
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of UUIDS)(Me.PartitionKey, Me.RowKey)

        ' Execute the operation.
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
        If retrievedResult.Result IsNot Nothing Then
            Me.update()

        Else
            Me.insertar()
        End If
    End Sub

    ''' <summary>
    ''' Fills this instance from the stored row with the same keys. Only Correo, Folio, Serie,
    ''' rfcReceptor, NombreReceptor, fechaTimbrado, Estado and tipo are copied. rfc, PAC, Total,
    ''' Moneda and tipoDeCambio keep whatever the constructor set. Mensaje is set to "Ok." or to the
    ''' not-found text instead of throwing.
    ''' </summary>
    Sub obtenerFactura()
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of UUIDS)(Me.PartitionKey, Me.RowKey)

        ' Execute the operation.
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
        If retrievedResult.Result IsNot Nothing Then
            Me.Correo = CType(retrievedResult.Result, UUIDS).Correo
            Me.Folio = CType(retrievedResult.Result, UUIDS).Folio
            Me.Serie = CType(retrievedResult.Result, UUIDS).Serie
            Me.rfcReceptor = CType(retrievedResult.Result, UUIDS).rfcReceptor
            Me.NombreReceptor = CType(retrievedResult.Result, UUIDS).NombreReceptor
            Me.fechaTimbrado = CType(retrievedResult.Result, UUIDS).fechaTimbrado
            Me.Estado = CType(retrievedResult.Result, UUIDS).Estado
            Me.tipo = CType(retrievedResult.Result, UUIDS).tipo
            Me.Mensaje = "Ok."
        Else
            Me.Mensaje = "No se encontro factura"
        End If
    End Sub

    ''' <summary>
    ''' Reads one segment from the local development storage account rather than the RFC's account.
    ''' If the service says more segments remain, it returns Nothing instead of a partial list.
    ''' Otherwise it writes one factura element per row, with SecurityElement.Escape replacing the
    ''' five XML-special characters in each value.
    ''' </summary>
    Private Function obtenerTodasLasUUIDS() As String
        Dim itemsUUIDS As New List(Of UUIDS)
        Dim Account As CloudStorageAccount = CloudStorageAccount.DevelopmentStorageAccount
        Dim ClientVTableClient As CloudTableClient = Account.CreateCloudTableClient
        Dim tblUUIDS As CloudTable = ClientVTableClient.GetTableReference("UUIDS")

        Dim Continuationiniciotoken As TableContinuationToken = Nothing
        Dim sResultadoInicio As TableQuerySegment(Of UUIDS)

        sResultadoInicio = tblUUIDS.ExecuteQuerySegmented(Of UUIDS)(New TableQuery(Of UUIDS)(), Continuationiniciotoken, Nothing, Nothing)
        Continuationiniciotoken = sResultadoInicio.ContinuationToken
        If Continuationiniciotoken IsNot Nothing Then
            Return Nothing
        End If
        Dim resultado As String = ""
        'obtenemos nuestras facturas.        
        For Each Entidad In sResultadoInicio.Results
            resultado += "<factura"
            resultado += " PartitionKey='" & System.Security.SecurityElement.Escape(Entidad.PartitionKey) & "'"
            resultado += " RowKey='" & System.Security.SecurityElement.Escape(Entidad.RowKey) & "'"
            resultado += " Timestamp='" & Entidad.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            resultado += " Correo='" & System.Security.SecurityElement.Escape(Entidad.Correo) & "'"
            resultado += " serie='" & System.Security.SecurityElement.Escape(Entidad.Serie) & "'"
            resultado += " folio='" & System.Security.SecurityElement.Escape(Entidad.Folio) & "'"
            resultado += " rfcReceptor='" & System.Security.SecurityElement.Escape(Entidad.rfcReceptor) & "'"
            resultado += " nombreReceptor='" & System.Security.SecurityElement.Escape(Entidad.NombreReceptor) & "'"
            resultado += " fechaTimbrado='" & System.Security.SecurityElement.Escape(Entidad.fechaTimbrado) & "'"
            resultado += " PAC='" & System.Security.SecurityElement.Escape(Entidad.PAC) & "'"
            resultado += " tipo='" & System.Security.SecurityElement.Escape(Entidad.tipo) & "'"
            resultado += " />" & vbCrLf

        Next
        resultado += "</UUIDS>" & vbCrLf

        Return resultado
    End Function
    ''' <summary>
    ''' Returns one page of full records as XML text. filtro is a table-service filter expression;
    ''' an empty or Nothing filter queries every row. ContinuationString is the tocken value from a
    ''' previous call's output, or blank for the first page. For example, a first call with "" reads
    ''' from the start. If rows remain, the tocken attribute carries a base64 token, and passing it
    ''' back resumes after the last returned row.
    ''' </summary>
    Public Function obtenerUUIDSCompleto(ByVal filtro As String, ByVal ContinuationString As String) As String
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("UUIDS")
        ' Built before the emptiness check but used only when filtro has text.
        Dim query As TableQuery(Of UUIDS) = New TableQuery(Of UUIDS)().Where(filtro)
        Dim skip As Integer = 0
        Dim resultado As String = ""

        Dim Continuationtoken As TableContinuationToken = Nothing
        ' In Visual Basic, Nothing compares equal to "", so a Nothing argument also starts from
        ' the first page.
        If ContinuationString <> "" Then
            Continuationtoken = DeserializeToken(ContinuationString)
        End If
        Dim sResultadoTotal As TableQuerySegment(Of UUIDS)

        If String.IsNullOrEmpty(filtro) Then
            sResultadoTotal = Table.ExecuteQuerySegmented(Of UUIDS)(New TableQuery(Of UUIDS)(), Continuationtoken, Nothing, Nothing)
        Else
            sResultadoTotal = Table.ExecuteQuerySegmented(query, Continuationtoken, Nothing, Nothing)
        End If
        Continuationtoken = sResultadoTotal.ContinuationToken

        resultado += "<UUIDS>" & vbCrLf
        'obtenemos nuestras facturas.        
        For Each Entidad In sResultadoTotal.Results
            resultado += "<factura"
            ' Escapes by hand, with & replaced first so the entities added by the later
            ' replacements are not escaped again: "A&B<C" becomes "A&amp;B&lt;C". If(…, "") turns
            ' a missing value into an empty attribute instead of a null-reference error.
            resultado += " PartitionKey='" & If(Entidad.PartitionKey, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            resultado += " RowKey='" & System.Security.SecurityElement.Escape(Entidad.RowKey) & "'"
            resultado += " rfc='" & If(Entidad.rfc, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            ' Timestamp is the value the table service assigned when the row was last written, not
            ' the time encoded in RowKey.
            resultado += " Timestamp='" & Entidad.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            resultado += " Correo='" & If(Entidad.Correo, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            resultado += " serie='" & If(Entidad.Serie, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            resultado += " folio='" & If(Entidad.Folio, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            resultado += " rfcReceptor='" & If(Entidad.rfcReceptor, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            resultado += " nombreReceptor='" & If(Entidad.NombreReceptor, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            resultado += " fechaTimbrado='" & If(Entidad.fechaTimbrado, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            resultado += " estado='" & If(Entidad.Estado, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            resultado += " total='" & If(Entidad.Total, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            resultado += " tipoDeCambio='" & If(Entidad.tipoDeCambio, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            resultado += " moneda='" & If(Entidad.Moneda, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            resultado += " PAC='" & If(Entidad.PAC, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            resultado += " tipo='" & If(Entidad.tipo, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"
            resultado += " />" & vbCrLf

        Next
        ' The token text sits inside the tocken attribute between line breaks.
        ' Convert.FromBase64String skips white space, so those breaks do not stop DeserializeToken
        ' from decoding the value. When there is no token, the value holds only white space, which
        ' DeserializeToken maps back to Nothing (start over).
        resultado += "<ContinuationString tocken='" & vbCrLf
        If Continuationtoken IsNot Nothing Then
            ' The token is written as XML, then encoded as base64 of its UTF-8 bytes, so it
            ' contains no quotes or angle brackets that would break the single-quoted attribute;
            ' DeserializeToken undoes both steps in reverse order.
            Dim tok As String = SerializeToken(Continuationtoken)
            Dim tokBytes As Byte() = System.Text.UTF8Encoding.UTF8.GetBytes(tok)
            resultado += Convert.ToBase64String(tokBytes)
        End If
        resultado += "'>" & vbCrLf
        resultado += "</ContinuationString>" & vbCrLf
        resultado += "</UUIDS>" & vbCrLf

        Return resultado
    End Function

    ''' <summary>
    ''' Same paging and filter rules as obtenerUUIDSCompleto, but each factura element carries only
    ''' PartitionKey, RowKey and Timestamp, giving a lighter listing of keys.
    ''' </summary>
    Public Function obtenerUUIDS(ByVal filtro As String, ByVal ContinuationString As String) As String
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("UUIDS")
        Dim query As TableQuery(Of UUIDS) = New TableQuery(Of UUIDS)().Where(filtro)
        Dim skip As Integer = 0
        Dim resultado As String = ""
        resultado += "<UUIDS>" & vbCrLf
        Dim Continuationtoken As TableContinuationToken = Nothing
        If ContinuationString <> "" Then
            Continuationtoken = DeserializeToken(ContinuationString)
        End If
        Dim sResultadoTotal As TableQuerySegment(Of UUIDS)

        If String.IsNullOrEmpty(filtro) Then
            sResultadoTotal = Table.ExecuteQuerySegmented(Of UUIDS)(New TableQuery(Of UUIDS)(), Continuationtoken, Nothing, Nothing)
        Else
            sResultadoTotal = Table.ExecuteQuerySegmented(query, Continuationtoken, Nothing, Nothing)
        End If
        Continuationtoken = sResultadoTotal.ContinuationToken

        'obtenemos nuestras facturas.        
        For Each Entidad In sResultadoTotal.Results
            resultado += "<factura"

            resultado += " PartitionKey='" & System.Security.SecurityElement.Escape(Entidad.PartitionKey) & "'"
            resultado += " RowKey='" & System.Security.SecurityElement.Escape(Entidad.RowKey) & "'"
            resultado += " Timestamp='" & Entidad.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            resultado += " />" & vbCrLf

        Next
        resultado += "<ContinuationString tocken='" & vbCrLf
        If Continuationtoken IsNot Nothing Then
            Dim tok As String = SerializeToken(Continuationtoken)
            Dim tokBytes As Byte() = System.Text.UTF8Encoding.UTF8.GetBytes(tok)
            resultado += Convert.ToBase64String(tokBytes)
        End If
        resultado += "'>" & vbCrLf
        resultado += "</ContinuationString>" & vbCrLf
        resultado += "</UUIDS>" & vbCrLf

        Return resultado
    End Function

    ''' <summary>
    ''' Pages through the "Cancelaciones" table instead. The local Table shadows the field, so the
    ''' entity's own table reference is left unchanged. Rows are read as UUIDS entities, but only
    ''' keys and Timestamp are emitted, and filtro is passed to the query whether or not it is
    ''' empty.
    ''' </summary>
    Public Function obtenerCancelaciones(ByVal filtro As String, ByVal ContinuationString As String) As String
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Dim Table As CloudTable = tableClient.GetTableReference("Cancelaciones")
        Dim query As TableQuery(Of UUIDS) = New TableQuery(Of UUIDS)().Where(filtro)
        Dim skip As Integer = 0
        Dim resultado As String = ""
        resultado += "<cancelaciones>" & vbCrLf
        Dim Continuationtoken As TableContinuationToken = New TableContinuationToken
        If ContinuationString <> "" Then
            Continuationtoken = DeserializeToken(ContinuationString)
        End If
        Dim sResultadoTotal As TableQuerySegment(Of UUIDS)



        sResultadoTotal = Table.ExecuteQuerySegmented(query, Continuationtoken, Nothing, Nothing)
        Continuationtoken = sResultadoTotal.ContinuationToken

        'obtenemos nuestras facturas.        
        For Each Entidad In sResultadoTotal.Results
            resultado += "<cancelacion"

            resultado += " PartitionKey='" & System.Security.SecurityElement.Escape(Entidad.PartitionKey) & "'"
            resultado += " RowKey='" & System.Security.SecurityElement.Escape(Entidad.RowKey) & "'"
            resultado += " Timestamp='" & Entidad.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            resultado += " />" & vbCrLf

        Next
        resultado += "<ContinuationString tocken='" & vbCrLf
        If Continuationtoken IsNot Nothing Then
            Dim tok As String = SerializeToken(Continuationtoken)
            Dim tokBytes As Byte() = System.Text.UTF8Encoding.UTF8.GetBytes(tok)
            resultado += Convert.ToBase64String(tokBytes)
        End If
        resultado += "'>" & vbCrLf
        resultado += "</ContinuationString>" & vbCrLf
        resultado += "</cancelaciones>" & vbCrLf

        Return resultado
    End Function

    ''' <summary>
    ''' Returns Nothing for a Nothing token. The inner Using must end before serializer.ToString()
    ''' is read, because disposing the XmlWriter is what flushes its buffered output into the
    ''' StringWriter.
    ''' </summary>
    Public Shared Function SerializeToken(ByVal token As TableContinuationToken) As String
        Dim serializedToken As String = Nothing
        If token IsNot Nothing Then
            Using serializer As New StringWriter()
                Using xmlWriter = System.Xml.XmlWriter.Create(serializer)
                    token.WriteXml(xmlWriter)
                End Using
                serializedToken = serializer.ToString()
            End Using
        End If
        Return serializedToken
    End Function
    ''' <summary>
    ''' Expects the base64 form produced by the obtener methods; blank or white-space input yields
    ''' Nothing, meaning the query starts from the beginning. Text that is not valid base64 makes
    ''' Convert.FromBase64String throw a FormatException.
    ''' </summary>
    Public Shared Function DeserializeToken(ByVal token As String) As TableContinuationToken
        Dim deserializedToken As TableContinuationToken = Nothing
        If Not String.IsNullOrWhiteSpace(token) Then
            Using serializer As New StringReader(System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(token)))
                deserializedToken = New TableContinuationToken()
                Using xmlReader = System.Xml.XmlReader.Create(serializer)
                    deserializedToken.ReadXml(xmlReader)
                End Using
            End Using
        End If
        Return deserializedToken
    End Function
End Class
