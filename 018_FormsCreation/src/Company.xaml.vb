' Edits one MDCompany record and a status code, both exposed as properties that raise
' PropertyChanged, and gates the status, save and add-forms controls on the current user's
' permissions when constructed. Save and add-forms clicks are handed to the MyInstances object
' passed to the constructor. The search button opens a modal AddressSearchForm and copies its
' address fields into MyCompany when the dialog returns True. Each status combo selection updates
' the stored status and is announced through InstanceStatusChanged.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports Telerik.Windows.Controls
Imports FormsManagerServiceConnector.FormsManagerSvc

Public Class MyDictionary
    Public Property Id As Double
    Public Property Key As String
    Public Property Value As String
End Class

Public Class Company
    Implements INotifyPropertyChanged

#Region "Properties"
    Private _myCompany As MDCompany
    ''' <summary>
    ''' Stores the complete instance object (all property values / label backs)
    ''' </summary>
    Public Property MyCompany As MDCompany
        Set(ByVal value As MDCompany)
            ' No equality check, so assigning the same instance still raises PropertyChanged.
            _myCompany = value
            RaisePropertyChanged("MyCompany")
        End Set
        Get
            Return _myCompany
        End Get
    End Property

    Private _status As Integer = 0
    Public Property Status As Integer
        Set(ByVal value As Integer)
            _status = value
            RaisePropertyChanged("Status")
        End Set
        Get
            Return _status
        End Get
    End Property

    Private _myInstances As MyInstances
#End Region

#Region "Constructor"
    Public Sub New(ByVal myInstances As MyInstances, ByVal status As Integer)
        InitializeComponent()
        ' Set through the field, so no PropertyChanged is raised during construction. If the combo
        ' ends up with a selection, its Tag replaces this value: passing 3 when the selected item
        ' is tagged 1 leaves _status at 1.
        _status = status
        _myInstances = myInstances
        StatusSelect.PopulateInstanceStatusCombo(_status)
        ' SelectedIndex -1 means no item is selected, so the constructor's status argument is
        ' kept.
        If StatusSelect.StatusSelectionCombo.SelectedIndex > -1 Then
            Dim item = CType(StatusSelect.StatusSelectionCombo.SelectedItem, RadComboBoxItem)
            _status = CInt(item.Tag)
        End If

        If Globals.UserCredentials.Permissions.CanViewStatus = False Then
            ' Hit testing is turned off instead of disabling the control, so it looks unchanged
            ' but ignores mouse input.
            StatusSelect.IsHitTestVisible = False
        End If
        If Globals.UserCredentials.Permissions.CanSaveMetadata = False Then
            SaveButton.IsEnabled = False
            ' Disabled buttons are greyed by hand.
            SaveButton.Background = New SolidColorBrush(Colors.LightGray)
        Else
            SaveButton.IsEnabled = True
        End If
        If Globals.UserCredentials.Permissions.CanAddFilledForms = False Then
            AddFormsButton.IsEnabled = False
            AddFormsButton.Background = New SolidColorBrush(Colors.LightGray)
        Else
            AddFormsButton.IsEnabled = True
        End If
    End Sub
#End Region
    Private Sub Button_Click(sender As Object, e As MouseButtonEventArgs) Handles BtnSearch.MouseLeftButtonUp
        Try
            ' Create a new window
            Dim window As New Window

            window.Title = "Address Search" ' Set the window title
            window.ResizeMode = ResizeMode.NoResize ' Set the window to not be resizable
            window.WindowStartupLocation = WindowStartupLocation.CenterScreen ' Set the window to open in the center of the screen
            window.Width = 420 ' Set the width of the window
            window.Height = 400 ' Set the height of the window
            Dim addressForm As New AddressSearchForm
            window.Content = addressForm ' Set the content of the window to a UserControl


            ' ShowDialog returns a nullable Boolean, so False and Nothing both leave MyCompany
            ' untouched. MyCompany must already be set, otherwise the assignments throw and the
            ' catch below shows the message.
            If window.ShowDialog = True Then
                Me.MyCompany.AddressLine1 = addressForm.MyAddressDetails.AddressLine1
                Me.MyCompany.AddressLine2 = addressForm.MyAddressDetails.AddressLine2
                Me.MyCompany.AddressLine3 = addressForm.MyAddressDetails.AddressLine3
                Me.MyCompany.City = addressForm.MyAddressDetails.City
                Me.MyCompany.Postcode = addressForm.MyAddressDetails.PostCode
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Address Search", MessageBoxButton.OK, MessageBoxImage.Error)

        End Try
    End Sub

    Private Sub SaveButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SaveButton.MouseLeftButtonUp
        ' Persisting is left to the MyInstances object, which this control does not save itself.
        _myInstances.SaveInstanceDetails()
    End Sub

    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles SaveButton.MouseEnter, AddFormsButton.MouseEnter, BtnSearch.MouseEnter
        ' The handler is shared by three controls, and the cast assumes each sender is a Border.
        Dim item = CType(sender, Border)
        item.Background = New SolidColorBrush(System.Windows.Media.Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles SaveButton.MouseLeave, AddFormsButton.MouseLeave, BtnSearch.MouseLeave
        Dim item = CType(sender, Border)
        ' Restores the base colour set by the enter handler's counterpart.
        item.Background = New SolidColorBrush(System.Windows.Media.Color.FromRgb(37, 160, 218))
    End Sub

    Private Sub AddFormsButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles AddFormsButton.MouseLeftButtonUp
        _myInstances.AddForms()
    End Sub

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Sub StatusChanged(item As RadComboBoxItem) Handles StatusSelect.SelectionChanged
        ' Tag must convert to Integer. The field is set directly, so Status raises no
        ' PropertyChanged here, and listeners rely on InstanceStatusChanged instead.
        _status = CInt(item.Tag)
        RaiseEvent InstanceStatusChanged(_status)
    End Sub

    Public Event InstanceStatusChanged(_status As Integer)


End Class
