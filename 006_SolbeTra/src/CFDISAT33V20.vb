' Provides a COM-visible facade over one CFDI33.CFDI33 instance, held in fe, so COM clients can
' build, seal, save, print, send and cancel electronic invoices and their payroll, payment, retail
' and foreign-trade complements using plain scalar arguments. A document starts with
' nuevaFacturaElectronica, nuevoDocumento or iniciaObjeto, each of which replaces fe. Almost every
' other member forwards to fe, so calling it before fe exists raises a NullReferenceException.
' Builder methods that add list items return the index of the last array entry, and later methods
' take that index to attach details to the right item. Apart from the constructor, only Command,
' SaveAsUTF8, buscaCodigoSat and insertaFacturaGlobal work without fe.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Text
Imports CFDI33

''' <summary>
''' The three GUIDs below identify the COM class, its interface and its events interface in the
''' registry and type library. Changing any of them means previously registered clients no longer
''' match this class until it is registered again and they are rebuilt against the new identifiers.
''' </summary>
<ComClass(CFDISAT33V20.ClassId, CFDISAT33V20.InterfaceId, CFDISAT33V20.EventsId)> _
Public Class CFDISAT33V20

    Public Const ClassId As String = "a65fc3cf-ce23-46e5-bf83-bc785603aa9d"
    Public Const InterfaceId As String = "07c73e6f-4158-4055-90c6-5320ff1cf879"
    Public Const EventsId As String = "aacadafe-dfcb-4840-96a4-6d13b75ca98e"

    ''' <summary>
    ''' The one document that every forwarding member works on. It is Nothing until a creation
    ''' method runs. The creation methods also return this same instance, so edits made through the
    ''' returned object and edits made through this wrapper affect one shared document.
    ''' </summary>
    Public fe As CFDI33.CFDI33

    ''' <summary>
    ''' COM creation needs a public parameterless constructor. This one leaves fe as Nothing, so a
    ''' creation method must be called before any forwarding member.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Replaces fe with a document set up from the certificate, private key, key password, working
    ''' and own directories, plus the optional digest name, command, service URL, test flag and
    ''' precision. It then returns that same instance. Concepts, taxes or complements added to the
    ''' previous fe are no longer reachable through this wrapper after the swap.
    ''' </summary>
    Public Function nuevaFacturaElectronica(sCertificado As String, sLlavePrivada As String, sClavePrivada As String, sDirectioDeTrabajo As String, MyDirectory As String, Optional sMetodo As String = "SHA256", Optional Comando As String = "", Optional UrlService As String = "", Optional Test As Boolean = True, Optional nPresicion As Integer = 0) As CFDI33.CFDI33
        fe = New CFDI33.CFDI33(sCertificado, sLlavePrivada, sClavePrivada, sDirectioDeTrabajo, MyDirectory, sMetodo, Comando, UrlService, Test, nPresicion)
        Return fe
    End Function
    ''' <summary>
    ''' Does the same swap as nuevaFacturaElectronica but uses the parameterless CFDI33 constructor,
    ''' so no signing settings are passed. iniciaObjeto does the same thing without returning the
    ''' instance.
    ''' </summary>
    Public Function nuevoDocumento() As CFDI33.CFDI33
        fe = New CFDI33.CFDI33()
        Return fe
    End Function

    Public Sub iniciaObjeto()
        fe = New CFDI33.CFDI33()
    End Sub

    'Comprobante
    Public Sub datosComprobante(moneda As String, descuento As Double, condicionesDePago As String, fecha As Date, folio As String, formaDePago As String, metodoDePago As String, motivoDescuento As String, tipoDeCambio As String, Serie As String, tipoComprobante As String, Confirmacion As String)
        ' Arguments pass through in the same order. descuento must convert to Double and fecha to
        ' Date on the COM side, or the call fails before reaching fe.
        fe.datosComprobante(moneda, descuento, condicionesDePago, fecha, folio, formaDePago, metodoDePago, motivoDescuento, tipoDeCambio, Serie, tipoComprobante, Confirmacion)
    End Sub

    Public Sub datosEmisor(nombre As String, rfc As String)
        ' This wrapper takes nombre before rfc, but the wrapped call receives rfc first. If either
        ' signature changes, the swap must be kept, or the name and tax ID land in each other's
        ' fields.
        fe.datosEmisor(rfc, nombre)
    End Sub
    Public Sub datosReceptor(nombre As String, rfc As String, usoCFDI As String, NumRegTributario As String, residenciaFiscal As String)
        ' Uses the same nombre/rfc swap as datosEmisor. The last three arguments keep their order.
        fe.datosReceptor(rfc, nombre, usoCFDI, NumRegTributario, residenciaFiscal)
    End Sub
    Public Sub datosExpedidoEn(codigoPostal As String)
        fe.datosExpedidoEn(codigoPostal)
    End Sub
    Public Function ConceptoNuevo(ClabeProdServ As String, cantidad As Double, descripcion As String, importe As Double, noIdentificacion As String, claveunidad As String, unidad As String, valorUnitario As Double, impuesto As String, tipoFactor As String, tasa As Double, descuento As Double, Optional nIepsLitro As Double = 0, Optional nPrecioPublico As Double = 0) As Long
        ' Returns an index rather than the concept object: the zero-based position of the last
        ' entry in fe.Comprobante.Conceptos after the call. For example, it returns 0 when the
        ' array then holds one entry and 2 when it holds three. Callers keep this number and pass
        ' it as nConcepto to TrasladoImpuesto, RetencionImpuesto, IEDU, nuevaInformacionAduanera,
        ' Predial and ConceptoParte.
        Dim oConcepto As CFDI33.ComprobanteConcepto = fe.ConceptoNuevo(ClabeProdServ, cantidad, descripcion, importe, noIdentificacion, claveunidad, unidad, valorUnitario, impuesto, tipoFactor, tasa, descuento, nIepsLitro, nPrecioPublico)
        Return fe.Comprobante.Conceptos.Length - 1
    End Function

    Public Sub ConceptoNuevo2(ClabeProdServ As String, cantidad As Double, descripcion As String, importe As Double, noIdentificacion As String, claveunidad As String, unidad As String, valorUnitario As Double, impuesto As String, tasa As Double, descuento As Double, Optional nIepsLitro As Double = 0, Optional nPrecioPublico As Double = 0)
        ' Works like ConceptoNuevo, but the factor type is fixed to the literal "Tasa" and no
        ' index is returned. A caller that needs the concept's index for later tax or detail calls
        ' must use ConceptoNuevo instead.
        Dim oConcepto As CFDI33.ComprobanteConcepto = fe.ConceptoNuevo(ClabeProdServ, cantidad, descripcion, importe, noIdentificacion, claveunidad, unidad, valorUnitario, impuesto, "Tasa", tasa, descuento, nIepsLitro, nPrecioPublico)
    End Sub

    Public Sub TrasladoImpuesto(nConcepto As Integer, nBase As Double, nImpuesto As Double, tipoImpuesto As String, TipoFactor As String, TasaCuota As String, Optional nImpuestoOtro As Double = 0)
        ' nConcepto is a zero-based index into Comprobante.Conceptos, as returned by
        ' ConceptoNuevo, and an out-of-range value raises IndexOutOfRangeException. TasaCuota
        ' arrives as text and CDec converts it using the current culture. For example, "0.160000"
        ' becomes 0.16 where the decimal separator is a period. Empty or non-numeric text raises
        ' InvalidCastException before fe is reached.
        fe.TrasladoImpuesto(fe.Comprobante.Conceptos(nConcepto), nBase, nImpuesto, tipoImpuesto, TipoFactor, CDec(TasaCuota), nImpuestoOtro)
    End Sub

    Public Sub RetencionImpuesto(nConcepto As Integer, nBase As Double, nImpuesto As Double, tipoImpuesto As String, TipoFactor As String, TasaCuota As String)
        ' Follows the same index and CDec rules as TrasladoImpuesto. This path has no
        ' nImpuestoOtro argument.
        fe.RetencionImpuesto(fe.Comprobante.Conceptos(nConcepto), nBase, nImpuesto, tipoImpuesto, TipoFactor, CDec(TasaCuota))
    End Sub

    Public Function generaSello() As String
        ' Returns the wrapped document's text unchanged. getSello, by contrast, reads the stored
        ' Sello field without producing a new value.
        Return fe.generaSello()
    End Function

    Public Function salvaComprobante()
        ' Declared without a return type, so under Option Strict Off it returns Object and COM
        ' clients receive a Variant holding whatever fe returns. The same applies to xml2pdf,
        ' restauraComprobante, restauraString and MarcaVentas.
        Return fe.salvaComprobante()
    End Function

    Public Function xml2pdf(Optional ArchivoFormato As String = "", Optional Design As Boolean = False, Optional xmlFile As String = "")
        ' Empty-string defaults for ArchivoFormato and xmlFile are forwarded unchanged. Design
        ' defaults to False.
        Return fe.xml2pdf(ArchivoFormato, Design, xmlFile)
    End Function

    Public Sub SaveAsUTF8(sFile As String, sData As String)
        ' Does not need fe. FileMode.Create creates the file or truncates an existing one. The
        ' whole string is then encoded in memory, and GetBytes adds no byte-order mark, so the
        ' file begins directly with the text bytes. A Nothing sData makes GetBytes throw
        ' ArgumentNullException after the file has already been opened, which leaves an empty file
        ' behind.
        Using fs As New FileStream(sFile, FileMode.Create)
            Dim sBuffer As Byte() = New UTF8Encoding().GetBytes(sData)
            fs.Write(sBuffer, 0, sBuffer.Length)
            fs.Close()
        End Using
    End Sub

    Public Function restauraComprobante(xmlFile As String)
        Return fe.restauraComprobante(xmlFile)
    End Function

    Public Function restauraString(xmlData As String)
        Return fe.restauraString(xmlData)
    End Function

    Public Function SendEmail(Server As String, userName As String, password As String, fromAddress As String, fromAddressName As String, toAddress As String, toAddressName As String, Subject As String, Body As String, Optional Attach As String = "", Optional alternate As String = "", Optional Attach2 As String = "", Optional ByRef port As Integer = 2527, Optional ByRef useSSL As Integer = 0) As String
        ' port and useSSL are ByRef, so a COM caller passing its own variables sees any change
        ' fe.SendEmail makes to them. When omitted they are 2527 and 0. Omitted attachment and
        ' alternate arguments are forwarded as empty strings.
        Return fe.SendEmail(Server, userName, password, fromAddress, fromAddressName, toAddress, toAddressName, Subject, Body, Attach, alternate, Attach2, port, useSSL)
    End Function

    Public Function generaFacturaElectronica(Optional ArchivoFormato As String = "", Optional xmlString As String = "", Optional datosAdicionales As String = "", Optional correo As String = "", Optional ventas As String = "") As String
        ' Unlike most forwarders here, failures do not reach the caller as exceptions. Any
        ' exception, including the NullReferenceException raised when fe has not been created,
        ' becomes "Error: " followed by ex.ToString, which carries type, message and stack trace.
        ' Callers must therefore check the returned text for that prefix.
        Try
            Return fe.generaFacturaElectronica(ArchivoFormato, xmlString, datosAdicionales, correo, ventas)
        Catch ex As Exception
            Return "Error: " & ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Regresa el XML 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function xmlMain() As String
        Return fe.xmlMain
    End Function

    ''' <summary>
    ''' Adenda and Addenda are two spellings that call the same fe.Addenda, so they behave
    ''' identically. If one is changed, the other should be changed in step.
    ''' </summary>
    Public Function Adenda(sAdenda As String) As String
        Return fe.Addenda(sAdenda)
    End Function

    Public Function Addenda(sAdenda As String) As String
        Return fe.Addenda(sAdenda)
    End Function

    Public Sub AddVariable(nombreDeVariable As String, Value As String)
        fe.AddVariable(nombreDeVariable, Value)
    End Sub

    Public Function getSello() As String
        ' Reads Comprobante.Sello as it is stored at the moment of the call, without generating
        ' anything.
        Return fe.Comprobante.Sello
    End Function

    Public Function pruebaPassword(sArchivoDeLlavePrivada As String, sPassword As String) As String
        Return fe.pruebaPassword(sArchivoDeLlavePrivada, sPassword)
    End Function

    Public Sub retenciones(sImpuesto As String, nImporte As Decimal)
        ' VB names are case-insensitive, so this method and Retenciones further down are overloads
        ' of one name. They differ only in whether the amount is Decimal or Double, and both
        ' forward to fe.Retenciones.
        fe.Retenciones(sImpuesto, nImporte)
    End Sub

    Public Function Version() As String
        Return fe.Version()
    End Function

    Public Function UUID() As String
        Return fe.UUID
    End Function

    Public Function ComprobanteXML() As String
        Return fe.ComprobanteXML
    End Function
    ''' <summary>
    ''' Ejecuta el comando que se especifica
    ''' </summary>
    ''' <param name="sCommand"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Command(sCommand As String) As String
        Try
            ' Shared, so it runs without any fe. Process.Start with a single string treats it as a
            ' file or program name to launch, not a full command line, so arguments written into
            ' sCommand are not split off. EjecutarExe takes them separately. "Ok." is returned
            ' once the start call returns, without waiting for the process to end. A failure
            ' returns "Error: " plus only the exception message.
            Process.Start(sCommand)
            Return "Ok."
        Catch ex As Exception
            Return String.Format("Error: {0}", ex.Message)
        End Try
    End Function

    Public Sub DesigneON()
        ' DesigneON and DesigneOff keep no state in this wrapper; the setting lives only in the
        ' current fe.
        fe.DesigneON()
    End Sub

    Public Sub DesigneOff()
        fe.DesigneOff()
    End Sub

    ''' <summary>
    '''     Cancela el XML para el SAT
    '''     http://developers.sw.com.mx/knowledge-base/consulta-el-recurso-de-cancelacion/
    ''' </summary>
    ''' <param name="cfdiXML"></param>
    ''' <param name="test"></param>
    ''' <returns></returns>
    Public Function cancelaCFDI(cfdiXML As String, test As Boolean) As String
        Return fe.cancelaCFDI(cfdiXML, test)
    End Function
    '---------------------------------------------------------------------
    ' Consulta el estado de una cancelacion
    '---------------------------------------------------------------------
    Public Function ConsultaEstadoCancelacion(cfdiXML As String, Id As String) As String
        Return fe.ConsultaEstadoCancelacion(cfdiXML, Id)
    End Function

    Public Function ConsAutPendientes(RFC As String) As String
        Return fe.ConsAutPendientes(RFC)
    End Function

    Public Function AutorizaCancelacion(RFC As String, UUID As String, Respuesta As String) As String
        Return fe.AutorizaCancelacion(RFC, UUID, Respuesta)
    End Function
    ''' <summary>
    ''' Convierte el archivo formado sin tener que adendarlo a ncfdi
    ''' </summary>
    ''' <param name="xmlFile"></param>
    ''' <param name="ArchivoFormato"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function xml2pdfWithoutAddenda(xmlFile As String, Optional ArchivoFormato As String = "", Optional EditFormat As Boolean = False) As String
        ' Typed As String, unlike xml2pdf, which returns Object. EditFormat defaults to False.
        Return fe.xml2pdfWithoutAddenda(xmlFile, ArchivoFormato, EditFormat)
    End Function

    Public Function AgregaAddenda(sFile As String, sAddenda As String) As String
        Return fe.AgregaAddenda(sFile, sAddenda)
    End Function

    Public Function facturarEnLineaSerie() As String
        Return fe.facturarEnLineaSerie
    End Function

    Public Function facturarEnLineaFolio() As String
        Return fe.facturarEnLineaFolio
    End Function

    Public Function facturarEnLineaUUID() As String
        ' Returns fe.UUID, the same value UUID() returns.
        Return fe.UUID
    End Function

    Public Sub agregaImpuestoTraslado(importe As Double, impuesto As String, tasa As Double)
        fe.agregaImpuestoTraslado(importe, impuesto, tasa)
    End Sub


    Public Sub Traslados(impuesto As String, tipofactor As String, tasacuota As String, importe As Double, Optional nImpuestoOtro As Double = 0)
        ' tasacuota stays text and is forwarded without conversion, unlike TrasladoImpuesto, which
        ' converts it with CDec.
        fe.Traslados(impuesto, tipofactor, tasacuota, importe, nImpuestoOtro)

    End Sub

    Public Sub Retenciones(impuesto As String, importe As Double)
        fe.Retenciones(impuesto, importe)
    End Sub

    Public Sub calculaImportes()
        fe.calculaImportes()
    End Sub

    Public Function imprimeDirecto(sPrinterName As String, ShowDialog As Boolean) As String
        Return fe.imprimeDirecto(sPrinterName, ShowDialog)
    End Function

    Public Function AgregarRegimenFiscal(RegimenFiscal As String) As String
        ' Returns "Ok." on success. On failure it returns ex.ToString without the "Error: " prefix
        ' used by generaFacturaElectronica, so callers should test for "Ok." rather than for an
        ' error prefix.
        Try
            fe.AgregarRegimenFiscal(RegimenFiscal)
            Return "Ok."
        Catch ex As Exception
            Return ex.ToString
        End Try
    End Function

    Public Sub AgregarReferenciaFactura(TipoRelacion As String, FolioFiscal As String)
        fe.AgregarReferenciaFactura(TipoRelacion, FolioFiscal)
    End Sub

    Public Function EjecutarExe(strExe As String, strArgumentos As String) As String
        ' Unlike the Shared Command, this goes through fe, so it needs a created document. The
        ' program and its arguments are passed separately.
        Return fe.Ejecutar(strExe, strArgumentos)
    End Function

    Public Sub colocaTotal(nSubtotal As Decimal, nTotal As Decimal)
        fe.colocaTotal(nSubtotal, nTotal)
    End Sub

    Public Sub activaFormato2Decimales()
        ' Sets formatoADosDecimales only on the current fe. No member here clears it, and a fe
        ' created later starts with whatever value the CFDI33 constructor gives that field.
        fe.formatoADosDecimales = True
    End Sub

    Public Function IEDU(nConcepto As Integer, nombreAlumno As String, CURB As String, nivelEducativo As String, autRVOE As String, rfcPago As String) As String
        ' nConcepto follows the same zero-based Comprobante.Conceptos indexing as
        ' TrasladoImpuesto.
        Return fe.IEDU(fe.Comprobante.Conceptos(nConcepto), nombreAlumno, CURB, nivelEducativo, autRVOE, rfcPago)
    End Function

    'Nuevas interfaces para nomina
    Public Sub creaNomina(TipoNomina As String, FechaPago As Date, FechaInicialPago As Date, FechaFinalPago As Date, NumDiasPagados As Integer, CodigoPostal As String)
        fe.creaNomina(TipoNomina, FechaPago, FechaInicialPago, FechaFinalPago, NumDiasPagados, CodigoPostal)
    End Sub

    Public Sub agregaEmisor(curp As String, RegistroPatronal As String, RFCPatronOrigen As String)
        fe.agregaEmisor(curp, RegistroPatronal, RFCPatronOrigen)
    End Sub
    Public Sub agregaEmisorSNCF(curp As String, RegistroPatronal As String, RFCPatronOrigen As String, origenRecurso As String, montoRecursos As Double)

        ' Calls the same fe.agregaEmisor as agregaEmisor, adding two trailing arguments for
        ' origenRecurso and montoRecursos.
        fe.agregaEmisor(curp, RegistroPatronal, RFCPatronOrigen, origenRecurso, montoRecursos)
    End Sub

    Public Sub agregaReceptor(curp As String, NumSeguridadSocial As String, FechaInicioRelLaboral As Date, antiguedad As String, tipocontrato As String, sindicalizadoSpecified As Boolean, sindicalizado As Boolean, TipoJornadaSpecified As Boolean, tipoJornada As String, tipoRegimen As String, numeroEmpleado As String, departamento As String, puesto As String, RiesgoPuestoSpecified As Boolean, riesgoPuesto As Integer, periodicidadPago As String, BancoSpecified As Boolean, banco As String, cuentaBancaria As String, SalarioBaseCotAporSpecified As Boolean, SalarioBaseCotApor As String, SalarioDiarioIntegradoSpecified As Boolean, SalarioDiarioIntegrado As String, claveEntFed As String)

        ' Arguments are forwarded in the same order, with each Specified flag placed directly
        ' before the value it qualifies. Under Option Strict Off a misaligned Boolean or String
        ' position may still compile and convert at run time, so both lists must be kept aligned
        ' when parameters change.
        fe.agregaReceptor(curp, NumSeguridadSocial, FechaInicioRelLaboral, antiguedad, tipocontrato, sindicalizadoSpecified, sindicalizado,
                  TipoJornadaSpecified, tipoJornada, tipoRegimen, numeroEmpleado, departamento, puesto, RiesgoPuestoSpecified, riesgoPuesto, periodicidadPago, BancoSpecified, banco, cuentaBancaria,
                  SalarioBaseCotAporSpecified, SalarioBaseCotApor, SalarioDiarioIntegradoSpecified, SalarioDiarioIntegrado, claveEntFed)
    End Sub

    Public Sub agregaSubContratacion(RFCLabora As String, PorcentajeTiempo As String)
        fe.agregaSubContratacion(RFCLabora, PorcentajeTiempo)
    End Sub

    Public Function agregaPercepcion(Clave As String, Concepto As String, ImporteExento As Decimal, ImporteGravado As Decimal, TipoPercepcion As String, TotalSeparacionIndemnizacion As Decimal, TotalJubilacionPensionRetiro As Decimal, IngresoAcumulable As Decimal, IngresoNoAcumulable As Decimal, MontoDiario As Decimal, TotalPagado As Decimal, NumAniosServicio As Integer, UltimoSueldoMensOrd As Decimal) As Integer
        fe.agregaPercepcion(Clave, Concepto, ImporteExento, ImporteGravado, TipoPercepcion, TotalSeparacionIndemnizacion, TotalJubilacionPensionRetiro, IngresoAcumulable, IngresoNoAcumulable, MontoDiario, TotalPagado, NumAniosServicio, UltimoSueldoMensOrd)
        ' Returns the zero-based index of the last entry in fe.nomina.Percepciones.Percepcion
        ' after the call, for instance 1 when two perceptions exist. nominaHorasExtras takes this
        ' index as nPercepcion.
        Return fe.nomina.Percepciones.Percepcion.Length - 1
    End Function

    Public Function agregaPercepcionXLS(Clave As String, Concepto As String, ImporteExento As Double, ImporteGravado As Double, TipoPercepcion As String, TotalSeparacionIndemnizacion As Double, TotalJubilacionPensionRetiro As Double, IngresoAcumulable As Double, IngresoNoAcumulable As Double, MontoDiario As Double, TotalPagado As Double, NumAniosServicio As Integer, UltimoSueldoMensOrd As Double) As Integer
        ' Takes Double amounts and hands them to the same fe.agregaPercepcion. Option Strict Off
        ' lets them convert implicitly to the wrapped parameter types, and the returned index is
        ' computed the same way as in agregaPercepcion.
        fe.agregaPercepcion(Clave, Concepto, ImporteExento, ImporteGravado, TipoPercepcion, TotalSeparacionIndemnizacion, TotalJubilacionPensionRetiro, IngresoAcumulable, IngresoNoAcumulable, MontoDiario, TotalPagado, NumAniosServicio, UltimoSueldoMensOrd)
        Return fe.nomina.Percepciones.Percepcion.Length - 1
    End Function

    Public Sub agregaDescuento(Clave As String, Concepto As String, Importe As Decimal, TipoDeduccion As String, TotalImpuestosRetenidos As Decimal, TotalOtrasDeducciones As Decimal)
        fe.agregaDescuento(Clave, Concepto, Importe, TipoDeduccion, TotalImpuestosRetenidos, TotalOtrasDeducciones)
    End Sub
    Public Sub agregaDescuentoXLS(Clave As String, Concepto As String, Importe As Double, TipoDeduccion As String, TotalImpuestosRetenidos As Double, TotalOtrasDeducciones As Double)
        ' Double counterpart of agregaDescuento, relying on the same implicit conversion to the
        ' wrapped types.
        fe.agregaDescuento(Clave, Concepto, Importe, TipoDeduccion, TotalImpuestosRetenidos, TotalOtrasDeducciones)
    End Sub

    Public Sub nominaHorasExtras(nPercepcion As Integer, Dias As Integer, cantHorasExtra As Integer, ImportePagado As Double, TipoHoras As String)
        ' nPercepcion is the index returned by agregaPercepcion or agregaPercepcionXLS. A value
        ' outside fe.nomina.Percepciones.Percepcion raises IndexOutOfRangeException.
        fe.nominaHorasExtras(fe.nomina.Percepciones.Percepcion(nPercepcion), Dias, cantHorasExtra, ImportePagado, TipoHoras)
    End Sub

    Public Sub incapacidades(DiasIncapacidad As Integer, TipoIncapacidad As String, Importe As Double)
        fe.incapacidades(DiasIncapacidad, TipoIncapacidad, Importe)
    End Sub

    Public Sub OtrosPagos(TipoOtroPago As String, Clave As String, Concepto As String, Importe As Double, SubsidioCausado As Double, Anio As Short, RemanenteSalFav As Double, SaldoAFavor As Double)
        fe.OtrosPagos(TipoOtroPago, Clave, Concepto, Importe, SubsidioCausado, Anio, RemanenteSalFav, SaldoAFavor)
    End Sub

    Public Sub nominaTotales()
        fe.nominaTotales()
    End Sub

    Public Sub retencionesLocales(ImpLocRetenido As String, importe As Double, TasaRetencion As Double)
        fe.retencionesLocales(ImpLocRetenido, importe, TasaRetencion)
    End Sub

    Public Sub trasladosLocales(ImpLocTrasladado As String, importe As Double, TasadeTraslado As Double)
        fe.trasladosLocales(ImpLocTrasladado, importe, TasadeTraslado)
    End Sub

    Public Sub nuevaInformacionAduanera(nConcepto As Integer, Pedimento As String)
        ' nConcepto indexes Comprobante.Conceptos exactly as in TrasladoImpuesto. Predial and
        ' ConceptoParte use the same convention.
        fe.nuevaInformacionAduanera(fe.Comprobante.Conceptos(nConcepto), Pedimento)
    End Sub

    Public Sub Predial(nConcepto As Integer, CuentaPredial As String)
        fe.Predial(fe.Comprobante.Conceptos(nConcepto), CuentaPredial)
    End Sub

    Public Sub ConceptoParte(nConcepto As Integer, ClaveProdServ As String, NoIdentificacion As String, Cantidad As Double, Unidad As String, Descripcion As String, ValorUnitarioSpec As Boolean, ValorUnitario As Double, ImporteSpec As Boolean, Importe As Double, InformacionAduanera As String)
        fe.ConceptoParte(fe.Comprobante.Conceptos(nConcepto), ClaveProdServ, NoIdentificacion, Cantidad, Unidad, Descripcion, ValorUnitarioSpec, ValorUnitario, ImporteSpec, Importe, InformacionAduanera)
    End Sub

    Public Function insertaPOSString(container As String, file As String, Data As String) As String
        Return fe.insertaPOSString(container, file, Data)
    End Function

    Public Function obtienePOSString(container As String, file As String) As String
        Return fe.obtienePOSString(container, file)
    End Function


    Public Function insertaString(container As String, file As String, Data As String) As String
        Return fe.insertaString(container, file, Data)
    End Function

    Public Function obtieneString(container As String, file As String) As String
        Return fe.obtieneString(container, file)
    End Function

    Public Function validaUsuario(rfc As String, Usuario As String, Password As String) As String
        Return fe.validaUsuario(rfc, Usuario, Password)
    End Function

    Public Function validaXML(xmlcfdi As String) As String
        Return fe.validaXML(xmlcfdi)
    End Function

    Public Function validaSAT(xmlcfdi As String) As String
        ' Exposed as validaSAT, but the call goes to fe.ConsultaSAT.
        Return fe.ConsultaSAT(xmlcfdi)
    End Function

    '--------------------------------------------------
    ' Mesages
    Public Function insertaMensajes(rfc As String, emisor As String, receptor As String, xmlMensaje As String) As String
        Return fe.insertaMensajes(rfc, emisor, receptor, xmlMensaje)
    End Function

    Public Function obtieneMensajes(rfc As String, receptor As String) As String
        Return fe.obtieneMensajes(rfc, receptor)
    End Function

    Public Function obtieneMensaje(rfc As String, guidMensaje As String) As String
        Return fe.obtieneMensaje(rfc, guidMensaje)
    End Function

    Public Function entendidoMensaje(rfc As String, guidMensaje As String) As String
        Return fe.entendidoMensaje(rfc, guidMensaje)
    End Function

    '--------------------------------------------------

    Public Function insertaDispositivo(rfc As String, Concentrador As String, Nombre As String, Tipo As String, Almacen As String, Descuento As String, SQLString As String) As String
        Return fe.insertaDispositivo(rfc, Concentrador, Nombre, Tipo, Almacen, Descuento, SQLString)
    End Function

    Public Function obtieneVentas(rfc As String, filtro As String, limit As Integer) As String
        Return fe.obtieneVentas(rfc, filtro, limit)
    End Function

    Public Function obtenerDispositivo(rfc As String, guidDispositivo As String) As String
        Return fe.obtenerDispositivo(rfc, guidDispositivo)
    End Function

    Public Sub datosDonataria(fechaAutorizacion As Date, leyenda As String, noAutorizacion As String)
        fe.datosDonataria(fechaAutorizacion, leyenda, noAutorizacion)

    End Sub

    Sub DatosInmueble(tipo As String, calle As String, cp As String, estado As String, municipio As String, pais As String, Optional noexterior As String = "", Optional nointerior As String = "", Optional colonia As String = "", Optional localidad As String = "", Optional referencia As String = "")
        ' Omitted address parts are forwarded as empty strings.
        fe.DatosInmueble(tipo, calle, cp, estado, municipio, pais, noexterior, nointerior, colonia, localidad, referencia)
    End Sub
    Sub DatosOperacion(NumInstrumental As String, FechaNotarial As Date, MontoOperacion As Decimal, SubTotal As Decimal, IVA As Decimal)

        fe.DatosOperacion(NumInstrumental, FechaNotarial, MontoOperacion, SubTotal, IVA)
    End Sub

    Sub DatosEnajenante(copropiedad As Boolean, nombre As String, rfc As String, Optional apaterno As String = "", Optional amaterno As String = "", Optional curp As String = "", Optional porcentaje As Decimal = 0)
        ' Omitted name parts and curp are forwarded as empty strings and porcentaje as 0.
        ' DatosAdquiriente applies the same defaults.
        fe.DatosEnajenante(copropiedad, nombre, rfc, apaterno, amaterno, curp, porcentaje)
    End Sub

    Sub DatosAdquiriente(copropiedad As Boolean, nombre As String, rfc As String, Optional apaterno As String = "", Optional amaterno As String = "", Optional curp As String = "", Optional porcentaje As Decimal = 0)
        fe.DatosAdquiriente(copropiedad, nombre, rfc, apaterno, amaterno, curp, porcentaje)
    End Sub
    Function BuscaVentas(RFC As String, Sucursal As String, FInicial As Date, FFinal As Date) As String
        Return fe.BuscaVentas(RFC, Sucursal, FInicial, FFinal)
    End Function

    Function MarcaVentas(RFC As String, Sucursal As String, FInicial As Date, FFinal As Date, UUID As String)
        Return fe.MarcaVentas(RFC, Sucursal, FInicial, FFinal, UUID)
    End Function

    ''' <summary>
    ''' Devuelve la lista de colonias para un codigo postal. ColoniasDeCodigoPOSTAL(codigoPostal As String) As String
    ''' </summary>
    ''' <param name="codigopostal"></param>
    ''' <returns></returns>
    Public Function ColoniasDeCodigoPOSTAL(codigopostal As String) As String
        Return fe.ColoniasDeCodigoPOSTAL(codigopostal)
    End Function

    ''' <summary>
    '''     Regresa la latitud y longitud
    ''' </summary>
    ''' <param name="codigopostal"></param>
    ''' <param name="SubLocality"></param>
    ''' <returns></returns>
    Public Function latitudLongitud(codigopostal As String, SubLocality As String) As String
        Return fe.latitudLongitud(codigopostal, SubLocality)
    End Function

    ''' <summary>
    '''     Envia una cadena a una impresora por serial
    ''' </summary>
    ''' <param name="ComPort"></param>
    ''' <param name="baud"></param>
    ''' <param name="Mensaje"></param>
    ''' <returns></returns>
    Public Function sendRS232Data(ComPort As String, baud As Integer, Mensaje As String) As String
        Return fe.sendRS232Data(ComPort, baud, Mensaje)
    End Function

    ''' <summary>
    '''     Envia informacion a una impresora de red
    ''' </summary>
    ''' <param name="server"></param>
    ''' <param name="puerto"></param>
    ''' <param name="Mensaje"></param>
    ''' <returns></returns>
    Public Function tcpIpSendData(server As String, puerto As Integer, Mensaje As String) As String
        Return fe.tcpIpSendData(server, puerto, Mensaje)
    End Function

    Function uuidSerieFolio(rfc As String, Serie As String, Folio As String) As String
        ' uuidSerieFolio and uuidPorSerieFolio take identical arguments but call two different fe
        ' members.
        Return fe.uuidSerieFolio(rfc, Serie, Folio)
    End Function

    Function uuidPorSerieFolio(rfc As String, Serie As String, Folio As String) As String
        Return fe.uuidPorSerieFolio(rfc, Serie, Folio)
    End Function

    ''' <summary>
    ''' Crea una factura en linea:
    ''' </summary>
    ''' <param name="Usuario"></param>
    ''' <param name="Password"></param>
    ''' <param name="GUID"></param>
    ''' <param name="xmlVenta"></param>
    ''' <returns></returns>
    Function crearFacturaEnLinea(Usuario As String, Password As String, GUID As String, xmlVenta As String, rfcEmisor As String, tipo As String, rfcReceptor As String, condicionesDePago As String,
        formaDePago As String, metodoDePago As String, nombreReceptor As String, calleReceptor As String, codigopostalReceptor As String, coloniaReceptor As String, estadoReceptor As String,
        localidadReceptor As String, municipioReceptor As String, numeroExteriorReceptor As String, numeroInteriorReceptor As String, paisReceptor As String, correosReceptor As String, Observaciones As String) As String
        ' Twenty-two arguments are forwarded by position. crearFacturaEnLineaConSerieFolio inserts
        ' Serie and Folio after Password, shifting every later position by two, so changes to one
        ' list must be mirrored in the other.
        Return fe.crearFacturaEnLinea(Usuario, Password, GUID, xmlVenta, rfcEmisor, tipo, rfcReceptor, condicionesDePago,
        formaDePago, metodoDePago, nombreReceptor, calleReceptor, codigopostalReceptor, coloniaReceptor, estadoReceptor,
        localidadReceptor, municipioReceptor, numeroExteriorReceptor, numeroInteriorReceptor, paisReceptor, correosReceptor, Observaciones)

    End Function

    Function crearFacturaEnLineaConSerieFolio(Usuario As String, Password As String, Serie As String, Folio As String, GUID As String, xmlVenta As String, rfcEmisor As String, tipo As String, rfcReceptor As String, condicionesDePago As String,
        formaDePago As String, metodoDePago As String, nombreReceptor As String, calleReceptor As String, codigopostalReceptor As String, coloniaReceptor As String, estadoReceptor As String,
        localidadReceptor As String, municipioReceptor As String, numeroExteriorReceptor As String, numeroInteriorReceptor As String, paisReceptor As String, correosReceptor As String, Observaciones As String) As String
        Return fe.crearFacturaEnLineaConSerieFolio(Usuario, Password, Serie, Folio, GUID, xmlVenta, rfcEmisor, tipo, rfcReceptor, condicionesDePago,
        formaDePago, metodoDePago, nombreReceptor, calleReceptor, codigopostalReceptor, coloniaReceptor, estadoReceptor,
        localidadReceptor, municipioReceptor, numeroExteriorReceptor, numeroInteriorReceptor, paisReceptor, correosReceptor, Observaciones)
    End Function
    Function articulo(Busqueda As String) As String
        Return fe.articulo(Busqueda)
    End Function

    ''' <summary>
    ''' Propiedad que definuide is mandar el archivo no. No va por correo electronico
    ''' </summary>
    ''' <param name="enviar"></param>
    Public Sub enviarPorCorreo(enviar As Boolean)
        fe.enviarPorCorreo(enviar)
    End Sub

    Public Sub creaDetallista(Status As Integer, Identification As Integer, totalAmount As Decimal)
        fe.creaDetallista(Status, Identification, totalAmount)
    End Sub

    Public Sub specialInstruccionDetallistaXML(Code As Integer, Text As String)
        fe.specialInstruccionDetallistaXML(Code, Text)
    End Sub

    Public Sub orderIdentificationDetallistaXML(Value As String, Specified As Boolean, Fecha As Date)
        fe.orderIdentificationDetallistaXML(Value, Specified, Fecha)
    End Sub

    Public Sub AdditionalInformationDetallistaXML(type As Integer, value As String)
        fe.AdditionalInformationDetallistaXML(type, value)
    End Sub
    Public Sub deliveryNoteDetallistaXML(Referencia As String, Specified As Boolean, Fecha As Date)
        fe.deliveryNoteDetallistaXML(Referencia, Specified, Fecha)
    End Sub

    Public Sub BuyerDetallistaXML(gln As String, Person As String)
        fe.BuyerDetallistaXML(gln, Person)
    End Sub

    Public Sub SellerDetallistaXML(gln As String, Type As Integer, Value As String)
        fe.SellerDetallistaXML(gln, Type, Value)
    End Sub

    Public Sub shipToDetallistaXML(gln As String, name As String, street As String, city As String, postal As String)
        fe.shipToDetallistaXML(gln, name, street, city, postal)
    End Sub

    Public Sub InvoiceCreatorDetallistaXML(gln As String, type As Integer, value As String, name As String, address As String, city As String, postal As String)
        fe.InvoiceCreatorDetallistaXML(gln, type, value, name, address, city, postal)
    End Sub

    Public Sub CustomsDetallistaXML(gln As String)
        fe.CustomsDetallistaXML(gln)
    End Sub

    Public Sub CurrencyDetallistaXML(moneda As Integer, Funcion As Integer, Specified As Boolean, Tipo As Decimal)
        fe.CurrencyDetallistaXML(moneda, Funcion, Specified, Tipo)

    End Sub

    Public Sub PaymentTermsDetallistaXML(TermsEvent As Integer, RelationTime As Integer, RelationTimeSpecified As Boolean, NetPayment As Integer, Period As String, Discount As Integer, Percentage As String)
        fe.PaymentTermsDetallistaXML(TermsEvent, RelationTime, RelationTimeSpecified, NetPayment, Period, Discount, Percentage)

    End Sub

    Public Sub allowanceChargeDetallistaXML(ChargeType As Integer, settlementType As Integer, TypeSpecified As Boolean, Type As Integer, percentage As Decimal, Optional sequenceNumber As String = "")
        fe.allowanceChargeDetallistaXML(ChargeType, settlementType, TypeSpecified, Type, percentage, sequenceNumber)
    End Sub

    Public Sub LineItemDetallistaXML(number As String, gtin As String, IDType As Integer, IDText As String, LanguageSpecified As Boolean, Language As Integer, longText As String, unitOfMeasure As String, QTYOfMeasure As String, aditionalQuantityValue As Integer, aditionalQuantityQTY As Decimal, GPamount As Decimal, NPamount As Decimal, gln As String, referenceIdentification As String, alternatePartyIdentification As String, ReferenceDate As Date, NameAndAddress As String, serialShippingContainerCode As Integer, serialShippingContainerValue As String, palletQuantity As String, palletInformation As Integer, methodOfPayment As Integer, productionDateEspecified As Boolean, productionDate As Date, allowanceChargeType As Integer, settlementType As Integer, sequenceNumber As String, specialServicesTypeSpecified As Boolean, specialServicesType As Integer, MAPpercentage As Decimal, taxTypeDescription As Integer, referenceNumber As String, taxAmount As Decimal, taxPercentage As Decimal, taxCategorySpecified As Boolean, taxCategory As Integer, TLAgrossAmount As Decimal, TLAnetAmount As Decimal)
        ' Thirty-nine arguments are forwarded by position, with each Specified or Especified flag
        ' next to the value it governs.
        fe.LineItemDetallistaXML(number, gtin, IDType, IDText, LanguageSpecified, Language, longText, unitOfMeasure, QTYOfMeasure, aditionalQuantityValue, aditionalQuantityQTY, GPamount, NPamount, gln, referenceIdentification, alternatePartyIdentification,
                        ReferenceDate, NameAndAddress, serialShippingContainerCode, serialShippingContainerValue, palletQuantity,
                        palletInformation, methodOfPayment, productionDateEspecified, productionDate, allowanceChargeType, settlementType, sequenceNumber,
                        specialServicesTypeSpecified, specialServicesType, MAPpercentage, taxTypeDescription, referenceNumber, taxAmount, taxPercentage, taxCategorySpecified, taxCategory, TLAgrossAmount, TLAnetAmount)
    End Sub

    Public Sub LineITemDetallistaXML1(number As String, gtin As String, IDType As Integer, IDText As String, LanguageSpecified As Boolean, Language As Integer, longText As String, unitOfMeasure As String, QTYOfMeasure As String, GPamount As Decimal, NPamount As Decimal, TLAgrossAmount As Decimal, TLAnetAmount As Decimal)
        ' Calls the thirteen-argument form of fe.LineItemDetallistaXML. It leaves out the
        ' additional-quantity, party, pallet, allowance, special-service and tax arguments of the
        ' full form.
        fe.LineItemDetallistaXML(number, gtin, IDType, IDText, LanguageSpecified, Language, longText, unitOfMeasure, QTYOfMeasure, GPamount, NPamount, TLAgrossAmount, TLAnetAmount)
    End Sub

    Public Sub TotalAmount(TotalAmount As Decimal)
        fe.TotalAmount(TotalAmount)
    End Sub

    Public Sub TotalAllowanceChargeDetallistaXML(allowanceOrChargeType As Integer, specialServicesTypeSpecified As Boolean, specialServicesType As Integer, AmountSpecified As Boolean, Amount As String)
        fe.TotalAllowanceChargeDetallistaXML(allowanceOrChargeType, specialServicesTypeSpecified, specialServicesType, AmountSpecified, Amount)
    End Sub

    Public Sub AcreditamientoIEPS(Concepto As ComprobanteConcepto, TAR As Integer)
        ' Unlike the index-based concept methods, this takes the ComprobanteConcepto object
        ' itself. A COM client can obtain one through the instance returned by
        ' nuevaFacturaElectronica and its Comprobante.Conceptos array. The call goes to
        ' fe.creaAcreditacionIEPS10.
        fe.creaAcreditacionIEPS10(Concepto, TAR)
    End Sub

    Public Function validaRFC(sRFC As String) As String
        Return fe.validaRFC(sRFC)
    End Function

    Public Sub complementoINE(idContabilidad As Integer, TipoComite As Integer, TipoProceso As String, IdContabilidadSpecified As Integer, TipoComiteSpecified As Integer)
        ' The two Specified arguments are Integers here, not Booleans, and are forwarded as such.
        fe.complementoINE(idContabilidad, TipoComite, TipoProceso, IdContabilidadSpecified, TipoComiteSpecified)
    End Sub

    Public Function agregarEntidadINE(ambito As Integer, claveDeEntidad As String, AmbitoSpecified As Integer) As Integer
        ' Returns fe's own result unchanged, whereas ConceptoNuevo and creaPagos compute an index
        ' locally.
        Return fe.agregarEntidadINE(ambito, claveDeEntidad, AmbitoSpecified)
    End Function

    Public Function agregarEntidadContabilidadINE(nEntidad As Integer, idContabilidad As Integer) As Integer
        Return fe.agregarEntidadContabilidadINE(nEntidad, idContabilidad)
    End Function

    Public Function cancelaCFDI2(rfc As String, uuid As String, selloPassword As String) As String
        ' Turns the result object into text. Success gives "Ok." followed immediately by the
        ' acknowledgment with no separator, so an Acuse of "ABC" yields "Ok.ABC". Failure gives
        ' "Error: " plus ErrorMessage.
        Dim oRes As CFDI33.net.azurewebsites.cydaro.resultCancel = fe.cancelaCFDI2(rfc, uuid, selloPassword)
        If oRes.IsOk Then
            Return "Ok." & oRes.Acuse
        Else
            Return "Error: " & oRes.ErrorMessage
        End If
    End Function
    Public Function creaPagos(FechaPago As String, formaDePago As String, Moneda As String, TipoCambio As Double, Monto As Double, NumOperacion As String, RfcEmisorCtaOrd As String, NomBancoOrdExt As String, CtaOrdenante As String, RfcEmisorCtaBen As String, CtaBeneficiario As String,
        Optional TipoCadPago As String = "", Optional CertPago As String = "", Optional CadPago As String = "", Optional SelloPago As String = "") As Integer
        ' CertPago and SelloPago arrive as text and are converted to bytes by strToByteArray, so
        ' an omitted or empty value reaches fe as Nothing rather than as an empty array. The
        ' result is the last index of fe.pagos.Pago after the call, for example 0 after the first
        ' payment, and creaDoctoRelacionado takes it to attach related documents.
        Dim oPago As CFDI33.PagosPago = fe.creaPagos(FechaPago, formaDePago, Moneda, TipoCambio, Monto, NumOperacion, RfcEmisorCtaOrd, NomBancoOrdExt, CtaOrdenante, RfcEmisorCtaBen, CtaBeneficiario, TipoCadPago, strToByteArray(CertPago), CadPago, strToByteArray(SelloPago))
        Return fe.pagos.Pago.Length - 1
    End Function

    Public Sub creaDoctoRelacionado(nConcepto As Integer, FolioFiscal As String, Serie As String, Folio As String, Moneda As String, TipoCambio As Decimal, MetodoPago As String, NumParcialidad As String, ImpSaldoAnt As Decimal, ImpPagado As Decimal, ImpSaldoInsoluto As Decimal)
        ' nConcepto here indexes fe.pagos.Pago, the value creaPagos returns, not
        ' Comprobante.Conceptos. Out-of-range values raise IndexOutOfRangeException.
        fe.creaDoctoRelacionado(fe.pagos.Pago(nConcepto), FolioFiscal, Serie, Folio, Moneda, TipoCambio, MetodoPago, NumParcialidad, ImpSaldoAnt, ImpPagado, ImpSaldoInsoluto)
    End Sub
    Public Function buscaCodigoSat(ToSearch As String) As ADOR.Recordset
        ' Does not need fe. Each call builds a fresh productossat and returns its search result as
        ' an ADO Recordset that COM clients can read directly.
        Dim catSat As New CFDI33.productossat()
        Return catSat.SearchProductAsRecordSet(ToSearch)
    End Function
    Private Function strToByteArray(str As String) As Byte()
        ' The string = operator treats Nothing and "" as equal, so both return Nothing. Otherwise
        ' each character becomes one ASCII byte: "AB" gives 65 and 66, and any character above 127
        ' is replaced by a question mark (63).
        Dim encoding As New System.Text.ASCIIEncoding()
        If str = Nothing Then Return Nothing
        Return encoding.GetBytes(str)
    End Function

    Function LimiteInferiorIMP(Valor As Decimal, impuesto As Decimal, Presicion As Integer) As Decimal
        ' The precision is supplied on each call. These four limit helpers do not use the
        ' nPresicion given to nuevaFacturaElectronica unless fe itself does.
        Return fe.LimiteInferiorIMP(Valor, impuesto, Presicion)
    End Function

    Function LimiteSuperiorIMP(valor As Decimal, impuesto As Decimal, Presicion As Integer) As Decimal
        Return fe.LimiteSuperiorIMP(valor, impuesto, Presicion)
    End Function

    Function LimiteInferiorDET(Cantidad As Decimal, ValorUnitario As Decimal, Presicion As Integer) As Decimal
        Return fe.LimiteInferiorDET(Cantidad, ValorUnitario, Presicion)
    End Function

    Function LimiteSuperiorDET(Cantidad As Decimal, ValorUnitario As Decimal, Presicion As Integer) As Decimal
        Return fe.LimiteSuperiorDET(Cantidad, ValorUnitario, Presicion)
    End Function

    Function truncate(num As Object, decimals As Object) As Double
        ' num and decimals are Object, so the call binds late under Option Strict Off and any
        ' conversion happens inside fe.truncate.
        Return fe.truncate(num, decimals)
    End Function

    Sub calculaImpuestosRetenidos()
        fe.calculaImpuestosRetenidos()
    End Sub
    Sub calculaImpuestosTraslados()
        fe.calculaImpuestosTraslados()
    End Sub
    Sub calculaDescuento()
        fe.calculaDescuento()
    End Sub
    Sub CreaComercioExt(MotivoTraslado As String, ClavePedimentoSpecified As Boolean, CertificadoOrigenSpecified As Boolean, CertificadoOrigen As Integer, NumCertificadoOrigen As String, NumExpConfiable As String, IncotermSpecified As Boolean, Incoterm As Integer, SubdivisionSpecified As Boolean, Subdivision As Integer, Observaciones As String, tCambioUSDSpecified As Boolean, tCambioUSD As Double, TotalUSDSpecified As Boolean, TotalUSD As Double)
        ' Flags and values are forwarded in matching pairs by position. A false flag sits next to
        ' the value it qualifies, so the order of both lists matters.
        fe.CreaComercioExt(MotivoTraslado, ClavePedimentoSpecified, CertificadoOrigenSpecified, CertificadoOrigen, NumCertificadoOrigen,
                   NumExpConfiable, IncotermSpecified, Incoterm, SubdivisionSpecified, Subdivision, Observaciones, tCambioUSDSpecified, tCambioUSD, TotalUSDSpecified, TotalUSD)

    End Sub
    Sub ComExtEmisor(CURP As String, Calle As String, CodigoPostal As String,
        ColoniaSpecified As Boolean, Colonia As String,
        Estado As String,
        LocalidadSpecified As Boolean, Localidad As String,
        MunicipioSpecified As Boolean, Municipio As String,
        NumeroExterior As String,
        NumeroInterior As String, Pais As String, Referencia As String)
        fe.ComExtEmisor(CURP, Calle, CodigoPostal, ColoniaSpecified, Colonia, Estado, LocalidadSpecified, Localidad, MunicipioSpecified, Municipio, NumeroExterior, NumeroInterior, Pais, Referencia)
    End Sub

    Sub ComExtPropietario(NumReg As String, Residencia As String)
        fe.ComExtPropietario(NumReg, Residencia)
    End Sub

    Sub ComExtReceptor(NumReg As String, Calle As String, CodigoPostal As String, Colonia As String, Estado As String, Localidad As String, Municipio As String,
         NumeroExterior As String, NumeroInterior As String, Pais As String, Referencia As String)


        fe.ComExtReceptor(NumReg, Calle, CodigoPostal, Colonia, Estado, Localidad, Municipio,
         NumeroExterior, NumeroInterior, Pais, Referencia)
    End Sub

    Sub ComExtDestinatario(NumReg As String, Nombre As String,
            Calle As String,
            CodigoPostal As String,
            Colonia As String,
            Estado As String,
            Localidad As String,
            Municipio As String,
            NumeroExterior As String,
            NumeroInterior As String,
            Pais As String,
            Referencia As String)

        fe.ComExtDestinatario(NumReg, Nombre, Calle, CodigoPostal, Colonia, Estado, Localidad, Municipio, NumeroExterior, NumeroInterior, Pais, Referencia)
    End Sub
    Function ComExtMercancias(noIdentificacion As String, ValorDolares As Double, CantAduanaSpecified As Boolean, CantidadAduana As Double, FraArancelariaSpecified As Boolean, FraccionArancelaria As String, UnAduanaSpecified As Boolean, UnidadAduana As String, ValUnAduanaSpecified As Boolean, ValorUnitarioAduana As Double) As Long
        Dim oMerc As CFDI33.ComercioExteriorMercancia = fe.ComExtMercancias(noIdentificacion, ValorDolares, CantAduanaSpecified, CantidadAduana, FraArancelariaSpecified, FraccionArancelaria, UnAduanaSpecified, UnidadAduana, ValUnAduanaSpecified, ValorUnitarioAduana)
        ' Returns the zero-based index of the last entry in fe.ComercioExt.Mercancias after the
        ' call, for example 2 when three goods exist. ComExtDescripEsp takes that index.
        Return fe.ComercioExt.Mercancias.Length - 1
    End Function

    Sub ComExtDescripEsp(Concepto As Integer, Marca As String, Modelo As String, Serie As String, SubModelo As String)
        ' Concepto is an index into fe.ComercioExt.Mercancias, not into Comprobante.Conceptos.
        ' Out-of-range values raise IndexOutOfRangeException.
        fe.ComExtDescripEsp(fe.ComercioExt.Mercancias(Concepto), Marca, Modelo, Serie, SubModelo)
    End Sub

    ''' <summary>
    ''' Inserta una factura global
    ''' </summary>
    ''' <param name="rfc">RFC del contribuyente</param>
    ''' <param name="uuid">GUID de la factura</param>
    ''' <param name="serie">Serie de la factura</param>
    ''' <param name="folio">Folio de la factura global</param>
    ''' <returns></returns>
    Public Function insertaFacturaGlobal(rfc As String, uuid As String, serie As String, folio As Integer) As String
        Try
            ' Does not need fe. It builds a facturasglobales from rfc and uuid, sets serie and
            ' folio, then calls insertOrUpdate. "Ok." signals success, and any exception comes
            ' back as its full ToString text with no "Error: " prefix.
            Dim oFacturasGlobales As New facturasglobales(rfc, uuid)
            oFacturasGlobales.serie = serie
            oFacturasGlobales.folio = folio
            oFacturasGlobales.insertOrUpdate()
            Return "Ok."
        Catch ex As Exception
            Return ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Consulta el consumo de timbres
    ''' </summary>
    ''' <param name="RFC">RFC del contribente</param>
    ''' <returns></returns>
    Public Function ConsultaTimbres(RFC As String) As String
        Return fe.ConsultaTimbres(RFC)
    End Function

End Class
