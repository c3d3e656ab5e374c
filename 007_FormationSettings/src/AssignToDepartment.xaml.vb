' Lets the user pick which user groups (company departments) a data item or dataset is assigned
' to. The constructor requests the department list. Its completion handler builds a checkable tree
' from the parent/child ids, and the tree build then requests the item's current assignments,
' whose completion checks the matching nodes. Saving walks the tree, collects the checked
' department ids and sends them to the forms service. The shared flag _updatingTree marks checkbox
' changes made by code so that the Checked/Unchecked handlers ignore them.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Input
Imports FormsManagerServiceConnector
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports UserManagementServiceConnector
Imports UserManagementServiceConnector.UserManagementSvc
Imports Telerik.Windows
Imports Telerik.Windows.Controls


Public Class AssignToDepartment
    ''' <summary>
    ''' Each dialog gets its own service clients, declared WithEvents so the Handles clauses below
    ''' bind to their completion events.
    ''' </summary>
    Private WithEvents UserService As UserClient = UserManagementServiceInstance.GetNewInstance()
    Private WithEvents FormsManagerService As FormsManagerServiceClient = FormsManagerServiceInstance.GetNewInstance()
    ''' <summary>
    ''' Flat department list from the service; set to Nothing when the call fails or returns an
    ''' error record, which leaves the tree empty.
    ''' </summary>
    Private _departmentList As ObservableCollection(Of UserManagementSvc.CompanyDepartmentResult)
    Private _dataId As Integer
    Private _isDataset As Boolean
    ''' <summary>
    ''' Raised just before code sets IsChecked so the tree's Checked/Unchecked handlers can tell
    ''' programmatic changes from user clicks.
    ''' </summary>
    Private _updatingTree As Boolean
    ''' <summary>
    ''' Recreated on every save and filled by GetAssignedDepartments.
    ''' </summary>
    Private _assignedDepartmentList As ObservableCollection(Of Integer)

    Public Sub New(dataId As Integer, isDataset As Boolean, dataName As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        AddHandler btnCancel.MouseEnter, AddressOf Themes.Functions.GreyButton_MouseEnter
        AddHandler btnCancel.MouseLeave, AddressOf Themes.Functions.GreyButton_MouseLeave

        AddHandler btnSave.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler btnSave.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave

        ' The request carries the current company, user and security data from the connector's
        ' globals, and marks the detail as Active.
        Dim req As New UserClass With {
                .UserSecurity = UserManagementServiceConnector.Globals.SecurityData, .CompanyID = UserManagementServiceConnector.Globals.CompanyID, .UserID = UserManagementServiceConnector.Globals.UserID,
                .AccessDetails = New UserAcces, .UserDetail = New PersonalDetails
            }
        req.UserDetail.Active = True
        ' The busy indicator stays on across both loads; only GetAssignedDepartmentsCompleted or
        ' AssignToDepartmentsCompleted turns it off.
        myBusyIndicator.IsBusy = True
        _departmentList = Nothing
        UserService.CompanyDepartmentsListGetbyCompanyIdAsync(req)

        ' Read later by BuildTree and by the save handler when they call the forms service.
        _dataId = dataId
        _isDataset = isDataset

        TxtTitle.Text = "Assign " & dataName & " To User Groups"

    End Sub

    Private Sub UserService_CompanyDepartmentsListGetbyCompanyIdCompleted(sender As Object, e As CompanyDepartmentsListGetbyCompanyIdCompletedEventArgs) Handles UserService.CompanyDepartmentsListGetbyCompanyIdCompleted
        If e IsNot Nothing Then
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                _departmentList = e.Result
                ' A one-element result whose first entry carries errors is treated as a failure:
                ' the first error is shown, the list is dropped and the dialog closes with False.
                If _departmentList.Count = 1 Then
                    If _departmentList(0).Errors.Count > 0 Then
                        MessageBox.Show(_departmentList(0).Errors(0).ErrorText)
                        _departmentList = Nothing
                        DialogResult = False
                    End If
                End If
            End If
        End If
        ' Runs even after a failed load, so the tree is cleared and the assignment request is
        ' still made.
        BuildTree()
    End Sub

    Private Sub BuildTree()
        DepartmentTreeView.Items.Clear()
        If _departmentList IsNot Nothing Then
            For Each group In _departmentList
                ' Only departments with parent id 0 become roots; the rest are attached under
                ' their parents by AddItemCheckForChildren. For example, A(id 1, parent 0) and
                ' B(id 2, parent 1) give root A with child B.
                If group.DepartParentID = 0 Then
                    DepartmentTreeView.Items.Add(AddItemCheckForChildren(group))
                End If
            Next
        End If
        DepartmentTreeView.ExpandAll()
        ' Requested only once the tree exists, so the returned ids have nodes to check.
        FormsManagerService.GetAssignedDepartmentsAsync(_dataId, _isDataset, FormsManagerServiceConnector.Globals.SecurityData)
    End Sub

    Private Function AddItemCheckForChildren(group As UserManagementSvc.CompanyDepartmentResult) As RadTreeViewItem
        Dim item As New RadTreeViewItem() With {
            .Tag = group, .Header = group.DepartmentName,
            .DefaultImageSrc = New Uri("/Formation;component/Images/Creator/group.png", UriKind.Relative),
            .Cursor = Cursors.Hand, .IsDropAllowed = True
            }

        ' Finds direct children by scanning the whole list for entries whose parent id equals this
        ' department's id, then recurses into each.
        Dim children = _departmentList.Where(Function(b) b.DepartParentID.Equals(group.DepartmentID)).ToList
        If children.Count > 0 Then
            For Each child In children
                item.Items.Add(AddItemCheckForChildren(child))
            Next
        End If
        Return item
    End Function

    ''' <summary>
    ''' Depth-first search for the first node whose department id equals parentId; it does not
    ''' search below a matching node and returns Nothing when no node matches.
    ''' </summary>
    Private Function FindTreeItem(parentId As Integer, treeItem As Object) As RadTreeViewItem

        For Each item As RadTreeViewItem In treeItem.Items
            If TypeOf item.Tag Is UserManagementSvc.CompanyDepartmentResult Then
                If DirectCast(item.Tag, UserManagementSvc.CompanyDepartmentResult).DepartmentID = parentId Then
                    Return item
                ElseIf item.Items.Count > 0 Then
                    Dim resultItem As RadTreeViewItem = FindTreeItem(parentId, item)
                    If resultItem IsNot Nothing Then
                        Return resultItem
                    End If
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Visits every node rather than stopping at the first match, so each node carrying that
    ''' department id gets the new check state.
    ''' </summary>
    Private Sub ToggleDepartmentInTree(departmentId As Integer, treeItem As Object, toSelect As Boolean)
        For Each item As RadTreeViewItem In treeItem.Items
            If TypeOf item.Tag Is UserManagementSvc.CompanyDepartmentResult Then
                If DirectCast(item.Tag, UserManagementSvc.CompanyDepartmentResult).DepartmentID = departmentId Then
                    _updatingTree = True
                    item.IsChecked = toSelect
                End If
                If item.Items.Count > 0 Then
                    ToggleDepartmentInTree(departmentId, item, toSelect)
                End If
            End If
        Next
        ' Cleared at the end of each call, including the recursive calls.
        _updatingTree = False
    End Sub

    ''' <summary>
    ''' Adds each checked department id to _assignedDepartmentList, skipping ids already present,
    ''' and recurses through the children.
    ''' </summary>
    Private Sub GetAssignedDepartments(treeItem As Object)

        For Each item As RadTreeViewItem In treeItem.Items
            If TypeOf item.Tag Is UserManagementSvc.CompanyDepartmentResult Then
                ' Any state other than Off counts, so partly checked (indeterminate) parents are
                ' saved as assigned too.
                If item.CheckState <> Telerik.Windows.Controls.ToggleState.Off Then
                    Dim depId As Integer = DirectCast(item.Tag, UserManagementSvc.CompanyDepartmentResult).DepartmentID
                    If Not _assignedDepartmentList.Contains(depId) Then
                        _assignedDepartmentList.Add(depId)
                    End If
                End If
                If item.Items.Count > 0 Then
                    GetAssignedDepartments(item)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Wired to both MouseDown and MouseUp; Themes.Functions.isClicked decides whether the pair
    ''' forms a click.
    ''' </summary>
    Private Sub btnCancel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles btnCancel.MouseDown, btnCancel.MouseUp
        If Themes.Functions.isClicked(sender, e) Then
            DialogResult = False
        End If
    End Sub

    Private Sub btnSave_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles btnSave.MouseDown, btnSave.MouseUp
        If Themes.Functions.isClicked(sender, e) Then
            myBusyIndicator.IsBusy = True
            ' A fresh list per save, so ids from an earlier attempt are not resent.
            _assignedDepartmentList = New ObservableCollection(Of Integer)
            GetAssignedDepartments(DepartmentTreeView)
            FormsManagerService.AssignToDepartmentsAsync(_dataId, _isDataset, _assignedDepartmentList, FormsManagerServiceConnector.Globals.SecurityData)
        End If
    End Sub

    ''' <summary>
    ''' Ends the loading started in the constructor; DataTablesList holds the department ids already
    ''' assigned to this item.
    ''' </summary>
    Private Sub GetAssignedDepartmentsCompleted(sender As Object, e As FormsManagerSvc.GetAssignedDepartmentsCompletedEventArgs) Handles FormsManagerService.GetAssignedDepartmentsCompleted
        myBusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            For Each departmentId In e.Result.DataTablesList
                ToggleDepartmentInTree(departmentId, DepartmentTreeView, True)
            Next
        End If
    End Sub

    Private Sub DepartmentTreeView_Checked(sender As Object, e As RadRoutedEventArgs) Handles DepartmentTreeView.Checked
        ' Acts only on user changes to a node whose tag is a UserResult, and passes its UserID as
        ' the id to check throughout the tree.
        If Not _updatingTree AndAlso e.Source.item IsNot Nothing AndAlso TypeOf e.Source.item.Tag Is UserManagementSvc.UserResult Then
            Dim item As UserManagementSvc.UserResult = TryCast(e.Source.item.Tag, UserManagementSvc.UserResult)
            ToggleDepartmentInTree(item.UserID, DepartmentTreeView, True)
        End If
    End Sub

    Private Sub DepartmentTreeView_Unchecked(sender As Object, e As RadRoutedEventArgs) Handles DepartmentTreeView.Unchecked
        ' Mirrors the Checked handler, clearing nodes that match the UserID.
        If Not _updatingTree AndAlso e.Source.item IsNot Nothing AndAlso TypeOf e.Source.item.Tag Is UserManagementSvc.UserResult Then
            Dim item As UserManagementSvc.UserResult = TryCast(e.Source.item.Tag, UserManagementSvc.UserResult)
            ToggleDepartmentInTree(item.UserID, DepartmentTreeView, False)
        End If
    End Sub

    ''' <summary>
    ''' On success the dialog shows a toast and closes with True. A service-reported failure shows
    ''' the first error and keeps the dialog open so the user can retry.
    ''' </summary>
    Private Sub FormsManagerService_AssignToDepartmentsCompleted(sender As Object, e As FormsManagerSvc.AssignToDepartmentsCompletedEventArgs) Handles FormsManagerService.AssignToDepartmentsCompleted
        myBusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            If e.Result.Success = True Then
                Themes.ToastMessage.ShowToast("Updated", "Users Assigned Succesfully")
                DialogResult = True
            Else
                MessageBox.Show(e.Result.Errors(0).errorText)
            End If
        Else
            MessageBox.Show(e.Error.Message)
        End If
    End Sub
End Class
