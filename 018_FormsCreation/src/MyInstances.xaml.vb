' Lists the current user's form instances in a grid and, when one is selected, shows its metadata
' editor and its filled forms, all through asynchronous service calls whose completion handlers
' fill the UI. Refresh starts the chain: it requests the assigned forms and the instance list, and
' each instance-list handler then requests integration details (for integrated companies) and the
' user list. GetUsers then attaches a user to each row and clears the busy indicator. Selecting a
' row calls ViewMetadata, whose handler stores CurrentInstance and requests that instance's filled
' forms. The delete, save, copy and add-forms actions rely on CurrentInstance and the row's user
' being loaded by that chain first.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports Themes.ToastMessage
Imports FormsCreatorServiceConnector
Imports FormsManagerServiceConnector
Imports Telerik.Windows
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Telerik.Windows.Controls
Imports UserManagementServiceConnector
Imports UserManagementServiceConnector.UserManagementSvc

''' <summary>
''' Exposes Instances for binding and raises PropertyChanged only when the collection itself is
''' replaced; adding or clearing items relies on ObservableCollection's own change notifications.
''' </summary>
Public Class MyInstances
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Each service client is declared WithEvents so the Handles clauses below receive its
    ''' Completed events; one client is shared by every call of a kind, so each ListInstance or Save
    ''' reply reaches the same handler whichever action started it.
    ''' </summary>
    Public WithEvents formsManagerService As FormsManagerServiceClient
    Private WithEvents creatorNewService As FormsCreationServiceClient
    Private WithEvents UserService As UserClient
    ''' <summary>
    ''' Non-zero means the company uses integrations; each instance-list handler then fetches
    ''' integration details into Globals.IntegratedList.
    ''' </summary>
    Dim _integratedCompany As Integer
    Private _instances As ObservableCollection(Of InstanceDetails) = New ObservableCollection(Of InstanceDetails)
    Private _newAdvancedSearch As AdvancedSearch
    ''' <summary>
    ''' Filled by GotAssignedForms; it stays Nothing until the first successful non-empty reply, and
    ''' GotFormList lists no form rows while it is Nothing.
    ''' </summary>
    Private _assignedForms As List(Of FormGroupsResult)
    Dim _main As Main
    ''' <summary>
    ''' Set by GotMetedata from the selected instance's metadata; delete, save, copy and add-forms
    ''' all send or read this object, so a row must have been selected and loaded first.
    ''' </summary>
    Public CurrentInstance As FormsManagerSvc.FormManagerClass
    ''' <summary>
    ''' Filled forms of the selected instance sorted by FilledFormID, set in GotFormList.
    ''' </summary>
    Public CurrentOrderedSet As List(Of FilledFormData)

    ''' <summary>
    ''' User list from the last ListUsers reply; passed to the CSV import, the assignment dialog and
    ''' each form list item, and read by GotSearchResults to attach users to search hits.
    ''' </summary>
    Dim _users As ObservableCollection(Of UserResult)

    Public Property Instances As ObservableCollection(Of InstanceDetails)
        Get
            Return _instances
        End Get
        Set(ByVal value As ObservableCollection(Of InstanceDetails))
            _instances = value
            RaisePropertyChanged("Instances")
        End Set
    End Property

    ''' <summary>
    ''' main must be assigned before Refresh, which sets main's busy indicator, and
    ''' InitializeComponent must run before Refresh because Refresh reads the date-range controls.
    ''' </summary>
    Public Sub New(main As Main, integrated As Integer)
        ' The clients are created before any request is sent, so the WithEvents handlers are
        ' already attached when replies arrive.
        formsManagerService = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance
        creatorNewService = FormsCreatorServiceInstance.GetNewInstance
        UserService = UserManagementServiceInstance.GetNewInstance
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _integratedCompany = integrated
        _main = main
        Refresh()
        _newAdvancedSearch = New AdvancedSearch(_main, Me)
        ' Currency details are fetched once per construction, not on each Refresh.
        GetExchangeRates()
    End Sub


    ''' <summary>
    ''' Requests the forms assigned to UserId in the company; the security block is built from the
    ''' parent user name and password of UserCredentials rather than from the shared SecurityData
    ''' used by the other calls.
    ''' </summary>
    Private Sub GetAssignedForms()
        Dim details As New FormStructureClass
        details.Active = True
        details.CompanyID = UserCredentials.CompanyID
        details.UserID = UserId
        details.Groups = New FormGroups
        details.Security = New FormsCreatorSvc.SecurityClass With {.Encryption = UserCredentials.UserSecurity.Encryption, .Transaction = UserCredentials.UserSecurity.Transaction, .UserName = UserCredentials.UserSecurity.ParentUserName, .Password = UserCredentials.UserSecurity.ParentPassword}
        creatorNewService.ListUserAssignedFormsAsync(details)
    End Sub

    Private Sub GotAssignedForms(ByVal sender As Object, ByVal e As FormsCreatorServiceConnector.FormsCreatorSvc.ListUserAssignedFormsCompletedEventArgs) Handles creatorNewService.ListUserAssignedFormsCompleted
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            ' An empty list only shows a toast and leaves _assignedForms as it was, so an earlier
            ' list, or Nothing, stays in place.
            If e.Result.Count = 0 Then
                Themes.ToastMessage.ShowErrorToast("Forms Creation", "The user has no assigned forms.")
            Else
                _assignedForms = e.Result.ToList
            End If
        ElseIf e.Error IsNot Nothing Then
            Themes.ToastMessage.ShowErrorToast("Forms Creation", "There was a problem getting the users assigned forms" & vbNewLine & e.Error.Message)
        Else
            ' Reached when there is neither an error nor a result.
            Themes.ToastMessage.ShowErrorToast("Forms Creation", "Service is currently unavailable")
        End If
    End Sub

    ''' <summary>
    ''' Asks for the company's stored currency rates; GotCurrency decides between caching them and
    ''' pulling fresh ones.
    ''' </summary>
    Private Sub GetExchangeRates()
        Dim details As New CurrencyDetails
        details.CompanyID = CompanyId
        details.Security = FormsCreatorServiceConnector.Globals.SecurityData
        creatorNewService.ListCurrencyDetailsAsync(details)
    End Sub

    Private Sub GotCurrency(ByVal sender As Object, ByVal e As ListCurrencyDetailsCompletedEventArgs) Handles creatorNewService.ListCurrencyDetailsCompleted
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Currency IsNot Nothing Then
            ' With no stored rates, a CurrencyExchange view is made the content of a new window,
            ' and PullLatest then SaveAll are called on the view directly.
            If e.Result.Currency.Count = 0 Then
                'get rates from web
                Dim ConvertCurrencies As New CurrencyExchange

                Dim newWindow As New Window With {.Title = "Currency Exchange",
                    .ResizeMode = ResizeMode.NoResize,
                    .WindowStartupLocation = WindowStartupLocation.CenterScreen,
                    .Width = 600,
                    .Height = 550}
                newWindow.Content = ConvertCurrencies
                ConvertCurrencies.PullLatest()
                ConvertCurrencies.SaveAll()
            Else
                ' Stored rates are kept in Globals.Currencies for other views.
                Globals.Currencies = e.Result.Currency
            End If
        ElseIf e.Error IsNot Nothing Then
            Themes.ToastMessage.ShowErrorToast("Currency Details", "There was a problem getting the company exchange settings" & vbNewLine & e.Error.Message)
        ElseIf e.Result IsNot Nothing AndAlso e.Result.Errors.Count > 0 Then
            Dim errors = String.Concat(From term In e.Result.Errors
                             Select term.ErrorText & vbNewLine)

            Themes.ToastMessage.ShowErrorToast("Currency Details", "There was a problem getting the company exchange settings" & vbNewLine & errors)
        End If
    End Sub

    ''' <summary>
    ''' Starts a reload: turns the busy indicator on (the instance-list handlers and GetUsers turn
    ''' it off), re-requests the assigned forms, then asks for the user's instances either within a
    ''' date range or unfiltered.
    ''' </summary>
    Public Sub Refresh()
        _main.BusyIndicator.IsBusy = True
        Dim details As New FormsManagerSvc.InstanceDetails
        GetAssignedForms()
        details.UserID = UserId
        details.CompanyId = CompanyId
        Dim managerDetails As New FormManagerClass
        managerDetails.CompanyId = CompanyId
        managerDetails.Security = FormsManagerServiceConnector.Globals.SecurityData
        managerDetails.UserID = UserId

        ' IsChecked is a nullable Boolean, so unchecked and indeterminate both take the plain list
        ' branch; the range branch sends the DatePickers' SelectedDate values, which
        ' BtnApply_OnClick checks are set before it calls Refresh.
        If ChkDateRange.IsChecked Then
            managerDetails.UseDateRange = True
            managerDetails.StartDate = DteStartDate.SelectedDate
            managerDetails.EndDate = DteEndDate.SelectedDate
            formsManagerService.ListInstanceDateRangeAsync(details, managerDetails)
        Else
            formsManagerService.ListInstanceAsync(details, managerDetails)
        End If

    End Sub

    ''' <summary>
    ''' Opens the CSV import maximized with the current user list, and reloads the instances only
    ''' when the dialog returns True; a False or Nothing result leaves the list untouched.
    ''' </summary>
    Public Sub Import()
        Dim win As New Window With {.Title = "CSV Import",
                                        .ResizeMode = ResizeMode.CanResizeWithGrip,
                                        .WindowStartupLocation = WindowStartupLocation.CenterScreen,
                                        .WindowState = WindowState.Maximized,
                                        .Content = New CsvImport(_users)}

        If win.ShowDialog Then
            Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Builds grid rows from a DataTable reply: rows are sorted newest first by DataTable.Select
    ''' with an empty filter and a "datecreated DESC" sort, and each column goes through
    ''' Populate_Value so DBNull cells never reach the fields. Unlike the other list handlers,
    ''' inactive rows are not filtered out here.
    ''' </summary>
    Private Sub FilledFormsReturnDataTable(ByVal sender As Object, ByVal e As ListInstanceByDataTableCompletedEventArgs) Handles formsManagerService.ListInstanceByDataTableCompleted
        ' The busy indicator is cleared and the grid emptied even when the call fails; on success
        ' the indicator goes back on until GetUsers clears it.
        _main.BusyIndicator.IsBusy = False
        _instances.Clear()
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            _main.BusyIndicator.IsBusy = True
            Dim ordered = e.Result.Instance.Select("", "datecreated DESC")
            For Each row As DataRow In ordered
                Dim NewlyCreatedObject As New InstanceDetails()
                NewlyCreatedObject.Instance = New FormsManagerSvc.InstanceDetails
                Populate_Value(NewlyCreatedObject.Instance.InstanceID, row.Item("InstanceId"))
                Populate_Value(NewlyCreatedObject.Instance.Name, row.Item("Name"))
                Populate_Value(NewlyCreatedObject.Instance.MetaDataType, row.Item("Type"))
                Populate_Value(NewlyCreatedObject.Instance.CreatedOn, row.Item("datecreated"))
                Populate_Value(NewlyCreatedObject.Instance.UserID, row.Item("userid"))
                Populate_Value(NewlyCreatedObject.Instance.CompanyId, row.Item("CompanyId"))
                Populate_Value(NewlyCreatedObject.Instance.Active, row.Item("Active"))
                Populate_Value(NewlyCreatedObject.Instance.Status, row.Item("Status"))
                Populate_Value(NewlyCreatedObject.Instance.FilledFormCount, row.Item("FilledFormCount"))
                Populate_Value(NewlyCreatedObject.Instance.Notes, row.Item("Notes"))
                _instances.Add(NewlyCreatedObject)

            Next
            ' Integration details are only fetched for integrated companies, while the user list
            ' is always requested so GetUsers can attach a user to each row just added.
            If _integratedCompany <> 0 Then
                GetIntegrated()
            Else

            End If
            UserService.ListUsersAsync(Globals.UserCredentials)

        ElseIf e.Error IsNot Nothing Then
            MessageBox.Show("There was an error in getting the Instances" & vbNewLine & e.Error.Message, "Filled Forms", MessageBoxButton.OK)
        End If

    End Sub

    ''' <summary>
    ''' Copies a database cell into a field passed ByRef; for a property argument VB copies the
    ''' value back after the call. On DBNull the default is chosen from the field's current runtime
    ''' type: 0 for Int32 or Double, empty string for String, the current time for DateTime, False
    ''' for Boolean, otherwise Nothing. Example: a Notes field holding "abc" with a DBNull cell
    ''' becomes "".
    ''' </summary>
    Private Sub Populate_Value(ByRef Class_Value As Object, Database_Value As Object)
        If IsDBNull(Database_Value) = False Then
            Class_Value = Database_Value
        Else
            ' A field that is already Nothing has no runtime type to inspect, so it stays Nothing;
            ' a String field that starts as Nothing therefore stays Nothing rather than becoming
            ' empty.
            If Class_Value Is Nothing Then
                Class_Value = Nothing
            Else
                Dim Cls_TypeName As Type = Class_Value.GetType
                ' The comparison is by exact type, so other numeric types such as Int64 or Decimal
                ' fall through to Nothing.
                If Cls_TypeName Is GetType(Int32) OrElse Cls_TypeName Is GetType(Double) Then
                    Class_Value = 0
                ElseIf Cls_TypeName Is GetType(String) Then
                    Class_Value = ""
                ElseIf Cls_TypeName Is GetType(DateTime) Then
                    Class_Value = Now
                ElseIf Cls_TypeName Is GetType(Boolean) Then
                    Class_Value = False
                Else
                    Class_Value = Nothing
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles the unfiltered list: sorts by CreatedOn newest first, keeps only instances whose
    ''' Active flag is True, wraps each one in an InstanceDetails row, then chains the integration
    ''' and user requests.
    ''' </summary>
    Private Sub FilledFormsReturn(ByVal sender As Object, ByVal e As FormsManagerSvc.ListInstanceCompletedEventArgs) Handles formsManagerService.ListInstanceCompleted
        ' Busy is cleared first so a failed reply does not leave the indicator on; success turns
        ' it back on until GetUsers runs.
        _main.BusyIndicator.IsBusy = False
        _instances.Clear()
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            _main.BusyIndicator.IsBusy = True
            Dim orderedList = e.Result.OrderByDescending(Function(b) b.Instnace.CreatedOn).ToList
            Dim correctedInstances = (From x In orderedList
                                      Where x.Instnace.Active = True).ToList
            For Each instance In correctedInstances
                _instances.Add(New InstanceDetails With {.Instance = instance.Instnace})
            Next
            If _integratedCompany <> 0 Then
                GetIntegrated()
            Else

            End If
            UserService.ListUsersAsync(Globals.UserCredentials)
        ElseIf e.Error IsNot Nothing Then
            MessageBox.Show("There was an error in getting the Instances" & vbNewLine & e.Error.Message, "Filled Forms", MessageBoxButton.OK)
        End If

    End Sub

    ''' <summary>
    ''' Same processing as FilledFormsReturn, for replies to the date-range request; a change to one
    ''' handler's filtering or ordering needs the same change here to keep both paths consistent.
    ''' </summary>
    Private Sub FilledFormsByDateRangeReturn(ByVal sender As Object, ByVal e As FormsManagerSvc.ListInstanceDateRangeCompletedEventArgs) Handles formsManagerService.ListInstanceDateRangeCompleted
        _main.BusyIndicator.IsBusy = False
        _instances.Clear()
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            _main.BusyIndicator.IsBusy = True
            Dim orderedList = e.Result.OrderByDescending(Function(b) b.Instnace.CreatedOn).ToList
            Dim correctedInstances = (From x In orderedList
                                      Where x.Instnace.Active = True).ToList
            For Each instance In correctedInstances
                _instances.Add(New InstanceDetails With {.Instance = instance.Instnace})
            Next
            If _integratedCompany <> 0 Then
                GetIntegrated()
            Else

            End If
            UserService.ListUsersAsync(Globals.UserCredentials)
        ElseIf e.Error IsNot Nothing Then
            MessageBox.Show("There was an error in getting the Instances" & vbNewLine & e.Error.Message, "Filled Forms", MessageBoxButton.OK)
        End If

    End Sub

    ''' <summary>
    ''' Final step of each reload: clears the busy indicator, keeps the user list and matches each
    ''' row to its user by UserID. SingleOrDefault throws if two users in the reply share a UserID,
    ''' and a row with no match keeps its previous User, which is Nothing for rows just created.
    ''' </summary>
    Private Sub GetUsers(ByVal sender As Object, ByVal e As ListUsersCompletedEventArgs) Handles UserService.ListUsersCompleted
        _main.BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            _users = e.Result
            For Each x In Instances
                Dim myUserID = x.Instance.UserID
                Dim getUser = (From userx In e.Result
                    Where userx.UserID = myUserID).SingleOrDefault
                If getUser IsNot Nothing Then
                    x.User = getUser
                    ' RaiseIt is called on the row only after its User has been set.
                    x.RaiseIt()
                End If
            Next


        ElseIf e.Error IsNot Nothing Then
            MessageBox.Show("The service is unavailable at this time, please try again shortly" & vbNewLine & e.Error.Message, "User Details", MessageBoxButton.OK)
        End If
    End Sub

    ''' <summary>
    ''' Requests integration records for the logged-in company; GotIntegrated stores them in
    ''' Globals.IntegratedList, which GotFormList reads for each selected instance.
    ''' </summary>
    Private Sub GetIntegrated()
        Dim Integrated As New FormsManagerServiceConnector.FormsManagerSvc.IntegrationClass
        Integrated.CompanyID = UserCredentials.CompanyID
        Integrated.SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData
        formsManagerService.SelectIntegrationDetailsAsync(Integrated)
    End Sub

    Private Sub GotIntegrated(ByVal sender As Object, ByVal e As SelectIntegrationDetailsCompletedEventArgs) Handles formsManagerService.SelectIntegrationDetailsCompleted
        ' On an error or an empty result the previous IntegratedList stays in place, and no
        ' message is shown.
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            Globals.IntegratedList = e.Result

        End If
    End Sub

    ''' <summary>
    ''' Selecting a row clears the form list and asks for the instance's metadata by its ID and
    ''' status; GotMetedata then fills the detail pane and requests the forms. SavedInstance also
    ''' calls this with Nothing arguments to reload the selection, which works because neither
    ''' argument is read.
    ''' </summary>
    Private Sub InstanceGridViews_SelectionChanged(ByVal sender As Object, ByVal e As SelectionChangeEventArgs) Handles InstanceGridViews.SelectionChanged
        If InstanceGridViews.SelectedItem IsNot Nothing Then
            _main.BusyIndicator.IsBusy = True
            FormsStackPanel.Children.Clear()
            Dim instanceclass As InstanceDetails = InstanceGridViews.SelectedItem
            Dim myInstance As New FormManagerClass
            myInstance.ACTIVE = True
            myInstance.CompanyId = Globals.CompanyId
            myInstance.UserID = Globals.UserCredentials.UserID
            myInstance.InstanceDetails = New FormsManagerSvc.Instance With {.InstanceID = instanceclass.Instance.InstanceID, .Status = instanceclass.Instance.Status}
            myInstance.Security = FormsManagerServiceConnector.Globals.SecurityData
            formsManagerService.ViewMetadataAsync(myInstance)
        End If
    End Sub

    ''' <summary>
    ''' On success, stores the reply as CurrentInstance, shows the editor matching MetaDataType
    ''' (person, building, company or item) with the row's status, rebuilds InstanceDetails from the
    ''' grid row, then requests the filled forms with UserID 0. Any other MetaDataType leaves the
    ''' previous editor content in place, since selection does not clear it.
    ''' </summary>
    Private Sub GotMetedata(ByVal sender As Object, ByVal e As ViewMetadataCompletedEventArgs) Handles formsManagerService.ViewMetadataCompleted
        _main.BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            CurrentInstance = e.Result.FilledForms
            ' The selection is read again when the reply arrives, so it must still be the row that
            ' started the request.
            Dim instanceclass As InstanceDetails = InstanceGridViews.SelectedItem
            Select Case e.Result.FilledForms.MetaDataType
                Case FormsManagerSvc.MetaDataTypes.Person
                    Dim personDetails As New Person(Me, instanceclass.Instance.Status)
                    personDetails.MyPerson = e.Result.FilledForms.person
                    MetaContentControl.Content = personDetails
                Case FormsManagerSvc.MetaDataTypes.Building
                    Dim myProperty As New PropertyM(Me, instanceclass.Instance.Status)
                    myProperty.MyProperty = e.Result.FilledForms.Building
                    MetaContentControl.Content = myProperty
                Case FormsManagerSvc.MetaDataTypes.Company
                    Dim companyDetails As New Company(Me, instanceclass.Instance.Status)
                    companyDetails.MyCompany = e.Result.FilledForms.Company
                    MetaContentControl.Content = companyDetails
                Case FormsManagerSvc.MetaDataTypes.Item
                    Dim item As New Item(Me, False, instanceclass.Instance.Status)
                    item.MyItem = e.Result.FilledForms.Item
                    MetaContentControl.Content = item
            End Select
            ' InstanceDetails is rebuilt from the grid row, so later save and delete calls carry
            ' the row's ID, name and status with Active True.
            CurrentInstance.InstanceDetails = New FormsManagerSvc.Instance With {.Active = True, .InstanceID = instanceclass.Instance.InstanceID, .name = instanceclass.Instance.Name, .Status = instanceclass.Instance.Status}
            formsManagerService.ListFilledFormsByInstanceIDAsync(New FormManagerClass With {.ACTIVE = True,
                                                                                             .CompanyId = CompanyId,
                                                                                             .UserID = 0,
                                                                                             .InstanceDetails = New FormsManagerSvc.Instance With {.InstanceID = instanceclass.Instance.InstanceID},
                                                                                             .Security = FormsManagerServiceConnector.Globals.SecurityData})

        Else
            ' On failure the notes are hidden and the pane shows either the service's error texts,
            ' when a result came back without success, or a generic unavailable message.
            BrdNotes.Visibility = Visibility.Collapsed
            TxtNotes.Visibility = Visibility.Collapsed
            If e.Error Is Nothing AndAlso e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                Dim errors = String.Concat(From term In e.Result.Errors
                              Select term.errorText & vbNewLine)
                MetaContentControl.Content = New TextBlock With {.Text = "Details are unavailable at this time " & errors, .HorizontalAlignment = HorizontalAlignment.Center}
            Else
                MetaContentControl.Content = New TextBlock With {.Text = "The service is unavailable at this time, please try again shortly", .HorizontalAlignment = HorizontalAlignment.Center}
            End If
        End If


    End Sub


    ''' <summary>
    ''' Builds the form list: a header, the instance notes, then one FormListItem per assigned
    ''' filled form, in FilledFormID order.
    ''' </summary>
    Private Sub GotFormList(ByVal sender As Object, ByVal e As ListFilledFormsByInstanceIDCompletedEventArgs) Handles formsManagerService.ListFilledFormsByInstanceIDCompleted
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success AndAlso e.Result.FormData IsNot Nothing Then
            FormsStackPanel.Children.Add(New FormListHeader())
            Dim instance As InstanceDetails = InstanceGridViews.SelectedItem
            TxtNotes.Text = instance.Instance.Notes
            BrdNotes.Visibility = Visibility.Visible
            TxtNotes.Visibility = Visibility.Visible
            ' The integration query is deferred and runs again for each row; it matches records
            ' whose InstanceID equals the selected instance's.
            Dim integrations = (From integration In Globals.IntegratedList
                Where integration.Integration.InstanceID.Equals(instance.Instance.InstanceID))
            Dim orderedList = e.Result.FormData.OrderBy(Function(b) b.FilledFormID).ToList
            CurrentOrderedSet = orderedList
            For Each row In orderedList

                ' Each row gets its own collection, although every collection holds the same
                ' integration records.
                Dim integratedFrom As New ObservableCollection(Of FormsManagerSvc.IntegrationClass)
                For Each [integrated] In integrations
                    integratedFrom.Add([integrated].Integration)
                Next
                ' A filled form with no name of its own is shown under its form structure's name.
                If String.IsNullOrEmpty(row.FilledFormName) Then
                    row.FilledFormName = row.FormName
                End If

                ' FormDetails is replaced with a one-item collection on every pass, so after the
                ' loop CurrentInstance describes only the last row; AddForms later appends to
                ' whatever is left there.
                CurrentInstance.FormDetails = New ObservableCollection(Of FormsManagerSvc.FormClass)
                CurrentInstance.FormDetails.Add(New FormsManagerSvc.FormClass With {.ACTIVE = True, .FilledFormID = row.FilledFormID, .FormID = row.FormStrucId, .Status = row.Status})
                Dim show = True
                ' Non-admins only see forms assigned to them, while admins pass this check for
                ' every row.
                If _assignedForms IsNot Nothing AndAlso Not UserCredentials.AccessDetails.AdminAccount Then
                    show = _assignedForms.Any(Function(x) x.FormID.Equals(row.FormStrucId))
                End If
                ' Items are added only by matching against _assignedForms, so nothing is listed
                ' while it is Nothing, even for admins, and a form ID that appears twice in the
                ' assigned list produces two items.
                If show AndAlso _assignedForms IsNot Nothing Then
                    For Each assignedForm In _assignedForms
                        If assignedForm.FormID = row.FormStrucId Then

                            Dim formItem As New FormListItem(_main, row, CurrentInstance, instance, _users, row.Status, integratedFrom)
                            FormsStackPanel.Children.Add(formItem)
                        End If
                    Next
                End If


            Next
        Else
            ' Same error split as GotMetedata: service error texts when a result came back,
            ' otherwise the generic message.
            If e.Error Is Nothing AndAlso e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                Dim errors = String.Concat(From term In e.Result.Errors
                              Select term.errorText & vbNewLine)
                FormsStackPanel.Children.Add(New TextBlock With {.Text = "Forms are unavailable at this time " & errors, .HorizontalAlignment = HorizontalAlignment.Center})
            Else
                FormsStackPanel.Children.Add(New TextBlock With {.Text = "The service is unavailable at this time, please try again shortly", .HorizontalAlignment = HorizontalAlignment.Center})
            End If

        End If

    End Sub

    ''' <summary>
    ''' Hover colours for the two Border-based buttons; the cast requires every sender wired here to
    ''' be a Border.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles SearchButton.MouseEnter, SearchFormsButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles SearchButton.MouseLeave, SearchFormsButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

#Region "Meta Search"
    ''' <summary>
    ''' Entering search mode empties the grid, the form list, the column filters and the detail
    ''' pane, then runs a search with the current criteria.
    ''' </summary>
    Private Sub AdvancedSearchExpander_Expanded(ByVal sender As Object, ByVal e As RadRoutedEventArgs) Handles AdvancedSearchExpander.Expanded
        Instances.Clear()
        FormsStackPanel.Children.Clear()
        ' Filter notifications are suspended while each column's filters are cleared, so the grid
        ' reacts once on resume instead of once per column.
        InstanceGridViews.FilterDescriptors.SuspendNotifications()
        For Each column In InstanceGridViews.Columns
            column.ClearFilters()
        Next
        InstanceGridViews.FilterDescriptors.ResumeNotifications()
        MetaContentControl.Content = Nothing
        BrdNotes.Visibility = Visibility.Collapsed
        TxtNotes.Visibility = Visibility.Collapsed
        SearchMeta()
    End Sub

    ''' <summary>
    ''' Leaving search mode clears the filters the same way and reloads the normal instance list.
    ''' </summary>
    Private Sub AdvancedSearchExpander_Collapsed(ByVal sender As Object, ByVal e As RadRoutedEventArgs) Handles AdvancedSearchExpander.Collapsed
        InstanceGridViews.FilterDescriptors.SuspendNotifications()
        For Each column In InstanceGridViews.Columns
            column.ClearFilters()
        Next
        InstanceGridViews.FilterDescriptors.ResumeNotifications()
        Refresh()
        MetaContentControl.Content = Nothing
        BrdNotes.Visibility = Visibility.Collapsed
        TxtNotes.Visibility = Visibility.Collapsed
        FormsStackPanel.Children.Clear()
    End Sub

    Private Sub SearchButton_MouseLeftButtonUp(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles SearchButton.MouseLeftButtonUp
        SearchMeta()
    End Sub

    Private Sub MetaDataComboBox_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles MetaDataComboBox.SelectionChanged
        SearchMeta()
    End Sub

    Private Sub MetaDataTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles MetaDataTextBox.KeyDown
        If e.Key = Key.Enter Then
            SearchMeta()
        End If
    End Sub

    ''' <summary>
    ''' Clears the detail pane, then searches only when a metadata type is chosen and the text is
    ''' non-empty; otherwise nothing is sent and the grid keeps its rows. SelectedIndex is sent as
    ''' the metadata type, so the combo box's item order must match that numbering.
    ''' </summary>
    Private Sub SearchMeta()
        MetaContentControl.Content = Nothing
        BrdNotes.Visibility = Visibility.Collapsed
        TxtNotes.Visibility = Visibility.Collapsed
        FormsStackPanel.Children.Clear()
        If MetaDataComboBox.SelectedIndex > -1 AndAlso MetaDataTextBox.Text.Length > 0 Then
            Dim search As New FormManagerClass With {.CompanyId = CompanyId,
                .MetaDataType = MetaDataComboBox.SelectedIndex,
                .SearchStr = MetaDataTextBox.Text,
                .Security = FormsManagerServiceConnector.Globals.SecurityData}
            formsManagerService.MetadataSearchAsync(search)
        End If
    End Sub

    ''' <summary>
    ''' Shows search hits newest first, keeping only entries flagged Success, and fills in each
    ''' row's user from the cached _users list instead of calling the user service.
    ''' </summary>
    Private Sub GotSearchResults(ByVal sender As Object, ByVal e As MetadataSearchCompletedEventArgs) Handles formsManagerService.MetadataSearchCompleted
        _main.BusyIndicator.IsBusy = False
        _instances.Clear()
        ' An empty hit list leaves the grid cleared without any message.
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Count > 0 Then
            ' Any exception while building rows, such as _users still being Nothing before the
            ' first user reply, is caught and ignored, leaving whatever rows were already added.
            Try
                Dim orderedList = e.Result.OrderByDescending(Function(b) b.Instnace.CreatedOn).ToList
                For Each instance In orderedList
                    If instance.Success Then _instances.Add(New InstanceDetails With {.Instance = instance.Instnace})
                Next
                For Each Instance As InstanceDetails In Instances
                    Dim user = (From userx In _users
                                Where userx.UserID = Instance.Instance.UserID).SingleOrDefault
                    If user IsNot Nothing Then
                        Instance.User = user
                    End If
                Next
            Catch ex As Exception

            End Try
        ElseIf e.Error IsNot Nothing Then
            MessageBox.Show("There was an error in getting the Instances" & vbNewLine & e.Error.Message, "Filled Forms", MessageBoxButton.OK)
        End If

    End Sub

#End Region

#Region "Instance Meta Data"


    ''' <summary>
    ''' Opens the assignment dialog for all selected rows and, if it returns True, reruns whichever
    ''' listing is active (search or normal) and clears the detail pane.
    ''' </summary>
    Public Sub AssignInstance()
        If Not InstanceGridViews.SelectedItem Is Nothing Then
            Dim win As New Window With {.Title = "Assign to User",
                                        .ResizeMode = ResizeMode.NoResize,
                                        .WindowStartupLocation = WindowStartupLocation.CenterScreen,
                                        .Width = 420,
                                        .Height = 500}
            Dim selectedInstances As New ObservableCollection(Of InstanceDetails)
            For Each x In InstanceGridViews.SelectedItems
                selectedInstances.Add(x)
            Next
            Dim newView As New AssignInstanceToUser(_users, selectedInstances)
            win.Content = newView

            If win.ShowDialog Then
                If AdvancedSearchExpander.IsExpanded Then
                    Me.SearchMeta()
                Else
                    Me.Refresh()
                End If
                MetaContentControl.Content = Nothing
                FormsStackPanel.Children.Clear()
                BrdNotes.Visibility = Visibility.Collapsed
                TxtNotes.Visibility = Visibility.Collapsed
            End If
        End If
    End Sub

    ''' <summary>
    ''' Collects the FilledFormData of each FormListItem currently listed, skipping the header and
    ''' any error text, and navigates the main window to the per-form permissions view with a
    ''' breadcrumb named after the instance. The child-count check also passes when only a header or
    ''' an error text is present, in which case the list passed on is empty.
    ''' </summary>
    Public Sub AssignInstanceForms()
        If Not InstanceGridViews.SelectedItem Is Nothing AndAlso FormsStackPanel.Children.Count > 0 Then
            Dim selectedInstance As InstanceDetails = InstanceGridViews.SelectedItem
            Dim headerFiles As New List(Of FilledFormData)
            For Each item In FormsStackPanel.Children
                If TypeOf item Is FormListItem Then
                    headerFiles.Add(item.FilledFormData)
                End If
            Next

            Dim newView As New AssignFormUsers(selectedInstance, _main, headerFiles, Me)
            _main.MainContentControl.Content = newView
            Globals.AddBreadCrumb(CType(InstanceGridViews.SelectedItem, InstanceDetails).Instance.Name & "-Form User Permissions", newView, _main.BreadCrumbStackPanel, False)
        End If
    End Sub

    ''' <summary>
    ''' More than one selected row opens the multi-copy dialog; a single row opens the single-copy
    ''' dialog, which also needs CurrentInstance from GotMetedata. Either one reloads on a True
    ''' result.
    ''' </summary>
    Public Sub CopyInstance()

        If InstanceGridViews.SelectedItems IsNot Nothing AndAlso InstanceGridViews.SelectedItems.Count > 1 Then
            Dim win As New Window With {.Title = "Copy Instances",
                .ResizeMode = ResizeMode.NoResize,
                .WindowStartupLocation = WindowStartupLocation.CenterScreen,
                .Width = 600,
                .Height = 700}
            Dim newView As New CopyInstances(InstanceGridViews.SelectedItems)
            win.Content = newView
            If win.ShowDialog Then
                Refresh()
            End If

        ElseIf InstanceGridViews.SelectedItem IsNot Nothing AndAlso CurrentInstance IsNot Nothing Then
            Dim win As New Window With {.Title = "Copy Instance",
                  .ResizeMode = ResizeMode.NoResize,
                  .WindowStartupLocation = WindowStartupLocation.CenterScreen,
                  .Width = 500,
                  .Height = 600}
            Dim obj As Object = InstanceGridViews.SelectedItem
            Dim details As New CopyInstance(CurrentInstance, CType(obj, InstanceDetails))
            win.Content = details
            If win.ShowDialog Then
                Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, marks CurrentInstance with the delete method and Active False and sends
    ''' it through InstanceFunction. The row's User is read for its UserID, so it must have been set
    ''' by GetUsers or a search.
    ''' </summary>
    Public Sub DeleteInstance()
        If InstanceGridViews.SelectedItem IsNot Nothing AndAlso CurrentInstance IsNot Nothing Then
            Dim messageResult As MessageBoxResult = MessageBox.Show("Are you sure that you want to delete the selected instance?", "Delete Instance", MessageBoxButton.YesNo, MessageBoxImage.Exclamation)
            If messageResult = MessageBoxResult.Yes Then
                _main.BusyIndicator.IsBusy = True
                CurrentInstance.Method = FormsManagerSvc.FormMethodForm.DELETEINSTANCE
                CurrentInstance.Security = FormsManagerServiceConnector.Globals.SecurityData
                Dim instance As InstanceDetails = InstanceGridViews.SelectedItem
                CurrentInstance.UserID = instance.User.UserID
                CurrentInstance.InstanceDetails.Active = False
                CurrentInstance.CompanyId = CompanyId
                formsManagerService.InstanceFunctionAsync(CurrentInstance)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Overload of GotFormList by event type; it handles the InstanceFunction reply sent by
    ''' DeleteInstance. Success clears the form list and asks main to refresh, while a failure shows
    ''' the exception text, the first service error or a generic message.
    ''' </summary>
    Private Sub GotFormList(ByVal sender As Object, ByVal e As InstanceFunctionCompletedEventArgs) Handles formsManagerService.InstanceFunctionCompleted
        _main.BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            FormsStackPanel.Children.Clear()
            _main.Refresh()
        Else
            If e.Error IsNot Nothing Then
                ShowErrorToast("Delete Instance", "Error Deleting Instance" & vbNewLine & e.Error.ToString)
            ElseIf e.Result IsNot Nothing AndAlso e.Result.Errors IsNot Nothing AndAlso e.Result.Errors.Count > 0 Then
                ShowErrorToast("Delete Instance", "Error Deleting Instance" & vbNewLine & e.Result.Errors(0).ErrorText)
            Else
                ShowErrorToast("Delete Instance", "Service is unavailable at this time")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Takes the status from whichever editor is shown, copies it and the notes text to both the
    ''' grid row and CurrentInstance, then saves. If no known editor is shown, the status already in
    ''' CurrentInstance is kept. Needs a selected row with its User set and CurrentInstance loaded.
    ''' </summary>
    Public Sub SaveInstanceDetails()
        _main.BusyIndicator.IsBusy = True
        CurrentInstance.Method = FormsManagerSvc.FormMethodForm.SAVEINSTANCE
        CurrentInstance.Security = FormsManagerServiceConnector.Globals.SecurityData
        Dim instance As InstanceDetails = InstanceGridViews.SelectedItem
        CurrentInstance.UserID = instance.User.UserID
        CurrentInstance.CompanyId = CompanyId
        CurrentInstance.ACTIVE = True
        If TypeOf MetaContentControl.Content Is Company Then
            CurrentInstance.InstanceDetails.Status = CType(MetaContentControl.Content, Company).Status
        ElseIf TypeOf MetaContentControl.Content Is Item Then
            CurrentInstance.InstanceDetails.Status = CType(MetaContentControl.Content, Item).Status
        ElseIf TypeOf MetaContentControl.Content Is Person Then
            CurrentInstance.InstanceDetails.Status = CType(MetaContentControl.Content, Person).Status
        ElseIf TypeOf MetaContentControl.Content Is PropertyM Then
            CurrentInstance.InstanceDetails.Status = CType(MetaContentControl.Content, PropertyM).Status
        End If
        instance.Instance.Status = CurrentInstance.InstanceDetails.Status
        instance.RaiseIt()
        instance.Instance.Notes = TxtNotes.Text
        CurrentInstance.InstanceDetails.Notes = TxtNotes.Text
        formsManagerService.SaveAsync(CurrentInstance)
    End Sub

    ''' <summary>
    ''' Shared handler for every SaveAsync call, including those from AddForms; success reloads the
    ''' selected instance so the form list and editor show the saved state.
    ''' </summary>
    Private Sub SavedInstance(ByVal sender As Object, ByVal e As SaveCompletedEventArgs) Handles formsManagerService.SaveCompleted
        _main.BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            Themes.ToastMessage.ShowToast("Instance Update", "Saved successfully")
            InstanceGridViews_SelectionChanged(Nothing, Nothing)
        ElseIf e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            Dim errors = String.Concat(From term In e.Result.errors
                     Select term.errorText & vbNewLine)
            MessageBox.Show("There was a problem saving the details" & vbNewLine & errors, "Instance Update", MessageBoxButton.OK)
        Else
            MessageBox.Show("The service is unavailable at this time, please try again shortly", "Instance Update", MessageBoxButton.OK)
        End If

    End Sub

    ''' <summary>
    ''' Two dialogs in sequence, first to pick forms and then to name them; cancelling either one,
    ''' or picking no forms, sends nothing. The chosen forms are appended to
    ''' CurrentInstance.FormDetails, which GotFormList left holding the last listed form, and the
    ''' instance is saved.
    ''' </summary>
    Public Sub AddForms()
        Dim win As New Window With {.Title = "Add Additional Form(s)",
                                      .ResizeMode = ResizeMode.NoResize,
                                      .WindowStartupLocation = WindowStartupLocation.CenterScreen,
                                      .Width = 420,
                                      .Height = 500}
        Dim newView As New AddForms()
        win.Content = newView
        If win.ShowDialog Then
            If newView.SelectedForms.Count > 0 Then
                Dim formNames As New Window With {.Title = "Name Selected Forms",
                                      .ResizeMode = ResizeMode.NoResize,
                                      .WindowStartupLocation = WindowStartupLocation.CenterScreen,
                                      .Width = 420,
                                      .Height = 500}
                Dim namesView As New FilledFormNames(newView.SelectedForms)
                formNames.Content = namesView
                ' ShowDialog returns a nullable Boolean, so both False and Nothing return here.
                If Not formNames.ShowDialog = True Then
                    Return
                End If
                If CurrentInstance.FormDetails Is Nothing Then
                    CurrentInstance.FormDetails = New ObservableCollection(Of FormsManagerSvc.FormClass)
                End If
                For Each selectedFormClass In newView.SelectedForms
                    ' The new entries carry FilledFormId as their FormID and leave FilledFormID
                    ' unset, with the names and statuses taken from the dialogs.
                    CurrentInstance.FormDetails.Add(New FormsManagerSvc.FormClass With {.ACTIVE = True, .FormID = selectedFormClass.FilledFormId, .FilledFormName = selectedFormClass.FormName, .Status = selectedFormClass.FormStatus})
                Next
                CurrentInstance.Security = FormsManagerServiceConnector.Globals.SecurityData
                CurrentInstance.CompanyId = CompanyId
                Dim instance As InstanceDetails = InstanceGridViews.SelectedItem
                CurrentInstance.UserID = instance.User.UserID
                CurrentInstance.Method = FormsManagerSvc.FormMethodForm.SAVEINSTANCE
                CurrentInstance.ACTIVE = True
                formsManagerService.SaveAsync(CurrentInstance)

            End If
        End If
    End Sub

#End Region

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raises PropertyChanged with the given name; the Instances setter uses it.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs((propertyName)))
    End Sub

    ''' <summary>
    ''' Swaps the main content to the single AdvancedSearch view created in the constructor, so its
    ''' state persists between visits, and records a breadcrumb.
    ''' </summary>
    Private Sub SearchFormsButton_MouseLeftButtonUp(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles SearchFormsButton.MouseLeftButtonUp
        _main.MainContentControl.Content = _newAdvancedSearch
        Globals.AddBreadCrumb("Advanced Form Search", _newAdvancedSearch, _main.BreadCrumbStackPanel, False)

    End Sub

    ''' <summary>
    ''' When the range is on, checks that both dates are chosen before reloading; the prompt uses
    ''' the Windows Forms MessageBox, unlike the WPF MessageBox used elsewhere in the class.
    ''' </summary>
    Private Sub BtnApply_OnClick(sender As Object, e As RoutedEventArgs)
        If ChkDateRange.IsChecked Then
            ' Or evaluates both sides, and a missing date on either side blocks the reload.
            If Not DteEndDate.SelectedDate.HasValue Or Not DteStartDate.SelectedDate.HasValue Then
                System.Windows.Forms.MessageBox.Show("Please select start and end date", "Required")
                Return
            End If
        End If


        Refresh()
    End Sub
End Class
