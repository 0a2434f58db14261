Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/nomina12"),
    System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.sat.gob.mx/nomina12", IsNullable:=False)>
Partial Public Class Nomina

    ''' <summary>
    ''' Properties with no XmlAttribute mark become child elements of Nomina, written in the order
    ''' declared here (Emisor, Receptor, Percepciones, Deducciones, then the two lists), so
    ''' reordering them changes the element order of the output; a property left as Nothing is
    ''' omitted.
    ''' </summary>
    Public Property Emisor() As NominaEmisor

    ''' <summary>
    ''' Receptor has no Specified partner; when it is Nothing the element is simply not written, and
    ''' on reading it stays Nothing unless the input has a Receptor element.
    ''' </summary>
    Public Property Receptor() As NominaReceptor

    Public Property Percepciones() As NominaPercepciones

    Public Property Deducciones() As NominaDeducciones

    ''' <summary>
    ''' XmlArrayItem wraps the list: the items go inside one OtrosPagos element, each as an OtroPago
    ''' child, unlike Percepcion and Deduccion, which repeat directly in their parent; Nothing omits
    ''' the wrapper.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("OtroPago", IsNullable:=False)>
    Public Property OtrosPagos() As NominaOtroPago()

    ''' <summary>
    ''' Same wrapping as OtrosPagos: one Incapacidades element holding an Incapacidad child per
    ''' array entry.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("Incapacidad", IsNullable:=False)>
    Public Property Incapacidades() As NominaIncapacidad()

    ''' <summary>
    ''' Initialised to "1.2" so a newly built Nomina already carries the version attribute; as a
    ''' String it is omitted only if set to Nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Version() As String = "1.2"

    ''' <summary>
    ''' Enum attributes without a Specified partner are always written, so this must hold an
    ''' intended member before serialization; the text written is the enum's XML name for that
    ''' member.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TipoNomina() As c_TipoNomina

    ''' <summary>
    ''' DataType date writes only the year-month-day part of the Date; any time of day is dropped on
    ''' output and comes back as midnight after reading.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>
    Public Property FechaPago() As Date

    ''' <summary>
    ''' Same date-only form as FechaPago; the start and end of the paid period are both always
    ''' written, with no Specified flag.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>
    Public Property FechaInicialPago() As Date

    <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>
    Public Property FechaFinalPago() As Date

    ''' <summary>
    ''' Decimal, so fractional day counts such as 15.5 serialise as given; always emitted, zero
    ''' included.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property NumDiasPagados() As Decimal

    ''' <summary>
    ''' Value types cannot be Nothing, so the serializer uses the paired Specified Boolean to decide
    ''' whether this attribute appears.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TotalPercepciones() As Decimal

    ''' <summary>
    ''' Must be set to True alongside TotalPercepciones or the attribute is left out: with
    ''' TotalPercepciones = 1500 and this False, no TotalPercepciones attribute is written. On
    ''' reading, the serializer sets it True when the attribute is present.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property TotalPercepcionesSpecified() As Boolean

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TotalDeducciones() As Decimal

    ''' <summary>
    ''' Same rule as TotalPercepcionesSpecified, applied to TotalDeducciones.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property TotalDeduccionesSpecified() As Boolean

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TotalOtrosPagos() As Decimal

    ''' <summary>
    ''' Same rule for TotalOtrosPagos; a zero total with this flag True is still written as an
    ''' attribute.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property TotalOtrosPagosSpecified() As Boolean
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/nomina12")>
Partial Public Class NominaEmisor

    ''' <summary>
    ''' The only element inside Emisor; the three strings below are attributes, and each is omitted
    ''' while Nothing.
    ''' </summary>
    Public Property EntidadSNCF() As NominaEmisorEntidadSNCF

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Curp() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property RegistroPatronal() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property RfcPatronOrigen() As String
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/nomina12")>
Partial Public Class NominaEmisorEntidadSNCF

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property OrigenRecurso() As c_OrigenRecurso

    ''' <summary>
    ''' Written only when MontoRecursoPropioSpecified is True; OrigenRecurso, with no such flag, is
    ''' always written.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property MontoRecursoPropio() As Decimal

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property MontoRecursoPropioSpecified() As Boolean
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/nomina12")>
Partial Public Class NominaReceptor

    ''' <summary>
    ''' XmlElement on an array: each entry is written as its own SubContratacion element directly
    ''' inside Receptor, with no wrapper, and Nothing or an empty array writes none.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("SubContratacion")>
    Public Property SubContratacion() As NominaReceptorSubContratacion()

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Curp() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property NumSeguridadSocial() As String

    ''' <summary>
    ''' Date-only attribute gated by FechaInicioRelLaboralSpecified; a date that is set is still not
    ''' written unless that flag is True.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>
    Public Property FechaInicioRelLaboral() As Date

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property FechaInicioRelLaboralSpecified() As Boolean

    ''' <summary>
    ''' A plain string, so there is no Specified flag: Nothing omits it and any other text is
    ''' written as given.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Antigüedad() As String

    ''' <summary>
    ''' TipoContrato, TipoRegimen, PeriodicidadPago and ClaveEntFed have no Specified partner and
    ''' are always written; Sindicalizado, TipoJornada, RiesgoPuesto and Banco are gated by their
    ''' flags.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TipoContrato() As Nomina12.c_TipoContrato

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Sindicalizado() As Nomina12.NominaReceptorSindicalizado

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property SindicalizadoSpecified() As Boolean

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TipoJornada() As Nomina12.c_TipoJornada

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property TipoJornadaSpecified() As Boolean

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TipoRegimen() As Nomina12.c_TipoRegimen

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property NumEmpleado() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Departamento() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Puesto() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property RiesgoPuesto() As Nomina12.c_RiesgoPuesto

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property RiesgoPuestoSpecified() As Boolean

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property PeriodicidadPago() As Nomina12.c_PeriodicidadPago

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Banco() As Nomina12.c_Banco

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property BancoSpecified() As Boolean

    ''' <summary>
    ''' CuentaBancaria is a string and is written whenever it is not Nothing, independently of
    ''' BancoSpecified.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property CuentaBancaria() As String

    ''' <summary>
    ''' Both salary attributes need their Specified flag set to True to appear;
    ''' SalarioDiarioIntegrado = 350.25 with its flag False writes nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property SalarioBaseCotApor() As Decimal

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property SalarioBaseCotAporSpecified() As Boolean

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property SalarioDiarioIntegrado() As Decimal

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property SalarioDiarioIntegradoSpecified() As Boolean

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ClaveEntFed() As Nomina12.c_Estado
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/nomina12")>
Partial Public Class NominaReceptorSubContratacion

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property RfcLabora() As String

    ''' <summary>
    ''' Always written, including 0, because it has no Specified flag.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property PorcentajeTiempo() As Decimal
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/nomina12")>
Partial Public Class NominaPercepciones

    ''' <summary>
    ''' Percepcion elements repeat directly under Percepciones, one per array entry, followed by the
    ''' optional JubilacionPensionRetiro and SeparacionIndemnizacion elements in declaration order.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Percepcion")>
    Public Property Percepcion() As NominaPercepcionesPercepcion()

    Public Property JubilacionPensionRetiro() As NominaPercepcionesJubilacionPensionRetiro

    Public Property SeparacionIndemnizacion() As NominaPercepcionesSeparacionIndemnizacion

    ''' <summary>
    ''' The three subtotal attributes are each gated by their own Specified flag, while TotalGravado
    ''' and TotalExento are always written.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TotalSueldos() As Decimal

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property TotalSueldosSpecified() As Boolean

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TotalSeparacionIndemnizacion() As Decimal

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property TotalSeparacionIndemnizacionSpecified() As Boolean

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TotalJubilacionPensionRetiro() As Decimal

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property TotalJubilacionPensionRetiroSpecified() As Boolean

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TotalGravado() As Decimal

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TotalExento() As Decimal
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/nomina12")>
Partial Public Class NominaPercepcionesPercepcion

    ''' <summary>
    ''' HorasExtra entries repeat directly inside the Percepcion element; this array is a different
    ''' member from the Integer HorasExtra attribute of NominaPercepcionesPercepcionHorasExtra.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("HorasExtra")>
    Public Property HorasExtra() As NominaPercepcionesPercepcionHorasExtra()

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TipoPercepcion() As c_TipoPercepcion

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Clave() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Concepto() As String

    ''' <summary>
    ''' ImporteGravado and ImporteExento are both always written, so an entry with only an exempt
    ''' amount still carries ImporteGravado as 0.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ImporteGravado() As Decimal

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ImporteExento() As Decimal
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/nomina12")>
Partial Public Class NominaPercepcionesPercepcionHorasExtra

    ''' <summary>
    ''' Every attribute of this type is a value type without a Specified flag, so all four are
    ''' written for each entry.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Dias() As Integer

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TipoHoras() As c_TipoHoras

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property HorasExtra() As Integer

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ImportePagado() As Decimal
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/nomina12")>
Partial Public Class NominaDeducciones

    ''' <summary>
    ''' Deduccion entries repeat directly inside Deducciones, with no wrapper element.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Deduccion")>
    Public Property Deduccion() As NominaDeduccionesDeduccion()

    ''' <summary>
    ''' Both totals here are gated by their Specified flags, so either can be left off independently
    ''' of the other.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TotalOtrasDeducciones() As Decimal

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property TotalOtrasDeduccionesSpecified() As Boolean

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TotalImpuestosRetenidos() As Decimal

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property TotalImpuestosRetenidosSpecified() As Boolean
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/nomina12")>
Partial Public Class NominaDeduccionesDeduccion

    ''' <summary>
    ''' The enum and Decimal attributes always appear, while Clave and Concepto are omitted only
    ''' when Nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TipoDeduccion() As c_TipoDeduccion

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Clave() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Concepto() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Importe() As Decimal
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/nomina12")>
Partial Public Class NominaOtroPago

    ''' <summary>
    ''' Optional child elements of OtroPago; each is written only when not Nothing, SubsidioAlEmpleo
    ''' before CompensacionSaldosAFavor.
    ''' </summary>
    Public Property SubsidioAlEmpleo() As NominaOtroPagoSubsidioAlEmpleo

    Public Property CompensacionSaldosAFavor() As NominaOtroPagoCompensacionSaldosAFavor

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TipoOtroPago() As c_TipoOtroPago

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Clave() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Concepto() As String

    ''' <summary>
    ''' Always written, even when 0.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Importe() As Decimal
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/nomina12")>
Partial Public Class NominaOtroPagoSubsidioAlEmpleo

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property SubsidioCausado() As Decimal
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/nomina12")>
Partial Public Class NominaOtroPagoCompensacionSaldosAFavor

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property SaldoAFavor() As Decimal

    ''' <summary>
    ''' Short, so the year is written as a plain integer attribute; like SaldoAFavor and
    ''' RemanenteSalFav it has no Specified flag and is always written.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Año() As Short

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property RemanenteSalFav() As Decimal
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/nomina12")>
Partial Public Class NominaIncapacidad

    ''' <summary>
    ''' DiasIncapacidad and TipoIncapacidad are always written; ImporteMonetario appears only when
    ''' ImporteMonetarioSpecified is True.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property DiasIncapacidad() As Integer

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TipoIncapacidad() As c_TipoIncapacidad

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ImporteMonetario() As Decimal

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property ImporteMonetarioSpecified() As Boolean
End Class
