' Builds a status drop-down from the shared `Globals.FormStatuses` cache, painting each entry and
' the closed combo in the status colour. `PopulateFormStatusCombo` fills the items from the cache.
' When the cache is empty it starts an async service fetch, and the completion handler refills the
' cache and repopulates using the remembered status. `_formStatus` is both the status to preselect
' and the baseline the selection handler compares against, so the public `SelectionChanged` event
' fires only on a real change. Each item's `Tag` holds the status ID, with 0 for the leading "No
' Status" entry.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports Telerik.Windows.Controls
Imports FormsManagerServiceConnector.FormsManagerSvc

Public Class StatusCombo

    Private WithEvents _formsManagerService As FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance
    Public Event SelectionChanged(item As RadComboBoxItem)
    Private _formStatus As Integer

    Public Sub PopulateFormStatusCombo(formStatus As Integer)

        ' A value of 0 or less keeps the remembered status. For example, if 3 was set earlier,
        ' calling with 0 still preselects status 3.
        If formStatus > 0 Then
            _formStatus = formStatus
        End If

        ' Clearing first lets repeated calls, such as the one from the fetch handler, rebuild the
        ' list without duplicates.
        If StatusSelectionCombo.Items.Count > 0 Then
            StatusSelectionCombo.Items.Clear()
        End If

        If Globals.FormStatuses.Count > 0 Then
            Dim noStatusText = New TextBlock With {
                    .Text = "No Status",
                    .Foreground = New SolidColorBrush(Colors.Black),
                    .HorizontalAlignment = HorizontalAlignment.Left,
                    .Margin = New Thickness(5)
                }

            Dim noStatusBd As New Border With {
                    .Child = noStatusText
                }

            ' `Tag` 0 marks "No Status". This entry is never preselected here, since the loop
            ' below matches only real status IDs, but `SetStatus(0)` can select it.
            Dim nsItem As New RadComboBoxItem With {
                    .Cursor = Cursors.Hand,
                    .Tag = 0,
                    .Content = noStatusBd
                }

            StatusSelectionCombo.Items.Add(nsItem)

            For Each status In Globals.FormStatuses

                Dim statusItem As New RadComboBoxItem With {
                        .Cursor = Cursors.Hand
                    }

                Dim statusColour = Globals.GetFormStatusColour(status.FrmFilledStatusID)
                ' The text colour is derived from the background colour so the label stays
                ' readable on each status colour.
                Dim statusTextColour = Globals.ReturnStatusTextColour(statusColour)
                Dim bd As New Border With {
                        .Background = New SolidColorBrush(statusColour),
                        .Margin = New Thickness(1)
                    }

                Dim statusText = New TextBlock With {
                        .Text = status.StatusName,
                        .Foreground = New SolidColorBrush(statusTextColour),
                        .HorizontalAlignment = HorizontalAlignment.Left,
                        .Margin = New Thickness(5)
                    }

                bd.Child = statusText

                statusItem.Content = bd
                statusItem.Tag = status.FrmFilledStatusID
                StatusSelectionCombo.Items.Add(statusItem)

                ' Setting `SelectedItem` raises the combo's `SelectionChanged`. Because this `Tag`
                ' equals `_formStatus`, the handler does nothing, so populating never raises the
                ' public event.
                If _formStatus = status.FrmFilledStatusID Then
                    StatusSelectionCombo.SelectedItem = statusItem
                    ' Copying the item's `Border` brush makes the closed combo show the selected
                    ' status's colour.
                    StatusSelectionCombo.Background = DirectCast(DirectCast(StatusSelectionCombo.SelectedItem, RadComboBoxItem).Content, Border).Background
                    StatusSelectionCombo.BorderBrush = DirectCast(DirectCast(StatusSelectionCombo.SelectedItem, RadComboBoxItem).Content, Border).Background
                End If

                ' Users without `CanViewStatus` cannot click the combo, though it still shows the
                ' status.
                If Not Globals.UserCredentials.Permissions.CanViewStatus Then
                    StatusSelectionCombo.IsHitTestVisible = False
                End If

            Next
        Else
            ' The request is asynchronous. The items are normally filled later by
            ' `GetFormStatusList` when the service replies.
            GetFormStatuses()
            If Globals.FormStatuses.Count > 0 Then
                PopulateFormStatusCombo(_formStatus)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Selects the item whose `Tag` matches; with no match the selection stays as it was. If the ID
    ''' differs from `_formStatus`, the selection handler also updates it and raises the public
    ''' event.
    ''' </summary>
    Public Sub SetStatus(formStatus As Integer)

        For Each rItem As RadComboBoxItem In StatusSelectionCombo.Items
            If CInt(rItem.Tag).Equals(formStatus) Then
                StatusSelectionCombo.SelectedItem = rItem
                StatusSelectionCombo.Background = DirectCast(DirectCast(StatusSelectionCombo.SelectedItem, RadComboBoxItem).Content, Border).Background
                StatusSelectionCombo.BorderBrush = DirectCast(DirectCast(StatusSelectionCombo.SelectedItem, RadComboBoxItem).Content, Border).Background
            End If
        Next

    End Sub

    ''' <summary>
    ''' The `Tag` is converted to `Integer`, and `Nothing` converts to 0. So an empty selection and
    ''' "No Status" both return 0.
    ''' </summary>
    Public Function GetStatus() As Integer

        If StatusSelectionCombo.SelectedItem IsNot Nothing Then
            Return DirectCast(StatusSelectionCombo.SelectedItem, RadComboBoxItem).Tag
        Else
            Return Nothing
        End If


    End Function

    ''' <summary>
    ''' Requests active statuses for the current company. The reply arrives through
    ''' `FilledFormStatusSelectCompleted`.
    ''' </summary>
    Private Sub GetFormStatuses()
        Dim searchFilter As New FilledFormStatus With {
                .CompanyID = Globals.CompanyId,
                .Active = True,
                .SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData
            }
        _formsManagerService.FilledFormStatusSelectAsync(searchFilter)

    End Sub

    Private Sub GetFormStatusList(sender As Object, e As FilledFormStatusSelectCompletedEventArgs) Handles _formsManagerService.FilledFormStatusSelectCompleted
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            ' An error or a Nothing result keeps the cached statuses; otherwise the cache is
            ' replaced wholesale.
            Globals.FormStatuses.Clear()
            ' Results are cached in service order, which becomes the item order in the combo.
            For i As Integer = 0 To e.Result.Count - 1 Step 1
                Globals.FormStatuses.Add(e.Result(i).FilledFormStatusDetails)
            Next
            If Globals.FormStatuses.Count > 0 Then
                PopulateFormStatusCombo(_formStatus)
            End If
        End If
    End Sub

    Private Sub StatusSelectionCombo_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles StatusSelectionCombo.SelectionChanged
        If StatusSelectionCombo.SelectedItem IsNot Nothing Then
            Dim selItem = DirectCast(StatusSelectionCombo.SelectedItem, RadComboBoxItem)
            ' Raises and recolours only when the choice differs from the status last given to
            ' PopulateFormStatusCombo or last chosen here.
            If selItem.Tag <> _formStatus Then
                ' The baseline is updated before raising, so a later reselection of the same item
                ' raises nothing.
                _formStatus = CInt(selItem.Tag)
                RaiseEvent SelectionChanged(DirectCast(StatusSelectionCombo.SelectedItem, RadComboBoxItem))
                StatusSelectionCombo.Background = DirectCast(DirectCast(StatusSelectionCombo.SelectedItem, RadComboBoxItem).Content, Border).Background
                StatusSelectionCombo.BorderBrush = DirectCast(DirectCast(StatusSelectionCombo.SelectedItem, RadComboBoxItem).Content, Border).Background
            End If


        End If

    End Sub

End Class
