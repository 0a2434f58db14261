' Keeps one text value per name for each account in an Azure table called storageKeys, using the
' account as the partition key and the name as the row key. The constructor that takes parameters
' checks access, chooses the storage connection and opens the table. The entity methods then
' insert, replace, delete, upsert or read that single row through the shared Table reference.
' getItems lists the caller's rows one page per call and carries the continuation token from one
' call to the next. Status text is left in Mensaje.
Partial Public Class SolbeTra

    Partial Private Class storageKeys
        Inherits Microsoft.WindowsAzure.Storage.Table.TableEntity

        ''' <summary>
        ''' This is the value stored as a table column, and getItem fills it from the stored row.
        ''' </summary>
        Public Property storageKey As String = ""

        Sub New(galviren As SolbeTra, storakeName As String)
            ' When access is refused, the constructor returns before any connection, keys or table
            ' are set.
            If Not galviren.authorizedAccess() Then
                Me.Mensaje = "Unauthorized access"
                Exit Sub
            End If
            'Tranfer Account information
            Dim azureAccount As String
            ' A non-empty connection string from getAzure is used first; if it is empty, the
            ' ventas6 application setting is parsed instead.
            azureAccount = galviren.getAzure("<AZURE_ACCESS_KEY>")
            If Not String.IsNullOrEmpty(azureAccount) Then
                storageAccount = Microsoft.WindowsAzure.Storage.CloudStorageAccount.Parse(azureAccount)
            Else
                storageAccount = Microsoft.WindowsAzure.Storage.CloudStorageAccount.Parse(My.MySettings.Default.ventas6)
            End If

            ' Create a table client for interacting with the table service 
            tableClient = storageAccount.CreateCloudTableClient()

            ' Rows are grouped by account, so one account's names cannot collide with another's.
            Me.PartitionKey = galviren.getAccount()
            Me.RowKey = storakeName

            ' Create a reference to a table named "storageKeys" 
            Table = tableClient.GetTableReference("storageKeys")

            ' Create the table if it does not exist. 
            Table.CreateIfNotExists()

        End Sub
        ''' <summary>
        ''' The storage library needs this parameterless constructor to build storageKeys instances
        ''' when it materializes retrieved or queried rows.
        ''' </summary>
        Sub New()

        End Sub
        Sub insertar()
            ' Create the TableOperation object that inserts the entity.
            Dim insertOperation = Microsoft.WindowsAzure.Storage.Table.TableOperation.Insert(Me)

            ' Execute the insert operation.
            Table.Execute(insertOperation)

        End Sub
        Sub update()
            ' A wildcard ETag makes the replace unconditional, so it overwrites any stored version
            ' instead of failing on a version mismatch.
            Me.ETag = "*"
            ' Create the TableOperation object that replaces the entity.
            Dim updateOperation = Microsoft.WindowsAzure.Storage.Table.TableOperation.Replace(Me)

            ' Execute the replace operation.
            Table.Execute(updateOperation)

        End Sub
        Sub delete()
            ' This uses the same wildcard as update, so the row is deleted whatever its current
            ' version is.
            Me.ETag = "*"
            Table = tableClient.GetTableReference("storageKeys")

            ' Create the Delete TableOperation.
            Dim deleteOperation = Microsoft.WindowsAzure.Storage.Table.TableOperation.Delete(Me)

            ' Execute the operation.
            Table.Execute(deleteOperation)
        End Sub
        Sub insertOrUpdate()
            Table = tableClient.GetTableReference("storageKeys")
            'exist?
            Dim retrieve = Microsoft.WindowsAzure.Storage.Table.TableOperation.Retrieve(Of storageKeys)(Me.PartitionKey, Me.RowKey)
            Dim retrievedResult As Microsoft.WindowsAzure.Storage.Table.TableResult = Table.Execute(retrieve)
            If Not retrievedResult.Result Is Nothing Then
                Me.update()
            Else
                Me.insertar()
            End If

        End Sub
        Sub getItem()
            Dim retrieve = Microsoft.WindowsAzure.Storage.Table.TableOperation.Retrieve(Of storageKeys)(Me.PartitionKey, Me.RowKey)
            Dim retrievedResult As Microsoft.WindowsAzure.Storage.Table.TableResult = Me.Table.Execute(retrieve)
            If Not retrievedResult.Result Is Nothing Then
                ' Only storageKey is copied over, because the keys already match the ones used for
                ' the lookup.
                Me.storageKey = CType(retrievedResult.Result, storageKeys).storageKey
                Me.Mensaje = "Ok."
            Else
                Me.Mensaje = "No se encontro registro"
            End If

        End Sub
        Public Function getItems(galviren As SolbeTra) As List(Of storageKeys)
            If Not galviren.authorizedAccess() Then
                Me.Mensaje = "You do not have authorized access"
                Return Nothing
            End If
            Dim filtroString As String

            ' For account x, the filter becomes PartitionKey eq 'x'.
            filtroString = "PartitionKey eq '" & galviren.getAccount() & "'"
            Dim tableClient = storageAccount.CreateCloudTableClient
            Dim query = New Microsoft.WindowsAzure.Storage.Table.TableQuery(Of storageKeys)().Where(filtroString)
            Me.Table = tableClient.GetTableReference("storageKeys")
            Dim nItems As Integer = 0

            Dim Token As String = ""
            ' Each call returns one segment. The stored token resumes after the previous segment,
            ' and a Nothing token starts from the first row.
            Dim tableQueryResult = Me.Table.ExecuteQuerySegmented(query, Me.ContinuationTocken)
            ' The saved token lets the next call fetch the following page, and it becomes Nothing
            ' after the last segment.
            Me.ContinuationTocken = tableQueryResult.ContinuationToken
            getItems = tableQueryResult.Results
        End Function
    End Class
End Class
