Namespace AppFramework.ExceptionHandlers.Handlers

    ''' <summary>
    ''' An exception handler: the catchers App attaches to the UI thread, the AppDomain and, when
    ''' enabled, first-chance exceptions.
    ''' </summary>
    Public Interface IHandler
        Sub CatchException(sender As Object, e As System.Threading.ThreadExceptionEventArgs)
        Sub CatchDomainException(sender As Object, e As UnhandledExceptionEventArgs)
        Sub CatchFirstChanceException(sender As Object, e As Runtime.ExceptionServices.FirstChanceExceptionEventArgs)
    End Interface

End Namespace
