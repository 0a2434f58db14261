Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/donat"),
    System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.sat.gob.mx/donat", IsNullable:=False)>
Partial Public Class Donatarias

    ''' <summary>
    ''' The initializer runs whenever XmlSerializer creates the object, so a document without a
    ''' version attribute still reads back as "1.1". Because there is no DefaultValue attribute, the
    ''' value is always written out.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property version() As String = "1.1"

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property noAutorizacion() As String

    ''' <summary>
    ''' DataType "date" writes only the calendar part as yyyy-MM-dd and drops the time of day. Date
    ''' is a value type, so the attribute is never left out, and an unset value goes out as
    ''' 0001-01-01.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>
    Public Property fechaAutorizacion() As Date

    ''' <summary>
    ''' A Nothing string leaves the attribute out of the output. An empty string writes it with no
    ''' text.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property leyenda() As String
End Class
