Imports System.Windows
Imports System.Windows.Threading
Imports System.ComponentModel
Imports ThemeManagerServiceConnector.ThemeManagerSvc
Imports FormsCreation


Partial Public Class Application

    Private Sub Application_DispatcherUnhandledException(sender As Object, e As DispatcherUnhandledExceptionEventArgs) Handles Me.DispatcherUnhandledException
        ' Show a message box or handle the exception in any other way.
        Themes.ToastMessage.ShowErrorToast("Application Exception", "Unhandled Application Exception : " & e.Exception.Message)
        ' Marking the exception handled keeps the application running after the toast. This event
        ' only covers exceptions raised on the UI dispatcher thread.
        e.Handled = True ' Set Handled to true to prevent the application from crashing
    End Sub

    Friend ReadOnly Property Info() As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo
        <DebuggerHidden()>
        Get
            Return New Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(System.Reflection.Assembly.GetExecutingAssembly())
        End Get
    End Property

End Class
