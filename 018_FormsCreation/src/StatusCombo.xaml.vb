' Fills a Telerik combo box with coloured status entries, either instance statuses or filled-form
' statuses, and reports when the user picks a different one. Each populate method reads a shared
' cache in Globals. When that cache is empty, it starts an asynchronous service query, and the
' matching completion handler refills the cache and calls the populate method again with the
' status remembered in a field. Each list starts with a blank entry tagged 0, followed by one
' entry per status whose Tag holds the status ID. The selection handler compares the chosen Tag
' with _FormStatus, raises SelectionChanged and paints the combo in the chosen entry's colour.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports FormsManagerServiceConnector.FormsManagerSvc

Public Class StatusCombo

    ''' <summary>
    ''' ID of the status treated as current. PopulateFormStatusCombo selects the entry whose Tag
    ''' equals it, and the selection handler compares every pick against it, instance-status picks
    ''' included.
    ''' </summary>
    Private _FormStatus As Integer

    ''' <summary>
    ''' Raised only when the picked entry's Tag differs from _FormStatus. It carries the picked
    ''' item, whose Tag is the status ID or 0 for the blank entry.
    ''' </summary>
    Public Event SelectionChanged(item As Telerik.Windows.Controls.RadComboBoxItem)

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below receive the completion events of the
    ''' asynchronous status queries.
    ''' </summary>
    Private WithEvents _formsManagerService As FormsManagerServiceConnector.FormsManagerSvc.FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance()

    ''' <summary>
    ''' Kept because the instance-status query completes later; GetInstanceStatusList passes it back
    ''' into PopulateInstanceStatusCombo so the default is still selected after the fetch.
    ''' </summary>
    Private _defaultStatus As Integer

    ''' <summary>
    ''' Pass the default status as an integer if it needs to be selected, make sure the use has permission to select another status
    ''' </summary>
    Public Sub PopulateInstanceStatusCombo(DefaultStatus As Integer)
        _defaultStatus = DefaultStatus
        ' Clearing first lets the completion handler call this method again without adding a
        ' second copy of every entry.
        StatusSelectionCombo.Items.Clear()
        ' An empty cache sends control to the Else branch, which queries the service instead of
        ' building items.
        If Globals.InstanceStatuses.Count > 0 Then
            Dim itemContent As New Border
            Dim InstanceSpecificStatusItem As New Telerik.Windows.Controls.RadComboBoxItem
            InstanceSpecificStatusItem.Cursor = Cursors.Hand
            ' The blank first entry tagged 0 gives a no-status choice. Its Border has no
            ' background, so selecting it copies that unset value onto the combo's Background and
            ' BorderBrush.
            InstanceSpecificStatusItem.Tag = 0
            InstanceSpecificStatusItem.Content = itemContent
            StatusSelectionCombo.Items.Add(InstanceSpecificStatusItem)

            For Each status In Globals.InstanceStatuses
                Dim item As New Telerik.Windows.Controls.RadComboBoxItem
                item.Cursor = Cursors.Hand
                Dim statictemColour As Color
                Dim statitemTextColour As Color
                statictemColour = Globals.GetInstanceStatusColour(status.FrmInstanceStatusID)
                statitemTextColour = Globals.ReturnStatusTextColour(statictemColour)
                Dim itemColorBorder As New Border
                itemColorBorder.Background = New SolidColorBrush(statictemColour)
                itemColorBorder.Margin = New Thickness(1)
                Dim statusItemName As New TextBlock
                statusItemName.Text = status.StatusName
                statusItemName.Foreground = New SolidColorBrush(statitemTextColour)
                statusItemName.HorizontalAlignment = HorizontalAlignment.Left
                statusItemName.Margin = New Thickness(5)
                itemColorBorder.Child = statusItemName
                item.Content = itemColorBorder
                ' The Tag carries the status ID, which the selection handler stores in _FormStatus
                ' and subscribers read from the raised item.
                item.Tag = status.FrmInstanceStatusID
                StatusSelectionCombo.Items.Add(item)
                ' A DefaultStatus of 0 or less selects nothing. Example: DefaultStatus 3 with
                ' statuses 1 and 3 gives items blank(0), 1, 3 and selects the third, painting the
                ' combo in its colour.
                If DefaultStatus > 0 Then
                    If DefaultStatus = status.FrmInstanceStatusID Then
                        StatusSelectionCombo.SelectedItem = item
                        ' Copying the entry's fill onto the combo itself makes the closed combo
                        ' show the selected status colour.
                        StatusSelectionCombo.Background = CType(CType(StatusSelectionCombo.SelectedItem, Telerik.Windows.Controls.RadComboBoxItem).Content, Border).Background
                        StatusSelectionCombo.BorderBrush = CType(CType(StatusSelectionCombo.SelectedItem, Telerik.Windows.Controls.RadComboBoxItem).Content, Border).Background
                    End If
                End If
                ' Without CanViewStatus the combo ignores mouse input, so the status is shown but
                ' cannot be changed by clicking. The check repeats for every status with the same
                ' result.
                If Not Globals.UserCredentials.Permissions.CanViewStatus Then
                    StatusSelectionCombo.IsHitTestVisible = False
                End If
            Next
        Else
            ' selects and populates the statuses
            GetInstanceStatuses()
        End If
    End Sub
    ''' <summary>
    ''' Starts an asynchronous query for this company's active instance statuses; the result arrives
    ''' in GetInstanceStatusList, not here.
    ''' </summary>
    Private Sub GetInstanceStatuses()
        _formsManagerService.InstanceStatusSelectAsync(New FormsManagerServiceConnector.FormsManagerSvc.InstanceFormStatus With {
                .CompanyID = Globals.CompanyId,
                .Active = True,
                .SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData
                })
    End Sub
    ''' <summary>
    ''' On success, replaces the shared cache with the returned details and rebuilds the combo with
    ''' the saved default. An error or a Nothing result leaves both the cache and the combo
    ''' untouched.
    ''' </summary>
    Private Sub GetInstanceStatusList(ByVal sender As Object, ByVal e As FormsManagerServiceConnector.FormsManagerSvc.InstanceStatusSelectCompletedEventArgs) Handles _formsManagerService.InstanceStatusSelectCompleted
        If e.Error Is Nothing Then
            If Not e.Result Is Nothing Then
                Globals.InstanceStatuses.Clear()
                For idx = 0 To e.Result.Count - 1
                    Globals.InstanceStatuses.Add(e.Result(idx).InstanceFormStatusDetails)
                Next
                ' Rebuilding only when entries came back stops an empty result from starting
                ' another query through the populate method's Else branch.
                If Globals.InstanceStatuses.Count > 0 Then
                    PopulateInstanceStatusCombo(_defaultStatus)
                End If
            End If
        End If
    End Sub

    Public Sub PopulateFormStatusCombo(FormStatus As Integer)
        ' A value of 0 or less keeps the previous _FormStatus, so the completion handler can call
        ' back with the stored value and the earlier choice is still selected.
        If FormStatus > 0 Then
            _FormStatus = FormStatus
        End If
        If Globals.FormStatuses.Count > 0 Then
            Dim itemContent As New Border
            Dim formStatus0 As New Telerik.Windows.Controls.RadComboBoxItem
            formStatus0.Cursor = Cursors.Hand
            formStatus0.Tag = 0
            formStatus0.Content = itemContent
            StatusSelectionCombo.Items.Add(formStatus0)
            For Each status In Globals.FormStatuses
                Dim item As New Telerik.Windows.Controls.RadComboBoxItem
                item.Cursor = Cursors.Hand
                Dim statictemColour As Color
                Dim statitemTextColour As Color
                statictemColour = Globals.GetFormStatusColour(status.FrmFilledStatusID)
                statitemTextColour = Globals.ReturnStatusTextColour(statictemColour)
                Dim itemColorBorder As New Border
                itemColorBorder.Background = New SolidColorBrush(statictemColour)
                itemColorBorder.Margin = New Thickness(1)
                Dim statusItemName As New TextBlock
                statusItemName.Text = status.StatusName
                statusItemName.Foreground = New SolidColorBrush(statitemTextColour)
                statusItemName.HorizontalAlignment = HorizontalAlignment.Left
                statusItemName.Margin = New Thickness(5)
                itemColorBorder.Child = statusItemName
                item.Content = itemColorBorder
                item.Tag = status.FrmFilledStatusID


                StatusSelectionCombo.Items.Add(item)
                ' Matches against the stored _FormStatus, which may come from an earlier call or
                ' an earlier pick rather than this call's argument.
                If _FormStatus = status.FrmFilledStatusID Then
                    StatusSelectionCombo.SelectedItem = item
                    StatusSelectionCombo.Background = CType(CType(StatusSelectionCombo.SelectedItem, Telerik.Windows.Controls.RadComboBoxItem).Content, Border).Background
                    StatusSelectionCombo.BorderBrush = CType(CType(StatusSelectionCombo.SelectedItem, Telerik.Windows.Controls.RadComboBoxItem).Content, Border).Background
                End If

                If Not Globals.UserCredentials.Permissions.CanViewStatus Then
                    StatusSelectionCombo.IsHitTestVisible = False
                End If
            Next
        Else
            ' selects and populates the statuses
            GetFormStatuses()
        End If
    End Sub

    ''' <summary>
    ''' Uses a caller-supplied status list and permission flag instead of the shared cache and the
    ''' user's permissions. It never queries the service when the list is empty, and it selects the
    ''' matching entry without painting the combo.
    ''' </summary>
    Public Sub PopulateFormStatusCombo(FormStatus As Integer, CreatorFormStatuses As List(Of FilledFormStatus), CanViewStatus As Boolean)
        If FormStatus > 0 Then
            _FormStatus = FormStatus
        End If
        If CreatorFormStatuses.Count > 0 Then
            Dim itemContent As New Border
            Dim formStatus0 As New Telerik.Windows.Controls.RadComboBoxItem
            formStatus0.Cursor = Cursors.Hand
            formStatus0.Tag = 0
            formStatus0.Content = itemContent
            StatusSelectionCombo.Items.Add(formStatus0)
            For Each status In CreatorFormStatuses
                Dim item As New Telerik.Windows.Controls.RadComboBoxItem
                item.Cursor = Cursors.Hand
                Dim statictemColour As Color
                Dim statitemTextColour As Color
                ' The supplied list is passed along with the ID, so the colour lookup uses the
                ' statuses being shown rather than the shared cache.
                statictemColour = Globals.GetFormStatusColour(status.FrmFilledStatusID, CreatorFormStatuses)
                statitemTextColour = Globals.ReturnStatusTextColour(statictemColour)
                Dim itemColorBorder As New Border
                itemColorBorder.Background = New SolidColorBrush(statictemColour)
                itemColorBorder.Margin = New Thickness(1)
                Dim statusItemName As New TextBlock
                statusItemName.Text = status.StatusName
                statusItemName.Foreground = New SolidColorBrush(statitemTextColour)
                statusItemName.HorizontalAlignment = HorizontalAlignment.Left
                statusItemName.Margin = New Thickness(5)
                itemColorBorder.Child = statusItemName
                item.Content = itemColorBorder
                item.Tag = status.FrmFilledStatusID


                StatusSelectionCombo.Items.Add(item)
                If _FormStatus = status.FrmFilledStatusID Then
                    StatusSelectionCombo.SelectedItem = item
                End If

                If Not CanViewStatus Then
                    StatusSelectionCombo.IsHitTestVisible = False
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Asynchronous query for active filled-form statuses; GetFormStatusList handles the reply.
    ''' </summary>
    Private Sub GetFormStatuses()
        _formsManagerService.FilledFormStatusSelectAsync(New FormsManagerServiceConnector.FormsManagerSvc.FilledFormStatus With {
                .CompanyID = Globals.CompanyId,
                .Active = True,
                .SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData
                })
    End Sub
    ''' <summary>
    ''' Unlike the instance handler, the rebuild check also runs after an error. The cache was empty
    ''' when the query started, so an error leaves nothing to rebuild unless something else has
    ''' filled it.
    ''' </summary>
    Private Sub GetFormStatusList(ByVal sender As Object, ByVal e As FormsManagerServiceConnector.FormsManagerSvc.FilledFormStatusSelectCompletedEventArgs) Handles _formsManagerService.FilledFormStatusSelectCompleted
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
            Globals.FormStatuses.Clear()
            For idx = 0 To e.Result.Count - 1
                Globals.FormStatuses.Add(e.Result(idx).FilledFormStatusDetails)
            Next
        End If
        If Globals.FormStatuses.Count > 0 Then
            PopulateFormStatusCombo(_FormStatus)
        End If
    End Sub

    Private Sub StatusSelectionCombo_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles StatusSelectionCombo.SelectionChanged
        ' Ignores a cleared selection, so the casts below always have an item to work on.
        If StatusSelectionCombo.SelectedItem Is Nothing Then Return
        Dim item As Telerik.Windows.Controls.RadComboBoxItem = CType(StatusSelectionCombo.SelectedItem, Telerik.Windows.Controls.RadComboBoxItem)
        ' Tag is an Object compared late-bound with the integer. Example: picking status 5 while
        ' _FormStatus is 5 does nothing; picking 7 stores 7, raises SelectionChanged, then
        ' recolours the combo.
        If item.Tag <> _FormStatus Then
            _FormStatus = item.Tag
            ' The event is raised before the combo is recoloured, so handlers still see the
            ' previous background.
            RaiseEvent SelectionChanged(StatusSelectionCombo.SelectedItem)
            StatusSelectionCombo.Background = CType(CType(StatusSelectionCombo.SelectedItem, Telerik.Windows.Controls.RadComboBoxItem).Content, Border).Background
            StatusSelectionCombo.BorderBrush = CType(CType(StatusSelectionCombo.SelectedItem, Telerik.Windows.Controls.RadComboBoxItem).Content, Border).Background
        End If
    End Sub
End Class
