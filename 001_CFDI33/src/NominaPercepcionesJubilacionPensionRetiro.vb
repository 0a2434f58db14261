' Holds the JubilacionPensionRetiro amounts of a nomina12 perceptions node as Decimal fields that
' XmlSerializer writes as attributes of one anonymous-type element. TotalUnaExhibicion,
' TotalParcialidad and MontoDiario each pair with a Boolean Specified flag, which the serializer
' checks before it emits the attribute. IngresoAcumulable and IngresoNoAcumulable have no flag and
' are always written. Nothing is computed or validated here.
Imports System.Xml.Serialization

<System.SerializableAttribute(), _
System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
System.Diagnostics.DebuggerStepThroughAttribute(), _
System.ComponentModel.DesignerCategoryAttribute("code"), _
System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/nomina12")> _
Public Class NominaPercepcionesJubilacionPensionRetiro
    Private totalUnaExhibicionField As Decimal
    ''' <summary>
    ''' Assigning TotalUnaExhibicion leaves this flag alone. If you set 1500.00 while the flag is
    ''' still False, no TotalUnaExhibicion attribute is written. When reading, the serializer sets
    ''' the flag True only if the attribute was present.
    ''' </summary>
    Private totalUnaExhibicionFieldSpecified As Boolean
    Private totalParcialidadField As Decimal
    Private totalParcialidadFieldSpecified As Boolean
    Private montoDiarioField As Decimal
    Private montoDiarioFieldSpecified As Boolean
    Private ingresoAcumulableField As Decimal
    ''' <summary>
    ''' The two income fields have no Specified partner, so an unset one is still written, as 0.
    ''' </summary>
    Private ingresoNoAcumulableField As Decimal

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TotalUnaExhibicion() As Decimal
        Get
            Return Me.totalUnaExhibicionField
        End Get
        Set(ByVal value As Decimal)
            Me.totalUnaExhibicionField = value
        End Set
    End Property
    ''' <summary>
    ''' XmlIgnore keeps the flag itself out of the XML. The serializer links it to
    ''' TotalUnaExhibicion only by the Specified suffix, so renaming either side silently breaks the
    ''' pairing.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property TotalUnaExhibicionSpecified() As Boolean
        Get
            Return Me.totalUnaExhibicionFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.totalUnaExhibicionFieldSpecified = value
        End Set
    End Property
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TotalParcialidad() As Decimal
        Get
            Return Me.totalParcialidadField
        End Get
        Set(ByVal value As Decimal)
            Me.totalParcialidadField = value
        End Set
    End Property
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property TotalParcialidadSpecified() As Boolean
        Get
            Return Me.totalParcialidadFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.totalParcialidadFieldSpecified = value
        End Set
    End Property
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property MontoDiario() As Decimal
        Get
            Return Me.montoDiarioField
        End Get
        Set(ByVal value As Decimal)
            Me.montoDiarioField = value
        End Set
    End Property
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property MontoDiarioSpecified() As Boolean
        Get
            Return Me.montoDiarioFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.montoDiarioFieldSpecified = value
        End Set
    End Property
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property IngresoAcumulable() As Decimal
        Get
            Return Me.ingresoAcumulableField
        End Get
        Set(ByVal value As Decimal)
            Me.ingresoAcumulableField = value
        End Set
    End Property
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property IngresoNoAcumulable() As Decimal
        Get
            Return Me.ingresoNoAcumulableField
        End Get
        Set(ByVal value As Decimal)
            Me.ingresoNoAcumulableField = value
        End Set
    End Property
End Class
