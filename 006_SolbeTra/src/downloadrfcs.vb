Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table
''' <summary>
''' Keeps a timestamped log of rows in the downloadrfcs Azure table. The account constructor opens
''' the table, creating it if needed, and files each row under partition downloadgeneral. That
''' constructor must run before insertar, getItem or getItems, because they use the table or storage
''' account it sets. getItems returns the matches one page at a time and keeps its position in
''' ContinuationTocken between calls.
''' </summary>
Public Class downloadrfcs
    Inherits TableEntity
    Dim storageAccount As CloudStorageAccount
    Public Mensaje As String
    Public Property rfcsRowKey As String = ""
    Public Property sucursal As String = ""

    ''' <summary>
    ''' Holds the paging position between getItems calls. Nothing starts at the first segment, and
    ''' the service returns Nothing after the last one, so the next call starts over.
    ''' </summary>
    Public ContinuationTocken As TableContinuationToken = Nothing

    Private Table As CloudTable
    Private tableClient As CloudTableClient
    Public Sub New(cuenta As String, GUID As String)
        Me.PartitionKey = "downloadgeneral"
        ' The round-trip time format makes row keys sort in time order as text. For example,
        ' cuenta abc with GUID " x1 " gives the timestamp followed by -abc-X1. rfcsRowKey keeps
        ' the GUID as given, untrimmed.
        Me.RowKey = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "-" & cuenta & "-" & GUID.Trim.ToUpper
        rfcsRowKey = GUID

        Dim CadenaConexion As String = gf.keyString(cuenta, "3284388892433223434", "ventas6")
        Me.storageAccount = CloudStorageAccount.Parse(CadenaConexion)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("downloadrfcs")
        Table.CreateIfNotExists()
    End Sub
    ''' <summary>
    ''' Retrieve and TableQuery need this constructor to build entities from stored rows. It leaves
    ''' Table and storageAccount unset, so such an instance cannot run the other methods.
    ''' </summary>
    Public Sub New()


    End Sub
    Sub insertar()
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub
    Sub getItem()
        ' A miss leaves the fields as they were and only sets Mensaje.
        Dim verificador As TableOperation = TableOperation.Retrieve(Of downloadrfcs)(Me.PartitionKey, Me.RowKey)
        Dim consultaexiste As TableResult = Table.Execute(verificador)
        If consultaexiste.Result IsNot Nothing Then
            Me.PartitionKey = DirectCast(consultaexiste.Result, downloadrfcs).PartitionKey
            Me.RowKey = DirectCast(consultaexiste.Result, downloadrfcs).RowKey
            Me.rfcsRowKey = DirectCast(consultaexiste.Result, downloadrfcs).rfcsRowKey
            Me.sucursal = DirectCast(consultaexiste.Result, downloadrfcs).sucursal
            Mensaje = "Ok."
            Return
        End If
        Mensaje = "No se encontro pedido"
    End Sub
    Public Function getItems(key As String, filtro As String) As List(Of downloadrfcs)
        If key <> "<ACCESS_KEY>" Then Return Nothing
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Dim query As TableQuery(Of downloadrfcs) = New TableQuery(Of downloadrfcs)().Where(filtro)
        Table = tableClient.GetTableReference("downloadrfcs")
        Dim total As Integer = 0
        Dim filtro_usuario As String = ""
        Dim segment As TableQuerySegment(Of downloadrfcs) = Table.ExecuteQuerySegmented(Of downloadrfcs)(query, ContinuationTocken, Nothing, Nothing)
        ContinuationTocken = segment.ContinuationToken
        Return segment.Results
    End Function
End Class
