Namespace SQLWebConnection

    '''<remarks/>
    Public Delegate Sub SelectSQLCompletedEventHandler(ByVal sender As Object, ByVal e As SelectSQLCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub ExecSQLCompletedEventHandler(ByVal sender As Object, ByVal e As ExecSQLCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub ExecSQL_IDCompletedEventHandler(ByVal sender As Object, ByVal e As ExecSQL_IDCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub ExecRemoteProcessCompletedEventHandler(ByVal sender As Object, ByVal e As ExecRemoteProcessCompletedEventArgs)

End Namespace
