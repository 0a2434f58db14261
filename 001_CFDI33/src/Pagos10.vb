Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/Pagos"),
    System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.sat.gob.mx/Pagos", IsNullable:=False)>
Partial Public Class Pagos

    ''' <summary>
    ''' Each payment becomes a Pago element directly under Pagos, in array order, with no wrapper.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Pago")>
    Public Property Pago() As PagosPago()

    ''' <summary>
    ''' Set for each instance, so a new Pagos is written with Version "1.0" unless it is changed.
    ''' Reading replaces it with the attribute value.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Version() As String = "1.0"
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/Pagos")>
Partial Public Class PagosPago

    ''' <summary>
    ''' One DoctoRelacionado element is written under its Pago for each entry.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("DoctoRelacionado")>
    Public Property DoctoRelacionado() As PagosPagoDoctoRelacionado()

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property FechaPago() As Date

    <System.Xml.Serialization.XmlAttributeAttribute("FechaPago")>
    Public Property FechaPagoXml() As String
        Get
            ' The fixed pattern with invariant culture gives whole seconds, with no fraction and
            ' no time-zone offset, whatever the machine's regional settings or the value's Kind.
            ' "T" is not a format specifier, so it is written as a literal. A FechaPago never
            ' assigned is written as the minimum Date, not left out.
            Return FechaPago.ToString("yyyy-MM-ddTHH:mm:ss", Globalization.CultureInfo.InvariantCulture)
        End Get
        Set(ByVal value As String)
            ' Parses xs:dateTime text into a Date of Kind Unspecified. Text that is not a valid
            ' dateTime throws, and that makes the whole deserialization fail.
            FechaPago = System.Xml.XmlConvert.ToDateTime(value, System.Xml.XmlDateTimeSerializationMode.Unspecified)
        End Set
    End Property

    ''' <summary>
    ''' FormaDePagoP and MonedaP have no Specified flags, so both are always written.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property FormaDePagoP() As c_FormaPago

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property MonedaP() As c_Moneda

    ''' <summary>
    ''' Written only when TipoCambioPSpecified is True.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TipoCambioP() As Decimal

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property TipoCambioPSpecified() As Boolean

    ''' <summary>
    ''' Always written, as 0 if it was never assigned.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Monto() As Decimal

    ''' <summary>
    ''' This attribute and the account and bank String attributes after it are written only when
    ''' they are not Nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property NumOperacion() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property RfcEmisorCtaOrd() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property NomBancoOrdExt() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property CtaOrdenante() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property RfcEmisorCtaBen() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property CtaBeneficiario() As String

    Private tipoCadPagoField As c_TipoCadenaPago

    ''' <summary>Setting it also sets TipoCadPagoSpecified; the attribute is written only once set.</summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TipoCadPago() As c_TipoCadenaPago
        Get
            Return tipoCadPagoField
        End Get
        Set(ByVal value As c_TipoCadenaPago)
            tipoCadPagoField = value
            TipoCadPagoSpecified = True
        End Set
    End Property

    ''' <summary>
    ''' The TipoCadPago setter turns this flag on, so any clearing has to come after the assignment.
    ''' Setting it False hides the attribute even when a value was assigned, and reading goes
    ''' through the setter, which leaves the flag True.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property TipoCadPagoSpecified() As Boolean

    ''' <summary>
    ''' The bytes are written as base64 text and decoded back when reading. Nothing leaves the
    ''' attribute out.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute(DataType:="base64Binary")>
    Public Property CertPago() As Byte()

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property CadPago() As String

    ''' <summary>
    ''' Handled as base64 in the same way as CertPago.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute(DataType:="base64Binary")>
    Public Property SelloPago() As Byte()
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/Pagos")>
Partial Public Class PagosPagoDoctoRelacionado

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property IdDocumento() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Serie() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Folio() As String

    ''' <summary>
    ''' Always written, since it has no Specified flag.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property MonedaDR() As c_Moneda

    ''' <summary>
    ''' Written only when TipoCambioDRSpecified is True.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TipoCambioDR() As Decimal

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property TipoCambioDRSpecified() As Boolean

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property MetodoDePagoDR() As c_MetodoPago

    ''' <summary>
    ''' A String, so the value is written exactly as given, with no numeric formatting.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property NumParcialidad() As String

    ''' <summary>
    ''' ImpSaldoAnt, ImpPagado and ImpSaldoInsoluto each appear only when their own Specified flag
    ''' is True. A flag left False drops the amount even when it is not 0.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ImpSaldoAnt() As Decimal

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property ImpSaldoAntSpecified() As Boolean

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ImpPagado() As Decimal

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property ImpPagadoSpecified() As Boolean

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ImpSaldoInsoluto() As Decimal

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property ImpSaldoInsolutoSpecified() As Boolean
End Class
