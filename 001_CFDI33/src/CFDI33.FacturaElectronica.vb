' Builds, stamps and records CFDI 3.3 invoices held in the shared Comprobante object.
' generaFacturaElectronica fixes the totals, adds the complements, seals and saves the XML, and
' sends it to the stamping web service. It then either runs a script read from disk or reloads the
' stamped XML. xml2pdfWithoutAddenda renders a PDF from the saved file using cadenaOriginal and
' cadenaOriginalTimbre, and insertaFactura writes the client, products and invoice to a remote
' SQLite store. These methods share state through instance fields such as Comprobante, xmlMain,
' StringCadenaOriginal, correo and Comando, so the order in which they are called changes what
' each one sees.
Option Explicit On

Imports System.Security.Cryptography
Imports System.Text
Imports SSLMain
Imports Microsoft.VisualBasic
Imports System.Xml
Imports System.Xml.Schema
Imports System.Web.HttpUtility
Imports System.Xml.Xsl
Imports System.Management
Imports System.Web.Services
Imports Newtonsoft.Json
Imports System.Net.HttpStatusCode
Imports AesEncryption
Imports Reportes
Imports System.Web


Partial Public Class CFDI33

    ''' <summary>
    ''' Runs three steps against the store reached through SQLiteWeb, keyed by the rfc argument:
    ''' upsert the receiver as a client, insert any product keys not yet stored, then insert the
    ''' invoice unless its UUID already exists. It returns the result of the last call made, which
    ''' is the SELECT result when the UUID is already present.
    ''' </summary>
    Public Function insertaFactura(ByVal rfc As String, ByVal SQLiteWeb As SQLiteWeb.SQLiteWeb, ByVal saldo As Decimal, ByVal observaciones As String, ByVal vencimiento As Date) As SQLiteWeb.SQLiteResult
        Dim m_sql As New SQLiteBuilder()
        Dim result As SQLiteWeb.SQLiteResult
        Dim rfcCliente = Comprobante.Receptor.Rfc.Trim()
        Dim crypt As String
        crypt = "YOUR_DB_PASSWORD"
        Dim decryptionKey As String = "YOUR_DB_KEY"
        ' Single quotes are doubled so a receiver RFC such as O'X stays inside the SQL literal. If
        ' this SELECT fails, the client step is skipped and the method goes on to the products.
        result = SQLiteWeb.SelectSQL(rfc, crypt, decryptionKey, "SELECT rfc FROM clientes WHERE rfc = '" & Comprobante.Receptor.Rfc.Trim().Replace("'", "''") & "'")
        If result.IsOk Then
            If (result.Table.Rows.Count > 0) Then
                ' A known client only has its access counter incremented; none of its other
                ' columns are touched.
                result = SQLiteWeb.ExecSQL(rfc, crypt, decryptionKey, "UPDATE clientes SET accesos = accesos + 1 WHERE rfc = '" & Comprobante.Receptor.Rfc.Trim().Replace("'", "''") & "'")
            Else
                m_sql.Reset()
                m_sql.CreateInsert("clientes")
                m_sql.AddField("rfc", rfcCliente)
                m_sql.AddField("nombre", Comprobante.Receptor.Nombre)
                Try

                Catch x As Exception
                    m_sql.AddField("calle", "")
                    m_sql.AddField("colonia", "")
                    m_sql.AddField("localidad", "")
                    m_sql.AddField("municipio", "")
                    m_sql.AddField("estado", "")
                    m_sql.AddField("pais", "")
                    m_sql.AddField("codigopostal", "")
                    m_sql.AddField("numeroExterior", "")
                    m_sql.AddField("numeroInterior", "")
                End Try
                m_sql.AddField("accesos", 1)
                m_sql.AddField("ultimoAcceso", Now().ToString())
                m_sql.AddField("bloqueado", 0)
                m_sql.AddField("diasDeCredito", 0)
                m_sql.AddField("telefono", "")
                m_sql.AddField("mailCobranza", "")
                ' correo is the instance field that generaFacturaElectronica sets, so it is empty
                ' unless that method ran first on this object.
                m_sql.AddField("mail", correo)
                m_sql.CreateQuery()
                result = SQLiteWeb.ExecSQL(rfc, crypt, decryptionKey, m_sql.SQL)
            End If
        End If
        Dim conceptos As String = ""

        For Each concepto In Comprobante.Conceptos
            ' Only product keys not already present are inserted, and a line without a key is
            ' left out. Their INSERTs are joined with ";" and sent in one ExecSQL call.
            If String.IsNullOrEmpty(concepto.NoIdentificacion) Then Continue For
            result = SQLiteWeb.SelectSQL(rfc, crypt, decryptionKey, "SELECT clave FROM productos WHERE clave = '" & concepto.NoIdentificacion.Replace("'", "''") & "'")
            If result.IsOk Then
                If (result.Table.Rows.Count = 0) Then
                    ' m_sql is reused across iterations, and Reset clears the previous product's
                    ' INSERT before a new one is built.
                    m_sql.Reset()
                    m_sql.CreateInsert("productos")
                    m_sql.AddField("clave", concepto.NoIdentificacion)
                    m_sql.AddField("precio", concepto.ValorUnitario)
                    Try
                        ' The description is read as a fixed layout: characters 0–4 give the tax
                        ' type, 6–11 the tax rate, and text from position 18 the description. A
                        ' description shorter than 18 characters throws here, so none of the three
                        ' fields is added. If the rate fails to parse, descripcion has already
                        ' been added while impuesto and tipoDeImpuesto are not.
                        m_sql.AddField("descripcion", concepto.Descripcion.Substring(18).Trim())
                        m_sql.AddField("impuesto", Convert.ToDecimal(concepto.Descripcion.Substring(6, 6)))
                        m_sql.AddField("tipoDeImpuesto", concepto.Descripcion.Substring(0, 5))
                    Catch ex As Exception

                    End Try
                    m_sql.AddField("unidad", concepto.Unidad)
                    m_sql.AddField("paraVentaEnPortal", "Si")
                    m_sql.AddField("html", "")
                    m_sql.AddField("bloqueado", 0)
                    m_sql.AddField("ultimaModificacion", Now().ToString())
                    m_sql.AddField("accesos", 1)
                    m_sql.CreateQuery()
                    conceptos = conceptos + (m_sql.SQL & ";")
                End If
            End If
        Next

        If Not String.IsNullOrEmpty(conceptos) Then
            ' The batch looks like "INSERT …;INSERT …;", and it is sent only when at least one new
            ' key was found.
            result = SQLiteWeb.ExecSQL(rfc, crypt, decryptionKey, conceptos)
        End If

        ' If(UUID, "") keeps Replace from running on Nothing, so a missing UUID is looked up as an
        ' empty string.
        result = SQLiteWeb.SelectSQL(rfc, crypt, decryptionKey, "SELECT uuid, Receptor FROM facturas WHERE uuid = '" & If(UUID, "").Replace("'", "''") & "'")
        ' A failed lookup is returned as is, and no invoice row is written.
        If Not result.IsOk Then
            Return result
        End If

        If result.Table.Rows.Count > 0 Then
            Return result
        End If

        m_sql.Reset()
        m_sql.CreateInsert("facturas")
        m_sql.AddField("UUID", UUID)
        m_sql.AddField("rfc", Comprobante.Emisor.Rfc.Trim())
        m_sql.AddField("folio", Comprobante.Folio)
        m_sql.AddField("serie", Comprobante.Serie)
        m_sql.AddField("fechaDocumento", Comprobante.Fecha)
        ' Date and time come from the same Comprobante.Fecha value; the time is stored separately
        ' as HH:mm:ss.
        m_sql.AddField("hora", Comprobante.Fecha.ToString("HH:mm:ss"))
        m_sql.AddField("receptor", Comprobante.Receptor.Rfc.Trim())
        m_sql.AddField("nombreReceptor", Comprobante.Receptor.Nombre)
        ' When there is no Impuestos node, both the transferred and withheld totals are stored as
        ' 0.
        m_sql.AddField("impuesto", If(Comprobante.Impuestos Is Nothing, 0, Comprobante.Impuestos.TotalImpuestosTrasladados))
        m_sql.AddField("retenciones", If(Comprobante.Impuestos Is Nothing, 0, Comprobante.Impuestos.TotalImpuestosRetenidos))
        m_sql.AddField("importe", Comprobante.SubTotal)
        m_sql.AddField("tipoDocumento", Comprobante.TipoDeComprobante.ToString())
        m_sql.AddField("estado", "Activo")
        m_sql.AddField("origen", "SolbeRix")
        m_sql.AddField("tipoDeCambio", Comprobante.TipoCambio)
        ' The stored value is the exchange rate times the total, so TipoCambio 20 with Total 100
        ' stores 2000.
        m_sql.AddField("importeEnMonedaOriginal", Comprobante.TipoCambio * Comprobante.Total)
        m_sql.AddField("moneda", Comprobante.Moneda.ToString())
        m_sql.AddField("tipo", "CFDI")
        m_sql.AddField("vencimiento", vencimiento)
        m_sql.AddField("saldo", saldo)
        m_sql.AddField("observaciones", observaciones)
        m_sql.AddField("nombreEmisor", Comprobante.Emisor.Nombre)
        m_sql.AddField("sincronizado", 1)
        m_sql.CreateQuery()
        ' The invoice row is marked sincronizado = 1 at insert time, with the saldo, vencimiento
        ' and observaciones passed in by the caller.
        result = SQLiteWeb.ExecSQL(rfc, crypt, decryptionKey, m_sql.SQL)
        If Not result.IsOk Then
            Return result
        End If

        Return result
    End Function

    ''' <summary>
    ''' Returns "" without calling the mail service when the address is empty or has no "@".
    ''' Otherwise it returns the service's reply, and correo is passed as both the recipient
    ''' arguments.
    ''' </summary>
    Public Function mensajeCorreo(ByVal nombreEmisor As String, ByVal correo As String, ByVal asunto As String, ByVal s As String, ByVal Attach1 As String, ByVal Attach2 As String) As String
        If String.IsNullOrEmpty(correo) Then
            Return ""
        End If

        If correo.IndexOf("@") < 0 Then
            Return ""
        End If
        Dim enviador As New com.solberix.wsCorreo
        Dim myKey As String = "YOUR_MAIL_SERVICE_KEY"
        Return enviador.EnviaCorreoH(nombreEmisor, correo, correo, asunto, s, myKey)
    End Function

    ''' <summary>
    ''' Renders the invoice in xmlFile to a PDF with the same name and a .PDF extension. It first
    ''' drops the Addenda and saves a copy to TempWithOutAddenda.xml, which becomes the report's
    ''' "DatosFactura" source. The method returns "Ok." on success and an "Error: …" string instead
    ''' of throwing.
    ''' </summary>
    Public Function xml2pdfWithoutAddenda(xmlFile As String, Optional ArchivoFormato As String = "", Optional EditFormat As Boolean = False) As String
        ' With sinPDF set, nothing is rendered and success is reported straight away.
        If sinPDF Then
            Return "Ok."
        End If
        Try
            ' This reloads Comprobante from the file, so any unsaved changes to the in-memory
            ' invoice are replaced.
            Me.restauraComprobante(xmlFile)
            Me.Comprobante.Addenda = Nothing
            Me.salvaComprobante(System.AppDomain.CurrentDomain.BaseDirectory & "TempWithOutAddenda.xml")
            If m_adicionales Is Nothing Then m_adicionales = ""
            ' Extra data is loaded only when m_adicionales holds non-blank text. It is written to
            ' temp.xml under MainDirectory and exposed to the report as "DatosAdicionales".
            If m_adicionales.Trim().Length > 0 Then
                Me.SaveAsUTF8(MainDirectory & "temp.xml", m_adicionales)
                Me.formato.LoadDataFromXML(MainDirectory & "temp.xml", "DatosAdicionales")
            End If
            ' A blank ArchivoFormato falls back to comprobanteCFDI.mrt in MainDirectory.
            If ArchivoFormato.Trim().Length > 0 Then
                formato.LoadReport(ArchivoFormato)
            Else
                formato.LoadReport(MainDirectory & "comprobanteCFDI.mrt")
            End If
            formato.LoadDataFromXML(AppDomain.CurrentDomain.BaseDirectory & "TempWithOutAddenda.xml", "DatosFactura")
            Dim m_strConLetra = ""
            Dim m_strCurrencyL = ""
            ' Only MXN and USD get a currency word for the amount in words; any other currency
            ' leaves both the word and the code empty.
            If Not String.IsNullOrEmpty(Me.Comprobante.Moneda) Then
                If Me.Comprobante.Moneda = c_Moneda.MXN Then
                    m_strConLetra = "PESOS"
                    m_strCurrencyL = "MXN"
                End If
                If Me.Comprobante.Moneda = c_Moneda.USD Then
                    m_strConLetra = "DOLARES"
                    m_strCurrencyL = "USD"
                End If
            End If
            If m_strConLetra.Trim().Length = 0 Then
                m_strConLetra = ""
            End If
            ' The due date is the issue date and the balance is the full total, and the
            ' observations are empty, so the PDF shows no credit terms.
            Dim vencimiento As Date = Me.Comprobante.Fecha
            Dim saldo As Double = Me.Comprobante.Total
            Dim observaciones As String = ""
            Dim diasDeCredito As Long = 0
            formato.AddVariable("totalConLetra", PonLetra(Me.Comprobante.Total, m_strCurrencyL, True, m_strConLetra))
            ' cadenaOriginal runs before cadenaOriginalTimbre, and both assign
            ' StringCadenaOriginal, so afterwards that field holds the stamp chain.
            formato.AddVariable("CadenaOriginal", cadenaOriginal())
            formato.AddVariable("CadenaOriginalTimbre", cadenaOriginalTimbre())
            formato.AddVariable("ObservacionesFactura", observaciones)
            formato.AddVariable("Vencimiento", vencimiento.ToString("yyyy-MM-dd HH:mm:ss"))
            formato.AddVariable("Saldo", saldo.ToString())
            ' EditFormat opens the report designer in place of exporting, so no PDF is written and
            ' procesaCFDI is not called.
            If EditFormat Then
                formato.DesignReport()
            Else
                formato.ExportToPDF(IO.Path.ChangeExtension(xmlFile, ".PDF"))
                procesaCFDI(xmlFile, IO.Path.ChangeExtension(xmlFile, ".PDF"))
            End If
            Return "Ok."
        Catch ex As Exception
            If Not ex.InnerException Is Nothing Then
                Return String.Format("Error: {0} - {1} - {2}", ex.Message, ex.InnerException.Message, ex.StackTrace)
            Else
                Return String.Format("Error: {0} - {1}", ex.Message, ex.StackTrace)
            End If
        End Try
    End Function

    ''' <summary>
    ''' The parameter is untyped, so any value is accepted. Anything Decimal.Parse rejects,
    ''' including Nothing or "abc", yields 0, and text such as "12.5" is read with the current
    ''' culture's number rules.
    ''' </summary>
    Public Function Val2(ByVal s) As Decimal
        Try
            Return Decimal.Parse(s)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Fixes the totals, adds every complement that is set, seals and saves the XML, then stamps it
    ''' through the web service when Comando is empty or "TELLARA". Any other Comando value skips
    ''' stamping and runs the script file directly. Results are reported as strings: "Ok.", the
    ''' service's error XML, or text containing "Error".
    ''' </summary>
    Public Function generaFacturaElectronica(Optional ArchivoFormato As String = "", Optional xmlString As String = "", Optional datosAdicionales As String = "", Optional correo As String = "", Optional ventas As String = "") As String
        Me.correo = correo
        Try
            ' Payment (P) and transfer (T) receipts are forced to zero totals, and payroll (N)
            ' keeps whatever totals were already set.
            If Me.Comprobante.TipoDeComprobante = c_TipoDeComprobante.P Or Me.Comprobante.TipoDeComprobante = c_TipoDeComprobante.T Then
                Comprobante.SubTotal = 0
                Comprobante.Total = 0
            ElseIf Me.Comprobante.TipoDeComprobante <> c_TipoDeComprobante.N Then
                If impLocal Is Nothing Then
                    Try
                        If Comprobante.Impuestos Is Nothing Then
                            Comprobante.SubTotal = Round(Comprobante.SubTotal, PresicionTotales)
                            Comprobante.Total = Round((Comprobante.SubTotal - Comprobante.Descuento), Presicion)
                        Else
                            Comprobante.SubTotal = Round(Comprobante.SubTotal, PresicionTotales)
                            ' Example: a SubTotal of 1000 with 160 transferred, 0 withheld and 0
                            ' discount gives a Total of 1160, with SubTotal and Total each rounded
                            ' to their own precision. Any exception leaves the totals as they
                            ' were.
                            Comprobante.Total = Round(((Comprobante.SubTotal + Comprobante.Impuestos.TotalImpuestosTrasladados) - Comprobante.Impuestos.TotalImpuestosRetenidos - Comprobante.Descuento), Presicion)
                        End If
                    Catch ex As Exception

                    End Try
                Else
                    Try
                        If Comprobante.Impuestos Is Nothing Then
                            Comprobante.SubTotal = Round(Comprobante.SubTotal, PresicionTotales)
                            Comprobante.Total = Round(((Comprobante.SubTotal + impLocal.TotaldeTraslados) - impLocal.TotaldeRetenciones - Comprobante.Descuento), Presicion)
                        Else
                            Comprobante.SubTotal = Round(Comprobante.SubTotal, PresicionTotales)
                            ' Local taxes are added on top of the federal ones, so the same
                            ' invoice with 20 in local transfers and 10 in local withholdings
                            ' totals 1170.
                            Comprobante.Total = Round(((Comprobante.SubTotal + Comprobante.Impuestos.TotalImpuestosTrasladados + impLocal.TotaldeTraslados) - Comprobante.Impuestos.TotalImpuestosRetenidos - impLocal.TotaldeRetenciones - Comprobante.Descuento), Presicion)
                        End If
                    Catch ex As Exception

                    End Try
                End If
            End If
            Me.m_adicionales = datosAdicionales
            Me.formatoMRT = ArchivoFormato

            ' The public price replaces the unit price after the totals above are computed, and
            ' the totals are not recomputed afterwards.
            For Each p As producto In productos
                If p.PrecioPublico > 0 Then
                    p.Concepto.ValorUnitario = p.PrecioPublico
                End If
            Next

            If Not impLocal Is Nothing Then
                ' Complements are inserted before the XML is sealed below, so the sealed document
                ' already contains them.
                InsertaComplementosinNS(impuestoLocalXML)
            End If

            'insertar complemento de nómina
            If Not nomina Is Nothing Then
                InsertaComplementosinNS(nominaXML())
            End If

            'insertar complemento de pagos
            If Not pagos Is Nothing Then
                InsertaComplementosinNS(pagosXML())
            End If

            'insertar complemento de donatarias
            If Not donataria Is Nothing Then
                InsertaComplementosinNS(donatariaXML())
            End If

            'insertar complemento de notarios
            If Not notariospublicos Is Nothing Then
                InsertaComplementosinNS(NotariosPublicosXML())
            End If

            'insertar complemento de detallista
            If Not Detallistas Is Nothing Then
                InsertaComplementosinNS(DetallistasXML())
            End If

            'insertar complemento ine
            If Not ine Is Nothing Then
                InsertaComplementosinNS(ineXML())
            End If

            'insertar complemento de comercio exterior
            If (Not ComercioExt Is Nothing) Then
                InsertaComplementosinNS(ComercioExtXML())
            End If

            Dim localResult = ""
            ' XML supplied by the caller replaces the built Comprobante. The certificate is filled
            ' in only when missing, and the seal is made only when missing, with a save after each
            ' change.
            If xmlString.Length > 0 Then
                ComprobanteXML = xmlString
                restauraString(xmlString)
                If Me.Comprobante.Certificado Is Nothing Then
                    Me.Comprobante.Certificado = Me.llavePublica.CertificadoBase64
                    Me.Comprobante.NoCertificado = Me.llavePublica.serialNumberAsAscii()
                    Dim saveResult = Me.salvaComprobante()
                    If saveResult <> "Ok." Then
                        Return "Error: " + saveResult
                    End If
                End If
                If Me.Comprobante.Sello Is Nothing Then
                    localResult = Me.generaSello()
                    Dim saveResult = Me.salvaComprobante()
                    If saveResult <> "Ok." Then
                        Return "Error: " + saveResult
                    End If
                End If
            Else
                localResult = Me.generaSello
                ' A sealing error stops here, before anything is saved or sent.
                If localResult.IndexOf("Error") >= 0 Then
                    Return localResult
                End If
                Dim saveResult = Me.salvaComprobante
                If saveResult <> "Ok." Then
                    Return "Error: " + saveResult
                End If
            End If
            If localResult.IndexOf("Error") < 0 Then
                Dim returnResult = "Ok."
                ' The stamping branch applies when Comando is empty or "TELLARA". Since it sets
                ' Comando to "TELLARA" itself, later calls on the same object keep taking this
                ' branch.
                If Me.Comando.Trim().Length = 0 Or Me.Comando = "TELLARA" Then
                    If Not xmlString.Length > 0 Then
                        ' Without caller-supplied XML, the text that is sent is the file
                        ' salvaComprobante just wrote.
                        ComprobanteXML = IO.File.ReadAllText(xmlMain, Encoding.UTF8)
                    End If

                    Dim wsCFDI = New ZaldaTraTimbrado.ZaldaTra()
                    If Me.UrlWebService.Trim().Length > 0 Then
                        wsCFDI.Url = Me.UrlWebService
                    End If
                    ' The timeout is 300000 ms, or five minutes.
                    wsCFDI.Timeout = 300000

                    ' The cfdi: and implocal: prefixes are added and "ComprobanteConceptoParte"
                    ' elements become "Parte". This is a plain text replacement over the whole
                    ' document, so matching text inside attribute values changes too.
                    ComprobanteXML = ComprobanteXML.Replace("<Comprobante", "<cfdi:Comprobante")
                    ComprobanteXML = ComprobanteXML.Replace("</Comprobante>", "</cfdi:Comprobante>")
                    ComprobanteXML = ComprobanteXML.Replace("<ImpuestosLocales", "<implocal:ImpuestosLocales")
                    ComprobanteXML = ComprobanteXML.Replace("</ImpuestosLocales>", "</implocal:ImpuestosLocales>")
                    ComprobanteXML = ComprobanteXML.Replace("<TrasladosLocales", "<implocal:TrasladosLocales")
                    ComprobanteXML = ComprobanteXML.Replace("<RetencionesLocales", "<implocal:RetencionesLocales")
                    ComprobanteXML = ComprobanteXML.Replace("ComprobanteConceptoParte", "Parte")
                    Dim r = wsCFDI.Timbre33(Comprobante.Emisor.Rfc, Comprobante.Emisor.Nombre, Comprobante.Receptor.Rfc, Comprobante.Receptor.Nombre, Comprobante.Serie, Comprobante.Folio, ComprobanteXML, Me.modoDePrueba, Me.m_Addenda, datosAdicionales, correo.Trim(), ventas)
                    ' An error from the service is returned verbatim and ComprobanteXML is left
                    ' unchanged; otherwise the reply is the stamped XML.
                    If r.IndexOf("</ERROR>") >= 0 Then
                        Return r
                    End If
                    ComprobanteXML = r
                    If xmlMain Is Nothing Then
                        ' When no file name is set, it defaults to CFDI-<issuer
                        ' RFC>-<serie>-<folio>.XML in DirectorioDeTrabajo.
                        xmlMain = String.Format("{0}CFDI-{1}-{2}-{3}.XML", DirectorioDeTrabajo, Comprobante.Emisor.Rfc, Comprobante.Serie, Comprobante.Folio)
                    End If
                    If Not Me.sinPDF Then
                        Try
                            ' A failed write stops here; the stamped XML stays in
                            ' ComprobanteXML.
                            Me.SaveAsUTF8(xmlMain, r)
                        Catch ex As Exception
                            Return "Error: " & ex.Message
                        End Try
                        ' The stamped file is reloaded so Comprobante now carries the stamp
                        ' complement before the script read from archivoZaldaTra is compiled and
                        ' run.
                        Me.restauraComprobante(xmlMain)
                        Me.Comando = "TELLARA"
                        Dim strCmd As String = System.IO.File.ReadAllText(String.Format("{0}{1}", Me.MainDirectory, Me.archivoZaldaTra))
                        Return Me.CompilaCodigo(strCmd)
                    Else
                        ' With sinPDF set, nothing is written to disk; Comprobante is rebuilt from
                        ' the stamped string and the method returns "Ok.".
                        Me.restauraString(ComprobanteXML)
                        Return "Ok."
                    End If
                Else
                    Dim strCmd As String = System.IO.File.ReadAllText(String.Format("{0}{1}", Me.MainDirectory, Me.archivoZaldaTra))
                    Return Me.CompilaCodigo(strCmd)
                End If
            Else
                Return localResult
            End If
        Catch ex As Exception
            Return "Error en la función genera factura: " & ex.ToString()
        End Try
    End Function

    ''' <summary>
    ''' Produces the original chain by applying cadenaoriginal_3_3.xslt to the saved XML. The result
    ''' is written to a .txt file named like the XML, and also stored in ArchivoCadenaOriginal and
    ''' StringCadenaOriginal. When xmlMain is unset, the XML is saved first, and a failed save
    ''' returns "Error: …".
    ''' </summary>
    Public Function cadenaOriginal() As String
        Dim xslt As New XslCompiledTransform()
        Dim rutaCadenaOriginal As String = String.Format("{0}{1}-{2}-{3}.txt", DirectorioDeTrabajo, "CFDI-" & Comprobante.Emisor.Rfc, Comprobante.Serie, Comprobante.Folio)
        ArchivoCadenaOriginal = rutaCadenaOriginal
        If xmlMain Is Nothing Then
            xmlMain = String.Format("{0}CFDI-{1}-{2}-{3}.xml", DirectorioDeTrabajo, Comprobante.Emisor.Rfc, Comprobante.Serie, Comprobante.Folio)
            Dim saveResult = salvaComprobante()
            If saveResult <> "Ok." Then
                Return "Error: " + saveResult
            End If
        End If
        ' When formatoADosDecimales is set, numeric attributes are rewritten with "##0.00" and the
        ' file is saved back before the transform. For example, "1160.5" becomes "1160.50" and
        ' "0.160000" becomes "0.16", while values that do not parse as decimals are skipped by the
        ' empty Catch.
        If Me.formatoADosDecimales Then
            Dim xmlDoc As New XmlDocument()
            xmlDoc.Load(xmlMain)
            ' Codes, keys and quantities keep the form they were written in.
            Dim sinDosDecimales As String() = {"Cantidad", "TipoCambio", "NoCertificado", "Version", "Folio", "Serie", "FormaPago", "LugarExpedicion", "ClaveProdServ", "NoIdentificacion"}
            ' xmlDoc.ChildNodes holds only top-level nodes, so this first pass changes only the
            ' root element's own attributes.
            For Each node As XmlNode In xmlDoc.ChildNodes
                If Not node.Attributes Is Nothing Then
                    For Each atributo As XmlAttribute In node.Attributes
                        Try
                            If Array.IndexOf(sinDosDecimales, atributo.Name) < 0 Then
                                atributo.InnerText = Convert.ToDecimal(atributo.Value).ToString("##0.00")
                            End If
                        Catch ex As Exception

                        End Try
                    Next
                End If
            Next
            ' The tags are looked up with their cfdi: prefix, so these passes rely on the saved
            ' file using that prefix.
            Dim conceptosNodeList As XmlNodeList = xmlDoc.GetElementsByTagName("cfdi:Conceptos")
            For Each conceptosNode As XmlNode In conceptosNodeList
                For Each ConceptoNode In conceptosNode.ChildNodes
                    If Not conceptosNode.Attributes Is Nothing Then
                        For Each atributo As XmlAttribute In ConceptoNode.Attributes
                            Try
                                If Array.IndexOf(sinDosDecimales, atributo.Name) < 0 Then
                                    atributo.InnerText = Convert.ToDecimal(atributo.Value).ToString("##0.00")
                                End If
                            Catch ex As Exception

                            End Try
                        Next
                    End If
                Next
            Next

            Dim impuestosNodeList As XmlNodeList = xmlDoc.GetElementsByTagName("cfdi:Impuestos")
            For Each impuestosNode As XmlNode In impuestosNodeList
                For Each impuestoNode In impuestosNode.ChildNodes
                    If Not impuestosNode.Attributes Is Nothing Then
                        For Each atributo As XmlAttribute In impuestoNode.Attributes
                            Try
                                If Array.IndexOf(sinDosDecimales, atributo.Name) < 0 Then
                                    atributo.InnerText = Convert.ToDecimal(atributo.Value).ToString("##0.00")
                                End If
                            Catch ex As Exception

                            End Try
                        Next
                    End If
                Next
            Next
            xmlDoc.Save(xmlMain)
        End If
        Dim readerConfig As New XmlReaderSettings()
        ' DTDs are allowed, and with XmlResolver set to Nothing no external entity or file is
        ' fetched while reading.
        readerConfig.ProhibitDtd = False
        readerConfig.XmlResolver = Nothing
        Dim xmlReader As XmlReader = XmlReader.Create(xmlMain, readerConfig)
        Dim writer As New XmlTextWriter(rutaCadenaOriginal, System.Text.Encoding.UTF8)
        If Comprobante.Version = "3.3" Then
            xslt.Load(xsltDirectory & "cadenaoriginal_3_3.xslt")
        End If
        xslt.Transform(xmlReader, writer)
        xmlReader.Close()
        writer.Close()
        ' The XmlTextWriter escapes the text the stylesheet emits ("&amp;", "&lt;", "&gt;").
        ' They are turned back here so the chain holds the literal characters.
        StringCadenaOriginal = (IO.File.ReadAllText(rutaCadenaOriginal, Encoding.UTF8)).Replace("&lt;", "<").Replace("&gt;", ">").Replace("&amp;", "&")
        Return StringCadenaOriginal
    End Function

    ''' <summary>
    ''' Builds the stamp's chain from the TimbreFiscalDigital element in the first Complemento,
    ''' matching attribute names case-insensitively. The result is also stored in
    ''' StringCadenaOriginal. It returns "Factura sin timbre fiscal" when there is no Complemento.
    ''' </summary>
    Public Function cadenaOriginalTimbre() As String
        Dim complementos As ComprobanteComplemento() = Comprobante.Complemento
        Dim i As Integer
        Dim z As Integer
        Dim versionTimbre = ""
        Dim uuidTimbre = ""
        Dim fechaTimbre = ""
        Dim rfcProvCertif = ""
        Dim leyendaTimbre = ""
        Dim selloCFD = ""
        Dim noCert = ""

        Dim node As System.Xml.XmlElement

        Dim m_return = ""
        If Not Me.Comprobante.Complemento Is Nothing Then
            ' m_return keeps whatever the last element in Any set. A non-stamp element after the
            ' stamp turns the result back into "Factura sin timbre fiscal".
            For i = 0 To Comprobante.Complemento(0).Any.Count - 1
                node = complementos(0).Any(i)
                If node.LocalName.ToString() <> "TimbreFiscalDigital" Then
                    m_return = "Factura sin timbre fiscal"
                ElseIf node.LocalName.ToString() = "TimbreFiscalDigital" Then
                    For z = 0 To node.Attributes.Count - 1
                        If node.Attributes(z).Name.ToLower() = "version" Then
                            versionTimbre = node.Attributes(z).Value
                        End If
                        If node.Attributes(z).Name.ToLower() = "uuid" Then
                            uuidTimbre = node.Attributes(z).Value
                        End If
                        If node.Attributes(z).Name.ToLower() = "fechatimbrado" Then
                            fechaTimbre = node.Attributes(z).Value
                        End If
                        If node.Attributes(z).Name.ToLower() = "rfcprovcertif" Then
                            rfcProvCertif = node.Attributes(z).Value
                        End If
                        If node.Attributes(z).Name.ToLower() = "leyenda" Then
                            leyendaTimbre = node.Attributes(z).Value
                        End If
                        If node.Attributes(z).Name.ToLower() = "sellocfd" Then
                            selloCFD = node.Attributes(z).Value
                        End If
                        If node.Attributes(z).Name.ToLower() = "nocertificadosat" Then
                            noCert = node.Attributes(z).Value
                        End If
                    Next
                    ' The Leyenda field is included only when present, so without it the chain
                    ' looks like ||version|uuid|fecha|rfc|sello|noCertificado||.
                    If String.IsNullOrEmpty(leyendaTimbre) Then
                        StringCadenaOriginal = String.Format("||{0}|{1}|{2}|{3}|{4}|{5}||", versionTimbre, uuidTimbre, fechaTimbre, rfcProvCertif, selloCFD, noCert)
                    Else
                        StringCadenaOriginal = String.Format("||{0}|{1}|{2}|{3}|{4}|{5}|{6}||", versionTimbre, uuidTimbre, fechaTimbre, rfcProvCertif, leyendaTimbre, selloCFD, noCert)
                    End If
                    m_return = StringCadenaOriginal
                End If
            Next
            Return m_return
        Else
            Return "Factura sin timbre fiscal"
        End If
    End Function

    ''' <summary>
    ''' Maps Nothing, "" and whitespace-only text to Nothing and returns any other text untrimmed,
    ''' so "  " becomes Nothing while " a " stays " a ".
    ''' </summary>
    Private Function Ad(sData As String) As String
        If sData = Nothing Then
            Return Nothing
        End If
        If sData.Trim().Length = 0 Then
            Return Nothing
        End If
        Return sData
    End Function
End Class
