' Shows the list of sent email submissions from the forms manager service, with details and
' attachments for the selected row and a way to resend it. The constructor calls Refresh, which
' turns on the busy indicator and requests the sent emails. That completion handler wraps each
' record in MyEmailDetails and orders the list by EmailID, highest first. Selecting a row requests
' its details, and the resend button resends the selected submission and refreshes the list on
' success. All three calls share one client and one busy indicator.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Windows
Imports FormsManagerServiceConnector
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Themes
Imports Newtonsoft.Json

Public Class EmailSubmissions
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Wraps one EmailDetails record so the grid can bind readable status text alongside the raw
    ''' record.
    ''' </summary>
    Public Class MyEmailDetails
        Implements INotifyPropertyChanged

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Maps the service's status value to display text, and any value outside the four listed
        ''' cases shows "Unknown Status". It reads Email directly, so Email must be set first, and
        ''' setting Email raises change notification under the name "Email" only.
        ''' </summary>
        Public ReadOnly Property EmailStatus As String
            Get
                Select Case Email.Emailstatus
                    Case SubmissionStatus.NotSent
                        Return "Not Sent"
                    Case SubmissionStatus.Successful
                        Return "Sent Successfully"
                    Case SubmissionStatus.Pending
                        Return "Pending"
                    Case SubmissionStatus.Failed
                        Return "Error"
                    Case Else
                        Return "Unknown Status"
                End Select
            End Get
        End Property

        Private _email As EmailDetails

        Public Property Email As EmailDetails
            Get
                Return _email
            End Get
            Set(ByVal value As EmailDetails)
                _email = value
                RaisePropertyChanged("Email")
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A plain List, so the grid sees a new set of rows only when the MyEmails setter replaces it
    ''' and raises the change.
    ''' </summary>
    Private _myEmails As New List(Of MyEmailDetails)
    ''' <summary>
    ''' Replaced wholesale with the collection returned for the selected email.
    ''' </summary>
    Private _emailAttachments As New ObservableCollection(Of EmailAttachment)
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Property MyEmails As List(Of MyEmailDetails)
        Get
            Return _myEmails
        End Get
        Set(ByVal value As List(Of MyEmailDetails))
            _myEmails = value
            RaisePropertyChanged("MyEmails")
        End Set
    End Property

    Public Property EmailAttachments As ObservableCollection(Of EmailAttachment)
        Get
            Return _emailAttachments
        End Get
        Set(ByVal value As ObservableCollection(Of EmailAttachment))
            _emailAttachments = value
            RaisePropertyChanged("EmailAttachments")
        End Set
    End Property

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' One client per view, and WithEvents lets the Handles clauses below receive its completion
    ''' events.
    ''' </summary>
    Private WithEvents _formsManagerService As FormsManagerServiceClient = FormsManagerServiceInstance.GetNewInstance

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Loads the list straight away so the grid fills as soon as the view is built.
        Refresh()

    End Sub

    ''' <summary>
    ''' Starts the asynchronous fetch, and the busy indicator stays on until GetSentEmailsCompleted
    ''' turns it off.
    ''' </summary>
    Private Sub Refresh()
        MyBusyIndicator.IsBusy = True
        _formsManagerService.GetSentEmailsAsync(FormsManagerServiceConnector.Globals.SecurityData)
    End Sub

    Private Sub _formsManagerService_GetEmailDetailsCompleted(sender As Object, e As GetEmailDetailsCompletedEventArgs) Handles _formsManagerService.GetEmailDetailsCompleted
        ' Covers three outcomes: the call worked and Success is set; the service replied but
        ' reported failure, whose error texts are joined one per line into a toast; or a transport
        ' error, shown by its message.
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            ' An empty details string is shown as a success message rather than a blank box.
            If String.IsNullOrEmpty(e.Result.EmailDetail.Details) Then
                TextBoxDetail.Text = "Submitted Successfully"
            Else
                TextBoxDetail.Text = e.Result.EmailDetail.Details
            End If
            EmailAttachments = e.Result.EmailDetail.EmailAttachments
        ElseIf e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            ToastMessage.ShowToast("Email Submission", e.Result.Errors.Aggregate("", Function(current, term) current & term.errorText & vbCrLf))
        Else
            ToastMessage.ShowToast("Email Submission", e.Error.Message)
        End If
        MyBusyIndicator.IsBusy = False
    End Sub

    Private Sub _formsManagerService_GetSentEmailsCompleted(sender As Object, e As GetSentEmailsCompletedEventArgs) Handles _formsManagerService.GetSentEmailsCompleted
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            ' Empties the current list before the new one replaces it.
            _myEmails.Clear()
            ' Orders by EmailID, highest first, so IDs 3, 7, 5 become 7, 5, 3.
            MyEmails = e.Result.EmailList.Select(Function(item) New MyEmailDetails With {.Email = item}).ToList().OrderByDescending(Function(b) b.Email.EmailID).ToList()
        ElseIf e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            ToastMessage.ShowToast("Email Submission", e.Result.Errors.Aggregate("", Function(current, term) current & term.errorText & vbCrLf))
        Else
            ToastMessage.ShowToast("Email Submission", e.Error.Message)
        End If
        MyBusyIndicator.IsBusy = False
    End Sub

    Private Sub _formsManagerService_ReSendEmailCompleted(sender As Object, e As ReSendEmailCompletedEventArgs) Handles _formsManagerService.ReSendEmailCompleted
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            ToastMessage.ShowToast("Email Submission", "Email Submission Sent Successfully")
            ' Returns early without turning off the busy indicator, because Refresh has just
            ' turned it on again and its own completion will turn it off.
            Refresh()
            Return
        ElseIf e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            ToastMessage.ShowToast("Email Submission", e.Result.Errors.Aggregate("", Function(current, term) current & term.errorText & vbCrLf))
        Else
            ToastMessage.ShowToast("Email Submission", e.Error.Message)
        End If
        MyBusyIndicator.IsBusy = False
    End Sub

    Private Sub BtnSubmitSelected_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles BtnSubmitSelected.MouseLeftButtonUp
        ' A click with no selected row does nothing.
        If grdSubmissionList.SelectedItem IsNot Nothing Then
            Dim detail As MyEmailDetails = grdSubmissionList.SelectedItem
            ' Resends by filled-form and form-instance IDs, not by EmailID.
            _formsManagerService.ReSendEmailAsync(detail.Email.FilledFormID, detail.Email.FormInstanceID, FormsManagerServiceConnector.Globals.SecurityData)
            MyBusyIndicator.IsBusy = True
        End If
    End Sub

    Private Sub grdSubmissionList_SelectionChanged(sender As Object, e As Telerik.Windows.Controls.SelectionChangeEventArgs) Handles grdSubmissionList.SelectionChanged
        If grdSubmissionList.SelectedItem IsNot Nothing Then
            Dim detail As MyEmailDetails = grdSubmissionList.SelectedItem
            ' Each non-empty selection change sends its own details request.
            _formsManagerService.GetEmailDetailsAsync(detail.Email.EmailID, FormsManagerServiceConnector.Globals.SecurityData)
            MyBusyIndicator.IsBusy = True
        End If
    End Sub

    ''' <summary>
    ''' Reloads the whole list, while the detail text and attachments keep their current contents
    ''' until another row is selected.
    ''' </summary>
    Private Sub BtnRefresh_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles BtnRefresh.MouseLeftButtonUp
        Refresh()
    End Sub
End Class
