' Publishes one form online by assigning it to a single user, and can reset its online link,
' inside a dialog window. Loading is a chain of async service calls: Refresh asks for users, that
' handler asks for departments, and that handler asks for the form's existing online record. The
' busy indicator stays on until the chain ends or stops. The cached users and departments build a
' tree of departments with users beneath. Save reads the checked user from that tree and sends an
' assignment. Reset deactivates the link and brings the tree back, and OnlineForm raises change
' notifications whenever either handler replaces it.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports UserManagementServiceConnector.UserManagementSvc
Imports Telerik.Windows.Controls

Partial Public Class OnlineForms
    Implements INotifyPropertyChanged

#Region "Variables"
    ''' <summary>
    ''' Used only for the first ListUsersAsync call; every later request is built from Globals
    ''' instead.
    ''' </summary>
    Private _userCredentials As UserClass
    ''' <summary>
    ''' Supplies the FormID that keys every forms-service request this control sends.
    ''' </summary>
    Private _formDetail As FormStructureClass

    ''' <summary>
    ''' Filled only by successful completion handlers, so PopulateUserTree and the name lookups
    ''' depend on the load chain having reached GotOnlineForms.
    ''' </summary>
    Private _users As ObservableCollection(Of UserResult)
    Private _departments As ObservableCollection(Of CompanyDepartmentResult)
    ''' <summary>
    ''' Holds 0 for no user, -1 when more than one user was checked, or a positive user id taken
    ''' from the server or from the tree.
    ''' </summary>
    Private _assignedUser As Integer
    Private Property _onlineForm As OnlineForm
#End Region

#Region "Properties"
    ''' <summary>
    ''' The setter raises PropertyChanged, so listeners are notified both when a form is loaded or
    ''' assigned and when reset clears it to Nothing.
    ''' </summary>
    Public Property OnlineForm As OnlineForm
        Get
            Return _onlineForm
        End Get
        Set(ByVal value As OnlineForm)
            _onlineForm = value
            RaisePropertyChanged("OnlineForm")
        End Set
    End Property
#End Region

#Region "WebServices"
    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach the completion handlers; each control gets
    ''' its own client instance, so its events reach only this control.
    ''' </summary>
    Private WithEvents newCreatorNewService As FormsCreationServiceClient = FormsCreatorServiceConnector.FormsCreatorServiceInstance.GetNewInstance()
    Private WithEvents newUserService As UserClient = UserManagementServiceConnector.UserManagementServiceInstance.GetNewInstance()
#End Region

#Region "Property Changed"

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
#End Region

#Region "Initialise"
    ''' <summary>
    ''' Loading starts right away, so formDetail must not be Nothing; its FormName is read before
    ''' the field is stored.
    ''' </summary>
    Public Sub New(userCredentials As UserClass, formDetail As FormStructureClass)
        ' This call is required by the designer.
        InitializeComponent()
        GroupTextBox.Text = formDetail.FormName
        _formDetail = formDetail
        _userCredentials = userCredentials
        Refresh()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Starts the load chain; whichever handler ends or breaks the chain clears the busy indicator.
    ''' </summary>
    Public Sub Refresh()

        BusyIndicator.IsBusy = True
        newUserService.ListUsersAsync(_userCredentials)
    End Sub

    ''' <summary>
    ''' Step two of the chain: caches the users and requests the company's departments.
    ''' </summary>
    Private Sub GetUsers(sender As Object, e As ListUsersCompletedEventArgs) Handles newUserService.ListUsersCompleted
        Try
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                _users = e.Result
                Dim user As New UserClass With {.UserID = Globals.UserId, .CompanyID = Globals.CompanyId, .UserSecurity = UserManagementServiceConnector.Globals.SecurityData}
                newUserService.CompanyDepartmentsListGetbyCompanyIdAsync(user)
            Else
                ' On a service error or empty result the chain stops here with no message; only
                ' the busy indicator is cleared.
                BusyIndicator.IsBusy = False
            End If

        Catch ex As Exception
            BusyIndicator.IsBusy = False
            MessageBox.Show(ex.Message, "Users", MessageBoxButton.OK, MessageBoxImage.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Step three: caches the departments and asks whether this form is already online.
    ''' </summary>
    Private Sub GetDepartments(sender As Object, e As CompanyDepartmentsListGetbyCompanyIdCompletedEventArgs) Handles newUserService.CompanyDepartmentsListGetbyCompanyIdCompleted
        Try
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                _departments = e.Result

                Dim onlineFormRequest As New FormStructureClass With {.CompanyID = Globals.CompanyId, .Active = True, .Security = FormsCreatorServiceConnector.Globals.SecurityData, .UserID = Globals.UserId, .FormID = _formDetail.FormID}

                newCreatorNewService.ListOnlineFormsAsync(onlineFormRequest)
            Else
                BusyIndicator.IsBusy = False

            End If

        Catch ex As Exception
            BusyIndicator.IsBusy = False
            MessageBox.Show(ex.Message, "Users", MessageBoxButton.OK, MessageBoxImage.Information)
        End Try
    End Sub

    Private Sub GotOnlineForms(sender As Object, e As ListOnlineFormsCompletedEventArgs) Handles newCreatorNewService.ListOnlineFormsCompleted
        ' Cleared first, because this handler ends the load chain on every path.
        BusyIndicator.IsBusy = False

        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            ' The tree is rebuilt even when the form is already online, so it is ready if the link
            ' is later reset.
            PopulateUserTree()
            If e.Result.Success Then
                ' A returned OnlineForm means the form is already assigned, so the view switches
                ' to the URL grid and Save is greyed and disabled.
                If e.Result.FormsReturn.OnlineForm IsNot Nothing Then
                    OnlineForm = e.Result.FormsReturn.OnlineForm

                    UserTreeView.Visibility = Visibility.Collapsed
                    GridURL.Visibility = Visibility.Visible

                    SaveButton.IsEnabled = False
                    SaveButton.Background = New SolidColorBrush(Color.FromRgb(211, 211, 211))
                    ' The assigned user's name is found by matching the id against the cached
                    ' users; if nothing matches, tbAssignedUser keeps its old text.
                    _assignedUser = e.Result.FormsReturn.UserID
                    For Each user As UserResult In _users
                        If user.UserID = _assignedUser Then
                            tbAssignedUser.Text = user.FirstName + " " + user.LastName
                        End If
                    Next
                Else
                    UserTreeView.Visibility = Visibility.Visible
                    GridURL.Visibility = Visibility.Collapsed
                End If
            Else
                Themes.ToastMessage.ShowErrorToast("Error Retrieving Online Forms", "There was a problem retrieving the form detail")
            End If

        Else
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                MessageBox.Show("There was a problem retrieving the form detail", "Form Creator", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service Is unavailable at this time, please Try again shortly", "Form Creator", MessageBoxButton.OK)
            End If

        End If
    End Sub


    ''' <summary>
    ''' Builds the tree in two passes: departments first, so the second pass can find them, then
    ''' users.
    ''' </summary>
    Private Sub PopulateUserTree()

        UserTreeView.Items.Clear()
        'Populate departments
        For Each department As CompanyDepartmentResult In _departments
            ' A parent id of 0 marks a top-level department; a department whose parent is missing
            ' from the list never appears.
            If department.DepartParentID = 0 Then
                UserTreeView.Items.Add(AddItemCheckForChildren(department))
            End If
        Next

        For Each user As UserResult In _users

            ' Users with no department go at the root. A user in departments 3 and 7 gets two
            ' nodes sharing the same UserResult tag, and is dropped for any department not found
            ' in the tree.
            If user.Departments.Count = 0 Then
                Dim userNode As RadTreeViewItem = New RadTreeViewItem

                ' Setup the Tag as usual
                userNode.Tag = user
                userNode.Header = user.FirstName + " " + user.LastName
                userNode.DefaultImageSrc = New Uri("/Formation;component/Images/singleUserIcon.png", UriKind.Relative)
                userNode.Cursor = Cursors.Hand

                UserTreeView.Items.Add(userNode)

            Else
                For Each userDepartment As UserDepartmentResult In user.Departments
                    Dim userNode As RadTreeViewItem = New RadTreeViewItem

                    ' Setup the Tag as usual
                    userNode.Tag = user
                    userNode.Header = user.FirstName + " " + user.LastName
                    userNode.DefaultImageSrc = New Uri("/Formation;component/Images/singleUserIcon.png", UriKind.Relative)
                    userNode.Cursor = Cursors.Hand

                    Dim parentNode As RadTreeViewItem = FindTreeItem(userDepartment.DepartmentID, UserTreeView)
                    If parentNode IsNot Nothing Then
                        parentNode.Items.Add(userNode)
                    End If
                Next
            End If

        Next
        UserTreeView.ExpandAll()
    End Sub

    ''' <summary>
    ''' Depth-first search taking either the RadTreeView or a RadTreeViewItem, both read late-bound
    ''' through Items. Only department-tagged nodes are matched or searched below, and the first
    ''' match wins.
    ''' </summary>
    Private Function FindTreeItem(parentId As Integer, treeItem As Object) As RadTreeViewItem
        For Each childItem As RadTreeViewItem In treeItem.Items
            If TypeOf childItem.Tag Is CompanyDepartmentResult Then
                If CType(childItem.Tag, CompanyDepartmentResult).DepartmentID = parentId Then
                    Return childItem
                Else
                    If childItem.Items.Count > 0 Then
                        Dim returnItem As RadTreeViewItem = FindTreeItem(parentId, childItem)
                        If returnItem IsNot Nothing Then
                            Return returnItem
                        End If
                    End If
                End If
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Recursively builds a department node and its subdepartments from the cached list. Each call
    ''' scans all departments for children, so deep or wide hierarchies cost one full scan per node.
    ''' </summary>
    Private Function AddItemCheckForChildren(group As CompanyDepartmentResult) As RadTreeViewItem
        Dim parentNode As RadTreeViewItem = New RadTreeViewItem

        ' Setup the Tag as usual
        parentNode.Tag = group
        parentNode.Header = group.DepartmentName
        parentNode.DefaultImageSrc = New Uri("/Formation;component/Images/Creator/group.png", UriKind.Relative)
        parentNode.Cursor = Cursors.Hand
        ' Department nodes accept drops; user nodes built in PopulateUserTree do not set this.
        parentNode.IsDropAllowed = True

        Dim childGroups As List(Of CompanyDepartmentResult) = (From b In _departments Where b.DepartParentID.Equals(group.DepartmentID)).ToList()

        If childGroups.Count > 0 Then
            For Each childGroup As CompanyDepartmentResult In childGroups
                parentNode.Items.Add(AddItemCheckForChildren(childGroup))
            Next
        End If


        Return parentNode
    End Function

    Private Sub SaveButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SaveButton.MouseLeftButtonUp
        If MessageBox.Show("Do you want to save the online form allocation?", "Save Online Forms", MessageBoxButton.YesNo, MessageBoxImage.Question) = MessageBoxResult.Yes Then

            ' Cleared before the walk because LookForSelectedForms uses 0 to tell that no checked
            ' user has been found yet.
            _assignedUser = 0

            LookForSelectedForms(UserTreeView)

            ' The multiple-selection toast was already shown inside LookForSelectedForms, so
            ' nothing more is done here.
            If _assignedUser = -1 Then
                ' too many users selected

            ElseIf _assignedUser = 0 Then
                ' no user selected
                Themes.ToastMessage.ShowErrorToast("No User Selected", "Please select a user to publish form online")
            Else

                Dim newFormList As AssignOnlineFormList = New AssignOnlineFormList With {.Active = True, .CompanyID = Globals.CompanyId, .OnlineForm = New OnlineForm With {.FormID = _formDetail.FormID}, .Security = FormsCreatorServiceConnector.Globals.SecurityData, .UserID = _assignedUser}

                newCreatorNewService.AssignFormsOnlineAsync(newFormList)
            End If

        End If
    End Sub
    ''' <summary>
    ''' Walks the tree depth-first and counts every user node whose CheckState is not Off. For
    ''' example, checked users 5 then 9 give _assignedUser 5 and then -1 with a toast. One user
    ''' checked under two departments also counts as two.
    ''' </summary>
    Private Sub LookForSelectedForms(treeItem As Object)
        For Each childItem As RadTreeViewItem In treeItem.Items
            If TypeOf childItem.Tag Is UserResult Then
                Dim selectedItem As UserResult = childItem.Tag
                If childItem.CheckState <> System.Windows.Automation.ToggleState.Off Then
                    If _assignedUser > 0 Then
                        _assignedUser = -1
                        Themes.ToastMessage.ShowErrorToast("Multiple Users Selected", "Can only select 1 user. Please re select")
                        ' Return leaves only the current level; callers above carry on without
                        ' changing -1. Siblings after this node at this level are not unchecked.
                        Return
                    ElseIf _assignedUser = 0 Then
                        _assignedUser = selectedItem.UserID
                    End If
                End If
            Else
                If childItem.Items.Count > 0 Then
                    LookForSelectedForms(childItem)
                End If
            End If
            ' Each visited node is unchecked, so the tree is mostly clear after a save attempt
            ' whatever its outcome.
            childItem.IsChecked = False
        Next
    End Sub
    ''' <summary>
    ''' On success, mirrors the already-online view from GotOnlineForms and uses the _assignedUser
    ''' chosen in the Save handler for the name lookup.
    ''' </summary>
    Private Sub AssignedFormsOnline(sender As Object, e As AssignFormsOnlineCompletedEventArgs) Handles newCreatorNewService.AssignFormsOnlineCompleted
        BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            Themes.ToastMessage.ShowToast("Form Creator", "Online forms updated successfully")

            UserTreeView.Visibility = Visibility.Collapsed
            GridURL.Visibility = Visibility.Visible

            SaveButton.IsEnabled = False
            SaveButton.Background = New SolidColorBrush(Color.FromRgb(211, 211, 211))
            OnlineForm = e.Result.FormsReturn.OnlineForm
            For Each user As UserResult In _users
                If user.UserID = _assignedUser Then
                    tbAssignedUser.Text = user.FirstName + " " + user.LastName
                End If
            Next

        ElseIf e.Error IsNot Nothing Then
            Themes.ToastMessage.ShowErrorToast("Saving Error", "There was an error saving the form online: " & vbCrLf & e.Error.ToString())

        ElseIf e.Result IsNot Nothing AndAlso e.Result.Errors IsNot Nothing AndAlso e.Result.Errors.Count > 0 Then
            Themes.ToastMessage.ShowErrorToast("Saving Error", "There was an error saving the form online: " & vbCrLf & e.Result.Errors(0).ErrorText)

        Else
            Themes.ToastMessage.ShowErrorToast("Saving Error", "There was an error saving the form online. Please try again later.")

        End If
    End Sub

    Private Sub ResetButton_MouseUp(sender As Object, e As MouseButtonEventArgs) Handles ResetButton.MouseUp
        If MessageBox.Show("Resetting the iFrame Link will make the current website inactive. Are you sure you want to continue?", "Resetting iFrame Link", MessageBoxButton.OKCancel) = MessageBoxResult.OK Then
            ' Active is False here, while the load request sends True; the service uses this form
            ' id to drop the current link.
            Dim onlineFormRequest As New FormStructureClass With {.CompanyID = Globals.CompanyId, .Active = False, .Security = FormsCreatorServiceConnector.Globals.SecurityData, .UserID = Globals.UserId, .FormID = _formDetail.FormID}

            newCreatorNewService.ResetOnlineLinkAsync(onlineFormRequest)

            BusyIndicator.IsBusy = True
        End If
    End Sub

    ''' <summary>
    ''' On success, returns to the assignment state: tree shown, OnlineForm cleared, and Save
    ''' re-enabled in the same blue the hover-leave handler uses.
    ''' </summary>
    Private Sub ResetOnlineLink(sender As Object, e As ResetOnlineLinkCompletedEventArgs) Handles newCreatorNewService.ResetOnlineLinkCompleted
        BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            Themes.ToastMessage.ShowToast("Form Creator", "Online forms updated successfully")

            UserTreeView.Visibility = Visibility.Visible
            GridURL.Visibility = Visibility.Collapsed

            OnlineForm = Nothing

            SaveButton.IsEnabled = True
            SaveButton.Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
            ' Reset to 0 so the next save starts with no user.
            _assignedUser = 0

        ElseIf e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.ToString(), "Online Forms", MessageBoxButton.OK, MessageBoxImage.Error)
        Else
            Themes.ToastMessage.ShowErrorToast("Reset Error", "There was a problem resetting the online link. Please try again later.")
        End If
    End Sub

    Private Sub CancelButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles CancelButton.MouseUp
        ' This control must be the direct content of a Window, or the cast fails; setting
        ' DialogResult closes that window.
        CType(Me.Parent, Window).DialogResult = False
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles CancelButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles CancelButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    ''' <summary>
    ''' Shared hover colours for Save and Reset; the leave colour matches the enabled Save
    ''' background set after a reset.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles SaveButton.MouseEnter, ResetButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles SaveButton.MouseLeave, ResetButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

#End Region


End Class
