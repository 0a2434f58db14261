' Two table entities page through cancellation records in Azure Table storage, one table per
' class. An instance built from an RFC parses a connection string and keeps the storage account.
' getItems then checks a fixed key, runs the caller's filter and returns one result segment. It
' stores the continuation token, so the next call on the same instance fetches the following
' segment. The parameterless constructors let the table SDK build query results as these types.
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Auth
Imports Microsoft.WindowsAzure.Storage.Table
Public Class Cancelaciones32
    Inherits TableEntity
    Private storageAccount As CloudStorageAccount
    Public Mensaje As String
    Private Table As CloudTable 'Tabla de Azure
    Private tableClient As CloudTableClient
    ''' <summary>
    ''' Holds the position between getItems calls; Nothing means start at the first segment.
    ''' </summary>
    Public ContinuationTocken As TableContinuationToken = Nothing

    Public Sub New()
        ContinuationTocken = Nothing
    End Sub
    ''' <summary>
    ''' The RFC is trimmed and upper-cased before going to gf.keyString along with two fixed
    ''' arguments. The result is parsed as the storage connection string.
    ''' </summary>
    Public Sub New(ByVal rfc As String)
        ContinuationTocken = Nothing
        Dim connectionString = gf.keyString(rfc.Trim.ToUpper, "3284388892433223434", "zaldatra")
        storageAccount = CloudStorageAccount.Parse(connectionString)
        tableClient = storageAccount.CreateCloudTableClient()
    End Sub
    ''' <summary>
    ''' Needs an instance built with an RFC, because storageAccount is otherwise Nothing. A wrong
    ''' keyString sets Mensaje and returns Nothing rather than an empty list, and leaves the token
    ''' unchanged. filtro is an OData filter such as "PartitionKey eq 'X'" and is sent as is.
    ''' </summary>
    Public Function getItems(ByVal keyString As String, ByVal filtro As String) As List(Of Cancelaciones32)
        If keyString <> "ACCESS_KEY_PLACEHOLDER" Then
            Mensaje = "Access denied"
            Return Nothing
        End If

        Dim tableClient = storageAccount.CreateCloudTableClient()
        Dim query As TableQuery(Of Cancelaciones32) = New TableQuery(Of Cancelaciones32)().Where(filtro)
        Table = tableClient.GetTableReference("CancelacionesNew")
        Dim count As Integer = 0
        Dim tk As String = ""
        ' Fetches at most one segment. When no more data remains the token becomes Nothing, so a
        ' further call starts again from the beginning.
        Dim queryResult As TableQuerySegment(Of Cancelaciones32) = Table.ExecuteQuerySegmented(query, ContinuationTocken, Nothing, Nothing)
        ContinuationTocken = queryResult.ContinuationToken
        Return queryResult.Results
    End Function
End Class
Public Class Cancelaciones33
    Inherits TableEntity
    Private storageAccount As CloudStorageAccount
    Public Mensaje As String
    Private Table As CloudTable 'Tabla de Azure
    Private tableClient As CloudTableClient
    Public ContinuationTocken As TableContinuationToken = Nothing
    Public Sub New()
        ContinuationTocken = Nothing
    End Sub

    Public Sub New(ByVal rfc As String)
        ContinuationTocken = Nothing
        Dim connectionString = gf.keyString(rfc.Trim.ToUpper, "3284388892433223434", "zaldatra")
        storageAccount = CloudStorageAccount.Parse(connectionString)
        tableClient = storageAccount.CreateCloudTableClient()
    End Sub
    ''' <summary>
    ''' Same flow as Cancelaciones32.getItems, but reads the Cancelaciones33 table.
    ''' </summary>
    Public Function getItems(ByVal keyString As String, ByVal filtro As String) As List(Of Cancelaciones33)
        If keyString <> "ACCESS_KEY_PLACEHOLDER" Then
            Mensaje = "Access denied"
            Return Nothing
        End If

        Dim tableClient = storageAccount.CreateCloudTableClient()
        Dim query As TableQuery(Of Cancelaciones33) = New TableQuery(Of Cancelaciones33)().Where(filtro)
        Table = tableClient.GetTableReference("Cancelaciones33")
        Dim count As Integer = 0
        Dim tk As String = ""
        Dim queryResult As TableQuerySegment(Of Cancelaciones33) = Table.ExecuteQuerySegmented(query, ContinuationTocken, Nothing, Nothing)
        ContinuationTocken = queryResult.ContinuationToken
        Return queryResult.Results
    End Function
End Class
