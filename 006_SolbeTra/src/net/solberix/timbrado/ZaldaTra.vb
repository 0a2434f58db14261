' A SOAP client for one remote service: each operation has a blocking function that sends its
' arguments through Invoke and returns the first response value, plus two Async overloads that
' send the same request through InvokeAsync and report back through a matching Completed event.
' The endpoint comes from application settings in the constructor. The Url and
' UseDefaultCredentials properties hide the base ones so that moving from a localhost endpoint to
' a remote one drops default credentials, unless the caller chose them. Each operation owns one
' callback field, created on its first async call and reused afterwards, which routes completions
' to that operation's private handler and event. Pending async calls are cancelled through
' CancelAsync with the userState given when they were started.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace net.solberix.timbrado
    
    ''' <summary>
    ''' Inheriting SoapHttpClientProtocol supplies the HTTP transport, XML serialization and async
    ''' bookkeeping; every SoapDocumentMethod below belongs to the binding named here.
    ''' DebuggerStepThrough makes the debugger step over these members, and the designer category
    ''' keeps design tools from opening the class as a visual component.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ZaldaTraSoap", [Namespace]:="http://evlalor.com/")>  _
    Public Class ZaldaTra
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Delegate InvokeAsync calls when a recuperaFacturaPerdida request ends. It stays Nothing
        ''' until the first async call of that operation, then is reused for every later one; the
        ''' fields below follow the same pattern, one per operation.
        ''' </summary>
        Private recuperaFacturaPerdidaOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Bound to OnrfcRegistradoOperationCompleted by the first rfcRegistradoAsync call, so
        ''' creating proxies that never call it costs no delegate.
        ''' </summary>
        Private rfcRegistradoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private enviaMensajeCorreoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private recuperaListaFacturaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private recuperaFacturaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private recuperaAddendaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private recuperaDatosAdicionalesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private cancelaFacturaRFacilOperationCompleted As System.Threading.SendOrPostCallback
        
        Private cancelaFacturaOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' TimbreOld, Timbre, Timbre2 and Timbre3 each keep their own callback field, so their
        ''' completions reach only their own events even though their argument lists overlap.
        ''' </summary>
        Private TimbreOldOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ventaFacturadaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private salvaVentaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private timbradoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Timbre2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private Timbre3OperationCompleted As System.Threading.SendOrPostCallback
        
        Private TimbreOperationCompleted As System.Threading.SendOrPostCallback
        
        Private uuidSerieFolioOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Last of the per-operation callbacks; adding an operation means adding a field like this,
        ''' an event, a handler and the three calling methods together.
        ''' </summary>
        Private ObtenerTimbreOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the caller has set UseDefaultCredentials, or when the constructor saw a
        ''' non-local endpoint. While False, the Url setter may switch default credentials off by
        ''' itself; only the constructor and the two hiding properties write this flag.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Points the proxy at the endpoint stored in settings and records whether default
        ''' credentials were turned on automatically rather than by the caller.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url runs the hiding setter rather than the base one. The
            ' setting value must be an absolute URI, because IsLocalFileSystemWebService hands it
            ' to the Uri constructor.
            Me.Url = My.MySettings.Default.GalviRen_net_solberix_timbrado_ZaldaTra
            ' A localhost endpoint on port 1024 or higher gets default credentials switched on
            ' automatically.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This goes through the hiding setter, which marks the flag as explicit; the next
                ' line has to come after it to undo that mark, since here the choice was
                ' automatic.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local endpoint counts as explicitly configured, so for this instance later
                ' Url changes never alter UseDefaultCredentials on their own.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Hides the base Url so that leaving a local endpoint can clear the default credentials
        ''' the constructor enabled.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three must hold: the URL being replaced is local on a high port, the caller
                ' never set UseDefaultCredentials, and the new URL is not local. Example: built
                ' with host localhost and port 8080, the flag is False; assigning a remote host
                ' makes all three true and default credentials go off, while assigning localhost
                ' on port 9090 keeps them on.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes MyBase directly so the flag stays False and keeps meaning that the
                    ' caller made no choice; going through Me.UseDefaultCredentials would mark it
                    ' explicit.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The test above reads MyBase.Url before this assignment, so it compares the old
                ' URL with value; storing first would make both sides refer to the new URL.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Hides the base property only to record that the caller made a choice about credentials.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' From here on the Url setter leaves credentials alone, even when the value
                ' written equals the current one.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised through OnrecuperaFacturaPerdidaOperationCompleted once an async call ends,
        ''' whether with a result, an error or a cancellation. It is posted to the synchronization
        ''' context captured when the Async method was called, so a UI thread that started the call
        ''' also receives the event.
        ''' </summary>
        Public Event recuperaFacturaPerdidaCompleted As recuperaFacturaPerdidaCompletedEventHandler
        
        ''' <summary>
        ''' Only rfcRegistradoAsync calls lead here; the blocking rfcRegistrado returns its Boolean
        ''' directly and raises nothing.
        ''' </summary>
        Public Event rfcRegistradoCompleted As rfcRegistradoCompletedEventHandler
        
        Public Event enviaMensajeCorreoCompleted As enviaMensajeCorreoCompletedEventHandler
        
        Public Event recuperaListaFacturaCompleted As recuperaListaFacturaCompletedEventHandler
        
        Public Event recuperaFacturaCompleted As recuperaFacturaCompletedEventHandler
        
        Public Event recuperaAddendaCompleted As recuperaAddendaCompletedEventHandler
        
        Public Event recuperaDatosAdicionalesCompleted As recuperaDatosAdicionalesCompletedEventHandler
        
        Public Event cancelaFacturaRFacilCompleted As cancelaFacturaRFacilCompletedEventHandler
        
        ''' <summary>
        ''' cancelaFactura and cancelaFacturaRFacil have separate events, so a handler on one never
        ''' sees completions of the other.
        ''' </summary>
        Public Event cancelaFacturaCompleted As cancelaFacturaCompletedEventHandler
        
        Public Event TimbreOldCompleted As TimbreOldCompletedEventHandler
        
        Public Event ventaFacturadaCompleted As ventaFacturadaCompletedEventHandler
        
        Public Event salvaVentaCompleted As salvaVentaCompletedEventHandler
        
        Public Event timbradoCompleted As timbradoCompletedEventHandler
        
        Public Event Timbre2Completed As Timbre2CompletedEventHandler
        
        Public Event Timbre3Completed As Timbre3CompletedEventHandler
        
        Public Event TimbreCompleted As TimbreCompletedEventHandler
        
        Public Event uuidSerieFolioCompleted As uuidSerieFolioCompletedEventHandler
        
        ''' <summary>
        ''' Last of the per-operation events; all of them carry the same four pieces of completion
        ''' data wrapped in an operation-specific args type.
        ''' </summary>
        Public Event ObtenerTimbreCompleted As ObtenerTimbreCompletedEventHandler
        
        ''' <summary>
        ''' The action and namespaces here become the SOAPAction header and the XML namespace of the
        ''' request and response wrappers. Literal with Wrapped sends one element named after the
        ''' operation, holding one child per parameter in declaration order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://evlalor.com/recuperaFacturaPerdida", RequestNamespace:="http://evlalor.com/", ResponseNamespace:="http://evlalor.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function recuperaFacturaPerdida(ByVal xmlSolicitud As String, ByVal rfc As String, ByVal usuario As String, ByVal password As String, ByVal serie As String, ByVal folio As String) As String
            ' Invoke finds this method by the name string and serializes the array positionally
            ' against its parameter list, so the string and the element order must track the
            ' signature exactly. The call blocks until the response arrives; a SOAP fault surfaces
            ' as a thrown SoapException and transport failures as WebException.
            Dim results() As Object = Me.Invoke("recuperaFacturaPerdida", New Object() {xmlSolicitud, rfc, usuario, password, serie, folio})
            ' The return value is the first element of the deserialized response; CType leaves a
            ' Nothing there as Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so handlers of the completion event see Nothing in
        ''' UserState.
        ''' </summary>
        Public Overloads Sub recuperaFacturaPerdidaAsync(ByVal xmlSolicitud As String, ByVal rfc As String, ByVal usuario As String, ByVal password As String, ByVal serie As String, ByVal folio As String)
            Me.recuperaFacturaPerdidaAsync(xmlSolicitud, rfc, usuario, password, serie, folio, Nothing)
        End Sub
        
        ''' <summary>
        ''' Sends the same request without blocking; the answer arrives through
        ''' recuperaFacturaPerdidaCompleted instead of a return value.
        ''' </summary>
        Public Overloads Sub recuperaFacturaPerdidaAsync(ByVal xmlSolicitud As String, ByVal rfc As String, ByVal usuario As String, ByVal password As String, ByVal serie As String, ByVal folio As String, ByVal userState As Object)
            ' The delegate is created once per instance and reused by every later async call of
            ' this operation.
            If (Me.recuperaFacturaPerdidaOperationCompleted Is Nothing) Then
                Me.recuperaFacturaPerdidaOperationCompleted = AddressOf Me.OnrecuperaFacturaPerdidaOperationCompleted
            End If
            ' InvokeAsync keeps userState with the pending request and hands it back in the
            ' completion data. Failures are captured there rather than thrown from this call, so
            ' callers must read the error in the event.
            Me.InvokeAsync("recuperaFacturaPerdida", New Object() {xmlSolicitud, rfc, usuario, password, serie, folio}, Me.recuperaFacturaPerdidaOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the InvokeCompletedEventArgs that InvokeAsync supplies, after it has been
        ''' posted to the caller's captured context.
        ''' </summary>
        Private Sub OnrecuperaFacturaPerdidaOperationCompleted(ByVal arg As Object)
            ' recuperaFacturaPerdidaCompletedEvent is the hidden delegate field Visual Basic
            ' creates for the event; with no handler attached, the cast and the args allocation
            ' are skipped.
            If (Not (Me.recuperaFacturaPerdidaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState go unchanged into the operation-specific
                ' args type that handlers receive.
                RaiseEvent recuperaFacturaPerdidaCompleted(Me, New recuperaFacturaPerdidaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Single-parameter operation: the wrapper element carries only an rfc child.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://evlalor.com/rfcRegistrado", RequestNamespace:="http://evlalor.com/", ResponseNamespace:="http://evlalor.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function rfcRegistrado(ByVal rfc As String) As Boolean
            ' One array element for the one parameter, in the same positional contract as the
            ' other operations.
            Dim results() As Object = Me.Invoke("rfcRegistrado", New Object() {rfc})
            ' CType unboxes the first result to Boolean; a Nothing there converts to False, so a
            ' missing value and a False answer look the same to the caller.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub rfcRegistradoAsync(ByVal rfc As String)
            Me.rfcRegistradoAsync(rfc, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy delegate set-up as the other async methods; userState comes back in the
        ''' completion data.
        ''' </summary>
        Public Overloads Sub rfcRegistradoAsync(ByVal rfc As String, ByVal userState As Object)
            If (Me.rfcRegistradoOperationCompleted Is Nothing) Then
                Me.rfcRegistradoOperationCompleted = AddressOf Me.OnrfcRegistradoOperationCompleted
            End If
            Me.InvokeAsync("rfcRegistrado", New Object() {rfc}, Me.rfcRegistradoOperationCompleted, userState)
        End Sub
        
        Private Sub OnrfcRegistradoOperationCompleted(ByVal arg As Object)
            ' No handler attached means the result of an async rfcRegistrado call is dropped
            ' without any cast.
            If (Not (Me.rfcRegistradoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent rfcRegistradoCompleted(Me, New rfcRegistradoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Element names come from parameter names, so renaming any of these five parameters,
        ''' including s, changes what the server receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://evlalor.com/enviaMensajeCorreo", RequestNamespace:="http://evlalor.com/", ResponseNamespace:="http://evlalor.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function enviaMensajeCorreo(ByVal nombreEmisor As String, ByVal correo As String, ByVal receptorNombre As String, ByVal asunto As String, ByVal s As String) As String
            ' Order here is nombreEmisor, correo, receptorNombre, asunto, s, matching the
            ' signature; swapping two strings would still serialize but send each value under the
            ' wrong element.
            Dim results() As Object = Me.Invoke("enviaMensajeCorreo", New Object() {nombreEmisor, correo, receptorNombre, asunto, s})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Nothing is passed on as userState.
        ''' </summary>
        Public Overloads Sub enviaMensajeCorreoAsync(ByVal nombreEmisor As String, ByVal correo As String, ByVal receptorNombre As String, ByVal asunto As String, ByVal s As String)
            Me.enviaMensajeCorreoAsync(nombreEmisor, correo, receptorNombre, asunto, s, Nothing)
        End Sub
        
        Public Overloads Sub enviaMensajeCorreoAsync(ByVal nombreEmisor As String, ByVal correo As String, ByVal receptorNombre As String, ByVal asunto As String, ByVal s As String, ByVal userState As Object)
            If (Me.enviaMensajeCorreoOperationCompleted Is Nothing) Then
                Me.enviaMensajeCorreoOperationCompleted = AddressOf Me.OnenviaMensajeCorreoOperationCompleted
            End If
            ' Sends the five strings without blocking; the response string arrives through
            ' enviaMensajeCorreoCompleted.
            Me.InvokeAsync("enviaMensajeCorreo", New Object() {nombreEmisor, correo, receptorNombre, asunto, s}, Me.enviaMensajeCorreoOperationCompleted, userState)
        End Sub
        
        Private Sub OnenviaMensajeCorreoOperationCompleted(ByVal arg As Object)
            If (Not (Me.enviaMensajeCorreoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw results array is passed through; handlers take the response from the
                ' args type.
                RaiseEvent enviaMensajeCorreoCompleted(Me, New enviaMensajeCorreoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The date parameters are plain strings with no conversion here, so their format is
        ''' whatever the caller passes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://evlalor.com/recuperaListaFactura", RequestNamespace:="http://evlalor.com/", ResponseNamespace:="http://evlalor.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function recuperaListaFactura(ByVal RFC As String, ByVal password As String, ByVal fechaInicial As String, ByVal fechaFinal As String) As String()
            ' Four values in signature order: RFC, password, fechaInicial, fechaFinal.
            Dim results() As Object = Me.Invoke("recuperaListaFactura", New Object() {RFC, password, fechaInicial, fechaFinal})
            ' The first result is a string array; a Nothing there stays Nothing after CType, so
            ' callers check it before indexing or reading Length.
            Return CType(results(0),String())
        End Function
        
        Public Overloads Sub recuperaListaFacturaAsync(ByVal RFC As String, ByVal password As String, ByVal fechaInicial As String, ByVal fechaFinal As String)
            Me.recuperaListaFacturaAsync(RFC, password, fechaInicial, fechaFinal, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of the list query; its result array arrives through
        ''' recuperaListaFacturaCompleted.
        ''' </summary>
        Public Overloads Sub recuperaListaFacturaAsync(ByVal RFC As String, ByVal password As String, ByVal fechaInicial As String, ByVal fechaFinal As String, ByVal userState As Object)
            If (Me.recuperaListaFacturaOperationCompleted Is Nothing) Then
                Me.recuperaListaFacturaOperationCompleted = AddressOf Me.OnrecuperaListaFacturaOperationCompleted
            End If
            Me.InvokeAsync("recuperaListaFactura", New Object() {RFC, password, fechaInicial, fechaFinal}, Me.recuperaListaFacturaOperationCompleted, userState)
        End Sub
        
        Private Sub OnrecuperaListaFacturaOperationCompleted(ByVal arg As Object)
            ' Skips all work when nobody listens to recuperaListaFacturaCompleted.
            If (Not (Me.recuperaListaFacturaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent recuperaListaFacturaCompleted(Me, New recuperaListaFacturaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' recuperaFactura, recuperaAddenda and recuperaDatosAdicionales share the same four
        ''' parameters and return type and differ only in operation name and action, so copying one
        ''' to make another means changing both strings.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://evlalor.com/recuperaFactura", RequestNamespace:="http://evlalor.com/", ResponseNamespace:="http://evlalor.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function recuperaFactura(ByVal RFC As String, ByVal password As String, ByVal serie As String, ByVal folio As String) As String()
            ' RFC, password, serie, folio in signature order.
            Dim results() As Object = Me.Invoke("recuperaFactura", New Object() {RFC, password, serie, folio})
            ' Returns a string array, or Nothing if the response held none.
            Return CType(results(0),String())
        End Function
        
        Public Overloads Sub recuperaFacturaAsync(ByVal RFC As String, ByVal password As String, ByVal serie As String, ByVal folio As String)
            Me.recuperaFacturaAsync(RFC, password, serie, folio, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the request and returns at once; the result comes through
        ''' recuperaFacturaCompleted.
        ''' </summary>
        Public Overloads Sub recuperaFacturaAsync(ByVal RFC As String, ByVal password As String, ByVal serie As String, ByVal folio As String, ByVal userState As Object)
            If (Me.recuperaFacturaOperationCompleted Is Nothing) Then
                Me.recuperaFacturaOperationCompleted = AddressOf Me.OnrecuperaFacturaOperationCompleted
            End If
            Me.InvokeAsync("recuperaFactura", New Object() {RFC, password, serie, folio}, Me.recuperaFacturaOperationCompleted, userState)
        End Sub
        
        Private Sub OnrecuperaFacturaOperationCompleted(ByVal arg As Object)
            ' Checks the hidden event field before casting arg.
            If (Not (Me.recuperaFacturaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent recuperaFacturaCompleted(Me, New recuperaFacturaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as recuperaFactura but bound to the recuperaAddenda action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://evlalor.com/recuperaAddenda", RequestNamespace:="http://evlalor.com/", ResponseNamespace:="http://evlalor.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function recuperaAddenda(ByVal RFC As String, ByVal password As String, ByVal serie As String, ByVal folio As String) As String()
            ' The operation name string is what separates this call from the other lookups with
            ' identical arguments.
            Dim results() As Object = Me.Invoke("recuperaAddenda", New Object() {RFC, password, serie, folio})
            ' Nothing in the first result stays Nothing.
            Return CType(results(0),String())
        End Function
        
        Public Overloads Sub recuperaAddendaAsync(ByVal RFC As String, ByVal password As String, ByVal serie As String, ByVal folio As String)
            Me.recuperaAddendaAsync(RFC, password, serie, folio, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily creates the recuperaAddenda callback, then starts the request.
        ''' </summary>
        Public Overloads Sub recuperaAddendaAsync(ByVal RFC As String, ByVal password As String, ByVal serie As String, ByVal folio As String, ByVal userState As Object)
            If (Me.recuperaAddendaOperationCompleted Is Nothing) Then
                Me.recuperaAddendaOperationCompleted = AddressOf Me.OnrecuperaAddendaOperationCompleted
            End If
            Me.InvokeAsync("recuperaAddenda", New Object() {RFC, password, serie, folio}, Me.recuperaAddendaOperationCompleted, userState)
        End Sub
        
        Private Sub OnrecuperaAddendaOperationCompleted(ByVal arg As Object)
            ' Raises recuperaAddendaCompleted only when a handler is attached.
            If (Not (Me.recuperaAddendaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent recuperaAddendaCompleted(Me, New recuperaAddendaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same parameters as recuperaFactura, bound to the recuperaDatosAdicionales action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://evlalor.com/recuperaDatosAdicionales", RequestNamespace:="http://evlalor.com/", ResponseNamespace:="http://evlalor.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function recuperaDatosAdicionales(ByVal RFC As String, ByVal password As String, ByVal serie As String, ByVal folio As String) As String()
            ' Name string and array order must stay in step with this signature.
            Dim results() As Object = Me.Invoke("recuperaDatosAdicionales", New Object() {RFC, password, serie, folio})
            Return CType(results(0),String())
        End Function
        
        Public Overloads Sub recuperaDatosAdicionalesAsync(ByVal RFC As String, ByVal password As String, ByVal serie As String, ByVal folio As String)
            Me.recuperaDatosAdicionalesAsync(RFC, password, serie, folio, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form; userState identifies this call in the completion data and for CancelAsync.
        ''' </summary>
        Public Overloads Sub recuperaDatosAdicionalesAsync(ByVal RFC As String, ByVal password As String, ByVal serie As String, ByVal folio As String, ByVal userState As Object)
            If (Me.recuperaDatosAdicionalesOperationCompleted Is Nothing) Then
                Me.recuperaDatosAdicionalesOperationCompleted = AddressOf Me.OnrecuperaDatosAdicionalesOperationCompleted
            End If
            Me.InvokeAsync("recuperaDatosAdicionales", New Object() {RFC, password, serie, folio}, Me.recuperaDatosAdicionalesOperationCompleted, userState)
        End Sub
        
        Private Sub OnrecuperaDatosAdicionalesOperationCompleted(ByVal arg As Object)
            ' No handler, no event and no args object.
            If (Not (Me.recuperaDatosAdicionalesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent recuperaDatosAdicionalesCompleted(Me, New recuperaDatosAdicionalesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The two byte arrays are written as base64 text inside their elements because of the
        ''' base64Binary data type; the other two parameters travel as plain strings.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://evlalor.com/cancelaFacturaRFacil", RequestNamespace:="http://evlalor.com/", ResponseNamespace:="http://evlalor.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function cancelaFacturaRFacil(ByVal cfdiXML As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal certificadoEmisor() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal llavePrivadaEmisor() As Byte, ByVal llavePrivadaPassword As String) As String
            ' Order is cfdiXML, certificadoEmisor, llavePrivadaEmisor, llavePrivadaPassword; the
            ' key bytes and its password are placed in the request body exactly as passed.
            Dim results() As Object = Me.Invoke("cancelaFacturaRFacil", New Object() {cfdiXML, certificadoEmisor, llavePrivadaEmisor, llavePrivadaPassword})
            ' The response is read as a single string.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub cancelaFacturaRFacilAsync(ByVal cfdiXML As String, ByVal certificadoEmisor() As Byte, ByVal llavePrivadaEmisor() As Byte, ByVal llavePrivadaPassword As String)
            Me.cancelaFacturaRFacilAsync(cfdiXML, certificadoEmisor, llavePrivadaEmisor, llavePrivadaPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' The byte arrays are not copied here; InvokeAsync serializes whatever they hold when it
        ''' writes the request.
        ''' </summary>
        Public Overloads Sub cancelaFacturaRFacilAsync(ByVal cfdiXML As String, ByVal certificadoEmisor() As Byte, ByVal llavePrivadaEmisor() As Byte, ByVal llavePrivadaPassword As String, ByVal userState As Object)
            If (Me.cancelaFacturaRFacilOperationCompleted Is Nothing) Then
                Me.cancelaFacturaRFacilOperationCompleted = AddressOf Me.OncancelaFacturaRFacilOperationCompleted
            End If
            Me.InvokeAsync("cancelaFacturaRFacil", New Object() {cfdiXML, certificadoEmisor, llavePrivadaEmisor, llavePrivadaPassword}, Me.cancelaFacturaRFacilOperationCompleted, userState)
        End Sub
        
        Private Sub OncancelaFacturaRFacilOperationCompleted(ByVal arg As Object)
            ' Completion for cancelaFacturaRFacil, kept apart from cancelaFactura's.
            If (Not (Me.cancelaFacturaRFacilCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent cancelaFacturaRFacilCompleted(Me, New cancelaFacturaRFacilCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two parameters; the Boolean test is serialized as an XML boolean value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://evlalor.com/cancelaFactura", RequestNamespace:="http://evlalor.com/", ResponseNamespace:="http://evlalor.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function cancelaFactura(ByVal cfdiXML As String, ByVal test As Boolean) As String
            ' cfdiXML first, then test, matching the signature.
            Dim results() As Object = Me.Invoke("cancelaFactura", New Object() {cfdiXML, test})
            ' A single string comes back as the first result.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub cancelaFacturaAsync(ByVal cfdiXML As String, ByVal test As Boolean)
            Me.cancelaFacturaAsync(cfdiXML, test, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the request without blocking; the result arrives through cancelaFacturaCompleted.
        ''' </summary>
        Public Overloads Sub cancelaFacturaAsync(ByVal cfdiXML As String, ByVal test As Boolean, ByVal userState As Object)
            If (Me.cancelaFacturaOperationCompleted Is Nothing) Then
                Me.cancelaFacturaOperationCompleted = AddressOf Me.OncancelaFacturaOperationCompleted
            End If
            Me.InvokeAsync("cancelaFactura", New Object() {cfdiXML, test}, Me.cancelaFacturaOperationCompleted, userState)
        End Sub
        
        Private Sub OncancelaFacturaOperationCompleted(ByVal arg As Object)
            ' Raises cancelaFacturaCompleted only if someone is subscribed.
            If (Not (Me.cancelaFacturaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent cancelaFacturaCompleted(Me, New cancelaFacturaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Eleven parameters, the same list as Timbre; the two calls differ only in the operation
        ''' name and action they are bound to.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://evlalor.com/TimbreOld", RequestNamespace:="http://evlalor.com/", ResponseNamespace:="http://evlalor.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TimbreOld(ByVal rfc As String, ByVal nombre As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Serie As String, ByVal Folio As String, ByVal xmlString As String, ByVal test As Boolean, ByVal Addenda As String, ByVal datosAdicionales As String, ByVal correo As String) As String
            ' The array must list all eleven values in signature order; leaving one out or
            ' reordering them breaks how Invoke maps values to elements.
            Dim results() As Object = Me.Invoke("TimbreOld", New Object() {rfc, nombre, rfcReceptor, nombreReceptor, Serie, Folio, xmlString, test, Addenda, datosAdicionales, correo})
            ' The response comes back as one string.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub TimbreOldAsync(ByVal rfc As String, ByVal nombre As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Serie As String, ByVal Folio As String, ByVal xmlString As String, ByVal test As Boolean, ByVal Addenda As String, ByVal datosAdicionales As String, ByVal correo As String)
            Me.TimbreOldAsync(rfc, nombre, rfcReceptor, nombreReceptor, Serie, Folio, xmlString, test, Addenda, datosAdicionales, correo, Nothing)
        End Sub
        
        Public Overloads Sub TimbreOldAsync(ByVal rfc As String, ByVal nombre As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Serie As String, ByVal Folio As String, ByVal xmlString As String, ByVal test As Boolean, ByVal Addenda As String, ByVal datosAdicionales As String, ByVal correo As String, ByVal userState As Object)
            If (Me.TimbreOldOperationCompleted Is Nothing) Then
                Me.TimbreOldOperationCompleted = AddressOf Me.OnTimbreOldOperationCompleted
            End If
            ' Same eleven values in the same order as the blocking form.
            Me.InvokeAsync("TimbreOld", New Object() {rfc, nombre, rfcReceptor, nombreReceptor, Serie, Folio, xmlString, test, Addenda, datosAdicionales, correo}, Me.TimbreOldOperationCompleted, userState)
        End Sub
        
        Private Sub OnTimbreOldOperationCompleted(ByVal arg As Object)
            ' Skips the event when TimbreOldCompleted has no handlers.
            If (Not (Me.TimbreOldCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TimbreOldCompleted(Me, New TimbreOldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The parameter named GUID becomes an element of that exact name; XML element names are
        ''' case-sensitive.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://evlalor.com/ventaFacturada", RequestNamespace:="http://evlalor.com/", ResponseNamespace:="http://evlalor.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ventaFacturada(ByVal rfc As String, ByVal GUID As String) As String
            ' rfc then GUID, in signature order.
            Dim results() As Object = Me.Invoke("ventaFacturada", New Object() {rfc, GUID})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ventaFacturadaAsync(ByVal rfc As String, ByVal GUID As String)
            Me.ventaFacturadaAsync(rfc, GUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form; the result arrives through ventaFacturadaCompleted.
        ''' </summary>
        Public Overloads Sub ventaFacturadaAsync(ByVal rfc As String, ByVal GUID As String, ByVal userState As Object)
            If (Me.ventaFacturadaOperationCompleted Is Nothing) Then
                Me.ventaFacturadaOperationCompleted = AddressOf Me.OnventaFacturadaOperationCompleted
            End If
            Me.InvokeAsync("ventaFacturada", New Object() {rfc, GUID}, Me.ventaFacturadaOperationCompleted, userState)
        End Sub
        
        Private Sub OnventaFacturadaOperationCompleted(ByVal arg As Object)
            ' Checks for handlers before building the args.
            If (Not (Me.ventaFacturadaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ventaFacturadaCompleted(Me, New ventaFacturadaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Three strings: rfc, UUID and ventas, each sent under an element of its parameter name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://evlalor.com/salvaVenta", RequestNamespace:="http://evlalor.com/", ResponseNamespace:="http://evlalor.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function salvaVenta(ByVal rfc As String, ByVal UUID As String, ByVal ventas As String) As String
            ' Array order follows the signature: rfc, UUID, ventas.
            Dim results() As Object = Me.Invoke("salvaVenta", New Object() {rfc, UUID, ventas})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub salvaVentaAsync(ByVal rfc As String, ByVal UUID As String, ByVal ventas As String)
            Me.salvaVentaAsync(rfc, UUID, ventas, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts salvaVenta without blocking.
        ''' </summary>
        Public Overloads Sub salvaVentaAsync(ByVal rfc As String, ByVal UUID As String, ByVal ventas As String, ByVal userState As Object)
            If (Me.salvaVentaOperationCompleted Is Nothing) Then
                Me.salvaVentaOperationCompleted = AddressOf Me.OnsalvaVentaOperationCompleted
            End If
            Me.InvokeAsync("salvaVenta", New Object() {rfc, UUID, ventas}, Me.salvaVentaOperationCompleted, userState)
        End Sub
        
        Private Sub OnsalvaVentaOperationCompleted(ByVal arg As Object)
            ' Raises salvaVentaCompleted only if a handler is attached.
            If (Not (Me.salvaVentaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent salvaVentaCompleted(Me, New salvaVentaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes usuario, password, xmlSinTimbrar and a Boolean test, and returns one string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://evlalor.com/timbrado", RequestNamespace:="http://evlalor.com/", ResponseNamespace:="http://evlalor.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function timbrado(ByVal usuario As String, ByVal password As String, ByVal xmlSinTimbrar As String, ByVal test As Boolean) As String
            ' Positional array in signature order; the Boolean is boxed into the Object array and
            ' serialized as an XML boolean value.
            Dim results() As Object = Me.Invoke("timbrado", New Object() {usuario, password, xmlSinTimbrar, test})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub timbradoAsync(ByVal usuario As String, ByVal password As String, ByVal xmlSinTimbrar As String, ByVal test As Boolean)
            Me.timbradoAsync(usuario, password, xmlSinTimbrar, test, Nothing)
        End Sub
        
        ''' <summary>
        ''' Result and any failure arrive in timbradoCompleted.
        ''' </summary>
        Public Overloads Sub timbradoAsync(ByVal usuario As String, ByVal password As String, ByVal xmlSinTimbrar As String, ByVal test As Boolean, ByVal userState As Object)
            If (Me.timbradoOperationCompleted Is Nothing) Then
                Me.timbradoOperationCompleted = AddressOf Me.OntimbradoOperationCompleted
            End If
            Me.InvokeAsync("timbrado", New Object() {usuario, password, xmlSinTimbrar, test}, Me.timbradoOperationCompleted, userState)
        End Sub
        
        Private Sub OntimbradoOperationCompleted(ByVal arg As Object)
            ' Skips building the args when nobody listens.
            If (Not (Me.timbradoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent timbradoCompleted(Me, New timbradoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Twelve parameters: the eleven of Timbre plus ventas at the end.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://evlalor.com/Timbre2", RequestNamespace:="http://evlalor.com/", ResponseNamespace:="http://evlalor.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Timbre2(ByVal rfc As String, ByVal nombre As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Serie As String, ByVal Folio As String, ByVal xmlString As String, ByVal test As Boolean, ByVal Addenda As String, ByVal datosAdicionales As String, ByVal correo As String, ByVal ventas As String) As String
            ' All twelve values in signature order; ventas is last.
            Dim results() As Object = Me.Invoke("Timbre2", New Object() {rfc, nombre, rfcReceptor, nombreReceptor, Serie, Folio, xmlString, test, Addenda, datosAdicionales, correo, ventas})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub Timbre2Async(ByVal rfc As String, ByVal nombre As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Serie As String, ByVal Folio As String, ByVal xmlString As String, ByVal test As Boolean, ByVal Addenda As String, ByVal datosAdicionales As String, ByVal correo As String, ByVal ventas As String)
            Me.Timbre2Async(rfc, nombre, rfcReceptor, nombreReceptor, Serie, Folio, xmlString, test, Addenda, datosAdicionales, correo, ventas, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of Timbre2; userState travels with the request and returns in the completion
        ''' data.
        ''' </summary>
        Public Overloads Sub Timbre2Async(ByVal rfc As String, ByVal nombre As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Serie As String, ByVal Folio As String, ByVal xmlString As String, ByVal test As Boolean, ByVal Addenda As String, ByVal datosAdicionales As String, ByVal correo As String, ByVal ventas As String, ByVal userState As Object)
            If (Me.Timbre2OperationCompleted Is Nothing) Then
                Me.Timbre2OperationCompleted = AddressOf Me.OnTimbre2OperationCompleted
            End If
            Me.InvokeAsync("Timbre2", New Object() {rfc, nombre, rfcReceptor, nombreReceptor, Serie, Folio, xmlString, test, Addenda, datosAdicionales, correo, ventas}, Me.Timbre2OperationCompleted, userState)
        End Sub
        
        Private Sub OnTimbre2OperationCompleted(ByVal arg As Object)
            ' Raises Timbre2Completed only when subscribed.
            If (Not (Me.Timbre2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Timbre2Completed(Me, New Timbre2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same twelve parameters as Timbre2; only the operation name and action differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://evlalor.com/Timbre3", RequestNamespace:="http://evlalor.com/", ResponseNamespace:="http://evlalor.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Timbre3(ByVal rfc As String, ByVal nombre As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Serie As String, ByVal Folio As String, ByVal xmlString As String, ByVal test As Boolean, ByVal Addenda As String, ByVal datosAdicionales As String, ByVal correo As String, ByVal ventas As String) As String
            ' Changing the name string to Timbre2 would silently send this request to that
            ' operation instead.
            Dim results() As Object = Me.Invoke("Timbre3", New Object() {rfc, nombre, rfcReceptor, nombreReceptor, Serie, Folio, xmlString, test, Addenda, datosAdicionales, correo, ventas})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub Timbre3Async(ByVal rfc As String, ByVal nombre As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Serie As String, ByVal Folio As String, ByVal xmlString As String, ByVal test As Boolean, ByVal Addenda As String, ByVal datosAdicionales As String, ByVal correo As String, ByVal ventas As String)
            Me.Timbre3Async(rfc, nombre, rfcReceptor, nombreReceptor, Serie, Folio, xmlString, test, Addenda, datosAdicionales, correo, ventas, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts Timbre3 without blocking; its result arrives through Timbre3Completed.
        ''' </summary>
        Public Overloads Sub Timbre3Async(ByVal rfc As String, ByVal nombre As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Serie As String, ByVal Folio As String, ByVal xmlString As String, ByVal test As Boolean, ByVal Addenda As String, ByVal datosAdicionales As String, ByVal correo As String, ByVal ventas As String, ByVal userState As Object)
            If (Me.Timbre3OperationCompleted Is Nothing) Then
                Me.Timbre3OperationCompleted = AddressOf Me.OnTimbre3OperationCompleted
            End If
            Me.InvokeAsync("Timbre3", New Object() {rfc, nombre, rfcReceptor, nombreReceptor, Serie, Folio, xmlString, test, Addenda, datosAdicionales, correo, ventas}, Me.Timbre3OperationCompleted, userState)
        End Sub
        
        Private Sub OnTimbre3OperationCompleted(ByVal arg As Object)
            ' Checks the hidden event field first.
            If (Not (Me.Timbre3CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Timbre3Completed(Me, New Timbre3CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Eleven parameters, like TimbreOld.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://evlalor.com/Timbre", RequestNamespace:="http://evlalor.com/", ResponseNamespace:="http://evlalor.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Timbre(ByVal rfc As String, ByVal nombre As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Serie As String, ByVal Folio As String, ByVal xmlString As String, ByVal test As Boolean, ByVal Addenda As String, ByVal datosAdicionales As String, ByVal correo As String) As String
            ' Values in signature order; test is the eighth element.
            Dim results() As Object = Me.Invoke("Timbre", New Object() {rfc, nombre, rfcReceptor, nombreReceptor, Serie, Folio, xmlString, test, Addenda, datosAdicionales, correo})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub TimbreAsync(ByVal rfc As String, ByVal nombre As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Serie As String, ByVal Folio As String, ByVal xmlString As String, ByVal test As Boolean, ByVal Addenda As String, ByVal datosAdicionales As String, ByVal correo As String)
            Me.TimbreAsync(rfc, nombre, rfcReceptor, nombreReceptor, Serie, Folio, xmlString, test, Addenda, datosAdicionales, correo, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of Timbre with its own lazily created callback.
        ''' </summary>
        Public Overloads Sub TimbreAsync(ByVal rfc As String, ByVal nombre As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Serie As String, ByVal Folio As String, ByVal xmlString As String, ByVal test As Boolean, ByVal Addenda As String, ByVal datosAdicionales As String, ByVal correo As String, ByVal userState As Object)
            If (Me.TimbreOperationCompleted Is Nothing) Then
                Me.TimbreOperationCompleted = AddressOf Me.OnTimbreOperationCompleted
            End If
            Me.InvokeAsync("Timbre", New Object() {rfc, nombre, rfcReceptor, nombreReceptor, Serie, Folio, xmlString, test, Addenda, datosAdicionales, correo}, Me.TimbreOperationCompleted, userState)
        End Sub
        
        Private Sub OnTimbreOperationCompleted(ByVal arg As Object)
            ' Raises TimbreCompleted only when a handler is attached.
            If (Not (Me.TimbreCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TimbreCompleted(Me, New TimbreCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' rfc, Serie and Folio as three string elements; a single string comes back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://evlalor.com/uuidSerieFolio", RequestNamespace:="http://evlalor.com/", ResponseNamespace:="http://evlalor.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function uuidSerieFolio(ByVal rfc As String, ByVal Serie As String, ByVal Folio As String) As String
            ' Order must stay rfc, Serie, Folio.
            Dim results() As Object = Me.Invoke("uuidSerieFolio", New Object() {rfc, Serie, Folio})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub uuidSerieFolioAsync(ByVal rfc As String, ByVal Serie As String, ByVal Folio As String)
            Me.uuidSerieFolioAsync(rfc, Serie, Folio, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form; the result arrives through uuidSerieFolioCompleted.
        ''' </summary>
        Public Overloads Sub uuidSerieFolioAsync(ByVal rfc As String, ByVal Serie As String, ByVal Folio As String, ByVal userState As Object)
            If (Me.uuidSerieFolioOperationCompleted Is Nothing) Then
                Me.uuidSerieFolioOperationCompleted = AddressOf Me.OnuuidSerieFolioOperationCompleted
            End If
            Me.InvokeAsync("uuidSerieFolio", New Object() {rfc, Serie, Folio}, Me.uuidSerieFolioOperationCompleted, userState)
        End Sub
        
        Private Sub OnuuidSerieFolioOperationCompleted(ByVal arg As Object)
            ' No handlers means no args object is built.
            If (Not (Me.uuidSerieFolioCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent uuidSerieFolioCompleted(Me, New uuidSerieFolioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Four parameters, one of them Boolean; returns a single string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://evlalor.com/ObtenerTimbre", RequestNamespace:="http://evlalor.com/", ResponseNamespace:="http://evlalor.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ObtenerTimbre(ByVal xmlString As String, ByVal test As Boolean, ByVal Addenda As String, ByVal datosAdicionales As String) As String
            ' xmlString, test, Addenda, datosAdicionales in signature order.
            Dim results() As Object = Me.Invoke("ObtenerTimbre", New Object() {xmlString, test, Addenda, datosAdicionales})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ObtenerTimbreAsync(ByVal xmlString As String, ByVal test As Boolean, ByVal Addenda As String, ByVal datosAdicionales As String)
            Me.ObtenerTimbreAsync(xmlString, test, Addenda, datosAdicionales, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily creates the ObtenerTimbre callback and starts the request.
        ''' </summary>
        Public Overloads Sub ObtenerTimbreAsync(ByVal xmlString As String, ByVal test As Boolean, ByVal Addenda As String, ByVal datosAdicionales As String, ByVal userState As Object)
            If (Me.ObtenerTimbreOperationCompleted Is Nothing) Then
                Me.ObtenerTimbreOperationCompleted = AddressOf Me.OnObtenerTimbreOperationCompleted
            End If
            Me.InvokeAsync("ObtenerTimbre", New Object() {xmlString, test, Addenda, datosAdicionales}, Me.ObtenerTimbreOperationCompleted, userState)
        End Sub
        
        Private Sub OnObtenerTimbreOperationCompleted(ByVal arg As Object)
            ' Raises ObtenerTimbreCompleted only when subscribed.
            If (Not (Me.ObtenerTimbreCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ObtenerTimbreCompleted(Me, New ObtenerTimbreCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base class, which aborts the pending call started with this userState
        ''' and reports it through the same completion path with the Cancelled flag set.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' True only for a URL whose host is localhost, in any letter case, on port 1024 or above;
        ''' the constructor and Url setter use it to decide about default credentials.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal serviceUrl As String) As Boolean
            ' Nothing or an empty string returns False before the Uri constructor is reached.
            If ((serviceUrl Is Nothing)  _
                        OrElse (serviceUrl Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed string throws UriFormatException here, which then leaves the
            ' constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(serviceUrl)
            ' Example: host LOCALHOST on port 8080 gives True; the same host with no port uses the
            ' HTTP default 80 and gives False, as does any other host on any port.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            ' Every URL not matched above counts as non-local.
            Return false
        End Function
    End Class
    
End Namespace
