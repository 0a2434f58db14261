Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/notariospublicos")>
Partial Public Class NotariosPublicosDatosEnajenante

    ''' <summary>
    ''' The runtime type of the object stored in Item decides which element is written: a
    ''' DatosEnajenantesCopSC instance becomes DatosEnajenantesCopSC, and a DatosUnEnajenante
    ''' instance becomes DatosUnEnajenante. Reading works the other way, choosing the type by
    ''' element name. Any other type makes serialization throw, so callers check the type of Item
    ''' before casting it.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("DatosEnajenantesCopSC", GetType(NotariosPublicosDatosEnajenanteDatosEnajenantesCopSC)),
        System.Xml.Serialization.XmlElementAttribute("DatosUnEnajenante", GetType(NotariosPublicosDatosEnajenanteDatosUnEnajenante))>
    Public Property Item() As Object

    ''' <summary>
    ''' An enum attribute with no Specified flag, so it is always written, as the default member if
    ''' it was never assigned.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property CoproSocConyugalE() As NotariosPublicosDatosEnajenanteCoproSocConyugalE
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/notariospublicos")>
Partial Public Class NotariosPublicosDatosEnajenanteDatosEnajenantesCopSC

    ''' <summary>
    ''' Each array entry is written as a separate DatosEnajenanteCopSC element inside
    ''' DatosEnajenantesCopSC.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("DatosEnajenanteCopSC")>
    Public Property DatosEnajenanteCopSC() As NotariosPublicosDatosEnajenanteDatosEnajenantesCopSCDatosEnajenanteCopSC()
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/notariospublicos")>
Partial Public Class NotariosPublicosDatosAdquiriente

    ''' <summary>
    ''' Uses the same choice scheme as the enajenante side: the type held in Item selects either
    ''' DatosAdquirientesCopSC or DatosUnAdquiriente.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("DatosAdquirientesCopSC", GetType(NotariosPublicosDatosAdquirienteDatosAdquirientesCopSC)),
        System.Xml.Serialization.XmlElementAttribute("DatosUnAdquiriente", GetType(NotariosPublicosDatosAdquirienteDatosUnAdquiriente))>
    Public Property Item() As Object

    ''' <summary>
    ''' Always written, since there is no Specified flag for it.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property CoproSocConyugalE() As NotariosPublicosDatosAdquirienteCoproSocConyugalE
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/notariospublicos")>
Partial Public Class NotariosPublicosDatosAdquirienteDatosAdquirientesCopSC

    ''' <summary>
    ''' One DatosAdquirienteCopSC element is written for each array entry.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("DatosAdquirienteCopSC")>
    Public Property DatosAdquirienteCopSC() As NotariosPublicosDatosAdquirienteDatosAdquirientesCopSCDatosAdquirienteCopSC()
End Class

''' <summary>Explicit values: the code assigns codes such as "09" as Strings, which convert by number.</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/notariospublicos")>
Public Enum t_EntidadFederativa
    ''' <summary>
    ''' Members start at 1, so a field of this type left at its default of 0 matches no member, and
    ''' the serializer throws when writing it. Every use must assign a member. The XmlEnum text is
    ''' the two-digit code, and the numeric value is the same code without padding.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("01")> Item01 = 1
    <System.Xml.Serialization.XmlEnumAttribute("02")> Item02 = 2
    <System.Xml.Serialization.XmlEnumAttribute("03")> Item03 = 3
    <System.Xml.Serialization.XmlEnumAttribute("04")> Item04 = 4
    <System.Xml.Serialization.XmlEnumAttribute("05")> Item05 = 5
    <System.Xml.Serialization.XmlEnumAttribute("06")> Item06 = 6
    <System.Xml.Serialization.XmlEnumAttribute("07")> Item07 = 7
    <System.Xml.Serialization.XmlEnumAttribute("08")> Item08 = 8
    ''' <summary>
    ''' For example, the code "09" converted by number gives 9, which is Item09, and that member is
    ''' written as "09".
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("09")> Item09 = 9
    <System.Xml.Serialization.XmlEnumAttribute("10")> Item10 = 10
    <System.Xml.Serialization.XmlEnumAttribute("11")> Item11 = 11
    <System.Xml.Serialization.XmlEnumAttribute("12")> Item12 = 12
    <System.Xml.Serialization.XmlEnumAttribute("13")> Item13 = 13
    <System.Xml.Serialization.XmlEnumAttribute("14")> Item14 = 14
    <System.Xml.Serialization.XmlEnumAttribute("15")> Item15 = 15
    <System.Xml.Serialization.XmlEnumAttribute("16")> Item16 = 16
    <System.Xml.Serialization.XmlEnumAttribute("17")> Item17 = 17
    <System.Xml.Serialization.XmlEnumAttribute("18")> Item18 = 18
    <System.Xml.Serialization.XmlEnumAttribute("19")> Item19 = 19
    <System.Xml.Serialization.XmlEnumAttribute("20")> Item20 = 20
    <System.Xml.Serialization.XmlEnumAttribute("21")> Item21 = 21
    <System.Xml.Serialization.XmlEnumAttribute("22")> Item22 = 22
    <System.Xml.Serialization.XmlEnumAttribute("23")> Item23 = 23
    <System.Xml.Serialization.XmlEnumAttribute("24")> Item24 = 24
    <System.Xml.Serialization.XmlEnumAttribute("25")> Item25 = 25
    <System.Xml.Serialization.XmlEnumAttribute("26")> Item26 = 26
    <System.Xml.Serialization.XmlEnumAttribute("27")> Item27 = 27
    <System.Xml.Serialization.XmlEnumAttribute("28")> Item28 = 28
    <System.Xml.Serialization.XmlEnumAttribute("29")> Item29 = 29
    <System.Xml.Serialization.XmlEnumAttribute("30")> Item30 = 30
    <System.Xml.Serialization.XmlEnumAttribute("31")> Item31 = 31
    ''' <summary>
    ''' 32 is the highest value. A numeric conversion above 32 or below 1 gives an unnamed value
    ''' that fails at serialization.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("32")> Item32 = 32
End Enum
