' Lets the user choose which company departments a form is assigned to. Construction starts a
' chain of two asynchronous service calls. The company's departments are fetched first, and only
' when they arrive is the list of departments already assigned to the form requested. The second
' completion builds a department tree from parent IDs, checks the departments already assigned and
' expands the tree. Saving walks the tree, collects the IDs of the checked departments and sends
' them to the forms service, whose completion closes the hosting window with a True dialog result.
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports Telerik.Windows.Controls
Imports UserManagementServiceConnector.UserManagementSvc

Public Class DepartmentAssigning
    ''' <summary>
    ''' Flat department list from the user service. The tree's hierarchy is rebuilt from it through
    ''' parent IDs, so it must be set before PopulateDepartmentTree runs.
    ''' </summary>
    Dim _departments As ObservableCollection(Of CompanyDepartmentResult)
    Dim _formDetail As FormStructureClass
    ''' <summary>
    ''' Holds the IDs gathered from checked tree nodes at save time. It is replaced with a new
    ''' collection on each save, so repeated saves do not accumulate earlier IDs.
    ''' </summary>
    Dim _newFormAssignedDepartments As New ObservableCollection(Of Integer)
    ''' <summary>
    ''' The form's existing assignment. It stays Nothing until the second load succeeds, and saving
    ''' is gated on it.
    ''' </summary>
    Dim _assignedDepartments As AssignDepartmentFormListResult
    ''' <summary>
    ''' WithEvents lets the Handles clauses below receive this client's completion events.
    ''' </summary>
    Dim WithEvents newUserService As UserClient = UserManagementServiceConnector.UserManagementServiceInstance.GetNewInstance()
    Dim WithEvents newFormsCreationService As FormsCreationServiceClient = FormsCreatorServiceConnector.FormsCreatorServiceInstance.GetNewInstance()
    Private Property FormOwnerObj As UserResult
    Public Sub New(formDetail As FormStructureClass)
        ' This call is required by the designer.
        InitializeComponent()
        GroupTextBox.Text = formDetail.FormName
        _formDetail = formDetail
        ' The form ID from _formDetail is used later in the load chain, so the field is assigned
        ' before Refresh starts it.
        Refresh()

    End Sub
    ''' <summary>
    ''' The busy indicator stays on across both loads. It is cleared by either handler's error path
    ''' or by GotAssignedDepartments.
    ''' </summary>
    Private Sub Refresh()
        BusyIndicator.IsBusy = True
        Dim userClass As New UserClass With {.UserID = Globals.UserId, .CompanyID = Globals.CompanyId, .UserSecurity = UserManagementServiceConnector.Globals.SecurityData}
        newUserService.CompanyDepartmentsListGetbyCompanyIdAsync(userClass)
    End Sub
    Private Sub GotDepartments(sender As Object, e As UserManagementServiceConnector.UserManagementSvc.CompanyDepartmentsListGetbyCompanyIdCompletedEventArgs) Handles newUserService.CompanyDepartmentsListGetbyCompanyIdCompleted
        Try
            ' A service error or empty result clears the busy indicator and shows a message.
            ' The second request is never sent, so the tree stays empty.
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                ' Stored before the second request so the tree can be built when the assigned list
                ' arrives.
                _departments = e.Result
                Dim assignedDepartments As New AssignUserFormList
                assignedDepartments.CompanyID = Globals.CompanyId
                assignedDepartments.FormID = _formDetail.FormID
                assignedDepartments.Security = FormsCreatorServiceConnector.Globals.SecurityData
                newFormsCreationService.ListDepartmentsAssignedByFormIDAsync(assignedDepartments)
            Else
                BusyIndicator.IsBusy = False
                MessageBox.Show(If(e.Error IsNot Nothing, e.Error.Message, "The departments could not be loaded."), "Users", MessageBoxButton.OK, MessageBoxImage.Information)
            End If
        Catch ex As Exception
            BusyIndicator.IsBusy = False
            MessageBox.Show(ex.Message, "Users", MessageBoxButton.OK, MessageBoxImage.Information)
        End Try
    End Sub

    ''' <summary>
    ''' The tree is built only once both lists are present. The busy indicator is cleared in every
    ''' outcome.
    ''' </summary>
    Private Sub GotAssignedDepartments(sender As Object, e As ListDepartmentsAssignedByFormIDCompletedEventArgs) Handles newFormsCreationService.ListDepartmentsAssignedByFormIDCompleted
        Try
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                _assignedDepartments = e.Result
                PopulateDepartmentTree()
            Else
                MessageBox.Show(If(e.Error IsNot Nothing, e.Error.Message, "The assigned departments could not be loaded."), "Users", MessageBoxButton.OK, MessageBoxImage.Information)
            End If
            BusyIndicator.IsBusy = False
        Catch ex As Exception
            BusyIndicator.IsBusy = False
            MessageBox.Show(ex.Message, "Users", MessageBoxButton.OK, MessageBoxImage.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a node for one department and recurses for each department whose parent ID equals its
    ''' ID. For example, departments 1 (parent 0), 2 (parent 1) and 3 (parent 2) become nested nodes
    ''' 1, 2, 3. Each call scans the whole list, so n departments cost about n squared comparisons.
    ''' Departments whose parent chain never reaches a parent ID of 0 are not reachable from a root
    ''' and do not appear.
    ''' </summary>
    Private Function AddItemCheckForChildren(group As CompanyDepartmentResult) As RadTreeViewItem
        Dim retItem As New RadTreeViewItem With {.Tag = group, .Header = group.DepartmentName, .DefaultImageSrc = New Uri("/Formation;component/Images/Creator/group.png", UriKind.Relative), .Cursor = System.Windows.Input.Cursors.Hand, .IsDropAllowed = True}
        Dim deptChildren As List(Of CompanyDepartmentResult) = (From d In _departments Where d.DepartParentID.Equals(group.DepartmentID)).ToList
        If deptChildren.Count > 0 Then
            For Each dept In deptChildren
                retItem.Items.Add(AddItemCheckForChildren(dept))
            Next
        End If
        Return retItem
    End Function
    ''' <summary>
    ''' Only departments with a parent ID of 0 start top-level branches; their children are added by
    ''' the recursion.
    ''' </summary>
    Private Sub PopulateDepartmentTree()
        DepartmentTreeView.Items.Clear()
        For Each dept In _departments
            If dept.DepartParentID = 0 Then
                DepartmentTreeView.Items.Add(AddItemCheckForChildren(dept))
            End If

        Next

        ' Checking happens after the whole tree exists so that nested nodes can be found. IDs with
        ' no matching node are ignored.
        For Each itm In _assignedDepartments.FormsReturn.DepartmentId
            Dim departmentItem As RadTreeViewItem = FindDepartmentInTree(itm, DepartmentTreeView)
            If departmentItem IsNot Nothing Then
                departmentItem.IsChecked = True
            End If
        Next
        DepartmentTreeView.ExpandAll()
    End Sub
    ''' <summary>
    ''' Depth-first search over the items of a tree view or tree item, passed late-bound as Object.
    ''' It returns the first node tagged with the given department ID, or Nothing when none matches.
    ''' </summary>
    Private Function FindDepartmentInTree(departmentId As Integer, treeItem As Object) As RadTreeViewItem
        For Each item As RadTreeViewItem In treeItem.Items
            If TypeOf item.Tag Is CompanyDepartmentResult Then
                If CType(item.Tag, CompanyDepartmentResult).DepartmentID = departmentId Then
                    Return item
                End If
            End If
            If item.Items.Count > 0 Then
                Dim foundItem As RadTreeViewItem = FindDepartmentInTree(departmentId, item)
                If foundItem IsNot Nothing Then
                    Return foundItem
                End If
            End If
        Next

    End Function
    ''' <summary>
    ''' The same depth-first search, but it descends only into nodes tagged with a department.
    ''' </summary>
    Private Function FindTreeItem(parentId As Integer, treeItem As Object) As RadTreeViewItem
        For Each item As RadTreeViewItem In treeItem.Items
            If TypeOf item.Tag Is CompanyDepartmentResult Then
                If CType(item.Tag, CompanyDepartmentResult).DepartmentID = parentId Then
                    Return item
                Else
                    If item.Items.Count > 0 Then
                        Dim foundItem As RadTreeViewItem = FindTreeItem(parentId, item)
                        If foundItem IsNot Nothing Then
                            Return foundItem
                        End If
                    End If
                End If
            End If
        Next

    End Function

    Private Sub CancelButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles CancelButton.MouseUp
        ' Setting DialogResult closes the hosting window. This relies on the control being the
        ' direct content of a Window.
        CType(Parent, Window).DialogResult = False
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles CancelButton.MouseEnter
        ' Hover shading for the border-based buttons; the matching leave handler restores the
        ' resting colour.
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

    Private Sub SaveButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SaveButton.MouseLeftButtonUp

        ' Save does nothing until the assigned-department list has loaded, so no update is sent
        ' before the tree has been built and marked.
        If _assignedDepartments Is Nothing Then Return
        _newFormAssignedDepartments = New ObservableCollection(Of Integer)
        LookForSelectedDepartments(DepartmentTreeView)

        Dim newAssignList As New AssignDepartmentFormList
        newAssignList.CompanyId = Globals.CompanyId
        newAssignList.DepartmentId = _newFormAssignedDepartments
        newAssignList.FormId = _formDetail.FormID
        newAssignList.Security = FormsCreatorServiceConnector.Globals.SecurityData
        newFormsCreationService.UpdateDepartmentsByFormIdAsync(newAssignList)
    End Sub

    Private Sub ReAddFormOwner()
        If FormOwnerObj IsNot Nothing Then
            _newFormAssignedDepartments.Add(FormOwnerObj.UserID)
        End If

    End Sub

    ''' <summary>
    ''' Depth-first walk that appends the ID of every checked department node in tree order, with
    ''' parents before their children.
    ''' </summary>
    Private Sub LookForSelectedDepartments(treeItem As Object)
        For Each item As RadTreeViewItem In treeItem.Items
            If TypeOf item.Tag Is CompanyDepartmentResult Then
                If item.CheckState Then
                    _newFormAssignedDepartments.Add(CType(item.Tag, CompanyDepartmentResult).DepartmentID)
                End If
            End If
            If item.Items.Count > 0 Then
                LookForSelectedDepartments(item)
            End If
        Next
    End Sub
    Private Sub SavedUserstoForm(sender As Object, e As UpdateDepartmentsByFormIdCompletedEventArgs) Handles newFormsCreationService.UpdateDepartmentsByFormIdCompleted
        Try
            ' On success a toast is shown and the dialog closes with True, which tells the caller
            ' the assignments changed.
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                Themes.ToastMessage.ShowToast("User Assignment", "Saved Successfully")
                CType(Parent, Window).DialogResult = True
            Else
                MessageBox.Show(If(e.Error IsNot Nothing, e.Error.Message, "The assignment was not saved."), "Users", MessageBoxButton.OK, MessageBoxImage.Information)
            End If
            BusyIndicator.IsBusy = False
        Catch ex As Exception
            BusyIndicator.IsBusy = False
            MessageBox.Show(ex.Message, "Users", MessageBoxButton.OK, MessageBoxImage.Information)
        End Try
    End Sub


End Class
