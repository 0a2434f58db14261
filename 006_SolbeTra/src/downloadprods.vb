Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Auth
Imports Microsoft.WindowsAzure.Storage.Table

Public Class downloadprods
    Inherits TableEntity
    Private storageAccount As CloudStorageAccount
    Public Mensaje As String
    Public ContinuationTocken As TableContinuationToken = Nothing
    Public Property prodsRowKey As String = ""

    Private Table As CloudTable
    Private tableClient As CloudTableClient
    'Constructor
    Public Sub New(ByVal cuenta As String, ByVal GUID As String)
        ' The account is trimmed and upper-cased for the partition, so obtenerProds matches these
        ' rows only when getAccount yields that same form.
        PartitionKey = cuenta.Trim.ToUpper
        ' The RowKey is UTC time plus the upper-cased GUID, so string order follows insertion
        ' order.
        RowKey = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & GUID.Trim.ToUpper
        ' The connection string is resolved from cuenta as given, before trimming or case change.
        Dim Key As String = keyString(cuenta, "3284388892433223434", "ventas1")
        storageAccount = CloudStorageAccount.Parse(Key)
        tableClient = storageAccount.CreateCloudTableClient() 'Get credential for cloud.
        Table = tableClient.GetTableReference("downloadprods")
        ' Creating the table if absent lets the first insert on a new account succeed.
        Table.CreateIfNotExists()
    End Sub
    ''' <summary>
    ''' The storage library uses this constructor when materializing query results. The account and
    ''' table stay unset.
    ''' </summary>
    Public Sub New()

    End Sub
    Public Sub insertar()
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub
    Public Sub getItem()
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of downloadprods)(PartitionKey, RowKey)
        Dim RetrievedResult As TableResult = Table.Execute(retrieveOperation)
        If Not RetrievedResult.Result Is Nothing Then
            PartitionKey = CType(RetrievedResult.Result, downloadprods).PartitionKey
            RowKey = CType(RetrievedResult.Result, downloadprods).RowKey
            ' Along with the keys, only prodsRowKey is copied from the stored row.
            prodsRowKey = CType(RetrievedResult.Result, downloadprods).prodsRowKey
            Mensaje = "Ok."
        Else
            Mensaje = "No se encontro pedido"
        End If
    End Sub
    Public Function obtenerProds(ByVal galviren As SolbeTra, ByVal sTimeStamp As String) As List(Of downloadprods)
        ' Without authorization no query runs; Nothing is returned with the reason in Mensaje.
        If Not galviren.authorizedAccess Then
            Mensaje = "You do not have authorized access"
            Return Nothing
        End If
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        ' Doubling single quotes keeps sTimeStamp inside its literal. With RowKey gt, a previously
        ' seen key yields only rows added after it.
        Dim filtro As String = "PartitionKey eq '" & galviren.getAccount & "' and RowKey gt '" & Replace(sTimeStamp, "'", "''") & "'"
        Dim query As TableQuery(Of downloadprods) = New TableQuery(Of downloadprods)().Where(filtro)
        Table = tableClient.GetTableReference("downloadprods")
        Dim page As Integer = 0
        Dim conts As String = ""
        ' Fetches one segment per call; ContinuationTocken becomes Nothing once the last segment
        ' is read.
        Dim results = Table.ExecuteQuerySegmented(query, ContinuationTocken)
        ContinuationTocken = results.ContinuationToken
        Return results.Results
    End Function
End Class
