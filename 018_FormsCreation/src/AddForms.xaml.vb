' The dialog loads the company's form groups, forms and group assignments from the forms creator
' service, shows them as a tree, and on save collects the checked forms into NewAssignedForms and
' SelectedForms for the hosting window to read.
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports Telerik.Windows.Controls

Public Class AddForms
    ''' <summary>
    ''' Raw service results, replaced as a whole in GotEverything and read by PopulateTreeView and
    ''' AddItemCheckForChildren.
    ''' </summary>
    Dim _forms As New List(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass)
    Dim _groups As New List(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormGroupsResult)
    Dim _assignedGroups As New List(Of FormsCreatorServiceConnector.FormsCreatorSvc.AssignFormGroupsResult)
    ''' <summary>
    ''' A blank instance record. The constructor fills in its company, user, active flag and empty
    ''' sub-objects.
    ''' </summary>
    Dim _newInstance As New FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass

    ''' <summary>
    ''' Filled only by LookForSelectedForms during save. It gets one form ID per checked tree item,
    ''' so a form checked under two groups appears twice.
    ''' </summary>
    Public Property NewAssignedForms As New ObservableCollection(Of Integer)
    Public Property SelectedForms As New ObservableCollection(Of SelectedForm)


    ''' <summary>
    ''' Created when the field is initialised, before the constructor body runs, so Refresh can call
    ''' it straight away. WithEvents lets GotEverything receive its completion event.
    ''' </summary>
    Private WithEvents newCreatorNewService As FormsCreatorServiceConnector.FormsCreatorSvc.FormsCreationServiceClient = FormsCreatorServiceConnector.FormsCreatorServiceInstance.GetNewInstance

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Stays busy until GotEverything either fills the tree or reports an error.
        BusyIndicator.IsBusy = True

        _newInstance.Building = New FormsManagerServiceConnector.FormsManagerSvc.MDProperty
        _newInstance.person = New FormsManagerServiceConnector.FormsManagerSvc.MDPerson
        _newInstance.Company = New FormsManagerServiceConnector.FormsManagerSvc.MDCompany
        _newInstance.Item = New ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.MDItem)
        _newInstance.CompanyId = Globals.CompanyId
        _newInstance.UserID = Globals.UserId
        _newInstance.ACTIVE = True

        ' The instance starts active with an empty name.
        _newInstance.InstanceDetails = New FormsManagerServiceConnector.FormsManagerSvc.Instance With {.Active = True, .Name = ""}

        Refresh()

    End Sub

    ''' <summary>
    ''' Starts an asynchronous request for groups, forms and assignments scoped to the current
    ''' company and user, and returns at once. The result arrives in GotEverything.
    ''' </summary>
    Public Sub Refresh()
        Dim getFormStructure As New FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass
        getFormStructure.CompanyID = Globals.CompanyId
        getFormStructure.Active = True
        getFormStructure.Security = FormsCreatorServiceConnector.Globals.SecurityData
        getFormStructure.UserID = Globals.UserId

        newCreatorNewService.ListGroupsAndAssignedFormsAsync(getFormStructure)

    End Sub

    Private Sub GotEverything(sender As Object, e As FormsCreatorServiceConnector.FormsCreatorSvc.ListGroupsAndAssignedFormsCompletedEventArgs) Handles newCreatorNewService.ListGroupsAndAssignedFormsCompleted

        ' A result is used only when there is no transport error, a result exists and the service
        ' reports success.
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            _groups = e.Result.ComapnyFormGroups.ToList
            _forms = e.Result.CompanyForm.ToList
            _assignedGroups = e.Result.AssignGroups_Forms.ToList

            PopulateTreeView()
        Else
            BusyIndicator.IsBusy = False
            ' A non-null result with Success false means the service answered with its own errors.
            ' Otherwise the call itself failed.
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                ' Joins every ErrorText, each followed by a newline, into one message body.
                Dim errors As String = e.Result.Errors.Aggregate("", Function(current, term) current & term.ErrorText & vbNewLine)
                MessageBox.Show("There was a problem retrieving the form details" & vbNewLine & errors, "Form Creator", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creator", MessageBoxButton.OK)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Builds a group node and, by recursion, nodes for every group whose GroupParentID equals this
    ''' group's FromGrpId. For example, groups 1 (parent 0), 2 (parent 1) and 3 (parent 2) give the
    ''' chain 1 &gt; 2 &gt; 3. The group is kept in Tag so FindTreeItem can match it by id later.
    ''' </summary>
    Private Function AddItemCheckForChildren(ByVal group As FormsCreatorServiceConnector.FormsCreatorSvc.FormGroupsResult) As RadTreeViewItem
        Dim groupItem As New RadTreeViewItem With {
            .Tag = group,
            .Header = group.GroupName,
            .DefaultImageSrc = New Uri("/Formation;component/Images/Creator/group.png", UriKind.Relative),
            .Cursor = Cursors.Hand,
            .IsDropAllowed = True
            }

        ' Children follow the order of _groups, which PopulateTreeView sorts by FromGrpId before
        ' calling here.
        Dim childList = _groups.Where(Function(b) b.GroupParentID.Equals(group.FromGrpId)).ToList

        If (childList.Count > 0) Then
            For Each child As FormsCreatorServiceConnector.FormsCreatorSvc.FormGroupsResult In childList
                groupItem.Items.Add(AddItemCheckForChildren(child))
            Next
        End If

        Return groupItem
    End Function

    ''' <summary>
    ''' Child 0 must stay the numeric selector, because LookForSelectedForms reads the copy count
    ''' from Children(0).
    ''' </summary>
    Private Function CreateHeaderStack(ByVal formName As String) As StackPanel
        Dim headerstack As New StackPanel With {.Orientation = Orientation.Horizontal}

        ' The copy count is limited to whole numbers from 1 to 100 and starts at 1.
        headerstack.Children.Add(New RadNumericUpDown With {.Value = 1, .Minimum = 1, .Maximum = 100, .Width = 40, .Cursor = Cursors.Hand, .Name = "NumberSelector", .IsInteger = True})
        StyleManager.SetTheme(headerstack.Children(0), New Telerik.Windows.Controls.Windows8Theme)
        headerstack.Children.Add(New TextBlock With {.Text = formName, .VerticalAlignment = Windows.VerticalAlignment.Center, .Margin = New Thickness(5, 0, 0, 0)})

        Return headerstack
    End Function

    ''' <summary>
    ''' Rebuilds the whole tree. Group nodes come first, so that form nodes can then be attached
    ''' under the groups they are assigned to.
    ''' </summary>
    Private Sub PopulateTreeView()
        MainTreeView.Items.Clear()

        If _groups IsNot Nothing Then
            _groups = _groups.OrderBy(Function(b) b.FromGrpId).ToList
            For Each Grp As FormsCreatorServiceConnector.FormsCreatorSvc.FormGroupsResult In _groups
                ' A parent id of 0 marks a top-level group. Deeper groups are added by
                ' AddItemCheckForChildren.
                If Grp.GroupParentID = 0 Then
                    MainTreeView.Items.Add(AddItemCheckForChildren(Grp))
                End If
            Next
        End If

        If _forms IsNot Nothing Then
            For Each form In _forms
                'If we have no _assignedgroups that belong to this form, add them to 'nothing'
                If form.Forms IsNot Nothing Then
                    ' Only forms with ParentFormID 0 are shown. Child forms get no node.
                    If form.Forms.ParentFormID = 0 Then
                        Dim myAssignedGroups = _assignedGroups.Where(Function(b) b.FormID.Equals(form.Forms.FormID)).ToList

                        Dim formItem As RadTreeViewItem

                        ' A form with no assignments is placed at the root, after all the
                        ' top-level groups.
                        If myAssignedGroups.Count = 0 Then
                            formItem = New RadTreeViewItem With {
                                .Tag = form.Forms,
                                .Header = CreateHeaderStack(form.Forms.FormName),
                                .DefaultImageSrc = New Uri("/Formation;component/Images/Creator/EditForm.png", UriKind.Relative),
                                .Cursor = Cursors.Hand,
                                .AllowDrop = False
                                }

                            MainTreeView.Items.Add(formItem)

                        Else
                            ' A separate item is built for each assignment, because one tree item
                            ' can have only one parent.
                            For Each myAssignment As FormsCreatorServiceConnector.FormsCreatorSvc.AssignFormGroupsResult In myAssignedGroups ' add a treeviewitem to EVERY node it's assigned to
                                formItem = New RadTreeViewItem With {
                                    .Tag = form.Forms,
                                    .Header = CreateHeaderStack(form.Forms.FormName),
                                    .DefaultImageSrc = New Uri("/Formation;component/Images/Creator/EditForm.png", UriKind.Relative),
                                    .Cursor = Cursors.Hand,
                                    .AllowDrop = False
                                    }

                                'find the treeviewitem of the assigned group, and skip it if it does not exist
                                Dim parentNode = FindTreeItem(myAssignment.FromGrpId, MainTreeView)
                                ' An assignment whose group id matches no group node adds nothing,
                                ' so the form can then be missing from the tree.
                                If parentNode IsNot Nothing Then
                                    parentNode.Items.Add(formItem)
                                End If
                            Next
                        End If
                    End If 'its not a child form
                End If
            Next
        End If

        ' Clearing busy here, after the tree is built, ends the loading state that began in the
        ' constructor.
        BusyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' A depth-first search that returns the first group node whose FromGrpId equals parentId, or
    ''' Nothing. It only descends through nodes tagged with a group, so form nodes and their
    ''' children are never searched. The parameter is Object so that it can accept both the tree
    ''' view and a tree item.
    ''' </summary>
    Private Function FindTreeItem(ByVal parentId As Integer, ByVal treeItem As Object) As RadTreeViewItem
        For Each item As RadTreeViewItem In treeItem.Items
            If TypeOf (item.Tag) Is FormsCreatorServiceConnector.FormsCreatorSvc.FormGroupsResult Then
                If TryCast((item.Tag), FormsCreatorServiceConnector.FormsCreatorSvc.FormGroupsResult).FromGrpId = parentId Then
                    Return item
                Else
                    If item.Items.Count > 0 Then
                        Dim MyItem = FindTreeItem(parentId, item)
                        If MyItem IsNot Nothing Then
                            Return MyItem
                        End If
                    End If
                End If
            End If
        Next

        Return Nothing
    End Function

    Private Sub CancelButton_MouseDown(sender As Object, e As Input.MouseButtonEventArgs) Handles CancelButton.MouseUp
        ' Requires the dialog to be the direct content of a Window. Setting DialogResult closes a
        ' window opened with ShowDialog.
        CType(Me.Parent, Window).DialogResult = False
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles CancelButton.MouseEnter
        ' Hover colour. The MouseLeave handler below restores the resting colour.
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(211, 211, 211))
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles CancelButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(128, 128, 128))
    End Sub

    ''' <summary>
    ''' Hover and resting colours for the save button, set by these two handlers.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles SaveButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles SaveButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    Private Sub SaveButton_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles SaveButton.MouseLeftButtonUp

        ' The lists must be filled before DialogResult is set, because the caller reads them once
        ' the dialog closes.
        LookForSelectedForms(MainTreeView)

        CType(Me.Parent, Window).DialogResult = True
    End Sub

    ''' <summary>
    ''' Walks the tree recursively. Nodes whose Tag is a FormStructureClass are treated as forms.
    ''' Any other node that has children is descended into.
    ''' </summary>
    Private Sub LookForSelectedForms(ByVal treeitem As Object)
        For Each item As RadTreeViewItem In treeitem.Items
            If TypeOf (item.Tag) Is FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass Then
                'we've got a form
                If CBool(item.CheckState) Then
                    NewAssignedForms.Add(CType(item.Tag, FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass).FormID)
                    Dim uiCount = CType(CType(item.Header, StackPanel).Children(0), RadNumericUpDown)
                    ' Adds one entry per copy. A count of 3 gives three SelectedForm entries with
                    ' the same FilledFormId. The counter is Double because Value is a nullable
                    ' Double. An empty box counts as one copy.
                    For i As Double = 1 To uiCount.Value.GetValueOrDefault(1) Step 1

                        ' Each copy gets the form's ID as FilledFormId, its name as both FormName
                        ' and OriginalName, and its DefaultStatus as the starting status.
                        SelectedForms.Add(New SelectedForm() With {.FilledFormId = CType(item.Tag, FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass).FormID, _
                                                                   .FormName = CType(item.Tag, FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass).FormName, _
                                                                   .OriginalName = CType(item.Tag, FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass).FormName, _
                                                                   .FormStatus = CType(item.Tag, FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass).DefaultStatus _
                                                                   })
                    Next
                End If
            Else
                ' Form nodes are not descended into. Only other nodes are searched further.
                If item.Items.Count > 0 Then
                    LookForSelectedForms(item)
                End If
            End If
        Next

    End Sub

End Class
