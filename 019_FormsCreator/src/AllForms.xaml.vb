' Shows the company's forms in a tree of nested groups and lets the user create, delete and
' regroup groups and move forms between them through asynchronous service calls. Refresh starts a
' chain of calls: flat-table form IDs arrive first, then groups, forms and assignments, and only
' after those load are company departments fetched. Each response handler stores its result in the
' fields, and PopulateTreeView rebuilds the tree from those fields, filtered by SearchString.
' Every FormsFunctions call, whether a delete, a reparent or an assignment, ends in CreatedGroup,
' which reloads everything. _dontAllow stops one drag from being handled more than once.
Imports System.ComponentModel
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports FormsCreatorServiceConnector
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports Telerik.Windows.Controls
Imports System.Windows.Media
Imports UserManagementServiceConnector
Imports UserManagementServiceConnector.UserManagementSvc
Imports Themes

Partial Public Class AllForms
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Host window; its BusyIndicator is switched on by each load and off by the handlers, and its
    ''' EditForm runs on double-click.
    ''' </summary>
    Private _parentForm As Main
    ''' <summary>
    ''' Replaced wholesale by either the full load or the drafts load; PopulateTreeView only reads
    ''' it.
    ''' </summary>
    Private _forms As New List(Of FormStructureReturnClass)
    ''' <summary>
    ''' Flat list of groups linked by GroupParentID, where 0 marks a top-level group;
    ''' PopulateTreeView re-sorts it by FromGrpId before building.
    ''' </summary>
    Private _groups As New List(Of FormGroupsResult)
    ''' <summary>
    ''' Form-to-group links; a form with several links appears once under each group it belongs to.
    ''' </summary>
    Private _assignedGroups As New List(Of AssignFormGroupsResult)

    Private _draggingItem As RadTreeViewItem
    Private _searchString As String
    ''' <summary>
    ''' IDs of forms saved as flat database tables; cleared by Refresh, filled by GotAllSQLFormIDs,
    ''' and read when node headers are built and when the SQL button is shown.
    ''' </summary>
    Public _sqlFormIDs As New List(Of Integer)
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below receive this client's completion events;
    ''' every request from this control goes through this one instance.
    ''' </summary>
    Private WithEvents newCreatorNewService As FormsCreationServiceClient
    Private WithEvents newUserService As UserClient

    ''' <summary>
    ''' Set by the first ItemDropped call and cleared again on DragEnter, DragOver or the
    ''' remove-grouping button, so one drop sends at most one request.
    ''' </summary>
    Private _dontAllow As Boolean

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raising PropertyChanged lets anything bound to this property see the new search text.
    ''' </summary>
    Public Property SearchString() As String
        Get
            Return _searchString
        End Get
        Set(ByVal value As String)
            _searchString = value
            RaisePropertyChanged("SearchString")
        End Set
    End Property

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public ReadOnly Property MainTreeViewProperty() As RadTreeView
        Get
            Return MainTreeView
        End Get
    End Property

    ''' <summary>
    ''' The clients are created before InitializeComponent and Refresh so their handlers are wired
    ''' before the first request completes.
    ''' </summary>
    Public Sub New(ByVal parentForm As Main)

        newCreatorNewService = FormsCreatorServiceInstance.GetNewInstance()
        newUserService = UserManagementServiceInstance.GetNewInstance()

        InitializeComponent()

        _parentForm = parentForm

        Refresh()
        Me.MainTreeView.Visibility = Visibility.Visible

    End Sub

    ''' <summary>
    ''' First step of the load chain; the busy indicator stays on until GotEverything or
    ''' PopulateTreeView turns it off.
    ''' </summary>
    Public Sub Refresh()
        _parentForm.BusyIndicator.IsBusy = True
        Dim returnClass As New FormStructureClass

        returnClass.CompanyID = Globals.CompanyId
        returnClass.UserID = Globals.UserId
        returnClass.Active = True
        returnClass.Security = FormsCreatorServiceConnector.Globals.SecurityData

        ' Cleared now because GotAllSQLFormIDs only appends, so IDs from the last load would
        ' otherwise remain.
        _sqlFormIDs.Clear()
        newCreatorNewService.DisplayFlatTableFormsAsync(returnClass)

    End Sub

    ''' <summary>
    ''' Last step of the load chain. On success it rebuilds the tree and only then asks for company
    ''' departments; on a failed result it joins the error texts one per line, so errors "A" and "B"
    ''' become "A", newline, "B", newline.
    ''' </summary>
    Private Sub GotEverything(ByVal sender As Object, ByVal e As ListGroupsAndAssignedFormsCompletedEventArgs) Handles newCreatorNewService.ListGroupsAndAssignedFormsCompleted
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            _groups = e.Result.ComapnyFormGroups.ToList
            _forms = e.Result.CompanyForm.ToList
            _assignedGroups = e.Result.AssignGroups_Forms.ToList
            PopulateTreeView()

            Dim GetDepartments As New UserClass With {.UserID = Globals.UserId, .CompanyID = Globals.CompanyId, .UserSecurity = UserManagementServiceConnector.Globals.SecurityData}
            newUserService.CompanyDepartmentsListGetbyCompanyIdAsync(GetDepartments)
        ElseIf e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            Dim errors = e.Result.Errors
            Dim errorString = errors.Aggregate("", Function(current, term) current & term.ErrorText & vbNewLine)

            ToastMessage.ShowErrorToast("Form Creator", "There was a problem retrieving the form details" & vbNewLine & errorString)

        Else
            ToastMessage.ShowErrorToast("Form Creator", "The service is unavailable at this time, please try again shortly")
        End If
        _parentForm.BusyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' Second step of the load chain. It merges each result's form IDs into _sqlFormIDs and then
    ''' always requests groups and forms, even when this call failed, so the tree still loads
    ''' without the flat-table markers.
    ''' </summary>
    Private Sub GotAllSQLFormIDs(ByVal sender As Object, ByVal e As FormsCreatorSvc.DisplayFlatTableFormsCompletedEventArgs) Handles newCreatorNewService.DisplayFlatTableFormsCompleted

        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            For Each form As AssignFormsFlatResult In e.Result
                _sqlFormIDs.AddRange(form.FormsReturn.FormID)
                ' Removes duplicates after each merge, e.g. {3,5} followed by {5,8} gives {3,5,8}.
                _sqlFormIDs = _sqlFormIDs.Distinct.ToList
            Next
        End If


        Dim returnClass As New FormStructureClass

        returnClass.CompanyID = Globals.CompanyId
        returnClass.UserID = Globals.UserId
        returnClass.Active = True
        returnClass.Security = FormsCreatorServiceConnector.Globals.SecurityData

        newCreatorNewService.ListGroupsAndAssignedFormsAsync(returnClass)
    End Sub

    ''' <summary>
    ''' Another way to load: only draft forms are fetched, and the groups and assignments from the
    ''' last full load are kept.
    ''' </summary>
    Public Sub GetDrafts()

        _parentForm.BusyIndicator.IsBusy = True

        Dim returnClass As New FormStructureClass

        returnClass.CompanyID = Globals.CompanyId
        returnClass.Active = True
        returnClass.Security = FormsCreatorServiceConnector.Globals.SecurityData
        returnClass.Method = FormMethodForm.ListDraftFormsbyCompanyID

        newCreatorNewService.ListDraftFormsByCompanyIDAsync(returnClass)

    End Sub

    ''' <summary>
    ''' Replaces _forms with the drafts and rebuilds the tree against the current groups and
    ''' assignments.
    ''' </summary>
    Private Sub GotAllDrafts(ByVal sender As Object, ByVal e As FormsCreatorSvc.ListDraftFormsByCompanyIDCompletedEventArgs) Handles newCreatorNewService.ListDraftFormsByCompanyIDCompleted
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            _forms = e.Result.ToList
            PopulateTreeView()

        ElseIf e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            ToastMessage.ShowErrorToast("Form Creator", "There was a problem retrieving the form details")
        Else
            ToastMessage.ShowErrorToast("Form Creator", "The service is unavailable at this time, please try again shortly")

        End If
        _parentForm.BusyIndicator.IsBusy = False

    End Sub

    ''' <summary>
    ''' Stores the departments in Globals for use elsewhere; any exception thrown while reading the
    ''' result is shown as a toast rather than passed up to the caller.
    ''' </summary>
    Private Sub GetDepartments(ByVal sender As Object, ByVal e As CompanyDepartmentsListGetbyCompanyIdCompletedEventArgs) Handles newUserService.CompanyDepartmentsListGetbyCompanyIdCompleted

        Try

            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                Globals.CompanyDepartments = e.Result

            Else
                ToastMessage.ShowErrorToast("Form Creator - Company Departments", "There has been a problem gaining company departments")

            End If
        Catch ex As Exception

            ToastMessage.ShowErrorToast("Form Creator - Company Departments", ex.Message)

        End Try


    End Sub

    ''' <summary>
    ''' Builds a group node and, by recursion, a child node for every group whose GroupParentID
    ''' equals this group's FromGrpId, so the whole subtree is built. The parent links must not form
    ''' a cycle, because the recursion has no visited check.
    ''' </summary>
    Private Function AddItemCheckForChildren(ByVal group As FormGroupsResult) As RadTreeViewItem

        ' Group nodes accept drops, while form nodes are built with AllowDrop False, so only
        ' groups are meant to be drop targets.
        Dim treeViewItem As New RadTreeViewItem With {.Tag = group, .Header = group.GroupName, .DefaultImageSrc = New Uri("/Formation;component/Images/Creator/group.png", UriKind.Relative), .Cursor = Cursors.Hand, .IsDropAllowed = True}
        Dim itemsToAdd = _groups.Where(Function(b) b.GroupParentID.Equals(group.FromGrpId)).ToList

        If itemsToAdd.Count > 0 Then
            For Each item In itemsToAdd
                treeViewItem.Items.Add(AddItemCheckForChildren(item))
            Next
        End If

        Return treeViewItem
    End Function

    ''' <summary>
    ''' Rebuilds the whole tree from the fields. Group subtrees go in first, so FindTreeItem can
    ''' locate the group nodes when the forms are placed. Only forms with ParentFormID 0 are shown;
    ''' a form with no assignments goes at the root, and an assigned form is put under each group it
    ''' belongs to.
    ''' </summary>
    Private Sub PopulateTreeView()

        MainTreeView.Items.Clear()

        If _groups IsNot Nothing Then
            _groups = _groups.OrderBy(Function(b) b.FromGrpId).ToList()

            For Each group In _groups
                ' Only top-level groups are added here; their descendants come from the recursion
                ' in AddItemCheckForChildren.
                If group.GroupParentID = 0 Then
                    MainTreeView.Items.Add(AddItemCheckForChildren(group))
                End If

            Next
        End If

        If _forms IsNot Nothing Then

            For Each form In _forms
                If form.Forms IsNot Nothing AndAlso form.Forms.ParentFormID = 0 Then

                    Dim CurrentForm As FormStructureReturnClass = form

                    ' ToList returns an empty list when nothing matches, so an unassigned form
                    ' takes the Count = 0 branch below.
                    Dim assignedGroups = _assignedGroups.Where(Function(b) b.FormID.Equals(CurrentForm.Forms.FormID)).ToList

                    If assignedGroups Is Nothing Then
                        Dim treeViewItem As New RadTreeViewItem With {.Tag = form.Forms, .Header = CheckIfSavedAsSQL(form.Forms), .DefaultImageSrc = New Uri("/Formation;component/Images/Creator/EditForm.png", UriKind.Relative), .Cursor = Cursors.Hand, .AllowDrop = False}

                        ' The search is a case-insensitive substring match on FormName; an empty
                        ' search shows every form.
                        If String.IsNullOrEmpty(SearchString) Then
                            MainTreeView.Items.Add(treeViewItem)
                        ElseIf CurrentForm.Forms.FormName.ToLower.Contains(SearchString.ToLower) Then
                            MainTreeView.Items.Add(treeViewItem)
                        End If

                    ElseIf assignedGroups.Count = 0 Then
                        Dim treeViewItem As New RadTreeViewItem With {.Tag = form.Forms, .Header = CheckIfSavedAsSQL(form.Forms), .DefaultImageSrc = New Uri("/Formation;component/Images/Creator/EditForm.png", UriKind.Relative), .Cursor = Cursors.Hand, .AllowDrop = False}

                        If String.IsNullOrEmpty(SearchString) Then
                            MainTreeView.Items.Add(treeViewItem)
                        ElseIf CurrentForm.Forms.FormName.ToLower.Contains(SearchString.ToLower) Then
                            MainTreeView.Items.Add(treeViewItem)
                        End If
                    Else
                        ' A new node is built for each assignment because a tree item can have
                        ' only one parent. If the group is not in the tree, the form is not shown
                        ' under it.
                        For Each assignment In assignedGroups
                            Dim treeViewItem As New RadTreeViewItem With {.Tag = form.Forms, .Header = CheckIfSavedAsSQL(form.Forms), .DefaultImageSrc = New Uri("/Formation;component/Images/Creator/EditForm.png", UriKind.Relative), .Cursor = Cursors.Hand, .AllowDrop = False}
                            Dim parent As RadTreeViewItem = FindTreeItem(assignment.FromGrpId, MainTreeView)

                            If parent IsNot Nothing AndAlso String.IsNullOrEmpty(SearchString) Then
                                parent.Items.Add(treeViewItem)
                            ElseIf parent IsNot Nothing AndAlso CurrentForm.Forms.FormName.ToLower.Contains(SearchString.ToLower) Then
                                parent.Items.Add(treeViewItem)
                            End If
                        Next
                    End If
                End If

            Next
        End If

        ' While searching, top-level groups with no matching content are removed. Removal happens
        ' after the loop so the Items collection is not changed while it is being enumerated.
        ' Nested empty groups stay, and so does their top-level group, because it still has child
        ' items.
        If Not String.IsNullOrEmpty(SearchString) Then
            Dim emptyGroups As New List(Of RadTreeViewItem)

            For Each item As RadTreeViewItem In MainTreeView.Items
                If TypeOf (item.Tag) Is FormGroupsResult Then
                    If Not item.HasItems Then
                        emptyGroups.Add(item)
                    End If
                End If
            Next

            For Each emptyGrp As RadTreeViewItem In emptyGroups
                MainTreeView.Items.Remove(emptyGrp)

            Next


        End If

        _parentForm.BusyIndicator.IsBusy = False


    End Sub

    ''' <summary>
    ''' Returns either a SQLFormTag or the plain name as the node header. With _sqlFormIDs {4,9},
    ''' form 9 matches and is wrapped, while form 5 gives FirstOrDefault 0 and keeps its plain name.
    ''' A FormID of 0 can never match, because the result must be greater than 0.
    ''' </summary>
    Private Function CheckIfSavedAsSQL(ByVal forms As FormStructureClass) As Object

        If _sqlFormIDs IsNot Nothing AndAlso _sqlFormIDs.Count > 0 Then

            Dim currentFormId = _sqlFormIDs.Where(Function(b) b = forms.FormID).FirstOrDefault

            If currentFormId > 0 AndAlso currentFormId = forms.FormID Then
                Return New SQLFormTag(forms.FormName)
            Else
                Return forms.FormName
            End If
        Else
            Return forms.FormName
        End If


    End Function

    ''' <summary>
    ''' Pressing Enter in the search box rebuilds the tree with the current SearchString.
    ''' </summary>
    Private Sub PasswordBox_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles SearchTextBlock.KeyDown
        If e.Key = Key.Enter Then
            PopulateTreeView()
        End If

    End Sub

    ''' <summary>
    ''' Depth-first search that returns the first group node with the given FromGrpId, or Nothing.
    ''' treeItem is late-bound so that the tree itself and a tree item can both be searched through
    ''' Items. Form nodes are neither matched nor searched into.
    ''' </summary>
    Private Function FindTreeItem(ByVal parentId As Integer, ByVal treeItem As Object) As RadTreeViewItem

        For Each child As RadTreeViewItem In treeItem.Items
            If TypeOf (child.Tag) Is FormGroupsResult Then
                If DirectCast(child.Tag, FormGroupsResult).FromGrpId = parentId Then
                    Return child
                ElseIf child.Items.Count > 0 Then
                    Dim item As RadTreeViewItem = FindTreeItem(parentId, child)
                    If item IsNot Nothing Then
                        Return item
                    End If
                End If

            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Each new drag clears the flag, so the next drop can be handled.
    ''' </summary>
    Private Sub MainTreeView_DragEnter(sender As Object, e As System.Windows.DragEventArgs) Handles MainTreeView.DragEnter
        _dontAllow = False
    End Sub

    Private Sub MainTreeView_DragOver(sender As Object, e As System.Windows.DragEventArgs) Handles MainTreeView.DragOver
        _dontAllow = False
    End Sub

    Private Sub MainTreeView_ItemDoubleClick(sender As Object, e As Telerik.Windows.RadRoutedEventArgs) Handles MainTreeView.ItemDoubleClick

        _parentForm.EditForm()

    End Sub

    ''' <summary>
    ''' Group ID 0 opens the group window with no parent group.
    ''' </summary>
    Private Sub NewGroupButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles NewGroupButton.MouseDown

        CreateWindow(0)

    End Sub

    ''' <summary>
    ''' The selected group's ID is passed as the parent of the new subgroup.
    ''' </summary>
    Private Sub NewSubGroupButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles NewSubGroupButton.MouseDown

        If MainTreeView.SelectedItem IsNot Nothing AndAlso TypeOf (MainTreeView.SelectedItem.Tag) Is FormGroupsResult Then
            CreateWindow(DirectCast(MainTreeView.SelectedItem.Tag, FormGroupsResult).FromGrpId)
        Else
            MessageBox.Show("Please selected a forms group first", "Form Groups", MessageBoxButton.OK, MessageBoxImage.Information)
        End If

    End Sub

    ''' <summary>
    ''' ShowDialog returns a nullable Boolean, and Nothing is treated as False, so the tree is
    ''' reloaded only when the dialog result is True.
    ''' </summary>
    Private Sub CreateWindow(ByVal groupId As Integer)

        Dim groupWindow As New Window() With {.Content = New SubGroupName(groupId, FormsCreatorServiceConnector.Globals.SecurityData), .Width = 400, .Height = 280, .ResizeMode = ResizeMode.NoResize, .WindowStartupLocation = WindowStartupLocation.CenterScreen, .BorderThickness = New Thickness(0), .Title = "Form Group Detail"}
        If groupWindow.ShowDialog Then
            Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Only groups with no child nodes in the tree can be deleted. The request sends the group with
    ''' Active False and its parent group's ID, which is 0 for a top-level group.
    ''' </summary>
    Private Sub DeleteGroupButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles DeleteGroupButton.MouseDown

        If MainTreeView.SelectedItem IsNot Nothing AndAlso TypeOf (MainTreeView.SelectedItem.Tag) Is FormGroupsResult Then

            If Not DirectCast(MainTreeView.SelectedItem, RadTreeViewItem).HasItems Then
                If MessageBox.Show("Delete group " & DirectCast(MainTreeView.SelectedItem, RadTreeViewItem).Header & "?", "Form Groups", MessageBoxButton.YesNo, MessageBoxImage.Question) = System.Windows.MessageBoxResult.Yes Then

                    Dim ParentId As Integer = 0
                    If DirectCast(MainTreeView.SelectedItem, RadTreeViewItem).ParentItem IsNot Nothing Then
                        ' A group node's parent item is always another group node, because forms
                        ' never hold child nodes here, so this cast holds.
                        ParentId = DirectCast(DirectCast(MainTreeView.SelectedItem, RadTreeViewItem).ParentItem.Tag, FormGroupsResult).FromGrpId
                    End If

                    Dim sendForm As New FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass With {.Method = FormsCreatorServiceConnector.FormsCreatorSvc.FormMethodForm.DeleteFormGroup}

                    Dim groupClass As New FormGroups With {.GroupName = CStr(DirectCast(MainTreeView.SelectedItem, RadTreeViewItem).Header), .FromGrpId = DirectCast(MainTreeView.SelectedItem.tag, FormGroupsResult).FromGrpId, .CreatedOn = Now, .CreatedBy = Globals.UserId, .Active = False, .FormGrpParentID = ParentId}

                    sendForm.Groups = groupClass
                    sendForm.CompanyID = Globals.CompanyId
                    sendForm.Security = FormsCreatorServiceConnector.Globals.SecurityData

                    newCreatorNewService.FormsFunctionsAsync(sendForm)
                End If
            Else
                MessageBox.Show("Please remove all groups and forms from the group first", "Form Groups", MessageBoxButton.OK, MessageBoxImage.Information)
            End If
        Else
            MessageBox.Show("Please selected a form group first", "Form Groups", MessageBoxButton.OK, MessageBoxImage.Information)
        End If
    End Sub

    ''' <summary>
    ''' Handles the completion of every FormsFunctionsAsync call, including deletes, reparents and
    ''' assignments, and reloads the tree whatever the result.
    ''' </summary>
    Private Sub CreatedGroup(ByVal sender As Object, ByVal e As FormsCreatorSvc.FormsFunctionsCompletedEventArgs) Handles newCreatorNewService.FormsFunctionsCompleted
        Refresh()
    End Sub

    ''' <summary>
    ''' Works out the new parent for the selected node and sends one update. Drop target group 3
    ''' gives a parent of 3, while no target or a form target gives 0. A group is reparented with
    ''' UpdateFormGroupParent. A form dropped on group 3 is sent with AssignFormsByNonScreen, Active
    ''' True and group 3.
    ''' </summary>
    Private Sub ItemDropped(sender As Object, e As System.Windows.DragEventArgs)

        If _dontAllow Then Exit Sub
        _dontAllow = True

        Dim dropSource As Object = Nothing
        If e IsNot Nothing Then dropSource = e.Source

        ' With the remove-grouping button, e is Nothing, so there is no target and the new parent
        ' stays 0.
        Dim parentDestination = TryCast(dropSource, RadTreeViewItem)
        If parentDestination IsNot Nothing Then
            If Not parentDestination.IsDropPossible(MainTreeView.SelectedItems) Then Exit Sub
        End If

        'Can't drop on yourself
        If MainTreeView.SelectedItem Is Nothing OrElse (MainTreeView.SelectedItem).Equals(dropSource) Then
            Exit Sub
        End If


        'New Parent is 0
        Dim newParentId As Integer = 0

        If TypeOf (dropSource) Is RadTreeViewItem Then
            If TypeOf (parentDestination.Tag) Is FormGroupsResult Then
                newParentId = DirectCast(parentDestination.Tag, FormGroupsResult).FromGrpId
            End If
        ElseIf dropSource Is Nothing Then
            If TypeOf (MainTreeView.SelectedItem.tag) Is FormGroupsResult Then
                newParentId = 0
            End If
        End If

        If MainTreeView.SelectedItem IsNot Nothing Then


            If TypeOf (MainTreeView.SelectedItem.tag) Is FormGroupsResult Then

                Dim sendForm As New FormStructureClass With {.Active = True, .Method = FormMethodForm.UpdateFormGroupParent}

                Dim groupClass As New FormGroups With {.GroupName = DirectCast(MainTreeView.SelectedItem.tag, FormGroupsResult).GroupName, .FromGrpId = DirectCast(MainTreeView.SelectedItem.tag, FormGroupsResult).FromGrpId, .FormGrpParentID = newParentId, .Active = True}

                sendForm.Groups = groupClass
                sendForm.CompanyID = Globals.CompanyId
                sendForm.Security = FormsCreatorServiceConnector.Globals.SecurityData

                newCreatorNewService.FormsFunctionsAsync(sendForm)
            Else

                'Assigning form to a form group
                Dim screenFormAssigning As Boolean = False
                ' Parent 0 on a form that sits under group 7 means the form is leaving that group.
                ' The request then names group 7 with AssignFormsByScreen and Groups.Active False.
                ' A root form with parent 0 instead goes out with AssignFormsByNonScreen and
                ' Active False.
                If TypeOf (DirectCast(MainTreeView.SelectedItem, RadTreeViewItem).Parent) Is Telerik.Windows.Controls.RadTreeViewItem Then
                    If newParentId = 0 Then
                        newParentId = DirectCast(DirectCast(DirectCast(MainTreeView.SelectedItem, RadTreeViewItem).Parent, Telerik.Windows.Controls.RadTreeViewItem).Tag, FormGroupsResult).FromGrpId
                        screenFormAssigning = True
                    End If
                End If

                Dim sendForm As New FormStructureClass With {.Active = If(newParentId <> 0, True, False), .Method = If(screenFormAssigning, FormMethodForm.AssignFormsByScreen, FormMethodForm.AssignFormsByNonScreen), .Groups = New FormGroups With {.FromGrpId = newParentId, .Active = Not screenFormAssigning}, .CompanyID = Globals.CompanyId, .FormID = DirectCast(MainTreeView.SelectedItem.Tag, FormStructureClass).FormID, .Security = FormsCreatorServiceConnector.Globals.SecurityData}

                newCreatorNewService.FormsFunctionsAsync(sendForm)

            End If

        End If


    End Sub

    ''' <summary>
    ''' Users without the CanCreateSQLtable permission get an early return, so the SQL save button
    ''' keeps whatever visibility it had. Otherwise the button is hidden for groups and shown for
    ''' forms.
    ''' </summary>
    Private Sub MainTreeView_selectionchanged() Handles MainTreeView.SelectionChanged

        If Not Globals.UserCredentials.Permissions.CanCreateSQLtable Then
            Exit Sub
        End If

        Dim currentSelectedItem = MainTreeView.SelectedItem

        If currentSelectedItem IsNot Nothing Then

            If TypeOf (MainTreeView.SelectedItem.Tag) Is FormGroupsResult Then
                SQLSaveButton.Visibility = Visibility.Collapsed

            ElseIf TypeOf (currentSelectedItem.tag) Is FormStructureClass Then

                Dim currentFormId = 0

                If _sqlFormIDs IsNot Nothing Then
                    currentFormId = _sqlFormIDs.Where(Function(b) b = DirectCast(currentSelectedItem.tag, FormStructureClass).FormID).FirstOrDefault
                End If
                SQLSaveButton.Visibility = Visibility.Visible


            End If


        End If

    End Sub



    ''' <summary>
    ''' Opens the flat-table assignment dialog modally and reloads once it closes, whatever the
    ''' dialog result, so new flat-table IDs show up in the headers.
    ''' </summary>
    Public Sub SaveAsDbTables()

        Dim assigningWindow As New Window() With {.Title = "Flat Tables Assigning", .ResizeMode = ResizeMode.NoResize, .WindowStartupLocation = WindowStartupLocation.CenterScreen, .Width = 420, .Height = 500}


        Dim dbTableAssigning As New SQLTableAssigning()

        assigningWindow.Content = dbTableAssigning

        assigningWindow.ShowDialog()

        Refresh()

    End Sub

    ''' <summary>
    ''' Clears the flag and runs the drop logic with no target, which moves the selected node to the
    ''' top level.
    ''' </summary>
    Private Sub RemoveGroupingButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles RemoveGroupingButton.MouseLeftButtonUp
        _dontAllow = False
        ItemDropped(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Hover colours for the blue buttons; the handled elements must be Borders, or the cast fails.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles NewSubGroupButton.MouseEnter, NewGroupButton.MouseEnter, RemoveGroupingButton.MouseEnter, SearchButton.MouseEnter
        DirectCast(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles NewSubGroupButton.MouseLeave, NewGroupButton.MouseLeave, RemoveGroupingButton.MouseLeave, SearchButton.MouseLeave
        DirectCast(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))

    End Sub

    ''' <summary>
    ''' Hover colours for the delete button, using red shades in place of the blue ones.
    ''' </summary>
    Private Sub Delete_MouseEnter(sender As Object, e As MouseEventArgs) Handles DeleteGroupButton.MouseEnter
        DirectCast(sender, Border).Background = New SolidColorBrush(Color.FromRgb(184, 83, 83))
    End Sub

    Private Sub Delete_MouseLeave(sender As Object, e As MouseEventArgs) Handles DeleteGroupButton.MouseLeave
        DirectCast(sender, Border).Background = New SolidColorBrush(Color.FromRgb(128, 0, 0))
    End Sub

    Private Sub SearchButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SearchButton.MouseLeftButtonUp
        PopulateTreeView()
    End Sub

    ''' <summary>
    ''' The drop is handled in PreviewDrop, before the tree's own drop handling runs.
    ''' </summary>
    Private Sub MainTreeView_PreviewDrop(sender As Object, e As System.Windows.DragEventArgs) Handles MainTreeView.PreviewDrop
        ItemDropped(sender, e)
    End Sub


End Class
