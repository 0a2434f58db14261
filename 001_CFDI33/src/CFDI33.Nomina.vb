' Builds the payroll complement of the CFDI voucher by appending entries to arrays on the shared
' `nomina` object and keeping running totals on that object. Each add method grows its array by
' one with ReDim Preserve and fills the new last slot. agregaPercepcion and agregaDescuento
' accumulate the exempt, taxed, severance, retirement, withheld-tax and other-deduction totals.
' nominaHorasExtras attaches overtime rows to a perception that agregaPercepcion returned.
' nominaTotales turns those running totals into the payroll totals, the voucher's SubTotal,
' Descuento and Total, and a single concept line, so it must run after every perception, deduction
' and other payment has been added.
Partial Public Class CFDI33



    ''' <summary>
    ''' Agrega quien presta el servicio de subcontratación.
    ''' </summary>
    ''' <param name="RFCLabora">Clave en el Registro Federal de Contribuyentes de quien presta el servicio de subcontratación.</param>
    ''' <param name="PorcentajeTiempo">Porcentaje del tiempo efectuado por el trabajador en un determinado periodo de pago, a la prestación del servicio, relativo con el prestador de subcontratación.</param>
    Public Sub agregaSubContratacion(RFCLabora As String, PorcentajeTiempo As String)
        ' The new element's index is 0 when the array is still Nothing, otherwise the current
        ' Count. After ReDim Preserve with that bound, index c is the last slot. Example: with two
        ' subcontracting entries, c is 2 and the array grows to three elements.
        Dim c As Integer
        ' nomina.Receptor must already exist, because this method only creates the SubContratacion
        ' array, not the receiver.
        If nomina.Receptor.SubContratacion Is Nothing Then
            c = 0
        Else
            c = nomina.Receptor.SubContratacion.Count
        End If

        ' ReDim Preserve allocates an array with upper bound c and copies the existing entries
        ' into it, so earlier entries keep their positions.
        ReDim Preserve nomina.Receptor.SubContratacion(c)

        nomina.Receptor.SubContratacion(c) = New NominaReceptorSubContratacion
        nomina.Receptor.SubContratacion(c).RfcLabora = RFCLabora
        ' CDec parses the percentage text with the current culture. A non-numeric or empty string
        ' throws here, after the new element has already been appended with RfcLabora set.
        nomina.Receptor.SubContratacion(c).PorcentajeTiempo = CDec(PorcentajeTiempo)

    End Sub

    ''' <summary>
    ''' Agrega percepcion  Ingresos en efectivo, en especie o en servicios que recibe el trabajador como contraprestación por sus servicios. Estos pueden ser sueldos y salarios, compensaciones, gratificaciones o cualquier otro como prima dominical, vacacional, dominical, quinquenio, etc.
    ''' </summary>
    ''' <param name="Clave">Valor obtenido del catálogo c_TipoPercepcion, que identifica el tipo de percepción de que se trate.</param>
    ''' <param name="Concepto">Descripción breve de la percepción.</param>
    ''' <param name="ImporteExento">Monto de la percepción que ha sido clasificado como exento.</param>
    ''' <param name="ImporteGravado">Monto de la percepción gravado.</param>
    ''' <param name="TipoPercepcion">Clave numerica correspondiente al tipo de percepcion contenida en el catalogo c_TipoPercepcion </param>
    ''' <returns>Retorna las percepciones agregardas a una nomina</returns>
    Public Function agregaPercepcion(Clave As String, Concepto As String, ImporteExento As Decimal, ImporteGravado As Decimal, TipoPercepcion As String, TotalSeparacionIndemnizacion As Decimal, TotalJubilacionPensionRetiro As Decimal, IngresoAcumulable As Decimal, IngresoNoAcumulable As Decimal, MontoDiario As Decimal, TotalPagado As Decimal, NumAniosServicio As Integer, UltimoSueldoMensOrd As Decimal) As NominaPercepcionesPercepcion

        ' The Percepciones container is created on the first perception, so callers never need to
        ' create it themselves.
        If nomina.Percepciones Is Nothing Then
            nomina.Percepciones = New NominaPercepciones
        End If

        Dim c As Long
        ' The first perception resets the voucher's Total, SubTotal and Descuento to zero and
        ' marks Descuento as emitted. nominaTotales later overwrites these values, and clears the
        ' Descuento flag when no deductions exist.
        If nomina.Percepciones.Percepcion Is Nothing Then
            Comprobante.Total = 0
            Comprobante.SubTotal = 0
            Comprobante.Descuento = 0
            Comprobante.DescuentoSpecified = True
            c = 0
        Else
            c = nomina.Percepciones.Percepcion.Count
        End If

        ' This uses the same grow-by-one pattern as the subcontracting list: c equals the old
        ' Count, so it indexes the newly added last slot.
        ReDim Preserve nomina.Percepciones.Percepcion(c)

        nomina.Percepciones.Percepcion(c) = New NominaPercepcionesPercepcion
        ' Text and amounts pass through Ad before they are stored.
        nomina.Percepciones.Percepcion(c).Clave = Ad(Clave)
        nomina.Percepciones.Percepcion(c).Concepto = Ad(Concepto)
        ' Each amount goes from Decimal to String with CStr, through Ad, and back with CDec, so
        ' the text that comes back must parse as a decimal under the current culture or CDec
        ' throws.
        nomina.Percepciones.Percepcion(c).ImporteExento = CDec(Ad(CStr(ImporteExento)))
        nomina.Percepciones.Percepcion(c).ImporteGravado = CDec(Ad(CStr(ImporteGravado)))

        ' Every comparison runs in turn, and there is no Else. Only the exact three-digit codes
        ' listed set TipoPercepcion, after trimming spaces, so " 001 " matches but "1" does not.
        ' Any other code, such as "007", leaves the enum at its default value.
        If TipoPercepcion.Trim.ToLower = "001" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item001
        If TipoPercepcion.Trim.ToLower = "002" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item002
        If TipoPercepcion.Trim.ToLower = "003" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item003
        If TipoPercepcion.Trim.ToLower = "004" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item004
        If TipoPercepcion.Trim.ToLower = "005" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item005
        If TipoPercepcion.Trim.ToLower = "006" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item006
        If TipoPercepcion.Trim.ToLower = "009" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item009
        If TipoPercepcion.Trim.ToLower = "010" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item010
        If TipoPercepcion.Trim.ToLower = "011" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item011
        If TipoPercepcion.Trim.ToLower = "012" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item012
        If TipoPercepcion.Trim.ToLower = "013" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item013
        If TipoPercepcion.Trim.ToLower = "014" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item014
        If TipoPercepcion.Trim.ToLower = "015" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item015
        If TipoPercepcion.Trim.ToLower = "019" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item019
        If TipoPercepcion.Trim.ToLower = "020" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item020
        If TipoPercepcion.Trim.ToLower = "021" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item021
        If TipoPercepcion.Trim.ToLower = "022" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item022
        If TipoPercepcion.Trim.ToLower = "023" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item023
        If TipoPercepcion.Trim.ToLower = "024" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item024
        If TipoPercepcion.Trim.ToLower = "025" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item025
        If TipoPercepcion.Trim.ToLower = "026" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item026
        If TipoPercepcion.Trim.ToLower = "027" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item027
        If TipoPercepcion.Trim.ToLower = "028" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item028
        If TipoPercepcion.Trim.ToLower = "029" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item029
        If TipoPercepcion.Trim.ToLower = "030" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item030
        If TipoPercepcion.Trim.ToLower = "031" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item031
        If TipoPercepcion.Trim.ToLower = "032" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item032
        If TipoPercepcion.Trim.ToLower = "033" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item033
        If TipoPercepcion.Trim.ToLower = "034" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item034
        If TipoPercepcion.Trim.ToLower = "035" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item035
        If TipoPercepcion.Trim.ToLower = "036" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item036
        If TipoPercepcion.Trim.ToLower = "037" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item037
        If TipoPercepcion.Trim.ToLower = "038" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item038
        If TipoPercepcion.Trim.ToLower = "039" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item039
        If TipoPercepcion.Trim.ToLower = "044" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item044
        If TipoPercepcion.Trim.ToLower = "045" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item045
        If TipoPercepcion.Trim.ToLower = "046" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item046
        If TipoPercepcion.Trim.ToLower = "047" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item047
        If TipoPercepcion.Trim.ToLower = "048" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item048
        If TipoPercepcion.Trim.ToLower = "049" Then nomina.Percepciones.Percepcion(c).TipoPercepcion = c_TipoPercepcion.Item049

        ' Adding a type other than 022, 023 or 025 afterwards keeps the flag set while an amount
        ' has already been summed into TotalSeparacionIndemnizacion.
        If TipoPercepcion.Trim.ToLower = "022" Or TipoPercepcion.Trim.ToLower = "023" Or TipoPercepcion.Trim.ToLower = "025" Then

            ' The TotalSeparacionIndemnizacion argument only counts for codes 022, 023 and 025.
            ' For every other type it is ignored.
            nomina.Percepciones.TotalSeparacionIndemnizacionSpecified = True
            nomina.Percepciones.TotalSeparacionIndemnizacion += TotalSeparacionIndemnizacion
        Else
            ' For any other type, the flag is recomputed from the accumulated sum, so it stays off
            ' until a severance amount has been added.
            nomina.Percepciones.TotalSeparacionIndemnizacionSpecified = (nomina.Percepciones.TotalSeparacionIndemnizacion <> 0)
        End If

        ' Same rule as the severance flag: the retirement total stays emitted once an amount has
        ' been summed, and the sum keeps every 039 or 044 amount.
        If TipoPercepcion.Trim.ToLower = "039" Or TipoPercepcion.Trim.ToLower = "044" Then

            nomina.Percepciones.TotalJubilacionPensionRetiroSpecified = True
            nomina.Percepciones.TotalJubilacionPensionRetiro += TotalJubilacionPensionRetiro
        Else
            ' The retirement flag follows the same rule as the severance flag: it reflects whether
            ' anything has been summed so far.
            nomina.Percepciones.TotalJubilacionPensionRetiroSpecified = (nomina.Percepciones.TotalJubilacionPensionRetiro <> 0)
        End If

        ' Each 039 call replaces the whole JubilacionPensionRetiro block, so only the last call's
        ' details survive while the total keeps accumulating. Example: 039 calls with 100 and then
        ' 200 give TotalJubilacionPensionRetiro 300 but TotalUnaExhibicion 200.
        If TipoPercepcion.Trim.ToLower = "039" Then
            nomina.Percepciones.JubilacionPensionRetiro = New NominaPercepcionesJubilacionPensionRetiro
            nomina.Percepciones.JubilacionPensionRetiro.TotalUnaExhibicionSpecified = True
            nomina.Percepciones.JubilacionPensionRetiro.TotalUnaExhibicion = TotalJubilacionPensionRetiro
            nomina.Percepciones.JubilacionPensionRetiro.IngresoAcumulable = IngresoAcumulable
            nomina.Percepciones.JubilacionPensionRetiro.IngresoNoAcumulable = IngresoNoAcumulable
        End If
        ' A 044 call also replaces the block, which drops any single-payment fields set by an
        ' earlier 039. TotalParcialidad takes this call's argument, not the accumulated total.
        If TipoPercepcion.Trim.ToLower = "044" Then
            nomina.Percepciones.JubilacionPensionRetiro = New NominaPercepcionesJubilacionPensionRetiro
            nomina.Percepciones.JubilacionPensionRetiro.TotalParcialidadSpecified = True
            nomina.Percepciones.JubilacionPensionRetiro.TotalParcialidad = TotalJubilacionPensionRetiro
            nomina.Percepciones.JubilacionPensionRetiro.MontoDiarioSpecified = True
            nomina.Percepciones.JubilacionPensionRetiro.MontoDiario = MontoDiario
            nomina.Percepciones.JubilacionPensionRetiro.IngresoAcumulable = IngresoAcumulable
            nomina.Percepciones.JubilacionPensionRetiro.IngresoNoAcumulable = IngresoNoAcumulable

        End If

        ' Only 023 and 025 build the SeparacionIndemnizacion detail, each call replacing the
        ' previous one. Code 022 adds to the severance total without creating this block.
        If TipoPercepcion.Trim.ToLower = "023" Or TipoPercepcion.Trim.ToLower = "025" Then

            nomina.Percepciones.SeparacionIndemnizacion = New NominaPercepcionesSeparacionIndemnizacion
            nomina.Percepciones.SeparacionIndemnizacion.TotalPagado = TotalPagado
            nomina.Percepciones.SeparacionIndemnizacion.NumAñosServicio = NumAniosServicio
            nomina.Percepciones.SeparacionIndemnizacion.UltimoSueldoMensOrd = UltimoSueldoMensOrd
            nomina.Percepciones.SeparacionIndemnizacion.IngresoAcumulable = IngresoAcumulable
            nomina.Percepciones.SeparacionIndemnizacion.IngresoNoAcumulable = IngresoNoAcumulable


        End If

        ' The exempt and taxed totals include every perception, severance and retirement ones too.
        ' nominaTotales reads both of them to compute the voucher Total.
        nomina.Percepciones.TotalExento += ImporteExento
        nomina.Percepciones.TotalGravado += ImporteGravado

        ' Both branches set the same flag and apply the same formula, so TotalSueldos is refreshed
        ' on every call whatever the type code is.
        If TipoPercepcion.Trim.ToLower = "022" Or TipoPercepcion.Trim.ToLower = "023" Or TipoPercepcion.Trim.ToLower = "025" Or TipoPercepcion.Trim.ToLower = "039" Or TipoPercepcion.Trim.ToLower = "044" Then
            nomina.Percepciones.TotalSueldosSpecified = True
            ' TotalSueldos is recomputed from the running totals on every call, leaving out
            ' severance and retirement. Example: exento 1000 plus gravado
            ' 4000, with 2000 of severance, gives 5000 - 0 - 2000 = 3000.
            nomina.Percepciones.TotalSueldos = (nomina.Percepciones.TotalExento + nomina.Percepciones.TotalGravado) - nomina.Percepciones.TotalJubilacionPensionRetiro - nomina.Percepciones.TotalSeparacionIndemnizacion
        Else
            nomina.Percepciones.TotalSueldosSpecified = True
            nomina.Percepciones.TotalSueldos = (nomina.Percepciones.TotalExento + nomina.Percepciones.TotalGravado) - nomina.Percepciones.TotalJubilacionPensionRetiro - nomina.Percepciones.TotalSeparacionIndemnizacion
        End If

        ' The stored element is returned so the caller can pass it to nominaHorasExtras and add
        ' overtime rows to it.
        Return nomina.Percepciones.Percepcion(c)
    End Function


    ''' <summary>
    ''' Agrega Deducciones Son los importes que se descuentan al trabajador por concepto de impuestos retenidos y otras deducciones.
    ''' </summary>
    ''' <param name="Clave">Valor obtenido del catálogo c_TipoDeduccion, que identifica el tipo de deducción de que se trate.</param>
    ''' <param name="Concepto">Descripción breve de la deducción.</param>
    ''' <param name="Importe">Importe de la deducción.</param>
    ''' <param name="TipoDeduccion">Clave del tipo de deducción Catálogo “c_TipoDeduccion”</param>
    Public Sub agregaDescuento(Clave As String, Concepto As String, Importe As Decimal, TipoDeduccion As String, TotalImpuestosRetenidos As Decimal, TotalOtrasDeducciones As Decimal)
        ' The Deducciones container is created on the first deduction. Unlike perceptions, adding
        ' a deduction does not reset any voucher totals.
        If nomina.Deducciones Is Nothing Then
            nomina.Deducciones = New NominaDeducciones
        End If

        Dim c As Long
        ' The index is chosen the same way as in the other add methods: 0 for a Nothing array,
        ' otherwise Count, which becomes the new last slot.
        If nomina.Deducciones.Deduccion Is Nothing Then
            c = 0
        Else
            c = nomina.Deducciones.Deduccion.Count
        End If

        ReDim Preserve nomina.Deducciones.Deduccion(c)

        nomina.Deducciones.Deduccion(c) = New NominaDeduccionesDeduccion
        nomina.Deducciones.Deduccion(c).Clave = Ad(Clave)
        nomina.Deducciones.Deduccion(c).Concepto = Ad(Concepto)
        ' The amount takes the same CStr, Ad, CDec round trip as perception amounts and must come
        ' back as parseable decimal text.
        nomina.Deducciones.Deduccion(c).Importe = CDec(Ad(CStr(Importe)))

        ' Only the codes 001 through 023, written with three digits, set TipoDeduccion. Any other
        ' code leaves the enum at its default value but still counts toward the totals below.
        If TipoDeduccion.Trim.ToLower = "001" Then nomina.Deducciones.Deduccion(c).TipoDeduccion = c_TipoDeduccion.Item001
        If TipoDeduccion.Trim.ToLower = "002" Then nomina.Deducciones.Deduccion(c).TipoDeduccion = c_TipoDeduccion.Item002
        If TipoDeduccion.Trim.ToLower = "003" Then nomina.Deducciones.Deduccion(c).TipoDeduccion = c_TipoDeduccion.Item003
        If TipoDeduccion.Trim.ToLower = "004" Then nomina.Deducciones.Deduccion(c).TipoDeduccion = c_TipoDeduccion.Item004
        If TipoDeduccion.Trim.ToLower = "005" Then nomina.Deducciones.Deduccion(c).TipoDeduccion = c_TipoDeduccion.Item005
        If TipoDeduccion.Trim.ToLower = "006" Then nomina.Deducciones.Deduccion(c).TipoDeduccion = c_TipoDeduccion.Item006
        If TipoDeduccion.Trim.ToLower = "007" Then nomina.Deducciones.Deduccion(c).TipoDeduccion = c_TipoDeduccion.Item007
        If TipoDeduccion.Trim.ToLower = "008" Then nomina.Deducciones.Deduccion(c).TipoDeduccion = c_TipoDeduccion.Item008
        If TipoDeduccion.Trim.ToLower = "009" Then nomina.Deducciones.Deduccion(c).TipoDeduccion = c_TipoDeduccion.Item009
        If TipoDeduccion.Trim.ToLower = "010" Then nomina.Deducciones.Deduccion(c).TipoDeduccion = c_TipoDeduccion.Item010
        If TipoDeduccion.Trim.ToLower = "011" Then nomina.Deducciones.Deduccion(c).TipoDeduccion = c_TipoDeduccion.Item011
        If TipoDeduccion.Trim.ToLower = "012" Then nomina.Deducciones.Deduccion(c).TipoDeduccion = c_TipoDeduccion.Item012
        If TipoDeduccion.Trim.ToLower = "013" Then nomina.Deducciones.Deduccion(c).TipoDeduccion = c_TipoDeduccion.Item013
        If TipoDeduccion.Trim.ToLower = "014" Then nomina.Deducciones.Deduccion(c).TipoDeduccion = c_TipoDeduccion.Item014
        If TipoDeduccion.Trim.ToLower = "015" Then nomina.Deducciones.Deduccion(c).TipoDeduccion = c_TipoDeduccion.Item015
        If TipoDeduccion.Trim.ToLower = "016" Then nomina.Deducciones.Deduccion(c).TipoDeduccion = c_TipoDeduccion.Item016
        If TipoDeduccion.Trim.ToLower = "017" Then nomina.Deducciones.Deduccion(c).TipoDeduccion = c_TipoDeduccion.Item017
        If TipoDeduccion.Trim.ToLower = "018" Then nomina.Deducciones.Deduccion(c).TipoDeduccion = c_TipoDeduccion.Item018
        If TipoDeduccion.Trim.ToLower = "019" Then nomina.Deducciones.Deduccion(c).TipoDeduccion = c_TipoDeduccion.Item019
        If TipoDeduccion.Trim.ToLower = "020" Then nomina.Deducciones.Deduccion(c).TipoDeduccion = c_TipoDeduccion.Item020
        If TipoDeduccion.Trim.ToLower = "021" Then nomina.Deducciones.Deduccion(c).TipoDeduccion = c_TipoDeduccion.Item021
        If TipoDeduccion.Trim.ToLower = "022" Then nomina.Deducciones.Deduccion(c).TipoDeduccion = c_TipoDeduccion.Item022
        If TipoDeduccion.Trim.ToLower = "023" Then nomina.Deducciones.Deduccion(c).TipoDeduccion = c_TipoDeduccion.Item023

        ' Only code 002 goes to TotalImpuestosRetenidos. Every other code, including unrecognized
        ' ones, goes to TotalOtrasDeducciones. Example: 002 for 500 and 001 for 200 give 500
        ' withheld and 200 other, which nominaTotales turns into 700 total deductions.
        If TipoDeduccion.Trim.ToLower = "002" Then
            nomina.Deducciones.TotalImpuestosRetenidosSpecified = True
            ' The sums add Importe exactly as it was passed in, not the value stored on the
            ' element.
            nomina.Deducciones.TotalImpuestosRetenidos += Importe
        End If
        If TipoDeduccion.Trim.ToLower <> "002" Then
            nomina.Deducciones.TotalOtrasDeduccionesSpecified = True
            nomina.Deducciones.TotalOtrasDeducciones += Importe
        End If

    End Sub

    ''' <summary>
    ''' Totales de Percepciones y Deducciones, ademas otos pargos
    ''' </summary>
    Public Sub nominaTotales()
        ' All three locals stay 0 when there are no perceptions, so the concept amount and Total
        ' then come only from other payments.
        Dim vNomina As Decimal = 0
        Dim vNominaExenta As Decimal = 0
        Dim vNominaGravada As Decimal = 0

        If nomina.Percepciones IsNot Nothing Then
            nomina.TotalPercepcionesSpecified = True
            ' Because TotalSueldos already has severance and retirement subtracted, adding them
            ' back makes vNomina equal TotalExento plus TotalGravado. Example: sueldos 3000 plus
            ' severance 2000 plus retirement 0 gives 5000.
            vNomina = nomina.Percepciones.TotalSueldos + nomina.Percepciones.TotalSeparacionIndemnizacion + nomina.Percepciones.TotalJubilacionPensionRetiro
            vNominaExenta = nomina.Percepciones.TotalExento
            vNominaGravada = nomina.Percepciones.TotalGravado
            nomina.TotalPercepciones = vNomina

        Else
            nomina.TotalPercepcionesSpecified = False
        End If

        If nomina.Deducciones IsNot Nothing Then
            nomina.TotalDeduccionesSpecified = True
            ' TotalDeducciones is rebuilt from the two running sums on each call, so calling this
            ' method again after adding more deductions gives the updated total.
            nomina.TotalDeducciones = nomina.Deducciones.TotalImpuestosRetenidos + nomina.Deducciones.TotalOtrasDeducciones
            ' The voucher's Descuento gets the same sum as TotalDeducciones, so the two always
            ' agree after this step.
            Comprobante.Descuento = nomina.Deducciones.TotalImpuestosRetenidos + nomina.Deducciones.TotalOtrasDeducciones

            ' A concept line is added with quantity 1 and vNomina plus TotalOtrosPagos passed as
            ' both of its amount arguments. The deduction total goes into the argument after the 0
            ' in the second-to-last group.
            ConceptoNuevo("84111505", 1D, "Pago de nómina", vNomina + nomina.TotalOtrosPagos,
                          "", "ACT", "", vNomina + nomina.TotalOtrosPagos,
                          "", "", 0D, nomina.TotalDeducciones, 0D, 0D)
        Else
            ' With no deductions, Descuento is no longer emitted. This clears the flag that the
            ' first perception set.
            Comprobante.DescuentoSpecified = False
            ConceptoNuevo("84111505", 1D, "Pago de nómina", vNomina + nomina.TotalOtrosPagos,
                          "", "ACT", "", vNomina + nomina.TotalOtrosPagos,
                          "", "", 0D, 0D, 0D, 0D)
        End If


        ' SubTotal is the perception total plus other payments and excludes deductions. Example:
        ' 5000 plus 0 other payments gives SubTotal 5000.
        Comprobante.SubTotal = vNomina + nomina.TotalOtrosPagos

        If nomina.Deducciones IsNot Nothing Then
            ' Total subtracts the deductions from the exempt, taxed and other-payment sums.
            ' Example: 1000 exempt plus 4000 taxed plus 0 other, less 700 deductions, gives 4300.
            Comprobante.Total = (vNominaExenta + vNominaGravada + nomina.TotalOtrosPagos) - nomina.TotalDeducciones
        Else
            Comprobante.Total = (vNominaExenta + vNominaGravada + nomina.TotalOtrosPagos)
        End If



        ' TotalOtrosPagos is only emitted when positive, although a zero or negative value still
        ' enters SubTotal, Total and the concept amount above.
        If nomina.TotalOtrosPagos > 0 Then
            nomina.TotalOtrosPagosSpecified = True
        Else
            nomina.TotalOtrosPagosSpecified = False
        End If
    End Sub

    ''' <summary>
    ''' Agregar a una perecepcion Representa las horas extras que se pagan al trabajador en esta percepción.
    ''' </summary>
    ''' <param name="nPercepcion">Percepcion que se le agregra las Horas extras</param>
    ''' <param name="Dias">Días de horas dextras</param>
    ''' <param name="cantHorasExtra">Número de Horas extras</param>
    ''' <param name="ImportePagado">Importe pagado</param>
    ''' <param name="TipoHoras">Tipos de hora. Catálogo “c_TipoHoras”</param>
    Public Sub nominaHorasExtras(nPercepcion As NominaPercepcionesPercepcion, Dias As Integer, cantHorasExtra As Integer, ImportePagado As Decimal, TipoHoras As String)
        ' The index uses Length rather than Count, but the result is the same: 0 when there are no
        ' overtime rows yet, otherwise the next slot after the last one.
        Dim c As Integer
        ' nPercepcion must not be Nothing. Usually it is the element that agregaPercepcion
        ' returned, so the rows land on the stored perception.
        If nPercepcion.HorasExtra Is Nothing Then
            c = 0
        Else
            c = nPercepcion.HorasExtra.Length
        End If

        ' The array grows before the row is built, so slot c is briefly Nothing until the
        ' assignment at the end of the method.
        ReDim Preserve nPercepcion.HorasExtra(c)

        Dim nominaHora As New NominaPercepcionesPercepcionHorasExtra
        nominaHora.Dias = Dias
        nominaHora.HorasExtra = cantHorasExtra
        nominaHora.ImportePagado = ImportePagado

        ' Only "01", "02" and "03" set TipoHoras after lowering case and trimming. Any other value
        ' leaves the default enum value.
        If TipoHoras.ToLower.Trim = "01" Then nominaHora.TipoHoras = c_TipoHoras.Item01
        If TipoHoras.ToLower.Trim = "02" Then nominaHora.TipoHoras = c_TipoHoras.Item02
        If TipoHoras.ToLower.Trim = "03" Then nominaHora.TipoHoras = c_TipoHoras.Item03

        ' The finished row is stored in the last slot created by the ReDim Preserve above.
        nPercepcion.HorasExtra(c) = nominaHora
    End Sub


End Class
