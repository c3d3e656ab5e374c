' A WPF view for a property's metadata that holds an MDProperty and an integer status, and raises
' PropertyChanged when either is set through its property. The constructor fills the status
' selector, takes the selected item's Tag as the working status, and then locks the selector and
' buttons according to the current user's permissions. Save and Add Forms clicks are passed to the
' MyInstances owner, and status selection changes raise InstanceStatusChanged. The search button
' opens a modal address search window and, on a positive result, copies the chosen address into
' MyProperty.
Imports System.Windows.Threading
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports Telerik.Windows.Controls
Imports Telerik.Windows
Imports Microsoft.Win32
Public Class PropertyM
    Implements INotifyPropertyChanged

#Region "Parents Instance Properties"

    Private _myProperty As FormsManagerServiceConnector.FormsManagerSvc.MDProperty

    '    ''' <summary>
    '    ''' The instance property to hold the property details.
    '    ''' </summary>
    Public Property MyProperty() As FormsManagerServiceConnector.FormsManagerSvc.MDProperty
        Get
            Return _myProperty
        End Get
        Set(value As FormsManagerServiceConnector.FormsManagerSvc.MDProperty)
            _myProperty = value
            ' Raised on every assignment, even when the same object is assigned again.
            RaisePropertyChanged("MyProperty")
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
    ''' The owner that receives save and add forms requests. It is set only in the constructor.
    ''' </summary>
    Private _myInstances As MyInstances
    ''' <summary>
    ''' Constructor for the property metadata view.
    ''' </summary>
    Public Sub New(myInstances As MyInstances, status As Integer)
        InitializeComponent()

        _status = status
        _myInstances = myInstances
        ' The combo is filled from the passed status. If an item ends up selected, its Tag
        ' replaces the passed value, and with SelectedIndex at -1 the passed value is kept.
        StatusSelect.PopulateInstanceStatusCombo(_status)

        If StatusSelect.StatusSelectionCombo.SelectedIndex > -1 Then
            Dim item As RadComboBoxItem = CType(StatusSelect.StatusSelectionCombo.SelectedItem, RadComboBoxItem)
            _status = CInt(item.Tag)
        End If

        ' Without view permission, the selector ignores mouse input but still shows the current
        ' status.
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
    ''' Hover colouring for both buttons. The sender is cast to Border, so each button must be a
    ''' Border.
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
    ''' Sets the working status from the item's Tag first, so listeners of InstanceStatusChanged and
    ''' readers of Status agree.
    ''' </summary>
    Private Sub StatusChanged(item As RadComboBoxItem) Handles StatusSelect.SelectionChanged
        _status = CInt(item.Tag)
        RaiseEvent InstanceStatusChanged(_status)
    End Sub

    Private Sub Button_Click(sender As Object, e As MouseButtonEventArgs) Handles BtnSearch.MouseLeftButtonUp

        ' Any exception from the dialog or from the copy is caught and shown to the user. Address fields
        ' copied before the failure stay set.
        Try
            ' A plain window is built in code to host the search form. It is fixed at 420 by 400
            ' and centred on screen.
            Dim addSearchWindow As New System.Windows.Window
            addSearchWindow.Title = "Address Search"
            addSearchWindow.ResizeMode = System.Windows.ResizeMode.NoResize
            addSearchWindow.WindowStartupLocation = System.Windows.WindowStartupLocation.CenterScreen
            addSearchWindow.Width = 420
            addSearchWindow.Height = 400

            'Make a form as well and put into window
            Dim addressSearch As New AddressSearchForm
            addSearchWindow.Content = addressSearch
            ' ShowDialog blocks until the window closes and returns a Nullable(Of Boolean).
            ' GetValueOrDefault turns Nothing into False, so closing the window without a result
            ' copies nothing.
            Dim result As Boolean = addSearchWindow.ShowDialog().GetValueOrDefault()
            If result Then
                'put values into fields
                MyProperty.AddressLine1 = addressSearch.MyAddressDetails.AddressLine1
                MyProperty.AddressLine2 = addressSearch.MyAddressDetails.AddressLine2
                MyProperty.AddressLine3 = addressSearch.MyAddressDetails.AddressLine3
                MyProperty.City = addressSearch.MyAddressDetails.City
                MyProperty.Postcode = addressSearch.MyAddressDetails.PostCode

            End If
        Catch ex As Exception
            ' Shows the exception text in an error box instead of letting it escape the mouse
            ' handler.
            MessageBox.Show("The address could not be copied: " & ex.Message, "Address Search", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try
    End Sub


End Class
