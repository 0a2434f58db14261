Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table
Public Class usuarioscydaro
    Inherits TableEntity
    Private storageAccount As CloudStorageAccount
    ''' <summary>
    ''' password, permisos, RFC, nivel, nombre and ultimaconexion are all stored as row properties.
    ''' Mensaje, being a field, is not.
    ''' </summary>
    Public Property [password] As String
    Public Property permisos As String
    Public Property RFC As String
    Public Property nivel As String
    Public Property nombre As String
    Public Property ultimaconexion As String
    Public Mensaje As String
    Dim Table As CloudTable
    Dim tableClient As CloudTableClient

    Sub New(ByVal galviren As SolbeTra, ByVal usuario As String)

        If galviren.authorizedAccess() = False Then
            Mensaje = "Error: no se ha autorizado el acceso"
            Return
        End If
        ' All users share the partition "USUARIOS" and are keyed by the user name. A name can
        ' exist only once per table, and insertar on an existing name fails, so use insertOrUpdate
        ' for that case.
        Me.PartitionKey = "USUARIOS"
        Me.RowKey = usuario
        ' The storage key is chosen from galviren's account, so each account's users live in that
        ' account's usuarioscydaro table.
        Dim skey As String = gf.keyString(galviren.getAccount(), "3284388892433223434", "ventas0")
        storageAccount = CloudStorageAccount.Parse(skey)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("usuarioscydaro")
        Table.CreateIfNotExists()


    End Sub
    Sub New()

    End Sub
    Public Sub insertar()

        Dim insertOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub
    Sub update()

        Me.ETag = "*"
        Dim replaceOperation = TableOperation.Replace(Me)
        Table.Execute(replaceOperation)
    End Sub
    Sub delete()

        ' With ETag "*" the delete is unconditional, and it still raises an error if the row is
        ' already gone.
        Me.ETag = "*"
        Dim deleteOperation = TableOperation.Delete(Me)
        Table.Execute(deleteOperation)
    End Sub
    Public Sub insertOrUpdate()
        ' Re-getting the table reference is harmless here. The retrieve and the write that follows
        ' are two requests, not one atomic operation.
        Table = tableClient.GetTableReference("usuarioscydaro")
        Dim retrieveOperation = TableOperation.Retrieve(Of usuarioscydaro)(Me.PartitionKey, Me.RowKey)
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
        If (retrievedResult.Result IsNot Nothing) Then
            update()
            Return
        End If

        insertar()

    End Sub
    Function obtenerUsuario() As String

        Dim retrieveOperation = TableOperation.Retrieve(Of usuarioscydaro)(Me.PartitionKey, Me.RowKey)
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
        ' The local properties are overwritten only on a hit. On a miss they keep whatever they
        ' held before, and the returned text is "No se encontro Usuario" instead of "Ok.".
        If retrievedResult.Result IsNot Nothing Then
            Me.password = CType(retrievedResult.Result, usuarioscydaro).password
            Me.permisos = CType(retrievedResult.Result, usuarioscydaro).permisos
            Me.RFC = CType(retrievedResult.Result, usuarioscydaro).RFC
            Me.nivel = CType(retrievedResult.Result, usuarioscydaro).nivel
            Me.nombre = CType(retrievedResult.Result, usuarioscydaro).nombre
            Me.ultimaconexion = CType(retrievedResult.Result, usuarioscydaro).ultimaconexion
            Mensaje = "Ok."

        Else
            Mensaje = "No se encontro Usuario"
        End If

        Return Mensaje

    End Function

End Class
