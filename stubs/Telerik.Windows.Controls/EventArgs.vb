' Stand-in for Telerik UI for WPF: the event argument types the Formation handlers take.
Namespace Telerik.Windows

    Public Delegate Sub RadRoutedEventHandler(sender As Object, e As RadRoutedEventArgs)

    Public Class RadRoutedEventArgs
        Inherits RoutedEventArgs

        Public Sub New(routedEvent As RoutedEvent)
            MyBase.New(routedEvent)
        End Sub

        Public Sub New(routedEvent As RoutedEvent, source As Object)
            MyBase.New(routedEvent, source)
        End Sub

        Protected Overrides Sub InvokeEventHandler(genericHandler As [Delegate], genericTarget As Object)
            Dim handler = TryCast(genericHandler, RadRoutedEventHandler)
            If handler IsNot Nothing Then
                handler(genericTarget, Me)
            Else
                MyBase.InvokeEventHandler(genericHandler, genericTarget)
            End If
        End Sub
    End Class

End Namespace

Namespace Telerik.Windows.Controls

    Public Delegate Sub RadSelectionChangedEventHandler(sender As Object, e As RadSelectionChangedEventArgs)

    ''' <summary>Selection change of a Rad selector; a WPF SelectionChangedEventArgs, so handlers taking either compile.</summary>
    Public Class RadSelectionChangedEventArgs
        Inherits SelectionChangedEventArgs

        Public Sub New(routedEvent As RoutedEvent, removedItems As IList, addedItems As IList)
            MyBase.New(routedEvent, removedItems, addedItems)
        End Sub
    End Class

    Public Delegate Sub SelectionChangeEventHandler(sender As Object, e As SelectionChangeEventArgs)

    ''' <summary>Selection change of RadGridView; a WPF SelectionChangedEventArgs, so handlers taking either compile.</summary>
    Public Class SelectionChangeEventArgs
        Inherits SelectionChangedEventArgs

        Public Sub New(routedEvent As RoutedEvent, removedItems As IList, addedItems As IList)
            MyBase.New(routedEvent, removedItems, addedItems)
        End Sub
    End Class

    Public Delegate Sub RadRangeBaseValueChangedEventHandler(sender As Object, e As RadRangeBaseValueChangedEventArgs)

    Public Class RadRangeBaseValueChangedEventArgs
        Inherits Telerik.Windows.RadRoutedEventArgs

        ''' <summary>
        ''' Telerik's class also carries the range's old and new values, but this stub takes only
        ''' the routed event and has no OldValue or NewValue.
        ''' </summary>
        Public Sub New(routedEvent As RoutedEvent)
            MyBase.New(routedEvent)
        End Sub

        Protected Overrides Sub InvokeEventHandler(genericHandler As [Delegate], genericTarget As Object)
            Dim handler = TryCast(genericHandler, RadRangeBaseValueChangedEventHandler)
            If handler IsNot Nothing Then
                handler(genericTarget, Me)
            Else
                MyBase.InvokeEventHandler(genericHandler, genericTarget)
            End If
        End Sub
    End Class

End Namespace
