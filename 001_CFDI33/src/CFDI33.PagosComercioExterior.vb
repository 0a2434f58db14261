' Builds the payment and foreign-trade sections of the class's comprobante. Each call appends one
' element to an array held in the shared fields `pagos` and `ComercioExt`, growing it with ReDim
' Preserve. `creaPagos` returns the payment it appended, and the caller passes that object to
' `creaDoctoRelacionado` to attach related documents. `CreaComercioExt` must run before the other
' ComExt methods, because they dereference `ComercioExt` without creating it. Text and integer
' codes are mapped to enum members through Select Case, and optional values travel with a matching
' Specified flag that these methods set or take from the caller.
Imports System.IO
Imports System.Web
Imports CFDI33.CadenaT33
Imports Newtonsoft.Json
Imports SIE.Reportes

Partial Public Class CFDI33

    ''' <summary>
    ''' Appends one payment to `pagos.Pago`, creating `pagos` on first use, and returns the stored
    ''' object. Because it is the same instance held in the array, later changes made through the
    ''' returned reference land in the comprobante.
    ''' </summary>
    Public Function creaPagos(FechaPago As String, formaDePago As String, Moneda As String, TipoCambio As Decimal, Monto As Decimal,
                              NumOperacion As String, RfcEmisorCtaOrd As String, NomBancoOrdExt As String, CtaOrdenante As String,
                              RfcEmisorCtaBen As String, CtaBeneficiario As String, Optional TipoCadPago As String = "",
                              Optional CertPago As Byte() = Nothing, Optional CadPago As String = "",
                              Optional SelloPago As Byte() = Nothing) As PagosPago
        ' Index of the new slot, which equals the current element count. For example, with two
        ' payments already present, MaxArray is 2.
        Dim MaxArray As Integer = 0
        If pagos Is Nothing Then
            pagos = New Pagos()
        End If
        If pagos.Pago Is Nothing Then
            MaxArray = 0
        Else
            MaxArray = pagos.Pago.Count
        End If
        ' ReDim sets the upper bound, so bound 2 yields three elements and the earlier two are
        ' kept. The new element is empty until the next line fills it.
        ReDim Preserve pagos.Pago(MaxArray)
        pagos.Pago(MaxArray) = New PagosPago()
        ' CDate parses with the current culture's rules, and a string it cannot read raises
        ' InvalidCastException before any payment field is set. The empty slot stays in the array
        ' in that case.
        pagos.Pago(MaxArray).FechaPago = CDate(FechaPago)

        ' Codes not listed fall to Item01. For example, "07", "1" or an empty string all end as
        ' Item01, so an unknown code is never rejected here. Only surrounding spaces are trimmed.
        Select Case formaDePago.Trim
            Case "01"
                pagos.Pago(MaxArray).FormaDePagoP = c_FormaPago.Item01
            Case "02"
                pagos.Pago(MaxArray).FormaDePagoP = c_FormaPago.Item02
            Case "03"
                pagos.Pago(MaxArray).FormaDePagoP = c_FormaPago.Item03
            Case "04"
                pagos.Pago(MaxArray).FormaDePagoP = c_FormaPago.Item04
            Case "05"
                pagos.Pago(MaxArray).FormaDePagoP = c_FormaPago.Item05
            Case "06"
                pagos.Pago(MaxArray).FormaDePagoP = c_FormaPago.Item06
            Case "08"
                pagos.Pago(MaxArray).FormaDePagoP = c_FormaPago.Item08
            Case "12"
                pagos.Pago(MaxArray).FormaDePagoP = c_FormaPago.Item12
            Case "13"
                pagos.Pago(MaxArray).FormaDePagoP = c_FormaPago.Item13
            Case "14"
                pagos.Pago(MaxArray).FormaDePagoP = c_FormaPago.Item14
            Case "15"
                pagos.Pago(MaxArray).FormaDePagoP = c_FormaPago.Item15
            Case "17"
                pagos.Pago(MaxArray).FormaDePagoP = c_FormaPago.Item17
            Case "23"
                pagos.Pago(MaxArray).FormaDePagoP = c_FormaPago.Item23
            Case "24"
                pagos.Pago(MaxArray).FormaDePagoP = c_FormaPago.Item24
            Case "25"
                pagos.Pago(MaxArray).FormaDePagoP = c_FormaPago.Item25
            Case "26"
                pagos.Pago(MaxArray).FormaDePagoP = c_FormaPago.Item26
            Case "27"
                pagos.Pago(MaxArray).FormaDePagoP = c_FormaPago.Item27
            Case "28"
                pagos.Pago(MaxArray).FormaDePagoP = c_FormaPago.Item28
            Case "29"
                pagos.Pago(MaxArray).FormaDePagoP = c_FormaPago.Item29
            Case "30"
                pagos.Pago(MaxArray).FormaDePagoP = c_FormaPago.Item30
            Case "31"
                pagos.Pago(MaxArray).FormaDePagoP = c_FormaPago.Item31
            Case "99"
                pagos.Pago(MaxArray).FormaDePagoP = c_FormaPago.Item99
            Case Else
                pagos.Pago(MaxArray).FormaDePagoP = c_FormaPago.Item01
        End Select

        ' Only MXN, USD and EUR are recognized, case-insensitively. Any other text leaves MonedaP
        ' as it was on the fresh PagosPago.
        Select Case Moneda.Trim.ToUpper
            Case "MXN"
                pagos.Pago(MaxArray).MonedaP = c_Moneda.MXN
            Case "USD"
                pagos.Pago(MaxArray).MonedaP = c_Moneda.USD
            Case "EUR"
                pagos.Pago(MaxArray).MonedaP = c_Moneda.EUR
        End Select
        ' The exchange rate is written for every currency except MXN, including unrecognized ones.
        ' The caller's value is stored even when it is 0.
        If Moneda.Trim.ToUpper = "MXN" Then
            pagos.Pago(MaxArray).TipoCambioPSpecified = False
        Else
            pagos.Pago(MaxArray).TipoCambioPSpecified = True
            pagos.Pago(MaxArray).TipoCambioP = TipoCambio
        End If
        pagos.Pago(MaxArray).Monto = Monto
        ' Null or empty strings leave the corresponding payment field unassigned rather than
        ' writing an empty value.
        If Not String.IsNullOrEmpty(NumOperacion) Then
            pagos.Pago(MaxArray).NumOperacion = NumOperacion
        End If
        If Not String.IsNullOrEmpty(RfcEmisorCtaOrd) Then
            pagos.Pago(MaxArray).RfcEmisorCtaOrd = RfcEmisorCtaOrd
        End If
        If Not String.IsNullOrEmpty(NomBancoOrdExt) Then
            pagos.Pago(MaxArray).NomBancoOrdExt = NomBancoOrdExt
        End If
        If Not String.IsNullOrEmpty(CtaOrdenante) Then
            pagos.Pago(MaxArray).CtaOrdenante = CtaOrdenante
        End If
        If Not String.IsNullOrEmpty(RfcEmisorCtaBen) Then
            pagos.Pago(MaxArray).RfcEmisorCtaBen = RfcEmisorCtaBen
        End If
        If Not String.IsNullOrEmpty(CtaBeneficiario) Then
            pagos.Pago(MaxArray).CtaBeneficiario = CtaBeneficiario
        End If

        ' The payment-chain group is filled whenever TipoCadPago is non-blank. Only "01" maps to
        ' an enum value; any other code leaves TipoCadPago unassigned but still copies the
        ' certificate, chain and seal.
        If Not String.IsNullOrEmpty(TipoCadPago.Trim) Then
            Select Case TipoCadPago
                Case "01"
                    pagos.Pago(MaxArray).TipoCadPago = c_TipoCadenaPago.Item01
                Case Else

            End Select
            pagos.Pago(MaxArray).CertPago = CertPago
            pagos.Pago(MaxArray).CadPago = CadPago
            pagos.Pago(MaxArray).SelloPago = SelloPago
        End If

        ' While the comprobante has no concepts, a single concept is added with the fixed
        ' arguments shown. The block runs only when Conceptos is Nothing at the time of the call.
        If Me.Comprobante.Conceptos Is Nothing Then
            Me.ConceptoNuevo("84111506", 1, "Pago", 0, "", "ACT", "", 0, "", "", 0, 0, 0, 0)
        End If

        Return pagos.Pago(MaxArray)

    End Function

    ''' <summary>
    ''' Appends one related document to the given payment's DoctoRelacionado array. The payment is
    ''' normally the object returned by creaPagos.
    ''' </summary>
    Public Sub creaDoctoRelacionado(nPago As PagosPago, FolioFiscal As String, Serie As String, Folio As String,
                                    Moneda As String, TipoCambio As Decimal, MetodoPago As String, NumParcialidad As String,
                                    ImpSaldoAnt As Decimal, ImpPagado As Decimal, ImpSaldoInsoluto As Decimal)
        Dim MaxArray As Integer
        If nPago.DoctoRelacionado Is Nothing Then
            MaxArray = 0
        Else
            MaxArray = nPago.DoctoRelacionado.Count
        End If

        ' Grows the related-document array of this payment only. Other payments in `pagos` are
        ' untouched.
        ReDim Preserve nPago.DoctoRelacionado(MaxArray)
        nPago.DoctoRelacionado(MaxArray) = New PagosPagoDoctoRelacionado()

        nPago.DoctoRelacionado(MaxArray).IdDocumento = FolioFiscal
        If Not String.IsNullOrEmpty(Serie) Then
            nPago.DoctoRelacionado(MaxArray).Serie = Serie
        End If
        nPago.DoctoRelacionado(MaxArray).Folio = Folio

        ' "MN" is accepted as an alias of MXN. Unrecognized currency text leaves MonedaDR at its
        ' initial value.
        Select Case Moneda.Trim.ToUpper
            Case "MXN", "MN"
                nPago.DoctoRelacionado(MaxArray).MonedaDR = c_Moneda.MXN
            Case "USD"
                nPago.DoctoRelacionado(MaxArray).MonedaDR = c_Moneda.USD
            Case "EUR"
                nPago.DoctoRelacionado(MaxArray).MonedaDR = c_Moneda.EUR
        End Select
        ' The rate is emitted only when it is positive. A value of 0 or less marks it as not
        ' specified, whatever the currency.
        If TipoCambio > 0 Then
            nPago.DoctoRelacionado(MaxArray).TipoCambioDRSpecified = True
            nPago.DoctoRelacionado(MaxArray).TipoCambioDR = TipoCambio
        Else
            nPago.DoctoRelacionado(MaxArray).TipoCambioDRSpecified = False
        End If

        ' Three independent If blocks compare the same trimmed, upper-cased text, so at most one
        ' of them matches. Text matching none of them leaves the payment method unassigned and
        ' both balance Specified flags at their initial values.
        If MetodoPago.Trim.ToUpper = "PIP" Then
            nPago.DoctoRelacionado(MaxArray).MetodoDePagoDR = c_MetodoPago.PIP
            nPago.DoctoRelacionado(MaxArray).ImpSaldoAntSpecified = False
            nPago.DoctoRelacionado(MaxArray).ImpSaldoInsolutoSpecified = False
        End If
        ' PPD is the only method that records the installment number and both balances. The
        ' outstanding balance is rounded through FormatNumber: with PresicionMoneda 2, 1234.5678
        ' becomes "1,234.57" and CDec reads it back as 1234.57. ImpSaldoAnt is stored unrounded.
        If MetodoPago.Trim.ToUpper = "PPD" Then
            nPago.DoctoRelacionado(MaxArray).MetodoDePagoDR = c_MetodoPago.PPD
            nPago.DoctoRelacionado(MaxArray).NumParcialidad = NumParcialidad
            nPago.DoctoRelacionado(MaxArray).ImpSaldoAntSpecified = True
            nPago.DoctoRelacionado(MaxArray).ImpSaldoAnt = ImpSaldoAnt
            nPago.DoctoRelacionado(MaxArray).ImpSaldoInsolutoSpecified = True
            nPago.DoctoRelacionado(MaxArray).ImpSaldoInsoluto = CDec(FormatNumber(ImpSaldoInsoluto, PresicionMoneda))
        End If
        If MetodoPago.Trim.ToUpper = "PUE" Then
            nPago.DoctoRelacionado(MaxArray).MetodoDePagoDR = c_MetodoPago.PUE
            nPago.DoctoRelacionado(MaxArray).ImpSaldoAntSpecified = False
            nPago.DoctoRelacionado(MaxArray).ImpSaldoInsolutoSpecified = False
        End If

        ' The paid amount is emitted only when positive. Zero or negative amounts are marked as
        ' not specified.
        If ImpPagado > 0 Then
            nPago.DoctoRelacionado(MaxArray).ImpPagadoSpecified = True
            nPago.DoctoRelacionado(MaxArray).ImpPagado = ImpPagado
        Else
            nPago.DoctoRelacionado(MaxArray).ImpPagadoSpecified = False
        End If

    End Sub

    ''' <summary>
    ''' Passes the search text straight to `productossat` and returns its DataTable result
    ''' unchanged.
    ''' </summary>
    Public Function buscaCodigoSat2(ToSearch As String) As DataTable
        Dim sat As New productossat
        Dim sqlProduct As DataTable
        sqlProduct = sat.SearchProductAsDataTable(ToSearch)
        Return sqlProduct
    End Function

    ''' <summary>
    ''' Same lookup as buscaCodigoSat2, but it returns the ADOR Recordset produced by
    ''' `SearchProductAsRecordSet`.
    ''' </summary>
    Public Function buscaCodigoSat(ToSearch As String) As ADOR.Recordset
        Dim sat As New productossat
        Dim sqlProduct As ADOR.Recordset
        sqlProduct = sat.SearchProductAsRecordSet(ToSearch)
        Return sqlProduct
    End Function

    ''' <summary>
    ''' Appends a timestamped line to a per-day log file and echoes the text to the console.
    ''' </summary>
    Public Sub logErrorFile(sData As String)

        ' The line break is added once here, so both the file entry and the console output end
        ' with CRLF.
        sData = sData & vbCrLf
        Dim Pathx As String
        ' The date format puts one file per calendar day in the application's base directory. For
        ' example, a call on 5 March of some year writes to LogErr followed by that year's digits
        ' and 0305.
        Pathx = String.Format("{0}\LogErr{1:yyyyMMdd}.txt", AppDomain.CurrentDomain.BaseDirectory, Now())
        ' Any write failure is swallowed, so logging never interrupts the caller. The console echo
        ' below still runs.
        Try
            File.AppendAllText(Pathx, String.Format("{0} {1}", Now(), sData))
        Catch ex As Exception

        End Try
        Console.Write(sData)
    End Sub

    ''' <summary>
    ''' Creates or updates the single foreign-trade complement. Later calls overwrite its scalar
    ''' fields on the same object and leave Emisor, Receptor and the appended arrays intact.
    ''' </summary>
    Public Sub CreaComercioExt(MotivoTraslado As String, ClavePedimentoSpecified As Boolean, CertificadoOrigenSpecified As Boolean,
                               CertificadoOrigen As Integer, NumCertificadoOrigen As String, NumExpConfiable As String,
                               IncotermSpecified As Boolean, Incoterm As Integer, SubdivisionSpecified As Boolean,
                               Subdivision As Integer, Observaciones As String, tCambioUSDSpecified As Boolean,
                               tCambioUSD As Decimal, TotalUSDSpecified As Boolean, TotalUSD As Decimal)

        If ComercioExt Is Nothing Then
            ComercioExt = New ComercioExterior()
        End If

        ' The flag is set true for any non-empty text, even a code not listed below. In that case
        ' MotivoTraslado keeps its previous value.
        If Not String.IsNullOrEmpty(MotivoTraslado) Then
            ComercioExt.MotivoTrasladoSpecified = True
            Select Case MotivoTraslado
                Case "01"
                    ComercioExt.MotivoTraslado = c_MotivoTraslado.Item01
                Case "02"
                    ComercioExt.MotivoTraslado = c_MotivoTraslado.Item02
                Case "03"
                    ComercioExt.MotivoTraslado = c_MotivoTraslado.Item03
                Case "04"
                    ComercioExt.MotivoTraslado = c_MotivoTraslado.Item04
                Case "05"
                    ComercioExt.MotivoTraslado = c_MotivoTraslado.Item05
                Case "99"
                    ComercioExt.MotivoTraslado = c_MotivoTraslado.Item99
            End Select
        Else
            ComercioExt.MotivoTrasladoSpecified = False
        End If
        ' TipoOperacion and ClaveDePedimento are fixed regardless of the arguments. The caller
        ' controls only whether the pedimento key is emitted.
        ComercioExt.TipoOperacion = c_TipoOperacion.Item2
        ComercioExt.ClaveDePedimentoSpecified = ClavePedimentoSpecified
        ComercioExt.ClaveDePedimento = c_ClavePedimento.A1
        ComercioExt.CertificadoOrigenSpecified = CertificadoOrigenSpecified
        ' The integer is assigned as given. The certificate number is recorded only when this
        ' value is 1 and the number is non-empty.
        ComercioExt.CertificadoOrigen = CertificadoOrigen
        If CertificadoOrigen = 1 Then
            If Not String.IsNullOrEmpty(NumCertificadoOrigen) Then
                ComercioExt.NumCertificadoOrigen = NumCertificadoOrigen
            End If
        End If
        If Not String.IsNullOrEmpty(NumExpConfiable) Then
            ComercioExt.NumeroExportadorConfiable = NumExpConfiable
        End If
        ComercioExt.IncotermSpecified = IncotermSpecified
        ' Maps a zero-based index to the Incoterm enum in the order listed. For example, 11 gives
        ' EXW and 14 gives FOB. Values outside 0–14 leave the previous Incoterm while
        ' IncotermSpecified still follows the caller.
        Select Case Incoterm
            Case 0
                ComercioExt.Incoterm = c_INCOTERM.CFR
            Case 1
                ComercioExt.Incoterm = c_INCOTERM.CIF
            Case 2
                ComercioExt.Incoterm = c_INCOTERM.CPT
            Case 3
                ComercioExt.Incoterm = c_INCOTERM.CIP
            Case 4
                ComercioExt.Incoterm = c_INCOTERM.DAF
            Case 5
                ComercioExt.Incoterm = c_INCOTERM.DAP
            Case 6
                ComercioExt.Incoterm = c_INCOTERM.DAT
            Case 7
                ComercioExt.Incoterm = c_INCOTERM.DES
            Case 8
                ComercioExt.Incoterm = c_INCOTERM.DEQ
            Case 9
                ComercioExt.Incoterm = c_INCOTERM.DDU
            Case 10
                ComercioExt.Incoterm = c_INCOTERM.DDP
            Case 11
                ComercioExt.Incoterm = c_INCOTERM.EXW
            Case 12
                ComercioExt.Incoterm = c_INCOTERM.FCA
            Case 13
                ComercioExt.Incoterm = c_INCOTERM.FAS
            Case 14
                ComercioExt.Incoterm = c_INCOTERM.FOB
        End Select
        ComercioExt.SubdivisionSpecified = SubdivisionSpecified
        ComercioExt.Subdivision = Subdivision
        If Not String.IsNullOrEmpty(Observaciones) Then
            ComercioExt.Observaciones = Observaciones
        End If
        ' The USD exchange rate is stored as received, without rounding.
        ComercioExt.TipoCambioUSDSpecified = tCambioUSDSpecified
        ComercioExt.TipoCambioUSD = tCambioUSD
        ComercioExt.TotalUSDSpecified = TotalUSDSpecified
        ' Rounds, then formats and parses back at PresicionMoneda decimals. With a precision of 2,
        ' 1500.456 becomes 1500.46, then "1,500.46", then 1500.46.
        ComercioExt.TotalUSD = CDec(FormatNumber(Round(TotalUSD, PresicionMoneda), PresicionMoneda))
    End Sub

    ''' <summary>
    ''' Fills the complement's issuer and its address. It requires `CreaComercioExt` to have created
    ''' `ComercioExt` first.
    ''' </summary>
    Public Sub ComExtEmisor(CURP As String, Calle As String, CodigoPostal As String, ColoniaSpecified As Boolean, Colonia As String, Estado As String,
                            LocalidadSpecified As Boolean, Localidad As String, MunicipioSpecified As Boolean, Municipio As String,
                            NumeroExterior As String, NumeroInterior As String, Pais As String, Referencia As String)

        If ComercioExt.Emisor Is Nothing Then
            ComercioExt.Emisor = New ComercioExteriorEmisor()
        End If

        If Not String.IsNullOrEmpty(CURP) Then
            ComercioExt.Emisor.Curp = CURP
        End If

        ' The address object is reused across calls, so a second call overwrites every field
        ' assigned below.
        If ComercioExt.Emisor.Domicilio Is Nothing Then
            ComercioExt.Emisor.Domicilio = New ComercioExteriorEmisorDomicilio
        End If
        ' Unlike Curp and Referencia, these address fields are copied even when empty or Nothing.
        ' The Specified flags for Colonia, Localidad and Municipio come from the caller.
        ComercioExt.Emisor.Domicilio.Calle = Calle
        ComercioExt.Emisor.Domicilio.CodigoPostal = CodigoPostal
        ComercioExt.Emisor.Domicilio.ColoniaSpecified = ColoniaSpecified
        ComercioExt.Emisor.Domicilio.Colonia = Colonia
        ComercioExt.Emisor.Domicilio.Estado = Estado
        ComercioExt.Emisor.Domicilio.LocalidadSpecified = LocalidadSpecified
        ComercioExt.Emisor.Domicilio.Localidad = Localidad
        ComercioExt.Emisor.Domicilio.MunicipioSpecified = MunicipioSpecified
        ComercioExt.Emisor.Domicilio.Municipio = Municipio
        ComercioExt.Emisor.Domicilio.NumeroExterior = NumeroExterior
        ComercioExt.Emisor.Domicilio.NumeroInterior = NumeroInterior
        ComercioExt.Emisor.Domicilio.Pais = Pais
        If Not String.IsNullOrEmpty(Referencia) Then
            ComercioExt.Emisor.Domicilio.Referencia = Referencia
        End If

    End Sub

    ''' <summary>
    ''' Appends one owner entry with its tax registration number and fiscal residence. It requires
    ''' an existing `ComercioExt`.
    ''' </summary>
    Public Sub ComExtPropietario(NumReg As String, Residencia As String)
        Dim MaxArray As Integer
        If ComercioExt.Propietario Is Nothing Then
            MaxArray = 0
        Else
            MaxArray = ComercioExt.Propietario.Count
        End If
        ReDim Preserve ComercioExt.Propietario(MaxArray)
        ComercioExt.Propietario(MaxArray) = New ComercioExteriorPropietario()
        ComercioExt.Propietario(MaxArray).NumRegIdTrib = NumReg
        ComercioExt.Propietario(MaxArray).ResidenciaFiscal = Residencia
    End Sub

    ''' <summary>
    ''' Fills the single receptor, creating it and its address on first use.
    ''' </summary>
    Public Sub ComExtReceptor(NumReg As String, Calle As String, CodigoPostal As String, Colonia As String, Estado As String,
                              Localidad As String, Municipio As String, NumeroExterior As String, NumeroInterior As String, Pais As String, Referencia As String)

        If ComercioExt.Receptor Is Nothing Then
            ComercioExt.Receptor = New ComercioExteriorReceptor()
        End If

        ' Empty arguments are skipped, so a repeated call keeps values set earlier for any
        ' argument passed empty.
        If Not String.IsNullOrEmpty(NumReg) Then
            ComercioExt.Receptor.NumRegIdTrib = NumReg
        End If

        If ComercioExt.Receptor.Domicilio Is Nothing Then
            ComercioExt.Receptor.Domicilio = New ComercioExteriorReceptorDomicilio()
        End If
        If Not String.IsNullOrEmpty(Calle) Then
            ComercioExt.Receptor.Domicilio.Calle = Calle
        End If
        If Not String.IsNullOrEmpty(CodigoPostal) Then
            ComercioExt.Receptor.Domicilio.CodigoPostal = CodigoPostal
        End If
        If Not String.IsNullOrEmpty(Colonia) Then
            ComercioExt.Receptor.Domicilio.Colonia = Colonia
        End If
        If Not String.IsNullOrEmpty(Estado) Then
            ComercioExt.Receptor.Domicilio.Estado = Estado
        End If
        If Not String.IsNullOrEmpty(Localidad) Then
            ComercioExt.Receptor.Domicilio.Localidad = Localidad
        End If
        If Not String.IsNullOrEmpty(Municipio) Then
            ComercioExt.Receptor.Domicilio.Municipio = Municipio
        End If
        If Not String.IsNullOrEmpty(NumeroExterior) Then
            ComercioExt.Receptor.Domicilio.NumeroExterior = NumeroExterior
        End If
        If Not String.IsNullOrEmpty(NumeroInterior) Then
            ComercioExt.Receptor.Domicilio.NumeroInterior = NumeroInterior
        End If
        If Not String.IsNullOrEmpty(Pais) Then
            ComercioExt.Receptor.Domicilio.Pais = Pais
        End If
        If Not String.IsNullOrEmpty(Referencia) Then
            ComercioExt.Receptor.Domicilio.Referencia = Referencia
        End If

    End Sub

    ''' <summary>
    ''' Appends a new recipient on every call. Each recipient gets exactly one address built from
    ''' the arguments.
    ''' </summary>
    Public Sub ComExtDestinatario(NumReg As String, Nombre As String, Calle As String, CodigoPostal As String, Colonia As String,
                                  Estado As String, Localidad As String, Municipio As String, NumeroExterior As String,
                                  NumeroInterior As String, Pais As String, Referencia As String)

        Dim MaxArray As Integer
        If ComercioExt.Destinatario Is Nothing Then
            MaxArray = 0
        Else
            MaxArray = ComercioExt.Destinatario.Count
        End If
        ReDim Preserve ComercioExt.Destinatario(MaxArray)
        ComercioExt.Destinatario(MaxArray) = New ComercioExteriorDestinatario()
        ComercioExt.Destinatario(MaxArray).NumRegIdTrib = NumReg
        ComercioExt.Destinatario(MaxArray).Nombre = Nombre

        ' The address is built in a local one-element array. Fields with null or empty arguments
        ' stay unassigned.
        Dim DomDestino(0) As ComercioExteriorDestinatarioDomicilio
        DomDestino(0) = New ComercioExteriorDestinatarioDomicilio()
        If Not String.IsNullOrEmpty(Calle) Then
            DomDestino(0).Calle = Calle
        End If
        If Not String.IsNullOrEmpty(CodigoPostal) Then
            DomDestino(0).CodigoPostal = CodigoPostal
        End If
        If Not String.IsNullOrEmpty(Colonia) Then
            DomDestino(0).Colonia = Colonia
        End If
        If Not String.IsNullOrEmpty(Estado) Then
            DomDestino(0).Estado = Estado
        End If
        If Not String.IsNullOrEmpty(Localidad) Then
            DomDestino(0).Localidad = Localidad
        End If
        If Not String.IsNullOrEmpty(Municipio) Then
            DomDestino(0).Municipio = Municipio
        End If
        If Not String.IsNullOrEmpty(NumeroExterior) Then
            DomDestino(0).NumeroExterior = NumeroExterior
        End If
        If Not String.IsNullOrEmpty(NumeroInterior) Then
            DomDestino(0).NumeroInterior = NumeroInterior
        End If
        If Not String.IsNullOrEmpty(Pais) Then
            DomDestino(0).Pais = Pais
        End If
        If Not String.IsNullOrEmpty(Referencia) Then
            DomDestino(0).Referencia = Referencia
        End If

        ' The new recipient's Domicilio starts as Nothing, so this creates a one-element array.
        ' The object made on the next line is replaced by the locally built address.
        ReDim Preserve ComercioExt.Destinatario(MaxArray).Domicilio(0)
        ComercioExt.Destinatario(MaxArray).Domicilio(0) = New ComercioExteriorDestinatarioDomicilio()
        ComercioExt.Destinatario(MaxArray).Domicilio(0) = DomDestino(0)
    End Sub

    ''' <summary>
    ''' Appends one merchandise line and returns the stored instance, so the caller can keep filling
    ''' it.
    ''' </summary>
    Public Function ComExtMercancias(noIdentificacion As String, ValorDolares As Decimal, CantAduanaSpecified As Boolean,
                             CantidadAduana As Decimal, FraArancelariaSpecified As Boolean, FraccionArancelaria As String,
                             UnAduanaSpecified As Boolean, UnidadAduana As String, ValUnAduanaSpecified As Boolean,
                             ValorUnitarioAduana As Decimal) As ComercioExteriorMercancia
        Dim MaxArray As Integer
        If ComercioExt.Mercancias Is Nothing Then
            MaxArray = 0
        Else
            ' Length and Count give the same element count for this array, matching the other
            ' append methods.
            MaxArray = ComercioExt.Mercancias.Length
        End If
        ReDim Preserve ComercioExt.Mercancias(MaxArray)
        ComercioExt.Mercancias(MaxArray) = New ComercioExteriorMercancia()
        ComercioExt.Mercancias(MaxArray).NoIdentificacion = noIdentificacion
        ' Both dollar values are rounded to PresicionMoneda decimals. Quantities, tariff fraction
        ' and unit are stored as passed, each with the Specified flag the caller supplies.
        ComercioExt.Mercancias(MaxArray).ValorDolares = Round(ValorDolares, PresicionMoneda)
        ComercioExt.Mercancias(MaxArray).CantidadAduanaSpecified = CantAduanaSpecified
        ComercioExt.Mercancias(MaxArray).CantidadAduana = CantidadAduana
        ComercioExt.Mercancias(MaxArray).FraccionArancelariaSpecified = FraArancelariaSpecified
        ComercioExt.Mercancias(MaxArray).FraccionArancelaria = FraccionArancelaria
        ComercioExt.Mercancias(MaxArray).UnidadAduanaSpecified = UnAduanaSpecified
        ComercioExt.Mercancias(MaxArray).UnidadAduana = UnidadAduana
        ComercioExt.Mercancias(MaxArray).ValorUnitarioAduanaSpecified = ValUnAduanaSpecified
        ComercioExt.Mercancias(MaxArray).ValorUnitarioAduana = Round(ValorUnitarioAduana, PresicionMoneda)
        Return ComercioExt.Mercancias(MaxArray)
    End Function

End Class
