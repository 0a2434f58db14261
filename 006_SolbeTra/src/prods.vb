Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table


Public Class prods
    Inherits TableEntity

    ''' <summary>
    ''' Every property starts as an empty string, and the storage library builds retrieved entities
    ''' through the parameterless constructor, so a field missing from a stored row reads back as ""
    ''' rather than Nothing in getProd and getItems.
    ''' </summary>
    Public Property descripcion As String = ""
    Public Property linea As String = ""
    Public Property lineaDescripcion As String = ""
    Public Property marca As String = ""
    Public Property marcaDescripcion As String = ""
    Public Property precio1 As String = ""
    Public Property precio2 As String = ""
    Public Property precio3 As String = ""
    Public Property precio4 As String = ""
    Public Property precio5 As String = ""
    Public Property precio6 As String = ""
    Public Property precio7 As String = ""
    Public Property precio8 As String = ""
    Public Property precio9 As String = ""
    Public Property precio10 As String = ""
    Public Property ubicacion As String = ""
    Public Property familia As String = ""
    Public Property subfamilia As String = ""
    Public Property subfam1 As String = ""
    Public Property subfam2 As String = ""
    Public Property costo As String = ""
    Public Property costo_u As String = ""
    Public Property unidad As String = ""
    Public Property impuestos As String = ""
    Public Property minimo As String = ""
    Public Property maximo As String = ""
    Public Property observ As String = ""
    Public Property kit As String = ""
    Public Property serie As String = ""
    Public Property lote As String = ""
    Public Property invent As String = ""
    Public Property imagen As String = ""
    Public Property paraventa As String = ""
    Public Property url As String = ""
    Public Property usuario As String = ""
    Public Property usufecha As String = ""
    Public Property usuhora As String = ""
    Public Property granel As String = ""
    Public Property bajocosto As String = ""
    Public Property bloqueado As String = ""
    Public Property u1 As String = ""
    Public Property u2 As String = ""
    Public Property u3 As String = ""
    Public Property u4 As String = ""
    Public Property u5 As String = ""
    Public Property u6 As String = ""
    Public Property u7 As String = ""
    Public Property u8 As String = ""
    Public Property u9 As String = ""
    Public Property u10 As String = ""
    Public Property modificaprecio As String = ""
    Public Property fraccionario As String = ""
    Public Property c2 As String = ""
    Public Property c3 As String = ""
    Public Property c4 As String = ""
    Public Property c5 As String = ""
    Public Property c6 As String = ""
    Public Property c7 As String = ""
    Public Property c8 As String = ""
    Public Property c9 As String = ""
    Public Property c10 As String = ""
    Public Property modelo As String = ""
    Public Property talla As String = ""
    Public Property color As String = ""
    Public Property autor As String = ""
    Public Property tema As String = ""
    Public Property editorial As String = ""
    Public Property fabricante As String = ""
    Public Property fabricanteNombre As String = ""
    Public Property guid As String = ""
    Public Property claveprodser As String = ""
    Public Property claveunidad As String = ""
    Public Property webmi As String = ""
    Public Property WebPrice As String = ""
    Public Property WebInfo As String = ""

    ''' <summary>
    ''' Holds the status text of the last operation; the methods report refused access or a missing
    ''' product here instead of raising, so callers must read it to tell those outcomes apart.
    ''' </summary>
    Public Mensaje As String
    ''' <summary>
    ''' When set, its authorizedAccess decides whether writes may run and its getAccount supplies
    ''' the partition; instances built with the key constructor leave it Nothing.
    ''' </summary>
    Public galviren As SolbeTra
    ''' <summary>
    ''' The storage fields are filled only by the two constructors that take an account; the
    ''' parameterless constructor leaves all three as Nothing.
    ''' </summary>
    Private storageAccount As CloudStorageAccount
    Private Table As CloudTable
    Private tableClient As CloudTableClient

    ''' <summary>
    ''' Kept between getItems calls so each call resumes where the previous segment stopped; Nothing
    ''' starts at the first segment, and the service sets it back to Nothing once no results remain.
    ''' </summary>
    Public ContinuationTocken As TableContinuationToken = Nothing


    ''' <summary>
    ''' Sets the keys from the account and article, then connects to the products table, so the
    ''' instance is ready for getProd or the write methods right after construction.
    ''' </summary>
    Public Sub New(galviren As SolbeTra, claveArticulo As String)
        Me.galviren = galviren
        PartitionKey = Me.galviren.getAccount
        ' Trimming and upper-casing make " ab12 " and "AB12" address the same row; a Nothing
        ' article key throws here.
        RowKey = claveArticulo.ToUpper.Trim
        'Acceso al TABLE Azure storage
        Dim keyData As String
        ' The connection string for Parse comes from keyString for this account; Parse throws if
        ' the resulting string is not a valid storage connection string.
        keyData = keyString(galviren.getAccount, "3284388892433223434", "ventas1")
        storageAccount = storageAccount.Parse(keyData)
        tableClient = storageAccount.CreateCloudTableClient
        Table = tableClient.GetTableReference("prodscloud")
        ' Runs a service call on every construction, so building an instance needs a reachable
        ' storage account.
        Table.CreateIfNotExists()
    End Sub
    Public Sub New(key As String, account As String, claveArticulo As String)
        ' On a key mismatch the constructor returns before opening the table, leaving Table as
        ' Nothing, which makes accesoAutorizado refuse every later write on this instance.
        If key <> "<ACCESS_KEY>" Then
            Mensaje = "Error llave erronea"
            Return
        End If

        PartitionKey = account
        RowKey = claveArticulo.ToUpper.Trim
        'Acceso al TABLE Azure storage
        Dim keyData As String
        keyData = keyString(account, "3284388892433223434", "ventas1")
        storageAccount = storageAccount.Parse(keyData)
        tableClient = storageAccount.CreateCloudTableClient
        Table = tableClient.GetTableReference("prodscloud")
        Table.CreateIfNotExists()
    End Sub
    ''' <summary>
    ''' Needed by the storage library to create entities when it materializes retrieve and query
    ''' results; it opens no connection.
    ''' </summary>
    Public Sub New()

    End Sub
    Private Function accesoAutorizado() As Boolean
        ' Without galviren (key constructor path), access is granted only when the constructor got
        ' far enough to open the table, that is, when the key matched.
        If galviren Is Nothing Then Return Table IsNot Nothing
        Return galviren.authorizedAccess
    End Function
    Public Sub insertar()
        If Not accesoAutorizado() Then
            Mensaje = "Sin acceso a CydaRo"
            Return
        End If
        ' Insert fails with a storage conflict exception if a row with the same PartitionKey and
        ' RowKey already exists.
        Dim insertOpration = TableOperation.Insert(Me)
        Table.Execute(insertOpration)
    End Sub
    Public Sub update()
        If Not accesoAutorizado() Then
            Mensaje = "Sin acceso a CydaRo"
            Return
        End If
        ' The wildcard ETag makes Replace unconditional, overwriting whatever version is stored
        ' instead of failing on a concurrency mismatch; Replace still fails when the row does not
        ' exist, which is why insertOrUpdate checks first.
        ETag = "*"
        Dim updateOperation = TableOperation.Replace(Me)
        Table.Execute(updateOperation)
    End Sub
    Public Sub delete()
        If Not accesoAutorizado() Then
            Mensaje = "Sin acceso a CydaRo"
            Return
        End If
        ' Same wildcard as update, so the row is removed regardless of its stored version; a row
        ' that is not there still produces a not-found error.
        ETag = "*"
        Dim deleteOpration = TableOperation.Delete(Me)
        Table.Execute(deleteOpration)
    End Sub
    ''' <summary>
    ''' Looks the row up first and then routes to update or insertar, each of which repeats the
    ''' access check before writing.
    ''' </summary>
    Public Sub insertOrUpdate()
        If Not accesoAutorizado() Then
            Mensaje = "Sin acceso a CydaRo"
            Return
        End If

        Table = tableClient.GetTableReference("prodscloud")
        Dim operation = TableOperation.Retrieve(Of prods)(PartitionKey, RowKey)
        Dim Result = Table.Execute(operation)
        ' For example, with RowKey "AB12" already stored the call replaces it through update; with
        ' no such row it creates it through insertar.
        If Result.Result IsNot Nothing Then
            update()
        Else
            insertar()
        End If
    End Sub
    ''' <summary>
    ''' Refreshes this instance with the stored copy of its PartitionKey and RowKey; it makes no
    ''' access check and, when the row is missing, leaves every property with its current value and
    ''' only changes Mensaje.
    ''' </summary>
    Public Sub getProd()
        Dim oOperation = TableOperation.Retrieve(Of prods)(PartitionKey, RowKey)
        Dim oResult = Table.Execute(oOperation)
        ' The condition is true when the retrieve found a row, and the result is then cast to
        ' prods for each field copied.
        If oResult.Result Is Nothing = False Then
            descripcion = CType(oResult.Result, prods).descripcion
            linea = CType(oResult.Result, prods).linea
            lineaDescripcion = CType(oResult.Result, prods).lineaDescripcion
            marca = CType(oResult.Result, prods).marca
            marcaDescripcion = CType(oResult.Result, prods).marcaDescripcion
            precio1 = CType(oResult.Result, prods).precio1
            precio2 = CType(oResult.Result, prods).precio2
            precio3 = CType(oResult.Result, prods).precio3
            precio4 = CType(oResult.Result, prods).precio4
            precio5 = CType(oResult.Result, prods).precio5
            precio6 = CType(oResult.Result, prods).precio6
            precio7 = CType(oResult.Result, prods).precio7
            precio8 = CType(oResult.Result, prods).precio8
            precio9 = CType(oResult.Result, prods).precio9
            precio10 = CType(oResult.Result, prods).precio10
            ubicacion = CType(oResult.Result, prods).ubicacion
            familia = CType(oResult.Result, prods).familia
            subfamilia = CType(oResult.Result, prods).subfamilia
            subfam1 = CType(oResult.Result, prods).subfam1
            subfam2 = CType(oResult.Result, prods).subfam2
            costo = CType(oResult.Result, prods).costo
            costo_u = CType(oResult.Result, prods).costo_u
            unidad = CType(oResult.Result, prods).unidad
            impuestos = CType(oResult.Result, prods).impuestos
            minimo = CType(oResult.Result, prods).minimo
            maximo = CType(oResult.Result, prods).maximo
            observ = CType(oResult.Result, prods).observ
            kit = CType(oResult.Result, prods).kit
            serie = CType(oResult.Result, prods).serie
            lote = CType(oResult.Result, prods).lote
            invent = CType(oResult.Result, prods).invent
            imagen = CType(oResult.Result, prods).imagen
            paraventa = CType(oResult.Result, prods).paraventa
            url = CType(oResult.Result, prods).url
            usuario = CType(oResult.Result, prods).usuario
            usufecha = CType(oResult.Result, prods).usufecha
            usuhora = CType(oResult.Result, prods).usuhora
            granel = CType(oResult.Result, prods).granel
            bajocosto = CType(oResult.Result, prods).bajocosto
            bloqueado = CType(oResult.Result, prods).bloqueado
            u1 = CType(oResult.Result, prods).u1
            u2 = CType(oResult.Result, prods).u2
            u3 = CType(oResult.Result, prods).u3
            u4 = CType(oResult.Result, prods).u4
            u5 = CType(oResult.Result, prods).u5
            u6 = CType(oResult.Result, prods).u6
            u7 = CType(oResult.Result, prods).u7
            u8 = CType(oResult.Result, prods).u8
            u9 = CType(oResult.Result, prods).u9
            u10 = CType(oResult.Result, prods).u10
            modificaprecio = CType(oResult.Result, prods).modificaprecio
            fraccionario = CType(oResult.Result, prods).fraccionario
            c2 = CType(oResult.Result, prods).c2
            c3 = CType(oResult.Result, prods).c3
            c4 = CType(oResult.Result, prods).c4
            c5 = CType(oResult.Result, prods).c5
            c6 = CType(oResult.Result, prods).c6
            c7 = CType(oResult.Result, prods).c7
            c8 = CType(oResult.Result, prods).c8
            c9 = CType(oResult.Result, prods).c9
            c10 = CType(oResult.Result, prods).c10
            modelo = CType(oResult.Result, prods).modelo
            talla = CType(oResult.Result, prods).talla
            color = CType(oResult.Result, prods).color
            autor = CType(oResult.Result, prods).autor
            tema = CType(oResult.Result, prods).tema
            editorial = CType(oResult.Result, prods).editorial
            fabricante = CType(oResult.Result, prods).fabricante
            fabricanteNombre = CType(oResult.Result, prods).fabricanteNombre
            guid = CType(oResult.Result, prods).guid
            claveprodser = CType(oResult.Result, prods).claveprodser
            claveunidad = CType(oResult.Result, prods).claveunidad
            webmi = CType(oResult.Result, prods).webmi
            WebPrice = CType(oResult.Result, prods).WebPrice
            WebInfo = CType(oResult.Result, prods).WebInfo
            ' "Ok." is the only success marker; callers compare Mensaje against it or against the
            ' not-found text.
            Mensaje = "Ok."
        Else
            Mensaje = "No se encontro producto"
        End If
    End Sub
    ''' <summary>
    ''' Returns one segment of the account's products that match the caller's filter, advancing
    ''' ContinuationTocken so repeated calls page through the rest.
    ''' </summary>
    Public Function getItems(galviren As SolbeTra, sFiltro As String) As List(Of prods)
        ' Refused access returns Nothing rather than an empty list, so callers must check for
        ' Nothing before iterating.
        If Not galviren.authorizedAccess Then
            Mensaje = "You Do Not have authorized access"
            Return Nothing
        End If

        Dim sAccount As String = galviren.getAccount
        Dim sQuery As String
        ' sFiltro must itself be a valid table filter string; for account "A1" and sFiltro
        ' "familia eq 'X'", CombineFilters yields "(PartitionKey eq 'A1') and (familia eq 'X')".
        sQuery = TableQuery.CombineFilters(TableQuery.GenerateFilterCondition("PartitionKey", QueryComparisons.Equal, sAccount), TableOperators.And, sFiltro)

        ' Built from the storageAccount field, so getItems needs an instance made by one of the
        ' constructors that take an account.
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()

        Dim query As TableQuery(Of prods) = New TableQuery(Of prods)().Where(sQuery)
        Table = tableClient.GetTableReference("prodscloud")
        Dim j As Integer = 0
        Dim sfile As String = ""

        ' Each call fetches at most one service segment, up to 1000 entities, so a caller wanting
        ' every match loops while ContinuationTocken IsNot Nothing.
        Dim myResults = Table.ExecuteQuerySegmented(Of prods)(query, ContinuationTocken)
        ContinuationTocken = myResults.ContinuationToken
        ' FindAll keeps only rows of the caller's account and returns a new list, empty when the
        ' segment held no matches.
        Return myResults.Results.FindAll(Function(p) p.PartitionKey = sAccount)
    End Function

End Class
