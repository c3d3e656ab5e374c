' Shows the company's custom statuses for filled forms and for formsets, and lets the user create,
' edit, delete and pick the default formset status. Both lists are built from shared caches in
' Globals; a cache is fetched from the forms manager service only when it is empty, and its
' completion handler refills it and rebuilds the list. Each row is a StatusItem wrapped in a
' RadListBoxItem whose Tag holds the status ID. Creating and editing go through a modal Status
' window whose completion events send a save, deleting sends the status with Active set to False,
' and every successful save starts a fresh select that redraws the list. Changing the default
' formset status goes through the company management service, and only on success is the cached
' default updated, UpdateStatus raised and the formset list reloaded.
Imports Telerik.Windows.Controls
Imports FormsManagerServiceConnector
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports CompanyManagementServiceConnector
Imports Themes

Public Class CustomStatus

#Region "Services and Delegates"
    ''' <summary>
    ''' Each screen gets its own client from GetNewInstance; WithEvents lets the Handles clauses
    ''' below receive its select and save completions, and both lists' requests share this one
    ''' client.
    ''' </summary>
    Private WithEvents _formsManagerService As FormsManagerServiceConnector.FormsManagerSvc.FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance
    Private WithEvents companyManagementService As CompanyManagementServiceConnector.CompanyManagementSvc.CompanyManagementClient = CompanyManagementServiceConnector.CompanyManagementServiceInstance.GetNewInstance


    ''' <summary>
    ''' Raised with the new default formset status ID, only after the company service reports
    ''' success.
    ''' </summary>
    Public Event UpdateStatus(statusID As Integer)


#End Region

    Private _main As Main
    Private ContentControl As ContentControl

    ''' <summary>
    ''' Holds the ID picked in the combo while the company service call is pending;
    ''' DefaultInstanceUpdated copies it into Globals only when that call succeeds.
    ''' </summary>
    Private _defaultStatusID As Integer
    ''' <summary>
    ''' The view that CancelButton_click puts back into the main content area.
    ''' </summary>
    Private _newMyForms As MyInstances

    Public Sub New(main As Main, newMyForms As MyInstances)


        InitializeComponent()
        _main = main
        _newMyForms = newMyForms

        ContentControl = _main.MainContentControl

        ' The form status cache lives in Globals, so a later visit to this screen reuses it; only
        ' an empty cache is queried, and GetFormStatusList clears the busy indicator when the
        ' reply arrives.
        If Globals.FormStatuses.Count = 0 Then
            Dim formStatusSearchObj = New FormsManagerSvc.FilledFormStatus With {
                        .CompanyID = Globals.CompanyId,
                        .Active = True,
                        .SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData
                    }
            _formsManagerService.FilledFormStatusSelectAsync(formStatusSearchObj)
            BusyIndicator.IsBusy = True
        Else
            PopulateFormStack()
        End If

        ' Same pattern for formset statuses; both selects can be outstanding together, and each
        ' completion handler clears the busy indicator.
        If Globals.InstanceStatuses.Count = 0 Then
            Dim instanceStatusSearchObj = New FormsManagerSvc.InstanceFormStatus With {
                        .CompanyID = Globals.CompanyId,
                        .Active = True,
                        .SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData
                    }

            _formsManagerService.InstanceStatusSelectAsync(instanceStatusSearchObj)
            BusyIndicator.IsBusy = True
        Else

            PopulateInstanceStatus(Globals.InstanceStatuses)
        End If

        DefaultFormsetStatusCombo.TitleText.Text = "Default Formset status"
        ' The combo is filled now from the cached default ID, and PopulateInstanceStatus fills it
        ' again whenever the formset list is rebuilt.
        DefaultFormsetStatusCombo.PopulateInstanceStatusCombo(Globals.DefaultInstanceStatusID)

        ' CancelButton_click removes this breadcrumb when leaving the screen.
        Globals.AddBreadCrumb("Custom Status", Me, _main.BreadCrumbStackPanel, False)
    End Sub

    ''' <summary>
    ''' A blank Status window can produce either kind of status, so both completion events are
    ''' wired; whichever one fires decides which save call runs. Removing before adding keeps each
    ''' handler attached exactly once.
    ''' </summary>
    Public Sub CreateStatus() Handles CreateStatusButton.MouseLeftButtonUp
        Dim newStatusWindow = New Status()
        RemoveHandler newStatusWindow.FormCompleted, AddressOf SaveFormStatus
        RemoveHandler newStatusWindow.FormsetCompleted, AddressOf SaveInstanceStatus

        AddHandler newStatusWindow.FormCompleted, AddressOf SaveFormStatus
        AddHandler newStatusWindow.FormsetCompleted, AddressOf SaveInstanceStatus

        newStatusWindow.ShowDialog()
    End Sub

    ''' <summary>
    ''' The cache is replaced only when the server returns a list. On a failed call or a null result
    ''' the old cache stays and the list is rebuilt from it.
    ''' </summary>
    Private Sub GetFormStatusList(sender As Object, e As FilledFormStatusSelectCompletedEventArgs) Handles _formsManagerService.FilledFormStatusSelectCompleted
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            Globals.FormStatuses.Clear()
            ' The cache stores each row's FilledFormStatusDetails, the same detail objects
            ' StatusItem is later built from.
            For i = 0 To e.Result.Count - 1
                Globals.FormStatuses.Add(e.Result(i).FilledFormStatusDetails)
            Next
        End If
        PopulateFormStack()

        BusyIndicator.IsBusy = False

    End Sub

    ''' <summary>
    ''' Rebuilds the form list from the cache, skipping null entries. Each row's Tag is its
    ''' StatusID, which DeleteButton_Click reads back, and each row's DeleteMe event is routed to
    ''' DeleteFormStatus.
    ''' </summary>
    Private Sub PopulateFormStack()
        FormStack.Items.Clear()
        For Each aFormStatus In Globals.FormStatuses
            If Not aFormStatus Is Nothing Then
                Dim currControl = New StatusItem(aFormStatus, False)
                If Not currControl Is Nothing Then
                    FormStack.Items.Add(New RadListBoxItem With {.Content = currControl, .Tag = currControl.StatusID})
                    AddHandler currControl.DeleteMe, AddressOf DeleteFormStatus
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Here only a non-null result matters: it replaces the cache and rebuilds the list, while a
    ''' null result leaves both the cache and the shown list as they were.
    ''' </summary>
    Private Sub GetInstanceStatusList(sender As Object, e As InstanceStatusSelectCompletedEventArgs) Handles _formsManagerService.InstanceStatusSelectCompleted

        If e.Result IsNot Nothing Then
            If Globals.InstanceStatuses.Count > 0 Then
                Globals.InstanceStatuses.Clear()
            End If
            For i = 0 To e.Result.Count - 1
                Globals.InstanceStatuses.Add(e.Result(i).InstanceFormStatusDetails)
            Next
            PopulateInstanceStatus(Globals.InstanceStatuses)
        End If
        BusyIndicator.IsBusy = False

    End Sub

    ''' <summary>
    ''' Rebuilds the formset list from Globals.InstanceStatuses and marks the default row. For
    ''' example, with DefaultInstanceStatusID 7, only the row whose FrmInstanceStatusID is 7 shows
    ''' its DefaultFormSetStatus marker; with 0 no row is marked.
    ''' </summary>
    Private Sub PopulateInstanceStatus(instanceDefaults As List(Of FormsManagerSvc.InstanceFormStatus))

        FormsetStack.Items.Clear()

        For Each anInstanceStatus In Globals.InstanceStatuses

            If Not anInstanceStatus Is Nothing Then

                Dim currControl = New StatusItem(anInstanceStatus)
                If Globals.DefaultInstanceStatusID > 0 Then
                    If currControl.InstanceStatusDetails.FrmInstanceStatusID = Globals.DefaultInstanceStatusID Then
                        currControl.DefaultFormSetStatus.Visibility = Visibility.Visible

                    End If

                End If

                FormsetStack.Items.Add(New RadListBoxItem With {.Content = currControl, .Tag = currControl.StatusID})
                AddHandler currControl.DeleteMe, AddressOf DeleteInstanceStatus
            End If

        Next

        ' Refreshing the combo here keeps it in step with the rebuilt list and the current
        ' default.
        DefaultFormsetStatusCombo.PopulateInstanceStatusCombo(Globals.DefaultInstanceStatusID)

    End Sub

    ''' <summary>
    ''' Double-clicking a row opens it for editing; EditFormStatus ignores the call when nothing is
    ''' selected.
    ''' </summary>
    Private Sub FormStack_DoubleClick() Handles FormStack.MouseDoubleClick
        EditFormStatus(FormStack.SelectedItem)
    End Sub

    Private Sub FormSetStack_DoubleClick() Handles FormsetStack.MouseDoubleClick
        EditInstanceStatus(FormsetStack.SelectedItem)
    End Sub

    ''' <summary>
    ''' Clearing the other list keeps at most one selection across both lists, which the Edit and
    ''' Delete buttons rely on to know which kind of status is meant.
    ''' </summary>
    Private Sub FormStackSelectionChanged() Handles FormStack.SelectionChanged
        FormsetStack.SelectedItem = Nothing
    End Sub

    Private Sub FormSetStackSelectionChanged() Handles FormsetStack.SelectionChanged
        FormStack.SelectedItem = Nothing
    End Sub

    ''' <summary>
    ''' Hover colours for the blue buttons; each sender must be a Border or the cast throws.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles CreateStatusButton.MouseEnter, EditStatusButtonSet.MouseEnter, EditStatusButton.MouseEnter, DefaultFormStatusButton.MouseEnter, EmailTemplateStatusAssignButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles CreateStatusButton.MouseLeave, EditStatusButtonSet.MouseLeave, EditStatusButton.MouseLeave, DefaultFormStatusButton.MouseLeave, EmailTemplateStatusAssignButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))

    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles CancelButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub
    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles CancelButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    ''' <summary>
    ''' With no form status selected the user gets a toast instead of a dialog.
    ''' </summary>
    Private Sub EditButton_Click() Handles EditStatusButton.MouseLeftButtonUp
        If FormStack.SelectedItem IsNot Nothing Then
            EditFormStatus(FormStack.SelectedItem)
        Else
            ToastMessage.ShowErrorToast("Status Selection", "Please select a status to edit from 'Form Status Definitions'")
        End If
    End Sub

    Private Sub EditButtonSet_Click() Handles EditStatusButtonSet.MouseLeftButtonUp
        If FormsetStack.SelectedItem IsNot Nothing Then
            EditInstanceStatus(FormsetStack.SelectedItem)

        Else
            ToastMessage.ShowErrorToast("Status Selection", "Please select a status to edit from 'FormSet Status Definitions'")
        End If
    End Sub

    ''' <summary>
    ''' A selected form status takes precedence; the formset list is checked only when the form list
    ''' has no selection.
    ''' </summary>
    Private Sub DeleteButton_Click() Handles DeleteStatusButton.MouseLeftButtonUp
        If FormStack.SelectedItem IsNot Nothing Then
            Dim currRow As RadListBoxItem = FormStack.SelectedItem
            ' The Tag is the StatusID stored by PopulateFormStack.
            Dim tag As Integer = currRow.Tag
            If MessageBox.Show("Are you sure you would like to delete this status?" & vbCrLf & "If this status has been used by any exisiting forms, they will no longer have a valid status. If this status has been used as the default status for any form structures, these form structures will no longer have a default status.", "Remove status?", MessageBoxButton.OKCancel) = MessageBoxResult.OK Then

                ' Only the IDs and Active = False are sent, not the status's other details.
                Dim statusObj = New FormsManagerSvc.FilledFormStatus With {
                    .SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData,
                    .CompanyID = Globals.CompanyId,
                    .FrmFilledStatusID = tag,
                    .Active = False
                }
                ' The row disappears before the reply; the list is reloaded only after a
                ' successful save, so after a failed delete the row stays hidden until the list is
                ' next rebuilt.
                FormStack.Items.Remove(FormStack.SelectedItem)

                _formsManagerService.FilledFormsStatusAsync(statusObj)
            End If

        ElseIf FormsetStack.SelectedItem IsNot Nothing Then
            Dim currRow As RadListBoxItem = FormsetStack.SelectedItem
            ' The Tag is the StatusID stored by PopulateInstanceStatus.
            Dim tag As Integer = currRow.Tag

            If MessageBox.Show("Are you sure you would like to delete this status?" & vbCrLf & "If this status has been used by any exisiting formsets, they will no longer have a valid status. If this status has been used as the default status for formsets, these formsets will no longer have a default status.", "Remove status", MessageBoxButton.OKCancel) = MessageBoxResult.OK Then
                Dim statusDefsObj = New FormsManagerSvc.InstanceFormStatus With {
                        .SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData,
                        .CompanyID = Globals.CompanyId,
                        .FrmInstanceStatusID = tag,
                        .Active = False
                    }
                FormsetStack.Items.Remove(FormsetStack.SelectedItem)

                _formsManagerService.InstanceFormsStatusAsync(statusDefsObj)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reached through a row's DeleteMe event; unlike the Delete button, it sends the row's full
    ''' status details with Active set to False.
    ''' </summary>
    Private Sub DeleteFormStatus(currRow As StatusItem)

        If MessageBox.Show("Are you sure you would like to delete this status?" & vbCrLf & "If this status has been used by any existing forms, they will no longer have a valid status. If this status has been used as the default status for any form structures, these form structures will no longer have a default status.", "Remove status?", MessageBoxButton.OKCancel) = MessageBoxResult.OK Then
            Dim statusObj As FormsManagerSvc.FilledFormStatus = currRow.FormStatusDetails
            statusObj.Active = False
            RemoveRowFor(FormStack, currRow)
            _formsManagerService.FilledFormsStatusAsync(statusObj)
        End If

    End Sub

    ''' <summary>
    ''' Finds the wrapper whose Content is this exact StatusItem instance and removes it. Exiting
    ''' right after the removal is needed because changing Items while the For Each is still
    ''' enumerating it would break the loop.
    ''' </summary>
    Private Sub RemoveRowFor(list As System.Windows.Controls.ItemsControl, row As StatusItem)
        For Each item In list.Items
            Dim listItem = TryCast(item, RadListBoxItem)
            If listItem IsNot Nothing AndAlso listItem.Content Is row Then
                list.Items.Remove(listItem)
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Formset counterpart of DeleteFormStatus; FormSaveCompleted's sibling InstanceSaveCompleted
    ''' handles the reply.
    ''' </summary>
    Private Sub DeleteInstanceStatus(currRow As StatusItem)
        If MessageBox.Show("Are you sure you would like to delete this status?" & vbCrLf & "If this status has been used by any existing formsets, they will no longer have a valid status. If this status has been used as the default status for formsets, these formsets will no longer have a default status.", "Remove status", MessageBoxButton.OKCancel) = MessageBoxResult.OK Then
            Dim instantObj As FormsManagerSvc.InstanceFormStatus = currRow.InstanceStatusDetails
            instantObj.Active = False
            RemoveRowFor(FormsetStack, currRow)
            _formsManagerService.InstanceFormsStatusAsync(instantObj)
        End If
    End Sub

    ''' <summary>
    ''' The selected item is Nothing when nothing is selected, and then no window opens. Only
    ''' FormCompleted is wired, since the window was given form status details.
    ''' </summary>
    Private Sub EditFormStatus(currRow As RadListBoxItem)
        If currRow IsNot Nothing Then
            Dim newStatusWindow = New Status(CType(currRow.Content, StatusItem).FormStatusDetails)
            RemoveHandler newStatusWindow.FormCompleted, AddressOf SaveFormStatus
            AddHandler newStatusWindow.FormCompleted, AddressOf SaveFormStatus

            newStatusWindow.ShowDialog()
        End If
    End Sub

    Private Sub EditInstanceStatus(currRow As RadListBoxItem)
        If currRow IsNot Nothing Then
            ' Only FormsetCompleted is wired, since the window was given formset status details.
            Dim newStatusWindow = New Status(CType(currRow.Content, StatusItem).InstanceStatusDetails)
            RemoveHandler newStatusWindow.FormsetCompleted, AddressOf SaveInstanceStatus
            AddHandler newStatusWindow.FormsetCompleted, AddressOf SaveInstanceStatus

            newStatusWindow.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Used both for new statuses and edits; FormSaveCompleted handles the reply.
    ''' </summary>
    Private Sub SaveFormStatus(FormStatus As FormsManagerSvc.FilledFormStatus)
        _formsManagerService.FilledFormsStatusAsync(FormStatus)
    End Sub

    Private Sub SaveInstanceStatus(InstanceStatus As FormsManagerSvc.InstanceFormStatus)
        _formsManagerService.InstanceFormsStatusAsync(InstanceStatus)
        ' Cleared again by InstanceSaveCompleted.
        BusyIndicator.IsBusy = True
    End Sub

    Private Sub FormSaveCompleted(sender As Object, e As FilledFormsStatusCompletedEventArgs) Handles _formsManagerService.FilledFormsStatusCompleted

        ' OrElse keeps e.Result from being read when the call itself failed. On failure the list
        ' is left as it is.
        If e.Error IsNot Nothing OrElse Not e.Result.Success Then
            ToastMessage.ShowErrorToast("Status Not Saved", "Status Did Not Save Successfully")
        Else

            ToastMessage.ShowToast("Custom Status", "Status saved successfully")

            Dim formStatusSearchObj = New FormsManagerSvc.FilledFormStatus With {
                .CompanyID = Globals.CompanyId,
                .Active = True,
                .SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData
            }
            ' The reply goes to GetFormStatusList, which replaces the cache and rebuilds the form
            ' list.
            _formsManagerService.FilledFormStatusSelectAsync(formStatusSearchObj)

        End If

    End Sub

    Private Sub InstanceSaveCompleted(sender As Object, e As InstanceFormsStatusCompletedEventArgs) Handles _formsManagerService.InstanceFormsStatusCompleted

        ' Clears the indicator set by SaveInstanceStatus before the outcome is checked.
        BusyIndicator.IsBusy = False

        If e.Error IsNot Nothing OrElse Not e.Result.Success Then
            ' The server's own error text is shown only when the call completed and returned an
            ' error list; otherwise the generic message is used.
            If e.Error Is Nothing AndAlso Not e.Result.Errors Is Nothing Then
                ToastMessage.ShowErrorToast("Status Not Saved", "Status Did Not Save Successfully" & vbCrLf & e.Result.Errors(0).errorText)
            Else
                ToastMessage.ShowErrorToast("Status Not Saved", "Status Did Not Save Successfully")
            End If
        Else
            ToastMessage.ShowToast("Custom Status", "Status saved successfully")
            Dim instanceStatusSearchObj = New FormsManagerSvc.InstanceFormStatus With {
                .CompanyID = Globals.CompanyId,
                .Active = True,
                .SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData
            }
            ' GetInstanceStatusList replaces the cache, rebuilds the list and clears the busy
            ' indicator set on the next line.
            _formsManagerService.InstanceStatusSelectAsync(instanceStatusSearchObj)
            BusyIndicator.IsBusy = True

        End If

    End Sub

    ''' <summary>
    ''' Each combo item's Tag is a formset status ID. Picking the ID that is already the default
    ''' sends nothing.
    ''' </summary>
    Private Sub InstanceDefaultStatus(item As Telerik.Windows.Controls.RadComboBoxItem) Handles DefaultFormsetStatusCombo.SelectionChanged
        _defaultStatusID = item.Tag

        If _defaultStatusID = Globals.DefaultInstanceStatusID Then
            Exit Sub
        End If

        Dim companyClass = New CompanyManagementSvc.CompanyClass

        companyClass.CompanySecurity = CompanyManagementServiceConnector.Globals.SecurityData
        companyClass.CompanyID = Globals.CompanyId
        companyClass.DefaultStatus = _defaultStatusID

        ' The reply is handled by DefaultInstanceUpdated, which reads _defaultStatusID, so the
        ' value must be set before this call.
        companyManagementService.DefaltStatusAsync(companyClass)


    End Sub

    ''' <summary>
    ''' On success the cached default changes, listeners are told, and reloading the formset list
    ''' moves the default marker to the new row. On an unsuccessful result nothing changes and no
    ''' message is shown.
    ''' </summary>
    Private Sub DefaultInstanceUpdated(sender As Object, e As CompanyManagementSvc.DefaltStatusCompletedEventArgs) Handles companyManagementService.DefaltStatusCompleted

        If e.Result.Success Then
            Globals.DefaultInstanceStatusID = _defaultStatusID


            RaiseEvent UpdateStatus(Globals.DefaultInstanceStatusID)
            Dim instanceStatusSearchObj = New FormsManagerSvc.InstanceFormStatus With {
                .CompanyID = Globals.CompanyId,
                .Active = True,
                .SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData
            }
            _formsManagerService.InstanceStatusSelectAsync(instanceStatusSearchObj)

        End If

    End Sub

    ''' <summary>
    ''' Swaps the main content for the default form status view, passing it the form list and this
    ''' screen, and pushes a breadcrumb for it.
    ''' </summary>
    Private Sub DefaultFormStatus_Click() Handles DefaultFormStatusButton.MouseLeftButtonUp

        Dim newForm As New DefaultFormStatus(FormStack, _main, Me)
        Globals.AddBreadCrumb("Default Form Status", newForm, _main.BreadCrumbStackPanel, False)
        ContentControl.Content = newForm

    End Sub

    ''' <summary>
    ''' Same navigation pattern for assigning statuses to email templates.
    ''' </summary>
    Private Sub EmailStatus_Click() Handles EmailTemplateStatusAssignButton.MouseLeftButtonUp

        Dim newForm As New EmailTemplateStatusAssign(FormStack, _main, Me)
        Globals.AddBreadCrumb("Assign Email Status", newForm, _main.BreadCrumbStackPanel, False)
        ContentControl.Content = newForm

    End Sub

    ''' <summary>
    ''' Returns to the view passed to the constructor and pops the breadcrumb that the constructor
    ''' added.
    ''' </summary>
    Private Sub CancelButton_click() Handles CancelButton.MouseLeftButtonUp
        _main.MainContentControl.Content = _newMyForms
        Globals.RemoveBreadCrumb(_main.BreadCrumbStackPanel)
    End Sub

End Class
