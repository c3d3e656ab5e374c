' Numeric form row that ties one MDItem's text Value to a numeric up-down control. Assigning
' MyItem marks the item active and loads the number. Every value change writes the number back as
' text. The remove button deletes the row from the panel and the item from the collection that the
' constructor received.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Telerik.Windows.Controls

Public Class Numeric
    Implements INotifyPropertyChanged
    Private _myItem As MDItem
    Public Property MyItem As MDItem
        Get
            Return _myItem
        End Get
        Set(ByVal value As MDItem)
            _myItem = value
            _myItem.Active = True
            ' Val reads only the leading numeric part and yields 0 when there is none, so "12abc"
            ' shows 12 and empty text shows 0. Unlike the date rows, bad text here does not throw.
            NumericUpDown.Value = Val(_myItem.Value)
            RaisePropertyChanged("MyItem")
        End Set
    End Property

    Public Sub New(ByVal stackPanel As StackPanel, ByVal items As ObservableCollection(Of MDItem))

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _stackpanel = stackPanel
        _items = items
    End Sub

    Private Sub Delete_MouseEnter(ByVal sender As Object, ByVal e As MouseEventArgs) Handles RemoveMeButton.MouseEnter
        Dim senderBorder As Border = CType(sender, Border)
        senderBorder.Background = New SolidColorBrush(System.Windows.Media.Color.FromRgb(184, 83, 83))
    End Sub

    Private Sub Delete_MouseLeave(ByVal sender As Object, ByVal e As MouseEventArgs) Handles RemoveMeButton.MouseLeave
        Dim senderBorder As Border = CType(sender, Border)
        senderBorder.Background = New SolidColorBrush(System.Windows.Media.Color.FromRgb(128, 0, 0))
    End Sub

    Private _stackpanel As StackPanel
    Private _items As ObservableCollection(Of MDItem)

    Private Sub RemoveMeButton_MouseLeftButtonUp(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles RemoveMeButton.MouseLeftButtonUp
        _stackpanel.Children.Remove(Me)
        _items.Remove(MyItem)
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Writes through the backing field, so a change made before MyItem is assigned dereferences a
    ''' null _myItem.
    ''' </summary>
    Private Sub NumericUpDown_ValueChanged(sender As Object, e As RadRangeBaseValueChangedEventArgs) Handles NumericUpDown.ValueChanged
        _myItem.Value = NumericUpDown.Value.ToString()
    End Sub
End Class
