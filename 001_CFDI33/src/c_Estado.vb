Imports System.Xml.Serialization
Namespace Nomina12
'''<comentarios/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/sitio_internet/cfd/catalogos")>  _
Public Enum c_Estado
    
    '''<comentarios/>
    AGU
    
    '''<comentarios/>
    BCN
    
    '''<comentarios/>
    BCS
    
    '''<comentarios/>
    CAM
    
    '''<comentarios/>
    CHP
    
    '''<comentarios/>
    CHH
    
    '''<comentarios/>
    COA
    
    '''<comentarios/>
    COL
    
    '''<comentarios/>
    DIF
    
    '''<comentarios/>
    DUR
    
    '''<comentarios/>
    GUA
    
    '''<comentarios/>
    GRO
    
    '''<comentarios/>
    HID
    
    '''<comentarios/>
    JAL
    
    '''<comentarios/>
    MEX
    
    '''<comentarios/>
    MIC
    
    '''<comentarios/>
    MOR
    
    '''<comentarios/>
    NAY
    
    '''<comentarios/>
    NLE
    
    '''<comentarios/>
    OAX
    
    '''<comentarios/>
    PUE
    
    '''<comentarios/>
    QUE
    
    '''<comentarios/>
    ROO
    
    '''<comentarios/>
    SLP
    
    '''<comentarios/>
    SIN
    
    '''<comentarios/>
    SON
    
    '''<comentarios/>
    TAB
    
    '''<comentarios/>
    TAM
    
    '''<comentarios/>
    TLA
    
    '''<comentarios/>
    VER
    
    '''<comentarios/>
    YUC
    
    '''<comentarios/>
    ZAC
    
    '''<comentarios/>
    AL
    
    '''<comentarios/>
    AK
    
    '''<comentarios/>
    AZ
    
    '''<comentarios/>
    AR
    
    '''<comentarios/>
    CA
    
    '''<comentarios/>
    NC
    
    '''<comentarios/>
    SC
    
    '''<comentarios/>
    CO
    
    '''<comentarios/>
    CT
    
    '''<comentarios/>
    ND
    
    '''<comentarios/>
    SD
    
    '''<comentarios/>
    DE
    
    '''<comentarios/>
    FL
    
    '''<comentarios/>
    GA
    
    '''<comentarios/>
    HI
    
    '''<comentarios/>
    ID
    
    '''<comentarios/>
    IL
    
    '''<comentarios/>
    [IN]
    
    '''<comentarios/>
    IA
    
    '''<comentarios/>
    KS
    
    '''<comentarios/>
    KY
    
    '''<comentarios/>
    LA
    
    '''<comentarios/>
    [ME]
    
    '''<comentarios/>
    MD
    
    '''<comentarios/>
    MA
    
    '''<comentarios/>
    MI
    
    '''<comentarios/>
    MN
    
    '''<comentarios/>
    MS
    
    '''<comentarios/>
    MO
    
    '''<comentarios/>
    MT
    
    '''<comentarios/>
    NE
    
    '''<comentarios/>
    NV
    
    '''<comentarios/>
    NJ
    
    '''<comentarios/>
    NY
    
    '''<comentarios/>
    NH
    
    '''<comentarios/>
    NM
    
    '''<comentarios/>
    OH
    
    '''<comentarios/>
    OK
    
    '''<comentarios/>
    [OR]
    
    '''<comentarios/>
    PA
    
    '''<comentarios/>
    RI
    
    '''<comentarios/>
    TN
    
    '''<comentarios/>
    TX
    
    '''<comentarios/>
    UT
    
    '''<comentarios/>
    VT
    
    '''<comentarios/>
    VA
    
    '''<comentarios/>
    WV
    
    '''<comentarios/>
    WA
    
    '''<comentarios/>
    WI
    
    '''<comentarios/>
    WY
    
    '''<comentarios/>
    [ON]
    
    '''<comentarios/>
    QC
    
    '''<comentarios/>
    NS
    
    '''<comentarios/>
    NB
    
    '''<comentarios/>
    MB
    
    '''<comentarios/>
    BC
    
    '''<comentarios/>
    PE
    
    '''<comentarios/>
    SK
    
    '''<comentarios/>
    AB
    
    '''<comentarios/>
    NL
    
    '''<comentarios/>
    NT
    
    '''<comentarios/>
    YT
    
    '''<comentarios/>
    UN
    
End Enum
End Namespace
