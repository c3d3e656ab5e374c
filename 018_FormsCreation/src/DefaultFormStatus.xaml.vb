' Lets the user choose a form status and tick which forms should default to it, then sends those
' choices to the forms creator service one at a time. The constructor copies the caller's status
' list into StatusStack and starts an asynchronous fetch of groups, forms and group assignments;
' its completion handler builds FormTree with groups nested by parent and forms placed under their
' assigned groups or at the root. Selecting a status clears every tick and re-ticks forms whose
' DefaultStatus matches, with _dontDoAnything silencing the check handlers meanwhile. Ticks and
' unticks collect pending updates in ChangeList, and saving drains that list through a chain of
' service calls before returning to the CustomStatus content.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Telerik.Windows.Controls
Imports Themes

Public Class DefaultFormStatus

    Private _forms As New List(Of FormStructureReturnClass)
    Private _groups As New List(Of FormGroupsResult)
    Private _assignedGroups As New List(Of AssignFormGroupsResult)
    ''' <summary>
    ''' Host window whose busy indicator, breadcrumb panel and main content area this screen drives.
    ''' </summary>
    Private _main As Main
    ''' <summary>
    ''' The screen shown again in the main content area when this one is left by save or cancel.
    ''' </summary>
    Private _contentControl As CustomStatus
    ''' <summary>
    ''' Pending default-status updates; the tick handlers keep at most one entry per form ID, so
    ''' SingleOrDefault there finds either none or one.
    ''' </summary>
    Private ChangeList As New List(Of FormStructureClass)
    ''' <summary>
    ''' Status currently selected in StatusStack; it stays 0 until a selection is made, so a tick
    ''' before any selection records 0, the same value an untick records.
    ''' </summary>
    Private _statusId As Integer = 0
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below bind both completion events of this one
    ''' client.
    ''' </summary>
    Private WithEvents newCreatorNewService As FormsCreationServiceClient = FormsCreatorServiceConnector.FormsCreatorServiceInstance.GetNewInstance()
    ''' <summary>
    ''' True while check states are being changed by code, so the Checked and Unchecked handlers
    ''' ignore those changes.
    ''' </summary>
    Private _dontDoAnything As Boolean

    Public Sub New(statusList As RadListBox, main As Main, content As CustomStatus)

        InitializeComponent()
        _main = main
        _contentControl = content

        PopulateStatusStack(statusList)

    End Sub

    ''' <summary>
    ''' The Tag carries the status id copied from the caller's list. The flag must be raised before
    ''' clearing and re-ticking, otherwise every programmatic check change would land in ChangeList
    ''' as a user edit.
    ''' </summary>
    Private Sub StatusChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs)

        Dim selectedItem As RadListBoxItem = CType(CType(sender, RadListBox).SelectedItem, RadListBoxItem)
        _statusId = CInt(selectedItem.Tag)
        _dontDoAnything = True
        ClearItems()
        AssignTheForms()
        _dontDoAnything = False

    End Sub

    ''' <summary>
    ''' Only leaf items are unchecked directly; any item with children is walked recursively
    ''' instead.
    ''' </summary>
    Private Sub ClearItems()

        For Each treeItem As RadTreeViewItem In FormTree.Items
            If treeItem.HasItems Then
                ClearSubItems(treeItem)
            Else
                treeItem.CheckState = Automation.ToggleState.Off
            End If
        Next

    End Sub

    Private Sub ClearSubItems(treeItem As RadTreeViewItem)

        For Each subItem As RadTreeViewItem In treeItem.Items
            If subItem.HasItems Then
                ClearSubItems(subItem)
            Else
                subItem.CheckState = Automation.ToggleState.Off
            End If
        Next

    End Sub

    ''' <summary>
    ''' Each source entry gets a fresh StatusItem and RadListBoxItem with the same Tag, leaving the
    ''' caller's list untouched. The selection handler is attached after filling, and loading the
    ''' forms is started last.
    ''' </summary>
    Private Sub PopulateStatusStack(statusList As RadListBox)

        For Each statusItem As RadListBoxItem In statusList.Items
            Dim status As FilledFormStatus = CType(statusItem.Content, StatusItem).FormStatusDetails
            Dim newitem As New StatusItem(status, True)
            Dim fieldlist As New RadListBoxItem
            fieldlist.Content = newitem
            fieldlist.Tag = statusItem.Tag
            StatusStack.Items.Add(fieldlist)
        Next

        AddHandler StatusStack.SelectionChanged, AddressOf StatusChanged
        GetForms()

    End Sub

    ''' <summary>
    ''' Shows the busy indicator and asks for active forms of the current company and user; the
    ''' reply arrives in GotEverything.
    ''' </summary>
    Public Sub GetForms()

        _main.BusyIndicator.IsBusy = True
        Dim recordInfo As New FormStructureClass() With {.CompanyID = Globals.CompanyId,
                                                         .Active = True,
                                                         .Security = FormsCreatorServiceConnector.Globals.SecurityData,
                                                         .UserID = Globals.UserId}
        newCreatorNewService.ListGroupsAndAssignedFormsAsync(recordInfo)

    End Sub

    ''' <summary>
    ''' Three outcomes: success fills the three lists and builds the tree; a reply without success
    ''' shows its errors; a transport error or empty reply shows an unavailable message.
    ''' </summary>
    Private Sub GotEverything(sender As Object, e As ListGroupsAndAssignedFormsCompletedEventArgs) Handles newCreatorNewService.ListGroupsAndAssignedFormsCompleted

        _main.BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            _groups = e.Result.ComapnyFormGroups.ToList
            _forms = e.Result.CompanyForm.ToList
            _assignedGroups = e.Result.AssignGroups_Forms.ToList
            PopulateFormTree()
        ElseIf e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            Dim errors = e.Result.Errors
            ' Appends each error text followed by a newline, so errors "A" and "B" give "A",
            ' newline, "B", newline.
            Dim allerrors = errors.Aggregate("", Function(current, term) current + term.ErrorText + vbNewLine)
            MessageBox.Show("There was a problem retrieving the form details" + vbNewLine + allerrors, "Custom Status", MessageBoxButton.OK)
        Else
            MessageBox.Show("The service is unavailable at this time, please try again shortly", "Custom Status", MessageBoxButton.OK)
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the tree from scratch: root groups first, whose descendants are added recursively,
    ''' then forms. Only forms with ParentFormID 0 are placed, and only form items get the check
    ''' handlers, so ticking a group item never touches ChangeList directly.
    ''' </summary>
    Private Sub PopulateFormTree()

        FormTree.Items.Clear()
        If _groups IsNot Nothing Then
            ' Sorting by FromGrpId fixes the order in which root groups appear and in which
            ' children are found.
            _groups = _groups.OrderBy(Function(b) b.FromGrpId).ToList
            For Each group In _groups
                If group.GroupParentID = 0 Then
                    FormTree.Items.Add(AddItemCheckForChildren(group))
                End If
            Next
        End If

        If _forms IsNot Nothing Then
            For Each theForms In _forms
                If theForms.Forms IsNot Nothing AndAlso theForms.Forms.ParentFormID = 0 Then
                    Dim group = _assignedGroups.Where(Function(b) b.FormID.Equals(theForms.Forms.FormID)).ToList
                    ' A form with no group assignment sits at the root of the tree.
                    If group.Count = 0 Then
                        Dim moduleItem As New RadTreeViewItem With {.Tag = theForms.Forms,
                                                                .Header = theForms.Forms.FormName,
                                                                .DefaultImageSrc = New Uri("/Formation;component/Images/Creator/EditForm.png", UriKind.Relative),
                                                                .Cursor = Cursors.Hand,
                                                                .AllowDrop = False}
                        AddHandler moduleItem.Checked, AddressOf FormCheckBox_Ticked
                        AddHandler moduleItem.Unchecked, AddressOf FormCheckBox_UnTicked
                        FormTree.Items.Add(moduleItem)
                    Else
                        ' A form assigned to several groups gets one tree item per group, all
                        ' sharing the same Tag object, so a tick on any copy edits the same form.
                        ' If a group's item is not in the tree, that copy is dropped.
                        For Each theGroup In group
                            Dim moduleItem As New RadTreeViewItem With {.Tag = theForms.Forms,
                                                                        .Header = theForms.Forms.FormName,
                                                                        .DefaultImageSrc = New Uri("/Formation;component/Images/Creator/EditForm.png", UriKind.Relative),
                                                                        .Cursor = Cursors.Hand,
                                                                        .AllowDrop = False}

                            Dim parent = FindTreeItemForms(theGroup.FromGrpId, FormTree)
                            If parent IsNot Nothing Then
                                AddHandler moduleItem.Checked, AddressOf FormCheckBox_Ticked
                                AddHandler moduleItem.Unchecked, AddressOf FormCheckBox_UnTicked
                                parent.Items.Add(moduleItem)
                            End If
                        Next
                    End If
                End If
            Next
        End If

        FormTree.ExpandAll()
        _main.BusyIndicator.IsBusy = False

    End Sub

    ''' <summary>
    ''' Ticks forms whose DefaultStatus equals the selected status. Because the tick handlers also
    ''' update the form objects, unsaved edits reappear when switching back to a status; only the
    ''' first matching tree item of a form is ticked.
    ''' </summary>
    Private Sub AssignTheForms()

        If _forms IsNot Nothing Then
            For Each theForm In _forms
                If theForm.Forms IsNot Nothing AndAlso _statusId = theForm.Forms.DefaultStatus Then
                    Dim item = FindFormInTree(theForm.Forms.FormID, FormTree)
                    If item IsNot Nothing Then
                        item.CheckState = Automation.ToggleState.On
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Builds a group item and recursively its sub-groups; for groups 1 (parent 0), 2 (parent 1)
    ''' and 3 (parent 2) this yields 1 containing 2 containing 3.
    ''' </summary>
    Private Function AddItemCheckForChildren(group As FormGroupsResult) As RadTreeViewItem
        Dim newItem As New RadTreeViewItem With {.Tag = group,
                                                 .Header = group.GroupName,
                                                 .DefaultImageSrc = New Uri("/Formation;component/Images/Creator/group.png", UriKind.Relative),
                                                 .Cursor = Cursors.Hand}
        Dim childGroups = _groups.Where(Function(b) b.GroupParentID.Equals(group.FromGrpId)).ToList
        If childGroups.Count > 0 Then
            For Each childGroup In childGroups
                newItem.Items.Add(AddItemCheckForChildren(childGroup))
            Next
        End If
        Return newItem

    End Function

    ''' <summary>
    ''' Depth-first search starting from either the tree or an item, using late-bound Items. Form
    ''' items are matched but never descended into; non-form items with children are searched, and
    ''' the first match is returned.
    ''' </summary>
    Private Function FindFormInTree(formId As Integer, treeItem As Object) As RadTreeViewItem

        For Each subItem As RadTreeViewItem In treeItem.Items
            If TypeOf subItem.Tag Is FormStructureClass Then
                If CType(subItem.Tag, FormStructureClass).FormID = formId Then
                    Return subItem
                End If
            Else
                If subItem.Items.Count > 0 Then
                    Dim result = FindFormInTree(formId, subItem)
                    If result IsNot Nothing Then
                        Return result
                    End If
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Searches group items only, checking each one and then its sub-groups; items tagged with
    ''' anything else are skipped along with their children.
    ''' </summary>
    Private Function FindTreeItemForms(parentId As Integer, treeItem As Object) As RadTreeViewItem
        For Each subItem As RadTreeViewItem In treeItem.Items
            If TypeOf subItem.Tag Is FormGroupsResult Then
                If CType(subItem.Tag, FormGroupsResult).FromGrpId = parentId Then
                    Return subItem
                End If

                If subItem.Items.Count > 0 Then
                    Dim result = FindTreeItemForms(parentId, subItem)
                    If result IsNot Nothing Then
                        Return result
                    End If
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Sets the form object's DefaultStatus so AssignTheForms sees the change later, then records
    ''' or updates the pending entry; the last action per form wins.
    ''' </summary>
    Private Sub FormCheckBox_Ticked(sender As Object, e As Telerik.Windows.RadRoutedEventArgs)

        If _dontDoAnything = False Then
            Dim treeItem As RadTreeViewItem = sender
            Dim form As FormStructureClass = treeItem.Tag
            form.DefaultStatus = _statusId
            Dim changedItem = ChangeList.SingleOrDefault(Function(b) b.FormID.Equals(form.FormID))
            If changedItem IsNot Nothing Then
                changedItem.DefaultStatus = _statusId
            Else
                ' Only the fields the save call needs are filled in the pending entry.
                Dim assignChange = New FormStructureClass With {.Security = FormsCreatorServiceConnector.Globals.SecurityData,
                                                                .FormID = form.FormID,
                                                                .CompanyID = Globals.CompanyId,
                                                                .DefaultStatus = _statusId}

                ChangeList.Add(assignChange)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Mirror of the tick handler using 0 as the default status; ticking a form under status 5 and
    ''' then unticking it leaves one entry with DefaultStatus 0.
    ''' </summary>
    Private Sub FormCheckBox_UnTicked(sender As Object, e As Telerik.Windows.RadRoutedEventArgs)

        If _dontDoAnything = False Then
            Dim treeItem As RadTreeViewItem = sender
            Dim form As FormStructureClass = treeItem.Tag
            form.DefaultStatus = 0
            Dim changedItem = ChangeList.SingleOrDefault(Function(b) b.FormID.Equals(form.FormID))
            If changedItem IsNot Nothing Then
                changedItem.DefaultStatus = 0
            Else
                Dim assignChange = New FormStructureClass With {.Security = FormsCreatorServiceConnector.Globals.SecurityData,
                                                                .FormID = form.FormID,
                                                                .CompanyID = Globals.CompanyId,
                                                                .DefaultStatus = 0}

                ChangeList.Add(assignChange)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sends only the first pending entry; UploadedDefaultComplete removes it and calls back here
    ''' for the next. With nothing pending the screen is simply closed.
    ''' </summary>
    Private Sub SaveChanges() Handles SaveButton.MouseLeftButtonUp

        If ChangeList.Count > 0 Then
            _main.BusyIndicator.IsBusy = True
            newCreatorNewService.DefaltStatusAsync(ChangeList.First)
        Else
            Globals.RemoveBreadCrumb(_main.BreadCrumbStackPanel)
            _main.MainContentControl.Content = _contentControl
        End If

    End Sub

    ''' <summary>
    ''' Each success drops the entry just sent and continues until the list is empty, then closes
    ''' the screen. On failure the chain stops with the failed entry still first, so a later save
    ''' resends it and the rest, while entries already saved are gone.
    ''' </summary>
    Private Sub UploadedDefaultComplete(sender As Object, e As DefaltStatusCompletedEventArgs) Handles newCreatorNewService.DefaltStatusCompleted

        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            ChangeList.RemoveAt(0)
            If ChangeList.Count > 0 Then
                SaveChanges()
            Else
                _main.BusyIndicator.IsBusy = False
                ToastMessage.ShowToast("Saved successfully", "Changes to default form status successful")
                Globals.RemoveBreadCrumb(_main.BreadCrumbStackPanel)
                _main.MainContentControl.Content = _contentControl
            End If
        Else
            _main.BusyIndicator.IsBusy = False
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                MessageBox.Show("There was a problem saving the assigned form details", "Default Status", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Default Status", MessageBoxButton.OK)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Leaving after confirmation sends none of the pending entries.
    ''' </summary>
    Private Sub CancelButton_Click() Handles CancelButton.MouseLeftButtonUp

        If MessageBox.Show("Do you want to exit without saving?", "Default Status", MessageBoxButton.YesNo, MessageBoxImage.Question) = MessageBoxResult.Yes Then
            Globals.RemoveBreadCrumb(_main.BreadCrumbStackPanel)
            _main.MainContentControl.Content = _contentControl
        End If

    End Sub

    ''' <summary>
    ''' Cancel button hover colours: lighter grey on enter, back to grey on leave.
    ''' </summary>
    Private Sub CancelButton_MouseEnter(sender As Object, e As Input.MouseEventArgs) Handles CancelButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As Input.MouseEventArgs) Handles CancelButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    ''' <summary>
    ''' Save button hover colours: lighter blue on enter, back to the darker blue on leave.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As Input.MouseEventArgs) Handles SaveButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As Input.MouseEventArgs) Handles SaveButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

End Class
