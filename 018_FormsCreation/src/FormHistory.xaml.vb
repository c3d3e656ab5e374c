' Shows the saved history of one filled form as two side-by-side lists, renders any two chosen
' versions as panels, and lets a permitted user restore one version over the latest. The
' constructor asks the forms manager service for the history, GotHistory fills the lists and then
' requests the form structure, and GotFormData keeps that structure for later use. Each selection
' handler builds a panel from the kept structure plus one historic record, then calls
' CompareDetails, which colours the fields that differ or are missing between the two panels. The
' two panels scroll together. A restore sends the chosen version to the service, and Saved returns
' to the instances view on success.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports System.Windows.Media
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports FormsManagerServiceConnector
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Newtonsoft.Json.Linq
Imports Telerik.Windows.Controls
Imports UserManagementServiceConnector.UserManagementSvc

''' <summary>
''' Selection handlers read _formsReturn, which is only set once the second service call has
''' completed, so they depend on both constructor-started calls having returned.
''' </summary>
Public Class FormHistory
    ''' <summary>
    ''' Request object sent with the history query; it is rebuilt in the constructor to point at the
    ''' single filled form being inspected.
    ''' </summary>
    Private _instance As FormManagerClass
    ''' <summary>
    ''' The filled form whose history is shown; its FilledFormID and FormStrucId identify it in
    ''' every service request.
    ''' </summary>
    Private _filledForm As FilledFormData
    Private _main As Main
    Private _myInstances As MyInstances
    ''' <summary>
    ''' Known users, used to attach a user record to each history entry by UserID.
    ''' </summary>
    Private _users As ObservableCollection(Of UserResult)
    Private _instanceId As Integer
    ''' <summary>
    ''' One entry per historic version, shared as ItemsSource by both grids, so every entry appears
    ''' in both lists.
    ''' </summary>
    Public Property Histories As New ObservableCollection(Of HistoryDetails)
    ''' <summary>
    ''' Form structure and data from ViewFormsDataAsync; only its FormStructure is reused when
    ''' building each panel.
    ''' </summary>
    Dim _formsReturn As FormsReturn
    ''' <summary>
    ''' Declared WithEvents: assigning a new viewer detaches LeftScroll from the previous one and
    ''' attaches it to the new one, so scroll syncing follows the current panel.
    ''' </summary>
    Private WithEvents _leftScrollViewere As ScrollViewer
    Private WithEvents _rightScrollViewere As ScrollViewer
    ''' <summary>
    ''' One service client handles history loading, structure loading and restore, and each
    ''' completion routes to its own handler through Handles.
    ''' </summary>
    Private WithEvents newFormsManagementService As FormsManagerServiceClient = FormsManagerServiceInstance.GetNewInstance()
    ''' <summary>
    ''' Versions currently shown on each side; CompareDetails runs only when both are set, and the
    ''' restore actions use them.
    ''' </summary>
    Private _leftDetails As HistoryDetails
    Private _rightDetails As HistoryDetails
    ''' <summary>
    ''' Re-entrancy flag shared by LeftScroll and RightScroll so that moving one viewer from code is
    ''' not mirrored back.
    ''' </summary>
    Private _dontScroll As Boolean
    ''' <summary>
    ''' Stores its inputs, rewrites the shared manager instance into a history query for a single
    ''' form, and starts the asynchronous history load with the busy indicator on.
    ''' </summary>
    Public Sub New(ByVal filledForm As FilledFormData, ByVal managerInstance As FormManagerClass, ByVal instanceId As Integer,
                   ByVal mainPage As Main, ByVal instancesView As MyInstances, ByVal users As ObservableCollection(Of UserResult))

        ' This call is required by the designer.
        InitializeComponent()
        _instanceId = instanceId

        ' Add any initialization after the InitializeComponent() call.
        _instance = managerInstance
        _main = mainPage
        _filledForm = filledForm
        _users = users
        _myInstances = instancesView

        ' Replaces any previous form list so the query names exactly one form, and that form's ID
        ' is the structure ID of the filled form.
        _instance.FormDetails = New ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FormClass)
        _instance.CompanyId = Globals.CompanyId

        Dim thisForm As New FormsManagerServiceConnector.FormsManagerSvc.FormClass With {
            .ACTIVE = True,
            .FilledFormID = _filledForm.FilledFormID,
            .FormID = _filledForm.FormStrucId}
        _instance.FormDetails.Add(thisForm)

        ' The instance ID scopes the history query; RestoreHistoric later sends the stored
        ' _instanceId for the same purpose.
        _instance.InstanceDetails = New Instance With
            {.InstanceID = instanceId}

        _instance.Security = SecurityData

        ' Stays busy until GotHistory runs, which clears the flag and then sets it again for the
        ' follow-up structure request.
        _main.BusyIndicator.IsBusy = True
        newFormsManagementService.FilledFormHistorySelectAsync(_instance)
    End Sub

    ''' <summary>
    ''' Runs when the history query completes; on success it builds Histories, binds both grids and
    ''' then requests the form structure needed to render any selected version.
    ''' </summary>
    Private Sub GotHistory(sender As Object, e As FilledFormHistorySelectCompletedEventArgs) Handles newFormsManagementService.FilledFormHistorySelectCompleted
        _main.BusyIndicator.IsBusy = False

        ' Both a missing error and a positive Success flag are required; a result with Success
        ' false goes to the message branch.
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Success Then
            For Each filledForm In e.Result.FormData
                ' SingleOrDefault yields Nothing when no user matches, so an entry's User can be
                ' empty; it raises an exception if two users share the same UserID.
                Dim myUser = (From user In _users
                              Where user.UserID = filledForm.UserID).SingleOrDefault()

                Histories.Add(New HistoryDetails With {.FilledFormData = filledForm,
                                                       .User = myUser})
            Next

            ' Binding both grids to the same collection lets the user pick any version on either
            ' side.
            FormHistoryGridViewLeft.ItemsSource = Histories
            FormHistoryGridViewRight.ItemsSource = Histories

            _main.BusyIndicator.IsBusy = True

            ' A separate request for the same filled form and instance; its reply supplies the
            ' form structure, which the history records do not carry.
            Dim specificForm As New FormManagerClass With {.ACTIVE = True,
                                                          .CreatedOn = Now,
                                                          .CompanyId = CompanyId,
                                                          .UserID = UserId,
                                                          .FormDetails = New ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FormClass),
                                                          .InstanceDetails = New Instance}

            Dim thisForm As New FormsManagerServiceConnector.FormsManagerSvc.FormClass With {
                .ACTIVE = True,
                .FilledFormID = _filledForm.FilledFormID,
                .FormID = _filledForm.FormStrucId}

            specificForm.FormDetails.Add(thisForm)
            specificForm.InstanceDetails.InstanceID = _instance.InstanceDetails.InstanceID

            _instance.Security = SecurityData
            specificForm.Security = SecurityData

            ' The busy flag set above is cleared in GotFormData when this call completes.
            newFormsManagementService.ViewFormsDataAsync(specificForm)
        Else
            ' When there is neither an error nor a result, no message is shown and the view stays
            ' with empty grids.
            If e.Error IsNot Nothing OrElse Not e.Result Is Nothing Then
                If e.Error Is Nothing Then
                    MessageBox.Show("The service is unavailable at this time, please try again shortly", "History Details", MessageBoxButton.OK)
                Else
                    MessageBox.Show("The service is unavailable at this time, please try again shortly" & vbCrLf &
                                    e.Error.Message, "History Details", MessageBoxButton.OK)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Keeps the returned structure for the selection handlers; unlike GotHistory it does not check
    ''' a Success flag, only that a result exists.
    ''' </summary>
    Private Sub GotFormData(sender As Object, e As ViewFormsDataCompletedEventArgs) Handles newFormsManagementService.ViewFormsDataCompleted
        _main.BusyIndicator.IsBusy = False

        If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
            _formsReturn = e.Result
        Else
            If e.Error Is Nothing Then
                MessageBox.Show("The form data is currently unavailable", "Form History", MessageBoxButton.OK)
            Else
                ' Shows the full exception text, not just its message as the history handler does.
                MessageBox.Show("The service is unavailable at this time, please try again shortly" & vbCrLf &
                                e.Error.ToString(), "Form History", MessageBoxButton.OK)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Hover feedback for the close border: light grey while the pointer is over it, grey again
    ''' once it leaves.
    ''' </summary>
    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles CloseButton.MouseEnter
        Dim cancelButton = CType(sender, Border)

        cancelButton.Background = New SolidColorBrush(Colors.LightGray)
    End Sub
    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles CloseButton.MouseLeave
        Dim cancelButton = CType(sender, Border)

        cancelButton.Background = New SolidColorBrush(Colors.Gray)
    End Sub

    ''' <summary>
    ''' Returns to the instances list that opened this view and drops the breadcrumb entry added for
    ''' it.
    ''' </summary>
    Private Sub CloseButton_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles CloseButton.MouseLeftButtonUp
        _main.MainContentControl.Content = _myInstances

        Globals.RemoveBreadCrumb(_main.BreadCrumbStackPanel)
    End Sub


    ''' <summary>
    ''' Builds a read-only panel for the version picked in the left grid, wires its scroll viewer
    ''' for syncing and re-runs the comparison against the right panel.
    ''' </summary>
    Private Sub FormHistoryGridViewLeft_SelectionChanged(sender As Object, e As SelectionChangeEventArgs) Handles FormHistoryGridViewLeft.SelectionChanged
        If Not FormHistoryGridViewLeft.SelectedItem Is Nothing Then
            Dim thisHistory = CType(FormHistoryGridViewLeft.SelectedItem, HistoryDetails)

            ' The panel receives a FormsReturn holding the shared structure and exactly one
            ' FilledFormData, the selected historic record.
            Dim singleFormsReturn As New FormsReturn With {
                .FormStructure = _formsReturn.FormStructure,
                .FilledForm = New FilledFormReturn With {
                    .FormData = New ObservableCollection(Of FilledFormData)}}

            singleFormsReturn.FilledForm.FormData.Add(thisHistory.FilledFormData)

            ' Passes the record's position among forms of the same structure in the instances
            ' view's ordered set, worked out by FindMyPositionInInstance.
            Dim position = FindMyPositionInInstance(singleFormsReturn.FilledForm.FormData.First.FormStrucId, singleFormsReturn.FilledForm.FormData.First.FilledFormID)
            Dim newMainView As New MainView(_main, _myInstances, singleFormsReturn, _instance, Nothing, position)

            ' Collapses the save, cancel, PDF, CSV, image download and status controls so the
            ' panel offers only viewing.
            HideMainViewButtons(newMainView)

            ContentControlLeft.Content = newMainView
            _leftDetails = thisHistory
            ' Assigning the WithEvents field moves LeftScroll onto this new panel's viewer.
            _leftScrollViewere = newMainView.MainScrollViewer

            ' Must follow storing _leftDetails and the panel, because CompareDetails reads both
            ' content controls and both detail fields.
            CompareDetails()

            ' The restore button follows the current user's permission each time a version is
            ' chosen.
            If UserCredentials.Permissions.CanRestoreHistory Then
                LeftRestore.IsEnabled = True
            Else
                LeftRestore.IsEnabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Mirror of the left-hand handler for the right grid, filling ContentControlRight,
    ''' _rightDetails and _rightScrollViewere instead.
    ''' </summary>
    Private Sub FormHistoryGridViewRight_SelectionChanged(sender As Object, e As SelectionChangeEventArgs) Handles FormHistoryGridViewRight.SelectionChanged
        If Not FormHistoryGridViewRight.SelectedItem Is Nothing Then
            Dim thisHistory = CType(FormHistoryGridViewRight.SelectedItem, HistoryDetails)

            Dim singleFormsReturn As New FormsReturn With {
                .FormStructure = _formsReturn.FormStructure,
                .FilledForm = New FilledFormReturn With {
                    .FormData = New ObservableCollection(Of FilledFormData)}}

            singleFormsReturn.FilledForm.FormData.Add(thisHistory.FilledFormData)

            Dim position = FindMyPositionInInstance(singleFormsReturn.FilledForm.FormData.First.FormStrucId, singleFormsReturn.FilledForm.FormData.First.FilledFormID)
            Dim newMainView As New MainView(_main, _myInstances, singleFormsReturn, _instance, Nothing, position)

            HideMainViewButtons(newMainView)

            ContentControlRight.Content = newMainView
            _rightDetails = thisHistory
            _rightScrollViewere = newMainView.MainScrollViewer

            CompareDetails()

            If UserCredentials.Permissions.CanRestoreHistory Then
                RightRestore.IsEnabled = True
            Else
                RightRestore.IsEnabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hides the editing and export controls of a panel used for history display.
    ''' </summary>
    Private Sub HideMainViewButtons(ByVal newMainView As MainView)
        newMainView.CancelUerButton.Visibility = Visibility.Collapsed
        newMainView.SaveUerButton.Visibility = Visibility.Collapsed
        newMainView.CreatPdfButton.Visibility = Visibility.Collapsed
        newMainView.CsvOutputButton.Visibility = Visibility.Collapsed
        newMainView.DownloadAllImagesButton.Visibility = Visibility.Collapsed
        newMainView.StatusSelect.Visibility = Visibility.Collapsed
    End Sub

    ''' <summary>
    ''' Returns the 1-based position of a filled form among the entries in the instances view's
    ''' ordered set that share its structure ID. With structure IDs 5, 7, 5, 5 and filled IDs 10,
    ''' 11, 12, 13, asking for structure 5 and form 12 counts entries 10 and 12 and returns 2.
    ''' </summary>
    Private Function FindMyPositionInInstance(ByVal myStructId As Integer, ByVal myFormId As Integer) As Integer
        Dim count As Integer = 0
        For Each item In _myInstances.CurrentOrderedSet
            If item.FormStrucId.Equals(myStructId) Then
                count += 1
                If item.FilledFormID.Equals(myFormId) Then
                    Return count
                End If
            End If
        Next
        ' When the filled form is not found, the count of all entries with that structure is
        ' returned (3 in the example above), and 0 when none share it.
        Return count
    End Function

    ''' <summary>
    ''' Colours the fields of the two panels so differences between the chosen versions stand out,
    ''' working on the JSON output of each panel rather than on the controls' values.
    ''' </summary>
    Private Sub CompareDetails()
        ' Does nothing until both sides have a selection, so the first pick only renders a panel.
        If Not _leftDetails Is Nothing AndAlso Not _rightDetails Is Nothing Then
            Dim leftView As MainView = ContentControlLeft.Content
            Dim rightView As MainView = ContentControlRight.Content

            ' Every item and every item inside a subform on both sides is reset to Clear first, so
            ' colours from an earlier comparison do not linger.
            For Each item In leftView.FormDetails.Items
                item.SetCompareColour(ItemClass.CompareColour.Clear)

                If item.ItemType = ItemClass.Type.Subform Then
                    For Each subitem In CType(item.ItemOption, SubFormItem).NewForm.FormDetails.Items
                        subitem.SetCompareColour(ItemClass.CompareColour.Clear)
                    Next
                End If
            Next

            For Each item In rightView.FormDetails.Items
                item.SetCompareColour(ItemClass.CompareColour.Clear)

                If item.ItemType = ItemClass.Type.Subform Then
                    For Each subitem In CType(item.ItemOption, SubFormItem).NewForm.FormDetails.Items
                        subitem.SetCompareColour(ItemClass.CompareColour.Clear)
                    Next
                End If
            Next

            ' The emptiness test uses the stored record, but the parsed JSON is the panel's
            ' rendered Output; an empty record compares as an object with no keys.
            Dim leftDelta As JObject
            If String.IsNullOrEmpty(_leftDetails.FilledFormData.FormFilledData) Then
                leftDelta = New JObject
            Else
                leftDelta = JObject.Parse(CType(ContentControlLeft.Content, MainView).FormDetails.Output)
            End If
            Dim rightDelta As JObject
            If String.IsNullOrEmpty(_rightDetails.FilledFormData.FormFilledData) Then
                rightDelta = New JObject
            Else
                rightDelta = JObject.Parse(CType(ContentControlRight.Content, MainView).FormDetails.Output)
            End If

            'lets get all the changed from the left.
            For Each item In leftDelta
                ' First pass over the left keys: a key missing on the right is marked Missing, and
                ' a key present on both sides with unequal values is marked Different.
                Dim entryFound As Boolean = False
                Dim entryFoundChanged As Boolean = False
                Dim colourSet As ItemClass.CompareColour = ItemClass.CompareColour.Clear
                Dim subformOperation As Boolean = False
                Dim singleId As String = ""
                Dim subformId As String = ""

                ' Keys take the form ID or ID[subID]. For "12[3]", singleId is "12" and, if item
                ' 12 on the left is a subform, subformId is "3" and the colour goes to the inner
                ' item 3.
                If item.Key.Contains("[") Then
                    singleId = item.Key.Split("[").ToList.First
                    Dim theItem = (From Member In leftView.FormDetails.Items
                                   Where Member.ID.ToString.Equals(singleId)).SingleOrDefault

                    If Not theItem Is Nothing AndAlso theItem.ItemType = ItemClass.Type.Subform Then
                        subformOperation = True
                        ' When the bracketed key's outer item is not a subform, subformOperation
                        ' stays False and the colour is applied to the top-level item named by the
                        ' part before the bracket.
                        subformId = item.Key.Split("[").ToList.Item(1).Replace("]", "")
                    End If
                Else
                    singleId = item.Key
                End If

                ' Scans every right key for an exact match; JObject keys are unique, so at most
                ' one match sets the flags.
                For Each compare In rightDelta
                    If item.Key = compare.Key Then
                        entryFound = True
                        ' Only the left value is tested for being numeric; both sides go through
                        ' Val, so "1.0" against "1" counts as equal, and a right value with no
                        ' leading number becomes 0.
                        If IsNumeric(item.Value.ToString) Then
                            Dim leftValue As Double = Val(item.Value.ToString)
                            Dim rightValue As Double = Val(compare.Value.ToString)

                            If leftValue - rightValue <> 0 Then
                                entryFoundChanged = True
                            End If
                        ElseIf item.Value.ToString.Contains("<M|e|D|1|A>") Then
                            ' Values carrying the media marker are compared after removing the
                            ' marker and the png, video and audio base64 prefixes.
                            Dim leftImage As String = item.Value.ToString.Replace("image/png;base64,", "").Replace("<M|e|D|1|A>", "").Replace("video;base64,", "").Replace("audio;base64,", "")
                            Dim rightImage As String = compare.Value.ToString.Replace("image/png;base64,", "").Replace("<M|e|D|1|A>", "").Replace("video;base64,", "").Replace("audio;base64,", "")

                            ' Only the text before the first comma is compared, so two media
                            ' values that differ after that comma are treated as unchanged.
                            If leftImage.Contains(",") Then
                                leftImage = leftImage.Split(",").First
                            End If

                            If rightImage.Contains(",") Then
                                rightImage = rightImage.Split(",").First
                            End If

                            If Not leftImage.Equals(rightImage) Then
                                entryFoundChanged = True
                            End If
                        Else
                            If Not (item.Value.ToString = compare.Value.ToString) Then
                                entryFoundChanged = True
                            End If
                        End If
                    End If
                Next

                ' Missing takes priority; Different applies only when the key was found and a
                ' value differed.
                If Not entryFound Then
                    colourSet = ItemClass.CompareColour.Missing
                ElseIf entryFoundChanged Then
                    colourSet = ItemClass.CompareColour.Different
                End If

                ' Items are looked up by ID on both sides, so a change found from the left colours
                ' the matching field in both panels.
                If Not colourSet = ItemClass.CompareColour.Clear Then

                    Dim theLeftItem = (From Member In leftView.FormDetails.Items
                                       Where Member.ID.ToString.Equals(singleId)).SingleOrDefault
                    Dim theRightItem = (From Member In rightView.FormDetails.Items
                                        Where Member.ID.ToString.Equals(singleId)).SingleOrDefault

                    ' For subform keys the colour goes to the inner item whose ID equals
                    ' subformId, inside the subform found on each side.
                    If Not subformOperation Then
                        If Not theLeftItem Is Nothing Then
                            theLeftItem.SetCompareColour(colourSet)
                        End If

                        If Not theRightItem Is Nothing Then
                            theRightItem.SetCompareColour(colourSet)
                        End If
                    Else
                        If Not theLeftItem Is Nothing AndAlso theLeftItem.ItemType = ItemClass.Type.Subform Then
                            Dim subOperation = (From Member In CType(theLeftItem.ItemOption, SubFormItem).NewForm.FormDetails.Items
                                                Where Member.ID.ToString.Equals(subformId)).SingleOrDefault
                            If Not subOperation Is Nothing Then
                                subOperation.SetCompareColour(colourSet)
                            End If
                        End If

                        If Not theRightItem Is Nothing AndAlso theRightItem.ItemType = ItemClass.Type.Subform Then
                            Dim subOperation = (From Member In CType(theRightItem.ItemOption, SubFormItem).NewForm.FormDetails.Items
                                    Where Member.ID.ToString.Equals(subformId)).SingleOrDefault
                            If Not subOperation Is Nothing Then
                                subOperation.SetCompareColour(colourSet)
                            End If
                        End If

                    End If

                End If
            Next

            ' Second pass over the right keys only detects keys absent from the left and marks
            ' them Missing; value differences were already handled by the first pass.
            For Each item In rightDelta
                Dim entryFound As Boolean = False
                Dim colourSet As ItemClass.CompareColour = ItemClass.CompareColour.Clear
                Dim subformOperation As Boolean = False
                Dim singleId As String = ""
                Dim subformId As String = ""

                ' Same key parsing as the first pass, except that the subform check uses the right
                ' panel's items.
                If item.Key.Contains("[") Then
                    singleId = item.Key.Split("[").ToList.First
                    Dim theItem = (From Member In rightView.FormDetails.Items
                                   Where Member.ID.ToString.Equals(singleId)).SingleOrDefault

                    If Not theItem Is Nothing AndAlso theItem.ItemType = ItemClass.Type.Subform Then
                        subformOperation = True
                        subformId = item.Key.Split("[").ToList.Item(1).Replace("]", "")
                    End If
                Else
                    singleId = item.Key
                End If

                For Each compare In leftDelta
                    If item.Key = compare.Key Then
                        entryFound = True
                    End If
                Next

                If Not entryFound Then
                    colourSet = ItemClass.CompareColour.Missing
                End If

                If Not colourSet = ItemClass.CompareColour.Clear Then

                    Dim theLeftItem = (From Member In leftView.FormDetails.Items
                                       Where Member.ID.ToString.Equals(singleId)).SingleOrDefault
                    Dim theRightItem = (From Member In rightView.FormDetails.Items
                                        Where Member.ID.ToString.Equals(singleId)).SingleOrDefault

                    If Not subformOperation Then
                        If Not theLeftItem Is Nothing Then
                            theLeftItem.SetCompareColour(colourSet)
                        End If

                        If Not theRightItem Is Nothing Then
                            theRightItem.SetCompareColour(colourSet)
                        End If
                    Else
                        If Not theLeftItem Is Nothing AndAlso theLeftItem.ItemType = ItemClass.Type.Subform Then
                            Dim subOperation = (From Member In CType(theLeftItem.ItemOption, SubFormItem).NewForm.FormDetails.Items
                                                Where Member.ID.ToString.Equals(subformId)).SingleOrDefault
                            If Not subOperation Is Nothing Then
                                subOperation.SetCompareColour(colourSet)
                            End If
                        End If

                        If Not theRightItem Is Nothing AndAlso theRightItem.ItemType = ItemClass.Type.Subform Then
                            Dim subOperation = (From Member In CType(theRightItem.ItemOption, SubFormItem).NewForm.FormDetails.Items
                                                Where Member.ID.ToString.Equals(subformId)).SingleOrDefault
                            If Not subOperation Is Nothing Then
                                subOperation.SetCompareColour(colourSet)
                            End If
                        End If

                    End If

                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Copies the left viewer's vertical offset to the right one; the flag stops RightScroll from
    ''' copying it back while this call runs, and any exception is ignored.
    ''' </summary>
    Private Sub LeftScroll() Handles _leftScrollViewere.ScrollChanged
        Try
            If Not _rightScrollViewere Is Nothing AndAlso Not _dontScroll Then
                _dontScroll = True
                _rightScrollViewere.ScrollToVerticalOffset(_leftScrollViewere.VerticalOffset)
                _dontScroll = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Mirror of LeftScroll, moving the left viewer to the right viewer's offset.
    ''' </summary>
    Private Sub RightScroll() Handles _rightScrollViewere.ScrollChanged
        Try
            If Not _leftScrollViewere Is Nothing AndAlso Not _dontScroll Then
                _dontScroll = True
                _leftScrollViewere.ScrollToVerticalOffset(_rightScrollViewere.VerticalOffset)
                _dontScroll = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Both restore buttons pass their side's current version; they are only enabled once that side
    ''' has a selection and the user has restore permission.
    ''' </summary>
    Private Sub LeftRestore_Click(sender As Object, e As RoutedEventArgs) Handles LeftRestore.Click
        RestoreHistoric(_leftDetails)
    End Sub

    Private Sub RightRestore_Click(sender As Object, e As RoutedEventArgs) Handles RightRestore.Click
        RestoreHistoric(_rightDetails)
    End Sub

    ''' <summary>
    ''' After a Yes confirmation, sends the chosen version's stored data to the service as a filled
    ''' form update for this instance; Saved handles the reply.
    ''' </summary>
    Private Sub RestoreHistoric(ByVal history As HistoryDetails)
        If MessageBox.Show("Do you want to overwrite the latest version with the selected ", "Data Restore", MessageBoxButton.YesNo, MessageBoxImage.Question) = MessageBoxResult.Yes Then
            ' The request carries one FormClass holding the historic record's name, IDs and raw
            ' FormFilledData, so that data overwrites the latest version.
            Dim serverForm As New FormManagerClass With {.ACTIVE = True,
                                                         .FormDetails = New ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FormClass),
                                                         .UserID = UserId}

            Dim serverChosenForm As New FormsManagerServiceConnector.FormsManagerSvc.FormClass With {.ACTIVE = True,
                                                        .FilledFormName = history.FilledFormData.FilledFormName,
                                                        .FilledFormID = history.FilledFormData.FilledFormID,
                                                        .FilledFormData = history.FilledFormData.FormFilledData,
                                                        .FormID = history.FilledFormData.FormStrucId}

            serverForm.FormDetails.Add(serverChosenForm)

            serverForm.CreatedOn = Now
            serverForm.CompanyId = CompanyId
            serverForm.UserID = UserId

            serverForm.UserName = SecurityData.UserName
            serverForm.Password = SecurityData.Password
            serverForm.InstanceDetails = New Instance
            ' Uses the instance ID given to the constructor, which matches the one used for the
            ' history query.
            serverForm.InstanceDetails.InstanceID = _instanceId

            serverForm.Security = SecurityData

            newFormsManagementService.FilledFormsFunctionsAsync(serverForm)
            ' Cleared again in Saved when the service answers.
            _main.BusyIndicator.IsBusy = True
        End If
    End Sub
    ''' <summary>
    ''' On success shows a toast and goes back to the instances view like the close button;
    ''' otherwise lists the service's errors or reports the service as unavailable.
    ''' </summary>
    Private Sub Saved(sender As Object, e As FilledFormsFunctionsCompletedEventArgs) Handles newFormsManagementService.FilledFormsFunctionsCompleted
        _main.BusyIndicator.IsBusy = False

        If e.Error Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Success Then
            Themes.ToastMessage.ShowToast("Filled Form Saving", "Form was successfully saved")

            _main.MainContentControl.Content = _myInstances

            Globals.RemoveBreadCrumb(_main.BreadCrumbStackPanel)
        Else
            If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
                Dim errorDetails = e.Result.Errors
                ' Joins each error text followed by a line break; errors "A" and "B" give "A", a
                ' break, "B" and a trailing break.
                Dim errorString = errorDetails.Aggregate("", Function(current, term) current & (term.errorText & vbCrLf))

                MessageBox.Show("There was an error while saving" & vbCrLf &
                                errorString, "Filled Form Saving", MessageBoxButton.OK)
            Else
                ' Used both for transport errors and for a reply with no result.
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Logon", MessageBoxButton.OK)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Restores the left version when one is selected; without restore permission it does nothing
    ''' and shows no message.
    ''' </summary>
    Private Sub MenuItem_Click(sender As Object, e As RoutedEventArgs)
        If Not _leftDetails Is Nothing Then
            If UserCredentials.Permissions.CanRestoreHistory Then
                RestoreHistoric(_leftDetails)
            End If
        Else
            MessageBox.Show("Selection required", "Restore", MessageBoxButton.OK, MessageBoxImage.Information)
        End If
    End Sub

    ''' <summary>
    ''' Right-hand counterpart of MenuItem_Click, acting on _rightDetails.
    ''' </summary>
    Private Sub MenuItemRight_Click(sender As Object, e As RoutedEventArgs)
        If Not _rightDetails Is Nothing Then
            If UserCredentials.Permissions.CanRestoreHistory Then
                RestoreHistoric(_rightDetails)
            End If
        Else
            MessageBox.Show("Selection required", "Restore", MessageBoxButton.OK, MessageBoxImage.Information)
        End If
    End Sub
End Class
