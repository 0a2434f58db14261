Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/implocal"),
    System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.sat.gob.mx/implocal", IsNullable:=False)>
Partial Public Class ImpuestosLocales

    ''' <summary>
    ''' With XmlElement on the array and no XmlArray, each item is written as its own
    ''' RetencionesLocales element directly under the root, with no wrapper. An array that is
    ''' Nothing writes no elements. On reading, every occurrence is gathered into the array.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("RetencionesLocales")>
    Public Property RetencionesLocales() As ImpuestosLocalesRetencionesLocales()

    ''' <summary>
    ''' This follows the same rule as RetencionesLocales. Retentions and transfers are separate
    ''' arrays, and either one may be Nothing on its own.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("TrasladosLocales")>
    Public Property TrasladosLocales() As ImpuestosLocalesTrasladosLocales()

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property version() As String = "1.0"

    ''' <summary>
    ''' These totals are not computed from the arrays, so the caller must keep them consistent with
    ''' the item amounts. For example, retentions of 10.00 and 5.50 need 15.50 here. An unset total
    ''' is written as 0.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TotaldeRetenciones() As Decimal

    ''' <summary>
    ''' This value is also a Decimal that is always written, whether or not TrasladosLocales holds
    ''' any items.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TotaldeTraslados() As Decimal
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/implocal")>
Partial Public Class ImpuestosLocalesRetencionesLocales

    ''' <summary>
    ''' The string is written as given, and Nothing omits the attribute.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ImpLocRetenido() As String

    ''' <summary>
    ''' A Decimal keeps its scale when written, so 3.00D goes out as "3.00" and 3D as "3".
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TasadeRetencion() As Decimal

    ''' <summary>
    ''' This amount is not derived from the rate or from any base in this class, so the caller
    ''' supplies it.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Importe() As Decimal
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/implocal")>
Partial Public Class ImpuestosLocalesTrasladosLocales

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ImpLocTrasladado() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TasadeTraslado() As Decimal

    ''' <summary>
    ''' These fields mirror those of the retention item and are serialized the same way.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Importe() As Decimal
End Class
