Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/ine"),
    System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.sat.gob.mx/ine", IsNullable:=False)>
Partial Public Class INE

    ''' <summary>
    ''' Each INEEntidad is written as a repeated Entidad element directly under INE, with no
    ''' wrapper. An array that is Nothing writes none.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Entidad")>
    Public Property Entidad() As INEEntidad()

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Version() As String = "1.1"

    ''' <summary>
    ''' This has no Specified companion, so it is always written. If never set, it goes out as the
    ''' enum's first member.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TipoProceso() As INETipoProceso

    ''' <summary>
    ''' XmlSerializer writes this attribute only while TipoComiteSpecified is True. Setting
    ''' TipoComite alone does not put it in the output.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TipoComite() As INETipoComite

    ''' <summary>
    ''' On reading, the serializer sets this to True when the attribute is present, which lets a
    ''' caller tell a missing value from the default one.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property TipoComiteSpecified() As Boolean

    ''' <summary>
    ''' Here too the value is written only while IdContabilidadSpecified is True. For example,
    ''' IdContabilidad = 5 with the flag left False produces no attribute.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property IdContabilidad() As Integer

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property IdContabilidadSpecified() As Boolean
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/ine")>
Partial Public Class INEEntidad

    ''' <summary>
    ''' Each item becomes its own Contabilidad element inside its Entidad.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Contabilidad")>
    Public Property Contabilidad() As INEEntidadContabilidad()

    ''' <summary>
    ''' This is a value type with no Specified flag, so it is always written. An unassigned value
    ''' goes out as AGU, the first enum member.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ClaveEntidad() As t_ClaveEntidad

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Ambito() As INEEntidadAmbito

    ''' <summary>
    ''' Ambito appears in the output only while this flag is True. Deserialization sets the flag
    ''' when the attribute is found.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property AmbitoSpecified() As Boolean
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/ine")>
Partial Public Class INEEntidadContabilidad

    ''' <summary>
    ''' Unlike IdContabilidad on INE, this one has no Specified flag, so it is always written, as 0
    ''' if unset.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property IdContabilidad() As Integer
End Class

''' <summary>
''' With no XmlEnum attributes, each member is serialized as its identifier text exactly as spelled.
''' Input text that matches no member makes Deserialize throw.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/ine")>
Public Enum t_ClaveEntidad
    ''' <summary>
    ''' As the first member, this is value 0, the default wherever t_ClaveEntidad is left unset.
    ''' </summary>
    AGU
    BCN
    BCS
    CAM
    CHP
    CHH
    COA
    COL
    DIF
    DUR
    GUA
    GRO
    HID
    JAL
    MEX
    MIC
    MOR
    NAY
    NLE
    OAX
    PUE
    QTO
    ROO
    SLP
    SIN
    SON
    TAB
    TAM
    TLA
    VER
    YUC
    ZAC
End Enum
