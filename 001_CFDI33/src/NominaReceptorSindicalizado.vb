Imports System.Xml.Serialization
Namespace Nomina12

'''<comentarios/>
<System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/nomina12")> _
<System.Serializable()> _
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")> _
Public Enum NominaReceptorSindicalizado

'''<comentarios/>
[Sí]

'''<comentarios/>
    [No]
End Enum
End Namespace
