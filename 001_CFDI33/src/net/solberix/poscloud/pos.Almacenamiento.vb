' Client proxy that exposes remote SOAP operations on the pos class as ordinary methods, most of
' them in both a blocking form and an event-based asynchronous form. A blocking call packs its
' arguments into an object array in declaration order and hands it, with the operation's method
' name, to the inherited Invoke. It then casts the first element of the returned array to the
' declared return type. An asynchronous call builds the same array and passes it to InvokeAsync
' with a callback delegate that is created on first use and kept in a per-operation field; it
' returns at once, and the callback later wraps the generic completion data in the operation's own
' event arguments and raises its Completed event. The operations are storage calls keyed by a
' container and a file name, in string and byte-array variants, plus calls that take other string
' keys or no arguments at all.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace net.solberix.poscloud
    
    Partial Public Class pos
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Blocking read keyed by container and fileName. The attribute makes the request a
        ''' document/literal message whose arguments are wrapped in one element named after the
        ''' operation in the request namespace, and it supplies the SOAPAction header from its first
        ''' argument. Changing any of these strings changes the wire message that the server has to
        ''' match.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/obtieneStringFenriBex", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneStringFenriBex(ByVal container As String, ByVal fileName As String) As String
            ' Invoke finds this method by the name passed here and reads its attributes and
            ' parameter list, so the string must equal the method's own name. The array must list
            ' the values in parameter order, container first and then fileName. A SOAP fault from
            ' the server surfaces here as an exception, not as a return value.
            Dim results() As Object = Me.Invoke("obtieneStringFenriBex", New Object() {container, fileName})
            ' results holds the deserialized return values, with the method's return value at
            ' index 0; CType narrows that Object to String, and a Nothing element passes through
            ' as Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards Nothing as userState, so completions of overlapping calls made through this
        ''' overload cannot be told apart by their UserState.
        ''' </summary>
        Public Overloads Sub obtieneStringFenriBexAsync(ByVal container As String, ByVal fileName As String)
            Me.obtieneStringFenriBexAsync(container, fileName, Nothing)
        End Sub
        
        Public Overloads Sub obtieneStringFenriBexAsync(ByVal container As String, ByVal fileName As String, ByVal userState As Object)
            ' The completion delegate is created on the first asynchronous call and cached in this
            ' field, so every later call of this operation on the same instance reuses one
            ' delegate instead of allocating a new one.
            If (Me.obtieneStringFenriBexOperationCompleted Is Nothing) Then
                Me.obtieneStringFenriBexOperationCompleted = AddressOf Me.OnobtieneStringFenriBexOperationCompleted
            End If
            ' Returns without waiting for the reply. The argument order matches the blocking form,
            ' and userState travels with the call so that the Completed handler, or CancelAsync,
            ' can identify this particular call.
            Me.InvokeAsync("obtieneStringFenriBex", New Object() {container, fileName}, Me.obtieneStringFenriBexOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback run by the base class when an asynchronous call ends. It is posted through the
        ''' synchronization context captured when the call started, so a call begun on a UI thread
        ''' raises its Completed event back on that thread.
        ''' </summary>
        Private Sub OnobtieneStringFenriBexOperationCompleted(ByVal arg As Object)
            ' obtieneStringFenriBexCompletedEvent is the hidden backing field that Visual Basic
            ' creates for the obtieneStringFenriBexCompleted event. Testing it skips the cast and
            ' the allocation of event arguments when no handler is attached, and in that case the
            ' result is dropped.
            If (Not (Me.obtieneStringFenriBexCompletedEvent) Is Nothing) Then
                ' The base class passes its completion data as Object, and it is cast here so that
                ' Results, Error, Cancelled and UserState can be read. A failed or cancelled call
                ' still comes through this path, with the failure carried in Error instead of
                ' being thrown.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtieneStringFenriBexCompleted(Me, New obtieneStringFenriBexCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Writes a string to the remote store under container and file, and returns whatever
        ''' String the server sends back without interpreting it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertarStringFenriBex", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertarStringFenriBex(ByVal container As String, ByVal file As String, ByVal Data As String) As String
            ' The three values must stay in the order container, file, Data, because Invoke
            ' matches array positions to the method's parameters and not to their names.
            Dim results() As Object = Me.Invoke("insertarStringFenriBex", New Object() {container, file, Data})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub insertarStringFenriBexAsync(ByVal container As String, ByVal file As String, ByVal Data As String)
            Me.insertarStringFenriBexAsync(container, file, Data, Nothing)
        End Sub
        
        Public Overloads Sub insertarStringFenriBexAsync(ByVal container As String, ByVal file As String, ByVal Data As String, ByVal userState As Object)
            If (Me.insertarStringFenriBexOperationCompleted Is Nothing) Then
                Me.insertarStringFenriBexOperationCompleted = AddressOf Me.OninsertarStringFenriBexOperationCompleted
            End If
            ' Uses this operation's own delegate field, separate from the other operations'
            ' fields, so its completions raise only insertarStringFenriBexCompleted.
            Me.InvokeAsync("insertarStringFenriBex", New Object() {container, file, Data}, Me.insertarStringFenriBexOperationCompleted, userState)
        End Sub
        
        Private Sub OninsertarStringFenriBexOperationCompleted(ByVal arg As Object)
            ' Same listener test as the other completion callbacks: when no handler is attached to
            ' insertarStringFenriBexCompleted, the reply is discarded.
            If (Not (Me.insertarStringFenriBexCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent insertarStringFenriBexCompleted(Me, New insertarStringFenriBexCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The XmlElement attribute with DataType base64Binary makes the serializer write Data as
        ''' base64 text, so every 3 bytes become 4 characters. A 300,000-byte array travels as
        ''' 400,000 characters plus markup, and a length that is not a multiple of 3 is padded; 10
        ''' bytes, for example, become 16 characters.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertarBytesFenriBex", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertarBytesFenriBex(ByVal container As String, ByVal file As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Data() As Byte) As String
            ' Uses the same positional packing as the string variant. Only the declared type of
            ' the third parameter differs, and that type is what selects base64 encoding for the
            ' third element.
            Dim results() As Object = Me.Invoke("insertarBytesFenriBex", New Object() {container, file, Data})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub insertarBytesFenriBexAsync(ByVal container As String, ByVal file As String, ByVal Data() As Byte)
            Me.insertarBytesFenriBexAsync(container, file, Data, Nothing)
        End Sub
        
        Public Overloads Sub insertarBytesFenriBexAsync(ByVal container As String, ByVal file As String, ByVal Data() As Byte, ByVal userState As Object)
            If (Me.insertarBytesFenriBexOperationCompleted Is Nothing) Then
                Me.insertarBytesFenriBexOperationCompleted = AddressOf Me.OninsertarBytesFenriBexOperationCompleted
            End If
            ' Returns before the upload finishes, so a large Data array is sent without blocking
            ' the calling thread; the reply string arrives through insertarBytesFenriBexCompleted.
            Me.InvokeAsync("insertarBytesFenriBex", New Object() {container, file, Data}, Me.insertarBytesFenriBexOperationCompleted, userState)
        End Sub
        
        Private Sub OninsertarBytesFenriBexOperationCompleted(ByVal arg As Object)
            ' Skips building event arguments when nothing listens for
            ' insertarBytesFenriBexCompleted.
            If (Not (Me.insertarBytesFenriBexCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent insertarBytesFenriBexCompleted(Me, New insertarBytesFenriBexCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same call shape as insertarBytesFenriBex but read-only: container and file are sent,
        ''' nothing else.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/obtenerBytesFenriBex", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtenerBytesFenriBex(ByVal container As String, ByVal file As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Only two values are sent. The serializer decodes the base64 text of the returned
            ' element back into bytes before it reaches results.
            Dim results() As Object = Me.Invoke("obtenerBytesFenriBex", New Object() {container, file})
            ' If results(0) is Nothing, CType yields Nothing and not an empty array, so callers
            ' should test for Nothing before reading Length.
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub obtenerBytesFenriBexAsync(ByVal container As String, ByVal file As String)
            Me.obtenerBytesFenriBexAsync(container, file, Nothing)
        End Sub
        
        ''' <summary>
        ''' Mirrors the blocking read: container and file in the same order, plus the userState that
        ''' the completed event hands back.
        ''' </summary>
        Public Overloads Sub obtenerBytesFenriBexAsync(ByVal container As String, ByVal file As String, ByVal userState As Object)
            If (Me.obtenerBytesFenriBexOperationCompleted Is Nothing) Then
                Me.obtenerBytesFenriBexOperationCompleted = AddressOf Me.OnobtenerBytesFenriBexOperationCompleted
            End If
            Me.InvokeAsync("obtenerBytesFenriBex", New Object() {container, file}, Me.obtenerBytesFenriBexOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtenerBytesFenriBexOperationCompleted(ByVal arg As Object)
            ' The downloaded bytes reach the handler only through the event arguments built below;
            ' with no handler attached they are dropped.
            If (Not (Me.obtenerBytesFenriBexCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtenerBytesFenriBexCompleted(Me, New obtenerBytesFenriBexCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Existence check that takes the same two keys as the other FenriBex calls and returns a
        ''' Boolean decided by the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/fileExistsFenriBex", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function fileExistsFenriBex(ByVal container As String, ByVal file As String) As Boolean
            Dim results() As Object = Me.Invoke("fileExistsFenriBex", New Object() {container, file})
            ' CType unboxes the Boolean at index 0. With Option Strict Off the conversion from
            ' Object would also happen implicitly, but the explicit cast makes the narrowing
            ' visible.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub fileExistsFenriBexAsync(ByVal container As String, ByVal file As String)
            Me.fileExistsFenriBexAsync(container, file, Nothing)
        End Sub
        
        Public Overloads Sub fileExistsFenriBexAsync(ByVal container As String, ByVal file As String, ByVal userState As Object)
            ' Each operation keeps a separate cached delegate, so a completion for this check
            ' cannot be confused with one for the string or byte calls.
            If (Me.fileExistsFenriBexOperationCompleted Is Nothing) Then
                Me.fileExistsFenriBexOperationCompleted = AddressOf Me.OnfileExistsFenriBexOperationCompleted
            End If
            Me.InvokeAsync("fileExistsFenriBex", New Object() {container, file}, Me.fileExistsFenriBexOperationCompleted, userState)
        End Sub
        
        Private Sub OnfileExistsFenriBexOperationCompleted(ByVal arg As Object)
            ' No listener means the Boolean result of an asynchronous check is lost, so callers
            ' that need it must attach fileExistsFenriBexCompleted before starting the call.
            If (Not (Me.fileExistsFenriBexCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent fileExistsFenriBexCompleted(Me, New fileExistsFenriBexCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This operation's arguments share the names and order of obtieneStringFenriBex, but it
        ''' has its own SOAP action and method name. Both strings must stay paired with this method.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/obtieneString", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneString(ByVal container As String, ByVal fileName As String) As String
            ' Invoke is given obtieneString here, not obtieneStringFenriBex, and that name is what
            ' selects this method's attribute and SOAP action for the request.
            Dim results() As Object = Me.Invoke("obtieneString", New Object() {container, fileName})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub obtieneStringAsync(ByVal container As String, ByVal fileName As String)
            Me.obtieneStringAsync(container, fileName, Nothing)
        End Sub
        
        Public Overloads Sub obtieneStringAsync(ByVal container As String, ByVal fileName As String, ByVal userState As Object)
            If (Me.obtieneStringOperationCompleted Is Nothing) Then
                Me.obtieneStringOperationCompleted = AddressOf Me.OnobtieneStringOperationCompleted
            End If
            ' The array and the name passed to InvokeAsync must match the blocking form, since
            ' both go through the same method description.
            Me.InvokeAsync("obtieneString", New Object() {container, fileName}, Me.obtieneStringOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtieneStringOperationCompleted(ByVal arg As Object)
            ' Raises obtieneStringCompleted only when a handler exists; otherwise the returned
            ' string is discarded.
            If (Not (Me.obtieneStringCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtieneStringCompleted(Me, New obtieneStringCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' String write under container and file, routed through the insertarString action. Its
        ''' argument list is the same shape as insertarStringFenriBex.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertarString", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertarString(ByVal container As String, ByVal file As String, ByVal Data As String) As String
            ' The values are positional: container, file, then Data.
            Dim results() As Object = Me.Invoke("insertarString", New Object() {container, file, Data})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub insertarStringAsync(ByVal container As String, ByVal file As String, ByVal Data As String)
            Me.insertarStringAsync(container, file, Data, Nothing)
        End Sub
        
        Public Overloads Sub insertarStringAsync(ByVal container As String, ByVal file As String, ByVal Data As String, ByVal userState As Object)
            If (Me.insertarStringOperationCompleted Is Nothing) Then
                Me.insertarStringOperationCompleted = AddressOf Me.OninsertarStringOperationCompleted
            End If
            ' Sends the same three-element array as the blocking insertarString and returns at
            ' once.
            Me.InvokeAsync("insertarString", New Object() {container, file, Data}, Me.insertarStringOperationCompleted, userState)
        End Sub
        
        Private Sub OninsertarStringOperationCompleted(ByVal arg As Object)
            ' Builds insertarStringCompletedEventArgs from the four completion values only when a
            ' handler is attached.
            If (Not (Me.insertarStringCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent insertarStringCompleted(Me, New insertarStringCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Data is a byte array sent as base64 text, with the same size growth as
        ''' insertarBytesFenriBex.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertarBytes", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertarBytes(ByVal container As String, ByVal file As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Data() As Byte) As String
            ' The byte array goes in third position, after container and file, as for the other
            ' insert calls.
            Dim results() As Object = Me.Invoke("insertarBytes", New Object() {container, file, Data})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub insertarBytesAsync(ByVal container As String, ByVal file As String, ByVal Data() As Byte)
            Me.insertarBytesAsync(container, file, Data, Nothing)
        End Sub
        
        Public Overloads Sub insertarBytesAsync(ByVal container As String, ByVal file As String, ByVal Data() As Byte, ByVal userState As Object)
            If (Me.insertarBytesOperationCompleted Is Nothing) Then
                Me.insertarBytesOperationCompleted = AddressOf Me.OninsertarBytesOperationCompleted
            End If
            ' The upload runs asynchronously, so the calling thread is not held while the base64
            ' body is written.
            Me.InvokeAsync("insertarBytes", New Object() {container, file, Data}, Me.insertarBytesOperationCompleted, userState)
        End Sub
        
        Private Sub OninsertarBytesOperationCompleted(ByVal arg As Object)
            ' Reply strings from asynchronous byte uploads reach callers only through
            ' insertarBytesCompleted.
            If (Not (Me.insertarBytesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent insertarBytesCompleted(Me, New insertarBytesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Byte read whose reply element is declared base64Binary and decoded back into a Byte
        ''' array by the serializer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/obtenerBytes", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtenerBytes(ByVal container As String, ByVal file As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("obtenerBytes", New Object() {container, file})
            ' As with the other byte read, a Nothing element comes back as Nothing and not as an
            ' empty array.
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub obtenerBytesAsync(ByVal container As String, ByVal file As String)
            Me.obtenerBytesAsync(container, file, Nothing)
        End Sub
        
        Public Overloads Sub obtenerBytesAsync(ByVal container As String, ByVal file As String, ByVal userState As Object)
            If (Me.obtenerBytesOperationCompleted Is Nothing) Then
                Me.obtenerBytesOperationCompleted = AddressOf Me.OnobtenerBytesOperationCompleted
            End If
            ' Two-element argument array, container then file, matching the blocking obtenerBytes.
            Me.InvokeAsync("obtenerBytes", New Object() {container, file}, Me.obtenerBytesOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtenerBytesOperationCompleted(ByVal arg As Object)
            ' With no handler on obtenerBytesCompleted, the decoded bytes of an asynchronous read
            ' are dropped.
            If (Not (Me.obtenerBytesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtenerBytesCompleted(Me, New obtenerBytesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Existence check through the fileExists action, taking the same keys as the read and
        ''' write calls of this group.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/fileExists", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function fileExists(ByVal container As String, ByVal file As String) As Boolean
            Dim results() As Object = Me.Invoke("fileExists", New Object() {container, file})
            ' Unboxes the Boolean reply at index 0.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub fileExistsAsync(ByVal container As String, ByVal file As String)
            Me.fileExistsAsync(container, file, Nothing)
        End Sub
        
        Public Overloads Sub fileExistsAsync(ByVal container As String, ByVal file As String, ByVal userState As Object)
            If (Me.fileExistsOperationCompleted Is Nothing) Then
                Me.fileExistsOperationCompleted = AddressOf Me.OnfileExistsOperationCompleted
            End If
            ' Completion is reported through fileExistsCompleted, never through a return value,
            ' because this overload is a Sub.
            Me.InvokeAsync("fileExists", New Object() {container, file}, Me.fileExistsOperationCompleted, userState)
        End Sub
        
        Private Sub OnfileExistsOperationCompleted(ByVal arg As Object)
            ' Listener test before building fileExistsCompletedEventArgs, as in the other
            ' callbacks.
            If (Not (Me.fileExistsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent fileExistsCompleted(Me, New fileExistsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' String read keyed by container and fileName through the obtienePOSString action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/obtienePOSString", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtienePOSString(ByVal container As String, ByVal fileName As String) As String
            Dim results() As Object = Me.Invoke("obtienePOSString", New Object() {container, fileName})
            ' Passes the first returned value through as a String.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub obtienePOSStringAsync(ByVal container As String, ByVal fileName As String)
            Me.obtienePOSStringAsync(container, fileName, Nothing)
        End Sub
        
        Public Overloads Sub obtienePOSStringAsync(ByVal container As String, ByVal fileName As String, ByVal userState As Object)
            If (Me.obtienePOSStringOperationCompleted Is Nothing) Then
                Me.obtienePOSStringOperationCompleted = AddressOf Me.OnobtienePOSStringOperationCompleted
            End If
            ' Same two arguments and order as the blocking obtienePOSString.
            Me.InvokeAsync("obtienePOSString", New Object() {container, fileName}, Me.obtienePOSStringOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtienePOSStringOperationCompleted(ByVal arg As Object)
            ' Raises obtienePOSStringCompleted with the results, error, cancellation flag and
            ' userState of the finished call.
            If (Not (Me.obtienePOSStringCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtienePOSStringCompleted(Me, New obtienePOSStringCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends three strings, rfc, guid and uuid, as separate elements; unlike the storage calls,
        ''' it takes no container or file.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/marcarVentaComoFacturado", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function marcarVentaComoFacturado(ByVal rfc As String, ByVal guid As String, ByVal uuid As String) As String
            ' Because the arguments are positional, swapping guid and uuid in this array would
            ' send each value under the other's element name with no error on the client side.
            Dim results() As Object = Me.Invoke("marcarVentaComoFacturado", New Object() {rfc, guid, uuid})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub marcarVentaComoFacturadoAsync(ByVal rfc As String, ByVal guid As String, ByVal uuid As String)
            ' Forwards Nothing as userState, so overlapping calls through this overload share an
            ' indistinguishable UserState.
            Me.marcarVentaComoFacturadoAsync(rfc, guid, uuid, Nothing)
        End Sub
        
        Public Overloads Sub marcarVentaComoFacturadoAsync(ByVal rfc As String, ByVal guid As String, ByVal uuid As String, ByVal userState As Object)
            If (Me.marcarVentaComoFacturadoOperationCompleted Is Nothing) Then
                Me.marcarVentaComoFacturadoOperationCompleted = AddressOf Me.OnmarcarVentaComoFacturadoOperationCompleted
            End If
            ' The three values keep the order rfc, guid, uuid, matching the blocking form.
            Me.InvokeAsync("marcarVentaComoFacturado", New Object() {rfc, guid, uuid}, Me.marcarVentaComoFacturadoOperationCompleted, userState)
        End Sub
        
        Private Sub OnmarcarVentaComoFacturadoOperationCompleted(ByVal arg As Object)
            ' Only when a handler is attached is the reply wrapped in
            ' marcarVentaComoFacturadoCompletedEventArgs.
            If (Not (Me.marcarVentaComoFacturadoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent marcarVentaComoFacturadoCompleted(Me, New marcarVentaComoFacturadoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Operation that takes no arguments and returns a String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/actualizaventas", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function actualizaventas() As String
            ' New Object(-1) {} declares an array whose upper bound is -1, which is a zero-length
            ' array; it tells Invoke that there are no arguments, so the wrapper element is sent
            ' empty.
            Dim results() As Object = Me.Invoke("actualizaventas", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub actualizaventasAsync()
            Me.actualizaventasAsync(Nothing)
        End Sub
        
        Public Overloads Sub actualizaventasAsync(ByVal userState As Object)
            If (Me.actualizaventasOperationCompleted Is Nothing) Then
                Me.actualizaventasOperationCompleted = AddressOf Me.OnactualizaventasOperationCompleted
            End If
            ' The same zero-length array is used for the asynchronous call, and only userState
            ' distinguishes one call from another.
            Me.InvokeAsync("actualizaventas", New Object(-1) {}, Me.actualizaventasOperationCompleted, userState)
        End Sub
        
        Private Sub OnactualizaventasOperationCompleted(ByVal arg As Object)
            ' Raises actualizaventasCompleted with the completion values when a handler exists.
            If (Not (Me.actualizaventasCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent actualizaventasCompleted(Me, New actualizaventasCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes rfc and guid, the same first two values as marcarVentaComoFacturado, with no uuid;
        ''' it is offered here as a blocking call only.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/marcarVentaComoCancelado", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function marcarVentaComoCancelado(ByVal rfc As String, ByVal guid As String) As String
            ' The argument order is rfc, then guid; the String at index 0 of the reply is returned
            ' unchanged.
            Dim results() As Object = Me.Invoke("marcarVentaComoCancelado", New Object() {rfc, guid})
            Return CType(results(0),String)
        End Function
        
    End Class
    
End Namespace
