' Stores sales orders, payments and branch records as rows in Azure Table storage, with one nested
' TableEntity class for each of the tables "pedidoscloud", "pagos" and "sucursales". Each of these
' three classes builds its own table client from the ventas0 connection string. The two-argument
' constructor fixes the row keys and binds the table, creating it when absent, so insertar, update
' and the lookup methods act on that single row. insertOrUpdate binds the table again and reads
' the row first to choose between Insert and Replace. Lookups copy the stored columns onto the
' calling instance and report the outcome in Mensaje instead of returning a value.
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table

Partial Public Class SolbeTra
    Implements _SolbeTra

    Partial Private Class pedidoazure
        Inherits TableEntity
        ''' <summary>
        ''' Each value is a string property, so TableEntity stores it as a string column; importe,
        ''' impuesto and total are written as text and are never converted to numbers here.
        ''' </summary>
        Public Property status As String = ""
        Public Property fechaEmision As String = ""
        Public Property horaEmision As String = ""
        Public Property cliente As String = ""
        Public Property nombreDeCliente As String = ""
        Public Property email As String = ""
        Public Property vendedor As String = ""
        Public Property moneda As String = ""
        Public Property tipodecambio As String = ""
        Public Property serieDocumento As String = ""
        Public Property folio As String = ""
        Public Property estacion As String = ""
        Public Property usuario As String = ""
        Public Property usufecha As String = ""
        Public Property usuhora As String = ""
        Public Property areadenegocio As String = ""
        Public Property dispositivo As String = ""
        Public Property importe As String = ""
        Public Property impuesto As String = ""
        Public Property total As String = ""


        ''' <summary>
        ''' The keys are normalized differently: RFC "Abc1 " becomes PartitionKey "abc1 "
        ''' (lowercased but not trimmed), and GUID " a1b2 " becomes RowKey "A1B2". A later lookup
        ''' must pass values that normalize to the same keys.
        ''' </summary>
        Sub New(RFC As String, GUID As String)
            storageAccount = CloudStorageAccount.Parse(My.MySettings.Default.ventas0)
            tableClient = storageAccount.CreateCloudTableClient()
            Me.PartitionKey = RFC.ToLower()
            Me.RowKey = GUID.ToUpper().Trim
            Table = tableClient.GetTableReference("pedidoscloud")
            Table.CreateIfNotExists()
        End Sub
        ''' <summary>
        ''' The storage library calls this constructor when it materializes a retrieved pedidoazure.
        ''' It leaves Table unset, so insertar, update and getPedido on such an instance have no
        ''' table until insertOrUpdate binds one.
        ''' </summary>
        Sub New()
            storageAccount = CloudStorageAccount.Parse(My.MySettings.Default.ventas0)
            tableClient = storageAccount.CreateCloudTableClient()
        End Sub
        ''' <summary>
        ''' Insert fails if a row with the same PartitionKey and RowKey already exists.
        ''' </summary>
        Public Sub insertar()
            Dim insertOperation As TableOperation = TableOperation.Insert(Me)
            Table.Execute(insertOperation)
        End Sub
        Public Sub update()
            ' The "*" ETag makes Replace unconditional, so it overwrites the stored row whatever
            ' changed since it was read. Replace still fails when the row does not exist.
            Me.ETag = "*"
            Dim updateOperation As TableOperation = TableOperation.Replace(Me)
            Table.Execute(updateOperation)
        End Sub
        Public Sub insertOrUpdate()
            ' The table is bound again here but CreateIfNotExists is not called, so the table must
            ' already exist.
            Table = tableClient.GetTableReference("pedidoscloud")
            ' The stored row is read only to test whether it exists. Its values are discarded, and
            ' the current instance then replaces it or is inserted.
            Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of pedidoazure)(Me.PartitionKey, Me.RowKey)
            Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
            If retrievedResult.Result IsNot Nothing Then
                Me.update()
            Else
                Me.insertar()
            End If
        End Sub
        ''' <summary>
        ''' Keys, ETag and Timestamp stay as they are on this instance; only the data columns are
        ''' copied from the stored row.
        ''' </summary>
        Public Sub getPedido()
            Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of pedidoazure)(Me.PartitionKey, Me.RowKey)
            Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
            If retrievedResult.Result IsNot Nothing Then
                Me.status = CType(retrievedResult.Result, pedidoazure).status
                Me.fechaEmision = CType(retrievedResult.Result, pedidoazure).fechaEmision
                Me.horaEmision = CType(retrievedResult.Result, pedidoazure).horaEmision
                Me.cliente = CType(retrievedResult.Result, pedidoazure).cliente
                Me.nombreDeCliente = CType(retrievedResult.Result, pedidoazure).nombreDeCliente
                Me.email = CType(retrievedResult.Result, pedidoazure).email
                Me.vendedor = CType(retrievedResult.Result, pedidoazure).vendedor
                Me.moneda = CType(retrievedResult.Result, pedidoazure).moneda
                Me.tipodecambio = CType(retrievedResult.Result, pedidoazure).tipodecambio
                Me.serieDocumento = CType(retrievedResult.Result, pedidoazure).serieDocumento
                Me.folio = CType(retrievedResult.Result, pedidoazure).folio
                Me.estacion = CType(retrievedResult.Result, pedidoazure).estacion
                Me.usuario = CType(retrievedResult.Result, pedidoazure).usuario
                Me.usufecha = CType(retrievedResult.Result, pedidoazure).usufecha
                Me.usuhora = CType(retrievedResult.Result, pedidoazure).usuhora
                Me.areadenegocio = CType(retrievedResult.Result, pedidoazure).areadenegocio
                Me.dispositivo = CType(retrievedResult.Result, pedidoazure).dispositivo
                Me.importe = CType(retrievedResult.Result, pedidoazure).importe
                Me.impuesto = CType(retrievedResult.Result, pedidoazure).impuesto
                Me.total = CType(retrievedResult.Result, pedidoazure).total
                Mensaje = "Ok."
            Else
                Mensaje = "No se encontro venta"
            End If
        End Sub
    End Class
    ''' <summary>
    ''' Payment rows for the "pagos" table, using the same Insert, Replace and lookup pattern as the
    ''' order entity but with opposite key casing.
    ''' </summary>
    Private Class pagos
        Inherits TableEntity
        Public Property guidPedido As String = ""
        Public Property formaDePago As String = ""
        Public Property descripcion As String = ""
        Public Property usuario As String = ""
        Public Property fecha As String = ""
        Public Property hora As String = ""
        Public Property importe As String = ""

        Private storageAccount As CloudStorageAccount
        ''' <summary>
        ''' Public fields such as Mensaje are not persisted, because TableEntity reads and writes
        ''' only properties.
        ''' </summary>
        Public Mensaje As String
        Private Table As CloudTable
        Private tableClient As CloudTableClient
        Sub New(RFC As String, GUID As String)
            storageAccount = CloudStorageAccount.Parse(My.MySettings.Default.ventas0)
            tableClient = storageAccount.CreateCloudTableClient()
            ' Both keys are trimmed here. RFC " abc1" becomes PartitionKey "ABC1", and GUID " A1B2
            ' " becomes RowKey "a1b2", which is the reverse of the casing used for orders.
            Me.PartitionKey = RFC.ToUpper().Trim
            Me.RowKey = GUID.ToLower.Trim
            Table = tableClient.GetTableReference("pagos")
            Table.CreateIfNotExists()
        End Sub
        ''' <summary>
        ''' Used when the library builds retrieved rows. Table remains unset here as well.
        ''' </summary>
        Sub New()
            storageAccount = CloudStorageAccount.Parse(My.MySettings.Default.ventas0)
            tableClient = storageAccount.CreateCloudTableClient()
        End Sub
        Public Sub insertar()
            Dim insertOperation As TableOperation = TableOperation.Insert(Me)
            Table.Execute(insertOperation)
        End Sub
        Public Sub update()
            Me.ETag = "*"
            Dim updateOperation As TableOperation = TableOperation.Replace(Me)
            Table.Execute(updateOperation)
        End Sub
        ''' <summary>
        ''' Reads first, then calls update when the row exists and insertar when it does not.
        ''' </summary>
        Public Sub insertOrUpdate()
            Table = tableClient.GetTableReference("pagos")
            Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of pagos)(Me.PartitionKey, Me.RowKey)
            Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
            If retrievedResult.Result IsNot Nothing Then
                Me.update()
            Else
                Me.insertar()
            End If
        End Sub
        ''' <summary>
        ''' On a miss, the non-key properties keep their previous values and only Mensaje changes.
        ''' </summary>
        Public Sub getPago()
            Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of pagos)(Me.PartitionKey, Me.RowKey)
            Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
            If retrievedResult.Result IsNot Nothing Then
                Me.guidPedido = CType(retrievedResult.Result, pagos).guidPedido
                Me.formaDePago = CType(retrievedResult.Result, pagos).formaDePago
                Me.descripcion = CType(retrievedResult.Result, pagos).descripcion
                Me.usuario = CType(retrievedResult.Result, pagos).usuario
                Me.fecha = CType(retrievedResult.Result, pagos).fecha
                Me.hora = CType(retrievedResult.Result, pagos).hora
                Me.importe = CType(retrievedResult.Result, pagos).importe
                Mensaje = "Ok."
            Else
                Mensaje = "No se encontro venta"
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Branch rows in the "sucursales" table. Existence checks, single-row lookups and paged
    ''' queries all materialize the results as sucursales, not as this class.
    ''' </summary>
    Private Class sucursalesGlobo
        Inherits TableEntity
        Public Property basedatos As String = ""
        Public Property descripcion As String = ""
        Public Property dispositivo As String = ""
        Public Property driver As String = ""
        Public Property formato As String = ""
        Public Property ip As String = ""
        Public Property latitud As String = ""
        Public Property longitud As String = ""
        Public Property marca As String = ""
        Public Property passworddb As String = ""
        ''' <summary>
        ''' puerto is the only non-string column and is stored as a 32-bit integer.
        ''' </summary>
        Public Property puerto As Int32 = 0
        Public Property region As String = ""
        Public Property usuariodb As String = ""
        Public Property cerrado As String = ""
        Public Property zona As String = ""

        Private storageAccount As CloudStorageAccount
        ''' <summary>
        ''' Holds the position between paged query calls. Nothing means the next query starts from
        ''' the beginning.
        ''' </summary>
        Public ContinuationTocken As TableContinuationToken = Nothing
        Public Mensaje As String
        Private Table As CloudTable
        Private tableClient As CloudTableClient
        ''' <summary>
        ''' The keys are stored exactly as given, with no case change or trimming, so lookups must
        ''' match them exactly.
        ''' </summary>
        Sub New(PartitionKey As String, GUID As String)
            storageAccount = CloudStorageAccount.Parse(My.MySettings.Default.ventas0)
            tableClient = storageAccount.CreateCloudTableClient()
            Me.PartitionKey = PartitionKey
            Me.RowKey = GUID
            Table = tableClient.GetTableReference("sucursales")
            Table.CreateIfNotExists()
        End Sub
        Sub New()
            storageAccount = CloudStorageAccount.Parse(My.MySettings.Default.ventas0)
            tableClient = storageAccount.CreateCloudTableClient()
        End Sub
        Public Sub insertar()
            Dim insertOperation As TableOperation = TableOperation.Insert(Me)
            Table.Execute(insertOperation)
        End Sub
        Public Sub update()
            Me.ETag = "*"
            Dim updateOperation As TableOperation = TableOperation.Replace(Me)
            Table.Execute(updateOperation)
        End Sub
        Public Sub insertOrUpdate()
            Table = tableClient.GetTableReference("sucursales")
            ' The retrieve runs as sucursales, and only a non-null result is tested to pick
            ' between Replace and Insert.
            Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of sucursales)(Me.PartitionKey, Me.RowKey)
            Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
            If retrievedResult.Result IsNot Nothing Then
                Me.update()
            Else
                Me.insertar()
            End If
        End Sub

        ''' <summary>
        ''' Copies every data column from the stored row onto this instance. Mensaje reports "Ok."
        ''' on a hit or "No se encontro registro" on a miss.
        ''' </summary>
        Public Sub obtenersucursales()
            Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of sucursales)(Me.PartitionKey, Me.RowKey)
            Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
            If retrievedResult.Result IsNot Nothing Then
                Me.basedatos = CType(retrievedResult.Result, sucursales).basedatos
                Me.descripcion = CType(retrievedResult.Result, sucursales).descripcion
                Me.dispositivo = CType(retrievedResult.Result, sucursales).dispositivo
                Me.driver = CType(retrievedResult.Result, sucursales).driver
                Me.formato = CType(retrievedResult.Result, sucursales).formato
                Me.ip = CType(retrievedResult.Result, sucursales).ip
                Me.latitud = CType(retrievedResult.Result, sucursales).latitud
                Me.longitud = CType(retrievedResult.Result, sucursales).longitud
                Me.marca = CType(retrievedResult.Result, sucursales).marca
                Me.passworddb = CType(retrievedResult.Result, sucursales).passworddb
                Me.puerto = CType(retrievedResult.Result, sucursales).puerto
                Me.region = CType(retrievedResult.Result, sucursales).region
                Me.usuariodb = CType(retrievedResult.Result, sucursales).usuariodb

                Me.cerrado = CType(retrievedResult.Result, sucursales).cerrado
                Me.zona = CType(retrievedResult.Result, sucursales).zona

                Mensaje = "Ok."
            Else
                Mensaje = "No se encontro registro"
            End If
        End Sub
        ''' <summary>
        ''' Returns one segment of the rows that match filtro and advances ContinuationTocken. A
        ''' caller gets the full result set by repeating the call with the same filter until
        ''' ContinuationTocken is Nothing again.
        ''' </summary>
        Public Function obtenersucursales(filtro As String) As List(Of sucursales)


            ' This local client shadows the field of the same name. It is built from
            ' storageAccount, which both constructors set.
            Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
            ' filtro is passed through as a Table storage filter expression. An empty filter
            ' string adds no condition, so every row in the table matches.
            Dim query As TableQuery(Of sucursales) = New TableQuery(Of sucursales)().Where(filtro)
            Table = tableClient.GetTableReference("sucursales")


            Dim count As Integer = 0
            Dim nombreCompleto As String = ""

            ' Each call returns at most one service segment. Azure Table storage caps a segment at
            ' 1000 entities and may return fewer, even zero, with a non-null token when more rows
            ' remain.
            Dim queryResult As TableQuerySegment(Of sucursales) = Table.ExecuteQuerySegmented(query, ContinuationTocken)

            ' Overwriting the token here makes the next call continue where this one stopped. A
            ' Nothing token marks the last segment.
            ContinuationTocken = queryResult.ContinuationToken

            Return queryResult.Results

        End Function
    End Class

    Partial Private Class storageKeys
        Inherits TableEntity

        ''' <summary>
        ''' These fields are plain client state. Because the class has no properties, a stored
        ''' storageKeys row has only key, timestamp and ETag columns.
        ''' </summary>
        Public Mensaje As String
        Public ContinuationTocken As TableContinuationToken
        Private Table As CloudTable
        Private tableClient As CloudTableClient
        Private storageAccount As CloudStorageAccount
    End Class

End Class

''' <summary>The class interface that Implements _SolbeTra names; COM clients reach the members through the ComClass.</summary>
Public Interface _SolbeTra
End Interface
