' Looks up addresses by postcode through an asynchronous address-search service client and lets
' the user pick one as dialog content. Pressing Enter in the postcode box or releasing the mouse
' on the search border starts a request carrying security values from shared globals, and the
' completion handler either fills the combo box or shows a message. Choosing an item stores it in
' MyAddressDetails, which raises PropertyChanged so bindings see it. Save and Cancel set
' DialogResult on the parent, so the control must sit directly inside a Window.
Imports System
Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Controls
Imports System.Windows.Media.Animation

Public Class AddressSearchForm
    Implements System.ComponentModel.INotifyPropertyChanged

#Region "Properties"

    Private _myAddressDetails As FormationAddressSearch.AddressDetails
    Public Property MyAddressDetails() As FormationAddressSearch.AddressDetails
        Get
            Return _myAddressDetails
        End Get
        Set(ByVal value As FormationAddressSearch.AddressDetails)
            _myAddressDetails = value
            RaisePropertyChanged("MyAddressDetails")
        End Set
    End Property

    Dim WithEvents newSearch As New FormationAddressSearch.AddressSearchClient

#End Region

#Region "Constructor"


    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
    End Sub
#End Region

#Region "Code"


    Private Sub PostCodeBox_KeyDown(sender As Object, e As Input.KeyEventArgs) Handles PostCodeBox.KeyDown
        If e.Key = Input.Key.Enter Then
            ' Enter reuses the search handler, passing Nothing for the mouse arguments, which that
            ' handler never reads.
            BtnSearch_MouseLeftButtonUp(sender, Nothing)
        End If
    End Sub

    Private Sub BtnSearch_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles BtnSearch.MouseLeftButtonUp
        If Not String.IsNullOrEmpty(PostCodeBox.Text) Then
            ' Clearing the selection first fires SelectionChanged, which sets MyAddressDetails to
            ' Nothing, so an old address is not kept while new results load.
            AddressesComboBox.SelectedItem = Nothing

            Dim CallAddressRequest As New FormationAddressSearch.AddressRequest With {.Security = New FormationAddressSearch.SecurityClass With {.Encryption = FormsManagerServiceConnector.Globals.SecurityData.Encryption, .Transaction = FormsManagerServiceConnector.Globals.SecurityData.Transaction}}

            Dim newPostCode As String = PostCodeBox.Text
            ' A space is inserted before the last three characters, so "AB123CD" (length 7, insert
            ' at index 4) becomes "AB12 3CD"; text that already contains a space, or has four
            ' characters or fewer, is sent as typed.
            If Not newPostCode.Contains(" ") AndAlso newPostCode.Length > 4 Then
                newPostCode = newPostCode.Insert((newPostCode.Length - 3), " ")
            End If

            ' The call returns at once and the outcome arrives later in FoundShortAddress through
            ' the SearchByShortAddressCompleted event.
            newSearch.SearchByShortAddressAsync("", newPostCode, CallAddressRequest)
            BusyIndicator.IsBusy = True
        End If
    End Sub

    Private Sub FoundShortAddress(sender As Object, e As FormationAddressSearch.SearchByShortAddressCompletedEventArgs) Handles newSearch.SearchByShortAddressCompleted
        ' The busy indicator is cleared on every completion, whether or not it succeeded.
        BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Success Then
            AddressesComboBox.ItemsSource = e.Result.Address
            AddressesComboBox.DisplayMemberPath = "AddressSummary"
        Else
            ' A result with no error means the service answered but reported no success, so its own
            ' message is shown.
            If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
                MessageBox.Show(e.Result.Msg, "Address Search", MessageBoxButton.OK)
            Else
                ' Reached when the call raised an error or came back with no result at all.
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Address Search", MessageBoxButton.OK)
            End If
        End If
    End Sub

    Private Sub AddressesComboBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles AddressesComboBox.SelectionChanged
        ' Going through the property setter makes PropertyChanged fire for every selection change,
        ' including a cleared one.
        MyAddressDetails = AddressesComboBox.SelectedItem
    End Sub

    ''' <summary>
    ''' The search and save borders share one pair of hover colours.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As Input.MouseEventArgs) Handles BtnSearch.MouseEnter, SaveButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As Input.MouseEventArgs) Handles BtnSearch.MouseLeave, SaveButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As Input.MouseEventArgs) Handles CancelButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As Input.MouseEventArgs) Handles CancelButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    Private Sub CancelButton_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles CancelButton.MouseLeftButtonUp
        ' Me.Parent must be a Window, or the cast fails; setting DialogResult ends the dialog with
        ' a negative result.
        CType(Me.Parent, Window).DialogResult = False
    End Sub

    Private Sub SaveButton_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles SaveButton.MouseLeftButtonUp
        ' Save is ignored until an address has been chosen.
        If Not AddressesComboBox.SelectedItem Is Nothing Then
            CType(Me.Parent, Window).DialogResult = True
        End If
    End Sub

#End Region

#Region "PropertyChanged"
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
#End Region

End Class
