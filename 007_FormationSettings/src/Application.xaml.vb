''' <summary>
''' No application-level events are handled in this class.
''' </summary>
Class Application
    Inherits System.Windows.Application

    ' Application-level events, such as Startup, Exit, and DispatcherUnhandledException
    ' can be handled in this file.

End Class
