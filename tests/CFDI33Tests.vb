Imports System.IO
Imports Xunit

''' <summary>
''' The invoice jobs of part 001, driven through CFDI33.CFDI33 the way 006's CFDISAT33V20 drives it.
''' </summary>
Public Class CFDI33Tests

    ''' <summary>
    ''' The same password goes to CreaCsd and to every CFDI33 built here, so pruebaPassword accepts
    ''' it.
    ''' </summary>
    Private Const Clave As String = "12345678a"
    ''' <summary>
    ''' xUnit makes a new instance for each test, so these initializers and CreaCsd run again per
    ''' test; the paths are joined with &amp;, so Carpeta's result must end in a separator.
    ''' </summary>
    Private ReadOnly trabajo As String = Carpeta()
    Private ReadOnly cer As String = trabajo & "csd.cer"
    Private ReadOnly key As String = trabajo & "csd.key"
    ''' <summary>
    ''' The key pair is kept so the seal can be checked with it directly, apart from the class's own
    ''' verification.
    ''' </summary>
    Private ReadOnly par As Org.BouncyCastle.Crypto.AsymmetricCipherKeyPair = CreaCsd(cer, key, Clave)

    Private Function Programa() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    ''' <summary>
    ''' Builds one fixed invoice: a concept of 2 × 50 = 100 with 16% IVA = 16; mas runs before
    ''' calculaImportes, so anything it adds enters the totals.
    ''' </summary>
    Private Function Factura(Optional descripcion As String = "ASPIRINA 100MG", Optional mas As Action(Of CFDI33.CFDI33) = Nothing) As CFDI33.CFDI33
        Dim fe As New CFDI33.CFDI33(cer, key, Clave, trabajo, Programa())
        ' A fixed date, serie A and folio 15 make the start of the cadena original and the saved
        ' file name predictable.
        fe.datosComprobante("MXN", 0, "Contado", New Date(2024, 3, 5, 10, 20, 30), "15", "01", "PUE", "", "1", "A", "ingreso", "")
        fe.datosEmisor("AAA010101AAA", "EMPRESA DE PRUEBA")
        fe.AgregarRegimenFiscal("601")
        fe.datosReceptor("XAXX010101000", "PUBLICO EN GENERAL", "G03")
        fe.datosExpedidoEn("45079")
        Dim c = fe.ConceptoNuevo("51142002", 2, descripcion, 0, "7501", "H87", "PIEZA", 50, "IVA", "Tasa", 0.160000D, 0)
        fe.TrasladoImpuesto(c, 100, 16, "IVA", "Tasa", 0.160000D)
        If mas IsNot Nothing Then mas(fe)
        fe.calculaImportes()
        Return fe
    End Function

    <Fact>
    Public Sub FacturaConImpuestosYComplementoSeGuardaYSeRestaura()
        Dim fe = Factura()
        fe.trasladosLocales("ISH", 3, 3)
        fe.InsertaComplementosinNS(fe.impuestoLocalXML())
        Assert.Equal("Ok.", fe.salvaComprobante())
        Dim archivo = trabajo & "CFDI-AAA010101AAA-A-15.xml"
        Assert.Contains("implocal:ImpuestosLocales", File.ReadAllText(archivo))

        ' A separate instance reads the file back, so the asserted values come from disk and not
        ' from memory.
        Dim otra As New CFDI33.CFDI33(cer, key, Clave, trabajo, Programa())
        Assert.Equal("Ok.", otra.restauraComprobante(archivo))
        Assert.Equal(Llaves.NoCertificado, otra.Comprobante.NoCertificado)
        Assert.Equal(100D, otra.Comprobante.SubTotal)
        Assert.Equal(16D, otra.Comprobante.Impuestos.TotalImpuestosTrasladados)
        Assert.Equal("ASPIRINA 100MG", otra.Comprobante.Conceptos(0).Descripcion)
        Assert.Equal(CFDI33.c_UsoCFDI.G03, otra.Comprobante.Receptor.UsoCFDI)
        Assert.Equal("ImpuestosLocales", otra.Comprobante.Complemento(0).Any(0).LocalName)
    End Sub

    <Fact>
    Public Sub ElSubtotalSumaLosImportesConSuCuotaPorLitro()
        Dim fe = Factura()
        ' 10 litres × 20 = 200, plus the 0.5 per litre charge × 10 = 5, gives 205; the subtotal is
        ' 100 + 205 = 305.
        fe.ConceptoNuevo("15101514", 10, "GASOLINA", 0, "", "LTR", "LITRO", 20, "IVA", "Tasa", 0.160000D, 0, 0.5D)
        Assert.Equal(205D, fe.Comprobante.Conceptos(1).Importe)
        Assert.Equal(305D, fe.Comprobante.SubTotal)
    End Sub

    <Fact>
    Public Sub UnConceptoSoloConRetencionesNoDejaFueraLosTraslados()
        ' The added concept carries only an ISR retention of 10; the first concept's 16 of IVA
        ' must still appear in the totals.
        Dim fe = Factura(mas:=Sub(f) f.RetencionImpuesto(f.ConceptoNuevo("84111506", 1, "HONORARIOS", 0, "", "E48", "SERVICIO", 100, "ISR", "Tasa", 0.1D, 0), 100, 10, "ISR", "Tasa", 0.1D))
        Assert.Equal(16D, fe.Comprobante.Impuestos.TotalImpuestosTrasladados)
        Assert.Equal(10D, fe.Comprobante.Impuestos.TotalImpuestosRetenidos)
    End Sub

    <Fact>
    Public Sub ElReceptorDeNominaSinNominaFalla()
        ' This invoice has no payroll complement, and agregaReceptor throws NullReferenceException
        ' instead of creating one.
        Assert.Throws(Of NullReferenceException)(Sub() Factura().agregaReceptor("PELJ800101HJCRPN09", "12345678901", New Date(2020, 1, 1), "P4Y", "01", False, False, False, "", "02", "7", "", "", False, 0, "04", False, "", "", False, 0, False, 0, "JAL"))
    End Sub

    <Fact>
    Public Sub ElComiteDirectivoEstatalEntraEnElINE()
        Dim fe = Factura()
        ' These arguments must produce TipoComite "Directivo Estatal" in the INE XML.
        fe.complementoINE(0, 2, "Ordinario", False, True)
        Assert.Contains("TipoComite=""Directivo Estatal""", fe.ineXML())
    End Sub

    <Fact>
    Public Sub ElTotalConLetraNombraLosMiles()
        ' A thousands group of one is written "UN MIL", so 1,001,000 reads "UN MILLON UN MIL"; no
        ' cents gives 00/100.
        Assert.Equal("UN MILLON UN MIL PESOS 00/100 M.N.", Factura().PonLetra(1001000, "M.N.", True, "PESOS"))
    End Sub

    <Fact>
    Public Sub ElSelloSeVerificaConElCertificado()
        Dim fe = Factura()
        Dim sello = fe.generaSello()
        Assert.DoesNotContain("Error", sello)
        ' The chain starts with version 3.3, serie A, folio 15, the date, payment form 01 and the
        ' certificate number, and it is closed by "||".
        Assert.StartsWith("||3.3|A|15|2024-03-05T10:20:30|01|" & Llaves.NoCertificado & "|", fe.StringCadenaOriginal)
        Assert.EndsWith("||", fe.StringCadenaOriginal)
        Assert.True(Verifica(par, "SHA256WithRSA", fe.StringCadenaOriginal, sello))
        Assert.True(fe.verificaFirma())

        ' Two decimals go to amounts only: codes, folio and certificate number keep their text.
        Dim dosDecimales = Factura()
        ' With this flag, the unit value 50 and the amount 100 become 50.00 and 100.00, while
        ' "45079" and "7501" keep their text.
        dosDecimales.formatoADosDecimales = True
        Dim cadena = dosDecimales.cadenaOriginal()
        Assert.StartsWith("||3.3|A|15|2024-03-05T10:20:30|01|" & Llaves.NoCertificado & "|", cadena)
        Assert.Contains("|45079|", cadena)
        Assert.Contains("|51142002|7501|2|H87|PIEZA|ASPIRINA 100MG|50.00|100.00|", cadena)
    End Sub

    <Fact>
    Public Sub ElComplementoDeConceptoEntraEnLaCadenaYSeRestaura()
        Dim fe = Factura()
        fe.creaAcreditacionIEPS10(fe.Comprobante.Conceptos(0), 695)
        Assert.DoesNotContain("Error", fe.generaSello())
        ' The concept complement's version 1.0 and its value 695 must appear in the sealed chain.
        Assert.Contains("|1.0|695|", fe.StringCadenaOriginal)
        Dim otra As New CFDI33.CFDI33(cer, key, Clave, trabajo, Programa())
        ' Restores from fe.xmlMain rather than from a saved file.
        Assert.Equal("Ok.", otra.restauraComprobante(fe.xmlMain))
        Assert.Equal("acreditamientoIEPS", otra.Comprobante.Conceptos(0).ComplementoConcepto.Any(0).LocalName)
    End Sub

    <Fact>
    Public Sub LaCadenaOriginalConservaLosCaracteresDelXml()
        ' <, > and & are escaped inside the XML, but the chain must carry them literally.
        Dim fe = Factura("TORNILLO <3/8> & TUERCA")
        Dim cadena = fe.cadenaOriginal()
        Assert.Contains("|TORNILLO <3/8> & TUERCA|", cadena)
    End Sub

    <Fact>
    Public Sub LaClaveDeLaLlaveSeComprueba()
        Dim fe As New CFDI33.CFDI33(cer, key, Clave, trabajo, Programa())
        Assert.Equal("Ok.", fe.pruebaPassword(key, Clave))
        ' A wrong password is reported as this text, with no exception.
        Assert.Equal("Password incorrecto", fe.pruebaPassword(key, "otra"))
    End Sub

    <Fact>
    Public Sub LaDescargaLlevaElUsuarioYLaClave()
        Using servidor As New Net.HttpListener
            servidor.Prefixes.Add("http://localhost:8094/")
            servidor.AuthenticationSchemes = Net.AuthenticationSchemes.Basic
            servidor.Start()
            ' The listener asks for the credentials itself; the file is given only for these.
            Threading.Tasks.Task.Run(Sub()
                                         ' GetContext serves a single request, so the task ends
                                         ' after the one download.
                                         Dim ctx = servidor.GetContext()
                                         Dim quien = CType(ctx.User.Identity, Net.HttpListenerBasicIdentity)
                                         ' Any other user or password gets an empty body, so
                                         ' reading "hola" proves the credentials were sent.
                                         Dim datos = Text.Encoding.UTF8.GetBytes(If(quien.Name = "ana" AndAlso quien.Password = "clave", "hola", ""))
                                         ctx.Response.OutputStream.Write(datos, 0, datos.Length)
                                         ctx.Response.Close()
                                     End Sub)
            Dim destino = trabajo & "descarga.txt"
            Assert.Equal("Ok.", New CFDI33.CFDI33().DescargarArchivoFTP("http://localhost:8094/", destino, "archivo.txt", "ana", "clave"))
            Assert.Equal("hola", File.ReadAllText(destino))
        End Using
    End Sub

    ''' <summary>
    ''' Twelve characters is a company RFC and thirteen a person's; AAA011301AAA holds month 13, and
    ''' AA010101AAA is one character short.
    ''' </summary>
    <Theory>
    <InlineData("AAA010101AAA", "Ok.")>
    <InlineData("PELJ800101AB1", "Ok.")>
    <InlineData("AAA011301AAA", "RFC es invalido")>
    <InlineData("AA010101AAA", "RFC es invalido")>
    Public Sub ValidaRFC(rfc As String, esperado As String)
        Assert.Equal(esperado, New CFDI33.CFDI33().validaRFC(rfc))
    End Sub

End Class
