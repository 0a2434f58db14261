Imports System.IO
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table
Imports Microsoft.WindowsAzure.Storage.Auth
Imports System.Xml


''' <summary>
''' Each instance is one row of the ventasdescarga table, keyed by RFC and time. Apart from the keys
''' it declares no stored properties, so Mensaje and the storage fields are never written.
''' </summary>
Public Class VentasDescarga : Inherits TableEntity

    Dim storageAccount As CloudStorageAccount

    Public Mensaje As String

    Dim Table As CloudTable
    Dim tableClient As CloudTableClient

    Public Sub New(ByVal RFC As String, ByVal GUID As String)
        ' Lowercasing puts an RFC into one partition whatever case it arrives in, so a filter on
        ' PartitionKey must use the lowercase form.
        Me.PartitionKey = RFC.ToLower
        ' The timestamp comes first, then the trimmed lowercase GUID, so rows in an RFC's
        ' partition sort by creation time. Only GUID is trimmed; RFC is not.
        Me.RowKey = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & GUID.ToLower.Trim
        ' The result is parsed as the connection string, so the RFC selects the storage account
        ' used.
        Dim mystorageconnectionstring As String = gf.keyString(RFC, "3284388892433223434", "ventas0")
        storageAccount = CloudStorageAccount.Parse(mystorageconnectionstring)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("ventasdescarga")
        Table.CreateIfNotExists()
    End Sub


    Public Sub New()

    End Sub


    Sub insertar()
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub

    Sub marcarComoFacturado(uuid As String)
        ' Performs the same unconditional Replace as update, so the row must already exist or the
        ' service rejects the write.
        Me.ETag = "*"
        Dim updateOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(updateOperation)
    End Sub

    Sub marcarComoCancelado()
        Me.ETag = "*"
        ' obtenerVenta only sets Mensaje from the lookup and copies nothing from the stored row,
        ' so the Replace below writes this object's own values.
        obtenerVenta()
        Dim updateOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(updateOperation)
    End Sub

    Sub update()
        Me.ETag = "*"
        Dim updateOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(updateOperation)
    End Sub


    Sub insertOrUpdate()
        Table = tableClient.GetTableReference("ventasdescarga")
        ' The lookup only decides whether a row with these keys exists, then Replace or Insert is
        ' chosen accordingly.
        Dim RegExiste As TableOperation = TableOperation.Retrieve(Of iVentas)(Me.PartitionKey, Me.RowKey)
        Dim SeEcncontro As TableResult = Table.Execute(RegExiste)

        If SeEcncontro.Result IsNot Nothing Then
            update()
        Else
            insertar()
        End If
    End Sub

    Sub obtenerVenta()
        Dim RegExiste As TableOperation = TableOperation.Retrieve(Of VentasDescarga)(Me.PartitionKey, Me.RowKey)
        Dim SeEcncontro As TableResult = Table.Execute(RegExiste)
        If SeEcncontro.Result IsNot Nothing Then
            Me.Mensaje = "Ok."
        Else
            Me.Mensaje = "No se encontro factura"
        End If
    End Sub

    ''' <summary>
    ''' Returns one page of keys and timestamps as XML, paging through the tocken attribute the same
    ''' way as UUIDS33.obtenerUUIDS. Azure table names are case-insensitive, so VentasDescarga here
    ''' reaches the table the constructor created as ventasdescarga.
    ''' </summary>
    Function obtenerVentas(ByVal filtro As String, ContinuationString As String) As String
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("VentasDescarga")
        Dim Query As TableQuery(Of VentasDescarga) = New TableQuery(Of VentasDescarga)().Where(filtro)
        Dim xml As String = ""
        xml &= "<ventas>" & vbCrLf
        Dim tokenContinuacion As TableContinuationToken = New TableContinuationToken
        If Not ContinuationString = "" Then tokenContinuacion = DeserializeToken(ContinuationString)
        Dim ConsultaSegmentada As TableQuerySegment(Of VentasDescarga) = Table.ExecuteQuerySegmented(Of VentasDescarga)(Query, tokenContinuacion)

        tokenContinuacion = ConsultaSegmentada.ContinuationToken

        For Each item In ConsultaSegmentada.Results
            xml &= "<venta"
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
        xml &= "</ventas>" & vbCrLf
        Return xml
    End Function

    ''' <summary>
    ''' Follows the same token round trip as UUIDS33: this function returns raw XML, obtenerVentas
    ''' adds the Base64 step, and DeserializeToken expects that Base64 form back.
    ''' </summary>
    Public Shared Function SerializeToken(ByVal token As TableContinuationToken) As String
        Dim serializedToken As String = Nothing
        If token IsNot Nothing Then
            Using ms As New StringWriter
                Using xmlWriter = System.Xml.XmlWriter.Create(ms)
                    token.WriteXml(xmlWriter)
                End Using
                serializedToken = ms.ToString()
            End Using
        End If
        Return serializedToken
    End Function

    ''' <summary>
    ''' Blank input yields Nothing, which the query treats as the first page; invalid Base64 throws
    ''' a FormatException.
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
