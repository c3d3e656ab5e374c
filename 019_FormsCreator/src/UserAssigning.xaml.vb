' Lets the user pick which users are assigned to one form, in a dialog that shows the company's
' departments as a tree with users placed under them. Loading is a chain of service calls: Refresh
' asks for users, the users handler looks up the form owner and asks for departments, and the
' departments handler asks for the form's current assignments. The last handler builds the tree
' and ticks users who are already assigned. The fields filled along the chain are shared state
' read by PopulateUserTree, so the tree is only built once all three replies have arrived. Saving
' adds the form owner when one was found, collects every ticked user from the tree, sends the
' list, and closes the window with DialogResult True when the service returns a result.
Imports UserManagementServiceConnector.UserManagementSvc
Imports UserManagementServiceConnector
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports FormsCreatorServiceConnector
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports Telerik.Windows.Controls

Partial Public Class UserAssigning


#Region "Declarations"
    Dim _userCredentials As UserClass
    Dim _users As ObservableCollection(Of UserResult)
    Dim _departments As ObservableCollection(Of CompanyDepartmentResult)
    Dim _formDetail As FormStructureClass
    ''' <summary>
    ''' Reused across saves and cleared at the start of each one; it can hold the same ID twice when
    ''' a user appears under two ticked departments.
    ''' </summary>
    Dim _newFormAssignedUsers As New ObservableCollection(Of Integer)
    Dim _assignedUsers As ObservableCollection(Of AssignUserFormListResult)
    ' WebService
    Private WithEvents newUserService As UserManagementSvc.UserClient = UserManagementServiceConnector.UserManagementServiceInstance.GetNewInstance
    Private WithEvents newFormsCreationService As FormsCreationServiceClient = FormsCreatorServiceConnector.FormsCreatorServiceInstance.GetNewInstance
#End Region

    ''' <summary>
    ''' Stays 0 when the owner lookup fails, in which case no user is held back from the tree as the
    ''' owner.
    ''' </summary>
    Dim _FormOwnerID As Integer = 0
    ''' <summary>
    ''' Set while the tree is built to the user whose ID matches _FormOwnerID. That user gets no
    ''' tree node, so ReAddFormOwner puts them back into the saved list.
    ''' </summary>
    Private Property FormOwnerObj As UserManagementServiceConnector.UserManagementSvc.UserResult

    Public Sub New(ByVal userCredentials As UserClass, ByVal formDetail As FormStructureClass)
        InitializeComponent()
        GroupTextBox.Text = formDetail.FormName
        _formDetail = formDetail
        _userCredentials = userCredentials
        ' Starts loading in the constructor, so the form detail and credentials must already be
        ' stored when the first reply arrives.
        Refresh()
    End Sub


#Region "Refresh"


    ''' <summary>
    ''' Starts a chain of three calls: users, then departments, then the form's current assignments.
    ''' The busy indicator is cleared when a call fails, in the assignment handler, or when a handler
    ''' throws.
    ''' </summary>
    Public Sub Refresh()
        BusyIndicator.IsBusy = True
        newUserService.ListUsersAsync(_userCredentials)
    End Sub

    ''' <summary>
    ''' Retrive Users
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub GetUsers(sender As Object, e As ListUsersCompletedEventArgs) Handles newUserService.ListUsersCompleted
        Try
            If e.Error Is Nothing Then
                If Not e.Result Is Nothing Then
                    ' When the result is Nothing without an error, the chain stops here with no
                    ' message and the busy indicator is cleared.
                    _users = e.Result
                    Dim listSettings As New UserClass
                    ' The department request is built from Globals rather than from the
                    ' credentials passed to the constructor.
                    listSettings.UserID = Globals.UserId
                    listSettings.CompanyID = Globals.CompanyId
                    listSettings.UserSecurity = UserManagementServiceConnector.Globals.SecurityData

                    ' This is a blocking call made inside the async handler. It must finish before
                    ' PopulateUserTree runs, because the tree uses _FormOwnerID to leave the owner
                    ' out; placing it before the department request guarantees that. If it throws,
                    ' the catch below ends the chain.
                    GetFormOwnerID()

                    newUserService.CompanyDepartmentsListGetbyCompanyIdAsync(listSettings)

                Else
                    BusyIndicator.IsBusy = False
                End If
            Else
                BusyIndicator.IsBusy = False
                MessageBox.Show(e.Error.Message, "Users", MessageBoxButton.OK, MessageBoxImage.Information)
            End If
        Catch ex As Exception
            BusyIndicator.IsBusy = False
            MessageBox.Show(ex.Message, "Users", MessageBoxButton.OK, MessageBoxImage.Information)
        End Try
    End Sub

    Private Sub GetDepartments(sender As Object, e As CompanyDepartmentsListGetbyCompanyIdCompletedEventArgs) Handles newUserService.CompanyDepartmentsListGetbyCompanyIdCompleted
        Try
            If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
                _departments = e.Result

                Dim assignedUsers As New AssignUserFormList
                assignedUsers.CompanyID = Globals.CompanyId
                assignedUsers.FormID = _formDetail.FormID
                assignedUsers.Security = FormsCreatorServiceConnector.Globals.SecurityData
                newFormsCreationService.ListuersAssignedByFormIDAsync(assignedUsers)
            Else
                BusyIndicator.IsBusy = False
            End If
        Catch ex As Exception
            BusyIndicator.IsBusy = False
            MessageBox.Show(ex.Message, "Users", MessageBoxButton.OK, MessageBoxImage.Information)
        End Try
    End Sub

    ''' <summary>
    ''' This is the final link of the load chain and always clears the busy indicator. An error or
    ''' an empty result leaves the tree unbuilt, with no message shown.
    ''' </summary>
    Private Sub GotAssignedForms(sender As Object, e As ListuersAssignedByFormIDCompletedEventArgs) Handles newFormsCreationService.ListuersAssignedByFormIDCompleted
        Try
            If e.Error Is Nothing Then
                If Not e.Result Is Nothing Then
                    _assignedUsers = e.Result
                    PopulateUserTree()
                End If
            End If
            BusyIndicator.IsBusy = False
        Catch ex As Exception
            BusyIndicator.IsBusy = False
            MessageBox.Show(ex.Message, "Users", MessageBoxButton.OK, MessageBoxImage.Information)
        End Try
    End Sub

#End Region

#Region "Build Structure"

    ''' <summary>
    ''' Builds a department node and, recursively, nodes for every department whose DepartParentID
    ''' equals this one's DepartmentID. For example, departments 5 and 7 with parent 3 both end up
    ''' under department 3's node.
    ''' </summary>
    Private Function AddItemCheckForChildren(ByVal group As UserManagementSvc.CompanyDepartmentResult) As Telerik.Windows.Controls.RadTreeViewItem
        Dim newTreeItem = New Telerik.Windows.Controls.RadTreeViewItem()
        newTreeItem.Tag = group
        newTreeItem.Header = group.DepartmentName
        newTreeItem.DefaultImageSrc = New Uri("/Formation;component/Images/Creator/group.png", UriKind.Relative)
        newTreeItem.Cursor = Cursors.Hand
        newTreeItem.IsDropAllowed = True

        Dim items = (From b In _departments
                   Where b.DepartParentID.Equals(group.DepartmentID)).ToList
        If items.Count > 0 Then

            For Each item In items
                newTreeItem.Items.Add(AddItemCheckForChildren(item))
            Next
        End If

        Return newTreeItem
    End Function

    ''' <summary>
    ''' Rebuilds the tree from scratch. Root departments are those with DepartParentID 0, and a
    ''' department whose parent is missing from the list never appears.
    ''' </summary>
    Private Sub PopulateUserTree()
        UserTreeView.Items.Clear()

        For Each group In _departments
            If group.DepartParentID = 0 Then
                UserTreeView.Items.Add(AddItemCheckForChildren(group))
            End If
        Next

        ' Users with no department go at the root. Other users get one node per department they
        ' belong to, so a user in two departments appears twice. A node is dropped when
        ' FindTreeItem finds no matching department.
        For Each user In _users
            If user.Departments.Count = 0 Then
                Dim newUserTreeItem As Telerik.Windows.Controls.RadTreeViewItem
                If user.UserID <> _FormOwnerID Then
                    newUserTreeItem = New Telerik.Windows.Controls.RadTreeViewItem()
                    newUserTreeItem.Tag = user
                    newUserTreeItem.Header = user.FirstName & " " & user.LastName
                    newUserTreeItem.DefaultImageSrc = New Uri("/Formation;component/Images/singleUserIcon.png", UriKind.Relative)
                    newUserTreeItem.Cursor = Cursors.Hand
                    UserTreeView.Items.Add(newUserTreeItem)
                Else
                    FormOwnerObj = user
                End If
            Else
                For Each group In user.Departments
                    If user.UserID <> _FormOwnerID Then
                        Dim newUserTreeItem As Telerik.Windows.Controls.RadTreeViewItem
                        newUserTreeItem = New Telerik.Windows.Controls.RadTreeViewItem()
                        newUserTreeItem.Tag = user
                        newUserTreeItem.Header = user.FirstName & " " & user.LastName
                        newUserTreeItem.DefaultImageSrc = New Uri("/Formation;component/Images/singleUserIcon.png", UriKind.Relative)
                        newUserTreeItem.Cursor = Cursors.Hand

                        Dim ParentNode = FindTreeItem(group.DepartmentID, UserTreeView)
                        If Not ParentNode Is Nothing Then
                            ParentNode.Items.Add(newUserTreeItem)
                        End If
                    Else
                        FormOwnerObj = user
                    End If
                Next
            End If
        Next

        ' Only the first ID in each assignment record is used, and FindUserInTree ticks only the
        ' first matching node in depth-first order. An empty UserID collection makes First throw,
        ' which is caught in GotAssignedForms.
        For Each assignedFormGroup In _assignedUsers
            Dim UserItem = FindUserInTree(assignedFormGroup.FormsReturn.UserID.First, UserTreeView)
            If Not UserItem Is Nothing Then
                UserItem.IsChecked = True
            End If
        Next

        UserTreeView.ExpandAll()

    End Sub

#End Region

    ''' <summary>
    ''' Compares UserIDs despite the parameter name. It recurses only into nodes that are not users,
    ''' because user nodes have no children here. It returns Nothing when no match exists.
    ''' </summary>
    Private Function FindUserInTree(ByVal formId As Integer, ByVal treeItem As Object) As Telerik.Windows.Controls.RadTreeViewItem
        ' treeItem is Object so that both the tree view and a tree item can be passed in; Items is
        ' resolved by late binding.
        For Each item As Telerik.Windows.Controls.RadTreeViewItem In treeItem.Items
            If TypeOf (item.Tag) Is UserManagementSvc.UserResult Then
                If CType(item.Tag, UserManagementSvc.UserResult).UserID = formId Then
                    Return item
                End If
            Else
                If item.Items.Count > 0 Then
                    Dim foundItem = FindUserInTree(formId, item)
                    If Not foundItem Is Nothing Then
                        Return foundItem
                    End If
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Searches department nodes depth-first and skips user nodes entirely. Because users are added
    ''' after all departments, a department's children at this point are departments only.
    ''' </summary>
    Private Function FindTreeItem(ByVal parentId As Integer, ByVal treeItem As Object) As Telerik.Windows.Controls.RadTreeViewItem
        For Each item As Telerik.Windows.Controls.RadTreeViewItem In treeItem.Items
            If TypeOf (item.Tag) Is UserManagementSvc.CompanyDepartmentResult Then
                If CType(item.Tag, UserManagementSvc.CompanyDepartmentResult).DepartmentID = parentId Then
                    Return item
                End If
                If item.Items.Count > 0 Then
                    Dim foundItem = FindTreeItem(parentId, item)
                    If Not foundItem Is Nothing Then
                        Return foundItem
                    End If
                End If
            End If
        Next
        Return Nothing
    End Function

#Region "Create Button Styles"
    Private Sub CancelButton_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles CancelButton.MouseUp
        ' Requires the control's direct parent to be a Window; any other parent makes this cast
        ' fail.
        CType(Me.Parent, Window).DialogResult = False
    End Sub

    ''' <summary>
    ''' Hover handlers swap the Border background between a lighter and a darker shade. SaveButton
    ''' uses the same pattern under the Logon names.
    ''' </summary>
    Private Sub CancelButton_MouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles CancelButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub
    Private Sub CancelButton_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles CancelButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    Private Sub LogonButton_MouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles SaveButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub
    Private Sub LogonButton_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles SaveButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub
#End Region

    ''' <summary>
    ''' The busy indicator is not turned on here, although SavedUserstoForm turns it off.
    ''' </summary>
    Private Sub SaveButton_MouseLeftButtonUp(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles SaveButton.MouseLeftButtonUp

        _newFormAssignedUsers.Clear()
        ' The owner is added first because the tree has no node for them, so LookForSelectedForms
        ' can never pick them up.
        ReAddFormOwner()

        LookForSelectedForms(UserTreeView)

        Dim formRelationship As New AssignUserFormList
        formRelationship.CompanyID = Globals.CompanyId
        formRelationship.UserID = _newFormAssignedUsers
        formRelationship.FormID = _formDetail.FormID
        formRelationship.Security = FormsCreatorServiceConnector.Globals.SecurityData


        ' The list sent replaces the assignment set for the form; the result is handled in
        ' SavedUserstoForm.
        newFormsCreationService.ListuersByFormIDAsync(formRelationship)


    End Sub

    Private Sub ReAddFormOwner()
        If Not FormOwnerObj Is Nothing Then
            _newFormAssignedUsers.Add(FormOwnerObj.UserID)
        End If
    End Sub

    ''' <summary>
    ''' Recurses through non-user nodes and records every user node whose CheckState has a nonzero
    ''' numeric value.
    ''' </summary>
    Private Sub LookForSelectedForms(ByVal treeItem As Object)
        For Each item As Telerik.Windows.Controls.RadTreeViewItem In treeItem.Items
            If TypeOf (item.Tag) Is UserManagementSvc.UserResult Then
                If CInt(item.CheckState) <> 0 Then
                    _newFormAssignedUsers.Add(CType(item.Tag, UserManagementSvc.UserResult).UserID)
                End If
            Else
                If item.Items.Count > 0 Then
                    LookForSelectedForms(item)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The window closes only when there is no error and the result is non-null. A null result
    ''' leaves the dialog open with no message.
    ''' </summary>
    Private Sub SavedUserstoForm(sender As Object, e As ListuersByFormIDCompletedEventArgs) Handles newFormsCreationService.ListuersByFormIDCompleted
        Try
            If e.Error Is Nothing Then
                If Not e.Result Is Nothing Then
                    Themes.ToastMessage.ShowToast("User Assignment", "Saved Successfully")
                    CType(Me.Parent, Window).DialogResult = True
                End If
            Else
                MessageBox.Show(e.Error.Message, "User Assignment", MessageBoxButton.OK, MessageBoxImage.Information)
            End If
            BusyIndicator.IsBusy = False
        Catch ex As Exception
            BusyIndicator.IsBusy = False
            MessageBox.Show(ex.Message, "Users", MessageBoxButton.OK, MessageBoxImage.Information)
        End Try
    End Sub

    ''' <summary>
    ''' The service reports the outcome in Success. When Success is false, _FormOwnerID keeps its
    ''' previous value.
    ''' </summary>
    Private Sub GetFormOwnerID()
        Dim listSettings As New UserClass
        listSettings.UserID = Globals.UserId
        listSettings.CompanyID = Globals.CompanyId
        listSettings.UserSecurity = UserManagementServiceConnector.Globals.SecurityData
        listSettings.FormID = _formDetail.FormID

        Dim formOwner = newUserService.GetFormOwnerIdForForm(listSettings)
        If formOwner.Success = True Then
            _FormOwnerID = formOwner.FormOwnerID
        End If

    End Sub

End Class
