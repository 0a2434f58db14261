' Stores transfer lines in an Azure table named "traspasos", one entity per line, partitioned by
' account and keyed by destination branch, transfer guid and line puid. insertOrUpdateTraspaso
' deserializes incoming XML with restoreTraspaso and writes each line through insertOrUpdate.
' confirmaTraspaso later loads a line with obtenerTraspaso, stamps the confirmation data on it and
' replaces it. Both write paths also add a downloadTraspasos record naming the line and its
' destination branch, and getTraspasos lists those records as XML-like text. Only the two-argument
' constructor sets the table handle, so any instance that makes storage calls must be built that
' way.
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table
Imports System.Data.SqlClient
Imports System.Text

Public Class Traspasos

    Inherits TableEntity
    ''' <summary>
    ''' Each persisted value is a public String property that defaults to empty. TableEntity stores
    ''' each one as a text column, and a fresh entity writes no nulls.
    ''' </summary>
    Public Property cuenta As String = ""
    Public Property tipoMovimiento As String = ""
    Public Property fecha As String = ""
    Public Property hora As String = ""
    Public Property importe As String = ""

    Public Property almacen As String = ""
    Public Property numeroPartidas As String = ""
    Public Property observaciones As String = ""
    Public Property descripcionDelMovimiento As String = ""
    Public Property sucursalOrigen As String = ""
    Public Property sucursalDestino As String = ""

    Public Property puid As String = ""
    Public Property guid As String = ""
    Public Property sku As String = ""
    Public Property sku2 As String = ""
    Public Property cantidad As String = ""
    Public Property cantidad2 As String = ""
    Public Property cantidadConfirmada As String = ""
    Public Property cantidad2Confirmada As String = ""
    Public Property precio As String = ""
    Public Property descripcion As String = ""
    Public Property descripcion2 As String = ""
    Public Property folioEntrada As String = ""
    Public Property fechaConfirmacion As String = ""
    Public Property horaConfirmacion As String = ""

    Public Property usuario As String = ""
    Public Property usuarioNombre As String = ""
    Public Property usuarioConfirmacion As String = ""
    Public Property usuarioNombreConfirmacion As String = ""
    Public Property folioConfirmacion As String = ""
    Public Property conceptoConfirmacion As String = ""


    Private storageAccount As CloudStorageAccount
    ''' <summary>
    ''' These public fields are not properties, so TableEntity does not write them to the table. The
    ''' token is kept between calls to obtenerTaspasos so that each call resumes where the last one
    ''' stopped.
    ''' </summary>
    Public ContinuationTocken As TableContinuationToken = Nothing
    Public Mensaje As String
    Private Table As CloudTable
    Private tableClient As CloudTableClient
    ''' <summary>
    ''' When access is not authorized, this returns before the keys and the table handle are set.
    ''' Table stays Nothing, so any later storage call on the instance raises an error instead of
    ''' writing.
    ''' </summary>
    Public Sub New(galviren As SolbeTra, GUID As String)
        If galviren.authorizedAccess = False Then
            Me.Mensaje = "Access denied"
            Exit Sub
        End If

        Me.PartitionKey = galviren.getAccount
        Me.RowKey = GUID

        Dim storageKey = gf.keyString(galviren.getAccount, "3284388892433223434", "ventas4")
        ' Parse throws if the returned text is not a valid storage connection string.
        Me.storageAccount = CloudStorageAccount.Parse(storageKey)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("traspasos")
        ' Makes sure the table exists before any insert, at the cost of a service round trip on
        ' every construction.
        Table.CreateIfNotExists()


    End Sub

    ''' <summary>
    ''' The table library needs a parameterless constructor to build entities from retrieve and
    ''' query results. Instances made this way have no table or storage account, so they are only
    ''' good for reading and setting properties.
    ''' </summary>
    Public Sub New()
    End Sub


    Public Sub insertar(galviren As SolbeTra)
        If galviren.authorizedAccess = False Then
            Exit Sub
        End If

        ' Insert fails with a conflict if a row with the same PartitionKey and RowKey already
        ' exists. insertOrUpdate chooses between this method and update.
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub
    Public Sub update(galviren As SolbeTra)
        If galviren.authorizedAccess = False Then
            Exit Sub
        End If

        ' An ETag of "*" makes Replace unconditional, so it overwrites the stored row even if it
        ' changed after being read. Replace still fails when no row with these keys exists.
        Me.ETag = "*"
        Dim replaceOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(replaceOperation)
    End Sub
    Public Sub insertOrUpdate(galviren As SolbeTra)
        If galviren.authorizedAccess = False Then
            Exit Sub
        End If

        Table = tableClient.GetTableReference("traspasos")
        ' A non-Nothing result means a row with these keys is stored, so it is replaced; otherwise
        ' it is inserted. The check and the write are two separate service calls.
        Dim retrieveBan = TableOperation.Retrieve(Of sucursales)(Me.PartitionKey, Me.RowKey)
        Dim resultadosBan As TableResult = Table.Execute(retrieveBan)

        If resultadosBan.Result IsNot Nothing Then
            update(galviren)
        Else
            insertar(galviren)
        End If
    End Sub

    Public Function obtenerTraspaso() As String
        ' Uses the table and keys set by the two-argument constructor.
        Dim retrieveBan = TableOperation.Retrieve(Of Traspasos)(Me.PartitionKey, Me.RowKey)
        Dim resultadosBan As TableResult = Table.Execute(retrieveBan)
        Dim manager As Traspasos = resultadosBan.Result
        ' On a hit, the stored properties are copied onto this instance so the caller keeps
        ' working with the object it built. The stored ETag is not copied, which is why update
        ' sends a wildcard ETag.
        If manager IsNot Nothing Then
            cuenta = manager.cuenta
            fecha = manager.fecha
            hora = manager.hora
            importe = manager.importe
            almacen = manager.almacen
            observaciones = manager.observaciones
            descripcionDelMovimiento = manager.descripcionDelMovimiento
            sucursalOrigen = manager.sucursalOrigen
            sucursalDestino = manager.sucursalDestino
            puid = manager.puid
            sku = manager.sku
            sku2 = manager.sku2
            cantidad = manager.cantidad
            cantidad2 = manager.cantidad2
            cantidadConfirmada = manager.cantidadConfirmada
            cantidad2Confirmada = manager.cantidad2Confirmada
            precio = manager.precio
            descripcion = manager.descripcion
            descripcion2 = manager.descripcion2
            numeroPartidas = manager.numeroPartidas
            folioEntrada = manager.folioEntrada
            fechaConfirmacion = manager.fechaConfirmacion
            horaConfirmacion = manager.horaConfirmacion
            tipoMovimiento = manager.tipoMovimiento
            usuario = manager.usuario
            usuarioNombre = manager.usuarioNombre
            usuarioConfirmacion = manager.usuarioConfirmacion
            usuarioNombreConfirmacion = manager.usuarioNombreConfirmacion
            folioConfirmacion = manager.folioConfirmacion
            conceptoConfirmacion = manager.conceptoConfirmacion
            guid = manager.guid
            Mensaje = "Ok."
            Return "Ok."
        Else
            ' Callers compare the returned text with "Ok." to tell a hit from a miss.
            Mensaje = "No se encontro registro"
            Return "No se encontro registro"
        End If
    End Function
    ''' <summary>
    ''' Returns Nothing, not an empty list, when access is denied, and puts the reason in Mensaje.
    ''' </summary>
    Public Function obtenerTaspasos(galviren As SolbeTra, sTimeStamp As String) As List(Of Traspasos)
        If Not galviren.authorizedAccess Then
            Me.Mensaje = "Error: Access denied"
            Return Nothing
        End If
        ' An empty bound falls back to a fixed early date, so a first call fetches every row
        ' written for the account after it.
        If String.IsNullOrEmpty(sTimeStamp) Then
            sTimeStamp = "2018-01-01"
        End If
        ' The RowKey holds branch and ids, not a time, so the bound is compared with each row's
        ' Timestamp, the time it was last written.
        Dim filter = TableQuery.CombineFilters(TableQuery.GenerateFilterCondition("PartitionKey", QueryComparisons.Equal, galviren.getAccount.Trim.ToLower), TableOperators.And, TableQuery.GenerateFilterConditionForDate("Timestamp", QueryComparisons.GreaterThan, DateTimeOffset.Parse(sTimeStamp)))
        ' DateTimeOffset.Parse throws on text it cannot read, and that exception is not caught in
        ' this method.
        Dim tableClient As CloudTableClient = Me.storageAccount.CreateCloudTableClient()
        Dim query As TableQuery(Of Traspasos) = New TableQuery(Of Traspasos)().Where(filter)
        Me.Table = tableClient.GetTableReference("traspasos")
        Dim i As Integer = 0
        Dim mensajes = ""
        ' Only one segment is fetched per call. The stored token resumes from where the previous
        ' call stopped, and the caller repeats the call until ContinuationTocken is Nothing to get
        ' every row.
        Dim tableQueryResult As TableQuerySegment(Of Traspasos) = Table.ExecuteQuerySegmented(query, ContinuationTocken)
        Me.ContinuationTocken = tableQueryResult.ContinuationToken
        Return tableQueryResult.Results
    End Function
    Public Function confirmaTraspaso(galviren As SolbeTra, sucursalOrigen As String, sucursalDestino As String, guid As String, puid As String, cantidadConfirmada As Decimal, cantidad2Confirmada As Decimal, usuarioConfirmacion As String, usuarioNombreConfirmacion As String, fechaConfirmacion As String, horaConfirmacion As String, conceptoConfirmacion As String, folioConfirmacion As Integer) As String
        If galviren.authorizedAccess = False Then
            Return "Error: Access denied"
        End If
        Console.WriteLine(galviren.getAccount)
        Console.WriteLine(sucursalOrigen + "=" + guid + "-" + puid)
        ' The RowKey is destination branch, "=", transfer guid, "-", line puid. For example,
        ' "S1", "g7" and "p3" give "S1=g7-p3".
        Dim traspaso As Traspasos = New Traspasos(galviren, sucursalDestino + "=" + guid + "-" + puid)
        ' A missing row returns the not-found text unchanged, so nothing is written and no
        ' download record is made.
        Dim result = traspaso.obtenerTraspaso
        If result <> "Ok." Then
            Return result
        End If
        Try
            ' Assigning the Decimal and Integer arguments to String properties stores their text
            ' form in the current culture's format.
            traspaso.cantidadConfirmada = cantidadConfirmada
            traspaso.cantidad2Confirmada = cantidad2Confirmada
            traspaso.usuarioConfirmacion = usuarioConfirmacion
            traspaso.usuarioNombreConfirmacion = usuarioNombreConfirmacion
            traspaso.fechaConfirmacion = fechaConfirmacion
            traspaso.horaConfirmacion = horaConfirmacion
            traspaso.conceptoConfirmacion = conceptoConfirmacion
            traspaso.folioConfirmacion = folioConfirmacion
            ' Replace keeps the loaded values of every field not assigned above.
            traspaso.update(galviren)

            ' The download record carries the same RowKey plus the destination branch, so
            ' getTraspasos can list this line for that branch. If update throws, this record is
            ' not written and the exception message is returned.
            Dim download As downloadTraspasos = New downloadTraspasos(galviren, puid, sucursalDestino + "=" + guid + "-" + puid, sucursalDestino)
            download.insertar(galviren)

            Return "Ok."
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
    Public Function insertOrUpdateTraspaso(galviren As SolbeTra, xmlTraspaso As String) As String
        Try
            If galviren.authorizedAccess = False Then
                Return "Error: Access denied"
            End If
            ' Malformed XML makes the serializer throw. The Catch below turns that into an "Error:
            ' " message before any line is written.
            Dim traspaso As traspasoxml = restoreTraspaso(xmlTraspaso)
            For Each partida As traspasoxmlPartida In traspaso.partidas
                ' This key uses the destination branch, like the key in
                ' confirmaTraspaso.
                Dim tras As Traspasos = New Traspasos(galviren, traspaso.sucursalDestino + "=" + traspaso.guid + "-" + partida.puid)
                ' Whether or not a row is found, the assignments below overwrite most fields. On
                ' an existing row, cuenta, cantidadConfirmada, cantidad2Confirmada and
                ' folioConfirmacion keep their stored values; on a new row they stay empty.
                Dim res = tras.obtenerTraspaso
                tras.guid = traspaso.guid
                tras.puid = partida.puid
                tras.fecha = traspaso.fecha
                tras.hora = traspaso.hora
                tras.importe = traspaso.importe
                tras.almacen = traspaso.almacen
                tras.observaciones = traspaso.observaciones
                tras.tipoMovimiento = traspaso.tipoMovimiento
                tras.descripcionDelMovimiento = traspaso.descripcionDelMovimiento
                tras.sucursalOrigen = traspaso.sucursalOrigen
                tras.sucursalDestino = traspaso.sucursalDestino

                tras.sku = partida.sku
                tras.sku2 = partida.sku2
                tras.cantidad = partida.cantidad
                tras.cantidad2 = partida.cantidad2
                tras.precio = partida.precio
                tras.descripcion = partida.descripcion
                tras.descripcion2 = partida.descripcion2
                ' Every line of one transfer gets the same header values and the same line count.
                tras.numeroPartidas = traspaso.numeroDePartidas
                tras.usuario = traspaso.usuario
                tras.usuarioNombre = traspaso.usuarioNombre
                tras.usuarioConfirmacion = traspaso.usuarioConfirmacion
                tras.usuarioNombreConfirmacion = traspaso.usuarioNombreConfirmacion
                tras.fechaConfirmacion = traspaso.fechaConfirmacion
                tras.horaConfirmacion = traspaso.horaConfirmacion
                tras.conceptoConfirmacion = traspaso.conceptoConfirmacion
                ' Each line is written on its own. If a later line throws, earlier lines and their
                ' download records stay stored.
                tras.insertOrUpdate(galviren)

                Dim download As downloadTraspasos = New downloadTraspasos(galviren, partida.puid, traspaso.sucursalDestino + "=" + traspaso.guid + "-" + partida.puid, traspaso.sucursalDestino)
                download.insertar(galviren)
            Next
            Return "Ok."
        Catch ex As Exception
            Return "Error: " + ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Builds XML-like text from the download records returned for the timestamp. Each record
    ''' becomes one traspaso element with two attributes, and each part goes on its own line.
    ''' </summary>
    Function getTraspasos(galviren As SolbeTra, cuenta As String, sTimeStamp As String) As String
        If galviren.authorizedAccess = False Then
            Return "Error: Access denied"
        End If
        Try
            Dim downloadTraspaso As downloadTraspasos = New downloadTraspasos
            Dim traspasos = downloadTraspaso.getDownloads(galviren, sTimeStamp)

            Dim Excel As StringBuilder = New StringBuilder
            Excel.AppendLine("<traspasos>")

            For Each traspaso In traspasos
                Excel.AppendLine("<traspaso")
                ' SecurityElement.Escape replaces &, <, >, quote and apostrophe with entities, so
                ' an apostrophe in a value cannot end the single-quoted attribute early. For
                ' example, RowKey "S1=g7-p3" and branch "S1" yield traspasoRowKey='S1=g7-p3' and
                ' sucursal='S1'.
                Excel.AppendLine("traspasoRowKey='" + System.Security.SecurityElement.Escape(traspaso.traspasoRowKey) + "'")
                Excel.AppendLine("sucursal='" + System.Security.SecurityElement.Escape(traspaso.sucursal) + "'")
                Excel.AppendLine("/>")
            Next

            Excel.AppendLine("</traspasos>")
            Return Excel.ToString
        Catch ex As Exception
            Return "Error: " + ex.Message
        End Try
    End Function
    Function restoreTraspaso(xmlData As String) As traspasoxml
        ' The XML root and element names must match what XmlSerializer expects for traspasoxml. A
        ' mismatch or malformed text throws InvalidOperationException, which
        ' insertOrUpdateTraspaso catches.
        Dim ser As Xml.Serialization.XmlSerializer = New Xml.Serialization.XmlSerializer(GetType(traspasoxml))
        Dim sr As IO.StringReader = New IO.StringReader(xmlData)
        Dim Traspaso = CType(ser.Deserialize(sr), traspasoxml)
        Return Traspaso
    End Function
End Class
