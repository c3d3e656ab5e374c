' A WPF user control that shows one MDItem's values in a combo box next to a remove button. The
' host passes in the StackPanel that holds the control and the shared MDItem collection, so
' removing the control takes it out of both. Choosing the "< Edit .. >" entry opens an
' EditDropDown on a copy of the values. That window's Save event comes back to SaveList, which
' installs the edited list and appends the sentinel again. Any other choice updates SelectedIndex,
' which raises a Shared event.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports FormsManagerServiceConnector.FormsManagerSvc

Public Class DropDown
    Implements INotifyPropertyChanged

#Region "Property Changed"

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

#End Region

#Region "Fields And Properties And Events"

    Private _items As ObservableCollection(Of MDItem)
    Private _stackPanel As StackPanel
    Private _errPanel As StackPanel
    Private _DropDownListOptions As New List(Of String)
    Private _selectedIndex As Integer

    Public Property DropDownListOptions As List(Of String)
        Get
            Return _DropDownListOptions
        End Get
        Set(value As List(Of String))
            _DropDownListOptions = value
            RaisePropertyChanged("DropDownListOptions")
        End Set
    End Property

    Private Property _myItem As MDItem
    ''' <summary>
    ''' Assigning an item also moves the combo selection to the item's current Value and marks the
    ''' item active.
    ''' </summary>
    Public Property MyItem As MDItem
        Get
            Return _myItem
        End Get
        Set(value As MDItem)
            _myItem = value
            ' Finds the entry equal to the item's Value. For example, with Values {"A","B","< Edit
            ' .. >"} and Value "B", "B" is selected; if Value matches no entry, the combo
            ' selection is left unchanged.
            Dim selectedValue As String = _myItem.Values.Where(Function(x) x.Equals(_myItem.Value)).FirstOrDefault()
            If selectedValue IsNot Nothing Then
                ComboSelectionBox.SelectedItem = selectedValue
            End If
            _myItem.Active = True
            RaisePropertyChanged("MyItem")
        End Set
    End Property

    Public Property SelectedIndex As Integer
        Get
            Return _selectedIndex
        End Get
        Set(value As Integer)
            ' Assigning the same index raises nothing, so SaveList's reset to -1 fires the event
            ' only when the index was not already -1.
            If _selectedIndex = value Then Return
            _selectedIndex = value
            RaiseEvent SelectedIndexChanged(Nothing, EventArgs.Empty)
        End Set
    End Property

    ''' <summary>
    ''' Because the event is Shared and raised with a Nothing sender, every subscriber hears changes
    ''' from every DropDown instance and cannot tell which one changed.
    ''' </summary>
    Public Shared Event SelectedIndexChanged As EventHandler

#End Region

#Region "Constructor"

    Public Sub New(stackPanel As StackPanel, items As ObservableCollection(Of MDItem))
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _stackPanel = stackPanel
        _items = items
    End Sub

#End Region

#Region "Private Methods"

    Private Sub Delete_MouseEnter(sender As Object, e As MouseEventArgs) Handles RemoveMeButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(184, 83, 83)) '#B85353
    End Sub

    Private Sub Delete_MouseLeave(sender As Object, e As MouseEventArgs) Handles RemoveMeButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(128, 0, 0)) '#800000
    End Sub

    Private Sub RemoveMeButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles RemoveMeButton.MouseLeftButtonUp
        ' The control is removed from the visual panel and its item from the shared collection, so
        ' it leaves both the screen and the data.
        _stackPanel.Children.Remove(Me)
        _items.Remove(MyItem)
    End Sub

    Private Sub ComboSelectionBox_OnDropDownClosed(sender As Object, e As EventArgs) Handles ComboSelectionBox.DropDownClosed
        ' Closing the list with nothing chosen or with an empty list changes nothing.
        If ComboSelectionBox.Items.Count = 0 Then Return
        If ComboSelectionBox.SelectedItem Is Nothing Then Return
        ' The sentinel entry is a command rather than a value, so it opens the editor instead of
        ' becoming the selected index.
        If Not ComboSelectionBox.SelectedItem.Equals("< Edit .. >") Then
            SelectedIndex = ComboSelectionBox.SelectedIndex
        Else
            ' The editor gets a new collection built from the values, so its edits do not reach
            ' MyItem until Save hands the list back.
            Dim listToEdit As New ObservableCollection(Of String)(MyItem.Values)
            Dim editDialog As New EditDropDown(listToEdit)
            ' Save is raised only when the user presses the editor's save button; closing the
            ' window any other way discards the edits.
            AddHandler editDialog.Save, AddressOf SaveList
            editDialog.Show()
        End If
    End Sub

    Private Sub SaveList(dropDownListNames As ObservableCollection(Of String))
        If MyItem.Values IsNot Nothing Then
            MyItem.Values = dropDownListNames
        End If
        ' The sentinel is added again because EditDropDown removed it from the list it edited.
        MyItem.Values.Add("< Edit .. >")
        ' A reset to -1 tells subscribers that no real entry is selected after the list has
        ' changed.
        SelectedIndex = -1
    End Sub

#End Region

End Class
