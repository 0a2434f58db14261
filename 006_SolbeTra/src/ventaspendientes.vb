' Stores pending-sale records in an Azure table named "ventaspendientes", one entity per RFC and
' GUID pair, and reads them back singly or a page at a time. The two-argument constructor sets the
' keys and opens the table client and table reference that the insert, replace and retrieve
' methods use, so it must run before them. obtenerVentasPendientes renders one query segment as
' XML text and embeds the next continuation token as Base64 of its XML form, which
' DeserializeToken reverses so the string can be passed back in for the next page.
Imports System.Xml
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table
Imports System.IO

Public Class ventaspendientes
    Inherits Microsoft.WindowsAzure.Storage.Table.TableEntity
    Dim storageAccount As CloudStorageAccount
    ''' <summary>
    ''' Public properties are persisted by the table SDK as entity columns; Mensaje is a public
    ''' field, so it is not stored and only carries the result of obtenerVentaPendiente.
    ''' </summary>
    Public Property IsFacturado As Boolean = False
    Public Property uuid As String = ""
    Public Mensaje As String
    Dim Table As CloudTable
    Dim tableClient As CloudTableClient
    ''' <summary>
    ''' Keys are lower-cased, and the GUID is also trimmed, so any casing addresses the same entity:
    ''' RFC "ABC123" and GUID " 9F2E " become partition "abc123" and row "9f2e".
    ''' </summary>
    Sub New(RFC As String, GUID As String)
        Me.PartitionKey = RFC.ToLower
        Me.RowKey = GUID.ToLower.Trim
        Dim CKEY As String
        CKEY = gf.keyString(RFC, "3284388892433223434", "ventas0")
        ' The value from gf.keyString is parsed as the storage connection string, and
        ' CreateIfNotExists lets the first use against a new account succeed without setup.
        storageAccount = CloudStorageAccount.Parse(CKEY)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("ventaspendientes")
        ' Create the table if it doesn't exist.
        Table.CreateIfNotExists()
    End Sub
    ''' <summary>
    ''' The SDK's generic Retrieve and TableQuery build entities through this constructor; instances
    ''' made this way get no table client or table reference.
    ''' </summary>
    Sub New()

    End Sub
    Sub insertar()
        ' Insert fails if an entity with the same PartitionKey and RowKey already exists, which
        ' insertOrUpdate checks before choosing it.
        Dim insertOperation = Microsoft.WindowsAzure.Storage.Table.TableOperation.Insert(Me)

        Table.Execute(insertOperation)
    End Sub
    Sub marcarComoFacturado(uuid As String)
        ' ETag "*" makes Replace unconditional, overwriting the stored row whatever its current
        ' version, but the row must already exist.
        ETag = "*"
        IsFacturado = True
        Me.uuid = uuid
        Dim replaceOperation = TableOperation.Replace(Me)
        Table.Execute(replaceOperation)
    End Sub
    Sub update()
        ETag = "*"
        Dim replaceOperation = TableOperation.Replace(Me)
        Table.Execute(replaceOperation)
    End Sub
    Sub insertOrUpdate()
        Table = tableClient.GetTableReference("ventaspendientes")
        ' The retrieve only tests existence; its fields are not copied into this instance, so
        ' update writes this object's values over the stored row.
        Dim retrieveOperation = TableOperation.Retrieve(Of ventaspendientes)(PartitionKey, RowKey)

        ' Execute the retrieve operation.
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)

        If Not retrievedResult.Result Is Nothing Then

            update()


        Else
            insertar()

        End If

    End Sub
    ''' <summary>
    ''' Sets Mensaje to "Ok." or a not-found message; no other field changes.
    ''' </summary>
    Sub obtenerVentaPendiente()
        Dim retrieveOperation = TableOperation.Retrieve(Of ventaspendientes)(PartitionKey, RowKey)

        ' Execute the retrieve operation.
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)

        If Not retrievedResult.Result Is Nothing Then
            Mensaje = "Ok."
        Else
            Mensaje = "No se encontro factura"
        End If
    End Sub
    Function obtenerVentasPendientes(filtro As String, ContinuationString As String) As String


        'filtros posibles PartitionKey eq '" + gf.SHA1(rfc.ToUpper.Trim) + "'
        'filtros posibles IsFacturado eq false"
        Dim tableClient As CloudTableClient

        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("ventaspendientes")

        ' filtro is passed through as an OData filter, e.g. "IsFacturado eq false".
        Dim query As TableQuery(Of ventaspendientes) = New TableQuery(Of ventaspendientes)().Where(filtro)
        Dim conteo As Integer = 0
        Dim Result As String = ""
        Result = Result & "<ventaspendientes>" & vbCrLf
        Dim continuationToken As TableContinuationToken = New TableContinuationToken()
        ' An empty ContinuationString starts from the first segment; otherwise it must be a Base64
        ' value this method emitted earlier.
        If Not ContinuationString = "" Then continuationToken = DeserializeToken(ContinuationString)
        ' Execute the query.
        Dim DataSegment As Microsoft.WindowsAzure.Storage.Table.TableQuerySegment(Of ventaspendientes)

        DataSegment = Table.ExecuteQuerySegmented(query, continuationToken)
        ' Each call returns a single segment; the token is Nothing after the last one, which
        ' leaves the tocken attribute empty.
        continuationToken = DataSegment.ContinuationToken

        For Each mov In DataSegment.Results
            Result += "<ventapendiente"
            Result += " PartitionKey='" & System.Security.SecurityElement.Escape(mov.PartitionKey) & "'"
            Result += " RowKey='" & System.Security.SecurityElement.Escape(mov.RowKey) & "'"
            Result += " Timestamp='" & mov.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            Result += " />" & vbCrLf
        Next

        Result += "<ContinuationString tocken='" & vbCrLf
        ' Serialize and return the continuation token, so that it can be retrieved and used later.
        If (continuationToken IsNot Nothing) Then
            Dim ContinuationString2 As String = SerializeToken(continuationToken)

            Dim TokenBytes = System.Text.Encoding.UTF8.GetBytes(ContinuationString2)
            Result += Convert.ToBase64String(TokenBytes)
        End If
        Result += "'>" & vbCrLf
        Result += "</ContinuationString>" & vbCrLf
        Result += "</ventaspendientes>" & vbCrLf
        Return Result
    End Function


    ''' <summary>
    ''' Returns Nothing for a Nothing token, otherwise the token's own WriteXml output.
    ''' </summary>
    Public Shared Function SerializeToken(token As TableContinuationToken) As String
        Dim serializedToken As String = Nothing
        If token IsNot Nothing Then
            Using stringWriter = New StringWriter()
                Using xmlWriter = System.Xml.XmlWriter.Create(stringWriter)
                    token.WriteXml(xmlWriter)
                End Using

                serializedToken = stringWriter.ToString()
            End Using
        End If

        Return serializedToken
    End Function

    Public Shared Function DeserializeToken(token As String) As TableContinuationToken
        Dim continuationToken As TableContinuationToken = Nothing
        If Not String.IsNullOrWhiteSpace(token) Then
            ' Expects Base64 of UTF-8 XML, matching the encoding in obtenerVentasPendientes; a
            ' blank string returns Nothing.
            Using stringReader = New StringReader(System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(token)))
                continuationToken = New TableContinuationToken()

                Using xmlReader = System.Xml.XmlReader.Create(stringReader)
                    continuationToken.ReadXml(xmlReader)
                End Using
            End Using
        End If

        Return continuationToken
    End Function

End Class
