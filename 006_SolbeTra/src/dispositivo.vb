Imports Microsoft.WindowsAzure
Imports Microsoft.WindowsAzure.Storage ' Namespace for Azure Storage
Imports Microsoft.WindowsAzure.Storage.Auth
Imports Microsoft.WindowsAzure.Storage.Blob
Imports Microsoft.WindowsAzure.Storage.Table ' Namespace for Table storage types
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json

''' <summary>
''' Stores two kinds of device records as Azure Table storage rows: dispositivo in table
''' "dispositivo" and dispositivo2 in table "dispositivo2", each keyed by the account as
''' PartitionKey and a caller-supplied GUID as RowKey. A constructor checks either the SolbeTra
''' session's authorizedAccess or a fixed key string. It then derives a connection string through
''' gf.keyString and opens the table, creating it if absent. Each instance is itself the entity:
''' insertar, update, delete and insertOrUpdate write its properties, and obtenerdispositivo copies
''' the stored row back into it. getItems pages through the account's partition using the
''' ContinuationTocken kept on the instance.
''' </summary>
Public Class dispositivo
    Inherits TableEntity

    Private storageAccount As CloudStorageAccount
    Property nombre As String
    Property tipo As String
    Property concentrador As String
    Property almacen As String
    Property descuento As Integer
    Property SQL As String
    Property ventas As String
    Property facturas As String
    Property pedidos As String
    Property productos As String
    Property masterproductos As String
    Property ultimaconexion As String
    Property zona As String
    Property fechaActualizacion As String
    Property fechaInicioFenriBex As String
    Property latitud As String
    Property longitud As String

    ''' <summary>
    ''' Records where the last getItems segment stopped, and both getItems overloads read and
    ''' overwrite it. Nothing starts at the first row; a non-Nothing value makes the next call
    ''' return the following page.
    ''' </summary>
    Public ContinuationTocken As TableContinuationToken = Nothing

    ''' <summary>
    ''' Status text set by the constructors, obtenerdispositivo and getItems; the write methods
    ''' leave it alone, so their storage failures surface only as exceptions from Table.Execute.
    ''' </summary>
    Public mensaje As String
    Public galviren As SolbeTra
    Dim Table As CloudTable
    Dim tableClient As CloudTableClient


    ''' <summary>
    ''' When the session is not authorized, this returns after setting mensaje and leaves
    ''' storageAccount, tableClient and Table as Nothing, so no data method can be used on that
    ''' instance.
    ''' </summary>
    Public Sub New(ByVal galviren As SolbeTra, ByVal GUID As String)

        If galviren.authorizedAccess = False Then
            mensaje = "Error: You can not enter this application, you need to enter your cydaro credentials"
            Exit Sub
        End If

        Me.galviren = galviren
        ' CloudStorageAccount.Parse throws if the string from gf.keyString is not a valid
        ' connection string, so a bad account stops construction here.
        Dim key As String = gf.keyString(galviren.getAccount, "3284388892433223434", "ventas0")
        storageAccount = CloudStorageAccount.Parse(key)

        tableClient = storageAccount.CreateCloudTableClient()
        ' The account doubles as PartitionKey, so all devices of one account share a partition and
        ' the GUID has to be unique within it.
        Me.PartitionKey = galviren.getAccount()
        Me.RowKey = GUID

        Table = tableClient.GetTableReference("dispositivo")
        ' CreateIfNotExists makes a service round trip on every construction, even when the table
        ' already exists.
        Table.CreateIfNotExists()
    End Sub
    ''' <summary>
    ''' Constructor for callers without a SolbeTra session. Any key other than the expected literal
    ''' leaves the instance unusable, as in the rejected path above, and galviren stays Nothing on
    ''' this path.
    ''' </summary>
    Public Sub New(ByVal key As String, ByVal account As String, ByVal GUID As String)
        If key <> "YOUR_ACCESS_KEY" Then
            mensaje = "Error: key is wrong"
            Exit Sub
        End If

        Dim key_ As String = gf.keyString(account, "3284388892433223434", "ventas0")
        storageAccount = CloudStorageAccount.Parse(key_)

        tableClient = storageAccount.CreateCloudTableClient()
        Me.PartitionKey = account
        Me.RowKey = GUID

        Table = tableClient.GetTableReference("dispositivo")
        Table.CreateIfNotExists()
    End Sub

    ''' <summary>
    ''' The table library needs a parameterless constructor to build the rows returned by Retrieve
    ''' and queries. Instances made this way have no Table, so their own data methods cannot be
    ''' called.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub insertar()
        ' Insert fails with a conflict if a row with the same PartitionKey and RowKey already
        ' exists.
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub
    Public Sub update()
        ' A wildcard ETag makes Replace overwrite the stored row whatever its version, skipping
        ' the concurrency check. Replace still fails if the row does not exist.
        Me.ETag = "*"
        Dim Operation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(Operation)
    End Sub
    Public Sub delete()
        ' The wildcard ETag lets Delete remove the row without first reading its ETag; a missing
        ' row still makes Execute throw.
        Me.ETag = "*"
        Dim Operation As TableOperation = TableOperation.Delete(Me)
        Table.Execute(Operation)
    End Sub
    Public Sub insertOrUpdate()
        Table = tableClient.GetTableReference("dispositivo")
        ' Reads the row first, then replaces it through update if it exists or adds it through
        ' insertar if not.
        Dim Operation As TableOperation = TableOperation.Retrieve(Of dispositivo)(Me.PartitionKey, Me.RowKey)
        Dim Result As TableResult = Table.Execute(Operation)

        If Result.Result IsNot Nothing Then
            Me.update()
        Else
            Me.insertar()
        End If
    End Sub
    ''' <summary>
    ''' Loads the row named by this instance's PartitionKey and RowKey and copies each data property
    ''' into this instance, leaving the keys as they are. On a miss the properties keep their
    ''' current values and only mensaje changes.
    ''' </summary>
    Public Sub obtenerdispositivo()
        Dim Operation As TableOperation = TableOperation.Retrieve(Of dispositivo)(Me.PartitionKey, Me.RowKey)
        Dim Result As TableResult = Table.Execute(Operation)

        If Result.Result IsNot Nothing Then
            Me.nombre = CType(Result.Result, dispositivo).nombre
            Me.tipo = CType(Result.Result, dispositivo).tipo
            Me.concentrador = CType(Result.Result, dispositivo).concentrador
            Me.almacen = CType(Result.Result, dispositivo).almacen
            Me.descuento = CType(Result.Result, dispositivo).descuento
            Me.SQL = CType(Result.Result, dispositivo).SQL
            Me.ventas = CType(Result.Result, dispositivo).ventas
            Me.facturas = CType(Result.Result, dispositivo).facturas
            Me.pedidos = CType(Result.Result, dispositivo).pedidos
            Me.productos = CType(Result.Result, dispositivo).productos
            Me.masterproductos = CType(Result.Result, dispositivo).masterproductos
            Me.ultimaconexion = CType(Result.Result, dispositivo).ultimaconexion
            Me.zona = CType(Result.Result, dispositivo).zona
            Me.fechaActualizacion = CType(Result.Result, dispositivo).fechaActualizacion
            Me.fechaInicioFenriBex = CType(Result.Result, dispositivo).fechaInicioFenriBex
            Me.latitud = CType(Result.Result, dispositivo).latitud
            Me.longitud = CType(Result.Result, dispositivo).longitud
            mensaje = "Ok."
        Else
            mensaje = "No se encontro dispositivo"
        End If
    End Sub
    ''' <summary>
    ''' Returns one page of the account's devices whose RowKey falls in a range that starts at
    ''' sFiltro, or Nothing when the session is not authorized. The partition comes from
    ''' galviren.getAccount(), not from this instance's PartitionKey.
    ''' </summary>
    Public Function getItems(ByVal galviren As SolbeTra, sFiltro As String) As List(Of dispositivo)
        If galviren.authorizedAccess() = False Then
            mensaje = "You do not have authorized access"
            Return Nothing
        End If

        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()


        ' Doubling single quotes escapes sFiltro for an OData string literal. The bounds form a
        ' prefix range: for sFiltro "ab" it keeps RowKeys such as 'ab1' or 'abc', which are
        ' greater than 'ab' and less than 'ab' followed by the run of z's. 'ab' itself is excluded
        ' by the strict lower bound, and with an empty sFiltro every RowKey below the run of z's
        ' matches.
        Dim CondQuery As String = "PartitionKey eq '" & galviren.getAccount() & "' and RowKey gt '" & Replace(sFiltro, "'", "''") & "' and RowKey lt '" & Replace(sFiltro, "'", "''") & "zzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzz'"

        Console.WriteLine(CondQuery)
        Dim query = New TableQuery(Of dispositivo)().Where(CondQuery)

        Table = tableClient.GetTableReference("dispositivo")
        Dim recordscount As Integer = 0
        Dim nextpartitionkey As String = ""
        ' ExecuteQuerySegmented returns a single segment, so each call yields at most one page.
        ' The token stored here drives the next call and becomes Nothing after the last page.
        Dim resultSegment As TableQuerySegment(Of dispositivo) = Table.ExecuteQuerySegmented(query, Me.ContinuationTocken, Nothing, Nothing)
        Me.ContinuationTocken = resultSegment.ContinuationToken

        Return resultSegment.Results
    End Function
    ''' <summary>
    ''' Same single-page read as the filtered overload, but over the whole partition. Because it
    ''' shares ContinuationTocken with that overload, set the field to Nothing before switching from
    ''' one overload to the other.
    ''' </summary>
    Public Function getItems(ByVal galviren As SolbeTra) As List(Of dispositivo)
        If galviren.authorizedAccess() = False Then
            mensaje = "You do not have authorized access"
            Return Nothing
        End If

        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Dim CondQuery As String = "PartitionKey eq '" & galviren.getAccount() & "'"

        Console.WriteLine(CondQuery)
        Dim query = New TableQuery(Of dispositivo)().Where(CondQuery)

        Table = tableClient.GetTableReference("dispositivo")
        Dim recordscount As Integer = 0
        Dim nextpartitionkey As String = ""
        Dim resultSegment As TableQuerySegment(Of dispositivo) = Table.ExecuteQuerySegmented(query, Me.ContinuationTocken, Nothing, Nothing)
        Me.ContinuationTocken = resultSegment.ContinuationToken

        Return resultSegment.Results
    End Function
End Class

''' <summary>
''' Same storage pattern as dispositivo for a set of business contact properties, kept in the
''' separate table "dispositivo2" through the same account-derived connection string.
''' </summary>
Public Class dispositivo2
    Inherits TableEntity

    Private storageAccount As CloudStorageAccount
    Property giro As String
    Property nombrecomercial As String
    Property direccion1 As String
    Property latitud As String
    Property longitud As String
    Property correo As String
    Property telefono As String
    Property codigopostal As String

    Public ContinuationTocken As TableContinuationToken = Nothing

    Public mensaje As String
    Public galviren As SolbeTra
    Dim Table As CloudTable
    Dim tableClient As CloudTableClient


    Public Sub New(ByVal galviren As SolbeTra, ByVal GUID As String)

        If galviren.authorizedAccess = False Then
            mensaje = "Error: You can not enter this application, you need to enter your cydaro credentials"
            Exit Sub
        End If

        Me.galviren = galviren
        Dim key As String = gf.keyString(galviren.getAccount, "3284388892433223434", "ventas0")
        storageAccount = CloudStorageAccount.Parse(key)

        tableClient = storageAccount.CreateCloudTableClient()
        Me.PartitionKey = galviren.getAccount()
        Me.RowKey = GUID

        Table = tableClient.GetTableReference("dispositivo2")
        Table.CreateIfNotExists()
    End Sub
    Public Sub New(ByVal key As String, ByVal account As String, ByVal GUID As String)
        If key <> "YOUR_ACCESS_KEY" Then
            mensaje = "Error: key is wrong"
            Exit Sub
        End If

        Dim key_ As String = gf.keyString(account, "3284388892433223434", "ventas0")
        storageAccount = CloudStorageAccount.Parse(key_)

        tableClient = storageAccount.CreateCloudTableClient()
        Me.PartitionKey = account
        Me.RowKey = GUID

        Table = tableClient.GetTableReference("dispositivo2")
        Table.CreateIfNotExists()
    End Sub

    Public Sub New()

    End Sub

    Public Sub insertar()
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub
    Public Sub update()
        Me.ETag = "*"
        Dim Operation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(Operation)
    End Sub
    Public Sub delete()
        Me.ETag = "*"
        Dim Operation As TableOperation = TableOperation.Delete(Me)
        Table.Execute(Operation)
    End Sub
    Public Sub insertOrUpdate()
        Table = tableClient.GetTableReference("dispositivo2")
        Dim Operation As TableOperation = TableOperation.Retrieve(Of dispositivo)(Me.PartitionKey, Me.RowKey)
        Dim Result As TableResult = Table.Execute(Operation)

        If Result.Result IsNot Nothing Then
            Me.update()
        Else
            Me.insertar()
        End If
    End Sub
    ''' <summary>
    ''' Copies the stored contact fields into this instance; on a miss they keep their current
    ''' values and mensaje reports that nothing was found.
    ''' </summary>
    Public Sub obtenerdispositivo()
        Dim Operation As TableOperation = TableOperation.Retrieve(Of dispositivo2)(Me.PartitionKey, Me.RowKey)
        Dim Result As TableResult = Table.Execute(Operation)

        If Result.Result IsNot Nothing Then
            Me.giro = CType(Result.Result, dispositivo2).giro
            Me.nombrecomercial = CType(Result.Result, dispositivo2).nombrecomercial
            Me.direccion1 = CType(Result.Result, dispositivo2).direccion1
            Me.latitud = CType(Result.Result, dispositivo2).latitud
            Me.longitud = CType(Result.Result, dispositivo2).longitud
            Me.correo = CType(Result.Result, dispositivo2).correo
            Me.telefono = CType(Result.Result, dispositivo2).telefono
            Me.codigopostal = CType(Result.Result, dispositivo2).codigopostal
            Me.direccion1 = CType(Result.Result, dispositivo2).direccion1
            Me.correo = CType(Result.Result, dispositivo2).correo


            mensaje = "Ok."
        Else
            mensaje = "No se encontro dispositivo"
        End If
    End Sub
    ''' <summary>
    ''' Prefix-range page query built exactly as in dispositivo.getItems, but returning dispositivo2
    ''' rows.
    ''' </summary>
    Public Function getItems(ByVal galviren As SolbeTra, sFiltro As String) As List(Of dispositivo2)
        If galviren.authorizedAccess() = False Then
            mensaje = "You do not have authorized access"
            Return Nothing
        End If

        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()


        Dim CondQuery As String = "PartitionKey eq '" & galviren.getAccount() & "' and RowKey gt '" & Replace(sFiltro, "'", "''") & "' and RowKey lt '" & Replace(sFiltro, "'", "''") & "zzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzz'"

        Console.WriteLine(CondQuery)
        Dim query = New TableQuery(Of dispositivo2)().Where(CondQuery)

        Table = tableClient.GetTableReference("dispositivo2")
        Dim recordscount As Integer = 0
        Dim nextpartitionkey As String = ""
        Dim resultSegment As TableQuerySegment(Of dispositivo2) = Table.ExecuteQuerySegmented(query, Me.ContinuationTocken, Nothing, Nothing)
        Me.ContinuationTocken = resultSegment.ContinuationToken

        Return resultSegment.Results
    End Function
    ''' <summary>
    ''' Unfiltered page over the account's partition, sharing ContinuationTocken with the filtered
    ''' overload above.
    ''' </summary>
    Public Function getItems(ByVal galviren As SolbeTra) As List(Of dispositivo2)
        If galviren.authorizedAccess() = False Then
            mensaje = "You do not have authorized access"
            Return Nothing
        End If

        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Dim CondQuery As String = "PartitionKey eq '" & galviren.getAccount() & "'"

        Console.WriteLine(CondQuery)
        Dim query = New TableQuery(Of dispositivo2)().Where(CondQuery)

        Table = tableClient.GetTableReference("dispositivo2")
        Dim recordscount As Integer = 0
        Dim nextpartitionkey As String = ""
        Dim resultSegment As TableQuerySegment(Of dispositivo2) = Table.ExecuteQuerySegmented(query, Me.ContinuationTocken, Nothing, Nothing)
        Me.ContinuationTocken = resultSegment.ContinuationToken

        Return resultSegment.Results
    End Function
End Class
