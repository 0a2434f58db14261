Imports System.IO
Imports System.Text
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table
Imports Xunit

''' <summary>
''' 006's cloud storage jobs against azurite on this machine (.ci/run starts it; the settings of
''' SolbeTra.My.MySettings point every store at it). The local storage holds no licence, so the
''' login stops at the licence check; the jobs behind it are shown refusing, and the tests of the
''' classes behind it begin behind it. Every test uses keys of its own.
''' </summary>
Public Class StorageTests

    ''' <summary>
    ''' A new GUID in 32-hex-digit "N" form. xUnit builds a fresh instance for each test, so each
    ''' test derives its partition and row keys from its own id, and rows left by other tests or
    ''' earlier runs never collide with it.
    ''' </summary>
    Private ReadOnly id As String = Guid.NewGuid().ToString("N")
    ''' <summary>
    ''' The one session the test's calls share. Tests that need a session past the licence shadow it
    ''' with a local g returned by TrasLaLicencia.
    ''' </summary>
    Private ReadOnly g As New SolbeTra.SolbeTra

    ''' <summary>The user row the login reads (table usuarioscydaro of store ventas0).</summary>
    Private Sub CreaUsuario(usuario As String, clave As String)
        ' Parses the connection string that keyString gives for store ventas0. CreateIfNotExists
        ' lets the first test on an empty store insert without a separate setup step.
        Dim t = CloudStorageAccount.Parse(SolbeTra.gf.keyString("", "3284388892433223434", "ventas0")).CreateCloudTableClient().GetTableReference("usuarioscydaro")
        t.CreateIfNotExists()
        Dim u As New DynamicTableEntity("USUARIOS", usuario.ToUpper)
        u.Properties("password") = New EntityProperty(clave)
        u.Properties("RFC") = New EntityProperty("AAA010101AAA")
        ' With webmi set to "1", the login test expects isWebMiUser to report True even though the
        ' login stops at the licence.
        u.Properties("webmi") = New EntityProperty("1")
        t.Execute(TableOperation.InsertOrReplace(u))
    End Sub

    <Fact>
    Public Sub ElLoginLeeElUsuarioYSeDetieneEnLaLicencia()
        Dim usuario = id & "@correo.mx"
        CreaUsuario(usuario, "clave")
        ' The row exists but its password differs, so the login fails at the credentials check,
        ' before any licence lookup.
        g.StartGalviRen(usuario, "otra")
        Assert.Equal("Error: Usuario o password erroneo", g.errorMensaje())
        g.StartGalviRen(usuario, "clave")
        ' With the right password the user check passes and the login stops at the licence lookup.
        ' authorizedAccess stays False, while flags read from the user row are still filled in.
        Assert.Equal("No se encontro licencia", g.errorMensaje())
        Assert.False(g.authorizedAccess())
        Assert.True(g.isWebMiUser())
    End Sub

    <Fact>
    Public Sub LosTrabajosTrasElLoginSeNieganSinLicencia()
        Dim usuario = id & "@correo.mx"
        CreaUsuario(usuario, "clave")
        g.StartGalviRen(usuario, "clave")
        ' Each job below refuses because the login stopped at the licence. The refusal differs per
        ' method: a fixed message, an "Error:" prefix, or Nothing.
        Assert.Equal("No se pudo autorizar acceso a la nube", g.insertarDispositivo2(usuario, "clave", id, "", "", "", "", "", "", "", ""))
        Assert.StartsWith("Error:", g.actualizaHoraDispositivo(g, id, "2024-03-05 10:00"))
        Assert.Equal("Access denied", g.SetCloudSessionValue("v", "1"))
        Assert.Equal("Access denied", g.GetListOfVariablesTxt("a", "z"))
        ' The prefix is matched character for character, so it is spelled exactly as getUpgrades
        ' returns it.
        Assert.StartsWith("Errror:", g.getUpgrades(""))
        Assert.Null(g.obtieneFactura(id))
        Assert.Null(g.obtienePedidos(""))
        Assert.Null(g.obtenerPago(id))
        Assert.StartsWith("No se ha activado", g.getPOSString(id))
        Assert.StartsWith("Error: You can not enter", New SolbeTra.prodscloud(g).insertProduct("SKU", "", "", 1, 1, False, "", "MXN"))
        Assert.Equal("Unauthorized access", New SolbeTra.GlobalConstants(g).Mensaje)
        Assert.Null(New SolbeTra.Facturasporfecha33(g).ObtieneDataTableParaFacturas(g, "2024-01-01", "2024-12-31"))
        ' mensajesxml gets no session; it looks up the licence by itself from the RFC and id it is
        ' given.
        Assert.Equal("No se encontro licencia", New SolbeTra.mensajesxml("AAA010101AAA", id, "<m/>").Mensaje)
    End Sub

    <Fact>
    Public Sub LosFormatosSeGuardanYSeRecuperan()
        Dim archivo = Carpeta() & "ticket" & id & ".mrt"
        File.WriteAllText(archivo, "<plantilla/>")
        ' Upload, delete the local copy, then download. The format is found again by its file
        ' name, and the restored text must equal what was written.
        Assert.Equal("Ok.", g.salvaformato(archivo))
        File.Delete(archivo)
        Assert.Equal("Ok.", g.regresaFormato(archivo))
        Assert.Equal("<plantilla/>", File.ReadAllText(archivo))
        ' A format that was never saved leaves the local file as it is.
        Dim otro = Carpeta() & "otro" & id & ".mrt"
        File.WriteAllText(otro, "<local/>")
        Assert.StartsWith("Error:", g.regresaFormato(otro))
        Assert.Equal("<local/>", File.ReadAllText(otro))
    End Sub

    <Fact>
    Public Sub ElFoliadorYLasFacturasGlobalesGuardanPorRfc()
        Dim rfc = "F" & id
        ' No folio row exists yet for this RFC, so foliador gives 1. After a row with folio 41 is
        ' saved under series "a", it gives 41 + 1 = 42 for series "A", so the series matches
        ' regardless of case.
        Assert.Equal(1, g.foliador(rfc, "A"))
        Dim f As New SolbeTra.folios(rfc, "a")
        f.folio = 41
        f.insertOrUpdate()
        Assert.Equal(42, g.foliador(rfc, "A"))

        ' Each global invoice keeps its own row, under its UUID.
        Assert.Equal("Ok.", g.insertaFacturaGlobal(rfc, "uuid-1", "G", 7))
        ' CFDISAT33V20 and the session write rows that obtenerFactura reads the same way: one per
        ' UUID under the RFC's partition.
        Assert.Equal("Ok.", New SolbeTra.CFDISAT33V20().insertaFacturaGlobal(rfc, "uuid-2", "G", 8))
        Dim fg As New SolbeTra.facturasglobales(rfc, "uuid-1")
        fg.obtenerFactura()
        ' The folio, passed as the number 7, is read back as the text "7".
        Assert.Equal("7", fg.folio)

        Dim porFecha As New SolbeTra.Facturasporfecha(rfc, "uuid-3") With {.Estado = "Activo", .tipo = "I", .correoenviado = "noenviado"}
        porFecha.insertar()
        Dim leida As New SolbeTra.Facturasporfecha(rfc, "uuid-3")
        ' A fresh object with the same keys is filled from the stored row, so all three fields
        ' survive the round trip.
        leida.obtenerFactura()
        Assert.Equal({"Activo", "I", "noenviado"}, {leida.Estado, leida.tipo, leida.correoenviado})
    End Sub

    <Fact>
    Public Sub LosMensajesSeInsertanLeenYBorran()
        Dim rfc = "m" & id
        Assert.Equal("Ok.", g.insertMessage(rfc, "EMISOR", "CAJA1", "<m>hola</m>", "hola"))
        ' getMessages returns XML with one mensaje element per message. Its guidMensaje attribute
        ' is the key that getMessage and deleteMessage take.
        Dim guidMensaje = XElement.Parse(g.getMessages(rfc, "CAJA1")).Element("mensaje").Attribute("guidMensaje").Value
        Assert.Equal("<m>hola</m>", g.getMessage(rfc, guidMensaje))
        Assert.Equal("Ok.", g.deleteMessage(rfc, guidMensaje))
        ' After the delete the listing still parses as XML, but it has no mensaje element.
        Assert.Null(XElement.Parse(g.getMessages(rfc, "CAJA1")).Element("mensaje"))
    End Sub

    <Fact>
    Public Sub LasActualizacionesSeGuardanYSeListan()
        Dim cuenta = "U" & id
        Dim u As New SolbeTra.upgrades(cuenta, "2024-r1", "pos.zip")
        u.insertOrUpdate()
        ' "2024-r1" sorts after "2024" because a string that is a prefix of another sorts first,
        ' so the filter RowKey gt '2024' matches the row just written.
        Assert.Contains("fileName='pos.zip'", New SolbeTra.upgrades(cuenta, "", "").getUpgrades("RowKey gt '2024'"))
        Dim r As New SolbeTra.upgrades(cuenta, "2024-r1", "")
        r.getUpgrade()
        Assert.Equal("pos.zip", r.fileName)
        ' insertarBytes writes raw bytes into the named container under the given blob name.
        Assert.Equal("Ok.", g.insertarBytes("upgrades", id & ".upg", {1, 2, 3}))
    End Sub

    <Fact>
    Public Sub LasLicenciasPorMaquinaPidenClaveYLicencia()
        ' The key "otra" fails the key check, so registering and deleting both stop there, before
        ' any licence is read.
        Assert.Equal("Error key is necesary", g.registerLicences(Carpeta(), "otra", id, "caja", "Caja 1"))
        Assert.Equal("Error key is necesary", g.deleteLicences("otra", id))
        Assert.Equal("No se encontro licencia", g.reporteConexion(id, "caja", "2024-03-05"))
    End Sub

    <Fact>
    Public Sub LosTicketsSeGuardanYSeLigan()
        Dim cuenta = "C" & id
        ' insertPOSString files the sale under cuentaCydaRo, while getGlobalPOSString takes the
        ' account explicitly.
        g.cuentaCydaRo = cuenta
        Dim venta = "<venta RFC=""" & cuenta & """ GUID=""g1"" />"
        Assert.Equal("Ok.", g.insertPOSString("g1", venta))
        Assert.Equal(venta, g.getGlobalPOSString(cuenta, "g1"))
        Dim tools As New SolbeTra.GalviRenToolsV20
        ' A sale written by GalviRenToolsV20 into container "ventas-<cuenta>" is read back by the
        ' session, so both writers share one layout.
        Assert.Equal("Ok.", tools.insertarPOSString(cuenta, "g2", "ventas-" & cuenta, cuenta & "-g233.xml", venta))
        Assert.Equal(venta, g.getGlobalPOSString(cuenta, "g2"))
        ' The filter uses the lower-cased account, and it still finds g1, so the download rows are
        ' keyed by the account in lower case.
        Assert.Contains("g1", New SolbeTra.VentasDescarga(cuenta, "").obtenerVentas("PartitionKey eq '" & cuenta.ToLower & "'", ""))

        ' One row ties sale g1 to its income UUID and its credit-note UUID. The three lookups
        ' below resolve it in both directions, and the reverse lookup joins the two UUIDs with a
        ' comma.
        Dim vf As New SolbeTra.ventasfacturadas(cuenta, "g1", "uuid-f", "uuid-nc")
        vf.insertOrUpdate()
        Assert.Equal("g1", g.getGUIDVentaFromUUID(cuenta, "uuid-f"))
        Assert.Equal("g1", g.getGUIDVentaFromUUIDEgreso(cuenta, "uuid-nc"))
        Assert.Equal("uuid-f,uuid-nc", g.getUUIDFromGuidVenta(cuenta, "g1"))

        Dim pendiente As New SolbeTra.ventaspendientes(cuenta, "g1")
        pendiente.insertar()
        ' marcarComoFacturado sets IsFacturado, which the listing filter below tests for true.
        pendiente.marcarComoFacturado("uuid-f")
        Assert.Contains("RowKey='g1'", New SolbeTra.ventaspendientes(cuenta, "").obtenerVentasPendientes("PartitionKey eq '" & cuenta.ToLower & "' and IsFacturado eq true", ""))
    End Sub

    <Fact>
    Public Sub LosReceptoresSeGuardanSeLeenYSeListan()
        Dim rfc = "R" & id
        Dim r As New SolbeTra.Receptores(rfc, "u1") With {.rfcEmisor = "AAA010101AAA", .PAC = "PAC1"}
        r.insertOrUpdate()
        ' The same keys again replace the row.
        Dim otra As New SolbeTra.Receptores(rfc, "u1") With {.RowKey = r.RowKey, .rfcEmisor = "AAA010101AAA", .PAC = "PAC2"}
        otra.insertOrUpdate()
        Dim leido As New SolbeTra.Receptores(rfc, "u1") With {.RowKey = r.RowKey}
        leido.obtenerReceptor()
        Assert.Equal("PAC2", leido.PAC)
        ' A row without an issuer is listed too.
        Call New SolbeTra.Receptores(rfc, "u2").insertar()
        ' One compra element per row: u1, replaced rather than duplicated, plus u2, which has no
        ' issuer, gives 2.
        Assert.Equal(2, XElement.Parse(New SolbeTra.Receptores(rfc, "").obtenerReceptores("PartitionKey eq '" & rfc & "'", "")).Elements("compra").Count())
    End Sub

    <Fact>
    Public Sub LasClavesAdicionalesSeGuardanConLaLlave()
        Dim cuenta = "K" & id
        Dim c As New SolbeTra.clavesadd("YOUR_ACCESS_KEY", cuenta, "sku1===alt1") With {.articulo = "sku1"}
        c.insertOrUpdate()
        ' The row was written with article "sku1" and is found with "SKU1", so the article lookup
        ' ignores case.
        Assert.Equal("sku1", New SolbeTra.clavesadd("YOUR_ACCESS_KEY", cuenta, "").getClavessAdd("YOUR_ACCESS_KEY", cuenta, "SKU1").Single().articulo)
        Dim otra As New SolbeTra.clavesadd("otra", cuenta, "sku2===alt2")
        otra.insertOrUpdate()
        ' With a different access key, insertOrUpdate reports through Mensaje instead of throwing.
        Assert.Equal("Sin acceso a CydaRo", otra.Mensaje)
    End Sub

    <Fact>
    Public Sub LosTraspasosSeListanDesdeUnaHora()
        Dim cuenta = "t" & id
        Dim g = TrasLaLicencia(cuenta)
        g.cuentaCydaRo = cuenta
        Dim t As New SolbeTra.Traspasos(g, "S1=g1-p1") With {.sku = "A1"}
        t.insertar(g)
        Assert.Equal("A1", t.obtenerTaspasos(g, "").Single().sku)
        ' A start five minutes in the future, in round-trip "o" format, lists nothing, while an
        ' empty start lists the row. The listing is therefore filtered by time.
        Assert.Empty(t.obtenerTaspasos(g, DateTime.UtcNow.AddMinutes(5).ToString("o")))
    End Sub

    <Fact>
    Public Sub ElListadoSigueDesdeElTokenQueEscribe()
        Dim cuenta = "T" & id
        For Each guid In {"g1", "g2"}
            Dim vf As New SolbeTra.ventasfacturadas(cuenta, guid, "u")
            vf.insertOrUpdate()
        Next
        ' A page of one row gives the token azurite hands back after the first row.
        Dim t = CloudStorageAccount.Parse(SolbeTra.gf.keyString("", "3284388892433223434", "zaldatra")).CreateCloudTableClient().GetTableReference("ventasfacturadas")
        Dim token = t.ExecuteQuerySegmented(New TableQuery().Where("PartitionKey eq '" & cuenta & "'").Take(1), Nothing).ContinuationToken
        ' obtenerventas expects the token as Base64 of the UTF-8 text that SerializeToken
        ' produces. Resuming from it skips g1, which the one-row page already returned.
        Dim texto = Convert.ToBase64String(Encoding.UTF8.GetBytes(SolbeTra.ventasfacturadas.SerializeToken(token)))
        Dim lista = New SolbeTra.ventasfacturadas(cuenta, "").obtenerventas("PartitionKey eq '" & cuenta & "'", texto)
        Assert.Contains("RowKey='g2'", lista)
        Assert.DoesNotContain("RowKey='g1'", lista)
        ' An empty filter lists the whole table.
        Assert.Contains("RowKey='g1'", New SolbeTra.ventasfacturadas(cuenta, "").obtenerventas("", ""))
    End Sub

    <Fact>
    Public Sub LosPedidosYPagosSeGuardanYSeListan()
        Dim cuenta = "P" & id
        Dim pos As New SolbeTra.POSStorage(cuenta, "pedidos-" & cuenta)
        ' upload and downloadString make a text round trip through container "pedidos-<cuenta>".
        pos.upload("pedido-g1.xml", "<pedido/>")
        Assert.Equal("<pedido/>", pos.downloadString("pedido-g1.xml"))
        Call New SolbeTra.downloadPedidos(cuenta, "G1").insertOrUpdate()
        ' The row was written as "G1" but its key ends in "g1", so the key is stored lower-cased.
        ' EndsWith is used because the key may carry text before it.
        Assert.EndsWith("g1", New SolbeTra.downloadPedidos(cuenta, "").obtenerPedidos("PartitionKey eq '" & cuenta.ToLower & "' and RowKey gt ''").Single().RowKey)
        Call New SolbeTra.downloadPagos(cuenta, "P1").insertOrUpdate()
        Assert.EndsWith("p1", New SolbeTra.downloadPagos(cuenta, "").obtenerPagos("RowKey gt ''").Single().RowKey)
        ' Past the licence: a payment's text comes back as it was given, and an order that is not
        ' there has no status to change.
        Dim sesion = TrasLaLicencia(cuenta)
        ' This test sets cuentaCydaRo upper-cased, unlike the other tests.
        sesion.cuentaCydaRo = cuenta.ToUpper()
        Assert.Equal("Ok.", sesion.insertaPago(cuenta, "P2", "G1", "Efectivo", "Efectivo & tarjeta", "ana", "2024-03-05", "10:00", "150"))
        ' obtenerPago returns XML; XElement decodes the escaped ampersand, so the description
        ' comes back exactly as given.
        Assert.Equal("Efectivo & tarjeta", XElement.Parse(sesion.obtenerPago("P2")).Element("descripcion").Value)
        ' Order G9 was never written, so no status change happens.
        Assert.Equal("No se encontro venta", sesion.cambiaStatusPedido("", cuenta, "G9", "2"))
    End Sub

    <Fact>
    Public Sub ElPuenteLlevaPeticionYRespuesta()
        Dim cuenta = "b" & id
        Dim b As New SolbeTra.bridge
        Assert.Equal("Ok.", b.insertBridge(cuenta, "k1", "<pide/>"))
        Assert.Equal("Ok.", b.getBridgeData(cuenta, "k1"))
        Assert.Equal("<pide/>", b.Data)
        Dim q As New SolbeTra.bridge(cuenta, "k1")
        ' A request stored by insertBridge is unanswered, so the filter contestado eq 'NO' finds
        ' exactly that one.
        Assert.Equal("Ok.", q.getBridges(cuenta, "contestado eq 'NO'"))
        Assert.Single(q.Results)
        Assert.Equal("Ok.", b.insertBridgeResponce(cuenta, "k1", "<responde/>"))
        ' The response is stored separately from the request and comes back through Responce, not
        ' Data.
        Assert.Equal("Ok.", b.downloadBridgeResponce(cuenta, "k1"))
        Assert.Equal("<responde/>", b.Responce)
    End Sub

    <Fact>
    Public Sub LaSesionSeGuardaYSeLee()
        Dim s As New SolbeTra.sessiones(id)
        s.usuario = "ana"
        s.insertOrUpdate()
        Dim l As New SolbeTra.sessiones(id)
        ' obtenerSession fills the object's fields and returns True when the row exists. It
        ' returns False for a key never written.
        Assert.True(l.obtenerSession())
        Assert.Equal("ana", l.usuario)
        Assert.False(New SolbeTra.sessiones("x" & id).obtenerSession())
    End Sub

    <Fact>
    Public Sub ElPaqueteSubidoSeListaYSeDescarga()
        Dim cuenta = "U" & id
        Dim g = TrasLaLicencia(cuenta)
        Dim paquete = Path.Combine(Carpeta(), "ventas.upg"), datos = Encoding.UTF8.GetBytes("paquete " & id)
        File.WriteAllBytes(paquete, datos)
        Assert.Equal("Ok.", g.insertaUpgrade(cuenta, paquete))
        ' The account is new to this test, so Single holds: the listing has only this upload.
        Dim subido = XElement.Parse(g.getUpgrades("")).Elements("upgrades").Single()
        Assert.Equal("ventas.upg", subido.@fileName)
        ' The download goes through the pos service, which reads the blob store the upload wrote to.
        Dim destino = Carpeta()
        ' On success the result is "Ok." followed by the file name, and the file is written into
        ' destino under that name.
        Assert.Equal("Ok.ventas.upg", g.getUpgrade(subido.@RowKey, destino))
        Assert.Equal(datos, File.ReadAllBytes(Path.Combine(destino, "ventas.upg")))
        ' A RowKey that was never uploaded gives an "Error:" result instead of throwing.
        Assert.StartsWith("Error:", g.getUpgrade(Guid.NewGuid().ToString(), destino))
    End Sub

    <Fact>
    Public Sub ElCfdiGuardadoSeLeeConLaClave()
        Dim trabajo = Carpeta()
        CreaCsd(trabajo & "csd.cer", trabajo & "csd.key", "12345678a")
        Dim fe As New CFDI33.CFDI33(trabajo & "csd.cer", trabajo & "csd.key", "12345678a", trabajo, AppDomain.CurrentDomain.BaseDirectory)
        fe.datosComprobante("MXN", 0, "Contado", New Date(2024, 3, 5, 10, 20, 30), "15", "01", "PUE", "", "1", "A", "ingreso", "")
        fe.datosEmisor("AAA010101AAA", "EMPRESA DE PRUEBA")
        fe.AgregarRegimenFiscal("601")
        fe.datosReceptor("XAXX010101000", "PUBLICO EN GENERAL", "G03")
        fe.datosExpedidoEn("45079")
        ' Two units at 50 make an amount of 100, and 16% IVA on it makes 16. This is where
        ' SubTotal 100 comes from.
        Dim c = fe.ConceptoNuevo("51142002", 2, "ASPIRINA", 0, "7501", "H87", "PIEZA", 50, "IVA", "Tasa", 0.16D, 0)
        fe.TrasladoImpuesto(c, 100, 16, "IVA", "Tasa", 0.16D)
        fe.calculaImportes()
        ' salvaComprobante names its file after the RFC, series "A" and folio "15" given above,
        ' which is the file read back below.
        Assert.Equal("Ok.", fe.salvaComprobante())
        ' insertCfdiOnCloud is not run here: its validaCFDI wants a stamped invoice (TimbradoTests). Its
        ' upload goes through insertarBytes' storage, which obtieneCFDI reads back.
        Dim uuid = Guid.NewGuid().ToString()
        ' The container is "cfdis-" plus the lower-cased RFC, and the blob is named RFC-UUID.xml.
        ' obtieneCFDI finds the invoice by RFC and UUID.
        Assert.Equal("Ok.", g.insertarBytes("cfdis-aaa010101aaa", "aaa010101aaa-" & uuid & ".xml", File.ReadAllBytes(trabajo & "CFDI-AAA010101AAA-A-15.xml")))
        ' A wrong access key gives Nothing instead of the invoice.
        Assert.Null(g.obtieneCFDI("otra", "AAA010101AAA", uuid))
        Dim leido = g.obtieneCFDI("YOUR_ACCESS_KEY", "AAA010101AAA", uuid)
        ' errorMensaje serves as the failure text, so a Nothing result shows why it failed.
        Assert.True(leido IsNot Nothing, g.errorMensaje())
        Assert.Equal(100D, leido.Comprobante.SubTotal)
    End Sub

End Class
