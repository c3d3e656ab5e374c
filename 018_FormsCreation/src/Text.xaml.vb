' A WPF control for one text entry, bound to an MDItem that is marked active whenever it is
' assigned, with a change notification for bindings. The constructor receives the host StackPanel
' and the shared item collection, so the remove button can take the control out of the panel and
' its item out of the collection together.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports FormsManagerServiceConnector.FormsManagerSvc

Public Class Text
    Implements INotifyPropertyChanged
    Public Property MyItem As MDItem
        Get
            Return _myItem
        End Get
        Set(value As MDItem)
            _myItem = value
            ' Every assignment sets Active, even when the same item is assigned again.
            _myItem.Active = True
            RaisePropertyChanged("MyItem")
        End Set
    End Property
    Private _myItem As MDItem

    Private _items As ObservableCollection(Of MDItem)
    Private _stackpanel As StackPanel
    Sub New(stackPanel As StackPanel, items As ObservableCollection(Of MDItem))
        InitializeComponent()
        _stackpanel = stackPanel
        _items = items
    End Sub

    Private Sub Delete_MouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles RemoveMeButton.MouseEnter
        ' The sender is cast to Border, so RemoveMeButton must be a Border; hovering lightens it
        ' from the dark red (128,0,0) restored on leave.
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(184, 83, 83))
    End Sub

    Private Sub Delete_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles RemoveMeButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(128, 0, 0))
    End Sub

    Private Sub RemoveMeButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles RemoveMeButton.MouseLeftButtonUp
        _stackpanel.Children.Remove(Me)
        ' If MyItem was never set, Remove(Nothing) matches nothing and returns False.
        _items.Remove(MyItem)
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub RaisePropertyChanged(propertyName As String)
        ' RaiseEvent does nothing when no handler is attached, so this is harmless before binding.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
End Class
