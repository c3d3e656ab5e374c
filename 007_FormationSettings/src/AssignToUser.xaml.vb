' Shows a dialog for choosing which users a form or dataset (identified by dataID and isDataset)
' is assigned to, on a tree of departments holding their users. The constructor starts two
' requests, for users and for departments. Each completion stores its list and calls BuildTree,
' which does nothing until both lists are present, so whichever reply comes second builds the
' tree. BuildTree then asks for the current assignments, and their reply checks the matching user
' nodes. Save gathers the checked user IDs and sends them back. The shared updatingTree flag keeps
' check-state changes made in code from echoing through the Checked and Unchecked handlers.
Imports System.Collections.ObjectModel
Imports System.ServiceModel
Imports System.Windows
Imports System.Windows.Input
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Telerik.Windows.Controls
Imports UserManagementServiceConnector.UserManagementSvc
Imports Telerik.Windows
Imports Themes

Public Class AssignToUser
    Inherits Window

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below receive its completion events.
    ''' </summary>
    Private WithEvents UserService As UserClient = UserManagementServiceConnector.UserManagementServiceInstance.GetNewInstance
    Private WithEvents FormsManagerService As FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance
    ''' <summary>
    ''' Both lists stay Nothing until their replies arrive. BuildTree uses that as its signal that a
    ''' list is not ready yet.
    ''' </summary>
    Private userList As ObservableCollection(Of UserResult)
    Private departmentList As ObservableCollection(Of CompanyDepartmentResult)
    Private dataID As Integer
    Private isDataset As Boolean

    Public Sub New(_dataID As Integer, _isDataset As Boolean, dataName As String)

        ' This call is required by the designer.
        InitializeComponent()

        AddHandler btnCancel.MouseEnter, AddressOf Functions.GreyButton_MouseEnter
        AddHandler btnCancel.MouseLeave, AddressOf Functions.GreyButton_MouseLeave
        AddHandler btnSave.MouseEnter, AddressOf Functions.BlueButton_MouseEnter
        AddHandler btnSave.MouseLeave, AddressOf Functions.BlueButton_MouseLeave

        ' One request object carries the security data and the company and user IDs, and is used
        ' for both calls. Its UserDetail has Active set to True.
        Dim tmpUser = New UserClass
        tmpUser.UserSecurity = UserManagementServiceConnector.Globals.SecurityData
        tmpUser.CompanyID = UserManagementServiceConnector.Globals.CompanyID
        tmpUser.UserID = UserManagementServiceConnector.Globals.UserID
        tmpUser.AccessDetails = New UserAcces()
        tmpUser.UserDetail = New PersonalDetails()
        tmpUser.UserDetail.Active = True

        ' The busy indicator is cleared only by an error reply or by the reply to
        ' GetAssignedUsersAsync, which BuildTree sends once both lists are loaded.
        myBusyIndicator.IsBusy = True
        userList = Nothing
        UserService.ListUsersAsync(tmpUser)

        departmentList = Nothing
        UserService.CompanyDepartmentsListGetbyCompanyIdAsync(tmpUser)

        dataID = _dataID
        isDataset = _isDataset

        TxtTitle.Text = "Assign " & dataName & " To Users"
    End Sub

    Private Sub UserService_ListUsersCompleted(sender As Object, e As ListUsersCompletedEventArgs) Handles UserService.ListUsersCompleted
        ' On a transport error the list stays Nothing, so the BuildTree call below returns without
        ' building anything.
        If e IsNot Nothing AndAlso e.Error IsNot Nothing Then
            myBusyIndicator.IsBusy = False
        End If
        If e IsNot Nothing AndAlso e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            userList = e.Result
            ' A single result that carries errors is an error reply, not a user. Its first message
            ' is shown and the dialog closes with DialogResult False.
            If userList.Count = 1 Then
                If userList(0).Errors.Count > 0 Then
                    MessageBox.Show(userList(0).Errors(0).ErrorText)
                    userList = Nothing
                    Me.DialogResult = False
                End If
            End If
        End If
        BuildTree()
    End Sub

    Private Sub UserService_CompanyDepartmentsListGetbyCompanyIdCompleted(sender As Object, e As CompanyDepartmentsListGetbyCompanyIdCompletedEventArgs) Handles UserService.CompanyDepartmentsListGetbyCompanyIdCompleted
        If e IsNot Nothing AndAlso e.Error IsNot Nothing Then
            myBusyIndicator.IsBusy = False
        End If
        If e IsNot Nothing AndAlso e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            departmentList = e.Result
            ' Uses the same single-result error convention as the user list.
            If departmentList.Count = 1 Then
                If departmentList(0).Errors.Count > 0 Then
                    MessageBox.Show(departmentList(0).Errors(0).ErrorText)
                    departmentList = Nothing
                    Me.DialogResult = False
                End If
            End If
        End If
        BuildTree()
    End Sub

    Private Sub BuildTree()

        ' Runs only once both replies have stored their lists. Clearing the items first means the
        ' tree starts empty each time it is built.
        If userList IsNot Nothing And departmentList IsNot Nothing Then

            UserTreeView.Items.Clear()

            For Each dept In departmentList
                ' Departments with DepartParentID 0 are roots. AddItemCheckForChildren attaches
                ' all their descendants under them.
                If dept.DepartParentID = 0 Then
                    UserTreeView.Items.Add(AddItemCheckForChildren(dept))
                End If
            Next

            For Each user In userList

                ' A user with no departments gets a single node at the root of the tree.
                If user.Departments.Count = 0 Then ' check in unassigned department
                    Dim item = New RadTreeViewItem With {.Tag = user, .Header = user.FirstName & " " & user.LastName,
                                                         .DefaultImageSrc = New Uri("/Formation;component/Images/singleUserIcon.png", UriKind.Relative), .Cursor = Cursors.Hand}
                    UserTreeView.Items.Add(item)
                Else
                    ' A user in several departments gets one node under each department. Each
                    ' node's Tag is the same UserResult, so all the nodes share a UserID. If a
                    ' department's node cannot be found, the user is left out of that department.
                    For Each dep In user.Departments
                        Dim item = New RadTreeViewItem With {.Tag = user, .Header = user.FirstName & " " & user.LastName,
                                                             .DefaultImageSrc = New Uri("/Formation;component/Images/singleUserIcon.png", UriKind.Relative), .Cursor = Cursors.Hand}

                        'FINDING ITEM PARENT
                        Dim parent As RadTreeViewItem = FindTreeItem(dep.DepartmentID, UserTreeView)

                        If Not parent Is Nothing Then
                            parent.Items.Add(item)
                        End If
                    Next
                End If

            Next
            UserTreeView.ExpandAll()
            ' Asked only after the tree exists, so that the reply can check user nodes that are
            ' already in place.
            FormsManagerService.GetAssignedUsersAsync(dataID, isDataset, FormsManagerServiceConnector.Globals.SecurityData)
        End If
    End Sub

    ''' <summary>
    ''' AddItemCheckForChildren function
    ''' </summary>
    Private Function AddItemCheckForChildren(group As CompanyDepartmentResult) As RadTreeViewItem
        Dim item As New RadTreeViewItem With {.Tag = group, .Header = group.DepartmentName,
                                                .DefaultImageSrc = New Uri("/Formation;component/Images/Creator/group.png", UriKind.Relative), .Cursor = Cursors.Hand}

        item.IsDropAllowed = True

        ' Finds the direct children by matching DepartParentID to this DepartmentID and recurses
        ' into each one. For example, departments 5 (parent 0) and 7 (parent 5) give root 5 with
        ' child 7.
        Dim children = departmentList.Where(Function(c) c.DepartParentID.Equals(group.DepartmentID)).ToList()

        If (children.Count > 0) Then

            For Each child In children
                item.Items.Add(AddItemCheckForChildren(child))
            Next

        End If

        Return item
    End Function

    ''' <summary>
    ''' FindTreeItem function
    ''' </summary>
    Private Function FindTreeItem(parentId As Integer, treeItem As Object) As RadTreeViewItem
        ' Depth-first search that descends only through department nodes and skips user nodes. It
        ' returns the first department node whose DepartmentID matches, or Nothing.
        For Each item As RadTreeViewItem In treeItem.Items
            If TypeOf item.Tag Is CompanyDepartmentResult Then
                If CType(item.Tag, CompanyDepartmentResult).DepartmentID = parentId Then
                    Return item
                ElseIf (item.Items.Count > 0) Then

                    'FIND a possible solution TO FIND in child first 
                    Dim retItem = FindTreeItem(parentId, item)

                    If Not retItem Is Nothing Then
                        Return retItem
                    End If

                End If
            End If
        Next
        Return Nothing
    End Function

    Private updatingTree As Boolean
    ''' <summary>
    ''' Sets IsChecked on every user node with the given ID wherever it sits, because no branch
    ''' returns a found item and the walk covers the whole tree. updatingTree is set just before
    ''' each assignment so the check handlers ignore the events it raises. Each level of the walk
    ''' clears the flag when its loop ends.
    ''' </summary>
    Private Function ToggleUserInTree(userid As Integer, treeItem As Object, toSelect As Boolean) As RadTreeViewItem
        For Each item As RadTreeViewItem In treeItem.Items
            If TypeOf item.Tag Is UserResult Then
                If CType(item.Tag, UserResult).UserID = userid Then
                    updatingTree = True
                    item.IsChecked = toSelect
                End If
            Else
                If (item.Items.Count > 0) Then

                    'FIND a possible solution TO FIND in child first 
                    Dim retItem = ToggleUserInTree(userid, item, toSelect)

                    If Not retItem Is Nothing Then
                        Return retItem
                    End If

                End If
            End If
        Next
        updatingTree = False
        Return Nothing
    End Function

    ''' <summary>
    ''' Filled by GetAssignedUsers on each save. It holds each checked user ID once.
    ''' </summary>
    Dim assignedUsersList As ObservableCollection(Of Integer)
    ''' <summary>
    ''' Walks the whole tree and adds the ID of every checked user node. A user checked under two
    ''' departments, such as ID 12, is still added only once because of the Contains test.
    ''' </summary>
    Private Function GetAssignedUsers(treeItem) As RadTreeViewItem

        For Each item As RadTreeViewItem In treeItem.Items
            If TypeOf item.Tag Is UserResult Then
                If item.IsChecked Then

                    Dim userId As Integer = item.Tag.UserID
                    If Not assignedUsersList.Contains(userId) Then
                        assignedUsersList.Add(userId)
                    End If

                End If
            Else
                If (item.Items.Count > 0) Then

                    Dim retItem = GetAssignedUsers(item)

                    If Not retItem Is Nothing Then
                        Return retItem
                    End If

                End If
            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Handles both MouseDown and MouseUp. The dialog closes only when Functions.isClicked accepts
    ''' the event.
    ''' </summary>
    Private Sub btnCancel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles btnCancel.MouseDown, btnCancel.MouseUp
        If Functions.isClicked(sender, e) Then
            Me.DialogResult = False
        End If
    End Sub

    Private Sub btnSave_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles btnSave.MouseDown, btnSave.MouseUp
        If Functions.isClicked(sender, e) Then
            myBusyIndicator.IsBusy = True

            ' A fresh list on each save keeps IDs from an earlier attempt out of the request.
            assignedUsersList = New ObservableCollection(Of Integer)
            GetAssignedUsers(UserTreeView)

            FormsManagerService.AssignToUserAsync(dataID, isDataset, assignedUsersList, FormsManagerServiceConnector.Globals.SecurityData)
        End If
    End Sub

    Private Sub FormsManagerService_GetAssignedUsersCompleted(sender As Object, e As GetAssignedUsersCompletedEventArgs) Handles FormsManagerService.GetAssignedUsersCompleted
        myBusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            Dim dtRes = e.Result

            ' Each entry in DataTablesList is used as a user ID. Checking it marks every copy of
            ' that user in the tree.
            For Each userId In dtRes.DataTablesList
                ToggleUserInTree(userId, UserTreeView, True)
            Next
        End If
    End Sub

    Private Sub UserTreeView_Checked(sender As Object, e As RadRoutedEventArgs) Handles UserTreeView.Checked
        ' Skips changes made by ToggleUserInTree. A check made by the user is copied to all of
        ' that user's other nodes, keeping the copies in step.
        If Not updatingTree Then
            If e.Source.item IsNot Nothing Then
                If TypeOf e.Source.item.Tag Is UserResult Then
                    Dim user As UserResult = e.Source.item.Tag
                    ToggleUserInTree(user.UserID, UserTreeView, True)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the Checked handler, clearing every copy of the user that was unchecked.
    ''' </summary>
    Private Sub UserTreeView_Unchecked(sender As Object, e As RadRoutedEventArgs) Handles UserTreeView.Unchecked
        If Not updatingTree Then
            If e.Source.item IsNot Nothing Then
                If TypeOf e.Source.item.Tag Is UserResult Then
                    Dim user As UserResult = e.Source.item.Tag
                    ToggleUserInTree(user.UserID, UserTreeView, False)
                End If
            End If
        End If
    End Sub

    Private Sub FormsManagerService_AssignToUserCompleted(sender As Object, e As AssignToUserCompletedEventArgs) Handles FormsManagerService.AssignToUserCompleted
        myBusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            ' On success the toast is shown and DialogResult True closes the dialog. On failure
            ' the first error is shown and the dialog stays open for another try.
            If e.Result.Success Then
                ToastMessage.ShowToast("Updated", "Users Assigned Succesfully")
                Me.DialogResult = True
            Else
                MessageBox.Show(e.Result.Errors(0).errorText)
            End If
        Else
            MessageBox.Show(e.Error.Message)
        End If
    End Sub
End Class
