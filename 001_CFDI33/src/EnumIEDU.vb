Imports System.Xml.Serialization

'''<comentarios/>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/ine")> _
<System.Serializable()> _
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")> _
Public Enum INETipoProceso

    '''<comentarios/>
    Ordinario

    '''<comentarios/>
    Precampaña

    '''<comentarios/>
    Campaña
End Enum

'''<comentarios/>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/ine")> _
<System.Serializable()> _
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")> _
Public Enum INEEntidadAmbito

    '''<comentarios/>
    Local

    '''<comentarios/>
    Federal
End Enum

'''<comentarios/>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/ine")> _
<System.Serializable()> _
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")> _
Public Enum INETipoComite

    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("Ejecutivo Nacional")> _
    EjecutivoNacional

    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("Ejecutivo Estatal")> _
    EjecutivoEstatal

    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("Directivo Estatal")> _
    DirectivoEstatal
End Enum
