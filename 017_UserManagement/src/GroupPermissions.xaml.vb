' A dialog control for picking a department (group) from a tree and saving that group's
' permissions through the user management service. The constructor builds a working user from the
' caller's credentials, with one department entry per department. It then requests the group
' permissions asynchronously and fills the tree. GotGroupPermissions later copies the returned
' permissions into the departments by index. Selecting a node loads that group's permissions into
' ThisUser.Permissions, and Save sends only the selected group, closing the host window with
' DialogResult True on success.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports Telerik.Windows.Controls
Imports Themes
Imports UserManagementServiceConnector
Imports UserManagementServiceConnector.UserManagementSvc

Public Class GroupPermissions
    Inherits UserControl
    Implements INotifyPropertyChanged

    Private _departments As ObservableCollection(Of UserManagementSvc.CompanyDepartmentResult)

    ''' <summary>
    ''' Created up front so the constructor can set its fields directly; replacing it through the
    ''' property raises PropertyChanged.
    ''' </summary>
    Private _thisUser As New UserManagementSvc.UserClass
    Public Property ThisUser As UserManagementSvc.UserClass
        Get
            Return _thisUser
        End Get
        Set(value As UserManagementSvc.UserClass)
            _thisUser = value
            RaisePropertyChanged("ThisUser")
        End Set
    End Property

    ''' <summary>
    ''' Declared WithEvents so the completion handlers below attach through their Handles clauses.
    ''' </summary>
    Private WithEvents newUserService As UserManagementSvc.UserClient = UserManagementServiceInstance.GetNewInstance

    Sub New(departments As ObservableCollection(Of UserManagementSvc.CompanyDepartmentResult), userCredentials As UserManagementSvc.UserClass)


        InitializeComponent()

        ThisUser.UserID = userCredentials.UserID
        ThisUser.CompanyID = userCredentials.CompanyID

        ' The caller's own UserID becomes the parent of this working user.
        ThisUser.ParentUserID = userCredentials.UserID
        ThisUser.UserSecurity = userCredentials.UserSecurity
        ThisUser.AccessDetails = userCredentials.AccessDetails

        ' Every flag starts as True until a tree selection replaces Permissions with a
        ' department's own set.
        ThisUser.Permissions = New UserManagementSvc.PermissionsClass With {
            .CanViewCalendar = True,
            .CanViewCompany = True,
            .CanViewFilledForms = True,
            .CanViewForms = True,
            .CanViewJobs = True,
            .CanViewSystem = True,
            .CanViewTheme = True,
            .CanViewuser = True,
            .CanViewStatus = True,
            .CanDesignStatus = True,
            .CanViewDataset = True,
            .CanViewlanguage = True,
            .CanCreateFormset = True,
            .CanDeleteInstance = True,
            .CanAddFilledForms = True,
            .CanCopyInstance = True,
            .CanRestoreHistory = True,
            .CanSetExchangeRates = True,
            .CanSaveMetadata = True
        }

        ThisUser.UserDepartmentGroup = New  _
            ObservableCollection(Of UserManagementSvc.UserDepartment)

        ' The entries are added in the same order as departments. GotGroupPermissions pairs them
        ' by index i, so both lists must keep matching positions.
        For Each department In departments
            ThisUser.UserDepartmentGroup.Add(New UserManagementSvc.UserDepartment With {.CompanyID = ThisUser.CompanyID, .DepartId = department.DepartmentID})
        Next

        _departments = departments
        ' The reply arrives later in GotGroupPermissions, so the tree below may be shown before
        ' any department has its permissions filled in.
        newUserService.GetGroupPermissionsAsync(ThisUser)


        ' The SQL permission checkbox is shown only when the global table customisation flag is
        ' set.
        If Globals._canCustomiseTables Then
            cbxSQLPermission.Visibility = Visibility.Visible
        Else
            cbxSQLPermission.Visibility = Visibility.Collapsed
        End If

        PopulateDepartmentTree()

    End Sub

    ''' <summary>
    ''' The hover handlers cast sender to Border and swap its background brush; Save uses two blue
    ''' shades instead of grays.
    ''' </summary>
    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles CancelButton.MouseEnter
        DirectCast(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles CancelButton.MouseLeave
        DirectCast(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles SaveButton.MouseEnter
        DirectCast(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles SaveButton.MouseLeave
        DirectCast(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    Private Sub PopulateDepartmentTree()

        ' Clearing first keeps a rebuild from duplicating nodes.
        DepartmenTreeView.Items.Clear()

        For Each department In _departments

            Dim departmentItem As Telerik.Windows.Controls.RadTreeViewItem = New RadTreeViewItem With {.Tag = department, .Header = department.DepartmentName}
            departmentItem.DefaultImageSrc = New Uri("/Formation;component/Images/Creator/group.png", UriKind.Relative)
            departmentItem.Cursor = Cursors.Hand

            ' A ParentID of 0 marks a top-level group. Any other value must name a department
            ' listed earlier, so its node is already in the tree. For example, A (id 1, parent 0)
            ' followed by B (id 2, parent 1) puts B under A.
            If department.DepartParentID = 0 Then
                DepartmenTreeView.Items.Add(departmentItem)
            Else
                Dim departParent = FindTreeItem(department.DepartParentID, DepartmenTreeView)
                departParent.Items.Add(departmentItem)

            End If
        Next

        DepartmenTreeView.ExpandAll()

    End Sub

    ''' <summary>
    ''' Depth-first search that returns the first node whose department ID matches, or Nothing.
    ''' treeItem is typed Object so both the tree view and a tree item can be passed, since each
    ''' exposes Items.
    ''' </summary>
    Private Function FindTreeItem(parentId As Integer, treeItem As Object) As RadTreeViewItem

        For Each n As RadTreeViewItem In treeItem.Items
            If TypeOf n.Tag Is UserManagementSvc.CompanyDepartmentResult Then
                If CType(n.Tag, UserManagementSvc.CompanyDepartmentResult).DepartmentID = parentId Then
                    Return n
                End If
                If n.Items.Count > 0 Then
                    Dim branchItem = FindTreeItem(parentId, n)
                    If branchItem IsNot Nothing Then Return branchItem
                End If
            End If
        Next
        Return Nothing
    End Function

    Private Sub ShowAdvanced_Click(sender As Object, e As MouseButtonEventArgs) Handles ShowAdvanced.MouseLeftButtonUp
        ' Auto height shows the advanced row; HideAdvanced sets it back to zero and brings back
        ' the ShowAdvanced link.
        AdvancedRow.Height = New GridLength(0, GridUnitType.Auto)
        ShowAdvanced.Visibility = Visibility.Collapsed
    End Sub

    Private Sub HideAdvanced_Click(sender As Object, e As MouseButtonEventArgs) Handles HideAdvanced.MouseLeftButtonUp
        AdvancedRow.Height = New GridLength(0)
        ShowAdvanced.Visibility = Visibility.Visible
    End Sub

    Private Sub CancelButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles CancelButton.MouseLeftButtonUp
        ' Parent must be the hosting Window; setting DialogResult closes it.
        DirectCast(Parent, Window).DialogResult = False
    End Sub

    Private Sub SaveButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SaveButton.MouseLeftButtonUp

        If DepartmenTreeView.SelectedItem Is Nothing Then
            MessageBox.Show("Please Select a Group", "Group Permissions", MessageBoxButton.OK, MessageBoxImage.Error)
        Else
            ' Method tells the service which operation UserFunctionsAsync is performing.
            ThisUser.Method = MethodTypeProcedure.GroupPermissions
            Dim cDepartment As UserManagementSvc.CompanyDepartmentResult = DepartmenTreeView.SelectedItem.Tag
            BusyIndicator.IsBusy = True
            ' The group list is replaced by just the selected department, so the request carries
            ' that one group with the permissions the selection handler loaded.
            ThisUser.UserDepartmentGroup = New ObservableCollection(Of UserManagementSvc.UserDepartment)
            ThisUser.UserDepartmentGroup.Add(New UserManagementSvc.UserDepartment With {.CompanyID = ThisUser.CompanyID, .DepartId = cDepartment.DepartmentID})
            newUserService.UserFunctionsAsync(ThisUser)
        End If

    End Sub

    ''' <summary>
    ''' The busy indicator clears first in every case. Then one of three outcomes follows: full
    ''' success closes the dialog with True, or service-reported errors show the first ErrorText, or
    ''' any other case shows a generic message. A failed result with no errors also falls into that
    ''' last case.
    ''' </summary>
    Private Sub PermissionsSaved(sender As Object, e As UserManagementSvc.UserFunctionsCompletedEventArgs) Handles newUserService.UserFunctionsCompleted
        BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            ' The group name comes from the tree's current selection when the reply arrives.
            ToastMessage.ShowToast("Group Permissions", "Group " & CType(DepartmenTreeView.SelectedItem.Tag, UserManagementSvc.CompanyDepartmentResult).DepartmentName & " permissions updated successfully")
            DirectCast(Parent, Window).DialogResult = True
        ElseIf e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Errors.Count >= 1 Then
            ToastMessage.ShowErrorToast("Group Permissions", "The service is unavailable at this time, please try again shortly" & vbCrLf & e.Result.Errors(0).ErrorText)
        Else
            If e.Error IsNot Nothing Then
                ToastMessage.ShowErrorToast("Group Permissions", "The service is unavailable at this time, please try again shortly" & vbCrLf & e.Error.ToString)
            Else
                ToastMessage.ShowErrorToast("Group Permissions", "The service is unavailable at this time, please try again shortly")
            End If
        End If

    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Sub GotGroupPermissions(sender As Object, e As UserManagementSvc.GetGroupPermissionsCompletedEventArgs) Handles newUserService.GetGroupPermissionsCompleted

        ' Count comes from _departments and is used to read the returned Departments by the same
        ' index. The reply must therefore hold at least that many entries in the same order. For
        ' example, with 3 departments, i runs from 0 to 2 and each of both lists gets the matching
        ' item's permissions.
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Departments IsNot Nothing Then
            Dim uResult As UserManagementSvc.UserResult = e.Result

            With uResult.Departments
                Dim n As Integer = _departments.Count

                For i As Integer = 0 To n - 1
                    _departments(i).DepartmentPermissions = .Item(i).DepartmentPermissions
                    ThisUser.UserDepartmentGroup(i).DepartmentPermissions = _departments(i).DepartmentPermissions
                Next
            End With

        Else
            If e.Error IsNot Nothing Then
                ToastMessage.ShowErrorToast("Group Permissions", "There was a problem getting the group permissions" & ControlChars.NewLine & e.Error.Message)
            End If
            ' No message is shown when the call succeeded but the result has no Departments.
            If e.Error Is Nothing AndAlso e.Result Is Nothing Then
                ToastMessage.ShowErrorToast("Group Permissions", "Current user permissions were unable to be obtained at this time")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Looks up this user's entry for the selected department by DepartId and falls back to the
    ''' department's own permissions when none is found. ThisUser.Permissions then holds the
    ''' selected group's set, ready for Save.
    ''' </summary>
    Public Sub DeparmenTreeView_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles DepartmenTreeView.SelectionChanged

        If DepartmenTreeView.SelectedItem IsNot Nothing Then
            Dim cDepartment As UserManagementSvc.CompanyDepartmentResult = DepartmenTreeView.SelectedItem.Tag
            Dim uDepartment As UserManagementSvc.UserDepartment = (From n In ThisUser.UserDepartmentGroup Where n.DepartId = cDepartment.DepartmentID).FirstOrDefault
            If uDepartment IsNot Nothing Then ThisUser.Permissions = uDepartment.DepartmentPermissions Else ThisUser.Permissions = cDepartment.DepartmentPermissions
        End If
    End Sub

End Class
