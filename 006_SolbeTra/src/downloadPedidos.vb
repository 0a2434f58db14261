Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Auth
Imports Microsoft.WindowsAzure.Storage.Table

''' <summary>
''' Stores rows of the "downloadpedidos" table. Each instance is both the stored entity and the
''' object that reads and writes it, so only an instance built with the RFC/GUID constructor has a
''' table to call.
''' </summary>
Public Class downloadPedidos
    Inherits TableEntity
    Private storageAccount As CloudStorageAccount
    Public Mensaje As String
    ''' <summary>
    ''' Holds where the last obtenerPedidos call stopped, and each call resumes from there. After
    ''' the final segment the library sets it to Nothing, so the next call starts again from the
    ''' first row.
    ''' </summary>
    Public ContinuationTocken As TableContinuationToken = Nothing
    Private Table As CloudTable
    Private tableClient As CloudTableClient
    'Constructor
    Public Sub New(ByVal RFC As String, ByVal GUID As String)
        ' The RFC is trimmed and lower-cased for the partition, so "ABC " and "abc" share one
        ' partition.
        PartitionKey = RFC.ToLower.Trim
        ' The RowKey begins with the UTC time in a fixed-width format, so string order of keys
        ' follows creation order. The GUID suffix keeps two rows made in the same tick apart.
        RowKey = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & GUID.ToLower.Trim
        ' The connection string is resolved from the RFC trimmed and upper-cased, while the
        ' partition uses the lower-cased form.
        Dim Key As String = keyString(RFC.Trim.ToUpper, "3284388892433223434", "ventas0")
        storageAccount = CloudStorageAccount.Parse(Key)
        tableClient = storageAccount.CreateCloudTableClient() 'Get credential for cloud.
        Table = tableClient.GetTableReference("downloadpedidos")
        ' Creating the table if absent lets the first write for a new account succeed.
        Table.CreateIfNotExists()
    End Sub
    ''' <summary>
    ''' The storage library needs this constructor to build entities from retrieved rows. It leaves
    ''' the account, client and table unset.
    ''' </summary>
    Public Sub New()

    End Sub
    Public Sub insertar()
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub
    Public Sub update()
        ' An ETag of "*" makes Replace overwrite the stored row without an optimistic-concurrency
        ' check.
        Me.ETag = "*"
        Dim Operation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(Operation)
    End Sub
    Public Sub insertOrUpdate()
        Table = tableClient.GetTableReference("downloadpedidos")
        ' Looks up the current keys first: a stored row leads to a replace, a missing one to an
        ' insert.
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of downloadPedidos)(PartitionKey, RowKey)
        Dim RetrievedResult As TableResult = Table.Execute(retrieveOperation)
        If RetrievedResult.Result IsNot Nothing Then
            Me.update()
        Else
            Me.insertar()
        End If
    End Sub
    Public Sub getPedidoDownload()
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of downloadPedidos)(PartitionKey, RowKey)
        Dim RetrievedResult As TableResult = Table.Execute(retrieveOperation)
        If Not RetrievedResult.Result Is Nothing Then
            ' Only the keys are copied back, and Mensaje reports the outcome because a missing row
            ' raises no error here.
            PartitionKey = CType(RetrievedResult.Result, downloadPedidos).PartitionKey
            RowKey = CType(RetrievedResult.Result, downloadPedidos).RowKey
            Mensaje = "Ok."
        Else
            Mensaje = "No se encontro pedido"
        End If
    End Sub
    Public Function obtenerPedidos(ByVal filtro As String) As List(Of downloadPedidos)
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        ' filtro is used as the raw filter text, so the caller is responsible for its syntax and
        ' quoting.
        Dim query As TableQuery(Of downloadPedidos) = New TableQuery(Of downloadPedidos)().Where(filtro)
        Table = tableClient.GetTableReference("downloadpedidos")
        Dim page As Integer = 0
        Dim conts As String = ""
        ' Fetches one segment only, at most 1000 entities per request to the table service.
        ' Callers page by calling again while ContinuationTocken is not Nothing.
        Dim results = Table.ExecuteQuerySegmented(query, ContinuationTocken)
        ContinuationTocken = results.ContinuationToken
        Return results.Results
    End Function
End Class
