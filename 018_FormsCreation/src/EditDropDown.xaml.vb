' A window for editing a list of drop-down entries. The constructor takes the caller's collection
' and removes the "< Edit .. >" sentinel and an empty entry from it. The Add, Rename and Delete
' buttons then change that collection in place or replace it. Save raises the Save event with the
' current list and closes the window, and the caller appends the sentinel again.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows.Media

Public Class EditDropDown
    Implements INotifyPropertyChanged

#Region "Property Changed"

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs($"{propertyName}"))
    End Sub

#End Region

#Region "Fields And Properties And Events"

    Private Property _dropDownListNames As New ObservableCollection(Of String)
    ''' <summary>
    ''' The setter raises PropertyChanged, so a list replaced after a rename is picked up by the
    ''' bindings.
    ''' </summary>
    Public Property DropDownListNames As ObservableCollection(Of String)
        Get
            Return _dropDownListNames
        End Get
        Set(value As ObservableCollection(Of String))
            _dropDownListNames = value
            RaisePropertyChanged("DropDownListNames")
        End Set
    End Property

    Public Event Save(dropDownListNames As ObservableCollection(Of String))

#End Region

#Region "Constructor"

    Public Sub New(dropDownList As ObservableCollection(Of String))
        ' This call is required by the designer.
        InitializeComponent()

        If Not dropDownList Is Nothing Then
            DropDownListNames = dropDownList
            ' Single needs exactly one sentinel entry; with none or with several it throws and the
            ' window is not built.
            DropDownListNames.Remove(DropDownListNames.Single(Function(x) x.Equals("< Edit .. >")))
            ' Here the exception from Single is swallowed: if there is no empty entry, or more
            ' than one, the list is kept as it is. For example, {"A","","B","< Edit .. >"} becomes
            ' {"A","B"}.
            Try
                DropDownListNames.Remove(DropDownListNames.Single(Function(x) x.Equals("")))
            Catch ex As Exception

            End Try
        End If

        ' Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' One pair of hover handlers serves all four buttons, each of which is a Border.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As Windows.Input.MouseEventArgs) Handles BtnAdd.MouseEnter, BtnRename.MouseEnter, BtnDelete.MouseEnter, BtnSave.MouseEnter
        CType(sender, Windows.Controls.Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212)) '#65B1D4
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As Windows.Input.MouseEventArgs) Handles BtnAdd.MouseLeave, BtnRename.MouseLeave, BtnDelete.MouseLeave, BtnSave.MouseLeave
        CType(sender, Windows.Controls.Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218)) '#25A0DA
    End Sub

    Private Sub BtnAdd_MouseLeftButtonUp(sender As Object, e As Windows.RoutedEventArgs) Handles BtnAdd.MouseLeftButtonUp
        ' The text is added exactly as typed, so empty or repeated entries go into the list too.
        Dim newDropDownListItem As String = DropDownListTextBox.Text
        DropDownListNames.Add(newDropDownListItem)
    End Sub

    Private Sub BtnRename_MouseLeftButtonUp(sender As Object, e As Windows.RoutedEventArgs) Handles BtnRename.MouseLeftButtonUp
        ' SelectedIndex is -1 when no list entry is selected.
        Dim itemToRename As Integer = DropDownListBox.SelectedIndex
        If itemToRename < 0 Then
            Themes.ToastMessage.ShowErrorToast("Rename Select Item", "No item selected, please select an item to rename.")
        Else
            ' The rename dialog gets the live collection and the chosen index, and its Rename
            ' event passes back the list that replaces this one.
            Dim dialogRename As New RenameDropDownItem(DropDownListNames, itemToRename)
            AddHandler dialogRename.Rename, AddressOf OnRenameButtonClicked
            dialogRename.Show()
        End If
    End Sub

    Private Sub BtnDelete_MouseLeftButtonUp(sender As Object, e As Windows.RoutedEventArgs) Handles BtnDelete.MouseLeftButtonUp
        If DropDownListBox.SelectedIndex >= 0 Then
            DropDownListNames.RemoveAt(DropDownListBox.SelectedIndex)
        End If
    End Sub

    Private Sub BtnSave_MouseLeftButtonUp(sender As Object, e As Windows.RoutedEventArgs) Handles BtnSave.MouseLeftButtonUp
        ' The event is raised before the window closes, so the handler receives the list while the
        ' window still exists.
        RaiseEvent Save(DropDownListNames)
        Me.Close()
    End Sub

    Private Sub OnRenameButtonClicked(newDropDownList As ObservableCollection(Of String))
        DropDownListNames = newDropDownList
    End Sub

#End Region

End Class
