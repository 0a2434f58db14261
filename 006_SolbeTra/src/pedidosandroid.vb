' Stores and reads order entities in the Azure Table Storage table "pedidos", partitioned by the
' lowercased RFC. The constructor that takes an RFC and GUID sets the keys and opens the table
' client, and every other instance method needs that state. The parameterless constructor leaves
' the storage fields empty; it exists so the library can build instances when it returns retrieved
' or queried rows. obtenerpedidos returns one page of query results as XML with a Base64
' continuation token, which a later call passes back to resume.
Imports System.IO
Imports System.Xml
Imports Microsoft.WindowsAzure.Storage ' Namespace for CloudStorageAccount
Imports Microsoft.WindowsAzure.Storage.Table ' Namespace for Table storage types

Public Class pedidosandroid
    Inherits TableEntity


    Dim storageAccount

    ''' <summary>
    ''' Set by obtenerVenta to "Ok." or a not-found message, so callers read the outcome here
    ''' instead of from a return value.
    ''' </summary>
    Public Mensaje As String


    Dim Table As CloudTable
    Dim tableClient As CloudTableClient

    Public Sub New(RFC As String, GUID As String)

        Me.PartitionKey = RFC.ToLower
        ' The timestamp format is fixed width with seven fractional digits, so row keys in one
        ' partition sort by creation time. The GUID follows with no separator, and each
        ' construction produces a new RowKey.
        Me.RowKey = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & GUID.ToLower.Trim
        ' The connection string for this RFC comes from gf.keyString, so each RFC can point at its
        ' own storage account.
        Dim cadenacnxAzure As String = gf.keyString(RFC, "3284388892433223434", "ventas0")
        storageAccount = CloudStorageAccount.Parse(cadenacnxAzure)
        tableClient = storageAccount.CreateCloudTableClient
        ' Create the CloudTable object that represents the "pedidos" table.
        Table = tableClient.GetTableReference("pedidos")
        ' Creating the table on construction lets the first insert into a new account succeed, at
        ' the cost of one extra call per instance.
        Table.CreateIfNotExists()
    End Sub

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Insert is rejected by the service if an entity with the same PartitionKey and RowKey already
    ''' exists.
    ''' </summary>
    Public Sub insertar()

        ' Create the TableOperation object that inserts the entity.
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)

        ' Execute the insert operation.
        Table.Execute(insertOperation)

    End Sub
    Public Sub marcarComoFacturado(uuid As String)
        ' An ETag of "*" makes Replace unconditional, so it overwrites concurrent changes; Replace
        ' still fails if the entity does not exist.
        Me.ETag = "*"
        Dim updateOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(updateOperation)
    End Sub

    Public Sub update()
        Me.ETag = "*"
        Dim updateOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(updateOperation)
    End Sub

    Public Sub insertOrUpdate()

        Table = tableClient.GetTableReference("pedidos")
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of pedidosandroid)(Me.PartitionKey, Me.RowKey)

        ' Execute the retrieve operation.
        Dim res As TableResult = Table.Execute(retrieveOperation)

        ' A retrieve that finds nothing returns a TableResult whose Result is Nothing, which
        ' selects the insert branch.
        Dim jk = res.Result
        If jk IsNot Nothing Then
            update()
        Else
            insertar()
        End If


    End Sub


    ''' <summary>
    ''' Only checks whether the row exists; the retrieved values are not copied into this instance.
    ''' </summary>
    Public Sub obtenerVenta()
        ' Create the TableOperation object that retrieves the entity.

        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of pedidosandroid)(Me.PartitionKey, Me.RowKey)

        ' Execute the retrieve operation.
        Dim res As TableResult = Table.Execute(retrieveOperation)

        Dim jk = res.Result
        If jk IsNot Nothing Then
            Me.Mensaje = "Ok."
        Else
            Me.Mensaje = "No se encontro factura"
        End If



    End Sub
    ''' <summary>
    ''' filtro is an OData filter string used as is. Only one segment is fetched per call, so
    ''' callers must loop using the returned token.
    ''' </summary>
    Public Function obtenerpedidos(filtro As String, ContinuationString As String) As String
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("pedidos")

        Dim rangeQuery As New TableQuery(Of pedidosandroid)()
        rangeQuery = rangeQuery.Where(filtro)
        Dim ct As Integer = 0
        Dim xml As String = ""
        xml += "<pedidos>" & vbCrLf
        Dim contaux As New TableContinuationToken
        ' ContinuationString is the Base64-encoded token this method writes to the output.
        If ContinuationString <> "" Then contaux = DeserializeToken(ContinuationString)
        Dim segmenteResult As TableQuerySegment(Of pedidosandroid) = Table.ExecuteQuerySegmented(Of pedidosandroid)(rangeQuery, contaux)
        ' The token is Nothing when the query has no more rows, leaving the tocken attribute
        ' without a token.
        contaux = segmenteResult.ContinuationToken
        For Each Entity As pedidosandroid In segmenteResult.Results
            xml += "<pedido"
            xml += " PartitionKey='" & System.Security.SecurityElement.Escape(Entity.PartitionKey) & "'"
            xml += " RowKey='" & System.Security.SecurityElement.Escape(Entity.RowKey) & "'"
            xml += " Timestamp='" & Entity.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            xml += " />" & vbCrLf
        Next
        xml += "<ContinuationString tocken='" & vbCrLf
        If Not contaux Is Nothing Then
            ' The token's XML is Base64-encoded so it can sit inside a single-quoted attribute
            ' without escaping. DeserializeToken reverses both steps.
            Dim mystr As String = SerializeToken(contaux)

            Dim bytesToEncode As Byte() = Text.Encoding.UTF8.GetBytes(mystr)
            Dim encodedText As String = Convert.ToBase64String(bytesToEncode)
            xml += encodedText
        End If
        xml += "'>" & vbCrLf
        xml += "</ContinuationString>" & vbCrLf
        xml += "</pedidos>" & vbCrLf
        Return xml
    End Function

    ''' <summary>
    ''' Returns Nothing for a Nothing token instead of throwing.
    ''' </summary>
    Public Shared Function SerializeToken(token As TableContinuationToken) As String
        Dim serialized As String = Nothing
        If token IsNot Nothing Then
            Using stringWriter As New StringWriter()
                Using xmlWriter As XmlWriter = XmlWriter.Create(stringWriter)
                    token.WriteXml(xmlWriter)
                End Using
                serialized = stringWriter.ToString()
            End Using
        End If
        Return serialized
    End Function

    Public Shared Function DeserializeToken(token As String) As TableContinuationToken
        Dim continuationToken As TableContinuationToken = Nothing
        If Not String.IsNullOrWhiteSpace(token) Then
            ' Decoding runs Base64, then UTF-8, then XML. Input that is not valid Base64 throws a
            ' FormatException here.
            Using stringReader As New StringReader(System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(token)))
                continuationToken = New TableContinuationToken()
                Using xmlReader As XmlReader = XmlReader.Create(stringReader)
                    continuationToken.ReadXml(xmlReader)
                End Using
            End Using
        End If
        Return continuationToken
    End Function

End Class
