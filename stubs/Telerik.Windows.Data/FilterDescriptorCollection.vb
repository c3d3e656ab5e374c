' Stand-in for Telerik UI for WPF: the filter list of a grid. Nothing fills it, so holding back its change notices does nothing.
Namespace Telerik.Windows.Data

    Public Class FilterDescriptorCollection
        Inherits ObservableCollection(Of Object)

        Public Sub SuspendNotifications()
        End Sub

        Public Sub ResumeNotifications()
        End Sub
    End Class

End Namespace
