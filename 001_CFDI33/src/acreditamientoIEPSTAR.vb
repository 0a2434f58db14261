' Maps a fixed set of three-digit code strings, as they appear in XML of the acreditamiento
' namespace, to enum members that XmlSerializer can read and write. Each member's XmlEnumAttribute
' holds the exact text written to or read from the document, and the member name only prefixes
' that text with "Item", since a Visual Basic identifier cannot start with a digit. Deserializing
' any text not listed among the 78 codes makes XmlSerializer throw instead of producing a value.
Imports System.Xml.Serialization
''' <summary>
''' The XmlTypeAttribute places the type in the acreditamiento XML namespace, so a schema built from
''' these classes qualifies it there; Serializable lets the enum also pass through runtime
''' serializers, which store the integer value rather than the code text.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.81.0"), _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/acreditamiento")> _
Public Enum acreditamientoIEPSTAR
    ''' <summary>
    ''' Members take integer values by declaration order, not by code, so Item617 is 0 and is also
    ''' the default of an unset field of this type, which serializes as "617" rather than being left
    ''' out.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("617")> _
    Item617
    <System.Xml.Serialization.XmlEnumAttribute("619")> _
    Item619
    <System.Xml.Serialization.XmlEnumAttribute("624")> _
    Item624
    <System.Xml.Serialization.XmlEnumAttribute("652")> _
    Item652
    <System.Xml.Serialization.XmlEnumAttribute("654")> _
    Item654
    <System.Xml.Serialization.XmlEnumAttribute("655")> _
    Item655
    <System.Xml.Serialization.XmlEnumAttribute("656")> _
    Item656
    <System.Xml.Serialization.XmlEnumAttribute("658")> _
    Item658
    <System.Xml.Serialization.XmlEnumAttribute("659")> _
    Item659
    <System.Xml.Serialization.XmlEnumAttribute("660")> _
    Item660
    <System.Xml.Serialization.XmlEnumAttribute("661")> _
    Item661
    <System.Xml.Serialization.XmlEnumAttribute("667")> _
    Item667
    <System.Xml.Serialization.XmlEnumAttribute("693")> _
    Item693
    ''' <summary>
    ''' The codes are not in numeric order: Item602 follows Item693 and gets the integer value 13
    ''' (its position counted from 0), so comparing members with &lt; or &gt; does not compare the
    ''' codes.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("602")> _
    Item602
    <System.Xml.Serialization.XmlEnumAttribute("603")> _
    Item603
    <System.Xml.Serialization.XmlEnumAttribute("604")> _
    Item604
    <System.Xml.Serialization.XmlEnumAttribute("605")> _
    Item605
    <System.Xml.Serialization.XmlEnumAttribute("606")> _
    Item606
    <System.Xml.Serialization.XmlEnumAttribute("607")> _
    Item607
    <System.Xml.Serialization.XmlEnumAttribute("608")> _
    Item608
    <System.Xml.Serialization.XmlEnumAttribute("609")> _
    Item609
    <System.Xml.Serialization.XmlEnumAttribute("611")> _
    Item611
    <System.Xml.Serialization.XmlEnumAttribute("612")> _
    Item612
    <System.Xml.Serialization.XmlEnumAttribute("613")> _
    Item613
    <System.Xml.Serialization.XmlEnumAttribute("614")> _
    Item614
    <System.Xml.Serialization.XmlEnumAttribute("615")> _
    Item615
    <System.Xml.Serialization.XmlEnumAttribute("620")> _
    Item620
    <System.Xml.Serialization.XmlEnumAttribute("621")> _
    Item621
    <System.Xml.Serialization.XmlEnumAttribute("622")> _
    Item622
    <System.Xml.Serialization.XmlEnumAttribute("623")> _
    Item623
    <System.Xml.Serialization.XmlEnumAttribute("625")> _
    Item625
    <System.Xml.Serialization.XmlEnumAttribute("657")> _
    Item657
    <System.Xml.Serialization.XmlEnumAttribute("664")> _
    Item664
    <System.Xml.Serialization.XmlEnumAttribute("665")> _
    Item665
    <System.Xml.Serialization.XmlEnumAttribute("666")> _
    Item666
    <System.Xml.Serialization.XmlEnumAttribute("669")> _
    Item669
    <System.Xml.Serialization.XmlEnumAttribute("695")> _
    Item695
    <System.Xml.Serialization.XmlEnumAttribute("696")> _
    Item696
    <System.Xml.Serialization.XmlEnumAttribute("697")> _
    Item697
    <System.Xml.Serialization.XmlEnumAttribute("699")> _
    Item699
    ''' <summary>
    ''' Item627 has the value 40, while its text is "627"; converting the member with CInt and
    ''' formatting the number would give "40", so the code text must be taken from the
    ''' XmlEnumAttribute or through XmlSerializer.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("627")> _
    Item627
    <System.Xml.Serialization.XmlEnumAttribute("628")> _
    Item628
    <System.Xml.Serialization.XmlEnumAttribute("629")> _
    Item629
    <System.Xml.Serialization.XmlEnumAttribute("630")> _
    Item630
    <System.Xml.Serialization.XmlEnumAttribute("631")> _
    Item631
    <System.Xml.Serialization.XmlEnumAttribute("632")> _
    Item632
    <System.Xml.Serialization.XmlEnumAttribute("633")> _
    Item633
    <System.Xml.Serialization.XmlEnumAttribute("636")> _
    Item636
    <System.Xml.Serialization.XmlEnumAttribute("637")> _
    Item637
    <System.Xml.Serialization.XmlEnumAttribute("638")> _
    Item638
    <System.Xml.Serialization.XmlEnumAttribute("639")> _
    Item639
    <System.Xml.Serialization.XmlEnumAttribute("640")> _
    Item640
    <System.Xml.Serialization.XmlEnumAttribute("641")> _
    Item641
    <System.Xml.Serialization.XmlEnumAttribute("644")> _
    Item644
    <System.Xml.Serialization.XmlEnumAttribute("645")> _
    Item645
    <System.Xml.Serialization.XmlEnumAttribute("646")> _
    Item646
    <System.Xml.Serialization.XmlEnumAttribute("647")> _
    Item647
    <System.Xml.Serialization.XmlEnumAttribute("648")> _
    Item648
    <System.Xml.Serialization.XmlEnumAttribute("649")> _
    Item649
    <System.Xml.Serialization.XmlEnumAttribute("650")> _
    Item650
    <System.Xml.Serialization.XmlEnumAttribute("663")> _
    Item663
    <System.Xml.Serialization.XmlEnumAttribute("668")> _
    Item668
    <System.Xml.Serialization.XmlEnumAttribute("672")> _
    Item672
    <System.Xml.Serialization.XmlEnumAttribute("673")> _
    Item673
    <System.Xml.Serialization.XmlEnumAttribute("674")> _
    Item674
    <System.Xml.Serialization.XmlEnumAttribute("675")> _
    Item675
    <System.Xml.Serialization.XmlEnumAttribute("676")> _
    Item676
    <System.Xml.Serialization.XmlEnumAttribute("677")> _
    Item677
    <System.Xml.Serialization.XmlEnumAttribute("678")> _
    Item678
    <System.Xml.Serialization.XmlEnumAttribute("681")> _
    Item681
    <System.Xml.Serialization.XmlEnumAttribute("682")> _
    Item682
    <System.Xml.Serialization.XmlEnumAttribute("683")> _
    Item683
    <System.Xml.Serialization.XmlEnumAttribute("684")> _
    Item684
    <System.Xml.Serialization.XmlEnumAttribute("685")> _
    Item685
    <System.Xml.Serialization.XmlEnumAttribute("688")> _
    Item688
    <System.Xml.Serialization.XmlEnumAttribute("689")> _
    Item689
    <System.Xml.Serialization.XmlEnumAttribute("690")> _
    Item690
    ''' <summary>
    ''' Item698 is the last member, with the value 77. A code inserted above it would shift the
    ''' integer values of every later member, which changes any value already stored as a number, so
    ''' a new code keeps the others stable only when added after this line.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("698")> _
    Item698
End Enum
