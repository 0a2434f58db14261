' Keeps one counter row per RFC and series in the Azure table "Folios", with the value stored as
' the string Folio. The constructor binds the keys and opens the table. obtenerFolio reads the
' stored value and its ETag, and the caller then changes Folio and writes it back with update or
' insertOrUpdate, so that the write is conditioned on what was read.
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table

Public Class FolioRFC
    Inherits TableEntity
    Dim storageAccount As CloudStorageAccount
    Public Property Folio As String
    Public Mensaje As String
    Private tableClient As CloudTableClient
    Private Table As CloudTable
    Public Sub New(RFC As String, Serie As String)
        Me.PartitionKey = RFC
        Me.RowKey = Serie
        ' Here the storage key string is derived from the RFC argument itself, not from a SolbeTra
        ' account.
        Dim keys As String = gf.keyString(RFC, "3284388892433223434", "zaldatra")
        storageAccount = CloudStorageAccount.Parse(keys)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("Folios")
        Table.CreateIfNotExists()
    End Sub
    Public Sub New()
    End Sub
    Public Sub insertar()
        Dim Operation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(Operation)
    End Sub
    Public Sub update()
        ' Replace conditioned on the ETag read by obtenerFolio; unconditional when none was read.
        If String.IsNullOrEmpty(ETag) Then
            ETag = "*"
        End If
        Dim Operation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(Operation)
    End Sub
    Public Sub insertOrUpdate()
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("Folios")
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of FolioRFC)(PartitionKey, RowKey)
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
        ' An existing row goes straight to update, which uses the ETag from obtenerFolio when one
        ' was read.
        If (Not IsNothing(retrievedResult.Result)) Then
            update()
        Else
            Try
                insertar()
            Catch ex As StorageException When ex.RequestInformation IsNot Nothing AndAlso ex.RequestInformation.HttpStatusCode = 409
                update()
            End Try
        End If
    End Sub
    Public Function obtenerFolio() As Long
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("Folios")
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of FolioRFC)(PartitionKey, RowKey)
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
        If (Not IsNothing(retrievedResult.Result)) Then
            Me.Folio = DirectCast(retrievedResult.Result, FolioRFC).Folio
            ' Keeping the stored ETag makes the next update fail with a precondition error if
            ' another writer changed the row in the meantime.
            Me.ETag = DirectCast(retrievedResult.Result, FolioRFC).ETag
            Mensaje = "Ok"
        Else
            Mensaje = "Error al recuperar el folio"
        End If
        ' When the row is not found, Folio keeps its earlier value; a Folio that is not numeric
        ' makes CLng throw.
        Return CLng(Me.Folio)
    End Function
End Class
