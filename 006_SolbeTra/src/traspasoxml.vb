'NOTA: el código generado por esta herramienta puede requerir al menos .NET Framework 4.5 o .NET Core/Standard 2.0.
'<remarks/>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
 Global.System.SerializableAttribute(),
 Global.System.Diagnostics.DebuggerStepThroughAttribute(),
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True),
 Global.System.Xml.Serialization.XmlRootAttribute([Namespace]:="", IsNullable:=False)>
Partial Public Class traspasoxml

    ''' <summary>
    ''' The array stays Nothing until a setter or XmlSerializer fills it, so code that loops over
    ''' partidas must check for Nothing first.
    ''' </summary>
    Private partidasField() As traspasoxmlPartida

    ''' <summary>
    ''' Every scalar field here is a String, even where the value looks numeric or date-like.
    ''' XmlSerializer therefore copies the attribute text unchanged and never fails on a number or
    ''' date format, and parsing is left to whoever reads these properties.
    ''' </summary>
    Private cuentaField As String

    ''' <summary>
    ''' The guid text is kept exactly as it appears in the XML. Nothing in this class checks its
    ''' format or case.
    ''' </summary>
    Private guidField As String

    Private fechaField As String

    Private horaField As String

    Private importeField As String

    Private almacenField As String

    Private observacionesField As String

    Private tipoMovimientoField As String

    Private descripcionDelMovimientoField As String

    Private sucursalOrigenField As String

    Private sucursalDestinoField As String

    ''' <summary>
    ''' numeroDePartidas is stored separately from the partidas array.
    ''' </summary>
    Private numeroDePartidasField As String

    Private inventarioAfectadoField As String

    Private fechaConfirmacionField As String

    Private horaConfirmacionField As String

    Private usuarioField As String

    Private usuarioNombreField As String

    Private usuarioConfirmacionField As String

    Private usuarioNombreConfirmacionField As String

    Private folioConfirmacionField As String

    Private conceptoConfirmacionField As String

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlArrayItemAttribute("partida", IsNullable:=False)>
    Public Property partidas() As traspasoxmlPartida()
        Get
            ' The getter returns the array reference the field holds, not a copy. Changing an
            ' element through the result changes this object.
            Return Me.partidasField
        End Get
        Set
            ' XmlSerializer writes the array as a partidas element with one child partida element
            ' per item. Because IsNullable is False on the item attribute, Nothing entries get no
            ' xsi:nil element.
            Me.partidasField = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property cuenta() As String
        Get
            ' cuenta becomes an attribute of the root element. A Nothing value leaves the
            ' attribute out of the output rather than writing an empty one, and the same holds for
            ' every attribute property below.
            Return Me.cuentaField
        End Get
        Set
            Me.cuentaField = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property guid() As String
        Get
            Return Me.guidField
        End Get
        Set
            Me.guidField = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property fecha() As String
        Get
            ' fecha and hora are held as two independent strings, with no format enforced.
            ' Combining them into a point in time is up to the reader.
            Return Me.fechaField
        End Get
        Set
            Me.fechaField = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property hora() As String
        Get
            Return Me.horaField
        End Get
        Set
            Me.horaField = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property importe() As String
        Get
            ' Keeping importe as text preserves the XML's exact digits. For example, "10.50"
            ' round-trips as "10.50" instead of becoming 10.5 through a numeric type.
            Return Me.importeField
        End Get
        Set
            Me.importeField = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property almacen() As String
        Get
            Return Me.almacenField
        End Get
        Set
            Me.almacenField = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property observaciones() As String
        Get
            Return Me.observacionesField
        End Get
        Set
            Me.observacionesField = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property tipoMovimiento() As String
        Get
            Return Me.tipoMovimientoField
        End Get
        Set
            Me.tipoMovimientoField = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property descripcionDelMovimiento() As String
        Get
            Return Me.descripcionDelMovimientoField
        End Get
        Set
            Me.descripcionDelMovimientoField = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property sucursalOrigen() As String
        Get
            Return Me.sucursalOrigenField
        End Get
        Set
            Me.sucursalOrigenField = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property sucursalDestino() As String
        Get
            Return Me.sucursalDestinoField
        End Get
        Set
            Me.sucursalDestinoField = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property numeroDePartidas() As String
        Get
            ' Nothing keeps this count in step with the partidas array. An XML with
            ' numeroDePartidas="3" and two partida elements deserializes without error, with
            ' partidas.Length equal to 2.
            Return Me.numeroDePartidasField
        End Get
        Set
            Me.numeroDePartidasField = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property inventarioAfectado() As String
        Get
            ' Any text is accepted here; no set of allowed values is checked.
            Return Me.inventarioAfectadoField
        End Get
        Set
            Me.inventarioAfectadoField = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property fechaConfirmacion() As String
        Get
            ' The confirmation attributes are independent of fecha and hora above. XML that lacks
            ' them deserializes with these properties left as Nothing.
            Return Me.fechaConfirmacionField
        End Get
        Set
            Me.fechaConfirmacionField = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property horaConfirmacion() As String
        Get
            Return Me.horaConfirmacionField
        End Get
        Set
            Me.horaConfirmacionField = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property usuario() As String
        Get
            ' usuario and usuarioNombre are separate attributes. Nothing ties one to the other
            ' when they are read or written.
            Return Me.usuarioField
        End Get
        Set
            Me.usuarioField = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property usuarioNombre() As String
        Get
            Return Me.usuarioNombreField
        End Get
        Set
            Me.usuarioNombreField = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property usuarioConfirmacion() As String
        Get
            Return Me.usuarioConfirmacionField
        End Get
        Set
            Me.usuarioConfirmacionField = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property usuarioNombreConfirmacion() As String
        Get
            Return Me.usuarioNombreConfirmacionField
        End Get
        Set
            Me.usuarioNombreConfirmacionField = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property folioConfirmacion() As String
        Get
            ' folioConfirmacion, like every other attribute, is kept as text, so leading zeros in
            ' the XML survive deserialization.
            Return Me.folioConfirmacionField
        End Get
        Set
            Me.folioConfirmacionField = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property conceptoConfirmacion() As String
        Get
            Return Me.conceptoConfirmacionField
        End Get
        Set
            Me.conceptoConfirmacionField = value
        End Set
    End Property
End Class

'NOTA: el código generado por esta herramienta puede requerir al menos .NET Framework 4.5 o .NET Core/Standard 2.0.
'<remarks/>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
 Global.System.SerializableAttribute(),
 Global.System.Diagnostics.DebuggerStepThroughAttribute(),
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)>
Partial Public Class traspasoxmlPartida

    ''' <summary>
    ''' Each partida element takes its attributes from these fields and its text content from
    ''' valueField.
    ''' </summary>
    Private puidField As String

    Private skuField As String

    Private sku2Field As String

    ''' <summary>
    ''' cantidad and cantidad2 are separate strings, and no arithmetic or consistency check links
    ''' them.
    ''' </summary>
    Private cantidadField As String

    Private cantidad2Field As String

    ''' <summary>
    ''' precio is kept as text, just like importe on the parent, so its formatting survives a round
    ''' trip.
    ''' </summary>
    Private precioField As String

    Private descripcionField As String

    Private descripcion2Field As String

    Private cantidadConfirmadaField As String

    ''' <summary>
    ''' valueField holds the element's inner text through the XmlText attribute on Value. For
    ''' example, &lt;partida sku="A1"&gt;abc&lt;/partida&gt; gives sku "A1" and Value "abc".
    ''' </summary>
    Private valueField As String

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property puid() As String
        Get
            Return Me.puidField
        End Get
        Set
            Me.puidField = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property sku() As String
        Get
            Return Me.skuField
        End Get
        Set
            Me.skuField = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property sku2() As String
        Get
            Return Me.sku2Field
        End Get
        Set
            Me.sku2Field = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property cantidad() As String
        Get
            Return Me.cantidadField
        End Get
        Set
            Me.cantidadField = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property cantidad2() As String
        Get
            Return Me.cantidad2Field
        End Get
        Set
            Me.cantidad2Field = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property precio() As String
        Get
            Return Me.precioField
        End Get
        Set
            Me.precioField = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property descripcion() As String
        Get
            Return Me.descripcionField
        End Get
        Set
            Me.descripcionField = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property descripcion2() As String
        Get
            Return Me.descripcion2Field
        End Get
        Set
            Me.descripcion2Field = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property cantidadConfirmada() As String
        Get
            ' cantidadConfirmada is stored apart from cantidad, and no rule here compares the two.
            Return Me.cantidadConfirmadaField
        End Get
        Set
            Me.cantidadConfirmadaField = value
        End Set
    End Property

    ''' <remarks/>
    <Global.System.Xml.Serialization.XmlTextAttribute()>
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set
            ' Inside this setter, the lower-case value is the implicit setter parameter, not the
            ' Value property. The parameter's scope takes precedence, so this assignment does not
            ' recurse.
            Me.valueField = value
        End Set
    End Property
End Class
