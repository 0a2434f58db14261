Namespace net.azurewebsites.cydaro

    '''<remarks/>
    Public Delegate Sub cancelaCFDICompletedEventHandler(ByVal sender As Object, ByVal e As cancelaCFDICompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub validaCFDIqrCompletedEventHandler(ByVal sender As Object, ByVal e As validaCFDIqrCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub validaCFDICompletedEventHandler(ByVal sender As Object, ByVal e As validaCFDICompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub Timbre2CompletedEventHandler(ByVal sender As Object, ByVal e As Timbre2CompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub TimbreCompletedEventHandler(ByVal sender As Object, ByVal e As TimbreCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub ventaFacturadaCompletedEventHandler(ByVal sender As Object, ByVal e As ventaFacturadaCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub ventaFacturada2CompletedEventHandler(ByVal sender As Object, ByVal e As ventaFacturada2CompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub liberaFacturaCompletedEventHandler(ByVal sender As Object, ByVal e As liberaFacturaCompletedEventArgs)


End Namespace
