' Keeps one integer folio per RFC and serie in the "folios" table, with the RFC as partition and
' the serie as row key. The keyed constructor normalizes both keys, opens the connection that
' gf.keyString returns for "ventas0" and creates the table when absent. obtenerFolio reads the
' stored value into folio, and insertOrUpdate writes the current one back. The parameterless
' constructor serves deserialization only.
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Auth
Imports Microsoft.WindowsAzure.Storage.Blob
Imports Microsoft.WindowsAzure.Storage.Table
Imports Microsoft.WindowsAzure.Storage.Queue
Public Class folios
    Inherits TableEntity
    Private storageAccount As CloudStorageAccount
    ''' <summary>
    ''' Folio del CFDI
    ''' </summary>
    ''' <returns></returns>
    Public Property folio As Integer
    Public Mensaje As String
    Private Table As CloudTable
    Private tableClient As CloudTableClient
    Public Sub New(RFC As String, serie As String)
        MyBase.New()
        ' Keys are trimmed and upper-cased, so " abc1 " and "ABC1" address the same row.
        PartitionKey = RFC.Trim.ToUpper
        RowKey = serie.Trim.ToUpper
        ' keyString ignores its account argument, so every RFC uses the same "ventas0" connection.
        Dim s = gf.keyString(RFC, "3284388892433223434", "ventas0")
        storageAccount = CloudStorageAccount.Parse(s)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("folios")
        Table.CreateIfNotExists()
    End Sub
    Public Sub New()

    End Sub
    Public Sub insertar()
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub
    Public Sub update()
        ' Unconditional replace that ignores concurrent writers; it fails if the row is missing.
        ETag = "*"
        Dim replaceOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(replaceOperation)
    End Sub
    Public Sub delete()
        ETag = "*"
        Dim deleteOperation As TableOperation = TableOperation.Delete(Me)
        Table.Execute(deleteOperation)
    End Sub
    Public Sub insertOrUpdate()
        Table = tableClient.GetTableReference("folios")
        ' Read-then-write is not atomic, so two callers can both see no row and the second insert
        ' throws.
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of folios)(Me.PartitionKey, Me.RowKey)
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
        If Not retrievedResult.Result Is Nothing Then
            update()
        Else
            insertar()
        End If
    End Sub
    Public Sub obtenerFolio()
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of folios)(Me.PartitionKey, Me.RowKey)
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
        ' When no row exists, folio keeps its previous value (0 on a new instance) and only
        ' Mensaje signals the miss.
        If Not retrievedResult.Result Is Nothing Then
            Me.folio = (CType(retrievedResult.Result, folios)).folio
            Mensaje = "Ok."
        Else
            Mensaje = "No se encontro rfc"
        End If
    End Sub
End Class
