' Provides a SOAP client for a remote update service with four operations that take no parameters
' and each return a string. Every operation has a blocking form that calls Invoke and casts the
' first result, and an Async form that starts InvokeAsync with a callback created on first use.
' That callback wraps the completion data in a per-operation event-args object and raises the
' matching Completed event. The constructor takes the endpoint from application settings. The Url
' and UseDefaultCredentials properties share one flag, which decides whether a later Url change
' should switch default credentials back off.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Actualiza
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="wsActualizarSoap", [Namespace]:="http://update.pos.example/")>  _
    Partial Public Class wsActualizar
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for HelloWorldAsync, created on first use and reused by later calls;
        ''' the next three fields play the same role for their own operations.
        ''' </summary>
        Private HelloWorldOperationCompleted As System.Threading.SendOrPostCallback
        
        Private NuevaVersionTAEOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InfoCambiosTAEOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LigadeDescargaTAEOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while default credentials are on because the constructor found a local
        ''' endpoint. It becomes True once a caller sets UseDefaultCredentials, or when the
        ''' constructor finds a non-local endpoint; the Url setter undoes the credentials only while
        ''' it is False.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url runs the shadowed setter below, not the base setter
            ' directly.
            Me.Url = My.MySettings.Default.TiempoAire_Actualiza_wsActualizar
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This goes through the shadowed setter, which marks the flag as explicit, so the
                ' next line must come after it to clear the flag again.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' With a non-local endpoint, credentials are left to the caller; setting the flag
                ' here stops the Url setter from ever resetting them.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Default credentials are dropped only when moving from a local endpoint to a
                ' non-local one while nobody has set them explicitly. For example, going from
                ' localhost:8080 to a remote host turns them off, while going from localhost:8080
                ' to localhost:9000 keeps them.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writing the base property directly leaves the flag unchanged, unlike the
                    ' shadowed setter.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' Any assignment, even of the current value, counts as explicit and disables the
                ' automatic reset in the Url setter.
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event HelloWorldCompleted As HelloWorldCompletedEventHandler
        
        '''<remarks/>
        Public Event NuevaVersionTAECompleted As NuevaVersionTAECompletedEventHandler
        
        '''<remarks/>
        Public Event InfoCambiosTAECompleted As InfoCambiosTAECompletedEventHandler
        
        '''<remarks/>
        Public Event LigadeDescargaTAECompleted As LigadeDescargaTAECompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://update.pos.example/HelloWorld", RequestNamespace:="http://update.pos.example/", ResponseNamespace:="http://update.pos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HelloWorld() As String
            ' An empty argument array sends a request with no parameters; the single return value
            ' arrives as element 0 of results.
            Dim results() As Object = Me.Invoke("HelloWorld", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub HelloWorldAsync()
            Me.HelloWorldAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub HelloWorldAsync(ByVal userState As Object)
            ' The delegate is created once, so every HelloWorld call on this proxy shares one
            ' callback instance.
            If (Me.HelloWorldOperationCompleted Is Nothing) Then
                Me.HelloWorldOperationCompleted = AddressOf Me.OnHelloWorldOperationCompleted
            End If
            ' userState comes back unchanged in the completion arguments, which lets a caller tell
            ' overlapping calls apart.
            Me.InvokeAsync("HelloWorld", New Object(-1) {}, Me.HelloWorldOperationCompleted, userState)
        End Sub
        
        Private Sub OnHelloWorldOperationCompleted(ByVal arg As Object)
            ' HelloWorldCompletedEvent is the backing delegate of the event; when nobody has
            ' subscribed, the result is dropped without being cast or wrapped.
            If (Not (Me.HelloWorldCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied into the typed args, whose
                ' Result property throws a failure instead of returning a value.
                RaiseEvent HelloWorldCompleted(Me, New HelloWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://update.pos.example/NuevaVersionTAE", RequestNamespace:="http://update.pos.example/", ResponseNamespace:="http://update.pos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function NuevaVersionTAE() As String
            ' Same request shape as HelloWorld: no arguments and one string result taken from
            ' element 0.
            Dim results() As Object = Me.Invoke("NuevaVersionTAE", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub NuevaVersionTAEAsync()
            Me.NuevaVersionTAEAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub NuevaVersionTAEAsync(ByVal userState As Object)
            If (Me.NuevaVersionTAEOperationCompleted Is Nothing) Then
                Me.NuevaVersionTAEOperationCompleted = AddressOf Me.OnNuevaVersionTAEOperationCompleted
            End If
            ' Uses the same callback-reuse and userState pass-through as HelloWorldAsync.
            Me.InvokeAsync("NuevaVersionTAE", New Object(-1) {}, Me.NuevaVersionTAEOperationCompleted, userState)
        End Sub
        
        Private Sub OnNuevaVersionTAEOperationCompleted(ByVal arg As Object)
            ' Raises the event only when a handler is attached; otherwise the completion is
            ' ignored.
            If (Not (Me.NuevaVersionTAECompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent NuevaVersionTAECompleted(Me, New NuevaVersionTAECompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://update.pos.example/InfoCambiosTAE", RequestNamespace:="http://update.pos.example/", ResponseNamespace:="http://update.pos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InfoCambiosTAE() As String
            ' Blocking call; a SOAP fault or transport error surfaces as an exception from Invoke.
            Dim results() As Object = Me.Invoke("InfoCambiosTAE", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InfoCambiosTAEAsync()
            Me.InfoCambiosTAEAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InfoCambiosTAEAsync(ByVal userState As Object)
            If (Me.InfoCambiosTAEOperationCompleted Is Nothing) Then
                Me.InfoCambiosTAEOperationCompleted = AddressOf Me.OnInfoCambiosTAEOperationCompleted
            End If
            ' Starts the call without blocking; the result reaches subscribers through
            ' InfoCambiosTAECompleted.
            Me.InvokeAsync("InfoCambiosTAE", New Object(-1) {}, Me.InfoCambiosTAEOperationCompleted, userState)
        End Sub
        
        Private Sub OnInfoCambiosTAEOperationCompleted(ByVal arg As Object)
            If (Not (Me.InfoCambiosTAECompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InfoCambiosTAECompleted(Me, New InfoCambiosTAECompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://update.pos.example/LigadeDescargaTAE", RequestNamespace:="http://update.pos.example/", ResponseNamespace:="http://update.pos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LigadeDescargaTAE() As String
            ' Returns element 0 cast to String, as the other operations do.
            Dim results() As Object = Me.Invoke("LigadeDescargaTAE", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LigadeDescargaTAEAsync()
            Me.LigadeDescargaTAEAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LigadeDescargaTAEAsync(ByVal userState As Object)
            If (Me.LigadeDescargaTAEOperationCompleted Is Nothing) Then
                Me.LigadeDescargaTAEOperationCompleted = AddressOf Me.OnLigadeDescargaTAEOperationCompleted
            End If
            ' Reuses the single delegate created above for every LigadeDescargaTAE call.
            Me.InvokeAsync("LigadeDescargaTAE", New Object(-1) {}, Me.LigadeDescargaTAEOperationCompleted, userState)
        End Sub
        
        Private Sub OnLigadeDescargaTAEOperationCompleted(ByVal arg As Object)
            ' Same subscriber check as the other completion handlers.
            If (Not (Me.LigadeDescargaTAECompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LigadeDescargaTAECompleted(Me, New LigadeDescargaTAECompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Passes userState to the base class, which matches it against the userState given to
            ' an Async call.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only for an absolute URI whose host is localhost, in any letter case, with
        ''' a port of 1024 or above. For example, localhost:8080 gives True, while localhost on the
        ''' default port 80 gives False.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                ' A null or empty URL counts as non-local.
                Return false
            End If
            ' System.Uri throws on a relative or malformed string, so callers get that exception
            ' instead of False.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class HelloWorldCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw results of the SOAP call; only element 0 is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws when the call failed or was cancelled, so Result never returns a value
                ' from an unsuccessful call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class NuevaVersionTAECompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Friend constructor: only code in this assembly, such as the proxy's completion handler,
        ''' can build these args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Same guard as HelloWorld: a failure or cancellation surfaces here as an
                ' exception.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
End Namespace
