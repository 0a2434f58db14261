' Maps one row of the Azure table "facturasporfecha33", keyed by an RFC as PartitionKey and a UUID
' as RowKey, and offers single-row reads and writes plus range queries returned as DataTables. The
' constructors that take a SolbeTra check its access, then open the storage account and the table.
' Each method that calls storage checks access again through the stored galviren and sets Mensaje
' instead of throwing when it is refused. Range queries select RowKeys by a leading prefix, read
' every page of results, and pass the entities to ConvertirADataTable, which builds one column per
' public property by reflection.
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table

Public Class Facturasporfecha33
    Inherits TableEntity
    ''' <summary>
    ''' Set only by the constructors that pass the access check; the query methods build fresh table
    ''' clients from it.
    ''' </summary>
    Dim storageAccount As CloudStorageAccount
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
    ''' Status text set in place of an exception: access refusal, or the found/not found outcome of
    ''' obtenerFactura. It is a public field, not a property, so the table serializer and
    ''' ConvertirADataTable both leave it out.
    ''' </summary>
    Public Mensaje As String
    Public ContinuationTockenString As String = ""
    ''' <summary>
    ''' The position while obtenerFacturasPorFecha reads its segments. Nothing means start from
    ''' the beginning, or that the last segment was reached.
    ''' </summary>
    Public ContinuationTocken As TableContinuationToken = Nothing
    Private Table As CloudTable
    Dim tableClient As CloudTableClient
    Dim galviren As SolbeTra
    ''' <summary>
    ''' When access is refused, galviren and Table stay Nothing, so this instance cannot reach
    ''' storage.
    ''' </summary>
    Public Sub New(galviren As SolbeTra, RFC As String, UUID As String)
        If Not galviren.authorizedAccess() Then
            Mensaje = "Acceso no autorizado"
        Else
            Me.galviren = galviren
            ' gf.keyString is given the account of galviren; CloudStorageAccount.Parse throws if
            ' the string it returns is not a valid connection string.
            Dim keys As String = gf.keyString(galviren.getAccount, "3284388892433223434", "zaldatra")
            storageAccount = CloudStorageAccount.Parse(keys)
            tableClient = storageAccount.CreateCloudTableClient()
            ' The keys are set here so that later insert, replace and retrieve calls address this
            ' row; the one-argument constructor leaves them to the caller.
            Me.PartitionKey = RFC
            Me.RowKey = UUID
            Table = tableClient.GetTableReference("facturasporfecha33")
            ' CreateIfNotExists costs a service round trip on every construction, but later
            ' operations then cannot fail because the table is missing.
            Table.CreateIfNotExists
        End If
    End Sub
    Public Sub New(galviren As SolbeTra)
        If Not galviren.authorizedAccess() Then
            Mensaje = "Acceso no autorizado"
        Else
            Me.galviren = galviren
            Dim keys As String = gf.keyString(galviren.getAccount, "3284388892433223434", "zaldatra")
            storageAccount = CloudStorageAccount.Parse(keys)
            tableClient = storageAccount.CreateCloudTableClient()
            Table = tableClient.GetTableReference("facturasporfecha33")
            Table.CreateIfNotExists
        End If
    End Sub
    ''' <summary>
    ''' The table library needs a parameterless constructor to build entities from retrieve and
    ''' query results. Such instances have no galviren, so their storage methods only set Mensaje.
    ''' </summary>
    Public Sub New()
    End Sub
    Public Sub insertar()
        If galviren Is Nothing OrElse Not galviren.authorizedAccess() Then
            Mensaje = "Acceso no autorizado"
        Else
            ' Insert fails with a conflict when a row with the same PartitionKey and RowKey
            ' already exists.
            Dim Operation As TableOperation = TableOperation.Insert(Me)
            Table.Execute(Operation)
        End If
    End Sub
    Public Sub update()
        If galviren Is Nothing OrElse Not galviren.authorizedAccess() Then
            Mensaje = "Acceso no autorizado"
        Else
            ' The wildcard ETag makes Replace overwrite the stored row whatever changed since it
            ' was read. Replace still fails when the row does not exist, which is why
            ' insertOrUpdate checks first.
            Me.ETag = "*"
            Dim Operation As TableOperation = TableOperation.Replace(Me)
            Table.Execute(Operation)
        End If
    End Sub
    Public Sub insertOrUpdate()
        If galviren Is Nothing OrElse Not galviren.authorizedAccess() Then
            Mensaje = "Acceso no autorizado"
        Else
            ' The table reference is taken again from the tableClient field, which only the
            ' access-checked constructors set.
            Table = tableClient.GetTableReference("facturasporfecha33")
            Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of Facturasporfecha33)(PartitionKey, RowKey)
            Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
            ' One retrieve round trip picks the operation: no stored row means Insert, an existing
            ' row means Replace.
            If (IsNothing(retrievedResult.Result)) Then
                insertar()
            Else
                update()
            End If
        End If
    End Sub
    Public Sub obtenerFactura()
        If galviren Is Nothing OrElse Not galviren.authorizedAccess() Then
            Mensaje = "Acceso no autorizado"
        Else
            Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of Facturasporfecha33)(PartitionKey, RowKey)
            Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
            ' Only the data properties are copied; the keys are already on Me, and ETag and
            ' Timestamp keep their current values.
            If (Not IsNothing(retrievedResult.Result)) Then
                Me.Correo = DirectCast(retrievedResult.Result, Facturasporfecha33).Correo
                Folio = DirectCast(retrievedResult.Result, Facturasporfecha33).Folio
                Serie = DirectCast(retrievedResult.Result, Facturasporfecha33).Serie
                rfcEmisor = DirectCast(retrievedResult.Result, Facturasporfecha33).rfcEmisor
                NombreEmisor = DirectCast(retrievedResult.Result, Facturasporfecha33).NombreEmisor
                rfcReceptor = DirectCast(retrievedResult.Result, Facturasporfecha33).rfcReceptor
                NombreReceptor = DirectCast(retrievedResult.Result, Facturasporfecha33).NombreReceptor
                fechaTimbrado = DirectCast(retrievedResult.Result, Facturasporfecha33).fechaTimbrado
                fechaFactura = DirectCast(retrievedResult.Result, Facturasporfecha33).fechaFactura
                PAC = DirectCast(retrievedResult.Result, Facturasporfecha33).PAC
                Estado = DirectCast(retrievedResult.Result, Facturasporfecha33).Estado
                tipo = DirectCast(retrievedResult.Result, Facturasporfecha33).tipo
                importe = DirectCast(retrievedResult.Result, Facturasporfecha33).importe
                impuesto = DirectCast(retrievedResult.Result, Facturasporfecha33).impuesto
                total = DirectCast(retrievedResult.Result, Facturasporfecha33).total
                moneda = DirectCast(retrievedResult.Result, Facturasporfecha33).moneda
                tipoDeCambio = DirectCast(retrievedResult.Result, Facturasporfecha33).tipoDeCambio
                RowKeyBase = DirectCast(retrievedResult.Result, Facturasporfecha33).RowKeyBase
                correoenviado = DirectCast(retrievedResult.Result, Facturasporfecha33).correoenviado
                metodoPago = DirectCast(retrievedResult.Result, Facturasporfecha33).metodoPago
                sucursal = DirectCast(retrievedResult.Result, Facturasporfecha33).sucursal
                fechaventa = DirectCast(retrievedResult.Result, Facturasporfecha33).fechaventa
                guid = DirectCast(retrievedResult.Result, Facturasporfecha33).guid
                uuidnc = DirectCast(retrievedResult.Result, Facturasporfecha33).uuidnc
                uuidreferencia = DirectCast(retrievedResult.Result, Facturasporfecha33).uuidreferencia
                Mensaje = "Ok."
            Else
                Mensaje = "No se encontro factura"
            End If
        End If
    End Sub

    Public Function obtenerFacturasPorFecha(filtro As String) As List(Of Facturasporfecha33)
        If galviren Is Nothing OrElse Not galviren.authorizedAccess() Then
            Mensaje = "Acceso no autorizado"
            Return Nothing
        Else
            ' The caller's filter is ANDed after a partition clause built from galviren; for
            ' example, an rfcFacturacion of " abc " gives "PartitionKey eq 'ABC' and " followed by
            ' filtro.
            filtro = "PartitionKey eq '" & galviren.rfcFacturacion.Trim.ToUpper() & "' and " & filtro
            Console.WriteLine(filtro)
            Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
            Table = tableClient.GetTableReference("facturasporfecha33")
            Dim Query As TableQuery(Of Facturasporfecha33) = New TableQuery(Of Facturasporfecha33)().Where(filtro)
            Dim num As Integer = 0
            Dim path As String = ""
            Dim resultados As New List(Of Facturasporfecha33)
            ' The token is reset so that a new call starts from the first segment instead of
            ' resuming where an earlier call stopped.
            ContinuationTocken = Nothing
            Do
                ' Each segment returns at most one page of entities together with the token for
                ' the next one. The loop ends when the service returns no token, so the list holds
                ' every match.
                Dim queryResult As TableQuerySegment(Of Facturasporfecha33) = Table.ExecuteQuerySegmented(Query, ContinuationTocken, Nothing, Nothing)
                ContinuationTocken = queryResult.ContinuationToken
                resultados.AddRange(queryResult.Results)
            Loop While ContinuationTocken IsNot Nothing
            Return resultados
        End If
    End Function
    Public Function ObtieneDataTableParaFacturas(galviren As SolbeTra, strFechaInicial As String, strFechaFinal As String) As DataTable
        If Not galviren.authorizedAccess() Then
            Mensaje = "Acceso no autorizado"
            Return Nothing
        Else
            Dim strRFC As String = galviren.rfcFacturacion
            ' Quotes are doubled so that a date string cannot end the literal. With prefixes "5"
            ' and "7", the bounds are "5-00000000-…" and "7-zzzzzzzz-…". Every RowKey of the form
            ' prefix-GUID with a prefix from "5" through "7" falls inside them, because '0' is the
            ' lowest hex digit and 'z' sorts above all hex digits and '-'.
            Dim folios As List(Of Facturasporfecha33) = obtenerFacturasPorFecha("RowKey ge '" & strFechaInicial.Replace("'", "''") & "-00000000-0000-0000-0000-000000000000' and RowKey le '" & strFechaFinal.Replace("'", "''") & "-zzzzzzzz-zzzz-zzzz-zzzz-zzzzzzzzzzzz'")
            Dim dt = ConvertirADataTable(Of Facturasporfecha33)(folios)
            Return dt
        End If
    End Function
    Public Function obtenerFacturasPorFecha2(filtro As String) As List(Of Facturasporfecha33)
        If galviren Is Nothing OrElse Not galviren.authorizedAccess() Then
            Mensaje = "Acceso no autorizado"
            Return Nothing
        Else
            ' Unlike obtenerFacturasPorFecha, no partition clause is added, so filtro alone
            ' decides which rows are returned.
            Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
            Table = tableClient.GetTableReference("facturasporfecha33")
            Dim Query As TableQuery(Of Facturasporfecha33) = New TableQuery(Of Facturasporfecha33)().Where(filtro)
            Dim num As Integer = 0
            Dim path As String = ""
            ' ExecuteQuery follows the continuation tokens itself as the result is enumerated;
            ' ToList forces every page to be read before returning.
            Dim queryResult As IEnumerable(Of Facturasporfecha33) = Table.ExecuteQuery(Query)
            Return queryResult.ToList
        End If
    End Function
    Public Function ObtieneDataTableParaFacturas2(strRFC As String, strFechaInicial As String, strFechaFinal As String) As DataTable
        ' The partition clause is built here from strRFC, because obtenerFacturasPorFecha2 adds
        ' none.
        Dim folios As List(Of Facturasporfecha33) = obtenerFacturasPorFecha2("PartitionKey eq '" & strRFC.Replace("'", "''") & "' and RowKey ge '" & strFechaInicial.Replace("'", "''") & "-00000000-0000-0000-0000-000000000000' and RowKey le '" & strFechaFinal.Replace("'", "''") & "-zzzzzzzz-zzzz-zzzz-zzzz-zzzzzzzzzzzz'")
        Dim dt = ConvertirADataTable(Of Facturasporfecha33)(folios)
        Return dt
    End Function
    Public Function ObtieneDataTableParaPagos(strRFC As String, strFechaInicial As String, strFechaFinal As String, rfcReceptor As String) As DataTable
        ' obtenerFacturasPorFecha also prepends its own partition clause, so rows come back only
        ' when strRFC matches the trimmed, uppercased rfcFacturacion. In rfcReceptor, ".." becomes
        ' "&" before the quotes are doubled, for example "A..B" becomes "A&B". Only rows whose
        ' tipo is the string "0" are kept.
        Dim folios As List(Of Facturasporfecha33) = obtenerFacturasPorFecha("PartitionKey eq '" & strRFC.Replace("'", "''") & "' and RowKey ge '" & strFechaInicial.Replace("'", "''") & "-00000000-0000-0000-0000-000000000000' and RowKey le '" & strFechaFinal.Replace("'", "''") & "-zzzzzzzz-zzzz-zzzz-zzzz-zzzzzzzzzzzz' and rfcReceptor eq '" & rfcReceptor.Replace("..", "&").Replace("'", "''") & "' and tipo eq '0'")
        Dim dt = ConvertirADataTable(Of Facturasporfecha33)(folios)
        Return dt
    End Function
    Public Function ObtieneDataTableParaCompras(strRFC As String, strFechaInicial As String, strFechaFinal As String) As DataTable
        ' This condition uses DataTable.Select syntax ("=") rather than the table-service "eq",
        ' because it filters rows in memory after the fetch.
        Dim condicion As String = "rfcReceptor = '" & strRFC.Replace("'", "''") & "'"
        ' The fetch covers only the date range within the partition of galviren; strRFC is matched
        ' against rfcReceptor afterwards.
        Dim folios As List(Of Facturasporfecha33) = obtenerFacturasPorFecha("RowKey ge '" & strFechaInicial.Replace("'", "''") & "-00000000-0000-0000-0000-000000000000' and RowKey le '" & strFechaFinal.Replace("'", "''") & "-zzzzzzzz-zzzz-zzzz-zzzz-zzzzzzzzzzzz'")
        Dim dt = ConvertirADataTable(Of Facturasporfecha33)(folios)
        ' An empty result gives a table with no columns, and Select on the missing rfcReceptor
        ' column would throw, so that table is returned as it is.
        If dt.Columns.Count = 0 Then
            Return dt
        End If
        ' Clone copies only the schema; ImportRow then copies each matching row, values included.
        Dim filteredDataTable As DataTable = dt.Clone()
        Dim filterRows As DataRow() = dt.[Select](condicion)
        For Each row As DataRow In filterRows
            filteredDataTable.ImportRow(row)
        Next
        Return filteredDataTable
    End Function
    Public Function convertirADataSet(strRFC As String, strFechaInicial As String, strFechaFinal As String) As DataSet
        Dim source As New DataSet()
        Dim folios As List(Of Facturasporfecha33) = obtenerFacturasPorFecha("PartitionKey eq '" & strRFC.Replace("'", "''") & "' and RowKey ge '" & strFechaInicial.Replace("'", "''") & "-00000000-0000-0000-0000-000000000000' and RowKey le '" & strFechaFinal.Replace("'", "''") & "-zzzzzzzz-zzzz-zzzz-zzzz-zzzzzzzzzzzz'")
        Dim dt = ConvertirADataTable(Of Facturasporfecha33)(folios)
        ' The DataSet holds this single table, with the same double partition condition as
        ' ObtieneDataTableParaPagos.
        source.Tables.Add(dt)
        Return source
    End Function
    Public Function ConvertirADataTable2(Of t)(ByVal lista As IList(Of t)) As DataTable
        Dim table As DataTable = New DataTable()
        ' Columns come from the public fields of the declared type t, not from properties, so for
        ' this class they would be Mensaje and the continuation fields. Unlike
        ' ConvertirADataTable, an empty list still yields the columns.
        Dim campos = GetType(t).GetFields



        For Each campo In campos
            table.Columns.Add(campo.Name, campo.FieldType)
        Next

        For Each rec In lista
            Dim row As DataRow = table.NewRow
            For Each campo In campos
                row(campo.Name) = campo.GetValue(rec)
            Next
            table.Rows.Add(row)
        Next

        Return table
    End Function
    ''' <summary>
    ''' Convierte una lista enumerable en un datatable
    ''' </summary>
    ''' <param name="lista">lista enumerable</param>
    ''' <returns>DataTable</returns>
    Public Function ConvertirADataTable(Of t)(ByVal lista As IList(Of t)) As DataTable
        Dim table As DataTable = New DataTable()

        ' An empty list returns a table with no columns, because the schema is read from the first
        ' element.
        If lista.Any = False Then
            Return table
        End If

        ' The runtime type of the first element supplies the columns, including the PartitionKey,
        ' RowKey, Timestamp and ETag properties inherited from TableEntity.
        Dim campos As Reflection.PropertyInfo() = lista.First.GetType.GetProperties
        For Each info In campos
            table.Columns.Add(info.Name, info.PropertyType)
        Next

        For Each rec In lista

            Dim row As DataRow = table.NewRow

            For Each info In campos
                ' Each property is looked up by name on the element's own type, so elements of a
                ' derived type are read through that type.
                Dim p = rec.GetType.GetProperty(info.Name)
                row(info.Name) = p.GetValue(rec, Nothing)
            Next

            table.Rows.Add(row)

        Next

        Return table

    End Function
End Class
