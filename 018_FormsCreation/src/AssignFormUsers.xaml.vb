' Lets the user choose, for each filled form in a supplied list, which users it is assigned to,
' and saves those choices through the forms creation service. Loading runs as a chain: the
' constructor requests users, the users callback requests departments, and the departments
' callback builds a department and user tree and then fetches each form's current assignees into a
' list box. Each list entry's Grid.Tag holds a FormsUsers record. The tree's tick marks are
' written back into the previously selected entry's record whenever the selection changes or Save
' is clicked. Saving sends one request per form in list order, each started from the previous
' request's completion callback, and returns to the MyInstances view after the last one succeeds.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports FormsCreatorServiceConnector
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports UserManagementServiceConnector
Imports UserManagementServiceConnector.UserManagementSvc
Imports Telerik.Windows.Controls

Public Class AssignFormUsers
    ''' <summary>
    ''' Filled by GetUsers and GetDepartments; PopulateUserTree reads both, so the tree can only be
    ''' built after both callbacks have run.
    ''' </summary>
    Private _users As ObjectModel.ObservableCollection(Of UserManagementSvc.UserResult)
    Private _departments As ObjectModel.ObservableCollection(Of UserManagementSvc.CompanyDepartmentResult)
    Private _formDetail As FormsCreatorSvc.FormStructureClass
    Private _listofFilledFormData As List(Of FilledFormData)
    Private _instance As InstanceDetails

    ''' <summary>
    ''' Used synchronously by PopulateForms and asynchronously for saving; WithEvents lets
    ''' SavedDetails receive the save completions.
    ''' </summary>
    Private WithEvents newFilledFormsClient As FormsCreatorSvc.FormsCreationServiceClient = FormsCreatorServiceConnector.FormsCreatorServiceInstance.GetNewInstance()


    ''' <summary>
    ''' WithEvents lets GetUsers and GetDepartments receive the completions of the two load
    ''' requests.
    ''' </summary>
    Private WithEvents newUserService As UserManagementSvc.UserClient = UserManagementServiceConnector.UserManagementServiceInstance.GetNewInstance()

    ''' <summary>
    ''' Supplies the busy indicator, the content control and the breadcrumb panel; _myInstances is
    ''' the view put back into that content control when this screen is left.
    ''' </summary>
    Private _main As Main
    Private _myInstances As MyInstances


    ''' <summary>
    ''' Pairs one filled form with the IDs of the users assigned to it, as loaded from the service
    ''' and then as edited in the tree.
    ''' </summary>
    Class FormsUsers
        Public Sub New()
            Users = New ObjectModel.ObservableCollection(Of Integer)
        End Sub
        Public Property FilledFormData As FilledFormData
        Public Property Users As ObjectModel.ObservableCollection(Of Integer)
    End Class

    ''' <summary>
    ''' The list entry whose users the tree currently shows; its FormsUsers record receives the
    ''' tree's ticks before another entry is shown or before saving.
    ''' </summary>
    Private _selectedItem As RadListBoxItem
    ''' <summary>
    ''' Index into FormsListBox.Items of the form currently being saved; it is not reset after a
    ''' failure, so the next Save resumes from the form that failed.
    ''' </summary>
    Private _currSave As Integer = 0
    ''' <summary>
    ''' Set while a save chain is running so repeated Save clicks cannot start a second chain.
    ''' </summary>
    Private _saving As Boolean = False

    Public Sub New(instance As InstanceDetails, main As Main, listofFilledFormData As List(Of FilledFormData), myInstances As MyInstances)

        ' This call is required by the designer.
        InitializeComponent()
        _main = main
        _myInstances = myInstances
        ' The indicator stays on until PopulateUserTree finishes or one of the load callbacks
        ' fails.
        Me._main.BusyIndicator.IsBusy = True

        _instance = instance
        _listofFilledFormData = listofFilledFormData

        Me.Refresh()
    End Sub

    Private Sub PopulateForms()
        ' One query object is reused, and only the two form IDs are overwritten on each pass of
        ' the loop.
        Dim qry = New FormsCreatorSvc.FilledFomsMultipleUser With
                    {
                    .CompanyID = Globals.CompanyId,
                    .Active = True,
                    .Security = FormsCreatorServiceConnector.Globals.SecurityData
                    }

        For Each itm In _listofFilledFormData

            qry.FilledFormID = itm.FilledFormID
            qry.FrmStrucID = itm.FormStrucId

            Try
                ' A blocking call made once per form; any form whose call fails or returns errors
                ' gets no list entry, so the list box can hold fewer entries than
                ' _listofFilledFormData.
                Dim result = newFilledFormsClient.ListAssignToMultipleUser(qry)
                If result.Errors.Count = 0 AndAlso result.Success AndAlso Not IsNothing(result.FormReturn) Then
                    Dim grid As New Grid

                    ' The list entry's content Grid carries the form and its currently assigned
                    ' user IDs; the selection and save handlers read them back from here.
                    grid.Tag = New FormsUsers With
                        {
                        .FilledFormData = itm,
                        .Users = result.FormReturn.UserID
                    }
                    grid.Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))

                    Dim txtview As New TextBlock With
                        {
                        .Text = itm.FilledFormName,
                        .Margin = New Thickness(5),
                        .HorizontalAlignment = HorizontalAlignment.Stretch,
                        .VerticalAlignment = VerticalAlignment.Center,
                        .Foreground = New SolidColorBrush(Colors.White),
                        .TextAlignment = TextAlignment.Center,
                        .FontSize = 14,
                        .FontWeight = FontWeights.Bold
                        }
                    grid.Children.Add(txtview)

                    Dim formEntry As New RadListBoxItem With
                        {
                        .Content = grid,
                        .Background = New SolidColorBrush(Color.FromRgb(37, 160, 218)),
                        .Cursor = System.Windows.Input.Cursors.Hand
                        }
                    StyleManager.SetTheme(formEntry, New Telerik.Windows.Controls.VistaTheme())
                    FormsListBox.Items.Add(formEntry)
                Else
                    If result.Errors IsNot Nothing Then
                        ' Joins every error text into one message, each followed by a line break.
                        Dim message As String = result.Errors.Aggregate("", Function(current, term) current & term.ErrorText & vbCrLf)
                        MessageBox.Show(message, "Recieving Assigned Users", MessageBoxButton.OK)
                    End If
                End If
            Catch ex As Exception
                ' Any exception for this form is reported, and the loop moves on to the next form.
                MessageBox.Show("Function currently unavailable, please try again later", "Recieving Assigned Users", MessageBoxButton.OK)
            End Try

        Next
    End Sub


    'region global methods
#Region "PopulateForms"

    ''' <summary>
    ''' Starts the load chain: users, then departments, then the tree, then the forms.
    ''' </summary>
    Public Sub Refresh()
        newUserService.ListUsersAsync(Globals.UserCredentials)
    End Sub
    Private Sub GetUsers(sender As Object, e As ListUsersCompletedEventArgs) Handles newUserService.ListUsersCompleted

        Try
            If e.Error Is Nothing Then
                If Not e.Result Is Nothing Then
                    ' Departments are requested only after users arrive, because PopulateUserTree
                    ' needs both collections.
                    _users = e.Result

                    Dim qry = New UserClass With
                        {
                        .UserID = Globals.UserId,
                        .CompanyID = Globals.CompanyId,
                        .UserSecurity = UserManagementServiceConnector.Globals.SecurityData
                        }
                    newUserService.CompanyDepartmentsListGetbyCompanyIdAsync(qry)
                Else
                    ' Each failure path turns the busy indicator off, because the rest of the
                    ' chain will not run.
                    _main.BusyIndicator.IsBusy = False
                    MessageBox.Show("No users were returned", "Users", Windows.MessageBoxButton.OK, MessageBoxImage.Information)
                End If
            Else
                _main.BusyIndicator.IsBusy = False
                MessageBox.Show(e.Error.Message, "Users", Windows.MessageBoxButton.OK, MessageBoxImage.Information)
            End If
        Catch ex As Exception
            _main.BusyIndicator.IsBusy = False
            MessageBox.Show(ex.Message, "Users", Windows.MessageBoxButton.OK, MessageBoxImage.Information)

        End Try
    End Sub
    Private Sub GetDepartments(sender As Object, e As CompanyDepartmentsListGetbyCompanyIdCompletedEventArgs) Handles newUserService.CompanyDepartmentsListGetbyCompanyIdCompleted

        Try
            If e.Error Is Nothing Then
                If Not e.Result Is Nothing Then
                    _departments = e.Result
                    PopulateUserTree(True)
                Else
                    ' With no departments returned, or an error, the indicator is cleared and no
                    ' tree is built; no message is shown on these two paths.
                    _main.BusyIndicator.IsBusy = False
                End If
            Else
                _main.BusyIndicator.IsBusy = False
            End If
        Catch ex As Exception
            _main.BusyIndicator.IsBusy = False
            MessageBox.Show(ex.Message, "Users", Windows.MessageBoxButton.OK, MessageBoxImage.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the whole tree from scratch, which also clears every tick and re-enables every
    ''' node. doForms is True only on the initial load, so that a change of selection does not fetch
    ''' the forms again.
    ''' </summary>
    Private Sub PopulateUserTree(doForms As Boolean)

        UserTreeView.Items.Clear()
        ' Departments whose parent ID is 0 are the roots; each one brings its whole subtree
        ' through AddItemCheckForChildren.
        For Each dept In _departments.Where(Function(d) d.DepartParentID = 0)
            UserTreeView.Items.Add(AddItemCheckForChildren(dept))
        Next

        For Each user In _users
            ' A user gets one node under each department they belong to, so someone in two
            ' departments appears twice. A department that is not found in the tree drops that
            ' node silently.
            If user.Departments.Count <> 0 Then
                For Each itm In user.Departments
                    Dim treeItem As New RadTreeViewItem With
                    {
                        .Tag = user,
                        .Header = user.FirstName & " " & user.LastName,
                        .DefaultImageSrc = New Uri("/Formation;component/Images/singleUserIcon.png", UriKind.Relative),
                        .Cursor = System.Windows.Input.Cursors.Hand
                    }
                    ' Searches from the top of the tree on every membership.
                    Dim rootItm = FindTreeItem(itm.DepartmentID, UserTreeView)
                    If Not rootItm Is Nothing Then
                        rootItm.Items.Add(treeItem)
                    End If
                Next
            Else
                ' Users with no departments sit at the top level beside the root departments.
                Dim treeItem As New RadTreeViewItem With
                    {
                        .Tag = user,
                        .Header = user.FirstName & " " & user.LastName,
                        .DefaultImageSrc = New Uri("/Formation;component/Images/singleUserIcon.png", UriKind.Relative),
                        .Cursor = System.Windows.Input.Cursors.Hand
                    }
                UserTreeView.Items.Add(treeItem)
            End If
        Next

        UserTreeView.ExpandAll()
        ' PopulateForms runs after the tree exists and before the busy indicator is cleared, so
        ' the indicator covers its blocking calls.
        If doForms Then
            PopulateForms()
        End If

        _main.BusyIndicator.IsBusy = False

    End Sub
    ''' <summary>
    ''' Builds a department node and recurses into every department whose parent ID equals this
    ''' one's ID. Each level scans the whole _departments list; a parent-ID cycle would never end.
    ''' </summary>
    Private Function AddItemCheckForChildren(ByVal group As UserManagementSvc.CompanyDepartmentResult) As Telerik.Windows.Controls.RadTreeViewItem
        Dim grpItm As New Telerik.Windows.Controls.RadTreeViewItem With
                    {
                    .Tag = group,
                    .Header = group.DepartmentName,
                    .DefaultImageSrc = New Uri("/Formation;component/Images/Creator/group.png", UriKind.Relative),
                        .Cursor = System.Windows.Input.Cursors.Hand,
                        .IsDropAllowed = True
                    }


        Dim res = _departments.Where(Function(b) b.DepartParentID.Equals(group.DepartmentID)).ToList
        If res.Count > 0 Then
            For Each mgr In res
                grpItm.Items.Add(AddItemCheckForChildren(mgr))
            Next
        End If
        Return grpItm
    End Function
    ''' <summary>
    ''' Depth-first search for the first department node with the given ID. Only department-tagged
    ''' nodes are matched or descended into, and user nodes are skipped.
    ''' </summary>
    Private Function FindTreeItem(ByVal parentId As Integer, ByVal treeItem As Object) As Telerik.Windows.Controls.RadTreeViewItem
        Dim checknode, retnode As Telerik.Windows.Controls.RadTreeViewItem

        For Each checknode In treeItem.Items
            If TypeOf checknode.Tag Is UserManagementSvc.CompanyDepartmentResult Then
                If CType(checknode.Tag, UserManagementSvc.CompanyDepartmentResult).DepartmentID = parentId Then
                    Return checknode
                End If
                If checknode.Items.Count > 0 Then
                    retnode = FindTreeItem(parentId, checknode)
                    If Not retnode Is Nothing Then
                        Return retnode
                    End If
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Saves the outgoing entry's ticks into its record, resets the tree, and then applies the
    ''' incoming entry's users.
    ''' </summary>
    Private Sub FormsListBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles FormsListBox.SelectionChanged
        If Not _selectedItem Is Nothing Then
            'save check
            Dim ctag As FormsUsers = CType(CType(_selectedItem.Content, Grid).Tag, FormsUsers)
            ctag.Users = LookForSelectedForms(UserTreeView)
        End If
        ' Clears every tick and disabled state left by the previous form before the new form's
        ' users are applied.
        PopulateUserTree(False)

        If Not FormsListBox.SelectedItem Is Nothing Then

            'show new selection and enable users
            'check if selected user and disable
            If Not FormsListBox.SelectedItem Is Nothing Then
                If Not CType(CType(FormsListBox.SelectedItem, RadListBoxItem).Content, Grid).Tag Is Nothing Then
                    Try
                        Dim tag As FormsUsers = CType(CType(FormsListBox.SelectedItem, RadListBoxItem).Content, Grid).Tag
                        If Not tag Is Nothing Then
                            'select all from list
                            For Each user In tag.Users
                                ' FindUserInTree returns the first matching node in depth-first
                                ' order, so only that copy of a user who appears under several
                                ' departments is ticked.
                                Dim x = FindUserInTree(user, UserTreeView)
                                If Not x Is Nothing Then
                                    x.IsChecked = True
                                End If
                            Next
                            ' The instance's own user is ticked and disabled so that they cannot
                            ' be unticked. Because the node is disabled, LookForSelectedForms
                            ' leaves that user out of the saved IDs.
                            FindInstanceUser(_instance.User.UserID, UserTreeView)
                            UserTreeView.IsEnabled = True
                        End If

                        ' Recorded only after the users are applied, so that the next selection
                        ' change or Save writes the tree's state back into this entry.
                        _selectedItem = FormsListBox.SelectedItem

                    Catch ex As Exception
                        MessageBox.Show(Err.Description)
                    End Try



                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Collects the user IDs of ticked, enabled user nodes by walking down through department
    ''' nodes. IDs are de-duplicated across all levels.
    ''' </summary>
    Private Function LookForSelectedForms(treeItem As Object) As ObjectModel.ObservableCollection(Of Integer)
        Dim ret As New ObjectModel.ObservableCollection(Of Integer)

        Dim checknode As Telerik.Windows.Controls.RadTreeViewItem
        For Each checknode In treeItem.Items

            If TypeOf checknode.Tag Is UserManagementSvc.UserResult Then
                ' CInt(True) is -1 in VB, so the bitwise And keeps the check state's numeric value
                ' for an enabled node and gives 0 for a disabled one.
                If CInt(checknode.CheckState) And CInt(checknode.IsEnabled) Then
                    If Not ret.Contains(CType(checknode.Tag, UserManagementSvc.UserResult).UserID) Then
                        ret.Add(CType(checknode.Tag, UserManagementSvc.UserResult).UserID)
                    End If
                End If
            Else
                ' Non-user nodes are treated as departments and searched only if they have
                ' children.
                If checknode.Items.Count > 0 Then
                    Dim users = LookForSelectedForms(checknode)
                    For Each itm In users
                        If Not ret.Contains(itm) Then
                            ret.Add(itm)
                        End If
                    Next
                End If
            End If
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Unticks and re-enables every user node under the given item, at any depth.
    ''' </summary>
    Private Sub ClearUsers(treeitem As Object)

        Dim checknode As Telerik.Windows.Controls.RadTreeViewItem

        For Each checknode In treeitem.Items

            If TypeOf checknode.Tag Is UserManagementSvc.UserResult Then
                checknode.IsChecked = False
                checknode.IsEnabled = True
            Else
                If checknode.Items.Count > 0 Then
                    ClearUsers(checknode)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Depth-first search for the first user node with the given ID, descending through non-user
    ''' nodes only.
    ''' </summary>
    Private Function FindUserInTree(userid As Integer, treeItem As Object) As Telerik.Windows.Controls.RadTreeViewItem
        Dim checknode, retnode As Telerik.Windows.Controls.RadTreeViewItem

        For Each checknode In treeItem.Items
            If TypeOf checknode.Tag Is UserManagementSvc.UserResult Then
                If CType(checknode.Tag, UserManagementSvc.UserResult).UserID = userid Then
                    Return checknode
                End If
            Else
                If checknode.Items.Count > 0 Then
                    retnode = FindUserInTree(userid, checknode)
                    If Not retnode Is Nothing Then
                        Return retnode
                    End If
                End If
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Unlike FindUserInTree, this visits every node, so each copy of the user under different
    ''' departments is ticked and disabled.
    ''' </summary>
    Private Sub FindInstanceUser(userid As Integer, treeitem As Object)

        Dim checknode As Telerik.Windows.Controls.RadTreeViewItem

        For Each checknode In treeitem.Items
            If TypeOf checknode.Tag Is UserManagementSvc.UserResult Then
                If CType(checknode.Tag, UserManagementSvc.UserResult).UserID = userid Then
                    checknode.IsChecked = True
                    checknode.IsEnabled = False
                End If
            Else
                If checknode.Items.Count > 0 Then
                    FindInstanceUser(userid, checknode)
                End If
            End If
        Next


    End Sub

#End Region

#Region "mouse effects"
    ''' <summary>
    ''' Hover colours for the Save border; on leave it goes back to the same blue used for the form
    ''' entries.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles SaveButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub
    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles SaveButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    ''' <summary>
    ''' Runs on mouse-up. A Yes answer returns to the MyInstances view and drops the last
    ''' breadcrumb; no changes are sent.
    ''' </summary>
    Private Sub CancelUerButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles CancelButton.MouseUp
        'close
        If MsgBox("Do you want to exit without saving the form user allocation", MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                      "Form User Alllocation") = MsgBoxResult.Yes Then
            _main.MainContentControl.Content = _myInstances
            Globals.RemoveBreadCrumb(_main.BreadCrumbStackPanel)
        End If

    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles CancelButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub
    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles CancelButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    Private Sub SaveButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SaveButton.MouseLeftButtonUp
        If _saving Then
            Exit Sub
        End If

        ' With no forms listed there is nothing to save, so the screen simply closes.
        If FormsListBox.Items.Count = 0 Then
            _main.MainContentControl.Content = _myInstances
            Globals.RemoveBreadCrumb(_main.BreadCrumbStackPanel)
            Exit Sub
        End If

        ' Captures the current tree state into the selected entry first; otherwise the last edits
        ' would be lost.
        If Not _selectedItem Is Nothing Then
            'save check
            Dim ctag As FormsUsers = CType(CType(_selectedItem.Content, Grid).Tag, FormsUsers)
            ctag.Users = LookForSelectedForms(UserTreeView)
        End If
        _saving = True
        SaveDetails()
    End Sub
    ''' <summary>
    ''' Sends the assignment for the entry at _currSave, replacing that form's user list with
    ''' curr.Users.
    ''' </summary>
    Private Sub SaveDetails()
        Dim curr As FormsUsers = CType(CType(FormsListBox.Items(_currSave), RadListBoxItem).Content, Grid).Tag
        Dim qry As New FilledFomsMultipleUser With {
                    .CompanyID = Globals.CompanyId,
                    .Active = True,
                    .Security = FormsCreatorServiceConnector.Globals.SecurityData,
                    .FilledFormID = curr.FilledFormData.FilledFormID,
                    .FrmStrucID = curr.FilledFormData.FormStrucId,
                    .UserID = curr.Users
        }
        newFilledFormsClient.AssignMultipleFormsAsync(qry)
    End Sub
    ''' <summary>
    ''' On success the chain moves on to the next entry. For example, with 3 entries, _currSave goes
    ''' to 1 and then 2, saving each time, and on reaching 3 the test 4 &gt; 3 closes the screen.
    ''' </summary>
    Private Sub SavedDetails(sender As Object, e As AssignMultipleFormsCompletedEventArgs) Handles newFilledFormsClient.AssignMultipleFormsCompleted
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Success Then
            _currSave += 1
            If _currSave + 1 > FormsListBox.Items.Count Then
                _main.MainContentControl.Content = _myInstances
                Globals.RemoveBreadCrumb(_main.BreadCrumbStackPanel)
            Else
                SaveDetails()
            End If
        Else
            ' Clearing the flag allows Save again. Because _currSave keeps its value, forms
            ' already saved are not sent again.
            _saving = False
            If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
                Dim message As String = e.Result.Errors.Aggregate("", Function(current, term) current & term.ErrorText & vbCrLf)
                MessageBox.Show("There was a problem saving the details" & vbCrLf & message, "Form User Alllocation", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form User Alllocation", MessageBoxButton.OK)
            End If

        End If
    End Sub

#End Region

End Class
