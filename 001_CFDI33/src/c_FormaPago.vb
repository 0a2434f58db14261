Imports System.Xml.Serialization
'''<comentarios/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/sitio_internet/cfd/catalogos")>  _
Public Enum c_FormaPago
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("01")>  _
    Item01
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("02")>  _
    Item02
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("03")>  _
    Item03
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("04")>  _
    Item04
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("05")>  _
    Item05
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("06")>  _
    Item06
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("08")>  _
    Item08
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("12")>  _
    Item12
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("13")>  _
    Item13
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("14")>  _
    Item14
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("15")>  _
    Item15
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("17")>  _
    Item17
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("23")>  _
    Item23
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("24")>  _
    Item24
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("25")>  _
    Item25
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("26")>  _
    Item26
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("27")>  _
    Item27
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("28")>  _
    Item28
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("29")>  _
    Item29
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("30")>  _
    Item30
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("31")>  _
    Item31
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Item99
End Enum
