Namespace net.solberix.poscloud

    '''<remarks/>
    Public Delegate Sub obtieneStringFenriBexCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneStringFenriBexCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertarStringFenriBexCompletedEventHandler(ByVal sender As Object, ByVal e As insertarStringFenriBexCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertarBytesFenriBexCompletedEventHandler(ByVal sender As Object, ByVal e As insertarBytesFenriBexCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtenerBytesFenriBexCompletedEventHandler(ByVal sender As Object, ByVal e As obtenerBytesFenriBexCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub fileExistsFenriBexCompletedEventHandler(ByVal sender As Object, ByVal e As fileExistsFenriBexCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneStringCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneStringCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertarStringCompletedEventHandler(ByVal sender As Object, ByVal e As insertarStringCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertarBytesCompletedEventHandler(ByVal sender As Object, ByVal e As insertarBytesCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtenerBytesCompletedEventHandler(ByVal sender As Object, ByVal e As obtenerBytesCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub fileExistsCompletedEventHandler(ByVal sender As Object, ByVal e As fileExistsCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtienePOSStringCompletedEventHandler(ByVal sender As Object, ByVal e As obtienePOSStringCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub marcarVentaComoFacturadoCompletedEventHandler(ByVal sender As Object, ByVal e As marcarVentaComoFacturadoCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub actualizaventasCompletedEventHandler(ByVal sender As Object, ByVal e As actualizaventasCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub marcarVentaComoCanceladoCompletedEventHandler(ByVal sender As Object, ByVal e As marcarVentaComoCanceladoCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertSalesCompletedEventHandler(ByVal sender As Object, ByVal e As insertSalesCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertarPOSStringCompletedEventHandler(ByVal sender As Object, ByVal e As insertarPOSStringCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertarPOSStringAzureGuidCompletedEventHandler(ByVal sender As Object, ByVal e As insertarPOSStringAzureGuidCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertarVentaPendienteCompletedEventHandler(ByVal sender As Object, ByVal e As insertarVentaPendienteCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertarCobranzaCompletedEventHandler(ByVal sender As Object, ByVal e As insertarCobranzaCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneCobranzasCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneCobranzasCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneVentasPendientesCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneVentasPendientesCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneCobranzaCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneCobranzaCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertarCodeStringCompletedEventHandler(ByVal sender As Object, ByVal e As insertarCodeStringCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneCodeStringCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneCodeStringCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertarCompletedEventHandler(ByVal sender As Object, ByVal e As insertarCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertarSKUCompletedEventHandler(ByVal sender As Object, ByVal e As insertarSKUCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertarSKUZonaCompletedEventHandler(ByVal sender As Object, ByVal e As insertarSKUZonaCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneSKUsCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneSKUsCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneSKUCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneSKUCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub mensajeCorreoCompletedEventHandler(ByVal sender As Object, ByVal e As mensajeCorreoCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub actualizaUsuarioCompletedEventHandler(ByVal sender As Object, ByVal e As actualizaUsuarioCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub nuevoUsuarioCompletedEventHandler(ByVal sender As Object, ByVal e As nuevoUsuarioCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub nuevoUsuarioCydaRoCompletedEventHandler(ByVal sender As Object, ByVal e As nuevoUsuarioCydaRoCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub nuevoUsuarioCydaRo2CompletedEventHandler(ByVal sender As Object, ByVal e As nuevoUsuarioCydaRo2CompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub nuevoUsuarioCydaRoGloboCompletedEventHandler(ByVal sender As Object, ByVal e As nuevoUsuarioCydaRoGloboCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub permisosCydaRoCompletedEventHandler(ByVal sender As Object, ByVal e As permisosCydaRoCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub existeCuentaCydaRoCompletedEventHandler(ByVal sender As Object, ByVal e As existeCuentaCydaRoCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub cuentasCydaRoCompletedEventHandler(ByVal sender As Object, ByVal e As cuentasCydaRoCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub validaUsuarioCydaRoCompletedEventHandler(ByVal sender As Object, ByVal e As validaUsuarioCydaRoCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub nivelUsuarioCydaRoCompletedEventHandler(ByVal sender As Object, ByVal e As nivelUsuarioCydaRoCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub validaUsuarioCompletedEventHandler(ByVal sender As Object, ByVal e As validaUsuarioCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub eliminaUsuarioCompletedEventHandler(ByVal sender As Object, ByVal e As eliminaUsuarioCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub consultaUsuarioCompletedEventHandler(ByVal sender As Object, ByVal e As consultaUsuarioCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub checarUsuarioCompletedEventHandler(ByVal sender As Object, ByVal e As checarUsuarioCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertaMensajesCompletedEventHandler(ByVal sender As Object, ByVal e As insertaMensajesCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneMensajesCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneMensajesCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneMensajeCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneMensajeCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub entendidoMensajeCompletedEventHandler(ByVal sender As Object, ByVal e As entendidoMensajeCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertaDispositivosCompletedEventHandler(ByVal sender As Object, ByVal e As insertaDispositivosCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertMobileDeviceCompletedEventHandler(ByVal sender As Object, ByVal e As insertMobileDeviceCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtenerDispositivoCompletedEventHandler(ByVal sender As Object, ByVal e As obtenerDispositivoCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtenerDispositivosCompletedEventHandler(ByVal sender As Object, ByVal e As obtenerDispositivosCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub actualizaDispositivosCompletedEventHandler(ByVal sender As Object, ByVal e As actualizaDispositivosCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub actualizaDispositivoCompletedEventHandler(ByVal sender As Object, ByVal e As actualizaDispositivoCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub eliminaDispositivosCompletedEventHandler(ByVal sender As Object, ByVal e As eliminaDispositivosCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub nuevaAsociacionCompletedEventHandler(ByVal sender As Object, ByVal e As nuevaAsociacionCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtenerAsociacionesCompletedEventHandler(ByVal sender As Object, ByVal e As obtenerAsociacionesCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub eliminaAsociacionCompletedEventHandler(ByVal sender As Object, ByVal e As eliminaAsociacionCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtenFolioCompletedEventHandler(ByVal sender As Object, ByVal e As obtenFolioCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub actualizaFolioCompletedEventHandler(ByVal sender As Object, ByVal e As actualizaFolioCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneVentaCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneVentaCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtenerFacturaMedianteGUIDDeVentaCompletedEventHandler(ByVal sender As Object, ByVal e As obtenerFacturaMedianteGUIDDeVentaCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtenerventasCompletedEventHandler(ByVal sender As Object, ByVal e As obtenerventasCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneVentasCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneVentasCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneVentasGlobalesCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneVentasGlobalesCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneSkusGlobalesCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneSkusGlobalesCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneFacturasCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneFacturasCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneFacturasCompletoCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneFacturasCompletoCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneUUIDSCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneUUIDSCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneCancelacionesCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneCancelacionesCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneReceptoresCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneReceptoresCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtieneComprasCompletedEventHandler(ByVal sender As Object, ByVal e As obtieneComprasCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertaLineaXMLCompletedEventHandler(ByVal sender As Object, ByVal e As insertaLineaXMLCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub recuperaVentaCompletedEventHandler(ByVal sender As Object, ByVal e As recuperaVentaCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertaPayPalCompletedEventHandler(ByVal sender As Object, ByVal e As insertaPayPalCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtenerPayPalCompletedEventHandler(ByVal sender As Object, ByVal e As obtenerPayPalCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub getServerDateCompletedEventHandler(ByVal sender As Object, ByVal e As getServerDateCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertaFacturaCompletedEventHandler(ByVal sender As Object, ByVal e As insertaFacturaCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertaEnComprasCompletedEventHandler(ByVal sender As Object, ByVal e As insertaEnComprasCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertaFacturaCompraCompletedEventHandler(ByVal sender As Object, ByVal e As insertaFacturaCompraCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub licencia2CompletedEventHandler(ByVal sender As Object, ByVal e As licencia2CompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub agregarAlicenciaCompletedEventHandler(ByVal sender As Object, ByVal e As agregarAlicenciaCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub licenciaCompletedEventHandler(ByVal sender As Object, ByVal e As licenciaCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub ColoniasDeCodigoPOSTALCompletedEventHandler(ByVal sender As Object, ByVal e As ColoniasDeCodigoPOSTALCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub latitudLongitudCompletedEventHandler(ByVal sender As Object, ByVal e As latitudLongitudCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub uuidSerieFolioCompletedEventHandler(ByVal sender As Object, ByVal e As uuidSerieFolioCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub uuidPorSerieFolioCompletedEventHandler(ByVal sender As Object, ByVal e As uuidPorSerieFolioCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub getUpgradesCompletedEventHandler(ByVal sender As Object, ByVal e As getUpgradesCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub salesSearchCompletedEventHandler(ByVal sender As Object, ByVal e As salesSearchCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub markSaleInSQLCompletedEventHandler(ByVal sender As Object, ByVal e As markSaleInSQLCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub creaVentaDeUnProductoCompletedEventHandler(ByVal sender As Object, ByVal e As creaVentaDeUnProductoCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertaFlujoCompletedEventHandler(ByVal sender As Object, ByVal e As insertaFlujoCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertarPedidoCompletedEventHandler(ByVal sender As Object, ByVal e As insertarPedidoCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub obtienePedidosCompletedEventHandler(ByVal sender As Object, ByVal e As obtienePedidosCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub InsertaTraspasosCompletedEventHandler(ByVal sender As Object, ByVal e As InsertaTraspasosCompletedEventArgs)

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class insertarPedidoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Holds the raw return array of the completed call. Result reads only element 0, so any
        ''' further elements are ignored.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend, so only code in this assembly can create one. Handlers receive it as the e
        ''' argument of insertarPedidoCompletedEventHandler, declared above.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps these as Error, Cancelled and UserState, in that parameter
            ' order. Result's guard reads the first two later.
            MyBase.New(exception, cancelled, userState)
            ' Only the array reference is stored, not a copy, so Result reads the same array
            ' object the constructor was given.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Runs on every read of Result, not once. A handler that reads Result several
                ' times has Error and Cancelled re-checked each time, and results is never indexed
                ' for a failed or cancelled call.
                Me.RaiseExceptionIfNecessary
                ' CType from Object returns a String element unchanged. A Nothing element gives
                ' Nothing, not an empty string, and an empty array raises IndexOutOfRangeException
                ' here.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class InsertaTraspasosCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Private and assigned only in the constructor, so the instance points at the same array
        ''' for its whole life.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Parameters arrive as results, exception, cancelled, userState. The last three go
        ''' straight to the base class, and results stays in this class.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' With exception Nothing and cancelled False, the instance describes a successful
            ' call. That is the only case in which Result returns a value instead of throwing.
            MyBase.New(exception, cancelled, userState)
            ' Stored even when the call failed, although in that case Result never gets past its
            ' guard to read it.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Must stay before the index below. Swapping the two lines would read results(0)
                ' for a failed call instead of surfacing that call's error.
                Me.RaiseExceptionIfNecessary
                ' Worked case: results = {"A1"}, exception Nothing, cancelled False returns "A1".
                ' A boxed Integer 5 in element 0 would be converted by CType to "5" rather than
                ' rejected.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class getUpgradesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Typed as Object so one shape fits every operation. The cast to the return type happens
        ''' only in Result.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' userState comes back unchanged through the base class, which lets one handler tell apart
        ''' overlapping calls of the same operation.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class exposes these values read-only from here on, so a handler cannot
            ' change whether the call counts as failed or cancelled.
            MyBase.New(exception, cancelled, userState)
            ' Nothing checks the array's length or contents here. A problem with it shows only
            ' when Result is read.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Because failures throw here rather than returning Nothing, a Nothing from Result
                ' can only mean element 0 itself was Nothing, never a failed call.
                Me.RaiseExceptionIfNecessary
                ' An element of a type that VB cannot convert to String raises
                ' InvalidCastException here, after the guard has already passed.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class salesSearchCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Each instance holds exactly one results array, fixed when it is constructed.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Same four-parameter shape as every other completed-event-args class in this file. Only
        ''' the class name and its handler delegate differ.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' In VB an explicit MyBase.New has to be the constructor's first statement, so the
            ' base values are set before results is assigned.
            MyBase.New(exception, cancelled, userState)
            ' A Nothing array is accepted here without complaint. It would only fail if Result got
            ' past the guard and indexed it.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' When both an exception and cancelled = True are passed, the error is reported
                ' first, so the caller sees the failure rather than the cancellation.
                Me.RaiseExceptionIfNecessary
                ' The returned String is element 0 itself, so no trimming or other change is
                ' applied on the way out.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class markSaleInSQLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Read only by Result, and only after the base class confirms the call neither failed nor
        ''' was cancelled.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Any exception given here becomes the Error property. Reading Error, Cancelled or
        ''' UserState never throws; only Result does.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Worked case: exception Nothing and cancelled True still count as unsuccessful, so
            ' Result throws even though no error was recorded.
            MyBase.New(exception, cancelled, userState)
            ' The field shares its name with the parameter, so Me is needed to tell the two apart.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Handlers that test e.Error and e.Cancelled themselves can treat this check as a
                ' second line of defence.
                Me.RaiseExceptionIfNecessary
                ' Returns the same element on every read, since neither the field nor its
                ' reference changes after construction.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class creaVentaDeUnProductoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' The single element at index 0 is the value this class exposes, typed as String.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Not callable from other assemblies, so outside callers can only obtain one through the
        ''' completed event.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Passing cancelled = False with a non-Nothing exception marks the call as failed, not
            ' cancelled.
            MyBase.New(exception, cancelled, userState)
            ' Assignment of the array is the constructor's only own work. No result is converted
            ' until Result is read.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Placed as the getter's first statement so that every path to results(0) passes
                ' through it.
                Me.RaiseExceptionIfNecessary
                ' Worked case: results = {Nothing} with no error gives Nothing, which callers must
                ' handle before using string members on it.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class nuevoUsuarioCydaRo2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Stored as Object() rather than String, matching the other classes here, with the String
        ''' cast deferred to Result.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' A results argument with more than one element is accepted, and only index 0 is ever
        ''' exposed.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' UserState here is whatever object the caller supplied when starting the call, or
            ' Nothing if none was given.
            MyBase.New(exception, cancelled, userState)
            ' The stored array reference is not exposed by any member, so outside code can reach
            ' its contents only through Result.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' If this throws, the Result getter ends here and results(0) is not evaluated.
                Me.RaiseExceptionIfNecessary
                ' The conversion target is String, so for this class Result always yields a String
                ' or Nothing when no exception is thrown.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class nuevoUsuarioCydaRoGloboCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Set once in the constructor below and read later by the Result getter, its only
        ''' consumer.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Delivered to nuevoUsuarioCydaRoGloboCompletedEventHandler subscribers as their e
        ''' argument.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The three base values must be set before Result is read, because Result relies on
            ' them to decide whether to throw.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the array as received, including a zero-length one, which would fail only
            ' inside Result.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Error takes precedence over Cancelled in this check, so a failed and cancelled
                ' call reports its error.
                Me.RaiseExceptionIfNecessary
                ' Worked case: results = {"X"}, no error, not cancelled returns "X". With results
                ' = {} the index raises IndexOutOfRangeException instead.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

End Namespace
