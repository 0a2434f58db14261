Imports System.Xml.Serialization
Imports System.IO
Partial Public Class CFDI33

    ''' <summary>
    ''' Replaces any addenda already on Comprobante with a new ComprobanteAddenda holding the parsed
    ''' XML. It returns "Ok." when there is nothing to insert, or when the insert succeeds. A parse
    ''' failure returns the exception message, and Comprobante is then left untouched.
    ''' </summary>
    Public Function InsertAddenda() As String
        Dim xmlDoc As New Xml.XmlDocument
        ' A missing or blank m_Addenda counts as success, so callers can run this step whether or
        ' not an addenda was set.
        If m_Addenda Is Nothing Then Return "Ok."
        If m_Addenda.Trim.Length = 0 Then Return "Ok."

        Try
            xmlDoc.LoadXml(m_Addenda)
            Me.Comprobante.Addenda = New ComprobanteAddenda
            If Me.Comprobante.Addenda.Any Is Nothing Then
                ' With no array yet, ReDim creates one slot at index 0.
                ReDim Preserve Me.Comprobante.Addenda.Any(0)
            Else
                ' ReDim Preserve to the current Length adds one slot and keeps the existing nodes.
                ' For example, 2 nodes become 3, and the new slot is index 2.
                ReDim Preserve Me.Comprobante.Addenda.Any(Me.Comprobante.Addenda.Any.Length)
            End If


            ' The document element, which is the root of the addenda text, goes into the last
            ' slot. The serializer writes it verbatim inside the Addenda node.
            Me.Comprobante.Addenda.Any(Me.Comprobante.Addenda.Any.Length - 1) = xmlDoc.DocumentElement
            Return "Ok."
        Catch ex As Exception
            Return ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Compiles the given Visual Basic source in memory, then creates the class named in
    ''' CreateInstance. It hands this CFDI33 instance to that class and runs its Main. It returns
    ''' "Ok." on success, the compiler messages if compilation fails, or the exception text if
    ''' running fails.
    ''' </summary>
    Public Function CompilaCodigo(ByVal Codigo As String) As String

        Dim Params As New System.CodeDom.Compiler.CompilerParameters
        ' The array has two elements, and only index 0 is filled with the source.
        Dim v_Source(1) As String

        v_Source(0) = Codigo
        ' Only the assemblies listed below are referenced. Source that uses any other library
        ' fails to compile.
        Dim provider = System.CodeDom.Compiler.CodeDomProvider.CreateProvider("VisualBasic")

        'construyendo los parametros
        With Params
            .GenerateExecutable = False
            .GenerateInMemory = True
            .TreatWarningsAsErrors = False
            .ReferencedAssemblies.Add("System.dll")
            .ReferencedAssemblies.Add("System.Windows.Forms.dll")
            .ReferencedAssemblies.Add("System.Xml.dll")
            .ReferencedAssemblies.Add("System.Drawing.dll")
            .ReferencedAssemblies.Add("System.Data.dll")
        End With

        'Compilando
        Dim Results As System.CodeDom.Compiler.CompilerResults = provider.CompileAssemblyFromSource(Params, v_Source)
        ' Once HasErrors is true, every entry in Errors is listed, each with its line and column,
        ' one per line.
        If Results.Errors.HasErrors Then
            Dim Mistakes As String = ""
            For Each er As System.CodeDom.Compiler.CompilerError In Results.Errors
                Mistakes += $"Línea:{er.Line} Columna:{er.Column} -->{er.ErrorText}{vbNewLine}"
            Next
            Return Mistakes
        End If

        'Va a llamar a la funcion principal de la clase compilada:
        Dim myapp As Object = Nothing, him As Object = Nothing

        ' MainCfdi and Main are reached through late binding on an Object. If the compiled code
        ' lacks either member, or CreateInstance finds no such class, the call throws and the
        ' message is returned.
        Try
            Dim ensamblado = Results.CompiledAssembly
            'obteniendo la clase del ensamblado compilado
            myapp = ensamblado.CreateInstance("ZaldaTra")

            '---------------
            '> Passar la instancia de la clase:
            myapp.MainCfdi = Me
            myapp.Main()
            myapp = Nothing
            Return "Ok."
        Catch ex As Exception
            ' When the exception wraps an inner one, the inner message is appended so the cause is
            ' shown.
            If ex.InnerException Is Nothing Then
                Return ex.Message
            Else
                Return $"{ex.Message} {ex.InnerException.Message}"
            End If

        End Try

    End Function


    ''' <summary>
    ''' The proxy keeps its built-in URL and default timeout. UrlWebService and the 300000 ms
    ''' setting used by the methods below do not apply here.
    ''' </summary>
    Public Function cancelaCFDI2(rfc As String, uuid As String, selloPassword As String) As net.azurewebsites.cydaro.resultCancel
        Dim WSproxy As net.azurewebsites.cydaro.ZaldaTra = New net.azurewebsites.cydaro.ZaldaTra()
        Return WSproxy.cancelaCFDI(rfc, uuid, selloPassword)
    End Function


    ''' <summary>
    ''' Sends the CFDI XML together with the raw bytes of the certificate file and private key file,
    ''' plus the key password, and returns the service reply.
    ''' </summary>
    Public Function cancelaCFDI(ByVal cfdiXML As String, ByVal test As Boolean) As String
        Dim WSproxy As New ZaldaTraTimbrado.ZaldaTra()
        ' A blank UrlWebService keeps the proxy's built-in URL.
        If UrlWebService.Trim.Length > 0 Then
            WSproxy.Url = Me.UrlWebService
        End If
        ' The timeout is in milliseconds, so 300000 is five minutes.
        WSproxy.Timeout = 300000
        ' If either file path is missing, ReadAllBytes throws to the caller before any request is
        ' sent.
        Dim bytesCer As Byte() = System.IO.File.ReadAllBytes(Certificado)
        Dim bytesPrivateKey As Byte() = System.IO.File.ReadAllBytes(LlavePrivada)
        Return WSproxy.cancelaFacturaRFacil(cfdiXML, bytesCer, bytesPrivateKey, ClaveLlavePrivada)

    End Function
    Public Function ConsultaEstadoCancelacion(ByVal cfdiXML As String, ByVal Id As String) As String
        Dim WSproxy As New ZaldaTraTimbrado.ZaldaTra()
        If UrlWebService.Trim.Length > 0 Then
            WSproxy.Url = Me.UrlWebService
        End If
        WSproxy.Timeout = 300000
        ' The reply is taken as Object and converted to String on return.
        Dim objeto As Object = WSproxy.ConsultaEstadoCancelacion(cfdiXML, Id)
        Return objeto
    End Function
    Public Function ConsAutPendientes(ByVal RFC As String) As String
        Dim WSproxy As New ZaldaTraTimbrado.ZaldaTra
        If UrlWebService.Trim.Length > 0 Then
            WSproxy.Url = Me.UrlWebService
        End If
        WSproxy.Timeout = 300000
        Return WSproxy.ConsAutPendientes(RFC)
    End Function
    Public Function AutorizaCancelacion(ByVal RFC As String, ByVal UUID As String, ByVal Respuesta As String) As String
        Dim WSproxy As New ZaldaTraTimbrado.ZaldaTra
        If UrlWebService.Trim.Length > 0 Then
            WSproxy.Url = Me.UrlWebService
        End If
        WSproxy.Timeout = 300000
        Return WSproxy.AutorizaCancelacion(RFC, UUID, Respuesta)
    End Function
    Public Function fileToBytes(ByVal fileName As String) As Byte()

        Return System.IO.File.ReadAllBytes(fileName)
    End Function

    ''' <summary>
    ''' Builds a cancellation request for one UUID and writes it to disk. It reloads the file as
    ''' XML, signs it with the private key and certificate, saves it, and reads it back so the
    ''' object sent carries the signature. It then sends the request, stores the acknowledgement
    ''' beside it, and returns the status code.
    ''' </summary>
    Public Function cancelaCFDISat(rfcEmisor As String, fecha As DateTime, folio As String) As String
        Dim CancelaServicePoint As New satCancelaFactura.CancelaCFDService
        Dim Cancelaobj As New satCancelaFactura.Cancelacion
        Dim folios As New satCancelaFactura.CancelacionFolios
        Dim strAcuse As String = ""
        '--Variables para firmado
        Dim _doc As New Xml.XmlDocument
        Dim _cert As New ZaldaTraTimbrado.ZaldaTra
        Dim _cer As New Xml.XmlDocument

        Dim _rsa As System.Security.Cryptography.RSACryptoServiceProvider
        '--------------

        folios.UUID = folio
        Cancelaobj.RfcEmisor = rfcEmisor
        Cancelaobj.Fecha = fecha
        Cancelaobj.Folios = New satCancelaFactura.CancelacionFolios() {folios}
        ' The file name is the working directory joined directly with the folio. For example,
        ' directory "C:\t\" and folio "ABC" give "C:\t\ABCcancel.xml", so DirectorioDeTrabajo must
        ' end with a separator.
        saveCancelObject(DirectorioDeTrabajo & folio & "cancel.xml", Cancelaobj)
        _doc.Load(DirectorioDeTrabajo & folio & "cancel.xml")
        ' The RSA key comes from the private key file, opened with its password.
        _rsa = open_RsaDerPemFile(LlavePrivada, ClaveLlavePrivada)
        'Firma el documento
        SignXml2(_doc, _rsa, Certificado)
        ' Guarda el documento en formato UTF-8 sin los bytes de codificación 
        SaveAsUTF8(DirectorioDeTrabajo & folio & "cancel.xml", _doc.InnerXml)
        ' Deserializing the signed file rebuilds Cancelaobj, which picks up the signature added to
        ' the XML.
        Cancelaobj = restoreCancelObject(DirectorioDeTrabajo & folio & "cancel.xml")
        Dim Acuse As satCancelaFactura.Acuse = CancelaServicePoint.CancelaCFD(Cancelaobj)
        ' The acknowledgement is written as "<folio>cancelAcuse.xml" in the same directory.
        saveAcuseObject(DirectorioDeTrabajo & folio & "cancelAcuse.xml", Acuse)
        Return Acuse.CodEstatus
    End Function
    ''' <summary>
    ''' Serializes the acknowledgement to sFile, replacing any existing file. It returns "Ok." or
    ''' the exception message.
    ''' </summary>
    Public Function saveAcuseObject(ByVal sFile As String, ByVal c As satCancelaFactura.Acuse) As String
        Try
            Dim sWriter As New StreamWriter(sFile)
            Dim sSerial As New XmlSerializer(GetType(satCancelaFactura.Acuse))
            sSerial.Serialize(sWriter, c)
            sWriter.Close()
            Return "Ok."
        Catch ex As Exception
            Return (ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Same as saveAcuseObject, applied to the cancellation request.
    ''' </summary>
    Public Function saveCancelObject(ByVal sFile As String, ByVal c As satCancelaFactura.Cancelacion) As String
        Try
            Dim sWriter As New StreamWriter(sFile)
            Dim sSerial As New XmlSerializer(GetType(satCancelaFactura.Cancelacion))
            sSerial.Serialize(sWriter, c)
            sWriter.Close()
            Return "Ok."
        Catch ex As Exception
            Return (ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Returns Nothing both when the file does not exist and when its content cannot be
    ''' deserialized. The reader is closed in either case.
    ''' </summary>
    Public Function restoreCancelObject(ByVal sFile As String) As satCancelaFactura.Cancelacion
        If IO.File.Exists(sFile) = False Then Return Nothing
        Dim sSerial As New XmlSerializer(GetType(satCancelaFactura.Cancelacion))
        Dim sReader As New IO.StreamReader(sFile)
        Dim ObjEstructura As satCancelaFactura.Cancelacion
        Try
            ObjEstructura = CType(sSerial.Deserialize(sReader), satCancelaFactura.Cancelacion)
            Return ObjEstructura
        Catch ex As Exception
            Return Nothing
        Finally
            sReader.Close()
        End Try
    End Function
    Public Sub DesigneON()
        Me.m_designe = True
    End Sub

    Public Sub DesigneOff()
        Me.m_designe = False
    End Sub
    ''' <summary>
    ''' Unlike InsertAddenda, this loads the saved voucher from sFile into Comprobante and keeps its
    ''' existing addenda. It appends the new node, then writes the voucher back over the same file.
    ''' </summary>
    Public Function AgregaAddenda(ByVal sFile As String, ByVal sAddenda As String) As String
        Dim xmlDoc As New Xml.XmlDocument
        If IO.File.Exists(sFile) = False Then Return "El archivo al que intenta agregar la Addenda no existe"
        Dim resp As String = Me.restauraComprobante(sFile)
        ' Any message other than "Ok." from the restore is passed back unchanged, and the file is
        ' not touched.
        If resp <> "Ok." Then Return resp
        Try
            ' By this point Comprobante already holds the file's contents. A parse failure here
            ' returns the message with that loaded state still in memory.
            xmlDoc.LoadXml(sAddenda)
            If Me.Comprobante.Addenda Is Nothing Then Me.Comprobante.Addenda = New ComprobanteAddenda
            If Me.Comprobante.Addenda.Any Is Nothing Then
                ReDim Preserve Me.Comprobante.Addenda.Any(0)
            Else
                ReDim Preserve Me.Comprobante.Addenda.Any(Me.Comprobante.Addenda.Any.Length)
            End If
            Me.Comprobante.Addenda.Any(Me.Comprobante.Addenda.Any.Length - 1) = xmlDoc.DocumentElement
            Me.salvaComprobante(sFile)
            Return "Ok."
        Catch ex As Exception
            Return ex.Message
        End Try

    End Function


    Public Function imprimeDirecto(sPrinterName As String, ShowDialog As Boolean) As String
        ' Printing is done entirely by formato, and its result text is returned as is.
        Return formato.PrintReport(sPrinterName, ShowDialog)
    End Function

#Region "Complementos"
    ''' <summary>
    ''' Appends one local transferred tax and then recomputes TotaldeTraslados from every entry, not
    ''' by adding the new one to the old total.
    ''' </summary>
    Public Sub trasladosLocales(ImpLocTrasladado As String, importe As Decimal, TasadeTraslado As Decimal)
        Dim numero As Integer = 0
        If Me.impLocal Is Nothing Then Me.impLocal = New ImpuestosLocales
        If Me.impLocal.TrasladosLocales Is Nothing Then
            numero = 0
        Else
            numero = Me.impLocal.TrasladosLocales.Length
        End If
        ReDim Preserve Me.impLocal.TrasladosLocales(numero)
        Me.impLocal.TrasladosLocales(numero) = New ImpuestosLocalesTrasladosLocales()
        Me.impLocal.TrasladosLocales(numero).ImpLocTrasladado = ImpLocTrasladado
        ' Only the amount is rounded to two decimals. The rate is stored as given. For example,
        ' 10.456 becomes 10.46.
        Me.impLocal.TrasladosLocales(numero).Importe = Round(importe, 2)
        Me.impLocal.TrasladosLocales(numero).TasadeTraslado = TasadeTraslado
        Dim sumatotal As Decimal = 0
        ' The total is re-summed over all rows on every call. Rows of 10.46 and 5.00 give 15.46.
        For ii As Integer = 0 To Me.impLocal.TrasladosLocales.Length - 1
            sumatotal += Me.impLocal.TrasladosLocales(ii).Importe
        Next
        Me.impLocal.TotaldeTraslados = Round(sumatotal, 2)
    End Sub

    ''' <summary>
    ''' Mirror of trasladosLocales for local withholdings, keeping TotaldeRetenciones equal to the
    ''' rounded sum of all rows.
    ''' </summary>
    Public Sub retencionesLocales(ImpLocRetenido As String, importe As Decimal, TasaRetencion As Decimal)
        Dim numero As Integer = 0
        If Me.impLocal Is Nothing Then Me.impLocal = New ImpuestosLocales
        If Me.impLocal.RetencionesLocales Is Nothing Then
            numero = 0
        Else
            numero = Me.impLocal.RetencionesLocales.Length
        End If
        ReDim Preserve Me.impLocal.RetencionesLocales(numero)
        Me.impLocal.RetencionesLocales(numero) = New ImpuestosLocalesRetencionesLocales()
        Me.impLocal.RetencionesLocales(numero).ImpLocRetenido = ImpLocRetenido
        Me.impLocal.RetencionesLocales(numero).Importe = Round(importe, 2)
        Me.impLocal.RetencionesLocales(numero).TasadeRetencion = TasaRetencion
        Dim sumatotal As Decimal = 0
        For ii As Integer = 0 To Me.impLocal.RetencionesLocales.Length - 1
            sumatotal += Me.impLocal.RetencionesLocales(ii).Importe
        Next
        Me.impLocal.TotaldeRetenciones = Round(sumatotal, 2)
    End Sub
    ''' <summary>
    ''' Creates the donee data on the first call. Later calls overwrite the same three fields.
    ''' </summary>
    Public Sub datosDonataria(fechaAutorizacion As Date, leyenda As String, noAutorizacion As String)
        If Me.donataria Is Nothing Then Me.donataria = New Donatarias
        Me.donataria.fechaAutorizacion = fechaAutorizacion
        Me.donataria.leyenda = leyenda
        Me.donataria.noAutorizacion = noAutorizacion

    End Sub


#End Region

#Region "Nomina 1.2"
    ''' <summary>
    ''' Comprobante must already exist, because LugarExpedicion is written before anything else.
    ''' </summary>
    Public Sub creaNomina(ByVal TipoNomina As String, FechaPago As Date, FechaInicialPago As Date, FechaFinalPago As Date, NumDiasPagados As Integer, CodigoPostal As String)
        Me.Comprobante.LugarExpedicion = Ad(CodigoPostal)
        If Me.nomina Is Nothing Then Me.nomina = New Nomina
        ' The payroll type is matched after trimming and lowercasing against two phrases. Any
        ' other text leaves TipoNomina as it was.
        If TipoNomina.Trim.ToLower = "nomina ordinaria" Then Me.nomina.TipoNomina = c_TipoNomina.O
        If TipoNomina.Trim.ToLower = "nomina extraordinaria" Then Me.nomina.TipoNomina = c_TipoNomina.E

        Me.nomina.FechaPago = FechaPago
        Me.nomina.FechaInicialPago = FechaInicialPago
        Me.nomina.FechaFinalPago = FechaFinalPago
        ' The whole number of days is stored as Decimal. For example, 15 becomes 15D.
        Me.nomina.NumDiasPagados = CDec(NumDiasPagados)

    End Sub
    ''' <summary>
    ''' creaNomina must run first, since Me.nomina is used without a null check.
    ''' </summary>
    Public Sub agregaEmisor(ByVal curp As String, ByVal RegistroPatronal As String, ByVal RFCPatronOrigen As String, Optional origenRecurso As String = "", Optional montoRecursos As Decimal = 0)
        If Me.nomina.Emisor Is Nothing Then Me.nomina.Emisor = New NominaEmisor
        Me.nomina.Emisor.Curp = Ad(curp)
        Me.nomina.Emisor.RegistroPatronal = Ad(RegistroPatronal)
        Me.nomina.Emisor.RfcPatronOrigen = Ad(RFCPatronOrigen)
        ' EntidadSNCF is built only when an origin code is given, and a new one replaces any
        ' earlier node on each such call.
        If Not String.IsNullOrEmpty(origenRecurso.Trim) Then
            Me.nomina.Emisor.EntidadSNCF = New NominaEmisorEntidadSNCF
            ' Codes are matched after trimming and lowercasing, so "IF" and " if " both match. An
            ' unknown code leaves OrigenRecurso at its initial value.
            If origenRecurso.Trim.ToLower = "if" Then Me.nomina.Emisor.EntidadSNCF.OrigenRecurso = c_OrigenRecurso.IF
            If origenRecurso.Trim.ToLower = "im" Then Me.nomina.Emisor.EntidadSNCF.OrigenRecurso = c_OrigenRecurso.IM
            If origenRecurso.Trim.ToLower = "ip" Then Me.nomina.Emisor.EntidadSNCF.OrigenRecurso = c_OrigenRecurso.IP
            ' The Specified flag makes the serializer write MontoRecursoPropio even when the
            ' amount is 0.
            Me.nomina.Emisor.EntidadSNCF.MontoRecursoPropioSpecified = True
            Me.nomina.Emisor.EntidadSNCF.MontoRecursoPropio = montoRecursos
        End If
    End Sub


#End Region

End Class
