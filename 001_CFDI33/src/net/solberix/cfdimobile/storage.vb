Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace net.solberix.cfdimobile
    
    ''' <summary>
    ''' SOAP client for the storage service. Each operation comes in three forms: a blocking
    ''' Function, an Async Sub without userState, and an Async Sub with userState. The Async Subs
    ''' report back through a matching Completed event. Every reply is a single String.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="storageSoap", [Namespace]:="https://solberix.com/")>  _
    Public Class storage
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each of these fields holds the completion callback for one operation. It stays Nothing
        ''' until that operation is first called in the background.
        ''' </summary>
        Private insertarStringOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Assigned only inside the three-argument obtienePOSStringAsync and read only there. The
        ''' blocking obtienePOSString never uses it, so the field stays Nothing on an instance that
        ''' only makes blocking calls.
        ''' </summary>
        Private obtienePOSStringOperationCompleted As System.Threading.SendOrPostCallback
        
        Private insertarPOSStringOperationCompleted As System.Threading.SendOrPostCallback
        
        Private insertaPedidoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private insertaVentaPendienteOperationCompleted As System.Threading.SendOrPostCallback
        
        Private insertaCobranzaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private verificaUsuarioOperationCompleted As System.Threading.SendOrPostCallback
        
        Private actualizaUsuarioOperationCompleted As System.Threading.SendOrPostCallback
        
        Private eliminaUsuarioOperationCompleted As System.Threading.SendOrPostCallback
        
        Private creaUsuarioCFDIOperationCompleted As System.Threading.SendOrPostCallback
        
        Private creaUsuarioCFDICydaRoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtieneStringOperationCompleted As System.Threading.SendOrPostCallback
        
        Private insertaMensajesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtieneMensajesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtieneMensajeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private entendidoMensajeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Shared by every background insertaFacturaStorage call on this instance. Two such calls
        ''' pending at once both finish through the same delegate, and only the userState each one
        ''' carried tells their results apart.
        ''' </summary>
        Private insertaFacturaStorageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private insertaCancelacionStorageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getRFCByIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private enviaCorreoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private enviaMensajeCorreoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private insertaDispositivoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtenerDispositivoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private insertMobileDeviceOperationCompleted As System.Threading.SendOrPostCallback
        
        Private crearFacturaEnLineaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private crearFacturaEnLineaConSerieFolioOperationCompleted As System.Threading.SendOrPostCallback
        
        Private crearFacturaDeUnaVentaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private crearFacturaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private crearFacturaSerieFolioOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtieneVentasOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtieneFacturasOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtieneFacturasCompletoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtieneCFDISOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtieneReceptoresOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtieneCancelacionesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtienePedidosOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtieneCobranzaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtienePayPalOperationCompleted As System.Threading.SendOrPostCallback
        
        Private insertaPayPalOperationCompleted As System.Threading.SendOrPostCallback
        
        Private insertaSkuOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtieneSKUOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtieneSkusOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the callback for getServerDate, the operation with no parameters. Apart from that,
        ''' it follows the same lazy binding as the other fields: it is bound on the first
        ''' getServerDateAsync call and then kept for the life of the instance.
        ''' </summary>
        Private getServerDateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private articuloOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The last callback field. Like the others, it belongs to this instance alone. A second
        ''' storage object binds its own delegate, so completions never cross from one client object
        ''' to another.
        ''' </summary>
        Private cancelaCFDIOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only between the constructor choosing default credentials for a local address and
        ''' the first write to UseDefaultCredentials. While it is False, the Url setter may switch
        ''' default credentials off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Reads the address from application settings once, while the object is being built. A
        ''' later change to that setting does not reach an instance that already exists; only a Url
        ''' assignment does. The credential choice below depends on this address, so both steps must
        ''' run here and in this order.
        ''' </summary>
        Public Sub New()
            ' The base constructor runs first. The base Url and UseDefaultCredentials therefore
            ' already hold their defaults before the shadowing setters read them on the next
            ' lines.
            MyBase.New
            ' Assigning through Me.Url runs the shadowing setter. At this point MyBase.Url is not
            ' yet a local address, so the setter does not touch the credentials. The address comes
            ' from application settings, so the configuration can point the client elsewhere
            ' without a rebuild.
            Me.Url = My.MySettings.Default.CFDI33_net_solberix_cfdimobile_storage
            ' For a localhost address on a port of 1024 or higher, the client sends the Windows
            ' credentials of the running user.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Trace: a stored address on localhost at port 8080 reaches this line and turns
                ' default credentials on. The same host at port 80 skips the branch, because 80 is
                ' below the 1024 limit in IsLocalFileSystemWebService.
                Me.UseDefaultCredentials = true
                ' This line must stay after the one above it. Setting Me.UseDefaultCredentials
                ' goes through the shadowing setter, which marks the choice as explicit. Clearing
                ' the flag here records that the constructor made the choice, so a later move to a
                ' non-local Url can undo it.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local starting address is marked explicit. The Url setter's reset
                ' therefore applies only to the constructor's own choice for a local address.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Declared Shadows, not Overrides. Code that holds this object through a
        ''' SoapHttpClientProtocol or WebClientProtocol reference reaches the base Url and skips the
        ''' credential bookkeeping below.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                ' Returns the base value directly. An address stored through a base-typed
                ' reference, which bypasses the shadowing setter, is still what this getter
                ' reports.
                Return MyBase.Url
            End Get
            Set
                ' MyBase.Url is read before the new value is stored, so this test compares the old
                ' address with the new one. Moving the assignment above the If would make it see
                ' only the new address. Default credentials are switched off only when all three
                ' tests hold: the old address is local, nobody has set UseDefaultCredentials, and
                ' the new address is not local. Example: going from localhost on port 8080 to a
                ' remote host turns them off. The reverse move leaves them unchanged.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property, not Me.UseDefaultCredentials, so the flag stays
                    ' False. Trace: the client is built on localhost at port 8080, so credentials
                    ' are on. Moving it to a remote host turns them off here. Moving it back to
                    ' localhost later fails the first test, because the old address is now remote,
                    ' so they stay off.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Whatever the test decided, the value is stored, including Nothing. Moving from a
                ' remote address to a local one never turns default credentials on; only the
                ' constructor does that.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows as well. A write through a base-typed reference changes the credentials without
        ''' setting useDefaultCredentialsSetExplicitly, so the Url setter may still reset them
        ''' later.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any write counts as explicit, even one that stores the current value. After it,
                ' the Url setter never touches UseDefaultCredentials again on this instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Each event is raised only from its On...OperationCompleted method, and only when a
        ''' handler is attached at the moment the call finishes. Attaching a handler after the call
        ''' has finished does not replay the result.
        ''' </summary>
        Public Event insertarStringCompleted As insertarStringCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnobtienePOSStringOperationCompleted on the context that was captured when
        ''' obtienePOSStringAsync ran. A handler that touches Windows Forms controls depends on that
        ''' call having started on the UI thread.
        ''' </summary>
        Public Event obtienePOSStringCompleted As obtienePOSStringCompletedEventHandler
        
        Public Event insertarPOSStringCompleted As insertarPOSStringCompletedEventHandler
        
        Public Event insertaPedidoCompleted As insertaPedidoCompletedEventHandler
        
        Public Event insertaVentaPendienteCompleted As insertaVentaPendienteCompletedEventHandler
        
        Public Event insertaCobranzaCompleted As insertaCobranzaCompletedEventHandler
        
        Public Event verificaUsuarioCompleted As verificaUsuarioCompletedEventHandler
        
        Public Event actualizaUsuarioCompleted As actualizaUsuarioCompletedEventHandler
        
        Public Event eliminaUsuarioCompleted As eliminaUsuarioCompletedEventHandler
        
        Public Event creaUsuarioCFDICompleted As creaUsuarioCFDICompletedEventHandler
        
        Public Event creaUsuarioCFDICydaRoCompleted As creaUsuarioCFDICydaRoCompletedEventHandler
        
        Public Event obtieneStringCompleted As obtieneStringCompletedEventHandler
        
        Public Event insertaMensajesCompleted As insertaMensajesCompletedEventHandler
        
        Public Event obtieneMensajesCompleted As obtieneMensajesCompletedEventHandler
        
        Public Event obtieneMensajeCompleted As obtieneMensajeCompletedEventHandler
        
        Public Event entendidoMensajeCompleted As entendidoMensajeCompletedEventHandler
        
        ''' <summary>
        ''' The handler receives insertaFacturaStorageCompletedEventArgs built from the whole
        ''' Results array, along with the Error, the Cancelled flag and the UserState. It must check
        ''' Error before using the reply, because a failed call still raises this event.
        ''' </summary>
        Public Event insertaFacturaStorageCompleted As insertaFacturaStorageCompletedEventHandler
        
        Public Event insertaCancelacionStorageCompleted As insertaCancelacionStorageCompletedEventHandler
        
        Public Event getRFCByIDCompleted As getRFCByIDCompletedEventHandler
        
        Public Event enviaCorreoCompleted As enviaCorreoCompletedEventHandler
        
        Public Event enviaMensajeCorreoCompleted As enviaMensajeCorreoCompletedEventHandler
        
        Public Event insertaDispositivoCompleted As insertaDispositivoCompletedEventHandler
        
        Public Event obtenerDispositivoCompleted As obtenerDispositivoCompletedEventHandler
        
        Public Event insertMobileDeviceCompleted As insertMobileDeviceCompletedEventHandler
        
        Public Event crearFacturaEnLineaCompleted As crearFacturaEnLineaCompletedEventHandler
        
        Public Event crearFacturaEnLineaConSerieFolioCompleted As crearFacturaEnLineaConSerieFolioCompletedEventHandler
        
        Public Event crearFacturaDeUnaVentaCompleted As crearFacturaDeUnaVentaCompletedEventHandler
        
        Public Event crearFacturaCompleted As crearFacturaCompletedEventHandler
        
        Public Event crearFacturaSerieFolioCompleted As crearFacturaSerieFolioCompletedEventHandler
        
        Public Event obtieneVentasCompleted As obtieneVentasCompletedEventHandler
        
        Public Event obtieneFacturasCompleted As obtieneFacturasCompletedEventHandler
        
        Public Event obtieneFacturasCompletoCompleted As obtieneFacturasCompletoCompletedEventHandler
        
        Public Event obtieneCFDISCompleted As obtieneCFDISCompletedEventHandler
        
        Public Event obtieneReceptoresCompleted As obtieneReceptoresCompletedEventHandler
        
        Public Event obtieneCancelacionesCompleted As obtieneCancelacionesCompletedEventHandler
        
        Public Event obtienePedidosCompleted As obtienePedidosCompletedEventHandler
        
        Public Event obtieneCobranzaCompleted As obtieneCobranzaCompletedEventHandler
        
        Public Event obtienePayPalCompleted As obtienePayPalCompletedEventHandler
        
        Public Event insertaPayPalCompleted As insertaPayPalCompletedEventHandler
        
        Public Event insertaSkuCompleted As insertaSkuCompletedEventHandler
        
        Public Event obtieneSKUCompleted As obtieneSKUCompletedEventHandler
        
        Public Event obtieneSkusCompleted As obtieneSkusCompletedEventHandler
        
        Public Event getServerDateCompleted As getServerDateCompletedEventHandler
        
        Public Event articuloCompleted As articuloCompletedEventHandler
        
        ''' <summary>
        ''' The last of the Completed events. Like the others, it has no buffering: a handler added
        ''' after the reply was delivered never sees it, and the result cannot be requested again
        ''' without a new call.
        ''' </summary>
        Public Event cancelaCFDICompleted As cancelaCFDICompletedEventHandler
        
        ''' <summary>
        ''' The action URI and both namespaces must match the service binding exactly. With Literal
        ''' use and Wrapped style, the body is one element named after the operation, holding one
        ''' child element per parameter. Each child is named after the VB parameter, so renaming a
        ''' parameter here changes the message sent. XML names are case-sensitive, so Data must stay
        ''' capitalised.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertarString", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertarString(ByVal container As String, ByVal file As String, ByVal Data As String) As String
            ' Invoke blocks the calling thread until the reply arrives or the request times out.
            ' It finds the method by the name in the string, so that string must equal this
            ' method's own name. It matches the array to this method's parameters by position, so
            ' the array order must follow the parameter list. A SOAP fault from the server
            ' surfaces as a SoapException.
            Dim results() As Object = Me.Invoke("insertarString", New Object() {container, file, Data})
            ' Index 0 holds the return value, and this operation has no other outputs. CType of
            ' Nothing gives Nothing, so a reply without a value reaches the caller as Nothing
            ' rather than as an empty string.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub insertarStringAsync(ByVal container As String, ByVal file As String, ByVal Data As String)
            ' Forwards to the overload below with Nothing, so both forms share one callback
            ' binding and one argument order. Nothing is sent from this Sub directly.
            Me.insertarStringAsync(container, file, Data, Nothing)
        End Sub
        
        ''' <summary>
        ''' A non-Nothing userState identifies this call to CancelAsync and comes back in the
        ''' completed event. It should not be shared by two calls that are pending at the same time.
        ''' </summary>
        Public Overloads Sub insertarStringAsync(ByVal container As String, ByVal file As String, ByVal Data As String, ByVal userState As Object)
            ' The callback is bound on the first background call and kept in the field. Every
            ' later call on this instance reuses the same delegate.
            If (Me.insertarStringOperationCompleted Is Nothing) Then
                ' AddressOf Me binds this instance. Once stored, the delegate always runs
                ' OninsertarStringOperationCompleted on the same object that started the call, and
                ' it keeps that object reachable while it is held.
                Me.insertarStringOperationCompleted = AddressOf Me.OninsertarStringOperationCompleted
            End If
            ' InvokeAsync returns at once. The callback is posted through the
            ' SynchronizationContext that was current when this Sub ran. When the call starts on a
            ' Windows Forms UI thread, the Completed event therefore runs on that thread.
            Me.InvokeAsync("insertarString", New Object() {container, file, Data}, Me.insertarStringOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Takes a single Object because SendOrPostCallback carries exactly one argument. The cast
        ''' below depends on InvokeAsync handing this callback an InvokeCompletedEventArgs.
        ''' </summary>
        Private Sub OninsertarStringOperationCompleted(ByVal arg As Object)
            ' insertarStringCompletedEvent is the hidden field that VB creates behind the event.
            ' If no handler is attached when the call finishes, the result is dropped, and so is
            ' any error.
            If (Not (Me.insertarStringCompletedEvent) Is Nothing) Then
                ' arg is the InvokeCompletedEventArgs that InvokeAsync builds. Its Results, Error,
                ' Cancelled flag and UserState are handed to the typed event arguments unchanged.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes Me as the sender, so one handler attached to several storage instances
                ' can tell which client finished. An exception thrown inside a handler is not
                ' caught here. It leaves RaiseEvent and propagates into the context that posted
                ' this callback.
                RaiseEvent insertarStringCompleted(Me, New insertarStringCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two arguments, container then fileName. insertarPOSString names the second argument file
        ''' instead.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/obtienePOSString", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtienePOSString(ByVal container As String, ByVal fileName As String) As String
            ' Invoke pairs array positions with the parameter list. Swapping container and
            ' fileName here would still compile and would send each value under the other one's
            ' element name.
            Dim results() As Object = Me.Invoke("obtienePOSString", New Object() {container, fileName})
            ' CType to String throws InvalidCastException if the reply value is not a String. That
            ' happens only after the full round trip, so the server has already acted on the
            ' request.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Two-argument form. It supplies Nothing for userState and leaves all the work to the
        ''' overload below.
        ''' </summary>
        Public Overloads Sub obtienePOSStringAsync(ByVal container As String, ByVal fileName As String)
            Me.obtienePOSStringAsync(container, fileName, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is not inspected here. It travels to InvokeAsync exactly as given and comes
        ''' back as UserState in obtienePOSStringCompleted.
        ''' </summary>
        Public Overloads Sub obtienePOSStringAsync(ByVal container As String, ByVal fileName As String, ByVal userState As Object)
            If (Me.obtienePOSStringOperationCompleted Is Nothing) Then
                Me.obtienePOSStringOperationCompleted = AddressOf Me.OnobtienePOSStringOperationCompleted
            End If
            ' A second call made before the first finishes starts another request. The two
            ' Completed events may arrive in either order, and userState is what matches each
            ' reply to its call.
            Me.InvokeAsync("obtienePOSString", New Object() {container, fileName}, Me.obtienePOSStringOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtienePOSStringOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtienePOSStringCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed arguments receive the whole Results array, not the String that the
                ' blocking form takes out of index 0.
                RaiseEvent obtienePOSStringCompleted(Me, New obtienePOSStringCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Three arguments: container, file, then Data.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertarPOSString", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertarPOSString(ByVal container As String, ByVal file As String, ByVal Data As String) As String
            ' Three values for three elements. The same three values sent to insertarString go out
            ' under a different action and wrapper name, so the server receives a different
            ' operation.
            Dim results() As Object = Me.Invoke("insertarPOSString", New Object() {container, file, Data})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Supplies Nothing as userState and otherwise forwards container, file and Data unchanged
        ''' to the four-argument overload.
        ''' </summary>
        Public Overloads Sub insertarPOSStringAsync(ByVal container As String, ByVal file As String, ByVal Data As String)
            Me.insertarPOSStringAsync(container, file, Data, Nothing)
        End Sub
        
        ''' <summary>
        ''' The argument array is built while this Sub runs. Changing the caller's variables
        ''' afterwards cannot change the request, since VB Strings are immutable and the array
        ''' already holds the values.
        ''' </summary>
        Public Overloads Sub insertarPOSStringAsync(ByVal container As String, ByVal file As String, ByVal Data As String, ByVal userState As Object)
            If (Me.insertarPOSStringOperationCompleted Is Nothing) Then
                Me.insertarPOSStringOperationCompleted = AddressOf Me.OninsertarPOSStringOperationCompleted
            End If
            ' Uses the insertarPOSString delegate field, not insertarString's. Completion is
            ' therefore reported through insertarPOSStringCompleted even though the arguments look
            ' the same.
            Me.InvokeAsync("insertarPOSString", New Object() {container, file, Data}, Me.insertarPOSStringOperationCompleted, userState)
        End Sub
        
        Private Sub OninsertarPOSStringOperationCompleted(ByVal arg As Object)
            If (Not (Me.insertarPOSStringCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Cancelled flag and Error are passed along as received. A handler that reads
                ' the reply without checking them first can act on a failed or cancelled call.
                RaiseEvent insertarPOSStringCompleted(Me, New insertarPOSStringCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same container, file and Data shape as insertarString.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertaPedido", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertaPedido(ByVal container As String, ByVal file As String, ByVal Data As String) As String
            ' Same container, file and Data shape as insertarString. Calling the wrong one of
            ' these methods sends identical elements under another wrapper, and the compiler
            ' cannot catch it because the signatures match.
            Dim results() As Object = Me.Invoke("insertaPedido", New Object() {container, file, Data})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState. Because of this, the three-argument and
        ''' four-argument forms report through the same insertaPedidoCompleted event.
        ''' </summary>
        Public Overloads Sub insertaPedidoAsync(ByVal container As String, ByVal file As String, ByVal Data As String)
            Me.insertaPedidoAsync(container, file, Data, Nothing)
        End Sub
        
        ''' <summary>
        ''' The delegate field is shared by every insertaPedidoAsync call on this instance.
        ''' Concurrent calls all complete through OninsertaPedidoOperationCompleted and differ only
        ''' in the userState they carry.
        ''' </summary>
        Public Overloads Sub insertaPedidoAsync(ByVal container As String, ByVal file As String, ByVal Data As String, ByVal userState As Object)
            If (Me.insertaPedidoOperationCompleted Is Nothing) Then
                Me.insertaPedidoOperationCompleted = AddressOf Me.OninsertaPedidoOperationCompleted
            End If
            ' The Sub returns as soon as InvokeAsync has queued the request. The caller gets no
            ' return value here, and the reply arrives only through the event.
            Me.InvokeAsync("insertaPedido", New Object() {container, file, Data}, Me.insertaPedidoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once for each finished background call, including one that failed. In that case
        ''' Error is set and the reply should not be read.
        ''' </summary>
        Private Sub OninsertaPedidoOperationCompleted(ByVal arg As Object)
            If (Not (Me.insertaPedidoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent insertaPedidoCompleted(Me, New insertaPedidoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same container, file and Data shape as insertarString.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertaVentaPendiente", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertaVentaPendiente(ByVal container As String, ByVal file As String, ByVal Data As String) As String
            ' Data is sent as the text of a child element. The serializer escapes XML special
            ' characters in it, so a caller that escapes them first gets them escaped twice.
            Dim results() As Object = Me.Invoke("insertaVentaPendiente", New Object() {container, file, Data})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Supplies Nothing for userState and forwards the three strings in the same order the
        ''' blocking form uses.
        ''' </summary>
        Public Overloads Sub insertaVentaPendienteAsync(ByVal container As String, ByVal file As String, ByVal Data As String)
            Me.insertaVentaPendienteAsync(container, file, Data, Nothing)
        End Sub
        
        ''' <summary>
        ''' The argument list matches the blocking form plus userState. That last value is given to
        ''' InvokeAsync on its own and never becomes an element of the message.
        ''' </summary>
        Public Overloads Sub insertaVentaPendienteAsync(ByVal container As String, ByVal file As String, ByVal Data As String, ByVal userState As Object)
            If (Me.insertaVentaPendienteOperationCompleted Is Nothing) Then
                Me.insertaVentaPendienteOperationCompleted = AddressOf Me.OninsertaVentaPendienteOperationCompleted
            End If
            ' Same container, file and Data order as the blocking insertaVentaPendiente. The two
            ' lists must stay identical, or the two forms send different messages for the same
            ' arguments.
            Me.InvokeAsync("insertaVentaPendiente", New Object() {container, file, Data}, Me.insertaVentaPendienteOperationCompleted, userState)
        End Sub
        
        Private Sub OninsertaVentaPendienteOperationCompleted(ByVal arg As Object)
            If (Not (Me.insertaVentaPendienteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Hands the result to handlers of insertaVentaPendienteCompleted only. Nothing is
                ' stored on the instance, so the reply exists only inside those handlers.
                RaiseEvent insertaVentaPendienteCompleted(Me, New insertaVentaPendienteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same container, file and Data shape as insertarString.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertaCobranza", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertaCobranza(ByVal container As String, ByVal file As String, ByVal Data As String) As String
            ' A SOAP fault from the server is raised as SoapException inside Invoke, before the
            ' return line runs. No partial String is returned from a failed call.
            Dim results() As Object = Me.Invoke("insertaCobranza", New Object() {container, file, Data})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState. A caller that needs to tell apart several pending
        ''' insertaCobranza calls must use the four-argument form instead.
        ''' </summary>
        Public Overloads Sub insertaCobranzaAsync(ByVal container As String, ByVal file As String, ByVal Data As String)
            Me.insertaCobranzaAsync(container, file, Data, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds the callback once and then starts the request. This Sub itself never blocks on the
        ''' network.
        ''' </summary>
        Public Overloads Sub insertaCobranzaAsync(ByVal container As String, ByVal file As String, ByVal Data As String, ByVal userState As Object)
            If (Me.insertaCobranzaOperationCompleted Is Nothing) Then
                Me.insertaCobranzaOperationCompleted = AddressOf Me.OninsertaCobranzaOperationCompleted
            End If
            ' The array is built anew for each call. Two calls pending at once do not share an
            ' argument array, even though they share the callback.
            Me.InvokeAsync("insertaCobranza", New Object() {container, file, Data}, Me.insertaCobranzaOperationCompleted, userState)
        End Sub
        
        Private Sub OninsertaCobranzaOperationCompleted(ByVal arg As Object)
            If (Not (Me.insertaCobranzaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Builds fresh insertaCobranzaCompletedEventArgs for each completion. A handler
                ' keeping a reference to them does not see them change when a later call finishes.
                RaiseEvent insertaCobranzaCompleted(Me, New insertaCobranzaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Usuario and Password are capitalised here but lowercase in actualizaUsuario. The element
        ''' names follow each spelling, so the two lists cannot be unified.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/verificaUsuario", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function verificaUsuario(ByVal rfc As String, ByVal Usuario As String, ByVal Password As String) As String
            ' The order is rfc, Usuario, Password. All three are Strings, so passing the user
            ' value in the rfc slot compiles and is sent under the wrong element name.
            Dim results() As Object = Me.Invoke("verificaUsuario", New Object() {rfc, Usuario, Password})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Supplies Nothing as userState and forwards rfc, Usuario and Password as given.
        ''' </summary>
        Public Overloads Sub verificaUsuarioAsync(ByVal rfc As String, ByVal Usuario As String, ByVal Password As String)
            Me.verificaUsuarioAsync(rfc, Usuario, Password, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same three values plus userState. The capitalised parameter names must match the
        ''' blocking form, because InvokeAsync finds the message layout through the blocking
        ''' method's name.
        ''' </summary>
        Public Overloads Sub verificaUsuarioAsync(ByVal rfc As String, ByVal Usuario As String, ByVal Password As String, ByVal userState As Object)
            If (Me.verificaUsuarioOperationCompleted Is Nothing) Then
                Me.verificaUsuarioOperationCompleted = AddressOf Me.OnverificaUsuarioOperationCompleted
            End If
            ' The operation name string must stay verificaUsuario. It selects the blocking method
            ' whose parameter names and attribute define the message sent here.
            Me.InvokeAsync("verificaUsuario", New Object() {rfc, Usuario, Password}, Me.verificaUsuarioOperationCompleted, userState)
        End Sub
        
        Private Sub OnverificaUsuarioOperationCompleted(ByVal arg As Object)
            If (Not (Me.verificaUsuarioCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Results array passed on holds the reply at index 0, the same position the
                ' blocking form reads.
                RaiseEvent verificaUsuarioCompleted(Me, New verificaUsuarioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Seven arguments. fechaAlta is a String, so its date format is whatever the caller
        ''' supplies and is sent as given. permisos is sent last.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/actualizaUsuario", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function actualizaUsuario(ByVal rfc As String, ByVal usuario As String, ByVal nombre As String, ByVal password As String, ByVal fechaAlta As String, ByVal correo As String, ByVal permisos As String) As String
            ' Seven values, with correo sixth, after fechaAlta and before permisos. With a list
            ' this long, named arguments at the call site, such as permisos:=value, keep values
            ' from shifting into the wrong slot.
            Dim results() As Object = Me.Invoke("actualizaUsuario", New Object() {rfc, usuario, nombre, password, fechaAlta, correo, permisos})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Supplies Nothing for userState after the seven values, which makes eight arguments
        ''' passed to the overload below.
        ''' </summary>
        Public Overloads Sub actualizaUsuarioAsync(ByVal rfc As String, ByVal usuario As String, ByVal nombre As String, ByVal password As String, ByVal fechaAlta As String, ByVal correo As String, ByVal permisos As String)
            Me.actualizaUsuarioAsync(rfc, usuario, nombre, password, fechaAlta, correo, permisos, Nothing)
        End Sub
        
        ''' <summary>
        ''' Eight parameters with userState last. The array below leaves userState out, because it
        ''' goes to InvokeAsync separately and is never sent.
        ''' </summary>
        Public Overloads Sub actualizaUsuarioAsync(ByVal rfc As String, ByVal usuario As String, ByVal nombre As String, ByVal password As String, ByVal fechaAlta As String, ByVal correo As String, ByVal permisos As String, ByVal userState As Object)
            If (Me.actualizaUsuarioOperationCompleted Is Nothing) Then
                Me.actualizaUsuarioOperationCompleted = AddressOf Me.OnactualizaUsuarioOperationCompleted
            End If
            ' Same seven-value order as the blocking actualizaUsuario. Moving fechaAlta here alone
            ' would send a different message from the async form than from the blocking form.
            Me.InvokeAsync("actualizaUsuario", New Object() {rfc, usuario, nombre, password, fechaAlta, correo, permisos}, Me.actualizaUsuarioOperationCompleted, userState)
        End Sub
        
        Private Sub OnactualizaUsuarioOperationCompleted(ByVal arg As Object)
            If (Not (Me.actualizaUsuarioCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only for actualizaUsuario calls started on this instance. Calls started
                ' on another storage object raise that object's event instead.
                RaiseEvent actualizaUsuarioCompleted(Me, New actualizaUsuarioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two arguments, rfc then usuario.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/eliminaUsuario", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function eliminaUsuario(ByVal rfc As String, ByVal usuario As String) As String
            ' Two values, rfc then usuario. Unlike actualizaUsuario, no other user fields are
            ' sent, so the server has only these two to go on.
            Dim results() As Object = Me.Invoke("eliminaUsuario", New Object() {rfc, usuario})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards rfc and usuario with Nothing as userState.
        ''' </summary>
        Public Overloads Sub eliminaUsuarioAsync(ByVal rfc As String, ByVal usuario As String)
            Me.eliminaUsuarioAsync(rfc, usuario, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds OneliminaUsuarioOperationCompleted on first use. Later calls reuse it, whatever
        ''' arguments they carry.
        ''' </summary>
        Public Overloads Sub eliminaUsuarioAsync(ByVal rfc As String, ByVal usuario As String, ByVal userState As Object)
            If (Me.eliminaUsuarioOperationCompleted Is Nothing) Then
                Me.eliminaUsuarioOperationCompleted = AddressOf Me.OneliminaUsuarioOperationCompleted
            End If
            ' Returns at once. Until eliminaUsuarioCompleted is raised, the caller cannot know
            ' whether the server acted.
            Me.InvokeAsync("eliminaUsuario", New Object() {rfc, usuario}, Me.eliminaUsuarioOperationCompleted, userState)
        End Sub
        
        Private Sub OneliminaUsuarioOperationCompleted(ByVal arg As Object)
            If (Not (Me.eliminaUsuarioCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A failed call still reaches handlers, with Error set. The event is the only
                ' place where a failure of this background call becomes visible.
                RaiseEvent eliminaUsuarioCompleted(Me, New eliminaUsuarioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' No rfc here, unlike creaUsuarioCFDICydaRo. Only correo and password are sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/creaUsuarioCFDI", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function creaUsuarioCFDI(ByVal correo As String, ByVal password As String) As String
            ' Only two elements, correo then password. The message has no element for an rfc
            ' value, so one cannot be passed through this call.
            Dim results() As Object = Me.Invoke("creaUsuarioCFDI", New Object() {correo, password})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards both values with Nothing as userState.
        ''' </summary>
        Public Overloads Sub creaUsuarioCFDIAsync(ByVal correo As String, ByVal password As String)
            Me.creaUsuarioCFDIAsync(correo, password, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same two parameters plus userState. Keeping the order correo then password here and in
        ''' the array below keeps the async message equal to the blocking one.
        ''' </summary>
        Public Overloads Sub creaUsuarioCFDIAsync(ByVal correo As String, ByVal password As String, ByVal userState As Object)
            If (Me.creaUsuarioCFDIOperationCompleted Is Nothing) Then
                Me.creaUsuarioCFDIOperationCompleted = AddressOf Me.OncreaUsuarioCFDIOperationCompleted
            End If
            ' If several creaUsuarioCFDIAsync calls are pending at once, each finishes
            ' independently and raises creaUsuarioCFDICompleted once.
            Me.InvokeAsync("creaUsuarioCFDI", New Object() {correo, password}, Me.creaUsuarioCFDIOperationCompleted, userState)
        End Sub
        
        Private Sub OncreaUsuarioCFDIOperationCompleted(ByVal arg As Object)
            If (Not (Me.creaUsuarioCFDICompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The sender passed is this client, not the thread or context that ran the
                ' callback.
                RaiseEvent creaUsuarioCFDICompleted(Me, New creaUsuarioCFDICompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Three arguments: rfc, correo and password, in that order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/creaUsuarioCFDICydaRo", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function creaUsuarioCFDICydaRo(ByVal rfc As String, ByVal correo As String, ByVal password As String) As String
            ' correo is second here, while in creaUsuarioCFDI it is first. A call moved from one
            ' method to the other must shift its arguments by one place.
            Dim results() As Object = Me.Invoke("creaUsuarioCFDICydaRo", New Object() {rfc, correo, password})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards rfc, correo and password with Nothing as userState.
        ''' </summary>
        Public Overloads Sub creaUsuarioCFDICydaRoAsync(ByVal rfc As String, ByVal correo As String, ByVal password As String)
            Me.creaUsuarioCFDICydaRoAsync(rfc, correo, password, Nothing)
        End Sub
        
        ''' <summary>
        ''' The three values keep the blocking form's order, and userState stays outside the
        ''' message.
        ''' </summary>
        Public Overloads Sub creaUsuarioCFDICydaRoAsync(ByVal rfc As String, ByVal correo As String, ByVal password As String, ByVal userState As Object)
            If (Me.creaUsuarioCFDICydaRoOperationCompleted Is Nothing) Then
                Me.creaUsuarioCFDICydaRoOperationCompleted = AddressOf Me.OncreaUsuarioCFDICydaRoOperationCompleted
            End If
            ' Operation name and array must both match creaUsuarioCFDICydaRo. Using
            ' creaUsuarioCFDI's name with three values would not line up with that method's two
            ' parameters.
            Me.InvokeAsync("creaUsuarioCFDICydaRo", New Object() {rfc, correo, password}, Me.creaUsuarioCFDICydaRoOperationCompleted, userState)
        End Sub
        
        Private Sub OncreaUsuarioCFDICydaRoOperationCompleted(ByVal arg As Object)
            If (Not (Me.creaUsuarioCFDICydaRoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers attached to creaUsuarioCFDICompleted do not hear about this call. Each
                ' operation has its own event.
                RaiseEvent creaUsuarioCFDICydaRoCompleted(Me, New creaUsuarioCFDICydaRoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same container and fileName shape as obtienePOSString, but sent as a different
        ''' operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/obtieneString", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneString(ByVal container As String, ByVal fileName As String) As String
            ' Two values, container then fileName, the same as obtienePOSString. Only the
            ' operation name differs, so the choice between the two is made by which method the
            ' caller invokes.
            Dim results() As Object = Me.Invoke("obtieneString", New Object() {container, fileName})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards container and fileName with Nothing for userState.
        ''' </summary>
        Public Overloads Sub obtieneStringAsync(ByVal container As String, ByVal fileName As String)
            Me.obtieneStringAsync(container, fileName, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds the callback lazily and then starts the request with the caller's two values.
        ''' </summary>
        Public Overloads Sub obtieneStringAsync(ByVal container As String, ByVal fileName As String, ByVal userState As Object)
            If (Me.obtieneStringOperationCompleted Is Nothing) Then
                Me.obtieneStringOperationCompleted = AddressOf Me.OnobtieneStringOperationCompleted
            End If
            ' This call and an obtienePOSStringAsync call can be pending together. They use
            ' separate callback fields and separate events.
            Me.InvokeAsync("obtieneString", New Object() {container, fileName}, Me.obtieneStringOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtieneStringOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtieneStringCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results reach the handler unchanged. This client does not read, trim or check
                ' the String before it is delivered.
                RaiseEvent obtieneStringCompleted(Me, New obtieneStringCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Four arguments. xmlMensaje is sent as escaped text inside its element, not as nested
        ''' XML.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertaMensajes", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertaMensajes(ByVal rfc As String, ByVal emisor As String, ByVal receptor As String, ByVal xmlMensaje As String) As String
            ' Four Strings in the order rfc, emisor, receptor, xmlMensaje. emisor and receptor sit
            ' next to each other, and swapping them is silent at compile time.
            Dim results() As Object = Me.Invoke("insertaMensajes", New Object() {rfc, emisor, receptor, xmlMensaje})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards all four values with Nothing as userState.
        ''' </summary>
        Public Overloads Sub insertaMensajesAsync(ByVal rfc As String, ByVal emisor As String, ByVal receptor As String, ByVal xmlMensaje As String)
            Me.insertaMensajesAsync(rfc, emisor, receptor, xmlMensaje, Nothing)
        End Sub
        
        ''' <summary>
        ''' The four values plus userState. Only the first four become elements of the message.
        ''' </summary>
        Public Overloads Sub insertaMensajesAsync(ByVal rfc As String, ByVal emisor As String, ByVal receptor As String, ByVal xmlMensaje As String, ByVal userState As Object)
            If (Me.insertaMensajesOperationCompleted Is Nothing) Then
                Me.insertaMensajesOperationCompleted = AddressOf Me.OninsertaMensajesOperationCompleted
            End If
            ' Same order as the blocking form. If xmlMensaje is moved in one array but not the
            ' other, the two forms send different messages.
            Me.InvokeAsync("insertaMensajes", New Object() {rfc, emisor, receptor, xmlMensaje}, Me.insertaMensajesOperationCompleted, userState)
        End Sub
        
        Private Sub OninsertaMensajesOperationCompleted(ByVal arg As Object)
            If (Not (Me.insertaMensajesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised once for each finished insertaMensajesAsync call that still had a handler
                ' attached when it completed.
                RaiseEvent insertaMensajesCompleted(Me, New insertaMensajesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' rfc and receptor, in that order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/obtieneMensajes", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneMensajes(ByVal rfc As String, ByVal receptor As String) As String
            ' Takes receptor but no emisor, although insertaMensajes sends both. The server
            ' selects what to return from these two values alone.
            Dim results() As Object = Me.Invoke("obtieneMensajes", New Object() {rfc, receptor})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards rfc and receptor with Nothing as userState.
        ''' </summary>
        Public Overloads Sub obtieneMensajesAsync(ByVal rfc As String, ByVal receptor As String)
            Me.obtieneMensajesAsync(rfc, receptor, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds the callback on first use. No argument is checked here before the request starts.
        ''' </summary>
        Public Overloads Sub obtieneMensajesAsync(ByVal rfc As String, ByVal receptor As String, ByVal userState As Object)
            If (Me.obtieneMensajesOperationCompleted Is Nothing) Then
                Me.obtieneMensajesOperationCompleted = AddressOf Me.OnobtieneMensajesOperationCompleted
            End If
            ' Two values in the same order as the blocking form. The background call gets no
            ' validation the blocking call lacks.
            Me.InvokeAsync("obtieneMensajes", New Object() {rfc, receptor}, Me.obtieneMensajesOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtieneMensajesOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtieneMensajesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The reply, which is a single String, reaches the handler inside the Results
                ' array at index 0.
                RaiseEvent obtieneMensajesCompleted(Me, New obtieneMensajesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' rfc, then guidMensaje.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/obtieneMensaje", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneMensaje(ByVal rfc As String, ByVal guidMensaje As String) As String
            ' guidMensaje is a String, not a Guid, so its text format is whatever the caller
            ' passes. Nothing here parses or checks it.
            Dim results() As Object = Me.Invoke("obtieneMensaje", New Object() {rfc, guidMensaje})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards rfc and guidMensaje with Nothing as userState.
        ''' </summary>
        Public Overloads Sub obtieneMensajeAsync(ByVal rfc As String, ByVal guidMensaje As String)
            Me.obtieneMensajeAsync(rfc, guidMensaje, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same two values as the blocking form, plus userState for matching the reply.
        ''' </summary>
        Public Overloads Sub obtieneMensajeAsync(ByVal rfc As String, ByVal guidMensaje As String, ByVal userState As Object)
            If (Me.obtieneMensajeOperationCompleted Is Nothing) Then
                Me.obtieneMensajeOperationCompleted = AddressOf Me.OnobtieneMensajeOperationCompleted
            End If
            ' The message holds rfc and guidMensaje elements only. userState stays on the client
            ' side.
            Me.InvokeAsync("obtieneMensaje", New Object() {rfc, guidMensaje}, Me.obtieneMensajeOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtieneMensajeOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtieneMensajeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler receives the reply for this one guidMensaje request. Separate calls
                ' raise separate events.
                RaiseEvent obtieneMensajeCompleted(Me, New obtieneMensajeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same two arguments as obtieneMensaje.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/entendidoMensaje", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function entendidoMensaje(ByVal rfc As String, ByVal guidMensaje As String) As String
            ' Identical arguments to obtieneMensaje. The two calls differ only in the operation
            ' name and action sent.
            Dim results() As Object = Me.Invoke("entendidoMensaje", New Object() {rfc, guidMensaje})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards rfc and guidMensaje with Nothing as userState.
        ''' </summary>
        Public Overloads Sub entendidoMensajeAsync(ByVal rfc As String, ByVal guidMensaje As String)
            Me.entendidoMensajeAsync(rfc, guidMensaje, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds OnentendidoMensajeOperationCompleted once per instance and then starts the call.
        ''' </summary>
        Public Overloads Sub entendidoMensajeAsync(ByVal rfc As String, ByVal guidMensaje As String, ByVal userState As Object)
            If (Me.entendidoMensajeOperationCompleted Is Nothing) Then
                Me.entendidoMensajeOperationCompleted = AddressOf Me.OnentendidoMensajeOperationCompleted
            End If
            ' Passing obtieneMensaje's name here instead would send that operation while still
            ' reporting through this method's callback.
            Me.InvokeAsync("entendidoMensaje", New Object() {rfc, guidMensaje}, Me.entendidoMensajeOperationCompleted, userState)
        End Sub
        
        Private Sub OnentendidoMensajeOperationCompleted(ByVal arg As Object)
            If (Not (Me.entendidoMensajeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Any error from the server arrives in Error. The event is raised either way while
                ' a handler is attached.
                RaiseEvent entendidoMensajeCompleted(Me, New entendidoMensajeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The fourteen arguments go on the wire in this order. fechaTimbrado is the only
        ''' non-string one and is sent as xs:dateTime, with its offset taken from the Date's Kind:
        ''' Utc writes Z, Local writes the machine's offset, and Unspecified writes none. xmlTimbre
        ''' and Addenda are sent as escaped text, not as nested XML. RFC and Estado are capitalised
        ''' on the wire, while serie and folio are not.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertaFacturaStorage", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertaFacturaStorage(ByVal RFC As String, ByVal xmlTimbre As String, ByVal datosAdicionales As String, ByVal Addenda As String, ByVal sUUID As String, ByVal correo As String, ByVal fechaTimbrado As Date, ByVal serie As String, ByVal folio As String, ByVal PAC As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Estado As String, ByVal nombreEmisor As String) As String
            ' The fourteen values must keep this order. fechaTimbrado sits seventh, between correo
            ' and serie.
            Dim results() As Object = Me.Invoke("insertaFacturaStorage", New Object() {RFC, xmlTimbre, datosAdicionales, Addenda, sUUID, correo, fechaTimbrado, serie, folio, PAC, rfcReceptor, nombreReceptor, Estado, nombreEmisor})
            ' Fourteen inputs produce one String. No field of the record comes back separately.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards the fourteen values and adds Nothing as userState, making fifteen arguments to
        ''' the overload below.
        ''' </summary>
        Public Overloads Sub insertaFacturaStorageAsync(ByVal RFC As String, ByVal xmlTimbre As String, ByVal datosAdicionales As String, ByVal Addenda As String, ByVal sUUID As String, ByVal correo As String, ByVal fechaTimbrado As Date, ByVal serie As String, ByVal folio As String, ByVal PAC As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Estado As String, ByVal nombreEmisor As String)
            ' The forwarded order must match the fifteen-parameter overload. fechaTimbrado stays
            ' seventh, the only Date in the list.
            Me.insertaFacturaStorageAsync(RFC, xmlTimbre, datosAdicionales, Addenda, sUUID, correo, fechaTimbrado, serie, folio, PAC, rfcReceptor, nombreReceptor, Estado, nombreEmisor, Nothing)
        End Sub
        
        ''' <summary>
        ''' fechaTimbrado is a Date, a value type, so it cannot be left out. An unset variable
        ''' passes the Date default value, and that value is sent.
        ''' </summary>
        Public Overloads Sub insertaFacturaStorageAsync(ByVal RFC As String, ByVal xmlTimbre As String, ByVal datosAdicionales As String, ByVal Addenda As String, ByVal sUUID As String, ByVal correo As String, ByVal fechaTimbrado As Date, ByVal serie As String, ByVal folio As String, ByVal PAC As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Estado As String, ByVal nombreEmisor As String, ByVal userState As Object)
            If (Me.insertaFacturaStorageOperationCompleted Is Nothing) Then
                ' The delegate is bound once and reused by every later insertaFacturaStorageAsync
                ' call on this instance.
                Me.insertaFacturaStorageOperationCompleted = AddressOf Me.OninsertaFacturaStorageOperationCompleted
            End If
            ' Same fourteen-value order as the blocking call.
            Me.InvokeAsync("insertaFacturaStorage", New Object() {RFC, xmlTimbre, datosAdicionales, Addenda, sUUID, correo, fechaTimbrado, serie, folio, PAC, rfcReceptor, nombreReceptor, Estado, nombreEmisor}, Me.insertaFacturaStorageOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs on the captured context once the reply or an error is in. The cast below takes the
        ''' InvokeCompletedEventArgs that InvokeAsync produced.
        ''' </summary>
        Private Sub OninsertaFacturaStorageOperationCompleted(ByVal arg As Object)
            If (Not (Me.insertaFacturaStorageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The fourteen inputs are not included in the event arguments. A handler that
                ' needs them must keep them itself, for example in userState.
                RaiseEvent insertaFacturaStorageCompleted(Me, New insertaFacturaStorageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' RFC is uppercase here and sUUID keeps its prefix. cancelaCFDI uses rfc and uuid instead,
        ''' and each spelling is the element name sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertaCancelacionStorage", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertaCancelacionStorage(ByVal RFC As String, ByVal sUUID As String) As String
            ' Two values, RFC then sUUID. The upper-case parameter name is also the element name
            ' sent, so it cannot be lowered to match cancelaCFDI.
            Dim results() As Object = Me.Invoke("insertaCancelacionStorage", New Object() {RFC, sUUID})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards RFC and sUUID with Nothing as userState.
        ''' </summary>
        Public Overloads Sub insertaCancelacionStorageAsync(ByVal RFC As String, ByVal sUUID As String)
            Me.insertaCancelacionStorageAsync(RFC, sUUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same two values plus userState. The spelling of each parameter must match the blocking
        ''' method, which defines the elements sent.
        ''' </summary>
        Public Overloads Sub insertaCancelacionStorageAsync(ByVal RFC As String, ByVal sUUID As String, ByVal userState As Object)
            If (Me.insertaCancelacionStorageOperationCompleted Is Nothing) Then
                Me.insertaCancelacionStorageOperationCompleted = AddressOf Me.OninsertaCancelacionStorageOperationCompleted
            End If
            ' Sends the same two elements as the blocking insertaCancelacionStorage and reports
            ' through its own callback field.
            Me.InvokeAsync("insertaCancelacionStorage", New Object() {RFC, sUUID}, Me.insertaCancelacionStorageOperationCompleted, userState)
        End Sub
        
        Private Sub OninsertaCancelacionStorageOperationCompleted(ByVal arg As Object)
            If (Not (Me.insertaCancelacionStorageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler sees the reply for this call only, with any Error and the Cancelled
                ' flag set by the library.
                RaiseEvent insertaCancelacionStorageCompleted(Me, New insertaCancelacionStorageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A single argument, sUUID.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/getRFCByID", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getRFCByID(ByVal sUUID As String) As String
            ' A one-element array. When sUUID is Nothing, New Object() {sUUID} still has one
            ' element, and that element holds Nothing.
            Dim results() As Object = Me.Invoke("getRFCByID", New Object() {sUUID})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards sUUID with Nothing as userState.
        ''' </summary>
        Public Overloads Sub getRFCByIDAsync(ByVal sUUID As String)
            Me.getRFCByIDAsync(sUUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds the callback lazily and then sends the single value.
        ''' </summary>
        Public Overloads Sub getRFCByIDAsync(ByVal sUUID As String, ByVal userState As Object)
            If (Me.getRFCByIDOperationCompleted Is Nothing) Then
                Me.getRFCByIDOperationCompleted = AddressOf Me.OngetRFCByIDOperationCompleted
            End If
            ' Same one-element array as the blocking form. Invoke and InvokeAsync both pair it
            ' with the single sUUID parameter.
            Me.InvokeAsync("getRFCByID", New Object() {sUUID}, Me.getRFCByIDOperationCompleted, userState)
        End Sub
        
        Private Sub OngetRFCByIDOperationCompleted(ByVal arg As Object)
            If (Not (Me.getRFCByIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the reply, or the failure, to getRFCByIDCompleted handlers only.
                RaiseEvent getRFCByIDCompleted(Me, New getRFCByIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A single argument, sUUID.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/enviaCorreo", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function enviaCorreo(ByVal sUUID As String) As String
            ' Same one-element shape as getRFCByID. Only the operation name differs, so a call
            ' sent to the wrong one still produces a valid message.
            Dim results() As Object = Me.Invoke("enviaCorreo", New Object() {sUUID})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards sUUID with Nothing as userState.
        ''' </summary>
        Public Overloads Sub enviaCorreoAsync(ByVal sUUID As String)
            Me.enviaCorreoAsync(sUUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds the completion callback on first use, then queues the request.
        ''' </summary>
        Public Overloads Sub enviaCorreoAsync(ByVal sUUID As String, ByVal userState As Object)
            If (Me.enviaCorreoOperationCompleted Is Nothing) Then
                Me.enviaCorreoOperationCompleted = AddressOf Me.OnenviaCorreoOperationCompleted
            End If
            ' The reply reaches the caller only through enviaCorreoCompleted. This Sub returns
            ' before the server has answered.
            Me.InvokeAsync("enviaCorreo", New Object() {sUUID}, Me.enviaCorreoOperationCompleted, userState)
        End Sub
        
        Private Sub OnenviaCorreoOperationCompleted(ByVal arg As Object)
            If (Not (Me.enviaCorreoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised on the context captured at call time, with this client as the sender.
                RaiseEvent enviaCorreoCompleted(Me, New enviaCorreoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Five arguments. The message body travels in the parameter s, and its name is the element
        ''' name sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/enviaMensajeCorreo", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function enviaMensajeCorreo(ByVal nombreEmisor As String, ByVal correo As String, ByVal receptorNombre As String, ByVal asunto As String, ByVal s As String) As String
            ' Five values: nombreEmisor, correo, receptorNombre, asunto, s. correo is second here,
            ' whereas in insertaFacturaStorage it is sixth.
            Dim results() As Object = Me.Invoke("enviaMensajeCorreo", New Object() {nombreEmisor, correo, receptorNombre, asunto, s})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards all five values with Nothing as userState.
        ''' </summary>
        Public Overloads Sub enviaMensajeCorreoAsync(ByVal nombreEmisor As String, ByVal correo As String, ByVal receptorNombre As String, ByVal asunto As String, ByVal s As String)
            Me.enviaMensajeCorreoAsync(nombreEmisor, correo, receptorNombre, asunto, s, Nothing)
        End Sub
        
        ''' <summary>
        ''' The five message values plus userState. The body parameter s keeps its one-letter name,
        ''' because that name is what the server receives.
        ''' </summary>
        Public Overloads Sub enviaMensajeCorreoAsync(ByVal nombreEmisor As String, ByVal correo As String, ByVal receptorNombre As String, ByVal asunto As String, ByVal s As String, ByVal userState As Object)
            If (Me.enviaMensajeCorreoOperationCompleted Is Nothing) Then
                Me.enviaMensajeCorreoOperationCompleted = AddressOf Me.OnenviaMensajeCorreoOperationCompleted
            End If
            ' Same five-value order as the blocking form. Swapping asunto and s would compile and
            ' send each under the other element name.
            Me.InvokeAsync("enviaMensajeCorreo", New Object() {nombreEmisor, correo, receptorNombre, asunto, s}, Me.enviaMensajeCorreoOperationCompleted, userState)
        End Sub
        
        Private Sub OnenviaMensajeCorreoOperationCompleted(ByVal arg As Object)
            If (Not (Me.enviaMensajeCorreoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The reply arrives as the single String at index 0 of Results.
                RaiseEvent enviaMensajeCorreoCompleted(Me, New enviaMensajeCorreoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' descuento is an Integer and goes out as xs:int, so it must fit in 32 bits. A value type
        ''' is always sent and is never omitted. SQLString is sent as escaped text.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertaDispositivo", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertaDispositivo(ByVal rfc As String, ByVal concentrador As String, ByVal Nombre As String, ByVal Tipo As String, ByVal Almacen As String, ByVal descuento As Integer, ByVal SQLString As String) As String
            ' descuento is boxed as an Integer in the Object array, and Invoke writes it as
            ' xs:int. For example, 15 becomes the element text 15. A value such as 3000000000
            ' cannot even reach this method as an Integer.
            Dim results() As Object = Me.Invoke("insertaDispositivo", New Object() {rfc, concentrador, Nombre, Tipo, Almacen, descuento, SQLString})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards the seven values with Nothing as userState. descuento stays sixth.
        ''' </summary>
        Public Overloads Sub insertaDispositivoAsync(ByVal rfc As String, ByVal concentrador As String, ByVal Nombre As String, ByVal Tipo As String, ByVal Almacen As String, ByVal descuento As Integer, ByVal SQLString As String)
            Me.insertaDispositivoAsync(rfc, concentrador, Nombre, Tipo, Almacen, descuento, SQLString, Nothing)
        End Sub
        
        ''' <summary>
        ''' Eight parameters. descuento is the only one that is not a String, so it is also the only
        ''' one the compiler can check for type.
        ''' </summary>
        Public Overloads Sub insertaDispositivoAsync(ByVal rfc As String, ByVal concentrador As String, ByVal Nombre As String, ByVal Tipo As String, ByVal Almacen As String, ByVal descuento As Integer, ByVal SQLString As String, ByVal userState As Object)
            If (Me.insertaDispositivoOperationCompleted Is Nothing) Then
                Me.insertaDispositivoOperationCompleted = AddressOf Me.OninsertaDispositivoOperationCompleted
            End If
            ' Same seven-value order as the blocking form. descuento, sixth, is boxed here in the
            ' same way.
            Me.InvokeAsync("insertaDispositivo", New Object() {rfc, concentrador, Nombre, Tipo, Almacen, descuento, SQLString}, Me.insertaDispositivoOperationCompleted, userState)
        End Sub
        
        Private Sub OninsertaDispositivoOperationCompleted(ByVal arg As Object)
            If (Not (Me.insertaDispositivoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers get the reply String together with Error and Cancelled. The device
                ' values are not echoed back.
                RaiseEvent insertaDispositivoCompleted(Me, New insertaDispositivoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' rfc, then guidDispositivo.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/obtenerDispositivo", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtenerDispositivo(ByVal rfc As String, ByVal guidDispositivo As String) As String
            ' Two values, rfc then guidDispositivo. The second is a String, so no format check
            ' happens before sending.
            Dim results() As Object = Me.Invoke("obtenerDispositivo", New Object() {rfc, guidDispositivo})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards rfc and guidDispositivo with Nothing as userState.
        ''' </summary>
        Public Overloads Sub obtenerDispositivoAsync(ByVal rfc As String, ByVal guidDispositivo As String)
            Me.obtenerDispositivoAsync(rfc, guidDispositivo, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds the callback on first use and then sends the two values.
        ''' </summary>
        Public Overloads Sub obtenerDispositivoAsync(ByVal rfc As String, ByVal guidDispositivo As String, ByVal userState As Object)
            If (Me.obtenerDispositivoOperationCompleted Is Nothing) Then
                Me.obtenerDispositivoOperationCompleted = AddressOf Me.OnobtenerDispositivoOperationCompleted
            End If
            ' Both values go out in the same order as in the blocking call.
            Me.InvokeAsync("obtenerDispositivo", New Object() {rfc, guidDispositivo}, Me.obtenerDispositivoOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtenerDispositivoOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtenerDispositivoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised once per completed background call that still had a handler attached at
                ' completion.
                RaiseEvent obtenerDispositivoCompleted(Me, New obtenerDispositivoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as insertaDispositivo, except that the second argument is guid instead of
        ''' concentrador and Descuento is capitalised. The wire names follow these spellings.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertMobileDevice", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertMobileDevice(ByVal rfc As String, ByVal guid As String, ByVal Nombre As String, ByVal Tipo As String, ByVal Almacen As String, ByVal Descuento As Integer, ByVal SQLString As String) As String
            ' Descuento is an Integer and is sent as xs:int, as in insertaDispositivo. Apart from
            ' guid and the capital D, the seven positions match that method, so the two calls are
            ' easy to confuse.
            Dim results() As Object = Me.Invoke("insertMobileDevice", New Object() {rfc, guid, Nombre, Tipo, Almacen, Descuento, SQLString})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards the seven values with Nothing as userState.
        ''' </summary>
        Public Overloads Sub insertMobileDeviceAsync(ByVal rfc As String, ByVal guid As String, ByVal Nombre As String, ByVal Tipo As String, ByVal Almacen As String, ByVal Descuento As Integer, ByVal SQLString As String)
            Me.insertMobileDeviceAsync(rfc, guid, Nombre, Tipo, Almacen, Descuento, SQLString, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same seven values plus userState. Descuento keeps its capital here too, matching the
        ''' blocking method that defines the message.
        ''' </summary>
        Public Overloads Sub insertMobileDeviceAsync(ByVal rfc As String, ByVal guid As String, ByVal Nombre As String, ByVal Tipo As String, ByVal Almacen As String, ByVal Descuento As Integer, ByVal SQLString As String, ByVal userState As Object)
            If (Me.insertMobileDeviceOperationCompleted Is Nothing) Then
                Me.insertMobileDeviceOperationCompleted = AddressOf Me.OninsertMobileDeviceOperationCompleted
            End If
            ' Array order matches the blocking insertMobileDevice. guid is second, where
            ' insertaDispositivo has concentrador.
            Me.InvokeAsync("insertMobileDevice", New Object() {rfc, guid, Nombre, Tipo, Almacen, Descuento, SQLString}, Me.insertMobileDeviceOperationCompleted, userState)
        End Sub
        
        Private Sub OninsertMobileDeviceOperationCompleted(ByVal arg As Object)
            If (Not (Me.insertMobileDeviceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event carries only the reply and its status, not the device values that were
                ' sent.
                RaiseEvent insertMobileDeviceCompleted(Me, New insertMobileDeviceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Twenty-two arguments. The sign-in values come first, as Usuario and Password with
        ''' capitals, followed by GUID in capitals and xmlVenta as escaped text. The remaining
        ''' receiver fields follow the order shared with crearFactura.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/crearFacturaEnLinea", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function crearFacturaEnLinea(ByVal Usuario As String, ByVal Password As String, ByVal GUID As String, ByVal xmlVenta As String, ByVal rfcEmisor As String, ByVal tipo As String, ByVal rfcReceptor As String, ByVal condicionesDePago As String, ByVal formaDePago As String, ByVal metodoDePago As String, ByVal nombreReceptor As String, ByVal calleReceptor As String, ByVal codigopostalReceptor As String, ByVal coloniaReceptor As String, ByVal estadoReceptor As String, ByVal localidadReceptor As String, ByVal municipioReceptor As String, ByVal numeroExteriorReceptor As String, ByVal numeroInteriorReceptor As String, ByVal paisReceptor As String, ByVal correosReceptor As String, ByVal Observaciones As String) As String
            ' Twenty-two values, in parameter order.
            Dim results() As Object = Me.Invoke("crearFacturaEnLinea", New Object() {Usuario, Password, GUID, xmlVenta, rfcEmisor, tipo, rfcReceptor, condicionesDePago, formaDePago, metodoDePago, nombreReceptor, calleReceptor, codigopostalReceptor, coloniaReceptor, estadoReceptor, localidadReceptor, municipioReceptor, numeroExteriorReceptor, numeroInteriorReceptor, paisReceptor, correosReceptor, Observaciones})
            ' Twenty-two inputs produce one String. The caller reads whatever the server put in
            ' it.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub crearFacturaEnLineaAsync(ByVal Usuario As String, ByVal Password As String, ByVal GUID As String, ByVal xmlVenta As String, ByVal rfcEmisor As String, ByVal tipo As String, ByVal rfcReceptor As String, ByVal condicionesDePago As String, ByVal formaDePago As String, ByVal metodoDePago As String, ByVal nombreReceptor As String, ByVal calleReceptor As String, ByVal codigopostalReceptor As String, ByVal coloniaReceptor As String, ByVal estadoReceptor As String, ByVal localidadReceptor As String, ByVal municipioReceptor As String, ByVal numeroExteriorReceptor As String, ByVal numeroInteriorReceptor As String, ByVal paisReceptor As String, ByVal correosReceptor As String, ByVal Observaciones As String)
            ' Forwards the twenty-two values and Nothing, which makes twenty-three arguments to
            ' the overload below.
            Me.crearFacturaEnLineaAsync(Usuario, Password, GUID, xmlVenta, rfcEmisor, tipo, rfcReceptor, condicionesDePago, formaDePago, metodoDePago, nombreReceptor, calleReceptor, codigopostalReceptor, coloniaReceptor, estadoReceptor, localidadReceptor, municipioReceptor, numeroExteriorReceptor, numeroInteriorReceptor, paisReceptor, correosReceptor, Observaciones, Nothing)
        End Sub
        
        ''' <summary>
        ''' Twenty-three parameters, with userState last. Only the first twenty-two become elements
        ''' of the message.
        ''' </summary>
        Public Overloads Sub crearFacturaEnLineaAsync(ByVal Usuario As String, ByVal Password As String, ByVal GUID As String, ByVal xmlVenta As String, ByVal rfcEmisor As String, ByVal tipo As String, ByVal rfcReceptor As String, ByVal condicionesDePago As String, ByVal formaDePago As String, ByVal metodoDePago As String, ByVal nombreReceptor As String, ByVal calleReceptor As String, ByVal codigopostalReceptor As String, ByVal coloniaReceptor As String, ByVal estadoReceptor As String, ByVal localidadReceptor As String, ByVal municipioReceptor As String, ByVal numeroExteriorReceptor As String, ByVal numeroInteriorReceptor As String, ByVal paisReceptor As String, ByVal correosReceptor As String, ByVal Observaciones As String, ByVal userState As Object)
            If (Me.crearFacturaEnLineaOperationCompleted Is Nothing) Then
                Me.crearFacturaEnLineaOperationCompleted = AddressOf Me.OncrearFacturaEnLineaOperationCompleted
            End If
            ' The order must match the blocking form: GUID third, xmlVenta fourth, rfcEmisor fifth
            ' and Observaciones twenty-second.
            Me.InvokeAsync("crearFacturaEnLinea", New Object() {Usuario, Password, GUID, xmlVenta, rfcEmisor, tipo, rfcReceptor, condicionesDePago, formaDePago, metodoDePago, nombreReceptor, calleReceptor, codigopostalReceptor, coloniaReceptor, estadoReceptor, localidadReceptor, municipioReceptor, numeroExteriorReceptor, numeroInteriorReceptor, paisReceptor, correosReceptor, Observaciones}, Me.crearFacturaEnLineaOperationCompleted, userState)
        End Sub
        
        Private Sub OncrearFacturaEnLineaOperationCompleted(ByVal arg As Object)
            If (Not (Me.crearFacturaEnLineaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler gets the single reply String and cannot see which of the twenty-two
                ' values the server used.
                RaiseEvent crearFacturaEnLineaCompleted(Me, New crearFacturaEnLineaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Twenty-four arguments. Serie and Folio sit third and fourth, right after Password and
        ''' before GUID. Apart from those two, the order is the same as crearFacturaEnLinea.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/crearFacturaEnLineaConSerieFolio", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function crearFacturaEnLineaConSerieFolio(ByVal Usuario As String, ByVal Password As String, ByVal Serie As String, ByVal Folio As String, ByVal GUID As String, ByVal xmlVenta As String, ByVal rfcEmisor As String, ByVal tipo As String, ByVal rfcReceptor As String, ByVal condicionesDePago As String, ByVal formaDePago As String, ByVal metodoDePago As String, ByVal nombreReceptor As String, ByVal calleReceptor As String, ByVal codigopostalReceptor As String, ByVal coloniaReceptor As String, ByVal estadoReceptor As String, ByVal localidadReceptor As String, ByVal municipioReceptor As String, ByVal numeroExteriorReceptor As String, ByVal numeroInteriorReceptor As String, ByVal paisReceptor As String, ByVal correosReceptor As String, ByVal Observaciones As String) As String
            ' Serie and Folio must stay third and fourth in this array.
            Dim results() As Object = Me.Invoke("crearFacturaEnLineaConSerieFolio", New Object() {Usuario, Password, Serie, Folio, GUID, xmlVenta, rfcEmisor, tipo, rfcReceptor, condicionesDePago, formaDePago, metodoDePago, nombreReceptor, calleReceptor, codigopostalReceptor, coloniaReceptor, estadoReceptor, localidadReceptor, municipioReceptor, numeroExteriorReceptor, numeroInteriorReceptor, paisReceptor, correosReceptor, Observaciones})
            ' Twenty-four inputs produce one String, in the same way as crearFacturaEnLinea.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub crearFacturaEnLineaConSerieFolioAsync(ByVal Usuario As String, ByVal Password As String, ByVal Serie As String, ByVal Folio As String, ByVal GUID As String, ByVal xmlVenta As String, ByVal rfcEmisor As String, ByVal tipo As String, ByVal rfcReceptor As String, ByVal condicionesDePago As String, ByVal formaDePago As String, ByVal metodoDePago As String, ByVal nombreReceptor As String, ByVal calleReceptor As String, ByVal codigopostalReceptor As String, ByVal coloniaReceptor As String, ByVal estadoReceptor As String, ByVal localidadReceptor As String, ByVal municipioReceptor As String, ByVal numeroExteriorReceptor As String, ByVal numeroInteriorReceptor As String, ByVal paisReceptor As String, ByVal correosReceptor As String, ByVal Observaciones As String)
            ' Forwards twenty-four values and Nothing, which makes twenty-five arguments.
            Me.crearFacturaEnLineaConSerieFolioAsync(Usuario, Password, Serie, Folio, GUID, xmlVenta, rfcEmisor, tipo, rfcReceptor, condicionesDePago, formaDePago, metodoDePago, nombreReceptor, calleReceptor, codigopostalReceptor, coloniaReceptor, estadoReceptor, localidadReceptor, municipioReceptor, numeroExteriorReceptor, numeroInteriorReceptor, paisReceptor, correosReceptor, Observaciones, Nothing)
        End Sub
        
        ''' <summary>
        ''' Twenty-five parameters. Serie and Folio are third and fourth, before GUID, exactly as in
        ''' the blocking method.
        ''' </summary>
        Public Overloads Sub crearFacturaEnLineaConSerieFolioAsync(ByVal Usuario As String, ByVal Password As String, ByVal Serie As String, ByVal Folio As String, ByVal GUID As String, ByVal xmlVenta As String, ByVal rfcEmisor As String, ByVal tipo As String, ByVal rfcReceptor As String, ByVal condicionesDePago As String, ByVal formaDePago As String, ByVal metodoDePago As String, ByVal nombreReceptor As String, ByVal calleReceptor As String, ByVal codigopostalReceptor As String, ByVal coloniaReceptor As String, ByVal estadoReceptor As String, ByVal localidadReceptor As String, ByVal municipioReceptor As String, ByVal numeroExteriorReceptor As String, ByVal numeroInteriorReceptor As String, ByVal paisReceptor As String, ByVal correosReceptor As String, ByVal Observaciones As String, ByVal userState As Object)
            If (Me.crearFacturaEnLineaConSerieFolioOperationCompleted Is Nothing) Then
                Me.crearFacturaEnLineaConSerieFolioOperationCompleted = AddressOf Me.OncrearFacturaEnLineaConSerieFolioOperationCompleted
            End If
            ' Worked positions, counting from 1: Usuario 1, Password 2, Serie 3, Folio 4, GUID 5,
            ' xmlVenta 6, rfcEmisor 7 and Observaciones 24, which is the 22 of crearFacturaEnLinea
            ' plus these two.
            Me.InvokeAsync("crearFacturaEnLineaConSerieFolio", New Object() {Usuario, Password, Serie, Folio, GUID, xmlVenta, rfcEmisor, tipo, rfcReceptor, condicionesDePago, formaDePago, metodoDePago, nombreReceptor, calleReceptor, codigopostalReceptor, coloniaReceptor, estadoReceptor, localidadReceptor, municipioReceptor, numeroExteriorReceptor, numeroInteriorReceptor, paisReceptor, correosReceptor, Observaciones}, Me.crearFacturaEnLineaConSerieFolioOperationCompleted, userState)
        End Sub
        
        Private Sub OncrearFacturaEnLineaConSerieFolioOperationCompleted(ByVal arg As Object)
            If (Not (Me.crearFacturaEnLineaConSerieFolioCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised for this operation only. A handler on crearFacturaEnLineaCompleted does
                ' not hear about these calls.
                RaiseEvent crearFacturaEnLineaConSerieFolioCompleted(Me, New crearFacturaEnLineaConSerieFolioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same nineteen parameters, in the same order, as crearFactura, with sUUID fourth. Only
        ''' the operation name and action sent differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/crearFacturaDeUnaVenta", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function crearFacturaDeUnaVenta(ByVal rfcEmisor As String, ByVal tipo As String, ByVal rfcReceptor As String, ByVal sUUID As String, ByVal condicionesDePago As String, ByVal formaDePago As String, ByVal metodoDePago As String, ByVal nombreReceptor As String, ByVal calleReceptor As String, ByVal codigopostalReceptor As String, ByVal coloniaReceptor As String, ByVal estadoReceptor As String, ByVal localidadReceptor As String, ByVal municipioReceptor As String, ByVal numeroExteriorReceptor As String, ByVal numeroInteriorReceptor As String, ByVal paisReceptor As String, ByVal correosReceptor As String, ByVal Observaciones As String) As String
            ' Nineteen values, with sUUID at index 3 counting from zero. The array must mirror the
            ' parameter list exactly.
            Dim results() As Object = Me.Invoke("crearFacturaDeUnaVenta", New Object() {rfcEmisor, tipo, rfcReceptor, sUUID, condicionesDePago, formaDePago, metodoDePago, nombreReceptor, calleReceptor, codigopostalReceptor, coloniaReceptor, estadoReceptor, localidadReceptor, municipioReceptor, numeroExteriorReceptor, numeroInteriorReceptor, paisReceptor, correosReceptor, Observaciones})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards the nineteen values with Nothing as userState.
        ''' </summary>
        Public Overloads Sub crearFacturaDeUnaVentaAsync(ByVal rfcEmisor As String, ByVal tipo As String, ByVal rfcReceptor As String, ByVal sUUID As String, ByVal condicionesDePago As String, ByVal formaDePago As String, ByVal metodoDePago As String, ByVal nombreReceptor As String, ByVal calleReceptor As String, ByVal codigopostalReceptor As String, ByVal coloniaReceptor As String, ByVal estadoReceptor As String, ByVal localidadReceptor As String, ByVal municipioReceptor As String, ByVal numeroExteriorReceptor As String, ByVal numeroInteriorReceptor As String, ByVal paisReceptor As String, ByVal correosReceptor As String, ByVal Observaciones As String)
            Me.crearFacturaDeUnaVentaAsync(rfcEmisor, tipo, rfcReceptor, sUUID, condicionesDePago, formaDePago, metodoDePago, nombreReceptor, calleReceptor, codigopostalReceptor, coloniaReceptor, estadoReceptor, localidadReceptor, municipioReceptor, numeroExteriorReceptor, numeroInteriorReceptor, paisReceptor, correosReceptor, Observaciones, Nothing)
        End Sub
        
        ''' <summary>
        ''' Twenty parameters, with userState last and not sent.
        ''' </summary>
        Public Overloads Sub crearFacturaDeUnaVentaAsync(ByVal rfcEmisor As String, ByVal tipo As String, ByVal rfcReceptor As String, ByVal sUUID As String, ByVal condicionesDePago As String, ByVal formaDePago As String, ByVal metodoDePago As String, ByVal nombreReceptor As String, ByVal calleReceptor As String, ByVal codigopostalReceptor As String, ByVal coloniaReceptor As String, ByVal estadoReceptor As String, ByVal localidadReceptor As String, ByVal municipioReceptor As String, ByVal numeroExteriorReceptor As String, ByVal numeroInteriorReceptor As String, ByVal paisReceptor As String, ByVal correosReceptor As String, ByVal Observaciones As String, ByVal userState As Object)
            If (Me.crearFacturaDeUnaVentaOperationCompleted Is Nothing) Then
                Me.crearFacturaDeUnaVentaOperationCompleted = AddressOf Me.OncrearFacturaDeUnaVentaOperationCompleted
            End If
            ' Same nineteen-value order as the blocking form. Moving sUUID in only one of the two
            ' arrays would make the forms disagree.
            Me.InvokeAsync("crearFacturaDeUnaVenta", New Object() {rfcEmisor, tipo, rfcReceptor, sUUID, condicionesDePago, formaDePago, metodoDePago, nombreReceptor, calleReceptor, codigopostalReceptor, coloniaReceptor, estadoReceptor, localidadReceptor, municipioReceptor, numeroExteriorReceptor, numeroInteriorReceptor, paisReceptor, correosReceptor, Observaciones}, Me.crearFacturaDeUnaVentaOperationCompleted, userState)
        End Sub
        
        Private Sub OncrearFacturaDeUnaVentaOperationCompleted(ByVal arg As Object)
            If (Not (Me.crearFacturaDeUnaVentaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the reply to crearFacturaDeUnaVentaCompleted handlers.
                ' crearFacturaCompleted handlers are not called, even though the argument lists
                ' match.
                RaiseEvent crearFacturaDeUnaVentaCompleted(Me, New crearFacturaDeUnaVentaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Nineteen arguments, with rfcEmisor first and Observaciones last. sUUID sits fourth,
        ''' between rfcReceptor and condicionesDePago.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/crearFactura", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function crearFactura(ByVal rfcEmisor As String, ByVal tipo As String, ByVal rfcReceptor As String, ByVal sUUID As String, ByVal condicionesDePago As String, ByVal formaDePago As String, ByVal metodoDePago As String, ByVal nombreReceptor As String, ByVal calleReceptor As String, ByVal codigopostalReceptor As String, ByVal coloniaReceptor As String, ByVal estadoReceptor As String, ByVal localidadReceptor As String, ByVal municipioReceptor As String, ByVal numeroExteriorReceptor As String, ByVal numeroInteriorReceptor As String, ByVal paisReceptor As String, ByVal correosReceptor As String, ByVal Observaciones As String) As String
            ' Nineteen values in parameter order. Observaciones is last at index 18, counting from
            ' zero.
            Dim results() As Object = Me.Invoke("crearFactura", New Object() {rfcEmisor, tipo, rfcReceptor, sUUID, condicionesDePago, formaDePago, metodoDePago, nombreReceptor, calleReceptor, codigopostalReceptor, coloniaReceptor, estadoReceptor, localidadReceptor, municipioReceptor, numeroExteriorReceptor, numeroInteriorReceptor, paisReceptor, correosReceptor, Observaciones})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards the nineteen values with Nothing as userState.
        ''' </summary>
        Public Overloads Sub crearFacturaAsync(ByVal rfcEmisor As String, ByVal tipo As String, ByVal rfcReceptor As String, ByVal sUUID As String, ByVal condicionesDePago As String, ByVal formaDePago As String, ByVal metodoDePago As String, ByVal nombreReceptor As String, ByVal calleReceptor As String, ByVal codigopostalReceptor As String, ByVal coloniaReceptor As String, ByVal estadoReceptor As String, ByVal localidadReceptor As String, ByVal municipioReceptor As String, ByVal numeroExteriorReceptor As String, ByVal numeroInteriorReceptor As String, ByVal paisReceptor As String, ByVal correosReceptor As String, ByVal Observaciones As String)
            Me.crearFacturaAsync(rfcEmisor, tipo, rfcReceptor, sUUID, condicionesDePago, formaDePago, metodoDePago, nombreReceptor, calleReceptor, codigopostalReceptor, coloniaReceptor, estadoReceptor, localidadReceptor, municipioReceptor, numeroExteriorReceptor, numeroInteriorReceptor, paisReceptor, correosReceptor, Observaciones, Nothing)
        End Sub
        
        ''' <summary>
        ''' Twenty parameters. Only the nineteen before userState are sent.
        ''' </summary>
        Public Overloads Sub crearFacturaAsync(ByVal rfcEmisor As String, ByVal tipo As String, ByVal rfcReceptor As String, ByVal sUUID As String, ByVal condicionesDePago As String, ByVal formaDePago As String, ByVal metodoDePago As String, ByVal nombreReceptor As String, ByVal calleReceptor As String, ByVal codigopostalReceptor As String, ByVal coloniaReceptor As String, ByVal estadoReceptor As String, ByVal localidadReceptor As String, ByVal municipioReceptor As String, ByVal numeroExteriorReceptor As String, ByVal numeroInteriorReceptor As String, ByVal paisReceptor As String, ByVal correosReceptor As String, ByVal Observaciones As String, ByVal userState As Object)
            If (Me.crearFacturaOperationCompleted Is Nothing) Then
                Me.crearFacturaOperationCompleted = AddressOf Me.OncrearFacturaOperationCompleted
            End If
            ' Must keep the blocking form's order. The list is the same as
            ' crearFacturaDeUnaVenta's, so the operation name is what tells the two apart.
            Me.InvokeAsync("crearFactura", New Object() {rfcEmisor, tipo, rfcReceptor, sUUID, condicionesDePago, formaDePago, metodoDePago, nombreReceptor, calleReceptor, codigopostalReceptor, coloniaReceptor, estadoReceptor, localidadReceptor, municipioReceptor, numeroExteriorReceptor, numeroInteriorReceptor, paisReceptor, correosReceptor, Observaciones}, Me.crearFacturaOperationCompleted, userState)
        End Sub
        
        Private Sub OncrearFacturaOperationCompleted(ByVal arg As Object)
            If (Not (Me.crearFacturaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The reply String reaches handlers inside Results. Error tells a failed call from
                ' a reply.
                RaiseEvent crearFacturaCompleted(Me, New crearFacturaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Serie and Folio come last here, after Observaciones, which makes 21 arguments. In
        ''' crearFacturaEnLineaConSerieFolio they come third and fourth. Reusing an argument list
        ''' between the two operations therefore shifts every value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/crearFacturaSerieFolio", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function crearFacturaSerieFolio(ByVal rfcEmisor As String, ByVal tipo As String, ByVal rfcReceptor As String, ByVal sUUID As String, ByVal condicionesDePago As String, ByVal formaDePago As String, ByVal metodoDePago As String, ByVal nombreReceptor As String, ByVal calleReceptor As String, ByVal codigopostalReceptor As String, ByVal coloniaReceptor As String, ByVal estadoReceptor As String, ByVal localidadReceptor As String, ByVal municipioReceptor As String, ByVal numeroExteriorReceptor As String, ByVal numeroInteriorReceptor As String, ByVal paisReceptor As String, ByVal correosReceptor As String, ByVal Observaciones As String, ByVal Serie As String, ByVal Folio As String) As String
            ' Serie and Folio must stay at the end of this array to match the parameter list.
            Dim results() As Object = Me.Invoke("crearFacturaSerieFolio", New Object() {rfcEmisor, tipo, rfcReceptor, sUUID, condicionesDePago, formaDePago, metodoDePago, nombreReceptor, calleReceptor, codigopostalReceptor, coloniaReceptor, estadoReceptor, localidadReceptor, municipioReceptor, numeroExteriorReceptor, numeroInteriorReceptor, paisReceptor, correosReceptor, Observaciones, Serie, Folio})
            ' Twenty-one values. Observaciones is at index 18, Serie at 19 and Folio at 20,
            ' counting from zero.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub crearFacturaSerieFolioAsync(ByVal rfcEmisor As String, ByVal tipo As String, ByVal rfcReceptor As String, ByVal sUUID As String, ByVal condicionesDePago As String, ByVal formaDePago As String, ByVal metodoDePago As String, ByVal nombreReceptor As String, ByVal calleReceptor As String, ByVal codigopostalReceptor As String, ByVal coloniaReceptor As String, ByVal estadoReceptor As String, ByVal localidadReceptor As String, ByVal municipioReceptor As String, ByVal numeroExteriorReceptor As String, ByVal numeroInteriorReceptor As String, ByVal paisReceptor As String, ByVal correosReceptor As String, ByVal Observaciones As String, ByVal Serie As String, ByVal Folio As String)
            ' Forwards the twenty-one values and Nothing, which makes twenty-two arguments.
            Me.crearFacturaSerieFolioAsync(rfcEmisor, tipo, rfcReceptor, sUUID, condicionesDePago, formaDePago, metodoDePago, nombreReceptor, calleReceptor, codigopostalReceptor, coloniaReceptor, estadoReceptor, localidadReceptor, municipioReceptor, numeroExteriorReceptor, numeroInteriorReceptor, paisReceptor, correosReceptor, Observaciones, Serie, Folio, Nothing)
        End Sub
        
        ''' <summary>
        ''' Twenty-two parameters. Serie and Folio come just before userState, which is not sent.
        ''' </summary>
        Public Overloads Sub crearFacturaSerieFolioAsync(ByVal rfcEmisor As String, ByVal tipo As String, ByVal rfcReceptor As String, ByVal sUUID As String, ByVal condicionesDePago As String, ByVal formaDePago As String, ByVal metodoDePago As String, ByVal nombreReceptor As String, ByVal calleReceptor As String, ByVal codigopostalReceptor As String, ByVal coloniaReceptor As String, ByVal estadoReceptor As String, ByVal localidadReceptor As String, ByVal municipioReceptor As String, ByVal numeroExteriorReceptor As String, ByVal numeroInteriorReceptor As String, ByVal paisReceptor As String, ByVal correosReceptor As String, ByVal Observaciones As String, ByVal Serie As String, ByVal Folio As String, ByVal userState As Object)
            If (Me.crearFacturaSerieFolioOperationCompleted Is Nothing) Then
                Me.crearFacturaSerieFolioOperationCompleted = AddressOf Me.OncrearFacturaSerieFolioOperationCompleted
            End If
            ' Same twenty-one-value order as the blocking form, with Serie and Folio last.
            Me.InvokeAsync("crearFacturaSerieFolio", New Object() {rfcEmisor, tipo, rfcReceptor, sUUID, condicionesDePago, formaDePago, metodoDePago, nombreReceptor, calleReceptor, codigopostalReceptor, coloniaReceptor, estadoReceptor, localidadReceptor, municipioReceptor, numeroExteriorReceptor, numeroInteriorReceptor, paisReceptor, correosReceptor, Observaciones, Serie, Folio}, Me.crearFacturaSerieFolioOperationCompleted, userState)
        End Sub
        
        Private Sub OncrearFacturaSerieFolioOperationCompleted(ByVal arg As Object)
            If (Not (Me.crearFacturaSerieFolioCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised for crearFacturaSerieFolio calls only, with the reply and its status.
                RaiseEvent crearFacturaSerieFolioCompleted(Me, New crearFacturaSerieFolioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This operation's third element is ContinueString. The other list operations use
        ''' ContinuationString, and each name goes on the wire as spelled.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/obtieneVentas", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneVentas(ByVal rfc As String, ByVal filtro As String, ByVal ContinueString As String) As String
            ' With named arguments, a caller must write ContinueString:=, because
            ' ContinuationString:= does not compile against this signature.
            Dim results() As Object = Me.Invoke("obtieneVentas", New Object() {rfc, filtro, ContinueString})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards rfc, filtro and ContinueString with Nothing as userState.
        ''' </summary>
        Public Overloads Sub obtieneVentasAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinueString As String)
            Me.obtieneVentasAsync(rfc, filtro, ContinueString, Nothing)
        End Sub
        
        ''' <summary>
        ''' Three values plus userState. The third keeps the ContinueString spelling, because the
        ''' blocking method defines the element name.
        ''' </summary>
        Public Overloads Sub obtieneVentasAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinueString As String, ByVal userState As Object)
            If (Me.obtieneVentasOperationCompleted Is Nothing) Then
                Me.obtieneVentasOperationCompleted = AddressOf Me.OnobtieneVentasOperationCompleted
            End If
            ' The array order rfc, filtro, ContinueString matches the blocking call.
            Me.InvokeAsync("obtieneVentas", New Object() {rfc, filtro, ContinueString}, Me.obtieneVentasOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtieneVentasOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtieneVentasCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The reply String reaches handlers unchanged. This client does not take any value
                ' out of it for a later call.
                RaiseEvent obtieneVentasCompleted(Me, New obtieneVentasCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same three-argument shape as obtieneFacturasCompleto, obtieneCFDIS, obtieneReceptores,
        ''' obtieneCancelaciones, obtienePedidos, obtieneCobranza and obtieneSkus.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/obtieneFacturas", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneFacturas(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String) As String
            ' This client keeps nothing between calls. Any value to pass as ContinuationString
            ' must be carried over by the caller from an earlier reply.
            Dim results() As Object = Me.Invoke("obtieneFacturas", New Object() {rfc, filtro, ContinuationString})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards the three values with Nothing as userState.
        ''' </summary>
        Public Overloads Sub obtieneFacturasAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String)
            Me.obtieneFacturasAsync(rfc, filtro, ContinuationString, Nothing)
        End Sub
        
        ''' <summary>
        ''' Three values plus userState. Several listing calls can be pending at once, and userState
        ''' tells them apart.
        ''' </summary>
        Public Overloads Sub obtieneFacturasAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String, ByVal userState As Object)
            If (Me.obtieneFacturasOperationCompleted Is Nothing) Then
                Me.obtieneFacturasOperationCompleted = AddressOf Me.OnobtieneFacturasOperationCompleted
            End If
            ' Same three-value order as the blocking obtieneFacturas.
            Me.InvokeAsync("obtieneFacturas", New Object() {rfc, filtro, ContinuationString}, Me.obtieneFacturasOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtieneFacturasOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtieneFacturasCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised once per completed call. Each reply is delivered on its own, with nothing
                ' merged across calls.
                RaiseEvent obtieneFacturasCompleted(Me, New obtieneFacturasCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same three elements as obtieneFacturas under its own action. The only difference the
        ''' server sees is the operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/obtieneFacturasCompleto", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneFacturasCompleto(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String) As String
            ' rfc, filtro, ContinuationString in that order. A ContinuationString left over from
            ' obtieneFacturas is passed as given, and nothing here checks which operation it came
            ' from.
            Dim results() As Object = Me.Invoke("obtieneFacturasCompleto", New Object() {rfc, filtro, ContinuationString})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards the three values with Nothing as userState.
        ''' </summary>
        Public Overloads Sub obtieneFacturasCompletoAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String)
            Me.obtieneFacturasCompletoAsync(rfc, filtro, ContinuationString, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds the callback on first use and then sends the three values.
        ''' </summary>
        Public Overloads Sub obtieneFacturasCompletoAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String, ByVal userState As Object)
            If (Me.obtieneFacturasCompletoOperationCompleted Is Nothing) Then
                Me.obtieneFacturasCompletoOperationCompleted = AddressOf Me.OnobtieneFacturasCompletoOperationCompleted
            End If
            ' Array order must match the blocking form above.
            Me.InvokeAsync("obtieneFacturasCompleto", New Object() {rfc, filtro, ContinuationString}, Me.obtieneFacturasCompletoOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtieneFacturasCompletoOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtieneFacturasCompletoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers get the reply together with its Error and Cancelled status.
                RaiseEvent obtieneFacturasCompletoCompleted(Me, New obtieneFacturasCompletoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Another three-argument listing call. Its rfc, filtro and ContinuationString elements are
        ''' named exactly as in obtieneFacturas.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/obtieneCFDIS", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneCFDIS(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String) As String
            ' The values go out in parameter order and produce one String.
            Dim results() As Object = Me.Invoke("obtieneCFDIS", New Object() {rfc, filtro, ContinuationString})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards the three values with Nothing as userState.
        ''' </summary>
        Public Overloads Sub obtieneCFDISAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String)
            Me.obtieneCFDISAsync(rfc, filtro, ContinuationString, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds OnobtieneCFDISOperationCompleted once and reuses it for every later call.
        ''' </summary>
        Public Overloads Sub obtieneCFDISAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String, ByVal userState As Object)
            If (Me.obtieneCFDISOperationCompleted Is Nothing) Then
                Me.obtieneCFDISOperationCompleted = AddressOf Me.OnobtieneCFDISOperationCompleted
            End If
            ' Same order as the blocking obtieneCFDIS.
            Me.InvokeAsync("obtieneCFDIS", New Object() {rfc, filtro, ContinuationString}, Me.obtieneCFDISOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtieneCFDISOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtieneCFDISCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only while a handler is attached. A reply that arrives with no handler is
                ' dropped.
                RaiseEvent obtieneCFDISCompleted(Me, New obtieneCFDISCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Three-argument listing call with the same element names as obtieneFacturas and a
        ''' different operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/obtieneReceptores", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneReceptores(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String) As String
            ' rfc, filtro and ContinuationString are sent in this order, and one String comes
            ' back.
            Dim results() As Object = Me.Invoke("obtieneReceptores", New Object() {rfc, filtro, ContinuationString})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards the three values with Nothing as userState.
        ''' </summary>
        Public Overloads Sub obtieneReceptoresAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String)
            Me.obtieneReceptoresAsync(rfc, filtro, ContinuationString, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds the callback lazily and then queues the request.
        ''' </summary>
        Public Overloads Sub obtieneReceptoresAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String, ByVal userState As Object)
            If (Me.obtieneReceptoresOperationCompleted Is Nothing) Then
                Me.obtieneReceptoresOperationCompleted = AddressOf Me.OnobtieneReceptoresOperationCompleted
            End If
            ' Array order matches the blocking obtieneReceptores.
            Me.InvokeAsync("obtieneReceptores", New Object() {rfc, filtro, ContinuationString}, Me.obtieneReceptoresOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtieneReceptoresOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtieneReceptoresCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the reply to obtieneReceptoresCompleted handlers, with this client as
                ' the sender.
                RaiseEvent obtieneReceptoresCompleted(Me, New obtieneReceptoresCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Three-argument listing call, shaped like obtieneFacturas and sent under its own action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/obtieneCancelaciones", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneCancelaciones(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String) As String
            ' rfc, filtro and ContinuationString in parameter order. Invoke pairs them by
            ' position.
            Dim results() As Object = Me.Invoke("obtieneCancelaciones", New Object() {rfc, filtro, ContinuationString})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards the three values with Nothing as userState.
        ''' </summary>
        Public Overloads Sub obtieneCancelacionesAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String)
            Me.obtieneCancelacionesAsync(rfc, filtro, ContinuationString, Nothing)
        End Sub
        
        ''' <summary>
        ''' Three values plus userState, which is kept out of the message.
        ''' </summary>
        Public Overloads Sub obtieneCancelacionesAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String, ByVal userState As Object)
            If (Me.obtieneCancelacionesOperationCompleted Is Nothing) Then
                Me.obtieneCancelacionesOperationCompleted = AddressOf Me.OnobtieneCancelacionesOperationCompleted
            End If
            ' Same three-value order as the blocking obtieneCancelaciones.
            Me.InvokeAsync("obtieneCancelaciones", New Object() {rfc, filtro, ContinuationString}, Me.obtieneCancelacionesOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtieneCancelacionesOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtieneCancelacionesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Results array passed on holds the reply at index 0.
                RaiseEvent obtieneCancelacionesCompleted(Me, New obtieneCancelacionesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Three-argument listing call with the element names used by obtieneFacturas.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/obtienePedidos", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtienePedidos(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String) As String
            ' Sends rfc, filtro and ContinuationString. Any ContinuationString to use next time
            ' must come from the caller.
            Dim results() As Object = Me.Invoke("obtienePedidos", New Object() {rfc, filtro, ContinuationString})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards the three values with Nothing as userState.
        ''' </summary>
        Public Overloads Sub obtienePedidosAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String)
            Me.obtienePedidosAsync(rfc, filtro, ContinuationString, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds OnobtienePedidosOperationCompleted on first use.
        ''' </summary>
        Public Overloads Sub obtienePedidosAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String, ByVal userState As Object)
            If (Me.obtienePedidosOperationCompleted Is Nothing) Then
                Me.obtienePedidosOperationCompleted = AddressOf Me.OnobtienePedidosOperationCompleted
            End If
            ' Same order as the blocking obtienePedidos.
            Me.InvokeAsync("obtienePedidos", New Object() {rfc, filtro, ContinuationString}, Me.obtienePedidosOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtienePedidosOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtienePedidosCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised once per finished background call, with any failure carried in Error.
                RaiseEvent obtienePedidosCompleted(Me, New obtienePedidosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Three-argument listing call. Only the operation name separates it from obtieneFacturas
        ''' on the wire.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/obtieneCobranza", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneCobranza(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String) As String
            ' The three values go out in parameter order, and one String is returned.
            Dim results() As Object = Me.Invoke("obtieneCobranza", New Object() {rfc, filtro, ContinuationString})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards the three values with Nothing as userState.
        ''' </summary>
        Public Overloads Sub obtieneCobranzaAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String)
            Me.obtieneCobranzaAsync(rfc, filtro, ContinuationString, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds the callback once per instance and then starts the call.
        ''' </summary>
        Public Overloads Sub obtieneCobranzaAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String, ByVal userState As Object)
            If (Me.obtieneCobranzaOperationCompleted Is Nothing) Then
                Me.obtieneCobranzaOperationCompleted = AddressOf Me.OnobtieneCobranzaOperationCompleted
            End If
            ' Array order matches the blocking obtieneCobranza.
            Me.InvokeAsync("obtieneCobranza", New Object() {rfc, filtro, ContinuationString}, Me.obtieneCobranzaOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtieneCobranzaOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtieneCobranzaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers receive the reply and its status. Nothing is stored on the client.
                RaiseEvent obtieneCobranzaCompleted(Me, New obtieneCobranzaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' rfc, then iddispositivo, in lowercase.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/obtienePayPal", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtienePayPal(ByVal rfc As String, ByVal iddispositivo As String) As String
            ' Two Strings, rfc and iddispositivo. The same pair opens the six values of
            ' insertaPayPal.
            Dim results() As Object = Me.Invoke("obtienePayPal", New Object() {rfc, iddispositivo})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards rfc and iddispositivo with Nothing as userState.
        ''' </summary>
        Public Overloads Sub obtienePayPalAsync(ByVal rfc As String, ByVal iddispositivo As String)
            Me.obtienePayPalAsync(rfc, iddispositivo, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds the callback on first use and then sends the two values.
        ''' </summary>
        Public Overloads Sub obtienePayPalAsync(ByVal rfc As String, ByVal iddispositivo As String, ByVal userState As Object)
            If (Me.obtienePayPalOperationCompleted Is Nothing) Then
                Me.obtienePayPalOperationCompleted = AddressOf Me.OnobtienePayPalOperationCompleted
            End If
            ' Same two-value order as the blocking form.
            Me.InvokeAsync("obtienePayPal", New Object() {rfc, iddispositivo}, Me.obtienePayPalOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtienePayPalOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtienePayPalCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The reply arrives in Results at index 0, with Error set if the call failed.
                RaiseEvent obtienePayPalCompleted(Me, New obtienePayPalCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' tockenType, refreshTocken and accessTocken are the element names sent, with this
        ''' spelling. expiresIn is a String, so any number format is the caller's.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertaPayPal", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertaPayPal(ByVal rfc As String, ByVal iddispositivo As String, ByVal tockenType As String, ByVal refreshTocken As String, ByVal accessTocken As String, ByVal expiresIn As String) As String
            ' Six values, in parameter order.
            Dim results() As Object = Me.Invoke("insertaPayPal", New Object() {rfc, iddispositivo, tockenType, refreshTocken, accessTocken, expiresIn})
            ' Six Strings. expiresIn is last, so a value shifted by one lands in a neighbouring
            ' element without any compile error.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards the six values with Nothing as userState.
        ''' </summary>
        Public Overloads Sub insertaPayPalAsync(ByVal rfc As String, ByVal iddispositivo As String, ByVal tockenType As String, ByVal refreshTocken As String, ByVal accessTocken As String, ByVal expiresIn As String)
            Me.insertaPayPalAsync(rfc, iddispositivo, tockenType, refreshTocken, accessTocken, expiresIn, Nothing)
        End Sub
        
        ''' <summary>
        ''' Seven parameters, with userState last and not sent.
        ''' </summary>
        Public Overloads Sub insertaPayPalAsync(ByVal rfc As String, ByVal iddispositivo As String, ByVal tockenType As String, ByVal refreshTocken As String, ByVal accessTocken As String, ByVal expiresIn As String, ByVal userState As Object)
            If (Me.insertaPayPalOperationCompleted Is Nothing) Then
                Me.insertaPayPalOperationCompleted = AddressOf Me.OninsertaPayPalOperationCompleted
            End If
            ' Same six-value order as the blocking insertaPayPal. The spellings tockenType,
            ' refreshTocken and accessTocken carry over.
            Me.InvokeAsync("insertaPayPal", New Object() {rfc, iddispositivo, tockenType, refreshTocken, accessTocken, expiresIn}, Me.insertaPayPalOperationCompleted, userState)
        End Sub
        
        Private Sub OninsertaPayPalOperationCompleted(ByVal arg As Object)
            If (Not (Me.insertaPayPalCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised for this operation only, on the context captured when the call started.
                RaiseEvent insertaPayPalCompleted(Me, New insertaPayPalCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Three arguments: rfc, idSku, then Data with a capital D.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertaSku", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertaSku(ByVal rfc As String, ByVal idSku As String, ByVal Data As String) As String
            ' Three values: rfc, idSku, Data. Data is escaped as text, like the Data argument of
            ' insertarString.
            Dim results() As Object = Me.Invoke("insertaSku", New Object() {rfc, idSku, Data})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards the three values with Nothing as userState.
        ''' </summary>
        Public Overloads Sub insertaSkuAsync(ByVal rfc As String, ByVal idSku As String, ByVal Data As String)
            Me.insertaSkuAsync(rfc, idSku, Data, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds OninsertaSkuOperationCompleted once per instance.
        ''' </summary>
        Public Overloads Sub insertaSkuAsync(ByVal rfc As String, ByVal idSku As String, ByVal Data As String, ByVal userState As Object)
            If (Me.insertaSkuOperationCompleted Is Nothing) Then
                Me.insertaSkuOperationCompleted = AddressOf Me.OninsertaSkuOperationCompleted
            End If
            ' Array order matches the blocking insertaSku.
            Me.InvokeAsync("insertaSku", New Object() {rfc, idSku, Data}, Me.insertaSkuOperationCompleted, userState)
        End Sub
        
        Private Sub OninsertaSkuOperationCompleted(ByVal arg As Object)
            If (Not (Me.insertaSkuCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers receive the reply String along with Error and Cancelled.
                RaiseEvent insertaSkuCompleted(Me, New insertaSkuCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two arguments, rfc and idSku. The operation name uses uppercase SKU, unlike insertaSku
        ''' and obtieneSkus.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/obtieneSKU", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneSKU(ByVal rfc As String, ByVal idSku As String) As String
            ' VB ignores case, so a caller that writes obtieneSku still binds to this method. The
            ' string passed to Invoke is what must keep its exact case.
            Dim results() As Object = Me.Invoke("obtieneSKU", New Object() {rfc, idSku})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards rfc and idSku with Nothing as userState.
        ''' </summary>
        Public Overloads Sub obtieneSKUAsync(ByVal rfc As String, ByVal idSku As String)
            Me.obtieneSKUAsync(rfc, idSku, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same two values plus userState. The operation name string below keeps the upper-case
        ''' SKU.
        ''' </summary>
        Public Overloads Sub obtieneSKUAsync(ByVal rfc As String, ByVal idSku As String, ByVal userState As Object)
            If (Me.obtieneSKUOperationCompleted Is Nothing) Then
                Me.obtieneSKUOperationCompleted = AddressOf Me.OnobtieneSKUOperationCompleted
            End If
            ' The name here must be spelled exactly like the method's declared name, obtieneSKU.
            Me.InvokeAsync("obtieneSKU", New Object() {rfc, idSku}, Me.obtieneSKUOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtieneSKUOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtieneSKUCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the reply to obtieneSKUCompleted handlers only. obtieneSkusCompleted is
                ' a separate event.
                RaiseEvent obtieneSKUCompleted(Me, New obtieneSKUCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same three-argument listing shape as obtieneFacturas.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/obtieneSkus", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneSkus(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String) As String
            ' rfc, filtro and ContinuationString, as in obtieneFacturas. One String comes back.
            Dim results() As Object = Me.Invoke("obtieneSkus", New Object() {rfc, filtro, ContinuationString})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards the three values with Nothing as userState.
        ''' </summary>
        Public Overloads Sub obtieneSkusAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String)
            Me.obtieneSkusAsync(rfc, filtro, ContinuationString, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds the callback lazily and then starts the call.
        ''' </summary>
        Public Overloads Sub obtieneSkusAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String, ByVal userState As Object)
            If (Me.obtieneSkusOperationCompleted Is Nothing) Then
                Me.obtieneSkusOperationCompleted = AddressOf Me.OnobtieneSkusOperationCompleted
            End If
            ' Same order as the blocking obtieneSkus.
            Me.InvokeAsync("obtieneSkus", New Object() {rfc, filtro, ContinuationString}, Me.obtieneSkusOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtieneSkusOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtieneSkusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised once per completed call while a handler is attached.
                RaiseEvent obtieneSkusCompleted(Me, New obtieneSkusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The only operation with no parameters.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/getServerDate", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getServerDate() As String
            ' New Object(-1) {} is a zero-length array. VB takes the upper bound, and -1 means no
            ' elements, which matches the empty parameter list.
            Dim results() As Object = Me.Invoke("getServerDate", New Object(-1) {})
            ' The reply is returned as a String, not as a Date. Parsing it, and choosing the
            ' culture to parse it with, is left to the caller.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Takes no arguments and forwards only Nothing as userState.
        ''' </summary>
        Public Overloads Sub getServerDateAsync()
            Me.getServerDateAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' The only Async overload with userState as its sole parameter, since the operation sends
        ''' no values.
        ''' </summary>
        Public Overloads Sub getServerDateAsync(ByVal userState As Object)
            If (Me.getServerDateOperationCompleted Is Nothing) Then
                Me.getServerDateOperationCompleted = AddressOf Me.OngetServerDateOperationCompleted
            End If
            ' Same empty argument array as the blocking form.
            Me.InvokeAsync("getServerDate", New Object(-1) {}, Me.getServerDateOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Delivers the server's String to getServerDateCompleted handlers, unparsed.
        ''' </summary>
        Private Sub OngetServerDateOperationCompleted(ByVal arg As Object)
            If (Not (Me.getServerDateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getServerDateCompleted(Me, New getServerDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A single argument, busca, with no rfc.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/articulo", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function articulo(ByVal busca As String) As String
            ' A single value, busca. Nothing else goes into the message.
            Dim results() As Object = Me.Invoke("articulo", New Object() {busca})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards busca with Nothing as userState.
        ''' </summary>
        Public Overloads Sub articuloAsync(ByVal busca As String)
            Me.articuloAsync(busca, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds OnarticuloOperationCompleted once, then sends busca.
        ''' </summary>
        Public Overloads Sub articuloAsync(ByVal busca As String, ByVal userState As Object)
            If (Me.articuloOperationCompleted Is Nothing) Then
                Me.articuloOperationCompleted = AddressOf Me.OnarticuloOperationCompleted
            End If
            ' The same one-element array as the blocking form.
            Me.InvokeAsync("articulo", New Object() {busca}, Me.articuloOperationCompleted, userState)
        End Sub
        
        Private Sub OnarticuloOperationCompleted(ByVal arg As Object)
            If (Not (Me.articuloCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The reply is the single String the server returned, inside Results.
                RaiseEvent articuloCompleted(Me, New articuloCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' rfc, then uuid, both lowercase.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/cancelaCFDI", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function cancelaCFDI(ByVal rfc As String, ByVal uuid As String) As String
            ' Two values, rfc then uuid. insertaCancelacionStorage takes RFC and sUUID, so a call
            ' cannot be moved between the two by renaming alone.
            Dim results() As Object = Me.Invoke("cancelaCFDI", New Object() {rfc, uuid})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards rfc and uuid with Nothing as userState.
        ''' </summary>
        Public Overloads Sub cancelaCFDIAsync(ByVal rfc As String, ByVal uuid As String)
            Me.cancelaCFDIAsync(rfc, uuid, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds the callback on first use and then sends both values.
        ''' </summary>
        Public Overloads Sub cancelaCFDIAsync(ByVal rfc As String, ByVal uuid As String, ByVal userState As Object)
            If (Me.cancelaCFDIOperationCompleted Is Nothing) Then
                Me.cancelaCFDIOperationCompleted = AddressOf Me.OncancelaCFDIOperationCompleted
            End If
            ' Array order matches the blocking cancelaCFDI.
            Me.InvokeAsync("cancelaCFDI", New Object() {rfc, uuid}, Me.cancelaCFDIOperationCompleted, userState)
        End Sub
        
        Private Sub OncancelaCFDIOperationCompleted(ByVal arg As Object)
            If (Not (Me.cancelaCFDICompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised with the reply or the failure. userState identifies which
                ' cancelaCFDIAsync call finished.
                RaiseEvent cancelaCFDICompleted(Me, New cancelaCFDICompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base class. It cancels the pending call that was started with this
        ''' userState.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Declared Shadows. A caller holding a base-typed reference calls the base CancelAsync
            ' directly, which has the same effect, because this Sub only forwards.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides locality from host name and port alone: the host must be localhost in any letter
        ''' case, and the port must be at least 1024. The scheme matters only because it sets the
        ''' default port when none is written.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A missing or empty address counts as not local and is never handed to New Uri.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' New Uri throws UriFormatException for a relative or malformed address. In the setter
            ' the new value is parsed only when the old address is local and credentials were not
            ' set by hand, because AndAlso stops at the first False. Otherwise a bad value is
            ' stored unchecked. In the constructor the stored settings value is always parsed, so
            ' a bad one makes construction throw.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Examples: localhost with port 8080 gives True. Localhost over http with no port uses
            ' 80 and gives False. A loopback IP written as digits with port 8080 gives False,
            ' because only the host name text is compared.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
