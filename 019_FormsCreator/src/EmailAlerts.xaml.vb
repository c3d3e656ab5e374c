' Loads the e-mail alert recipients for one form from the forms service, shows one EmailAlert row
' per address, and sends the edited list back. The constructor starts ListEmailAlertAsync;
' GotEmails sets EmailUpDown, whose ValueChanged handler grows or shrinks AlertsStackPanel, and
' then fills each row's text box. Save checks every row before calling EmailAlertFunctionAsync,
' and SavedEmails closes the host Window with DialogResult True. Cancel and a successful save both
' release the client through CloseService, and both need the control's Parent to be a Window.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports FormsCreatorServiceConnector
Imports FormsCreatorServiceConnector.FormsCreatorSvc

Partial Public Class EmailAlerts

    ''' <summary>
    ''' The form being edited; the constructor writes company, user and security onto it, and its
    ''' FormID keys both the list and the save requests.
    ''' </summary>
    Private _formDetail As FormStructureClass
    ''' <summary>
    ''' WithEvents is what lets the Handles clauses on GotEmails and SavedEmails attach to this
    ''' client.
    ''' </summary>
    Private WithEvents newCompanyService As FormsCreatorServiceConnector.FormsCreatorSvc.FormsCreationServiceClient

    Public Sub New(ByVal formDetail As FormStructureClass)
        newCompanyService = FormsCreatorServiceConnector.FormsCreatorServiceInstance.GetNewInstance
        ' This call is required by the designer.
        InitializeComponent()
        _formDetail = formDetail

        _formDetail.CompanyID = Globals.CompanyId
        _formDetail.UserID = Globals.UserId
        _formDetail.Security = FormsCreatorServiceConnector.Globals.SecurityData

        Dim lListEmailAlert As New EmailAlertClass()
        lListEmailAlert.Active = True
        lListEmailAlert.CompanyID = Globals.CompanyId
        lListEmailAlert.FrmStrucID = _formDetail.FormID
        lListEmailAlert.Security = FormsCreatorServiceConnector.Globals.SecurityData
        ' The request acts as a filter (active alerts for this company and form); the reply
        ' arrives in GotEmails.
        newCompanyService.ListEmailAlertAsync(lListEmailAlert)

        ' Stays busy until GotEmails clears it.
        BusyIndicator.IsBusy = True
    End Sub

    Private Sub GotEmails(sender As Object, e As FormsCreatorServiceConnector.FormsCreatorSvc.ListEmailAlertCompletedEventArgs) Handles newCompanyService.ListEmailAlertCompleted
        BusyIndicator.IsBusy = False

        ' A missing Error with no usable result means the service answered without data; a set
        ' Error means the call itself failed, so the two get different messages.
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            ' Changing the count runs EmailUpDown_ValueChanged, and the loop below assumes the
            ' panel already holds at least this many rows to index into.
            EmailUpDown.Value = e.Result.EmailReturn.Emails.Count
            Dim i As Integer
            For i = 0 To e.Result.EmailReturn.Emails.Count - 1
                CType(AlertsStackPanel.Children.Item(i), EmailAlert).EmailTextBox.Text = e.Result.EmailReturn.Emails.Item(i)
            Next
        Else
            If e.Error Is Nothing Then
                MessageBox.Show("Email Alert Details are unavailable", "Email Alert Details", MessageBoxButton.OK, MessageBoxImage.Exclamation)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Email Alert Details", MessageBoxButton.OK, MessageBoxImage.Exclamation)
            End If
        End If
    End Sub

    Private Sub CancelButton_MouseDown(sender As Object, e As Input.MouseButtonEventArgs) Handles CancelButton.MouseUp
        ' Wired to MouseUp; the dialog closes with a cancel result and the client is then released
        ' so late completions reach no handler.
        CType(Me.Parent, Window).DialogResult = False
        CloseService()
    End Sub

    Private Sub CloseService()
        ' Clearing the WithEvents field detaches the Handles clauses before the channel is released.
        If newCompanyService IsNot Nothing Then
            Dim lService = newCompanyService
            newCompanyService = Nothing
            lService.Abort()
        End If
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As Input.MouseEventArgs) Handles CancelButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As Input.MouseEventArgs) Handles CancelButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    ''' <summary>
    ''' Save button hover swaps between a lighter and the base blue; sender must be a Border.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As Input.MouseEventArgs) Handles SaveButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromArgb(255, 101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As Input.MouseEventArgs) Handles SaveButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromArgb(255, 37, 160, 218))
    End Sub

    Private Sub EmailUpDown_ValueChanged(sender As Object, e As Telerik.Windows.Controls.RadRangeBaseValueChangedEventArgs) Handles EmailUpDown.ValueChanged
        ' The handler can run while InitializeComponent is still building the XAML, before the
        ' panel exists.
        If AlertsStackPanel IsNot Nothing Then
            Dim lcurrAmount = AlertsStackPanel.Children.Count
            If lcurrAmount > EmailUpDown.Value Then
                ' Rows are removed from the end so earlier typed addresses survive, e.g. 5 rows
                ' and Value 2 gives i = 5, 4, 3, three removals, leaving 2.
                For i = AlertsStackPanel.Children.Count To EmailUpDown.Value + 1 Step -1
                    AlertsStackPanel.Children.RemoveAt(AlertsStackPanel.Children.Count - 1)
                Next
            Else
                ' E.g. 2 rows and Value 4 gives i = 2, 3, adding two empty rows, each with
                ' DeleteMe routed to DeleteEmail.
                For i = AlertsStackPanel.Children.Count To EmailUpDown.Value - 1
                    Dim lAlertE As New EmailAlert()
                    AddHandler lAlertE.DeleteMe, AddressOf DeleteEmail
                    AlertsStackPanel.Children.Add(lAlertE)
                Next
            End If
        End If
    End Sub

    Private Sub SaveButton_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles SaveButton.MouseLeftButtonUp

        Dim lAlerts As New EmailAlertClass()
        lAlerts.Active = True
        lAlerts.CompanyID = Globals.CompanyId
        lAlerts.FrmStrucID = _formDetail.FormID
        lAlerts.Security = FormsCreatorServiceConnector.Globals.SecurityData
        lAlerts.Emails = New System.Collections.ObjectModel.ObservableCollection(Of String)
        For Each cEmail As EmailAlert In AlertsStackPanel.Children
            ' The first blank or invalid row shows a toast and leaves before any request is built,
            ' so nothing partial is saved.
            If String.IsNullOrWhiteSpace(cEmail.EmailTextBox.Text) Or Not cEmail.validateEmail Then
                Themes.ToastMessage.ShowErrorToast("Invalid Email", "Invalid Email")
                Exit Sub
            End If
            lAlerts.Emails.Add(cEmail.EmailTextBox.Text)
        Next
        ' The outcome arrives in SavedEmails.
        newCompanyService.EmailAlertFunctionAsync(lAlerts)

        BusyIndicator.IsBusy = True
    End Sub

    Private Sub SavedEmails(sender As Object, e As FormsCreatorServiceConnector.FormsCreatorSvc.EmailAlertFunctionCompletedEventArgs) Handles newCompanyService.EmailAlertFunctionCompleted
        BusyIndicator.IsBusy = False

        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            ' Only success closes the dialog; on failure it stays open so the user can retry.
            CType(Me.Parent, Window).DialogResult = True
            CloseService()
        Else
            If e.Error Is Nothing Then
                MessageBox.Show("Unavailable to save Email Alert Details", "Email Alert Details", MessageBoxButton.OK, MessageBoxImage.Exclamation)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Email Alert Details", MessageBoxButton.OK, MessageBoxImage.Exclamation)
            End If
        End If
    End Sub

    Private Sub DeleteEmail(currEmail As EmailAlert)
        ' Removing the clicked row first matters: with 4 rows, removal leaves 3 and Value becomes
        ' 3, so ValueChanged adds or removes nothing; decrementing first would drop the last row
        ' as well.
        AlertsStackPanel.Children.Remove(currEmail)
        EmailUpDown.Value -= 1
    End Sub


End Class
