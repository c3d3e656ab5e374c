' Stand-in for Telerik UI for WPF: the filter list of a grid, whose change notices can be held back while it is edited.
Imports System.Collections.Specialized

Namespace Telerik.Windows.Data

    Public Class FilterDescriptorCollection
        Inherits ObservableCollection(Of Object)

        Private _suspended As Integer
        Private _missed As Boolean

        Public Sub SuspendNotifications()
            _suspended += 1
        End Sub

        ''' <summary>Ends a suspension; the last one sends a single Reset if anything changed meanwhile.</summary>
        Public Sub ResumeNotifications()
            If _suspended = 0 Then Return
            _suspended -= 1
            If _suspended = 0 AndAlso _missed Then
                _missed = False
                MyBase.OnCollectionChanged(New NotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Reset))
            End If
        End Sub

        Protected Overrides Sub OnCollectionChanged(e As NotifyCollectionChangedEventArgs)
            If _suspended > 0 Then
                _missed = True
                Return
            End If
            MyBase.OnCollectionChanged(e)
        End Sub
    End Class

End Namespace
