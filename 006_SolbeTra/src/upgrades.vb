Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table
Public Class upgrades
    Inherits TableEntity
    ''' <summary>
    ''' storageAccount is set only by the two argument-taking constructors. On an instance built
    ''' with the parameterless constructor, getUpgrades would have no account to use.
    ''' </summary>
    Private storageAccount As CloudStorageAccount
    Public Mensaje As String
    ''' <summary>
    ''' fileName is the only custom property stored in each row. Mensaje is a field, so it is not
    ''' persisted.
    ''' </summary>
    Public Property fileName As String
    Dim Table As CloudTable
    Dim tableClient As CloudTableClient


    Sub New(ByVal galviren As SolbeTra, ByVal cuenta As String, ByVal fileName As String)

        If galviren.authorizedAccess() = False Then
            Mensaje = "Error: Acceso no autorizado"
            Return
        End If

        Me.fileName = fileName
        Me.PartitionKey = cuenta
        ' A timestamp followed by a new GUID makes every RowKey unique and sorts the rows by
        ' creation time within the account.
        Me.RowKey = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") + Guid.NewGuid().ToString
        Dim skey As String = gf.keyString(cuenta, "3284388892433223434", "ventas0")
        storageAccount = CloudStorageAccount.Parse(skey)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("upgrades")
        ' CreateIfNotExists makes the first use against a given storage account create the
        ' upgrades table.
        Table.CreateIfNotExists()


    End Sub
    ''' <summary>
    ''' This constructor skips the authorization check and takes an existing RowKey. That lets a
    ''' caller address one known row for getUpgrade, update or insertOrUpdate.
    ''' </summary>
    Sub New(ByVal cuenta As String, ByVal guid As String, ByVal fileName As String)

        Me.PartitionKey = cuenta
        Me.RowKey = guid
        Me.fileName = fileName
        Dim skey As String = gf.keyString(cuenta, "3284388892433223434", "ventas0")
        storageAccount = CloudStorageAccount.Parse(skey)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("upgrades")
        Table.CreateIfNotExists()


    End Sub
    Sub New()
    End Sub
    Public Sub insertar()

        Dim insertOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub
    Sub update()

        ' ETag "*" overwrites the row whatever its current version is. Replace still fails when
        ' the row is missing.
        Me.ETag = "*"
        Dim replaceOperation = TableOperation.Replace(Me)
        Table.Execute(replaceOperation)
    End Sub

    Public Sub insertOrUpdate()

        Table = tableClient.GetTableReference("upgrades")
        Dim retrieveOperation = TableOperation.Retrieve(Of upgrades)(Me.PartitionKey, Me.RowKey)
        ' The existence check and the write are separate requests and are not atomic.
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
        If (retrievedResult.Result IsNot Nothing) Then
            update()
            Return
        End If

        insertar()

    End Sub

    ''' <summary>
    ''' Results are always restricted to this instance's PartitionKey. A non-empty filtro must be a
    ''' complete table filter expression; for example, filtro "RowKey gt 'x'" yields "(PartitionKey
    ''' eq 'acct') and (RowKey gt 'x')".
    ''' </summary>
    Public Function getUpgrades(ByVal filtro As String) As String


        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Dim condicion As String = TableQuery.GenerateFilterCondition("PartitionKey", QueryComparisons.Equal, Me.PartitionKey)
        If Not String.IsNullOrEmpty(filtro) Then
            condicion = TableQuery.CombineFilters(condicion, TableOperators.And, filtro)
        End If
        Dim query = New TableQuery(Of upgrades)().Where(condicion)
        Table = tableClient.GetTableReference("upgrades")

        Dim total As Integer = 0
        Dim xml As String = ""

        xml += "<upgradess>" + vbNewLine
        ' The loop keeps requesting segments until the service returns no continuation token.
        ' Unlike downloadTraspasos, one call therefore returns every matching row.
        Dim continuationTocken As TableContinuationToken = New TableContinuationToken()
        Do
            Dim Result As TableQuerySegment(Of upgrades) = Table.ExecuteQuerySegmented(query, continuationTocken)
            continuationTocken = Result.ContinuationToken

            For Each item As upgrades In Result.Results
                xml += "<upgrades"
                ' Escape turns quotes, ampersands and angle brackets into entities, so key values
                ' cannot break the single-quoted attributes. Timestamp needs no escaping because
                ' its format has none of those characters.
                xml += " PartitionKey='" + System.Security.SecurityElement.Escape(item.PartitionKey) + "'"
                xml += " RowKey='" + System.Security.SecurityElement.Escape(item.RowKey) + "'"
                xml += " Timestamp='" + item.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") + "'"
                xml += " fileName='" + System.Security.SecurityElement.Escape(item.fileName) + "'"
                xml += " />" + vbNewLine
            Next
        Loop While continuationTocken IsNot Nothing


        xml += "</upgradess>" + vbNewLine

        Return xml

    End Function
    Sub getUpgrade()


        Dim retrieveOperation = TableOperation.Retrieve(Of upgrades)(Me.PartitionKey, Me.RowKey)
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
        ' fileName is replaced only when the row exists. On a miss, the previous value stays and
        ' Mensaje names the missing RowKey.
        If retrievedResult.Result IsNot Nothing Then
            fileName = CType(retrievedResult.Result, upgrades).fileName
            Mensaje = "Ok."

        Else
            Mensaje = "No se encontro elemento: " + Me.RowKey
        End If

    End Sub

End Class
