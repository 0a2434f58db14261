Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/acreditamiento"),
    System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.sat.gob.mx/acreditamiento", IsNullable:=False)>
Partial Public Class acreditamientoIEPS

    ''' <summary>
    ''' The initializer puts 1.0 on each new instance, so it is written unless changed, and reading
    ''' a document without the attribute leaves 1.0 in place.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Version() As String = "1.0"

    ''' <summary>
    ''' Mapped to an attribute named TAR, so its type must serialize as simple text.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TAR() As acreditamientoIEPSTAR
End Class
