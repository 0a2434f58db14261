Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Tae
    
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these methods. DesignerCategory("code")
    ''' makes the class open as code rather than in a designer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="TiempoAireSoap", [Namespace]:="http://servicios.tae.example/")>  _
    Public Class TiempoAire
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' One cached callback per operation, each set on its first async call. Declaring them one
        ''' by one keeps each operation's completions routed to its own event.
        ''' </summary>
        Private HelloWorldOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RecargaTiempoAireOperationCompleted As System.Threading.SendOrPostCallback
        
        Private VersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OperadoresOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MontosRecargasOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ConsultaSaldoTOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ConsultaSaldoOOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ConsultaSaldoSysOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ConsultaSaldoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AltaPDVOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RepDepositosOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RepDepositoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TraeSiguienteOperationCompleted As System.Threading.SendOrPostCallback
        
        Private VerificaIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private VerificaIDPOSOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RecuperaDatosDeIDPOSOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ConsultaCtaBancoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ConsultaBancoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ConsultaCuentasOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ConsultaRecargasOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ConsultaDespositosOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MensajesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AvisosOperationCompleted As System.Threading.SendOrPostCallback
        
        Private URLdeServicioOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PruebasOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while the credential setting is still the automatic one for a local address.
        ''' The constructor and the UseDefaultCredentials setter are the only places that set it
        ''' True.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' The address comes from the application settings value TiempoAire_Tae_Servicios. It is
        ''' assigned through the shadowing Url setter, and on this first pass that setter only
        ''' stores the address because the old one is empty. Only then is the local check made, so
        ''' the flag reflects the configured address.
        ''' </summary>
        Public Sub New()
            ' The base constructor runs before any property here is touched, so MyBase.Url and
            ' MyBase.UseDefaultCredentials still hold their base defaults when the next line
            ' assigns the address.
            MyBase.New
            ' If the setting is empty, the local check below returns False, so the flag ends True
            ' and credentials stay at the base default. A later move to or from a local address
            ' then never changes them.
            Me.Url = My.MySettings.Default.TiempoAire_Tae_Servicios
            ' A local address turns on the current Windows credentials but leaves the flag False,
            ' so a later move to a non-local Url turns them off again. Any other address marks the
            ' choice as explicit, and later Url changes leave credentials alone.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This assignment goes through the shadowing setter, which raises the flag to
                ' True. The next line must come after it to put the flag back to False; in the
                ' reverse order the flag would end True.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local address leaves UseDefaultCredentials at whatever the base class
                ' holds. The flag only records that later Url changes must not touch it.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows, not Overrides. Code that holds this object as a SoapHttpClientProtocol or
        ''' WebClientProtocol reaches the base Url and skips the credential rule below.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                ' Reads straight from the base, so this getter and a base-typed reference always
                ' see the same address.
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes MyBase directly so the flag stays False. Going through the
                    ' shadowing property would mark the value as caller-chosen and freeze it.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The address is stored after the credential step, and only if that step did not
                ' throw. Both checks above read MyBase.Url while it still holds the old address.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Also Shadows. Setting the value through a base-typed reference does not raise the
        ''' explicit flag, so a later Url change can still clear it.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                ' Reads the base value, so it shows the credential choice whether it came from
                ' this setter, the constructor or the Url setter.
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' The value is written before the flag is raised. Both happen on every set, even
                ' when the new value equals the old one.
                MyBase.UseDefaultCredentials = value
                ' Once True, the flag never goes back to False. Every later Url change then keeps
                ' whatever credential choice was made.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised once for each HelloWorldAsync call, after that call has finished, failed or been
        ''' cancelled.
        ''' </summary>
        Public Event HelloWorldCompleted As HelloWorldCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnRecargaTiempoAireOperationCompleted. Every RecargaTiempoAireAsync call,
        ''' whatever its userState, reports through this single event.
        ''' </summary>
        Public Event RecargaTiempoAireCompleted As RecargaTiempoAireCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnVersionOperationCompleted. The Results array handed to its args holds the
        ''' string the service returned.
        ''' </summary>
        Public Event VersionCompleted As VersionCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnOperadoresOperationCompleted. Here the Results array carries a DataSet
        ''' rather than a string.
        ''' </summary>
        Public Event OperadoresCompleted As OperadoresCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnMontosRecargasOperationCompleted after a MontosRecargasAsync call for one
        ''' operador value.
        ''' </summary>
        Public Event MontosRecargasCompleted As MontosRecargasCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnConsultaSaldoTOperationCompleted. This event and the ConsultaSaldoO,
        ''' ConsultaSaldoSys and ConsultaSaldo events are separate, so a handler on one hears
        ''' nothing from the others.
        ''' </summary>
        Public Event ConsultaSaldoTCompleted As ConsultaSaldoTCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnConsultaSaldoOOperationCompleted only while a handler is attached at the
        ''' moment the call finishes.
        ''' </summary>
        Public Event ConsultaSaldoOCompleted As ConsultaSaldoOCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnConsultaSaldoSysOperationCompleted after the sXML request has been sent.
        ''' </summary>
        Public Event ConsultaSaldoSysCompleted As ConsultaSaldoSysCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnConsultaSaldoOperationCompleted, the saldo query that takes idpos and an
        ''' Integer pin.
        ''' </summary>
        Public Event ConsultaSaldoCompleted As ConsultaSaldoCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnAltaPDVOperationCompleted once the fifteen-field request has completed,
        ''' failed or been cancelled.
        ''' </summary>
        Public Event AltaPDVCompleted As AltaPDVCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnRepDepositosOperationCompleted. RepDeposito, which also sends cuenta, has
        ''' its own event below.
        ''' </summary>
        Public Event RepDepositosCompleted As RepDepositosCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnRepDepositoOperationCompleted, kept apart from RepDepositosCompleted
        ''' because it has its own callback field.
        ''' </summary>
        Public Event RepDepositoCompleted As RepDepositoCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnTraeSiguienteOperationCompleted. The result in its Results array is an
        ''' Integer, not a string.
        ''' </summary>
        Public Event TraeSiguienteCompleted As TraeSiguienteCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnVerificaIDOperationCompleted. Like TraeSiguiente, its result is an
        ''' Integer.
        ''' </summary>
        Public Event VerificaIDCompleted As VerificaIDCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnVerificaIDPOSOperationCompleted. Unlike VerificaID, its result is a
        ''' string.
        ''' </summary>
        Public Event VerificaIDPOSCompleted As VerificaIDPOSCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnRecuperaDatosDeIDPOSOperationCompleted after the IDPOS, Pin and Correo
        ''' request.
        ''' </summary>
        Public Event RecuperaDatosDeIDPOSCompleted As RecuperaDatosDeIDPOSCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnConsultaCtaBancoOperationCompleted with a string result. ConsultaBanco,
        ''' next, returns a DataSet instead.
        ''' </summary>
        Public Event ConsultaCtaBancoCompleted As ConsultaCtaBancoCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnConsultaBancoOperationCompleted with a DataSet result.
        ''' </summary>
        Public Event ConsultaBancoCompleted As ConsultaBancoCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnConsultaCuentasOperationCompleted with a DataSet result for the banco that
        ''' was sent.
        ''' </summary>
        Public Event ConsultaCuentasCompleted As ConsultaCuentasCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnConsultaRecargasOperationCompleted with a DataSet for the requested date
        ''' range.
        ''' </summary>
        Public Event ConsultaRecargasCompleted As ConsultaRecargasCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnConsultaDespositosOperationCompleted. Its name is spelled as the operation
        ''' is, and it must stay that way for the event to match its handler type.
        ''' </summary>
        Public Event ConsultaDespositosCompleted As ConsultaDespositosCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnMensajesOperationCompleted with the string result of the parameterless
        ''' Mensajes operation.
        ''' </summary>
        Public Event MensajesCompleted As MensajesCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnAvisosOperationCompleted with the string result of the parameterless
        ''' Avisos operation.
        ''' </summary>
        Public Event AvisosCompleted As AvisosCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnURLdeServicioOperationCompleted. Nothing here assigns the returned string
        ''' to Url.
        ''' </summary>
        Public Event URLdeServicioCompleted As URLdeServicioCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnPruebasOperationCompleted after a PruebasAsync call.
        ''' </summary>
        Public Event PruebasCompleted As PruebasCompletedEventHandler
        
        ''' <summary>
        ''' Every operation here repeats this attribute with its own SOAPAction. The request and
        ''' response namespaces are the same for all of them and must equal the one in the class's
        ''' WebServiceBinding.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.tae.example/HelloWorld", RequestNamespace:="http://servicios.tae.example/", ResponseNamespace:="http://servicios.tae.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HelloWorld() As String
            ' An operation without parameters still needs an empty array. New Object(-1) {} has
            ' length zero.
            Dim results() As Object = Me.Invoke("HelloWorld", New Object(-1) {})
            ' Wrapped document style puts the return value in the first slot; out or ByRef
            ' parameters would follow it, and there are none here.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts the call with Nothing as userState and returns at once; the reply arrives only
        ''' through HelloWorldCompleted.
        ''' </summary>
        Public Overloads Sub HelloWorldAsync()
            ' Delegates to the userState overload so that only one place creates the callback and
            ' starts the request.
            Me.HelloWorldAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Does not block. InvokeAsync returns once the request is queued, and the outcome comes
        ''' back later through OnHelloWorldOperationCompleted.
        ''' </summary>
        Public Overloads Sub HelloWorldAsync(ByVal userState As Object)
            ' The field is Nothing only before the first async HelloWorld call on this instance.
            ' After that the same delegate is reused.
            If (Me.HelloWorldOperationCompleted Is Nothing) Then
                Me.HelloWorldOperationCompleted = AddressOf Me.OnHelloWorldOperationCompleted
            End If
            ' Passes the same empty array as the synchronous HelloWorld, so both forms build the
            ' same request.
            Me.InvokeAsync("HelloWorld", New Object(-1) {}, Me.HelloWorldOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the completion object that InvokeAsync posts back and turns it into the
        ''' HelloWorldCompleted event.
        ''' </summary>
        Private Sub OnHelloWorldOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the completion is dropped. The cast and the event args are
            ' then never created.
            If (Not (Me.HelloWorldCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands the callback its completion as an Object; this cast recovers
                ' the result array, the error, the cancel flag and userState.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copies all four pieces unchanged into the operation's own args type, so a
                ' handler sees the same userState it passed to HelloWorldAsync.
                RaiseEvent HelloWorldCompleted(Me, New HelloWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Document/literal, wrapped: the request element is named after the operation, and each
        ''' parameter name becomes a child element name. Renaming a parameter, even only its case
        ''' such as IDPOS, changes the XML the service receives. The SOAPAction and namespace must
        ''' match the service's own.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.tae.example/RecargaTiempoAire", RequestNamespace:="http://servicios.tae.example/", ResponseNamespace:="http://servicios.tae.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RecargaTiempoAire(ByVal IDPOS As String, ByVal pin As String, ByVal operador As String, ByVal Monto As Double, ByVal Numero As String, ByVal usuario As String, ByVal usufecha As Date, ByVal usuhora As String, ByVal venta As Integer, ByVal xmldepeticion As String) As String
            ' Invoke finds the operation by the name string, which must equal this method's name.
            ' It also maps the array by position onto this method's parameters, so the order here
            ' must match the signature. A SOAP fault from the service surfaces as an exception
            ' from this call.
            Dim results() As Object = Me.Invoke("RecargaTiempoAire", New Object() {IDPOS, pin, operador, Monto, Numero, usuario, usufecha, usuhora, venta, xmldepeticion})
            ' CType on a String result gives Nothing when the service returned no value; it does
            ' not throw.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState. A call started this way cannot be picked out later for
        ''' CancelAsync, and several such calls cannot be told apart in the completed handler.
        ''' </summary>
        Public Overloads Sub RecargaTiempoAireAsync(ByVal IDPOS As String, ByVal pin As String, ByVal operador As String, ByVal Monto As Double, ByVal Numero As String, ByVal usuario As String, ByVal usufecha As Date, ByVal usuhora As String, ByVal venta As Integer, ByVal xmldepeticion As String)
            ' Supplies Nothing as userState after the ten values, in the same order as the
            ' synchronous call.
            Me.RecargaTiempoAireAsync(IDPOS, pin, operador, Monto, Numero, usuario, usufecha, usuhora, venta, xmldepeticion, Nothing)
        End Sub
        
        Public Overloads Sub RecargaTiempoAireAsync(ByVal IDPOS As String, ByVal pin As String, ByVal operador As String, ByVal Monto As Double, ByVal Numero As String, ByVal usuario As String, ByVal usufecha As Date, ByVal usuhora As String, ByVal venta As Integer, ByVal xmldepeticion As String, ByVal userState As Object)
            ' The callback delegate is created on first use and then reused by every later async
            ' call of this operation. All of them report through the one
            ' RecargaTiempoAireCompleted event, so userState is the way to tell which call
            ' finished.
            If (Me.RecargaTiempoAireOperationCompleted Is Nothing) Then
                ' AddressOf binds to this instance, so the cached delegate keeps routing
                ' completions to this object's event.
                Me.RecargaTiempoAireOperationCompleted = AddressOf Me.OnRecargaTiempoAireOperationCompleted
            End If
            ' The array here must match, in order and count, the array in the synchronous call
            ' above. Both are mapped onto the same parameter list.
            Me.InvokeAsync("RecargaTiempoAire", New Object() {IDPOS, pin, operador, Monto, Numero, usuario, usufecha, usuhora, venta, xmldepeticion}, Me.RecargaTiempoAireOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs on the context that started the call, which is the UI thread when a form started
        ''' it, so a handler may touch controls. A failed or cancelled call does not throw here; its
        ''' exception and cancel flag travel in the event args.
        ''' </summary>
        Private Sub OnRecargaTiempoAireOperationCompleted(ByVal arg As Object)
            ' The test uses the backing field of the event. With no handler attached, the result,
            ' or the error, is dropped without notice. An async call started with nothing
            ' subscribed gives no sign of its outcome.
            If (Not (Me.RecargaTiempoAireCompletedEvent) Is Nothing) Then
                ' The completion object carries Results, Error, Cancelled and UserState. All four
                ' are passed on below without being inspected.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event is raised with Me as sender. A handler shared by several clients can
                ' tell them apart by that sender.
                RaiseEvent RecargaTiempoAireCompleted(Me, New RecargaTiempoAireCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Version, like the other parameterless operations, sends only the empty wrapper element
        ''' named after the operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.tae.example/Version", RequestNamespace:="http://servicios.tae.example/", ResponseNamespace:="http://servicios.tae.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Version() As String
            ' Invoke blocks the calling thread until the reply arrives or the request fails. A
            ' failure surfaces as an exception here, not as a return value.
            Dim results() As Object = Me.Invoke("Version", New Object(-1) {})
            ' The result is read only from slot 0 of the returned array; Version has no out
            ' parameters that would fill later slots.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState, so this call cannot be singled out later by
        ''' CancelAsync.
        ''' </summary>
        Public Overloads Sub VersionAsync()
            Me.VersionAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Like every Async overload here, it starts the request and returns without waiting for
        ''' it.
        ''' </summary>
        Public Overloads Sub VersionAsync(ByVal userState As Object)
            ' Creates the callback once per instance. Later VersionAsync calls find it set and
            ' skip the assignment.
            If (Me.VersionOperationCompleted Is Nothing) Then
                Me.VersionOperationCompleted = AddressOf Me.OnVersionOperationCompleted
            End If
            ' The callback field is passed by value at this point, so it must already be set by
            ' the test above.
            Me.InvokeAsync("Version", New Object(-1) {}, Me.VersionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once for each VersionAsync call, including one that failed or was cancelled.
        ''' </summary>
        Private Sub OnVersionOperationCompleted(ByVal arg As Object)
            ' Checks the event's backing field so that no args object is built when nobody
            ' listens.
            If (Not (Me.VersionCompletedEvent) Is Nothing) Then
                ' The cast assumes the posted object is the InvokeCompletedEventArgs that
                ' InvokeAsync supplies.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Hands the raw Results array to VersionCompletedEventArgs, which exposes the
                ' reply to the handler.
                RaiseEvent VersionCompleted(Me, New VersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a DataSet. XmlSerializer rebuilds it from the schema and data the service puts
        ''' in the response.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.tae.example/Operadores", RequestNamespace:="http://servicios.tae.example/", ResponseNamespace:="http://servicios.tae.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Operadores() As System.Data.DataSet
            ' No parameters are sent, so the reply depends only on the service's own state.
            Dim results() As Object = Me.Invoke("Operadores", New Object(-1) {})
            ' The cast succeeds for a DataSet or for Nothing. Any other object in slot 0 would
            ' throw InvalidCastException.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub OperadoresAsync()
            Me.OperadoresAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts Operadores without blocking. The DataSet arrives through OperadoresCompleted.
        ''' </summary>
        Public Overloads Sub OperadoresAsync(ByVal userState As Object)
            ' One delegate per operation keeps Operadores completions separate from those of every
            ' other operation.
            If (Me.OperadoresOperationCompleted Is Nothing) Then
                Me.OperadoresOperationCompleted = AddressOf Me.OnOperadoresOperationCompleted
            End If
            ' Uses the same empty array as the synchronous Operadores.
            Me.InvokeAsync("Operadores", New Object(-1) {}, Me.OperadoresOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the posted completion into the OperadoresCompleted event.
        ''' </summary>
        Private Sub OnOperadoresOperationCompleted(ByVal arg As Object)
            ' Skips all work when no handler is attached to OperadoresCompleted.
            If (Not (Me.OperadoresCompletedEvent) Is Nothing) Then
                ' Recovers results, error, cancel flag and userState from the posted object.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the unchanged Results array, whose slot 0 holds the DataSet on success.
                RaiseEvent OperadoresCompleted(Me, New OperadoresCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends one operador value and returns the service's reply as a string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.tae.example/MontosRecargas", RequestNamespace:="http://servicios.tae.example/", ResponseNamespace:="http://servicios.tae.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MontosRecargas(ByVal operador As String) As String
            ' A one-element array, mapped to the single operador parameter.
            Dim results() As Object = Me.Invoke("MontosRecargas", New Object() {operador})
            ' Slot 0 holds the returned string.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards operador with Nothing as userState.
        ''' </summary>
        Public Overloads Sub MontosRecargasAsync(ByVal operador As String)
            Me.MontosRecargasAsync(operador, Nothing)
        End Sub
        
        ''' <summary>
        ''' The same operador goes into the request array below, unchanged.
        ''' </summary>
        Public Overloads Sub MontosRecargasAsync(ByVal operador As String, ByVal userState As Object)
            ' Cached on first use, then shared by later MontosRecargasAsync calls.
            If (Me.MontosRecargasOperationCompleted Is Nothing) Then
                Me.MontosRecargasOperationCompleted = AddressOf Me.OnMontosRecargasOperationCompleted
            End If
            ' The array must match the synchronous call's array, which has the single operador
            ' value.
            Me.InvokeAsync("MontosRecargas", New Object() {operador}, Me.MontosRecargasOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the posted completion into MontosRecargasCompleted.
        ''' </summary>
        Private Sub OnMontosRecargasOperationCompleted(ByVal arg As Object)
            ' Without a handler, the reply is dropped.
            If (Not (Me.MontosRecargasCompletedEvent) Is Nothing) Then
                ' Casts the posted object to get its four parts.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event with the call's own userState, so the handler can match it to
                ' the operador it sent.
                RaiseEvent MontosRecargasCompleted(Me, New MontosRecargasCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' One of four saldo queries, each a separate operation with its own SOAPAction. This one
        ''' sends no parameters.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.tae.example/ConsultaSaldoT", RequestNamespace:="http://servicios.tae.example/", ResponseNamespace:="http://servicios.tae.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ConsultaSaldoT() As String
            ' Empty array: the request body is just the operation's wrapper element.
            Dim results() As Object = Me.Invoke("ConsultaSaldoT", New Object(-1) {})
            ' Returns slot 0 as the string reply.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub ConsultaSaldoTAsync()
            Me.ConsultaSaldoTAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts ConsultaSaldoT and returns at once.
        ''' </summary>
        Public Overloads Sub ConsultaSaldoTAsync(ByVal userState As Object)
            ' Lazily created; it stays Nothing on an instance that never calls
            ' ConsultaSaldoTAsync.
            If (Me.ConsultaSaldoTOperationCompleted Is Nothing) Then
                Me.ConsultaSaldoTOperationCompleted = AddressOf Me.OnConsultaSaldoTOperationCompleted
            End If
            ' Same empty array as the synchronous call.
            Me.InvokeAsync("ConsultaSaldoT", New Object(-1) {}, Me.ConsultaSaldoTOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the posted completion into ConsultaSaldoTCompleted.
        ''' </summary>
        Private Sub OnConsultaSaldoTOperationCompleted(ByVal arg As Object)
            ' Nothing is raised when no handler is attached.
            If (Not (Me.ConsultaSaldoTCompletedEvent) Is Nothing) Then
                ' Extracts the reply, error, cancel flag and userState.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event with all four parts unchanged.
                RaiseEvent ConsultaSaldoTCompleted(Me, New ConsultaSaldoTCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A parameterless saldo query, apart from ConsultaSaldoT by SOAPAction and element name
        ''' only.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.tae.example/ConsultaSaldoO", RequestNamespace:="http://servicios.tae.example/", ResponseNamespace:="http://servicios.tae.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ConsultaSaldoO() As String
            ' Empty parameter array.
            Dim results() As Object = Me.Invoke("ConsultaSaldoO", New Object(-1) {})
            ' Slot 0 is the string reply.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub ConsultaSaldoOAsync()
            Me.ConsultaSaldoOAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking start for ConsultaSaldoO.
        ''' </summary>
        Public Overloads Sub ConsultaSaldoOAsync(ByVal userState As Object)
            ' Set once, then reused for every later ConsultaSaldoOAsync call.
            If (Me.ConsultaSaldoOOperationCompleted Is Nothing) Then
                Me.ConsultaSaldoOOperationCompleted = AddressOf Me.OnConsultaSaldoOOperationCompleted
            End If
            ' Uses the same empty array as the synchronous form.
            Me.InvokeAsync("ConsultaSaldoO", New Object(-1) {}, Me.ConsultaSaldoOOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the posted completion into ConsultaSaldoOCompleted.
        ''' </summary>
        Private Sub OnConsultaSaldoOOperationCompleted(ByVal arg As Object)
            ' Skipped when no handler is attached.
            If (Not (Me.ConsultaSaldoOCompletedEvent) Is Nothing) Then
                ' Casts the posted object to read its four parts.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event with the original userState.
                RaiseEvent ConsultaSaldoOCompleted(Me, New ConsultaSaldoOCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' sXML is sent as the text of one string element. XmlSerializer escapes markup in it, so
        ''' the service receives the XML as characters, not as child elements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.tae.example/ConsultaSaldoSys", RequestNamespace:="http://servicios.tae.example/", ResponseNamespace:="http://servicios.tae.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ConsultaSaldoSys(ByVal sXML As String) As String
            ' The one-element array maps to sXML.
            Dim results() As Object = Me.Invoke("ConsultaSaldoSys", New Object() {sXML})
            ' Returns slot 0 as the string reply.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards sXML with Nothing as userState.
        ''' </summary>
        Public Overloads Sub ConsultaSaldoSysAsync(ByVal sXML As String)
            Me.ConsultaSaldoSysAsync(sXML, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking start. sXML is serialized when the request is built, not here.
        ''' </summary>
        Public Overloads Sub ConsultaSaldoSysAsync(ByVal sXML As String, ByVal userState As Object)
            ' Cached on first use.
            If (Me.ConsultaSaldoSysOperationCompleted Is Nothing) Then
                Me.ConsultaSaldoSysOperationCompleted = AddressOf Me.OnConsultaSaldoSysOperationCompleted
            End If
            ' Must match the synchronous array, which has the single sXML value.
            Me.InvokeAsync("ConsultaSaldoSys", New Object() {sXML}, Me.ConsultaSaldoSysOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the posted completion into ConsultaSaldoSysCompleted.
        ''' </summary>
        Private Sub OnConsultaSaldoSysOperationCompleted(ByVal arg As Object)
            ' Without a handler, the completion is dropped.
            If (Not (Me.ConsultaSaldoSysCompletedEvent) Is Nothing) Then
                ' Recovers results, error, cancel flag and userState.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event with the four parts unchanged.
                RaiseEvent ConsultaSaldoSysCompleted(Me, New ConsultaSaldoSysCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' pin is an Integer here but a String in RecargaTiempoAire, RepDepositos and RepDeposito.
        ''' An Integer cannot carry leading zeros, so code passing one pin to several of these calls
        ''' must convert it for each.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.tae.example/ConsultaSaldo", RequestNamespace:="http://servicios.tae.example/", ResponseNamespace:="http://servicios.tae.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ConsultaSaldo(ByVal idpos As String, ByVal pin As Integer) As String
            ' Order idpos then pin, matching the signature above.
            Dim results() As Object = Me.Invoke("ConsultaSaldo", New Object() {idpos, pin})
            ' Slot 0 holds the string reply.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards idpos and pin with Nothing as userState.
        ''' </summary>
        Public Overloads Sub ConsultaSaldoAsync(ByVal idpos As String, ByVal pin As Integer)
            Me.ConsultaSaldoAsync(idpos, pin, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking start for ConsultaSaldo.
        ''' </summary>
        Public Overloads Sub ConsultaSaldoAsync(ByVal idpos As String, ByVal pin As Integer, ByVal userState As Object)
            ' Created once per instance.
            If (Me.ConsultaSaldoOperationCompleted Is Nothing) Then
                Me.ConsultaSaldoOperationCompleted = AddressOf Me.OnConsultaSaldoOperationCompleted
            End If
            ' Same two values in the same order as the synchronous call.
            Me.InvokeAsync("ConsultaSaldo", New Object() {idpos, pin}, Me.ConsultaSaldoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the posted completion into ConsultaSaldoCompleted.
        ''' </summary>
        Private Sub OnConsultaSaldoOperationCompleted(ByVal arg As Object)
            ' Skipped when nothing is subscribed.
            If (Not (Me.ConsultaSaldoCompletedEvent) Is Nothing) Then
                ' Casts the posted object to its four parts.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event with the original userState.
                RaiseEvent ConsultaSaldoCompleted(Me, New ConsultaSaldoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fifteen parameters, all sent as child elements named exactly as written.
        ''' montonotificacion, a Double, is written by XmlSerializer with a period as decimal
        ''' separator, whatever the machine's culture.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.tae.example/AltaPDV", RequestNamespace:="http://servicios.tae.example/", ResponseNamespace:="http://servicios.tae.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AltaPDV(ByVal IDPOS As String, ByVal pin As Integer, ByVal nombre As String, ByVal direccion As String, ByVal ciudad As String, ByVal estado As String, ByVal telefono As String, ByVal correo As String, ByVal cadena As String, ByVal giro As String, ByVal negocio As String, ByVal enviarPublicidad As Integer, ByVal celular As String, ByVal notificacion As Integer, ByVal montonotificacion As Double) As String
            ' The array order must stay that of the signature. Swapping two String values such as
            ' ciudad and estado would compile and silently send each under the other's element
            ' name.
            Dim results() As Object = Me.Invoke("AltaPDV", New Object() {IDPOS, pin, nombre, direccion, ciudad, estado, telefono, correo, cadena, giro, negocio, enviarPublicidad, celular, notificacion, montonotificacion})
            ' Slot 0 holds the string reply.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards all fifteen values with Nothing as userState.
        ''' </summary>
        Public Overloads Sub AltaPDVAsync(ByVal IDPOS As String, ByVal pin As Integer, ByVal nombre As String, ByVal direccion As String, ByVal ciudad As String, ByVal estado As String, ByVal telefono As String, ByVal correo As String, ByVal cadena As String, ByVal giro As String, ByVal negocio As String, ByVal enviarPublicidad As Integer, ByVal celular As String, ByVal notificacion As Integer, ByVal montonotificacion As Double)
            Me.AltaPDVAsync(IDPOS, pin, nombre, direccion, ciudad, estado, telefono, correo, cadena, giro, negocio, enviarPublicidad, celular, notificacion, montonotificacion, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking start. userState is an extra sixteenth argument and is not sent to the
        ''' service.
        ''' </summary>
        Public Overloads Sub AltaPDVAsync(ByVal IDPOS As String, ByVal pin As Integer, ByVal nombre As String, ByVal direccion As String, ByVal ciudad As String, ByVal estado As String, ByVal telefono As String, ByVal correo As String, ByVal cadena As String, ByVal giro As String, ByVal negocio As String, ByVal enviarPublicidad As Integer, ByVal celular As String, ByVal notificacion As Integer, ByVal montonotificacion As Double, ByVal userState As Object)
            ' Cached on first use.
            If (Me.AltaPDVOperationCompleted Is Nothing) Then
                Me.AltaPDVOperationCompleted = AddressOf Me.OnAltaPDVOperationCompleted
            End If
            ' Must match, value for value and in order, the array in the synchronous AltaPDV.
            Me.InvokeAsync("AltaPDV", New Object() {IDPOS, pin, nombre, direccion, ciudad, estado, telefono, correo, cadena, giro, negocio, enviarPublicidad, celular, notificacion, montonotificacion}, Me.AltaPDVOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the posted completion into AltaPDVCompleted.
        ''' </summary>
        Private Sub OnAltaPDVOperationCompleted(ByVal arg As Object)
            ' Without a handler, the reply or error is dropped.
            If (Not (Me.AltaPDVCompletedEvent) Is Nothing) Then
                ' Casts the posted object to read its parts.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event with the four parts unchanged.
                RaiseEvent AltaPDVCompleted(Me, New AltaPDVCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Seven values; f_operacion is a Date sent as an XML dateTime, and monto is a Double.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.tae.example/RepDepositos", RequestNamespace:="http://servicios.tae.example/", ResponseNamespace:="http://servicios.tae.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RepDepositos(ByVal idpos As String, ByVal pin As String, ByVal monto As Double, ByVal banco As String, ByVal referencia As String, ByVal mensaje As String, ByVal f_operacion As Date) As String
            ' Same order as the signature. RepDeposito below adds cuenta between banco and
            ' referencia.
            Dim results() As Object = Me.Invoke("RepDepositos", New Object() {idpos, pin, monto, banco, referencia, mensaje, f_operacion})
            ' Slot 0 is the string reply.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards the seven values with Nothing as userState.
        ''' </summary>
        Public Overloads Sub RepDepositosAsync(ByVal idpos As String, ByVal pin As String, ByVal monto As Double, ByVal banco As String, ByVal referencia As String, ByVal mensaje As String, ByVal f_operacion As Date)
            Me.RepDepositosAsync(idpos, pin, monto, banco, referencia, mensaje, f_operacion, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking start for RepDepositos.
        ''' </summary>
        Public Overloads Sub RepDepositosAsync(ByVal idpos As String, ByVal pin As String, ByVal monto As Double, ByVal banco As String, ByVal referencia As String, ByVal mensaje As String, ByVal f_operacion As Date, ByVal userState As Object)
            ' Created once per instance.
            If (Me.RepDepositosOperationCompleted Is Nothing) Then
                Me.RepDepositosOperationCompleted = AddressOf Me.OnRepDepositosOperationCompleted
            End If
            ' The array must match the synchronous RepDepositos array.
            Me.InvokeAsync("RepDepositos", New Object() {idpos, pin, monto, banco, referencia, mensaje, f_operacion}, Me.RepDepositosOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the posted completion into RepDepositosCompleted.
        ''' </summary>
        Private Sub OnRepDepositosOperationCompleted(ByVal arg As Object)
            ' Skipped with no handler attached.
            If (Not (Me.RepDepositosCompletedEvent) Is Nothing) Then
                ' Casts the posted object to its four parts.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event with the original userState.
                RaiseEvent RepDepositosCompleted(Me, New RepDepositosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Differs from RepDepositos by the extra cuenta value and by its own SOAPAction. The two
        ''' operations are not interchangeable.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.tae.example/RepDeposito", RequestNamespace:="http://servicios.tae.example/", ResponseNamespace:="http://servicios.tae.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RepDeposito(ByVal idpos As String, ByVal pin As String, ByVal monto As Double, ByVal banco As String, ByVal cuenta As String, ByVal referencia As String, ByVal mensaje As String, ByVal f_operacion As Date) As String
            ' cuenta is the fifth slot. Putting it anywhere else would shift referencia, mensaje
            ' and f_operacion to the wrong parameters.
            Dim results() As Object = Me.Invoke("RepDeposito", New Object() {idpos, pin, monto, banco, cuenta, referencia, mensaje, f_operacion})
            ' Slot 0 holds the string reply.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards the eight values with Nothing as userState.
        ''' </summary>
        Public Overloads Sub RepDepositoAsync(ByVal idpos As String, ByVal pin As String, ByVal monto As Double, ByVal banco As String, ByVal cuenta As String, ByVal referencia As String, ByVal mensaje As String, ByVal f_operacion As Date)
            Me.RepDepositoAsync(idpos, pin, monto, banco, cuenta, referencia, mensaje, f_operacion, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking start for RepDeposito.
        ''' </summary>
        Public Overloads Sub RepDepositoAsync(ByVal idpos As String, ByVal pin As String, ByVal monto As Double, ByVal banco As String, ByVal cuenta As String, ByVal referencia As String, ByVal mensaje As String, ByVal f_operacion As Date, ByVal userState As Object)
            ' Cached on first use, apart from the RepDepositos callback.
            If (Me.RepDepositoOperationCompleted Is Nothing) Then
                Me.RepDepositoOperationCompleted = AddressOf Me.OnRepDepositoOperationCompleted
            End If
            ' Must match the synchronous RepDeposito array in order and count.
            Me.InvokeAsync("RepDeposito", New Object() {idpos, pin, monto, banco, cuenta, referencia, mensaje, f_operacion}, Me.RepDepositoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the posted completion into RepDepositoCompleted.
        ''' </summary>
        Private Sub OnRepDepositoOperationCompleted(ByVal arg As Object)
            ' Without a handler, the completion is dropped.
            If (Not (Me.RepDepositoCompletedEvent) Is Nothing) Then
                ' Recovers the four parts of the completion.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event with them unchanged.
                RaiseEvent RepDepositoCompleted(Me, New RepDepositoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns an Integer. Under Option Strict Off, CType of a Nothing slot to Integer gives 0
        ''' rather than throwing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.tae.example/TraeSiguiente", RequestNamespace:="http://servicios.tae.example/", ResponseNamespace:="http://servicios.tae.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TraeSiguiente(ByVal dato As String) As Integer
            ' The one-element array maps to dato.
            Dim results() As Object = Me.Invoke("TraeSiguiente", New Object() {dato})
            ' Converts slot 0 to Integer.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards dato with Nothing as userState.
        ''' </summary>
        Public Overloads Sub TraeSiguienteAsync(ByVal dato As String)
            Me.TraeSiguienteAsync(dato, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking start for TraeSiguiente.
        ''' </summary>
        Public Overloads Sub TraeSiguienteAsync(ByVal dato As String, ByVal userState As Object)
            ' Created once per instance.
            If (Me.TraeSiguienteOperationCompleted Is Nothing) Then
                Me.TraeSiguienteOperationCompleted = AddressOf Me.OnTraeSiguienteOperationCompleted
            End If
            ' Same single value as the synchronous call.
            Me.InvokeAsync("TraeSiguiente", New Object() {dato}, Me.TraeSiguienteOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the posted completion into TraeSiguienteCompleted.
        ''' </summary>
        Private Sub OnTraeSiguienteOperationCompleted(ByVal arg As Object)
            ' Skipped when no handler is attached.
            If (Not (Me.TraeSiguienteCompletedEvent) Is Nothing) Then
                ' Casts the posted object to read its parts.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event. The Integer result stays boxed in the Results array.
                RaiseEvent TraeSiguienteCompleted(Me, New TraeSiguienteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns an Integer. VerificaIDPOS, which also takes a pin, returns a string instead.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.tae.example/VerificaID", RequestNamespace:="http://servicios.tae.example/", ResponseNamespace:="http://servicios.tae.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function VerificaID(ByVal id As String) As Integer
            ' The one-element array maps to id.
            Dim results() As Object = Me.Invoke("VerificaID", New Object() {id})
            ' Slot 0 is converted to Integer; a Nothing there becomes 0.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards id with Nothing as userState.
        ''' </summary>
        Public Overloads Sub VerificaIDAsync(ByVal id As String)
            Me.VerificaIDAsync(id, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking start for VerificaID.
        ''' </summary>
        Public Overloads Sub VerificaIDAsync(ByVal id As String, ByVal userState As Object)
            ' Cached on first use.
            If (Me.VerificaIDOperationCompleted Is Nothing) Then
                Me.VerificaIDOperationCompleted = AddressOf Me.OnVerificaIDOperationCompleted
            End If
            ' Same single value as the synchronous form.
            Me.InvokeAsync("VerificaID", New Object() {id}, Me.VerificaIDOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the posted completion into VerificaIDCompleted.
        ''' </summary>
        Private Sub OnVerificaIDOperationCompleted(ByVal arg As Object)
            ' Without a handler, the result is dropped.
            If (Not (Me.VerificaIDCompletedEvent) Is Nothing) Then
                ' Casts the posted object to its four parts.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event with the original userState.
                RaiseEvent VerificaIDCompleted(Me, New VerificaIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes id and an Integer pin. The wire element names are id and pin, not idpos.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.tae.example/VerificaIDPOS", RequestNamespace:="http://servicios.tae.example/", ResponseNamespace:="http://servicios.tae.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function VerificaIDPOS(ByVal id As String, ByVal pin As Integer) As String
            ' Order id then pin.
            Dim results() As Object = Me.Invoke("VerificaIDPOS", New Object() {id, pin})
            ' Slot 0 holds the string reply.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards id and pin with Nothing as userState.
        ''' </summary>
        Public Overloads Sub VerificaIDPOSAsync(ByVal id As String, ByVal pin As Integer)
            Me.VerificaIDPOSAsync(id, pin, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking start for VerificaIDPOS.
        ''' </summary>
        Public Overloads Sub VerificaIDPOSAsync(ByVal id As String, ByVal pin As Integer, ByVal userState As Object)
            ' Created once per instance.
            If (Me.VerificaIDPOSOperationCompleted Is Nothing) Then
                Me.VerificaIDPOSOperationCompleted = AddressOf Me.OnVerificaIDPOSOperationCompleted
            End If
            ' Must match the synchronous array.
            Me.InvokeAsync("VerificaIDPOS", New Object() {id, pin}, Me.VerificaIDPOSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the posted completion into VerificaIDPOSCompleted.
        ''' </summary>
        Private Sub OnVerificaIDPOSOperationCompleted(ByVal arg As Object)
            ' Skipped with no handler attached.
            If (Not (Me.VerificaIDPOSCompletedEvent) Is Nothing) Then
                ' Recovers the four parts of the completion.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event with them unchanged.
                RaiseEvent VerificaIDPOSCompleted(Me, New VerificaIDPOSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The capitalized names Pin and Correo become the element names. Changing their case
        ''' changes the request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.tae.example/RecuperaDatosDeIDPOS", RequestNamespace:="http://servicios.tae.example/", ResponseNamespace:="http://servicios.tae.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RecuperaDatosDeIDPOS(ByVal IDPOS As String, ByVal Pin As Integer, ByVal Correo As String) As String
            ' Order IDPOS, Pin, Correo, as in the signature.
            Dim results() As Object = Me.Invoke("RecuperaDatosDeIDPOS", New Object() {IDPOS, Pin, Correo})
            ' Slot 0 is the string reply.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards the three values with Nothing as userState.
        ''' </summary>
        Public Overloads Sub RecuperaDatosDeIDPOSAsync(ByVal IDPOS As String, ByVal Pin As Integer, ByVal Correo As String)
            Me.RecuperaDatosDeIDPOSAsync(IDPOS, Pin, Correo, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking start for RecuperaDatosDeIDPOS.
        ''' </summary>
        Public Overloads Sub RecuperaDatosDeIDPOSAsync(ByVal IDPOS As String, ByVal Pin As Integer, ByVal Correo As String, ByVal userState As Object)
            ' Cached on first use.
            If (Me.RecuperaDatosDeIDPOSOperationCompleted Is Nothing) Then
                Me.RecuperaDatosDeIDPOSOperationCompleted = AddressOf Me.OnRecuperaDatosDeIDPOSOperationCompleted
            End If
            ' Same three values in the same order as the synchronous call.
            Me.InvokeAsync("RecuperaDatosDeIDPOS", New Object() {IDPOS, Pin, Correo}, Me.RecuperaDatosDeIDPOSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the posted completion into RecuperaDatosDeIDPOSCompleted.
        ''' </summary>
        Private Sub OnRecuperaDatosDeIDPOSOperationCompleted(ByVal arg As Object)
            ' Without a handler, the completion is dropped.
            If (Not (Me.RecuperaDatosDeIDPOSCompletedEvent) Is Nothing) Then
                ' Casts the posted object to read its parts.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event with the original userState.
                RaiseEvent RecuperaDatosDeIDPOSCompleted(Me, New RecuperaDatosDeIDPOSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Parameterless and string-typed, unlike ConsultaBanco, which returns a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.tae.example/ConsultaCtaBanco", RequestNamespace:="http://servicios.tae.example/", ResponseNamespace:="http://servicios.tae.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ConsultaCtaBanco() As String
            ' Empty parameter array.
            Dim results() As Object = Me.Invoke("ConsultaCtaBanco", New Object(-1) {})
            ' Slot 0 is the string reply.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub ConsultaCtaBancoAsync()
            Me.ConsultaCtaBancoAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking start for ConsultaCtaBanco.
        ''' </summary>
        Public Overloads Sub ConsultaCtaBancoAsync(ByVal userState As Object)
            ' Created once per instance.
            If (Me.ConsultaCtaBancoOperationCompleted Is Nothing) Then
                Me.ConsultaCtaBancoOperationCompleted = AddressOf Me.OnConsultaCtaBancoOperationCompleted
            End If
            ' Same empty array as the synchronous form.
            Me.InvokeAsync("ConsultaCtaBanco", New Object(-1) {}, Me.ConsultaCtaBancoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the posted completion into ConsultaCtaBancoCompleted.
        ''' </summary>
        Private Sub OnConsultaCtaBancoOperationCompleted(ByVal arg As Object)
            ' Skipped when nothing is subscribed.
            If (Not (Me.ConsultaCtaBancoCompletedEvent) Is Nothing) Then
                ' Casts the posted object to its four parts.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event with them unchanged.
                RaiseEvent ConsultaCtaBancoCompleted(Me, New ConsultaCtaBancoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Parameterless and returns a DataSet built from the response.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.tae.example/ConsultaBanco", RequestNamespace:="http://servicios.tae.example/", ResponseNamespace:="http://servicios.tae.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ConsultaBanco() As System.Data.DataSet
            ' Empty parameter array.
            Dim results() As Object = Me.Invoke("ConsultaBanco", New Object(-1) {})
            ' Casts slot 0 to DataSet; Nothing passes through.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub ConsultaBancoAsync()
            Me.ConsultaBancoAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking start for ConsultaBanco.
        ''' </summary>
        Public Overloads Sub ConsultaBancoAsync(ByVal userState As Object)
            ' Cached on first use.
            If (Me.ConsultaBancoOperationCompleted Is Nothing) Then
                Me.ConsultaBancoOperationCompleted = AddressOf Me.OnConsultaBancoOperationCompleted
            End If
            ' Same empty array as the synchronous call.
            Me.InvokeAsync("ConsultaBanco", New Object(-1) {}, Me.ConsultaBancoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the posted completion into ConsultaBancoCompleted.
        ''' </summary>
        Private Sub OnConsultaBancoOperationCompleted(ByVal arg As Object)
            ' Without a handler, the DataSet is dropped.
            If (Not (Me.ConsultaBancoCompletedEvent) Is Nothing) Then
                ' Recovers the four parts of the completion.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event with the original userState.
                RaiseEvent ConsultaBancoCompleted(Me, New ConsultaBancoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends one banco string and returns a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.tae.example/ConsultaCuentas", RequestNamespace:="http://servicios.tae.example/", ResponseNamespace:="http://servicios.tae.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ConsultaCuentas(ByVal banco As String) As System.Data.DataSet
            ' The one-element array maps to banco.
            Dim results() As Object = Me.Invoke("ConsultaCuentas", New Object() {banco})
            ' Casts slot 0 to DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards banco with Nothing as userState.
        ''' </summary>
        Public Overloads Sub ConsultaCuentasAsync(ByVal banco As String)
            Me.ConsultaCuentasAsync(banco, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking start for ConsultaCuentas.
        ''' </summary>
        Public Overloads Sub ConsultaCuentasAsync(ByVal banco As String, ByVal userState As Object)
            ' Created once per instance.
            If (Me.ConsultaCuentasOperationCompleted Is Nothing) Then
                Me.ConsultaCuentasOperationCompleted = AddressOf Me.OnConsultaCuentasOperationCompleted
            End If
            ' Same single value as the synchronous form.
            Me.InvokeAsync("ConsultaCuentas", New Object() {banco}, Me.ConsultaCuentasOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the posted completion into ConsultaCuentasCompleted.
        ''' </summary>
        Private Sub OnConsultaCuentasOperationCompleted(ByVal arg As Object)
            ' Skipped with no handler attached.
            If (Not (Me.ConsultaCuentasCompletedEvent) Is Nothing) Then
                ' Casts the posted object to read its parts.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event with them unchanged.
                RaiseEvent ConsultaCuentasCompleted(Me, New ConsultaCuentasCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same parameter shape as ConsultaDespositos: an IdPOS and two Dates sent as XML dateTime
        ''' values. The code does not check that fInicial comes before FFinal.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.tae.example/ConsultaRecargas", RequestNamespace:="http://servicios.tae.example/", ResponseNamespace:="http://servicios.tae.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ConsultaRecargas(ByVal IdPOS As String, ByVal fInicial As Date, ByVal FFinal As Date) As System.Data.DataSet
            ' Order IdPOS, fInicial, FFinal. Swapping the two Dates would compile and send the
            ' range reversed.
            Dim results() As Object = Me.Invoke("ConsultaRecargas", New Object() {IdPOS, fInicial, FFinal})
            ' Casts slot 0 to DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards the three values with Nothing as userState.
        ''' </summary>
        Public Overloads Sub ConsultaRecargasAsync(ByVal IdPOS As String, ByVal fInicial As Date, ByVal FFinal As Date)
            Me.ConsultaRecargasAsync(IdPOS, fInicial, FFinal, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking start for ConsultaRecargas.
        ''' </summary>
        Public Overloads Sub ConsultaRecargasAsync(ByVal IdPOS As String, ByVal fInicial As Date, ByVal FFinal As Date, ByVal userState As Object)
            ' Cached on first use.
            If (Me.ConsultaRecargasOperationCompleted Is Nothing) Then
                Me.ConsultaRecargasOperationCompleted = AddressOf Me.OnConsultaRecargasOperationCompleted
            End If
            ' Must match the synchronous array, including the order of the two Dates.
            Me.InvokeAsync("ConsultaRecargas", New Object() {IdPOS, fInicial, FFinal}, Me.ConsultaRecargasOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the posted completion into ConsultaRecargasCompleted.
        ''' </summary>
        Private Sub OnConsultaRecargasOperationCompleted(ByVal arg As Object)
            ' Without a handler, the DataSet is dropped.
            If (Not (Me.ConsultaRecargasCompletedEvent) Is Nothing) Then
                ' Recovers the four parts of the completion.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event with the original userState.
                RaiseEvent ConsultaRecargasCompleted(Me, New ConsultaRecargasCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The operation name string, the SOAPAction and the method name all use this same
        ''' spelling. Correcting only one of them breaks the call.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.tae.example/ConsultaDespositos", RequestNamespace:="http://servicios.tae.example/", ResponseNamespace:="http://servicios.tae.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ConsultaDespositos(ByVal IdPOS As String, ByVal fInicial As Date, ByVal FFinal As Date) As System.Data.DataSet
            ' Order IdPOS, fInicial, FFinal, as in ConsultaRecargas.
            Dim results() As Object = Me.Invoke("ConsultaDespositos", New Object() {IdPOS, fInicial, FFinal})
            ' Casts slot 0 to DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards the three values with Nothing as userState.
        ''' </summary>
        Public Overloads Sub ConsultaDespositosAsync(ByVal IdPOS As String, ByVal fInicial As Date, ByVal FFinal As Date)
            Me.ConsultaDespositosAsync(IdPOS, fInicial, FFinal, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking start for ConsultaDespositos.
        ''' </summary>
        Public Overloads Sub ConsultaDespositosAsync(ByVal IdPOS As String, ByVal fInicial As Date, ByVal FFinal As Date, ByVal userState As Object)
            ' Created once per instance.
            If (Me.ConsultaDespositosOperationCompleted Is Nothing) Then
                Me.ConsultaDespositosOperationCompleted = AddressOf Me.OnConsultaDespositosOperationCompleted
            End If
            ' Same values and order as the synchronous call.
            Me.InvokeAsync("ConsultaDespositos", New Object() {IdPOS, fInicial, FFinal}, Me.ConsultaDespositosOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the posted completion into ConsultaDespositosCompleted.
        ''' </summary>
        Private Sub OnConsultaDespositosOperationCompleted(ByVal arg As Object)
            ' Skipped when nothing is subscribed.
            If (Not (Me.ConsultaDespositosCompletedEvent) Is Nothing) Then
                ' Casts the posted object to read its parts.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event with them unchanged.
                RaiseEvent ConsultaDespositosCompleted(Me, New ConsultaDespositosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Parameterless, with a string result.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.tae.example/Mensajes", RequestNamespace:="http://servicios.tae.example/", ResponseNamespace:="http://servicios.tae.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Mensajes() As String
            ' Empty parameter array.
            Dim results() As Object = Me.Invoke("Mensajes", New Object(-1) {})
            ' Slot 0 is the string reply.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub MensajesAsync()
            Me.MensajesAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking start for Mensajes.
        ''' </summary>
        Public Overloads Sub MensajesAsync(ByVal userState As Object)
            ' Cached on first use.
            If (Me.MensajesOperationCompleted Is Nothing) Then
                Me.MensajesOperationCompleted = AddressOf Me.OnMensajesOperationCompleted
            End If
            ' Same empty array as the synchronous form.
            Me.InvokeAsync("Mensajes", New Object(-1) {}, Me.MensajesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the posted completion into MensajesCompleted.
        ''' </summary>
        Private Sub OnMensajesOperationCompleted(ByVal arg As Object)
            ' Without a handler, the reply is dropped.
            If (Not (Me.MensajesCompletedEvent) Is Nothing) Then
                ' Recovers the four parts of the completion.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event with the original userState.
                RaiseEvent MensajesCompleted(Me, New MensajesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Parameterless, with a string result; its own SOAPAction separates it from Mensajes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.tae.example/Avisos", RequestNamespace:="http://servicios.tae.example/", ResponseNamespace:="http://servicios.tae.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Avisos() As String
            ' Empty parameter array.
            Dim results() As Object = Me.Invoke("Avisos", New Object(-1) {})
            ' Slot 0 is the string reply.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub AvisosAsync()
            Me.AvisosAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking start for Avisos.
        ''' </summary>
        Public Overloads Sub AvisosAsync(ByVal userState As Object)
            ' Created once per instance.
            If (Me.AvisosOperationCompleted Is Nothing) Then
                Me.AvisosOperationCompleted = AddressOf Me.OnAvisosOperationCompleted
            End If
            ' Same empty array as the synchronous call.
            Me.InvokeAsync("Avisos", New Object(-1) {}, Me.AvisosOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the posted completion into AvisosCompleted.
        ''' </summary>
        Private Sub OnAvisosOperationCompleted(ByVal arg As Object)
            ' Skipped with no handler attached.
            If (Not (Me.AvisosCompletedEvent) Is Nothing) Then
                ' Casts the posted object to its four parts.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event with them unchanged.
                RaiseEvent AvisosCompleted(Me, New AvisosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a string from the service. The request still goes to the current Url, and the
        ''' reply does not alter it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.tae.example/URLdeServicio", RequestNamespace:="http://servicios.tae.example/", ResponseNamespace:="http://servicios.tae.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function URLdeServicio() As String
            ' Empty parameter array.
            Dim results() As Object = Me.Invoke("URLdeServicio", New Object(-1) {})
            ' Slot 0 is the string reply.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub URLdeServicioAsync()
            Me.URLdeServicioAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking start for URLdeServicio.
        ''' </summary>
        Public Overloads Sub URLdeServicioAsync(ByVal userState As Object)
            ' Cached on first use.
            If (Me.URLdeServicioOperationCompleted Is Nothing) Then
                Me.URLdeServicioOperationCompleted = AddressOf Me.OnURLdeServicioOperationCompleted
            End If
            ' Same empty array as the synchronous form.
            Me.InvokeAsync("URLdeServicio", New Object(-1) {}, Me.URLdeServicioOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the posted completion into URLdeServicioCompleted.
        ''' </summary>
        Private Sub OnURLdeServicioOperationCompleted(ByVal arg As Object)
            ' Without a handler, the reply is dropped.
            If (Not (Me.URLdeServicioCompletedEvent) Is Nothing) Then
                ' Recovers the four parts of the completion.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event with the original userState.
                RaiseEvent URLdeServicioCompleted(Me, New URLdeServicioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends one Numero string and returns a string reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.tae.example/Pruebas", RequestNamespace:="http://servicios.tae.example/", ResponseNamespace:="http://servicios.tae.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Pruebas(ByVal Numero As String) As String
            ' The one-element array maps to Numero, whose capital N is part of the element name.
            Dim results() As Object = Me.Invoke("Pruebas", New Object() {Numero})
            ' Slot 0 is the string reply.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards Numero with Nothing as userState.
        ''' </summary>
        Public Overloads Sub PruebasAsync(ByVal Numero As String)
            Me.PruebasAsync(Numero, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking start for Pruebas.
        ''' </summary>
        Public Overloads Sub PruebasAsync(ByVal Numero As String, ByVal userState As Object)
            ' Created once per instance.
            If (Me.PruebasOperationCompleted Is Nothing) Then
                Me.PruebasOperationCompleted = AddressOf Me.OnPruebasOperationCompleted
            End If
            ' Same single value as the synchronous call.
            Me.InvokeAsync("Pruebas", New Object() {Numero}, Me.PruebasOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the posted completion into PruebasCompleted.
        ''' </summary>
        Private Sub OnPruebasOperationCompleted(ByVal arg As Object)
            ' Skipped when nothing is subscribed.
            If (Not (Me.PruebasCompletedEvent) Is Nothing) Then
                ' Casts the posted object to read its parts.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event with the four parts unchanged.
                RaiseEvent PruebasCompleted(Me, New PruebasCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending async call started with this same userState object. Calls started
        ''' through the overloads without userState pass Nothing. The synchronous methods cannot be
        ''' cancelled here.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Only forwards to the base. Because this method Shadows, a base-typed reference
            ' reaches the same base method directly.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A missing address is treated as not local, so the first Url assignment, made while
            ' MyBase.Url is still unset, never reaches the New Uri call through this check.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                ' Returning False here also makes the constructor mark the credential choice
                ' explicit when the setting is empty.
                Return false
            End If
            ' A relative or malformed address makes New Uri throw UriFormatException, which
            ' reaches whichever caller, the constructor or the Url setter, asked.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Both tests must pass. The host comparison ignores case, so LOCALHOST and localhost
            ' both match, but any other name or an IP address does not.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                ' Reached only for a localhost address on a port of 1024 or above.
                Return true
            End If
            ' Every other parsed address, including localhost on a port below 1024, counts as not
            ' local.
            Return false
        End Function
    End Class
    
End Namespace
