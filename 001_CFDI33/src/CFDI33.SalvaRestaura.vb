' Builds the document-level tax summary of a CFDI Comprobante and moves the Comprobante between
' objects and XML text or files. calculaImpuestosTraslados totals every concept's transferred
' taxes per tax and rate, then passes each total to Traslados. Traslados appends one summary entry
' and recomputes the transferred total. Retenciones does the same for withheld taxes.
' restauraString and restauraComprobante replace Comprobante by deserializing XML and take UUID
' from the first complement, while the salvaComprobante overloads and salvaComprobanteString
' serialize it back and refresh ComprobanteXML, reporting "Ok." or "Error: " text.
Imports CFD.CFDI
Imports SSLMain
Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization

Partial Public Class CFDI33

    ''' <summary>
    ''' Fills Comprobante.Impuestos.Traslados from the concept lines. Each non-exempt concept
    ''' traslado is matched by Impuesto and TasaOCuota against three IVA rates and twelve IEPS
    ''' rates, and any other tax and rate combination is ignored. Existing entries are not cleared,
    ''' so calling this twice lists every rate twice and doubles the recomputed total.
    ''' </summary>
    Public Sub calculaImpuestosTraslados()
        Dim npos As Integer = 0
        ' n0000 acts as a flag rather than a sum, because a zero-rate IVA line has no amount to
        ' add; it only records that such a line exists.
        Dim n0000 As Decimal = 0
        ' There is one accumulator per tax and rate. A trailing underscore separates two entries
        ' with the same digits: n0800 is IVA at 0.08 and n0800_ is IEPS at 0.08; n1600 is IVA 0.16
        ' and n1600_ is IEPS 1.60; n0300 is IEPS 0.03 and n0300_ is IEPS 0.30.
        Dim n0800 As Decimal = 0
        Dim n1600 As Decimal = 0
        Dim n0300 As Decimal = 0
        Dim n0600 As Decimal = 0
        Dim n0700 As Decimal = 0
        Dim n0800_ As Decimal = 0
        Dim n0900 As Decimal = 0
        Dim n2500 As Decimal = 0
        Dim n3040 As Decimal = 0
        Dim n1600_ As Decimal = 0
        Dim n0500 As Decimal = 0
        Dim n0530 As Decimal = 0
        Dim n0300_ As Decimal = 0
        Dim n2650 As Decimal = 0


        Try
            For Each oComprobanteConcepto In Comprobante.Conceptos
                ' Concepts without Impuestos or without Traslados are skipped, so an invoice whose
                ' concepts carry no transferred taxes gets no summary entries from this method.
                If Not oComprobanteConcepto.Impuestos Is Nothing AndAlso Not oComprobanteConcepto.Impuestos.Traslados Is Nothing Then
                    For Each oTraslado In oComprobanteConcepto.Impuestos.Traslados
                        ' Exempt traslados carry no rate or amount to total, so they are excluded
                        ' before any rate test.
                        If oTraslado.TipoFactor.ToString.ToLower <> "exento" Then
                            If oTraslado.Impuesto = c_Impuesto.Item002 And oTraslado.TasaOCuota = "0.000000" Then
                                ' Only presence is recorded here; the amount of a zero-rate line
                                ' is never read.
                                n0000 = 1
                            End If

                            If oTraslado.Impuesto = c_Impuesto.Item002 And oTraslado.TasaOCuota = "0.080000" Then
                                n0800 = n0800 + oTraslado.Importe
                            End If

                            If oTraslado.Impuesto = c_Impuesto.Item002 And oTraslado.TasaOCuota = "0.160000" Then
                                n1600 = n1600 + oTraslado.Importe
                            End If

                            If oTraslado.Impuesto = c_Impuesto.Item003 And oTraslado.TasaOCuota = "0.030000" Then
                                n0300 = n0300 + oTraslado.Importe
                            End If

                            If oTraslado.Impuesto = c_Impuesto.Item003 And oTraslado.TasaOCuota = "0.060000" Then
                                n0600 = n0600 + oTraslado.Importe
                            End If

                            If oTraslado.Impuesto = c_Impuesto.Item003 And oTraslado.TasaOCuota = "0.070000" Then
                                n0700 = n0700 + oTraslado.Importe
                            End If

                            If oTraslado.Impuesto = c_Impuesto.Item003 And oTraslado.TasaOCuota = "0.080000" Then
                                n0800_ = n0800_ + oTraslado.Importe
                            End If

                            If oTraslado.Impuesto = c_Impuesto.Item003 And oTraslado.TasaOCuota = "0.090000" Then
                                n0900 = n0900 + oTraslado.Importe
                            End If

                            If oTraslado.Impuesto = c_Impuesto.Item003 And oTraslado.TasaOCuota = "0.250000" Then
                                n2500 = n2500 + oTraslado.Importe
                            End If

                            If oTraslado.Impuesto = c_Impuesto.Item003 And oTraslado.TasaOCuota = "0.304000" Then
                                n3040 = n3040 + oTraslado.Importe
                            End If

                            If oTraslado.Impuesto = c_Impuesto.Item003 And oTraslado.TasaOCuota = "1.600000" Then
                                n1600_ = n1600_ + oTraslado.Importe
                            End If

                            If oTraslado.Impuesto = c_Impuesto.Item003 And oTraslado.TasaOCuota = "0.500000" Then
                                n0500 = n0500 + oTraslado.Importe
                            End If

                            If oTraslado.Impuesto = c_Impuesto.Item003 And oTraslado.TasaOCuota = "0.530000" Then
                                n0530 = n0530 + oTraslado.Importe
                            End If

                            If oTraslado.Impuesto = c_Impuesto.Item003 And oTraslado.TasaOCuota = "0.300000" Then
                                n0300_ = n0300_ + oTraslado.Importe
                            End If

                            If oTraslado.Impuesto = c_Impuesto.Item003 And oTraslado.TasaOCuota = "0.265000" Then
                                n2650 = n2650 + oTraslado.Importe
                            End If
                        End If
                    Next
                End If
            Next

            ' Only rates with a positive total produce an entry. The rate text is converted to the
            ' Decimal tasaocuota parameter, and 0.0 for nImpuestoOtro selects the rounded path in
            ' Traslados. The zero-rate IVA entry is written with amount 0 whenever at least one
            ' such line was seen.
            If n0000 > 0 Then Traslados("IVA", "TASA", "0.000000", 0, 0.0)
            If n0800 > 0 Then Traslados("IVA", "TASA", "0.080000", Math.Round(n0800, PresicionMoneda), 0.0)
            ' Totals are rounded once, after summing, not per line. For example, IVA lines of
            ' 16.00, 8.005 and 4.00 give 28.005. With PresicionMoneda 2, Math.Round on a Decimal
            ' rounds the midpoint to even, giving 28.00.
            If n1600 > 0 Then Traslados("IVA", "TASA", "0.160000", Math.Round(n1600, PresicionMoneda), 0.0)
            If n0300 > 0 Then Traslados("IEPS", "TASA", "0.030000", Math.Round(n0300, PresicionMoneda), 0.0)
            If n0600 > 0 Then Traslados("IEPS", "TASA", "0.060000", Math.Round(n0600, PresicionMoneda), 0.0)
            If n0700 > 0 Then Traslados("IEPS", "TASA", "0.070000", Math.Round(n0700, PresicionMoneda), 0.0)
            If n0800_ > 0 Then Traslados("IEPS", "TASA", "0.080000", Math.Round(n0800_, PresicionMoneda), 0.0)
            If n0900 > 0 Then Traslados("IEPS", "TASA", "0.090000", Math.Round(n0900, PresicionMoneda), 0.0)
            If n2500 > 0 Then Traslados("IEPS", "TASA", "0.250000", Math.Round(n2500, PresicionMoneda), 0.0)
            If n3040 > 0 Then Traslados("IEPS", "TASA", "0.304000", Math.Round(n3040, PresicionMoneda), 0.0)
            If n1600_ > 0 Then Traslados("IEPS", "TASA", "1.600000", Math.Round(n1600_, PresicionMoneda), 0.0)
            If n0500 > 0 Then Traslados("IEPS", "TASA", "0.500000", Math.Round(n0500, PresicionMoneda), 0.0)
            If n0530 > 0 Then Traslados("IEPS", "TASA", "0.530000", Math.Round(n0530, PresicionMoneda), 0.0)
            If n0300_ > 0 Then Traslados("IEPS", "TASA", "0.300000", Math.Round(n0300_, PresicionMoneda), 0.0)
            If n2650 > 0 Then Traslados("IEPS", "TASA", "0.265000", Math.Round(n2650, PresicionMoneda), 0.0)

        Catch ex As Exception
            ' Errors are logged and not rethrown. Entries appended before the failure stay in
            ' Comprobante.Impuestos.Traslados.
            logErrorFile(String.Format("Error CalculaImpuestosTraslado: {0}", ex.ToString))
        End Try
    End Sub

    ''' <summary>
    ''' Appends one transferred-tax entry to the document summary and then recomputes
    ''' TotalImpuestosTrasladados from all entries. A nonzero nImpuestoOtro overrides the computed
    ''' amount.
    ''' </summary>
    Public Sub Traslados(impuesto As String, tipofactor As String, tasaocuota As Decimal, nimporte As Decimal, Optional nImpuestoOtro As Double = 0)
        ' The Impuestos node is created on first use, so callers need no setup before the first
        ' entry.
        If Comprobante.Impuestos Is Nothing Then Comprobante.Impuestos = New ComprobanteImpuestos

        Dim npos As Integer

        ' The new entry goes at index Length, with ReDim Preserve growing the array by one. On the
        ' first call the array is Nothing, and npos 0 creates a one-element array.
        If Comprobante.Impuestos.Traslados Is Nothing Then
            npos = 0
        Else
            npos = Comprobante.Impuestos.Traslados.Length
        End If

        ReDim Preserve Comprobante.Impuestos.Traslados(npos)
        Comprobante.Impuestos.Traslados(npos) = New ComprobanteImpuestosTraslado

        ' TipoFactor text is trimmed and compared case-insensitively. Text other than TASA, CUOTA
        ' or EXENTO leaves the enum at its default value.
        If tipofactor.Trim.ToUpper = "TASA" Then Comprobante.Impuestos.Traslados(npos).TipoFactor = c_TipoFactor.Tasa
        If tipofactor.Trim.ToUpper = "CUOTA" Then Comprobante.Impuestos.Traslados(npos).TipoFactor = c_TipoFactor.Cuota
        If tipofactor.Trim.ToUpper = "EXENTO" Then Comprobante.Impuestos.Traslados(npos).TipoFactor = c_TipoFactor.Exento

        ' Tax names other than IEPS or IVA still append an entry, but with Impuesto, Importe and
        ' TasaOCuota left at their defaults.
        If impuesto.ToUpper = "IEPS" Then
            Comprobante.Impuestos.Traslados(npos).Impuesto = c_Impuesto.Item003

            If nImpuestoOtro = 0 Then
                ' The IEPS amount is rounded to Presicion, formatted to PresicionMoneda decimals,
                ' and converted back to Decimal. nTraslado accumulates the Presicion-rounded
                ' value.
                Comprobante.Impuestos.Traslados(npos).Importe = FormatNumber(Round(nimporte, Presicion), PresicionMoneda)
                nTraslado = nTraslado + Round(nimporte, Presicion)
            Else
                ' A nonzero override is stored as given and is not added to nTraslado.
                Comprobante.Impuestos.Traslados(npos).Importe = CDec(nImpuestoOtro)
            End If

            Comprobante.Impuestos.Traslados(npos).TasaOCuota = tasaocuota
        End If

        If impuesto.ToUpper = "IVA" Then
            Comprobante.Impuestos.Traslados(npos).Impuesto = c_Impuesto.Item002

            If nImpuestoOtro = 0 Then
                ' IVA rounds straight to PresicionMoneda, yet nTraslado still adds the amount
                ' rounded to Presicion. The stored Importe and the nTraslado contribution can
                ' therefore differ when the two precisions differ.
                Comprobante.Impuestos.Traslados(npos).Importe = Round(nimporte, PresicionMoneda)
                nTraslado = nTraslado + Round(nimporte, Presicion)
            Else
                Comprobante.Impuestos.Traslados(npos).Importe = CDec(nImpuestoOtro)
            End If

            Comprobante.Impuestos.Traslados(npos).TasaOCuota = tasaocuota
        End If

        ' Totales
        Dim nSuma As Decimal = 0
        ' The total is recomputed from every entry, old and new, including those whose Importe
        ' came from nImpuestoOtro. For example, entries of 4.48 and 12.00 give
        ' TotalImpuestosTrasladados 16.48.
        If Not Comprobante.Impuestos.Traslados Is Nothing Then
            Comprobante.Impuestos.TotalImpuestosTrasladadosSpecified = True
            For i = 0 To Comprobante.Impuestos.Traslados.Length - 1
                nSuma = nSuma + Comprobante.Impuestos.Traslados(i).Importe
            Next

            ' The sum is rounded to Presicion and then formatted to PresicionMoneda decimals
            ' before it is stored.
            Comprobante.Impuestos.TotalImpuestosTrasladados = FormatNumber(Round(nSuma, Presicion), PresicionMoneda)
        Else
            Comprobante.Impuestos.TotalImpuestosTrasladadosSpecified = False
        End If
    End Sub

    ''' <summary>
    ''' Appends one withheld-tax entry and recomputes TotalImpuestosRetenidos. Unlike Traslados, it
    ''' records no rate or factor and does not change nTraslado.
    ''' </summary>
    Public Sub Retenciones(simpuesto As String, nimporte As Decimal)
        If Comprobante.Impuestos Is Nothing Then Comprobante.Impuestos = New ComprobanteImpuestos

        Dim npos As Integer

        ' Growth works as in Traslados: the index is the current Length, or 0 when the array is
        ' still Nothing.
        If Comprobante.Impuestos.Retenciones Is Nothing Then
            npos = 0
        Else
            npos = Comprobante.Impuestos.Retenciones.Length
        End If

        ReDim Preserve Comprobante.Impuestos.Retenciones(npos)
        Comprobante.Impuestos.Retenciones(npos) = New ComprobanteImpuestosRetencion

        ' The amount is rounded and formatted to PresicionMoneda; for example, 106.666 with
        ' PresicionMoneda 2 is stored as 106.67.
        Comprobante.Impuestos.Retenciones(npos).Importe = FormatNumber(Round(nimporte, PresicionMoneda), PresicionMoneda)

        ' Names other than ISR, IVA or IEPS leave Impuesto at its default value, but the amount is
        ' still stored and counted in the total.
        If simpuesto.ToUpper = "ISR" Then
            Comprobante.Impuestos.Retenciones(npos).Impuesto = c_Impuesto.Item001
        End If

        If simpuesto.ToUpper = "IVA" Then
            Comprobante.Impuestos.Retenciones(npos).Impuesto = c_Impuesto.Item002
        End If

        If simpuesto.ToUpper = "IEPS" Then
            Comprobante.Impuestos.Retenciones(npos).Impuesto = c_Impuesto.Item003
        End If

        ' Totales
        Dim nSuma As Decimal = 0
        If Not Comprobante.Impuestos.Retenciones Is Nothing Then
            Comprobante.Impuestos.TotalImpuestosRetenidosSpecified = True

            ' npos is reused as the loop variable. All retentions are summed, so ISR 100.00 and
            ' IVA 106.67 give 206.67.
            For npos = 0 To Comprobante.Impuestos.Retenciones.Length - 1
                nSuma = nSuma + Comprobante.Impuestos.Retenciones(npos).Importe
            Next

            Comprobante.Impuestos.TotalImpuestosRetenidos = FormatNumber(Round(nSuma, PresicionMoneda), PresicionMoneda)
        Else
            Comprobante.Impuestos.TotalImpuestosRetenidosSpecified = False
        End If
    End Sub

    ''' <summary>
    ''' Replaces Comprobante with the document parsed from xmlData and extracts UUID from its first
    ''' complement. The result is "Ok." or "Error: " followed by the full exception text.
    ''' </summary>
    Public Function restauraString(xmlData As String) As String
        Dim sReturn As String

        Try
            Dim serializadorDeClase As New XmlSerializer(GetType(Comprobante))
            Dim MyStringReader As New System.IO.StringReader(xmlData)

            ' The deserialized object replaces Comprobante outright, so taxes calculated on the
            ' old object are lost.
            Comprobante = serializadorDeClase.Deserialize(MyStringReader)
            MyStringReader.Close()

            ' Only the first Complemento entry is scanned. Any attribute named uuid, in any letter
            ' case, on any of its direct elements is copied to UUID, and a later match overwrites
            ' an earlier one. When none is found, UUID keeps its previous value.
            If Not Me.Comprobante.Complemento Is Nothing Then
                Dim element As Xml.XmlElement
                Dim Complemento As ComprobanteComplemento() = Me.Comprobante.Complemento
                ' Enumerable.Count throws on a Nothing sequence. A first Complemento with no Any
                ' elements therefore ends in the catch with an error string, although Comprobante
                ' has already been replaced.
                For i As Integer = 0 To Enumerable.Count(Complemento(0).Any) - 1
                    element = Complemento(0).Any(i)
                    For k As Integer = 0 To element.Attributes.Count - 1
                        If element.Attributes(k).Name.ToLower = "uuid" Then
                            Me.UUID = element.Attributes(k).Value
                        End If
                    Next
                Next
            End If

            sReturn = "Ok."
        Catch ex As Exception
            sReturn = "Error: " & ex.ToString
        End Try

        Return sReturn
    End Function

    ''' <summary>
    ''' Loads Comprobante from the file at xmlFile, remembers that path in xmlMain, and extracts
    ''' UUID the same way restauraString does.
    ''' </summary>
    Public Function restauraComprobante(xmlFile As String) As String
        Dim serializadorDeComprobante As New XmlSerializer(GetType(Comprobante))
        ' The reader is opened before the Try, so a missing or locked file raises an exception to
        ' the caller instead of returning an error string.
        Dim MystreanReader As New StreamReader(xmlFile)
        Dim sResult As String

        Try
            ' xmlMain is set before parsing, so salvaComprobante(True) can later write back to
            ' this same path. xmlMain stays set even if parsing fails.
            Me.xmlMain = xmlFile
            Me.Comprobante = serializadorDeComprobante.Deserialize(MystreanReader)
            MystreanReader.Close()
            MystreanReader.Dispose()

            If Not Me.Comprobante.Complemento Is Nothing Then
                Dim element As Xml.XmlElement
                Dim Complemento As ComprobanteComplemento() = Me.Comprobante.Complemento
                For i As Integer = 0 To Enumerable.Count(Complemento(0).Any) - 1
                    element = Complemento(0).Any(i)
                    For k As Integer = 0 To element.Attributes.Count - 1
                        If element.Attributes(k).Name.ToLower = "uuid" Then
                            Me.UUID = element.Attributes(k).Value
                        End If
                    Next
                Next
            End If

            sResult = "Ok."
        Catch ex As Exception
            ' The reader is released on failure too, so the file is not left open.
            MystreanReader.Close()
            MystreanReader.Dispose()

            ' XmlSerializer wraps parse problems in an outer exception, so the inner message, when
            ' present, is appended to show the underlying cause.
            If ex.InnerException Is Nothing Then
                sResult = "Error: " & ex.Message
            Else
                sResult = String.Format("Error: {0} {1}", ex.Message, ex.InnerException.Message)
            End If
        End Try

        Return sResult
    End Function

    ''' <summary>
    ''' Writes Comprobante to a file named from the issuer and folio, after registering the
    ''' namespace prefix and schema location of each recognised complement, then reloads the written
    ''' text into ComprobanteXML. xmlMain is not changed.
    ''' </summary>
    Public Function salvaComprobante() As String
        Dim sResult As String
        Dim MyStreamWriter As StreamWriter = Nothing

        Try
            ' The name is plain concatenation, so DirectorioDeTrabajo needs its trailing
            ' separator. For example, Rfc "AAA010101AAA", Serie "A" and Folio "15" give
            ' "CFDI-AAA010101AAA-A-15.xml" after the directory text.
            Dim xmlFile As String = String.Format("{0}CFDI-{1}-{2}-{3}.xml", DirectorioDeTrabajo, Me.Comprobante.Emisor.Rfc, Me.Comprobante.Serie, Me.Comprobante.Folio)
            MyStreamWriter = New StreamWriter(xmlFile)
            Dim MySerielizer As New XmlSerializer(GetType(Comprobante))

            ' The cfdi prefix is registered only when no namespace set exists, so prefixes already
            ' added on an earlier save are kept.
            If Me.Comprobante.xmlns Is Nothing Then
                Me.Comprobante.xmlns = New XmlSerializerNamespaces
                Me.Comprobante.xmlns.Add("cfdi", "http://www.sat.gob.mx/cfd/3")
            End If

            Dim complement As ComprobanteComplemento() = Me.Comprobante.Complemento

            ' Only the first Complemento entry is scanned. Each recognised element name gets its
            ' prefix and schema location, and the IndexOf test skips namespaces already listed, so
            ' re-saving does not duplicate them. IndexOf is called on xsiSchemaLocation, so it
            ' must already be set.
            If Not (IsNothing(complement)) Then
                If Not complement(0).Any Is Nothing Then
                    With Me.Comprobante
                        For Each element As XmlElement In complement(0).Any
                            ' The test is written as Not >= 0, which means the same as the < 0
                            ' tests used for the other complements.
                            If element.Name.ToLower = "implocal:impuestoslocales" Then
                                If Not .xsiSchemaLocation.IndexOf("http://www.sat.gob.mx/implocal") >= 0 Then
                                    .xmlns.Add("implocal", "http://www.sat.gob.mx/implocal")
                                    .xsiSchemaLocation += " http://www.sat.gob.mx/implocal http://www.sat.gob.mx/sitio_internet/cfd/implocal/implocal.xsd"
                                End If
                            End If

                            If element.Name.ToLower = "detallista:detallista" Then
                                If .xsiSchemaLocation.IndexOf("http://www.sat.gob.mx/detallista") < 0 Then
                                    .xmlns.Add("detallista", "http://www.sat.gob.mx/detallista")
                                    .xsiSchemaLocation += " http://www.sat.gob.mx/detallista http://www.sat.gob.mx/sitio_internet/cfd/detallista/detallista.xsd"
                                End If
                            End If

                            If element.Name.ToLower = "notariospublicos:notariospublicos" Then
                                If .xsiSchemaLocation.IndexOf("http://www.sat.gob.mx/notariospublicos") < 0 Then
                                    .xmlns.Add("notariospublicos", "http://www.sat.gob.mx/notariospublicos")
                                    .xsiSchemaLocation += " http://www.sat.gob.mx/notariospublicos http://www.sat.gob.mx/sitio_internet/cfd/notariospublicos/notariospublicos.xsd"
                                End If
                            End If

                            If element.Name.ToLower = "nomina12:nomina" Then
                                If .xsiSchemaLocation.IndexOf("http://www.sat.gob.mx/nomina12") < 0 Then
                                    .xmlns.Add("nomina12", "http://www.sat.gob.mx/nomina12")
                                    .xsiSchemaLocation += " http://www.sat.gob.mx/nomina12 http://www.sat.gob.mx/sitio_internet/cfd/nomina/nomina12.xsd"
                                End If
                            End If

                            If element.Name.ToLower = "donat:donatarias" Then
                                If .xsiSchemaLocation.IndexOf("http://www.sat.gob.mx/donat") < 0 Then
                                    .xmlns.Add("donat", "http://www.sat.gob.mx/donat")
                                    .xsiSchemaLocation += " http://www.sat.gob.mx/donat http://www.sat.gob.mx/sitio_internet/cfd/donat/donat11.xsd"
                                End If
                            End If

                            If element.Name.ToLower = "ine:ine" Then
                                If .xsiSchemaLocation.IndexOf("http://www.sat.gob.mx/ine") < 0 Then
                                    .xmlns.Add("ine", "http://www.sat.gob.mx/ine")
                                    .xsiSchemaLocation += " http://www.sat.gob.mx/ine http://www.sat.gob.mx/sitio_internet/cfd/ine/ine11.xsd"
                                End If
                            End If

                            If element.Name.ToLower = "pago10:pagos" Then
                                If .xsiSchemaLocation.IndexOf("http://www.sat.gob.mx/Pagos") < 0 Then
                                    .xmlns.Add("pago10", "http://www.sat.gob.mx/Pagos")
                                    .xsiSchemaLocation += " http://www.sat.gob.mx/Pagos http://www.sat.gob.mx/sitio_internet/cfd/Pagos/Pagos10.xsd"
                                End If
                            End If

                            If element.Name.ToLower = "cce11:comercioexterior" Then
                                If .xsiSchemaLocation.IndexOf("http://www.sat.gob.mx/ComercioExterior11") < 0 Then
                                    .xmlns.Add("cce11", "http://www.sat.gob.mx/ComercioExterior11")
                                    .xsiSchemaLocation += " http://www.sat.gob.mx/ComercioExterior11 http://www.sat.gob.mx/sitio_internet/cfd/ComercioExterior11/ComercioExterior11.xsd"
                                End If
                            End If

                        Next
                    End With
                End If
            End If

            Try
                Dim oConceptos As ComprobanteConcepto() = Me.Comprobante.Conceptos
                ' Concept-level complements are checked the same way for every concept. Here the
                ' guard searches only for the short substrings iedu and acreditamiento in
                ' xsiSchemaLocation.
                For i As Integer = 0 To Enumerable.Count(oConceptos) - 1
                    If Not oConceptos(i).ComplementoConcepto Is Nothing Then
                        With Me.Comprobante
                            Dim oElement As XmlElement
                            For a As Integer = 0 To Enumerable.Count(oConceptos(i).ComplementoConcepto.Any) - 1
                                Dim sConcepto As String = oConceptos(i).ComplementoConcepto.Any(a).ToString
                                oElement = oConceptos(i).ComplementoConcepto.Any(a)

                                If oElement.Name.ToLower = "iedu:insteducativas" Then
                                    If .xsiSchemaLocation.IndexOf("iedu") < 0 Then
                                        .xmlns.Add("iedu", "http://www.sat.gob.mx/iedu")
                                        .xsiSchemaLocation += " http://www.sat.gob.mx/iedu http://www.sat.gob.mx/sitio_internet/cfd/iedu/iedu.xsd"
                                    End If
                                End If

                                If oElement.Name.ToLower = "aieps:acreditamientoieps" Then
                                    If .xsiSchemaLocation.IndexOf("acreditamiento") < 0 Then
                                        .xmlns.Add("aieps", "http://www.sat.gob.mx/acreditamiento")
                                        .xsiSchemaLocation += " http://www.sat.gob.mx/acreditamiento http://www.sat.gob.mx/sitio_internet/cfd/acreditamiento/AcreditamientoIEPS10.xsd"
                                    End If
                                End If
                            Next
                        End With
                    End If
                Next
            Catch ex As Exception
                ' Returning here still runs the outer Finally, which disposes the writer. Nothing
                ' has been serialized at this point.
                Return "Error: " + ex.ToString
            End Try

            MySerielizer.Serialize(MyStreamWriter, Me.Comprobante)
            ' Closing flushes the file before it is read back below.
            MyStreamWriter.Close()
            MyStreamWriter.Dispose()

            ' ComprobanteXML is read back from disk as UTF-8, matching the StreamWriter's default
            ' encoding.
            Me.ComprobanteXML = File.ReadAllText(xmlFile, Encoding.UTF8)

            sResult = "Ok."
        Catch ex As Exception
            sResult = "Error: " + ex.ToString
        Finally
            ' Disposing after Close is harmless, so the writer is released on both the success and
            ' the error paths.
            If MyStreamWriter IsNot Nothing Then MyStreamWriter.Dispose()
        End Try

        Return sResult
    End Function

    ''' <summary>
    ''' Serializes Comprobante to a file without any namespace setup. The flag chooses between a
    ''' freshly built name and the current xmlMain.
    ''' </summary>
    Public Function salvaComprobante(utilizarXmlMainActual As Boolean) As String
        Dim sResult As String
        Dim MyStreamWriter As StreamWriter = Nothing

        Try
            ' utilizarXmlMainActual indica si no debe generar un nuevo nombre de archivo para salvar el Main Xml.
            If Not (utilizarXmlMainActual) Then
                ' False builds the same CFDI-Rfc-Serie-Folio name as the parameterless overload
                ' and stores it in xmlMain. True writes over the current xmlMain, such as the file
                ' last loaded by restauraComprobante.
                Me.xmlMain = String.Format("{0}CFDI-{1}-{2}-{3}.xml", DirectorioDeTrabajo, Me.Comprobante.Emisor.Rfc, Me.Comprobante.Serie, Me.Comprobante.Folio)
            End If

            MyStreamWriter = New StreamWriter(Me.xmlMain)
            Dim MySerielizer As New XmlSerializer(GetType(Comprobante))

            ' The output carries only the namespaces and schema locations already present on
            ' Comprobante.
            MySerielizer.Serialize(MyStreamWriter, Me.Comprobante)
            MyStreamWriter.Close()

            Me.ComprobanteXML = File.ReadAllText(Me.xmlMain, Encoding.UTF8)

            sResult = "Ok."
        Catch ex As Exception
            ' Only the exception message is returned here, not the full text that the
            ' parameterless overload gives.
            sResult = "Error: " + ex.Message
        Finally
            If MyStreamWriter IsNot Nothing Then MyStreamWriter.Dispose()
        End Try

        Return sResult
    End Function
    ''' <summary>
    ''' Serializes Comprobante into memory and stores the text in ComprobanteXML. Nothing is written
    ''' to disk, and xmlMain is left unchanged.
    ''' </summary>
    Public Function salvaComprobanteString() As String
        Dim sResult As String

        Try
            ' The writer is constructed with UTF-8 for the in-memory output.
            Dim MyStreamWriter As New StringWriterWithEncoding(System.Text.Encoding.UTF8)
            Dim MySerielizer As New XmlSerializer(GetType(Comprobante))

            MySerielizer.Serialize(MyStreamWriter, Me.Comprobante)
            MyStreamWriter.Close()

            Me.ComprobanteXML = MyStreamWriter.ToString

            sResult = "Ok."
        Catch ex As Exception
            sResult = "Error: " + ex.Message
        End Try

        Return sResult
    End Function

    ''' <summary>
    ''' Writes Comprobante to the given path and makes that path the current xmlMain, with no
    ''' namespace setup.
    ''' </summary>
    Public Function salvaComprobante(sXmlFile As String) As String
        Dim sResult As String
        Dim MyStreamWriter As StreamWriter = Nothing

        Try
            ' xmlMain is replaced before writing, so it points at sXmlFile even if the write then
            ' fails.
            Me.xmlMain = sXmlFile

            MyStreamWriter = New StreamWriter(Me.xmlMain)
            Dim MySerielizer As New XmlSerializer(GetType(Comprobante))

            MySerielizer.Serialize(MyStreamWriter, Me.Comprobante)
            MyStreamWriter.Close()

            Me.ComprobanteXML = File.ReadAllText(Me.xmlMain, Encoding.UTF8)

            sResult = "Ok."
        Catch ex As Exception
            sResult = "Error: " + ex.Message
        Finally
            If MyStreamWriter IsNot Nothing Then MyStreamWriter.Dispose()
        End Try

        Return sResult
    End Function

End Class
