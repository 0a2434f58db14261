Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table
Public Class downloadTraspasos
    Inherits TableEntity
    ''' <summary>
    ''' traspasoRowKey and sucursal are public properties, so the table SDK stores them in the row
    ''' along with the keys. Mensaje is a public field, not a property, so it is never written to
    ''' the table.
    ''' </summary>
    Public Property traspasoRowKey As String = ""
    Public Property sucursal As String = ""
    ''' <summary>
    ''' The account is parsed from the ventas4 setting each time an instance is created. This
    ''' includes the parameterless constructor that the SDK uses when it builds query results, so a
    ''' malformed setting makes every construction throw.
    ''' </summary>
    Dim storageAccount As CloudStorageAccount = CloudStorageAccount.Parse(My.MySettings.Default.ventas4)
    Public Mensaje As String
    Dim Table As CloudTable
    Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
    ''' <summary>
    ''' This token keeps the paging position between successive getDownloads calls on the same
    ''' instance. Nothing means the next call starts from the first matching row.
    ''' </summary>
    Public ContinuationTocken As TableContinuationToken = Nothing

    Sub New(ByVal galviren As SolbeTra, ByVal GUID As String, ByVal traspasoRowKey As String, ByVal sucursal As String)
        ' On denial the constructor returns before Table is assigned. Callers should check Mensaje
        ' before calling insertar, update or getDownload on this instance.
        If galviren.authorizedAccess() = False Then
            Mensaje = "Error: Access denied"
            Return
        End If

        Me.PartitionKey = galviren.getAccount()
        ' The fixed-width UTC timestamp prefix makes rows within an account sort by creation time.
        ' The trimmed, lower-cased GUID suffix keeps two rows created in the same tick distinct.
        ' getDownloads relies on this prefix for its RowKey comparison.
        Me.RowKey = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") + GUID.ToLower.Trim
        Me.traspasoRowKey = traspasoRowKey
        Me.sucursal = sucursal
        Table = tableClient.GetTableReference("downloadtraspasos")
        Table.CreateIfNotExists()

    End Sub

    Public Sub New()
    End Sub

    Public Sub insertar(ByVal galviren As SolbeTra)
        If galviren.authorizedAccess() = False Then
            Mensaje = "Error: Access denied"
            Return
        End If
        Dim insertOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub

    Public Sub update(ByVal galviren As SolbeTra)
        If galviren.authorizedAccess() = False Then
            Mensaje = "Error: Access denied"
            Return
        End If
        ' An ETag of "*" makes Replace overwrite the row whatever its current version is. Replace
        ' still fails if the row does not exist.
        Me.ETag = "*"
        Dim replaceOperation = TableOperation.Replace(Me)
        Table.Execute(replaceOperation)
    End Sub

    Public Sub insertOrUpdate(ByVal galviren As SolbeTra)
        If galviren.authorizedAccess() = False Then
            Mensaje = "Error: Access denied"
            Return
        End If

        ' Table is assigned here, so the following update or insertar call has a table reference
        ' even if the constructor did not set one.
        Table = tableClient.GetTableReference("downloadtraspasos")
        ' The existence check and the write are two separate requests. A row created in between
        ' makes insertar fail with a conflict.
        Dim retrieveOperation = TableOperation.Retrieve(Of downloadTraspasos)(Me.PartitionKey, Me.RowKey)
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
        If (retrievedResult.Result IsNot Nothing) Then
            update(galviren)
            Return
        End If

        insertar(galviren)
    End Sub

    Public Sub getDownload()

        ' Unlike the other methods, this one does no authorization check. It depends on Table
        ' having been set by the four-argument constructor or by insertOrUpdate.
        Dim retrieveOperation = TableOperation.Retrieve(Of downloadTraspasos)(PartitionKey, RowKey)
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
        If (retrievedResult.Result IsNot Nothing) Then
            Me.PartitionKey = CType(retrievedResult.Result, downloadTraspasos).PartitionKey
            Me.RowKey = CType(retrievedResult.Result, downloadTraspasos).RowKey
            Me.traspasoRowKey = CType(retrievedResult.Result, downloadTraspasos).traspasoRowKey
            Me.sucursal = CType(retrievedResult.Result, downloadTraspasos).sucursal
            Mensaje = "Ok."
        Else
            Mensaje = "No se encontro registro"
        End If

    End Sub

    Public Function getDownloads(ByVal galviren As SolbeTra, ByVal sTimeStamp As String) As List(Of downloadTraspasos)

        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()

        If galviren.authorizedAccess() = False Then

            Return Nothing
        End If

        ' An empty bound falls back to a fixed early date. Because every RowKey starts with an ISO
        ' timestamp, that date selects all rows created after it.
        If String.IsNullOrEmpty(sTimeStamp) Then
            sTimeStamp = "2018-01-01"
        End If
        ' RowKey is compared as a string, so a bare day such as "yyyy-MM-dd" works as a bound.
        ' Keys from that same day share the prefix and are longer, so they sort after it and are
        ' included.
        Dim str As String = TableQuery.CombineFilters(TableQuery.GenerateFilterCondition("PartitionKey", QueryComparisons.Equal, galviren.getAccount()), TableOperators.And, TableQuery.GenerateFilterCondition("RowKey", QueryComparisons.GreaterThan, sTimeStamp))
        Dim query = New TableQuery(Of downloadTraspasos)().Where(str)
        Table = tableClient.GetTableReference("downloadtraspasos")
        Dim total As Integer = 0
        Dim xml As String = ""
        ' Only one segment is fetched per call. The caller repeats the call until
        ' ContinuationTocken comes back Nothing, and a denied call returns Nothing instead of a
        ' list.
        Dim Result As TableQuerySegment(Of downloadTraspasos) = Table.ExecuteQuerySegmented(query, ContinuationTocken)
        ContinuationTocken = Result.ContinuationToken
        Return Result.Results

    End Function

End Class
