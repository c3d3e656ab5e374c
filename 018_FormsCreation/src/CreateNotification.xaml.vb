' Builds a notification from a server-side template and assigns it either to users the operator
' picks or to a filled form or metadata item inside a form instance, then closes the hosting
' window on success. The constructor wraps the supplied users and requests the template list. That
' completion fills the template combo and requests the company's departments. Choosing a template
' switches the layout between a blank area, a user-targeting panel and an instance/forms panel.
' For form-based templates, an instance search leads to instance selection and then a forms or
' metadata list. Save builds one assignment request from whichever panel is active. When a filled
' form and its instance details are passed in, each list is narrowed to that form and its instance
' and selected automatically, and BusyIndicator is raised before each service call and lowered in
' its completion handler.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports FormsManagerServiceConnector
Imports NotificationsServiceConnector
Imports Telerik.Windows.Controls
Imports UserManagementServiceConnector

Public Class CreateNotification
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below bind to the completion events of these
    ''' service clients.
    ''' </summary>
    Private WithEvents newNotificationService As NotificationService.NotificationServiceClient = NotificationServiceInstance.GetNewInstance()
    Private WithEvents newUserService As UserManagementSvc.UserClient = UserManagementServiceInstance.GetNewInstance()
    Public WithEvents formsManagerService As FormsManagerSvc.FormsManagerServiceClient = FormsManagerServiceInstance.GetNewInstance()
    ''' <summary>
    ''' Flag read by the template completion handler: it starts False so the first completion is
    ''' treated as the template load, and is set True afterwards so any later completion of that
    ''' event goes to the saved-toast branch.
    ''' </summary>
    Private _saving As Object = False
    Private _companyId As Object = 0
    Public Property AllUsers As List(Of FormationUser)
    ''' <summary>
    ''' Users chosen as recipients; duplicates are prevented by reference, because FormationUser
    ''' does not override Equals.
    ''' </summary>
    Public Property SelectedUsers As New List(Of FormationUser)
    Public Property UserGroups As ObjectModel.ObservableCollection(Of UserManagementSvc.CompanyDepartmentResult)
    ''' <summary>
    ''' When set, together with _instanceDetails, the dialog works on one existing filled form: the
    ''' template, instance and form lists are each cut down to the entries matching it.
    ''' </summary>
    Private _filledForm As FormsManagerSvc.FilledFormData
    Private _instanceDetails As InstanceDetails

    Public Sub New(ByVal companyId As Integer, ByVal users As ObjectModel.ObservableCollection(Of UserManagementSvc.UserResult),
                   Optional filledForm As FormsManagerSvc.FilledFormData = Nothing, Optional instanceDetails As InstanceDetails = Nothing)

        ' This call is required by the designer.
        InitializeComponent()
        _companyId = companyId
        _filledForm = filledForm
        _instanceDetails = instanceDetails
        ' Stays busy until the template request started by GetTemplates completes.
        BusyIndicator.IsBusy = True
        AllUsers = New List(Of FormationUser)
        ' Add any initialization after the InitializeComponent() call.
        GetTemplates()
        LstSelected.DisplayMemberPath = "UserName"
        ' Every supplied user is wrapped so the lists can bind to the combined first and last name
        ' through UserName.
        For Each user In users
            AllUsers.Add(New FormationUser With {.UserResult = user})
        Next
        LstUsers.ItemsSource = AllUsers
        LstUsers.DisplayMemberPath = "UserName"
    End Sub

    Private Sub GetTemplates()
        ' Asynchronous; the result arrives in GetNotificaitonTemplatesComplete, which also chains
        ' the department request.
        newNotificationService.NotificationTemplatesMethodsAsync(New NotificationService.NotificationTemplateRequest() With {
                      .ActionType = NotificationService.TemplateTypeMethod.ListNotificationTemplates, .CompanyID = _companyId,
                      .Details = New ObjectModel.ObservableCollection(Of NotificationService.ListNotificationTemplateRequest)}, NotificationsServiceConnector.Globals.SecurityData)
    End Sub

    Private Sub GetNotificaitonTemplatesComplete(sender As Object, e As NotificationService.NotificationTemplatesMethodsCompletedEventArgs) Handles newNotificationService.NotificationTemplatesMethodsCompleted
        BusyIndicator.IsBusy = False
        If Not _saving Then
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
                ' Templates are sorted by title before the placeholder goes in, so titles "Zeta"
                ' and "Alpha" display as "Please Select...", "Alpha", "Zeta".
                Dim ordered = (From t In e.Result.NotificationDetails Order By t.NotificationTitle Select t).ToList
                ' The placeholder's ID of 0 is what the selection handler treats as no template,
                ' and save rejects index 0, so it must stay first.
                ordered.Insert(0, New NotificationService.ListNotificationTemplateRequest With {.NotificationTitle = "Please Select...", .NotificationTempaletID = 0})
                If _filledForm IsNot Nothing Then
                    ' Each template ID on the filled form is looked up in the sorted list and that
                    ' entry is collected into a separate list. IDs with no match are skipped.
                    Dim matchedTemplates = New List(Of NotificationService.ListNotificationTemplateRequest)
                    ' Template IDs on the filled form that no loaded template matches are skipped.
                    For Each tempId In _filledForm.NotificationTemplates
                        Dim add = (From t In ordered Where t.NotificationTempaletID.Equals(tempId) Select t).FirstOrDefault
                        If add IsNot Nothing Then
                            matchedTemplates.Add(add)
                        End If
                    Next
                    matchedTemplates.Insert(0, New NotificationService.ListNotificationTemplateRequest With {.NotificationTitle = "Please Select...", .NotificationTempaletID = 0})
                    ComboTemplates.ItemsSource = matchedTemplates
                    ComboTemplates.DisplayMemberPath = "NotificationTitle"
                    ' Index 1 is the first matched template, skipping the placeholder, so the
                    ' form's template is preselected and the selection handler lays out the form
                    ' panel.
                    ComboTemplates.SelectedIndex = 1
                Else
                    ComboTemplates.ItemsSource = ordered
                    ComboTemplates.DisplayMemberPath = "NotificationTitle"
                    ComboTemplates.SelectedIndex = 0
                End If
                ComboTemplates.IsEnabled = True
                ' The busy indicator is raised again because departments are requested next and
                ' GetDepartments lowers it.
                BusyIndicator.IsBusy = True
                newUserService.CompanyDepartmentsListGetbyCompanyIdAsync(Globals.UserCredentials)
            End If
            ' Set even when the load failed, so every later completion of this event is handled as
            ' a save result.
            _saving = True
        Else
            If e.Result.Success Then
                Themes.ToastMessage.ShowToast("New Notification", "Saved Successfully")
            End If
        End If
    End Sub

    Private Sub GetUsers(sender As Object, e As UserManagementSvc.ListUsersCompletedEventArgs) Handles newUserService.ListUsersCompleted

        BusyIndicator.IsBusy = False
        Try
            ' Newly returned users are appended to AllUsers, and the list is rebound and
            ' departments requested only when at least one user comes back.
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Count > 0 Then
                For Each user As UserManagementSvc.UserResult In e.Result
                    AllUsers.Add(New FormationUser With {.UserResult = user})
                Next
                LstUsers.ItemsSource = AllUsers
                LstUsers.DisplayMemberPath = "UserName"
                BusyIndicator.IsBusy = True
                newUserService.CompanyDepartmentsListGetbyCompanyIdAsync(Globals.UserCredentials)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Users", MessageBoxButton.OK, MessageBoxImage.Information)
        End Try
    End Sub

    Private Sub GetDepartments(sender As Object, e As UserManagementSvc.CompanyDepartmentsListGetbyCompanyIdCompletedEventArgs) Handles newUserService.CompanyDepartmentsListGetbyCompanyIdCompleted
        BusyIndicator.IsBusy = False
        Try
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                ' Kept so SearchGroups can filter it and CmdSelectGroup can read the selected
                ' departments.
                UserGroups = e.Result
                LstGroups.ItemsSource = UserGroups
                LstGroups.DisplayMemberPath = "DepartmentName"
            Else
                BusyIndicator.IsBusy = False
            End If
        Catch ex As Exception
            BusyIndicator.IsBusy = False
            MessageBox.Show(ex.Message, "Users", MessageBoxButton.OK, MessageBoxImage.Information)
        End Try
    End Sub

    Private Sub ComboTemplates_OnSelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        If ComboTemplates.SelectedIndex < 0 Then
            Exit Sub
        End If
        Dim template = DirectCast(ComboTemplates.SelectedItem, NotificationService.ListNotificationTemplateRequest)
        TxtTitle.Text = template.NotificationTitle
        TxtText.Text = template.NotificationText
        ' The placeholder shows only the spare row and clears the title that was just copied from
        ' it.
        If template.NotificationTempaletID = 0 Then
            RowSpare.Height = New GridLength(1, GridUnitType.Star)
            RowForms.Height = New GridLength(0)
            RowTarget.Height = New GridLength(0)
            TxtType.Content = ""
            TxtTitle.Text = ""
        ElseIf template.NotificationType < NotificationService.TemplateTypeNotificationTemplates.Form Then
            RowSpare.Height = New GridLength(0)
            RowForms.Height = New GridLength(0)
            RowTarget.Height = New GridLength(1, GridUnitType.Star)
            TxtType.Content = ""
            If template.NotificationType = NotificationService.TemplateTypeNotificationTemplates.Acknowledge Then
                TxtType.Content = "Type: Acknowledge"
            ElseIf template.NotificationType = NotificationService.TemplateTypeNotificationTemplates.Information Then
                TxtType.Content = "Type: Information"
            ElseIf template.NotificationType = NotificationService.TemplateTypeNotificationTemplates.Responses Then
                TxtType.Content = "Type: Response"
            End If
        Else
            ' Only the label changes between form and metadata templates; both use the same
            ' instance and list rows.
            If template.NotificationType = NotificationService.TemplateTypeNotificationTemplates.Form Then
                TxtFormOrMeta.Text = "Forms Within Instance"
            Else
                TxtFormOrMeta.Text = "Assigned Meta Data"
            End If
            RowForms.Height = New GridLength(1, GridUnitType.Star)
            RowTarget.Height = New GridLength(0)
            RowSpare.Height = New GridLength(0)
            TxtType.Content = "Type: Form"
            ' In edit mode the instance name is filled in and the search is run at once, even
            ' though the button may still be disabled; this needs _instanceDetails to be set
            ' whenever _filledForm is.
            If _filledForm IsNot Nothing Then
                TxtInstanceSearch.Text = _instanceDetails.Instance.Name
                CmdInstanceSearch_OnClick(sender, e)
            End If
        End If

    End Sub

    Private Sub CmdClearSelected_OnClick(sender As Object, e As RoutedEventArgs)
        TxtSelectedSearch.Text = ""
    End Sub

    Private Sub TxtSelectedSearch_TextChanged(sender As Object, e As TextChangedEventArgs) Handles TxtSelectedSearch.TextChanged
        SearchSelectedUsers()
    End Sub

    Private Sub SearchSelectedUsers()
        If TxtSelectedSearch.Text = "" Then
            ' ItemsSource is cleared first because SelectedUsers is a plain List with no change
            ' notifications; reassigning the same reference would not refresh the shown items
            ' after users are added or removed.
            LstSelected.ItemsSource = Nothing
            LstSelected.ItemsSource = SelectedUsers
        Else
            ' Case-insensitive substring match on "First Last", so typing "ann" matches "Joanne
            ' Smith".
            Dim matched = (From user In SelectedUsers Where user.UserName.ToLower.Contains(TxtSelectedSearch.Text.ToLower) Select user).ToList
            LstSelected.ItemsSource = matched
        End If
    End Sub

    Private Sub CmdClearUsers_OnClick(sender As Object, e As RoutedEventArgs)
        TxtUsersSearch.Text = ""
    End Sub

    Private Sub TxtUsersSearch_TextChanged(sender As Object, e As TextChangedEventArgs) Handles TxtUsersSearch.TextChanged
        SearchUsers()
    End Sub

    Private Sub SearchUsers()
        If TxtUsersSearch.Text = "" Then
            LstUsers.ItemsSource = AllUsers
        Else
            Dim matched = (From user In AllUsers Where user.UserName.ToLower.Contains(TxtUsersSearch.Text.ToLower) Select user).ToList
            LstUsers.ItemsSource = matched
        End If
    End Sub

    Private Sub CmdClearGroups_OnClick(sender As Object, e As RoutedEventArgs)
        TxtGroupSearch.Text = ""
    End Sub

    Private Sub TxtGroupSearch_TextChanged(sender As Object, e As TextChangedEventArgs) Handles TxtGroupSearch.TextChanged
        SearchGroups()
    End Sub

    Private Sub SearchGroups()
        ' Before departments have loaded UserGroups is Nothing, so filtering is skipped and the
        ' list is just bound to it.
        If TxtGroupSearch.Text = "" OrElse UserGroups Is Nothing Then
            LstGroups.ItemsSource = UserGroups
        Else
            Dim matched = (From grp In UserGroups Where grp.DepartmentName.ToLower.Contains(TxtGroupSearch.Text.ToLower) Select grp).ToList
            LstGroups.ItemsSource = matched
        End If
    End Sub

    Private Sub CmdSelectUsers_OnClick(sender As Object, e As RoutedEventArgs)
        ' Every highlighted user is copied across; users already selected are left as they are.
        For Each user As FormationUser In LstUsers.SelectedItems
            If Not SelectedUsers.Contains(user) Then
                SelectedUsers.Add(user)
            End If
        Next
        SearchSelectedUsers()
    End Sub

    Private Sub CmdSelectGroup_OnClick(sender As Object, e As RoutedEventArgs)
        ' For each highlighted department, every known user whose Departments contains that
        ' DepartmentID is added; a user in departments 3 and 7 with both highlighted is added
        ' once.
        For Each Dgroup As UserManagementSvc.CompanyDepartmentResult In LstGroups.SelectedItems
            For Each user As FormationUser In AllUsers
                Dim groups = (From grp In user.UserResult.Departments Where grp.DepartmentID = Dgroup.DepartmentID Select grp).ToList
                If groups.Count > 0 Then
                    If Not SelectedUsers.Contains(user) Then
                        SelectedUsers.Add(user)
                    End If
                End If
            Next
        Next
        SearchSelectedUsers()
    End Sub

    Private Sub CmdClearSelectedUsers_OnClick(sender As Object, e As RoutedEventArgs)
        ' SelectedUsers is a plain List, so removing from it does not change the list box's
        ' SelectedItems during this loop; the refresh afterwards shows the result.
        For Each user As FormationUser In LstSelected.SelectedItems
            SelectedUsers.Remove(user)
        Next
        SearchSelectedUsers()
    End Sub

    Private Sub CmdInstanceSearch_OnClick(sender As Object, e As RoutedEventArgs)
        ' An empty search is ignored; the button itself is only enabled after three characters.
        If TxtInstanceSearch.Text = "" Then
            Exit Sub
        End If
        BusyIndicator.IsBusy = True

        Dim Instance As New FormsManagerSvc.InstanceDetails
        Instance.Name = TxtInstanceSearch.Text
        Instance.CompanyId = Globals.CompanyId
        ' Results arrive in GotInstances.
        formsManagerService.ListInstanceByInstantNameAsync(Instance, _
                 New FormsManagerSvc.FormManagerClass() With {.CompanyId = Globals.CompanyId, .Security = FormsManagerServiceConnector.Globals.SecurityData})
    End Sub

    Private Sub GotInstances(sender As Object, e As FormsManagerSvc.ListInstanceByInstantNameCompletedEventArgs) Handles formsManagerService.ListInstanceByInstantNameCompleted
        BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Count > 0 Then
            Try
                Dim instanceList = New ObjectModel.ObservableCollection(Of FormsManagerSvc.InstanceDetails)
                ' Instances are sorted by name, and entries whose own Success flag is False are
                ' dropped.
                Dim ordered = (From inst In e.Result Order By inst.Instnace.Name Select inst).ToList
                For Each instance As FormsManagerSvc.InstanceDetailsResult In ordered
                    If instance.Success Then
                        instanceList.Add(instance.Instnace)
                    End If
                Next
                ' In edit mode only the instance matching the passed instance ID is kept and
                ' selected, which raises LstInstances_OnSelectionChanged and loads its forms.
                If _filledForm IsNot Nothing Then
                    Dim matchedList = New ObjectModel.ObservableCollection(Of FormsManagerSvc.InstanceDetails)
                    Dim matched = (From inst In instanceList Where inst.InstanceID.Equals(_instanceDetails.Instance.InstanceID) Select inst).FirstOrDefault
                    If matched IsNot Nothing Then
                        matchedList.Add(matched)
                    End If

                    LstInstances.ItemsSource = matchedList
                    LstInstances.DisplayMemberPath = "Name"
                    LstInstances.SelectedIndex = 0
                Else
                    LstInstances.ItemsSource = instanceList
                    LstInstances.DisplayMemberPath = "Name"
                    ' The forms list is cleared because any forms shown belong to a previously
                    ' selected instance.
                    LstForms.ItemsSource = Nothing
                End If

            Catch ex As Exception
                MessageBox.Show("There was an error in getting the Instances" & vbCrLf & ex.Message, "Filled Forms", MessageBoxButton.OK)
            End Try
        ElseIf e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Count = 0 Then
            LstInstances.ItemsSource = Nothing
            LstForms.ItemsSource = Nothing
        ElseIf e.Error IsNot Nothing Then
            MessageBox.Show("There was an error in getting the Instances" & vbCrLf & e.Error.Message, "Filled Forms", MessageBoxButton.OK)
        End If
    End Sub

    Private Sub LstInstances_OnSelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        If LstInstances.SelectedItem Is Nothing Then
            Exit Sub
        End If
        Dim instance As FormsManagerSvc.InstanceDetails = DirectCast(LstInstances.SelectedItem, FormsManagerSvc.InstanceDetails)
        Dim template = DirectCast(ComboTemplates.SelectedItem, NotificationService.ListNotificationTemplateRequest)
        BusyIndicator.IsBusy = True
        ' Form templates list the instance's filled forms; metadata templates request its metadata
        ' using the current user's ID and the instance status. Other types request nothing.
        If template.NotificationType = NotificationService.TemplateTypeNotificationTemplates.Form Then
            formsManagerService.ListFilledFormsByInstanceIDAsync(New FormsManagerSvc.FormManagerClass() With {.ACTIVE = True, .CompanyId = Globals.CompanyId,
                      .UserID = 0, .InstanceDetails = New FormsManagerSvc.Instance With {.InstanceID = instance.InstanceID}, .Security = FormsManagerServiceConnector.Globals.SecurityData})
        ElseIf template.NotificationType = NotificationService.TemplateTypeNotificationTemplates.MetaData Then
            formsManagerService.ViewMetadataAsync(New FormsManagerSvc.FormManagerClass() With {.ACTIVE = True, .CompanyId = Globals.CompanyId,
                      .UserID = Globals.UserCredentials.UserID, .InstanceDetails = New FormsManagerSvc.Instance With {.InstanceID = instance.InstanceID, .Status = instance.Status}, .Security = FormsManagerServiceConnector.Globals.SecurityData})
        End If

    End Sub

    Private Sub GotMetedata(sender As Object, e As FormsManagerSvc.ViewMetadataCompletedEventArgs) Handles formsManagerService.ViewMetadataCompleted
        BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then

            ' Metadata rows are shown by Description and the first is preselected, so save has a
            ' row to use at once.
            LstForms.ItemsSource = e.Result.FilledForms.Item
            LstForms.DisplayMemberPath = "Description"
            LstForms.SelectedIndex = 0
        ElseIf e.Error Is Nothing AndAlso e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            Dim errors = e.Result.Errors
            ' All server error texts are joined, each followed by a line break: errors "A" and "B"
            ' give "A", newline, "B", newline.
            Dim result = errors.Aggregate("", Function(current, term) current & (term.errorText & vbCrLf))
            LstForms.ItemsSource = Nothing
            MessageBox.Show(result, "Meta Data", MessageBoxButton.OK)
        End If
    End Sub

    Private Sub GotFormList(sender As Object, e As FormsManagerSvc.ListFilledFormsByInstanceIDCompletedEventArgs) Handles formsManagerService.ListFilledFormsByInstanceIDCompleted
        BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success AndAlso e.Result.FormData IsNot Nothing Then
            Dim template As NotificationService.ListNotificationTemplateRequest = DirectCast(ComboTemplates.SelectedItem, NotificationService.ListNotificationTemplateRequest)
            ' Only filled forms built from the selected template's form structure are kept, in
            ' ascending FilledFormID order: IDs 12, 5, 9 show as 5, 9, 12.
            Dim ordered = (From frms In e.Result.FormData Where frms.FormStrucId = template.FormStructID Order By frms.FilledFormID).ToList
            If _filledForm IsNot Nothing Then
                Dim matchedList = New ObjectModel.ObservableCollection(Of FormsManagerSvc.FilledFormData)
                ' In edit mode the list shows only the form being edited, preselected; if it is
                ' not among the filtered forms the list is empty.
                Dim matched = (From frms In ordered Where frms.FilledFormID.Equals(_filledForm.FilledFormID) Select frms).FirstOrDefault
                If matched IsNot Nothing Then
                    matchedList.Add(matched)
                End If
                LstForms.ItemsSource = matchedList
                LstForms.DisplayMemberPath = "FormName"
                LstForms.SelectedIndex = 0
            Else
                LstForms.ItemsSource = ordered
                LstForms.DisplayMemberPath = "FormName"
            End If

        ElseIf e.Error Is Nothing AndAlso e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            Dim errors = e.Result.Errors
            Dim result = errors.Aggregate("", Function(current, term) current & (term.errorText & vbCrLf))
            MessageBox.Show(result, "Filled Forms", MessageBoxButton.OK)
        End If
    End Sub


    Private Sub BtnSave_MouseLeftButtonUp(sender As Object, e As Windows.Input.MouseButtonEventArgs) Handles BtnSave.MouseLeftButtonUp
        ' Rejects both no selection (-1) and the placeholder at index 0.
        If ComboTemplates.SelectedIndex < 1 Then
            Exit Sub
        End If
        Dim template = DirectCast(ComboTemplates.SelectedItem, NotificationService.ListNotificationTemplateRequest)
        ' Title and text come from the edit boxes, so the operator's changes to the template's
        ' wording are what gets saved.
        Dim assignRequest = New NotificationService.AssignNotificationsRequest With {.NotificationTitle = TxtTitle.Text, .NotificationText = TxtText.Text,
                                                                                     .NotificationTempaletID = template.NotificationTempaletID,
                                                                                     .Active = True, .CompanyID = Globals.CompanyId, .NotificationType = template.NotificationType,
                                                                                     .Users = New ObjectModel.ObservableCollection(Of Integer)}
        ' User-targeted template types send the IDs of all selected recipients and need at least
        ' one.
        If template.NotificationType < NotificationService.TemplateTypeNotificationTemplates.Form Then
            If SelectedUsers.Count.Equals(0) Then
                MessageBox.Show("There are not users selected.")
                Exit Sub
            End If
            For Each user As FormationUser In SelectedUsers
                assignRequest.Users.Add(user.UserResult.UserID)
            Next

        Else
            ' Compares the raw type value 3; the MetaData case is handled by the next branch.
            If template.NotificationType.Equals(3) Then
                If LstInstances.SelectedItem Is Nothing OrElse LstForms.SelectedItem Is Nothing Then
                    MessageBox.Show("Please select the form for which the notification is assigned against.")
                    Exit Sub
                End If
                assignRequest.InstantID = DirectCast(LstInstances.SelectedItem, FormsManagerSvc.InstanceDetails).InstanceID
                assignRequest.FilledFormID = DirectCast(LstForms.SelectedItem, FormsManagerSvc.FilledFormData).FilledFormID
                ' For this branch the only recipient is the user on the chosen filled form.
                assignRequest.Users.Add(DirectCast(LstForms.SelectedItem, FormsManagerSvc.FilledFormData).UserID)

            ElseIf template.NotificationType = NotificationService.TemplateTypeNotificationTemplates.MetaData Then
                If LstInstances.SelectedItem Is Nothing OrElse LstForms.SelectedItem Is Nothing Then
                    MessageBox.Show("Please select the meta data item for which the notification is assigned against.")
                    Exit Sub
                End If
                assignRequest.InstantID = DirectCast(LstInstances.SelectedItem, FormsManagerSvc.InstanceDetails).InstanceID
                ' For metadata the selected row's position in LstForms is sent as FilledFormID,
                ' and the recipient is the user on the selected instance.
                assignRequest.FilledFormID = LstForms.SelectedIndex
                assignRequest.Users.Add(DirectCast(LstInstances.SelectedItem, FormsManagerSvc.InstanceDetails).UserID)

            End If

        End If
        newNotificationService.AssignNotificationsAsync(assignRequest, NotificationsServiceConnector.Globals.SecurityData)
        ' Removing before adding keeps exactly one subscription however many times Save is
        ' clicked, so each completion shows the toast and sets the dialog result once.
        RemoveHandler newNotificationService.AssignNotificationsCompleted, AddressOf AddedNotification
        AddHandler newNotificationService.AssignNotificationsCompleted, AddressOf AddedNotification
    End Sub

    Private Sub AddedNotification(sender As Object, e As NotificationService.AssignNotificationsCompletedEventArgs)
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            Themes.ToastMessage.ShowToast("New Notification", "Notification created successfully")
            ' The control must be hosted directly in a Window; setting DialogResult closes that
            ' window.
            DirectCast(Parent, Window).DialogResult = True
        End If
    End Sub

    Private Sub CmdCancel_MouseLeftButtonUp(sender As Object, e As Windows.Input.MouseButtonEventArgs) Handles CmdCancel.MouseLeftButtonUp
        ' Cancel also sets DialogResult to True, so the caller gets the same dialog result for
        ' cancel as for a successful save.
        DirectCast(Parent, Window).DialogResult = True
    End Sub

#Region "Buttons"

    ''' <summary>
    ''' The hover handlers assume the sender is a Border, lightening it on enter and restoring the
    ''' base colour on leave.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As Windows.Input.MouseEventArgs) Handles BtnSave.MouseEnter
        DirectCast(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As Windows.Input.MouseEventArgs) Handles BtnSave.MouseLeave
        DirectCast(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    Private Sub Cancel_MouseEnter(sender As Object, e As Windows.Input.MouseEventArgs) Handles CmdCancel.MouseEnter
        DirectCast(sender, Border).Background = New SolidColorBrush(Color.FromRgb(184, 83, 83))
    End Sub

    Private Sub Cancel_MouseLeave(sender As Object, e As Windows.Input.MouseEventArgs) Handles CmdCancel.MouseLeave
        DirectCast(sender, Border).Background = New SolidColorBrush(Color.FromRgb(128, 0, 0))
    End Sub

#End Region

    Private Sub LstGroups_OnMouseDoubleClick(sender As Object, e As Windows.Input.MouseButtonEventArgs)
        ' Double-clicking a department adds its members through the same logic as the select-group
        ' button.
        CmdSelectGroup_OnClick(sender, e)
    End Sub

    Private Sub LstUsers_OnMouseDoubleClick(sender As Object, e As Windows.Input.MouseButtonEventArgs)
        CmdSelectUsers_OnClick(sender, e)
    End Sub

#Region "Instanace Search"

    Private Sub TxtInstanceSearch_OnTextChanged(sender As Object, e As TextChangedEventArgs)
        ' The search is enabled only from three characters: "ab" leaves it disabled, "abc" enables
        ' it.
        If TxtInstanceSearch.Text.Length > 2 Then
            CmdInstanceSearch.IsEnabled = True
        Else
            CmdInstanceSearch.IsEnabled = False
        End If
    End Sub

#End Region


    ''' <summary>
    ''' Wraps a service user for binding; UserName joins first and last name, so "Ann" and "Lee"
    ''' give "Ann Lee", and it is both the display text and the search key.
    ''' </summary>
    Public Class FormationUser
        Public ReadOnly Property UserName() As String
            Get
                Return String.Format("{0} {1}", UserResult.FirstName, UserResult.LastName)
            End Get
        End Property
        Public Property UserResult As UserManagementSvc.UserResult
    End Class
End Class
