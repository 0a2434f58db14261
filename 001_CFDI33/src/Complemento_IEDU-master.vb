' Supports building CFDI 3.3 invoice XML as part of the CFDI33 class. One method appends a
' specific-description entry to a foreign-trade merchandise item, two more delegate to external
' components (a stamp-balance query for an RFC, and a digital-seal call), and a nested
' StringWriter subclass reports a chosen encoding. The XML-serializable receptor and concept-tax
' types follow; their Specified flags decide whether the serializer writes the matching optional
' attribute.
Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO
Imports System.Math
Imports System.Web.Services

Partial Public Class CFDI33
    ''' <summary>
    ''' Adds one DescripcionesEspecificas entry to the given merchandise item, mutating it in place.
    ''' Only non-empty arguments are copied, so a blank Marca, Modelo, Serie or SubModelo leaves
    ''' that property Nothing, and XmlSerializer then omits the attribute.
    ''' </summary>
    Public Sub ComExtDescripEsp(ByVal Concepto As ComercioExteriorMercancia, ByVal Marca As String, ByVal Modelo As String, ByVal Serie As String, ByVal SubModelo As String)
        ' NO is both the old array length and the index of the slot being added.
        Dim NO As Integer
        ' A Nothing array means no entries yet, so the first entry goes at index 0.
        If Concepto.DescripcionesEspecificas Is Nothing Then
            NO = 0
        Else
            NO = Concepto.DescripcionesEspecificas.Length
        End If
        ' ReDim takes an upper bound, not a length, so the array grows by exactly one and Preserve
        ' keeps the existing entries. For example, with 2 entries NO is 2, the array becomes
        ' length 3, and the new entry lands at index 2. With no array, NO is 0 and a one-element
        ' array is created.
        ReDim Preserve Concepto.DescripcionesEspecificas(NO)
        ' The new slot starts as Nothing after ReDim and must be filled before its properties can
        ' be set.
        Concepto.DescripcionesEspecificas(NO) = New ComercioExteriorMercanciaDescripcionesEspecificas
        If Not String.IsNullOrEmpty(Marca) Then
            Concepto.DescripcionesEspecificas(NO).Marca = Marca
        End If
        If Not String.IsNullOrEmpty(Modelo) Then
            Concepto.DescripcionesEspecificas(NO).Modelo = Modelo
        End If
        If Not String.IsNullOrEmpty(Serie) Then
            Concepto.DescripcionesEspecificas(NO).NumeroSerie = Serie
        End If
        If Not String.IsNullOrEmpty(SubModelo) Then
            Concepto.DescripcionesEspecificas(NO).SubModelo = SubModelo
        End If

    End Sub

    ''' <summary>
    ''' Returns the web service's string reply for the RFC unchanged. A new proxy is created on
    ''' every call.
    ''' </summary>
    Function ConsultaTimbres(ByVal RFC As String) As String
        Dim ZaldaTra As New ZaldaTraTimbrado.ZaldaTra
        Return ZaldaTra.ConsultaTimbres(RFC, "YOUR_SERVICE_PASSWORD")
    End Function


    ''' <summary>
    ''' Creates an instance of the external Prueba class and returns whatever
    ''' CrearSelloDigitalEmisor produces.
    ''' </summary>
    Function PruebaOpenSSL() As String
        Dim MiDll As New Prueba1.Prueba
        Return MiDll.CrearSelloDigitalEmisor("", "")
    End Function
    ''' <summary>
    ''' StringWriter always reports UTF-16 as its Encoding. When an XmlWriter is built over this
    ''' writer, it takes the encoding named in the XML declaration from this property, so the chosen
    ''' encoding is declared even though the text stays in memory.
    ''' </summary>
    Public Class StringWriterWithEncoding
        Inherits StringWriter
        ''' <summary>
        ''' Set once by each constructor and only read afterwards by the Encoding override.
        ''' </summary>
        Private _encoding As Encoding
        ''' <summary>
        ''' Each overload mirrors a StringWriter base constructor, adding only the encoding to
        ''' report.
        ''' </summary>
        Public Sub New(ByVal encoding As Encoding)
            _encoding = encoding
        End Sub
        Public Sub New(ByVal encoding As Encoding, ByVal formatProvider As System.IFormatProvider)
            MyBase.New(formatProvider)
            _encoding = encoding
        End Sub
        ''' <summary>
        ''' Output is appended to the caller's StringBuilder, so the caller can read the XML text
        ''' from it.
        ''' </summary>
        Public Sub New(ByVal encoding As Encoding, ByVal sb As StringBuilder)
            MyBase.New(sb)
            _encoding = encoding
        End Sub
        Public Sub New(ByVal encoding As Encoding, ByVal sb As StringBuilder, ByVal formatProvider As IFormatProvider)
            MyBase.New(sb, formatProvider)
            _encoding = encoding
        End Sub
        ''' <summary>
        ''' Affects only the encoding that is reported. The characters written into the underlying
        ''' string are unchanged.
        ''' </summary>
        Public Overrides ReadOnly Property Encoding() As Encoding
            Get
                Return _encoding
            End Get
        End Property
    End Class


End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
Partial Public Class ComprobanteReceptor

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Rfc() As String

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Nombre() As String

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ResidenciaFiscal() As String

    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property ResidenciaFiscalSpecified() As Boolean

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property NumRegIdTrib() As String

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property UsoCFDI() As c_UsoCFDI

End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
Partial Public Class ComprobanteConceptoImpuestosTraslado

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Base() As Decimal

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Impuesto() As c_Impuesto

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TipoFactor() As c_TipoFactor

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TasaOCuota() As Decimal

    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property TasaOCuotaSpecified() As Boolean

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Importe() As Decimal

    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property ImporteSpecified() As Boolean

End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),
    System.SerializableAttribute(),
    System.Diagnostics.DebuggerStepThroughAttribute(),
    System.ComponentModel.DesignerCategoryAttribute("code"),
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")>
Partial Public Class ComprobanteConceptoImpuestosRetencion

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Base() As Decimal

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Impuesto() As c_Impuesto

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TipoFactor() As c_TipoFactor

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TasaOCuota() As Decimal

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Importe() As Decimal
End Class
