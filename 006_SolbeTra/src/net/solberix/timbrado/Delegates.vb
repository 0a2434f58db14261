Namespace net.solberix.timbrado

    '''<remarks/>
    Public Delegate Sub recuperaFacturaPerdidaCompletedEventHandler(ByVal sender As Object, ByVal e As recuperaFacturaPerdidaCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub rfcRegistradoCompletedEventHandler(ByVal sender As Object, ByVal e As rfcRegistradoCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub enviaMensajeCorreoCompletedEventHandler(ByVal sender As Object, ByVal e As enviaMensajeCorreoCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub recuperaListaFacturaCompletedEventHandler(ByVal sender As Object, ByVal e As recuperaListaFacturaCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub recuperaFacturaCompletedEventHandler(ByVal sender As Object, ByVal e As recuperaFacturaCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub recuperaAddendaCompletedEventHandler(ByVal sender As Object, ByVal e As recuperaAddendaCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub recuperaDatosAdicionalesCompletedEventHandler(ByVal sender As Object, ByVal e As recuperaDatosAdicionalesCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub cancelaFacturaRFacilCompletedEventHandler(ByVal sender As Object, ByVal e As cancelaFacturaRFacilCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub cancelaFacturaCompletedEventHandler(ByVal sender As Object, ByVal e As cancelaFacturaCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub TimbreOldCompletedEventHandler(ByVal sender As Object, ByVal e As TimbreOldCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub ventaFacturadaCompletedEventHandler(ByVal sender As Object, ByVal e As ventaFacturadaCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub salvaVentaCompletedEventHandler(ByVal sender As Object, ByVal e As salvaVentaCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub timbradoCompletedEventHandler(ByVal sender As Object, ByVal e As timbradoCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub Timbre2CompletedEventHandler(ByVal sender As Object, ByVal e As Timbre2CompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub Timbre3CompletedEventHandler(ByVal sender As Object, ByVal e As Timbre3CompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub TimbreCompletedEventHandler(ByVal sender As Object, ByVal e As TimbreCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub uuidSerieFolioCompletedEventHandler(ByVal sender As Object, ByVal e As uuidSerieFolioCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub ObtenerTimbreCompletedEventHandler(ByVal sender As Object, ByVal e As ObtenerTimbreCompletedEventArgs)

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class recuperaFacturaPerdidaCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Holds the values returned by the finished call, in the order they were passed in. Result
        ''' below reads only index 0, so nothing this class exposes reaches any later element.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend means only code in this assembly can build these args. That code creates them
        ''' when the asynchronous call ends and hands them to the matching
        ''' recuperaFacturaPerdidaCompletedEventHandler.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps exception, cancelled and userState and exposes them as Error,
            ' Cancelled and UserState. A handler should check Error and Cancelled before it
            ' touches Result.
            MyBase.New(exception, cancelled, userState)
            ' Arrays are reference types, so this keeps the caller's array rather than a copy.
            ' Later writes to that array show through Result.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws a TargetInvocationException that wraps Error when the call failed, and an
                ' InvalidOperationException when it was cancelled. So Result never yields a value
                ' for a failed or cancelled call.
                Me.RaiseExceptionIfNecessary
                ' A Nothing results array throws NullReferenceException here, and an empty one
                ' throws IndexOutOfRangeException. A Nothing first element comes back as Nothing.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class rfcRegistradoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Like the other args classes, the single answer is expected at index 0.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' userState is passed through untouched. It lets a handler tell apart overlapping calls to
        ''' the same operation.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' This check has to come before the cast. Otherwise a failed call would quietly
                ' read as False instead of throwing.
                Me.RaiseExceptionIfNecessary
                ' CType to Boolean turns a Nothing first element into False, so a missing answer
                ' looks the same as a real False. A string element follows VB conversion rules, so
                ' "1" gives True, while "abc" throws InvalidCastException.
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class enviaMensajeCorreoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' The array is never resized or replaced after construction, so every read of Result sees
        ''' the same first element.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Only the reference is stored, with no validation of length or element types.
            ' Problems show up only when Result is read.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Reading Result inside a handler without checking e.Error first can throw from
                ' inside the event callback itself.
                Me.RaiseExceptionIfNecessary
                ' CType to String uses VB conversion rather than a strict cast. A numeric element
                ' such as 42 would come back as "42" instead of failing.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class recuperaListaFacturaCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Index 0 is expected to hold a whole string array, not a single string.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Nothing here checks that results has at least one element. That assumption is
            ' deferred to the Result getter.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String()
            Get
                ' The same guard as the other classes: an error or a cancellation turns every read
                ' of Result into an exception.
                Me.RaiseExceptionIfNecessary
                ' Casting to String() is a reference cast, not a conversion. An Object() array
                ' holding strings throws InvalidCastException, and Nothing stays Nothing, so
                ' callers should test for Nothing before indexing.
                Return CType(Me.results(0), String())
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class recuperaFacturaCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Same single-slot layout: the array-valued answer sits at index 0.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The stored reference is shared with the code that built the args.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String()
            Get
                ' Each read of Result runs this check again, so reading Result twice after a
                ' failure throws both times.
                Me.RaiseExceptionIfNecessary
                ' The getter returns the same array reference on every read. Changing an element
                ' of the returned array changes what later reads of Result see.
                Return CType(Me.results(0), String())
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class recuperaAddendaCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Index 0 again holds the full array answer, and other slots are ignored.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Kept as passed, so a Nothing array is accepted here and fails only when Result is
            ' read.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String()
            Get
                ' A cancelled call throws InvalidOperationException here even when Error is
                ' Nothing.
                Me.RaiseExceptionIfNecessary
                ' As in the other String() getters, an element of any other runtime type fails the
                ' cast instead of being converted.
                Return CType(Me.results(0), String())
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class recuperaDatosAdicionalesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Stores the raw result values. Only the first one is exposed, through Result.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' No defensive copy is made, so this instance and its creator share one array.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String()
            Get
                ' Handlers that only need UserState or Error can skip Result and avoid this throw.
                Me.RaiseExceptionIfNecessary
                ' An empty string array is returned as is, so callers must handle both Nothing and
                ' a zero-length array.
                Return CType(Me.results(0), String())
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class cancelaFacturaRFacilCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' The answer here is a single string at index 0.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stored without checks, as in every args class here.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' For a failed call, reading Result throws a TargetInvocationException whose
                ' InnerException is the original error.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element is returned as Nothing, not as an empty string, so compare
                ' against both if either can mean no answer.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class cancelaFacturaCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Single-slot result; any extra elements are carried but never read.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference is shared, not duplicated.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Raises before the cast, so the cast only runs for calls that completed normally.
                Me.RaiseExceptionIfNecessary
                ' Non-string elements are converted to text by VB rules rather than rejected.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class TimbreOldCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Holds the returned values; Result exposes only the first as a string.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Construction never fails on bad results, because validation happens only on read.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' A cancelled call surfaces as InvalidOperationException here, not as a Nothing
                ' result.
                Me.RaiseExceptionIfNecessary
                ' Nothing in results(0) comes through as Nothing.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class ventaFacturadaCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' The same single-string layout as the classes above.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Shares the caller's array reference.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Guards Result against failed and cancelled calls by throwing.
                Me.RaiseExceptionIfNecessary
                ' A missing or empty results array throws here rather than returning Nothing.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class salvaVentaCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Expects a single string at index 0.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Kept as given, with no checks.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Check e.Error and e.Cancelled before this read to avoid an exception inside the
                ' handler.
                Me.RaiseExceptionIfNecessary
                ' Converted with VB rules, so a boxed number becomes its text.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class timbradoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Index 0 holds the string answer.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Shared reference; the array is never copied.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Each read repeats this check and cast, with no caching.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element stays Nothing.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class Timbre2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Expects one string at index 0.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stored without validation.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws for failed or cancelled calls before any cast.
                Me.RaiseExceptionIfNecessary
                ' An empty array throws IndexOutOfRangeException.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class Timbre3CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Expects a single string answer at index 0.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The caller's array is kept by reference.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' An error or cancellation throws here.
                Me.RaiseExceptionIfNecessary
                ' VB conversion rules apply to non-string elements.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class TimbreCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Single-string result at index 0.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stored as passed.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws wrapped errors and cancellations.
                Me.RaiseExceptionIfNecessary
                ' A Nothing first element is returned as Nothing.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class uuidSerieFolioCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Holds one string answer at index 0.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Shared reference, no checks.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Same guard as every other Result getter in this namespace.
                Me.RaiseExceptionIfNecessary
                ' An out-of-range or Nothing array throws here.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class ObtenerTimbreCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' The last args class, with the same single-string layout at index 0.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array is kept by reference and checked only on read.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws for failed or cancelled calls before the cast.
                Me.RaiseExceptionIfNecessary
                ' A Nothing first element stays Nothing, and other non-string elements are
                ' converted to text.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

End Namespace
