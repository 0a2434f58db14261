Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Auth
Imports Microsoft.WindowsAzure.Storage.Table
Imports System.Xml
Imports System.IO

''' <summary>
''' Maps one invoice record to a row of the Azure table "facturasporfecha", with the RFC as
''' partition key and the UUID as row key, and wraps the reads and writes on that row. The
''' two-argument constructor builds the storage account, client and table that the instance methods
''' use; an instance made with the empty constructor only serves as a row the table library fills
''' from query results. Single rows are written with insertar, update or insertOrUpdate and read
''' back into the same instance with obtenerFactura. The listing methods run one query segment and
''' render it as XML text. They return the next continuation token as base64 of the token's own XML,
''' and DeserializeToken turns that text back into a token on the next call.
''' </summary>
Public Class Facturasporfecha
    Inherits TableEntity
    ''' <summary>
    ''' Set only by the two-argument constructor; the listing methods and insertOrUpdate read it.
    ''' These private fields are not properties, so the table library does not store them as
    ''' columns.
    ''' </summary>
    Private storageAccount As CloudStorageAccount
    Private Table As CloudTable
    Private tableClient As CloudTableClient
    ''' <summary>
    ''' Every stored column is a String property, amounts and dates included, so nothing here parses
    ''' or checks their format.
    ''' </summary>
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
    ''' <summary>
    ''' Public fields, unlike properties, are not written to the table. Mensaje reports the outcome
    ''' of obtenerFactura.
    ''' </summary>
    Public Mensaje As String

    ''' <summary>
    ''' Paging state for the single-argument obtenerFacturas: Nothing means start from the first
    ''' row, or that the last call reached the end.
    ''' </summary>
    Public ContinuationTockenString As String = ""
    Public ContinuationTocken As TableContinuationToken = Nothing

    ''' <summary>
    ''' Sets the keys first, so insertar, update and the retrieves all address the row for this RFC
    ''' and UUID.
    ''' </summary>
    Public Sub New(ByVal RFC As String, ByVal UUID As String)
        Me.PartitionKey = RFC
        Me.RowKey = UUID

        ' The connection string comes from gf.keyString, called with the RFC and two fixed
        ' arguments. CloudStorageAccount.Parse throws if the result is not a valid connection
        ' string.
        Dim connectionString As String = gf.keyString(RFC, "3284388892433223434", "zaldatra")


        storageAccount = CloudStorageAccount.Parse(connectionString)
        tableClient = storageAccount.CreateCloudTableClient()

        Table = tableClient.GetTableReference("facturasporfecha")

        ' Costs a service round trip on every construction, but it guarantees that the later
        ' Execute calls find the table.
        Table.CreateIfNotExists()

    End Sub

    ''' <summary>
    ''' Needed by the table library, which requires a parameterless constructor to build entities
    ''' for Retrieve and queries. Instances made this way have no table, so their instance methods
    ''' cannot reach storage.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Insert fails with a StorageException when a row with the same PartitionKey and RowKey
    ''' already exists.
    ''' </summary>
    Public Sub insertar()
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub
    Public Sub update()
        ' An ETag of "*" makes Replace overwrite the stored row whatever its version. Replace
        ' still fails if no row exists with these keys.
        Me.ETag = "*"
        ' Replace swaps the whole entity, so a property left Nothing here clears that column in
        ' storage.
        Dim replaceOperation As Microsoft.WindowsAzure.Storage.Table.TableOperation = TableOperation.Replace(Me)
        Me.Table.Execute(replaceOperation)
    End Sub
    ''' <summary>
    ''' Reads the row first and picks Replace when it exists and Insert when it doesn't. This takes
    ''' two round trips instead of one.
    ''' </summary>
    Public Sub insertOrUpdate()
        Table = tableClient.GetTableReference("facturasporfecha")
        Dim retrieveOperationFechas As Microsoft.WindowsAzure.Storage.Table.TableOperation = TableOperation.Retrieve(Of Facturasporfecha)(Me.PartitionKey, Me.RowKey)
        Dim retrivedResultFechas As Microsoft.WindowsAzure.Storage.Table.TableResult = Table.Execute(retrieveOperationFechas)

        ' Result is Nothing when no row has these keys, so that case goes to insertar.
        If retrivedResultFechas.Result IsNot Nothing Then
            update()

        Else

            insertar()
        End If
    End Sub
    ''' <summary>
    ''' Copies the stored columns into this instance in place and leaves its keys unchanged.
    ''' rfcEmisor and NombreEmisor are not copied, so they keep the values this instance already
    ''' held.
    ''' </summary>
    Public Sub obtenerFactura()
        Dim retrieveOperation As Microsoft.WindowsAzure.Storage.Table.TableOperation = TableOperation.Retrieve(Of Facturasporfecha)(Me.PartitionKey, Me.RowKey)
        Dim retrivedResult As Microsoft.WindowsAzure.Storage.Table.TableResult = Table.Execute(retrieveOperation)
        If retrivedResult.Result IsNot Nothing Then
            Me.Correo = DirectCast(retrivedResult.Result, Facturasporfecha).Correo
            Me.Folio = DirectCast(retrivedResult.Result, Facturasporfecha).Folio
            Me.Serie = DirectCast(retrivedResult.Result, Facturasporfecha).Serie
            Me.rfcReceptor = DirectCast(retrivedResult.Result, Facturasporfecha).rfcReceptor
            Me.NombreReceptor = DirectCast(retrivedResult.Result, Facturasporfecha).NombreReceptor
            Me.fechaTimbrado = DirectCast(retrivedResult.Result, Facturasporfecha).fechaTimbrado
            Me.Estado = DirectCast(retrivedResult.Result, Facturasporfecha).Estado
            Me.tipo = DirectCast(retrivedResult.Result, Facturasporfecha).tipo
            Me.correoenviado = DirectCast(retrivedResult.Result, Facturasporfecha).correoenviado

            Me.fechaFactura = DirectCast(retrivedResult.Result, Facturasporfecha).fechaFactura
            Me.PAC = DirectCast(retrivedResult.Result, Facturasporfecha).PAC
            Me.importe = DirectCast(retrivedResult.Result, Facturasporfecha).importe
            Me.impuesto = DirectCast(retrivedResult.Result, Facturasporfecha).impuesto
            Me.total = DirectCast(retrivedResult.Result, Facturasporfecha).total
            Me.moneda = DirectCast(retrivedResult.Result, Facturasporfecha).moneda
            Me.tipoDeCambio = DirectCast(retrivedResult.Result, Facturasporfecha).tipoDeCambio
            ' Callers check Mensaje rather than an exception or a return value to tell whether the
            ' row was found.
            Mensaje = "Ok."

        Else
            Mensaje = "No se encontro factura"
        End If
    End Sub
    ''' <summary>
    ''' Queries the development storage account, not the account built in the constructor. It reads
    ''' a single segment and returns Nothing whenever the service reports more segments, so it
    ''' yields XML only when the whole table fits in one segment.
    ''' </summary>
    Private Function obtenerTodasLasFacturas() As String
        Dim facturas As List(Of Facturasporfecha) = New List(Of Facturasporfecha)()

        Dim storageAccount As CloudStorageAccount = CloudStorageAccount.DevelopmentStorageAccount
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Dim table As CloudTable = tableClient.GetTableReference("facturasporfecha")
        Dim continuationToken As TableContinuationToken = Nothing
        Dim results As TableQuerySegment(Of Facturasporfecha) = table.ExecuteQuerySegmented(Of Facturasporfecha)(New TableQuery(Of Facturasporfecha)(), continuationToken)
        continuationToken = results.ContinuationToken
        If continuationToken IsNot Nothing Then

            Return Nothing
        Else
            Dim xmlfact As String = ""


            For Each f1 As Facturasporfecha In results.Results
                xmlfact &= "<factura"
                ' SecurityElement.Escape turns & < > " ' into entities. A Nothing property
                ' concatenates as an empty string.
                xmlfact &= " PartitionKey='" & System.Security.SecurityElement.Escape(f1.PartitionKey) & "'"
                xmlfact &= " RowKey='" & System.Security.SecurityElement.Escape(f1.RowKey) & "'"
                xmlfact &= " Timestamp='" & f1.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
                xmlfact &= " Correo='" & System.Security.SecurityElement.Escape(f1.Correo) & "'"
                xmlfact &= " serie='" & System.Security.SecurityElement.Escape(f1.Serie) & "'"
                xmlfact &= " folio='" & System.Security.SecurityElement.Escape(f1.Folio) & "'"
                xmlfact &= " rfcReceptor='" & System.Security.SecurityElement.Escape(f1.rfcReceptor) & "'"
                xmlfact &= " nombreReceptor='" & System.Security.SecurityElement.Escape(f1.NombreReceptor) & "'"
                xmlfact &= " fechaTimbrado='" & System.Security.SecurityElement.Escape(f1.fechaTimbrado) & "'"
                xmlfact &= " PAC='" & System.Security.SecurityElement.Escape(f1.PAC) & "'"
                xmlfact &= " tipo='" & System.Security.SecurityElement.Escape(f1.tipo) & "'"
                xmlfact &= " />" & vbCrLf
            Next
            xmlfact &= "</facturas>" & vbCrLf


            Return xmlfact

        End If

    End Function


    ''' <summary>
    ''' Returns one page of invoices, with the main listing columns, as a facturas XML document.
    ''' Pass the tocken attribute of the previous call's ContinuationString to get the next page.
    ''' </summary>
    Function obtenerFacturasCompleto(ByVal filtro As String, ContinuationString As String) As String


        Dim tableClient = storageAccount.CreateCloudTableClient
        Table = tableClient.GetTableReference("facturasporfecha")
        ' Built with the raw filter text even when it is empty. In that case the branch below runs
        ' a new unfiltered query instead, so an empty filter lists every partition.
        Dim query = New TableQuery(Of Facturasporfecha)().Where(filtro)
        Dim x As Integer = 0

        Dim xmlfact As String = ""

        xmlfact &= "<facturas>" & vbCrLf

        Dim continuationToken As TableContinuationToken = Nothing
        ' An empty string starts from the first row. Any other value must be the base64 text this
        ' class produced, or DeserializeToken throws.
        If ContinuationString <> "" Then
            continuationToken = DeserializeToken(ContinuationString)
        End If
        Dim results As TableQuerySegment(Of Facturasporfecha)

        If String.IsNullOrEmpty(filtro) Then
            results = Table.ExecuteQuerySegmented(Of Facturasporfecha)(New TableQuery(Of Facturasporfecha)(), continuationToken)

        Else
            results = Table.ExecuteQuerySegmented(Of Facturasporfecha)(query, continuationToken)

        End If

        ' Replaced by the service's token for the next page, or Nothing when this segment is the
        ' last.
        continuationToken = results.ContinuationToken

        For Each f1 As Facturasporfecha In results.Results
            xmlfact &= "<factura"
            ' Escapes by hand, with "&" replaced first so the entities added later are not escaped
            ' twice. For example, "A&B<" becomes "A&amp;B&lt;", whereas replacing "<" first would
            ' yield "A&amp;B&amp;lt;".
            xmlfact &= " PartitionKey='" & (If(f1.PartitionKey, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;")) & "'"
            xmlfact &= " RowKey='" & System.Security.SecurityElement.Escape(f1.RowKey) & "'"
            ' The format writes a literal Z and drops the offset, so the printed time is in
            ' whatever offset Timestamp carries.
            xmlfact &= " Timestamp='" & f1.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            xmlfact &= " Correo='" & (If(f1.Correo, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;")) & "'"
            xmlfact &= " serie='" & (If(f1.Serie, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;")) & "'"
            xmlfact &= " folio='" & System.Security.SecurityElement.Escape(f1.Folio) & "'"
            xmlfact &= " rfcReceptor='" & (If(f1.rfcReceptor, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;")) & "'"
            xmlfact &= " nombreReceptor='" & (If(f1.NombreReceptor, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;")) & "'"
            xmlfact &= " fechaTimbrado='" & (If(f1.fechaTimbrado, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;")) & "'"
            xmlfact &= " PAC='" & System.Security.SecurityElement.Escape(f1.PAC) & "'"
            xmlfact &= " tipo='" & System.Security.SecurityElement.Escape(f1.tipo) & "'"
            xmlfact &= " />" & vbCrLf
        Next
        ' The line break lands inside the attribute value, ahead of the token.
        ' Convert.FromBase64String ignores white space, so the value can still be passed back as
        ' it is.
        xmlfact &= "<ContinuationString tocken='" & vbCrLf
        If continuationToken IsNot Nothing Then

            ' The token's XML is base64-encoded so that its markup fits inside a quoted attribute
            ' without escaping; DeserializeToken reverses both steps.
            Dim strToken As String = SerializeToken(continuationToken)

            Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(strToken)

            xmlfact &= Convert.ToBase64String(bytes)

        End If

        xmlfact &= "'>" & vbCrLf
        xmlfact &= "</ContinuationString>" & vbCrLf
        xmlfact &= "</facturas>" & vbCrLf


        Return xmlfact

    End Function
    ''' <summary>
    ''' Same paging and filter handling as obtenerFacturasCompleto, but each factura carries only
    ''' the keys and the Timestamp. The values are escaped with SecurityElement.Escape.
    ''' </summary>
    Function obtenerFacturas(ByVal filtro As String, ContinuationString As String) As String


        Dim tableClient = storageAccount.CreateCloudTableClient
        Table = tableClient.GetTableReference("facturasporfecha")
        Dim query = New TableQuery(Of Facturasporfecha)().Where(filtro)
        Dim x As Integer = 0

        Dim xmlfact As String = ""

        xmlfact &= "<facturas>" & vbCrLf

        Dim continuationToken As TableContinuationToken = Nothing
        If ContinuationString <> "" Then
            continuationToken = DeserializeToken(ContinuationString)
        End If
        Dim results As TableQuerySegment(Of Facturasporfecha)

        If String.IsNullOrEmpty(filtro) Then
            results = Table.ExecuteQuerySegmented(Of Facturasporfecha)(New TableQuery(Of Facturasporfecha)(), continuationToken)

        Else
            results = Table.ExecuteQuerySegmented(Of Facturasporfecha)(query, continuationToken)

        End If

        continuationToken = results.ContinuationToken

        For Each f1 As Facturasporfecha In results.Results
            xmlfact &= "<factura"
            xmlfact &= " PartitionKey='" & System.Security.SecurityElement.Escape(f1.PartitionKey) & "'"
            xmlfact &= " RowKey='" & System.Security.SecurityElement.Escape(f1.RowKey) & "'"
            xmlfact &= " Timestamp='" & f1.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            xmlfact &= " />" & vbCrLf
        Next
        xmlfact &= "<ContinuationString tocken='" & vbCrLf
        If continuationToken IsNot Nothing Then

            Dim strToken As String = SerializeToken(continuationToken)

            Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(strToken)

            xmlfact &= Convert.ToBase64String(bytes)

        End If

        xmlfact &= "'>" & vbCrLf
        xmlfact &= "</ContinuationString>" & vbCrLf
        xmlfact &= "</facturas>" & vbCrLf


        Return xmlfact

    End Function

    ''' <summary>
    ''' Pages through the table "CancelacionesNew", mapping its rows onto this type. Only keys and
    ''' Timestamp are emitted, inside a cancelaciones element.
    ''' </summary>
    Function obtenerCancelaciones(ByVal filtro As String, ContinuationString As String) As String

        Dim tableClient = storageAccount.CreateCloudTableClient
        ' A local variable shadows the Table field here, so this method leaves the table used by
        ' the other methods unchanged.
        Dim Table As CloudTable = tableClient.GetTableReference("CancelacionesNew")
        Dim query = New TableQuery(Of Facturasporfecha)().Where(filtro)
        Dim x As Integer = 0

        Dim xmlfact As String = ""

        xmlfact &= "<cancelaciones>" & vbCrLf

        Dim continuationToken As New TableContinuationToken
        If ContinuationString <> "" Then
            continuationToken = DeserializeToken(ContinuationString)
        End If

        ' The query always carries the filter text; unlike the invoice listings, there is no
        ' separate unfiltered branch here.
        Dim results As TableQuerySegment(Of Facturasporfecha) = Table.ExecuteQuerySegmented(Of Facturasporfecha)(query, continuationToken)

        continuationToken = results.ContinuationToken

        For Each f1 As Facturasporfecha In results.Results
            xmlfact &= "<cancelacion"
            xmlfact &= " PartitionKey='" & System.Security.SecurityElement.Escape(f1.PartitionKey) & "'"
            xmlfact &= " RowKey='" & System.Security.SecurityElement.Escape(f1.RowKey) & "'"
            xmlfact &= " Timestamp='" & f1.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            xmlfact &= " />" & vbCrLf
        Next
        xmlfact &= "<ContinuationString tocken='" & vbCrLf
        If continuationToken IsNot Nothing Then

            Dim strToken As String = SerializeToken(continuationToken)

            Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(strToken)

            xmlfact &= Convert.ToBase64String(bytes)

        End If

        xmlfact &= "'>" & vbCrLf
        xmlfact &= "</ContinuationString>" & vbCrLf
        xmlfact &= "</cancelaciones>" & vbCrLf


        Return xmlfact

    End Function

    ''' <summary>
    ''' Returns Nothing for a Nothing token. The XmlWriter is closed before the StringWriter is
    ''' read, so all written output is present in the returned string.
    ''' </summary>
    Shared Function SerializeToken(token As TableContinuationToken) As String
        Dim strReturn As String = Nothing

        If (token IsNot Nothing) Then
            Using memStream As StringWriter = New StringWriter()
                Using xmlWriter As XmlWriter = XmlWriter.Create(memStream)
                    token.WriteXml(xmlWriter)
                End Using

                strReturn = memStream.ToString()
            End Using
        End If

        Return strReturn
    End Function

    ''' <summary>
    ''' Expects base64 of UTF-8 XML as written by SerializeToken and the listing methods. Null,
    ''' empty or white-space input yields Nothing, which restarts paging from the first row; text
    ''' that is not base64 makes Convert.FromBase64String throw.
    ''' </summary>
    Shared Function DeserializeToken(token As String) As TableContinuationToken
        Dim tokenReturn As TableContinuationToken = Nothing

        If Not String.IsNullOrWhiteSpace(token) Then
            Using memStream As StringReader = New StringReader(System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(token)))
                tokenReturn = New TableContinuationToken()
                Using xmlReader As XmlReader = XmlReader.Create(memStream)
                    tokenReturn.ReadXml(xmlReader)
                End Using
            End Using
        End If

        Return tokenReturn
    End Function

    ''' <summary>
    ''' Returns one segment as entity objects. It reads the ContinuationTocken field and then
    ''' overwrites it, so repeated calls walk forward page by page until the field comes back
    ''' Nothing; set it to Nothing to start over.
    ''' </summary>
    Public Function obtenerFacturas(ByVal filtro As String) As List(Of Facturasporfecha)


        Dim tableClient = storageAccount.CreateCloudTableClient
        Table = tableClient.GetTableReference("facturasporfecha")
        Dim query = New TableQuery(Of Facturasporfecha)().Where(filtro)
        Dim x As Integer = 0

        Dim xmlfact As String = ""


        Dim results As TableQuerySegment(Of Facturasporfecha) = Table.ExecuteQuerySegmented(Of Facturasporfecha)(query, ContinuationTocken)

        ContinuationTocken = results.ContinuationToken


        Return results.Results

    End Function

End Class
