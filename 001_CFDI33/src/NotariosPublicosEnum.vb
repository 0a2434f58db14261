Imports System.Xml.Serialization

'''<comentarios/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"), _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/notariospublicos")>  _
Public Enum NotariosPublicosDatosEnajenanteCoproSocConyugalE

    '''<comentarios/>
    Si

    '''<comentarios/>
    No
End Enum

'''<comentarios/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"), _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/notariospublicos")>  _
Public Enum NotariosPublicosDatosAdquirienteCoproSocConyugalE

    '''<comentarios/>
    Si

    '''<comentarios/>
    No
End Enum
