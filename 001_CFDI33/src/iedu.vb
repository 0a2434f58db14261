Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/iedu"),
    System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.sat.gob.mx/iedu", IsNullable:=False)>
Partial Public Class instEducativas

    ''' <summary>
    ''' The initializer is applied before deserialization fills the object, so input with no version
    ''' attribute keeps "1.0".
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property version() As String = "1.0"

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property nombreAlumno() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property CURP() As String

    ''' <summary>
    ''' Enum properties are value types with no matching Specified flag, so this attribute is always
    ''' written. If it is never assigned, it goes out as the first member, Preescolar.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property nivelEducativo() As instEducativasNivelEducativo

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property autRVOE() As String

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property rfcPago() As String
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/iedu")>
Public Enum instEducativasNivelEducativo
    ''' <summary>
    ''' As the first member, this is value 0, the default for an unassigned nivelEducativo.
    ''' </summary>
    Preescolar
    Primaria
    Secundaria
    ''' <summary>
    ''' XmlEnum maps the identifier to this exact text, including the space and the accent, in both
    ''' directions. On reading, text that matches no mapped name makes Deserialize throw
    ''' InvalidOperationException.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("Profesional técnico")> Profesionaltécnico
    ''' <summary>
    ''' The mapped text must match the input exactly, including case and spaces. For example,
    ''' "Bachillerato o su equivalente" reads back as this member, while "Bachillerato" does not.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("Bachillerato o su equivalente")> Bachilleratoosuequivalente
End Enum
