' Carries the SeparacionIndemnizacion amounts of a nomina12 perceptions node as five attributes on
' one anonymous-type element that XmlSerializer reads and writes. None of the values has a
' Specified flag, so every one is emitted, with 0 for anything left unset. No field is validated
' or derived from another.
Imports System.Xml.Serialization

<System.SerializableAttribute(), _
System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
System.Diagnostics.DebuggerStepThroughAttribute(), _
System.ComponentModel.DesignerCategoryAttribute("code"), _
System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/nomina12")> _
Public Class NominaPercepcionesSeparacionIndemnizacion
    Private totalPagadoField As Decimal
    ''' <summary>
    ''' Integer, so a fractional year count cannot be stored. The attribute name is the property
    ''' name NumAñosServicio as it stands, ñ included, so renaming the property changes the XML.
    ''' </summary>
    Private numAñosServicioField As Integer
    Private ultimoSueldoMensOrdField As Decimal
    Private ingresoAcumulableField As Decimal
    ''' <summary>
    ''' The two income amounts are independent of TotalPagado; no sum or split between them is
    ''' enforced here.
    ''' </summary>
    Private ingresoNoAcumulableField As Decimal

    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TotalPagado() As Decimal
        Get
            Return Me.totalPagadoField
        End Get
        Set(ByVal value As Decimal)
            Me.totalPagadoField = value
        End Set
    End Property
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property NumAñosServicio() As Integer
        Get
            Return Me.numAñosServicioField
        End Get
        Set(ByVal value As Integer)
            Me.numAñosServicioField = value
        End Set
    End Property
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property UltimoSueldoMensOrd() As Decimal
        Get
            Return Me.ultimoSueldoMensOrdField
        End Get
        Set(ByVal value As Decimal)
            Me.ultimoSueldoMensOrdField = value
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
