' Stores inventory movement records as rows of the Azure table "movsinv" and reads and writes them
' through the storage SDK. The constructor that takes SolbeTra checks authorization, builds the
' storage client, sets the partition to the account and a time-ordered row key, and makes sure the
' table exists. insertar, update, insertOrUpdate and the parameterless obtenermovsinv all use the
' Table or tableClient it sets. The list overload reads one query segment per call and keeps the
' continuation token on the instance so the next call resumes paging, while Mensaje carries status
' text back to the caller.
Imports System.Linq
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table

Public Class movsinv
    Inherits TableEntity
    Public Property rfc As String = ""
    Public Property guid As String = ""
    Public Property sucursal As String = ""
    Public Property dispositivo As String = ""
    Public Property consec As String = ""
    Public Property operacion As String = ""
    Public Property movimiento As String = ""
    Public Property ent_sal As String = ""
    Public Property tipo_movim As String = ""
    Public Property no_referen As String = ""
    Public Property articulo As String = ""
    Public Property descripcion As String = ""
    Public Property f_movim As String = ""
    Public Property hora As String = ""
    Public Property cantidad As String = ""
    Public Property costo As String = ""
    Public Property costoPromedio As String = ""
    Public Property existencia As String = ""
    Public Property valor As String = ""
    Public Property almacen As String = ""
    Public Property exist_alm As String = ""
    Public Property precio_vta As String = ""
    Public Property por_costea As String = ""
    Public Property partida As String = ""
    Public Property cerrado As String = ""
    Public Property usuario As String = ""
    Public Property usufecha As String = ""
    Public Property usuHora As String = ""
    Public Property claveadd As String = ""
    Public Property prcantidad As String = ""
    Public Property id_salida As String = ""
    Public Property id_entrada As String = ""
    Public Property reordena As String = ""
    Public Property inicial As String = ""
    Public Property areadenegocio As String = ""
    Public Property usuarionombre As String = ""
    Public Property tipodescripcion As String = ""
    Public Property precioConImpuesto As String = ""
    Public Property impuestoEnPorcentaje As String = ""
    ''' <summary>
    ''' These are fields, not properties, so TableEntity's property-based serialization does not
    ''' write them to the table; only the Public Property members above become columns.
    ''' </summary>
    Private storageAccount As CloudStorageAccount
    Public ContinuationTocken As TableContinuationToken = Nothing
    Public Mensaje As String
    Private Table As CloudTable
    Private tableClient As CloudTableClient

    ''' <summary>
    ''' When authorization fails, only Mensaje is set and the storage fields stay Nothing, so
    ''' callers should read Mensaje before using the instance.
    ''' </summary>
    Public Sub New(galviren As SolbeTra, idGuid As String)
        If Not galviren.authorizedAccess() Then
            Mensaje = "No se ha autorizado el acceso a cydaro"
            Exit Sub
        End If
        Dim key As String = gf.keyString(galviren.getAccount(), "3284388892433223434", "ventas4")
        storageAccount = CloudStorageAccount.Parse(key)
        tableClient = storageAccount.CreateCloudTableClient()
        PartitionKey = galviren.getAccount()
        ' The UTC timestamp has a fixed width and runs from year down to fractions of a second, so
        ' row keys sort in time order within a partition; a guid of " AB12 " adds "ab12" directly
        ' after it with no separator.
        RowKey = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & idGuid.Trim.ToLower
        Table = tableClient.GetTableReference("movsinv")
        Table.CreateIfNotExists()
    End Sub

    ''' <summary>
    ''' The SDK needs a parameterless constructor to build entities in Retrieve(Of movsinv) and in
    ''' queries; instances made this way have no table or client.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub insertar()
        ' Insert fails with a conflict if a row with the same PartitionKey and RowKey already
        ' exists.
        Dim oper As TableOperation = TableOperation.Insert(Me)
        Table.Execute(oper)
    End Sub

    Public Sub update()
        ' An ETag of "*" makes Replace unconditional, so it overwrites the stored row whatever its
        ' current version; Replace still fails when the row does not exist.
        ETag = "*"
        Dim oper As TableOperation = TableOperation.Replace(Me)
        Table.Execute(oper)
    End Sub

    Public Sub insertOrUpdate()
        Table = tableClient.GetTableReference("movsinv")
        ' Reads the row first to choose between update (row found) and insertar (no row).
        Dim oper As TableOperation = TableOperation.Retrieve(Of movsinv)(PartitionKey, RowKey)
        Dim response As TableResult = Table.Execute(oper)
        If response.Result IsNot Nothing Then
            update()
        Else
            insertar()
        End If
    End Sub

    Public Sub obtenermovsinv()
        ' PartitionKey and RowKey must already identify the row; on a hit, every stored column is
        ' copied into this instance.
        Dim oper As TableOperation = TableOperation.Retrieve(Of movsinv)(PartitionKey, RowKey)
        Dim response As TableResult = Table.Execute(oper)
        If response.Result IsNot Nothing Then
            rfc = CType(response.Result, movsinv).rfc
            guid = CType(response.Result, movsinv).guid
            sucursal = CType(response.Result, movsinv).sucursal
            consec = CType(response.Result, movsinv).consec
            operacion = CType(response.Result, movsinv).operacion
            movimiento = CType(response.Result, movsinv).movimiento
            ent_sal = CType(response.Result, movsinv).ent_sal
            tipo_movim = CType(response.Result, movsinv).tipo_movim
            no_referen = CType(response.Result, movsinv).no_referen
            articulo = CType(response.Result, movsinv).articulo
            descripcion = CType(response.Result, movsinv).descripcion
            f_movim = CType(response.Result, movsinv).f_movim
            hora = CType(response.Result, movsinv).hora
            cantidad = CType(response.Result, movsinv).cantidad
            costo = CType(response.Result, movsinv).costo
            costoPromedio = CType(response.Result, movsinv).costoPromedio
            existencia = CType(response.Result, movsinv).existencia
            valor = CType(response.Result, movsinv).valor
            almacen = CType(response.Result, movsinv).almacen
            exist_alm = CType(response.Result, movsinv).exist_alm
            precio_vta = CType(response.Result, movsinv).precio_vta
            por_costea = CType(response.Result, movsinv).por_costea
            partida = CType(response.Result, movsinv).partida
            cerrado = CType(response.Result, movsinv).cerrado
            usuario = CType(response.Result, movsinv).usuario
            usufecha = CType(response.Result, movsinv).usufecha
            usuHora = CType(response.Result, movsinv).usuHora
            claveadd = CType(response.Result, movsinv).claveadd
            prcantidad = CType(response.Result, movsinv).prcantidad
            id_salida = CType(response.Result, movsinv).id_salida
            id_entrada = CType(response.Result, movsinv).id_entrada
            reordena = CType(response.Result, movsinv).reordena
            inicial = CType(response.Result, movsinv).inicial
            areadenegocio = CType(response.Result, movsinv).areadenegocio
            usuarionombre = CType(response.Result, movsinv).usuarionombre
            tipodescripcion = CType(response.Result, movsinv).tipodescripcion
            dispositivo = CType(response.Result, movsinv).dispositivo ' Le dejo el nombre con minusculas porque asi debe estar en storage
            precioConImpuesto = CType(response.Result, movsinv).precioConImpuesto
            impuestoEnPorcentaje = CType(response.Result, movsinv).impuestoEnPorcentaje
            Mensaje = "Ok."
        Else
            ' On a miss, the properties keep whatever values they held before the call.
            Mensaje = "No se encontro venta"
        End If
    End Sub

    ''' <summary>
    ''' filtro must be a table filter string; for example "articulo eq 'X'" combines to
    ''' "(PartitionKey eq 'acct') and (articulo eq 'X')", so results stay within the caller's
    ''' account. It returns Nothing when access is not authorized.
    ''' </summary>
    Public Function obtenermovsinv(galviren As SolbeTra, filtro As String) As List(Of movsinv)
        If Not galviren.authorizedAccess() Then
            Mensaje = "Acceso no autorizado a cydaro"
            Return Nothing
        End If
        ' This local client hides the tableClient field and is built from storageAccount, which
        ' only the authorizing constructor sets.
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Dim cuenta As String = galviren.getAccount()
        Dim filtroCuenta As String = TableQuery.GenerateFilterCondition("PartitionKey", QueryComparisons.Equal, cuenta)
        Dim myQuery As TableQuery(Of movsinv) = New TableQuery(Of movsinv)().Where(TableQuery.CombineFilters(filtroCuenta, TableOperators.And, filtro))
        Table = tableClient.GetTableReference("movsinv")
        ' Each call returns a single segment, starting from ContinuationTocken, which is Nothing
        ' on the first call.
        Dim oMov As TableQuerySegment(Of movsinv) = Table.ExecuteQuerySegmented(myQuery, ContinuationTocken)
        ' The token becomes Nothing after the last segment, so a caller paging through all rows
        ' repeats the call until it returns to Nothing.
        ContinuationTocken = oMov.ContinuationToken
        ' Keeps only rows whose PartitionKey equals the account exactly, with case-sensitive
        ' ordinal comparison.
        Return oMov.Results.Where(Function(m) String.Equals(m.PartitionKey, cuenta, StringComparison.Ordinal)).ToList()
    End Function
End Class
