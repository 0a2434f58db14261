Imports System.IO
Imports Xunit

''' <summary>
''' Stamping, cancelling and the SAT's queries, through 006's COM class CFDISAT33V20 as the host calls it, against the
''' web-service stand-in (stubs/WebServices, started by .ci/run on http://localhost:8090/).
''' </summary>
Public Class TimbradoTests

    ''' <summary>
    ''' The key password; CreaCsd uses it to write the key, and the stamping and cancelling calls
    ''' use it to open that same key, so one value serves both.
    ''' </summary>
    Private Const Clave As String = "12345678a"
    ''' <summary>
    ''' The names below are joined onto this folder without a separator, so Carpeta's result has to
    ''' end with one.
    ''' </summary>
    Private ReadOnly trabajo As String = Carpeta()
    Private ReadOnly cer As String = trabajo & "csd.cer"
    Private ReadOnly key As String = trabajo & "csd.key"
    ''' <summary>
    ''' Field initializers run in declaration order, so cer and key already hold their paths when
    ''' CreaCsd writes the certificate and key there.
    ''' </summary>
    Private ReadOnly par As Org.BouncyCastle.Crypto.AsymmetricCipherKeyPair = CreaCsd(cer, key, Clave)
    ''' <summary>
    ''' A 32-character upper-case hex id for each test instance; slices of it make per-test RFCs,
    ''' e.g. "E" plus its first 11 characters gives a 12-character issuer RFC.
    ''' </summary>
    Private ReadOnly id As String = Guid.NewGuid().ToString("N").ToUpper()
    ''' <summary>
    ''' The base folder with exactly one trailing slash, passed as the program folder.
    ''' </summary>
    Private ReadOnly programa As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "/"

    ' A sealed and stamped invoice, at the stamping service's setting (no address given); the stamped XML stays in memory
    ' (sinPDF: no post-stamp script is run), unless it is mailed, which the post-stamp script does after the PDF.
    Private Function Timbrada(receptor As String, precio As Double, Optional folio As String = "15", Optional emisor As String = "AAA010101AAA",
                              Optional correo As String = "", Optional ventas As String = "", Optional enviar As Boolean = False,
                              Optional moneda As String = "MXN", Optional impuesto As Boolean = True, Optional noIdentificacion As String = "7501") As SolbeTra.CFDISAT33V20
        Dim fe As New SolbeTra.CFDISAT33V20()
        ' sinPDF is set on the object that nuevaFacturaElectronica returns, and it is False only
        ' when mailing, because mailing runs after the PDF.
        fe.nuevaFacturaElectronica(cer, key, Clave, trabajo, programa).sinPDF = Not enviar
        fe.enviarPorCorreo(enviar)
        fe.datosComprobante(moneda, 0, "Contado", Date.Now.AddMinutes(-5), folio, "01", "PUE", "", "1", "A", "ingreso", "")
        fe.datosEmisor("EMPRESA DE PRUEBA", emisor)
        fe.AgregarRegimenFiscal("601")
        fe.datosReceptor("CLIENTE", receptor, "G03", "", "")
        fe.datosExpedidoEn("45079")
        ' Quantity 2 at the given unit price, so the concept's base is 2 × precio.
        Dim c = fe.ConceptoNuevo("51142002", 2, "ASPIRINA 100MG", 0, noIdentificacion, "H87", "PIEZA", precio, "IVA", "Tasa", 0.16, 0)
        ' The transfer's base is 2 × precio and its amount 0.32 × precio, i.e. 16% of the base: at
        ' precio 50 that is 100 and 16. Without impuesto the concept carries no transfer.
        If impuesto Then fe.TrasladoImpuesto(c, 2 * precio, 0.32 * precio, "IVA", "Tasa", "0.160000")
        ' Totals are worked out after every concept and tax is added, and before generation.
        fe.calculaImportes()
        ' A helper that did not stamp fails here rather than later, when a UUID is missing.
        Assert.Equal("Ok.", fe.generaFacturaElectronica("", "", "", correo, ventas))
        Return fe
    End Function

    <Fact>
    Public Sub ElConceptoSinFactorLlevaSuDescuento()
        Dim fe As New SolbeTra.CFDISAT33V20()
        fe.nuevaFacturaElectronica(cer, key, Clave, trabajo, programa)
        fe.datosComprobante("MXN", 0, "Contado", Date.Now, "15", "01", "PUE", "", "1", "A", "ingreso", "")
        ' ConceptoNuevo2 takes no factor type; its last argument, 10, is kept as the concept's
        ' discount.
        fe.ConceptoNuevo2("51142002", 2, "ASPIRINA 100MG", 0, "7501", "H87", "PIEZA", 50, "IVA", 0.16, 10)
        Assert.Equal(10D, fe.fe.Comprobante.Conceptos(0).Descuento)
        ' Importe stays quantity × price, 2 × 50 = 100, and is not reduced by the discount.
        Assert.Equal(100D, fe.fe.Comprobante.Conceptos(0).Importe)
    End Sub

    ' The XML goes to a folder whose name has capitals: the validations keep the path's case.
    Private Function Archivo(fe As SolbeTra.CFDISAT33V20) As String
        ' CreateDirectory also returns an existing folder, so repeated calls are fine; naming the
        ' file by UUID gives each invoice its own file.
        Dim f = Path.Combine(Directory.CreateDirectory(trabajo & "Recibidas").FullName, fe.UUID() & ".xml")
        File.WriteAllText(f, fe.ComprobanteXML())
        Return f
    End Function

    <Fact>
    Public Sub UnaFacturaSeSellaTimbraYConsulta()
        Dim fe = Timbrada("XAXX010101000", 50)
        ' 36 characters of upper-case hex and dashes, the UUID's printed form.
        Assert.Matches("^[0-9A-F-]{36}$", fe.UUID())
        Assert.Contains("tfd:TimbreFiscalDigital", fe.ComprobanteXML())
        Dim f = Archivo(fe)
        ' The SAT query reads the invoice from a file, hence Archivo.
        Assert.Equal("S - Comprobante obtenido satisfactoriamente. Vigente", fe.validaSAT(f))
        ' The count for the default issuer is at least one, since this test has just stamped for
        ' it.
        Assert.True(CInt(fe.ConsultaTimbres("AAA010101AAA")) >= 1)
    End Sub

    ' validaCFDI reads the SAT's schemas at the invoice's xsi:schemaLocation URLs; the test process asks for them through
    ' the web-service stand-in as its HTTP proxy (http_proxy in tests/Backend.runsettings).
    <Fact>
    Public Sub UnaFacturaTimbradaEsValida()
        Dim fe = Timbrada("XAXX010101000", 50)
        ' validaCFDI lives on the inner object fe.fe, while validaXML is on the class itself; both
        ' take a file path.
        Assert.Equal("Ok. El documento es correcto", fe.fe.validaCFDI(Archivo(fe)))
    End Sub

    <Fact>
    Public Sub UnTimbreConUnaFechaQueNoEsFechaNoEsValido()
        Dim fe = Timbrada("XAXX010101000", 50)
        Dim f = Archivo(fe)
        ' The unchanged file passes first, so the later failures come only from the edited
        ' attribute.
        Assert.Equal("Ok.", fe.validaXML(f))
        ' Whatever value FechaTimbrado held is replaced by a word that is not a date.
        File.WriteAllText(f, Text.RegularExpressions.Regex.Replace(fe.ComprobanteXML(), "FechaTimbrado=""[^""]*""", "FechaTimbrado=""ayer"""))
        ' validaCFDI ends its message with CRLF, so the comparison is exact.
        Assert.Equal("The 'FechaTimbrado' attribute has an invalid value according to its data type." & vbCrLf, fe.fe.validaCFDI(f))
        ' validaXML reads the schemas at the SAT's addresses it names, each served by the stand-in.
        Assert.StartsWith("The 'FechaTimbrado' attribute is invalid - The value 'ayer' is invalid according to its datatype", fe.validaXML(f))
    End Sub

    <Fact>
    Public Sub UnaFacturaAlPublicoSeCancelaSinAceptacion()
        Dim fe = Timbrada("XAXX010101000", 50)
        ' The acknowledgement is XML; Folios/EstatusUUID carries the status for this UUID.
        Dim acuse = XElement.Parse(fe.cancelaCFDI(fe.ComprobanteXML(), True))
        Assert.Equal("201", acuse.Element("Folios").Element("EstatusUUID").Value)
        ' Queried by XML with an empty UUID; the other cancellation test queries by UUID with
        ' empty XML.
        Assert.Contains("Cancelado sin aceptación", fe.ConsultaEstadoCancelacion(fe.ComprobanteXML(), ""))
        Assert.EndsWith(" Cancelado", fe.validaSAT(Archivo(fe)))
        ' Cancelling the same UUID again yields 202 where the first request yielded 201.
        Assert.Equal("202", fe.fe.cancelaCFDISat("AAA010101AAA", Date.Now, fe.UUID()))
    End Sub

    <Fact>
    Public Sub UnaFacturaMayorEsperaLaRespuestaDelReceptor()
        ' A named receiver and a larger amount (2 × 5000 before tax), so the cancellation waits on
        ' the receiver.
        Dim fe = Timbrada("BBB010101BB1", 5000)
        Assert.StartsWith("Ok.<Acuse", fe.cancelaCFDI2("AAA010101AAA", fe.UUID(), Clave))
        ' Once the request is made, the UUID shows up in the receiver's pending list.
        Assert.Contains(fe.UUID(), fe.ConsAutPendientes("BBB010101BB1"))
        Assert.StartsWith("1000", fe.AutorizaCancelacion("BBB010101BB1", fe.UUID(), "Rechazo"))
        ' After a rejection the invoice is still current, so a new request is answered 201 again.
        Assert.EndsWith(" Vigente", fe.validaSAT(Archivo(fe)))
        Assert.Equal("201", fe.fe.cancelaCFDISat("AAA010101AAA", Date.Now, fe.UUID()))
        Assert.StartsWith("1000", fe.AutorizaCancelacion("BBB010101BB1", fe.UUID(), "Aceptacion"))
        Assert.Contains("Cancelado con aceptación", fe.ConsultaEstadoCancelacion("", fe.UUID()))
        ' Acceptance both cancels the invoice and takes it off the pending list.
        Assert.DoesNotContain(fe.UUID(), fe.ConsAutPendientes("BBB010101BB1"))
    End Sub

    <Fact>
    Public Sub UnSelloQueNoCorrespondeNoSeTimbra()
        ' Folio 16 fixes the output name, CFDI-AAA010101AAA-A-16.xml, read next.
        Dim fe = Timbrada("XAXX010101000", 50, "16")
        ' Changing the folio after sealing leaves the seal no longer matching the content.
        Dim sellado = File.ReadAllText(trabajo & "CFDI-AAA010101AAA-A-16.xml").Replace("Folio=""16""", "Folio=""17""")
        Dim otra As New SolbeTra.CFDISAT33V20()
        otra.nuevaFacturaElectronica(cer, key, Clave, trabajo, AppDomain.CurrentDomain.BaseDirectory, "SHA256", "", "").sinPDF = True
        ' The altered sealed XML is handed in whole and the service answers with error 302.
        Assert.StartsWith("<ERROR>302", otra.generaFacturaElectronica("", sellado))
    End Sub

    <Fact>
    Public Sub LasVentasYElFolioDeUnaFacturaTimbradaSeConsultan()
        ' A per-run issuer, so the folio and sales queries see only this test's invoice.
        Dim emisor = "E" & id.Substring(0, 11)
        Dim fe = Timbrada("XAXX010101000", 50, "7", emisor, "", id & "-1," & id & "-2")
        Dim g As New SolbeTra.SolbeTra()
        ' uuidSerieFolio returns the bare UUID, SolbeTra's uuidPorSerieFolio prefixes "Ok.", and
        ' an unknown folio gives an empty string.
        Assert.Equal(fe.UUID(), fe.uuidSerieFolio(emisor, "A", "7"))
        Assert.Equal("Ok." & fe.UUID(), g.uuidPorSerieFolio(emisor, "A", "7"))
        Assert.Equal("", fe.uuidPorSerieFolio(emisor, "A", "8"))
        Assert.Equal("Ok." & fe.UUID(), g.ventaFacturada(emisor, id & "-2"))
        ' The two sale ids passed comma-separated come back as venta elements, in that order.
        Assert.Equal({id & "-1", id & "-2"}, XElement.Parse(fe.obtieneVentas(emisor, "", 0)).Elements("venta").Select(Function(v) v.Attribute("guid").Value).ToArray())
        Assert.Equal("7501", XElement.Parse(fe.articulo("aspirina")).Element("articulo").Attribute("NoIdentificacion").Value)
        fe.cancelaCFDI2(emisor, fe.UUID(), Clave)
        ' Cancelling the invoice releases its sales.
        Assert.Equal("No facturada", g.ventaFacturada(emisor, id & "-2"))
    End Sub

    <Fact>
    Public Sub LaFacturaTimbradaSeGuardaEnLaNubeYSeEnviaPorCorreo()
        ' Different slices of id keep issuer and receiver distinct and unique per run.
        Dim emisor = "M" & id.Substring(0, 11), receptor = "R" & id.Substring(11, 11)
        ' The issuer's mail addresses, registered in the maker's database ZaldaTra (on the SQL Server stand-in).
        Using c As New SqlClient.SqlConnection("Data Source=127.0.0.1,1433;Initial Catalog=ZaldaTra;User ID=sa;Password=sa")
            c.Open()
            Dim alta As New SqlClient.SqlCommand("INSERT INTO registros (rfc, correo, correos) VALUES (@rfc, @correo, @correos)", c)
            alta.Parameters.AddWithValue("@rfc", emisor)
            alta.Parameters.AddWithValue("@correo", "ventas@empresa.mx")
            alta.Parameters.AddWithValue("@correos", "a@empresa.mx, b@empresa.mx")
            alta.ExecuteNonQuery()
        End Using
        ' enviar:=True turns off sinPDF, so the PDF is made and then mailed.
        Dim fe = Timbrada(receptor, 50, "9", emisor, "cliente@correo.mx", enviar:=True, moneda:="USD", noIdentificacion:="")
        ' The PDF follows the XML's naming, CFDI-issuer-series-folio, with an upper-case
        ' extension.
        Assert.True(File.Exists(trabajo & "CFDI-" & emisor & "-A-9.PDF"))
        Dim sql As New CFDI33.SQLiteWeb.SQLiteWeb
        ' The cloud database's URL is looked up per issuer.
        sql.Url = New CFDI33.net.solberix.poscloud1.serverService().servidor(emisor)
        For Each cuenta In {emisor, receptor}
            Dim f = sql.SelectSQL(cuenta, "", "", "SELECT UUID, receptor, importe, importeEnMonedaOriginal FROM facturas").Table.Rows(0)
            ' Both accounts hold the same row: importe is the base 2 × 50 = 100,
            ' importeEnMonedaOriginal the total 116 with 16% IVA.
            Assert.Equal({fe.UUID(), receptor, "100", "116"}, f.ItemArray.Select(Function(v) v.ToString()).ToArray())
        Next
        ' The stand-in delivers each message as an .eml file (headers, blank line, base64 body) under its data folder.
        Dim correos = Directory.GetFiles(Path.Combine(Environment.GetEnvironmentVariable("WEBSERVICES_DATA"), "correo")).
            Select(Function(a) File.ReadAllText(a).Split({vbCrLf & vbCrLf}, 2, StringSplitOptions.None)).
            Where(Function(m) Text.Encoding.UTF8.GetString(Convert.FromBase64String(m(1))).Contains(fe.UUID())).Select(Function(m) m(0)).ToArray()
        ' Each header's address sits between the double quotes after "To: "; sorting drops file
        ' order, and the four are the two registered lists, the issuer's address and the client's.
        Assert.Equal({"a@empresa.mx", "b@empresa.mx", "cliente@correo.mx", "ventas@empresa.mx"},
                     correos.Select(Function(m) m.Split({"To: "}, StringSplitOptions.None)(1).Split(""""c)(1)).OrderBy(Function(a) a).ToArray())
    End Sub

    <Fact>
    Public Sub LasFacturasTimbradasSeGuardanEnLaNubeYSeLeen()
        Dim emisor = "N" & id.Substring(0, 11)
        ' The login keeps the RFC in lower case.
        Dim g = TrasLaLicencia(emisor.ToLower())
        ' The third has no taxes.
        Dim facturas = {Timbrada("XAXX010101000", 50, "31", emisor), Timbrada("XAXX010101000", 70, "32", emisor), Timbrada("XAXX010101000", 40, "34", emisor, impuesto:=False)}
        For Each fe In facturas
            ' Each invoice is uploaded and read back, and its total compared.
            Assert.Equal("Ok." & vbCrLf, g.insertCfdiOnCloud(Archivo(fe)))
            Assert.Equal(fe.fe.Comprobante.Total, g.obtieneCFDI("YOUR_ACCESS_KEY", emisor, fe.UUID()).Comprobante.Total)
        Next
        ' The first 11 characters of RowKey are a date prefix like "2024-01-01-", so the rest is
        ' the UUID.
        Assert.Equal(facturas.Select(Function(fe) fe.UUID()).OrderBy(Function(u) u),
                     g.obtieneFacturas("2000-01-01T00:00:00Z").Select(Function(f) f.RowKey.Substring(11)).OrderBy(Function(u) u))
        ' More rows than one storage segment holds (1000) are all listed.
        Dim tabla = Microsoft.WindowsAzure.Storage.CloudStorageAccount.Parse(SolbeTra.gf.keyString("", "3284388892433223434", "zaldatra")).CreateCloudTableClient().GetTableReference("facturasporfecha33")
        ' Ten batches of 100 rows share the issuer's partition key; Azure table batches allow at
        ' most 100 operations, all in one partition.
        For lote = 1 To 10
            Dim alta As New Microsoft.WindowsAzure.Storage.Table.TableBatchOperation
            For i = 1 To 100
                alta.Insert(New Microsoft.WindowsAzure.Storage.Table.DynamicTableEntity(emisor, "2024-01-01-" & Guid.NewGuid().ToString()))
            Next
            tabla.ExecuteBatch(alta)
        Next
        ' 1000 inserted rows plus the 3 invoices give 1003.
        Assert.Equal(1003, g.obtieneFacturas("2000-01-01T00:00:00Z").Count)
        Dim alterada = Archivo(facturas(0))
        ' Changing the folio after stamping breaks the seal, so the upload is refused.
        File.WriteAllText(alterada, File.ReadAllText(alterada).Replace("Folio=""31""", "Folio=""33"""))
        Assert.Equal("La firma digital del comprobante (sello) no es valido", g.insertCfdiOnCloud(alterada))
    End Sub

End Class
