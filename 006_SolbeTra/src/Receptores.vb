' Stores and reads receptor records in the Azure Storage table ReceptoresNew, with the class
' itself serving as the table entity. The two-argument constructor sets PartitionKey to the RFC
' and a time-stamped RowKey, then opens the storage account and ensures the table exists.
' insertar, update, insertOrUpdate, obtenerReceptor and obtenerReceptores all rely on the account,
' client or table it sets, so an instance must be built that way before any of them is called.
' obtenerReceptores returns one query segment per call as XML-like text, and its continuation
' value is passed back in to get the next page.
Imports System.IO
Imports Microsoft.WindowsAzure.Storage.Table
Public Class Receptores
    Inherits TableEntity
    Dim storageAccount As Microsoft.WindowsAzure.Storage.CloudStorageAccount
    Public Property Correo As String
    Public Property Folio As String
    Public Property Serie As String
    Public Property rfcEmisor As String
    Public Property NombreEmisor As String
    Public Property fechaTimbrado As String
    Public Property PAC As String
    Public Property Estado As String
    ''' <summary>
    ''' A public field rather than a property, so TableEntity does not persist it; it only reports
    ''' the outcome of obtenerReceptor.
    ''' </summary>
    Public Mensaje As String
    Private Table As CloudTable
    Private tableClient As CloudTableClient
    Public Sub New(ByVal RFC As String, ByVal UUID As String)
        PartitionKey = RFC
        ' The fixed-width UTC timestamp prefix makes each construction produce a new key that
        ' sorts by creation time within the same RFC, so a lookup with a fresh instance finds
        ' nothing unless RowKey is reassigned first.
        RowKey = Date.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & UUID
        Dim connectionString As String = gf.keyString(RFC, "3284388892433223434", "zaldatra")
        storageAccount = Microsoft.WindowsAzure.Storage.CloudStorageAccount.Parse(connectionString)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("ReceptoresNew")
        Table.CreateIfNotExists()
    End Sub
    ''' <summary>
    ''' Retrieve(Of Receptores) and TableQuery(Of Receptores) require a parameterless constructor to
    ''' materialize entities; instances built here have no table or account, so their storage
    ''' methods cannot be used.
    ''' </summary>
    Public Sub New()

    End Sub
    Public Sub insertar()
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub
    Public Sub update()
        ' Replace needs ETag to be set, as insertOrUpdate does before calling this, and fails if
        ' the stored row changed since that ETag was read.
        Dim replaceOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(replaceOperation)
    End Sub
    Public Sub insertOrUpdate()
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("ReceptoresNew")
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of Receptores)(PartitionKey, RowKey)
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
        If retrievedResult.Result IsNot Nothing Then
            ' Copying the stored ETag lets Replace pass its concurrency check against the row just
            ' read.
            ETag = retrievedResult.Etag
            update()
        Else
            insertar()
        End If
    End Sub

    Public Sub obtenerReceptor()
        Table = tableClient.GetTableReference("ReceptoresNew")
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of Receptores)(PartitionKey, RowKey)
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
        If retrievedResult.Result IsNot Nothing Then
            Correo = DirectCast(retrievedResult.Result, Receptores).Correo
            Folio = DirectCast(retrievedResult.Result, Receptores).Folio
            Serie = DirectCast(retrievedResult.Result, Receptores).Serie
            rfcEmisor = DirectCast(retrievedResult.Result, Receptores).rfcEmisor
            NombreEmisor = DirectCast(retrievedResult.Result, Receptores).NombreEmisor
            fechaTimbrado = DirectCast(retrievedResult.Result, Receptores).fechaTimbrado
            PAC = DirectCast(retrievedResult.Result, Receptores).PAC
            Estado = DirectCast(retrievedResult.Result, Receptores).Estado
            Mensaje = "Ok."
        Else
            Mensaje = "No se encontro Receptor"
        End If
    End Sub

    ''' <summary>
    ''' filtro is a table filter string used unchanged in Where, and ContinuationString is the
    ''' base64 value this method wrote into an earlier result.
    ''' </summary>
    Public Function obtenerReceptores(filtro As String, ContinuationString As String) As String
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("ReceptoresNew")
        Dim query As TableQuery(Of Receptores) = (New TableQuery(Of Receptores)()).Where(filtro)
        Dim compras As Integer = 0
        Dim strResultado As String = ""
        strResultado = "<compras>" & vbCrLf
        Dim continuationToken As TableContinuationToken = New TableContinuationToken()
        ' A Nothing string compares equal to "" here, so it also starts from the first
        ' segment. A non-empty value is the base64 text this method returns.
        If ContinuationString <> "" Then
            continuationToken = DeserializeToken(ContinuationString)
        End If
        ' Only a single segment is fetched, so a call returns at most one page of matches.
        Dim response As TableQuerySegment(Of Receptores) = Table.ExecuteQuerySegmented(query, continuationToken)
        continuationToken = response.ContinuationToken
        For Each itm As Receptores In response.Results
            strResultado += "<compra"
            strResultado += " PartitionKey='" & System.Security.SecurityElement.Escape(itm.PartitionKey) & "'"
            strResultado += " RowKey='" & System.Security.SecurityElement.Escape(itm.RowKey) & "'"
            strResultado += " Timestamp='" & itm.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            ' Only the ampersand is altered in this value, unlike the keys, which are fully
            ' escaped.
            strResultado += " rfcEmisor='" & If(itm.rfcEmisor, "").Replace("&", "0-0") & "'"
            strResultado += " />" & vbCrLf
        Next
        strResultado += "<ContinuationString tocken='" & vbCrLf
        ' The response token is Nothing when no rows remain, which leaves the tocken attribute
        ' with no token text.
        If continuationToken IsNot Nothing Then
            Dim serialToken As String = SerializeToken(continuationToken)
            ' DeserializeToken expects this UTF-8 and base64 wrapping, since SerializeToken itself
            ' returns plain XML.
            Dim tockenBytes() As Byte = System.Text.Encoding.UTF8.GetBytes(serialToken)
            Dim base64 As String = Convert.ToBase64String(tockenBytes)
            strResultado += base64
        End If
        strResultado += "'>" & vbCrLf
        strResultado += "</ContinuationString>" & vbCrLf
        strResultado += "</compras>" & vbCrLf
        Return strResultado
    End Function

    Public Shared Function SerializeToken(ByVal token As TableContinuationToken) As String
        Dim serializedToken As String = Nothing

        If token IsNot Nothing Then
            ' A Nothing token yields Nothing rather than an empty string.
            Using stringWriter As New StringWriter()
                Using xmlWriter = System.Xml.XmlWriter.Create(stringWriter)
                    token.WriteXml(xmlWriter)
                End Using

                ' Read only after the inner XmlWriter is disposed, which flushes its output into
                ' the StringWriter.
                serializedToken = stringWriter.ToString()
            End Using
        End If

        Return serializedToken
    End Function

    Public Shared Function DeserializeToken(ByVal token As String) As TableContinuationToken
        Dim continuationToken As TableContinuationToken = Nothing

        If Not String.IsNullOrWhiteSpace(token) Then
            ' Blank input returns Nothing, while text that is not valid base64 makes
            ' Convert.FromBase64String throw.
            Using stringReader As New StringReader(System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(token)))
                continuationToken = New TableContinuationToken()

                Using xmlReader = System.Xml.XmlReader.Create(stringReader)
                    continuationToken.ReadXml(xmlReader)
                End Using
            End Using
        End If

        Return continuationToken
    End Function

End Class
