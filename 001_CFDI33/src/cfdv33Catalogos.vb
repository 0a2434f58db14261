Imports System.Xml.Serialization

''' <summary>
''' The serializer turns each enum here into text and back: a member without XmlEnum is written as
''' its own name, one with XmlEnum as that attribute's text. Member values are not the codes; they
''' count from 0 in declaration order, and a property never set holds the first member.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/sitio_internet/cfd/catalogos")>
Public Enum c_TipoDeComprobante
    ''' <summary>
    ''' I, E, T, N and P are written by name. Reading text that matches no member makes
    ''' deserialization throw InvalidOperationException.
    ''' </summary>
    I
    E
    T
    N
    P
End Enum

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/sitio_internet/cfd/catalogos")>
Public Enum c_TipoFactor
    ''' <summary>
    ''' Tasa comes first and so has value 0, which is what an unset TipoFactor writes.
    ''' </summary>
    Tasa
    Cuota
    Exento
End Enum

''' <summary>
''' Members are written by name; casting one to Integer gives its position, so G03 is 2 and I01 is
''' 3, with no relation to the digits in the name.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/sitio_internet/cfd/catalogos")>
Public Enum c_UsoCFDI
    G01
    G02
    G03
    I01
    I02
    I03
    I04
    I05
    I06
    I07
    I08
    D01
    D02
    D03
    D04
    D05
    D06
    D07
    D08
    D09
    D10
    P01
End Enum

''' <summary>
''' A Visual Basic name cannot begin with a digit, so each code is carried by an ItemNN member and
''' XmlEnum supplies the text; the text must match exactly, so 1 does not read as Item01.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/sitio_internet/cfd/catalogos")>
Public Enum c_TipoRelacion
    <System.Xml.Serialization.XmlEnumAttribute("01")> Item01
    <System.Xml.Serialization.XmlEnumAttribute("02")> Item02
    <System.Xml.Serialization.XmlEnumAttribute("03")> Item03
    <System.Xml.Serialization.XmlEnumAttribute("04")> Item04
    <System.Xml.Serialization.XmlEnumAttribute("05")> Item05
    <System.Xml.Serialization.XmlEnumAttribute("06")> Item06
    <System.Xml.Serialization.XmlEnumAttribute("07")> Item07
    <System.Xml.Serialization.XmlEnumAttribute("08")> Item08
    <System.Xml.Serialization.XmlEnumAttribute("09")> Item09
End Enum

''' <summary>
''' The codes are not consecutive and the member values are positions, not codes: Item601 is 0,
''' Item603 is 1 and Item630 is 20. A code missing from this list can be neither read nor written
''' through the enum.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/sitio_internet/cfd/catalogos")>
Public Enum c_RegimenFiscal
    <System.Xml.Serialization.XmlEnumAttribute("601")> Item601
    <System.Xml.Serialization.XmlEnumAttribute("603")> Item603
    <System.Xml.Serialization.XmlEnumAttribute("605")> Item605
    <System.Xml.Serialization.XmlEnumAttribute("606")> Item606
    <System.Xml.Serialization.XmlEnumAttribute("607")> Item607
    <System.Xml.Serialization.XmlEnumAttribute("608")> Item608
    <System.Xml.Serialization.XmlEnumAttribute("609")> Item609
    <System.Xml.Serialization.XmlEnumAttribute("610")> Item610
    <System.Xml.Serialization.XmlEnumAttribute("611")> Item611
    <System.Xml.Serialization.XmlEnumAttribute("612")> Item612
    <System.Xml.Serialization.XmlEnumAttribute("614")> Item614
    <System.Xml.Serialization.XmlEnumAttribute("615")> Item615
    <System.Xml.Serialization.XmlEnumAttribute("616")> Item616
    <System.Xml.Serialization.XmlEnumAttribute("620")> Item620
    <System.Xml.Serialization.XmlEnumAttribute("621")> Item621
    <System.Xml.Serialization.XmlEnumAttribute("622")> Item622
    <System.Xml.Serialization.XmlEnumAttribute("623")> Item623
    <System.Xml.Serialization.XmlEnumAttribute("624")> Item624
    <System.Xml.Serialization.XmlEnumAttribute("628")> Item628
    <System.Xml.Serialization.XmlEnumAttribute("629")> Item629
    <System.Xml.Serialization.XmlEnumAttribute("630")> Item630
End Enum

''' <summary>
''' Written by name; this E and the E of c_TipoDeComprobante belong to separate types that merely
''' share the name.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/sitio_internet/cfd/catalogos/Nomina")>
Public Enum c_TipoNomina
    O
    E
End Enum

''' <summary>
''' Three-digit codes keep their leading zeros, so Item001 writes 001. Gaps after Item006, Item015
''' and Item039 mean codes such as 007 or 040 have no member and fail to read.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/sitio_internet/cfd/catalogos/Nomina")>
Public Enum c_TipoPercepcion
    <System.Xml.Serialization.XmlEnumAttribute("001")> Item001
    <System.Xml.Serialization.XmlEnumAttribute("002")> Item002
    <System.Xml.Serialization.XmlEnumAttribute("003")> Item003
    <System.Xml.Serialization.XmlEnumAttribute("004")> Item004
    <System.Xml.Serialization.XmlEnumAttribute("005")> Item005
    <System.Xml.Serialization.XmlEnumAttribute("006")> Item006
    <System.Xml.Serialization.XmlEnumAttribute("009")> Item009
    <System.Xml.Serialization.XmlEnumAttribute("010")> Item010
    <System.Xml.Serialization.XmlEnumAttribute("011")> Item011
    <System.Xml.Serialization.XmlEnumAttribute("012")> Item012
    <System.Xml.Serialization.XmlEnumAttribute("013")> Item013
    <System.Xml.Serialization.XmlEnumAttribute("014")> Item014
    <System.Xml.Serialization.XmlEnumAttribute("015")> Item015
    <System.Xml.Serialization.XmlEnumAttribute("019")> Item019
    <System.Xml.Serialization.XmlEnumAttribute("020")> Item020
    <System.Xml.Serialization.XmlEnumAttribute("021")> Item021
    <System.Xml.Serialization.XmlEnumAttribute("022")> Item022
    <System.Xml.Serialization.XmlEnumAttribute("023")> Item023
    <System.Xml.Serialization.XmlEnumAttribute("024")> Item024
    <System.Xml.Serialization.XmlEnumAttribute("025")> Item025
    <System.Xml.Serialization.XmlEnumAttribute("026")> Item026
    <System.Xml.Serialization.XmlEnumAttribute("027")> Item027
    <System.Xml.Serialization.XmlEnumAttribute("028")> Item028
    <System.Xml.Serialization.XmlEnumAttribute("029")> Item029
    <System.Xml.Serialization.XmlEnumAttribute("030")> Item030
    <System.Xml.Serialization.XmlEnumAttribute("031")> Item031
    <System.Xml.Serialization.XmlEnumAttribute("032")> Item032
    <System.Xml.Serialization.XmlEnumAttribute("033")> Item033
    <System.Xml.Serialization.XmlEnumAttribute("034")> Item034
    <System.Xml.Serialization.XmlEnumAttribute("035")> Item035
    <System.Xml.Serialization.XmlEnumAttribute("036")> Item036
    <System.Xml.Serialization.XmlEnumAttribute("037")> Item037
    <System.Xml.Serialization.XmlEnumAttribute("038")> Item038
    <System.Xml.Serialization.XmlEnumAttribute("039")> Item039
    <System.Xml.Serialization.XmlEnumAttribute("044")> Item044
    <System.Xml.Serialization.XmlEnumAttribute("045")> Item045
    <System.Xml.Serialization.XmlEnumAttribute("046")> Item046
    <System.Xml.Serialization.XmlEnumAttribute("047")> Item047
    <System.Xml.Serialization.XmlEnumAttribute("048")> Item048
    <System.Xml.Serialization.XmlEnumAttribute("049")> Item049
End Enum

''' <summary>
''' Codes run without gaps from 001 to 023, so each member's value is one less than its code, for
''' example Item010 is 9.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/sitio_internet/cfd/catalogos/Nomina")>
Public Enum c_TipoDeduccion
    <System.Xml.Serialization.XmlEnumAttribute("001")> Item001
    <System.Xml.Serialization.XmlEnumAttribute("002")> Item002
    <System.Xml.Serialization.XmlEnumAttribute("003")> Item003
    <System.Xml.Serialization.XmlEnumAttribute("004")> Item004
    <System.Xml.Serialization.XmlEnumAttribute("005")> Item005
    <System.Xml.Serialization.XmlEnumAttribute("006")> Item006
    <System.Xml.Serialization.XmlEnumAttribute("007")> Item007
    <System.Xml.Serialization.XmlEnumAttribute("008")> Item008
    <System.Xml.Serialization.XmlEnumAttribute("009")> Item009
    <System.Xml.Serialization.XmlEnumAttribute("010")> Item010
    <System.Xml.Serialization.XmlEnumAttribute("011")> Item011
    <System.Xml.Serialization.XmlEnumAttribute("012")> Item012
    <System.Xml.Serialization.XmlEnumAttribute("013")> Item013
    <System.Xml.Serialization.XmlEnumAttribute("014")> Item014
    <System.Xml.Serialization.XmlEnumAttribute("015")> Item015
    <System.Xml.Serialization.XmlEnumAttribute("016")> Item016
    <System.Xml.Serialization.XmlEnumAttribute("017")> Item017
    <System.Xml.Serialization.XmlEnumAttribute("018")> Item018
    <System.Xml.Serialization.XmlEnumAttribute("019")> Item019
    <System.Xml.Serialization.XmlEnumAttribute("020")> Item020
    <System.Xml.Serialization.XmlEnumAttribute("021")> Item021
    <System.Xml.Serialization.XmlEnumAttribute("022")> Item022
    <System.Xml.Serialization.XmlEnumAttribute("023")> Item023
End Enum

''' <summary>
''' Two-digit codes with a leading zero; Item01 is value 0 and so the default of an unset property.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/sitio_internet/cfd/catalogos/Nomina")>
Public Enum c_TipoHoras
    <System.Xml.Serialization.XmlEnumAttribute("01")> Item01
    <System.Xml.Serialization.XmlEnumAttribute("02")> Item02
    <System.Xml.Serialization.XmlEnumAttribute("03")> Item03
End Enum

''' <summary>
''' Same three codes as c_TipoHoras but a distinct type, so a value of one is not a value of the
''' other.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/sitio_internet/cfd/catalogos/Nomina")>
Public Enum c_TipoIncapacidad
    <System.Xml.Serialization.XmlEnumAttribute("01")> Item01
    <System.Xml.Serialization.XmlEnumAttribute("02")> Item02
    <System.Xml.Serialization.XmlEnumAttribute("03")> Item03
End Enum

''' <summary>
''' Item999 directly follows Item004, so its value is 4, not 999.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/sitio_internet/cfd/catalogos/Nomina")>
Public Enum c_TipoOtroPago
    <System.Xml.Serialization.XmlEnumAttribute("001")> Item001
    <System.Xml.Serialization.XmlEnumAttribute("002")> Item002
    <System.Xml.Serialization.XmlEnumAttribute("003")> Item003
    <System.Xml.Serialization.XmlEnumAttribute("004")> Item004
    <System.Xml.Serialization.XmlEnumAttribute("999")> Item999
End Enum

''' <summary>
''' With a single member, a property of this type always writes 01, set or not, because Item01 is
''' also the default.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/sitio_internet/cfd/catalogos/Pagos")>
Public Enum c_TipoCadenaPago
    <System.Xml.Serialization.XmlEnumAttribute("01")> Item01
End Enum

''' <summary>
''' Mixes both forms: A is written by name and Item2 as 2, with values 0 and 1.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/sitio_internet/cfd/catalogos/ComExt")>
Public Enum c_TipoOperacion
    A
    <System.Xml.Serialization.XmlEnumAttribute("2")> Item2
End Enum

Namespace Nomina12

    ''' <summary>
    ''' These enums live in the Nomina12 namespace, so code outside it must qualify them or import
    ''' it, while their XML type namespace is the same Nomina catalog namespace as the enums above.
    ''' Item99 follows Item10 and so has value 10.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
        System.SerializableAttribute(),
        System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/sitio_internet/cfd/catalogos/Nomina")>
    Public Enum c_TipoContrato
        <System.Xml.Serialization.XmlEnumAttribute("01")> Item01
        <System.Xml.Serialization.XmlEnumAttribute("02")> Item02
        <System.Xml.Serialization.XmlEnumAttribute("03")> Item03
        <System.Xml.Serialization.XmlEnumAttribute("04")> Item04
        <System.Xml.Serialization.XmlEnumAttribute("05")> Item05
        <System.Xml.Serialization.XmlEnumAttribute("06")> Item06
        <System.Xml.Serialization.XmlEnumAttribute("07")> Item07
        <System.Xml.Serialization.XmlEnumAttribute("08")> Item08
        <System.Xml.Serialization.XmlEnumAttribute("09")> Item09
        <System.Xml.Serialization.XmlEnumAttribute("10")> Item10
        <System.Xml.Serialization.XmlEnumAttribute("99")> Item99
    End Enum

    ''' <summary>
    ''' Item99 follows Item08, giving it value 8.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
        System.SerializableAttribute(),
        System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/sitio_internet/cfd/catalogos/Nomina")>
    Public Enum c_TipoJornada
        <System.Xml.Serialization.XmlEnumAttribute("01")> Item01
        <System.Xml.Serialization.XmlEnumAttribute("02")> Item02
        <System.Xml.Serialization.XmlEnumAttribute("03")> Item03
        <System.Xml.Serialization.XmlEnumAttribute("04")> Item04
        <System.Xml.Serialization.XmlEnumAttribute("05")> Item05
        <System.Xml.Serialization.XmlEnumAttribute("06")> Item06
        <System.Xml.Serialization.XmlEnumAttribute("07")> Item07
        <System.Xml.Serialization.XmlEnumAttribute("08")> Item08
        <System.Xml.Serialization.XmlEnumAttribute("99")> Item99
    End Enum

    ''' <summary>
    ''' The list starts at 02 with no 01 member, so an unset property holds Item02 and writes 02,
    ''' and reading 01 fails. Item99 has value 10.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
        System.SerializableAttribute(),
        System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/sitio_internet/cfd/catalogos/Nomina")>
    Public Enum c_TipoRegimen
        <System.Xml.Serialization.XmlEnumAttribute("02")> Item02
        <System.Xml.Serialization.XmlEnumAttribute("03")> Item03
        <System.Xml.Serialization.XmlEnumAttribute("04")> Item04
        <System.Xml.Serialization.XmlEnumAttribute("05")> Item05
        <System.Xml.Serialization.XmlEnumAttribute("06")> Item06
        <System.Xml.Serialization.XmlEnumAttribute("07")> Item07
        <System.Xml.Serialization.XmlEnumAttribute("08")> Item08
        <System.Xml.Serialization.XmlEnumAttribute("09")> Item09
        <System.Xml.Serialization.XmlEnumAttribute("10")> Item10
        <System.Xml.Serialization.XmlEnumAttribute("11")> Item11
        <System.Xml.Serialization.XmlEnumAttribute("99")> Item99
    End Enum

    ''' <summary>
    ''' Single-digit codes without a leading zero: Item1 writes 1, and 01 would not read as Item1.
    ''' Each value is one less than its code, so Item1 is 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
        System.SerializableAttribute(),
        System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sat.gob.mx/sitio_internet/cfd/catalogos/Nomina")>
    Public Enum c_RiesgoPuesto
        <System.Xml.Serialization.XmlEnumAttribute("1")> Item1
        <System.Xml.Serialization.XmlEnumAttribute("2")> Item2
        <System.Xml.Serialization.XmlEnumAttribute("3")> Item3
        <System.Xml.Serialization.XmlEnumAttribute("4")> Item4
        <System.Xml.Serialization.XmlEnumAttribute("5")> Item5
    End Enum

End Namespace
