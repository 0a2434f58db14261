' Stores web session records as rows in an Azure table named "sessiones", all under one partition,
' with the session id as the row key. The constructor taking an id prepares the table and creates
' it if absent. obtenerSession then copies a stored row onto this instance, and insertOrUpdate
' writes this instance back after checking whether the row exists.
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table
Public Class sessiones : Inherits TableEntity
    Private storageAccount As CloudStorageAccount
    Private tableClient As CloudTableClient
    Private Table As CloudTable
    ''' <summary>
    ''' Set only by obtenerSession: "Ok.", a not-found message, or the full exception text.
    ''' </summary>
    Public Mensaje As String

#Region "Propiedades"
    Property cuenta As String
    Property usuario As String
    Property url As String
    Property nivel As String
    Property permisos As String
    Property licencia As String
    Property tema As String
    Property conexion As String
    Property ip As String
#End Region

    Sub New(ByVal SessionId As String)
        ' The storage connection string comes from the application setting ventas0.
        storageAccount = CloudStorageAccount.Parse(My.MySettings.Default.ventas0)
        tableClient = storageAccount.CreateCloudTableClient()
        Me.PartitionKey = "SESSIONES"
        Me.RowKey = SessionId
        Table = tableClient.GetTableReference("sessiones")
        Table.CreateIfNotExists()
    End Sub

    Sub New()
        storageAccount = CloudStorageAccount.Parse(My.MySettings.Default.ventas0)
        tableClient = storageAccount.CreateCloudTableClient()
    End Sub

    Public Function obtenerSession() As Boolean
        Try
            ' A missing row leaves Result as Nothing instead of throwing.
            Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of sessiones)(Me.PartitionKey, Me.RowKey)
            Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)

            If Not retrievedResult.Result Is Nothing Then
                ' Fields are copied one by one because the retrieved entity is a separate
                ' instance, so the keys and ETag on this object stay as they were.
                cuenta = CType(retrievedResult.Result, sessiones).cuenta
                usuario = CType(retrievedResult.Result, sessiones).usuario
                url = CType(retrievedResult.Result, sessiones).url
                nivel = CType(retrievedResult.Result, sessiones).nivel
                permisos = CType(retrievedResult.Result, sessiones).permisos
                licencia = CType(retrievedResult.Result, sessiones).licencia
                tema = CType(retrievedResult.Result, sessiones).tema
                conexion = CType(retrievedResult.Result, sessiones).conexion
                ip = CType(retrievedResult.Result, sessiones).ip
                Mensaje = "Ok."
                Return True
            Else
                Mensaje = "No se encontro Session"
                Return False
            End If
        Catch ex As Exception
            Mensaje = ex.ToString
            Return False
        End Try
    End Function

    Public Sub insertOrUpdate()
        ' The table reference is fetched here instead of relying on the id constructor having set
        ' it.
        Table = tableClient.GetTableReference("sessiones")
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of sessiones)(Me.PartitionKey, Me.RowKey)
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)

        If Not retrievedResult.Result Is Nothing Then
            update()
        Else
            insertar()
        End If
    End Sub

    Public Sub insertar()
        ' Insert fails when a row with the same keys already exists, which is why insertOrUpdate
        ' checks first.
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub

    Public Sub update()
        ' An ETag of "*" makes Replace unconditional, overwriting whatever version is stored.
        Me.ETag = "*"
        Dim replaceOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(replaceOperation)
    End Sub

    Public Sub delete()
        Me.ETag = "*"
        Dim deleteOperation As TableOperation = TableOperation.Delete(Me)
        Table.Execute(deleteOperation)
    End Sub
End Class
