Imports System.Xml.Serialization
'''<comentarios/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/sitio_internet/cfd/catalogos")>  _
Public Enum c_Impuesto
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("001")>  _
    Item001
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("002")>  _
    Item002
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("003")>  _
    Item003
End Enum
