Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/ComercioExterior11"),
    System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.sat.gob.mx/ComercioExterior11", IsNullable:=False)>
Partial Public Class ComercioExterior

    ''' <summary>
    ''' Child elements are written in the order their properties are declared here, so moving a
    ''' property changes the element order in the output. A Nothing value leaves the element out.
    ''' </summary>
    Public Property Emisor() As ComercioExteriorEmisor

    ''' <summary>
    ''' With XmlElement on an array, each item is written as its own Propietario element, with no
    ''' wrapper element. Nothing or an empty array writes none, and reading gathers every
    ''' Propietario element back into the array.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Propietario")>
    Public Property Propietario() As ComercioExteriorPropietario()

    ''' <summary>
    ''' Left out of the output while Nothing, like the other object-typed children.
    ''' </summary>
    Public Property Receptor() As ComercioExteriorReceptor

    ''' <summary>
    ''' Written as repeated Destinatario elements in array order, with no wrapper element.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Destinatario")>
    Public Property Destinatario() As ComercioExteriorDestinatario()

    ''' <summary>
    ''' XmlArrayItem adds a wrapper, unlike Propietario and Destinatario: one Mercancias element
    ''' holds a Mercancia element for each array entry.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("Mercancia", IsNullable:=False)>
    Public Property Mercancias() As ComercioExteriorMercancia()

    ''' <summary>
    ''' The initializer runs for every new instance, including the ones XmlSerializer creates while
    ''' reading, and a Version attribute in the input then replaces it. As a String it is written
    ''' whenever it is not Nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Version() As String = "1.1"

    ''' <summary>
    ''' Written only when MotivoTrasladoSpecified is True; otherwise the attribute is left out,
    ''' whatever value the enum holds.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property MotivoTraslado() As c_MotivoTraslado

    ''' <summary>
    ''' The serializer pairs a Boolean named after a member plus "Specified" with that member. It
    ''' must be set by hand before writing, and reading sets it to True when the attribute is
    ''' present.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property MotivoTrasladoSpecified() As Boolean

    ''' <summary>
    ''' It has no Specified companion, so this attribute is always written, with the enum's default
    ''' value if it was never assigned.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TipoOperacion() As c_TipoOperacion

    ''' <summary>
    ''' Same pairing as MotivoTraslado: ClaveDePedimentoSpecified must be True or the attribute is
    ''' dropped.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ClaveDePedimento() As c_ClavePedimento

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property ClaveDePedimentoSpecified() As Boolean

    ''' <summary>
    ''' Written as a plain integer only when CertificadoOrigenSpecified is True. A value of 0 is
    ''' still written when the flag is set.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property CertificadoOrigen() As Integer

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property CertificadoOrigenSpecified() As Boolean

    ''' <summary>
    ''' String attributes without a Specified flag are left out when Nothing, while an empty string
    ''' writes the attribute with an empty value.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property NumCertificadoOrigen() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property NumeroExportadorConfiable() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Incoterm() As c_INCOTERM

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property IncotermSpecified() As Boolean

    ''' <summary>
    ''' Subdivision is gated by SubdivisionSpecified in the same way.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Subdivision() As Integer

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property SubdivisionSpecified() As Boolean

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Observaciones() As String

    ''' <summary>
    ''' Written with the scale the Decimal holds, so 17.50 appears as "17.50" and 17.5 as "17.5".
    ''' Any rounding to a fixed number of places has to happen before the value is assigned.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TipoCambioUSD() As Decimal

    ''' <summary>
    ''' While this is False the exchange rate is not written, even if TipoCambioUSD holds a value.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property TipoCambioUSDSpecified() As Boolean

    ''' <summary>
    ''' TotalUSD and TotalUSDSpecified follow the same rule as TipoCambioUSD.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TotalUSD() As Decimal

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property TotalUSDSpecified() As Boolean
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/ComercioExterior11")>
Partial Public Class ComercioExteriorEmisor

    ''' <summary>
    ''' Nothing leaves the Domicilio child out of the Emisor element.
    ''' </summary>
    Public Property Domicilio() As ComercioExteriorEmisorDomicilio

    ''' <summary>
    ''' Curp is an attribute on the Emisor element itself, next to the Domicilio child.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Curp() As String
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/ComercioExterior11")>
Partial Public Class ComercioExteriorEmisorDomicilio

    ''' <summary>
    ''' Every address field here is an XML attribute of Domicilio, not a child element.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Calle() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property NumeroExterior() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property NumeroInterior() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Colonia() As String

    ''' <summary>
    ''' The serializer honours this flag even though Colonia is a String, so a Colonia set without
    ''' ColoniaSpecified = True is not written. The receiver and recipient address classes have no
    ''' such flags and write any value that is not Nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property ColoniaSpecified() As Boolean

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Localidad() As String

    ''' <summary>
    ''' Localidad follows the same rule.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property LocalidadSpecified() As Boolean

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Referencia() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Municipio() As String

    ''' <summary>
    ''' Municipio follows the same rule.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property MunicipioSpecified() As Boolean

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Estado() As String

    ''' <summary>
    ''' Pais has no Specified flag, so it is written whenever it is not Nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Pais() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property CodigoPostal() As String
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/ComercioExterior11")>
Partial Public Class ComercioExteriorPropietario

    ''' <summary>
    ''' Each Propietario item carries only these two attributes.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property NumRegIdTrib() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ResidenciaFiscal() As String
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/ComercioExterior11")>
Partial Public Class ComercioExteriorReceptor

    ''' <summary>
    ''' The receiver has a single Domicilio, while Destinatario holds an array of them.
    ''' </summary>
    Public Property Domicilio() As ComercioExteriorReceptorDomicilio

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property NumRegIdTrib() As String
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/ComercioExterior11")>
Partial Public Class ComercioExteriorReceptorDomicilio

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Calle() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property NumeroExterior() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property NumeroInterior() As String

    ''' <summary>
    ''' Colonia, Localidad and Municipio have no Specified flags here, so any value that is not
    ''' Nothing is written.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Colonia() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Localidad() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Referencia() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Municipio() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Estado() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Pais() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property CodigoPostal() As String
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/ComercioExterior11")>
Partial Public Class ComercioExteriorDestinatario

    ''' <summary>
    ''' Each array entry becomes its own Domicilio element inside the Destinatario element. Nothing
    ''' writes none.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Domicilio")>
    Public Property Domicilio() As ComercioExteriorDestinatarioDomicilio()

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property NumRegIdTrib() As String

    ''' <summary>
    ''' Nombre is an attribute like NumRegIdTrib, and Nothing leaves it out.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Nombre() As String
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/ComercioExterior11")>
Partial Public Class ComercioExteriorDestinatarioDomicilio

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Calle() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property NumeroExterior() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property NumeroInterior() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Colonia() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Localidad() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Referencia() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Municipio() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Estado() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Pais() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property CodigoPostal() As String
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/ComercioExterior11")>
Partial Public Class ComercioExteriorMercancia

    ''' <summary>
    ''' Written as repeated DescripcionesEspecificas elements inside each Mercancia, one for each
    ''' array entry.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("DescripcionesEspecificas")>
    Public Property DescripcionesEspecificas() As ComercioExteriorMercanciaDescripcionesEspecificas()

    ''' <summary>
    ''' NoIdentificacion has no Specified flag and is written whenever it is not Nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property NoIdentificacion() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property FraccionArancelaria() As String

    ''' <summary>
    ''' This flag also governs the String FraccionArancelaria: unless it is True, a value that was
    ''' set is dropped.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property FraccionArancelariaSpecified() As Boolean

    ''' <summary>
    ''' CantidadAduana, UnidadAduana and ValorUnitarioAduana each need their own Specified flag set
    ''' before they appear.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property CantidadAduana() As Decimal

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property CantidadAduanaSpecified() As Boolean

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property UnidadAduana() As String

    ''' <summary>
    ''' UnidadAduana is a String but is still gated by this flag.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property UnidadAduanaSpecified() As Boolean

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ValorUnitarioAduana() As Decimal

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property ValorUnitarioAduanaSpecified() As Boolean

    ''' <summary>
    ''' ValorDolares has no Specified flag, so it is always written, as 0 if it was never assigned.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ValorDolares() As Decimal
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/ComercioExterior11")>
Partial Public Class ComercioExteriorMercanciaDescripcionesEspecificas

    ''' <summary>
    ''' These four String attributes are written only when they are not Nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Marca() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Modelo() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property SubModelo() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property NumeroSerie() As String
End Class
