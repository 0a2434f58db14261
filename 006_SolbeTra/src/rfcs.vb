Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table
''' <summary>
''' Stores one record per RFC in the rfcs Azure table, under partition rfcs with the RFC string as
''' row key, and reads it back property by property. The RFC constructor opens the table, creating
''' it if absent, and must come before every operation. Each successful insert or replace also
''' writes a downloadrfcs log row through that class's account constructor. obtenerRfc reports its
''' outcome in Mensaje, while the write methods let Table.Execute exceptions propagate.
''' </summary>
Public Class rfcs
    Inherits TableEntity
    Dim storageAccount As CloudStorageAccount

    Public Property url As String
    Public Property cassandra As String
    Public Property azureserver As String
    Public Property posserver As String
    Public Property posport As String
    Public Property nombre As String
    Public Property tagcomercial As String
    Public Property calle As String
    Public Property colonia As String
    Public Property numerointerior As String
    Public Property numeroexterior As String
    Public Property municipio As String
    Public Property poblacion As String
    Public Property estado As String
    Public Property pais As String
    Public Property codigopostal As String
    Public Property correo As String
    Public Property telefono As String
    Public Property web As String
    Public Property giro As String
    Public Property keywords As String
    Public Property password As String
    Public Property latitud As String
    Public Property longitud As String
    Public Property incluirprecio As String
    Public Property desplegartelefono As String
    Public Property desplegarcorreo As String
    Public Property desplegarubicacion As String

    Public Mensaje As String

    Private Table As CloudTable
    Private tableClient As CloudTableClient
    Public Sub New(RFC As String)
        Me.PartitionKey = "rfcs"
        Me.RowKey = RFC
        Me.url = url
        ' The RFC is passed to gf.keyString, and the result is parsed as the connection string.
        ' Parse throws if that value is malformed.
        Dim CadenaConexion As String = gf.keyString(RFC, "3284388892433223434", "ventas0")
        Me.storageAccount = CloudStorageAccount.Parse(CadenaConexion)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("rfcs")
        Table.CreateIfNotExists()
    End Sub
    ''' <summary>
    ''' Retrieve(Of rfcs) needs this constructor to build results. Table stays Nothing, so such an
    ''' instance cannot run operations itself.
    ''' </summary>
    Public Sub New()


    End Sub
    Sub insertar()
        ' Insert fails with a conflict if partition rfcs already holds this RFC, and in that case
        ' no downloadrfcs row is written.
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
        ' PartitionKey goes in as cuenta and RowKey as GUID. The log row key therefore becomes the
        ' timestamp, then -rfcs-, then the RFC in upper case: RFC abc gives a key ending
        ' -rfcs-ABC. The value rfcs is also what gf.keyString receives for that table's account.
        Dim det As New downloadrfcs(Me.PartitionKey, Me.RowKey)
        det.insertar()
    End Sub
    Sub update()
        ' ETag * makes Replace unconditional, so it overwrites whatever version is stored. Replace
        ' still fails when the row does not exist, which is why insertOrUpdate checks first.
        Me.ETag = "*"
        Dim replaceOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(replaceOperation)
        Dim det As New downloadrfcs(Me.PartitionKey, Me.RowKey)
        det.insertar()
    End Sub
    Sub delete()
        ' Uses the same wildcard ETag, so it deletes regardless of concurrent changes. No
        ' downloadrfcs row is written.
        Me.ETag = "*"
        Dim deleteOperation As TableOperation = TableOperation.Delete(Me)
        Table.Execute(deleteOperation)
    End Sub
    Sub insertOrUpdate()
        Table = tableClient.GetTableReference("rfcs")
        ' The lookup picks update or insertar. If another writer creates the row between the check
        ' and the write, insertar fails.
        Dim verificador As TableOperation = TableOperation.Retrieve(Of rfcs)(Me.PartitionKey, Me.RowKey)
        Dim consultaexiste As TableResult = Table.Execute(verificador)
        If consultaexiste.Result IsNot Nothing Then
            Me.update()
            Return

        End If
        Me.insertar()
    End Sub

    ''' <summary>
    ''' Copies each stored property onto this instance. On a miss the properties keep their current
    ''' values and only Mensaje changes.
    ''' </summary>
    Public Sub obtenerRfc()
        Dim verificador As TableOperation = TableOperation.Retrieve(Of rfcs)(Me.PartitionKey, Me.RowKey)
        Dim consultaexiste As TableResult = Table.Execute(verificador)
        If consultaexiste.Result IsNot Nothing Then



            Me.url = DirectCast(consultaexiste.Result, rfcs).url
            Me.cassandra = DirectCast(consultaexiste.Result, rfcs).cassandra
            Me.azureserver = DirectCast(consultaexiste.Result, rfcs).azureserver
            Me.posserver = DirectCast(consultaexiste.Result, rfcs).posserver
            Me.posport = DirectCast(consultaexiste.Result, rfcs).posport
            Me.nombre = DirectCast(consultaexiste.Result, rfcs).nombre
            Me.calle = DirectCast(consultaexiste.Result, rfcs).calle
            Me.colonia = DirectCast(consultaexiste.Result, rfcs).colonia
            Me.numeroexterior = DirectCast(consultaexiste.Result, rfcs).numeroexterior
            Me.numerointerior = DirectCast(consultaexiste.Result, rfcs).numerointerior
            Me.municipio = DirectCast(consultaexiste.Result, rfcs).municipio
            Me.poblacion = DirectCast(consultaexiste.Result, rfcs).poblacion
            Me.estado = DirectCast(consultaexiste.Result, rfcs).estado
            Me.pais = DirectCast(consultaexiste.Result, rfcs).pais
            Me.codigopostal = DirectCast(consultaexiste.Result, rfcs).codigopostal
            Me.correo = DirectCast(consultaexiste.Result, rfcs).correo
            Me.telefono = DirectCast(consultaexiste.Result, rfcs).telefono
            Me.web = DirectCast(consultaexiste.Result, rfcs).web
            Me.giro = DirectCast(consultaexiste.Result, rfcs).giro
            Me.keywords = DirectCast(consultaexiste.Result, rfcs).keywords
            Me.password = DirectCast(consultaexiste.Result, rfcs).password
            Me.latitud = DirectCast(consultaexiste.Result, rfcs).latitud
            Me.longitud = DirectCast(consultaexiste.Result, rfcs).longitud
            Me.incluirprecio = DirectCast(consultaexiste.Result, rfcs).incluirprecio
            Me.desplegartelefono = DirectCast(consultaexiste.Result, rfcs).desplegartelefono
            Me.desplegarcorreo = DirectCast(consultaexiste.Result, rfcs).desplegarcorreo
            Me.desplegarubicacion = DirectCast(consultaexiste.Result, rfcs).desplegarubicacion
            Me.tagcomercial = DirectCast(consultaexiste.Result, rfcs).tagcomercial
            Me.keywords = DirectCast(consultaexiste.Result, rfcs).keywords
            Mensaje = "Ok."
            Return
        End If
        Mensaje = "No se encontro rfc"

    End Sub

End Class
