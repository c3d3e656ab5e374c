' Presents a list of users and reassigns each form instance passed in to the one selected,
' handling the instances one at a time. Saving works on the instance at the current index. It
' first checks, by waiting on two service calls, that the chosen user has been assigned every form
' filled in that instance, then sends an asynchronous change request. The completion handler
' advances the shared index and calls the save routine again for the next instance, so the
' instances are processed strictly in order. After the last one it sets the host window's
' DialogResult to True, while a failed check or request stops the chain and leaves the dialog
' open.
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports System.Windows.Media
Imports FormsCreatorServiceConnector
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports FormsManagerServiceConnector
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports UserManagementServiceConnector.UserManagementSvc
Imports Telerik.Windows.Controls
Imports Themes

Class AssignInstanceToUser

    Property Users As ObservableCollection(Of UserResult)
    Private _instance As ObservableCollection(Of InstanceDetails)

    ''' <summary>
    ''' Position in _instance of the instance being saved. It advances only after a successful
    ''' change, so pressing Save again after a failure resumes at the instance that failed rather
    ''' than starting over.
    ''' </summary>
    Private _currInstance As Integer = 0
    ''' <summary>
    ''' Declared WithEvents so that ChangedUser receives InstanceFunctionCompleted for the
    ''' asynchronous request sent from SaveItem.
    ''' </summary>
    Private WithEvents newFormsManagerService As FormsManagerServiceClient = FormsManagerServiceInstance.GetNewInstance()
    Private WithEvents creatorNewService As FormsCreationServiceClient = FormsCreatorServiceInstance.GetNewInstance

    Public Sub New(ByVal users As ObservableCollection(Of UserResult), instance As ObservableCollection(Of InstanceDetails))

        ' This call is required by the designer.
        InitializeComponent()
        _instance = instance
        ' Add any initialization after the InitializeComponent() call.
        Me.Users = users
        Me.UserListView.ItemsSource = Me.Users


    End Sub


    ''' <summary>
    ''' Handles MouseUp from any button. Parent is cast to Window, so this control must be the
    ''' direct content of a Window.
    ''' </summary>
    Private Sub CancelButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles CancelButton.MouseUp
        CType(Me.Parent, Window).DialogResult = False
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles CancelButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles CancelButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles SaveButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles SaveButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    ''' <summary>
    ''' Without a selected user the click does nothing.
    ''' </summary>
    Private Sub SaveButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SaveButton.MouseLeftButtonUp
        If Me.UserListView.SelectedItem IsNot Nothing Then
            SaveItem()
        End If
    End Sub

    Private Sub SaveItem()
        Dim assignedUser As UserResult = CType(Me.UserListView.SelectedItem, UserResult)
        ' Reads the shared index, so each call handles the instance after the one that last
        ' completed. _instance needs at least one element for this to work.
        Dim formInstance As InstanceDetails = _instance(_currInstance)

        'check if the user has got access to view all forms in the instance
        Dim accessIsPermitted As Boolean = HasUserGotPermissionToForms(assignedUser.UserID, formInstance.Instance.InstanceID)

        If accessIsPermitted Then
            ' Keeps the instance's current status and sets its user to the chosen one.
            Dim assigneAssignTaskInstance As New FormsManagerSvc.FormManagerClass With {
                   .ACTIVE = True,
                   .Method = FormsManagerSvc.FormMethodForm.ChangeInstance,
                   .CompanyId = Globals.CompanyId,
                   .UserID = assignedUser.UserID,
                   .InstanceDetails = New FormsManagerSvc.Instance With {
                       .Status = formInstance.Instance.Status,
                       .InstanceID = formInstance.Instance.InstanceID,
                       .Active = True
                   },
                   .Security = FormsManagerServiceConnector.Globals.SecurityData
           }

            ' Returns at once, and the result arrives in ChangedUser, which decides whether to
            ' save the next instance.
            newFormsManagerService.InstanceFunctionAsync(assigneAssignTaskInstance)
        Else
            ToastMessage.ShowErrorToast("Forms Creation", "The user does not have access to view all forms in the instance.")

        End If

    End Sub
    ''' <summary>
    ''' Returns True only when the user has at least one assigned form and every filled form in the
    ''' instance has a FormStrucId found among the user's assigned FormIDs. Example: if the assigned
    ''' IDs are 3 and 5, an instance with forms 3 and 5 passes, but one with 3 and 7 fails. The loop
    ''' keeps running after a miss, but the result cannot turn back to True.
    ''' </summary>
    Private Function HasUserGotPermissionToForms(assigneeUserID As Integer, formInstanceID As Integer) As Boolean

        Dim hasPermission As Boolean = True

        'check list of all forms assigned to a user
        Dim getUsersAssignedForms As ObservableCollection(Of FormGroupsResult) = GetUsersAssignedFormsByID(assigneeUserID)

        If getUsersAssignedForms.Count >= 1 Then

            'get all assigned forms to a list
            Dim getAllUsersAssignedForms As IEnumerable(Of Integer) = getUsersAssignedForms.Select(Function(item) item.FormID)

            'check list of all forms in the selected instance
            Dim formList = GetFormsListedInInstance(formInstanceID)

            'check if user can view all assigned forms in an instance
            For Each item As FilledFormData In formList.FormData
                If Not getAllUsersAssignedForms.Contains(item.FormStrucId) Then
                    hasPermission = False
                End If
            Next
        Else
            hasPermission = False
            ' SaveItem then shows its own access error as well, so in this case the user sees two
            ' messages.
            ToastMessage.ShowErrorToast("Forms Creation", "The user has no assigned forms.")
        End If
        Return hasPermission

    End Function
    ''' <summary>
    ''' No return type is declared, so this returns Object, and the caller's use of FormData is
    ''' resolved at run time.
    ''' </summary>
    Private Function GetFormsListedInInstance(formInstanceID As Integer)

        Dim formList = newFormsManagerService.ListFilledFormsByInstanceID(New FormsManagerSvc.FormManagerClass With {
                   .ACTIVE = True,
                   .CompanyId = Globals.CompanyId,
                   .UserID = 0,
                   .InstanceDetails = New FormsManagerSvc.Instance With {
                    .InstanceID = formInstanceID
                   },
                   .Security = FormsManagerServiceConnector.Globals.SecurityData
           })
        Return formList
    End Function
    Private Function GetUsersAssignedFormsByID(assigneeUserID As Integer) As ObservableCollection(Of FormGroupsResult)
        ' Credentials come from the parent user in Globals.UserCredentials, unlike the forms
        ' manager requests, which use FormsManagerServiceConnector.Globals.SecurityData.
        Dim getUserGroupFormCount As New FormsCreatorSvc.FormStructureClass With {
           .Active = True,
           .CompanyID = Globals.CompanyId,
           .UserID = assigneeUserID,
           .Groups = New FormGroups(),
           .Security = New FormsCreatorSvc.SecurityClass With {
               .Encryption = Globals.UserCredentials.UserSecurity.Encryption,
               .Transaction = Globals.UserCredentials.UserSecurity.Transaction,
               .UserName = Globals.UserCredentials.UserSecurity.ParentUserName,
               .Password = Globals.UserCredentials.UserSecurity.ParentPassword
           }
       }
        Return creatorNewService.ListUserAssignedForms(getUserGroupFormCount)
    End Function
    Private Sub ChangedUser(sender As Object, e As FormsManagerSvc.InstanceFunctionCompletedEventArgs) Handles newFormsManagerService.InstanceFunctionCompleted

        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            If e.Result.Success Then
                _currInstance += 1
                ' Example: with three instances the index becomes 1, 2 and then 3. At 3 it exceeds
                ' Count - 1 = 2, so the dialog ends instead of saving again.
                If _currInstance > _instance.Count - 1 Then
                    CType(Me.Parent, Window).DialogResult = True
                    ' The toast names whoever is selected in the list when the last instance
                    ' completes.
                    Dim selectedUser As UserResult = CType(Me.UserListView.SelectedItem, UserResult)
                    ToastMessage.ShowToast("Instance(s) Update", "Assigned  to " + selectedUser.FirstName + " " + selectedUser.LastName)
                Else
                    SaveItem()
                End If
            Else
                ' The index is not advanced, so the remaining instances stay unassigned until Save
                ' is pressed again.
                ToastMessage.ShowErrorToast("Instance(s) Update", "The instance could not be assigned to the selected user.")
            End If
        Else
            ToastMessage.ShowErrorToast("Instance(s) Update", "The instance could not be assigned to the selected user.")
        End If

    End Sub


End Class
