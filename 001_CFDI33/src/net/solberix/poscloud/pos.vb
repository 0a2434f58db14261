Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace net.solberix.poscloud
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="posSoap", [Namespace]:="https://retailsync.example/")>  _
    Partial Public Class pos
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each of these fields holds a SendOrPostCallback, a delegate that takes one Object
        ''' argument and returns nothing. A callback posted through a SynchronizationContext runs on
        ''' that context's thread. On a Windows Forms UI thread, that is the thread that owns the
        ''' controls. Every field starts as Nothing, and because it is Private, only code inside
        ''' this class can assign it.
        ''' </summary>
        Private obtieneStringFenriBexOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The field's delegate type fixes the callback's shape. Invoke passes one Object, so any
        ''' callback stored here gets its state untyped and must convert it to a more specific type
        ''' itself.
        ''' </summary>
        Private insertarStringFenriBexOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' With Option Strict Off in effect, a callback assigned here can turn that Object argument
        ''' into a narrower type by implicit conversion. A wrong conversion then compiles and shows
        ''' up only as a run-time cast failure.
        ''' </summary>
        Private insertarBytesFenriBexOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' These are instance fields, not Shared. Each pos object has its own set, so a callback
        ''' stored on one proxy has no effect on any other pos instance.
        ''' </summary>
        Private obtenerBytesFenriBexOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This field and the event fileExistsFenriBexCompleted share a stem only by their names.
        ''' No declaration here connects them, so renaming one leaves the other as it was.
        ''' </summary>
        Private fileExistsFenriBexOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The operations from here down to fileExists are separate members from the FenriBex
        ''' ones above with the same stems. Each has its own callback field, so wiring one never
        ''' affects the other.
        ''' </summary>
        Private obtieneStringOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' insertarString is the start of insertarStringFenriBex, so a text search for
        ''' insertarStringOperationCompleted also lands next to the FenriBex field. Check which of
        ''' the two an edit touches.
        ''' </summary>
        Private insertarStringOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' insertarBytes and obtenerBytes use the infinitive verb form, while obtieneString uses
        ''' the third-person form. A partner name can't be guessed from its pair and must be copied
        ''' exactly.
        ''' </summary>
        Private insertarBytesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtenerBytesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' fileExists is an English stem among Spanish ones. It still follows the same stem plus
        ''' OperationCompleted pattern as every field in this list.
        ''' </summary>
        Private fileExistsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' obtienePOSString and insertarPOSString differ from obtieneString and insertarString only
        ''' by the inserted POS. Each of the four is a distinct identifier.
        ''' </summary>
        Private obtienePOSStringOperationCompleted As System.Threading.SendOrPostCallback
        
        Private marcarVentaComoFacturadoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The lowercase v in actualizaventas has no meaning to the compiler. A second field
        ''' spelled actualizaVentasOperationCompleted would be rejected as a duplicate of this one.
        ''' </summary>
        Private actualizaventasOperationCompleted As System.Threading.SendOrPostCallback
        
        Private marcarVentaComoCanceladoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' insertSales uses the English verb and has no insertar counterpart in this list. It
        ''' stands alone and is not an alias of any insertar field.
        ''' </summary>
        Private insertSalesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private insertarPOSStringOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' insertarPOSString is the start of insertarPOSStringAzureGuid. Searching for the shorter
        ''' name matches both fields, so edits made by search and replace can reach the wrong one.
        ''' </summary>
        Private insertarPOSStringAzureGuidOperationCompleted As System.Threading.SendOrPostCallback
        
        Private insertarVentaPendienteOperationCompleted As System.Threading.SendOrPostCallback
        
        Private insertarCobranzaOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' obtieneCobranzas here and obtieneCobranza two fields below differ by one trailing
        ''' letter. Each has its own callback.
        ''' </summary>
        Private obtieneCobranzasOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtieneVentasPendientesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtieneCobranzaOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' insertarCodeString and obtieneCodeString again mix the verb forms insertar and obtiene.
        ''' Keep the exact spelling when pairing them.
        ''' </summary>
        Private insertarCodeStringOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtieneCodeStringOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' insertarOperationCompleted has the bare stem insertar. Every insertarX field contains
        ''' this text, so a search for insertarOperation is the narrowest way to find this one
        ''' alone.
        ''' </summary>
        Private insertarOperationCompleted As System.Threading.SendOrPostCallback
        
        Private insertarSKUOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' insertarSKUZona extends insertarSKU. They are separate fields, and a callback stored in
        ''' one is not the other's.
        ''' </summary>
        Private insertarSKUZonaOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' obtieneSKUs and obtieneSKU below differ only by a trailing letter, but they are distinct
        ''' identifiers with separate callbacks. Take care not to swap them when copying a
        ''' declaration.
        ''' </summary>
        Private obtieneSKUsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtieneSKUOperationCompleted As System.Threading.SendOrPostCallback
        
        Private mensajeCorreoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private actualizaUsuarioOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' nuevoUsuario has no CydaRo suffix. It is separate from the three CydaRo variants that
        ''' follow.
        ''' </summary>
        Private nuevoUsuarioOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' nuevoUsuarioCydaRo, nuevoUsuarioCydaRo2 and nuevoUsuarioCydaRoGlobo are three
        ''' unrelated fields. Nothing here links them, and a callback assigned to one is not seen by
        ''' the others.
        ''' </summary>
        Private nuevoUsuarioCydaRoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private nuevoUsuarioCydaRo2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private nuevoUsuarioCydaRoGloboOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' permisosCydaRo, existeCuentaCydaRo, cuentasCydaRo and nivelUsuarioCydaRo have no
        ''' unsuffixed counterpart in this list. validaUsuarioCydaRo does: validaUsuario comes right
        ''' after it.
        ''' </summary>
        Private permisosCydaRoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private existeCuentaCydaRoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private cuentasCydaRoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private validaUsuarioCydaRoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private nivelUsuarioCydaRoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' validaUsuario and validaUsuarioCydaRo are distinct fields. The suffix is part of the
        ''' identifier, not a variant spelling.
        ''' </summary>
        Private validaUsuarioOperationCompleted As System.Threading.SendOrPostCallback
        
        Private eliminaUsuarioOperationCompleted As System.Threading.SendOrPostCallback
        
        Private consultaUsuarioOperationCompleted As System.Threading.SendOrPostCallback
        
        Private checarUsuarioOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' insertaMensajes uses inserta, not insertar. A name built by analogy with insertarX would
        ''' point to an identifier that this list doesn't declare.
        ''' </summary>
        Private insertaMensajesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtieneMensajesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' obtieneMensaje here and obtieneMensajes just above differ by one trailing s.
        ''' </summary>
        Private obtieneMensajeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private entendidoMensajeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private insertaDispositivosOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' insertMobileDevice is English and separate from insertaDispositivos just above, despite
        ''' the similar subject.
        ''' </summary>
        Private insertMobileDeviceOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtenerDispositivoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' obtenerDispositivo and obtenerDispositivos, like actualizaDispositivos and
        ''' actualizaDispositivo below, are singular and plural pairs that differ by one letter.
        ''' </summary>
        Private obtenerDispositivosOperationCompleted As System.Threading.SendOrPostCallback
        
        Private actualizaDispositivosOperationCompleted As System.Threading.SendOrPostCallback
        
        Private actualizaDispositivoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private eliminaDispositivosOperationCompleted As System.Threading.SendOrPostCallback
        
        Private nuevaAsociacionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtenerAsociacionesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private eliminaAsociacionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' obtenFolio uses a third verb form, obten, beside obtiene and obtener. Copy it as
        ''' written.
        ''' </summary>
        Private obtenFolioOperationCompleted As System.Threading.SendOrPostCallback
        
        Private actualizaFolioOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' obtieneVenta, obtenerventas and obtieneVentas are three different names, because obtiene
        ''' and obtener differ in letters and not only in case. Each keeps its own callback.
        ''' </summary>
        Private obtieneVentaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtenerFacturaMedianteGUIDDeVentaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtenerventasOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtieneVentasOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtieneVentasGlobalesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Visual Basic identifiers ignore case. This field stays apart from the obtieneSKUs one
        ''' only because of the extra word Globales. A field spelled obtieneSkusOperationCompleted
        ''' would be the same identifier as obtieneSKUsOperationCompleted and would fail to compile
        ''' as a duplicate declaration.
        ''' </summary>
        Private obtieneSkusGlobalesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtieneFacturasOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtieneFacturasCompletoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The trailing capital S of obtieneUUIDS counts for nothing to the compiler. A field named
        ''' obtieneUuidsOperationCompleted would duplicate this one.
        ''' </summary>
        Private obtieneUUIDSOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtieneCancelacionesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtieneReceptoresOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtieneComprasOperationCompleted As System.Threading.SendOrPostCallback
        
        Private insertaLineaXMLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private recuperaVentaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private insertaPayPalOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtenerPayPalOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' getServerDate is an English stem with no Spanish counterpart among these fields.
        ''' </summary>
        Private getServerDateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private insertaFacturaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private insertaEnComprasOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' insertaFactura is the start of insertaFacturaCompra, and insertaEnCompras sits between
        ''' them. The three names are distinct fields, each with its own callback.
        ''' </summary>
        Private insertaFacturaCompraOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' licencia2 and licencia further down are separate members. The digit makes them distinct
        ''' names, so each has its own callback.
        ''' </summary>
        Private licencia2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private agregarAlicenciaOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' licencia is the start of both licencia2 and agregarAlicencia. A text search for
        ''' licenciaOperation finds licencia2OperationCompleted too.
        ''' </summary>
        Private licenciaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ColoniasDeCodigoPOSTALOperationCompleted As System.Threading.SendOrPostCallback
        
        Private latitudLongitudOperationCompleted As System.Threading.SendOrPostCallback
        
        Private uuidSerieFolioOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' uuidPorSerieFolio differs from uuidSerieFolio just above only by the inserted Por. They
        ''' are two separate fields.
        ''' </summary>
        Private uuidPorSerieFolioOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getUpgradesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private salesSearchOperationCompleted As System.Threading.SendOrPostCallback
        
        Private markSaleInSQLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private creaVentaDeUnProductoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private insertaFlujoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private insertarPedidoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtienePedidosOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertaTraspasosOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' A Boolean field starts as False. Until something in this class sets it, it reads as not
        ''' set.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Each event's signature is fixed by its named handler delegate type. Changing that
        ''' delegate changes what every subscriber must accept. If RaiseEvent runs with no handlers
        ''' attached, it does nothing, so a completion with no subscriber passes silently. Handlers
        ''' run in the order they were attached. If one throws, the exception goes back to the
        ''' raiser and later handlers in the list are skipped.
        ''' </summary>
        Public Event obtieneStringFenriBexCompleted As obtieneStringFenriBexCompletedEventHandler
        
        ''' <summary>
        ''' For each event declared this way, Visual Basic also makes a hidden private field named
        ''' after the event plus Event, here insertarStringFenriBexCompletedEvent. Any other member
        ''' given that name fails to compile.
        ''' </summary>
        Public Event insertarStringFenriBexCompleted As insertarStringFenriBexCompletedEventHandler
        
        ''' <summary>
        ''' The compiler also gives the event add and remove accessors. C# subscribers attach and
        ''' detach with += and -=, which map onto them.
        ''' </summary>
        Public Event insertarBytesFenriBexCompleted As insertarBytesFenriBexCompletedEventHandler
        
        ''' <summary>
        ''' The event's handler list keeps each subscriber's target object reachable for as long as
        ''' this pos instance is alive. A long-lived proxy keeps those objects in memory until
        ''' RemoveHandler detaches them.
        ''' </summary>
        Public Event obtenerBytesFenriBexCompleted As obtenerBytesFenriBexCompletedEventHandler
        
        ''' <summary>
        ''' RemoveHandler removes only a delegate equal to the one attached. AddressOf the same
        ''' method on the same object matches, but a lambda written twice gives two different
        ''' delegates, so the first stays attached.
        ''' </summary>
        Public Event fileExistsFenriBexCompleted As fileExistsFenriBexCompletedEventHandler
        
        ''' <summary>
        ''' These events are public members separate from the FenriBex events above. Subscribing
        ''' to obtieneStringCompleted does not subscribe to obtieneStringFenriBexCompleted.
        ''' </summary>
        Public Event obtieneStringCompleted As obtieneStringCompletedEventHandler
        
        ''' <summary>
        ''' A Handles clause can name this event only through a WithEvents variable of type pos.
        ''' Visual Basic's relaxed delegate conversion lets such a handler omit the parameter list
        ''' altogether.
        ''' </summary>
        Public Event insertarStringCompleted As insertarStringCompletedEventHandler
        
        Public Event insertarBytesCompleted As insertarBytesCompletedEventHandler
        
        Public Event obtenerBytesCompleted As obtenerBytesCompletedEventHandler
        
        Public Event fileExistsCompleted As fileExistsCompletedEventHandler
        
        Public Event obtienePOSStringCompleted As obtienePOSStringCompletedEventHandler
        
        Public Event marcarVentaComoFacturadoCompleted As marcarVentaComoFacturadoCompletedEventHandler
        
        Public Event actualizaventasCompleted As actualizaventasCompletedEventHandler
        
        Public Event marcarVentaComoCanceladoCompleted As marcarVentaComoCanceladoCompletedEventHandler
        
        ''' <summary>
        ''' The hidden backing field of insertSalesCompleted is named insertSalesCompletedEvent.
        ''' Adding a member with that name fails even though nothing visible here declares it.
        ''' </summary>
        Public Event insertSalesCompleted As insertSalesCompletedEventHandler
        
        Public Event insertarPOSStringCompleted As insertarPOSStringCompletedEventHandler
        
        Public Event insertarPOSStringAzureGuidCompleted As insertarPOSStringAzureGuidCompletedEventHandler
        
        Public Event insertarVentaPendienteCompleted As insertarVentaPendienteCompletedEventHandler
        
        Public Event insertarCobranzaCompleted As insertarCobranzaCompletedEventHandler
        
        Public Event obtieneCobranzasCompleted As obtieneCobranzasCompletedEventHandler
        
        Public Event obtieneVentasPendientesCompleted As obtieneVentasPendientesCompletedEventHandler
        
        Public Event obtieneCobranzaCompleted As obtieneCobranzaCompletedEventHandler
        
        Public Event insertarCodeStringCompleted As insertarCodeStringCompletedEventHandler
        
        Public Event obtieneCodeStringCompleted As obtieneCodeStringCompletedEventHandler
        
        ''' <summary>
        ''' insertarCompleted is a separate event from every insertarXCompleted below it.
        ''' Subscribing to this one hears only its own raises.
        ''' </summary>
        Public Event insertarCompleted As insertarCompletedEventHandler
        
        Public Event insertarSKUCompleted As insertarSKUCompletedEventHandler
        
        Public Event insertarSKUZonaCompleted As insertarSKUZonaCompletedEventHandler
        
        Public Event obtieneSKUsCompleted As obtieneSKUsCompletedEventHandler
        
        ''' <summary>
        ''' obtieneSKUCompleted and obtieneSKUsCompleted above are separate events. Attaching a
        ''' handler to the wrong one compiles and then never fires for the intended operation.
        ''' </summary>
        Public Event obtieneSKUCompleted As obtieneSKUCompletedEventHandler
        
        Public Event mensajeCorreoCompleted As mensajeCorreoCompletedEventHandler
        
        Public Event actualizaUsuarioCompleted As actualizaUsuarioCompletedEventHandler
        
        Public Event nuevoUsuarioCompleted As nuevoUsuarioCompletedEventHandler
        
        Public Event nuevoUsuarioCydaRoCompleted As nuevoUsuarioCydaRoCompletedEventHandler
        
        Public Event nuevoUsuarioCydaRo2Completed As nuevoUsuarioCydaRo2CompletedEventHandler
        
        Public Event nuevoUsuarioCydaRoGloboCompleted As nuevoUsuarioCydaRoGloboCompletedEventHandler
        
        Public Event permisosCydaRoCompleted As permisosCydaRoCompletedEventHandler
        
        Public Event existeCuentaCydaRoCompleted As existeCuentaCydaRoCompletedEventHandler
        
        Public Event cuentasCydaRoCompleted As cuentasCydaRoCompletedEventHandler
        
        Public Event validaUsuarioCydaRoCompleted As validaUsuarioCydaRoCompletedEventHandler
        
        Public Event nivelUsuarioCydaRoCompleted As nivelUsuarioCydaRoCompletedEventHandler
        
        Public Event validaUsuarioCompleted As validaUsuarioCompletedEventHandler
        
        Public Event eliminaUsuarioCompleted As eliminaUsuarioCompletedEventHandler
        
        Public Event consultaUsuarioCompleted As consultaUsuarioCompletedEventHandler
        
        Public Event checarUsuarioCompleted As checarUsuarioCompletedEventHandler
        
        Public Event insertaMensajesCompleted As insertaMensajesCompletedEventHandler
        
        Public Event obtieneMensajesCompleted As obtieneMensajesCompletedEventHandler
        
        Public Event obtieneMensajeCompleted As obtieneMensajeCompletedEventHandler
        
        Public Event entendidoMensajeCompleted As entendidoMensajeCompletedEventHandler
        
        Public Event insertaDispositivosCompleted As insertaDispositivosCompletedEventHandler
        
        Public Event insertMobileDeviceCompleted As insertMobileDeviceCompletedEventHandler
        
        Public Event obtenerDispositivoCompleted As obtenerDispositivoCompletedEventHandler
        
        Public Event obtenerDispositivosCompleted As obtenerDispositivosCompletedEventHandler
        
        Public Event actualizaDispositivosCompleted As actualizaDispositivosCompletedEventHandler
        
        Public Event actualizaDispositivoCompleted As actualizaDispositivoCompletedEventHandler
        
        Public Event eliminaDispositivosCompleted As eliminaDispositivosCompletedEventHandler
        
        Public Event nuevaAsociacionCompleted As nuevaAsociacionCompletedEventHandler
        
        Public Event obtenerAsociacionesCompleted As obtenerAsociacionesCompletedEventHandler
        
        Public Event eliminaAsociacionCompleted As eliminaAsociacionCompletedEventHandler
        
        ''' <summary>
        ''' obtenFolioCompleted keeps the obten form of its field. A handler named by analogy with
        ''' obtieneXCompleted would not bind.
        ''' </summary>
        Public Event obtenFolioCompleted As obtenFolioCompletedEventHandler
        
        Public Event actualizaFolioCompleted As actualizaFolioCompletedEventHandler
        
        Public Event obtieneVentaCompleted As obtieneVentaCompletedEventHandler
        
        ''' <summary>
        ''' Renaming any of these events changes the public surface of pos. Every Handles clause or
        ''' AddHandler that names the old event then fails at compile time rather than at run time.
        ''' </summary>
        Public Event obtenerFacturaMedianteGUIDDeVentaCompleted As obtenerFacturaMedianteGUIDDeVentaCompletedEventHandler
        
        ''' <summary>
        ''' obtenerventasCompleted and obtieneVentasCompleted two events below differ in their
        ''' verbs, not just their case. Each has its own subscriber list.
        ''' </summary>
        Public Event obtenerventasCompleted As obtenerventasCompletedEventHandler
        
        Public Event obtieneVentasCompleted As obtieneVentasCompletedEventHandler
        
        Public Event obtieneVentasGlobalesCompleted As obtieneVentasGlobalesCompletedEventHandler
        
        Public Event obtieneSkusGlobalesCompleted As obtieneSkusGlobalesCompletedEventHandler
        
        Public Event obtieneFacturasCompleted As obtieneFacturasCompletedEventHandler
        
        Public Event obtieneFacturasCompletoCompleted As obtieneFacturasCompletoCompletedEventHandler
        
        ''' <summary>
        ''' obtieneUUIDSCompleted has its own handler type, obtieneUUIDSCompletedEventHandler. A
        ''' subscriber must match that delegate's parameters, or omit them under relaxed conversion.
        ''' </summary>
        Public Event obtieneUUIDSCompleted As obtieneUUIDSCompletedEventHandler
        
        Public Event obtieneCancelacionesCompleted As obtieneCancelacionesCompletedEventHandler
        
        Public Event obtieneReceptoresCompleted As obtieneReceptoresCompletedEventHandler
        
        Public Event obtieneComprasCompleted As obtieneComprasCompletedEventHandler
        
        Public Event insertaLineaXMLCompleted As insertaLineaXMLCompletedEventHandler
        
        Public Event recuperaVentaCompleted As recuperaVentaCompletedEventHandler
        
        Public Event insertaPayPalCompleted As insertaPayPalCompletedEventHandler
        
        Public Event obtenerPayPalCompleted As obtenerPayPalCompletedEventHandler
        
        Public Event getServerDateCompleted As getServerDateCompletedEventHandler
        
        Public Event insertaFacturaCompleted As insertaFacturaCompletedEventHandler
        
        Public Event insertaEnComprasCompleted As insertaEnComprasCompletedEventHandler
        
        Public Event insertaFacturaCompraCompleted As insertaFacturaCompraCompletedEventHandler
        
        ''' <summary>
        ''' licencia2Completed and licenciaCompleted are distinct events. A handler attached to one
        ''' is never called when the other is raised.
        ''' </summary>
        Public Event licencia2Completed As licencia2CompletedEventHandler
        
        Public Event agregarAlicenciaCompleted As agregarAlicenciaCompletedEventHandler
        
        Public Event licenciaCompleted As licenciaCompletedEventHandler
        
        ''' <summary>
        ''' Because identifiers ignore case, the capitals here carry no meaning to the compiler. A
        ''' member named coloniasDeCodigoPostalCompleted would clash with this event.
        ''' </summary>
        Public Event ColoniasDeCodigoPOSTALCompleted As ColoniasDeCodigoPOSTALCompletedEventHandler
        
        Public Event latitudLongitudCompleted As latitudLongitudCompletedEventHandler
        
        Public Event uuidSerieFolioCompleted As uuidSerieFolioCompletedEventHandler
        
        Public Event uuidPorSerieFolioCompleted As uuidPorSerieFolioCompletedEventHandler
        
        Public Event getUpgradesCompleted As getUpgradesCompletedEventHandler
        
        Public Event salesSearchCompleted As salesSearchCompletedEventHandler
        
        Public Event markSaleInSQLCompleted As markSaleInSQLCompletedEventHandler
        
        Public Event creaVentaDeUnProductoCompleted As creaVentaDeUnProductoCompletedEventHandler
        
        Public Event insertaFlujoCompleted As insertaFlujoCompletedEventHandler
        
        Public Event insertarPedidoCompleted As insertarPedidoCompletedEventHandler
        
        Public Event obtienePedidosCompleted As obtienePedidosCompletedEventHandler
        
        ''' <summary>
        ''' InsertaTraspasosCompleted is the last event declared. A new event added after it also
        ''' gets a hidden NameEvent field, whose name must not collide with any existing member.
        ''' </summary>
        Public Event InsertaTraspasosCompleted As InsertaTraspasosCompletedEventHandler
        
    End Class
    
End Namespace
