Imports System.Xml.Serialization

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3"),
    System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.sat.gob.mx/cfd/3", IsNullable:=False)>
Partial Public Class Comprobante

    ''' <summary>
    ''' On serialization every prefix added to this collection is declared on the root Comprobante
    ''' element, and on deserialization the declarations found on the root are stored here; left as
    ''' Nothing, the prefixes depend on how the serializer is called.
    ''' </summary>
    <System.Xml.Serialization.XmlNamespaceDeclarationsAttribute()>
    Public xmlns As XmlSerializerNamespaces

    ''' <summary>
    ''' Written as xsi:schemaLocation on every serialization because the field starts with a value;
    ''' the text is space-separated pairs of namespace and schema location, so each further schema
    ''' is another appended pair, and setting the field to Nothing drops the attribute.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute("schemaLocation", [Namespace]:="http://www.w3.org/2001/XMLSchema-instance")>
    Public xsiSchemaLocation As String = "http://www.sat.gob.mx/cfd/3 http://www.sat.gob.mx/sitio_internet/cfd/3/cfdv33.xsd"

    ''' <summary>
    ''' Reference-typed child elements like this one are left out when Nothing, and the child
    ''' elements are written in the order they are declared in this class, so reordering these
    ''' properties reorders the document.
    ''' </summary>
    Public Property CfdiRelacionados() As ComprobanteCfdiRelacionados

    Public Property Emisor() As ComprobanteEmisor

    Public Property Receptor() As ComprobanteReceptor

    ''' <summary>
    ''' Written as a Conceptos wrapper holding one Concepto element per array item; with IsNullable
    ''' False, Nothing entries are skipped instead of written as nil, an empty array writes an empty
    ''' wrapper, and Nothing writes no wrapper at all.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("Concepto", IsNullable:=False)>
    Public Property Conceptos() As ComprobanteConcepto()

    Public Property Impuestos() As ComprobanteImpuestos

    ''' <summary>
    ''' XmlElement on an array removes the wrapper: each item becomes its own Complemento element
    ''' directly under Comprobante, so an array of two items writes two sibling Complemento
    ''' elements.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Complemento")>
    Public Property Complemento() As ComprobanteComplemento()

    ''' <summary>
    ''' A single Addenda element whose content is kept only as raw elements in
    ''' ComprobanteAddenda.Any.
    ''' </summary>
    Public Property Addenda() As ComprobanteAddenda

    ''' <summary>
    ''' The initializer puts 3.3 on each new instance; reading a document replaces it with the
    ''' document's value, and a document without the attribute leaves 3.3 in place.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Version() As String = "3.3"

    ''' <summary>
    ''' String attributes such as this one are omitted while Nothing and written as given otherwise;
    ''' nothing here checks length or format.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Serie() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Folio() As String

    ''' <summary>Written through FechaXml as yyyy-MM-ddTHH:mm:ss, without zone or fraction.</summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property Fecha() As Date

    ''' <summary>
    ''' Because Fecha is XmlIgnore, this string property is what the serializer reads and writes
    ''' under the name Fecha; code should set Fecha and let this property do the formatting.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute("Fecha")>
    Public Property FechaXml() As String
        Get
            ' InvariantCulture fixes the calendar and the time separator that a colon stands for
            ' in a custom format, so any machine culture gives the same text; seconds are
            ' truncated, so 14:03:09.750 is written as 14:03:09.
            Return Fecha.ToString("yyyy-MM-ddTHH:mm:ss", Globalization.CultureInfo.InvariantCulture)
        End Get
        Set(ByVal value As String)
            ' XmlConvert throws FormatException for text that is not an XML date-time, which makes
            ' the whole deserialization fail.
            Fecha = System.Xml.XmlConvert.ToDateTime(value, System.Xml.XmlDateTimeSerializationMode.Unspecified)
        End Set
    End Property

    ''' <summary>
    ''' Sello, NoCertificado and Certificado are plain string attributes; this class computes none
    ''' of them and writes whatever the caller assigns.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Sello() As String

    ''' <summary>
    ''' Written only when FormaPagoSpecified is True: the serializer pairs a value-typed member with
    ''' a Boolean of the same name plus Specified.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property FormaPago() As c_FormaPago

    ''' <summary>
    ''' Code that fills FormaPago must also set this to True or the attribute is silently omitted;
    ''' on read the serializer sets it to True when the attribute is present.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property FormaPagoSpecified() As Boolean

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property NoCertificado() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Certificado() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property CondicionesDePago() As String

    ''' <summary>
    ''' Decimal attributes keep the scale of the stored value, so 100.50D is written as 100.50 and
    ''' 100.5D as 100.5; rounding to the decimals a document needs must happen before assignment.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property SubTotal() As Decimal

    ''' <summary>
    ''' Unlike SubTotal, this is written only when DescuentoSpecified is True, so a zero discount is
    ''' either omitted or written as 0 depending on that flag alone.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Descuento() As Decimal

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property DescuentoSpecified() As Boolean

    ''' <summary>
    ''' Moneda has no Specified partner, so it is written on every serialization.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Moneda() As c_Moneda

    ''' <summary>
    ''' Left out unless TipoCambioSpecified is True, even when a rate has been assigned.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TipoCambio() As Decimal

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property TipoCambioSpecified() As Boolean

    ''' <summary>
    ''' Total and SubTotal have no Specified partner and are always written, as 0 when never set.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Total() As Decimal

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TipoDeComprobante() As c_TipoDeComprobante

    ''' <summary>
    ''' Optional in the same way as FormaPago: it appears only after MetodoPagoSpecified is set to
    ''' True.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property MetodoPago() As c_MetodoPago

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property MetodoPagoSpecified() As Boolean

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property LugarExpedicion() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Confirmacion() As String
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
Partial Public Class ComprobanteCfdiRelacionados

    ''' <summary>
    ''' Each array item becomes its own CfdiRelacionado element inside the CfdiRelacionados element,
    ''' with no extra wrapper.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("CfdiRelacionado")>
    Public Property CfdiRelacionado() As ComprobanteCfdiRelacionadosCfdiRelacionado()

    ''' <summary>
    ''' Always written while CfdiRelacionados is present; left unset it holds Item01 and writes 01.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TipoRelacion() As c_TipoRelacion
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
Partial Public Class ComprobanteCfdiRelacionadosCfdiRelacionado

    ''' <summary>
    ''' Held as plain text; no UUID format is checked here.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property UUID() As String
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
Partial Public Class ComprobanteEmisor

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Rfc() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Nombre() As String

    ''' <summary>
    ''' Written as the catalog text through XmlEnum, so Item601 writes 601, not the member's numeric
    ''' value.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property RegimenFiscal() As c_RegimenFiscal
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
Partial Public Class ComprobanteConcepto

    ''' <summary>
    ''' Within a Concepto the child elements come out as Impuestos, InformacionAduanera,
    ''' CuentaPredial, ComplementoConcepto, then Parte, following this declaration order.
    ''' </summary>
    Public Property Impuestos() As ComprobanteConceptoImpuestos

    ''' <summary>
    ''' Repeated without a wrapper, one InformacionAduanera element per array item.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("InformacionAduanera")>
    Public Property InformacionAduanera() As ComprobanteConceptoInformacionAduanera()

    Public Property CuentaPredial() As ComprobanteConceptoCuentaPredial

    ''' <summary>
    ''' Holds only raw elements in its Any array, so any typed complement must already be an
    ''' XmlElement when placed here.
    ''' </summary>
    Public Property ComplementoConcepto() As ComprobanteConceptoComplementoConcepto

    ''' <summary>
    ''' Each Parte item becomes a sibling Parte element inside the Concepto.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Parte")>
    Public Property Parte() As ComprobanteConceptoParte()

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ClaveProdServ() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property NoIdentificacion() As String

    ''' <summary>
    ''' Cantidad, ValorUnitario and Importe are always written and never related by this class: with
    ''' Cantidad 2D and ValorUnitario 10.50D, the caller must itself store Importe 21.00D.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Cantidad() As Decimal

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ClaveUnidad() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Unidad() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Descripcion() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ValorUnitario() As Decimal

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Importe() As Decimal

    ''' <summary>
    ''' Written only when DescuentoSpecified is True, independently of the Comprobante-level
    ''' Descuento.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Descuento() As Decimal

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property DescuentoSpecified() As Boolean
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
Partial Public Class ComprobanteConceptoImpuestos

    ''' <summary>
    ''' Written as a Traslados wrapper with one Traslado element per item; Nothing omits the
    ''' wrapper, and Nothing items are skipped.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("Traslado", IsNullable:=False)>
    Public Property Traslados() As ComprobanteConceptoImpuestosTraslado()

    ''' <summary>
    ''' Here Retenciones follows Traslados, while ComprobanteImpuestos declares them the other way
    ''' round, so the two levels write them in opposite orders.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("Retencion", IsNullable:=False)>
    Public Property Retenciones() As ComprobanteConceptoImpuestosRetencion()
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
Partial Public Class ComprobanteConceptoInformacionAduanera

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property NumeroPedimento() As String
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
Partial Public Class ComprobanteConceptoCuentaPredial

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Numero() As String
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
Partial Public Class ComprobanteConceptoComplementoConcepto

    ''' <summary>
    ''' XmlAnyElement collects every child element on read and writes each stored XmlElement back as
    ''' it is, so the concept complement is only ever handled as raw XML here.
    ''' </summary>
    <System.Xml.Serialization.XmlAnyElementAttribute()>
    Public Property Any() As System.Xml.XmlElement()
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
Partial Public Class ComprobanteConceptoParte

    ''' <summary>
    ''' Uses its own type, separate from the Concepto-level ComprobanteConceptoInformacionAduanera,
    ''' though both carry only NumeroPedimento.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("InformacionAduanera")>
    Public Property InformacionAduanera() As ComprobanteConceptoParteInformacionAduanera()

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ClaveProdServ() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property NoIdentificacion() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Cantidad() As Decimal

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Unidad() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Descripcion() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ValorUnitario() As Decimal

    ''' <summary>
    ''' ValorUnitario and Importe of a Parte are optional: each is written only when its own
    ''' Specified flag is True, while Cantidad is always written.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property ValorUnitarioSpecified() As Boolean

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Importe() As Decimal

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property ImporteSpecified() As Boolean
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
Partial Public Class ComprobanteConceptoParteInformacionAduanera

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property NumeroPedimento() As String
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
Partial Public Class ComprobanteImpuestos

    ''' <summary>
    ''' Retenciones is declared before Traslados, so a document holding both writes Retenciones
    ''' first.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("Retencion", IsNullable:=False)>
    Public Property Retenciones() As ComprobanteImpuestosRetencion()

    <System.Xml.Serialization.XmlArrayItemAttribute("Traslado", IsNullable:=False)>
    Public Property Traslados() As ComprobanteImpuestosTraslado()

    ''' <summary>
    ''' Each total is written only when its Specified flag is True, so an invoice with transferred
    ''' taxes alone can set TotalImpuestosTrasladadosSpecified and leave the retained total out
    ''' entirely.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TotalImpuestosRetenidos() As Decimal

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property TotalImpuestosRetenidosSpecified() As Boolean

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TotalImpuestosTrasladados() As Decimal

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property TotalImpuestosTrasladadosSpecified() As Boolean
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
Partial Public Class ComprobanteImpuestosRetencion

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Impuesto() As c_Impuesto

    ''' <summary>
    ''' Always written, as 0 if never set.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Importe() As Decimal
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
Partial Public Class ComprobanteImpuestosTraslado

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Impuesto() As c_Impuesto

    ''' <summary>
    ''' None of the Traslado attributes has a Specified partner; an unset TipoFactor writes Tasa,
    ''' the first member of c_TipoFactor.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TipoFactor() As c_TipoFactor

    ''' <summary>
    ''' Decimal multiplication adds scales, so a base of 100.00D times a TasaOCuota of 0.160000D
    ''' gives 16.00000000 with eight decimals, and storing that unrounded in Importe writes all
    ''' eight.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TasaOCuota() As Decimal

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Importe() As Decimal
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
Partial Public Class ComprobanteComplemento

    ''' <summary>
    ''' Each item of Comprobante.Complemento carries its own raw elements here, written back
    ''' unchanged.
    ''' </summary>
    <System.Xml.Serialization.XmlAnyElementAttribute()>
    Public Property Any() As System.Xml.XmlElement()
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
Partial Public Class ComprobanteAddenda

    ''' <summary>
    ''' Addenda content is never interpreted by the serializer; it is read and written only as raw
    ''' elements.
    ''' </summary>
    <System.Xml.Serialization.XmlAnyElementAttribute()>
    Public Property Any() As System.Xml.XmlElement()
End Class
