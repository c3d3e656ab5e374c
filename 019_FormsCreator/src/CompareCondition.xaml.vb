Imports System.Collections.ObjectModel
Imports System.ComponentModel

''' <summary>
''' A condition row that compares two elements of the form (control A against control B) instead
''' of one element against a value. The save path records it under both elements.
''' </summary>
Public Class CompareCondition
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' A and B are both bound to this one collection, so they choose from the same elements.
    ''' </summary>
    Private _myConditionalLogicSelectionItems As New ObservableCollection(Of ConditionalLogicSelectionItem)
    Property MyConditionalLogicSelectionItems() As ObservableCollection(Of ConditionalLogicSelectionItem)
        Get
            Return _myConditionalLogicSelectionItems
        End Get
        Set(value As ObservableCollection(Of ConditionalLogicSelectionItem))
            ' Replacing the collection rebinds both boxes, and their selections are lost until
            ' Reassign runs.
            _myConditionalLogicSelectionItems = value
            ItemsBox.ItemsSource = value
            CompareBox.ItemsSource = value
            RaisePropertyChanged("MyConditionalLogicSelectionItems")
        End Set
    End Property

    Private _activateIfHidden As Boolean
    Property ActivateIfHidden() As Boolean
        Get
            Return _activateIfHidden
        End Get
        Set(ByVal value As Boolean)
            _activateIfHidden = value
            RaisePropertyChanged("ActivateIfHidden")
        End Set
    End Property

    ''' <summary>Control A.</summary>
    Property SelectedConditionalLogicSelectionItem As ConditionalLogicSelectionItem
    ''' <summary>Control B.</summary>
    Property SelectedCondition As ConditionalLogicSelectionItem

    Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Passes Me so the container can take this row out.
    ''' </summary>
    Event RemoveMe(ByVal item As Object)

    Public Sub New()
        InitializeComponent()
        ' Bound at construction to the initially empty ObservableCollection, so items added later
        ' show up in both boxes.
        ItemsBox.ItemsSource = _myConditionalLogicSelectionItems
        CompareBox.ItemsSource = _myConditionalLogicSelectionItems
    End Sub

    Private Sub RemoveBorder_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles RemoveBorder.MouseLeftButtonUp
        RaiseEvent RemoveMe(Me)
    End Sub

    Private Sub ItemsBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles ItemsBox.SelectionChanged
        ' A Nothing selection, such as when the list is rebuilt, is ignored, so the last chosen A
        ' is kept for Reassign.
        If ItemsBox.SelectedItem IsNot Nothing Then SelectedConditionalLogicSelectionItem = CType(ItemsBox.SelectedItem, ConditionalLogicSelectionItem)
    End Sub

    Private Sub CompareBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles CompareBox.SelectionChanged
        If CompareBox.SelectedItem IsNot Nothing Then SelectedCondition = CType(CompareBox.SelectedItem, ConditionalLogicSelectionItem)
    End Sub

    ''' <summary>
    ''' After the element lists are rebuilt, both sides are selected again by Id.
    ''' </summary>
    Sub Reassign()
        ' A and B are captured first, because setting SelectedItem fires SelectionChanged, which
        ' overwrites the properties. Items are matched by Id rather than by reference, since
        ' rebuilt items are new objects; if no Id matches, that box stays unselected and keeps its
        ' old item.
        Dim a = SelectedConditionalLogicSelectionItem, b = SelectedCondition
        For Each Item As ConditionalLogicSelectionItem In MyConditionalLogicSelectionItems
            If a IsNot Nothing AndAlso Item.Id.Equals(a.Id) Then ItemsBox.SelectedItem = Item
            If b IsNot Nothing AndAlso Item.Id.Equals(b.Id) Then CompareBox.SelectedItem = Item
        Next
    End Sub

    Private Sub CompareCondition_MouseEnter(sender As Object, e As MouseEventArgs) Handles Me.MouseEnter
        ' Nothing in this class hides the remove button again.
        RemoveBorder.Visibility = Visibility.Visible
    End Sub

End Class
