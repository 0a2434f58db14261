Imports System.IO
Imports System.Windows.Forms
Imports UglyToad.PdfPig
Imports Xunit

''' <summary>
''' The report jobs: 006's COM class ReportesCLOUDV20 (kept in 001) and the invoice PDF of
''' CFDISAT33V20 with the default template comprobanteCFDI.mrt shipped beside CFDI33.dll.
''' </summary>
<Collection("Ventanas")>
Public Class ReportesTests

    ''' <summary>
    ''' The same password both creates the CSD pair and opens it when the invoice is built, so the
    ''' two uses must stay equal.
    ''' </summary>
    Private Const Clave As String = "12345678a"
    ''' <summary>
    ''' Each test instance gets its own work folder, and every path below is built by plain
    ''' concatenation, so this text must end with a separator.
    ''' </summary>
    Private ReadOnly trabajo As String = Carpeta()
    ''' <summary>
    ''' The folder the tests run from, with a trailing separator so file names can be appended
    ''' directly; the default template is copied from here.
    ''' </summary>
    Private ReadOnly programa As String = AppDomain.CurrentDomain.BaseDirectory & Path.DirectorySeparatorChar

    ''' <summary>
    ''' Joins the text of every page with a space, so the tests can check values with plain
    ''' substring assertions.
    ''' </summary>
    Private Shared Function TextoPdf(archivo As String) As String
        Using d = PdfDocument.Open(archivo)
            Return String.Join(" ", d.GetPages().Select(Function(p) p.Text))
        End Using
    End Function

    ''' <summary>Closes the window a call opens (the last one shown that is still open) until the call returns.</summary>
    Private Shared Function CierraVentana(llamada As Func(Of String)) As String
        ' A Windows Forms timer ticks on this thread's message loop, so it fires only while the
        ' call is pumping messages, such as while its modal window is shown.
        Dim t As New Timer With {.Interval = 200}
        Dim titulo As String = ""
        AddHandler t.Tick, Sub()
                               ' If no visible form is open yet, the tick does nothing and the
                               ' timer tries again 200 ms later.
                               Dim f As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Visible)
                               If f Is Nothing Then Return
                               ' If several windows are closed, only the last title is kept.
                               titulo = f.Text
                               f.Close()
                           End Sub
        t.Start()
        Dim r = llamada()
        t.Stop()
        ' For example "Ok." and the title "Report - corte.mrt" give "Ok. Report - corte.mrt"; if
        ' no window was seen, the result ends in a space.
        Return r & " " & titulo
    End Function

    <Fact>
    Public Sub ElReporteLlevaSusDatosYVariablesAlPdf()
        Dim r As Object = New CFDI33.ReportesCLOUDV20
        ' saveReport later overwrites the file it was loaded from, so the test works on a copy and
        ' leaves the shipped template untouched.
        File.Copy(programa & "comprobanteCFDI.mrt", trabajo & "corte.mrt")
        Assert.Equal("Ok.", r.LoadReport(trabajo & "corte.mrt"))
        Dim t As New DataTable("ventas")
        t.Columns.Add("folio")
        t.Rows.Add("F-77")
        Assert.Equal("Ok.", r.LoadData(t, "ventas"))
        File.WriteAllText(trabajo & "datos.xml", "<datos><cliente><nombre>ACME</nombre></cliente></datos>")
        Assert.Equal("Ok.", r.LoadDataFromXML(trabajo & "datos.xml", "adicionales"))
        Assert.Equal("Ok.", r.AddVariable("Titulo", "Corte"))
        Assert.Equal("Ok.", r.SetReportVariable("Cajero", "Ana"))
        r.compilaReporte()
        Assert.Equal("Ok.", r.ExportToPDF(trabajo & "corte.pdf"))
        Dim texto = TextoPdf(trabajo & "corte.pdf")
        ' Each string comes from a different input: the template file name, the table row, the XML
        ' file and the two variables.
        For Each s In {"corte.mrt", "F-77", "ACME", "Corte", "Ana"}
            Assert.Contains(s, texto)
        Next
        Assert.Equal("Ok. Report - corte.mrt", CierraVentana(Function() r.ShowReport()))
        Assert.Equal("Ok. Report designer - corte.mrt", CierraVentana(Function() r.DesignReport()))

        ' The template travels as base64 and is saved back to the file it was loaded from.
        Dim otro As Object = New CFDI33.ReportesCLOUDV20
        ' saveReportAsString gives base64 text, which LoadReportByString accepts; the second
        ' object is loaded only from that text.
        Assert.Equal("Ok.", otro.LoadReportByString(r.saveReportAsString()))
        ' Decoding the second object's base64 as UTF-8 must give exactly the copied file, so the
        ' round trip keeps the template intact.
        Assert.Equal(File.ReadAllText(trabajo & "corte.mrt"), Text.Encoding.UTF8.GetString(Convert.FromBase64String(otro.saveReportAsString())))
        ' reportFromString takes plain XML rather than base64, and saveReport writes it to
        ' corte.mrt, the file r last loaded.
        r.reportFromString("<StiSerializer/>")
        r.saveReport()
        Assert.Equal("<StiSerializer/>", File.ReadAllText(trabajo & "corte.mrt"))
        ' A missing template is reported in the returned text instead of being thrown.
        Assert.StartsWith("Could not find", r.LoadReport(trabajo & "no.mrt"))
    End Sub

    ''' <summary>
    ''' Builds, seals and saves a one-line invoice in the work folder, and returns the object
    ''' holding it so each test can turn it into a PDF.
    ''' </summary>
    Private Function Factura() As SolbeTra.CFDISAT33V20
        Dim cfdi As New SolbeTra.CFDISAT33V20
        CreaCsd(trabajo & "csd.cer", trabajo & "csd.key", Clave)
        Dim fe = cfdi.nuevaFacturaElectronica(trabajo & "csd.cer", trabajo & "csd.key", Clave, trabajo, programa)
        ' The issuer RFC together with "A" and "15" forms the file names CFDI-AAA010101AAA-A-15
        ' used below.
        fe.datosComprobante("MXN", 0, "Contado", New Date(2024, 3, 5, 10, 20, 30), "15", "01", "PUE", "", "1", "A", "ingreso", "")
        fe.datosEmisor("AAA010101AAA", "EMPRESA DE PRUEBA")
        fe.AgregarRegimenFiscal("601")
        fe.datosReceptor("XAXX010101000", "PUBLICO EN GENERAL", "G03")
        fe.datosExpedidoEn("45079")
        ' Two units at 50 give 100; at the 0.16 rate the tax is 16 and the total 116, which are
        ' the numbers passed to TrasladoImpuesto and colocaTotal.
        Dim c = fe.ConceptoNuevo("51142002", 2, "ASPIRINA 100MG", 0, "7501", "H87", "PIEZA", 50, "IVA", "Tasa", 0.160000D, 0)
        fe.TrasladoImpuesto(c, 100, 16, "IVA", "Tasa", 0.160000D)
        fe.calculaImportes()
        fe.colocaTotal(100, 116)
        ' The seal is generated after the amounts are set, and the file is saved after the seal.
        fe.generaSello()
        Assert.Equal("Ok.", fe.salvaComprobante())
        Return cfdi
    End Function

    <Fact>
    Public Sub LaFacturaSinTimbreSeVuelvePdf()
        Dim cfdi = Factura()
        Assert.Equal("Ok.", cfdi.xml2pdf())
        Dim texto = TextoPdf(trabajo & "CFDI-AAA010101AAA-A-15.PDF")
        ' "DIECISEIS PESOS 00/100 MXN" is the tail of the total 116 written in words, so a
        ' substring check is enough.
        For Each s In {"comprobanteCFDI.mrt", "EMPRESA DE PRUEBA", "EmisorRegimen = 601", "ReceptorUso = G03", "DIECISEIS PESOS 00/100 MXN", "ASPIRINA 100MG", "Factura sin timbre fiscal"}
            Assert.Contains(s, texto)
        Next
    End Sub

    <Fact>
    Public Sub LaFacturaTimbradaSeVuelvePdfSinSuAddenda()
        Dim cfdi = Factura()
        Dim xml = trabajo & "CFDI-AAA010101AAA-A-15.xml"
        ' Adding the stamp complement and saving again over the same XML makes the invoice count
        ' as stamped.
        cfdi.fe.InsertaComplementosinNS("<tfd:TimbreFiscalDigital xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" Version=""1.1"" UUID=""6F1C0A2E-6B1D-4E39-9A41-1D2F7C3B5E10"" FechaTimbrado=""2024-03-05T10:21:00"" RfcProvCertif=""SAT970701NN3"" SelloCFD=""abc"" NoCertificadoSAT=""20001000000300022323"" SelloSAT=""def""/>")
        Assert.Equal("Ok.", cfdi.fe.salvaComprobante(xml))
        Assert.Equal("Ok.", cfdi.AgregaAddenda(xml, "<pedido><numero>PO-991</numero></pedido>"))
        Assert.Equal("Ok.", cfdi.AgregaAddenda(xml, "<entrega>E-7</entrega>"))
        ' The PDF leaves the addenda out, while the XML file keeps both of them.
        Assert.Equal("Ok.", cfdi.xml2pdfWithoutAddenda(xml))
        Dim texto = TextoPdf(trabajo & "CFDI-AAA010101AAA-A-15.PDF")
        ' The stamp's chain starts with "||", followed by the version, UUID and stamp date
        ' separated by pipes.
        Assert.Contains("||1.1|6F1C0A2E-6B1D-4E39-9A41-1D2F7C3B5E10|2024-03-05T10:21:00|", texto)
        Assert.DoesNotContain("PO-991", texto)
        Assert.Contains("PO-991", File.ReadAllText(xml))
        Assert.Contains("E-7", File.ReadAllText(xml))
        ' No printer here (no CUPS): the printout ends in the framework's refusal, returned as text.
        Assert.NotEqual("Ok.", cfdi.imprimeDirecto("NoHayImpresora", False))
    End Sub

End Class
