' Fills the comprobante held in Me.Comprobante with receiver data, issue place, concept lines and
' their per-line taxes, then derives document totals from those lines. ConceptoNuevo appends a
' concept, grows SubTotal, registers a producto in productos and returns the stored concept, which
' the caller passes to TrasladoImpuesto and RetencionImpuesto to attach tax entries.
' calculaDescuento and calculaImpuestosRetenidos walk every concept afterwards, so they only see
' lines and taxes added before they run. The Limite functions give lower and upper tolerance
' bounds for an amount computed from rounded inputs, using half a unit of the last kept decimal;
' truncate does the string-based cutting that the lower bounds need.
Imports System.Xml.Serialization
Imports System.Xml.Schema
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Drawing
Imports System.Drawing.Imaging
Imports SSLMain.SellarSAT
Imports SSLMain.complementoPagoV10
Imports SSLMain.SellarSAT.SAT
Imports SSLMain.VBMath
Imports SSLMain.xComplementosPago


Partial Public Class CFDI33

    ''' <summary>
    ''' Replaces any existing Receptor with a fresh one, so earlier receiver data is lost on a
    ''' second call. usoCFDI is compared trimmed and lower-cased against each code; a code that
    ''' matches none leaves UsoCFDI at the value a new ComprobanteReceptor starts with. Passing
    ''' Nothing for usoCFDI or NumRegTributario throws at the Trim calls.
    ''' </summary>
    Public Sub datosReceptor(rfc As String, nombre As String, usoCFDI As String, Optional NumRegTributario As String = "", Optional ResidenciaFiscal As String = "")
        'Receptor
        Me.Comprobante.Receptor = New ComprobanteReceptor
        Me.Comprobante.Receptor.Rfc = Ad(rfc)
        If Not String.IsNullOrEmpty(nombre) Then
            Me.Comprobante.Receptor.Nombre = Ad(nombre)
        End If
        ' The codes are distinct, so at most one of these independent If lines assigns; an input
        ' such as " G03 " matches the third line.
        If (usoCFDI.Trim.ToLower = "g01") Then Me.Comprobante.Receptor.UsoCFDI = c_UsoCFDI.G01
        If (usoCFDI.Trim.ToLower = "g02") Then Me.Comprobante.Receptor.UsoCFDI = c_UsoCFDI.G02
        If (usoCFDI.Trim.ToLower = "g03") Then Me.Comprobante.Receptor.UsoCFDI = c_UsoCFDI.G03
        If (usoCFDI.Trim.ToLower = "i01") Then Me.Comprobante.Receptor.UsoCFDI = c_UsoCFDI.I01
        If (usoCFDI.Trim.ToLower = "i02") Then Me.Comprobante.Receptor.UsoCFDI = c_UsoCFDI.I02
        If (usoCFDI.Trim.ToLower = "i03") Then Me.Comprobante.Receptor.UsoCFDI = c_UsoCFDI.I03
        If (usoCFDI.Trim.ToLower = "i04") Then Me.Comprobante.Receptor.UsoCFDI = c_UsoCFDI.I04
        If (usoCFDI.Trim.ToLower = "i05") Then Me.Comprobante.Receptor.UsoCFDI = c_UsoCFDI.I05
        If (usoCFDI.Trim.ToLower = "i06") Then Me.Comprobante.Receptor.UsoCFDI = c_UsoCFDI.I06
        If (usoCFDI.Trim.ToLower = "i07") Then Me.Comprobante.Receptor.UsoCFDI = c_UsoCFDI.I07
        If (usoCFDI.Trim.ToLower = "i08") Then Me.Comprobante.Receptor.UsoCFDI = c_UsoCFDI.I08
        If (usoCFDI.Trim.ToLower = "d01") Then Me.Comprobante.Receptor.UsoCFDI = c_UsoCFDI.D01
        If (usoCFDI.Trim.ToLower = "d02") Then Me.Comprobante.Receptor.UsoCFDI = c_UsoCFDI.D02
        If (usoCFDI.Trim.ToLower = "d03") Then Me.Comprobante.Receptor.UsoCFDI = c_UsoCFDI.D03
        If (usoCFDI.Trim.ToLower = "d04") Then Me.Comprobante.Receptor.UsoCFDI = c_UsoCFDI.D04
        If (usoCFDI.Trim.ToLower = "d05") Then Me.Comprobante.Receptor.UsoCFDI = c_UsoCFDI.D05
        If (usoCFDI.Trim.ToLower = "d06") Then Me.Comprobante.Receptor.UsoCFDI = c_UsoCFDI.D06
        If (usoCFDI.Trim.ToLower = "d07") Then Me.Comprobante.Receptor.UsoCFDI = c_UsoCFDI.D07
        If (usoCFDI.Trim.ToLower = "d08") Then Me.Comprobante.Receptor.UsoCFDI = c_UsoCFDI.D08
        If (usoCFDI.Trim.ToLower = "d09") Then Me.Comprobante.Receptor.UsoCFDI = c_UsoCFDI.D09
        If (usoCFDI.Trim.ToLower = "d10") Then Me.Comprobante.Receptor.UsoCFDI = c_UsoCFDI.D10
        If (usoCFDI.Trim.ToLower = "p01") Then Me.Comprobante.Receptor.UsoCFDI = c_UsoCFDI.P01


        ' ResidenciaFiscal is only looked at when a tax registration number is given, and
        ' NumRegIdTrib is stored untrimmed even though the test uses the trimmed value.
        If Not String.IsNullOrEmpty(NumRegTributario.Trim()) Then
            Me.Comprobante.Receptor.NumRegIdTrib = NumRegTributario

            If Not String.IsNullOrEmpty(ResidenciaFiscal.Trim) Then
                Me.Comprobante.Receptor.ResidenciaFiscalSpecified = True
                Me.Comprobante.Receptor.ResidenciaFiscal = ResidenciaFiscal
            End If
        End If

    End Sub
    Public Sub datosExpedidoEn(codigoPostal As String)
        'ExpedidoEn
        Me.Comprobante.LugarExpedicion = codigoPostal
    End Sub
    ''' <summary>
    ''' Appends one concept and returns it. The importe is rebuilt here from the rounded unit price,
    ''' quantity and nIepsLitro, not taken from the importe argument. The discount is read as a
    ''' percentage on invoices and as an amount when nomina is set. SubTotal grows by the
    ''' undiscounted importe, and discounts are totalled separately by calculaDescuento.
    ''' </summary>
    Public Function ConceptoNuevo(clabeProdServ As String,
                                  cantidad As Decimal,
                                  descripcion As String,
                                  importe As Decimal,
                                  noIdentificacion As String,
                                  claveunidad As String,
                                  unidad As String,
                                  valorUnitario As Decimal,
                                  impuesto As String,
                                  tipoFactor As String,
                                  tasa As Decimal,
                                  descuento As Decimal,
                                  Optional nIepsLitro As Decimal = 0,
                                  Optional nPrecioPublico As Decimal = 0
                                 ) As ComprobanteConcepto
        'Agrega Concepto
        Dim contarConceptos As Integer
        Dim i As Integer ' Entero auxiliar de conteo
        Dim TasaP As Decimal
        Dim DescuentoP As Decimal

        'Conteo de conceptos
        If Me.Comprobante.Conceptos Is Nothing Then
            contarConceptos = 0
        Else
            contarConceptos = Me.Comprobante.Conceptos.Length
        End If

        ' Rounding first makes Importe and the SubTotal increment use the same price that is
        ' written to ValorUnitario, so SubTotal matches the sum of the line amounts at Presicion
        ' decimals.
        valorUnitario = Round(valorUnitario, Presicion)

        'Agregar nuevo concepto a la lista de conceptos
        ReDim Preserve Me.Comprobante.Conceptos(contarConceptos)

        ' ReDim Preserve above kept the old concepts and made the array contarConceptos+1 long.
        ' With two concepts already present, the array grows to three and the new line goes at
        ' index 2.
        i = contarConceptos 'Entero auxiliar de conteo

        'Conceptos
        Me.Comprobante.Conceptos(i) = New ComprobanteConcepto
        Me.Comprobante.Conceptos(i).ClaveProdServ = clabeProdServ
        Me.Comprobante.Conceptos(i).Cantidad = cantidad
        Me.Comprobante.Conceptos(i).Descripcion = descripcion
        Me.Comprobante.Conceptos(i).ValorUnitario = valorUnitario

        ' Both branches compute the same rounded value. For example, unit price 12.50, quantity 3
        ' and nIepsLitro 0.40 give 37.50 + 1.20 = 38.70. When pagos is Nothing the value passes
        ' through FormatNumber's string and is converted back on assignment.
        If pagos Is Nothing Then
            Me.Comprobante.Conceptos(i).Importe = FormatNumber(Round(valorUnitario * cantidad + nIepsLitro * cantidad, Presicion), Presicion)
        Else
            Me.Comprobante.Conceptos(i).Importe = Round(valorUnitario * cantidad + nIepsLitro * cantidad, Presicion) 'Se hace esto debido que  #Error de redondeo
        End If

        If Not String.IsNullOrEmpty(noIdentificacion) Then
            Me.Comprobante.Conceptos(i).NoIdentificacion = noIdentificacion
        End If


        ' claveunidad is stored trimmed, while unidad below is stored as given. Either argument
        ' being Nothing throws at Trim.
        If (claveunidad.Trim.Length > 0) Then
            Me.Comprobante.Conceptos(i).ClaveUnidad = claveunidad.Trim
        End If

        If (unidad.Trim.Length > 0) Then
            Me.Comprobante.Conceptos(i).Unidad = unidad
        End If

        'Precio publico
        Dim myproducto As producto
        ' Pairs the stored concept with its public price. productos gains one entry per call, in
        ' the same order as Conceptos.
        myproducto = New producto()
        myproducto.Concepto = Me.Comprobante.Conceptos(i)
        myproducto.PrecioPublico = nPrecioPublico

        'Conceptos 'Productos
        productos.Add(myproducto)

        'Agregar Impuestos

        TasaP = Convert.ToDecimal(tasa)

        DescuentoP = descuento

        ' On invoices the discount is a percentage of price times quantity. For example, price
        ' 100, quantity 2 and descuento 10 give 20.00. In payroll the argument is already the
        ' amount and is rounded to PresicionMoneda instead.
        If nomina Is Nothing Then
            If DescuentoP > 0 Then
                DescuentoP = valorUnitario * cantidad * (descuento / 100)
                Me.Comprobante.Conceptos(i).DescuentoSpecified = True
                Me.Comprobante.Conceptos(i).Descuento = Round(DescuentoP, Presicion)
                ' The undiscounted Importe is added, so SubTotal stays gross and the discount is
                ' carried on the concept.
                Me.Comprobante.SubTotal += Me.Comprobante.Conceptos(i).Importe
            Else
                Me.Comprobante.Conceptos(i).DescuentoSpecified = False
                ' This adds rounded price times quantity plus the per-litre term, as in Importe.
                Me.Comprobante.SubTotal += Round(valorUnitario * Me.Comprobante.Conceptos(i).Cantidad + nIepsLitro * cantidad, Presicion)
            End If
        Else 'En caso de Nomina
            If DescuentoP > 0 Then
                Me.Comprobante.Conceptos(i).DescuentoSpecified = True
                Me.Comprobante.Conceptos(i).Descuento = Round(descuento, PresicionMoneda)
            Else
                Me.Comprobante.Conceptos(i).DescuentoSpecified = False
            End If
        End If

        ' The caller needs this same concept to attach its Traslados and Retenciones.
        Return Me.Comprobante.Conceptos(i)

    End Function 'Agrega el concepto de la factura.

    ''' <summary>
    ''' Lower bound for a tax amount. The base is reduced by half a unit of the last decimal (0.005
    ''' when the exponent is 2), multiplied by the rate, and truncated rather than rounded. For
    ''' example, base 100.00 at 0.16 gives 99.995 × 0.16 = 15.9992, which truncates to 15.99.
    ''' </summary>
    Public Function LimiteInferiorIMP(ByVal Base As Decimal, ByVal Impuesto As Decimal, ByVal Presicion As Integer) As Decimal
        Dim nValor As Decimal

        nValor = truncate(((Base - (10 ^ (-Val2(Presicion))) / 2) * Impuesto), Presicion)

        Return nValor
    End Function
    ''' <summary>
    ''' Upper bound to match LimiteInferiorIMP. The base is raised by just under half a unit, and
    ''' the tiny subtraction keeps it below the exact midpoint. For example, base 100.00 at 0.16
    ''' gives about 16.0008, which rounds to 16.00.
    ''' </summary>
    Public Function LimiteSuperiorIMP(ByVal Base As Decimal, ByVal Impuesto As Decimal, ByVal Presicion As Integer) As Decimal
        Dim nValor As Decimal

        nValor = Round(((Base + (10 ^ (-Val2(Presicion))) / 2 - 0.000000000001) * Impuesto), Presicion)

        Return nValor
    End Function
    ''' <summary>
    ''' Lower bound for quantity times unit price when both inputs may have been rounded. Each input
    ''' is lowered by half a unit before multiplying. For example, 2 × 10 at two decimals gives
    ''' 1.995 × 9.995 = 19.940025, which truncates to 19.94.
    ''' </summary>
    Public Function LimiteInferiorDET(ByVal Cantidad As Decimal, ByVal ValorUnitario As Decimal, ByVal Presicion As Integer) As Decimal
        Dim nValor As Decimal

        nValor = truncate(((Cantidad - (10 ^ (-Val2(Presicion))) / 2) * (ValorUnitario - (10 ^ (-Val2(Presicion))) / 2)), Presicion)

        Return nValor
    End Function
    Public Function LimiteSuperiorDET(ByVal Cantidad As Decimal, ByVal ValorUnitario As Decimal, ByVal Presicion As Integer) As Decimal
        Dim nValor As Decimal

        ' Holds the product as a Double because the power terms already produce Double arithmetic.
        Dim latemp As Double
        latemp = ((Cantidad + (10 ^ (-Val2(Presicion))) / 2 - 0.000000000001) * (ValorUnitario + (10 ^ (-Val2(Presicion))) / 2 - 0.000000000001))
        ' The result is rounded to Presicion decimals. For example, 2 x 10 gives about 20.0600,
        ' which becomes 20.06.
        nValor = Round(latemp, Presicion)

        Return nValor
    End Function
    ''' <summary>
    ''' Cuts a number to the given count of decimals without rounding by working on its text. The
    ''' result is returned as a Double, converted from the cut string. For example, 15.9992 with
    ''' decimals 2 gives "15.99". A value with fewer decimals than requested, or with no separator,
    ''' comes back whole.
    ''' </summary>
    Function truncate(ByVal num, ByVal decimals) As Double
        Dim strnum As String
        Dim lenCount As Integer
        Dim pointPos As Integer
        Dim commaPos As Integer
        Dim loc As Object
        ' convert number to string
        strnum = num
        ' get length of string
        lenCount = Len(strnum)
        ' Find the position of the decimal point
        pointPos = InStr(strnum, ".")
        ' Find the position of the comma
        commaPos = InStr(strnum, ",")
        ' If there is a decimal point add its position to the # of decimals you want to keep
        If pointPos > 0 Then
            ' loc is the count of characters to keep: everything up to the separator plus the
            ' requested decimals. For "15.9992" the point is at position 3, so loc is 5.
            loc = pointPos + decimals
            ' If there is a comma add its position to the # of decimals you want to keep
        ElseIf commaPos > 0 Then
            ' Handles cultures whose number text uses a comma as the decimal separator. The point
            ' is checked first.
            loc = commaPos + decimals
        Else
            loc = lenCount
        End If
        strnum = Left(strnum, loc)

        Return strnum

    End Function
    ''' <summary>
    ''' Builds one transferred-tax entry and appends it to the concept's Traslados. Base and Importe
    ''' are rounded to Presicion and passed through FormatNumber. For "Exento", both Importe and
    ''' TasaOCuota are marked as not specified. A tax or factor name outside the listed cases leaves
    ''' that field at its default.
    ''' </summary>
    Public Sub TrasladoImpuesto(concepto As ComprobanteConcepto,
                           nBase As Decimal,
                           nImpuesto As Decimal,
                           tipoImpuesto As String,
                           TipoFactor As String,
                           TasaCuota As Decimal,
                           Optional nImpuestoOtro As Double = 0)

        Dim imp As ComprobanteConceptoImpuestosTraslado = New ComprobanteConceptoImpuestosTraslado()
        imp.Base = FormatNumber(Round(nBase, Presicion), Presicion)
        If TipoFactor.ToUpper() <> "EXENTO" Then
            imp.ImporteSpecified = True
            imp.Importe = FormatNumber(Round(nImpuesto, Presicion), Presicion)
        Else
            imp.ImporteSpecified = False
        End If
        Select Case tipoImpuesto.ToUpper()  'recibire (IVA, IEPS, ISR)
            Case "ISR"
                imp.Impuesto = c_Impuesto.Item001
            Case "IVA"
                imp.Impuesto = c_Impuesto.Item002
            Case "IEPS"
                imp.Impuesto = c_Impuesto.Item003
        End Select
        Select Case TipoFactor.ToUpper() 'recibire (Tasa, Cuota, Exento)
            Case "TASA"
                imp.TipoFactor = c_TipoFactor.Tasa
            Case "CUOTA"
                imp.TipoFactor = c_TipoFactor.Cuota
            Case "EXENTO"
                imp.TipoFactor = c_TipoFactor.Exento
        End Select
        'Hacer esta comparacion antes de llenar el siguiente campo
        If TipoFactor.ToUpper() <> "EXENTO" Then
            imp.TasaOCuotaSpecified = True
            imp.TasaOCuota = TasaCuota
        Else
            imp.TasaOCuotaSpecified = False
        End If

        'Valida si en el objeto de impuestos hay traslados, si no la nueva cantidad de objetos empieza en 0, si hay imepuestos la nueva cantidad de objetos sera Count+1
        Dim nuevoTamano As Integer = 0
        ' Impuestos and Traslados are created lazily, so the first tax added to a concept starts
        ' the array.
        If concepto.Impuestos Is Nothing Then concepto.Impuestos = New ComprobanteConceptoImpuestos()
        If concepto.Impuestos.Traslados Is Nothing Then
            nuevoTamano = 0
        Else
            'Nuevo tamaño del objeto Traslado
            nuevoTamano = concepto.Impuestos.Traslados.Count()
        End If

        ' Grows the array by one while keeping earlier entries. A concept with one traslado ends
        ' up with two, and the new one goes at index 1.
        ReDim Preserve concepto.Impuestos.Traslados(nuevoTamano)

        concepto.Impuestos.Traslados(nuevoTamano) = New ComprobanteConceptoImpuestosTraslado
        concepto.Impuestos.Traslados(nuevoTamano) = imp


    End Sub

    ''' <summary>
    ''' Same appending scheme as TrasladoImpuesto, but for withholdings: Importe and TasaOCuota are
    ''' always written, whatever the factor. Base and amount arrive as Double and are rounded to
    ''' Presicion before formatting.
    ''' </summary>
    Public Sub RetencionImpuesto(concepto As ComprobanteConcepto, nBase As Double, nImpuesto As Double, tipoImpuesto As String, TipoFactor As String, TasaCuota As Decimal)

        Dim imp As ComprobanteConceptoImpuestosRetencion = New ComprobanteConceptoImpuestosRetencion()

        imp.Base = FormatNumber(Round(nBase, Presicion), Presicion)
        imp.Importe = FormatNumber(Round(nImpuesto, Presicion), Presicion)
        Select Case tipoImpuesto.ToUpper()  'recibire (IVA, IEPS, ISR)
            Case "ISR"
                imp.Impuesto = c_Impuesto.Item001
            Case "IVA"
                imp.Impuesto = c_Impuesto.Item002
            Case "IEPS"
                imp.Impuesto = c_Impuesto.Item003
        End Select
        Select Case TipoFactor.ToUpper()  'recibire (Tasa, Cuota, Exento)
            Case "TASA"
                imp.TipoFactor = c_TipoFactor.Tasa
            Case "CUOTA"
                imp.TipoFactor = c_TipoFactor.Cuota
            Case "EXENTO"
                imp.TipoFactor = c_TipoFactor.Exento
        End Select
        imp.TasaOCuota = TasaCuota

        'Valida si en el objeto de impuestos hay retenciones, si no la nueva cantidad de objetos empieza en 0, si hay imepuestos la nueva cantidad de objetos sera Count+1
        Dim nuevoTamano As Integer = 0
        ' Creates the containers on first use, as in TrasladoImpuesto.
        If concepto.Impuestos Is Nothing Then concepto.Impuestos = New ComprobanteConceptoImpuestos()
        If concepto.Impuestos.Retenciones Is Nothing Then
            nuevoTamano = 0
        Else
            'Nuevo tamaño del objeto Retencion
            nuevoTamano = concepto.Impuestos.Retenciones.Count()
        End If

        ReDim Preserve concepto.Impuestos.Retenciones(nuevoTamano)

        concepto.Impuestos.Retenciones(nuevoTamano) = New ComprobanteConceptoImpuestosRetencion
        concepto.Impuestos.Retenciones(nuevoTamano) = imp


    End Sub

    ''' <summary>
    ''' Records a document-level transferred tax in impuestosTrasladadosAdicionales. It is not
    ''' attached to any concept, so the per-concept totals here never include it.
    ''' </summary>
    Public Sub agregaImpuestoTraslado(importe As Decimal, impuesto As String, tasa As Decimal)
        Dim impuestoC As impuestosTrasladados
        impuestoC = New impuestosTrasladados()
        impuestoC.importe = importe
        impuestoC.impuesto = impuesto
        impuestoC.tasa = tasa
        impuestosTrasladadosAdicionales.Add(impuestoC)
    End Sub

    ''' <summary>
    ''' Sums Descuento over all concepts, including those whose discount is not marked specified.
    ''' The total is rounded to PresicionMoneda with midpoints away from zero, so 12.345 becomes
    ''' 12.35 at two decimals. If Conceptos is Nothing, the loop throws, the empty Catch swallows
    ''' it, and the document discount fields keep their previous values.
    ''' </summary>
    Public Sub calculaDescuento()
        Dim Mdescuento As Decimal = New Decimal()
        Dim LaFactura As Comprobante
        Try

            LaFactura = Me.Comprobante

            For Each Concepto In LaFactura.Conceptos
                Mdescuento = Mdescuento + Concepto.Descuento
            Next

            If (Mdescuento > 0) Then
                Me.Comprobante.Descuento = Math.Round(Mdescuento, PresicionMoneda, MidpointRounding.AwayFromZero)
                Me.Comprobante.DescuentoSpecified = True
            Else
                Me.Comprobante.DescuentoSpecified = False
            End If

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Totals IVA (Item002) and ISR (Item001) withholdings across all concepts; other withheld
    ''' taxes are not counted. Retenciones is called once per tax, with the total rounded to
    ''' PresicionMoneda, only when at least one entry exists and the sum is positive. For example,
    ''' two IVA withholdings of 10.6667 each sum to 21.3334, which is passed as 21.33.
    ''' </summary>
    Public Sub calculaImpuestosRetenidos()
        Dim nRetIva As Integer = 0
        Dim nRetIsr As Integer = 0
        Dim Miva As New Decimal()
        Dim Misr As New Decimal()
        Try

            For Each Concepto In Me.Comprobante.Conceptos
                If Not Concepto.Impuestos Is Nothing Then
                    If Not Concepto.Impuestos.Retenciones Is Nothing Then
                        For Each retencion In Concepto.Impuestos.Retenciones
                            If retencion.Impuesto = c_Impuesto.Item002 Then  'Retencion de IVA
                                nRetIva += 1
                                Miva += retencion.Importe
                            End If
                            If retencion.Impuesto = c_Impuesto.Item001 Then  'Retencion de ISR
                                nRetIsr += 1
                                Misr += retencion.Importe
                            End If
                        Next 'recorre los impuestos retenidos
                    End If
                End If
            Next
            If nRetIva > 0 Then 'Si hay una retencion de IVA
                If Miva > 0 Then 'Si hay IVA retenido
                    Retenciones("IVA", Math.Round(Miva, PresicionMoneda))
                End If
            End If
            If nRetIsr > 0 Then 'Si hay una retencion de ISR
                If Misr > 0 Then 'Si hay ISR retenido
                    Retenciones("ISR", Math.Round(Misr, PresicionMoneda))
                End If
            End If

        Catch ex As Exception
            ' The full exception text is logged and execution continues, so the caller gets no
            ' error signal and only part of the totals may have been passed on.
            LogErrorFile(String.Format("Error CalculaImpuestosRetenidos: {0}", ex.ToString()))

        End Try


    End Sub

End Class
