Namespace com.solberix

    '''<remarks/>
    Public Delegate Sub HelloWorldCompletedEventHandler(ByVal sender As Object, ByVal e As HelloWorldCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub EnviaCorreoTCompletedEventHandler(ByVal sender As Object, ByVal e As EnviaCorreoTCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub EnviaCorreoHCompletedEventHandler(ByVal sender As Object, ByVal e As EnviaCorreoHCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub EnviaCorreoCuentaCompletedEventHandler(ByVal sender As Object, ByVal e As EnviaCorreoCuentaCompletedEventArgs)


End Namespace
