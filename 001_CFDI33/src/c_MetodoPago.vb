Imports System.Xml.Serialization
'''<comentarios/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/sitio_internet/cfd/catalogos")>  _
Public Enum c_MetodoPago
    
    '''<comentarios/>
    PUE
    
    '''<comentarios/>
    PIP
    
    '''<comentarios/>
    PPD
End Enum
