Imports System.Xml.Serialization
Namespace Nomina12
'''<comentarios/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/sitio_internet/cfd/catalogos/Nomina")>  _
Public Enum c_Banco
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("002")>  _
    Item002
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("006")>  _
    Item006
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("009")>  _
    Item009
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("012")>  _
    Item012
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("014")>  _
    Item014
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("019")>  _
    Item019
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("021")>  _
    Item021
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("030")>  _
    Item030
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("032")>  _
    Item032
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("036")>  _
    Item036
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("037")>  _
    Item037
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("042")>  _
    Item042
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("044")>  _
    Item044
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("058")>  _
    Item058
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("059")>  _
    Item059
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("060")>  _
    Item060
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("062")>  _
    Item062
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("072")>  _
    Item072
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("102")>  _
    Item102
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("103")>  _
    Item103
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("106")>  _
    Item106
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("108")>  _
    Item108
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("110")>  _
    Item110
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("112")>  _
    Item112
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("113")>  _
    Item113
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("116")>  _
    Item116
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("124")>  _
    Item124
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("126")>  _
    Item126
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("127")>  _
    Item127
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("128")>  _
    Item128
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("129")>  _
    Item129
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("130")>  _
    Item130
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("131")>  _
    Item131
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("132")>  _
    Item132
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("133")>  _
    Item133
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("134")>  _
    Item134
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("135")>  _
    Item135
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("136")>  _
    Item136
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("137")>  _
    Item137
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("138")>  _
    Item138
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("139")>  _
    Item139
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("140")>  _
    Item140
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("141")>  _
    Item141
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("143")>  _
    Item143
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("145")>  _
    Item145
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("166")>  _
    Item166
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("168")>  _
    Item168
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("600")>  _
    Item600
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("601")>  _
    Item601
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("602")>  _
    Item602
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("605")>  _
    Item605
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("606")>  _
    Item606
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("607")>  _
    Item607
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("608")>  _
    Item608
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("610")>  _
    Item610
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("614")>  _
    Item614
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("615")>  _
    Item615
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("616")>  _
    Item616
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("617")>  _
    Item617
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("618")>  _
    Item618
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("619")>  _
    Item619
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("620")>  _
    Item620
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("621")>  _
    Item621
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("622")>  _
    Item622
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("623")>  _
    Item623
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("626")>  _
    Item626
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("627")>  _
    Item627
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("628")>  _
    Item628
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("629")>  _
    Item629
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("630")>  _
    Item630
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("631")>  _
    Item631
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("632")>  _
    Item632
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("633")>  _
    Item633
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("634")>  _
    Item634
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("636")>  _
    Item636
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("637")>  _
    Item637
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("638")>  _
    Item638
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("640")>  _
    Item640
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("642")>  _
    Item642
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("646")>  _
    Item646
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("647")>  _
    Item647
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("648")>  _
    Item648
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("649")>  _
    Item649
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("651")>  _
    Item651
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("652")>  _
    Item652
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("653")>  _
    Item653
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("655")>  _
    Item655
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("656")>  _
    Item656
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("659")>  _
    Item659
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("901")>  _
    Item901
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("902")>  _
    Item902
    
    '''<comentarios/>
    <System.Xml.Serialization.XmlEnumAttribute("670")>  _
    Item670
End Enum
End Namespace
