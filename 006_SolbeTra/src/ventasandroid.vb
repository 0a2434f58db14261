Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table
Imports System.Linq
Imports System.Web
Imports System.Web.Services
Imports System.Xml.Serialization
''' <summary>
''' Entity of the "ventasandroid" table keyed by RFC as PartitionKey, with the persisted text
''' property lineaxml; mensaje is a plain field and is not stored.
''' </summary>
Public Class ventasandroid
    Inherits TableEntity
    Dim storageAccount As CloudStorageAccount
    Public Property lineaxml As String
    Public mensaje As String
    Dim Table As CloudTable
    Dim tableClient As CloudTableClient

    ''' <summary>
    ''' Gives the row a fresh random GUID as RowKey, for creating a new record; the other
    ''' constructor takes an existing RowKey to address a stored one.
    ''' </summary>
    Public Sub New(RFC As String)
        PartitionKey = RFC
        RowKey = Guid.NewGuid().ToString()
        Dim connectionString = gf.keyString(RFC, "3284388892433223434", "ventas1")
        storageAccount = CloudStorageAccount.Parse(connectionString)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("ventasandroid")
        Table.CreateIfNotExists()
    End Sub
    Public Sub New(RFC As String, GUID As String)
        PartitionKey = RFC
        RowKey = GUID
        Dim connectionString = gf.keyString(RFC, "3284388892433223434", "ventas1")
        storageAccount = CloudStorageAccount.Parse(connectionString)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("ventasandroid")
        Table.CreateIfNotExists()
    End Sub
    ''' <summary>
    ''' Used by the SDK to materialize retrieve and query results; such instances have no table to
    ''' write to.
    ''' </summary>
    Public Sub New()

    End Sub
    Public Sub insertar()
        Dim insertOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub
    Public Sub update()
        ETag = "*"
        Dim replaceoperation = TableOperation.Replace(Me)
        Table.Execute(replaceoperation)
    End Sub
    Public Sub delete()
        ' "*" deletes whatever version is stored; Delete fails if the row is already gone.
        ETag = "*"
        Dim deleteOperation = TableOperation.Delete(Me)
        Table.Execute(deleteOperation)
    End Sub
    Public Sub insertOrUpdate()
        Table = tableClient.GetTableReference("ventasandroid")
        Dim retrieveoperation = TableOperation.Retrieve(Of ventasandroid)(PartitionKey, RowKey)
        Dim result = Table.Execute(retrieveoperation)
        If Not result.Result Is Nothing Then
            update()
        Else
            insertar()
        End If

    End Sub
    ''' <summary>
    ''' Loads lineaxml of the row named by the current keys into this instance and reports the
    ''' outcome in mensaje.
    ''' </summary>
    Public Sub obtenerventaandroid()

        Dim retrieveoperation = TableOperation.Retrieve(Of ventasandroid)(Me.PartitionKey, Me.RowKey)
        Dim result = Table.Execute(retrieveoperation)
        If Not result.Result Is Nothing Then
            lineaxml = CType(result.Result, ventasandroid).lineaxml
            mensaje = "Ok."

        Else
            mensaje = "No se encontro dispotivos"

        End If

    End Sub

    Public Function obtenerventasandroid(PartitionKey As String) As String


        Dim client = storageAccount.CreateCloudTableClient()
        Table = client.GetTableReference("ventasandroid")


        ' Single quotes are doubled for the OData literal, so an RFC O'X becomes 'O''X'; Nothing
        ' is treated as empty.
        Dim query As String = "(PartitionKey eq '" & If(PartitionKey, "").Replace("'", "''") & "')"
        Dim query1 = (New TableQuery(Of ventasandroid)()).Where(query)
        Dim cli = 0
        Dim tt As String = ""
        ' ExecuteQuery follows continuation tokens itself, so every row of the partition is read
        ' in RowKey order and their lineaxml values are joined with no separator; a partition with
        ' no rows gives "".
        For Each entity As ventasandroid In Table.ExecuteQuery(query1)
            tt = tt & entity.lineaxml
        Next

        Return tt
    End Function

End Class
