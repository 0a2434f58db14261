Imports System.Xml.Serialization
'''<comentarios/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/sitio_internet/cfd/catalogos")>  _
Public Enum c_Moneda
    
    '''<comentarios/>
    AED
    
    '''<comentarios/>
    AFN
    
    '''<comentarios/>
    ALL
    
    '''<comentarios/>
    AMD
    
    '''<comentarios/>
    ANG
    
    '''<comentarios/>
    AOA
    
    '''<comentarios/>
    ARS
    
    '''<comentarios/>
    AUD
    
    '''<comentarios/>
    AWG
    
    '''<comentarios/>
    AZN
    
    '''<comentarios/>
    BAM
    
    '''<comentarios/>
    BBD
    
    '''<comentarios/>
    BDT
    
    '''<comentarios/>
    BGN
    
    '''<comentarios/>
    BHD
    
    '''<comentarios/>
    BIF
    
    '''<comentarios/>
    BMD
    
    '''<comentarios/>
    BND
    
    '''<comentarios/>
    BOB
    
    '''<comentarios/>
    BOV
    
    '''<comentarios/>
    BRL
    
    '''<comentarios/>
    BSD
    
    '''<comentarios/>
    BTN
    
    '''<comentarios/>
    BWP
    
    '''<comentarios/>
    BYR
    
    '''<comentarios/>
    BZD
    
    '''<comentarios/>
    CAD
    
    '''<comentarios/>
    CDF
    
    '''<comentarios/>
    CHE
    
    '''<comentarios/>
    CHF
    
    '''<comentarios/>
    CHW
    
    '''<comentarios/>
    CLF
    
    '''<comentarios/>
    CLP
    
    '''<comentarios/>
    CNY
    
    '''<comentarios/>
    COP
    
    '''<comentarios/>
    COU
    
    '''<comentarios/>
    CRC
    
    '''<comentarios/>
    CUC
    
    '''<comentarios/>
    CUP
    
    '''<comentarios/>
    CVE
    
    '''<comentarios/>
    CZK
    
    '''<comentarios/>
    DJF
    
    '''<comentarios/>
    DKK
    
    '''<comentarios/>
    DOP
    
    '''<comentarios/>
    DZD
    
    '''<comentarios/>
    EGP
    
    '''<comentarios/>
    ERN
    
    '''<comentarios/>
    ETB
    
    '''<comentarios/>
    EUR
    
    '''<comentarios/>
    FJD
    
    '''<comentarios/>
    FKP
    
    '''<comentarios/>
    GBP
    
    '''<comentarios/>
    GEL
    
    '''<comentarios/>
    GHS
    
    '''<comentarios/>
    GIP
    
    '''<comentarios/>
    GMD
    
    '''<comentarios/>
    GNF
    
    '''<comentarios/>
    GTQ
    
    '''<comentarios/>
    GYD
    
    '''<comentarios/>
    HKD
    
    '''<comentarios/>
    HNL
    
    '''<comentarios/>
    HRK
    
    '''<comentarios/>
    HTG
    
    '''<comentarios/>
    HUF
    
    '''<comentarios/>
    IDR
    
    '''<comentarios/>
    ILS
    
    '''<comentarios/>
    INR
    
    '''<comentarios/>
    IQD
    
    '''<comentarios/>
    IRR
    
    '''<comentarios/>
    ISK
    
    '''<comentarios/>
    JMD
    
    '''<comentarios/>
    JOD
    
    '''<comentarios/>
    JPY
    
    '''<comentarios/>
    KES
    
    '''<comentarios/>
    KGS
    
    '''<comentarios/>
    KHR
    
    '''<comentarios/>
    KMF
    
    '''<comentarios/>
    KPW
    
    '''<comentarios/>
    KRW
    
    '''<comentarios/>
    KWD
    
    '''<comentarios/>
    KYD
    
    '''<comentarios/>
    KZT
    
    '''<comentarios/>
    LAK
    
    '''<comentarios/>
    LBP
    
    '''<comentarios/>
    LKR
    
    '''<comentarios/>
    LRD
    
    '''<comentarios/>
    LSL
    
    '''<comentarios/>
    LYD
    
    '''<comentarios/>
    MAD
    
    '''<comentarios/>
    MDL
    
    '''<comentarios/>
    MGA
    
    '''<comentarios/>
    MKD
    
    '''<comentarios/>
    MMK
    
    '''<comentarios/>
    MNT
    
    '''<comentarios/>
    MOP
    
    '''<comentarios/>
    MRO
    
    '''<comentarios/>
    MUR
    
    '''<comentarios/>
    MVR
    
    '''<comentarios/>
    MWK
    
    '''<comentarios/>
    MXN
    
    '''<comentarios/>
    MXV
    
    '''<comentarios/>
    MYR
    
    '''<comentarios/>
    MZN
    
    '''<comentarios/>
    NAD
    
    '''<comentarios/>
    NGN
    
    '''<comentarios/>
    NIO
    
    '''<comentarios/>
    NOK
    
    '''<comentarios/>
    NPR
    
    '''<comentarios/>
    NZD
    
    '''<comentarios/>
    OMR
    
    '''<comentarios/>
    PAB
    
    '''<comentarios/>
    PEN
    
    '''<comentarios/>
    PGK
    
    '''<comentarios/>
    PHP
    
    '''<comentarios/>
    PKR
    
    '''<comentarios/>
    PLN
    
    '''<comentarios/>
    PYG
    
    '''<comentarios/>
    QAR
    
    '''<comentarios/>
    RON
    
    '''<comentarios/>
    RSD
    
    '''<comentarios/>
    RUB
    
    '''<comentarios/>
    RWF
    
    '''<comentarios/>
    SAR
    
    '''<comentarios/>
    SBD
    
    '''<comentarios/>
    SCR
    
    '''<comentarios/>
    SDG
    
    '''<comentarios/>
    SEK
    
    '''<comentarios/>
    SGD
    
    '''<comentarios/>
    SHP
    
    '''<comentarios/>
    SLL
    
    '''<comentarios/>
    SOS
    
    '''<comentarios/>
    SRD
    
    '''<comentarios/>
    SSP
    
    '''<comentarios/>
    STD
    
    '''<comentarios/>
    SVC
    
    '''<comentarios/>
    SYP
    
    '''<comentarios/>
    SZL
    
    '''<comentarios/>
    THB
    
    '''<comentarios/>
    TJS
    
    '''<comentarios/>
    TMT
    
    '''<comentarios/>
    TND
    
    '''<comentarios/>
    TOP
    
    '''<comentarios/>
    [TRY]
    
    '''<comentarios/>
    TTD
    
    '''<comentarios/>
    TWD
    
    '''<comentarios/>
    TZS
    
    '''<comentarios/>
    UAH
    
    '''<comentarios/>
    UGX
    
    '''<comentarios/>
    USD
    
    '''<comentarios/>
    USN
    
    '''<comentarios/>
    UYI
    
    '''<comentarios/>
    UYU
    
    '''<comentarios/>
    UZS
    
    '''<comentarios/>
    VEF
    
    '''<comentarios/>
    VND
    
    '''<comentarios/>
    VUV
    
    '''<comentarios/>
    WST
    
    '''<comentarios/>
    XAF
    
    '''<comentarios/>
    XAG
    
    '''<comentarios/>
    XAU
    
    '''<comentarios/>
    XBA
    
    '''<comentarios/>
    XBB
    
    '''<comentarios/>
    XBC
    
    '''<comentarios/>
    XBD
    
    '''<comentarios/>
    XCD
    
    '''<comentarios/>
    XDR
    
    '''<comentarios/>
    XOF
    
    '''<comentarios/>
    XPD
    
    '''<comentarios/>
    XPF
    
    '''<comentarios/>
    XPT
    
    '''<comentarios/>
    XSU
    
    '''<comentarios/>
    XTS
    
    '''<comentarios/>
    XUA
    
    '''<comentarios/>
    XXX
    
    '''<comentarios/>
    YER
    
    '''<comentarios/>
    ZAR
    
    '''<comentarios/>
    ZMW
    
    '''<comentarios/>
    ZWL
    
End Enum
