' Lets an administrator create, edit, bulk-import or delete a user account, including its
' departments, form access, postcode coverage and metadata type allocations. Loading is a chain of
' asynchronous replies. For an existing user, UserDetail runs first; then GetForms, GotEverything,
' GotAssignedForms, RefreshTemplates, GotMetaDataItems and MetaDataAllocationsRecallCompleted
' follow, and the last of these builds the forms tree. Each handler starts the next call. Saving
' is a similar chain: UserFunctionsAsync, then UserSaved sends the checked forms,
' SavedAssignedForms sends the metadata allocations, and MetaDataAllocationsSetCompleted returns
' to the users list. ThisUser is the one request object reused by load, save, bulk rows and
' delete, and its Method together with currentAction decides which UserFunctionsCompleted handler
' acts on a reply.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports Microsoft.Office.Interop
Imports Microsoft.Win32
Imports System.Text.RegularExpressions
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports UserManagementServiceConnector.UserManagementSvc
Imports PasswordGeneration
Imports Telerik.Windows.Controls
Imports FormsManagerServiceConnector.FormsManagerSvc

Partial Public Class User
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' The users list control shown again after a successful save or a cancel; it is refreshed
    ''' after saving.
    ''' </summary>
    Dim _myUsers As MyUsers
    ''' <summary>
    ''' Host window whose BusyIndicator, MainContentControl and BreadCrumbStackPanel are driven from
    ''' here.
    ''' </summary>
    Dim _main As Main
    ''' <summary>
    ''' The selected user row when editing. UserSaved and PopulateUserTree treat Nothing as the
    ''' new-user case, so the new-user path relies on this being Nothing.
    ''' </summary>
    Dim _user As UserResult
    ''' <summary>
    ''' Chooses between recalling an existing user and starting from a blank one, and later between
    ''' Create and AddOrUpdate on save.
    ''' </summary>
    Dim _newUser As Boolean = False
    ''' <summary>
    ''' Bulk import mode: the single-user fields are hidden and saving sends rows from _importLine
    ''' instead of the on-screen details.
    ''' </summary>
    Dim _bulk As Boolean
    Dim _thisUser As UserClass
    ''' <summary>
    ''' Company forms, groups and group-to-form links from ListGroupsAndAssignedForms;
    ''' PopulateTreeView builds the forms tree from these three lists.
    ''' </summary>
    Dim _forms As New List(Of FormStructureReturnClass)
    Dim _groups As New List(Of FormGroupsResult)
    Dim _assignedGroups As New List(Of AssignFormGroupsResult)
    ''' <summary>
    ''' Forms already assigned to the user being edited, used only to pre-check tree nodes; it stays
    ''' Nothing for a new user, so nothing is pre-checked.
    ''' </summary>
    Dim _assigndForms As ObservableCollection(Of FormGroupsResult)
    ''' <summary>
    ''' FormIDs gathered from checked tree nodes by LookForSelectedForms just before the form
    ''' assignment call; cleared first each time.
    ''' </summary>
    Dim _newAssignedForms As New ObservableCollection(Of Integer)
    ''' <summary>
    ''' Only the Delete value is acted on, by newUserService_UserFunctionsCompleted; DeleteUserCall
    ''' sets it.
    ''' </summary>
    Private currentAction As MethodTypeProcedure
    ''' <summary>
    ''' One entry per metadata template; Checked is set from the recalled allocations and each entry
    ''' becomes the Tag of a checkbox in StkItemMetas.
    ''' </summary>
    Private Property _userAssignedMetaData As New ObservableCollection(Of UserMetaData)
    ''' <summary>
    ''' Allocations recalled for the user; FindMetaDataAllocations edits this same collection in
    ''' place and sends it back on save.
    ''' </summary>
    Private Property _userAllocations As ObservableCollection(Of MetaDataAllocation)

    ''' <summary>
    ''' Handles template recall, allocation recall and allocation save; its events drive the later
    ''' steps of both the load and the save chains.
    ''' </summary>
    Private WithEvents newFormsManagerService As FormsManagerServiceConnector.FormsManagerSvc.FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance()

    ''' <summary>
    ''' Raising PropertyChanged on set tells listeners when the whole object is replaced, as
    ''' UserDetail does with the recalled user.
    ''' </summary>
    Public Property ThisUser As UserClass
        Get
            Return _thisUser
        End Get
        Set(ByVal value As UserClass)
            _thisUser = value
            RaisePropertyChanged("ThisUser")
        End Set
    End Property

    ''' <summary>
    ''' Id of the account just saved, set in UserSaved and read by both the form assignment call and
    ''' FindMetaDataAllocations.
    ''' </summary>
    Dim _userSaveId = 0
    ''' <summary>
    ''' Index into _importLine of the next bulk row to send; reset to 0 when a file is loaded and
    ''' when an import finishes, and stepped back by one when a row fails.
    ''' </summary>
    Dim _userCount = 0

    ''' <summary>
    ''' Its UserDetailCompleted and UserFunctionsCompleted events are handled below;
    ''' UserFunctionsCompleted has two handlers in this class.
    ''' </summary>
    Private WithEvents _newUserService As UserManagementServiceConnector.UserManagementSvc.UserClient = UserManagementServiceConnector.UserManagementServiceInstance.GetNewInstance()
    ''' <summary>
    ''' Handles the form group recall, the user's assigned forms recall and the form assignment
    ''' save.
    ''' </summary>
    Private WithEvents newCreatorNewService As FormsCreationServiceClient = FormsCreatorServiceConnector.FormsCreatorServiceInstance.GetNewInstance()

    ''' <summary>
    ''' departments feeds the department tree; userCredentials is the signed-in account whose
    ''' company, id, security and permissions are used throughout.
    ''' </summary>
    Public Sub New(ByVal myUsers As MyUsers, ByVal main As Main, ByVal user As UserResult, ByVal newUser As Boolean, ByVal bulk As Boolean, ByVal userCredentials As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal departments As ObservableCollection(Of CompanyDepartmentResult))

        ' This call is required.
        InitializeComponent()
        _myUsers = myUsers
        _main = main
        _user = user
        _newUser = newUser
        _bulk = bulk
        _userCredentials = userCredentials
        _departments = departments

        ' Editing: the username cannot change, and a minimal Recall request carrying the target id
        ' and the caller's company and security is sent. The rest of the loading waits for the
        ' UserDetail reply.
        If _newUser = False Then
            UsernameTextBox.IsEnabled = False
            ThisUser = New UserClass
            ThisUser.UserID = user.UserID
            ThisUser.CompanyID = userCredentials.CompanyID
            ThisUser.ParentUserID = userCredentials.UserID
            ThisUser.UserSecurity = userCredentials.UserSecurity
            ThisUser.AccessDetails = userCredentials.AccessDetails
            ThisUser.Method = MethodTypeProcedure.Recall
            _newUserService.UserDetailAsync(ThisUser)

        Else
            DeleteUserButton.Visibility = Visibility.Collapsed
            PrefixTextBlock.Visibility = Visibility.Visible
            PrefixTextBlock.Text = Globals.CompanyPrefix
            ThisUser = New UserClass
            ThisUser.UserDetail = New PersonalDetails
            ThisUser.UserSecurity = New UserManagementServiceConnector.UserManagementSvc.SecurityClass
            ThisUser.AccessDetails = New UserAcces

            ThisUser.UserDepartmentGroup = New ObservableCollection(Of UserDepartment)
            ThisUser.CompanyID = userCredentials.CompanyID
            ThisUser.ParentUserID = userCredentials.UserID
            ThisUser.UserSecurity = userCredentials.UserSecurity
            ' Only the account type is copied from the caller; the other access flags keep their
            ' defaults.
            ThisUser.AccessDetails.AccountType = userCredentials.AccessDetails.AccountType


            ' Unlike the edit path, the department tree and the form chain start at once, since
            ' there is no user to recall first.
            PopulateUserTree()
            _main.BusyIndicator.IsBusy = False
            GetForms()

            ' Defaults for a new account: every listed permission is on except creating SQL
            ' tables. CanSkipMetaData is not set here, so it keeps its type default.
            ThisUser.Permissions = New PermissionsClass With {.CanViewCalendar = True, .CanViewCompany = True, .CanViewFilledForms = True, .CanViewForms = True, .CanViewJobs = True, .CanViewSystem = True, .CanViewTheme = True, .CanViewuser = True, .CanViewStatus = True, .CanDesignStatus = True, .CanViewDataset = True, .CanViewlanguage = True, .CanAddFilledForms = True, .CanCopyInstance = True, .CanCreateFormset = True, .CanCreateSQLtable = False, .CanDeleteInstance = True, .CanRestoreHistory = True, .CanSaveMetadata = True, .CanSetExchangeRates = True}
        End If

        ' The SQL table permission checkbox is shown only when Globals._canCustomiseTables is
        ' True.
        If Globals._canCustomiseTables = True Then
            cbxSQLPermission.Visibility = Windows.Visibility.Visible
        Else
            cbxSQLPermission.Visibility = Windows.Visibility.Collapsed
        End If


        ' Bulk mode hides every single-user field and turns the first name label into the file
        ' load button handled by ButtonBase_OnClick.
        If bulk = True Then
            TitleUsername.Height = New GridLength(0)
            FirstNameLabelTextbox.Text = "Load CSV file"
            FirstNameBox.Visibility = Visibility.Collapsed
            SurNameLabel.Visibility = Visibility.Collapsed
            SurNameBox.Visibility = Visibility.Collapsed
            EmailLabel.Visibility = Visibility.Collapsed
            EmailBox.Visibility = Visibility.Collapsed
            MobileLabel.Visibility = Visibility.Collapsed
            MobileBox.Visibility = Visibility.Collapsed
            TelephoneLabel.Visibility = Visibility.Collapsed
            TelephoneBox.Visibility = Visibility.Collapsed
            LocationLabel.Visibility = Visibility.Collapsed
            LocationBox.Visibility = Visibility.Collapsed
            DepartmentLabel.Visibility = Visibility.Collapsed
            DepartmentBox.Visibility = Visibility.Collapsed
            ' Every imported account gets mobile access; SaveBulkUser sets it again for each row.
            ThisUser.AccessDetails.Mobile = True
        End If
    End Sub

    ''' <summary>
    ''' Rows read from the workbook, filled on the worker thread and read later by SaveBulkUser.
    ''' </summary>
    Dim _importLine As New ObservableCollection(Of BulkUser)
    ''' <summary>
    ''' Acts only in bulk mode. The status label stays hidden until OpenExcelSheetComplete reports
    ''' the outcome, and the file is read on a BackgroundWorker so the screen is not blocked while
    ''' Excel opens it.
    ''' </summary>
    Private Sub ButtonBase_OnClick(sender As Object, e As RoutedEventArgs) Handles FirstNameLabel.MouseLeftButtonUp
        If _bulk = True Then
            SurNameLabel.Visibility = Visibility.Collapsed
            Dim dialog As New Forms.OpenFileDialog With {.Filter = "Excel files (*.xls)|*.xls|All files (*.*)|*.*"}
            If dialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Dim worker As New BackgroundWorker
                AddHandler worker.DoWork, AddressOf OpenExcelSheet
                AddHandler worker.RunWorkerCompleted, AddressOf OpenExcelSheetComplete

                ' RunWorkerAsync is called with no argument, so the chosen path reaches
                ' OpenExcelSheet through the _file field.
                _file = dialog.FileName
                worker.RunWorkerAsync()
            End If
        End If
    End Sub
    Dim _file As String
    ''' <summary>
    ''' Drives Excel through COM to read the worksheet named "Sheet 1". Column 1 is scanned until a
    ''' cell equal to "Title" is found. Each later row is a user until column 1 is blank or the last
    ''' used row is reached. Any failure clears _importLine so no partial import is kept.
    ''' </summary>
    Private Sub OpenExcelSheet(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        Try
            _importLine.Clear()
            _userCount = 0

            Dim range As Excel.Range = Nothing
            Dim oExcel As New Excel.Application
            Dim oBooks As Excel.Workbooks
            Dim oBook As Excel.Workbook
            Dim oSheets As Excel.Sheets
            Dim oSheet As Excel.Worksheet
            oExcel.DisplayAlerts = False
            oBooks = oExcel.Workbooks
            oBook = oBooks.Open(_file)
            oSheet = oBook.Worksheets("Sheet 1")

            Dim eof As Boolean = False
            Dim foundData As Boolean = False
            Dim row = 0
            Dim col = 1
            ' Index of the last used row: a used range starting at row 2 with 10 rows gives 2 + 10
            ' - 1 = 11. Because row is incremented before it is read, rows 1 to 11 are examined.
            Dim lastRow As Integer = oSheet.UsedRange.Row + oSheet.UsedRange.Rows.Count - 1
            While eof = False AndAlso row < lastRow
                row = row + 1
                If foundData = False Then
                    If oSheet.Cells(row, col).value = "Title" Then foundData = True
                Else
                    ' The Title column marks the end of data, so a row with a blank title ends the
                    ' import even if its other cells are filled.
                    If oSheet.Cells(row, col).value = "" Then
                        eof = True
                    Else
                        'Add file lines to collection
                        _importLine.Add(New BulkUser With {.Title = CStr(oSheet.Cells(row, 1).value),
                                                           .Firstname = CStr(oSheet.Cells(row, 2).value),
                                                           .Surname = CStr(oSheet.Cells(row, 3).value),
                                                           .Email = CStr(oSheet.Cells(row, 4).value),
                                                           .Mobile = CStr(oSheet.Cells(row, 5).value),
                                                           .Telephone = CStr(oSheet.Cells(row, 6).value),
                                                           .Department = CStr(oSheet.Cells(row, 7).value),
                                                           .Username = CStr(oSheet.Cells(row, 8).value)})

                        Dim current As BulkUser = _importLine(_importLine.Count - 1)

                        ' The row is added before it is checked, and a failing row is discarded
                        ' with the rest by the Catch. The row number in these messages counts data
                        ' rows below the header, not sheet rows: with the header on sheet row 3,
                        ' sheet row 4 is reported as row 1.
                        If String.IsNullOrEmpty(current.Firstname) Then Throw New Exception(String.Format("First Name for row {0} is blank", _importLine.Count))
                        If String.IsNullOrEmpty(current.Surname) Then Throw New Exception(String.Format("Surname Name for row {0} is blank", _importLine.Count))
                        If String.IsNullOrEmpty(current.Username) Then Throw New Exception(String.Format("Username Name for row {0} is blank", _importLine.Count))
                        If String.IsNullOrEmpty(current.Email) Then Throw New Exception(String.Format("Email for row {0} is blank", _importLine.Count))
                    End If
                End If
            End While
            ' Closing the workbook, quitting Excel and releasing each COM reference lets the Excel
            ' process end; ReleaseObject skips the references that were never assigned.
            oBook.Close()
            oExcel.UserControl = True
            oExcel.Quit()
            ReleaseObject(range)
            ReleaseObject(oSheets)
            ReleaseObject(oSheet)
            ReleaseObject(oBook)
            ReleaseObject(oBooks)
            ReleaseObject(oExcel)
            Dim count = _importLine.Count
            Dim msg = "Total Number of Users = " + count.ToString

            MessageBox.Show(msg, "File loaded Successfully", MessageBoxButton.OK, MessageBoxImage.Information)

        Catch ex As Exception
            ' An empty list makes OpenExcelSheetComplete report "File not loaded" and makes a bulk
            ' save refuse to start.
            _importLine.Clear()
            MessageBox.Show(ex.Message, "File load error", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after OpenExcelSheet returns, whether or not it caught an error; the row count alone
    ''' decides which status is shown.
    ''' </summary>
    Private Sub OpenExcelSheetComplete(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)
        If _importLine.Count > 0 Then
            SurNameLabelTextbox.Text = "File loaded Successfully"
            SurNameLabel.Visibility = Visibility.Visible
        Else
            SurNameLabelTextbox.Text = "File not loaded"
            SurNameLabel.Visibility = Visibility.Visible
        End If
    End Sub
    ''' <summary>
    ''' Decrements the runtime wrapper's count on a COM object so Excel can exit. A Nothing argument
    ''' is skipped, and GC.Collect in Finally runs on every call.
    ''' </summary>
    Private Sub ReleaseObject(ByVal obj As Object)
        Try
            If obj IsNot Nothing Then
                Runtime.InteropServices.Marshal.ReleaseComObject(obj)
                obj = Nothing
            End If

        Catch ex As Exception
            obj = Nothing

        Finally
            GC.Collect()
        End Try
    End Sub

    Private Sub FirstNameLabel_MouseEnter(sender As Object, e As MouseEventArgs) Handles FirstNameLabel.MouseEnter
        ' The hover highlight applies only while the label acts as the bulk file button.
        If _bulk = True Then CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212)) 'highlight blue
    End Sub
    Private Sub FirstNameLabel_MouseLeave(sender As Object, e As MouseEventArgs) Handles FirstNameLabel.MouseLeave
        If _bulk = True Then CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218)) 'normal blue
    End Sub

    ''' <summary>
    ''' Starts the form and metadata loading chain, with the reply going to GotEverything. Only
    ''' active forms are requested, using the caller's company and id.
    ''' </summary>
    Public Sub GetForms()
        _main.BusyIndicator.IsBusy = True
        Dim newForms As New FormStructureClass With {.CompanyID = _userCredentials.CompanyID, .Active = True, .Security = Globals.Security, .UserID = _userCredentials.UserID}
        newCreatorNewService.ListGroupsAndAssignedFormsAsync(newForms)
    End Sub
    Private Sub GotEverything(sender As Object, e As ListGroupsAndAssignedFormsCompletedEventArgs) Handles newCreatorNewService.ListGroupsAndAssignedFormsCompleted
        _main.BusyIndicator.IsBusy = False
        ' Success needs no transport error, a result and the Success flag. A result without
        ' Success shows its error texts, and anything else shows the service-unavailable message.
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Success Then
            _groups = e.Result.ComapnyFormGroups.ToList()
            _forms = e.Result.CompanyForm.ToList()
            _assignedGroups = e.Result.AssignGroups_Forms.ToList()

            ' A new user has no assigned forms, so the chain skips to the templates. An existing
            ' user's assigned forms are recalled first, and GotAssignedForms continues the chain.
            If _newUser Then
                RefreshTemplates()
            Else
                ' The Security block is built from the caller's parent user name and password
                ' rather than from Globals.Security.
                Dim getAssignedFormsClass As New FormStructureClass With {.Active = True, .CompanyID = _userCredentials.CompanyID, .UserID = _user.UserID, .Groups = New FormGroups, .Security = New FormsCreatorServiceConnector.FormsCreatorSvc.SecurityClass With {.Encryption = _userCredentials.UserSecurity.Encryption, .Transaction = _userCredentials.UserSecurity.Transaction, .UserName = _userCredentials.UserSecurity.ParentUserName, .Password = _userCredentials.UserSecurity.ParentPassword}}
                newCreatorNewService.ListUserAssignedFormsAsync(getAssignedFormsClass)
            End If
        Else
            If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
                ' Aggregate appends each error text followed by a line break, so two errors appear
                ' on separate lines with a trailing break.
                Dim errorString As String = e.Result.Errors.Aggregate("", Function(current, term) current + term.ErrorText & vbCrLf)
                MessageBox.Show("There was a problem retrieving the form details" & vbCrLf & errorString, "User Manager", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "User Manager", MessageBoxButton.OK)
            End If
        End If
    End Sub
    Private Sub GotAssignedForms(sender As Object, e As ListUserAssignedFormsCompletedEventArgs) Handles newCreatorNewService.ListUserAssignedFormsCompleted
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
            ' Kept for PopulateTreeView, which checks the matching form nodes.
            _assigndForms = e.Result
            RefreshTemplates()
        Else
            If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
                MessageBox.Show("There was a problem retrieving the assigned form details", "User Manager", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "User Manager", MessageBoxButton.OK)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both the new-user and edit paths reach this step; the reply goes to GotMetaDataItems.
    ''' </summary>
    Private Sub RefreshTemplates()
        Dim msg As ItemTemplateClass = New ItemTemplateClass() With {.Active = True, .CompanyID = _userCredentials.CompanyID, .SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData, .UserID = _userCredentials.UserID}
        newFormsManagerService.MetadataTemplateRecallAsync(msg)
    End Sub
    Private Sub GotMetaDataItems(sender As Object, e As MetadataTemplateRecallCompletedEventArgs) Handles newFormsManagerService.MetadataTemplateRecallCompleted
        ' This is the control's own BusyIndicator, not the host's.
        BusyIndicator.IsBusy = False

        If e.Error Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Success Then
            ' Each template becomes an unchecked entry; MetaDataAllocationsRecallCompleted then
            ' marks the allocated ones.
            For Each x As ItemTemplateClass In e.Result.Templates
                _userAssignedMetaData.Add(New UserMetaData With {.Id = x.templateId, .Name = x.Name})
            Next

            ' Get the user's metadata allocations.
            Dim request As New MetaDataAllocationsRequest()
            ' For a new user the UserID was never set, so the request carries the type's default
            ' id.
            request.UserId = ThisUser.UserID
            request.SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData
            Me.newFormsManagerService.MetaDataAllocationsRecallAsync(request)
            BusyIndicator.IsBusy = True
        Else
            BusyIndicator.IsBusy = False
            If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
                Dim errorString As String = e.Result.Errors.Aggregate("", Function(current, term) current & term.errorText & vbCrLf)
                MessageBox.Show("Unfortunately, there was a problem retrieving the template details " & vbCrLf & errorString, "Template Details", MessageBoxButton.OK)
            Else
                MessageBox.Show(e.Error.Message, "Media Upload", MessageBoxButton.OK)
            End If
        End If
    End Sub

    ''' <summary>
    ''' If the metadata allocations were retrieved successfully, display them.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MetaDataAllocationsRecallCompleted(sender As Object, e As MetaDataAllocationsRecallCompletedEventArgs) Handles newFormsManagerService.MetaDataAllocationsRecallCompleted
        BusyIndicator.IsBusy = False

        If e.Error Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Success Then
            ' Check the default metadata allocation checkboxes.
            ChkPerson.IsChecked = e.Result.MetaDataAllocations.Any(Function(x) x.MetaDataId = 1 And x.Active)
            ChkCompany.IsChecked = e.Result.MetaDataAllocations.Any(Function(x) x.MetaDataId = 2 And x.Active)
            ChkBuilding.IsChecked = e.Result.MetaDataAllocations.Any(Function(x) x.MetaDataId = 3 And x.Active)
            ChkItem.IsChecked = e.Result.MetaDataAllocations.Any(Function(x) x.MetaDataId = 4 And x.Active)

            ' Kept so FindMetaDataAllocations can update these same entries on save.
            _userAllocations = e.Result.MetaDataAllocations

            ' Add the default and all user-defined metadata types.
            For Each allocation In _userAllocations
                ' Inactive allocations leave the template unchecked. An allocation with no
                ' matching template is ignored here but stays in _userAllocations.
                If allocation.Active Then
                    Dim metaDataType = _userAssignedMetaData.FirstOrDefault(Function(x) x.Id = allocation.MetaDataId)
                    If metaDataType IsNot Nothing Then
                        metaDataType.Checked = True
                    End If
                End If
            Next

            ' Populate the list of metadata checkboxes.
            For Each metaData As UserMetaData In Me._userAssignedMetaData
                ' The UserMetaData in Tag lets FindMetaDataAllocations map a checked box back to
                ' its template id.
                Dim chk As New CheckBox
                chk.Content = metaData.Name
                chk.Tag = metaData
                chk.Margin = New Thickness(5)
                chk.IsChecked = metaData.Checked
                chk.Cursor = Cursors.Hand
                Me.StkItemMetas.Children.Add(chk)
            Next

            ' The forms tree is built only now, at the end of the loading chain, once groups,
            ' forms, assigned forms and metadata are all in.
            PopulateTreeView()
        Else
            If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
                Dim errorString As String = e.Result.Errors.Aggregate("", Function(current, term) current & term.errorText & vbCrLf)
                MessageBox.Show("Unfortunately, there was a problem retrieving the template details " & vbCrLf & errorString, "Template Details", MessageBoxButton.OK)
            Else
                MessageBox.Show(e.Error.Message, "Media Upload", MessageBoxButton.OK)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a node for a group and, recursively, one for every group whose GroupParentID equals
    ''' its FromGrpId. Parent links must form a tree; a group that is its own ancestor would recurse
    ''' without end.
    ''' </summary>
    Private Function AddItemCheckForChildren(ByVal group As FormGroupsResult) As RadTreeViewItem
        Dim treeNew As New RadTreeViewItem()
        treeNew.Tag = group
        treeNew.Header = group.GroupName
        treeNew.DefaultImageSrc = New Uri("/Formation;component/Images/Creator/group.png", UriKind.Relative)
        treeNew.Cursor = Cursors.Hand

        Dim children As List(Of FormGroupsResult) = _groups.Where(Function(b) b.GroupParentID.Equals(group.FromGrpId)).ToList()
        If children.Count > 0 Then
            For Each child In children
                treeNew.Items.Add(AddItemCheckForChildren(child))
            Next
        End If
        Return treeNew
    End Function

    Private Sub PopulateTreeView()
        FormsTreeView.Items.Clear()
        If Not _groups Is Nothing Then
            ' Sorting by FromGrpId fixes the order of root groups and of the children within each
            ' group.
            _groups = _groups.OrderBy(Function(b) b.FromGrpId).ToList()
            For Each group In _groups
                ' Only groups with parent 0 are roots; a group whose parent id matches no group is
                ' never shown.
                If group.GroupParentID = 0 Then FormsTreeView.Items.Add(AddItemCheckForChildren(group))
            Next
        End If

        If Not _forms Is Nothing Then
            ' Only top-level forms (ParentFormID 0) are placed in the tree.
            For Each frm In _forms
                If Not frm.Forms Is Nothing Then
                    If frm.Forms.ParentFormID = 0 Then
                        ' Only add the form to the root if it is not assigned to any groups.
                        Dim assignedGroups As List(Of AssignFormGroupsResult) = _assignedGroups.Where(Function(b) b.FormID.Equals(frm.Forms.FormID)).ToList()
                        'check to see if its not in a group
                        If assignedGroups.Count = 0 Then
                            Dim treeNew As New RadTreeViewItem()
                            treeNew.Tag = frm.Forms
                            treeNew.Header = frm.Forms.FormName
                            treeNew.DefaultImageSrc = New Uri("/Formation;component/Images/Creator/EditForm.png", UriKind.Relative)
                            treeNew.Cursor = Cursors.Hand
                            treeNew.AllowDrop = False

                            FormsTreeView.Items.Add(treeNew)
                        Else

                            ' A form linked to several groups gets one node under each group, so
                            ' the same form can appear more than once. If a group node is not in
                            ' the tree, that link is dropped.
                            For Each assignedGroup In assignedGroups
                                Dim treeNew As New RadTreeViewItem()
                                treeNew.Tag = frm.Forms
                                treeNew.Header = frm.Forms.FormName
                                treeNew.DefaultImageSrc = New Uri("/Formation;component/Images/Creator/EditForm.png", UriKind.Relative)
                                treeNew.Cursor = Cursors.Hand
                                treeNew.AllowDrop = False

                                Dim parent As RadTreeViewItem = FindTreeItemForms(assignedGroup.FromGrpId, FormsTreeView)
                                If parent IsNot Nothing Then parent.Items.Add(treeNew)
                            Next
                        End If
                    End If
                End If
            Next
        End If

        ' Check any existing forms.
        If _assigndForms IsNot Nothing Then
            For Each newFormtmp As FormGroupsResult In _assigndForms
                ' FindFormInTree returns the first match in tree order, so when a form appears
                ' under two groups only its first node is checked.
                Dim itemToCheck = FindFormInTree(newFormtmp.FormID, FormsTreeView)
                If itemToCheck IsNot Nothing Then itemToCheck.IsChecked = True
            Next
        End If

        ' The host busy indicator is cleared here as the last step of loading.
        FormsTreeView.ExpandAll()
        _main.BusyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' Depth-first search for a form node by FormID. Only non-form nodes are descended into, so
    ''' forms nested under another form node are not found. Returns Nothing when no node matches.
    ''' </summary>
    Private Function FindFormInTree(ByVal formId As Integer, ByVal treeItem As Object) As RadTreeViewItem
        For Each item As RadTreeViewItem In treeItem.Items
            If TypeOf item.Tag Is FormStructureClass Then
                If CType(item.Tag, FormStructureClass).FormID = formId Then
                    Return item
                End If
            Else
                If item.Items.Count > 0 Then
                    Dim tmpTreeItem As RadTreeViewItem = FindFormInTree(formId, item)
                    If tmpTreeItem IsNot Nothing Then
                        Return tmpTreeItem
                    End If
                End If
            End If
        Next

        Return Nothing
    End Function
    ''' <summary>
    ''' Depth-first search for a group node by FromGrpId. Only group nodes are compared or descended
    ''' into, and the first match is returned.
    ''' </summary>
    Private Function FindTreeItemForms(ByVal parentId As Integer, ByVal treeItem As Object) As RadTreeViewItem
        For Each item As RadTreeViewItem In treeItem.Items
            If TypeOf item.Tag Is FormGroupsResult Then
                'found the parent
                If CType(item.Tag, FormGroupsResult).FromGrpId = parentId Then
                    Return item
                Else
                    If item.Items.Count > 0 Then
                        Dim tmpTreeItem As RadTreeViewItem = FindTreeItemForms(parentId, item)
                        If tmpTreeItem IsNot Nothing Then
                            Return tmpTreeItem
                        End If
                    End If
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Department list supplied by the caller; PopulateUserTree builds the tree from it, and the
    ''' save looks ids up in it.
    ''' </summary>
    Private _departments As ObservableCollection(Of CompanyDepartmentResult)
    ''' <summary>
    ''' The signed-in account, used for company and parent ids, service security, the self-edit
    ''' warning and the rights checks.
    ''' </summary>
    Private _userCredentials As UserClass

    ''' <summary>
    ''' Departments are placed in list order: as a root when DepartParentID is 0, otherwise under
    ''' the node found for the parent. A parent must come before its children in _departments, or
    ''' FindTreeItem returns Nothing and the Add fails.
    ''' </summary>
    Private Sub PopulateUserTree()
        DepartmenTreeView.Items.Clear()
        For Each group In _departments
            Dim treeNew As New RadTreeViewItem()
            treeNew.Tag = group
            treeNew.Header = group.DepartmentName
            treeNew.DefaultImageSrc = New Uri("/Formation;component/Images/Creator/group.png", UriKind.Relative)
            treeNew.Cursor = Cursors.Hand
            If group.DepartParentID = 0 Then
                DepartmenTreeView.Items.Add(treeNew)
            Else
                Dim parent As RadTreeViewItem = FindTreeItem(group.DepartParentID, DepartmenTreeView)
                parent.Items.Add(treeNew)
            End If
        Next

        ' For an existing user, departments already held are checked; a new user's _user is
        ' Nothing, so nothing is checked.
        If _user IsNot Nothing AndAlso _user.Departments.Count > 0 Then
            For Each dept As UserDepartmentResult In _user.Departments
                Dim itemToCheck = FindTreeItem(dept.DepartmentID, DepartmenTreeView)
                If itemToCheck IsNot Nothing Then itemToCheck.IsChecked = True
            Next
        End If
        DepartmenTreeView.ExpandAll()
    End Sub

    ''' <summary>
    ''' Depth-first search of department nodes by DepartmentID. It is used both to find parents
    ''' while building and to pre-check nodes. The first match wins, and the result is Nothing when
    ''' no node matches.
    ''' </summary>
    Private Function FindTreeItem(ByVal parentId As Integer, ByVal treeItem As Object) As RadTreeViewItem
        For Each item As RadTreeViewItem In treeItem.Items
            If TypeOf item.Tag Is CompanyDepartmentResult Then
                'found the parent
                If CType(item.Tag, CompanyDepartmentResult).DepartmentID = parentId Then
                    Return item
                Else
                    If item.Items.Count > 0 Then
                        Dim tmpTreeItem As RadTreeViewItem = FindTreeItem(parentId, item)
                        If tmpTreeItem IsNot Nothing Then
                            Return tmpTreeItem
                        End If
                    End If
                End If
            End If
        Next
        Return Nothing
    End Function

    Private Sub SaveUserButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles SaveUserButton.MouseDown
        ' Bulk mode sends rows from the file and skips the self-edit warning and the email check.
        If _bulk = True Then
            PerformSaveDetailsBulkMethod()
            Exit Sub
        End If


        ' Matching company and user id means the caller is editing their own account, so an extra
        ' confirmation is asked for.
        If ThisUser.CompanyID = _userCredentials.CompanyID And ThisUser.UserID = _userCredentials.UserID Then
            Dim result = MessageBox.Show("Warning: You are editing your own details. Are you sure you wish to make these changes?", "Are you sure?", MessageBoxButton.YesNo, MessageBoxImage.Error)
            If result = MessageBoxResult.Yes Then
                PerformSaveDetailsMethod()
            End If
        Else
            PerformSaveDetailsMethod()
        End If
    End Sub

    ''' <summary>
    '''This is splitting thee update of users 1 at a time and the linking of forms. 
    '''Linking information and save and recall of user is sent to seperate servicec calls.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PerformSaveDetailsMethod()
        If String.IsNullOrEmpty(ThisUser.UserDetail.Email) Then
            MessageBox.Show("Email address is required", "User", MessageBoxButton.OK, MessageBoxImage.Exclamation)
        Else
            Dim result As MsgBoxResult
            result = MsgBox("Do you want to save the user's details", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "User Details")

            If result = MsgBoxResult.Yes Then

                ' Department membership is rebuilt from the tree on every save, so unchecking a
                ' department drops it from the request.
                Dim selectedDepartments = New ObservableCollection(Of Integer)
                CheckDepartments(selectedDepartments, DepartmenTreeView)
                ThisUser.UserDepartmentGroup = New ObservableCollection(Of UserDepartment)

                For Each deptId In selectedDepartments
                    ' Each id comes from a node built from _departments, so the lookup finds it;
                    ' SingleOrDefault would throw if two departments shared an id.
                    Dim deptTmp = _departments.Where(Function(b) b.DepartmentID = deptId).SingleOrDefault()
                    ThisUser.UserDepartmentGroup.Add(New UserDepartment With {.Active = True, .CompanyID = deptTmp.CompanyID, .DepartId = deptTmp.DepartmentID, .DepartmentParentID = deptTmp.DepartParentID, .Method = DepartmentTypeProcedure.AddOrUpdate, .UserID = ThisUser.UserID})
                Next

                ThisUser.UserDetail.PostcodeCov = GetPostcodes()

                If _newUser Then
                    ' The stored username gets the company prefix and a hyphen; for example,
                    ' prefix ABC and typed jsmith give ABC-jsmith. UserSaved strips it again on
                    ' failure so a retry does not prefix twice.
                    ThisUser.AccessDetails.UserName = Globals.CompanyPrefix & "-" & ThisUser.AccessDetails.UserName
                    ' A new account always gets a generated password, encrypted before it is sent.
                    ThisUser.AccessDetails.Password = Encrypt.Encryption(RandomPassword.Generate(8, 10))
                    ThisUser.Method = MethodTypeProcedure.Create
                Else
                    ThisUser.Method = MethodTypeProcedure.AddOrUpdate
                End If
                _newUserService.UserFunctionsAsync(ThisUser)
                _main.BusyIndicator.IsBusy = True
            End If

        End If
    End Sub

#Region "Bulk Add Users"
    ''' <summary>
    ''' Asks for confirmation and refuses when no rows were loaded. Otherwise the first row is sent,
    ''' and UserSaved sends the rest.
    ''' </summary>
    Private Sub PerformSaveDetailsBulkMethod()
        Dim result As MsgBoxResult
        result = MsgBox("Do you want to save the bulk file users", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Users Details")

        If result = MsgBoxResult.Yes Then

            If _importLine.Count = 0 Then
                MessageBox.Show("Must load file information", "", MessageBoxButton.OK, MessageBoxImage.Error)
            Else
                _main.BusyIndicator.IsBusy = True
                SaveBulkUser()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends the row at _userCount, or finishes when every row has been sent. The same ThisUser
    ''' object is overwritten for each row, and every row gets the departments checked in the tree.
    ''' With 3 rows, calls at indexes 0, 1 and 2 send rows; the fourth call, reached from UserSaved
    ''' after the last success, sees 3 = 3 and reports completion.
    ''' </summary>
    Private Sub SaveBulkUser()
        If Not _userCount = _importLine.Count Then
            Dim currentLine As BulkUser = _importLine.ElementAt(_userCount)

            Dim selectedDepartments = New ObservableCollection(Of Integer)

            'set user details based on csv file
            ThisUser.UserDetail.Title = currentLine.Title
            ThisUser.UserDetail.FirstName = currentLine.Firstname
            ThisUser.UserDetail.LastName = currentLine.Surname
            ThisUser.UserDetail.Email = currentLine.Email
            ThisUser.UserDetail.Mobile = currentLine.Mobile
            ThisUser.UserDetail.Telephone = currentLine.Telephone
            ' The Department text from the file is stored as a detail field, separate from the
            ' department tree selection.
            ThisUser.UserDetail.Department = currentLine.Department
            ThisUser.UserDetail.PostcodeCov = ""

            CheckDepartments(selectedDepartments, DepartmenTreeView)
            ThisUser.UserDepartmentGroup = New ObservableCollection(Of UserDepartment)

            For Each deptId In selectedDepartments
                Dim deptTmp = _departments.Where(Function(b) b.DepartmentID = deptId).SingleOrDefault()
                ThisUser.UserDepartmentGroup.Add(New UserDepartment With {.Active = True, .CompanyID = deptTmp.CompanyID, .DepartId = deptTmp.DepartmentID, .DepartmentParentID = deptTmp.DepartParentID, .Method = DepartmentTypeProcedure.AddOrUpdate, .UserID = ThisUser.UserID})
            Next

            ThisUser.AccessDetails.Mobile = True
            ' The username gets the company prefix and hyphen as in the single-user save, and a
            ' password is generated and encrypted for each row.
            ThisUser.AccessDetails.UserName = Globals.CompanyPrefix & "-" & currentLine.Username
            ThisUser.AccessDetails.Password = Encrypt.Encryption(RandomPassword.Generate(8, 10))

            ThisUser.Method = MethodTypeProcedure.Create
            _newUserService.UserFunctionsAsync(ThisUser)

            ' Incremented after the request goes out; UserSaved steps it back if this row fails,
            ' so the next Save resends it.
            _userCount += 1
        Else
            MessageBox.Show("Import Completed!", "", MessageBoxButton.OK, MessageBoxImage.Information)

            _main.BusyIndicator.IsBusy = False
            _userCount = 0
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Joins the Text of every postcode box with commas: boxes AB1 and CD2 give "AB1,CD2". No boxes
    ''' give an empty string, and an empty box gives an empty entry, as in "AB1,,CD2". Every item
    ''' must be a TextBox for the Cast to succeed, which holds for the items added in this class.
    ''' </summary>
    Private Function GetPostcodes() As String
        Dim postcodes = From postcodeBox In MyPostcode.Items.Cast(Of TextBox)()
        Dim postcodeList = postcodes.Aggregate("", Function(current, item) current & If(current.Length = 0, item.Text, "," & item.Text))
        Return postcodeList
    End Function

    Private Sub DeleteUserButton_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs) Handles DeleteUserButton.MouseLeftButtonDown
        If ThisUser IsNot Nothing Then
            ' Only full admins and users with user management rights may delete; the target's own
            ' admin status is checked next.
            Dim userRights = PerformAdminCheck()
            If userRights = LoggedInUserRights.FullAdmin Or userRights = LoggedInUserRights.NonAdminWithUserManagement Then
                PerformDeleteAndChecks()
            Else
                MessageBox.Show("Unable to delete user as you do not have the permission to delete users.", "Delete User", MessageBoxButton.OK, MessageBoxImage.Information)
            End If
        Else
            MessageBox.Show("Please select a user first", "Delete User", MessageBoxButton.OK, MessageBoxImage.Information)
        End If
    End Sub

    ''' <summary>
    ''' Collects the DepartmentID of every node whose CheckState differs from the enum's default
    ''' value. It descends into all children whether or not the parent is checked.
    ''' </summary>
    Private Sub CheckDepartments(ByRef selectedDepartments As ObservableCollection(Of Integer), ByVal item As Object)
        For Each child As RadTreeViewItem In item.items
            If Not child.CheckState = Nothing Then
                selectedDepartments.Add(CType(child.Tag, CompanyDepartmentResult).DepartmentID)
            End If
            If child.HasItems Then
                CheckDepartments(selectedDepartments, child)
            End If
        Next
    End Sub

    Private Sub UserSaved(sender As Object, e As UserManagementServiceConnector.UserManagementSvc.UserFunctionsCompletedEventArgs) Handles _newUserService.UserFunctionsCompleted
        ' Delete replies are handled by DeleteUserComplete.
        If ThisUser.Method = MethodTypeProcedure.Delete Then Exit Sub
        ' The id used for the follow-on calls comes from the reply for a new account and from
        ' _user for an existing one.
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Success Then
            _userSaveId = 0

            'new user
            If _user Is Nothing Then
                _userSaveId = e.Result.UserID
            Else
                _userSaveId = _user.UserID
            End If

            _newAssignedForms.Clear()
            ' The full list of checked form ids is sent, not just the changes.
            LookForSelectedForms(FormsTreeView)

            Dim newList = New AssignFormList With {.CompanyID = _userCredentials.CompanyID, .UserID = _userSaveId, .FormID = _newAssignedForms, .Security = New FormsCreatorServiceConnector.FormsCreatorSvc.SecurityClass With {.Encryption = _userCredentials.UserSecurity.Encryption, .Transaction = _userCredentials.UserSecurity.Transaction, .UserName = _userCredentials.UserSecurity.ParentUserName, .Password = _userCredentials.UserSecurity.ParentPassword}}
            ' The reply goes to SavedAssignedForms, which sends the metadata allocations. In bulk
            ' mode the next row is then sent straight away, without waiting for this row's form
            ' assignment reply.
            newCreatorNewService.ListFormsFunctionsAsync(newList)

            'Check for bulk users to save
            If _bulk Then SaveBulkUser()

        Else
            ' Saving again resends the same row, or the username as typed.
            If _bulk Then
                ' Stepping back makes the next Save resend this failing row.
                _userCount -= 1
            ElseIf _newUser Then
                ' Drops the prefix and hyphen: with prefix ABC, Substring(4) turns ABC-jsmith back
                ' into jsmith.
                ThisUser.AccessDetails.UserName = ThisUser.AccessDetails.UserName.Substring(Len(Globals.CompanyPrefix) + 1)
            End If
            If e.Error IsNot Nothing Then
                MessageBox.Show(e.Error.ToString(), "User Details", MessageBoxButton.OK, MessageBoxImage.Error)
                _main.BusyIndicator.IsBusy = False
            Else
                Dim errorString As String = e.Result.Errors.Aggregate("", Function(current, term) current + term.ErrorText & vbCrLf)
                MessageBox.Show(errorString, "User Details", MessageBoxButton.OK, MessageBoxImage.Error)
                _main.BusyIndicator.IsBusy = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Second save step: once forms are assigned, the metadata allocations for _userSaveId are
    ''' sent, and the reply goes to MetaDataAllocationsSetCompleted.
    ''' </summary>
    Private Sub SavedAssignedForms(sender As Object, e As ListFormsFunctionsCompletedEventArgs) Handles newCreatorNewService.ListFormsFunctionsCompleted
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then

            ' Save the user's metadata allocations.
            Dim request As New MetaDataAllocationsSetRequest
            request.SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData
            ' The checkbox states are read at this point, not when Save was clicked.
            request.MetaDataAllocations = Me.FindMetaDataAllocations(Me._userSaveId)
            Me.newFormsManagerService.MetaDataAllocationsSetAsync(request)
        Else
            If e.Error IsNot Nothing Then
                MessageBox.Show(e.Error.ToString(), "User Details", MessageBoxButton.OK, MessageBoxImage.Error)
                _main.BusyIndicator.IsBusy = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Last save step: shows a toast, returns to the users list, refreshes it and removes this
    ''' screen's breadcrumb.
    ''' </summary>
    Private Sub MetaDataAllocationsSetCompleted(sender As Object, e As MetaDataAllocationsSetCompletedEventArgs) Handles newFormsManagerService.MetaDataAllocationsSetCompleted
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then

            If _newUser Then
                Themes.ToastMessage.ShowToast("User Creation", "User " & ThisUser.UserDetail.FirstName & " " & ThisUser.UserDetail.LastName & " created successfully")
            Else
                Themes.ToastMessage.ShowToast("User Update", "User " & ThisUser.UserDetail.FirstName & " " & ThisUser.UserDetail.LastName & " updated successfully")
            End If

            _main.MainContentControl.Content = _myUsers
            _myUsers.Refresh()
            Globals.RemoveBreadCrumb(_main.BreadCrumbStackPanel)
        Else
            If e.Error IsNot Nothing Then
                MessageBox.Show(e.Error.ToString(), "User Details", MessageBoxButton.OK, MessageBoxImage.Error)
                _main.BusyIndicator.IsBusy = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' This routine will update the _userAllocations collection based on the settings of the form's metadata checked controls.
    ''' </summary>
    ''' <param name="userId">The id of the user for whom the metadata allocations are being recorded.</param>
    ''' <remarks></remarks>
    Private Function FindMetaDataAllocations(ByVal userId As Integer) As ObservableCollection(Of MetaDataAllocation)
        ' First makes sure an allocation exists for each standard id 1 to 4 and sets it from its
        ' checkbox. Then it sets the user-defined ones, ids above 4, from the StkItemMetas
        ' checkboxes. If _userAllocations was never recalled it is Nothing, the first lookup
        ' throws, and the Catch returns Nothing.
        Try
            ' Populate the metadata allocation for each standard types.
            Dim personalAllocation As Object = Me._userAllocations.FirstOrDefault(Function(x) x.MetaDataId = 1)
            If personalAllocation Is Nothing Then
                personalAllocation = New MetaDataAllocation With {.MetaDataId = 1, .UserId = userId}
                Me._userAllocations.Add(personalAllocation)
            End If
            personalAllocation.Active = Me.ChkPerson.IsChecked

            Dim companyAllocation = Me._userAllocations.FirstOrDefault(Function(x) x.MetaDataId = 2)
            If companyAllocation Is Nothing Then
                companyAllocation = New MetaDataAllocation With {.MetaDataId = 2, .UserId = userId}
                Me._userAllocations.Add(companyAllocation)
            End If
            companyAllocation.Active = Me.ChkCompany.IsChecked

            Dim buildingAllocation = Me._userAllocations.FirstOrDefault(Function(x) x.MetaDataId = 3)
            If buildingAllocation Is Nothing Then
                buildingAllocation = New MetaDataAllocation With {.MetaDataId = 3, .UserId = userId}
                Me._userAllocations.Add(buildingAllocation)
            End If
            buildingAllocation.Active = Me.ChkBuilding.IsChecked

            Dim itemAllocation = Me._userAllocations.FirstOrDefault(Function(x) x.MetaDataId = 4)
            If itemAllocation Is Nothing Then
                itemAllocation = New MetaDataAllocation With {.MetaDataId = 4, .UserId = userId}
                Me._userAllocations.Add(itemAllocation)
            End If
            itemAllocation.Active = Me.ChkItem.IsChecked

            ' Analyse the user metadata checkboxes.
            Dim userCheckboxes As List(Of UserMetaData) = (From chk As CheckBox In StkItemMetas.Children
                                                           Where chk.IsChecked.GetValueOrDefault
                                                           Select CType(chk.Tag, UserMetaData)).ToList

            ' Add the default and all user-defined allocations.
            If Not itemAllocation.Active Then
                ' If the default item type has been inactivated, inactivate every user defined type as well.
                For Each alloc As MetaDataAllocation In Me._userAllocations
                    ' The item type gates every user-defined type: with Item unchecked, a checked
                    ' template such as id 7 is still saved inactive, and no new allocations are
                    ' added.
                    If alloc.MetaDataId > 4 Then
                        alloc.Active = False
                    End If
                Next
            Else
                For Each alloc As MetaDataAllocation In Me._userAllocations
                    ' Update the status of this metadata allocation if - and only if - it is a user-defined metadata type.
                    If alloc.MetaDataId <= 4 Then Continue For

                    ' An existing user-defined allocation is active only if its template checkbox
                    ' is checked; one with no checkbox at all is deactivated.
                    Dim userCheckBox = userCheckboxes.FirstOrDefault(Function(x) x.Id = alloc.MetaDataId)
                    If userCheckBox Is Nothing Then
                        alloc.Active = False
                    Else
                        alloc.Active = True
                    End If
                Next

                ' Walk the user-defined metadata checkboxes to find types that are not in the allocations list.
                For Each metaData As UserMetaData In Me._userAssignedMetaData
                    ' A template without an allocation gets a new active one only when checked;
                    ' for example, checking template 9 adds id 9 as active. Unchecked templates
                    ' are not added.
                    Dim alloc = Me._userAllocations.FirstOrDefault(Function(x) x.MetaDataId = metaData.Id)
                    If alloc IsNot Nothing Then
                        ' If the checkbox is active, update the allocation's status.
                        alloc.Active = userCheckboxes.Any(Function(x) x.Id = metaData.Id)
                    ElseIf userCheckboxes.Any(Function(x) x.Id = metaData.Id) Then
                        ' The checkbox is checked but there is no allocation for this type, so add it.
                        itemAllocation = New MetaDataAllocation With {.MetaDataId = metaData.Id, .UserId = userId, .Active = True}
                        ' itemAllocation is reused here as a scratch variable; the item type's own
                        ' Active value was already set above.
                        Me._userAllocations.Add(itemAllocation)
                    End If
                Next
            End If

            For Each alloc As MetaDataAllocation In Me._userAllocations
                ' Every entry is stamped with the saved id, which covers a new user whose
                ' allocations were recalled before an id existed.
                alloc.UserId = userId
            Next

            Return Me._userAllocations
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Collects the FormIDs of form nodes whose CheckState differs from the enum default,
    ''' descending only through non-form nodes. A form checked under two groups is added twice.
    ''' </summary>
    Private Sub LookForSelectedForms(ByVal treeItem As Object)
        For Each item As RadTreeViewItem In treeItem.Items
            If TypeOf item.Tag Is FormStructureClass Then
                If Not item.CheckState = Nothing Then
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
    ''' Replaces ThisUser with the recalled user, then re-applies the target id and the caller's
    ''' company, parent id and security so later saves and deletes carry them. The department tree,
    ''' postcodes and form chain start only after this reply.
    ''' </summary>
    Private Sub UserDetail(sender As Object, e As UserManagementServiceConnector.UserManagementSvc.UserDetailCompletedEventArgs) Handles _newUserService.UserDetailCompleted
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then

            ThisUser = e.Result.Users
            ' Marked active so a save keeps the account active; DeleteUserCall is the only place
            ' in this class that clears it.
            ThisUser.UserDetail.Active = True
            ThisUser.UserID = _user.UserID
            ThisUser.CompanyID = _userCredentials.CompanyID
            ThisUser.ParentUserID = _userCredentials.UserID
            ThisUser.UserSecurity = _userCredentials.UserSecurity

            ThisUser.AccessDetails.UserName = e.Result.Users.AccessDetails.UserName
            ThisUser.AccessDetails.AdminAccount = e.Result.Users.AccessDetails.AdminAccount

            ThisUser.Permissions = e.Result.Users.Permissions

            PopulateUserTree()
            PopulatePostcodes()
            _main.BusyIndicator.IsBusy = False
            GetForms()
        Else
            ' Without the loaded details there is nothing to save.
            SaveUserButton.IsEnabled = False
            _main.BusyIndicator.IsBusy = False
            MessageBox.Show("There was a problem retrieving the user details", "User Manager", MessageBoxButton.OK)
        End If
        ' Runs on both branches. Only the edit path reaches it, so a new user's access checkboxes
        ' keep their initial state.
        EnableDisableCheckFields()
    End Sub

    ''' <summary>
    ''' Reverse of GetPostcodes: "AB1,CD2" gives two boxes, and an empty value gives none.
    ''' </summary>
    Private Sub PopulatePostcodes()
        If Not String.IsNullOrEmpty(ThisUser.UserDetail.PostcodeCov) Then
            Dim postcodeList = ThisUser.UserDetail.PostcodeCov.Split(",").ToList()
            For Each postcode As String In postcodeList
                MyPostcode.Items.Add(New TextBox() With {.Text = postcode, .Width = 100})
            Next
        End If
    End Sub

    Private Sub DeletePostcodeButton_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs) Handles DeletePostcodeButton.MouseLeftButtonDown
        If Not MyPostcode.SelectedItem Is Nothing Then
            ' Removing the box removes its postcode from the next GetPostcodes result.
            MyPostcode.Items.Remove(MyPostcode.SelectedItem)
        End If
    End Sub

    Private Sub NewPostcodeButton_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs) Handles NewPostcodeButton.MouseLeftButtonDown
        MyPostcode.Items.Add(New TextBox() With {.Width = 100})
    End Sub

    ''' <summary>
    ''' Shared hover handler; every element listed in Handles must be a Border, or the cast throws.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles PasswordUerButton.MouseEnter, NewPostcodeButton.MouseEnter, SaveUserButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212)) 'highlight blue
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles PasswordUerButton.MouseLeave, NewPostcodeButton.MouseLeave, SaveUserButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218)) 'normal blue
    End Sub

    ''' <summary>
    ''' Leaves without saving after confirmation; the users list is shown again but not refreshed.
    ''' </summary>
    Private Sub CancelUerButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles CancelUerButton.MouseDown
        Dim result As MsgBoxResult
        result = MsgBox("Do you want to exit without saving the user's details", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "User Details")

        If result = MsgBoxResult.Yes Then
            _main.MainContentControl.Content = _myUsers
            Globals.RemoveBreadCrumb(_main.BreadCrumbStackPanel)
        End If
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles CancelUerButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray) 'highlight gray
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles CancelUerButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray) 'normal gray
    End Sub

    Private Sub Delete_MouseEnter(sender As Object, e As MouseEventArgs) Handles DeletePostcodeButton.MouseEnter, DeleteUserButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(184, 83, 83)) 'highlight red
    End Sub

    Private Sub Delete_MouseLeave(sender As Object, e As MouseEventArgs) Handles DeletePostcodeButton.MouseLeave, DeleteUserButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(128, 0, 0)) 'normal red
    End Sub

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Switches the permission area to the additional panels; showPrimaryPermissons switches it
    ''' back.
    ''' </summary>
    Private Sub showAdditionalPermissons_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs)
        PrimaryStackPanel1.Visibility = Windows.Visibility.Collapsed
        PrimaryStackPanel2.Visibility = Windows.Visibility.Collapsed

        AdditionalStackPanel1.Visibility = Windows.Visibility.Visible
        AdditionalStackPanel2.Visibility = Windows.Visibility.Visible
    End Sub

    Private Sub showPrimaryPermissons_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs)
        PrimaryStackPanel1.Visibility = Windows.Visibility.Visible
        PrimaryStackPanel2.Visibility = Windows.Visibility.Visible

        AdditionalStackPanel1.Visibility = Windows.Visibility.Collapsed
        AdditionalStackPanel2.Visibility = Windows.Visibility.Collapsed
    End Sub

    ''' <summary>
    ''' Used by the ThisUser setter to announce a replaced user object.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Both this handler and UserSaved handle UserFunctionsCompleted, so both run on every save
    ''' reply and every delete reply. Only this one looks at currentAction. DeleteUserCall is the
    ''' only place that sets it, and it is reset when the delete reply arrives.
    ''' </summary>
    Private Sub newUserService_UserFunctionsCompleted(sender As Object, e As UserManagementServiceConnector.UserManagementSvc.UserFunctionsCompletedEventArgs) Handles _newUserService.UserFunctionsCompleted

        ' Any value other than Delete is ignored here; UserSaved deals with save replies.
        Select Case currentAction
            Case MethodTypeProcedure.Delete
                ' Reset before handling, so the next save reply is not treated as a delete.
                currentAction = MethodTypeProcedure.Recall
                Me.DeleteUserComplete(sender, e)
        End Select
    End Sub

    ''' <summary>
    ''' Success here means no transport error and an empty Errors list, not the Success flag. On
    ''' success it raises DeleteUserSuccessFul; this control does not navigate away itself.
    ''' </summary>
    Private Sub DeleteUserComplete(ByVal sender As Object, ByVal e As UserManagementServiceConnector.UserManagementSvc.UserFunctionsCompletedEventArgs)
        _main.BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Errors.Count = 0 Then
            Themes.ToastMessage.ShowToast("User Management", "User deleted successfully")
            OnUserDeletedSuccess()
        Else
            If Not e.Error Is Nothing Then
                MessageBox.Show(e.Error.ToString(), "User Details", MessageBoxButton.OK, MessageBoxImage.Error)
                _main.BusyIndicator.IsBusy = False
            Else
                Dim errorString As String = e.Result.Errors.Aggregate("", Function(current, term) current + term.ErrorText & vbCrLf)
                MessageBox.Show(errorString, "User Details", MessageBoxButton.OK, MessageBoxImage.Error)
                _main.BusyIndicator.IsBusy = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rights tiers of the signed-in account, as worked out by PerformAdminCheck.
    ''' </summary>
    Private Enum LoggedInUserRights
        FullAdmin
        NonAdminWithUserManagement
        NonAdmin
    End Enum

    ''' <summary>
    ''' Full admins may change studio, mobile and admin access. Users with user management may
    ''' change studio and mobile access only for non-admin accounts, and never the admin flag.
    ''' Anyone else may change none of them.
    ''' </summary>
    Private Sub EnableDisableCheckFields()
        Dim userRights = PerformAdminCheck()


        If userRights = LoggedInUserRights.FullAdmin Then
            StudioCheckBox.IsEnabled = True
            MobileCheckBox.IsEnabled = True
            cbxAdmin.IsEnabled = True
        ElseIf userRights = LoggedInUserRights.NonAdminWithUserManagement Then
            If ThisUser.AccessDetails.AdminAccount = True Then
                StudioCheckBox.IsEnabled = False
                MobileCheckBox.IsEnabled = False
                cbxAdmin.IsEnabled = False
            Else
                StudioCheckBox.IsEnabled = True
                MobileCheckBox.IsEnabled = True
                cbxAdmin.IsEnabled = False
            End If

        Else
            StudioCheckBox.IsEnabled = False
            MobileCheckBox.IsEnabled = False
            cbxAdmin.IsEnabled = False
        End If
    End Sub

    ''' <summary>
    ''' An admin account wins over permissions: an admin without CanViewuser is still FullAdmin, and
    ''' a non-admin with CanViewuser gets NonAdminWithUserManagement.
    ''' </summary>
    Private Function PerformAdminCheck() As LoggedInUserRights
        If _userCredentials.AccessDetails.AdminAccount = True Then
            'full admin
            Return LoggedInUserRights.FullAdmin
        Else
            If _userCredentials.Permissions.CanViewuser = True Then
                'this user has a number of other rights including usermangement
                Return LoggedInUserRights.NonAdminWithUserManagement
            Else
                'non admin with little to no rights
                Return LoggedInUserRights.NonAdmin
            End If
        End If

    End Function

    ''' <summary>
    ''' Both checks are synchronous service calls made on the UI thread, and any failed check
    ''' refuses the delete with a message.
    ''' </summary>
    Private Sub PerformDeleteAndChecks()

        ' The target account is passed, so it is the target's admin status that is checked, not
        ' the caller's.
        Dim deleteUserCheck As AdminCheckResult = _newUserService.CheckIfUserIsCompanyAdmin(ThisUser)
        If deleteUserCheck.Success = True Then
            If deleteUserCheck.IsUserAdmin = True Then
                'it is user and admin
                'check if there are other admins
                Dim checkForOtherAdmins As AdminCheckResult = _newUserService.CheckForOtherAdminsInCompany(ThisUser)
                If checkForOtherAdmins.Success = True Then
                    ' An admin can be deleted only when at least one other admin remains; with
                    ' NumAlterateAdmins at 0 the delete is refused.
                    If checkForOtherAdmins.NumAlterateAdmins > 0 Then
                        'there are other admins
                        Dim adminFullName As String = ThisUser.UserDetail.FirstName & " " & ThisUser.UserDetail.LastName
                        Dim adminConfirm As MessageBoxResult = MessageBox.Show("Do you want to delete the user " & adminFullName & "?", "Delete User", MessageBoxButton.YesNo, MessageBoxImage.Question)
                        If adminConfirm = MessageBoxResult.Yes Then DeleteUserCall()
                    Else
                        MessageBox.Show("Unable to delete as this would leave no admins for the company.", "Unable to delete", MessageBoxButton.OK, MessageBoxImage.Information)
                    End If
                Else
                    MessageBox.Show("Unable to delete as number of alternative admins could not be checked.", "Unable to delete", MessageBoxButton.OK, MessageBoxImage.Information)
                End If
            Else
                'not admin delete the user
                Dim userFullName As String = ThisUser.UserDetail.FirstName & " " & ThisUser.UserDetail.LastName
                Dim userConfirm As MessageBoxResult = MessageBox.Show("Do you want to delete the user " & userFullName & "?", "Delete User", MessageBoxButton.YesNo, MessageBoxImage.Question)
                If userConfirm = MessageBoxResult.Yes Then DeleteUserCall()
            End If
        Else
            'could not be identified as admin or not
            MessageBox.Show("Unable to delete as the status of the selected user could not be determined.", "Unable to delete", MessageBoxButton.OK, MessageBoxImage.Information)
        End If

    End Sub

    ''' <summary>
    ''' Method Delete makes UserSaved ignore the reply, and currentAction Delete routes it to
    ''' DeleteUserComplete. Both are set before the call so the reply sees them.
    ''' </summary>
    Private Sub DeleteUserCall()


        ThisUser.Method = MethodTypeProcedure.Delete
        ' The account is sent as inactive along with the Delete method.
        ThisUser.UserDetail.Active = False
        currentAction = MethodTypeProcedure.Delete
        _newUserService.UserFunctionsAsync(ThisUser)
        _main.BusyIndicator.IsBusy = True
    End Sub

    ''' <summary>
    ''' Raised once a delete reply reports no errors.
    ''' </summary>
    Public Event DeleteUserSuccessFul As EventHandler(Of EventArgs)

    Protected Sub OnUserDeletedSuccess()

        RaiseEvent DeleteUserSuccessFul(Me, New EventArgs)

    End Sub

End Class

''' <summary>
''' One spreadsheet row from OpenExcelSheet; the properties follow columns 1 to 8 in declaration
''' order, Title first and Username last.
''' </summary>
Public Class BulkUser
    Property Title As String
    Property Firstname As String
    Property Surname As String
    Property Email As String
    Property Mobile As String
    Property Telephone As String
    Property Department As String
    Property Username As String
End Class
