' Lets a user choose which of a company's forms are integrated, shown as a checkable tree of form
' groups and forms, and save that choice along with an integrated status. On creation it starts
' two independent async calls. One fetches the integrated status for a combo. The other fetches
' groups, forms and group assignments, and its handler then requests the already integrated form
' IDs. Only after both form calls succeed is the tree built and the matching form nodes checked.
' Saving walks the tree for checked forms, sends their IDs, optionally sends the status, and
' closes the hosting window once the form assignment call reports success.
Imports CompanyManagementServiceConnector
Imports FormsCreatorServiceConnector
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media

Public Class IntegratedForms
    ''' <summary>
    ''' Top-level entries of this list become form nodes; filled from the first form service reply
    ''' and read by PopulateTreeView.
    ''' </summary>
    Private _forms As New List(Of FormStructureReturnClass)
    ''' <summary>
    ''' Flat list of groups; nesting is rebuilt from each group's parent ID, with 0 marking a root
    ''' group.
    ''' </summary>
    Private _groups As New List(Of FormGroupsResult)
    ''' <summary>
    ''' Links a form ID to a group ID; a form with several links appears once under each linked
    ''' group.
    ''' </summary>
    Private _assignedGroups As New List(Of AssignFormGroupsResult)
    ''' <summary>
    ''' IDs of forms already integrated, used only to pre-check tree nodes; stays empty if the reply
    ''' holds no IDs.
    ''' </summary>
    Private _onlineForms As New ObservableCollection(Of Integer)
    ''' <summary>
    ''' Rebuilt on each save from the checked nodes and sent as the new integrated form list.
    ''' </summary>
    Private _newAssignedForms As New ObservableCollection(Of Integer)
    ''' <summary>
    ''' Stays 0 until the status reply or the combo sets it; the save button sends it only when
    ''' above 0.
    ''' </summary>
    Private _integratedStatus As Integer = 0

    ''' <summary>
    ''' WithEvents lets the Handles clauses below receive each async call's completed event.
    ''' </summary>
    Private WithEvents companyManagementService As CompanyManagementSvc.CompanyManagementClient = CompanyManagementServiceInstance.GetNewInstance
    Private WithEvents newCreatorNewService As FormsCreatorSvc.FormsCreationServiceClient = FormsCreatorServiceInstance.GetNewInstance

    ''' <summary>
    ''' Both requests run concurrently and their replies may arrive in either order, since they
    ''' update separate parts of the view.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        GetForms()

        Dim com As New CompanyManagementSvc.CompanyClass
        com.CompanySecurity = New CompanyManagementSvc.SecurityClass
        com.CompanyID = Globals.CompanyId
        com.CompanySecurity = CompanyManagementServiceConnector.Globals.SecurityData
        com.IntegratedStatus = _integratedStatus
        ' The current status is sent in the request; on success the reply's value replaces it.
        companyManagementService.SelectIntegratedStatusAsync(com)
    End Sub

    Private Sub GotIntegratedStatus(sender As Object, e As CompanyManagementSvc.SelectIntegratedStatusCompletedEventArgs) Handles companyManagementService.SelectIntegratedStatusCompleted
        ' A transport error or any returned error leaves the status unchanged and the combo
        ' unpopulated.
        If e.Error Is Nothing AndAlso e.Result.Errors.Count = 0 Then
            _integratedStatus = e.Result.CompanyDetails.IntegratedStatus
            IntegrateOnStatusCombo.PopulateFormStatusCombo(_integratedStatus)
        End If
    End Sub


    Public Sub GetForms()

        ' The reply handler clears the busy flag before it requests the integrated forms.
        BusyIndicator.IsBusy = True

        Dim fs As New FormsCreatorSvc.FormStructureClass()
        fs.CompanyID = Globals.CompanyId
        fs.Active = True
        fs.Security = FormsCreatorServiceConnector.Globals.SecurityData
        fs.UserID = Globals.UserId
        newCreatorNewService.ListGroupsAndAssignedFormsAsync(fs)
    End Sub


    Private Sub GotEverything(sender As Object, e As FormsCreatorSvc.ListGroupsAndAssignedFormsCompletedEventArgs) Handles newCreatorNewService.ListGroupsAndAssignedFormsCompleted
        BusyIndicator.IsBusy = False
        ' Success requires no transport error, a reply and its Success flag; only then are the
        ' three lists replaced.
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            _groups = e.Result.ComapnyFormGroups.ToList()
            _forms = e.Result.CompanyForm.ToList
            _assignedGroups = e.Result.AssignGroups_Forms.ToList

            Dim fs As New FormsCreatorSvc.FormStructureClass()
            fs.CompanyID = Globals.CompanyId
            fs.Active = True
            fs.Security = FormsCreatorServiceConnector.Globals.SecurityData
            fs.UserID = Globals.UserId
            ' Requested only after groups and forms are stored, so PopulateTreeView in
            ' GotOnlineForms has them.
            newCreatorNewService.ListIntegratedFormsAsync(fs)
        Else
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                ' Joins each ErrorText followed by a newline, so errors "A" and "B" give "A",
                ' newline, "B", newline.
                Dim errors As String = e.Result.Errors.Aggregate("", Function(current, term) current + term.ErrorText + vbNewLine)
                MessageBox.Show("There was a problem retrieving the form details" + vbNewLine + errors, "Form Creator", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creator", MessageBoxButton.OK)
            End If
        End If
    End Sub

    Private Sub GotOnlineForms(sender As Object, e As FormsCreatorSvc.ListIntegratedFormsCompletedEventArgs) Handles newCreatorNewService.ListIntegratedFormsCompleted
        BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            If e.Result.Count > 0 Then
                ' Only the first returned entry is read; if it or its ID list is missing, the
                ' previous list (empty at start) is kept and the tree is still built.
                If e.Result.First.FormsReturn IsNot Nothing Then
                    If e.Result.First.FormsReturn.FormID IsNot Nothing Then
                        _onlineForms = e.Result.First.FormsReturn.FormID
                    End If
                End If
            End If
            PopulateTreeView()
        Else
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                MessageBox.Show("There was a problem retrieving the form detail", "Form Creator", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creator", MessageBoxButton.OK)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Builds a group node and, recursively, nodes for every group whose parent ID equals this
    ''' group's ID. Example: groups 1 (parent 0) and 2 (parent 1) give node 1 with child node 2.
    ''' </summary>
    Private Function AddItemCheckForChildren(ByVal [group] As FormGroupsResult) As Telerik.Windows.Controls.RadTreeViewItem
        Dim results As New Telerik.Windows.Controls.RadTreeViewItem With {.Tag = [group], .Header = [group].GroupName, .DefaultImageSrc = New Uri("/Formation;component/Images/Creator/group.png", UriKind.Relative), .Cursor = Cursors.Hand}
        Dim subItems = _groups.Where(Function(b) b.GroupParentID.Equals([group].FromGrpId)).ToList
        If subItems.Count > 0 Then
            For Each item In subItems
                results.Items.Add(AddItemCheckForChildren(item))
            Next

        End If

        Return results
    End Function


    ''' <summary>
    ''' Depth-first search for the first group node whose ID equals parentId; form nodes are neither
    ''' matched nor descended into. treeItem is late bound so both the tree view and a tree item can
    ''' be passed.
    ''' </summary>
    Private Function FindTreeItemForms(ByVal parentId As Integer, treeItem As Object) As Telerik.Windows.Controls.RadTreeViewItem
        For Each item As Telerik.Windows.Controls.RadTreeViewItem In treeItem.Items
            If TypeOf item.Tag Is FormGroupsResult Then
                If DirectCast(item.Tag, FormGroupsResult).FromGrpId = parentId Then
                    Return item
                Else
                    If item.Items.Count > 0 Then
                        'Check in subitems
                        Dim res = FindTreeItemForms(parentId, item)
                        If res IsNot Nothing Then Return res
                    End If
                End If
            End If
        Next

        Return Nothing
    End Function


    Private Sub PopulateTreeView()
        ' Rebuilds from scratch, so repeated calls do not duplicate nodes.
        MainTreeView.Items.Clear()


        If _groups IsNot Nothing Then
            ' Sorting by ID fixes the order of root groups, and child groups follow the same
            ' sorted order through the recursive lookup.
            _groups = _groups.OrderBy(Function(b) b.FromGrpId).ToList
            For Each itm In _groups
                ' Groups with parent 0 are roots; a group whose parent ID matches no group is not
                ' shown.
                If itm.GroupParentID = 0 Then
                    MainTreeView.Items.Add(AddItemCheckForChildren(itm))
                End If
            Next
        End If

        If _forms IsNot Nothing Then
            For Each frm In _forms
                ' Only forms with no parent form are placed; child forms are skipped.
                If frm.Forms IsNot Nothing AndAlso frm.Forms.ParentFormID = 0 Then
                    Dim assigns = _assignedGroups.Where(Function(b) b.FormID.Equals(frm.Forms.FormID)).ToList
                    ' Unassigned forms go at the root. An assigned form gets a separate node under
                    ' each assigned group, and is left out for any group not found in the tree.
                    ' Example: form 10 linked to groups 2 and 5 gives two nodes, one per group.
                    If assigns.Count = 0 Then
                        Dim frmItm As New Telerik.Windows.Controls.RadTreeViewItem() With {.Tag = frm.Forms, .Header = frm.Forms.FormName & " (Form ID = " & frm.Forms.FormID & ")", .DefaultImageSrc = New Uri("/Formation;component/Images/Creator/EditForm.png", UriKind.Relative), .Cursor = Cursors.Hand, .AllowDrop = False}
                        MainTreeView.Items.Add(frmItm)
                    Else
                        For Each a In assigns
                            Dim frmItem As New Telerik.Windows.Controls.RadTreeViewItem() With {.Tag = frm.Forms, .Header = frm.Forms.FormName & " (Form ID = " & frm.Forms.FormID & ")", .DefaultImageSrc = New Uri("/Formation;component/Images/Creator/EditForm.png", UriKind.Relative), .Cursor = Cursors.Hand, .AllowDrop = False}
                            ' Group nodes must already exist for this search, which is why groups
                            ' are added first.
                            Dim addItem = FindTreeItemForms(a.FromGrpId, MainTreeView)
                            If addItem IsNot Nothing Then
                                addItem.Items.Add(frmItem)
                            End If
                        Next
                    End If
                End If
            Next

        End If

        'loop through the integrated forms and check against the treeview
        If _onlineForms IsNot Nothing Then
            For Each frmid In _onlineForms
                ' Only the first matching node is checked, so a form shown under several groups is
                ' checked in one place.
                Dim foundItem = FindFormInTree(frmid, MainTreeView)
                If foundItem IsNot Nothing Then foundItem.IsChecked = True
            Next
        End If

        ' Expanding makes every node visible, including the checked ones.
        MainTreeView.ExpandAll()
        BusyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' Depth-first search returning the first form node with this ID; it descends only into nodes
    ''' that are not forms.
    ''' </summary>
    Private Function FindFormInTree(ByVal formId As Integer, treeItem As Object) As Telerik.Windows.Controls.RadTreeViewItem
        For Each item As Telerik.Windows.Controls.RadTreeViewItem In treeItem.Items
            If TypeOf item.Tag Is FormStructureClass Then
                If DirectCast(item.Tag, FormStructureClass).FormID = formId Then
                    Return item
                End If
            Else
                If item.Items.Count > 0 Then
                    Dim res = FindFormInTree(formId, item) 'check the child items
                    If res IsNot Nothing Then Return res
                End If
            End If
        Next

        Return Nothing
    End Function

    Private Sub CancelButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles CancelButton.MouseUp
        ' The control's parent must be a Window for this cast to work; setting DialogResult closes
        ' it with False.
        CType(Parent, Window).DialogResult = False
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles CancelButton.MouseEnter
        DirectCast(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles CancelButton.MouseLeave
        DirectCast(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    ''' <summary>
    ''' Hover colours for the save border: lighter blue on enter, darker blue on leave.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles SaveButton.MouseEnter
        DirectCast(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles SaveButton.MouseLeave
        DirectCast(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub


    Private Sub SaveButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SaveButton.MouseLeftButtonUp
        If MessageBox.Show("Do you want to save the integrated forms allocation?", "Save Integrated Forms", MessageBoxButton.YesNo, MessageBoxImage.Question) = MessageBoxResult.Yes Then

            ' A fresh collection per save, so IDs gathered by an earlier save are not resent.
            _newAssignedForms = New ObservableCollection(Of Integer)
            LookForSelectedForms(MainTreeView)

            Dim fst As New FormsCreatorSvc.AssignOnlineFormList
            fst.Active = True
            fst.CompanyID = Globals.CompanyId
            fst.FormID = _newAssignedForms
            fst.Security = FormsCreatorServiceConnector.Globals.SecurityData
            fst.UserID = Globals.UserId

            ' The reply is handled by AssignedIntegrated, which closes the window on success.
            newCreatorNewService.AssignIntegratedFormsAsync(fst)

            'Update the integrated status only if integrated status is not '0'
            If _integratedStatus > 0 Then
                Dim comp As New CompanyManagementSvc.CompanyClass
                comp.CompanyID = Globals.CompanyId
                comp.CompanySecurity = CompanyManagementServiceConnector.Globals.SecurityData
                comp.IntegratedStatus = _integratedStatus
                companyManagementService.SetIntegratedStatusAsync(comp)
            End If

        End If
    End Sub

    Private Sub SetIntegratedStatus(item As Telerik.Windows.Controls.RadComboBoxItem) Handles IntegrateOnStatusCombo.SelectionChanged
        ' The chosen item's Tag becomes the status that the next save sends when above 0.
        _integratedStatus = item.Tag
    End Sub

    ''' <summary>
    ''' Collects IDs of form nodes whose check state is not Off, so both fully and partly checked
    ''' nodes count; it recurses only into group nodes. A form shown under two groups and checked in
    ''' both is added once per node.
    ''' </summary>
    Private Sub LookForSelectedForms(ByVal treeItem As Object)
        For Each item As Telerik.Windows.Controls.RadTreeViewItem In treeItem.Items
            If TypeOf item.Tag Is FormStructureClass Then
                If item.CheckState <> System.Windows.Automation.ToggleState.Off Then
                    _newAssignedForms.Add(DirectCast(item.Tag, FormStructureClass).FormID)
                End If

            Else
                If item.Items.Count > 0 Then
                    LookForSelectedForms(item)
                End If
            End If
        Next

    End Sub

    Private Sub AssignedIntegrated(ByVal sender As Object, ByVal e As FormsCreatorSvc.AssignIntegratedFormsCompletedEventArgs) Handles newCreatorNewService.AssignIntegratedFormsCompleted
        ' Success needs no error and a non-null result, after which the window closes with True.
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            Themes.ToastMessage.ShowToast("Form Creator", "Integrated forms updated successfully")
            CType(Parent, Window).DialogResult = True
        ElseIf e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.ToString(), "Integrated Forms", MessageBoxButton.OK, MessageBoxImage.Error)
            BusyIndicator.IsBusy = False
        End If
    End Sub
End Class
