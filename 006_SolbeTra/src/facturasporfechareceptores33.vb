Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table
''' <summary>
''' Table storage entity for one invoice row in the "facturasporfechareceptores33" table, plus
''' helpers that query it by key range and flatten results into DataTable objects; each public entry
''' point first asks galviren.authorizedAccess and, on False, sets Mensaje and does nothing.
''' </summary>
Public Class facturasporfechareceptores33
    Inherits TableEntity

    ''' <summary>
    ''' Parsed only in the authorized constructors; the query methods build fresh table clients from
    ''' it, so they need one of those constructors to have completed.
    ''' </summary>
    Dim storageAccount As CloudStorageAccount
    ''' <summary>
    ''' All persisted columns are strings, so amounts and dates in filters compare as text, not as
    ''' numbers or dates.
    ''' </summary>
    Public Property Correo As String
    Public Property Folio As String
    Public Property Serie As String
    Public Property rfcEmisor As String
    Public Property NombreEmisor As String
    Public Property rfcReceptor As String
    Public Property NombreReceptor As String
    Public Property fechaTimbrado As String
    Public Property fechaFactura As String
    Public Property PAC As String
    Public Property Estado As String
    Public Property tipo As String
    Public Property importe As String
    Public Property impuesto As String
    Public Property total As String
    Public Property moneda As String
    Public Property tipoDeCambio As String
    Public Property RowKeyBase As String
    Public Property correoenviado As String
    Public Property metodoPago As String
    Public Property sucursal As String
    Public Property fechaventa As String
    Public Property guid As String
    Public Property uuidnc As String
    Public Property uuidreferencia As String
    ''' <summary>
    ''' Status text for the caller: the access-denied message, or "Ok."/not-found from
    ''' obtenerFactura.
    ''' </summary>
    Public Mensaje As String
    Public ContinuationTockenString As String = ""
    ''' <summary>
    ''' Reset and driven by obtenerFacturasPorFecha's paging loop; it is Nothing again when that
    ''' method returns.
    ''' </summary>
    Public ContinuationTocken As TableContinuationToken = Nothing
    Dim Table As CloudTable
    Dim tableClient As CloudTableClient
    Dim galviren As SolbeTra

    ''' <summary>
    ''' Binds this instance to one row: PartitionKey is the RFC and RowKey the UUID, which insertar,
    ''' update, insertOrUpdate and obtenerFactura then use.
    ''' </summary>
    Public Sub New(ByVal galviren As SolbeTra, ByVal RFC As String, ByVal UUID As String)
        If galviren.authorizedAccess() = False Then
            Mensaje = "Acceso no autorizado"
            Exit Sub
        End If
        Me.galviren = galviren
        ' The returned string is parsed as a storage connection string, so a value that is not one
        ' makes Parse throw here.
        Dim connectionString As String = gf.keyString(RFC, "3284388892433223434", "zaldatra")
        storageAccount = CloudStorageAccount.Parse(connectionString)
        tableClient = storageAccount.CreateCloudTableClient()
        PartitionKey = RFC
        RowKey = UUID
        Table = tableClient.GetTableReference("facturasporfechareceptores33")
        ' Creating the table on first use lets insert and query calls run against a new account.
        Table.CreateIfNotExists()
    End Sub
    ''' <summary>
    ''' Unkeyed instance for the query and DataTable helpers; the partition they search comes from
    ''' galviren.rfcFacturacion at query time.
    ''' </summary>
    Public Sub New(ByVal galviren As SolbeTra)
        If galviren.authorizedAccess() = False Then
            Mensaje = "Acceso no autorizado"
            Exit Sub
        End If
        Me.galviren = galviren
        Dim connectionString As String = gf.keyString(galviren.rfcFacturacion, "3284388892433223434", "zaldatra")
        storageAccount = CloudStorageAccount.Parse(connectionString)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("facturasporfechareceptores33")
        Table.CreateIfNotExists()
    End Sub
    ''' <summary>
    ''' Parameterless constructor required by TableQuery(Of T) and Retrieve(Of T) to materialize
    ''' rows; instances made this way have no table, account or galviren.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Doubles single quotes so a value stays inside a quoted filter literal, e.g. "O'Neil" becomes
    ''' "O''Neil"; Nothing comes back unchanged.
    ''' </summary>
    Private Shared Function ValorFiltro(ByVal valor As String) As String
        If valor Is Nothing Then Return valor
        Return valor.Replace("'", "''")
    End Function

    Public Sub insertar()
        If galviren.authorizedAccess() = False Then
            Mensaje = "Acceso no autorizado"
            Exit Sub
        End If
        ' Insert fails with a conflict if a row with the same PartitionKey and RowKey already
        ' exists.
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub

    Public Sub update()
        If galviren.authorizedAccess() = False Then
            Mensaje = "Acceso no autorizado"
            Exit Sub
        End If
        ' "*" makes Replace unconditional, overwriting the stored row whatever its current ETag;
        ' Replace still fails if the row does not exist.
        ETag = "*"
        Dim updateOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(updateOperation)
    End Sub

    Public Sub insertOrUpdate()
        If galviren.authorizedAccess() = False Then
            Mensaje = "Acceso no autorizado"
            Exit Sub
        End If
        ' Read first, then choose: a Nothing result means no row with these keys, so insert;
        ' otherwise replace. This costs two round trips, and both branches recheck authorization.
        Table = tableClient.GetTableReference("facturasporfechareceptores33")
        'Check If Record Exists
        'If Record exists Then  update else insert
        Dim strOperation As TableOperation = TableOperation.Retrieve(Of facturasporfechareceptores33)(PartitionKey, RowKey)
        Dim results As TableResult = Table.Execute(strOperation)
        If Not results.Result Is Nothing Then
            update()
        Else
            insertar()
        End If
    End Sub

    Public Sub obtenerFactura()
        If galviren.authorizedAccess() = False Then
            Mensaje = "Acceso no autorizado"
            Exit Sub
        End If
        ' Loads the row for the keys set in the constructor and copies its custom properties onto
        ' this instance; ETag and Timestamp here are left as they were.
        Dim retrieve As TableOperation = TableOperation.Retrieve(Of facturasporfechareceptores33)(PartitionKey, RowKey)
        Dim result As TableResult = Table.Execute(retrieve)
        If Not result.Result Is Nothing Then
            Correo = CType(result.Result, facturasporfechareceptores33).Correo
            Folio = CType(result.Result, facturasporfechareceptores33).Folio
            Serie = CType(result.Result, facturasporfechareceptores33).Serie
            rfcEmisor = CType(result.Result, facturasporfechareceptores33).rfcEmisor
            NombreEmisor = CType(result.Result, facturasporfechareceptores33).NombreEmisor
            rfcReceptor = CType(result.Result, facturasporfechareceptores33).rfcReceptor
            NombreReceptor = CType(result.Result, facturasporfechareceptores33).NombreReceptor
            fechaTimbrado = CType(result.Result, facturasporfechareceptores33).fechaTimbrado
            fechaFactura = CType(result.Result, facturasporfechareceptores33).fechaFactura
            PAC = CType(result.Result, facturasporfechareceptores33).PAC
            Estado = CType(result.Result, facturasporfechareceptores33).Estado
            tipo = CType(result.Result, facturasporfechareceptores33).tipo
            importe = CType(result.Result, facturasporfechareceptores33).importe
            impuesto = CType(result.Result, facturasporfechareceptores33).impuesto
            total = CType(result.Result, facturasporfechareceptores33).total
            moneda = CType(result.Result, facturasporfechareceptores33).moneda
            tipoDeCambio = CType(result.Result, facturasporfechareceptores33).tipoDeCambio
            RowKeyBase = CType(result.Result, facturasporfechareceptores33).RowKeyBase
            correoenviado = CType(result.Result, facturasporfechareceptores33).correoenviado
            metodoPago = CType(result.Result, facturasporfechareceptores33).metodoPago
            sucursal = CType(result.Result, facturasporfechareceptores33).sucursal
            fechaventa = CType(result.Result, facturasporfechareceptores33).fechaventa
            guid = CType(result.Result, facturasporfechareceptores33).guid
            uuidnc = CType(result.Result, facturasporfechareceptores33).uuidnc
            uuidreferencia = CType(result.Result, facturasporfechareceptores33).uuidreferencia
            Mensaje = "Ok."
        Else
            Mensaje = "No se encontro factura"
        End If
    End Sub

    Public Function obtenerFacturasPorFecha(ByVal filtro As String) As List(Of facturasporfechareceptores33)
        If galviren.authorizedAccess() = False Then
            Mensaje = "Acceso no autorizado"
            Return Nothing
        End If
        ' The caller's filter is ANDed after a partition condition on the trimmed, upper-cased
        ' billing RFC, e.g. " xyz1 " gives "PartitionKey eq 'XYZ1' and …", so results never leave
        ' that partition.
        filtro = "PartitionKey eq '" & galviren.rfcFacturacion.Trim.ToUpper & "' and " & filtro
        Console.WriteLine(filtro)
        Dim tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("facturasporfechareceptores33")
        Dim query = New TableQuery(Of facturasporfechareceptores33)().Where(filtro)
        Dim totalRecordCount As Integer = 0
        Dim queryString = ""
        Dim resultados As New List(Of facturasporfechareceptores33)
        ContinuationTocken = Nothing
        ' Each segmented call returns at most one page plus a continuation token; looping until
        ' the token is Nothing gathers every matching row into resultados.
        Do
            Dim asyncResult = Table.ExecuteQuerySegmented(query, ContinuationTocken)
            ContinuationTocken = asyncResult.ContinuationToken
            resultados.AddRange(asyncResult.Results)
        Loop While ContinuationTocken IsNot Nothing
        Return resultados
    End Function

    Public Function ObtieneDataTableParaFacturas(ByVal galviren As SolbeTra, ByVal strFechaInicial As String, ByVal strFechaFinal As String) As DataTable
        If galviren.authorizedAccess() = False Then
            Mensaje = "Acceso no autorizado"
            Return Nothing
        End If
        Dim strRFC As String = galviren.rfcFacturacion()
        Dim miDataTable As DataTable
        ' RowKeys are compared as strings of the form date-guid: padding the start with zeros and
        ' the end with z's brackets every suffix, e.g. start "100" and end "200" give the range
        ' '100-00000000-…' to '200-zzzzzzzz-…'. Both dates need the same format and length for
        ' this ordering to hold.
        Dim listFacturas As List(Of facturasporfechareceptores33) = obtenerFacturasPorFecha("RowKey ge '" & ValorFiltro(strFechaInicial) & "-00000000-0000-0000-0000-000000000000' and RowKey le '" & ValorFiltro(strFechaFinal) & "-zzzzzzzz-zzzz-zzzz-zzzz-zzzzzzzzzzzz'")
        miDataTable = ConvertirADataTable(listFacturas)
        Return miDataTable
    End Function

    ''' <summary>
    ''' Unlike obtenerFacturasPorFecha, the filter is used exactly as given, with no partition
    ''' prefix.
    ''' </summary>
    Public Function obtenerFacturasPorFecha2(ByVal filtro As String) As List(Of facturasporfechareceptores33)
        If galviren.authorizedAccess() = False Then
            Mensaje = "Acceso no autorizado"
            Return Nothing
        End If
        Dim tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("facturasporfechareceptores33")
        Dim query = New TableQuery(Of facturasporfechareceptores33)().Where(filtro)
        Dim totalRecordCount As Integer = 0
        Dim queryString = ""
        ' ExecuteQuery follows continuation tokens on its own while enumerated; ToList pulls every
        ' page before returning.
        Dim asyncResult = Table.ExecuteQuery(query)
        Return asyncResult.ToList
    End Function

    ''' <summary>
    ''' Partition comes from the strRFC argument here rather than from galviren, since
    ''' obtenerFacturasPorFecha2 adds none.
    ''' </summary>
    Public Function ObtieneDataTableParaFacturas2(ByVal strRFC As String, ByVal strFechaInicial As String, ByVal strFechaFinal As String) As DataTable
        Dim miDataTable As DataTable
        Dim listFacturas As List(Of facturasporfechareceptores33) = obtenerFacturasPorFecha2("PartitionKey eq '" & ValorFiltro(strRFC) & "' and RowKey ge '" & ValorFiltro(strFechaInicial) & "-00000000-0000-0000-0000-000000000000' and RowKey le '" & ValorFiltro(strFechaFinal) & "-zzzzzzzz-zzzz-zzzz-zzzz-zzzzzzzzzzzz'")
        miDataTable = ConvertirADataTable(listFacturas)
        Return miDataTable
    End Function
    Public Function ObtieneDataTableParaPagos(ByVal strRFC As String, ByVal strFechaInicial As String, ByVal strFechaFinal As String, rfcReceptor As String) As DataTable
        Dim miDataTable As DataTable
        ' Restricts to one receptor with tipo '0'; ".." in the receptor is turned into "&" before
        ' quoting. Combined with the prefix added by obtenerFacturasPorFecha, rows appear only
        ' when strRFC equals the trimmed upper-case rfcFacturacion. A Nothing receptor throws on
        ' Replace.
        Dim listFacturas As List(Of facturasporfechareceptores33) = obtenerFacturasPorFecha("PartitionKey eq '" & ValorFiltro(strRFC) & "' and RowKey ge '" & ValorFiltro(strFechaInicial) & "-00000000-0000-0000-0000-000000000000' and RowKey le '" & ValorFiltro(strFechaFinal) & "-zzzzzzzz-zzzz-zzzz-zzzz-zzzzzzzzzzzz' and rfcReceptor eq '" & ValorFiltro(rfcReceptor.Replace("..", "&")) & "' and tipo eq '0'")
        miDataTable = ConvertirADataTable(listFacturas)
        Return miDataTable
    End Function

    Public Function ObtieneDataTableParaCompras(ByVal strRFC As String, ByVal strFechaInicial As String, ByVal strFechaFinal As String) As DataTable
        ' DataTable expression syntax ("=" rather than "eq"), which also escapes a quote by
        ' doubling it, so ValorFiltro serves both.
        Dim condicion As String = "rfcReceptor = '" & ValorFiltro(strRFC) & "'"
        Dim miDataTable As DataTable
        Dim listFacturas As List(Of facturasporfechareceptores33) = obtenerFacturasPorFecha("RowKey ge '" & ValorFiltro(strFechaInicial) & "-00000000-0000-0000-0000-000000000000' and RowKey le '" & ValorFiltro(strFechaFinal) & "-zzzzzzzz-zzzz-zzzz-zzzz-zzzzzzzzzzzz'")
        miDataTable = ConvertirADataTable(listFacturas)
        ' An empty result has no columns at all, so Select on rfcReceptor would throw; returning
        ' early avoids that.
        If miDataTable.Rows.Count = 0 Then
            Return miDataTable
        End If
        ' Clone copies only the schema; ImportRow then copies the values of each matching row.
        Dim dtable As DataTable = miDataTable.Clone
        Dim drows As DataRow()
        drows = miDataTable.Select(condicion)
        For Each dr In drows
            dtable.ImportRow(dr)
        Next
        Return dtable
    End Function

    Public Function convertirADataSet(ByVal strRFC As String, ByVal strFechaInicial As String, ByVal strFechaFinal As String) As DataSet
        Dim miDataSet As New DataSet
        Dim miDataTable As DataTable
        ' Same query as ObtieneDataTableParaFacturas2 but through obtenerFacturasPorFecha, so its
        ' partition prefix also applies; the DataSet holds that single table.
        Dim listFacturas As List(Of facturasporfechareceptores33) = obtenerFacturasPorFecha("PartitionKey eq '" & ValorFiltro(strRFC) & "' and RowKey ge '" & ValorFiltro(strFechaInicial) & "-00000000-0000-0000-0000-000000000000' and RowKey le '" & ValorFiltro(strFechaFinal) & "-zzzzzzzz-zzzz-zzzz-zzzz-zzzzzzzzzzzz'")
        miDataTable = ConvertirADataTable(listFacturas)
        miDataSet.Tables.Add(miDataTable)
        Return miDataSet
    End Function

    ''' <summary>
    ''' Builds columns from T's public fields, not its properties; for this class that gives
    ''' Mensaje, ContinuationTockenString and ContinuationTocken only. An empty list still yields
    ''' those columns with no rows.
    ''' </summary>
    Public Function ConvertirADataTable2(Of T)(ByVal lista As IList(Of T)) As DataTable
        Dim tabla As New DataTable()
        Dim campos() = GetType(T).GetFields()
        For Each campo In campos
            tabla.Columns.Add(campo.Name, campo.FieldType)
        Next
        For Each item As T In lista
            Dim fila As DataRow = tabla.NewRow()
            For Each campo In campos
                fila(campo.Name) = campo.GetValue(item)
            Next
            tabla.Rows.Add(fila)
        Next
        Return tabla
    End Function

    ''' <summary>
    ''' Returns a table with no columns when the list is empty; otherwise the columns are the public
    ''' properties of the first item's runtime type, including PartitionKey, RowKey, Timestamp and
    ''' ETag inherited from TableEntity.
    ''' </summary>
    Public Function ConvertirADataTable(Of t)(ByVal lista As IList(Of t)) As DataTable
        Dim tabla As New DataTable()
        If Not lista.Any Then
            Return tabla
        End If
        ' Creamos las columnas basándonos en las propiedades de la primera fila
        Dim properties() = lista.First.GetType().GetProperties()
        ' Creamos las columnas de la tabla
        For Each propertyInfo In properties
            tabla.Columns.Add(propertyInfo.Name, propertyInfo.PropertyType)
        Next
        ' Creamos las filas de la tabla
        For Each item In lista
            Dim fila As DataRow = tabla.NewRow()
            For Each propertyInfo In properties
                ' Each value is read through the item's own runtime type by property name, so
                ' every item needs properties with the same names as the first; a missing one
                ' makes GetProperty return Nothing and GetValue throw.
                Dim propertyInfoDestino = item.[GetType]().GetProperty(propertyInfo.Name)
                fila(propertyInfo.Name) = propertyInfoDestino.GetValue(item, Nothing)
            Next
            tabla.Rows.Add(fila)
        Next
        Return tabla
    End Function

End Class
