Namespace net.azurewebsites.cydaro4

    '''<remarks/>
    Public Delegate Sub insertASNCompletedEventHandler(ByVal sender As Object, ByVal e As insertASNCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub confirmaTraspasoCompletedEventHandler(ByVal sender As Object, ByVal e As confirmaTraspasoCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub insertOrUpdateTraspasoCompletedEventHandler(ByVal sender As Object, ByVal e As insertOrUpdateTraspasoCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub getTraspasosCompletedEventHandler(ByVal sender As Object, ByVal e As getTraspasosCompletedEventArgs)

End Namespace
