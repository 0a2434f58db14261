Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Auth
Imports Microsoft.WindowsAzure.Storage.Table
Public Class downloadexistencia
    Inherits TableEntity

    ''' <summary>
    ''' The account is parsed from the ventas4 setting when the object is created, so both
    ''' constructors can build a table client.
    ''' </summary>
    Private storageAccount As CloudStorageAccount = CloudStorageAccount.Parse(My.MySettings.Default.ventas4)
    Public Mensaje As String
    ''' <summary>
    ''' Carries the paging position between getItems calls; Nothing means the next call starts from
    ''' the first row.
    ''' </summary>
    Public ContinuationTocken As TableContinuationToken = Nothing
    Private Table As CloudTable
    ''' <summary>
    ''' Saved as an ordinary column of the row and read back by getItem.
    ''' </summary>
    Public Property prodsRowKey As String = ""
    Private tableClient As CloudTableClient
    'Constructor
    Public Sub New(ByVal sq As SolbeTra, ByVal GUID As String)
        tableClient = storageAccount.CreateCloudTableClient()
        ' The partition is the account as returned by getAccount, not normalized, which is the
        ' same value getItems filters on.
        PartitionKey = sq.getAccount
        ' The RowKey is UTC time followed by the upper-cased GUID, so keys sort by when the row
        ' was recorded.
        RowKey = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & GUID.Trim.ToUpper
        Table = tableClient.GetTableReference("downloadexistencia")
        Table.CreateIfNotExists()
    End Sub
    Public Sub New()
        tableClient = storageAccount.CreateCloudTableClient()

    End Sub
    Public Sub insertar()
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub
    Public Sub getItem()
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of downloadexistencia)(PartitionKey, RowKey)
        Dim RetrievedResult As TableResult = Table.Execute(retrieveOperation)
        If Not RetrievedResult.Result Is Nothing Then
            PartitionKey = CType(RetrievedResult.Result, downloadexistencia).PartitionKey
            RowKey = CType(RetrievedResult.Result, downloadexistencia).RowKey
            prodsRowKey = CType(RetrievedResult.Result, downloadexistencia).prodsRowKey
            Mensaje = "Ok."
        Else
            Mensaje = "No se encontro pedido"
        End If
    End Sub
    Public Function getItems(ByVal galviren As SolbeTra, ByVal sTimeStamp As String) As List(Of downloadexistencia)
        ' Authorization is checked before any storage access. Failure returns Nothing rather than
        ' an empty list, with the reason in Mensaje.
        If Not galviren.authorizedAccess() Then
            Mensaje = "You do not have authorized access"
            Return Nothing
        End If
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        ' Single quotes in sTimeStamp are doubled to stay inside the filter's string literal, so
        ' a'b becomes 'a''b'. Passing the last RowKey seen returns only rows recorded after it.
        Dim filtro As String = "PartitionKey eq '" & galviren.getAccount & "' and RowKey gt '" & Replace(sTimeStamp, "'", "''") & "'"
        Dim query As TableQuery(Of downloadexistencia) = New TableQuery(Of downloadexistencia)().Where(filtro)
        Table = tableClient.GetTableReference("downloadexistencia")
        Dim page As Integer = 0
        Dim conts As String = ""
        ' Returns a single segment and stores the token, so repeated calls walk through the
        ' remaining rows.
        Dim results = Table.ExecuteQuerySegmented(query, ContinuationTocken)
        ContinuationTocken = results.ContinuationToken
        Return results.Results
    End Function
End Class
