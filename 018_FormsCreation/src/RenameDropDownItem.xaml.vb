' Edits one entry of a string list in place, the entry at the index given to the constructor.
' Every value given to SelectedItem is written straight into the passed collection at
' SelectedIndex. Because the collection is a reference type, the caller's list changes as the user
' edits, even before saving. Save raises Rename with that same collection and closes the window.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media

Public Class RenameDropDownItem
    Implements INotifyPropertyChanged

    Public Event Rename As RenameEventHandler
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Property _dropDownListBox As New ObservableCollection(Of String)
    Public Property DropDownListBox As ObservableCollection(Of String)
        Get
            Return _dropDownListBox
        End Get
        Set(ByVal value As ObservableCollection(Of String))
            _dropDownListBox = value
            RaisePropertyChanged("DropDownListBox")
        End Set
    End Property

    Private Property _selectedIndex As Integer
    Public Property SelectedIndex As Integer
        Get
            Return _selectedIndex
        End Get
        Set(ByVal value As Integer)
            _selectedIndex = value
            RaisePropertyChanged("SelectedIndex")
        End Set
    End Property

    Private Property _selectedItem As String
    Public Property SelectedItem As String
        Get
            Return _selectedItem
        End Get
        Set(ByVal value As String)
            _selectedItem = value
            ' If SelectedIndex is outside the list, this indexer throws
            ' ArgumentOutOfRangeException.
            DropDownListBox(SelectedIndex) = _selectedItem
            RaisePropertyChanged("SelectedItem")
        End Set
    End Property

    Public Sub New(dropDownList As ObservableCollection(Of String), index As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' The list and the index must be set before SelectedItem, because its setter indexes into
        ' the list.
        DropDownListBox = dropDownList
        SelectedIndex = index
        ' Assigns the entry's own value back to it, so the list is unchanged and the bound text
        ' starts with the current name.
        SelectedItem = DropDownListBox(SelectedIndex)

    End Sub

    Private Sub LogonButton_MouseEnter(ByVal sender As Object, ByVal e As MouseEventArgs) Handles _
        BtnSave.MouseEnter
        ' The sender is cast to Border, so BtnSave has to be a Border. Hovering uses a lighter
        ' blue, and leaving restores the base blue.
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(ByVal sender As Object, ByVal e As MouseEventArgs) Handles _
        BtnSave.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    Private Sub BtnSave_MouseLeftButtonUp(sender As Object, e As RoutedEventArgs) Handles BtnSave.MouseLeftButtonUp
        ' Handlers receive the collection that is already edited, not a copy.
        RaiseEvent Rename(DropDownListBox)
        Me.Close()
    End Sub

    Public Delegate Sub RenameEventHandler(ByVal DropDownListBox As ObservableCollection(Of String))
End Class
