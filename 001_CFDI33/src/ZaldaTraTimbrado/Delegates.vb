Namespace ZaldaTraTimbrado

    '''<remarks/>
    Public Delegate Sub HelloWorldCompletedEventHandler(ByVal sender As Object, ByVal e As HelloWorldCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub Timbre33CompletedEventHandler(ByVal sender As Object, ByVal e As Timbre33CompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub ConsultaTimbresCompletedEventHandler(ByVal sender As Object, ByVal e As ConsultaTimbresCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub cancelaFacturaRFacilCompletedEventHandler(ByVal sender As Object, ByVal e As cancelaFacturaRFacilCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub ConsultaEstadoCancelacionCompletedEventHandler(ByVal sender As Object, ByVal e As ConsultaEstadoCancelacionCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub ConsAutPendientesCompletedEventHandler(ByVal sender As Object, ByVal e As ConsAutPendientesCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub AutorizaCancelacionCompletedEventHandler(ByVal sender As Object, ByVal e As AutorizaCancelacionCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub ventaFacturadaCompletedEventHandler(ByVal sender As Object, ByVal e As ventaFacturadaCompletedEventArgs)


End Namespace
