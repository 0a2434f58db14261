Imports Newtonsoft.Json
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Xml
Imports System.Security.AccessControl
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.RetryPolicies
Imports Microsoft.WindowsAzure.Storage.Blob
Imports Microsoft.WindowsAzure.Storage.File
Imports Microsoft.WindowsAzure.Storage.Shared.Protocol
Imports Microsoft.WindowsAzure.Storage.Table


''' <summary>
''' A row of the "downloadclientes" table that also carries its own storage client, table reference
''' and continuation token, so one object serves both as the stored record and as the accessor that
''' writes and queries it.
''' </summary>
Public Class downloadClientes
    Inherits TableEntity
    ''' <summary>
    ''' As a public property it is written and read by the table storage serializer together with
    ''' the keys; it starts as an empty string rather than Nothing.
    ''' </summary>
    Public Property clientesRowKey As String = ""
    Dim storageAccount As CloudStorageAccount
    Public Mensaje As String
    ''' <summary>
    ''' Holds the position between calls to obtenerClientes: Nothing starts at the first page, and
    ''' after each call it holds where the next page begins, or Nothing once the last page was read.
    ''' </summary>
    Public ContinuationTocken As TableContinuationToken = Nothing
    Private Table As CloudTable
    Private tableClient As CloudTableClient
    ''' <summary>
    ''' When authorizedAccess returns false only Mensaje is set and the constructor returns before
    ''' the keys and Table are assigned, so insertar needs an instance built with authorized access.
    ''' </summary>
    Sub New(ByVal galviren As SolbeTra, ByVal GUID As String)
        storageAccount =
            CloudStorageAccount.Parse(My.MySettings.Default.ventas6)
        tableClient = storageAccount.CreateCloudTableClient()
        If Not galviren.authorizedAccess() Then
            Mensaje = "Error: You can not enter this application, you need to enter your cydaro credentials"
            Exit Sub
        End If
        PartitionKey = galviren.getAccount()
        ' The fixed-width UTC timestamp with seven fractional digits comes first, so string order
        ' of RowKeys matches creation order; this is what lets obtenerClientes select newer rows
        ' with "RowKey gt". The trimmed, upper-cased GUID after it keeps keys made in the same
        ' tick apart.
        RowKey = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & GUID.Trim.ToUpper

        Table = tableClient.GetTableReference("downloadclientes")
        ' Creating the table on demand lets the first insert on a new account succeed, at the cost
        ' of one extra service request per construction.
        Table.CreateIfNotExists()
    End Sub
    ''' <summary>
    ''' Parameterless constructor for the SDK, which builds instances when it reads rows back; it
    ''' sets up the client only, and Table stays unset until obtenerClientes assigns it.
    ''' </summary>
    Sub New()
        storageAccount =
            CloudStorageAccount.Parse(My.MySettings.Default.ventas6)
        tableClient = storageAccount.CreateCloudTableClient()
    End Sub
    Public Sub insertar()


        ' Insert does not overwrite: it throws if a row with the same PartitionKey and RowKey
        ' already exists.
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub
    Public Sub getItem()
        ' Uses the keys already on this instance; Table must have been set by the first
        ' constructor or by obtenerClientes.
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of downloadClientes)(PartitionKey, RowKey)
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
        ' A missing row gives a TableResult whose Result is Nothing rather than an exception, so
        ' absence is reported only through Mensaje.
        If Not (retrievedResult.Result Is Nothing) Then
            PartitionKey = CType(retrievedResult.Result, downloadClientes).PartitionKey
            RowKey = CType(retrievedResult.Result, downloadClientes).RowKey
            clientesRowKey = CType(retrievedResult.Result, downloadClientes).clientesRowKey
            Mensaje = "Ok."
        Else
            Mensaje = "No se encontro registro"
        End If
    End Sub
    ''' <summary>
    ''' Returns one page of this account's rows whose RowKey sorts after sTimeStamp. Because RowKeys
    ''' begin with the creation timestamp, passing the last timestamp or RowKey seen yields the
    ''' newer rows, and repeated calls on the same instance continue from ContinuationTocken.
    ''' </summary>
    Public Function obtenerClientes(ByVal galviren As SolbeTra, ByVal sTimeStamp As String) As List(Of downloadClientes)
        If Not galviren.authorizedAccess() Then
            Mensaje = "You do not have authorized access"
            Return Nothing
        End If
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient
        ' Doubling single quotes keeps sTimeStamp inside the OData string literal even when it
        ' contains a quote.
        Dim filter As String = "PartitionKey eq '" & galviren.getAccount & "' and RowKey gt '" & Replace(sTimeStamp, "'", "''") & "'"

        Console.WriteLine(filter)
        Dim query As TableQuery(Of downloadClientes) = New TableQuery(Of downloadClientes)().Where(filter)
        Table = tableClient.GetTableReference("downloadclientes")

        Dim veces As Integer = 0
        Dim bloqueQ As String = ""
        ' A segmented query returns at most one service page of up to 1000 entities, so a caller
        ' wanting every row must call again until ContinuationTocken comes back Nothing.
        Dim resQuery As TableQuerySegment(Of downloadClientes) = Table.ExecuteQuerySegmented(query, ContinuationTocken)
        ContinuationTocken = resQuery.ContinuationToken
        Return resQuery.Results
    End Function
End Class

''' <summary>
''' A row of the "cloudData" table keyed by account and a caller-chosen RowKey, storing the sData,
''' hasBlob and description strings; like downloadClientes it also carries the client and table it
''' uses.
''' </summary>
Public Class cloudData
    Inherits TableEntity
    Public Property sData As String = ""
    Public Property hasBlob As String = ""
    Public Property description As String = ""
    Dim storageAccount As CloudStorageAccount
    Public Mensaje As String
    Public ContinuationTocken As TableContinuationToken = Nothing
    Private Table As CloudTable
    Private tableClient As CloudTableClient
    ''' <summary>
    ''' Inside this constructor the name sData refers to the parameter, so it becomes RowKey while
    ''' the sData property stays empty.
    ''' </summary>
    Sub New(ByVal galviren As SolbeTra, ByVal sData As String)
        If Not galviren.authorizedAccess() Then
            Mensaje = "Unauthorized access"
            Exit Sub
        End If
        Dim sAzureKey As String = galviren.getAzure("<azure-key-passphrase>")
        Dim constring As String = gf.keyString(galviren.getAccount(), "3284388892433223434", "ventas6")
        storageAccount = CloudStorageAccount.Parse(constring)
        tableClient = storageAccount.CreateCloudTableClient()
        PartitionKey = galviren.getAccount()
        RowKey = sData
        Table = tableClient.GetTableReference("cloudData")
        Table.CreateIfNotExists()
    End Sub
    ''' <summary>
    ''' Parameterless constructor for the SDK when reading rows; it leaves storageAccount,
    ''' tableClient and Table unset, so insertar, update, delete, insertOrUpdate and the queries
    ''' need an instance from the other constructor.
    ''' </summary>
    Sub New()
    End Sub
    Public Sub insertar()
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub

    Public Sub update()
        ' An ETag of "*" makes Replace unconditional, overwriting whatever is stored without
        ' comparing versions; Replace still throws when the row does not exist.
        ETag = "*"
        Dim replaceOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(replaceOperation)
    End Sub
    Public Sub delete()
        ' Delete needs an ETag, and "*" removes the row whatever version is stored.
        ETag = "*"
        Table = tableClient.GetTableReference("cloudData")
        Dim deleteOperation As TableOperation = TableOperation.Delete(Me)
        Table.Execute(deleteOperation)
    End Sub
    ''' <summary>
    ''' One retrieve decides between Replace and Insert; because the check and the write are
    ''' separate requests, a row created by another writer in between makes insertar throw.
    ''' </summary>
    Public Sub insertOrUpdate()
        Table = tableClient.GetTableReference("cloudData")
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of cloudData)(Me.PartitionKey, Me.RowKey)
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
        If retrievedResult.Result IsNot Nothing Then
            update()
        Else
            insertar()
        End If
    End Sub

    ''' <summary>
    ''' Copies the stored sData, hasBlob and description onto this instance; the keys it looked up
    ''' with are left as they were.
    ''' </summary>
    Public Sub getItem()
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of cloudData)(PartitionKey, RowKey)
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
        If Not (retrievedResult.Result Is Nothing) Then
            sData = CType(retrievedResult.Result, cloudData).sData
            hasBlob = CType(retrievedResult.Result, cloudData).hasBlob
            description = CType(retrievedResult.Result, cloudData).description
            Mensaje = "Ok."
        Else
            Mensaje = "No se encontro registro"
        End If
    End Sub
    ''' <summary>
    ''' Returns one page of RowKeys in the half-open range from start to end after both bounds are
    ''' trimmed and lower-cased. For example "Inv" and "inw " become "inv" and "inw", matching "inv"
    ''' and "invoice" but not "inw" itself, nor RowKeys written with capital letters.
    ''' </summary>
    Public Function getItems(ByVal galviren As SolbeTra, ByVal sFiltroInicio As String, ByVal sFiltroEnd As String) As List(Of cloudData)
        If Not galviren.authorizedAccess() Then
            Mensaje = "You do not have authorized access"
            Return Nothing
        End If
        Dim filter As String = "PartitionKey eq '" & galviren.getAccount & "' and RowKey ge '" & Replace(sFiltroInicio.Trim.ToLower(), "'", "''") & "' and RowKey lt '" & Replace(sFiltroEnd.Trim.ToLower(), "'", "''") & "'"
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient
        Dim query As TableQuery(Of cloudData) = New TableQuery(Of cloudData)().Where(filter)
        Table = tableClient.GetTableReference("cloudData")

        Dim veces As Integer = 0
        Dim bloqueQ As String = ""
        Dim resQuery As TableQuerySegment(Of cloudData) = Table.ExecuteQuerySegmented(query, ContinuationTocken)
        ContinuationTocken = resQuery.ContinuationToken
        Return resQuery.Results()
    End Function
    ''' <summary>
    ''' Timestamp is the last-modified time the service sets, so this returns rows changed after
    ''' sTimestamp, which must be a value the OData datetime literal accepts; one page per call,
    ''' resumed through ContinuationTocken.
    ''' </summary>
    Public Function getItemsByTimeStamp(ByVal galviren As SolbeTra, ByVal sTimestamp As String) As List(Of cloudData)
        If Not galviren.authorizedAccess() Then
            Mensaje = "You do not have authorized access"
            Return Nothing
        End If
        Dim filter As String = "PartitionKey eq '" & galviren.getAccount & "' and Timestamp gt datetime'" & Replace(sTimestamp, "'", "''") & "'"

        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient
        Dim query As TableQuery(Of cloudData) = New TableQuery(Of cloudData)().Where(filter)
        Table = tableClient.GetTableReference("cloudData")

        Dim veces As Integer = 0
        Dim bloqueQ As String = ""
        Dim resQuery As TableQuerySegment(Of cloudData) = Table.ExecuteQuerySegmented(query, ContinuationTocken)
        ContinuationTocken = resQuery.ContinuationToken
        Return resQuery.Results()
    End Function
End Class
''' <summary>
''' A row of the "cobranza" table holding only keys and the service Timestamp, plus the client used
''' to write it and to page through matching rows as an XML-like string.
''' </summary>
Public Class cobranza
    Inherits TableEntity
    Dim storageAccount As CloudStorageAccount
    Public Mensaje As String
    Private Table As CloudTable
    Private tableClient As CloudTableClient
    ''' <summary>
    ''' PartitionKey is the lower-cased RFC without trimming, while the connection lookup uses it
    ''' trimmed and upper-cased; a filter passed to obtenercobranza must use the lower-cased form to
    ''' match.
    ''' </summary>
    Sub New(ByVal RFC As String, ByVal GUID As String)
        PartitionKey = RFC.ToLower()
        RowKey = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & GUID.ToLower().Trim
        Dim constring As String = gf.keyString(RFC.Trim().ToUpper(), "3284388892433223434", "ventas0")
        storageAccount = CloudStorageAccount.Parse(constring)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("cobranza")
        Table.CreateIfNotExists()
    End Sub
    Sub New()
    End Sub

    Public Sub insertar()
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub
    Public Sub update()
        ETag = "*"
        Dim replaceOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(replaceOperation)
    End Sub
    Public Sub insertOrUpdate()
        Table = tableClient.GetTableReference("cobranza")
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of cobranza)(Me.PartitionKey, Me.RowKey)
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
        If retrievedResult.Result IsNot Nothing Then
            update()
        Else
            insertar()
        End If
    End Sub
    ''' <summary>
    ''' Runs the caller's filter for one page and returns elements with each row's keys and
    ''' Timestamp, followed by the token text to pass back as ContinuationString for the next page.
    ''' </summary>
    Public Function obtenercobranza(ByVal filtro As String, ContinuationString As String) As String
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient

        Table = tableClient.GetTableReference("cobranza")
        Dim query As TableQuery(Of cobranza) = New TableQuery(Of cobranza)().Where(filtro)

        Dim veces As Integer = 0
        Dim bloqueQ As String = ""

        bloqueQ &= "<cobranzas>" & vbNewLine
        ' An empty ContinuationString leaves a new empty token here, whereas ComprasCloud passes
        ' Nothing.
        Dim token As TableContinuationToken = New TableContinuationToken()
        If ContinuationString <> "" Then
            token = DeserializeToken(ContinuationString)
        End If
        Dim resQuery As TableQuerySegment(Of cobranza) = Table.ExecuteQuerySegmented(query, token)
        token = resQuery.ContinuationToken
        For Each emp As cobranza In resQuery.Results
            bloqueQ &= "<cobranza"
            ' SecurityElement.Escape replaces &, <, >, double and single quotes with entities, so
            ' key values cannot end the single-quoted attribute early.
            bloqueQ &= " " & "PartitionKey='" & System.Security.SecurityElement.Escape(emp.PartitionKey) & "'"
            bloqueQ &= " " & "RowKey='" & System.Security.SecurityElement.Escape(emp.RowKey) & "'"
            ' In this pattern the final Z is emitted as a literal character, not derived from the
            ' offset.
            bloqueQ &= " " & "Timestamp='" & emp.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            bloqueQ &= " />" & vbNewLine
        Next
        ' The attribute value begins with a line break and then holds the base64 of the token XML,
        ' or nothing when this was the last page; Convert.FromBase64String skips whitespace, so
        ' the value can be passed back unchanged.
        bloqueQ &= "<ContinuationString tocken='" & vbNewLine
        If token IsNot Nothing Then
            Dim ss As String = cobranza.SerializeToken(token)
            Dim byApp As Byte() = System.Text.Encoding.UTF8.GetBytes(ss)
            bloqueQ &= Convert.ToBase64String(byApp)
        End If
        bloqueQ &= "'>" & vbNewLine
        bloqueQ &= "</ContinuationString>" & vbNewLine

        bloqueQ &= "</cobranzas>" & vbNewLine
        Return bloqueQ
    End Function
    ''' <summary>
    ''' Writes the token's XML through an XmlWriter into a StringWriter; the inner Using must close
    ''' first so the writer flushes before ms.ToString. A Nothing token gives Nothing.
    ''' </summary>
    Public Shared Function SerializeToken(ByVal token As TableContinuationToken) As String
        Dim serializedToken As String = Nothing

        If token IsNot Nothing Then
            Using ms As StringWriter = New StringWriter()
                Using writer = XmlWriter.Create(ms)
                    token.WriteXml(writer)
                End Using

                serializedToken = ms.ToString()
            End Using
        End If

        Return serializedToken
    End Function
    ''' <summary>
    ''' Reverses the encoding used for the continuation attribute: base64 to UTF-8 text to XML read
    ''' into a new token. Empty or whitespace input gives Nothing, and text that is not valid base64
    ''' throws a FormatException.
    ''' </summary>
    Public Shared Function DeserializeToken(ByVal token As String) As TableContinuationToken
        Dim deserializedToken As TableContinuationToken = Nothing

        If Not String.IsNullOrWhiteSpace(token) Then
            Using ms As StringReader = New StringReader(System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(token)))
                deserializedToken = New TableContinuationToken()
                Using reader As XmlReader = XmlReader.Create(ms)
                    deserializedToken.ReadXml(reader)
                End Using
            End Using
        End If

        Return deserializedToken
    End Function
End Class
''' <summary>
''' A row of the "compras" table keyed by RFC and a creation timestamp plus UUID, with the same
''' write and paged-listing pattern as cobranza but its own connection and table.
''' </summary>
Public Class ComprasCloud
    Inherits TableEntity
    Dim storageAccount As CloudStorageAccount
    Public Mensaje As String
    Private Table As CloudTable
    Private tableClient As CloudTableClient

    Sub New(ByVal RFC As String, ByVal UUID As String)
        ' Unlike cobranza, the RFC is stored exactly as given, so filters must match its original
        ' case and spacing.
        PartitionKey = RFC
        RowKey = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & UUID
        Dim constring As String = gf.keyString(RFC, "3284388892433223434", "zaldatra")
        storageAccount = CloudStorageAccount.Parse(constring)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("compras")
        Table.CreateIfNotExists()
    End Sub
    Sub New()
    End Sub
    Public Sub insertar()
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub
    Public Sub update()
        ETag = "*"
        Dim replaceOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(replaceOperation)
    End Sub
    Public Sub insertOrUpdate()
        Table = tableClient.GetTableReference("compras")
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of ComprasCloud)(Me.PartitionKey, Me.RowKey)
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
        If retrievedResult.Result IsNot Nothing Then
            update()
        Else
            insertar()
        End If
    End Sub
    ''' <summary>
    ''' Same output shape as obtenercobranza, but the token starts as Nothing and an empty filtro
    ''' lists the whole table one page at a time instead of applying a condition.
    ''' </summary>
    Public Function obtenerCompras(ByVal filtro As String, ContinuationString As String) As String
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient

        Table = tableClient.GetTableReference("compras")
        Dim query As TableQuery(Of ComprasCloud) = New TableQuery(Of ComprasCloud)().Where(filtro)
        Dim veces As Integer = 0
        Dim bloqueQ As String = ""

        bloqueQ &= "<compras>" & vbNewLine
        Dim token As TableContinuationToken = Nothing
        If ContinuationString <> "" Then
            token = DeserializeToken(ContinuationString)
        End If
        Dim resQuery As TableQuerySegment(Of ComprasCloud)
        If String.IsNullOrEmpty(filtro) Then
            resQuery = Table.ExecuteQuerySegmented(New TableQuery(Of ComprasCloud)(), token)
        Else
            resQuery = Table.ExecuteQuerySegmented(query, token)
        End If
        token = resQuery.ContinuationToken
        For Each emp As ComprasCloud In resQuery.Results
            bloqueQ &= "<compra"
            ' This replacement chain matches SecurityElement.Escape, with & replaced first so the
            ' entities added afterwards are not escaped again; appending "" turns a Nothing key
            ' into an empty string.
            bloqueQ &= " " & "PartitionKey='" & (emp.PartitionKey & "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;") & "'"

            bloqueQ &= " " & "RowKey='" & System.Security.SecurityElement.Escape(emp.RowKey) & "'"
            bloqueQ &= " " & "Timestamp='" & emp.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            bloqueQ &= " />" & vbNewLine
        Next
        bloqueQ &= "<ContinuationString tocken='" & vbNewLine
        If token IsNot Nothing Then
            Dim ss As String = ComprasCloud.SerializeToken(token)
            Dim byApp As Byte() = System.Text.Encoding.UTF8.GetBytes(ss)
            bloqueQ &= Convert.ToBase64String(byApp)
        End If
        bloqueQ &= "'>" & vbNewLine
        bloqueQ &= "</ContinuationString>" & vbNewLine

        bloqueQ &= "</compras>" & vbNewLine
        Return bloqueQ
    End Function

    ''' <summary>
    ''' Reports through Mensaje whether a row with this instance's keys exists in compras; it writes
    ''' nothing back.
    ''' </summary>
    Public Sub actualizarCompras()

        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of ComprasCloud)(PartitionKey, RowKey)
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
        If Not (retrievedResult.Result Is Nothing) Then

            Mensaje = "Ok."
        Else
            Mensaje = "No se encontro compra"

        End If
    End Sub
    ''' <summary>
    ''' Same encoding as cobranza.SerializeToken, so a token serialized by either class can be read
    ''' by either DeserializeToken.
    ''' </summary>
    Public Shared Function SerializeToken(ByVal token As TableContinuationToken) As String
        Dim serializedToken As String = Nothing

        If token IsNot Nothing Then
            Using ms As StringWriter = New StringWriter()
                Using writer = XmlWriter.Create(ms)
                    token.WriteXml(writer)
                End Using

                serializedToken = ms.ToString()
            End Using
        End If

        Return serializedToken
    End Function
    ''' <summary>
    ''' Empty or whitespace input gives Nothing, which obtenerCompras treats as starting from the
    ''' first page.
    ''' </summary>
    Public Shared Function DeserializeToken(ByVal token As String) As TableContinuationToken
        Dim deserializedToken As TableContinuationToken = Nothing

        If Not String.IsNullOrWhiteSpace(token) Then
            Using ms As StringReader = New StringReader(System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(token)))
                deserializedToken = New TableContinuationToken()
                Using reader As XmlReader = XmlReader.Create(ms)
                    deserializedToken.ReadXml(reader)
                End Using
            End Using
        End If

        Return deserializedToken
    End Function
End Class
