' Loads a company's users and departments from the user management service and shows them twice:
' in a grid, and in a tree of departments with each user under every department they belong to.
' Refresh starts a chain of calls. The user list completes first and fills the grid, then requests
' the departments, and that completion builds the tree and clears the busy indicator. Grid and
' tree selections mirror each other through a shared guard flag. Unlock and delete share one
' service call, so the completion is routed by the action recorded just before the call. The group
' dialogs and group deletion reload everything through Refresh when they succeed.
Imports UserManagementServiceConnector
Imports UserManagementServiceConnector.UserManagementSvc
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.GridView
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Threading
Imports Themes

Public Class MyUsers

    ''' <summary>
    ''' Host screen: supplies the busy indicator that every service round-trip switches on and off,
    ''' the content area where the user editor is shown, and the breadcrumb panel.
    ''' </summary>
    Private _main As Main
    ''' <summary>
    ''' Logged-in user's credentials. They go with every service call and gate viewing and deleting,
    ''' and their AccessDetails, UserSecurity and CompanyID are copied into each request object
    ''' built here.
    ''' </summary>
    Private _userCredentials As UserClass
    ''' <summary>
    ''' The last user list received. PopulateUserTree reads it, so it is assigned before departments
    ''' are requested.
    ''' </summary>
    Private _users As ObjectModel.ObservableCollection(Of UserResult)
    ''' <summary>
    ''' Flat department list whose hierarchy comes from DepartParentID, with 0 marking a top-level
    ''' group. It stays Nothing until the first department load succeeds, and it is handed as-is to
    ''' the user editor and the group permissions dialog.
    ''' </summary>
    Private _departments As ObjectModel.ObservableCollection(Of CompanyDepartmentResult)
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below bind to its completion events. One client
    ''' serves every operation on this screen.
    ''' </summary>
    Private WithEvents newUserService As UserClient = UserManagementServiceInstance.GetNewInstance
    ''' <summary>
    ''' UserFunctionsCompleted fires for both unlock and delete, so this records which of the two
    ''' was last requested. A second request made before the first completes overwrites it, and both
    ''' completions then go to the same handler.
    ''' </summary>
    Private currentAction As UserManagementSvc.MethodTypeProcedure
    ''' <summary>
    ''' Re-entry guard. It is set while one view pushes its selection into the other, so the other
    ''' view's SelectionChanged does not push it back.
    ''' </summary>
    Private _isBeingSelected As Boolean = False

    Public Sub New(ByVal main As Main, ByVal userCredentials As UserManagementSvc.UserClass)
        InitializeComponent()
        _main = main
        _userCredentials = userCredentials
        ' Must follow the two assignments above, because Refresh and the completion handlers use
        ' both fields.
        Refresh()
        ' Users without view permission lose the group buttons panel. The grid and tree still
        ' load.
        If userCredentials.Permissions.CanViewuser = False Then
            stckGroupButtons.Visibility = Visibility.Collapsed
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing until the department list has loaded. It shares its name with the private
    ''' completion handler below, which is told apart by its signature.
    ''' </summary>
    Public Function GetDepartments() As ObjectModel.ObservableCollection(Of UserManagementSvc.CompanyDepartmentResult)
        Return _departments
    End Function

    ''' <summary>
    ''' Switches the busy indicator on. Only the completion handlers switch it off again, either on
    ''' a failed user list or after the department list.
    ''' </summary>
    Public Sub Refresh()
        _main.BusyIndicator.IsBusy = True
        newUserService.ListUsersAsync(_userCredentials)
    End Sub

    Private Sub GetUsers(ByVal sender As Object, ByVal e As UserManagementSvc.ListUsersCompletedEventArgs) Handles newUserService.ListUsersCompleted
        Try
            ' A failed user list leaves the grid and tree as they were and requests no
            ' departments.
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                ' The grid and _users point at the same collection from the service result.
                UserListView.ItemsSource = e.Result
                _users = e.Result
                ' Departments are requested only after users arrive, because building the tree
                ' needs both lists. The busy indicator stays on until this second call completes.
                newUserService.CompanyDepartmentsListGetbyCompanyIdAsync(_userCredentials)
            Else
                _main.BusyIndicator.IsBusy = False
                If e.Error IsNot Nothing Then
                    MessageBox.Show(e.Error.Message, "Users", MessageBoxButton.OK, MessageBoxImage.Information)
                End If
            End If
        Catch ex As Exception
            _main.BusyIndicator.IsBusy = False
            MessageBox.Show(ex.Message, "Users", MessageBoxButton.OK, MessageBoxImage.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the busy indicator whether or not the call succeeded. A failed department load shows
    ''' no message and leaves the previous tree in place, and only an exception raised here is
    ''' reported.
    ''' </summary>
    Private Sub GetDepartments(ByVal sender As Object, ByVal e As UserManagementSvc.CompanyDepartmentsListGetbyCompanyIdCompletedEventArgs) Handles newUserService.CompanyDepartmentsListGetbyCompanyIdCompleted
        Try
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                _departments = e.Result
                PopulateUserTree()
            End If
            _main.BusyIndicator.IsBusy = False
        Catch ex As Exception
            _main.BusyIndicator.IsBusy = False
            MessageBox.Show(ex.Message, "Users", MessageBoxButton.OK, MessageBoxImage.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one department node and, through recursion, every descendant department. Each call
    ''' scans the whole _departments list for rows whose DepartParentID equals this node's
    ''' DepartmentID. For example, A (ID 1, parent 0), B (ID 2, parent 1) and C (ID 3, parent 2)
    ''' give the chain A &gt; B &gt; C.
    ''' </summary>
    Private Function AddItemCheckForChildren(ByVal group As CompanyDepartmentResult) As RadTreeViewItem
        Dim item As New RadTreeViewItem
        ' The Tag holds the department row. The search, selection and button handlers tell
        ' department nodes from user nodes by the Tag's type.
        item.Tag = group
        item.Header = group.DepartmentName
        item.DefaultImageSrc = New Uri("/Formation;component/Images/Creator/group.png", UriKind.Relative)
        item.Cursor = Cursors.Hand
        item.IsDropAllowed = True

        Dim children As List(Of CompanyDepartmentResult) = (From t In _departments
                 Where t.DepartParentID = group.DepartmentID).ToList()

        If children.Count > 0 Then
            For Each child In children
                item.Items.Add(AddItemCheckForChildren(child))
            Next
        End If
        Return item
    End Function

    Private Sub PopulateUserTree()
        ' Cleared first so that repeated refreshes rebuild the tree instead of appending to it.
        UserTreeView.Items.Clear()
        For Each item In _departments
            ' Only parent ID 0 starts a root. A department whose parent ID is neither 0 nor any
            ' listed DepartmentID is never reached and so never shown.
            If item.DepartParentID = 0 Then
                UserTreeView.Items.Add(AddItemCheckForChildren(item))
            End If
        Next
        For Each user As UserResult In _users
            ' Users with no departments sit at the root, beside the top-level groups. A user in
            ' three departments gets three separate nodes, all tagged with the same UserResult.
            If user.Departments.Count = 0 Then
                Dim userItem As New RadTreeViewItem
                userItem.Tag = user
                userItem.Header = user.FirstName & " " & user.LastName
                userItem.DefaultImageSrc = New Uri("/Formation;component/Images/singleUserIcon.png", UriKind.Relative)
                userItem.Cursor = Cursors.Hand

                UserTreeView.Items.Add(userItem)
            Else
                For Each department As UserDepartmentResult In user.Departments
                    Dim userItem As New RadTreeViewItem
                    userItem.Tag = user
                    userItem.Header = user.FirstName & " " & user.LastName
                    userItem.DefaultImageSrc = New Uri("/Formation;component/Images/singleUserIcon.png", UriKind.Relative)
                    userItem.Cursor = Cursors.Hand

                    ' Department nodes must already exist here, which is why departments are added
                    ' before any user.
                    Dim parentItem As RadTreeViewItem = FindTreeItem(department.DepartmentID, UserTreeView)
                    ' If the user's department is not in the tree, that membership is silently
                    ' left out.
                    If parentItem IsNot Nothing Then
                        parentItem.Items.Add(userItem)
                    End If
                Next
            End If
        Next
        UserTreeView.ExpandAll()
    End Sub

    ''' <summary>
    ''' Depth-first search for the department node with the given ID. treeItem is typed Object and
    ''' its Items member is resolved at run time, so the same method accepts either the tree view
    ''' itself or a node. Only department nodes are compared and descended into. Users never have
    ''' children, so nothing is missed.
    ''' </summary>
    Private Function FindTreeItem(ByVal parentId As Integer, ByVal treeItem As Object) As RadTreeViewItem
        For Each item As RadTreeViewItem In treeItem.Items
            If TypeOf (item.Tag) Is CompanyDepartmentResult Then
                If CType(item.Tag, CompanyDepartmentResult).DepartmentID = parentId Then
                    Return item
                ElseIf item.Items.Count > 0 Then
                    Dim foundItem As RadTreeViewItem = FindTreeItem(parentId, item)
                    If foundItem IsNot Nothing Then
                        Return foundItem
                    End If
                End If
            End If
        Next
        Return Nothing
    End Function


    Private Sub UserListView_Deleting(sender As Object, e As GridViewDeletingEventArgs) Handles UserListView.Deleting
        ' Cancels the grid's own row removal. The row disappears only after the service confirms
        ' the delete and Refresh reloads the list.
        e.Cancel = True
        DeleteUser()
    End Sub

    Private Sub UserListView_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles UserListView.MouseDoubleClick
        ' Same as EditUser, but gated by view permission and silent when no row is selected.
        If _userCredentials.Permissions.CanViewuser = True Then
            If UserListView.SelectedItem IsNot Nothing Then
                _main.BusyIndicator.IsBusy = True
                Dim editUser As New User(Me, _main, UserListView.SelectedItem, False, False, _userCredentials, _departments)
                ' When the editor reports a deletion, this screen reloads its lists through
                ' RefreshOnDelete.
                AddHandler editUser.DeleteUserSuccessFul, AddressOf RefreshOnDelete
                _main.MainContentControl.Content = editUser
                Globals.AddBreadCrumb(CType(UserListView.SelectedItem, UserResult).FirstName & " " & CType(UserListView.SelectedItem, UserResult).LastName, editUser, _main.BreadCrumbStackPanel, False)
            End If
        End If
    End Sub

    Private Sub UserTreeView_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles UserTreeView.MouseDoubleClick
        If _userCredentials.Permissions.CanViewuser = True Then
            ' Double-clicking a department node does nothing. Only nodes whose Tag is a user open
            ' the editor.
            If UserTreeView.SelectedItem IsNot Nothing AndAlso TypeOf (CType(UserTreeView.SelectedItem, Telerik.Windows.Controls.RadTreeViewItem).Tag) Is UserResult Then
                _main.BusyIndicator.IsBusy = True
                Dim editUser As New User(Me, _main, CType(UserTreeView.SelectedItem, Telerik.Windows.Controls.RadTreeViewItem).Tag, False, False, _userCredentials, _departments)
                AddHandler editUser.DeleteUserSuccessFul, AddressOf RefreshOnDelete
                _main.MainContentControl.Content = editUser
                Globals.AddBreadCrumb(CType(CType(UserTreeView.SelectedItem, Telerik.Windows.Controls.RadTreeViewItem).Tag, UserResult).FirstName & " " & CType(CType(UserTreeView.SelectedItem, Telerik.Windows.Controls.RadTreeViewItem).Tag, UserResult).LastName, editUser, _main.BreadCrumbStackPanel, False)
            End If
        End If
    End Sub

    Private Sub UserListView_SelectionChanged(sender As Object, e As SelectionChangeEventArgs) Handles UserListView.SelectionChanged
        ' Grid-to-tree sync. Selecting the tree node can raise the tree's SelectionChanged, and
        ' with the flag set that handler returns without touching the grid, which avoids a loop.
        If UserListView.SelectedItem IsNot Nothing AndAlso Not _isBeingSelected Then
            _isBeingSelected = True

            ' A user listed under several departments is found at the first node in depth-first
            ' order, so that copy is the one selected.
            Dim treeItem As RadTreeViewItem = FindUserInTree(CType(UserListView.SelectedItem, UserResult).UserID, UserTreeView)
            If treeItem IsNot Nothing Then
                treeItem.IsSelected = True
            End If

            _isBeingSelected = False
        End If
    End Sub

    ''' <summary>
    ''' Checks the nodes at this level, including root-level users with no department, and recurses
    ''' only into department nodes that have children. It returns Nothing when no node carries the
    ''' ID.
    ''' </summary>
    Private Function FindUserInTree(ByVal userId As Integer, ByVal item As Object) As RadTreeViewItem
        For Each treeItem As RadTreeViewItem In item.Items
            If TypeOf (treeItem.Tag) Is UserResult AndAlso CType(treeItem.Tag, UserResult).UserID = userId Then
                Return treeItem
            ElseIf TypeOf (treeItem.Tag) Is CompanyDepartmentResult Then
                If treeItem.Items.Count > 0 Then
                    Dim foundItem As RadTreeViewItem = FindUserInTree(userId, treeItem)
                    If foundItem IsNot Nothing Then
                        Return foundItem
                    End If
                End If
            End If
        Next
        Return Nothing
    End Function

    Private Sub UserTreeView_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles UserTreeView.SelectionChanged
        ' Tree-to-grid sync, guarded by the same flag. Selecting a department node leaves the grid
        ' selection unchanged.
        If UserTreeView.SelectedItem IsNot Nothing AndAlso TypeOf (UserTreeView.SelectedItem.Tag) Is UserResult AndAlso Not _isBeingSelected Then
            _isBeingSelected = True

            ' Scans every grid row rather than stopping at the first match. With several rows
            ' sharing a UserID, the last one ends up selected.
            For Each item In UserListView.Items
                If CType(item, UserResult).UserID = CType(UserTreeView.SelectedItem.Tag, UserResult).UserID Then
                    UserListView.SelectedItem = item
                End If
            Next

            _isBeingSelected = False
        End If
    End Sub

    Public Sub UnlockUser()
        If UserListView.SelectedItem IsNot Nothing Then
            _main.BusyIndicator.IsBusy = True
            ' The request carries the caller's access and security details but a blank
            ' PersonalDetails, and the target is set through UserID only.
            Dim user As New UserClass With {
                .AccessDetails = _userCredentials.AccessDetails,
                .UserSecurity = _userCredentials.UserSecurity,
                .UserDetail = New PersonalDetails,
                .CompanyID = _userCredentials.CompanyID
            }
            user.UserID = CType(UserListView.SelectedItem, UserResult).UserID
            user.Method = UserManagementSvc.MethodTypeProcedure.Unlock
            ' Recorded before the async call so that the shared completion event is routed to
            ' UnlockUserComplete.
            currentAction = UserManagementSvc.MethodTypeProcedure.Unlock
            newUserService.UserFunctionsAsync(user)
        Else
            MessageBox.Show("Please select a user first", "Edit User", MessageBoxButton.OK, MessageBoxImage.Information)
        End If
    End Sub

    ''' <summary>
    ''' Returns the selected user's ID. With nothing selected it shows a message and returns 0, so
    ''' callers must treat 0 as "no selection".
    ''' </summary>
    Public Function ChangeUserPassword() As Integer
        If UserListView.SelectedItem IsNot Nothing Then
            Return CType(UserListView.SelectedItem, UserResult).UserID
        Else
            MessageBox.Show("Please select a user first", "Edit User", MessageBoxButton.OK, MessageBoxImage.Information)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Has three outcomes. On success it shows a toast and calls Refresh, which switches the busy
    ''' indicator back on for the reload. On a transport error it shows the full exception text.
    ''' Otherwise it shows the errors the service returned.
    ''' </summary>
    Private Sub UnlockUserComplete(ByVal sender As Object, ByVal e As UserManagementSvc.UserFunctionsCompletedEventArgs)
        _main.BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Errors.Count = 0 Then
            ToastMessage.ShowToast("User Management", "User unlocked successfully")
            Refresh()
        ElseIf e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.ToString, "User Details", MessageBoxButton.OK, MessageBoxImage.Error)
            _main.BusyIndicator.IsBusy = False
        Else
            ' Joins every ErrorText, each followed by a newline. For example, errors "X" and "Y"
            ' become "X", newline, "Y", newline.
            Dim errorString As String = e.Result.Errors.Aggregate("", Function(current As String, term As Errors) current & term.ErrorText & vbNewLine)
            MessageBox.Show(errorString, "User Details", MessageBoxButton.OK, MessageBoxImage.Error)
            _main.BusyIndicator.IsBusy = False
        End If
    End Sub

    ''' <summary>
    ''' Public entry for opening the editor on the grid selection. Unlike the double-click paths, it
    ''' checks no permission itself.
    ''' </summary>
    Public Sub EditUser()
        If UserListView.SelectedItem IsNot Nothing Then
            _main.BusyIndicator.IsBusy = True
            Dim editUser As New User(Me, _main, UserListView.SelectedItem, False, False, _userCredentials, _departments)
            AddHandler editUser.DeleteUserSuccessFul, AddressOf RefreshOnDelete
            _main.MainContentControl.Content = editUser
            Globals.AddBreadCrumb(CType(UserListView.SelectedItem, UserResult).FirstName & " " & CType(UserListView.SelectedItem, UserResult).LastName, editUser, _main.BreadCrumbStackPanel, False)
        Else
            MessageBox.Show("Please select a user first", "Edit User", MessageBoxButton.OK, MessageBoxImage.Information)
        End If
    End Sub

    ''' <summary>
    ''' Rights level returned by PerformAdminCheck. DeleteUser refuses only NonAdmin.
    ''' </summary>
    Private Enum LoggedInUserRights
        FullAdmin = 0
        NonAdminWithUserManagement = 1
        NonAdmin = 2
    End Enum


    Public Sub DeleteUser()
        If UserListView.SelectedItem IsNot Nothing Then

            ' Starts as a copy of the caller's identity, including the caller's UserID.
            ' PerformDeleteAndChecks replaces that ID with the selected user's before any service
            ' call.
            Dim thisUser As New UserClass With {.AccessDetails = _userCredentials.AccessDetails, .UserSecurity = _userCredentials.UserSecurity, .UserDetail = New PersonalDetails, .CompanyID = _userCredentials.CompanyID, .UserID = _userCredentials.UserID}
            Dim selectedUser As UserResult = CType(UserListView.SelectedItem, UserResult)
            Dim approvedToDelete = PerformAdminCheck()
            ' Or does not short-circuit, so both comparisons run. Both allowed levels proceed to
            ' the admin checks and confirmation.
            If approvedToDelete = LoggedInUserRights.FullAdmin Or approvedToDelete = LoggedInUserRights.NonAdminWithUserManagement Then
                Dim selUserId = selectedUser.UserID
                PerformDeleteAndChecks(thisUser, selUserId)
            Else
                MessageBox.Show("Unable to delete user as you do not have the permission to delete users.", "Delete User", MessageBoxButton.OK, MessageBoxImage.Information)

            End If
        Else
            MessageBox.Show("Please select a user first", "Delete User", MessageBoxButton.OK, MessageBoxImage.Information)
        End If

    End Sub


    ''' <summary>
    ''' Same structure as UnlockUserComplete, reached when currentAction is Delete.
    ''' </summary>
    Private Sub DeleteUserComplete(ByVal sender As Object, ByVal e As UserManagementSvc.UserFunctionsCompletedEventArgs)
        _main.BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Errors.Count = 0 Then
            ToastMessage.ShowToast("User Management", "User deleted successfully")
            Refresh()
        ElseIf e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.ToString, "User Details", MessageBoxButton.OK, MessageBoxImage.Error)
            _main.BusyIndicator.IsBusy = False
        Else
            Dim errorString As String = e.Result.Errors.Aggregate("", Function(current As String, term As Errors) current & term.ErrorText & vbNewLine)
            MessageBox.Show(errorString, "User Details", MessageBoxButton.OK, MessageBoxImage.Error)
            _main.BusyIndicator.IsBusy = False
        End If
    End Sub

    Private Sub NewGroupButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles NewGroupButton.MouseDown
        ' Group ID 0 asks the dialog for a top-level group, matching the DepartParentID 0 used for
        ' tree roots.
        CreateWindow(0)
    End Sub

    Private Sub NewSubGroupButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles NewSubGroupButton.MouseDown
        ' A subgroup needs a selected department node. Its DepartmentID becomes the new group's
        ' parent.
        If UserTreeView.SelectedItem IsNot Nothing AndAlso TypeOf (UserTreeView.SelectedItem.Tag) Is CompanyDepartmentResult Then
            CreateWindow(CType(UserTreeView.SelectedItem.Tag, CompanyDepartmentResult).DepartmentID)
        Else
            MessageBox.Show("Please selected a department group first", "Departments", MessageBoxButton.OK, MessageBoxImage.Information)
        End If
    End Sub

    ''' <summary>
    ''' Shows the group name dialog modally. ShowDialog returns a nullable Boolean, so the lists
    ''' reload only when the dialog result is True; False or Nothing skips the reload.
    ''' </summary>
    Private Sub CreateWindow(ByVal groupId As Integer)
        Dim newWindow As New Window
        newWindow.Content = New SubGroupName(groupId, _userCredentials)
        newWindow.Width = 400
        newWindow.Height = 280
        newWindow.ResizeMode = ResizeMode.NoResize
        newWindow.WindowStartupLocation = WindowStartupLocation.CenterScreen
        newWindow.BorderThickness = New Thickness(0)
        If newWindow.ShowDialog Then
            Refresh()
        End If
    End Sub

    Private Sub DeleteGroupButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles DeleteGroupButton.MouseDown
        If UserTreeView.SelectedItem IsNot Nothing AndAlso TypeOf (UserTreeView.SelectedItem.Tag) Is CompanyDepartmentResult Then
            ' HasItems counts both child departments and user nodes in the tree, so a group with
            ' any member or subgroup cannot be deleted from here.
            If CType(UserTreeView.SelectedItem, Telerik.Windows.Controls.RadTreeViewItem).HasItems = False Then
                Dim response As MessageBoxResult = MessageBox.Show("Delete user group " & CType(UserTreeView.SelectedItem, Telerik.Windows.Controls.RadTreeViewItem).Header & "?", "User Group", MessageBoxButton.YesNo, MessageBoxImage.Question)
                If response = MessageBoxResult.Yes Then
                    ' Stays 0 for a top-level group. Otherwise it takes the parent node's
                    ' department ID, and that parent is always a department because user nodes
                    ' never have children.
                    Dim parentGroup As Integer = 0
                    If CType(UserTreeView.SelectedItem, Telerik.Windows.Controls.RadTreeViewItem).ParentItem IsNot Nothing Then
                        parentGroup = CType(CType(UserTreeView.SelectedItem, Telerik.Windows.Controls.RadTreeViewItem).ParentItem.Tag, CompanyDepartmentResult).DepartmentID
                    End If
                    Dim department As New UserDepartment With {
                    .Active = True,
                    .CompanyID = _userCredentials.CompanyID,
                    .DepartmentParentID = parentGroup,
                    .DepartId = CType(UserTreeView.SelectedItem.Tag, CompanyDepartmentResult).DepartmentID,
                    .Method = DepartmentTypeProcedure.Delete,
                    .Name = CType(UserTreeView.SelectedItem, Telerik.Windows.Controls.RadTreeViewItem).Header,
                    .Description = "",
                    .UserID = _userCredentials.UserID}
                    ' Unlike the user operations, this request does not switch on the busy
                    ' indicator, and its completion does not clear it.
                    newUserService.DepartmentsAsync(department, _userCredentials)
                End If
            Else
                MessageBox.Show("Please remove all departments and users from the group first", "Departments", MessageBoxButton.OK, MessageBoxImage.Information)
            End If
        Else
            MessageBox.Show("Please selected a department group first", "Departments", MessageBoxButton.OK, MessageBoxImage.Information)
        End If
    End Sub

    ''' <summary>
    ''' Handles every DepartmentsCompleted on the shared client. In this file the only such request
    ''' is the group delete above, so the messages speak of deletion. Success requires both no
    ''' transport error and the result's Success flag.
    ''' </summary>
    Private Sub DeletedDepartmentComplete(ByVal sender As Object, ByVal e As DepartmentsCompletedEventArgs) Handles newUserService.DepartmentsCompleted
        Try
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success = True Then
                ToastMessage.ShowToast("User Management", "Department deleted successfully")
                Refresh()
            ElseIf e.Error IsNot Nothing Then
                MessageBox.Show(e.Error.Message, "Departments", MessageBoxButton.OK, MessageBoxImage.Information)
            Else
                MessageBox.Show("The department could not be deleted.", "Departments", MessageBoxButton.OK, MessageBoxImage.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Departments", MessageBoxButton.OK, MessageBoxImage.Information)
        End Try
    End Sub

    Public Sub GroupPermissions()
        Dim newWindow As New Window
        ' The dialog receives the department list currently held, which is Nothing before the
        ' first successful load. The lists reload only when the dialog returns True.
        newWindow.Content = New GroupPermissions(_departments, _userCredentials)
        newWindow.Width = 600
        newWindow.Height = 500
        newWindow.ResizeMode = ResizeMode.NoResize
        newWindow.WindowStartupLocation = WindowStartupLocation.CenterScreen
        newWindow.BorderThickness = New Thickness(0)
        If newWindow.ShowDialog Then
            Refresh()
        End If
    End Sub

    Private Sub New_MouseEnter(sender As Object, e As MouseEventArgs) Handles NewGroupButton.MouseEnter, NewSubGroupButton.MouseEnter
        ' Hover colours for the two create buttons. The sender is cast to Border, so these
        ' handlers only suit Border elements.
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub New_MouseLeave(sender As Object, e As MouseEventArgs) Handles NewGroupButton.MouseLeave, NewSubGroupButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    ''' <summary>
    ''' Hover colours for the delete button, restored to the darker shade on leave.
    ''' </summary>
    Private Sub Delete_MouseEnter(sender As Object, e As MouseEventArgs) Handles DeleteGroupButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(184, 83, 83))
    End Sub

    Private Sub Delete_MouseLeave(sender As Object, e As MouseEventArgs) Handles DeleteGroupButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(128, 0, 0))
    End Sub

    Private Sub newUserService_UserFunctionsCompleted(ByVal sender As Object, ByVal e As UserManagementSvc.UserFunctionsCompletedEventArgs) Handles newUserService.UserFunctionsCompleted
        ' Routes the shared completion using the action recorded before the request. Any other
        ' value leaves the completion unhandled.
        Select Case currentAction
            Case UserManagementSvc.MethodTypeProcedure.Unlock
                UnlockUserComplete(sender, e)
            Case UserManagementSvc.MethodTypeProcedure.Delete
                DeleteUserComplete(sender, e)
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Protects the last company admin from deletion. If the selected user is an admin, at least
    ''' one other admin must exist; a non-admin goes straight to confirmation. Both checks are
    ''' called directly and their results used at once, unlike the Async calls elsewhere. Any check
    ''' that reports failure stops the delete with a message.
    ''' </summary>
    Private Sub PerformDeleteAndChecks(thisUser As UserClass, selUserId As Integer)
        ' Retargets the request so that the checks and the delete both act on the selected user,
        ' not the caller.
        thisUser.UserID = selUserId
        Dim checkStartingAdmin = newUserService.CheckIfUserIsCompanyAdmin(thisUser)
        If checkStartingAdmin.Success Then
            If checkStartingAdmin.IsUserAdmin Then
                Dim checkExistingAmount = newUserService.CheckForOtherAdminsInCompany(thisUser)
                If checkExistingAmount.Success Then
                    ' For example, an admin with 0 alternate admins is refused, while an admin
                    ' with 1 alternate can be deleted after confirmation.
                    If checkExistingAmount.NumAlterateAdmins > 0 Then
                        Dim selectedUser As UserResult = UserListView.SelectedItem
                        Dim strUser As String = selectedUser.FirstName + " " + selectedUser.LastName
                        Dim result As MessageBoxResult = MessageBox.Show("Do you want to delete the user " + strUser + "?", "Delete User", MessageBoxButton.YesNo, MessageBoxImage.Question)
                        If result = MessageBoxResult.Yes Then
                            DeleteUserCall(thisUser)
                        End If
                    Else
                        MessageBox.Show("Unable to delete as this would leave no admins for the company.", "Unable to delete", MessageBoxButton.OK, MessageBoxImage.Information)
                    End If
                Else
                    MessageBox.Show("Unable to delete as number of alternative admins could not be checked.", "Unable to delete", MessageBoxButton.OK, MessageBoxImage.Information)
                End If
            Else
                Dim selectedUser As UserResult = UserListView.SelectedItem
                Dim strUser As String = selectedUser.FirstName + " " + selectedUser.LastName
                Dim result As MessageBoxResult = MessageBox.Show("Do you want to delete the user " + strUser + "?", "Delete User", MessageBoxButton.YesNo, MessageBoxImage.Question)
                If result = MessageBoxResult.Yes Then
                    DeleteUserCall(thisUser)
                End If
            End If
        Else
            MessageBox.Show("Unable to delete as the status of the selected user could not be determined.", "Unable to delete", MessageBoxButton.OK, MessageBoxImage.Information)
        End If
    End Sub

    ''' <summary>
    ''' The delete request also sets UserDetail.Active to False. The action is recorded before the
    ''' async call so that the completion reaches DeleteUserComplete.
    ''' </summary>
    Private Sub DeleteUserCall(ByVal thisUser As UserClass)
        thisUser.Method = UserManagementSvc.MethodTypeProcedure.Delete
        thisUser.UserDetail.Active = False
        currentAction = UserManagementSvc.MethodTypeProcedure.Delete
        newUserService.UserFunctionsAsync(thisUser)
        _main.BusyIndicator.IsBusy = True
    End Sub

    ''' <summary>
    ''' An admin account ranks first whatever its permissions. Otherwise the CanViewuser permission
    ''' alone grants the level that allows deleting.
    ''' </summary>
    Private Function PerformAdminCheck() As LoggedInUserRights
        If _userCredentials.AccessDetails.AdminAccount Then
            Return LoggedInUserRights.FullAdmin
        End If
        If _userCredentials.Permissions.CanViewuser Then
            Return LoggedInUserRights.NonAdminWithUserManagement
        End If
        Return LoggedInUserRights.NonAdmin
    End Function

    ''' <summary>
    ''' Matches the editor's DeleteUserSuccessFul handler signature and reloads the user and
    ''' department lists.
    ''' </summary>
    Private Sub RefreshOnDelete(sender As Object, e As EventArgs)
        Refresh()
    End Sub
End Class
