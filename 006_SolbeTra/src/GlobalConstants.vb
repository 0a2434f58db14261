' Stores one accesskey value per row of the "GlobalConstants" table, and each instance is both the
' row and its own link to that table. The SolbeTra constructor checks authorization, builds the
' storage connection through gf.keyString with "ventas0", sets PartitionKey to the account and
' creates the table when absent. The caller must then set RowKey before getItem, insertar, update,
' delete or insertOrUpdate. Denied access and missing rows are reported through Mensaje, while
' storage errors surface as exceptions. The parameterless constructor lets the storage library
' materialize query results, and those instances have no table, so their data methods cannot run.
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Auth
Imports Microsoft.WindowsAzure.Storage.Blob
Imports Microsoft.WindowsAzure.Storage.Table
Imports Microsoft.WindowsAzure.Storage.Queue
''' <summary>
''' Per-account settings rows. PartitionKey is the account from SolbeTra, and the caller sets
''' RowKey before any read or write.
''' </summary>
Public Class GlobalConstants
    Inherits TableEntity
    ''' <summary>
    ''' Being a property, this value is written to and read back from the row, while public fields
    ''' such as Mensaje are not stored.
    ''' </summary>
    Public Property accesskey As String = ""
    Private storageAccount As CloudStorageAccount
    Public Mensaje As String
    ''' <summary>
    ''' getItems saves each segment's token here, so the next call resumes after the last returned
    ''' row; Nothing means start from the beginning.
    ''' </summary>
    Public ContinuationTocken As TableContinuationToken = Nothing
    Private Table As CloudTable
    Private tableClient As CloudTableClient
    Public Sub New(galviren As SolbeTra)
        ' On denial the instance keeps Nothing for its storage fields, so callers should check
        ' Mensaje before using it.
        If Not galviren.authorizedAccess() Then
            Mensaje = "Unauthorized access"
            Exit Sub
        End If
        Dim s = gf.keyString(galviren.getAccount, "3284388892433223434", "ventas0")
        storageAccount = CloudStorageAccount.Parse(s)
        tableClient = storageAccount.CreateCloudTableClient()
        ' All rows built from the same SolbeTra account share one partition, which getItems later
        ' filters on.
        MyBase.PartitionKey = galviren.getAccount
        Table = tableClient.GetTableReference("GlobalConstants")
        Table.CreateIfNotExists()
    End Sub
    Public Sub New()

    End Sub
    Public Sub insertar()
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub
    Public Sub update()
        ' A wildcard ETag makes the replace unconditional, overwriting concurrent changes; the
        ' replace still fails when the row does not exist.
        ETag = "*"
        Dim replaceOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(replaceOperation)
    End Sub
    Public Sub delete()
        ' Unconditional delete; a missing row makes Execute throw.
        ETag = "*"
        Table = tableClient.GetTableReference("GlobalConstants")
        Dim deleteOperation As TableOperation = TableOperation.Delete(Me)
        Table.Execute(deleteOperation)
    End Sub
    Public Sub insertOrUpdate()
        Table = tableClient.GetTableReference("GlobalConstants")
        ' A read and then a write are two separate calls, so a row created by someone else between
        ' them makes insertar fail with a conflict.
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of GlobalConstants)(Me.PartitionKey, Me.RowKey)
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
        If Not retrievedResult.Result Is Nothing Then
            update()
        Else
            insertar()
        End If

    End Sub
    Public Sub getItem()
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of GlobalConstants)(Me.PartitionKey, Me.RowKey)
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
        If Not retrievedResult.Result Is Nothing Then
            ' Only accesskey is copied from the fetched row, and the instance's own keys and table
            ' stay as they were.
            accesskey = (CType(retrievedResult.Result, GlobalConstants)).accesskey
            Mensaje = "Ok."
        Else
            Mensaje = "No se encontro registro"
        End If
    End Sub
    Public Function getItems(galviren As SolbeTra) As List(Of GlobalConstants)
        If Not galviren.authorizedAccess() Then
            Mensaje = "You do not have authorized access"
            Return Nothing
        End If
        ' The account text is concatenated directly into the OData filter, limiting results to
        ' that partition.
        Dim filter As String = "PartitionKey eq '" & galviren.getAccount & "'"
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Dim query As TableQuery(Of GlobalConstants) = (New TableQuery(Of GlobalConstants)()).Where(filter)
        Table = tableClient.GetTableReference("GlobalConstants")
        Dim QueryCount As Integer = 0
        Dim retorno As String = ""
        ' Each call returns one segment only, so callers repeat until ContinuationTocken comes
        ' back as Nothing.
        Dim Response As TableQuerySegment(Of GlobalConstants) = Table.ExecuteQuerySegmented(query, ContinuationTocken, Nothing, Nothing)
        ContinuationTocken = Response.ContinuationToken
        Return Response.Results
    End Function
End Class
