Imports System.Data.SqlClient
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table


''' <summary>
''' Stores a named pairing of two device GUIDs as an Azure Table row in the "asociaciones" table,
''' partitioned by RFC, with insert, replace, delete, read and list operations. The RFC constructor
''' gives the row a fresh random RowKey, builds the connection through keyString and creates the
''' table if needed. The parameterless constructor is what TableOperation.Retrieve and TableQuery
''' use to materialize rows; it leaves storageAccount, tableClient and Table unset, so the instance
''' methods need an object built with an RFC. obtenerasociacion copies one stored row into this
''' object, and obtenerasociaciones renders a whole partition as XML.
''' </summary>
Public Class asociaciones
    Inherits TableEntity
    Dim storageAccount As CloudStorageAccount
    ''' <summary>
    ''' Holds the status text of obtenerasociacion. It is a public field, not a property, so
    ''' TableEntity does not persist it.
    ''' </summary>
    Public asociacion As String
    Private Table As CloudTable
    Private tableClient As CloudTableClient

    Public Property guidDevice1 As String
    Public Property guidDevice2 As String
    Public Property nombre As String

    Public Sub New(RFC As String)
        MyBase.PartitionKey = RFC
        ' The RowKey is new on every construction, so an existing row is only reached if RowKey is
        ' reassigned before a retrieve, update or delete.
        MyBase.RowKey = System.Guid.NewGuid.ToString
        Dim key As String = keyString(RFC, "3284388892433223434", "ventas0")
        storageAccount = CloudStorageAccount.Parse(key)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("asociaciones")
        Table.CreateIfNotExists()
    End Sub

    Public Sub New()

    End Sub

    Public Sub insertar()
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub

    Public Sub update()
        ' With ETag "*" the replace is unconditional: it overwrites concurrent changes instead of
        ' failing on an ETag mismatch. It still fails if the row does not exist.
        MyBase.ETag = "*"
        Dim replaceOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(replaceOperation)
    End Sub

    Public Sub delete()
        MyBase.ETag = "*"
        Dim deleteOperation As TableOperation = TableOperation.Delete(Me)
        Table.Execute(deleteOperation)
    End Sub

    ''' <summary>
    ''' The existence check and the write are two separate requests, and the result of the first one
    ''' chooses between Replace and Insert.
    ''' </summary>
    Public Sub insertOrUpdate()
        Table = tableClient.GetTableReference("asociaciones")
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of asociaciones)(MyBase.PartitionKey, MyBase.RowKey)
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
        If Not retrievedResult.Result Is Nothing Then
            update()
        Else
            insertar()
        End If
    End Sub

    Public Sub obtenerasociacion()
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of asociaciones)(MyBase.PartitionKey, MyBase.RowKey)
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
        If Not retrievedResult.Result Is Nothing Then
            guidDevice1 = (DirectCast(retrievedResult.Result, asociaciones)).guidDevice1
            guidDevice2 = (DirectCast(retrievedResult.Result, asociaciones)).guidDevice2
            nombre = (DirectCast(retrievedResult.Result, asociaciones)).nombre
            ' The status is reported through asociacion rather than by throwing, so callers check
            ' it for "Ok.".
            asociacion = "Ok."
        Else
            asociacion = "No se encontro emisor"
        End If
    End Sub

    Public Function obtenerasociaciones(rfc As String) As String
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient
        Table = tableClient.GetTableReference("asociaciones")
        ' Doubling single quotes keeps the RFC inside the OData string literal; for example O'Neil
        ' becomes 'O''Neil'.
        Dim filtro As String = "(PartitionKey eq '" & Replace(rfc, "'", "''") & "')"
        Dim query = New TableQuery(Of asociaciones)().Where(filtro).Take(10000000)
        Dim resultados As Integer = 0
        Dim datos As String = ""
        datos &= "<asociaciones>" & vbCrLf
        ' Each row becomes one self-closing element. An empty partition yields only the opening
        ' and closing tags.
        For Each entity As asociaciones In Table.ExecuteQuery(query)
            resultados += 1
            datos &= "<asociacion"
            ' SecurityElement.Escape turns quotes, ampersands and angle brackets into entities, so
            ' values cannot break out of the single-quoted attributes.
            datos &= " RFC='" & System.Security.SecurityElement.Escape(entity.PartitionKey) & "'"
            datos &= " guidasociacion='" & System.Security.SecurityElement.Escape(entity.RowKey) & "'"
            datos &= " TimeStamp='" & System.Security.SecurityElement.Escape(entity.Timestamp.ToString) & "'"
            datos &= " Device1='" & System.Security.SecurityElement.Escape(entity.guidDevice1) & "'"
            datos &= " Device2='" & System.Security.SecurityElement.Escape(entity.guidDevice2) & "'"
            datos &= " Nombre='" & System.Security.SecurityElement.Escape(entity.nombre) & "'"
            datos &= " />" & vbCrLf
        Next
        datos &= "</asociaciones>" & vbCrLf
        Return datos
    End Function


End Class
