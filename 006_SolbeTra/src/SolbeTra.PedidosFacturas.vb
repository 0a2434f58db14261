Imports CFDI33
Imports Newtonsoft.Json.Linq
Imports System.IO
Imports System.Web.Script.Serialization
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Text
Imports System.Collections.Generic
Imports RestSharp

Partial Public Class SolbeTra

    ''' <summary>
    ''' Validation runs before any write. A result that does not start with "Ok." is returned
    ''' unchanged and nothing is stored. The steps that follow read objcfd.Comprobante and
    ''' objcfd.UUID only after this call.
    ''' </summary>
    Function insertCfdiOnCloud(xmlFile As String) As String
        Try
            Dim objcfd As New CFDI33.CFDI33
            Dim Cadena As New StringBuilder
            Dim result As String = objcfd.validaCFDI(xmlFile)
            If Not result.StartsWith("Ok.") Then
                Return result
            End If
            Dim fechaTimbrado As String = ""
            Dim rfcProvCertif As String = ""
            ' Only complement elements whose name contains the search text, in any letter case,
            ' are read. A later match overwrites an earlier one, and both values stay "" when
            ' nothing matches. If a matching element lacks the named attribute, the indexer yields
            ' Nothing and .Value throws, which the outer Catch turns into the "Error:" text.
            For Each Complemento As CFDI33.ComprobanteComplemento In objcfd.Comprobante.Complemento
                For Each nodo As System.Xml.XmlElement In Complemento.Any
                    If nodo.Name.ToUpper.IndexOf("FECHATIMBRADO") >= 0 Then
                        fechaTimbrado = nodo.Attributes("FechaTimbrado").Value
                    End If
                    If nodo.Name.ToUpper.IndexOf("RFCPROVCERTIF") >= 0 Then
                        rfcProvCertif = nodo.Attributes("RfcProvCertif").Value
                    End If
                Next
            Next
            ' The file is read again as raw text, so the blob keeps the file's exact content
            ' rather than a re-serialized copy.
            Dim xmlContent As String = File.ReadAllText(xmlFile)
            ' The appended comma ensures values(1) always exists. "Ok." becomes ["Ok.", ""], which
            ' sets Estado to "". "Ok.,X" becomes ["Ok.", "X", ""], which sets Estado to "X".
            Dim values() As String = (result & ",").Split(",")
            ' The container name comes from the issuer RFC in the XML. It is lowercased and "&"
            ' becomes "-", because container names allow neither uppercase nor "&".
            Dim objstorageTool As New storageTool("cfdis-" & objcfd.Comprobante.Emisor.Rfc.Trim.ToLower.Replace("&", "-"))
            objstorageTool.upload(rfc.Trim.ToLower.Replace("&", "-") & "-" & objcfd.UUID & ".xml", xmlContent)
            Dim objfacturas33 As New Facturas33(rfc, objcfd.UUID)
            objfacturas33.Correo = ""
            objfacturas33.fechaTimbrado = fechaTimbrado
            objfacturas33.Folio = objcfd.Comprobante.Folio
            objfacturas33.Serie = objcfd.Comprobante.Serie
            objfacturas33.PAC = rfcProvCertif
            objfacturas33.rfcReceptor = objcfd.Comprobante.Receptor.Rfc
            objfacturas33.NombreReceptor = objcfd.Comprobante.Receptor.Nombre
            objfacturas33.Estado = values(1)
            objfacturas33.tipo = objcfd.Comprobante.TipoDeComprobante
            ' Each of the four table writes has its own Try. A failed write is appended to Cadena
            ' as "Error n:" and the remaining writes still run.
            Try
                objfacturas33.insertar()
            Catch ex As Exception
                Cadena.AppendLine("Error 1: " & ex.ToString)
            End Try
            ' The RowKey is the invoice date as yyyy-MM-dd, a "-", then the UUID. The fixed-width
            ' date makes the text order of keys within a partition follow the invoice date.
            Dim objfacturasporfecha As New Facturasporfecha33(Me, rfc.Trim.ToUpper, objcfd.Comprobante.Fecha.ToString("yyyy-MM-dd") & "-" & objcfd.UUID)
            objfacturasporfecha.Correo = ""
            objfacturasporfecha.fechaTimbrado = fechaTimbrado
            objfacturasporfecha.Folio = objcfd.Comprobante.Folio
            objfacturasporfecha.Serie = objcfd.Comprobante.Serie
            objfacturasporfecha.PAC = rfcProvCertif
            objfacturasporfecha.rfcReceptor = objcfd.Comprobante.Receptor.Rfc
            objfacturasporfecha.NombreReceptor = objcfd.Comprobante.Receptor.Nombre
            objfacturasporfecha.Estado = values(1)
            objfacturasporfecha.tipo = objcfd.Comprobante.TipoDeComprobante
            objfacturasporfecha.importe = objcfd.Comprobante.SubTotal
            ' When the invoice has no Impuestos node, the transferred-tax amount is stored as 0
            ' instead of failing on Nothing.
            objfacturasporfecha.impuesto = If(objcfd.Comprobante.Impuestos Is Nothing, 0, objcfd.Comprobante.Impuestos.TotalImpuestosTrasladados)
            objfacturasporfecha.total = objcfd.Comprobante.Total
            objfacturasporfecha.moneda = objcfd.Comprobante.Moneda
            ' A zero exchange rate is stored as 1. The same adjusted value goes to both date-keyed
            ' tables and to UUIDS33.
            Dim tipoDeCambio As Decimal = objcfd.Comprobante.TipoCambio
            If objcfd.Comprobante.TipoCambio = 0 Then tipoDeCambio = 1
            objfacturasporfecha.tipoDeCambio = tipoDeCambio
            objfacturasporfecha.fechaFactura = objcfd.Comprobante.Fecha.ToString("yyyy-MM-dd")
            objfacturasporfecha.rfcEmisor = objcfd.Comprobante.Emisor.Rfc
            objfacturasporfecha.NombreEmisor = objcfd.Comprobante.Emisor.Nombre
            objfacturasporfecha.correoenviado = "noenviado"
            objfacturasporfecha.metodoPago = objcfd.Comprobante.MetodoPago
            Try
                objfacturasporfecha.insertar()
            Catch ex As Exception
                Cadena.AppendLine("Error 2: " & ex.ToString)
            End Try

            ' This row mirrors the issuer row above with the same RowKey. It is partitioned by the
            ' trimmed, uppercased receiver RFC, so the same invoice can be listed from the buyer's
            ' side.
            Dim objfacturasporfechareceptores As New facturasporfechareceptores33(Me, objcfd.Comprobante.Receptor.Rfc.Trim.ToUpper, objcfd.Comprobante.Fecha.ToString("yyyy-MM-dd") & "-" & objcfd.UUID)
            objfacturasporfechareceptores.Correo = ""
            objfacturasporfechareceptores.fechaTimbrado = fechaTimbrado
            objfacturasporfechareceptores.Folio = objcfd.Comprobante.Folio
            objfacturasporfechareceptores.Serie = objcfd.Comprobante.Serie
            objfacturasporfechareceptores.PAC = rfcProvCertif
            objfacturasporfechareceptores.rfcReceptor = objcfd.Comprobante.Receptor.Rfc
            objfacturasporfechareceptores.NombreReceptor = objcfd.Comprobante.Receptor.Nombre
            objfacturasporfechareceptores.Estado = values(1)
            objfacturasporfechareceptores.tipo = objcfd.Comprobante.TipoDeComprobante
            objfacturasporfechareceptores.importe = objcfd.Comprobante.SubTotal
            objfacturasporfechareceptores.impuesto = If(objcfd.Comprobante.Impuestos Is Nothing, 0, objcfd.Comprobante.Impuestos.TotalImpuestosTrasladados)
            objfacturasporfechareceptores.total = objcfd.Comprobante.Total
            objfacturasporfechareceptores.moneda = objcfd.Comprobante.Moneda
            objfacturasporfechareceptores.tipoDeCambio = tipoDeCambio
            objfacturasporfechareceptores.fechaFactura = objcfd.Comprobante.Fecha.ToString("yyyy-MM-dd")
            objfacturasporfechareceptores.rfcEmisor = objcfd.Comprobante.Emisor.Rfc
            objfacturasporfechareceptores.NombreEmisor = objcfd.Comprobante.Emisor.Nombre
            objfacturasporfechareceptores.correoenviado = "noenviado"
            objfacturasporfechareceptores.metodoPago = objcfd.Comprobante.MetodoPago
            Try
                objfacturasporfechareceptores.insertar()
            Catch ex As Exception
                Cadena.AppendLine("Error 3: " & ex.ToString)
            End Try
            Dim objuuids33 As New UUIDS33(objcfd.UUID, objcfd.Comprobante.Emisor.Rfc, "", objcfd.Comprobante.Folio, objcfd.Comprobante.Serie, objcfd.Comprobante.Receptor.Rfc, objcfd.Comprobante.Receptor.Nombre, fechaTimbrado, rfcProvCertif, values(1), objcfd.Comprobante.Total, objcfd.Comprobante.Moneda, tipoDeCambio, objcfd.Comprobante.TipoDeComprobante)
            Try
                objuuids33.insertar()
            Catch ex As Exception
                Cadena.AppendLine("Error 4: " & ex.ToString)
            End Try
            ' The result always starts with "Ok." once the blob upload succeeds, even if every
            ' table write failed. Callers must look at the lines after "Ok." for any "Error n:"
            ' entries.
            Return "Ok." & vbCrLf & Cadena.ToString
        Catch ex As Exception
            Return "Error: " & ex.ToString
        End Try
    End Function
    ''' <summary>
    ''' The image is stored as &lt;account&gt;-&lt;businessName&gt;.jpg, both parts trimmed and
    ''' lowercased. The container name is "images-" plus the account as returned. The method returns
    ''' whatever insertarBytes returns, or the error text if reading the file or uploading throws.
    ''' </summary>
    Function saveBusinessImage(sFile As String, businessName As String) As String
        Try
            Dim url As String = ""
            url = insertarBytes("images-" & getaccount(), LCase(Trim(getaccount())) & "-" & LCase(Trim(businessName)) & ".jpg", File.ReadAllBytes(sFile))
            Return url
        Catch ex As Exception
            Return "Error: " & ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Only the first row of cfd_datos is used. Its iddispositivo becomes the sucursal of a
    ''' downloadrfcs record built with getaccount as both arguments. An empty table writes nothing
    ''' and still returns "Ok.".
    ''' </summary>
    Function insertOnCp(ConnectionString As String) As String
        Try
            Dim objindagandis As New indagandis
            Dim objsql As New SQLServerToolsV20
            objsql.SetConnection(objsql.SQLNetConnection(ConnectionString))
            Dim TempTable As DataTable = objsql.SQLTable("SELECT * FROM cfd_datos")
            Dim rfcEmisor As String = ""
            If TempTable.Rows.Count > 0 Then
                Dim objdownload As New downloadrfcs(getaccount, getaccount)
                objdownload.sucursal = TempTable.Rows(0)("iddispositivo")
                objdownload.insertar()
            End If
            Return "Ok."
        Catch ex As Exception
            Return "Error: " & ex.ToString
        End Try
    End Function
    ''' <summary>
    ''' All the session-checked methods below follow the same pattern. When AccessGranted is False,
    ''' they set MensajeError and return Nothing, so callers must read MensajeError to tell a denial
    ''' apart from a failure.
    ''' </summary>
    Function obtieneFacturas32(ByVal RowKey As String) As List(Of descargaFactura)
        MensajeError = ""
        If AccessGranted = False Then
            MensajeError = "Errror: No se ha iniciado con el metodo StartGalviRen"
            Return Nothing
        End If
        ' The "gt" comparison returns only rows whose RowKey sorts strictly after the given key.
        ' Passing the last key received fetches the next rows. For example, rfcFacturacion " abc "
        ' with RowKey "o'x" gives "PartitionKey eq 'ABC' and RowKey gt 'o''x'".
        Dim FiltroPrincipal As String = "PartitionKey eq '" & rfcFacturacion.Trim.ToUpper & "' and RowKey gt '" & literalOData(RowKey) & "'"
        Try
            Dim objFacturas As New descargaFactura(rfcFacturacion)
            Return objFacturas.obtenerFacturas32(FiltroPrincipal)
        Catch ex As Exception
            MensajeError = "Error: " & ex.ToString
            Return Nothing
        End Try

    End Function

    Function obtieneFacturas(ByVal timeStamp As String) As List(Of Facturasporfecha33)
        MensajeError = ""
        If AccessGranted = False Then
            MensajeError = "Errror: No se ha iniciado con el metodo StartGalviRen"
            Return Nothing
        End If
        ' The text is placed inside an OData datetime literal. It must already be in a form the
        ' table service accepts, such as yyyy-MM-ddTHH:mm:ssZ, or the query fails and MensajeError
        ' holds the exception.
        Dim FiltroPrincipal As String = "Timestamp gt datetime'" & literalOData(timeStamp) & "'"
        Try
            Dim objFacturasPorFechareceptores As New Facturasporfecha33(Me)
            Return objFacturasPorFechareceptores.obtenerFacturasPorFecha(FiltroPrincipal)
        Catch ex As Exception
            MensajeError = "Error: " & ex.ToString
            Return Nothing
        End Try

    End Function
    Function obtienePedidos(ByVal RowKey As String) As List(Of downloadPedidos)
        MensajeError = ""
        If AccessGranted = False Then
            MensajeError = "Errror: No se ha iniciado con el metodo StartGalviRen"
            Return Nothing
        End If
        ' Here the partition is the account trimmed and lowercased. Only the RowKey is passed
        ' through literalOData.
        Dim FiltroPrincipal As String = "PartitionKey eq '" & getAccount().Trim.ToLower & "' and RowKey gt '" & literalOData(RowKey) & "'"
        Try
            Dim objPedidos As New downloadPedidos(getAccount(), "")
            Return objPedidos.obtenerPedidos(FiltroPrincipal)
        Catch ex As Exception
            MensajeError = "Error: " & ex.ToString
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' The order XML is read from the blob "pedido-&lt;guid&gt;.xml" in the container
    ''' "pedidos-&lt;account&gt;", both lowercased. It is then rebuilt through restorePedido, so a
    ''' missing blob or bad XML ends in Nothing with the exception in MensajeError.
    ''' </summary>
    Function obtienePedido(ByVal RowKey As String) As pedido
        MensajeError = ""
        If AccessGranted = False Then
            MensajeError = "Errror: No se ha iniciado con el metodo StartGalviRen"
            Return Nothing
        End If
        Try
            Dim GuidPedido As String = RowKey
            Dim objPOSStorage As New POSStorage(getAccount(), "pedidos-" & getAccount.Trim.ToLower)
            Dim xmlVenta As String = objPOSStorage.downloadString("pedido-" & GuidPedido.Trim.ToLower & ".xml")
            Return restorePedido(xmlVenta)
        Catch ex As Exception
            MensajeError = "Error: " & ex.ToString
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' This returns the raw XML without deserializing it. On an exception it returns the
    ''' MensajeError text itself, not Nothing, but a denied session still returns Nothing.
    ''' </summary>
    Function obtienePedidoXML(ByVal RowKey As String) As String
        MensajeError = ""
        If AccessGranted = False Then
            MensajeError = "Errror: No se ha iniciado con el metodo StartGalviRen"
            Return Nothing
        End If
        Try
            Dim GuidPedido As String = RowKey
            Dim objPOSStorage As New POSStorage(getAccount(), "pedidos-" & getAccount.Trim.ToLower)
            Return objPOSStorage.downloadString("pedido-" & GuidPedido.Trim.ToLower & ".xml")
        Catch ex As Exception
            MensajeError = "Error: " & ex.ToString
            Return MensajeError
        End Try
    End Function
    ''' <summary>
    ''' The XML is deserialized first, so malformed input fails before anything is written. After
    ''' that, the blob, the pedidoazure row and the downloadPedidos row are written in that order.
    ''' None of these writes is undone if a later one fails.
    ''' </summary>
    Function insertaPedido(ByVal xmlData As String) As String
        MensajeError = ""
        If AccessGranted = False Then
            MensajeError = "Errror: No se ha iniciado con el metodo StartGalviRen"
            Return Nothing
        End If
        Try
            Dim objPedido As pedido = restorePedido(xmlData)
            Dim objPOS As New POS
            Dim objPOSStorage As New POSStorage(getAccount(), "pedidos-" & objPedido.RFC.Trim.ToLower)
            ' The blob goes to the container of the order's own RFC, lowercased. The GUID is also
            ' lowercased, matching the name that obtienePedido builds from a GUID.
            objPOSStorage.upload("pedido-" & objPedido.GUID.Trim.ToLower & ".xml", xmlData)

            ' The table keys use the RFC and GUID trimmed and uppercased. The summary fields are
            ' copied one by one from the deserialized order.
            Dim objPedidoAzure As New pedidoazure(objPedido.RFC.Trim.ToUpper, objPedido.GUID.Trim.ToUpper)
            objPedidoAzure.status = objPedido.status
            objPedidoAzure.fechaEmision = objPedido.fechaEmision
            objPedidoAzure.horaEmision = objPedido.horaEmision
            objPedidoAzure.cliente = objPedido.cliente
            objPedidoAzure.nombreDeCliente = objPedido.nombreDeCliente
            objPedidoAzure.email = objPedido.email
            objPedidoAzure.vendedor = objPedido.vendedor
            objPedidoAzure.moneda = objPedido.moneda
            objPedidoAzure.tipodecambio = objPedido.tipodecambio
            objPedidoAzure.serieDocumento = objPedido.serieDocumento
            objPedidoAzure.folio = objPedido.folio
            objPedidoAzure.estacion = objPedido.estacion
            objPedidoAzure.usuario = objPedido.usuario
            objPedidoAzure.usufecha = objPedido.usufecha
            objPedidoAzure.usuhora = objPedido.usuhora
            objPedidoAzure.areadenegocio = objPedido.areadenegocio
            objPedidoAzure.dispositivo = objPedido.dispositivo
            objPedidoAzure.importe = objPedido.importe
            objPedidoAzure.impuesto = objPedido.impuesto
            objPedidoAzure.total = objPedido.total
            objPedidoAzure.insertOrUpdate()

            Dim downloadPedido As New downloadPedidos(objPedido.RFC.Trim.ToUpper, objPedido.GUID.Trim.ToUpper)
            downloadPedido.insertOrUpdate()
        Catch ex As Exception
            Return "Error: " & ex.ToString
        End Try
        Return "Ok."
    End Function

    ''' <summary>
    ''' The pagos row and its downloadPagos index row share the same uppercased RFC and GUID keys.
    ''' The guidPedido link is uppercased the same way, while importe and the date and time are
    ''' stored as the given strings.
    ''' </summary>
    Function insertaPago(rfc As String, guid As String, guidPedido As String, formaDePago As String, descripcion As String, usuario As String, fecha As String, hora As String, importe As String) As String
        MensajeError = ""
        If AccessGranted = False Then
            MensajeError = "Errror: No se ha iniciado con el metodo StartGalviRen"
            Return Nothing
        End If
        Try
            Dim objpagos As New pagos(rfc.Trim.ToUpper, guid.Trim.ToUpper)
            objpagos.guidPedido = guidPedido.Trim.ToUpper
            objpagos.formaDePago = formaDePago
            objpagos.descripcion = descripcion
            objpagos.usuario = usuario
            objpagos.fecha = fecha
            objpagos.hora = hora
            objpagos.importe = importe
            objpagos.insertOrUpdate()
            Dim objdownloadPagos As New downloadPagos(rfc.Trim.ToUpper, guid.Trim.ToUpper)
            objdownloadPagos.insertOrUpdate()
            Return "Ok."
        Catch ex As Exception
            Return ("Error: " & ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' The existing row is loaded first. If getPedido does not leave Mensaje as "Ok.", that message
    ''' is returned and nothing is written, so only an order that can be read gets its status
    ''' changed. The loaded entity is then written back with just status replaced.
    ''' </summary>
    Function cambiaStatusPedido(key As String, rfc As String, guidPedidos As String, status As String) As String
        MensajeError = ""
        If AccessGranted = False Then
            MensajeError = "Errror: No se ha iniciado con el metodo StartGalviRen"
            Return Nothing
        End If
        Try
            Dim objpedidoazure As New pedidoazure(rfc.Trim.ToUpper, guidPedidos.Trim.ToUpper)
            objpedidoazure.getPedido()
            If objpedidoazure.Mensaje <> "Ok." Then Return objpedidoazure.Mensaje
            objpedidoazure.status = status
            objpedidoazure.insertOrUpdate()
            Return "Ok."
        Catch ex As Exception
            ' This returns only ex.Message, without the stack trace that the other methods
            ' include.
            Return "Error: " & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' This method has no Try. A serializer error on malformed or mismatched XML propagates to the
    ''' caller's own Catch.
    ''' </summary>
    Function restorePedido(xmlData As String) As pedido
        Dim lector As XmlSerializer = New XmlSerializer(GetType(pedido))
        Dim stream As TextReader = New StringReader(xmlData)
        Dim objPedido As pedido
        objPedido = lector.Deserialize(stream)
        Return objPedido
    End Function

    ''' <summary>
    ''' The first 28 characters of RowKey are dropped and the rest is used as the UUID. A key of
    ''' exactly 28 characters yields "", and a shorter one throws ArgumentOutOfRangeException here,
    ''' outside obtieneFactura's Try.
    ''' </summary>
    Function obtieneFacturaFromRowKey(RowKey As String) As CFDI33.CFDI33
        Return obtieneFactura(RowKey.Substring(28))
    End Function
    ''' <summary>
    ''' Both the invoice blob and its "-Addenda.xml" blob are read from the container of
    ''' rfcFacturacion. The invoice is restored first; if restauraString does not return "Ok.", that
    ''' text goes to MensajeError and Nothing is returned. Only then is the addenda attached.
    ''' </summary>
    Function obtieneFactura(UUID As String) As CFDI33.CFDI33
        MensajeError = ""
        If AccessGranted = False Then
            MensajeError = "Errror: No se ha iniciado con el metodo StartGalviRen"
            Return Nothing
        End If
        Try

            Dim objCloud As New GalviRenToolsV20
            Dim xml As String = objCloud.obtieneString("cfdis-" & rfcFacturacion.Trim.ToLower.Replace("&", "-"), rfcFacturacion.Trim.ToLower.Replace("&", "-") & "-" & UUID & ".xml")
            Dim Addenda As String = objCloud.obtieneString("cfdis-" & rfcFacturacion.Trim.ToLower.Replace("&", "-"), rfcFacturacion.Trim.ToLower.Replace("&", "-") & "-" & UUID & "-Addenda.xml")
            Dim objCfdi As New CFDI33.CFDI33
            Dim x As String = objCfdi.restauraString(xml)
            If x <> "Ok." Then
                MensajeError = "Error: " & x
                Return Nothing
            End If
            objCfdi.Addenda(Addenda)
            objCfdi.InsertAddenda()
            MensajeError = "Ok."
            Return objCfdi
        Catch ex As Exception
            MensajeError = "Error: " & ex.ToString
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Access here is decided by comparing key with a fixed string rather than by AccessGranted, so
    ''' this works without a started session. The RFC comes from the argument instead of
    ''' rfcFacturacion.
    ''' </summary>
    Function obtieneCFDI(key As String, rfc As String, UUID As String) As CFDI33.CFDI33
        MensajeError = ""
        If key <> "YOUR_ACCESS_KEY" Then
            MensajeError = "Errror: No se ha iniciado con el metodo StartGalviRen"
            Return Nothing
        End If
        Try

            Dim objCloud As New GalviRenToolsV20
            Dim xml As String = objCloud.obtieneString("cfdis-" & rfc.Trim.ToLower.Replace("&", "-"), rfc.Trim.ToLower.Replace("&", "-") & "-" & UUID & ".xml")
            Dim Addenda As String = objCloud.obtieneString("cfdis-" & rfc.Trim.ToLower.Replace("&", "-"), rfc.Trim.ToLower.Replace("&", "-") & "-" & UUID & "-Addenda.xml")
            Dim objCfdi As New CFDI33.CFDI33
            Dim x As String = objCfdi.restauraString(xml)
            If x <> "Ok." Then
                MensajeError = "Error: " & x
                Return Nothing
            End If
            objCfdi.Addenda(Addenda)
            objCfdi.InsertAddenda()
            MensajeError = "Ok."
            Return objCfdi
        Catch ex As Exception
            MensajeError = "Error: " & ex.ToString
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' This has the same flow as obtieneFactura, but the blobs are read from the issuer's
    ''' container. The issuer RFC is passed as emisor.
    ''' </summary>
    Function obtieneFacturaCompra(ByVal UUID As String, emisor As String) As CFDI33.CFDI33
        MensajeError = ""
        If AccessGranted = False Then
            MensajeError = "Errror: No se ha iniciado con el metodo StartGalviRen"
            Return Nothing
        End If
        Try

            Dim objCloud As New GalviRenToolsV20
            Dim xml As String = objCloud.obtieneString("cfdis-" & emisor.Trim.ToLower.Replace("&", "-"), emisor.Trim.ToLower.Replace("&", "-") & "-" & UUID & ".xml")
            Dim Addenda As String = objCloud.obtieneString("cfdis-" & emisor.Trim.ToLower.Replace("&", "-"), emisor.Trim.ToLower.Replace("&", "-") & "-" & UUID & "-Addenda.xml")
            Dim objCfdi As New CFDI33.CFDI33
            Dim x As String = objCfdi.restauraString(xml)
            If x <> "Ok." Then
                MensajeError = "Error: " & x
                Return Nothing
            End If
            objCfdi.Addenda(Addenda)
            objCfdi.InsertAddenda()
            MensajeError = "Ok."
            Return objCfdi
        Catch ex As Exception
            MensajeError = "Error: " & ex.ToString
            Return Nothing
        End Try
    End Function

    Function obtienePagos(ByVal RowKey As String) As List(Of downloadPagos)
        MensajeError = ""
        If AccessGranted = False Then
            MensajeError = "Errror: No se ha iniciado con el metodo StartGalviRen"
            Return Nothing
        End If
        ' The filter is built the same way as in obtienePedidos: account lowercased as the
        ' partition, with rows strictly after RowKey.
        Dim FiltroPrincipal As String = "PartitionKey eq '" & getAccount.Trim.ToLower & "' and RowKey gt '" & literalOData(RowKey) & "'"
        Try
            Dim objPagos As New downloadPagos(getAccount(), "")
            Return objPagos.obtenerPagos(FiltroPrincipal)
        Catch ex As Exception
            MensajeError = "Error: " & ex.ToString
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' This method has no Try, so an exception from getPago reaches the caller. Only descripcion,
    ''' usuario and formaDePago are passed through SecurityElement.Escape; the key, fecha, hora,
    ''' importe and guidPedido are inserted as stored. A Mensaje other than "Ok." is returned as the
    ''' whole result.
    ''' </summary>
    Function obtenerPago(GuidPago As String) As String
        MensajeError = ""
        If AccessGranted = False Then
            MensajeError = "Errror: No se ha iniciado con el metodo StartGalviRen"
            Return Nothing
        End If
        Dim objpago As New pagos(getAccount(), GuidPago)
        objpago.getPago()
        If objpago.Mensaje = "Ok." Then
            Dim data As String = ""
            data &= "<pago>" & vbCrLf
            data &= "   <cuenta>" & objpago.PartitionKey & "</cuenta>" & vbCrLf
            data &= "   <guid>" & objpago.RowKey & "</guid>" & vbCrLf
            data &= "   <descripcion>" & System.Security.SecurityElement.Escape(objpago.descripcion) & "</descripcion>" & vbCrLf
            data &= "   <fecha>" & objpago.fecha & "</fecha>" & vbCrLf
            data &= "   <hora>" & objpago.hora & "</hora>" & vbCrLf
            data &= "   <importe>" & objpago.importe & "</importe>" & vbCrLf
            data &= "   <usuario>" & System.Security.SecurityElement.Escape(objpago.usuario) & "</usuario>" & vbCrLf
            data &= "   <guidPedido>" & objpago.guidPedido & "</guidPedido>" & vbCrLf
            data &= "   <formaDePago>" & System.Security.SecurityElement.Escape(objpago.formaDePago) & "</formaDePago>" & vbCrLf
            data &= "</pago>" & vbCrLf
            Return data
        Else
            Return objpago.Mensaje
        End If
    End Function

    ''' <summary>
    ''' These three wrappers build a ventasfacturadas with the same pair of arguments they then pass
    ''' to the lookup method. The entity and the lookup therefore always use the same keys.
    ''' </summary>
    Function getGUIDVentaFromUUIDEgreso(cuenta As String, uuid As String) As String
        Dim objVentasFacturadas As New ventasfacturadas(cuenta, uuid)
        Return objVentasFacturadas.getGUIDVentaFromUUIDEgreso(cuenta, uuid)
    End Function

    Function getGUIDVentaFromUUID(cuenta As String, uuid As String) As String
        Dim objVentasFacturadas As New ventasfacturadas(cuenta, uuid)
        Return objVentasFacturadas.getGUIDVentaFromUUIDFactura(cuenta, uuid)
    End Function
    Function getUUIDFromGuidVenta(cuenta As String, uuid As String) As String
        Dim objVentasFacturadas As New ventasfacturadas(cuenta, uuid)
        Return objVentasFacturadas.getUUIDFromGuidVenta(cuenta, uuid)
    End Function

    ''' <summary>
    ''' The blob name is the trimmed account with "&amp;" replaced by "0-0", then "-", the
    ''' lowercased GUID, and "33.xml". Account "Ab&amp;C" with GUID "G1" gives "Ab0-0C-g133.xml" in
    ''' container "ventas-ab&amp;c". There is no AccessGranted check here.
    ''' </summary>
    Function insertPOSString(guid As String, xmlVenta As String) As String
        Dim objPOS As New POS()
        Return objPOS.insertarPOSString("ventas-" & getaccount.Trim.ToLower, getaccount.Trim.Replace("&", "0-0") & "-" & guid.Trim.ToLower & "33.xml", xmlVenta)
    End Function
    ''' <summary>
    ''' Unlike insertPOSString, the account is lowercased here before "&amp;" is replaced. Account
    ''' "Ab&amp;C" with GUID "G1" gives "ab0-0c-g133.xml".
    ''' </summary>
    Function getPOSString(guid As String) As String
        If AccessGranted = False Then
            Return "No se ha activado la session de GalviRen por favor use antes GalviRen.StartGalviRen"
        End If
        Dim objPOS As New POS()
        Return objPOS.obtienePOSString("ventas-" & getaccount.Trim.ToLower, getaccount.ToLower.Trim.Replace("&", "0-0") & "-" & guid.Trim.ToLower & "33.xml")
    End Function

    ''' <summary>
    ''' The blob name is built the same way as in getPOSString, but from the given account and
    ''' without a session check.
    ''' </summary>
    Function getGlobalPOSString(account As String, guid As String) As String
        Dim objPOS As New POS()
        Return objPOS.obtienePOSString("ventas-" & account.Trim.ToLower, account.ToLower.Trim.Replace("&", "0-0") & "-" & guid.Trim.ToLower & "33.xml")
    End Function


    ''' <summary>
    ''' The query looks for one sale under the billing RFC. A result containing "Error:" anywhere is
    ''' returned as is. Otherwise the UUID attribute of the first venta node is returned, and "Venta
    ''' no facturada" is returned when no node exists. A venta without a UUID attribute throws,
    ''' since there is no Try.
    ''' </summary>
    Function obtenerFacturaMedianteGUIDDeVenta(guid As String) As String
        If AccessGranted = False Then
            Return "No se ha activado la session de GalviRen por favor use antes GalviRen.StartGalviRen"
        End If
        Dim objventasfacturadas As New ventasfacturadas(rfcFacturacion(), guid)
        Dim rfc As String = rfcFacturacion()
        ' The exact filter text is written to the console before the query runs.
        Console.WriteLine("PartitionKey eq '" & literalOData(rfc) & "' and RowKey eq '" & literalOData(guid) & "'")
        Dim xmlVentas As String = objventasfacturadas.obtenerventas("PartitionKey eq '" & literalOData(rfc) & "' and RowKey eq '" & literalOData(guid) & "'", "")
        If xmlVentas.IndexOf("Error:") >= 0 Then
            Return xmlVentas
        End If
        Dim ventas As New XmlDocument
        ventas.LoadXml(xmlVentas)
        Dim XVentas As XmlNodeList = ventas.SelectNodes("ventasfacturadas/venta")
        If XVentas.Count > 0 Then
            Return XVentas.Item(0).Attributes("UUID").InnerText
        Else
            Return "Venta no facturada"
        End If
    End Function

    ''' <summary>
    ''' The file is deleted only if it exists, so a file that is already absent still returns "Ok.".
    ''' Any IO or permission error comes back as "Error:" with the exception.
    ''' </summary>
    Function deleteParametersFile() As String
        Try
            Dim path As String = System.IO.Path.Combine(AppPath, "configuracion", "galviren.xml")
            If File.Exists(path) Then
                File.Delete(path)
            End If
            Return "Ok."
        Catch ex As Exception
            Return "Error: " & ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' IsAvailable reports whether any network connection is up. It does not check that an internet
    ''' host can be reached.
    ''' </summary>
    Function internetEnabled() As Boolean
        Return My.Computer.Network.IsAvailable
    End Function

    ''' <summary>
    ''' Single quotes are doubled as OData string literals require, so "O'Neil" becomes "O''Neil"
    ''' and the quote cannot close the filter literal. Nothing becomes "", which compares as an
    ''' empty key.
    ''' </summary>
    Private Function literalOData(value As String) As String
        If value Is Nothing Then
            Return ""
        End If
        Return value.Replace("'", "''")
    End Function

End Class
