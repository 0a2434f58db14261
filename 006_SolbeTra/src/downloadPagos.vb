Imports Microsoft.WindowsAzure
Imports Microsoft.WindowsAzure.Storage ' Namespace for Azure Storage
Imports Microsoft.WindowsAzure.Storage.Auth
Imports Microsoft.WindowsAzure.Storage.Blob
Imports Microsoft.WindowsAzure.Storage.Table ' Namespace for Table storage types

''' <summary>
''' Records payment-download entries in the "downloadpagos" table, one partition per lowercased RFC.
''' The constructor builds both keys, derives the connection string from the RFC through
''' gf.keyString and creates the table if needed. The instance then writes itself through insertar,
''' update or insertOrUpdate, and obtenerPagos pages through its partition using the
''' ContinuationTocken kept on the instance.
''' </summary>
Public Class downloadPagos
    Inherits TableEntity

    Private storageAccount As CloudStorageAccount

    Public Mensaje As String

    Dim Table As CloudTable
    Dim tableClient As CloudTableClient

    Public ContinuationTocken As TableContinuationToken = Nothing

    Public Sub New(ByVal RFC As String, ByVal GUID As String)
        Me.PartitionKey = RFC.ToLower
        ' The fixed-width UTC pattern, with seven fractional digits and a trailing Z, keeps string
        ' order equal to time order, so rows in a partition list in creation order. The trimmed
        ' lowercase GUID after it keeps keys made in the same tick distinct.
        Me.RowKey = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & GUID.ToLower.Trim

        ' The connection string is derived from the trimmed, uppercased RFC, while PartitionKey
        ' uses the lowercased RFC without trimming.
        Dim key As String = gf.keyString(RFC.Trim.ToUpper, "3284388892433223434", "ventas0")
        storageAccount = CloudStorageAccount.Parse(key)
        ' Create the table client.
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("downloadpagos")
        Table.CreateIfNotExists()
    End Sub
    ''' <summary>
    ''' Parameterless constructor needed by the table library to build rows returned by queries;
    ''' such instances have no Table of their own.
    ''' </summary>
    Public Sub New()

    End Sub
    Public Sub insertar()
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub
    Public Sub update()
        ' A wildcard ETag makes Replace overwrite any stored version; it still fails when the row
        ' is missing.
        Me.ETag = "*"
        Dim Operation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(Operation)
    End Sub

    Public Sub insertOrUpdate()
        Table = tableClient.GetTableReference("downloadpagos")
        ' Because RowKey embeds the construction time, a freshly built instance normally has no
        ' stored row, and this takes the insert branch.
        Dim Operation As TableOperation = TableOperation.Retrieve(Of downloadPagos)(Me.PartitionKey, Me.RowKey)
        Dim Result As TableResult = Table.Execute(Operation)

        If Result.Result IsNot Nothing Then
            Me.update()
        Else
            Me.insertar()
        End If
    End Sub
    ''' <summary>
    ''' filtro is a raw OData filter ANDed with the partition condition, and a null or blank filtro
    ''' returns the whole partition. Each call returns one page and saves the continuation token for
    ''' the next call.
    ''' </summary>
    Public Function obtenerPagos(filtro As String) As List(Of downloadPagos)

        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Dim CondQuery As String = TableQuery.GenerateFilterCondition("PartitionKey", QueryComparisons.Equal, Me.PartitionKey)
        If Not String.IsNullOrWhiteSpace(filtro) Then
            CondQuery = TableQuery.CombineFilters(CondQuery, TableOperators.And, filtro)
        End If

        Dim query = New TableQuery(Of downloadPagos)().Where(CondQuery)
        Table = tableClient.GetTableReference("downloadpagos")
        Dim recordscount As Integer = 0
        Dim nextpartitionkey As String = ""
        Dim resultSegment As TableQuerySegment(Of downloadPagos) = Table.ExecuteQuerySegmented(query, Me.ContinuationTocken, Nothing, Nothing)
        Me.ContinuationTocken = resultSegment.ContinuationToken

        Return resultSegment.Results
    End Function

End Class
