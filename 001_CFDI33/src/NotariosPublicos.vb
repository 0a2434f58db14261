' Describes a notary-public complement as a tree of classes that XmlSerializer reads and writes in
' the notariospublicos namespace. NotariosPublicos is the one class here marked as a root element.
' It holds an array of DescInmueble entries, four single child nodes (DatosOperacion,
' DatosNotario, DatosEnajenante and DatosAdquiriente) and a Version attribute. The serializer
' emits those child elements in the order their properties are declared. Every leaf value is an
' XML attribute: Strings are left out when Nothing, while Integer, Decimal, Date and enum values
' carry no Specified flag and are always written. No member validates, derives or cross-checks
' anything, so the caller must fill the tree correctly before serializing.
Imports System.Xml.Serialization

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"), _
System.SerializableAttribute(), _
System.Diagnostics.DebuggerStepThroughAttribute(), _
System.ComponentModel.DesignerCategoryAttribute("code"), _
System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/notariospublicos"), _
System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.sat.gob.mx/notariospublicos", IsNullable:=False)> _
Public Class NotariosPublicos

    ''' <summary>
    ''' The XmlArrayItem attribute on DescInmuebles makes the serializer write a DescInmuebles
    ''' wrapper element with one DescInmueble child per array entry. A Nothing array leaves the
    ''' wrapper out, and IsNullable False means a Nothing entry never produces an xsi:nil element.
    ''' </summary>
    Private descInmueblesField() As NotariosPublicosDescInmueble

    ''' <summary>
    ''' These child nodes are ordinary element properties. One left as Nothing is simply not
    ''' written, so whether each node is present is up to the caller and is not enforced here.
    ''' </summary>
    Private datosOperacionField As NotariosPublicosDatosOperacion

    Private datosNotarioField As NotariosPublicosDatosNotario

    Private datosEnajenanteField As NotariosPublicosDatosEnajenante

    Private datosAdquirienteField As NotariosPublicosDatosAdquiriente

    ''' <summary>
    ''' XmlSerializer runs the constructor before applying attributes, so this initializer gives 1.0
    ''' both to new objects and to parsed ones whose XML has no Version. With no DefaultValue
    ''' attribute, it is written on every serialization unless set to Nothing.
    ''' </summary>
    Private versionField As String = "1.0"

    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute("DescInmueble", IsNullable:=False)> _
    Public Property DescInmuebles() As NotariosPublicosDescInmueble()
        Get
            ' Returns the stored array reference, not a copy, so editing an element of the result
            ' changes what is serialized later.
            Return Me.descInmueblesField
        End Get
        Set(ByVal value As NotariosPublicosDescInmueble())
            Me.descInmueblesField = value
        End Set
    End Property

    '''<remarks/>
    Public Property DatosOperacion() As NotariosPublicosDatosOperacion
        Get
            Return Me.datosOperacionField
        End Get
        Set(ByVal value As NotariosPublicosDatosOperacion)
            Me.datosOperacionField = value
        End Set
    End Property

    '''<remarks/>
    Public Property DatosNotario() As NotariosPublicosDatosNotario
        Get
            Return Me.datosNotarioField
        End Get
        Set(ByVal value As NotariosPublicosDatosNotario)
            Me.datosNotarioField = value
        End Set
    End Property

    '''<remarks/>
    Public Property DatosEnajenante() As NotariosPublicosDatosEnajenante
        Get
            Return Me.datosEnajenanteField
        End Get
        Set(ByVal value As NotariosPublicosDatosEnajenante)
            Me.datosEnajenanteField = value
        End Set
    End Property

    '''<remarks/>
    Public Property DatosAdquiriente() As NotariosPublicosDatosAdquiriente
        Get
            Return Me.datosAdquirienteField
        End Get
        Set(ByVal value As NotariosPublicosDatosAdquiriente)
            Me.datosAdquirienteField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property Version() As String
        Get
            Return Me.versionField
        End Get
        Set(ByVal value As String)
            Me.versionField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"), _
System.SerializableAttribute(), _
System.Diagnostics.DebuggerStepThroughAttribute(), _
System.ComponentModel.DesignerCategoryAttribute("code"), _
System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/notariospublicos")> _
Public Class NotariosPublicosDescInmueble

    ''' <summary>
    ''' AnonymousType True gives this class no schema type name of its own, so its element name
    ''' comes from the property that holds it: here DescInmueble, through the parent's XmlArrayItem.
    ''' Each attribute name below is the property name as it stands, so renaming a property changes
    ''' the XML.
    ''' </summary>
    Private tipoInmuebleField As String

    ''' <summary>
    ''' XmlSerializer works through the public properties, while the Serializable attribute lets
    ''' field-based serializers use these private fields instead. Field names therefore matter only
    ''' to that second path.
    ''' </summary>
    Private calleField As String

    Private noExteriorField As String

    Private noInteriorField As String

    Private coloniaField As String

    Private localidadField As String

    Private referenciaField As String

    Private municipioField As String

    ''' <summary>
    ''' Estado is an enum attribute with no Specified partner, so it is always emitted. A fresh
    ''' instance holds the enum's zero value, so forgetting to set it writes that member instead of
    ''' omitting the attribute.
    ''' </summary>
    Private estadoField As t_EntidadFederativa

    Private paisField As String

    ''' <summary>
    ''' CodigoPostal is a String, so a code such as 01234 keeps its leading zero. Like the other
    ''' Strings, it is dropped when Nothing.
    ''' </summary>
    Private codigoPostalField As String

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property TipoInmueble() As String
        Get
            Return Me.tipoInmuebleField
        End Get
        Set(ByVal value As String)
            Me.tipoInmuebleField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property Calle() As String
        Get
            Return Me.calleField
        End Get
        Set(ByVal value As String)
            Me.calleField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property NoExterior() As String
        Get
            Return Me.noExteriorField
        End Get
        Set(ByVal value As String)
            Me.noExteriorField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property NoInterior() As String
        Get
            Return Me.noInteriorField
        End Get
        Set(ByVal value As String)
            Me.noInteriorField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property Colonia() As String
        Get
            Return Me.coloniaField
        End Get
        Set(ByVal value As String)
            Me.coloniaField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property Localidad() As String
        Get
            Return Me.localidadField
        End Get
        Set(ByVal value As String)
            Me.localidadField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property Referencia() As String
        Get
            Return Me.referenciaField
        End Get
        Set(ByVal value As String)
            Me.referenciaField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property Municipio() As String
        Get
            Return Me.municipioField
        End Get
        Set(ByVal value As String)
            Me.municipioField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property Estado() As t_EntidadFederativa
        Get
            Return Me.estadoField
        End Get
        Set(ByVal value As t_EntidadFederativa)
            ' The setter accepts any t_EntidadFederativa value without a range check. An integer
            ' cast to the enum that matches no member is stored as is, and the serializer then
            ' fails with an InvalidOperationException when it tries to write it.
            Me.estadoField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property Pais() As String
        Get
            Return Me.paisField
        End Get
        Set(ByVal value As String)
            Me.paisField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property CodigoPostal() As String
        Get
            Return Me.codigoPostalField
        End Get
        Set(ByVal value As String)
            Me.codigoPostalField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"), _
System.SerializableAttribute(), _
System.Diagnostics.DebuggerStepThroughAttribute(), _
System.ComponentModel.DesignerCategoryAttribute("code"), _
System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/notariospublicos")> _
Public Class NotariosPublicosDatosOperacion

    ''' <summary>
    ''' AnonymousType again means the element name comes from the parent's DatosOperacion property.
    ''' NumInstrumentoNotarial and the three Decimal amounts have no Specified flags, so each is
    ''' written even when unset, as 0.
    ''' </summary>
    Private numInstrumentoNotarialField As Integer

    ''' <summary>
    ''' DataType date makes the serializer write only the yyyy-MM-dd part and drop the time of day,
    ''' so reading it back yields midnight. An unset field is written as the calendar date of
    ''' Date.MinValue.
    ''' </summary>
    Private fechaInstNotarialField As Date

    Private montoOperacionField As Decimal

    Private subtotalField As Decimal

    ''' <summary>
    ''' MontoOperacion, Subtotal and IVA are stored independently. Nothing here checks that Subtotal
    ''' plus IVA equals MontoOperacion, so values of 1000, 1000 and 160 are written exactly as
    ''' given.
    ''' </summary>
    Private iVAField As Decimal

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property NumInstrumentoNotarial() As Integer
        Get
            Return Me.numInstrumentoNotarialField
        End Get
        Set(ByVal value As Integer)
            Me.numInstrumentoNotarialField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")> _
    Public Property FechaInstNotarial() As Date
        Get
            Return Me.fechaInstNotarialField
        End Get
        Set(ByVal value As Date)
            Me.fechaInstNotarialField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property MontoOperacion() As Decimal
        Get
            Return Me.montoOperacionField
        End Get
        Set(ByVal value As Decimal)
            Me.montoOperacionField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property Subtotal() As Decimal
        Get
            Return Me.subtotalField
        End Get
        Set(ByVal value As Decimal)
            Me.subtotalField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property IVA() As Decimal
        Get
            Return Me.iVAField
        End Get
        Set(ByVal value As Decimal)
            Me.iVAField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"), _
System.SerializableAttribute(), _
System.Diagnostics.DebuggerStepThroughAttribute(), _
System.ComponentModel.DesignerCategoryAttribute("code"), _
System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/notariospublicos")> _
Public Class NotariosPublicosDatosNotario

    ''' <summary>
    ''' CURP is an unchecked String that is dropped from the element when Nothing; Adscripcion
    ''' behaves the same way.
    ''' </summary>
    Private cURPField As String

    ''' <summary>
    ''' NumNotaria and EntidadFederativa are value types without Specified flags, so both appear in
    ''' every serialized DatosNotario node. Left unset, they come out as 0 and as the enum's zero
    ''' member.
    ''' </summary>
    Private numNotariaField As Integer

    Private entidadFederativaField As t_EntidadFederativa

    Private adscripcionField As String

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property CURP() As String
        Get
            Return Me.cURPField
        End Get
        Set(ByVal value As String)
            Me.cURPField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property NumNotaria() As Integer
        Get
            Return Me.numNotariaField
        End Get
        Set(ByVal value As Integer)
            Me.numNotariaField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property EntidadFederativa() As t_EntidadFederativa
        Get
            Return Me.entidadFederativaField
        End Get
        Set(ByVal value As t_EntidadFederativa)
            Me.entidadFederativaField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property Adscripcion() As String
        Get
            Return Me.adscripcionField
        End Get
        Set(ByVal value As String)
            Me.adscripcionField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"), _
System.SerializableAttribute(), _
System.Diagnostics.DebuggerStepThroughAttribute(), _
System.ComponentModel.DesignerCategoryAttribute("code"), _
System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/notariospublicos")> _
Public Class NotariosPublicosDatosEnajenanteDatosEnajenantesCopSCDatosEnajenanteCopSC

    ''' <summary>
    ''' Carries the same five name and identifier Strings as
    ''' NotariosPublicosDatosEnajenanteDatosUnEnajenante, plus Porcentaje. The two classes share no
    ''' base type, so a change to one is not reflected in the other.
    ''' </summary>
    Private nombreField As String

    Private apellidoPaternoField As String

    Private apellidoMaternoField As String

    Private rFCField As String

    Private cURPField As String

    ''' <summary>
    ''' Porcentaje is a Decimal with no Specified flag, so every entry writes it, as 0 when unset.
    ''' Nothing here requires the shares of several entries to add up, so entries of 60 and 30 are
    ''' both written unchanged.
    ''' </summary>
    Private porcentajeField As Decimal

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property Nombre() As String
        Get
            Return Me.nombreField
        End Get
        Set(ByVal value As String)
            Me.nombreField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property ApellidoPaterno() As String
        Get
            Return Me.apellidoPaternoField
        End Get
        Set(ByVal value As String)
            Me.apellidoPaternoField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property ApellidoMaterno() As String
        Get
            Return Me.apellidoMaternoField
        End Get
        Set(ByVal value As String)
            Me.apellidoMaternoField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property RFC() As String
        Get
            Return Me.rFCField
        End Get
        Set(ByVal value As String)
            Me.rFCField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property CURP() As String
        Get
            Return Me.cURPField
        End Get
        Set(ByVal value As String)
            Me.cURPField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property Porcentaje() As Decimal
        Get
            Return Me.porcentajeField
        End Get
        Set(ByVal value As Decimal)
            ' Any Decimal is stored, including negative values and values above 100.
            Me.porcentajeField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"), _
System.SerializableAttribute(), _
System.Diagnostics.DebuggerStepThroughAttribute(), _
System.ComponentModel.DesignerCategoryAttribute("code"), _
System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/notariospublicos")> _
Public Class NotariosPublicosDatosEnajenanteDatosUnEnajenante

    ''' <summary>
    ''' All five members are Strings. Unlike Porcentaje in the class above, an unset member is
    ''' omitted from the element rather than written as 0, and neither RFC nor CURP is required
    ''' here.
    ''' </summary>
    Private nombreField As String

    Private apellidoPaternoField As String

    Private apellidoMaternoField As String

    Private rFCField As String

    Private cURPField As String

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property Nombre() As String
        Get
            Return Me.nombreField
        End Get
        Set(ByVal value As String)
            Me.nombreField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property ApellidoPaterno() As String
        Get
            Return Me.apellidoPaternoField
        End Get
        Set(ByVal value As String)
            Me.apellidoPaternoField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property ApellidoMaterno() As String
        Get
            Return Me.apellidoMaternoField
        End Get
        Set(ByVal value As String)
            Me.apellidoMaternoField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property RFC() As String
        Get
            Return Me.rFCField
        End Get
        Set(ByVal value As String)
            Me.rFCField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property CURP() As String
        Get
            Return Me.cURPField
        End Get
        Set(ByVal value As String)
            Me.cURPField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"), _
System.SerializableAttribute(), _
System.Diagnostics.DebuggerStepThroughAttribute(), _
System.ComponentModel.DesignerCategoryAttribute("code"), _
System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/notariospublicos")> _
Public Class NotariosPublicosDatosAdquirienteDatosAdquirientesCopSCDatosAdquirienteCopSC

    ''' <summary>
    ''' Matches NotariosPublicosDatosEnajenanteDatosEnajenantesCopSCDatosEnajenanteCopSC member for
    ''' member, yet it is a distinct type. An instance of one cannot be assigned where the other is
    ''' expected, and edits to one are not shared with the other.
    ''' </summary>
    Private nombreField As String

    Private apellidoPaternoField As String

    Private apellidoMaternoField As String

    Private rFCField As String

    Private cURPField As String

    ''' <summary>
    ''' As on the Enajenante side, Porcentaje is always written, and neither its range nor any sum
    ''' across entries is checked.
    ''' </summary>
    Private porcentajeField As Decimal

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property Nombre() As String
        Get
            Return Me.nombreField
        End Get
        Set(ByVal value As String)
            Me.nombreField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property ApellidoPaterno() As String
        Get
            Return Me.apellidoPaternoField
        End Get
        Set(ByVal value As String)
            Me.apellidoPaternoField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property ApellidoMaterno() As String
        Get
            Return Me.apellidoMaternoField
        End Get
        Set(ByVal value As String)
            Me.apellidoMaternoField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property RFC() As String
        Get
            Return Me.rFCField
        End Get
        Set(ByVal value As String)
            Me.rFCField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property CURP() As String
        Get
            Return Me.cURPField
        End Get
        Set(ByVal value As String)
            Me.cURPField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property Porcentaje() As Decimal
        Get
            Return Me.porcentajeField
        End Get
        Set(ByVal value As Decimal)
            Me.porcentajeField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"), _
System.SerializableAttribute(), _
System.Diagnostics.DebuggerStepThroughAttribute(), _
System.ComponentModel.DesignerCategoryAttribute("code"), _
System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/notariospublicos")> _
Public Class NotariosPublicosDatosAdquirienteDatosUnAdquiriente

    ''' <summary>
    ''' Has the same five String attributes as NotariosPublicosDatosEnajenanteDatosUnEnajenante,
    ''' each omitted when Nothing. Because the type is anonymous, the element name comes from
    ''' whichever parent property holds the instance.
    ''' </summary>
    Private nombreField As String

    Private apellidoPaternoField As String

    Private apellidoMaternoField As String

    Private rFCField As String

    Private cURPField As String

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property Nombre() As String
        Get
            Return Me.nombreField
        End Get
        Set(ByVal value As String)
            Me.nombreField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property ApellidoPaterno() As String
        Get
            Return Me.apellidoPaternoField
        End Get
        Set(ByVal value As String)
            Me.apellidoPaternoField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property ApellidoMaterno() As String
        Get
            Return Me.apellidoMaternoField
        End Get
        Set(ByVal value As String)
            Me.apellidoMaternoField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property RFC() As String
        Get
            Return Me.rFCField
        End Get
        Set(ByVal value As String)
            Me.rFCField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property CURP() As String
        Get
            Return Me.cURPField
        End Get
        Set(ByVal value As String)
            ' The setter stores the string as given, with no trimming or format check, so whatever
            ' is assigned appears as the CURP attribute.
            Me.cURPField = value
        End Set
    End Property
End Class
