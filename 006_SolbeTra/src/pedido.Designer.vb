Option Strict On
Option Explicit On


<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true),  _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="", IsNullable:=false)>  _
Partial Public Class pedido
    
    Private partidasField() As pedidoPartida
    
    Private rFCField As String
    
    Private gUIDField As String
    
    Private dispositivoField As String
    
    Private importePagadoField As String
    
    Private pedido1Field As String
    
    Private clienteField As String
    
    Private nombreDeClienteField As String
    
    Private seguimientoField As String
    
    Private emailField As String
    
    Private vendedorField As String
    
    Private fechaEmisionField As String
    
    Private vencimientoField As String
    
    Private horaEmisionField As String
    
    Private monedaField As String
    
    Private tipodecambioField As String
    
    Private serieDocumentoField As String
    
    Private folioField As String
    
    Private estacionField As String
    
    Private usuarioField As String
    
    Private importeField As String
    
    Private impuestoField As String
    
    Private totalField As String
    
    Private usufechaField As String
    
    Private usuhoraField As String
    
    Private formadepagoField As String
    
    Private observacionesField As String
    
    Private areadenegocioField As String
    
    Private statusField As String
    
    <System.Xml.Serialization.XmlArrayItemAttribute("partida", IsNullable:=false)>  _
    Public Property partidas() As pedidoPartida()
        Get
            Return Me.partidasField
        End Get
        Set
            Me.partidasField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property RFC() As String
        Get
            Return Me.rFCField
        End Get
        Set
            Me.rFCField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property GUID() As String
        Get
            Return Me.gUIDField
        End Get
        Set
            Me.gUIDField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property dispositivo() As String
        Get
            Return Me.dispositivoField
        End Get
        Set
            Me.dispositivoField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property importePagado() As String
        Get
            Return Me.importePagadoField
        End Get
        Set
            Me.importePagadoField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute("pedido")>  _
    Public Property pedido1() As String
        Get
            Return Me.pedido1Field
        End Get
        Set
            Me.pedido1Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property cliente() As String
        Get
            Return Me.clienteField
        End Get
        Set
            Me.clienteField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property nombreDeCliente() As String
        Get
            Return Me.nombreDeClienteField
        End Get
        Set
            Me.nombreDeClienteField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property seguimiento() As String
        Get
            Return Me.seguimientoField
        End Get
        Set
            Me.seguimientoField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property email() As String
        Get
            Return Me.emailField
        End Get
        Set
            Me.emailField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property vendedor() As String
        Get
            Return Me.vendedorField
        End Get
        Set
            Me.vendedorField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property fechaEmision() As String
        Get
            Return Me.fechaEmisionField
        End Get
        Set
            Me.fechaEmisionField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property vencimiento() As String
        Get
            Return Me.vencimientoField
        End Get
        Set
            Me.vencimientoField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property horaEmision() As String
        Get
            Return Me.horaEmisionField
        End Get
        Set
            Me.horaEmisionField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property moneda() As String
        Get
            Return Me.monedaField
        End Get
        Set
            Me.monedaField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property tipodecambio() As String
        Get
            Return Me.tipodecambioField
        End Get
        Set
            Me.tipodecambioField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property serieDocumento() As String
        Get
            Return Me.serieDocumentoField
        End Get
        Set
            Me.serieDocumentoField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property folio() As String
        Get
            Return Me.folioField
        End Get
        Set
            Me.folioField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property estacion() As String
        Get
            Return Me.estacionField
        End Get
        Set
            Me.estacionField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property usuario() As String
        Get
            Return Me.usuarioField
        End Get
        Set
            Me.usuarioField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property importe() As String
        Get
            Return Me.importeField
        End Get
        Set
            Me.importeField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property impuesto() As String
        Get
            Return Me.impuestoField
        End Get
        Set
            Me.impuestoField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property total() As String
        Get
            Return Me.totalField
        End Get
        Set
            Me.totalField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property usufecha() As String
        Get
            Return Me.usufechaField
        End Get
        Set
            Me.usufechaField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property usuhora() As String
        Get
            Return Me.usuhoraField
        End Get
        Set
            Me.usuhoraField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property formadepago() As String
        Get
            Return Me.formadepagoField
        End Get
        Set
            Me.formadepagoField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property observaciones() As String
        Get
            Return Me.observacionesField
        End Get
        Set
            Me.observacionesField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property areadenegocio() As String
        Get
            Return Me.areadenegocioField
        End Get
        Set
            Me.areadenegocioField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property status() As String
        Get
            Return Me.statusField
        End Get
        Set
            Me.statusField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true)>  _
Partial Public Class pedidoPartida
    
    Private impuestosField As pedidoPartidaImpuestos
    
    Private textField() As String
    
    Private idField As String
    
    Private idpartidaField As String
    
    Private skuField As String
    
    Private descripcionField As String
    
    Private precioField As String
    
    Private cantidadField As String
    
    Private unidadField As String
    
    Private descuentoField As String
    
    Private costoPromedioField As String
    
    Private costoUltimoField As String
    
    Private sku2Field As String
    
    Private descripcion2Field As String
    
    Private cantidad2Field As String
    
    Private cantidadsurtidaField As String
    
    Public Property impuestos() As pedidoPartidaImpuestos
        Get
            Return Me.impuestosField
        End Get
        Set
            Me.impuestosField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlTextAttribute()>  _
    Public Property Text() As String()
        Get
            Return Me.textField
        End Get
        Set
            Me.textField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property id() As String
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property idpartida() As String
        Get
            Return Me.idpartidaField
        End Get
        Set
            Me.idpartidaField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property sku() As String
        Get
            Return Me.skuField
        End Get
        Set
            Me.skuField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property descripcion() As String
        Get
            Return Me.descripcionField
        End Get
        Set
            Me.descripcionField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property precio() As String
        Get
            Return Me.precioField
        End Get
        Set
            Me.precioField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property cantidad() As String
        Get
            Return Me.cantidadField
        End Get
        Set
            Me.cantidadField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property unidad() As String
        Get
            Return Me.unidadField
        End Get
        Set
            Me.unidadField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property descuento() As String
        Get
            Return Me.descuentoField
        End Get
        Set
            Me.descuentoField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property costoPromedio() As String
        Get
            Return Me.costoPromedioField
        End Get
        Set
            Me.costoPromedioField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property costoUltimo() As String
        Get
            Return Me.costoUltimoField
        End Get
        Set
            Me.costoUltimoField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property sku2() As String
        Get
            Return Me.sku2Field
        End Get
        Set
            Me.sku2Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property descripcion2() As String
        Get
            Return Me.descripcion2Field
        End Get
        Set
            Me.descripcion2Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property cantidad2() As String
        Get
            Return Me.cantidad2Field
        End Get
        Set
            Me.cantidad2Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property cantidadsurtida() As String
        Get
            Return Me.cantidadsurtidaField
        End Get
        Set
            Me.cantidadsurtidaField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true)>  _
Partial Public Class pedidoPartidaImpuestos
    
    Private impuestoField As pedidoPartidaImpuestosImpuesto
    
    Public Property impuesto() As pedidoPartidaImpuestosImpuesto
        Get
            Return Me.impuestoField
        End Get
        Set
            Me.impuestoField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true)>  _
Partial Public Class pedidoPartidaImpuestosImpuesto
    
    Private nombreImpuestoField As String
    
    Private porcentajeImpuestoField As String
    
    Private tipoImpuestoField As String
    
    Private ambitoField As String
    
    Private valueField As String
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property nombreImpuesto() As String
        Get
            Return Me.nombreImpuestoField
        End Get
        Set
            Me.nombreImpuestoField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property porcentajeImpuesto() As String
        Get
            Return Me.porcentajeImpuestoField
        End Get
        Set
            Me.porcentajeImpuestoField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property tipoImpuesto() As String
        Get
            Return Me.tipoImpuestoField
        End Get
        Set
            Me.tipoImpuestoField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property ambito() As String
        Get
            Return Me.ambitoField
        End Get
        Set
            Me.ambitoField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlTextAttribute()>  _
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
End Class
