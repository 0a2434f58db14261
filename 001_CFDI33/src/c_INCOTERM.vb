Imports System.Xml.Serialization
'''<comentarios/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/sitio_internet/cfd/catalogos/ComExt")>  _
Public Enum c_INCOTERM
    
    '''<comentarios/>
    CFR
    
    '''<comentarios/>
    CIF
    
    '''<comentarios/>
    CPT
    
    '''<comentarios/>
    CIP
    
    '''<comentarios/>
    DAF
    
    '''<comentarios/>
    DAP
    
    '''<comentarios/>
    DAT
    
    '''<comentarios/>
    DES
    
    '''<comentarios/>
    DEQ
    
    '''<comentarios/>
    DDU
    
    '''<comentarios/>
    DDP
    
    '''<comentarios/>
    EXW
    
    '''<comentarios/>
    FCA
    
    '''<comentarios/>
    FAS
    
    '''<comentarios/>
    FOB
End Enum
