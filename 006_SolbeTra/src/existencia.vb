Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Auth
Imports Microsoft.WindowsAzure.Storage.Table

Public Class existencia
    Inherits TableEntity
    ''' <summary>
    ''' Starts from the account in the ventas4 setting. The authorized constructor replaces it with
    ''' the one resolved for the caller's account.
    ''' </summary>
    Private storageAccount As CloudStorageAccount = CloudStorageAccount.Parse(My.MySettings.Default.ventas4)
    Public ContinuationTocken As TableContinuationToken = Nothing
    Public Mensaje As String
    ''' <summary>
    ''' cuenta through zona are stored as columns of the row and copied back by getItem.
    ''' </summary>
    Property cuenta As String = ""
    Property guidDispositivo As String = ""
    Property unidadDeNegocios As String = ""
    Property descripcion As String = ""
    Property sku As String = ""
    Property cf As String = ""
    Property zona As String = ""

    Private Table As CloudTable
    Private tableClient As CloudTableClient
    ''' <summary>
    ''' Keeps the caller's SolbeTra so insertOrUpdate can build the matching downloadexistencia
    ''' record.
    ''' </summary>
    Private sq As SolbeTra
    'Constructor
    Public Sub New(ByVal galviren As SolbeTra, ByVal GUID As String)
        tableClient = storageAccount.CreateCloudTableClient()
        ' When access is refused only Mensaje is set. Keys, sq and Table stay unset, so the
        ' instance methods depend on an authorized construction.
        If Not galviren.authorizedAccess() Then
            Mensaje = "No se ha autorizado el acceso a cydaro"
        Else
            sq = galviren
            PartitionKey = galviren.getAccount()
            ' The RowKey is the lower-cased GUID with no time prefix, so saving again with the
            ' same GUID targets the same row.
            RowKey = GUID.Trim.ToLower()
            Dim Key As String = keyString(galviren.getAccount, "3284388892433223434", "ventas4")
            storageAccount = CloudStorageAccount.Parse(Key)
            tableClient = storageAccount.CreateCloudTableClient() 'Get credential for cloud.
            Table = tableClient.GetTableReference("existencia")
            Table.CreateIfNotExists()
        End If
    End Sub
    Public Sub New()
        tableClient = storageAccount.CreateCloudTableClient()
    End Sub

    Public Sub insertar()
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub
    Public Sub update()
        ' A wildcard ETag lets Replace overwrite the stored row regardless of its version.
        Me.ETag = "*"
        Dim Operation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(Operation)
    End Sub
    Public Sub insertOrUpdate()
        Table = tableClient.GetTableReference("existencia")
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of movsinv)(PartitionKey, RowKey)
        Dim RetrievedResult As TableResult = Table.Execute(retrieveOperation)
        ' Replaces the row when the key already exists, otherwise inserts it.
        If RetrievedResult.Result IsNot Nothing Then
            Me.update()
        Else
            Me.insertar()
        End If
        ' Every save, whether insert or replace, adds a downloadexistencia row keyed by the
        ' current UTC time followed by this RowKey upper-cased. downloadexistencia.getItems with
        ' an earlier key therefore lists the rows changed since then.
        Dim d As New downloadexistencia(sq, RowKey)
        d.insertar()
    End Sub
    Public Sub getItem()
        ' Copies the data columns from the stored row. The keys already set stay unchanged.
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of existencia)(PartitionKey, RowKey)
        Dim RetrievedResult As TableResult = Table.Execute(retrieveOperation)
        If Not RetrievedResult.Result Is Nothing Then
            cuenta = CType(RetrievedResult.Result, existencia).cuenta
            guidDispositivo = CType(RetrievedResult.Result, existencia).guidDispositivo
            unidadDeNegocios = CType(RetrievedResult.Result, existencia).unidadDeNegocios
            sku = CType(RetrievedResult.Result, existencia).sku
            descripcion = CType(RetrievedResult.Result, existencia).descripcion
            cf = CType(RetrievedResult.Result, existencia).cf
            zona = CType(RetrievedResult.Result, existencia).zona
            Mensaje = "Ok."
        Else
            Mensaje = "No se encontro venta"
        End If
    End Sub
    ''' <summary>
    ''' Builds one of three filters, always limited to the caller's account.
    ''' </summary>
    Public Function getItems(ByVal galviren As SolbeTra, filtro As String, zona As String) As List(Of existencia)
        If Not galviren.authorizedAccess() Then
            Mensaje = "Acceso no autorizado a cydaro"
            Return Nothing
        End If
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Dim filtro2 As String = ""
        ' With no filtro, the whole partition of the account is read and zona is not used.
        If String.IsNullOrEmpty(filtro) Then
            filtro2 = "PartitionKey eq '" & galviren.getAccount & "'"
        Else
            If String.IsNullOrEmpty(zona) Then
                ' The caller's filtro is ANDed with the partition condition, so it cannot widen
                ' the query to other accounts.
                filtro2 = TableQuery.CombineFilters("PartitionKey eq '" & galviren.getAccount & "'", TableOperators.And, filtro)
            Else
                ' With both filtro and zona given, filtro is dropped and a RowKey range is used
                ' instead. The range runs from zona up to zona followed by a long run of "Z",
                ' compared as strings. For zona "a1", key "a1-9" matches but "a2-0" does not.
                filtro2 = "PartitionKey eq '" & galviren.getAccount & "' and RowKey ge '" & Replace(zona, "'", "''") & "' and RowKey lt '" & Replace(zona, "'", "''") & "ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ'"
            End If

        End If
        Dim query As TableQuery(Of existencia) = New TableQuery(Of existencia)().Where(filtro2)
        Table = tableClient.GetTableReference("existencia")
        Dim page As Integer = 0
        Dim conts As String = ""
        ' Returns one segment and saves the token for the next call.
        Dim results = Table.ExecuteQuerySegmented(query, ContinuationTocken)
        ContinuationTocken = results.ContinuationToken
        Dim cuentaActual As String = galviren.getAccount
        ' Drops any entity whose PartitionKey differs from the current account, so the list holds
        ' that account's rows only.
        Return results.Results.FindAll(Function(item) item.PartitionKey = cuentaActual)
    End Function


End Class
