Namespace net.solberix.cfdimobile

    '''<remarks/>
    Public Delegate Sub insertarStringCompletedEventHandler(ByVal sender As Object, ByVal e As insertarStringCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtienePOSStringCompletedEventHandler(ByVal sender As Object, ByVal e As obtienePOSStringCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertarPOSStringCompletedEventHandler(ByVal sender As Object, ByVal e As insertarPOSStringCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertaPedidoCompletedEventHandler(ByVal sender As Object, ByVal e As insertaPedidoCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertaVentaPendienteCompletedEventHandler(ByVal sender As Object, ByVal e As insertaVentaPendienteCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertaCobranzaCompletedEventHandler(ByVal sender As Object, ByVal e As insertaCobranzaCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub verificaUsuarioCompletedEventHandler(ByVal sender As Object, ByVal e As verificaUsuarioCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub actualizaUsuarioCompletedEventHandler(ByVal sender As Object, ByVal e As actualizaUsuarioCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub eliminaUsuarioCompletedEventHandler(ByVal sender As Object, ByVal e As eliminaUsuarioCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub creaUsuarioCFDICompletedEventHandler(ByVal sender As Object, ByVal e As creaUsuarioCFDICompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub creaUsuarioCFDICydaRoCompletedEventHandler(ByVal sender As Object, ByVal e As creaUsuarioCFDICydaRoCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneStringCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneStringCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertaMensajesCompletedEventHandler(ByVal sender As Object, ByVal e As insertaMensajesCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneMensajesCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneMensajesCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneMensajeCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneMensajeCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub entendidoMensajeCompletedEventHandler(ByVal sender As Object, ByVal e As entendidoMensajeCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertaFacturaStorageCompletedEventHandler(ByVal sender As Object, ByVal e As insertaFacturaStorageCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertaCancelacionStorageCompletedEventHandler(ByVal sender As Object, ByVal e As insertaCancelacionStorageCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub getRFCByIDCompletedEventHandler(ByVal sender As Object, ByVal e As getRFCByIDCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub enviaCorreoCompletedEventHandler(ByVal sender As Object, ByVal e As enviaCorreoCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub enviaMensajeCorreoCompletedEventHandler(ByVal sender As Object, ByVal e As enviaMensajeCorreoCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertaDispositivoCompletedEventHandler(ByVal sender As Object, ByVal e As insertaDispositivoCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtenerDispositivoCompletedEventHandler(ByVal sender As Object, ByVal e As obtenerDispositivoCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertMobileDeviceCompletedEventHandler(ByVal sender As Object, ByVal e As insertMobileDeviceCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub crearFacturaEnLineaCompletedEventHandler(ByVal sender As Object, ByVal e As crearFacturaEnLineaCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub crearFacturaEnLineaConSerieFolioCompletedEventHandler(ByVal sender As Object, ByVal e As crearFacturaEnLineaConSerieFolioCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub crearFacturaDeUnaVentaCompletedEventHandler(ByVal sender As Object, ByVal e As crearFacturaDeUnaVentaCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub crearFacturaCompletedEventHandler(ByVal sender As Object, ByVal e As crearFacturaCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub crearFacturaSerieFolioCompletedEventHandler(ByVal sender As Object, ByVal e As crearFacturaSerieFolioCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneVentasCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneVentasCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneFacturasCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneFacturasCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneFacturasCompletoCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneFacturasCompletoCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneCFDISCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneCFDISCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneReceptoresCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneReceptoresCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneCancelacionesCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneCancelacionesCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtienePedidosCompletedEventHandler(ByVal sender As Object, ByVal e As obtienePedidosCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneCobranzaCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneCobranzaCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtienePayPalCompletedEventHandler(ByVal sender As Object, ByVal e As obtienePayPalCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertaPayPalCompletedEventHandler(ByVal sender As Object, ByVal e As insertaPayPalCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertaSkuCompletedEventHandler(ByVal sender As Object, ByVal e As insertaSkuCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneSKUCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneSKUCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneSkusCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneSkusCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub getServerDateCompletedEventHandler(ByVal sender As Object, ByVal e As getServerDateCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub articuloCompletedEventHandler(ByVal sender As Object, ByVal e As articuloCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub cancelaCFDICompletedEventHandler(ByVal sender As Object, ByVal e As cancelaCFDICompletedEventArgs)

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class obtieneSkusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Holds the raw return values of the finished call. Result reads only slot 0, so any later
        ''' slots are ignored by this class.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Being Friend, it can only be built by code inside this assembly; outside code only
        ''' receives the object through obtieneSkusCompletedEventHandler.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Must run first. The base class keeps exception, cancelled and userState and exposes
            ' them as Error, Cancelled and UserState, which the check inside Result consults.
            MyBase.New(exception, cancelled, userState)
            ' Stores the array reference itself, not a copy, so a later change the creator makes
            ' to the array is what Result will see.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws before any value is read: a TargetInvocationException wrapping Error when
                ' the call failed, or an InvalidOperationException when it was cancelled. Handlers
                ' should test Error and Cancelled before touching Result.
                Me.RaiseExceptionIfNecessary
                ' Converts slot 0 to String. When that slot holds Nothing, the property returns
                ' Nothing rather than an empty string; for example, results = {Nothing} yields
                ' Nothing.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class getServerDateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Uses the same one-slot layout as the other argument classes here: the server's answer,
        ''' when there is one, sits at index 0.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' The error and the cancel flag travel with the results, so a single object reports either
        ''' a value or why there is none.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base constructor has to be called before anything else, so the exception and
            ' flags are in place before results is stored.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' The guard runs on every read and nothing is cached, so reading Result twice
                ' after a failed call throws twice.
                Me.RaiseExceptionIfNecessary
                ' Result is typed String, so turning it into a date value, if that is needed, is
                ' left to the handler.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class articuloCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Filled once by the constructor and never reassigned afterwards; Result is its only
        ''' reader.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' The parameter is named like the field, so the Me qualifier below is what tells the two
        ''' apart.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' With Error = Nothing and Cancelled = False the guard passes silently and the
                ' value is returned; if either one is set, the read stops here.
                Me.RaiseExceptionIfNecessary
                ' For results = {"X"} this returns "X". A non-String object in slot 0 goes through
                ' Visual Basic's string conversion rather than a plain cast.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class cancelaCFDICompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Index 0 carries the text answer of the cancelaCFDI call.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Built in the same way as its sibling argument classes, so a handler can treat each of
        ''' them alike.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' A cancelled call raises InvalidOperationException here even if results was
                ' filled.
                Me.RaiseExceptionIfNecessary
                ' Returns whatever text sits at index 0 unchanged. The property does no parsing or
                ' validation of its own.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

End Namespace
