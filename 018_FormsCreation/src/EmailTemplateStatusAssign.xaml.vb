' Lets the user pick a form status and tick the forms whose email templates go with it, then saves
' that status-to-forms mapping through the forms creator service. The constructor copies the
' caller's status list into StatusStack and immediately requests the existing associations. Each
' service call is asynchronous and continues in its Completed handler: the association reply
' merges statuses and calls GetForms, whose reply builds the group-and-form tree. Choosing a
' status clears the tree's ticks and re-ticks that status's active forms. Ticking a leaf adds an
' EmailTemplateList panel, and Save sends formEmailStatus.
Imports System.Windows
Imports System.Windows.Automation
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media

Public Class EmailTemplateStatusAssign

    ''' <summary>
    ''' Forms gathered from every GetForms reply, kept unique by FormID; the list is never cleared,
    ''' so a later fetch only appends forms not already present.
    ''' </summary>
    Private _forms As New List(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass)
    Private _formsWithTemplates As New List(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass)
    ''' <summary>
    ''' Flat list of groups; the tree shape comes from matching each GroupParentID to another
    ''' group's FromGrpId, with 0 marking a root group.
    ''' </summary>
    Private _groups As New List(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormGroupsResult)
    ''' <summary>
    ''' Links form IDs to group IDs; one form may have several entries and then appears under each
    ''' of those groups.
    ''' </summary>
    Private _assignedGroups As New List(Of FormsCreatorServiceConnector.FormsCreatorSvc.AssignFormGroupsResult)
    Private _main As Main
    ''' <summary>
    ''' Screen restored into the main content area after a successful save or a confirmed cancel.
    ''' </summary>
    Private _contentControl As CustomStatus
    ''' <summary>
    ''' Drained from the front by UploadedDefaultComplete, which calls SaveChanges again while
    ''' entries remain.
    ''' </summary>
    Private ChangeList As New List(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
    ''' <summary>
    ''' 0 means no status is selected yet; both tick handlers undo a tick while it is 0.
    ''' </summary>
    Private _statusId As Integer = 0
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below receive each asynchronous call's Completed
    ''' event.
    ''' </summary>
    Private WithEvents newCreatorNewService As FormsCreatorServiceConnector.FormsCreatorSvc.FormsCreationServiceClient = FormsCreatorServiceConnector.FormsCreatorServiceInstance.GetNewInstance
    ''' <summary>
    ''' True only while StatusChanged clears and re-ticks the tree, so tick handlers can tell those
    ''' changes from the user's.
    ''' </summary>
    Private _statusChanging As Boolean
    ''' <summary>
    ''' Working model sent on save; replaced by the server's copy when the initial load succeeds.
    ''' </summary>
    Private formEmailStatus As FormsCreatorServiceConnector.FormsCreatorSvc.StatusFormEmails
    ''' <summary>
    ''' One entry with an empty FormsList per status in the caller's list, used to fill statuses the
    ''' server does not return.
    ''' </summary>
    Private allStatuses As New FormsCreatorServiceConnector.FormsCreatorSvc.StatusFormEmails

    Public Sub New(ByVal statusList As Telerik.Windows.Controls.RadListBox, ByVal main As Main,
                   ByVal content As CustomStatus)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _main = main
        _contentControl = content
        ' The request carries security, company and user details for the initial load and doubles
        ' as the save payload if the load fails.
        formEmailStatus = New FormsCreatorServiceConnector.FormsCreatorSvc.StatusFormEmails
        formEmailStatus.Statuses = New ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.EmailStatuses)
        formEmailStatus.Security = FormsCreatorServiceConnector.Globals.SecurityData
        formEmailStatus.CompanyID = Globals.CompanyId
        formEmailStatus.UserID = Globals.UserId
        ' Must run after formEmailStatus is filled, because PopulateStatusStack sends it to the
        ' service.
        PopulateStatusStack(statusList)
    End Sub

    Private Sub StatusChanged(sender As Object, e As SelectionChangedEventArgs)

        Dim selected As Telerik.Windows.Controls.RadListBoxItem = DirectCast(DirectCast(sender, Telerik.Windows.Controls.RadListBox).SelectedItem, Telerik.Windows.Controls.RadListBoxItem)

        ' The Tag is the status ID, copied from the caller's list item in PopulateStatusStack.
        _statusId = CInt(selected.Tag)
        _statusChanging = True
        ' Order matters: every leaf is unticked first, then only the active forms of the new
        ' status are ticked.
        ClearItems()
        AssignTheForms()
        _statusChanging = False
    End Sub

    ''' <summary>
    ''' Only leaf nodes are unticked; nodes with children are walked instead, so a childless group
    ''' node is also unticked.
    ''' </summary>
    Private Sub ClearItems()
        For Each radTreeViewItem As Telerik.Windows.Controls.RadTreeViewItem In FormTree.Items

            If radTreeViewItem.HasItems Then
                ClearSubItems(radTreeViewItem)
            Else
                radTreeViewItem.CheckState = ToggleState.Off
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same rule as ClearItems, applied depth-first to every level below the given node.
    ''' </summary>
    Private Sub ClearSubItems(treeItem As Telerik.Windows.Controls.RadTreeViewItem)

        For Each radTreeViewItem As Telerik.Windows.Controls.RadTreeViewItem In treeItem.Items


            If radTreeViewItem.HasItems Then
                ClearSubItems(radTreeViewItem)
            Else
                radTreeViewItem.CheckState = ToggleState.Off
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each caller item is rebuilt as a new list item that keeps its Tag and wraps the same status
    ''' details in a new StatusItem.
    ''' </summary>
    Private Sub PopulateStatusStack(statusList As Telerik.Windows.Controls.RadListBox)
        allStatuses.Statuses = New ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.EmailStatuses)
        For Each statusListBoxItem As Telerik.Windows.Controls.RadListBoxItem In statusList.Items
            ' The caller's items must hold a StatusItem as content, otherwise DirectCast throws.
            Dim statusId As FormsManagerServiceConnector.FormsManagerSvc.FilledFormStatus = DirectCast(statusListBoxItem.Content, StatusItem).FormStatusDetails
            Dim statusItem As New StatusItem(statusId, True)
            Dim nItem As New Telerik.Windows.Controls.RadListBoxItem With {.Content = statusItem, .Tag = statusListBoxItem.Tag}

            StatusStack.Items.Add(nItem)
            Dim emailStatusItem As New FormsCreatorServiceConnector.FormsCreatorSvc.EmailStatuses
            emailStatusItem.StatusID = statusId.FrmFilledStatusID
            emailStatusItem.FormsList = New ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.EmailFormsAndTemplates)
            ' Builds the placeholder entry for this status in allStatuses.
            allStatuses.Statuses.Add(emailStatusItem)
        Next

        ' The selection handler is attached only once the list is filled.
        AddHandler StatusStack.SelectionChanged, AddressOf Me.StatusChanged
        ' Starts the load chain: association reply, then GetForms, then GotEverything, then
        ' PopulateFormTree.
        newCreatorNewService.ViewEmailTemplatesAndStatusAssociationAsync(formEmailStatus)

    End Sub

    Public Sub GetForms()
        ' The busy indicator is cleared in GotEverything and again at the end of PopulateFormTree.
        _main.BusyIndicator.IsBusy = True
        Dim formStructureRequest As New FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass() With {.CompanyID = Globals.CompanyId, .Active = True, .Security = FormsCreatorServiceConnector.Globals.SecurityData, .UserID = Globals.UserId}
        newCreatorNewService.ListGroupsAndAssignedFormsWithEmailTemplatesAsync(formStructureRequest)

    End Sub

    Private Sub GotEverything(ByVal sender As Object, ByVal e As FormsCreatorServiceConnector.FormsCreatorSvc.ListGroupsAndAssignedFormsWithEmailTemplatesCompletedEventArgs) Handles newCreatorNewService.ListGroupsAndAssignedFormsWithEmailTemplatesCompleted
        'GetForms gets its result from here - is triggered from a forms status result 
        _main.BusyIndicator.IsBusy = False
        ' Success needs no transport error, a result and a true Success flag; anything else shows
        ' a message and leaves the tree as it is.
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            _groups = e.Result.ComapnyFormGroups.ToList
            _assignedGroups = e.Result.AssignGroups_Forms.ToList
            Dim companyForms As List(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass) = e.Result.CompanyForm.ToList
            ' A form is appended only if no stored form has its FormID; for example, with form 7
            ' stored and a reply of 7 and 9, only 9 is added.
            For Each fStructure As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass In companyForms
                Dim nEntry As Boolean = True
                For Each currrentForm As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass In _forms
                    If fStructure.Forms.FormID = currrentForm.Forms.FormID Then nEntry = False
                Next
                If nEntry Then _forms.Add(fStructure)
            Next

            PopulateFormTree()
        Else

            ' A result without success means the server reported errors; a transport error or a
            ' missing result means the service could not be reached.
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                ' Joins every ErrorText with a trailing new line, so errors A and B become "A",
                ' new line, "B", new line.
                Dim someErrors = e.Result.Errors.Aggregate("", Function(current, errs) current & errs.ErrorText & vbNewLine)
                MessageBox.Show("There was a problem retrieving the form details" & vbNewLine & someErrors, "Custom Status", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Custom Status", MessageBoxButton.OK)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the whole tree: groups first, so each form can then find its group node by ID.
    ''' </summary>
    Private Sub PopulateFormTree()
        FormTree.Items.Clear()
        If _groups IsNot Nothing Then

            ' Groups are sorted by FromGrpId; only roots are added here and
            ' AddItemCheckForChildren attaches their descendants.
            _groups = (From g In _groups Order By g.FromGrpId Select g).ToList
            For Each gr In _groups

                If gr.GroupParentID = 0 Then

                    FormTree.Items.Add(AddItemCheckForChildren(gr))

                End If
            Next
        End If

        If _forms IsNot Nothing Then
            For Each formBit In _forms
                ' Only top-level forms with ParentFormID 0 are shown; entries without form details
                ' are skipped.
                If formBit.Forms IsNot Nothing AndAlso formBit.Forms.ParentFormID = 0 Then

                    Dim allAssignedForms = _assignedGroups.Where(Function(b) b.FormID.Equals(formBit.Forms.FormID)).ToList

                    'Assuming we get a list then each item in the list
                    ' needs searching for it's parent in the tree (from group ID)
                    If allAssignedForms.Count = 0 Then
                        ' A form with no group assignment goes at the root of the tree.
                        Dim treeitem As New Telerik.Windows.Controls.RadTreeViewItem With {.Tag = formBit.Forms, .DefaultImageSrc = New Uri("/Formation;component/Images/Creator/EditForm.png", UriKind.Relative)}
                        treeitem.Header = formBit.Forms.FormName
                        treeitem.Cursor = Cursors.Hand
                        treeitem.AllowDrop = False

                        FormTree.Items.Add(treeitem)
                    Else

                        For Each assignG In allAssignedForms

                            ' Each assignment gets its own tree item with the same Tag, so a form
                            ' in two groups appears twice.
                            Dim treeitem As New Telerik.Windows.Controls.RadTreeViewItem With {.Tag = formBit.Forms, .DefaultImageSrc = New Uri("/Formation;component/Images/Creator/EditForm.png", UriKind.Relative)}
                            treeitem.Header = formBit.Forms.FormName
                            treeitem.Cursor = Cursors.Hand
                            treeitem.AllowDrop = False
                            Dim parentTree As Telerik.Windows.Controls.RadTreeViewItem = FindTreeItemForms(assignG.FromGrpId, FormTree)
                            ' If the group is not in the tree, this copy of the form is not shown.
                            If parentTree IsNot Nothing Then

                                parentTree.Items.Add(treeitem)
                            End If
                        Next
                    End If

                End If
            Next
        End If
        ' Expands every node so all forms are visible for ticking.
        FormTree.ExpandAll()
        _main.BusyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' Ticks the forms marked Active = 1 for the selected status; FindFormInTree returns only the
    ''' first match, so for a form shown twice only one copy is ticked.
    ''' </summary>
    Private Sub AssignTheForms()

        ' Gives Nothing when the status has no entry, and then nothing is ticked; after a
        ' successful load the gap fill gives every listed status an entry.
        Dim email As FormsCreatorServiceConnector.FormsCreatorSvc.EmailStatuses = (From x In formEmailStatus.Statuses Where x.StatusID = _statusId).FirstOrDefault
        If email IsNot Nothing Then
            For Each sf In email.FormsList
                If sf.Active = 1 Then
                    Dim selectThisForm As Telerik.Windows.Controls.RadTreeViewItem = FindFormInTree(sf.FormID, FormTree)
                    If selectThisForm IsNot Nothing Then
                        selectThisForm.CheckState = ToggleState.On
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Builds a group node, then recursively adds a node for every group whose GroupParentID equals
    ''' this group's FromGrpId; forms are attached later by PopulateFormTree.
    ''' </summary>
    Private Function AddItemCheckForChildren(group As FormsCreatorServiceConnector.FormsCreatorSvc.FormGroupsResult) As Telerik.Windows.Controls.RadTreeViewItem

        'New group - so add it to the project group node as a node of its own
        Dim groupItem As New Telerik.Windows.Controls.RadTreeViewItem

        groupItem.Tag = group
        groupItem.Header = group.GroupName
        groupItem.DefaultImageSrc = New Uri("/Formation;component/Images/Creator/group.png", UriKind.Relative)
        groupItem.Cursor = Cursors.Hand


        'Now - potentially there are sub groups here - which being a parent group need adding to this new node
        Dim childGroups As List(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormGroupsResult) = (From sg In _groups Where sg.GroupParentID.Equals(group.FromGrpId)).ToList


        ' Now are there some forms, or child groups for this group

        If childGroups.Count > 0 Then
            For Each bcg As FormsCreatorServiceConnector.FormsCreatorSvc.FormGroupsResult In childGroups
                groupItem.Items.Add(AddItemCheckForChildren(bcg))
            Next
        End If

        Return groupItem
    End Function

    ''' <summary>
    ''' Depth-first search that takes the tree or any node through late-bound Items; nodes tagged as
    ''' forms are compared by FormID, and every other node is searched inside.
    ''' </summary>
    Private Function FindFormInTree(formId As Integer, treeItem As Object) As Telerik.Windows.Controls.RadTreeViewItem
        'Root node of tree is project
        For Each tItem As Telerik.Windows.Controls.RadTreeViewItem In treeItem.Items

            If TypeOf tItem.Tag Is FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass Then
                ' The first match in tree order is returned, and the search stops there.
                If DirectCast(tItem.Tag, FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass).FormID = formId Then
                    Return tItem
                End If
            Else
                If tItem.Items.Count > 0 Then
                    Dim retItem As Telerik.Windows.Controls.RadTreeViewItem = FindFormInTree(formId, tItem)
                    If retItem IsNot Nothing Then
                        Return retItem
                    End If
                End If
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Finds the first group node whose FromGrpId equals parentId, descending only through group
    ''' nodes; form nodes and their children are skipped.
    ''' </summary>
    Private Function FindTreeItemForms(parentId As Integer, treeItem As Object) As Telerik.Windows.Controls.RadTreeViewItem

        For Each tItem As Telerik.Windows.Controls.RadTreeViewItem In treeItem.Items

            If TypeOf tItem.Tag Is FormsCreatorServiceConnector.FormsCreatorSvc.FormGroupsResult Then
                If DirectCast(tItem.Tag, FormsCreatorServiceConnector.FormsCreatorSvc.FormGroupsResult).FromGrpId = parentId Then
                    Return tItem
                Else
                    If tItem.Items.Count > 0 Then
                        Dim retItem As Telerik.Windows.Controls.RadTreeViewItem = FindTreeItemForms(parentId, tItem)
                        If retItem IsNot Nothing Then
                            Return retItem
                        End If
                    End If
                End If
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' With no status selected the tick is undone straight away.
    ''' </summary>
    Private Sub FormCheckBox_Ticked(sender As Object, e As Telerik.Windows.RadRoutedEventArgs)
        If _statusId = 0 Then
            Dim tickedItem As Telerik.Windows.Controls.RadTreeViewItem = DirectCast(sender, Telerik.Windows.Controls.RadTreeViewItem)
            tickedItem.CheckState = ToggleState.Off
            Exit Sub
        End If
        If Not _statusChanging Then
            If _statusId > 0 Then

            Else

            End If

        End If
    End Sub


    ''' <summary>
    ''' Sends the whole formEmailStatus in one call; the reply arrives in
    ''' EmailTemplateStatusComplete.
    ''' </summary>
    Private Sub SaveChanges() Handles SaveButton.MouseLeftButtonUp

        _main.BusyIndicator.IsBusy = True

        newCreatorNewService.EmailTemplateStatusAsync(formEmailStatus)

    End Sub

    Private Sub EmailTemplateStatusComplete(sender As Object, e As FormsCreatorServiceConnector.FormsCreatorSvc.EmailTemplateStatusCompletedEventArgs) Handles newCreatorNewService.EmailTemplateStatusCompleted

        ' On success the breadcrumb is removed and the earlier screen is shown again; on failure
        ' the user stays here with the work kept.
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then

            Themes.ToastMessage.ShowToast("Save Successful", "Changes to email status successful")
            _main.BusyIndicator.IsBusy = False
            Globals.RemoveBreadCrumb(_main.BreadCrumbStackPanel)
            _main.MainContentControl.Content = _contentControl
        Else
            _main.BusyIndicator.IsBusy = False
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                MessageBox.Show("There was a problem saving the assigned form details", "Email Template Status", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Email Template Status", MessageBoxButton.OK)
            End If
        End If
    End Sub

    ''' <summary>
    ''' After each successful reply the first ChangeList entry is removed; if entries remain
    ''' SaveChanges runs again, otherwise the screen closes as after a normal save.
    ''' </summary>
    Private Sub UploadedDefaultComplete(sender As Object, e As FormsCreatorServiceConnector.FormsCreatorSvc.DefaltStatusCompletedEventArgs) Handles newCreatorNewService.DefaltStatusCompleted

        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            ChangeList.RemoveAt(0)

            If ChangeList.Count > 0 Then
                SaveChanges()
            Else
                _main.BusyIndicator.IsBusy = False
                Themes.ToastMessage.ShowToast("Saved successfully", "Changes to status email successful")
                Globals.RemoveBreadCrumb(_main.BreadCrumbStackPanel)
                _main.MainContentControl.Content = _contentControl

            End If
        Else
            _main.BusyIndicator.IsBusy = False
            ' Same split as the other handlers: a server-reported failure versus a transport error
            ' or missing result.
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                MessageBox.Show("There was a problem saving the assigned form details", "Email Template Status", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Email Template Status", MessageBoxButton.OK)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Answering No keeps the screen open with all ticks and panels unchanged.
    ''' </summary>
    Private Sub CancelButton_Click() Handles CancelButton.MouseLeftButtonUp

        'Ok so do you want to lose your work ?
        If MessageBox.Show("Do you want to exit without saving?", "Email Template Status", MessageBoxButton.YesNo, MessageBoxImage.Question) = MessageBoxResult.Yes Then
            Globals.RemoveBreadCrumb(_main.BreadCrumbStackPanel)
            _main.MainContentControl.Content = _contentControl
        End If
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles CancelButton.MouseEnter
        ' Hover feedback; the sender must be a Border, otherwise CType throws.
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles CancelButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    Private Sub LogonButton_MouseEnter(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles SaveButton.MouseEnter
        ' Lighter blue while the pointer is over the save button, restored on leave.
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))

    End Sub

    Private Sub LogonButton_MouseLeave(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles SaveButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))

    End Sub

    ''' <summary>
    ''' With no status selected the tick is undone and an error toast asks for one; otherwise only a
    ''' node without children adds a template panel.
    ''' </summary>
    Private Sub FormTree_ItemChecked(sender As Object, e As Telerik.Windows.RadRoutedEventArgs) Handles FormTree.Checked

        If _statusId = 0 Then
            Dim tickedItem As Telerik.Windows.Controls.RadTreeViewItem = DirectCast(e.Source, Telerik.Windows.Controls.RadTreeViewItem)
            tickedItem.CheckState = ToggleState.Off
            Themes.ToastMessage.ShowErrorToast("Select a status", "Please select a status")
        Else
            Dim treeItem As Telerik.Windows.Controls.RadTreeViewItem = DirectCast(e.Source, Telerik.Windows.Controls.RadTreeViewItem)

            Dim hasItems As Integer = treeItem.Items.Count
            If hasItems = 0 Then

                Try
                    Dim stat As New FormsCreatorServiceConnector.FormsCreatorSvc.EmailStatuses
                    ' Without a break the last entry with this StatusID wins; if none matches, the
                    ' new empty EmailStatuses is passed instead.
                    For Each x In formEmailStatus.Statuses
                        If x.StatusID = _statusId Then
                            stat = x
                        End If
                    Next
                    ' The Tag must be a FormStructureClass; for a childless group node the cast
                    ' throws and the exception message is shown in a message box.
                    Dim newET As New EmailTemplateList(CStr(treeItem.Header), CType(treeItem.Tag, FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass), stat)

                    EmailTemplateStack.Items.Add(newET)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes the first template panel whose title text equals the unticked node's header, so two
    ''' forms with the same name share one match.
    ''' </summary>
    Private Sub FormTree_ItemUnchecked(sender As Object, e As Telerik.Windows.RadRoutedEventArgs) Handles FormTree.Unchecked

        Dim treeItem As Telerik.Windows.Controls.RadTreeViewItem = DirectCast(e.Source, Telerik.Windows.Controls.RadTreeViewItem)

        For Each etl In EmailTemplateStack.Items
            Dim etstack As EmailTemplateList = CType(etl, EmailTemplateList)

            If etstack.FormNameTitle.Text = treeItem.Header Then

                EmailTemplateStack.Items.Remove(etl)
                ' Leaving the loop right after the removal is needed, because changing Items while
                ' enumerating it would throw on the next step.
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' On success, the server's StatusFormEmails replaces the local one. Any listed status the
    ''' server did not return is then appended from allStatuses with an empty FormsList. For
    ''' example, 4 listed statuses and 2 returned gives 2 placeholder entries, so every status can
    ''' be looked up. The form tree is requested on success and when no templates exist yet.
    ''' </summary>
    Private Sub newCreatorNewService_ViewEmailTemplatesAndStatusAssociationCompleted(sender As Object, e As FormsCreatorServiceConnector.FormsCreatorSvc.ViewEmailTemplatesAndStatusAssociationCompletedEventArgs) Handles newCreatorNewService.ViewEmailTemplatesAndStatusAssociationCompleted

        'Then we need to fill in the statuses

        If e.Error IsNot Nothing OrElse e.Result Is Nothing Then
            ' With no usable reply the form tree is never requested, so the screen stays empty.
            MessageBox.Show("The service is unavailable at this time, please try again shortly", "Email Template Status", MessageBoxButton.OK)
            Exit Sub
        End If

        Dim formstatii As FormsCreatorServiceConnector.FormsCreatorSvc.StatusFormEmailsResult = e.Result

        If formstatii.Success Then
            ' The server's object replaces the one built in the constructor, including its
            ' security, company and user details.
            Me.formEmailStatus = formstatii.SFE
            ' The gap fill adds every listed status the server did not return.
            If allStatuses.Statuses.Count > 0 Then
                For Each x In allStatuses.Statuses
                    ' Statuses are matched by StatusID only.
                    Dim existingStatus = (From frms In formEmailStatus.Statuses Where frms.StatusID = x.StatusID).FirstOrDefault
                    If existingStatus Is Nothing Then
                        formEmailStatus.Statuses.Add(x)
                    End If

                Next
            End If

            GetForms()
        ElseIf Not formstatii.Success AndAlso formstatii.Errors Is Nothing Then
            ' No email templates yet
            For Each x In allStatuses.Statuses
                ' Success false with no error list is taken to mean no templates exist yet, so
                ' every placeholder is added to the constructor-built object.
                formEmailStatus.Statuses.Add(x)
            Next
            GetForms()
        ElseIf Not formstatii.Success Then
            'There was an error retrieving the current associations
            Dim someErrors = formstatii.Errors.Aggregate("", Function(current, errs) current & errs.ErrorText & vbNewLine)
            ' With a reported error the form tree is not requested.
            MessageBox.Show("There was a problem retrieving the current associations" & vbNewLine & someErrors, "Email Template Status", MessageBoxButton.OK)
        End If

    End Sub


End Class
