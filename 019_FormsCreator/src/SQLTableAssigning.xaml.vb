' Lets a user choose which forms are saved to flat tables, using a checkable tree of form groups
' and forms. Construction starts a chain of service calls. The groups-and-forms list loads first,
' its completion requests the forms already assigned to flat tables, and that completion builds
' the tree and ticks those forms. Recursive helpers build the tree by walking group nodes and
' matching forms by ID. Saving walks the tree again for ticked forms, sends their IDs, and closes
' the hosting window with a true dialog result once the service replies.
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Automation
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports FormsCreatorServiceConnector
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports Telerik.Windows.Controls

Public Class SQLTableAssigning
    ''' <summary>
    ''' Flat list of all company groups; the hierarchy comes from GroupParentID, where 0 marks a
    ''' root group.
    ''' </summary>
    Private _groups As New List(Of FormGroupsResult)
    Private _forms As New List(Of FormStructureReturnClass)
    ''' <summary>
    ''' Form-to-group links; a form with several links is shown once under each linked group.
    ''' </summary>
    Private _assignedGroups As New List(Of AssignFormGroupsResult)
    ''' <summary>
    ''' Has no initial value, so it stays Nothing until the flat-table call succeeds, and
    ''' PopulateTreeView checks for that.
    ''' </summary>
    Private _assigndForms As ObservableCollection(Of AssignFormsFlatResult)
    ''' <summary>
    ''' Reused buffer of ticked form IDs, cleared and refilled on each save and handed to the
    ''' service request as the same collection.
    ''' </summary>
    Private _newAssignedForms As New ObservableCollection(Of Integer)
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below receive each async completion; every call
    ''' in this class goes through this one client.
    ''' </summary>
    Private WithEvents newCreatorNewService As FormsCreationServiceClient = FormsCreatorServiceConnector.FormsCreatorServiceInstance.GetNewInstance
    Private SavedAllTables As Boolean

    Public Sub New()
        InitializeComponent()
        ' The busy indicator stays on until the tree is built or a load fails.
        BusyIndicator.IsBusy = True

        Dim aList As FormsCreatorSvc.FormStructureClass = New FormsCreatorSvc.FormStructureClass With {.CompanyID = Globals.UserCredentials.CompanyID, .Active = True, .Security = FormsCreatorServiceConnector.Globals.SecurityData, .UserID = Globals.UserCredentials.UserID}
        newCreatorNewService.ListGroupsAndAssignedFormsAsync(aList)

    End Sub

    ''' <summary>
    ''' First completion of the load chain: it stores groups, forms and group links, then starts the
    ''' second request. The tree is not built here, so on success the busy indicator stays on until
    ''' GotExistingFlatTables runs.
    ''' </summary>
    Private Sub GotEverything(sender As Object, e As FormsCreatorSvc.ListGroupsAndAssignedFormsCompletedEventArgs) Handles newCreatorNewService.ListGroupsAndAssignedFormsCompleted
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            _groups = e.Result.ComapnyFormGroups.ToList
            _forms = e.Result.CompanyForm.ToList
            _assignedGroups = e.Result.AssignGroups_Forms.ToList
            Dim aList As FormsCreatorSvc.FormStructureClass = New FormsCreatorSvc.FormStructureClass With {.CompanyID = Globals.UserCredentials.CompanyID, .Active = True, .Security = FormsCreatorServiceConnector.Globals.SecurityData, .UserID = Globals.UserCredentials.UserID}
            newCreatorNewService.DisplayFlatTableFormsAsync(aList)
        Else

            BusyIndicator.IsBusy = False
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                Dim returnedErrors As ObservableCollection(Of Errors) = e.Result.Errors
                ' Joins every returned error text, each followed by CR LF; errors "A" and "B" give
                ' "A", CR LF, "B", CR LF.
                Dim errorMessageDisplay As String = returnedErrors.Aggregate("", Function(current, term) current + term.ErrorText + Chr(13) + Chr(10))
                MessageBox.Show("There was a problem retrieving the form details" + Chr(13) + Chr(10) + errorMessageDisplay, "User Manager", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "User Manager", MessageBoxButton.OK)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Second completion of the load chain: on success it records which forms already feed flat
    ''' tables.
    ''' </summary>
    Private Sub GotExistingFlatTables(sender As Object, e As FormsCreatorSvc.DisplayFlatTableFormsCompletedEventArgs) Handles newCreatorNewService.DisplayFlatTableFormsCompleted
        BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            _assigndForms = e.Result
            PopulateTreeView()
        Else
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                MessageBox.Show("There was a problem retrieving the form details" + Chr(13) + Chr(10), "User Manager", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "User Manager", MessageBoxButton.OK)
            End If
        End If
        ' Runs after either branch, so after a failed flat-table fetch the tree still shows groups
        ' and forms, just without ticks. PopulateTreeView clears the tree first, so a repeated
        ' call rebuilds the items rather than duplicating them.
        PopulateTreeView()
    End Sub

    ''' <summary>
    ''' Builds a group node tagged with its group, then recursively adds a node for every group
    ''' whose GroupParentID equals this group's FromGrpId. For example, groups 1 (parent 0), 2
    ''' (parent 1) and 3 (parent 2) give the chain 1 &gt; 2 &gt; 3 from one call on group 1.
    ''' </summary>
    Private Function AddItemCheckForChildren(group As FormGroupsResult) As RadTreeViewItem
        Dim treeItem As New RadTreeViewItem With {.Tag = group, .Header = group.GroupName, .DefaultImageSrc = New Uri("/Formation;component/Images/Creator/group.png", UriKind.Relative), .Cursor = Cursors.Hand}
        Dim newGroups As List(Of FormGroupsResult) = _groups.Where(Function(b) b.GroupParentID.Equals(group.FromGrpId)).ToList
        If newGroups.Count > 0 Then
            For Each childGrp As FormGroupsResult In newGroups
                treeItem.Items.Add(AddItemCheckForChildren(childGrp))
            Next
        End If
        Return treeItem
    End Function

    Private Sub PopulateTreeView()
        FormsTreeView.Items.Clear()
        If _groups IsNot Nothing Then
            ' The sorted list is stored back before recursion, so root groups and, through
            ' AddItemCheckForChildren, child groups all appear in ascending ID order.
            _groups = _groups.OrderBy(Function(b) b.FromGrpId).ToList
            For Each aGroup As FormGroupsResult In _groups
                If aGroup.GroupParentID = 0 Then
                    FormsTreeView.Items.Add(AddItemCheckForChildren(aGroup))
                End If
            Next
        End If

        ' Forms are placed only after all groups exist, because FindTreeItemForms can attach them
        ' only to group nodes already in the tree. Only forms with ParentFormID 0 are shown.
        If _forms IsNot Nothing Then
            For Each aForm As FormStructureReturnClass In _forms
                If aForm.Forms IsNot Nothing AndAlso aForm.Forms.ParentFormID = 0 Then
                    Dim assignedGroups As List(Of AssignFormGroupsResult) = _assignedGroups.Where(Function(b) b.FormID.Equals(aForm.Forms.FormID)).ToList
                    If assignedGroups.Count = 0 Then
                        'Add as normal checkbox with no grouping
                        Dim Item As New RadTreeViewItem With {.Tag = aForm.Forms, .Header = aForm.Forms.FormName, .DefaultImageSrc = New Uri("/Formation;component/Images/Creator/EditForm.png", UriKind.Relative), .Cursor = Cursors.Hand, .AllowDrop = False}
                        FormsTreeView.Items.Add(Item)
                    Else
                        For Each groupLink As AssignFormGroupsResult In assignedGroups
                            Dim Item As New RadTreeViewItem With {.Tag = aForm.Forms, .Header = aForm.Forms.FormName, .DefaultImageSrc = New Uri("/Formation;component/Images/Creator/EditForm.png", UriKind.Relative), .Cursor = Cursors.Hand, .AllowDrop = False}
                            ' A fresh node is made for each link, because one tree item can have
                            ' only one parent.
                            Dim parentItem As RadTreeViewItem = FindTreeItemForms(groupLink.FromGrpId, FormsTreeView)
                            ' If the linked group is not in the tree, for example because its
                            ' parent chain never reaches a root, this copy of the form is left
                            ' out.
                            If parentItem IsNot Nothing Then
                                parentItem.Items.Add(Item)
                            End If
                        Next
                    End If

                End If
            Next
        End If

        ' Ticks the forms already assigned. FindFormInTree returns the first match only, so a form
        ' listed under groups 4 and 7 is ticked only where it appears first in the depth-first
        ' walk.
        If _assigndForms IsNot Nothing Then
            For Each gotForms As AssignFormsFlatResult In _assigndForms
                For Each formID As Integer In gotForms.FormsReturn.FormID
                    Dim formTreeItem As RadTreeViewItem = FindFormInTree(formID, FormsTreeView)
                    If formTreeItem IsNot Nothing Then
                        formTreeItem.IsChecked = True
                    End If
                Next
            Next
        End If

        FormsTreeView.ExpandAll()
        BusyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' Depth-first search for a form node by FormID. The parameter is Object and Items is resolved
    ''' late-bound, so either the tree control or any node can be passed. Only non-form nodes are
    ''' searched into, and the function returns Nothing when no form matches.
    ''' </summary>
    Private Function FindFormInTree(formId As Integer, treeItem As Object) As RadTreeViewItem

        For Each item As RadTreeViewItem In treeItem.Items
            If TypeOf item.Tag Is FormStructureClass Then
                If CType(item.Tag, FormStructureClass).FormID = formId Then
                    Return item
                End If
            Else
                If item.Items.Count > 0 Then
                    Dim formTreeItem As RadTreeViewItem = FindFormInTree(formId, item)
                    If formTreeItem IsNot Nothing Then
                        Return formTreeItem
                    End If
                End If
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Finds a group node by FromGrpId, testing each group before its children. Nodes of other
    ''' kinds, such as forms, are neither matched nor searched.
    ''' </summary>
    Private Function FindTreeItemForms(parentId As Integer, treeItem As Object) As RadTreeViewItem


        For Each item As RadTreeViewItem In treeItem.Items
            If TypeOf item.Tag Is FormGroupsResult Then
                If CType(item.Tag, FormGroupsResult).FromGrpId = parentId Then
                    Return item
                End If
                If item.Items.Count > 0 Then
                    Dim parentItem As RadTreeViewItem = FindTreeItemForms(parentId, item)
                    If parentItem IsNot Nothing Then
                        Return parentItem
                    End If
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Appends the FormID of every form node whose check state is anything but Off, so partly
    ''' checked nodes count as well. Because a form can appear under several groups, the same ID can
    ''' be added more than once.
    ''' </summary>
    Private Sub LookForSelectedForms(treeItem As Object)
        For Each item As RadTreeViewItem In treeItem.Items
            If TypeOf item.Tag Is FormStructureClass Then
                If item.CheckState <> ToggleState.Off Then
                    _newAssignedForms.Add(CType(item.Tag, FormStructureClass).FormID)
                End If
            Else
                If item.Items.Count > 0 Then
                    LookForSelectedForms(item)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The save starts on mouse-up, and the busy indicator covers the dialog until SavedFlatTables
    ''' runs.
    ''' </summary>
    Private Sub SaveButton_MouseUp(sender As Object, e As Input.MouseEventArgs) Handles SaveButton.MouseUp
        Dim aList As AssignFlatFormList = New AssignFlatFormList()
        _newAssignedForms.Clear()
        LookForSelectedForms(FormsTreeView)
        aList.FormID = _newAssignedForms
        aList.Security = FormsCreatorServiceConnector.Globals.SecurityData
        ' User and company IDs come from Globals.UserId and Globals.CompanyId, not from the
        ' credential fields used when loading.
        aList.UserID = Globals.UserId
        aList.CompanyID = Globals.CompanyId
        aList.Active = True
        newCreatorNewService.FlattableFormsAsync(aList)
        BusyIndicator.IsBusy = True
    End Sub

    Private Sub SavedFlatTables(sender As Object, e As FlattableFormsCompletedEventArgs) Handles newCreatorNewService.FlattableFormsCompleted
        Try
            ' On an error or empty result the dialog stays open and a message is shown.
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                Themes.ToastMessage.ShowToast("Save To Flat Tables", "Saved Successfully")
                ' Setting DialogResult closes the hosting window; if the parent is not a Window,
                ' the cast throws and the catch below shows the message.
                CType(Me.Parent, Window).DialogResult = True
            Else
                BusyIndicator.IsBusy = False
                MessageBox.Show("The forms could not be saved to flat tables, please try again shortly", "Flat Tables", MessageBoxButton.OK)
            End If
            BusyIndicator.IsBusy = False
        Catch ex As Exception
            BusyIndicator.IsBusy = False
            MessageBox.Show(ex.Message, "Flat Tables", MessageBoxButton.OK, MessageBoxImage.Information)

        End Try
    End Sub


    ''' <summary>
    ''' Despite its name, this handles MouseUp, like the save button; it closes the window with a
    ''' false result and makes no service call.
    ''' </summary>
    Private Sub CancelButton_MouseDown(sender As Object, e As Input.MouseButtonEventArgs) Handles CancelButton.MouseUp
        CType(Me.Parent, Window).DialogResult = False
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As Input.MouseEventArgs) Handles CancelButton.MouseEnter
        ' The hover handlers require the sender to be a Border. They switch its background between
        ' light gray and gray, or between two blues for the save button.
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As Input.MouseEventArgs) Handles CancelButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    Private Sub LogonButton_MouseEnter(sender As Object, e As Input.MouseEventArgs) Handles SaveButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As Input.MouseEventArgs) Handles SaveButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub
End Class
