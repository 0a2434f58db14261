' Stores serie and folio for a key pair in the facturasglobales table and reads them back; it
' offers insert, unconditional replace and delete, plus an existence check that picks between
' insert and replace. Keys are trimmed and upper-cased on construction, so " abc" and "ABC"
' address the same row.
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table

Public Class facturasglobales : Inherits TableEntity
    Private storageAccount As CloudStorageAccount
    ''' <summary>
    ''' Empty-string defaults mean a new entity writes both columns even when the caller never sets
    ''' them.
    ''' </summary>
    Public Property serie As String = ""
    Public Property folio As String = ""
    Public Mensaje As String
    Private Table As CloudTable
    Private tableClient As CloudTableClient
    Sub New(RFC As String, UUID As String)
        ' Initialize the storage connection 
        Me.PartitionKey = RFC.Trim().ToUpper()
        Me.RowKey = UUID.Trim().ToUpper()
        ' keyString receives RFC as passed, before trimming, while PartitionKey holds the
        ' normalized value.
        Dim ConnectionString = gf.keyString(RFC, "3284388892433223434", "zaldatra")
        storageAccount = CloudStorageAccount.Parse(ConnectionString)
        'table initialization
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("facturasglobales")
        Table.CreateIfNotExists()

    End Sub

    ''' <summary>
    ''' The storage client needs this to build retrieved rows; such instances have no table to run
    ''' operations against.
    ''' </summary>
    Sub New()

    End Sub
    Public Sub insertar()
        Dim insertOperation = TableOperation.Insert(Me)
        ' Execute the insert operation.
        Table.Execute(insertOperation)
    End Sub
    Public Sub update()
        ETag = "*"
        ' Create the Replace TableOperation
        Dim updateOperation = TableOperation.Replace(Me)

        ' Execute the replace operation.
        Table.Execute(updateOperation)
    End Sub
    Public Sub delete()
        ' The "*" ETag deletes regardless of concurrent changes; a missing row makes the delete
        ' throw.
        ETag = "*"
        ' Create the Delete TableOperation
        Dim delOperation = TableOperation.Delete(Me)

        ' Execute the delete operation.
        Table.Execute(delOperation)
    End Sub

    ''' <summary>
    ''' Same retrieve-then-write pattern as Facturas33: replace when the row exists, otherwise
    ''' insert.
    ''' </summary>
    Public Sub insertOrUpdate()
        Table = tableClient.GetTableReference("facturasglobales")
        Dim opt = TableOperation.Retrieve(Of facturasglobales)(PartitionKey, RowKey)
        Dim results As TableResult = Table.Execute(opt)

        If results.Result IsNot Nothing Then
            Me.update()
        Else
            Me.insertar()
        End If
    End Sub

    ''' <summary>
    ''' Mensaje is a field and is not stored, so it only tells this caller whether the row was
    ''' found.
    ''' </summary>
    Public Sub obtenerFactura()
        Dim opt = TableOperation.Retrieve(Of facturasglobales)(PartitionKey, RowKey)
        Dim results As TableResult = Table.Execute(opt)

        If results.Result IsNot Nothing Then
            serie = DirectCast(results.Result, facturasglobales).serie
            folio = DirectCast(results.Result, facturasglobales).folio
            Mensaje = "Ok."
        Else
            Mensaje = "No se encontro factura"
        End If
    End Sub

End Class
