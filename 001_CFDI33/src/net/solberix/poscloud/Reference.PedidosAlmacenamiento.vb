' Client-side proxy for a SOAP web service. Each remote operation has a blocking method that sends
' its arguments through Invoke and returns element 0 of the reply, plus ...Async overloads that
' send the same arguments through InvokeAsync and report back through a completed event. The
' asynchronous path runs in a fixed order: the overload caches a callback delegate, InvokeAsync
' queues the call, the base class calls that delegate when the reply arrives, and the delegate
' wraps the outcome in an event-args object before raising the event. Every event-args class keeps
' the raw results array and exposes element 0 as a typed Result, which first rethrows any error or
' cancellation.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace net.solberix.poscloud
    
    Partial Public Class pos
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Sends the eleven insertaFlujo values without blocking; the reply arrives later through
        ''' insertaFlujoCompleted. userState comes back in the event's UserState, and CancelAsync
        ''' uses it to pick out this particular call.
        ''' </summary>
        Public Overloads Sub insertaFlujoAsync(ByVal rfc As String, ByVal guid As String, ByVal fecha As String, ByVal hora As String, ByVal concepto As String, ByVal observaciones As String, ByVal usuario As String, ByVal importe As Decimal, ByVal dispositivo As String, ByVal latitud As String, ByVal longitud As String, ByVal userState As Object)
            ' The callback delegate is built once and kept in the field, so repeated calls reuse
            ' it instead of allocating a new delegate each time.
            If (Me.insertaFlujoOperationCompleted Is Nothing) Then
                Me.insertaFlujoOperationCompleted = AddressOf Me.OninsertaFlujoOperationCompleted
            End If
            ' The name selects the SOAP method of that name on this class, whose attributes supply
            ' the action and namespaces. The array is serialized by position, so its order must
            ' match that method's parameter list, with importe sent as a Decimal.
            Me.InvokeAsync("insertaFlujo", New Object() {rfc, guid, fecha, hora, concepto, observaciones, usuario, importe, dispositivo, latitud, longitud}, Me.insertaFlujoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The base class calls this once the insertaFlujo reply or failure is in. arg is the
        ''' InvokeCompletedEventArgs it built, carrying Results, Error, Cancelled and UserState.
        ''' </summary>
        Private Sub OninsertaFlujoOperationCompleted(ByVal arg As Object)
            ' The event's backing delegate is Nothing when no handler is attached. In that case
            ' the outcome, including any error, is dropped without being thrown.
            If (Not (Me.insertaFlujoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is handed over unchanged. Reading Result on the new args therefore
                ' rethrows Error or reports cancellation before it casts element 0.
                RaiseEvent insertaFlujoCompleted(Me, New insertaFlujoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Document/literal, wrapped: the request body is one element named after the method in the
        ''' given namespace, with container, file and Data as child elements in that order. The
        ''' first argument is sent as the SOAPAction header.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://salesnode.example/insertarPedido", RequestNamespace:="https://salesnode.example/", ResponseNamespace:="https://salesnode.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertarPedido(ByVal container As String, ByVal file As String, ByVal Data As String) As String
            ' Blocks until the reply arrives. A SOAP fault or transport failure surfaces here as
            ' an exception, not as a return value.
            Dim results() As Object = Me.Invoke("insertarPedido", New Object() {container, file, Data})
            ' Element 0 holds the operation's return value. If the reply carries no value, the
            ' cast yields Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Overload with no userState. A call started this way cannot be told apart from others by
        ''' UserState in the completed event.
        ''' </summary>
        Public Overloads Sub insertarPedidoAsync(ByVal container As String, ByVal file As String, ByVal Data As String)
            Me.insertarPedidoAsync(container, file, Data, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same flow as insertaFlujoAsync: cache the callback, then queue the three string
        ''' arguments in wire order.
        ''' </summary>
        Public Overloads Sub insertarPedidoAsync(ByVal container As String, ByVal file As String, ByVal Data As String, ByVal userState As Object)
            If (Me.insertarPedidoOperationCompleted Is Nothing) Then
                Me.insertarPedidoOperationCompleted = AddressOf Me.OninsertarPedidoOperationCompleted
            End If
            ' InvokeAsync returns at once; the reply is delivered through
            ' OninsertarPedidoOperationCompleted.
            Me.InvokeAsync("insertarPedido", New Object() {container, file, Data}, Me.insertarPedidoOperationCompleted, userState)
        End Sub
        
        Private Sub OninsertarPedidoOperationCompleted(ByVal arg As Object)
            ' Checking the event's backing field avoids building event args that nobody will read.
            If (Not (Me.insertarPedidoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised through the synchronization context captured when InvokeAsync started the
                ' operation. A handler for a call started on a UI thread can therefore update
                ' controls directly.
                RaiseEvent insertarPedidoCompleted(Me, New insertarPedidoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same wrapped literal binding; filtro and ContinuationString travel as child elements
        ''' after rfc.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://salesnode.example/obtienePedidos", RequestNamespace:="https://salesnode.example/", ResponseNamespace:="https://salesnode.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtienePedidos(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String) As String
            ' The reply comes back as a single string, and any structure inside it is left for the
            ' caller to parse.
            Dim results() As Object = Me.Invoke("obtienePedidos", New Object() {rfc, filtro, ContinuationString})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState, so the call still runs but its event carries no
        ''' caller token.
        ''' </summary>
        Public Overloads Sub obtienePedidosAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String)
            Me.obtienePedidosAsync(rfc, filtro, ContinuationString, Nothing)
        End Sub
        
        ''' <summary>
        ''' Each operation has its own cached callback field, so the completions of different
        ''' operations are routed to different handlers.
        ''' </summary>
        Public Overloads Sub obtienePedidosAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String, ByVal userState As Object)
            If (Me.obtienePedidosOperationCompleted Is Nothing) Then
                Me.obtienePedidosOperationCompleted = AddressOf Me.OnobtienePedidosOperationCompleted
            End If
            ' The arguments are queued in the same order the synchronous obtienePedidos sends
            ' them.
            Me.InvokeAsync("obtienePedidos", New Object() {rfc, filtro, ContinuationString}, Me.obtienePedidosOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtienePedidosOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtienePedidosCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' If the call failed, a handler reading e.Result gets the failure thrown from that
                ' property, not from this RaiseEvent.
                RaiseEvent obtienePedidosCompleted(Me, New obtienePedidosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two-argument operation: Cuenta, then xmlTraspaso. The XML travels as a string value, so
        ''' the serializer escapes its markup as text inside the child element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://salesnode.example/InsertaTraspasos", RequestNamespace:="https://salesnode.example/", ResponseNamespace:="https://salesnode.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertaTraspasos(ByVal Cuenta As String, ByVal xmlTraspaso As String) As String
            Dim results() As Object = Me.Invoke("InsertaTraspasos", New Object() {Cuenta, xmlTraspaso})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub InsertaTraspasosAsync(ByVal Cuenta As String, ByVal xmlTraspaso As String)
            Me.InsertaTraspasosAsync(Cuenta, xmlTraspaso, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is not part of the argument array. It never reaches the service and only stays
        ''' with the local pending call.
        ''' </summary>
        Public Overloads Sub InsertaTraspasosAsync(ByVal Cuenta As String, ByVal xmlTraspaso As String, ByVal userState As Object)
            If (Me.InsertaTraspasosOperationCompleted Is Nothing) Then
                Me.InsertaTraspasosOperationCompleted = AddressOf Me.OnInsertaTraspasosOperationCompleted
            End If
            Me.InvokeAsync("InsertaTraspasos", New Object() {Cuenta, xmlTraspaso}, Me.InsertaTraspasosOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertaTraspasosOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertaTraspasosCompletedEvent) Is Nothing) Then
                ' The base class passes an InvokeCompletedEventArgs to this callback, which is why
                ' the narrowing cast is made directly without a type test.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertaTraspasosCompleted(Me, New InsertaTraspasosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base class, which finds the pending call by its userState. Shadows only
        ''' changes which method a pos reference binds to; both paths end in the same base method.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing, or the String.Empty instance, returns False before the Uri constructor is
            ' reached, since that constructor would throw on either.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed URL makes this constructor throw UriFormatException instead
            ' of returning False.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Port is the explicit port or the scheme's default, so an https URL without a port
            ' counts as 443 and fails the test.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
        
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class obtieneStringFenriBexCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The raw output of the call; element 0 is the operation's return value.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly builds these args. The base class keeps exception,
        ''' cancelled and userState, and the array reference is stored as given.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Throws a TargetInvocationException wrapping Error when the call failed, or an
                ' InvalidOperationException when it was cancelled. Only a successful call gets
                ' past this line.
                Me.RaiseExceptionIfNecessary
                ' Under Option Strict Off this is a run-time conversion of element 0, and a
                ' Nothing element stays Nothing.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class insertarStringFenriBexCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same layout as the class above: one private array, filled once by the constructor.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Result can be read any number of times. Each read repeats the error check and
                ' returns the same element.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class insertarBytesFenriBexCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The three trailing parameters map onto the Error, Cancelled and UserState properties of
        ''' the base class.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class obtenerBytesFenriBexCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Typed as a byte array rather than a string; the cast in the getter must match what the
        ''' serializer put in element 0.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the same array object held in results, not a copy. A handler that
                ' changes its bytes changes what later reads of Result return.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class fileExistsFenriBexCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Boolean result: a Nothing element converts to False, so a missing value looks the same
        ''' as a real False.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class obtieneStringCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Parameters arrive in the same order the pos callbacks pass them from
        ''' InvokeCompletedEventArgs: Results, Error, Cancelled, UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class insertarStringCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The property has no setter, and no member writes to results after the constructor.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class insertarBytesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' String result, read from element 0 like the other string-typed args in this namespace.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class obtenerBytesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Hands out the stored byte array itself; a handler that needs an independent buffer must
        ''' copy it.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class fileExistsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Same Nothing-to-False rule as in fileExistsFenriBexCompletedEventArgs.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class obtienePOSStringCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' To avoid catching exceptions from this property, a handler can test e.Error and
        ''' e.Cancelled first.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class marcarVentaComoFacturadoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Only element 0 is read; any further elements in results are ignored.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class actualizaventasCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The field is private and has no other accessor, so Result is the only way to reach it.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class marcarVentaComoCanceladoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' AsyncCompletedEventArgs exposes exception, cancelled and userState as Error, Cancelled
        ''' and UserState. Those properties can be read without triggering the check that Result
        ''' makes.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class insertSalesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The check comes first, so a cancelled call never exposes a partial value through this
        ''' property.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class insertarPOSStringCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' The conversion runs after the check, so a reply of Nothing is returned as
                ' Nothing, not as an empty string.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class insertarPOSStringAzureGuidCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Stores only the array reference. Its contents are whatever the base class deserialized
        ''' for the call.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class insertarVentaPendienteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' On a cancelled call, reading Result throws even if a value had already been
                ' stored in results.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
End Namespace
