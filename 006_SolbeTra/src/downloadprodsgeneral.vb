Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Blob
Imports Microsoft.WindowsAzure.Storage.Table
''' <summary>
''' Table entity in "downloadprodsgeneral" whose rows all share the "downloadgeneral" partition and
''' carry prodsPartitionKey, prodsRowKey and eliminar strings.
''' </summary>
Public Class downloadprodsgeneral
    Inherits TableEntity

    Private storageAccount As CloudStorageAccount
    Public Mensaje As String
    ''' <summary>
    ''' Kept between obtenerProds calls so that repeated calls page through one result set; Nothing
    ''' means start or finished.
    ''' </summary>
    Public ContinuationTocken As TableContinuationToken = Nothing
    Dim Table As CloudTable
    Dim tableClient As CloudTableClient

    Public Property prodsPartitionKey As String = ""
    Public Property prodsRowKey As String = ""
    Public Property eliminar As String = ""

    Public Sub New(cuenta As String, GUID As String)
        PartitionKey = "downloadgeneral"
        ' RowKey begins with the UTC time in sortable ISO form to 100-nanosecond precision, so
        ' rows order by creation time within the single partition; account "c1" and GUID " ab-c "
        ' give "<time>-c1-AB-C".
        RowKey = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "-" & cuenta & "-" & GUID.Trim.ToUpper

        ' The account picks the connection string and appears in RowKey, but not in PartitionKey.
        Dim conStr As String = gf.keyString(cuenta, "3284388892433223434", "ventas1")

        storageAccount = CloudStorageAccount.Parse(conStr)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("downloadprodsgeneral")
        Table.CreateIfNotExists()
    End Sub

    ''' <summary>
    ''' Used when the storage library creates query and Retrieve results; such instances have no
    ''' table, so insertar and getItem cannot run on them.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub insertar()
        Dim operation1 As TableOperation = TableOperation.Insert(Me)
        Table.Execute(operation1)
    End Sub
    ''' <summary>
    ''' A hit copies keys and payload and sets Mensaje to "Ok."; a miss keeps the fields and sets
    ''' "No se encontro pedido".
    ''' </summary>
    Public Sub getItem()
        Dim operation1 As TableOperation = TableOperation.Retrieve(Of downloadprodsgeneral)(PartitionKey, RowKey)
        Dim result As TableResult = Table.Execute(operation1)
        If result.Result IsNot Nothing Then
            PartitionKey = CType(result.Result, downloadprodsgeneral).PartitionKey
            RowKey = CType(result.Result, downloadprodsgeneral).RowKey
            prodsPartitionKey = CType(result.Result, downloadprodsgeneral).prodsPartitionKey
            prodsRowKey = CType(result.Result, downloadprodsgeneral).prodsRowKey
            eliminar = CType(result.Result, downloadprodsgeneral).eliminar
            Mensaje = "Ok."
        Else
            Mensaje = "No se encontro pedido"
        End If
    End Sub


    ''' <summary>
    ''' filtro is used as the raw filter, so callers pass a complete, already escaped OData
    ''' expression; a wrong key returns Nothing; needs the keyed constructor for storageAccount.
    ''' </summary>
    Public Function obtenerProds(key As String, filtro As String) As List(Of downloadprodsgeneral)
        If key <> "YOUR_DOWNLOAD_KEY" Then
            Return Nothing
        End If
        Dim tableClient As CloudTableClient
        Dim query As TableQuery(Of downloadprodsgeneral)
        Dim queryString As String
        tableClient = storageAccount.CreateCloudTableClient()
        query = New TableQuery(Of downloadprodsgeneral)().Where(filtro)
        Table = tableClient.GetTableReference("downloadprodsgeneral")
        Dim nCount = 0
        Dim strME As String = ""
        ' Only one segment comes back; loop while ContinuationTocken is not Nothing to read
        ' everything.
        Dim resultado = Table.ExecuteQuerySegmented(Of downloadprodsgeneral)(query, ContinuationTocken)
        ContinuationTocken = resultado.ContinuationToken
        Return resultado.Results
    End Function

End Class
