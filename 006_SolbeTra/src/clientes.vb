' Maps one customer record onto a row of the Azure Storage table named clientes and reads and
' writes that row. The constructor with arguments checks the SolbeTra session's access flag, opens
' the storage account, sets the keys and makes sure the table exists. Every other method relies on
' the table that constructor sets up. insertOrUpdate looks the row up and picks update or
' insertar, and update also writes downloadClientes entries for the same row key. Results are
' reported through Mensaje rather than return values.
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Auth
Imports Microsoft.WindowsAzure.Storage.Table
Imports Microsoft.WindowsAzure.Storage.Blob
Imports Microsoft.WindowsAzure.Storage.File

Public Class clientes
    Inherits TableEntity
    Dim storageAccount As CloudStorageAccount
    ''' <summary>
    ''' Status text of the last operation: "Ok." on success, otherwise the exception message, a
    ''' not-found text or the access error; callers read it instead of a return value.
    ''' </summary>
    Public Mensaje As String = ""
    ''' <summary>
    ''' Session given to the constructor, kept only when access is authorized and later handed to
    ''' downloadClientes in update.
    ''' </summary>
    Public galviren As SolbeTra
    Private Table As CloudTable
    Private tableClient As CloudTableClient
    ''' <summary>
    ''' Each public read/write property becomes a column of the stored row when the entity is
    ''' written.
    ''' </summary>
    Property bloqueado As Integer
    Property CALLE As String
    Property CIUDAD As String
    Property claveweb As String
    Property CLIENTE As String
    Property COBRADOR As String
    Property COBRO As String
    Property COLONIA As String
    Property comision As Decimal
    Property CONCEPTO As String
    Property CONTACTO As String
    Property CORREO As String
    Property CORTE As Integer
    Property CP As String
    Property CREDITO As Decimal
    Property CURB As String
    Property DESC1 As Decimal
    Property DIAS As Decimal
    Property emailcobranza As String
    Property embarcar As String
    Property ESTADO As String
    Property foto As String
    Property guid As String
    Property INGRESO As Date
    Property localidad As String
    Property NOMBRE As String
    Property nuevo As String
    Property NUMERO As String
    Property numeroexterior As String
    Property numerointerior As String
    Property OBSERV As String
    Property PAIS As String
    Property POBLA As String
    Property PRECIO As Decimal
    Property PROVEEDOR As String
    Property puntos As Integer
    Property recomendado As String
    Property RFC As String
    Property SALDO As Decimal
    Property TELEFONO As String
    Property TIPO As String
    Property unidadDeNegocios As String
    Property iddispositivo As String
    Property URL As String
    Property uso As String
    Property USUARIO As String
    Property USUFECHA As Date
    Property USUHORA As String
    Property VEND As String
    Property ZONA As String
    ''' <summary>
    ''' These four are written with the row, but getItem does not copy them back, so after a load
    ''' they keep whatever the instance already held.
    ''' </summary>
    Property tipoDescripcion As String
    Property vendNombre As String
    Property zonaDescripcion As String
    Property cobradorNombre As String
    ''' <summary>
    ''' When the session is not authorized, only Mensaje is set and the method returns early, so
    ''' storageAccount, tableClient, Table and the keys stay unset; insertar and update then turn
    ''' the resulting failure into Mensaje, while insertOrUpdate and getItem let it escape.
    ''' </summary>
    Sub New(ByVal galviren As SolbeTra, ByVal GUID As String)
        If galviren.authorizedAccess = False Then
            Mensaje = "Error: You can not enter this application, you need to enter your cydaro credentials"
            Exit Sub
        Else
            Me.galviren = galviren
        End If
        ' The returned string is parsed as a storage connection string, so Parse throws if it is
        ' not in that format.
        Dim connstring As String = gf.keyString(galviren.getAccount, "3284388892433223434", "ventas6")
        storageAccount = CloudStorageAccount.Parse(connstring)
        tableClient = storageAccount.CreateCloudTableClient()
        ' Partition by session account and row by the caller's GUID gives one row per customer per
        ' account; getItem and insertOrUpdate look rows up by exactly this pair.
        MyBase.PartitionKey = galviren.getAccount
        MyBase.RowKey = GUID
        Table = tableClient.GetTableReference("clientes")
        ' Creating the table on first use keeps inserts from failing on a new account, at the cost
        ' of a storage call on every construction.
        Table.CreateIfNotExists()
    End Sub
    ''' <summary>
    ''' Needed so the table library can build instances in Retrieve(Of clientes); an instance made
    ''' this way has no table and cannot save or load itself.
    ''' </summary>
    Sub New()
    End Sub
    Public Sub insertar()
        Try
            MyBase.ETag = "*"
            ' Insert fails with a conflict when a row with the same partition and row key already
            ' exists, and that message lands in Mensaje.
            Dim insertOperation As TableOperation = TableOperation.Insert(Me)
            Table.Execute(insertOperation)
            Mensaje = "Ok."
        Catch ex As Exception
            Mensaje = ex.Message
        End Try
    End Sub
    Public Sub update()
        Try
            ' The wildcard ETag makes Replace unconditional, overwriting whatever version is
            ' stored; Replace still fails if the row does not exist.
            MyBase.ETag = "*"
            Dim ReplaceOperation As TableOperation = TableOperation.Replace(Me)
            Table.Execute(ReplaceOperation)
            ' The downloadClientes writes run only after the replace succeeds; if Replace throws
            ' they are skipped and Mensaje holds the error.
            Dim send As New downloadClientes(Me.galviren, Me.RowKey)
            send.clientesRowKey = Me.RowKey
            send.insertar()
            Dim combine As New downloadClientes(Me.galviren, Me.RowKey)
            combine.clientesRowKey = Me.RowKey
            combine.insertar()
            Mensaje = "Ok."
        Catch ex As Exception
            Mensaje = ex.Message
        End Try
    End Sub
    Public Sub insertOrUpdate()
        ' Rebuilds the client from storageAccount and refreshes Table, so this path needs only
        ' storageAccount from the constructor.
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("clientes")
        ' Only whether a row exists at these keys matters here; the returned entity itself is
        ' never read.
        Dim cust As TableOperation = TableOperation.Retrieve(Of Receptores)(PartitionKey:=MyBase.PartitionKey, RowKey:=MyBase.RowKey)
        Dim customer As TableResult = Table.Execute(cust)
        ' Example: a row is found, so update replaces it and writes downloadClientes; nothing is
        ' found, so insertar adds it without those extra writes.
        If customer.Result IsNot Nothing Then
            update()
        Else
            insertar()
        End If
    End Sub
    ''' <summary>
    ''' Loads the stored row for the current keys into this instance; needs tableClient from the
    ''' constructor.
    ''' </summary>
    Public Sub getItem()
        Table = tableClient.GetTableReference("clientes")
        Dim cust As TableOperation = TableOperation.Retrieve(Of clientes)(PartitionKey:=PartitionKey, RowKey:=RowKey)
        Dim customer As TableResult = Table.Execute(cust)
        ' Copies the stored values over the instance one property at a time, while the keys and
        ' ETag stay as they were.
        If customer.Result IsNot Nothing Then
            Me.bloqueado = CType(customer.Result, clientes).bloqueado
            Me.CALLE = CType(customer.Result, clientes).CALLE
            Me.CIUDAD = CType(customer.Result, clientes).CIUDAD
            Me.claveweb = CType(customer.Result, clientes).claveweb
            Me.CLIENTE = CType(customer.Result, clientes).CLIENTE
            Me.COBRADOR = CType(customer.Result, clientes).COBRADOR
            Me.COBRO = CType(customer.Result, clientes).COBRO
            Me.COLONIA = CType(customer.Result, clientes).COLONIA
            Me.comision = CType(customer.Result, clientes).comision
            Me.CONCEPTO = CType(customer.Result, clientes).CONCEPTO
            Me.CONTACTO = CType(customer.Result, clientes).CONTACTO
            Me.CORREO = CType(customer.Result, clientes).CORREO
            Me.CORTE = CType(customer.Result, clientes).CORTE
            Me.CP = CType(customer.Result, clientes).CP
            Me.CREDITO = CType(customer.Result, clientes).CREDITO
            Me.CURB = CType(customer.Result, clientes).CURB
            Me.DESC1 = CType(customer.Result, clientes).DESC1
            Me.DIAS = CType(customer.Result, clientes).DIAS
            Me.emailcobranza = CType(customer.Result, clientes).emailcobranza
            Me.embarcar = CType(customer.Result, clientes).embarcar
            Me.ESTADO = CType(customer.Result, clientes).ESTADO
            Me.foto = CType(customer.Result, clientes).foto
            Me.guid = CType(customer.Result, clientes).guid
            Me.INGRESO = CType(customer.Result, clientes).INGRESO
            Me.localidad = CType(customer.Result, clientes).localidad
            Me.NOMBRE = CType(customer.Result, clientes).NOMBRE
            Me.nuevo = CType(customer.Result, clientes).nuevo
            Me.NUMERO = CType(customer.Result, clientes).NUMERO
            Me.numeroexterior = CType(customer.Result, clientes).numeroexterior
            Me.numerointerior = CType(customer.Result, clientes).numerointerior
            Me.OBSERV = CType(customer.Result, clientes).OBSERV
            Me.PAIS = CType(customer.Result, clientes).PAIS
            Me.POBLA = CType(customer.Result, clientes).POBLA
            Me.PRECIO = CType(customer.Result, clientes).PRECIO
            Me.PROVEEDOR = CType(customer.Result, clientes).PROVEEDOR
            Me.puntos = CType(customer.Result, clientes).puntos
            Me.recomendado = CType(customer.Result, clientes).recomendado
            Me.RFC = CType(customer.Result, clientes).RFC
            Me.SALDO = CType(customer.Result, clientes).SALDO
            Me.TELEFONO = CType(customer.Result, clientes).TELEFONO
            Me.TIPO = CType(customer.Result, clientes).TIPO
            Me.URL = CType(customer.Result, clientes).URL
            Me.uso = CType(customer.Result, clientes).uso
            Me.USUARIO = CType(customer.Result, clientes).USUARIO
            Me.USUFECHA = CType(customer.Result, clientes).USUFECHA
            Me.USUHORA = CType(customer.Result, clientes).USUHORA
            Me.VEND = CType(customer.Result, clientes).VEND
            Me.ZONA = CType(customer.Result, clientes).ZONA
            Me.unidadDeNegocios = CType(customer.Result, clientes).unidadDeNegocios
            Me.iddispositivo = CType(customer.Result, clientes).iddispositivo
            Mensaje = "Ok."
        Else
            ' When no row is found, every property stays unchanged and the message reports both
            ' keys joined by "--".
            Mensaje = "No se encontro cliente: " & PartitionKey & "--" & RowKey

        End If
    End Sub
End Class
