' Provides an advanced search screen that builds search criteria from a stack of SearchItem panels
' and sends them to the forms manager service. Each panel holds SearchItemRow criteria rows. The
' constructor starts an asynchronous chain: the group-and-form request completes in GotEverything,
' which keeps the forms with a ParentFormID of 0 and then requests the user list; both lists are
' handed to SearchItem panels created later. Searching validates each panel through
' AddFormAndPropertyCriteriaToFormSearch, which reports its outcome through the shared Passed and
' ErrorMessage properties. Results appear in an AdvancedSearchResultControl whose events drive
' paging, page-size changes and tab closing. Searches can be saved to and loaded from JSON files,
' and the displayed results can be exported to XML.
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Forms
Imports System.Windows.Media
Imports System.Xml.Serialization
Imports Themes

Public Class AdvancedSearch

    '***************************************************************************************
    Dim _main As Main
    ''' <summary>
    ''' View that is put back into the main content area when this screen closes, and that is handed
    ''' on to each results control.
    ''' </summary>
    Dim _instances As MyInstances
    ''' <summary>
    ''' Starts as an empty list, so panels created before the service replies receive no forms.
    ''' GotEverything assigns a new list here rather than filling this one.
    ''' </summary>
    Dim _forms As New List(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass)
    ''' <summary>
    ''' Stays Nothing until ListUsersCompleted returns a non-empty result, so panels created before
    ''' then receive Nothing for their users.
    ''' </summary>
    Dim _users As ObjectModel.ObservableCollection(Of UserManagementServiceConnector.UserManagementSvc.UserResult)
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below receive its completion events. Each service
    ''' client is obtained once for the lifetime of the screen.
    ''' </summary>
    Dim WithEvents newCreatorNewService As FormsCreatorServiceConnector.FormsCreatorSvc.FormsCreationServiceClient = FormsCreatorServiceConnector.FormsCreatorServiceInstance.GetNewInstance
    Private WithEvents newUserService As UserManagementServiceConnector.UserManagementSvc.UserClient = UserManagementServiceConnector.UserManagementServiceInstance.GetNewInstance
    ''' <summary>
    ''' Used for the asynchronous search calls and also for the synchronous ViewFormsData call made
    ''' during export.
    ''' </summary>
    Private WithEvents newFormsManagerService As FormsManagerServiceConnector.FormsManagerSvc.FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance
    '***************************************************************************************
    Public Sub New(ByVal main As Main, ByVal instances As MyInstances)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        _main = main
        ' Both references are stored before any request starts, because the completion handlers
        ' and the close button use them.
        _instances = instances

        ' The request asks for active forms only, scoped to the current company and user. Its
        ' reply is handled by GotEverything.
        Dim search As New FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass
        search.CompanyID = Globals.CompanyId
        search.Active = True
        search.Security = FormsCreatorServiceConnector.Globals.SecurityData
        search.UserID = Globals.UserId
        ' Returns immediately. The user list is requested only after this call completes, so the
        ' two service calls always run one after the other.
        newCreatorNewService.ListGroupsAndAssignedFormsAsync(search)

    End Sub

    ''' <summary>
    ''' Handles three outcomes: success stores the forms and chains the users request; a reply with
    ''' Success False shows the service's error texts; a transport error or a missing result shows a
    ''' generic unavailable message. In both failure cases users are never requested, and _users
    ''' stays Nothing.
    ''' </summary>
    Private Sub GotEverything(sender As Object, e As FormsCreatorServiceConnector.FormsCreatorSvc.ListGroupsAndAssignedFormsCompletedEventArgs) Handles newCreatorNewService.ListGroupsAndAssignedFormsCompleted
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Success Then
            ' Keeps only the forms whose ParentFormID is 0 and sorts them by FormName. For
            ' example, Zeta (parent 0), Beta (parent 5) and Alpha (parent 0) become the list
            ' Alpha, Zeta.
            Me._forms = e.Result.CompanyForm.Where(Function(b) b.Forms.ParentFormID.Equals(0)).OrderBy(Function(a) a.Forms.FormName).ToList
            ' The users request is placed here, so it starts only once the forms have arrived
            ' successfully.
            newUserService.ListUsersAsync(Globals.UserCredentials)
        ElseIf e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
            ' Joins every error text, each followed by a newline. For example, the errors "A" and
            ' "B" become "A" newline "B" newline.
            Dim errorMessage As String = e.Result.Errors.Aggregate("", Function(current, term) current & term.ErrorText & vbNewLine)
            ToastMessage.ShowErrorToast("Form Creator", "There was a problem retrieving the form details" & vbNewLine & errorMessage)
        Else
            ' Covers both a transport error and a reply that carries no result.
            ToastMessage.ShowErrorToast("Form Creator", "The service is unavailable at this time, please try again shortly")
        End If
    End Sub

    ''' <summary>
    ''' A service error or an empty user list leaves _users as it was. Only an exception raised
    ''' while the reply is handled reaches the Catch block.
    ''' </summary>
    Private Sub GetUsers(sender As Object, e As UserManagementServiceConnector.UserManagementSvc.ListUsersCompletedEventArgs) Handles newUserService.ListUsersCompleted
        Try
            If e.Error Is Nothing Then
                If Not e.Result Is Nothing AndAlso e.Result.Count > 0 Then
                    _users = e.Result
                Else
                    'No users in database
                End If
            End If
        Catch ex As Exception
            ' Clears the busy indicator before the message box appears, so the screen is not left
            ' looking busy.
            _main.BusyIndicator.IsBusy = False
            Forms.MessageBox.Show(ex.Message, "Users", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the main area to the instances view and removes this screen's breadcrumb. The
    ''' screen's own state is not reset.
    ''' </summary>
    Private Sub CloseButton_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles CloseButton.MouseLeftButtonUp
        _main.MainContentControl.Content = _instances
        RemoveBreadCrumb(_main.BreadCrumbStackPanel)
    End Sub

    ''' <summary>
    ''' One hover handler is shared by the six toolbar buttons. The sender is cast to Border, so
    ''' every control attached here must be a Border.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As Input.MouseEventArgs) Handles SearchButton.MouseEnter, SaveSearch.MouseEnter, OpenSearch.MouseEnter, NewItem.MouseEnter, ClearButton.MouseEnter, ExpotResults.MouseEnter
        CType(sender, Controls.Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    ''' <summary>
    ''' Restores the toolbar buttons' normal background colour when the pointer leaves.
    ''' </summary>
    Private Sub LogonButton_MouseLeave(sender As Object, e As Input.MouseEventArgs) Handles SearchButton.MouseLeave, SaveSearch.MouseLeave, OpenSearch.MouseLeave, NewItem.MouseLeave, ClearButton.MouseLeave, ExpotResults.MouseLeave
        CType(sender, Controls.Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    ''' <summary>
    ''' The close button uses its own pair of grey colours, light on hover and darker at rest.
    ''' </summary>
    Private Sub CancelButton_MouseEnter(sender As Object, e As Input.MouseEventArgs) Handles CloseButton.MouseEnter
        CType(sender, Controls.Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As Input.MouseEventArgs) Handles CloseButton.MouseLeave
        CType(sender, Controls.Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    ''' <summary>
    ''' Builds one FormSearch per panel and writes the whole list to a JSON file that OpenSearch can
    ''' load again. No page number, page size or TabId is set on these objects. Any incomplete panel
    ''' stops the save before the file dialog opens.
    ''' </summary>
    Private Sub SaveSearch_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles SaveSearch.MouseLeftButtonUp
        Dim AllChildrenHaveSearchItems As Boolean = True
        Dim ListOfFormSearches As New List(Of FormsManagerServiceConnector.FormsManagerSvc.FormSearch)
        ' With no panels at all the save ends silently, and no toast is shown.
        If SearchStackPanel.Children.Count.Equals(0) Then
            'There are no search item rows in the search so just exit
            Exit Sub
        End If
        For Each searchItem As SearchItem In SearchStackPanel.Children
            ' A panel without criteria rows also ends the save silently, including for the panels
            ' that were already checked.
            If searchItem.CriteriaStackPanel.Children.Count.Equals(0) Then
                'The selected search item has no search item rows so just exit
                Exit Sub
            End If
            Dim frmSearch As New FormsManagerServiceConnector.FormsManagerSvc.FormSearch
            frmSearch.FormInputs = New ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FormInputs)
            frmSearch.FormProperties = New ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FormProperties)
            ' When no form is selected the Id is stored as 0. This code does not look at the All
            ' checkbox, which the search path turns into -1.
            If Not searchItem.CurrFormsStructureReturnClass Is Nothing Then
                frmSearch.Id = searchItem.CurrFormsStructureReturnClass.Forms.FormID
            Else
                frmSearch.Id = 0
            End If
            For Each row As SearchItemRow In searchItem.CriteriaStackPanel.Children
                If Not row.SelectedSearchProperty Is Nothing Then
                    ' Rows for a Dates property skip the ItemsBox and OperatorBox check. Every
                    ' other row needs a selection in both boxes.
                    If Not row.SelectedSearchProperty.Type = FormsManagerServiceConnector.FormsManagerSvc.FormProperties.PropertyType.Dates Then
                        ' Or evaluates both sides, which is harmless here because both operands
                        ' are plain property reads.
                        If row.ItemsBox.SelectedItem Is Nothing Or row.OperatorBox.SelectedItem Is Nothing Then
                            AllChildrenHaveSearchItems = False
                            ' Skips the remaining rows of this item. The flag then stops the outer
                            ' loop, and no file is written.
                            GoTo ExitDoNext
                        End If
                    End If
                End If
                ' A row contributes either a form input or a form property. When both are set, the
                ' form input wins and the property is ignored.
                If Not row.SelectedSearchItem Is Nothing Then
                    Select Case row.SelectedSearchItem.MyType
                        Case FormsManagerServiceConnector.FormsManagerSvc.FormInputs.Type.Check,
                         FormsManagerServiceConnector.FormsManagerSvc.FormInputs.Type.Selection,
                         FormsManagerServiceConnector.FormsManagerSvc.FormInputs.Type.Number,
                         FormsManagerServiceConnector.FormsManagerSvc.FormInputs.Type.YesNo
                            ' Check, selection, number and yes/no inputs need a chosen value in
                            ' ResultBox. Text inputs instead need non-empty text in ResultTextBox.
                            If row.ResultBox.SelectedItem Is Nothing Then
                                AllChildrenHaveSearchItems = False
                                GoTo ExitDoNext
                            End If
                        Case FormsManagerServiceConnector.FormsManagerSvc.FormInputs.Type.Text
                            If row.ResultTextBox.Text = "" Then
                                AllChildrenHaveSearchItems = False
                                GoTo ExitDoNext
                            End If
                    End Select
                    ' The row's own input object is added, so any values the row stores on it end
                    ' up in the JSON.
                    frmSearch.FormInputs.Add(row.SelectedSearchItem)
                Else
                    If Not row.SelectedSearchProperty Is Nothing Then
                        Select Case row.SelectedSearchProperty.Type
                            ' Comment and Submitter properties need no extra value and are added
                            ' as they are.
                            Case FormsManagerServiceConnector.FormsManagerSvc.FormProperties.PropertyType.Comment, FormsManagerServiceConnector.FormsManagerSvc.FormProperties.PropertyType.Submitter
                                'Nothing to be filled in - so just continue
                            Case FormsManagerServiceConnector.FormsManagerSvc.FormProperties.PropertyType.User
                                ' Unlike the other cases, this branch does not jump. The property
                                ' is still added below, and the cleared flag then ends the save at
                                ' ExitDoNext.
                                If row.UsersCombobox.SelectedItem Is Nothing Then
                                    AllChildrenHaveSearchItems = False
                                Else
                                    ' Copies the chosen user's ID onto the property object, which
                                    ' is then serialized.
                                    row.SelectedSearchProperty.UserID = CType(row.UsersCombobox.SelectedItem, SearchItemRow.User).UserID
                                End If
                            Case FormsManagerServiceConnector.FormsManagerSvc.FormProperties.PropertyType.FormSetID, FormsManagerServiceConnector.FormsManagerSvc.FormProperties.PropertyType.TemplateName
                                ' FormSetID and TemplateName properties both store their text in
                                ' the FormSetID field.
                                row.SelectedSearchProperty.FormSetID = row.ResultTextBox.Text
                            Case FormsManagerServiceConnector.FormsManagerSvc.FormProperties.PropertyType.FilledFormID
                                ' The box value is converted to an integer. Dates properties have
                                ' no case here and are added without their date values being
                                ' copied.
                                row.SelectedSearchProperty.FilledFormID = CInt(row.FilledFormIDBox.Value)
                            Case FormsManagerServiceConnector.FormsManagerSvc.FormProperties.PropertyType.MetadataPerson,
                             FormsManagerServiceConnector.FormsManagerSvc.FormProperties.PropertyType.PersonComboBox,
                             FormsManagerServiceConnector.FormsManagerSvc.FormProperties.PropertyType.MetadataCompany,
                             FormsManagerServiceConnector.FormsManagerSvc.FormProperties.PropertyType.MetadataBuilding
                                ' All four metadata kinds need both a name and a value. The name
                                ' is always read from MetaNameTextBox on this path.
                                If row.ResultTextBox.Text = "" Or row.MetaNameTextBox.Text = "" Then
                                    AllChildrenHaveSearchItems = False
                                    GoTo ExitDoNext
                                Else
                                    row.SelectedSearchProperty.MetaDataItem = New FormsManagerServiceConnector.FormsManagerSvc.FormProperties.MetaDataSearch
                                    row.SelectedSearchProperty.MetaDataItem.Name = row.MetaNameTextBox.Text
                                    row.SelectedSearchProperty.MetaDataItem.Value = row.ResultTextBox.Text
                                End If
                        End Select
                        ' The property object is changed in place and then added, so the row and
                        ' the saved search share the same object.
                        frmSearch.FormProperties.Add(row.SelectedSearchProperty)
                    End If
                End If
            Next
' This label is reached both when the row loop ends normally and through the GoTo jumps from
' incomplete rows.
ExitDoNext:
            If AllChildrenHaveSearchItems Then
                ListOfFormSearches.Add(frmSearch)
            Else
                ' The first incomplete panel ends the panel loop. Panels after it are never
                ' examined.
                Exit For
            End If
        Next
        If Not AllChildrenHaveSearchItems Then
            ToastMessage.ShowErrorToast("Save Search Error:", "Complete every search row before saving the search.")
            Exit Sub
        End If

        ' Json.NET serializes the list with its default settings. OpenSearch reads the file back
        ' with the same library and the same list type.
        Dim json As String = Newtonsoft.Json.JsonConvert.SerializeObject(ListOfFormSearches)
        If Not String.IsNullOrEmpty(json) Then
            ' The file is written only if the user confirms the dialog. Cancelling throws the JSON
            ' away without any message.
            Dim myDialog As New SaveFileDialog() With {.FileName = ""}
            myDialog.Filter = "Json files (*.json)|*.json"
            myDialog.RestoreDirectory = True
            If myDialog.ShowDialog() = Forms.DialogResult.OK Then
                File.WriteAllText(myDialog.FileName, json)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces every current panel with the panels stored in a saved JSON file. The existing
    ''' panels are cleared before the file dialog opens, so cancelling the dialog still leaves the
    ''' screen with no panels.
    ''' </summary>
    Private Sub OpenSearch_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles OpenSearch.MouseLeftButtonUp
        If SearchStackPanel.Children.Count > 0 Then
            If Forms.MessageBox.Show("Opening a saved search will delete existing search. Do you still want to continue?", "Opening Search", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If
        ' Tab ids restart, so the loaded panels are numbered from 1.
        CurrentTabId = 0
        ' The busy indicator is raised before the dialog opens and cleared at the end on every
        ' path, including cancel and read failure.
        _main.BusyIndicator.IsBusy = True
        SearchStackPanel.Children.Clear()

        Dim myDialog As New OpenFileDialog() With {.FileName = ""}
        myDialog.Filter = "Json files (*.json)|*.json"
        myDialog.RestoreDirectory = True

        If myDialog.ShowDialog() = Forms.DialogResult.OK Then
            Try
                Dim JsonFile As String = File.ReadAllText(myDialog.FileName)
                ' If the file holds the JSON value null, the list comes back as Nothing. The loop
                ' below then throws, and the Catch block reports a read error.
                Dim objListOfForms As List(Of FormsManagerServiceConnector.FormsManagerSvc.FormSearch) = Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of FormsManagerServiceConnector.FormsManagerSvc.FormSearch))(JsonFile)
                For Each savedForm In objListOfForms
                    ' Each loaded panel gets the next sequential id, 1, 2, 3 and so on. Any TabId
                    ' stored in the file is ignored for numbering.
                    CurrentTabId += 1
                    ' This constructor overload receives the saved FormSearch, so the panel can
                    ' rebuild its criteria from it. It also receives the current forms and users
                    ' lists.
                    Dim NewSearchItem As New SearchItem(SearchStackPanel, _forms, _users, savedForm, CurrentTabId)
                    NewSearchItem.OpeningForm = False
                    SearchStackPanel.Children.Add(NewSearchItem)
                Next
            Catch ex As Exception
                ' Any failure while reading or parsing ends up here. Panels added before the
                ' failure remain on the screen.
                ToastMessage.ShowErrorToast("Read Error", "There was an error reading the Saved Search.")
            End Try
        End If
        _main.BusyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' Asks for confirmation only when panels exist. It then removes all panels, resets the tab
    ''' numbering and clears the displayed results.
    ''' </summary>
    Private Sub ClearButton_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles ClearButton.MouseLeftButtonUp
        If SearchStackPanel.Children.Count > 0 Then
            If Forms.MessageBox.Show("Clearing a search will remove all current items for the search. Do you still want to continue?", "Clearing Search", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        SearchStackPanel.Children.Clear()
        CurrentTabId = 0
        ccResControl.Content = Nothing
    End Sub

    ''' <summary>
    ''' Holds the last tab id handed out. It is incremented before each new panel, so the first
    ''' panel gets 1. Ids are not reused while other panels remain: with panels 1, 2 and 3, closing
    ''' 2 and adding a new panel gives that panel 4.
    ''' </summary>
    Private Property CurrentTabId As Integer = 0

    ''' <summary>
    ''' Adds an empty criteria panel that receives the forms and users loaded so far.
    ''' </summary>
    Private Sub NewItem_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles NewItem.MouseLeftButtonUp
        CurrentTabId += 1
        Dim NewSearchItem As New SearchItem(SearchStackPanel, _forms, _users, CurrentTabId)
        SearchStackPanel.Children.Add(NewSearchItem)
    End Sub

    ''' <summary>
    ''' Every search started from the toolbar resets the page size to 50 and asks for page 1. This
    ''' discards any page size chosen earlier in the results control.
    ''' </summary>
    Private Sub SearchButton_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles SearchButton.MouseLeftButtonUp
        RecsPerPage = 50
        ConductFullAdvSearch(RecsPerPage, 1)
    End Sub

    ''' <summary>
    ''' Shared between the search methods and AddFormAndPropertyCriteriaToFormSearch. A caller sets
    ''' it to True, the helper can only set it to False, and the caller reads it afterwards.
    ''' </summary>
    Private Property Passed As Boolean
    ''' <summary>
    ''' Set by the validation helper and by the next-page search, and shown only in the next-page
    ''' error toast. It keeps its last value between calls.
    ''' </summary>
    Private Property ErrorMessage As String
    ''' <summary>
    ''' The current page size. It is handed to each new results control and replaced whenever the
    ''' results control asks for a different record count.
    ''' </summary>
    Private Property RecsPerPage As Integer

    ''' <summary>
    ''' Builds one FormSearch per panel, all sharing the same page number and size, and sends them
    ''' together in a single AdvancedSearchAsync call. Validation stops at the first failing panel.
    ''' In that case nothing is sent and a fixed message is shown rather than ErrorMessage.
    ''' </summary>
    Public Sub ConductFullAdvSearch(recordsPerPage As Integer, pageNum As Integer)
        Passed = True
        Dim TheSearch As New FormsManagerServiceConnector.FormsManagerSvc.AdvancedSearchClass
        With TheSearch
            .CompanyId = Globals.CompanyId
            .Security = FormsManagerServiceConnector.Globals.SecurityData
            .UserId = Globals.UserId
            ' The service contract uses Telerik's NotifiableCollection for FormSearches, so a new
            ' one is created for each request.
            .FormSearches = New Telerik.Windows.Documents.Utils.NotifiableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FormSearch)
        End With
        ' With no panels, the request is not sent and the generic error toast is shown.
        If SearchStackPanel.Children.Count.Equals(0) Then
            'There are no search item rows in the search
            Passed = False
        Else
            For Each searchItem As SearchItem In SearchStackPanel.Children
                ' A panel without rows fails the whole search, even when the other panels are
                ' complete.
                If searchItem.CriteriaStackPanel.Children.Count.Equals(0) Then
                    'The selected search item has no search item rows

                    Passed = False
                    Exit For
                End If

                Dim frmSearch As New FormsManagerServiceConnector.FormsManagerSvc.FormSearch
                frmSearch.FormInputs = New ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FormInputs)
                frmSearch.FormProperties = New ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FormProperties)
                frmSearch.PageNumber = pageNum
                frmSearch.PageSize = recordsPerPage
                ' The TabId ties each FormSearch to its panel's _tabId. Later page requests carry
                ' this id back, so ConductSearchToGetNextPageOfData can find the matching panel.
                frmSearch.TabId = searchItem._tabId

                ' The helper adds the rows' criteria to this same object and may clear Passed, so
                ' the flag has to be checked right after the call.
                frmSearch = AddFormAndPropertyCriteriaToFormSearch(searchItem, frmSearch)
                If Passed Then
                    TheSearch.FormSearches.Add(frmSearch)
                Else
                    ' A failed panel is not added, and the loop stops, so the panels after it are
                    ' never validated.
                    Exit For
                End If
            Next
        End If

        If Passed Then
            _main.BusyIndicator.IsBusy = True
            ' The reply is handled in DoneSearch, which also clears the busy indicator raised just
            ' before this call.
            newFormsManagerService.AdvancedSearchAsync(TheSearch)
        Else
            ToastMessage.ShowErrorToast("Search Error", "Please complete all sections of the search required")
        End If

    End Sub

    ''' <summary>
    ''' Clears the busy indicator, then shows a new results control when the search succeeds and
    ''' returns a data list. A successful reply without a list leaves the current display unchanged.
    ''' A transport error, a missing result, or Success False each lead to a toast instead.
    ''' </summary>
    Private Sub DoneSearch(ByVal sender As Object, ByVal e As FormsManagerServiceConnector.FormsManagerSvc.AdvancedSearchCompletedEventArgs) Handles newFormsManagerService.AdvancedSearchCompleted

        _main.BusyIndicator.IsBusy = False

        ' This is true when either an error or a result is present. A reply with neither goes to
        ' the final Else branch.
        If e.Error IsNot Nothing OrElse Not e.Result Is Nothing Then
            If e.Error Is Nothing Then
                If e.Result.Success Then
                    If Not e.Result.ListInsDetailDataObject Is Nothing Then
                        ' The control receives this screen, so it can call back into it, and the
                        ' current page size for its own paging. It replaces any previous results
                        ' control.
                        Dim resultsControl As New AdvancedSearchResultControl(e.Result.ListInsDetailDataObject.ToList, _main, _instances, Me, RecsPerPage)
                        ' The handlers are attached to each new control, which sends page-size
                        ' changes, page requests and tab closes back to this screen.
                        AddHandler resultsControl.UpdateRecordNumEvent, AddressOf UpdateRecordNumberRequested
                        AddHandler resultsControl.GetNextRecordOfData, AddressOf GetNextRecordOfDataForTab
                        AddHandler resultsControl.CloseTabEvent, AddressOf CloseTabAndRemoveFromSearch
                        ccResControl.Content = resultsControl
                    End If
                Else
                    If Not e.Error Is Nothing Then
                        ToastMessage.ShowErrorToast("Search", "Service unavailable at this time")
                    Else
                        ' Joins every error text from the reply, each followed by a newline, into
                        ' a single toast message.
                        Dim errorMessage As String = e.Result.Errors.Aggregate("", Function(current, term) current & term.errorText & vbNewLine)
                        ToastMessage.ShowErrorToast("Search", errorMessage)
                    End If
                End If
            Else
                ToastMessage.ShowErrorToast("Search", "Service unavailable at this time")
            End If
        Else
            ToastMessage.ShowErrorToast("Search", "Service unavailable at this time")
        End If

    End Sub

    ''' <summary>
    ''' Recorded when a next-page request is sent and read back in DoneNextPageSearch, because that
    ''' reply is matched to them only through these properties. If two requests overlap, the reply
    ''' uses the most recent values.
    ''' </summary>
    Private Property TabIdNumber As Integer
    Private Property SelPageNumber As Integer

    ''' <summary>
    ''' Fetches one page for a single results tab. It rebuilds the criteria from the panel whose
    ''' _tabId matches and sends exactly one FormSearch through NextPageAdvancedSearchAsync.
    ''' </summary>
    Public Sub ConductSearchToGetNextPageOfData(tabId As Integer, pageNum As Integer, recordsPerPage As Integer)
        Passed = True
        TabIdNumber = tabId
        SelPageNumber = pageNum
        Dim TheSearch As New FormsManagerServiceConnector.FormsManagerSvc.AdvancedSearchClass
        With TheSearch
            .CompanyId = Globals.CompanyId
            .Security = FormsManagerServiceConnector.Globals.SecurityData
            .UserId = Globals.UserId
            .FormSearches = New Telerik.Windows.Documents.Utils.NotifiableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FormSearch)
        End With
        If SearchStackPanel.Children.Count.Equals(0) Then
            'There are no search item rows in the search so just exit
            Passed = False
            ' Ends silently here: no toast is shown and no request is made.
            Exit Sub
        End If
        Dim theSearchItem As SearchItem = Nothing
        ' Every panel is checked, and the last match wins. Ids come from the incrementing
        ' CurrentTabId counter.
        For Each searchItem As SearchItem In SearchStackPanel.Children
            If searchItem._tabId = tabId Then
                theSearchItem = searchItem
            End If
        Next

        If Not theSearchItem Is Nothing Then
            Dim frmSearch As New FormsManagerServiceConnector.FormsManagerSvc.FormSearch
            frmSearch.FormInputs = New ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FormInputs)
            frmSearch.FormProperties = New ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FormProperties)

            frmSearch.PageNumber = pageNum
            frmSearch.PageSize = recordsPerPage
            frmSearch.TabId = tabId

            frmSearch = AddFormAndPropertyCriteriaToFormSearch(theSearchItem, frmSearch)
            ' When the helper fails, the toast below shows whatever ErrorMessage last held. Some
            ' failure paths in the helper do not set it.
            If Passed Then
                TheSearch.FormSearches.Add(frmSearch)
            End If
        Else
            Passed = False
            ' The tab's panel was removed after the results were shown, so there are no criteria
            ' left to repeat.
            ErrorMessage = "This search has been removed from the list of searches. Unable to get next page of data."
        End If

        If Passed Then
            _main.BusyIndicator.IsBusy = True
            ' The reply is handled in DoneNextPageSearch.
            newFormsManagerService.NextPageAdvancedSearchAsync(TheSearch)
        Else
            ToastMessage.ShowErrorToast("Search Error:", ErrorMessage)
        End If
    End Sub

    ''' <summary>
    ''' On success, hands the first returned data set to the results control currently displayed,
    ''' together with the page number and tab id stored when the request was sent.
    ''' </summary>
    Private Sub DoneNextPageSearch(ByVal sender As Object, ByVal e As FormsManagerServiceConnector.FormsManagerSvc.NextPageAdvancedSearchCompletedEventArgs) Handles newFormsManagerService.NextPageAdvancedSearchCompleted
        _main.BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
            If e.Result.Success Then
                If Not e.Result.ListInsDetailDataObject Is Nothing Then
                    ' CType gives Nothing when no control is displayed, and the check below then
                    ' skips the update. Content of any other type would make this cast throw.
                    Dim currentResultsControlOnDisplay As AdvancedSearchResultControl = CType(ccResControl.Content, AdvancedSearchResultControl)
                    If Not currentResultsControlOnDisplay Is Nothing Then
                        ' Only the first entry is used, because a next-page request always carries
                        ' exactly one FormSearch.
                        currentResultsControlOnDisplay.DisplayNextPageData(e.Result.ListInsDetailDataObject(0).JSonData, SelPageNumber, TabIdNumber)
                    End If
                End If
            Else
                Dim errorMessage As String = e.Result.Errors.Aggregate("", Function(current, term) current & term.errorText & vbNewLine)
                ToastMessage.ShowErrorToast("Search", errorMessage)
            End If
        Else
            ToastMessage.ShowErrorToast("Search", "Service unavailable at this time")
        End If
    End Sub

    ''' <summary>
    ''' A page-size change reruns the full search over all panels, starting at page 1. DoneSearch
    ''' then replaces the results control.
    ''' </summary>
    Private Sub UpdateRecordNumberRequested(sender As Object, e As TabEventsClass.UpdateNumberOfRecords)
        Dim NumOfRecsToUpdate As Integer = e.NumOfRecords
        RecsPerPage = NumOfRecsToUpdate
        ConductFullAdvSearch(RecsPerPage, 1)
    End Sub

    ''' <summary>
    ''' Passes the tab id, the requested page and the page size straight through from the results
    ''' control's event.
    ''' </summary>
    Private Sub GetNextRecordOfDataForTab(sender As Object, e As TabEventsClass.GetNextPageEvent)
        ConductSearchToGetNextPageOfData(e.TabId, e.RequestedPageNum, e.PageSize)
    End Sub

    ''' <summary>
    ''' Removes the panel whose id matches the closed results tab. Once no panels are left,
    ''' numbering restarts at 1 and the results area is cleared.
    ''' </summary>
    Private Sub CloseTabAndRemoveFromSearch(sender As Object, e As TabEventsClass.TabClosedEventArgs)
        Dim theSearchTab As SearchItem = (From se As SearchItem In SearchStackPanel.Children Where se._tabId = e.TabId Select se).FirstOrDefault
        SearchStackPanel.Children.Remove(theSearchTab)
        If SearchStackPanel.Children.Count = 0 Then
            CurrentTabId = 0
            ccResControl.Content = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Checks each criteria row of one panel and adds its input or property to frmSearch. Failures
    ''' are reported only by setting Passed to False and, on most paths, ErrorMessage. The helper
    ''' never sets Passed to True, so callers must reset it first. It returns the same frmSearch
    ''' instance it was given.
    ''' </summary>
    Public Function AddFormAndPropertyCriteriaToFormSearch(seaItem As SearchItem, frmSearch As FormsManagerServiceConnector.FormsManagerSvc.FormSearch) As FormsManagerServiceConnector.FormsManagerSvc.FormSearch
        If seaItem.AllCheckBox.IsChecked = True Then
            ' When the All checkbox is ticked, -1 is sent as the form Id. IsChecked is nullable,
            ' so an indeterminate state (Nothing) counts as not ticked.
            frmSearch.Id = -1
        Else
            ' A missing form type marks the panel as failed but does not stop the loop, so the
            ' rows are still processed.
            If seaItem.CurrFormsStructureReturnClass Is Nothing Then
                ErrorMessage = "Please select a value for all the Select Form Type boxes."
                Passed = False
            Else
                frmSearch.Id = seaItem.CurrFormsStructureReturnClass.Forms.FormID
            End If
        End If

        For Each row As SearchItemRow In seaItem.CriteriaStackPanel.Children
            ' Both boxes are required unless the row is a Dates property. This check fails without
            ' setting ErrorMessage.
            If row.ItemsBox.SelectedItem Is Nothing Or row.OperatorBox.SelectedItem Is Nothing Then
                If row.SelectedSearchProperty Is Nothing OrElse Not row.SelectedSearchProperty.Type = FormsManagerServiceConnector.FormsManagerSvc.FormProperties.PropertyType.Dates Then
                    Passed = False
                    Exit For
                End If
            End If
            ' As when saving, a form input takes precedence over a property on the same row.
            If Not row.SelectedSearchItem Is Nothing Then
                Select Case row.SelectedSearchItem.MyType
                    Case FormsManagerServiceConnector.FormsManagerSvc.FormInputs.Type.Check,
                        FormsManagerServiceConnector.FormsManagerSvc.FormInputs.Type.Selection,
                        FormsManagerServiceConnector.FormsManagerSvc.FormInputs.Type.Number,
                        FormsManagerServiceConnector.FormsManagerSvc.FormInputs.Type.YesNo

                        If row.ResultBox.SelectedItem Is Nothing Then
                            ErrorMessage = "Selected item missing."
                            Passed = False
                            Exit For
                        End If
                    Case FormsManagerServiceConnector.FormsManagerSvc.FormInputs.Type.Text
                        If row.ResultTextBox.Text = "" Then
                            ErrorMessage = "Text missing from one of the text fields."
                            Passed = False
                            Exit For
                        End If
                End Select
                ' The input is reached only after its check passes, because each failing case
                ' leaves the loop first.
                frmSearch.FormInputs.Add(row.SelectedSearchItem)
            ElseIf Not row.SelectedSearchProperty Is Nothing Then
                Select Case row.SelectedSearchProperty.Type
                    Case FormsManagerServiceConnector.FormsManagerSvc.FormProperties.PropertyType.Comment, FormsManagerServiceConnector.FormsManagerSvc.FormProperties.PropertyType.Submitter
                    ' Comment and Submitter need no extra value.
                    Case FormsManagerServiceConnector.FormsManagerSvc.FormProperties.PropertyType.User
                        ' A missing user fails the panel without leaving the loop, so the property
                        ' is still added and later rows are still checked.
                        If row.UsersCombobox.SelectedItem Is Nothing Then
                            ErrorMessage = "Selected item missing."
                            Passed = False
                        Else
                            row.SelectedSearchProperty.UserID = CType(row.UsersCombobox.SelectedItem, SearchItemRow.User).UserID
                        End If
                    Case FormsManagerServiceConnector.FormsManagerSvc.FormProperties.PropertyType.FormSetID, FormsManagerServiceConnector.FormsManagerSvc.FormProperties.PropertyType.TemplateName
                        If row.ResultTextBox.Text = "" Then
                            ErrorMessage = "Text missing from one of the text fields."
                            Passed = False
                            Exit For
                        End If
                        row.SelectedSearchProperty.FormSetID = row.ResultTextBox.Text
                    Case FormsManagerServiceConnector.FormsManagerSvc.FormProperties.PropertyType.FilledFormID
                        ' Only emptiness is checked here, and this failure sets no ErrorMessage.
                        If String.IsNullOrEmpty(row.FilledFormIDBox.Value) Then
                            Passed = False
                            Exit For
                        End If
                        row.SelectedSearchProperty.FilledFormID = CInt(row.FilledFormIDBox.Value)
                    ' For person metadata the name comes from the free-text MetaNameTextBox.
                    Case FormsManagerServiceConnector.FormsManagerSvc.FormProperties.PropertyType.MetadataPerson
                        If row.ResultTextBox.Text = "" Or row.MetaNameTextBox.Text = "" Then
                            ErrorMessage = "Text missing from the meta name text field."
                            Passed = False
                            Exit For
                        Else
                            row.SelectedSearchProperty.MetaDataItem = New FormsManagerServiceConnector.FormsManagerSvc.FormProperties.MetaDataSearch
                            row.SelectedSearchProperty.MetaDataItem.Name = row.MetaNameTextBox.Text
                            row.SelectedSearchProperty.MetaDataItem.Value = row.ResultTextBox.Text
                        End If
                    ' For a person combo box, the name is taken from the selected ComboBoxItem's
                    ' Name property, while company and building use its Content.
                    Case FormsManagerServiceConnector.FormsManagerSvc.FormProperties.PropertyType.PersonComboBox
                        If row.ResultTextBox.Text = "" Or row.MetaPersonComboBox.Text = "" Then
                            ErrorMessage = "Text missing from the person text field."
                            Passed = False
                            Exit For
                        Else
                            row.SelectedSearchProperty.MetaDataItem = New FormsManagerServiceConnector.FormsManagerSvc.FormProperties.MetaDataSearch
                            Dim SelectedItem As ComboBoxItem = CType(row.MetaPersonComboBox.SelectedItem, ComboBoxItem)
                            row.SelectedSearchProperty.MetaDataItem.Name = SelectedItem.Name
                            row.SelectedSearchProperty.MetaDataItem.Value = row.ResultTextBox.Text
                        End If
                    Case FormsManagerServiceConnector.FormsManagerSvc.FormProperties.PropertyType.MetadataCompany
                        If row.ResultTextBox.Text = "" Or row.MetaCompanyComboBox.Text = "" Then
                            ErrorMessage = "Text missing from the company text field."
                            Passed = False
                            Exit For
                        Else
                            row.SelectedSearchProperty.MetaDataItem = New FormsManagerServiceConnector.FormsManagerSvc.FormProperties.MetaDataSearch
                            Dim SelectedItem As ComboBoxItem = CType(row.MetaCompanyComboBox.SelectedItem, ComboBoxItem)
                            ' Content is an Object and is converted to the metadata name string on
                            ' assignment.
                            row.SelectedSearchProperty.MetaDataItem.Name = SelectedItem.Content
                            row.SelectedSearchProperty.MetaDataItem.Value = row.ResultTextBox.Text
                        End If
                    Case FormsManagerServiceConnector.FormsManagerSvc.FormProperties.PropertyType.MetadataBuilding
                        If row.ResultTextBox.Text = "" Or row.MetaBuildingComboBox.Text = "" Then
                            ErrorMessage = "Text missing from the building text field."
                            Passed = False
                            Exit For
                        Else
                            row.SelectedSearchProperty.MetaDataItem = New FormsManagerServiceConnector.FormsManagerSvc.FormProperties.MetaDataSearch
                            Dim SelectedItem As ComboBoxItem = CType(row.MetaBuildingComboBox.SelectedItem, ComboBoxItem)
                            row.SelectedSearchProperty.MetaDataItem.Name = SelectedItem.Content
                            row.SelectedSearchProperty.MetaDataItem.Value = row.ResultTextBox.Text
                        End If
                    Case FormsManagerServiceConnector.FormsManagerSvc.FormProperties.PropertyType.Dates
                        ' Both ends of the date range must be set. The loop continues after a
                        ' failure, and the dates are not copied onto the property here.
                        If row.dtTo.SelectedDate Is Nothing Or row.dtFrom.SelectedDate Is Nothing Then
                            ErrorMessage = "Date missing from the selected date range."
                            Passed = False
                        End If
                End Select
                ' Every property case, including failed User and Dates rows, reaches this line and
                ' is added.
                frmSearch.FormProperties.Add(row.SelectedSearchProperty)
            End If
        Next
        Return frmSearch
    End Function


    ''' <summary>
    ''' Exports the results currently displayed as XML. For each result row it copies the instance's
    ''' metadata and, for each form listed under that row, fetches the filled data synchronously
    ''' with ViewFormsData and joins it with the field labels and types. Nothing happens unless a
    ''' results control holding at least one row is displayed.
    ''' </summary>
    Private Sub ExpotResults_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles ExpotResults.MouseLeftButtonUp
        Dim resultsControl As AdvancedSearchResultControl = CType(ccResControl.Content, AdvancedSearchResultControl)
        If Not resultsControl Is Nothing AndAlso resultsControl.stkResultsView.Children.Count > 0 Then
            Dim ListToBeExported As New List(Of InstanceExportClass)
            ' Only the result rows currently present in the view are exported.
            For Each result As InstanceResult In resultsControl.stkResultsView.Children
                Dim theInstance As New InstanceExportClass
                theInstance.Instance = New InstanceExportClass.InstanceDetails
                ' InstanceType records which detail section is filled. A type not handled below
                ' leaves all sections Nothing.
                theInstance.Instance.InstanceType = result.MyFormManagerClass.MetaDataType
                Select Case result.MyFormManagerClass.MetaDataType
                    Case FormsManagerServiceConnector.FormsManagerSvc.MetaDataTypes.Building
                        theInstance.Instance.Building = New InstanceExportClass.InstanceDetails.BuildingDetails With {.AddressLine1 = result.MyFormManagerClass.Building.AddressLine1, .AddressLine2 = result.MyFormManagerClass.Building.AddressLine2, .AddressLine3 = result.MyFormManagerClass.Building.AddressLine3, .City = result.MyFormManagerClass.Building.City, .PostCode = result.MyFormManagerClass.Building.Postcode, .Email = result.MyFormManagerClass.Building.Email, .Name = result.MyFormManagerClass.Building.Name, .Telephone = result.MyFormManagerClass.Building.Telephone, .UPRN = result.MyFormManagerClass.Building.UPRN}
                    Case FormsManagerServiceConnector.FormsManagerSvc.MetaDataTypes.Person
                        theInstance.Instance.Person = New InstanceExportClass.InstanceDetails.PersonDetails With {.Email = result.MyFormManagerClass.person.Email, .Telephone = result.MyFormManagerClass.person.Telephone, .EmployeeNo = result.MyFormManagerClass.person.EmployeeNo, .FirstName = result.MyFormManagerClass.person.FirstName, .LastName = result.MyFormManagerClass.person.LastName}
                    Case FormsManagerServiceConnector.FormsManagerSvc.MetaDataTypes.Company
                        theInstance.Instance.Company = New InstanceExportClass.InstanceDetails.CompanyDetails With {.AddressLine1 = result.MyFormManagerClass.Company.AddressLine1, .AddressLine2 = result.MyFormManagerClass.Company.AddressLine2, .AddressLine3 = result.MyFormManagerClass.Company.AddressLine3, .City = result.MyFormManagerClass.Company.City, .PostCode = result.MyFormManagerClass.Company.Postcode, .Email = result.MyFormManagerClass.Company.Email, .Name = result.MyFormManagerClass.Company.Name, .Telephone = result.MyFormManagerClass.Company.Telephone, .RegNo = result.MyFormManagerClass.Company.RegNo}
                    Case FormsManagerServiceConnector.FormsManagerSvc.MetaDataTypes.Item
                        theInstance.Instance.Items = New List(Of InstanceExportClass.InstanceDetails.ItemDetails)
                        ' Each metadata item becomes one ItemDetails entry, copying its
                        ' description, type and value.
                        For Each item As FormsManagerServiceConnector.FormsManagerSvc.MDItem In result.MyFormManagerClass.Item
                            theInstance.Instance.Items.Add(New InstanceExportClass.InstanceDetails.ItemDetails With {.Description = item.Description, .Type = item.Type, .Value = item.Value})
                        Next
                End Select
                theInstance.Forms = New List(Of InstanceExportClass.FormDetails)

                For Each SearchedForm As SearchFormListItem In result.FormsStackPanel.Children

                    ' Builds a request for one filled form of this instance. It carries the
                    ' filled-form id, the form structure id and the instance id.
                    Dim FrmMgrCls As New FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass
                    FrmMgrCls.ACTIVE = True
                    FrmMgrCls.CreatedOn = Now
                    FrmMgrCls.CompanyId = Globals.CompanyId
                    FrmMgrCls.UserID = Globals.UserId
                    FrmMgrCls.FormDetails = New ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FormClass)
                    FrmMgrCls.FormDetails.Add(New FormsManagerServiceConnector.FormsManagerSvc.FormClass With {.ACTIVE = True, .FilledFormID = SearchedForm.FilledFormId, .FormID = SearchedForm.FormStrucId})
                    FrmMgrCls.InstanceDetails = New FormsManagerServiceConnector.FormsManagerSvc.Instance
                    FrmMgrCls.InstanceDetails.InstanceID = result.InstanceId
                    FrmMgrCls.Security = FormsManagerServiceConnector.Globals.SecurityData


                    ' This is a blocking service call made on the UI thread, with one round trip
                    ' for each form listed in each result row.
                    Dim formsReturn As FormsManagerServiceConnector.FormsManagerSvc.FormsReturn = newFormsManagerService.ViewFormsData(FrmMgrCls)
                    If Not formsReturn.FilledForm Is Nothing AndAlso Not formsReturn.FormStructure Is Nothing Then
                        ' Only the first FormData entry of the reply is used.
                        Dim FormFilledData As FormsManagerServiceConnector.FormsManagerSvc.FilledFormData = formsReturn.FilledForm.FormData(0)
                        If Not FormFilledData Is Nothing AndAlso Not String.IsNullOrEmpty(FormFilledData.FormFilledData) AndAlso Not formsReturn.FormStructure.FormStructure Is Nothing Then
                            ' The filled data is a JSON object keyed by field ref. The structure's
                            ' form_fields object uses the same refs to give each field's type and
                            ' label. For example, filled
                            ' {"language":"en","f1":"Yes","f2":["a","b"]} gives Language "en", f1
                            ' with Value "Yes", and f2 with Values a and b.
                            Dim itemData As Newtonsoft.Json.Linq.JObject = Newtonsoft.Json.Linq.JObject.Parse(FormFilledData.FormFilledData)
                            Dim objJson As Newtonsoft.Json.Linq.JObject = Newtonsoft.Json.Linq.JObject.Parse(formsReturn.FormStructure.FormStructure(0).FormStructure)
                            Dim lstItems As New InstanceExportClass.FormDetails
                            lstItems.Name = FormFilledData.FormName
                            lstItems.Items = New List(Of InstanceExportClass.FormDetails.FormItemDetails)
                            For Each item As KeyValuePair(Of String, Newtonsoft.Json.Linq.JToken) In itemData
                                ' The language key is not a field. It is stored as the form's
                                ' language.
                                If item.Key = "language" Then
                                    lstItems.Language = CType(item.Value, String)
                                Else
                                    ' Keys without a matching entry in form_fields are left out of
                                    ' the export.
                                    Dim formFld As Newtonsoft.Json.Linq.JToken = objJson("form_fields")(item.Key)
                                    If Not formFld Is Nothing Then
                                        Dim itemDtl As New InstanceExportClass.FormDetails.FormItemDetails
                                        itemDtl.ItemType = CType(formFld("type"), String)
                                        itemDtl.Label = CType(formFld("label"), String)
                                        itemDtl.Ref = item.Key
                                        ' Array answers go into the Values list, one string per
                                        ' element. Any other token goes into Value as its string
                                        ' form.
                                        If item.Value.Type = Newtonsoft.Json.Linq.JTokenType.Array Then
                                            itemDtl.Values = New List(Of String)
                                            For Each valItem As Newtonsoft.Json.Linq.JToken In item.Value
                                                itemDtl.Values.Add(CType(valItem, String))
                                            Next
                                        Else
                                            itemDtl.Value = item.Value.ToString()
                                        End If
                                        lstItems.Items.Add(itemDtl)
                                    End If
                                End If
                            Next
                            ' A form is added only when both its filled data and its structure
                            ' came back, so an instance can be exported with fewer forms than it
                            ' lists.
                            theInstance.Forms.Add(lstItems)
                        End If

                    End If
                Next
                ' The instance is added even when none of its forms could be read.
                ListToBeExported.Add(theInstance)
            Next
            Dim myDialog As New SaveFileDialog() With {.FileName = "Search Results"}
            myDialog.Filter = "XML files (*.xml)|*.xml"
            myDialog.RestoreDirectory = True

            If myDialog.ShowDialog() = Forms.DialogResult.OK Then
                Dim writer As New StreamWriter(myDialog.FileName)
                ' XmlSerializer is created for the runtime type List(Of InstanceExportClass), so
                ' every type in the export must be serializable by XmlSerializer.
                Dim serializer As New XmlSerializer(ListToBeExported.GetType)
                serializer.Serialize(writer, ListToBeExported)
                ' Closing the writer flushes the XML to the file and releases the file.
                writer.Close()
            End If
        End If

    End Sub
End Class
