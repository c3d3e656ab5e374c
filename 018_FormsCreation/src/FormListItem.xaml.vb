' A WPF row that shows one filled form of an instance and lets the user edit it, view its history,
' change its status, delete it or open its notifications. It shows the form's name, its creation
' date and the latest integration results for the instance's forms. Edit and history replace
' Main's content with another view and add a breadcrumb. Edit, status change and delete send async
' requests through this row's own forms-manager client, and its Handles-bound completion handlers
' report the outcome. The constructor and the delete handler both cast Main's current content to
' MyInstances, so the row is meant to live inside that view.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Threading
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports UserManagementServiceConnector.UserManagementSvc

Public Class FormListItem
    Implements INotifyPropertyChanged

    Public FilledFormData As FilledFormData
    Dim _main As Main
    ''' <summary>
    ''' Held WithEvents so that GotFormData, StatusUpdated and Updated receive the completions of
    ''' the calls this row issues through this client.
    ''' </summary>
    Dim WithEvents _formsManagerClient As FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance()
    Dim _myInstances As MyInstances
    Dim _instance As FormManagerClass
    Dim _instanceDetails As InstanceDetails
    Dim _users As ObservableCollection(Of UserResult)
    ''' <summary>
    ''' Nothing assigned to an Integer yields 0. The constructor then overwrites the field with the
    ''' supplied status, and possibly with the combo's selected tag.
    ''' </summary>
    Dim _status As Integer = Nothing
    ''' <summary>
    ''' Only this setter raises PropertyChanged. The constructor and StatusChanged write _status
    ''' directly, so those changes notify no bindings.
    ''' </summary>
    Public Property Status As Integer
        Get
            Return _status
        End Get
        Set(ByVal value As Integer)
            _status = value
            RaisePropertyChanged("Status")
        End Set
    End Property

    Dim _integrationList As ObservableCollection(Of IntegrationClass)
    Public Sub New(main As Main, filledForm As FilledFormData, ByVal instance As FormManagerClass, ByVal instanceDetails As InstanceDetails, users As ObservableCollection(Of UserResult), status As Integer, integrationList As ObservableCollection(Of IntegrationClass))

        ' This call is required by the designer.
        InitializeComponent()
        FilledFormData = filledForm
        _main = main
        ' Captures the MyInstances view shown at construction time. It is later passed to MainView
        ' and FormHistory, and FindMyPositionInInstance reads its CurrentOrderedSet.
        _myInstances = _main.MainContentControl.Content
        _instance = instance
        _instanceDetails = instanceDetails
        _users = users
        _status = status
        Dim testDate As New Date
        ' A default Date (midnight, 1 January of year 1) is treated as no creation date, so both
        ' date elements are collapsed. Otherwise the date is shown day-first with a 24-hour time.
        If testDate.Equals(FilledFormData.CreatedOn) Then
            bdDateModified.Visibility = Windows.Visibility.Collapsed
            DateStackPanel.Visibility = Windows.Visibility.Collapsed
        Else
            tbLastModified.Text = FilledFormData.CreatedOn.ToString("dd/MM/yyyy HH:mm:ss")
            bdDateModified.Visibility = Windows.Visibility.Visible
        End If
        StatusSelect.PopulateFormStatusCombo(_status)
        ' After the combo is filled from the supplied status, any selected item's Tag replaces
        ' _status, so the field matches what the combo actually shows.
        If StatusSelect.StatusSelectionCombo.SelectedIndex > -1 Then
            Dim selectedRadComboItem As Telerik.Windows.Controls.RadComboBoxItem = StatusSelect.StatusSelectionCombo.SelectedItem
            _status = selectedRadComboItem.Tag
        End If
        DescriptionTextBox.Text = FilledFormData.FilledFormName
        ' RefreshMe is only wired from inside GotIntegratedDetails, so it never runs while
        ' _integrationList is Nothing.
        If integrationList IsNot Nothing Then
            _integrationList = integrationList
            GotIntegratedDetails(_integrationList)

        End If
        ' The notification button stays in its XAML state unless the form is flagged. Its icon is
        ' loaded from Images\add.png under the application's startup folder.
        If filledForm.Have_Notification Then
            CmdNotification.Visibility = Visibility.Visible
            ImgNotification.Source = New Windows.Media.Imaging.BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\add.png"))
        End If
    End Sub

    Private Sub GotIntegratedDetails(integrationList As ObservableCollection(Of IntegrationClass))

        ' For each form in the instance's FormDetails, it selects the integrations whose
        ' FilledFormID matches, highest IntegrationID first. Example: IDs 3, 7 and 5 give a header
        ' built from 7, then items in the order 7, 5, 3. Every matching form replaces
        ' IntegrationInfo's content, so when several forms have integrations, the last one in
        ' FormDetails order is what remains shown.
        If integrationList.Count > 0 Then
            For Each ff As FormsManagerServiceConnector.FormsManagerSvc.FormClass In _instance.FormDetails
                ' The query is deferred, so it is re-evaluated by Count, by the (0) lookups and by
                ' the For Each below.
                Dim formIntegrations = integrationList.Where(Function(b) b.FilledFormID.Equals(ff.FilledFormID)).OrderByDescending(Function(b) b.IntegrationID)
                If formIntegrations.Count > 0 Then
                    IntegrationInfo.Visibility = Windows.Visibility.Visible
                    Dim IH As IntegratedHeader = New IntegratedHeader(formIntegrations(0).IntegrationID, formIntegrations(0).Status, _instanceDetails)
                    ' Each rebuild creates a fresh header and subscribes to it. The old stack is
                    ' dropped when the content is replaced.
                    AddHandler IH.RefreshIntegrated, AddressOf RefreshMe
                    Dim stack As New StackPanel
                    stack.Children.Add(IH)
                    stack.Visibility = Windows.Visibility.Visible
                    For Each item As IntegrationClass In formIntegrations
                        If item IsNot Nothing Then
                            Dim st As String = GetIntegrationStatusText(item.Status)
                            ' Sent and received times use the current culture's short date and
                            ' short time patterns, joined by a space.
                            Dim sd As String = item.DateSent.ToShortDateString & " " & item.DateSent.ToShortTimeString
                            Dim dr As String = item.DateReceived.ToShortDateString & " " & item.DateReceived.ToShortTimeString
                            Dim rf As String = item.Reference
                            Dim stackItem As New IntegratedItem(st, sd, dr, rf)
                            stack.Children.Add(stackItem)
                        End If

                    Next
                    IntegrationInfo.ContentControl.Content = stack
                End If
            Next


        End If
    End Sub

    Private Sub RefreshMe()
        GotIntegratedDetails(_integrationList)
    End Sub

    ''' <summary>
    ''' Maps the three IntegrationStatus values to labels. Any other value returns an empty string,
    ''' so the item shows a blank status.
    ''' </summary>
    Private Function GetIntegrationStatusText(status As Integer) As String
        Select Case status
            Case Global.Utilities.Common.Enums.IntegrationStatus.Queued
                Return "Queued"
            Case Global.Utilities.Common.Enums.IntegrationStatus.Failed
                Return "Failed"
            Case Global.Utilities.Common.Enums.IntegrationStatus.Success
                Return "Success"
        End Select
        Return ""
    End Function
    ''' <summary>
    ''' Shared by the Edit and History buttons: a lighter blue on hover, restored on leave. The
    ''' sender is cast to Border, so both buttons must be Border elements.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles EditButton.MouseEnter, HistoryButton.MouseEnter

        Dim Border As Border = sender
        Border.Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles EditButton.MouseLeave, HistoryButton.MouseLeave

        Dim Border As Border = sender
        Border.Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))

    End Sub
    ''' <summary>
    ''' Requests the stored data for just this filled form (its FilledFormID and structure ID)
    ''' within the current instance. The busy indicator stays on until GotFormData clears it.
    ''' </summary>
    Private Sub EditButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles EditButton.MouseLeftButtonUp
        _main.BusyIndicator.IsBusy = True
        Dim formData As New FormManagerClass With {
            .ACTIVE = True,
            .CreatedOn = Now,
            .CompanyId = CompanyId,
            .UserID = UserId,
            .FormDetails = New ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FormClass)
        }

        formData.FormDetails.Add(New FormsManagerServiceConnector.FormsManagerSvc.FormClass() With {
                                    .ACTIVE = True,
                                    .FilledFormID = FilledFormData.FilledFormID,
                                    .FormID = FilledFormData.FormStrucId
                                    })
        formData.InstanceDetails = New FormsManagerServiceConnector.FormsManagerSvc.Instance
        formData.InstanceDetails.InstanceID = _instanceDetails.Instance.InstanceID
        formData.Security = FormsManagerServiceConnector.Globals.SecurityData

        _formsManagerClient.ViewFormsDataAsync(formData)
    End Sub

    ''' <summary>
    ''' Clears the busy indicator at the end of every path. On success it opens MainView positioned
    ''' on this form. A missing structure, missing result or service error each show their own
    ''' message instead.
    ''' </summary>
    Private Sub GotFormData(sender As Object, e As ViewFormsDataCompletedEventArgs) Handles _formsManagerClient.ViewFormsDataCompleted
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            If e.Result.FormStructure.FormStructure Is Nothing Then
                MessageBox.Show("The specified form structure could not be found.", "Edit Form", MessageBoxButton.OK)
            Else
                ' Uses the first entry of both the structure list and the form data list to work
                ' out which occurrence of that structure this form is.
                Dim pos As Integer = FindMyPositionInInstance(e.Result.FormStructure.FormStructure.First.FormStrucId, e.Result.FilledForm.FormData.First.FilledFormID)
                Dim form As New MainView(_main, _myInstances, e.Result, _instance, _instanceDetails, pos)
                _main.MainContentControl.Content = form
                ' The breadcrumb points at the new MainView, so returning through it restores that
                ' view.
                AddBreadCrumb(FilledFormData.FilledFormName, form, _main.BreadCrumbStackPanel, False)
                form.SetSummaries()

            End If
        Else
            If e.Error Is Nothing Then
                MessageBox.Show("The form data is currently unavailable", "Edit Form", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly" + vbCrLf + e.Error.ToString, "Edit Form", MessageBoxButton.OK)
            End If

        End If
        _main.BusyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' Counts the forms with the same structure ID, in CurrentOrderedSet order, up to and including
    ''' the one with the given FilledFormID. Example: the set [A(s1), B(s2), C(s1), D(s1)] with
    ''' target C counts A and C, giving 2. If the target is absent, the result is the total number
    ''' of forms with that structure.
    ''' </summary>
    Private Function FindMyPositionInInstance(myStructId As Integer, myFormId As Integer) As Integer
        Dim allFormsInStructure As Integer = 0
        For Each ff As FilledFormData In _myInstances.CurrentOrderedSet
            If ff.FormStrucId.Equals(myStructId) Then
                allFormsInStructure = allFormsInStructure + 1
                If ff.FilledFormID.Equals(myFormId) Then
                    Exit For
                End If
            End If
        Next
        Return allFormsInStructure
    End Function


    ''' <summary>
    ''' Shows FormHistory for this form in Main's content, with a breadcrumb labelled "History:"
    ''' plus the form name.
    ''' </summary>
    Private Sub HistoryButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles HistoryButton.MouseLeftButtonUp
        Dim form As New FormHistory(FilledFormData, _instance, _instanceDetails.Instance.InstanceID, _main, _myInstances, _users)
        _main.MainContentControl.Content = form
        AddBreadCrumb("History:" & FilledFormData.FilledFormName, form, _main.BreadCrumbStackPanel, False)
    End Sub
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Stores the chosen status and sends a request carrying only this FilledFormID, the company
    ''' and the new status. StatusUpdated reports the outcome as a toast.
    ''' </summary>
    Private Sub StatusChanged(item As Telerik.Windows.Controls.RadComboBoxItem) Handles StatusSelect.SelectionChanged
        _status = item.Tag
        Dim forms As New ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FormClass)
        Dim form As New FormsManagerServiceConnector.FormsManagerSvc.FormClass With {.FilledFormID = FilledFormData.FilledFormID}
        forms.Add(form)
        Dim form_instance As New FormManagerClass With {.Security = FormsManagerServiceConnector.Globals.SecurityData, .CompanyId = CompanyId, .FormDetails = forms, .Status = _status}
        _formsManagerClient.FilledFormsUpdateByStatusIDAsync(form_instance)
    End Sub

    Private Sub StatusUpdated(sender As Object, e As FilledFormsUpdateByStatusIDCompletedEventArgs) Handles _formsManagerClient.FilledFormsUpdateByStatusIDCompleted
        ' Counts as success only when there is no error, a result exists and its Success flag is
        ' set.
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            Themes.ToastMessage.ShowToast("Status Update", "Status updated successfully")
        Else
            Themes.ToastMessage.ShowErrorToast("Status Update", "There was an error updating the status")
        End If

    End Sub
    Private Sub Delete_MouseEnter(sender As Object, e As MouseEventArgs) Handles RemoveMeButton.MouseEnter

        Dim Border As Border = sender
        Border.Background = New SolidColorBrush(Color.FromRgb(184, 83, 83))

    End Sub

    Private Sub Delete_MouseLeave(sender As Object, e As MouseEventArgs) Handles RemoveMeButton.MouseLeave
        Dim Border As Border = sender
        Border.Background = New SolidColorBrush(Color.FromRgb(128, 0, 0))
    End Sub

    ''' <summary>
    ''' Asks for confirmation first. The request marks both the envelope and the single form entry
    ''' ACTIVE = False, and carries the credentials both as UserName/Password and inside Security.
    ''' </summary>
    Private Sub RemoveMeButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles RemoveMeButton.MouseLeftButtonUp
        Dim Result = MessageBox.Show("Are you sure you want to delete the filled form?", "Delete Form", MessageBoxButton.OKCancel, MessageBoxImage.Warning)
        If Result = MessageBoxResult.OK Then
            _main.BusyIndicator.IsBusy = True
            Dim formData As New FormManagerClass With {
                        .ACTIVE = False,
                        .CreatedOn = Now,
                        .CompanyId = CompanyId,
                        .UserID = UserId,
                        .UserName = FormsManagerServiceConnector.Globals.SecurityData.UserName,
                        .Password = FormsManagerServiceConnector.Globals.SecurityData.Password,
                        .FormDetails = New ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FormClass)
            }

            formData.FormDetails.Add(New FormsManagerServiceConnector.FormsManagerSvc.FormClass() With {
                                    .ACTIVE = False,
                                    .FilledFormID = FilledFormData.FilledFormID,
                                    .FormID = FilledFormData.FormStrucId
                                    })
            formData.InstanceDetails = New FormsManagerServiceConnector.FormsManagerSvc.Instance
            formData.InstanceDetails.InstanceID = _instanceDetails.Instance.InstanceID
            formData.Security = FormsManagerServiceConnector.Globals.SecurityData
            _formsManagerClient.FilledFormsFunctionsAsync(formData)
        End If

    End Sub

    Private Sub Updated(sender As Object, e As FilledFormsFunctionsCompletedEventArgs) Handles _formsManagerClient.FilledFormsFunctionsCompleted
        ' A failure is reported, but the list below is reloaded in every case.
        If e.Error IsNot Nothing OrElse e.Result Is Nothing OrElse Not e.Result.Success Then
            Themes.ToastMessage.ShowErrorToast("Delete Form", "There was an error deleting the filled form")
        End If
        ' Casts Main's current content to MyInstances again, so Main must still be showing that
        ' view when the delete completes.
        DirectCast(_main.MainContentControl.Content, MyInstances).FormsStackPanel.Children.Clear()
        ' The reload goes through the MyInstances view's own service client, so its completion is
        ' not seen by this row's handlers.
        Dim myInstanceService As FormsManagerServiceClient = (DirectCast(_main.MainContentControl.Content, MyInstances)).formsManagerService
        Dim InstanceDetails As New FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass() With {
            .ACTIVE = True,
            .CompanyId = CompanyId,
            .UserID = 0,
             .InstanceDetails = New FormsManagerServiceConnector.FormsManagerSvc.Instance() With {.InstanceID = DirectCast(_main.MainContentControl.Content, MyInstances).CurrentInstance.InstanceDetails.InstanceID},
            .Security = FormsManagerServiceConnector.Globals.SecurityData}
        myInstanceService.ListFilledFormsByInstanceIDAsync(InstanceDetails)
        ' Cleared as soon as the reload is requested, before the list has been refilled.
        _main.BusyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' This opens the form's notifications (CreateNotification) in a modal tool window. It blocks
    ''' until closed.
    ''' </summary>
    Private Sub CmdNotification_OnClick(sender As Object, e As RoutedEventArgs)
        Dim window As New Window
        window.Width = 1000
        window.Height = 650
        window.WindowStyle = WindowStyle.ToolWindow
        window.WindowStartupLocation = WindowStartupLocation.CenterScreen
        ' The notification editor gets the company ID, the user list, this filled form and the
        ' instance details. The window is 1000 by 650, centred on the screen.
        window.Content = New CreateNotification(Globals.CompanyId, _users, FilledFormData, _instanceDetails)
        window.ShowDialog()
    End Sub
End Class
