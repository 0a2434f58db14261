Imports System.Xml.Serialization
Imports System.IO
Imports System.Security.Cryptography
Imports CFDI33.TimbradoCFDI
Imports System.Net.Mime.MediaTypeNames


Partial Public Class CFDI33
    'Certificado
    Public Certificado As String
    'Llave privada
    Public LlavePrivada As String
    'Clave privada para el PAC
    Public ClaveLlavePrivada As String
    'Archivo de cadena original
    Public ArchivoCadenaOriginal As String
    'Archivo de sello
    Public ArchivoSello As String
    'CFDI
    'Directorio de trabajo, donde se almacenan todos los archivos temporales
    Public DirectorioDeTrabajo As String
    'Ruta donde se encentra los XSLT
    Public MainDirectory As String
    'Directorio de OpenSSL
    Public OpenSSLDirectory As String
    'Directorio de xslt
    Public xsltDirectory As String
    'Archivo que se utiliza de plantilla
    Public xmlMain As String
    'Directorio de wkhtmltopdf
    Public wkhtmltopdfDirectory As String
    Public StringCadenaOriginal As String
    Public StringSello As String
    Public Comprobante As New Comprobante
    Private digestMethod As String = "SHA256"
    Public llavePublica As New Certificado
    Private Const numeroMaximoDemo As Integer = 50
    Public formato As New ReportesCLOUDV20
    'Precisión decimales
    Public Presicion As Integer = 6
    Public PresicionTotales As Integer = 2
    Public PresicionMoneda As Integer = 2
    'Datos para el servicio de timbrado
    Public Comando As String = ""
    Public UrlWebService As String = ""
    'Prueba de timbrado
    Public modoDePrueba As Boolean
    Public UUID As String
    Public ComprobanteXML As String
    Public erroresDeValidacion As String
    Public formatoMRT As String
    Private m_Addenda As String = ""
    'Soporte para datos adicionales
    Private m_adicionales As String = ""
    'Descarga del PAC
    Private m_designe As Boolean = False
    'Factura en linea
    Public facturarEnLineaSerie As String
    Public facturarEnLineaFolio As String
    'Impuestos locales
    Public impuestosTrasladadosAdicionales As New Collection
    'Productos
    Public productos As New Collection
    'Datos a formato de dos decimales
    Public formatoADosDecimales As Boolean = False
    'Clase para imprimir el PDF
    Public ImpLTRet As Integer = 0
    Public sinPDF As Boolean = False
    Public mrtAsString As String = ""
    Public archivoZaldaTra As String = "ZaldaTra.vb"
    Private nTraslado As Decimal = 0
    'Datos de Impuestos locales
    Private impLocal As ImpuestosLocales
    'Nomina
    Public nomina As Nomina
    'Donatarias
    Private donataria As Donatarias
    Private notariospublicos As NotariosPublicos
    Private Enajenantes As NotariosPublicosDatosEnajenanteDatosEnajenantesCopSC
    Private Adquiriente As NotariosPublicosDatosAdquirienteDatosAdquirientesCopSC
    'Detallista
    Private Detallistas As detallista
    'Impuestos IEPS
    Private AcreditamientoIEPS10 As acreditamientoIEPS
    'Descarga desde el PAC
    'Enviar el CFDI por correo electrónico
    Public enviarCorreo As Boolean
    Public correo As String = ""

    Public ine As INE

    Public pagos As Pagos
    Public ComercioExt As ComercioExterior

    Public Complementos() As String

    'Version del CFDI
    Public Function Version() As String

        ' This is the assembly version, not the CFDI schema version.
        Return My.Application.Info.Version.ToString

    End Function

    'Constructor
    Sub New(ByVal sCertificado As String, ByVal sLlavePrivada As String, ByVal sClavePrivada As String, ByVal sDirectorioDeTrabajo As String, ByVal MyDirectory As String, Optional ByVal sMetodo As String = "SHA256", Optional ByVal Comando As String = "", Optional ByVal UrlService As String = "", Optional ByVal Test As Boolean = True, Optional ByVal nPresicion As Integer = 0)


        'Cargar datos del certificado
        Certificado = sCertificado
        'Llave privada
        LlavePrivada = sLlavePrivada
        'Clave privada para el PAC
        ClaveLlavePrivada = sClavePrivada
        'Directorio de trabajo
        DirectorioDeTrabajo = sDirectorioDeTrabajo
        'Directorio de xslt
        xsltDirectory = Path.Combine(MyDirectory, "xslv3") & Path.DirectorySeparatorChar
        'Directorio de wkhtmltopdf
        wkhtmltopdfDirectory = MyDirectory & "wkhtmltopdf\"
        'Carpeta donde esta localizado todos los archivos de libreria y xslt
        MainDirectory = MyDirectory
        'Método de digestión
        digestMethod = sMetodo

        'Establecer el modo de prueba
        modoDePrueba = Test

        ' Certificate data is loaded only when the file exists. Otherwise Certificado and
        ' NoCertificado on the Comprobante stay unset and nothing is raised here.
        If File.Exists(Certificado) = True Then
            llavePublica = New Certificado
            llavePublica.leerCertificado(Certificado)
            Comprobante.Certificado = llavePublica.CertificadoBase64
            ' NoCertificado comes from the certificate's serial, so it always matches the
            ' certificate embedded on the line above.
            Comprobante.NoCertificado = llavePublica.serialNumberAsAscii()
        End If

        'Establecer la presicion
        If nPresicion > 0 Then
            ' Zero or negative values keep the default of 6 decimals.
            Presicion = nPresicion
        End If



        'Completar datos adicionales
        Me.Comando = Comando
        ' Me is required because the parameter Comando shadows the field of the same name.
        ' Without it the assignment would only change the parameter.
        Me.UrlWebService = UrlService

    End Sub


    'Constructor
    Sub New()
        ' With no folder given, the original-chain stylesheet is the one beside this library.
        xsltDirectory = Path.Combine(Path.GetDirectoryName(GetType(CFDI33).Assembly.Location), "xslv3") & Path.DirectorySeparatorChar

    End Sub

    ''' <summary>
    ''' Agregar la infomración del comprobante
    ''' </summary>
    ''' <param name="moneda">String que establece el tipo de moneda: MXN, MN, USD ...</param>
    ''' <param name="descuento">Decimal que indica el porcentaje total de descuento aplicado al comprobaste (no a los items). Principalmente para aplicaciones de punto de venta.</param>
    ''' <param name="condicionesDePago">String que expecifica las condiciones de pago ejemplo: 1 dia, predefinido: Contado --Longitud máximo 1000 caracteres</param>
    ''' <param name="fecha">Fecha del comprobante</param>
    ''' <param name="folio">Folio numerico, por ejemplo: 001</param>
    ''' <param name="formaDePago">Forma de pago: 01 Efectivo, etc...</param>
    ''' <param name="metodoDePago">Código de método de pago 3.2(c_MetodoPago)</param>
    ''' <param name="motivoDescuento">Descripción del motivo del descuento</param>
    ''' <param name="tipoDeCambio">Decimal que establece el tipo de cambio</param>
    ''' <param name="Serie"></param>
    ''' <param name="tipoComprobante">ingreso|egreso|traslado|nomina|pago</param>
    ''' <remarks></remarks>
    Public Sub datosComprobante(moneda As String, descuento As Decimal, condicionesDePago As String, fecha As Date, folio As String, formaDePago As String, metodoDePago As String, motivoDescuento As String, tipoDeCambio As String, Serie As String, tipoComprobante As String, Confirmacion As String)
        'Moneda
        Select Case moneda.Trim.ToUpper
            ' Matching is on the trimmed, upper-cased code, so " usd " selects USD. A null
            ' moneda throws on Trim, and any code not listed leaves Moneda at its earlier
            ' value.
            Case "MXN", "MN" : Comprobante.Moneda = c_Moneda.MXN
            Case "USD" : Comprobante.Moneda = c_Moneda.USD
            Case "EUR" : Comprobante.Moneda = c_Moneda.EUR
            Case "XXX" : Comprobante.Moneda = c_Moneda.XXX
            Case "JPY" : Comprobante.Moneda = c_Moneda.JPY
        End Select
        'Añadir el tipo de cambio sólo si es distinto de 1
        If moneda.Trim.ToUpper = "MN" Or moneda.Trim.ToUpper() = "MXN" Or moneda.Trim.ToUpper() = "XXX" Then
            ' The choice goes by currency code, not by the rate. USD with a rate of "1" still
            ' writes TipoCambio. Any other code, including ones the Select above ignores, also
            ' gets a rate.
            Comprobante.TipoCambioSpecified = False
        Else
            Comprobante.TipoCambioSpecified = True
            Comprobante.TipoCambio = Ad(tipoDeCambio)
        End If
        'Descuento
        If tipoComprobante.Trim.ToLower = "ingreso" Or tipoComprobante.Trim.ToLower = "egreso" Or tipoComprobante.Trim.ToLower = "nomina" Then
            ' Discount is written only for ingreso, egreso and nomina, and only when positive.
            ' Zero or negative clears it.
            If descuento > 0 Then
                Comprobante.DescuentoSpecified = True
                ' Rounded to PresicionMoneda decimals, which are 2 unless changed, independent
                ' of the line-item Presicion.
                Comprobante.Descuento = Round(descuento, PresicionMoneda)
            Else
                Comprobante.DescuentoSpecified = False
            End If
        Else
            Comprobante.DescuentoSpecified = False
        End If
        'Condiciones de pago
        If tipoComprobante.Trim.ToLower = "ingreso" Or tipoComprobante.Trim.ToLower = "egreso" Then
            ' For traslado, nomina and pago this is skipped, so a value set by an earlier call
            ' stays on the Comprobante.
            Comprobante.CondicionesDePago = Ad(condicionesDePago)
        End If

        'Establecer la fecha
        Comprobante.Fecha = fecha.ToString("yyyy-MM-ddTHH:mm:ss")
        'Serie 
        Comprobante.Serie = Ad(Serie)
        'Establecer el folio
        Comprobante.Folio = Ad(folio)
        'Forma de pago
        If tipoComprobante.Trim.ToLower = "ingreso" Or tipoComprobante.Trim.ToLower = "egreso" Or tipoComprobante.Trim.ToLower = "nomina" Then
            ' Every string argument must be non-null, because Trim is called on each one
            ' before any check.
            If Not String.IsNullOrEmpty(formaDePago.Trim()) Then
                Comprobante.FormaPagoSpecified = True
                Select Case formaDePago.Trim()
                    Case "01" : Comprobante.FormaPago = c_FormaPago.Item01
                    Case "02" : Comprobante.FormaPago = c_FormaPago.Item02
                    Case "03" : Comprobante.FormaPago = c_FormaPago.Item03
                    Case "04" : Comprobante.FormaPago = c_FormaPago.Item04
                    Case "05" : Comprobante.FormaPago = c_FormaPago.Item05
                    Case "06" : Comprobante.FormaPago = c_FormaPago.Item06
                    Case "08" : Comprobante.FormaPago = c_FormaPago.Item08
                    Case "12" : Comprobante.FormaPago = c_FormaPago.Item12
                    Case "13" : Comprobante.FormaPago = c_FormaPago.Item13
                    Case "14" : Comprobante.FormaPago = c_FormaPago.Item14
                    Case "15" : Comprobante.FormaPago = c_FormaPago.Item15
                    Case "17" : Comprobante.FormaPago = c_FormaPago.Item17
                    Case "23" : Comprobante.FormaPago = c_FormaPago.Item23
                    Case "24" : Comprobante.FormaPago = c_FormaPago.Item24
                    Case "25" : Comprobante.FormaPago = c_FormaPago.Item25
                    Case "26" : Comprobante.FormaPago = c_FormaPago.Item26
                    Case "27" : Comprobante.FormaPago = c_FormaPago.Item27
                    Case "28" : Comprobante.FormaPago = c_FormaPago.Item28
                    Case "29" : Comprobante.FormaPago = c_FormaPago.Item29
                    Case "30" : Comprobante.FormaPago = c_FormaPago.Item30
                    Case "31" : Comprobante.FormaPago = c_FormaPago.Item31
                    '99 es comodin
                    Case "99" : Comprobante.FormaPago = c_FormaPago.Item99
                    ' Codes not listed above, including missing numbers such as "07", fall
                    ' back to 01 instead of being rejected.
                    Case Else : Comprobante.FormaPago = c_FormaPago.Item01
                End Select
            Else
                Comprobante.FormaPagoSpecified = False
            End If
            'Metodo de pago
            If Not String.IsNullOrEmpty(metodoDePago.Trim()) Then
                Comprobante.MetodoPagoSpecified = True
                ' Any other text still marks MetodoPago as present and leaves it at its
                ' current value.
                If metodoDePago.Trim().ToLower() = "pue" Then Comprobante.MetodoPago = c_MetodoPago.PUE
                If metodoDePago.Trim().ToLower() = "pip" Then Comprobante.MetodoPago = c_MetodoPago.PIP
                If metodoDePago.Trim().ToLower() = "ppd" Then Comprobante.MetodoPago = c_MetodoPago.PPD
            Else
                Comprobante.MetodoPagoSpecified = False
            End If
        Else
            ' For traslado and pago both payment fields are always omitted, whatever was
            ' passed.
            Comprobante.FormaPagoSpecified = False
            Comprobante.MetodoPagoSpecified = False
        End If

        ' An unrecognised type leaves TipoDeComprobante unchanged. By this point discount and
        ' payment fields have already been cleared as for a non-income type.
        Select Case tipoComprobante.Trim.ToLower
            Case "ingreso" : Comprobante.TipoDeComprobante = c_TipoDeComprobante.I
            Case "egreso" : Comprobante.TipoDeComprobante = c_TipoDeComprobante.E
            Case "traslado" : Comprobante.TipoDeComprobante = c_TipoDeComprobante.T
            Case "nomina" : Comprobante.TipoDeComprobante = c_TipoDeComprobante.N
            Case "pago" : Comprobante.TipoDeComprobante = c_TipoDeComprobante.P
        End Select

        ' A blank value does not clear a Confirmacion set by an earlier call.
        If Not String.IsNullOrEmpty(Confirmacion.Trim) Then Comprobante.Confirmacion = Confirmacion.Trim
    End Sub

    Public Sub AgregarRegimenFiscal(RegimenFiscal As String)
        '601-630 rfi sat004
        Select Case RegimenFiscal.Trim
            ' The string is compared with integer cases, so under late binding it is converted
            ' to a number. "0601" matches 601 and non-numeric text throws. Emisor must already
            ' exist: call datosEmisor first, since it replaces Emisor and drops any regime set
            ' before it. Codes not listed leave the regime unchanged.
            Case 601 : Comprobante.Emisor.RegimenFiscal = c_RegimenFiscal.Item601
            Case 603 : Comprobante.Emisor.RegimenFiscal = c_RegimenFiscal.Item603
            Case 605 : Comprobante.Emisor.RegimenFiscal = c_RegimenFiscal.Item605
            Case 606 : Comprobante.Emisor.RegimenFiscal = c_RegimenFiscal.Item606
            Case 607 : Comprobante.Emisor.RegimenFiscal = c_RegimenFiscal.Item607
            Case 608 : Comprobante.Emisor.RegimenFiscal = c_RegimenFiscal.Item608
            Case 609 : Comprobante.Emisor.RegimenFiscal = c_RegimenFiscal.Item609
            Case 610 : Comprobante.Emisor.RegimenFiscal = c_RegimenFiscal.Item610
            Case 611 : Comprobante.Emisor.RegimenFiscal = c_RegimenFiscal.Item611
            Case 612 : Comprobante.Emisor.RegimenFiscal = c_RegimenFiscal.Item612
            Case 614 : Comprobante.Emisor.RegimenFiscal = c_RegimenFiscal.Item614
            Case 615 : Comprobante.Emisor.RegimenFiscal = c_RegimenFiscal.Item615
            Case 616 : Comprobante.Emisor.RegimenFiscal = c_RegimenFiscal.Item616
            Case 620 : Comprobante.Emisor.RegimenFiscal = c_RegimenFiscal.Item620
            Case 621 : Comprobante.Emisor.RegimenFiscal = c_RegimenFiscal.Item621
            Case 622 : Comprobante.Emisor.RegimenFiscal = c_RegimenFiscal.Item622
            Case 623 : Comprobante.Emisor.RegimenFiscal = c_RegimenFiscal.Item623
            Case 624 : Comprobante.Emisor.RegimenFiscal = c_RegimenFiscal.Item624
            Case 628 : Comprobante.Emisor.RegimenFiscal = c_RegimenFiscal.Item628
            Case 629 : Comprobante.Emisor.RegimenFiscal = c_RegimenFiscal.Item629
            Case 630 : Comprobante.Emisor.RegimenFiscal = c_RegimenFiscal.Item630
        End Select
    End Sub

    ''' <summary>
    ''' Permite agregar una referencia a una factura que se ha substituido por un nuevo comprobante, NOTA: Sólo se debe agregar una referencia por cada factura, por cada factura se admiten hasta N conceptos.
    ''' </summary>
    ''' <param name="TipoRelacion">20011 c_TipoRelacion TipoRelacion (01 Nota de crédito, 02 Nota de débito, 03 Devolución)</param>
    ''' <param name="FolioFiscal">cfdi:CfdiRelacionado UUID</param>
    ''' <remarks></remarks>
    Public Sub AgregarReferenciaFactura(TipoRelacion As String, FolioFiscal As String)
        'TipoRelacion
        Dim i As Integer = 0
        ' The first call creates the container. Later calls append after the existing entries.
        If Comprobante.CfdiRelacionados Is Nothing Then
            i = 0
            Comprobante.CfdiRelacionados = New ComprobanteCfdiRelacionados
        Else
            ' For example, with 2 related UUIDs already stored, i is 2.
            i = Comprobante.CfdiRelacionados.CfdiRelacionado.Count
        End If
        ' Growing to upper bound i gives i + 1 slots, so the new entry goes in the last one
        ' (index 2 in the example above).
        ReDim Preserve Comprobante.CfdiRelacionados.CfdiRelacionado(i)
        Comprobante.CfdiRelacionados.CfdiRelacionado(i) = New ComprobanteCfdiRelacionadosCfdiRelacionado
        ' TipoRelacion belongs to the whole group, not to each UUID. Every call overwrites it,
        ' so the last recognised code applies to all related invoices. An unlisted code keeps
        ' the previous one.
        Select Case TipoRelacion.Trim
            Case "01" : Comprobante.CfdiRelacionados.TipoRelacion = c_TipoRelacion.Item01
            Case "02" : Comprobante.CfdiRelacionados.TipoRelacion = c_TipoRelacion.Item02
            Case "03" : Comprobante.CfdiRelacionados.TipoRelacion = c_TipoRelacion.Item03
            Case "04" : Comprobante.CfdiRelacionados.TipoRelacion = c_TipoRelacion.Item04
            Case "05" : Comprobante.CfdiRelacionados.TipoRelacion = c_TipoRelacion.Item05
            Case "06" : Comprobante.CfdiRelacionados.TipoRelacion = c_TipoRelacion.Item06
            Case "07" : Comprobante.CfdiRelacionados.TipoRelacion = c_TipoRelacion.Item07
            Case "08" : Comprobante.CfdiRelacionados.TipoRelacion = c_TipoRelacion.Item08
            Case "09" : Comprobante.CfdiRelacionados.TipoRelacion = c_TipoRelacion.Item09
        End Select
        ' No duplicate check is made: passing the same UUID twice adds two entries.
        Comprobante.CfdiRelacionados.CfdiRelacionado(i).UUID = FolioFiscal.Trim
    End Sub

    ''' <summary>
    ''' Establecer los datos del emisor
    ''' </summary>
    ''' <param name="rfc"></param>
    ''' <param name="nombre"></param>
    ''' <remarks></remarks>
    Public Sub datosEmisor(rfc As String, nombre As String)
        'Emisor
        Comprobante.Emisor = New ComprobanteEmisor
        'RFC del emisor
        Comprobante.Emisor.Rfc = Ad(rfc)
        'Nombre del emisor
        If Not String.IsNullOrEmpty(nombre) Then Comprobante.Emisor.Nombre = Ad(nombre)
    End Sub


End Class
