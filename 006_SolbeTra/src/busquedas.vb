' Three table entities, busquedas, resultados and busquedasUsuario, follow one pattern over a
' storage account whose connection string comes from the busquedas setting, each with its own
' table. Every instance parses the account and references its table in field initializers,
' including instances the SDK creates while reading results. The two-key constructor also creates
' the table if it is missing. Callers set PartitionKey, RowKey and any data properties, then call
' insertOrUpdate to write or getItem to read, with the status in Mensaje. getItems pages through
' filtered rows using the stored continuation token.
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Auth
Imports Microsoft.WindowsAzure.Storage.Table
''' <summary>
''' Has no data properties of its own, so a stored row holds only its keys and the service
''' timestamp. Mensaje and ContinuationTocken are fields, not properties, so they are not written to
''' the table.
''' </summary>
Public Class busquedas
    Inherits TableEntity
    Public Mensaje As String = ""
    Public ContinuationTocken As TableContinuationToken = Nothing
    Private storageAccount = CloudStorageAccount.Parse(My.MySettings.Default.busquedas)
    Private tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
    Private Table As CloudTable = tableClient.GetTableReference("busquedas")
    ''' <summary>
    ''' CreateIfNotExists makes a service call every time an instance is built with keys. The
    ''' parameterless constructor skips it and is the one query results use.
    ''' </summary>
    Public Sub New(ByVal PartitionKey As String, ByVal RowKey As String)
        Me.PartitionKey = PartitionKey
        Me.RowKey = RowKey
        Me.Table.CreateIfNotExists()
    End Sub
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Insert fails when a row with the same keys already exists. The return value is "Ok." or the
    ''' full exception text, while Mensaje gets only the message.
    ''' </summary>
    Public Function insertar() As String
        Try
            Me.ETag = "*"
            Dim opInsertar = TableOperation.Insert(Me)
            Table.Execute(opInsertar)
            Mensaje = "Ok."
            Return "Ok."

        Catch ex As Exception
            Mensaje = ex.Message
            Return ex.ToString()
        End Try
    End Function
    ''' <summary>
    ''' With ETag "*" the Replace overwrites the stored row whatever changed since it was read, and
    ''' fails if no such row exists.
    ''' </summary>
    Public Function update() As String
        Try
            Me.ETag = "*"
            Dim upd As TableOperation = TableOperation.Replace(Me)
            Table.Execute(upd)
            Mensaje = "Ok."
            Return "Ok."
        Catch ex As Exception
            Mensaje = ex.Message
            Return "Error al actualizar: " + ex.ToString
        End Try
    End Function
    ''' <summary>
    ''' Reads the row by key first, then replaces it if found and inserts it otherwise, returning
    ''' that call's text. Example: keys "A" and "1" not stored gives Result Nothing, so insertar
    ''' runs.
    ''' </summary>
    Public Function insertOrUpdate() As String
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("busquedas")
        Dim RetrieveOperation As TableOperation = TableOperation.Retrieve(Of busquedas)(PartitionKey, RowKey)
        Dim Resultado As TableResult = Table.Execute(RetrieveOperation)
        If Resultado.Result IsNot Nothing Then
            Return update()
        Else
            Return insertar()
        End If
    End Function
    ''' <summary>
    ''' Only checks that the row exists; nothing is copied back, because the type has no data
    ''' properties. Returns the same text it stores in Mensaje.
    ''' </summary>
    Public Function getItem() As String
        Table = tableClient.GetTableReference("busquedas")
        Dim RetrieveOperation As TableOperation = TableOperation.Retrieve(Of busquedas)(PartitionKey, RowKey)
        Dim Resultado As TableResult = Table.Execute(RetrieveOperation)
        If Resultado.Result IsNot Nothing Then
            Mensaje = "Ok."
        Else
            Mensaje = "No se encontro cliente: " + PartitionKey + "--" + RowKey
        End If
        Return Mensaje
    End Function
    ''' <summary>
    ''' Returns one segment per call and keeps the token for the next call. To read everything, call
    ''' once, then keep calling while ContinuationTocken IsNot Nothing.
    ''' </summary>
    Public Function getItems(filtro As String) As List(Of busquedas)
        Dim query As TableQuery(Of busquedas) = New TableQuery(Of busquedas)().Where(filtro)
        Table = tableClient.GetTableReference("busquedas")
        Dim count As Integer = 0
        Dim tk As String = ""
        Dim queryResult As TableQuerySegment(Of busquedas) = Table.ExecuteQuerySegmented(query, ContinuationTocken, Nothing, Nothing)
        ContinuationTocken = queryResult.ContinuationToken
        Return queryResult.Results
    End Function
End Class
''' <summary>
''' Stores six string properties in the resultados table, with the same write and read flow as
''' busquedas.
''' </summary>
Public Class resultados
    Inherits TableEntity

    Public Property texto() As String
    Public Property texto2() As String
    Public Property texto3() As String
    Public Property pagado() As String
    Public Property cuenta() As String
    Public Property valides() As String
    Public Mensaje As String = ""
    Public ContinuationTocken As TableContinuationToken = Nothing
    Private storageAccount = CloudStorageAccount.Parse(My.MySettings.Default.busquedas)
    Private tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
    Private Table As CloudTable = tableClient.GetTableReference("resultados")
    Public Sub New(ByVal PartitionKey As String, ByVal RowKey As String)
        Me.PartitionKey = PartitionKey
        Me.RowKey = RowKey
        Me.Table.CreateIfNotExists()
    End Sub
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Unlike busquedas.insertar, the error text returned here carries a prefix.
    ''' </summary>
    Public Function insertar() As String
        Try
            Me.ETag = "*"
            Dim opInsertar = TableOperation.Insert(Me)
            Table.Execute(opInsertar)
            Mensaje = "Ok."
            Return "Ok."

        Catch ex As Exception
            Mensaje = ex.Message
            Return "Error al insertar " + ex.ToString
        End Try
    End Function
    Public Function update() As String
        Try
            Me.ETag = "*"
            Dim upd As TableOperation = TableOperation.Replace(Me)
            Table.Execute(upd)
            Mensaje = "Ok."
            Return "Ok."
        Catch ex As Exception
            Mensaje = ex.Message
            Return "Error al actualizar: " + ex.ToString
        End Try
    End Function
    Public Function insertOrUpdate() As String
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("resultados")
        Dim RetrieveOperation As TableOperation = TableOperation.Retrieve(Of resultados)(PartitionKey, RowKey)
        Dim Resultado As TableResult = Table.Execute(RetrieveOperation)
        If Resultado.Result IsNot Nothing Then
            Return update()
        Else
            Return insertar()
        End If
    End Function
    ''' <summary>
    ''' Copies all six properties from the stored row, so callers set the keys, call getItem, then
    ''' read the properties. On a miss the properties keep their earlier values and only Mensaje
    ''' shows it.
    ''' </summary>
    Public Sub getItem()
        Table = tableClient.GetTableReference("resultados")
        Dim RetrieveOperation As TableOperation = TableOperation.Retrieve(Of resultados)(PartitionKey, RowKey)
        Dim Resultado As TableResult = Table.Execute(RetrieveOperation)
        If Resultado.Result IsNot Nothing Then
            texto = DirectCast(Resultado.Result, resultados).texto
            texto2 = DirectCast(Resultado.Result, resultados).texto2
            texto3 = DirectCast(Resultado.Result, resultados).texto3
            pagado = DirectCast(Resultado.Result, resultados).pagado
            cuenta = DirectCast(Resultado.Result, resultados).cuenta
            valides = DirectCast(Resultado.Result, resultados).valides
            Mensaje = "Ok."
        Else
            Mensaje = "No se encontro cliente: " + PartitionKey + "--" + RowKey
        End If
    End Sub
    Public Function getItems(filtro As String) As List(Of resultados)
        Dim query As TableQuery(Of resultados) = New TableQuery(Of resultados)().Where(filtro)
        Table = tableClient.GetTableReference("resultados")
        Dim count As Integer = 0
        Dim tk As String = ""
        Dim queryResult As TableQuerySegment(Of resultados) = Table.ExecuteQuerySegmented(query, ContinuationTocken, Nothing, Nothing)
        ContinuationTocken = queryResult.ContinuationToken
        Return queryResult.Results
    End Function
End Class
''' <summary>
''' Stores busqueda and encontrado in the busquedasusuario table. Its write methods are Subs, so the
''' outcome is reported only through Mensaje.
''' </summary>
Public Class busquedasUsuario
    Inherits TableEntity

    Public Property busqueda() As String
    Public Property encontrado() As String
    Public Mensaje As String = ""
    Public ContinuationTocken As TableContinuationToken = Nothing
    Private storageAccount = CloudStorageAccount.Parse(My.MySettings.Default.busquedas)
    Private tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
    Private Table As CloudTable = tableClient.GetTableReference("busquedasusuario")
    Public Sub New(ByVal PartitionKey As String, ByVal RowKey As String)
        Me.PartitionKey = PartitionKey
        Me.RowKey = RowKey
        Me.Table.CreateIfNotExists()
    End Sub
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Sets Mensaje to "Ok." or the exception message and returns nothing, so callers must read
    ''' Mensaje afterwards.
    ''' </summary>
    Public Sub insertar()
        Try
            Me.ETag = "*"
            Dim Insertar = TableOperation.Insert(Me)
            Table.Execute(Insertar)
            Mensaje = "Ok."
        Catch ex As Exception
            Mensaje = ex.Message
        End Try
    End Sub
    Public Sub update()
        Try
            Me.ETag = "*"
            Dim upd As TableOperation = TableOperation.Replace(Me)
            Table.Execute(upd)
            Mensaje = "Ok."
        Catch ex As Exception
            Mensaje = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Same retrieve-then-choose logic as busquedas.insertOrUpdate; check Mensaje for the result of
    ''' the write that ran.
    ''' </summary>
    Public Sub insertOrUpdate()
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("busquedasusuario")
        Dim RetrieveOperation As TableOperation = TableOperation.Retrieve(Of busquedasUsuario)(PartitionKey, RowKey)
        Dim Resultado As TableResult = Table.Execute(RetrieveOperation)
        If Resultado.Result IsNot Nothing Then
            update()
        Else
            insertar()
        End If
    End Sub
    ''' <summary>
    ''' Copies busqueda and encontrado from the stored row; on a miss they keep their previous
    ''' values.
    ''' </summary>
    Public Sub getItem()
        Table = tableClient.GetTableReference("busquedasusuario")
        Dim RetrieveOperation As TableOperation = TableOperation.Retrieve(Of busquedasUsuario)(PartitionKey, RowKey)
        Dim Resultado As TableResult = Table.Execute(RetrieveOperation)
        If Resultado.Result IsNot Nothing Then
            busqueda = DirectCast(Resultado.Result, busquedasUsuario).busqueda
            encontrado = DirectCast(Resultado.Result, busquedasUsuario).encontrado
            Mensaje = "Ok."
        Else
            Mensaje = "No se encontro busquedasUsuario: " + PartitionKey + "--" + RowKey
        End If
    End Sub
    ''' <summary>
    ''' Pages as busquedas.getItems does. Reuse one instance across calls so the token carries over.
    ''' </summary>
    Public Function getItems(filtro As String) As List(Of busquedasUsuario)
        Dim query As TableQuery(Of busquedasUsuario) = New TableQuery(Of busquedasUsuario)().Where(filtro)
        Table = tableClient.GetTableReference("busquedasusuario")
        Dim count As Integer = 0
        Dim tk As String = ""
        Dim queryResult As TableQuerySegment(Of busquedasUsuario) = Table.ExecuteQuerySegmented(query, ContinuationTocken, Nothing, Nothing)
        ContinuationTocken = queryResult.ContinuationToken
        Return queryResult.Results
    End Function
End Class
