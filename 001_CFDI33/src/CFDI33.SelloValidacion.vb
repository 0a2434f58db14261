Imports System.IO
Imports System.Net
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Xml
Imports System.Xml.Schema
Imports CFDI33.ConsultaSAT
Imports CFDI33.SAT
Imports CFDI33.SQLiteWeb
Imports CFDI33.net.solberix.poscloud1

Partial Public Class CFDI33


    ''' <summary>
    ''' Builds an HTML mail message from a sender and a recipient, with an optional alternate view
    ''' and up to two file attachments, and sends it over SMTP. It returns "Ok." on success and the
    ''' exception message on any failure, so callers must compare the result with "Ok.". The port
    ''' and useSSL arguments are ByRef but are only read here.
    ''' </summary>
    Public Function SendEmail(Server As String, userName As String, password As String, fromAddress As String, fromAddressName As String,
                          toAddress As String, toAddressName As String, Subject As String,
                          Body As String, Optional Attach As String = "", Optional alternate As String = "",
                          Optional Attach2 As String = "", Optional ByRef port As Int32 = 2527, Optional ByRef useSSL As Int32 = 0) As String
        Try
            Dim objeto_mail As New MailAddress(fromAddress, fromAddressName)
            Dim receptor As New MailAddress(toAddress, toAddressName)
            Dim correo As New System.Net.Mail.MailMessage(objeto_mail, receptor)

            correo.Subject = Subject
            correo.IsBodyHtml = True

            correo.Body = Body
            ' The (String, String) AlternateView constructor reads the HTML from a file, so
            ' alternate is a file path. A blank or whitespace-only value adds no view.
            If (alternate.Trim().Length > 0) Then
                Dim vistaAlterna As AlternateView = New AlternateView(alternate, "text/html")
                correo.AlternateViews.Add(vistaAlterna)
            End If
            ' Attachment(String) opens the named file. A missing file throws, and the Catch
            ' returns its message.
            If Attach.Trim.Length > 0 Then
                Dim Adjunto As System.Net.Mail.Attachment = New System.Net.Mail.Attachment(Attach)
                correo.Attachments.Add(Adjunto)
            End If
            If Attach2.Trim.Length > 0 Then
                Dim Adjunto As New System.Net.Mail.Attachment(Attach2)
                correo.Attachments.Add(Adjunto)
            End If

            Dim smtp_client As New System.Net.Mail.SmtpClient(Server)

            smtp_client.UseDefaultCredentials = False
            ' A non-blank userName sends explicit credentials. A blank one falls back to the
            ' process's default credentials, and password is then ignored.
            If userName.Trim().Length > 0 Then
                Dim basicAuthenticationInfo As New System.Net.NetworkCredential(userName, password)
                smtp_client.Credentials = basicAuthenticationInfo
            Else
                smtp_client.UseDefaultCredentials = True

            End If
            ' A port of zero or less keeps SmtpClient's own default port. When the caller omits
            ' the argument, 2527 is used.
            If port > 0 Then
                smtp_client.Port = port
            End If
            ' Any positive value turns on SSL. Zero or a negative value leaves it off.
            If useSSL > 0 Then
                smtp_client.EnableSsl = True
            End If
            smtp_client.Send(correo)
            smtp_client.Dispose()
            smtp_client = Nothing
            correo.Dispose()
            correo = Nothing
            Return "Ok."
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Checks a private key file and its password by trying to open the key. A Nothing key returns
    ''' "Password incorrecto", and an exception returns "Error: " plus the message with a trailing
    ''' space. Otherwise it returns "Ok.".
    ''' </summary>
    Public Function pruebaPassword(sArchivoLlavePrivada As String, sPassword As String) As String
        Try
            Dim clave As RSACryptoServiceProvider = open_RsaDerPemFile(sArchivoLlavePrivada, sPassword)
            If clave Is Nothing Then
                Return "Password incorrecto"
            End If
            Return "Ok."
        Catch ex As Exception
            Return String.Format("Error: {0} ", ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Produces the invoice seal. It signs the UTF-8 bytes of StringCadenaOriginal with the private
    ''' key, then stores the Base64 signature both in Comprobante.Sello and in StringSello.
    ''' </summary>
    Public Function generaSello() As String
        Try

            ' The cadena original is recomputed only when ArchivoCadenaOriginal is unset. Its
            ' return value is used only to detect an error; the text that gets signed is the
            ' StringCadenaOriginal field.
            If (ArchivoCadenaOriginal = Nothing) Then
                Dim tempCadenaOriginal As String = cadenaOriginal()
                ' Any return value that contains "Error", anywhere in the text, counts as a
                ' failure and is passed back unchanged.
                If tempCadenaOriginal.IndexOf("Error") >= 0 Then
                    Return tempCadenaOriginal
                End If
            End If
            ' When formatoADosDecimales is set, the Comprobante is reloaded from xmlMain before
            ' signing.
            If formatoADosDecimales Then
                restauraComprobante(xmlMain)
            End If

            ' The key file is reopened on every call. If it cannot be opened, SignData fails and
            ' the caller gets "Error al generar el sello: " plus the full exception text.
            Dim Key As RSACryptoServiceProvider = open_RsaDerPemFile(LlavePrivada, ClaveLlavePrivada)
            Dim signature As Byte() = Key.SignData(Encoding.UTF8.GetBytes(StringCadenaOriginal), digestMethod)
            Comprobante.Sello = ToBase64(signature)
            StringSello = Comprobante.Sello
            Return StringSello
        Catch ex As Exception
            Return ("Error al generar el sello: " & ex.ToString)
        End Try

    End Function
    ''' <summary>
    ''' Signs arbitrary text with the same key and digest as generaSello but leaves Comprobante
    ''' untouched. On failure it returns the raw exception text with no prefix, so a caller has to
    ''' tell a signature from an error by its content.
    ''' </summary>
    Public Function firmaAString(Cadena As String) As String
        Try
            Dim Key As RSACryptoServiceProvider = open_RsaDerPemFile(LlavePrivada, ClaveLlavePrivada)
            Dim signature As Byte() = Key.SignData(Encoding.UTF8.GetBytes(Cadena), digestMethod)
            Return ToBase64(signature)
        Catch ex As Exception
            Return ex.ToString
        End Try
    End Function
    ''' <summary>
    ''' Queries the CFDI status service for an invoice file. It reloads Comprobante from the file,
    ''' builds the query from the issuer RFC, the receiver RFC, the total and Me.UUID, and returns
    ''' the status code and state separated by a space. Nothing here is wrapped in Try, so load and
    ''' service errors reach the caller.
    ''' </summary>
    Public Function ConsultaSAT(xmlcfdi As String) As String
        Dim vDocXML As XmlDocument = New XmlDocument
        ' Load throws when the file is missing or is not well-formed XML, which stops the query
        ' before any service call.
        vDocXML.Load(xmlcfdi)
        Dim serv As New Global.CFDI33.ConsultaSAT.ConsultaCFDIService
        Dim expresionImpresa As String = ""
        Dim rfcE As String = ""
        Dim rfcR As String = ""

        Dim Tot As Decimal = 0

        restauraComprobante(xmlcfdi)
        rfcE = Comprobante.Emisor.Rfc
        rfcR = Comprobante.Receptor.Rfc
        Tot = Comprobante.Total

        ' The UUID comes from the instance, not from the loaded file. The total is a Decimal
        ' turned into text with the current culture's formatting.
        expresionImpresa = "?re=" & rfcE & "&rr=" & rfcR & "&tt=" & Tot & "&id=" & Me.UUID

        Return serv.Consulta(expresionImpresa).CodigoEstatus + " " + serv.Consulta(expresionImpresa).Estado
    End Function
    ''' <summary>
    ''' Validates an invoice file against the listed XSD schemas. It reloads Comprobante, removes
    ''' the Addenda, saves that copy and validates the copy, so addenda content never takes part in
    ''' schema checks. It returns "Ok." or the first error message. The copy is not deleted here.
    ''' </summary>
    Public Function validaXML(xmlcfdi As String) As String
        Dim resultado As String = restauraComprobante(xmlcfdi)
        If resultado <> "Ok." Then
            Return resultado
        End If
        Comprobante.Addenda = Nothing
        ' The Text comparison matches ".xml" in any case. For example, "F1.XML" becomes
        ' "F1-sinaddenda.xml", and every occurrence in the path is replaced.
        Dim archivoSinAddenda As String = Replace(xmlcfdi, ".xml", "-sinaddenda.xml", Compare:=CompareMethod.Text)
        salvaComprobante(archivoSinAddenda)

        Dim document As XmlDocument = New XmlDocument()
        document.Load(archivoSinAddenda)


        Try
            Dim settings As XmlReaderSettings = New XmlReaderSettings()
            Dim sc As XmlSchemaSet = New XmlSchemaSet
            ' XmlSchemaSet.Add with a URL fetches and compiles each schema when it is added. An
            ' unreachable schema throws and ends up as the returned message.
            sc.Add("http://www.sat.gob.mx/cfd/3", "http://www.sat.gob.mx/cfd/3/cfdv33.xsd")
            sc.Add("http://www.sat.gob.mx/TimbreFiscalDigital", "http://www.sat.gob.mx/TimbreFiscalDigital/TimbreFiscalDigital.xsd")
            sc.Add("http://www.sat.gob.mx/implocal", "http://www.sat.gob.mx/cfd/implocal/implocal.xsd")
            sc.Add("http://www.sat.gob.mx/nomina", "http://www.sat.gob.mx/sitio_internet/cfd/nomina/nomina11.xsd")
            sc.Add("http://www.sat.gob.mx/iedu", "http://www.sat.gob.mx/cfd/iedu/iedu.xsd")
            sc.Add("http://www.sat.gob.mx/ventavehiculos", "http://www.sat.gob.mx/cfd/ventavehiculos/ventavehiculos.xsd")
            sc.Add("http://www.sat.gob.mx/terceros", "http://www.sat.gob.mx/sitio_internet/cfd/terceros/terceros11.xsd")
            sc.Add("http://www.sat.gob.mx/notariospublicos", "http://www.sat.gob.mx/sitio_internet/cfd/notariospublicos/notariospublicos.xsd")
            sc.Add("http://www.sat.gob.mx/donat", "http://www.sat.gob.mx/sitio_internet/cfd/donat/donat.xsd")
            sc.Add("http://www.sat.gob.mx/leyendasFiscales", "http://www.sat.gob.mx/sitio_internet/cfd/leyendasFiscales/leyendasFisc.xsd")
            sc.Add("http://www.sat.gob.mx/pfic", "http://www.sat.gob.mx/sitio_internet/cfd/pfic/pfic.xsd")
            sc.Add("http://www.sat.gob.mx/aerolineas", "http://www.sat.gob.mx/sitio_internet/cfd/aerolineas/aerolineas.xsd")
            sc.Add("http://www.sat.gob.mx/ecc", "http://www.sat.gob.mx/sitio_internet/cfd/ecc/ecc.xsd")
            sc.Add("http://www.sat.gob.mx/divisas", "http://www.sat.gob.mx/sitio_internet/cfd/divisas/Divisas.xsd")
            sc.Add("http://www.sat.gob.mx/TuristaPasajeroExtranjero", "http://www.sat.gob.mx/sitio_internet/cfd/TuristaPasajeroExtranjero/TuristaPasajeroExtranjero.xsd")
            sc.Add("http://www.sat.gob.mx/spei", "http://www.sat.gob.mx/sitio_internet/cfd/spei/spei.xsd")
            sc.Add("http://www.sat.gob.mx/detallista", "http://www.sat.gob.mx/sitio_internet/cfd/detallista/detallista.xsd")
            sc.Add("http://www.sat.gob.mx/registrofiscal", "http://www.sat.gob.mx/sitio_internet/cfd/cfdiregistrofiscal/cfdiregistrofiscal.xsd")
            sc.Add("http://www.sat.gob.mx/pagoenespecie", "http://www.sat.gob.mx/sitio_internet/cfd/pagoenespecie/pagoenespecie.xsd")
            sc.Add("http://www.sat.gob.mx/valesdedespensa", "http://www.sat.gob.mx/sitio_internet/cfd/valesdedespensa/valesdedespensa.xsd")
            sc.Add("http://www.sat.gob.mx/consumodecombustibles", "http://www.sat.gob.mx/sitio_internet/cfd/consumodecombustibles/consumodecombustibles.xsd")
            sc.Add("http://www.sat.gob.mx/vehiculousado", "http://www.sat.gob.mx/sitio_internet/cfd/vehiculousado/vehiculousado.xsd")
            settings.Schemas = sc
            settings.ValidationType = ValidationType.Schema
            ' Reading the whole document is what drives validation. With no handler attached, the
            ' first schema error is raised as an XmlSchemaException and its message is returned.
            Dim reader As XmlReader = XmlReader.Create(New StringReader(document.OuterXml), settings)
            While (reader.Read())
            End While
            Return "Ok."

        Catch ex As XmlSchemaException
            Return ex.Message
        Catch ex As Exception
            Return ex.Message
        End Try

    End Function
    ''' <summary>
    ''' Performs a full check of a stamped invoice: schema validation of the copy without the
    ''' addenda, presence of a UUID in the complement, and verification of the seal against the
    ''' certificate embedded in the invoice. Every exit path deletes the temporary -sinaddenda copy.
    ''' On success it returns "Ok. El documento es correcto".
    ''' </summary>
    Public Function validaCFDI(xmlcfdi As String) As String
        Dim resultado As String = restauraComprobante(xmlcfdi)
        If resultado <> "Ok." Then
            Return resultado
        End If
        Comprobante.Addenda = Nothing
        Dim archivoSinAddenda As String = Replace(xmlcfdi, ".xml", "-sinaddenda.xml", Compare:=CompareMethod.Text)
        salvaComprobante(archivoSinAddenda)

        Dim sr As XmlReaderSettings = New XmlReaderSettings()
        sr.ProhibitDtd = False
        sr.ValidationType = ValidationType.Schema

        Dim reader As XmlTextReader = New XmlTextReader(archivoSinAddenda)
        ' XmlValidatingReader reports problems through validationCallBack instead of throwing, so
        ' all schema messages are gathered into one returned text.
        Dim validatingReader As XmlValidatingReader = New XmlValidatingReader(reader)
        AddHandler validatingReader.ValidationEventHandler, New ValidationEventHandler(AddressOf Me.validationCallBack)

        ' erroresDeValidacion is shared instance state, so it is cleared before each run.
        ' Otherwise messages from an earlier call would leak into this one.
        erroresDeValidacion = ""
        While (validatingReader.Read())
        End While

        validatingReader.Close()
        If erroresDeValidacion.Trim().Length > 0 Then
            If File.Exists(archivoSinAddenda) Then
                File.Delete(archivoSinAddenda)
            End If
            Return erroresDeValidacion
        End If

        If Comprobante.Complemento Is Nothing Then
            If File.Exists(archivoSinAddenda) Then
                File.Delete(archivoSinAddenda)
            End If
            Return "El CFDI no cuenta con timbre fiscal"
        End If
        Dim uuid As String = ""

        Dim timbre As XmlElement
        If Not (Comprobante.Complemento Is Nothing) Then
            ' Only the first Complemento is scanned. Every element in it is checked for an
            ' attribute named uuid in any case, and the last match wins.
            For nodo As Integer = 0 To Comprobante.Complemento(0).Any.Count - 1
                timbre = Comprobante.Complemento(0).Any(nodo)
                For ContAtt As Integer = 0 To timbre.Attributes.Count - 1
                    If timbre.Attributes(ContAtt).Name.ToLower() = "uuid" Then
                        uuid = timbre.Attributes(ContAtt).Value
                    End If
                Next
            Next
        End If
        If uuid.Trim().Length = 0 Then
            If File.Exists(archivoSinAddenda) Then
                File.Delete(archivoSinAddenda)
            End If
            Return "El CFDI no cuenta con timbre fiscal"
        End If


        ' The seal is checked against the certificate the invoice carries.
        llavePublica.leerDeBase64(Comprobante.Certificado)
        ' verificaFirma recomputes the cadena original from the Comprobante currently loaded,
        ' which has the Addenda removed.
        If verificaFirma() = False Then
            If File.Exists(archivoSinAddenda) Then
                ' Only on this path is the delete wrapped in Try, so a locked file cannot hide the
                ' invalid-seal result.
                Try
                    File.Delete(archivoSinAddenda)
                Catch ex As Exception
                End Try

            End If
            Return "La firma digital del comprobante (sello) no es valido"
        End If

        If File.Exists(archivoSinAddenda) Then
            File.Delete(archivoSinAddenda)
        End If
        Return "Ok. El documento es correcto"
    End Function
    ''' <summary>
    ''' Appends each validation message followed by CRLF. Severity is not checked, so warnings are
    ''' collected alongside errors.
    ''' </summary>
    Private Sub validationCallBack(ByVal sender As Object,
        ByVal e As System.Xml.Schema.ValidationEventArgs)
        erroresDeValidacion = erroresDeValidacion + e.Message + vbCrLf
    End Sub
    ''' <summary>
    ''' Verifies Comprobante.Sello, decoded from Base64, over the UTF-8 bytes of a freshly computed
    ''' cadena original, using the public key in llavePublica's certificate and digestMethod. Any
    ''' exception returns False, including a missing certificate, a non-RSA key or bad Base64, so a
    ''' failure looks the same as an invalid seal.
    ''' </summary>
    Public Function verificaFirma() As Boolean
        Try
            Dim pRSA As New RSACryptoServiceProvider
            pRSA = llavePublica.x509.PublicKey.Key
            Return pRSA.VerifyData(Encoding.UTF8.GetBytes(cadenaOriginal()), digestMethod,
                               FromBase64(Comprobante.Sello))
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Downloads a file by concatenating DirectorioRemoto and NombreArchivo, so the directory must
    ''' end with "/" (for example "dir/" plus "a.xml"). The file is saved to RutaArchivo, which is a
    ''' full local file name. The result is "Ok." or the full exception text.
    ''' </summary>
    Public Function DescargarArchivoFTP(DirectorioRemoto As String, RutaArchivo As String, NombreArchivo As String, Optional userName As String = "anonymous", Optional password As String = "") As String
        Dim LocalPath As String = RutaArchivo
        Dim fileName As String = NombreArchivo
        Dim DirRemoto As String = DirectorioRemoto
        Dim RemotePath As String = DirRemoto + fileName
        Try
            ' This overload does not overwrite an existing local file, so an existing target
            ' produces an error result.
            My.Computer.Network.DownloadFile(RemotePath, RutaArchivo, userName, password)
            DescargarArchivoFTP = "Ok."
        Catch ex As Exception
            DescargarArchivoFTP = ex.ToString
        End Try
        Return DescargarArchivoFTP


    End Function
    ''' <summary>
    ''' Checks an RSA signature over signedData using the supplied public parameters and SHA-1. The
    ''' value returned is the result of VerifyHash on the SHA-1 digest computed here.
    ''' </summary>
    Private Function VerifyHash(ByVal rsaParams As RSAParameters,
                                ByVal signedData() As Byte,
                                ByVal signature() As Byte) As Boolean
        Using rsa As New RSACryptoServiceProvider
            Dim sha As SHA1Managed = New SHA1Managed
            Dim hashedData() As Byte

            rsa.ImportParameters(rsaParams)
            VerifyHash = rsa.VerifyData(signedData,
                                        CryptoConfig.MapNameToOID("SHA1"),
                                        signature)

            hashedData = sha.ComputeHash(signedData)
            Return rsa.VerifyHash(hashedData, CryptoConfig.MapNameToOID("SHA1"), signature)

        End Using
    End Function
    ''' <summary>
    ''' Forwards a named report variable to the report object formato.
    ''' </summary>
    Public Sub AddVariable(ByVal nombreDeVariable As String, ByVal Value As String)
        formato.AddVariable(nombreDeVariable, Value)
    End Sub
    ''' <summary>
    ''' Renders the invoice into a PDF through the report template, or opens the template designer.
    ''' A template given as text in mrtAsString takes precedence over a file. The invoice is loaded
    ''' as "DatosFactura", optional extra XML as "DatosAdicionales", and computed variables are
    ''' added. On export, the PDF is written beside xmlMain with a .PDF extension. It returns "Ok."
    ''' or an error text.
    ''' </summary>
    Public Function xml2pdf(Optional ByVal ArchivoFormato As String = "", Optional Design As Boolean = False, Optional xmlFile As String = "") As String
        ' When sinPDF is set, nothing is rendered and success is reported immediately.
        If sinPDF = True Then
            Return "Ok."
        End If

        Try
            ' ArchivoFormato is stored in formatoMRT before the load, so it applies to this call
            ' and stays in effect for later calls.
            If Not String.IsNullOrEmpty(ArchivoFormato) Then
                formatoMRT = ArchivoFormato
            End If
            If String.IsNullOrEmpty(mrtAsString) Then
                If formatoMRT <> Nothing Then
                    formato.LoadReport(formatoMRT.Trim)
                Else
                    formato.LoadReport(MainDirectory & "comprobanteCFDI.mrt")
                End If
            Else
                formato.reportFromString(mrtAsString)
            End If

            If Not String.IsNullOrEmpty(ArchivoFormato) Then
                formatoMRT = ArchivoFormato
            End If

            ' With no xmlFile, Comprobante is reloaded from xmlMain. When xmlFile is given,
            ' Comprobante is not reloaded, so the variables below come from whatever invoice is
            ' currently loaded.
            If (xmlFile.Trim.Length = 0) Then
                Dim backxmlMain As String = xmlMain
                restauraComprobante(xmlMain)
                ' For ingreso or egreso invoices without Impuestos, a copy with an empty Impuestos
                ' node (retained total 0) is written to xmlTemp.xml and used as the data. The
                ' original is then reloaded so later steps see the invoice as it was.
                If Comprobante.TipoDeComprobante = c_TipoDeComprobante.I Or Comprobante.TipoDeComprobante = c_TipoDeComprobante.E Then
                    If Comprobante.Impuestos Is Nothing Then
                        Comprobante.Impuestos = New ComprobanteImpuestos
                        Comprobante.Impuestos.TotalImpuestosRetenidosSpecified = True
                        Comprobante.Impuestos.TotalImpuestosRetenidos = 0
                        salvaComprobante(DirectorioDeTrabajo & "xmlTemp.xml")
                        formato.LoadDataFromXML(DirectorioDeTrabajo & "xmlTemp.xml", "DatosFactura")
                        restauraComprobante(backxmlMain)
                    Else
                        formato.LoadDataFromXML(xmlMain, "DatosFactura")
                    End If
                Else
                    formato.LoadDataFromXML(xmlMain, "DatosFactura")
                End If
            Else
                formato.LoadDataFromXML(xmlFile, "DatosFactura")
            End If


            If m_adicionales Is Nothing Then
                m_adicionales = ""
            End If

            ' The extra data is plain XML text, saved as UTF-8 to temp.xml in MainDirectory before
            ' the report loads it.
            If m_adicionales.Trim.Length > 0 Then
                SaveAsUTF8(MainDirectory & "temp.xml", m_adicionales)
                formato.LoadDataFromXML(MainDirectory & "temp.xml", "DatosAdicionales")
            End If
            Dim moneda As String = ""
            Dim abreviatura As String = ""
            ' Only MXN and USD get a currency name and abbreviation. Any other currency sends
            ' blanks to PonLetra.
            If Not String.IsNullOrEmpty(Me.Comprobante.Moneda) Then

                If Comprobante.Moneda = c_Moneda.MXN Then
                    moneda = "PESOS"
                    abreviatura = "MXN"
                End If
                If Comprobante.Moneda = c_Moneda.USD Then
                    moneda = "DOLARES"
                    abreviatura = "USD"
                End If

            End If

            Me.formato.AddVariable("EmisorRFC", Comprobante.Emisor.Rfc)
            Me.formato.AddVariable("EmisorNombre", Comprobante.Emisor.Nombre)
            ' Enum names that carry an "Item" prefix lose it. For example, Item601 is shown as
            ' "601".
            Me.formato.AddVariable("EmisorRegimen", Comprobante.Emisor.RegimenFiscal.ToString().Replace("Item", ""))
            Me.formato.AddVariable("ReceptorRFC", Comprobante.Receptor.Rfc)
            Me.formato.AddVariable("ReceptorNombre", Comprobante.Receptor.Nombre)
            Me.formato.AddVariable("ReceptorUso", Comprobante.Receptor.UsoCFDI.ToString())

            ' The due date is the invoice date and the balance is the full total, because no
            ' separate values are computed here.
            Dim Vencimiento As Date = Comprobante.Fecha
            Dim Saldo As Double = Comprobante.Total
            Dim observaciones As String = ""
            Dim Pedido As Long = 0
            Me.formato.AddVariable("totalConLetra", PonLetra(Convert.ToDouble(Comprobante.Total), abreviatura, True, moneda))
            Me.formato.AddVariable("CadenaOriginal", Me.cadenaOriginal())
            Me.formato.AddVariable("CadenaOriginalTimbre", Me.cadenaOriginalTimbre())
            Me.formato.AddVariable("ObservacionesFactura", observaciones)
            Me.formato.AddVariable("Vencimiento", Vencimiento.ToString("yyyy-MM-dd HH:mm:ss"))
            Me.formato.AddVariable("Saldo", Saldo.ToString())


            ' Either the Design argument or the m_designe field chooses the designer. Mail is sent
            ' only after a successful export, and only when enviarCorreo is set.
            If Not (Design) And Not m_designe Then
                Dim result As String = Me.formato.ExportToPDF(Path.ChangeExtension(xmlMain, ".PDF"))
                If result <> "Ok." Then
                    Return result
                Else
                    If (enviarCorreo = True) Then
                        Me.procesaCFDI(xmlMain, Path.ChangeExtension(xmlMain, ".PDF"))
                    End If
                End If
            Else
                Dim result As String = formato.DesignReport()
                If result <> "Ok." Then
                    Return result
                End If
            End If
            Return "Ok."
        Catch ex As Exception
            ' The reported line comes from the exception's top stack frame, and it is 0 when no
            ' debug symbols are available.
            Dim st As StackTrace = New StackTrace(True)
            st = New StackTrace(ex, True)
            Return "Line: " + st.GetFrame(0).GetFileLineNumber().ToString + " " + ex.ToString()
        End Try

    End Function
    ''' <summary>
    ''' Sets the flag that xml2pdf reads to decide whether to send the exported PDF by mail.
    ''' </summary>
    Public Sub enviarPorCorreo(enviar As Boolean)
        enviarCorreo = enviar
    End Sub
    ''' <summary>
    ''' Registers the invoice and mails it with the two given file paths attached. It reloads
    ''' Comprobante from the ComprobanteXML text, reads the UUID and stores the invoice for both
    ''' parties through importaFacturas, stopping silently if that fails. It then mails Me.correo
    ''' and the addresses in the issuer's remote configuracion table.
    ''' </summary>
    Public Sub procesaCFDI(Attach1 As String, Attach2 As String)
        Dim sqliteFacturas As New SQLiteWeb.SQLiteWeb
        Dim UUID As String = ""

        restauraString(ComprobanteXML)
        Dim timbre As XmlElement
        If Not (Comprobante.Complemento Is Nothing) Then
            For nodo As Integer = 0 To Comprobante.Complemento(0).Any.Length - 1
                timbre = Comprobante.Complemento(0).Any(nodo)
                For ContAtt As Integer = 0 To timbre.Attributes.Count - 1
                    If timbre.Attributes(ContAtt).Name.ToLower() = "uuid" Then
                        UUID = timbre.Attributes(ContAtt).Value
                    End If
                Next
            Next
        Else
            UUID = ""
        End If


        Dim Vencimiento As Date
        Dim Saldo As Double
        Dim observaciones As String
        Dim Pedido As Long
        Vencimiento = Comprobante.Fecha
        Saldo = Comprobante.Total
        observaciones = ""
        Pedido = 0
        If Vencimiento < Comprobante.Fecha Then
            Vencimiento = Comprobante.Fecha
        End If
        Dim res As String = importaFacturas(Saldo, observaciones, Vencimiento, sqliteFacturas)
        If res <> "Ok." Then
            Exit Sub
        End If

        Dim mensaje As String

        mensaje = ""
        ' The placeholders are {0} a newline, {1} the UUID, {2} the issuer RFC with "&" written as
        ' "0-0" so it fits in the link's query string, {3} the issuer name, {4} the series, {5}
        ' the folio and {6} the date.
        mensaje = mensaje & String.Format("<h2>Emisor: {3}</h2></br><h2>Serie: {4}</h2></br><h2>Folio: {5}</h2></br><h2>Fecha: {6}</h2></br></br><h3>Sus documentos están Anexos a este correo<h3></br><a href='https://facturas.example/detallefactura.aspx?uuid={1}&rfc={2}'>Para descargar su factura de un clic Aquí</a> </br>{0}{0} Si desea recuperar sus documentos o ver sus estadisticas de compra puede recurrir al siguiente enlace </br> https://portal.example, {0} </br>Si es la primera vez que accesa su usuario y password son su RFC</h3>", vbNewLine, UUID, Comprobante.Emisor.Rfc.Replace("&", "0-0"), Comprobante.Emisor.Nombre, Comprobante.Serie, Comprobante.Folio, Comprobante.Fecha)
        Dim Adjunto As String = ""

        If Me.correo.Trim.Length > 0 Then
            Me.mensajeCorreo(Me.Comprobante.Emisor.Nombre, Me.correo, "Factura electrónica: " + Me.Comprobante.Emisor.Nombre, mensaje, Attach1, Attach2)
        End If

        Dim sqlSucursales As New SQLiteWeb.SQLiteWeb
        Dim poscloud As New net.solberix.poscloud1.serverService
        ' The issuer's database server is looked up by the trimmed, upper-cased RFC, and the same
        ' key identifies the database in each call that follows.
        sqlSucursales.Url = poscloud.servidor(Me.Comprobante.Emisor.Rfc.Trim.ToUpper)
        Dim sResult As SQLiteResult = sqlSucursales.SelectSQL(Me.Comprobante.Emisor.Rfc.Trim.ToUpper, "usuario_sqlite", "<SQLITE_PASSWORD>", "SELECT * FROM configuracion")
        ' A failed select is taken to mean the table is missing. The table is created, then
        ' queried again.
        If Not sResult.IsOk Then
            sResult = sqlSucursales.ExecSQL(Me.Comprobante.Emisor.Rfc.Trim.ToUpper, "usuario_sqlite", "<SQLITE_PASSWORD>", "CREATE TABLE IF NOT EXISTS configuracion (ID INTEGER PRIMARY KEY ASC,  rfc TEXT, nombre TEXT, calle TEXT, colonia TEXT, municipio TEXT, ciudad TEXT, codigopostal TEXT, pais TEXT, telefono TEXT, correo TEXT, correos TEXT, recibircopia NUMERIC, definircorreofacturas)")
        End If
        sResult = sqlSucursales.SelectSQL(Me.Comprobante.Emisor.Rfc.Trim.ToUpper, "usuario_sqlite", "<SQLITE_PASSWORD>", "SELECT * FROM configuracion")
        If sResult.IsOk Then
            ' An empty configuration is filled from the correo and correos columns of the SQL
            ' Server registros row for this RFC, with quotes doubled to keep the literal intact.
            ' The table is then read again.
            If sResult.Table.Rows.Count = 0 Then
                Dim Wdatos As DataTable = CreaDataTable(String.Format("SELECT correo, correos  FROM registros WHERE rfc = '{0}'", Me.Comprobante.Emisor.Rfc.Replace("'", "''")), My.MySettings.Default.CFDI33_ZaldaTra_registros)
                If Wdatos.Rows.Count > 0 Then
                    Dim build As New SQLiteBuilder
                    build.CreateInsert("configuracion")
                    build.AddField("correo", Wdatos.Rows(0).Item("correo").ToString)
                    build.AddField("correos", Wdatos.Rows(0).Item("correos").ToString)
                    build.CreateQuery()
                    sqlSucursales.ExecSQL(Me.Comprobante.Emisor.Rfc.Trim.ToUpper, "usuario_sqlite", "<SQLITE_PASSWORD>", build.SQL)
                    sResult = sqlSucursales.SelectSQL(Me.Comprobante.Emisor.Rfc.Trim.ToUpper, "usuario_sqlite", "<SQLITE_PASSWORD>", "SELECT * FROM configuracion")
                End If
            End If
        End If

        ' Without a configuration row, no further mail is sent.
        If Not (sResult.IsOk) OrElse sResult.Table.Rows.Count = 0 Then
            Exit Sub

        End If
        Dim WRow As DataRow = sResult.Table.Rows(0)

        If WRow.Item("correo").ToString.Trim.Length > 0 Then
            Me.mensajeCorreo(Me.Comprobante.Emisor.Nombre, WRow.Item("correo").ToString, "Factura electrónica: " + Me.Comprobante.Emisor.Nombre, mensaje, Attach1, Attach2)
        End If

        If WRow.Item("correos").ToString.Trim.Length > 0 Then
            ' correos is a comma-separated list, and each entry is trimmed and mailed separately.
            ' For example, "uno, dos" produces two sends.
            Dim cCorreos As String() = WRow.Item("correos").ToString.Trim.Split(","c)
            For nRow As Integer = 0 To cCorreos.Length - 1
                Me.mensajeCorreo(Me.Comprobante.Emisor.Nombre, cCorreos(nRow).ToString.Trim, "Factura electrónica: " + Me.Comprobante.Emisor.Nombre, mensaje, Attach1, Attach2)
            Next
        End If

    End Sub
    ''' <summary>
    ''' Runs a query on SQL Server and returns the first result table. The adapter opens and closes
    ''' the connection itself, and a statement that returns no result set makes Tables(0) throw.
    ''' </summary>
    Public Function CreaDataTable(ByVal sSQL As String, ByVal strConn As String) As DataTable
        Dim dataAdapter As New SqlClient.SqlDataAdapter(sSQL, strConn)
        Dim objTable As New DataSet
        dataAdapter.Fill(objTable)
        Return objTable.Tables(0)
    End Function
    ''' <summary>
    ''' Inserts the current invoice twice: once into the issuer's database and once into the
    ''' receiver's database, each found by server lookup on the RFC. It stops at the first failure
    ''' with "Error: " plus LastError, so an issuer row that is already inserted stays when the
    ''' receiver insert fails.
    ''' </summary>
    Public Function importaFacturas(saldo As Decimal, observaciones As String, vencimiento As Date, sqliteFacturas As SQLiteWeb.SQLiteWeb) As String
        Dim Pedido As Long
        Pedido = 0
        Dim SQLAdm As New SQLiteWeb.SQLiteWeb
        Dim poscloud As New net.solberix.poscloud1.serverService
        Dim UUID As String = ""


        SQLAdm.Url = poscloud.servidor(Comprobante.Emisor.Rfc)
        Dim fact As SQLiteResult = insertaFactura(Comprobante.Emisor.Rfc, SQLAdm, saldo, observaciones, vencimiento)
        If Not fact.IsOk Then Return "Error: " & fact.LastError
        SQLAdm.Url = poscloud.servidor(Comprobante.Receptor.Rfc.Trim())
        Dim fact1 As SQLiteResult = insertaFactura(Comprobante.Receptor.Rfc.Trim(), SQLAdm, saldo, observaciones, vencimiento)
        If Not fact1.IsOk Then Return "Error: " & fact1.LastError
        Return "Ok."
    End Function

End Class
