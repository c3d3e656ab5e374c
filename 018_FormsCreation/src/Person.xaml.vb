' A WPF view for a person's metadata that holds an MDPerson and an integer status, and raises
' PropertyChanged when either is set through its property. The constructor fills the status
' selector, takes the selected item's Tag as the working status, and then locks controls according
' to the current user's permissions. Save and Add Forms clicks are passed straight to the
' MyInstances object given to the constructor. A selection change in the status selector
' overwrites the status and raises InstanceStatusChanged so that the owner can react.
Imports System.Windows.Threading
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports Telerik.Windows.Controls
Imports Telerik.Windows
Imports Microsoft.Win32
Public Class Person
    Implements INotifyPropertyChanged

#Region "Parents Instance Properties"

    Private _myPerson As FormsManagerServiceConnector.FormsManagerSvc.MDPerson

    '    ''' <summary>
    '    ''' The instance property to hold the person details.
    '    ''' </summary>
    Public Property MyPerson() As FormsManagerServiceConnector.FormsManagerSvc.MDPerson
        Get
            Return _myPerson
        End Get
        Set(value As FormsManagerServiceConnector.FormsManagerSvc.MDPerson)
            _myPerson = value
            ' Raised on every assignment, even when the same object is assigned again, so bound
            ' controls always refresh.
            RaisePropertyChanged("MyPerson")
        End Set
    End Property


    '    ''' <summary>
    '    ''' The instance property to hold the status
    '    ''' </summary>
    Private _status As Integer = Nothing
    ''' <summary>
    ''' The backing field starts at 0. The constructor and StatusChanged write the field directly,
    ''' so those updates raise no PropertyChanged for Status.
    ''' </summary>
    Public Property Status() As Integer
        Get
            Return _status
        End Get
        Set(value As Integer)
            _status = value
            RaisePropertyChanged("Status")
        End Set

    End Property
#End Region


    ''' <summary>
    ''' The owner that performs saving and form adding. It is set only in the constructor, and both
    ''' click handlers depend on it.
    ''' </summary>
    Private _myInstances As MyInstances
    ''' <summary>
    ''' Constructor for the person metadata view.
    ''' </summary>
    Public Sub New(myInstances As MyInstances, status As Integer)
        InitializeComponent()

        _status = status
        _myInstances = myInstances
        ' The combo is filled from the passed status. If an item ends up selected, its Tag
        ' replaces the passed value. With SelectedIndex at -1 the passed value is kept, and CInt
        ' throws if the Tag is not numeric.
        StatusSelect.PopulateInstanceStatusCombo(_status)

        If StatusSelect.StatusSelectionCombo.SelectedIndex > -1 Then
            Dim item As RadComboBoxItem = CType(StatusSelect.StatusSelectionCombo.SelectedItem, RadComboBoxItem)
            _status = CInt(item.Tag)
        End If

        ' The selector stays visible but no longer receives mouse input, so the status cannot be
        ' changed by clicking.
        If Not Globals.UserCredentials.Permissions.CanViewStatus Then
            StatusSelect.IsHitTestVisible = False
        End If

        ' Denied buttons are disabled and greyed. Allowed buttons keep the background from the
        ' markup.
        If Not Globals.UserCredentials.Permissions.CanSaveMetadata Then
            SaveButton.IsEnabled = False
            SaveButton.Background = New SolidColorBrush(Colors.LightGray)
        Else
            SaveButton.IsEnabled = True
        End If
        If Not Globals.UserCredentials.Permissions.CanAddFilledForms Then
            AddFormsButton.IsEnabled = False
            AddFormsButton.Background = New SolidColorBrush(Colors.LightGray)
        Else
            AddFormsButton.IsEnabled = True
        End If
    End Sub

    Private Sub SaveButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SaveButton.MouseLeftButtonUp
        _myInstances.SaveInstanceDetails()
    End Sub


    ''' <summary>
    ''' Shared by both buttons for the hover colour. The sender is cast to Border, so each button
    ''' must be a Border or the cast throws.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles SaveButton.MouseEnter, AddFormsButton.MouseEnter
        Dim MyButton As Border = CType(sender, Border)
        MyButton.Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub


    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles SaveButton.MouseLeave, AddFormsButton.MouseLeave
        Dim MyButton As Border = CType(sender, Border)
        MyButton.Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    Private Sub AddFormsButton_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles AddFormsButton.MouseLeftButtonUp
        _myInstances.AddForms()
    End Sub

#Region "Property Changed"

    ' Clients subscribe to the PropertyChanged event 
    Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub


#End Region

    Public Event InstanceStatusChanged(_status As Integer)

    ''' <summary>
    ''' Updates the working status from the chosen item's Tag before notifying listeners, so a
    ''' handler that reads Status sees the new value.
    ''' </summary>
    Private Sub StatusChanged(item As RadComboBoxItem) Handles StatusSelect.SelectionChanged
        _status = CInt(item.Tag)
        RaiseEvent InstanceStatusChanged(_status)
    End Sub
End Class
