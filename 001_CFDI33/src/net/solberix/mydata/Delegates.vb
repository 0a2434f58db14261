Namespace SQLiteWeb

    '''<remarks/>
    Public Delegate Sub SelectSQLCompletedEventHandler(ByVal sender As Object, ByVal e As SelectSQLCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub ExecSQLCompletedEventHandler(ByVal sender As Object, ByVal e As ExecSQLCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub UnidadTrabajoCompletedEventHandler(ByVal sender As Object, ByVal e As UnidadTrabajoCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub ExecSQL_IDCompletedEventHandler(ByVal sender As Object, ByVal e As ExecSQL_IDCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub IsOkCompletedEventHandler(ByVal sender As Object, ByVal e As IsOkCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub LastErrorCompletedEventHandler(ByVal sender As Object, ByVal e As LastErrorCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub backupDatabaseCompletedEventHandler(ByVal sender As Object, ByVal e As backupDatabaseCompletedEventArgs)

    '''<remarks/>
    Public Delegate Sub restoreDatabaseCompletedEventHandler(ByVal sender As Object, ByVal e As restoreDatabaseCompletedEventArgs)

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class UnidadTrabajoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Slot 0 of this array is the value that Result returns.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Being Friend, it is only created inside this assembly; handlers of
        ''' UnidadTrabajoCompletedEventHandler receive it.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Base first, so that Error, Cancelled and UserState are set.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the caller's array by reference.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws a TargetInvocationException when Error is set, or an
                ' InvalidOperationException when Cancelled is true, before the array is touched.
                Me.RaiseExceptionIfNecessary
                ' A slot holding Nothing comes back as Nothing.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class ExecSQL_IDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Holds a single SQLiteResult at index 0.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Same shape as the other argument constructors; only the type of Result differs.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As SQLiteResult
            Get
                ' The failure and cancellation check has to come first, or a failed call would
                ' hand back slot 0 as though it had succeeded.
                Me.RaiseExceptionIfNecessary
                ' Unlike the String results, this is a cast to SQLiteResult: an object of another
                ' type in slot 0 raises InvalidCastException, while Nothing is returned as
                ' Nothing.
                Return CType(Me.results(0), SQLiteResult)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class IsOkCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Index 0 holds the boolean answer.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Cancelled or failed calls throw here rather than return False.
                Me.RaiseExceptionIfNecessary
                ' CType turns Nothing into False, so an empty slot 0 reads as False, just like a
                ' real False answer; for example, {Nothing} yields False.
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class LastErrorCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Index 0 holds the error text.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Error here is the failure of the call itself, not the text that this Result
                ' carries.
                Me.RaiseExceptionIfNecessary
                ' Returns the text as is, which may be Nothing.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class backupDatabaseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Index 0 holds the answer of the backup call.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Check Error and Cancelled before reading.
                Me.RaiseExceptionIfNecessary
                ' Returns the text of slot 0 unchanged.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class restoreDatabaseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Index 0 holds the answer of the restore call.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws on failure or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Returns the text of slot 0 unchanged.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

End Namespace
