' Calls a SOAP web service for user, account and message operations through a client proxy built
' on SoapHttpClientProtocol. Each operation has a blocking function that packs its arguments into
' an object array, calls Invoke and casts element 0 of the reply. Each also has a pair of ...Async
' subs that queue the same operation through InvokeAsync, and most have a private handler that
' turns the base class's InvokeCompletedEventArgs into an operation-specific completed event. The
' async path keeps one cached callback delegate per operation on the instance. Every call uses the
' proxy instance's endpoint and settings.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace net.solberix.poscloud
    
    Partial Public Class pos
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Runs when an InvokeAsync for mensajeCorreo finishes. The base class posts it through the
        ''' synchronization context captured when the call started, so a subscriber that started the
        ''' call on a UI thread is called back on that thread.
        ''' </summary>
        Private Sub OnmensajeCorreoOperationCompleted(ByVal arg As Object)
            ' mensajeCorreoCompletedEvent is the hidden backing field VB keeps for the event.
            ' Checking it first means no event args are built when nobody has subscribed, and the
            ' reply is simply dropped.
            If (Not (Me.mensajeCorreoCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands its callback an InvokeCompletedEventArgs, so this cast holds.
                ' Its Results is the same object array the blocking call would have returned.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState are passed on unchanged, so a failed or cancelled
                ' call still raises the event, and a subscriber must check Error before it uses
                ' the result.
                RaiseEvent mensajeCorreoCompleted(Me, New mensajeCorreoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sets the SOAPAction header and the XML namespaces of request and response. With Literal
        ''' use and Wrapped style, the seven arguments travel as child elements of one element named
        ''' after the operation, in the order of the parameters below. The Async overloads carry no
        ''' attribute of their own because the base class reads this method's metadata by name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/actualizaUsuario", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function actualizaUsuario(ByVal rfc As String, ByVal usuario As String, ByVal nombre As String, ByVal password As String, ByVal fechaAlta As String, ByVal correo As String, ByVal permisos As String) As String
            ' Invoke blocks until the reply arrives. It finds this method through the name string,
            ' so that string must stay equal to the method's name, and it maps the array to the
            ' parameters by position. A SOAP fault surfaces as a SoapException and a transport
            ' failure as a WebException.
            Dim results() As Object = Me.Invoke("actualizaUsuario", New Object() {rfc, usuario, nombre, password, fechaAlta, correo, permisos})
            ' Element 0 holds the operation's return value. A missing or nil value comes back as
            ' Nothing, which CType passes through as a Nothing string.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Overload without userState. Calls started this way all report Nothing as UserState, so
        ''' the completed event cannot tell them apart.
        ''' </summary>
        Public Overloads Sub actualizaUsuarioAsync(ByVal rfc As String, ByVal usuario As String, ByVal nombre As String, ByVal password As String, ByVal fechaAlta As String, ByVal correo As String, ByVal permisos As String)
            Me.actualizaUsuarioAsync(rfc, usuario, nombre, password, fechaAlta, correo, permisos, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the call and returns at once, and the reply arrives later through
        ''' actualizaUsuarioCompleted. A non-null userState identifies this call in that event and
        ''' should not be reused while an earlier call with it is still pending on the same
        ''' instance, because the base class tracks pending calls by that value.
        ''' </summary>
        Public Overloads Sub actualizaUsuarioAsync(ByVal rfc As String, ByVal usuario As String, ByVal nombre As String, ByVal password As String, ByVal fechaAlta As String, ByVal correo As String, ByVal permisos As String, ByVal userState As Object)
            ' The callback delegate is created on the first async call and reused afterwards.
            ' Without this check, each call would allocate a new delegate and nothing else would
            ' change.
            If (Me.actualizaUsuarioOperationCompleted Is Nothing) Then
                Me.actualizaUsuarioOperationCompleted = AddressOf Me.OnactualizaUsuarioOperationCompleted
            End If
            ' The array order must match actualizaUsuario's parameters, because the base class
            ' maps the array to that method's metadata by position.
            Me.InvokeAsync("actualizaUsuario", New Object() {rfc, usuario, nombre, password, fechaAlta, correo, permisos}, Me.actualizaUsuarioOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for actualizaUsuarioAsync. It follows the same steps as the
        ''' mensajeCorreo handler: it returns early when nobody has subscribed, then repackages the
        ''' base args.
        ''' </summary>
        Private Sub OnactualizaUsuarioOperationCompleted(ByVal arg As Object)
            If (Not (Me.actualizaUsuarioCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The string result is not read here. The actualizaUsuarioCompletedEventArgs
                ' object receives the raw Results array along with Error, Cancelled and UserState.
                RaiseEvent actualizaUsuarioCompleted(Me, New actualizaUsuarioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends six arguments and, unlike actualizaUsuario and the CydaRo variants, no rfc.
        ''' fechaAlta is a plain string, so its format is whatever the service accepts, and nothing
        ''' here checks it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/nuevoUsuario", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function nuevoUsuario(ByVal usuario As String, ByVal nombre As String, ByVal password As String, ByVal telefono As String, ByVal iddispositivo As String, ByVal fechaAlta As String) As String
            ' The array lists usuario, nombre, password, telefono, iddispositivo and fechaAlta,
            ' which is the declared parameter order. Swapping two entries would still compile,
            ' since all are String, but would send each value under the other's element.
            Dim results() As Object = Me.Invoke("nuevoUsuario", New Object() {usuario, nombre, password, telefono, iddispositivo, fechaAlta})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Overload without userState. It forwards Nothing, so the completed event reports Nothing
        ''' as UserState.
        ''' </summary>
        Public Overloads Sub nuevoUsuarioAsync(ByVal usuario As String, ByVal nombre As String, ByVal password As String, ByVal telefono As String, ByVal iddispositivo As String, ByVal fechaAlta As String)
            Me.nuevoUsuarioAsync(usuario, nombre, password, telefono, iddispositivo, fechaAlta, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues nuevoUsuario without blocking. The reply and any error arrive through
        ''' nuevoUsuarioCompleted, not as a return value or thrown exception here.
        ''' </summary>
        Public Overloads Sub nuevoUsuarioAsync(ByVal usuario As String, ByVal nombre As String, ByVal password As String, ByVal telefono As String, ByVal iddispositivo As String, ByVal fechaAlta As String, ByVal userState As Object)
            ' The delegate is created once per proxy instance and shared by every later
            ' nuevoUsuarioAsync call.
            If (Me.nuevoUsuarioOperationCompleted Is Nothing) Then
                Me.nuevoUsuarioOperationCompleted = AddressOf Me.OnnuevoUsuarioOperationCompleted
            End If
            ' The operation name here must match the name passed by the blocking nuevoUsuario,
            ' because both resolve the same SOAP metadata from it.
            Me.InvokeAsync("nuevoUsuario", New Object() {usuario, nombre, password, telefono, iddispositivo, fechaAlta}, Me.nuevoUsuarioOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Handles completion of nuevoUsuarioAsync in the same way as the other handlers: the event
        ''' is raised only when it has subscribers.
        ''' </summary>
        Private Sub OnnuevoUsuarioOperationCompleted(ByVal arg As Object)
            If (Not (Me.nuevoUsuarioCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A failed call still raises the event, with Error set.
                RaiseEvent nuevoUsuarioCompleted(Me, New nuevoUsuarioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes eight values: the same ones as nuevoUsuario plus a leading rfc and a trailing
        ''' sistema. Those two are what separate the request body from nuevoUsuario's.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/nuevoUsuarioCydaRo", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function nuevoUsuarioCydaRo(ByVal rfc As String, ByVal usuario As String, ByVal nombre As String, ByVal password As String, ByVal telefono As String, ByVal iddispositivo As String, ByVal fechaAlta As String, ByVal sistema As String) As String
            ' rfc goes first and sistema last in the array, matching the parameter list.
            Dim results() As Object = Me.Invoke("nuevoUsuarioCydaRo", New Object() {rfc, usuario, nombre, password, telefono, iddispositivo, fechaAlta, sistema})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Overload without userState; it forwards Nothing as the state.
        ''' </summary>
        Public Overloads Sub nuevoUsuarioCydaRoAsync(ByVal rfc As String, ByVal usuario As String, ByVal nombre As String, ByVal password As String, ByVal telefono As String, ByVal iddispositivo As String, ByVal fechaAlta As String, ByVal sistema As String)
            Me.nuevoUsuarioCydaRoAsync(rfc, usuario, nombre, password, telefono, iddispositivo, fechaAlta, sistema, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues nuevoUsuarioCydaRo and returns immediately. The result comes through
        ''' nuevoUsuarioCydaRoCompleted.
        ''' </summary>
        Public Overloads Sub nuevoUsuarioCydaRoAsync(ByVal rfc As String, ByVal usuario As String, ByVal nombre As String, ByVal password As String, ByVal telefono As String, ByVal iddispositivo As String, ByVal fechaAlta As String, ByVal sistema As String, ByVal userState As Object)
            ' The callback is cached on first use so that repeated calls reuse one delegate.
            If (Me.nuevoUsuarioCydaRoOperationCompleted Is Nothing) Then
                Me.nuevoUsuarioCydaRoOperationCompleted = AddressOf Me.OnnuevoUsuarioCydaRoOperationCompleted
            End If
            Me.InvokeAsync("nuevoUsuarioCydaRo", New Object() {rfc, usuario, nombre, password, telefono, iddispositivo, fechaAlta, sistema}, Me.nuevoUsuarioCydaRoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for nuevoUsuarioCydaRoAsync. It returns without doing anything when
        ''' no handler is attached.
        ''' </summary>
        Private Sub OnnuevoUsuarioCydaRoOperationCompleted(ByVal arg As Object)
            If (Not (Me.nuevoUsuarioCydaRoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent nuevoUsuarioCydaRoCompleted(Me, New nuevoUsuarioCydaRoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' nuevoUsuarioCydaRo2 and nuevoUsuarioCydaRoGlobo have identical parameter lists and
        ''' differ only in the operation they invoke. Here correo is second, but in actualizaUsuario
        ''' it is sixth.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/nuevoUsuarioCydaRo2", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function nuevoUsuarioCydaRo2(ByVal rfc As String, ByVal correo As String, ByVal usuario As String, ByVal nombre As String, ByVal password As String, ByVal telefono As String, ByVal iddispositivo As String, ByVal fechaAlta As String, ByVal sistema As String) As String
            ' correo goes second in the array, matching this parameter list. Placing it sixth, as
            ' actualizaUsuario does, would send the address under the usuario-ordered elements the
            ' service reads positionally from the wrapper.
            Dim results() As Object = Me.Invoke("nuevoUsuarioCydaRo2", New Object() {rfc, correo, usuario, nombre, password, telefono, iddispositivo, fechaAlta, sistema})
            ' Returns the service's string, or Nothing if the reply carries no value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Overload without userState; it forwards Nothing.
        ''' </summary>
        Public Overloads Sub nuevoUsuarioCydaRo2Async(ByVal rfc As String, ByVal correo As String, ByVal usuario As String, ByVal nombre As String, ByVal password As String, ByVal telefono As String, ByVal iddispositivo As String, ByVal fechaAlta As String, ByVal sistema As String)
            Me.nuevoUsuarioCydaRo2Async(rfc, correo, usuario, nombre, password, telefono, iddispositivo, fechaAlta, sistema, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same nine values as the blocking call, plus userState. The reply arrives through
        ''' nuevoUsuarioCydaRo2Completed.
        ''' </summary>
        Public Overloads Sub nuevoUsuarioCydaRo2Async(ByVal rfc As String, ByVal correo As String, ByVal usuario As String, ByVal nombre As String, ByVal password As String, ByVal telefono As String, ByVal iddispositivo As String, ByVal fechaAlta As String, ByVal sistema As String, ByVal userState As Object)
            If (Me.nuevoUsuarioCydaRo2OperationCompleted Is Nothing) Then
                Me.nuevoUsuarioCydaRo2OperationCompleted = AddressOf Me.OnnuevoUsuarioCydaRo2OperationCompleted
            End If
            ' The operation name string selects the SOAPAction and namespaces declared on
            ' nuevoUsuarioCydaRo2.
            Me.InvokeAsync("nuevoUsuarioCydaRo2", New Object() {rfc, correo, usuario, nombre, password, telefono, iddispositivo, fechaAlta, sistema}, Me.nuevoUsuarioCydaRo2OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises nuevoUsuarioCydaRo2Completed only when it has subscribers, and copies the base
        ''' args across unchanged.
        ''' </summary>
        Private Sub OnnuevoUsuarioCydaRo2OperationCompleted(ByVal arg As Object)
            If (Not (Me.nuevoUsuarioCydaRo2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent nuevoUsuarioCydaRo2Completed(Me, New nuevoUsuarioCydaRo2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Builds the same request shape as nuevoUsuarioCydaRo2. Only the SOAPAction and the
        ''' wrapper element name differ, so mixing up the two methods sends the data to the other
        ''' operation without any error here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/nuevoUsuarioCydaRoGlobo", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function nuevoUsuarioCydaRoGlobo(ByVal rfc As String, ByVal correo As String, ByVal usuario As String, ByVal nombre As String, ByVal password As String, ByVal telefono As String, ByVal iddispositivo As String, ByVal fechaAlta As String, ByVal sistema As String) As String
            ' The array order is identical to nuevoUsuarioCydaRo2's, with correo second.
            Dim results() As Object = Me.Invoke("nuevoUsuarioCydaRoGlobo", New Object() {rfc, correo, usuario, nombre, password, telefono, iddispositivo, fechaAlta, sistema})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Overload without userState; it forwards Nothing.
        ''' </summary>
        Public Overloads Sub nuevoUsuarioCydaRoGloboAsync(ByVal rfc As String, ByVal correo As String, ByVal usuario As String, ByVal nombre As String, ByVal password As String, ByVal telefono As String, ByVal iddispositivo As String, ByVal fechaAlta As String, ByVal sistema As String)
            Me.nuevoUsuarioCydaRoGloboAsync(rfc, correo, usuario, nombre, password, telefono, iddispositivo, fechaAlta, sistema, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues nuevoUsuarioCydaRoGlobo and returns at once. The result comes through
        ''' nuevoUsuarioCydaRoGloboCompleted.
        ''' </summary>
        Public Overloads Sub nuevoUsuarioCydaRoGloboAsync(ByVal rfc As String, ByVal correo As String, ByVal usuario As String, ByVal nombre As String, ByVal password As String, ByVal telefono As String, ByVal iddispositivo As String, ByVal fechaAlta As String, ByVal sistema As String, ByVal userState As Object)
            If (Me.nuevoUsuarioCydaRoGloboOperationCompleted Is Nothing) Then
                Me.nuevoUsuarioCydaRoGloboOperationCompleted = AddressOf Me.OnnuevoUsuarioCydaRoGloboOperationCompleted
            End If
            ' The operation name must stay equal to the blocking method's name so that InvokeAsync
            ' finds its metadata.
            Me.InvokeAsync("nuevoUsuarioCydaRoGlobo", New Object() {rfc, correo, usuario, nombre, password, telefono, iddispositivo, fechaAlta, sistema}, Me.nuevoUsuarioCydaRoGloboOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for nuevoUsuarioCydaRoGloboAsync. It does nothing when no handler is
        ''' attached.
        ''' </summary>
        Private Sub OnnuevoUsuarioCydaRoGloboOperationCompleted(ByVal arg As Object)
            If (Not (Me.nuevoUsuarioCydaRoGloboCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent nuevoUsuarioCydaRoGloboCompleted(Me, New nuevoUsuarioCydaRoGloboCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' permisosCydaRo and nivelUsuarioCydaRo each take only usuario and return the
        ''' service's string unchanged. Any parsing of that string is left to the caller.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/permisosCydaRo", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function permisosCydaRo(ByVal usuario As String) As String
            ' Sends a one-element array, and the reply's element 0 is returned as is.
            Dim results() As Object = Me.Invoke("permisosCydaRo", New Object() {usuario})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Overload without userState; it forwards Nothing.
        ''' </summary>
        Public Overloads Sub permisosCydaRoAsync(ByVal usuario As String)
            Me.permisosCydaRoAsync(usuario, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues permisosCydaRo. The permissions string arrives in permisosCydaRoCompleted, and
        ''' the caller still has to interpret it.
        ''' </summary>
        Public Overloads Sub permisosCydaRoAsync(ByVal usuario As String, ByVal userState As Object)
            If (Me.permisosCydaRoOperationCompleted Is Nothing) Then
                Me.permisosCydaRoOperationCompleted = AddressOf Me.OnpermisosCydaRoOperationCompleted
            End If
            Me.InvokeAsync("permisosCydaRo", New Object() {usuario}, Me.permisosCydaRoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises permisosCydaRoCompleted with the base results when it has subscribers.
        ''' </summary>
        Private Sub OnpermisosCydaRoOperationCompleted(ByVal arg As Object)
            If (Not (Me.permisosCydaRoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent permisosCydaRoCompleted(Me, New permisosCydaRoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Asks whether an account exists, but returns the service's answer as a String rather than
        ''' a Boolean, so callers must compare the text themselves.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/existeCuentaCydaRo", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function existeCuentaCydaRo(ByVal cuenta As String) As String
            ' The single value cuenta is sent as the only child of the wrapper element.
            Dim results() As Object = Me.Invoke("existeCuentaCydaRo", New Object() {cuenta})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Overload without userState; it forwards Nothing.
        ''' </summary>
        Public Overloads Sub existeCuentaCydaRoAsync(ByVal cuenta As String)
            Me.existeCuentaCydaRoAsync(cuenta, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues existeCuentaCydaRo. The answer arrives through existeCuentaCydaRoCompleted.
        ''' </summary>
        Public Overloads Sub existeCuentaCydaRoAsync(ByVal cuenta As String, ByVal userState As Object)
            If (Me.existeCuentaCydaRoOperationCompleted Is Nothing) Then
                Me.existeCuentaCydaRoOperationCompleted = AddressOf Me.OnexisteCuentaCydaRoOperationCompleted
            End If
            Me.InvokeAsync("existeCuentaCydaRo", New Object() {cuenta}, Me.existeCuentaCydaRoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for existeCuentaCydaRoAsync. It repackages the base args only when
        ''' the event has subscribers.
        ''' </summary>
        Private Sub OnexisteCuentaCydaRoOperationCompleted(ByVal arg As Object)
            If (Not (Me.existeCuentaCydaRoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent existeCuentaCydaRoCompleted(Me, New existeCuentaCydaRoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The only operation in this class that returns a DataTable. DataTable implements
        ''' IXmlSerializable, so the serializer has it read its own schema and rows from the reply
        ''' element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/cuentasCydaRo", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function cuentasCydaRo(ByVal masterKey As String, ByVal buscar As String) As System.Data.DataTable
            ' masterKey and buscar travel as plain string elements in the SOAP body, in that
            ' order.
            Dim results() As Object = Me.Invoke("cuentasCydaRo", New Object() {masterKey, buscar})
            ' Unlike the string casts, this CType is a reference cast. A reply of another type
            ' throws InvalidCastException, and an absent table yields Nothing, so callers should
            ' test for Nothing before reading Rows.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        ''' <summary>
        ''' Overload without userState; it forwards Nothing.
        ''' </summary>
        Public Overloads Sub cuentasCydaRoAsync(ByVal masterKey As String, ByVal buscar As String)
            Me.cuentasCydaRoAsync(masterKey, buscar, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues cuentasCydaRo. The table arrives through cuentasCydaRoCompleted rather than as a
        ''' return value.
        ''' </summary>
        Public Overloads Sub cuentasCydaRoAsync(ByVal masterKey As String, ByVal buscar As String, ByVal userState As Object)
            If (Me.cuentasCydaRoOperationCompleted Is Nothing) Then
                Me.cuentasCydaRoOperationCompleted = AddressOf Me.OncuentasCydaRoOperationCompleted
            End If
            Me.InvokeAsync("cuentasCydaRo", New Object() {masterKey, buscar}, Me.cuentasCydaRoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for cuentasCydaRoAsync. The Results array passed on holds the
        ''' DataTable in element 0.
        ''' </summary>
        Private Sub OncuentasCydaRoOperationCompleted(ByVal arg As Object)
            If (Not (Me.cuentasCydaRoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent cuentasCydaRoCompleted(Me, New cuentasCydaRoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' validaUsuarioCydaRo and validaUsuario send the same two values to different
        ''' operations. Matching signatures do not make them interchangeable.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/validaUsuarioCydaRo", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function validaUsuarioCydaRo(ByVal usuario As String, ByVal password As String) As String
            ' usuario and password are placed in the body exactly as given; nothing here trims,
            ' hashes or checks them.
            Dim results() As Object = Me.Invoke("validaUsuarioCydaRo", New Object() {usuario, password})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Overload without userState; it forwards Nothing.
        ''' </summary>
        Public Overloads Sub validaUsuarioCydaRoAsync(ByVal usuario As String, ByVal password As String)
            Me.validaUsuarioCydaRoAsync(usuario, password, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues validaUsuarioCydaRo, whose answer arrives through validaUsuarioCydaRoCompleted.
        ''' </summary>
        Public Overloads Sub validaUsuarioCydaRoAsync(ByVal usuario As String, ByVal password As String, ByVal userState As Object)
            If (Me.validaUsuarioCydaRoOperationCompleted Is Nothing) Then
                Me.validaUsuarioCydaRoOperationCompleted = AddressOf Me.OnvalidaUsuarioCydaRoOperationCompleted
            End If
            Me.InvokeAsync("validaUsuarioCydaRo", New Object() {usuario, password}, Me.validaUsuarioCydaRoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises validaUsuarioCydaRoCompleted only when it has subscribers.
        ''' </summary>
        Private Sub OnvalidaUsuarioCydaRoOperationCompleted(ByVal arg As Object)
            If (Not (Me.validaUsuarioCydaRoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent validaUsuarioCydaRoCompleted(Me, New validaUsuarioCydaRoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Like permisosCydaRo, it sends only usuario, but it targets a different operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/nivelUsuarioCydaRo", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function nivelUsuarioCydaRo(ByVal usuario As String) As String
            ' One-element array, with the result read from element 0.
            Dim results() As Object = Me.Invoke("nivelUsuarioCydaRo", New Object() {usuario})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Overload without userState; it forwards Nothing.
        ''' </summary>
        Public Overloads Sub nivelUsuarioCydaRoAsync(ByVal usuario As String)
            Me.nivelUsuarioCydaRoAsync(usuario, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues nivelUsuarioCydaRo. The level string arrives through nivelUsuarioCydaRoCompleted.
        ''' </summary>
        Public Overloads Sub nivelUsuarioCydaRoAsync(ByVal usuario As String, ByVal userState As Object)
            If (Me.nivelUsuarioCydaRoOperationCompleted Is Nothing) Then
                Me.nivelUsuarioCydaRoOperationCompleted = AddressOf Me.OnnivelUsuarioCydaRoOperationCompleted
            End If
            Me.InvokeAsync("nivelUsuarioCydaRo", New Object() {usuario}, Me.nivelUsuarioCydaRoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for nivelUsuarioCydaRoAsync. It returns without doing anything when
        ''' no handler is attached.
        ''' </summary>
        Private Sub OnnivelUsuarioCydaRoOperationCompleted(ByVal arg As Object)
            If (Not (Me.nivelUsuarioCydaRoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent nivelUsuarioCydaRoCompleted(Me, New nivelUsuarioCydaRoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same two parameters as validaUsuarioCydaRo, but this one sends them with its own
        ''' SOAPAction and wrapper element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/validaUsuario", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function validaUsuario(ByVal usuario As String, ByVal password As String) As String
            ' The reply string is returned without being inspected. Any accept or reject code it
            ' contains is for the caller to read, while SOAP faults and transport failures still
            ' throw.
            Dim results() As Object = Me.Invoke("validaUsuario", New Object() {usuario, password})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Overload without userState; it forwards Nothing.
        ''' </summary>
        Public Overloads Sub validaUsuarioAsync(ByVal usuario As String, ByVal password As String)
            Me.validaUsuarioAsync(usuario, password, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues validaUsuario. The answer arrives through validaUsuarioCompleted.
        ''' </summary>
        Public Overloads Sub validaUsuarioAsync(ByVal usuario As String, ByVal password As String, ByVal userState As Object)
            If (Me.validaUsuarioOperationCompleted Is Nothing) Then
                Me.validaUsuarioOperationCompleted = AddressOf Me.OnvalidaUsuarioOperationCompleted
            End If
            Me.InvokeAsync("validaUsuario", New Object() {usuario, password}, Me.validaUsuarioOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises validaUsuarioCompleted when it has subscribers, with Error set if the call
        ''' failed.
        ''' </summary>
        Private Sub OnvalidaUsuarioOperationCompleted(ByVal arg As Object)
            If (Not (Me.validaUsuarioCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent validaUsuarioCompleted(Me, New validaUsuarioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends both rfc and usuario. The result string comes back unchecked, so the caller must
        ''' read any success or failure code in it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/eliminaUsuario", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function eliminaUsuario(ByVal rfc As String, ByVal usuario As String) As String
            ' rfc goes first, then usuario, matching the parameter order.
            Dim results() As Object = Me.Invoke("eliminaUsuario", New Object() {rfc, usuario})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Overload without userState; it forwards Nothing.
        ''' </summary>
        Public Overloads Sub eliminaUsuarioAsync(ByVal rfc As String, ByVal usuario As String)
            Me.eliminaUsuarioAsync(rfc, usuario, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues eliminaUsuario. The outcome arrives through eliminaUsuarioCompleted.
        ''' </summary>
        Public Overloads Sub eliminaUsuarioAsync(ByVal rfc As String, ByVal usuario As String, ByVal userState As Object)
            If (Me.eliminaUsuarioOperationCompleted Is Nothing) Then
                Me.eliminaUsuarioOperationCompleted = AddressOf Me.OneliminaUsuarioOperationCompleted
            End If
            Me.InvokeAsync("eliminaUsuario", New Object() {rfc, usuario}, Me.eliminaUsuarioOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for eliminaUsuarioAsync. It is skipped when nobody listens.
        ''' </summary>
        Private Sub OneliminaUsuarioOperationCompleted(ByVal arg As Object)
            If (Not (Me.eliminaUsuarioCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent eliminaUsuarioCompleted(Me, New eliminaUsuarioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends rfc, usuario and password, in that order, and returns the service's string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/consultaUsuario", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function consultaUsuario(ByVal rfc As String, ByVal usuario As String, ByVal password As String) As String
            ' All three values are strings, so an ordering mistake would compile and silently send
            ' values under the wrong elements.
            Dim results() As Object = Me.Invoke("consultaUsuario", New Object() {rfc, usuario, password})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Overload without userState; it forwards Nothing.
        ''' </summary>
        Public Overloads Sub consultaUsuarioAsync(ByVal rfc As String, ByVal usuario As String, ByVal password As String)
            Me.consultaUsuarioAsync(rfc, usuario, password, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues consultaUsuario. The reply arrives through consultaUsuarioCompleted.
        ''' </summary>
        Public Overloads Sub consultaUsuarioAsync(ByVal rfc As String, ByVal usuario As String, ByVal password As String, ByVal userState As Object)
            If (Me.consultaUsuarioOperationCompleted Is Nothing) Then
                Me.consultaUsuarioOperationCompleted = AddressOf Me.OnconsultaUsuarioOperationCompleted
            End If
            Me.InvokeAsync("consultaUsuario", New Object() {rfc, usuario, password}, Me.consultaUsuarioOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises consultaUsuarioCompleted with the base args when it has subscribers.
        ''' </summary>
        Private Sub OnconsultaUsuarioOperationCompleted(ByVal arg As Object)
            If (Not (Me.consultaUsuarioCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent consultaUsuarioCompleted(Me, New consultaUsuarioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same rfc and usuario pair as eliminaUsuario, but invokes a different
        ''' operation, so the two calls are not interchangeable.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/checarUsuario", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function checarUsuario(ByVal rfc As String, ByVal usuario As String) As String
            ' Two-element array in parameter order, with the result read from element 0.
            Dim results() As Object = Me.Invoke("checarUsuario", New Object() {rfc, usuario})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Overload without userState; it forwards Nothing.
        ''' </summary>
        Public Overloads Sub checarUsuarioAsync(ByVal rfc As String, ByVal usuario As String)
            Me.checarUsuarioAsync(rfc, usuario, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues checarUsuario. The reply arrives through checarUsuarioCompleted.
        ''' </summary>
        Public Overloads Sub checarUsuarioAsync(ByVal rfc As String, ByVal usuario As String, ByVal userState As Object)
            If (Me.checarUsuarioOperationCompleted Is Nothing) Then
                Me.checarUsuarioOperationCompleted = AddressOf Me.OnchecarUsuarioOperationCompleted
            End If
            Me.InvokeAsync("checarUsuario", New Object() {rfc, usuario}, Me.checarUsuarioOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for checarUsuarioAsync. It repackages the base args only for
        ''' subscribers.
        ''' </summary>
        Private Sub OnchecarUsuarioOperationCompleted(ByVal arg As Object)
            If (Not (Me.checarUsuarioCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent checarUsuarioCompleted(Me, New checarUsuarioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' xmlMensaje is declared as String, so the serializer escapes its markup as text inside
        ''' the element instead of embedding it as XML, and the service receives it as a string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertaMensajes", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertaMensajes(ByVal rfc As String, ByVal emisor As String, ByVal receptor As String, ByVal xmlMensaje As String) As String
            ' rfc, emisor, receptor and xmlMensaje are sent in that order.
            Dim results() As Object = Me.Invoke("insertaMensajes", New Object() {rfc, emisor, receptor, xmlMensaje})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Overload without userState; it forwards Nothing.
        ''' </summary>
        Public Overloads Sub insertaMensajesAsync(ByVal rfc As String, ByVal emisor As String, ByVal receptor As String, ByVal xmlMensaje As String)
            Me.insertaMensajesAsync(rfc, emisor, receptor, xmlMensaje, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues insertaMensajes and returns at once. The result comes through the callback cached
        ''' in insertaMensajesOperationCompleted.
        ''' </summary>
        Public Overloads Sub insertaMensajesAsync(ByVal rfc As String, ByVal emisor As String, ByVal receptor As String, ByVal xmlMensaje As String, ByVal userState As Object)
            ' The delegate is created on first use and reused by later calls on this instance.
            If (Me.insertaMensajesOperationCompleted Is Nothing) Then
                Me.insertaMensajesOperationCompleted = AddressOf Me.OninsertaMensajesOperationCompleted
            End If
            ' The name string must match the blocking insertaMensajes method, whose attribute
            ' supplies the SOAPAction and namespaces.
            Me.InvokeAsync("insertaMensajes", New Object() {rfc, emisor, receptor, xmlMensaje}, Me.insertaMensajesOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
