' Loads street-works rows from a spreadsheet into a grid, lets the user assign each row to a user
' by drag and drop, and turns each assigned row into a saved form through the forms service. The
' constructor filters and deep-copies the offered users and restores any rows saved earlier to
' import.xml under the user's Documents folder; Save_Click writes the current rows back there.
' Reading the workbook runs on a BackgroundWorker that refills _importLine, and its completion
' handler rebinds the grid to that collection. Importing is a chain: ProcessStreetWorks sends one
' row at a time, and the SaveCompleted handler calls it again after each successful save until no
' assigned, unprocessed row is left, then closes the hosting dialog with a true result.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.Serialization
Imports System.Windows
Imports System.Windows.Media
Imports System.Xml.Serialization
Imports CompanyManagementServiceConnector.CompanyManagementSvc
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Newtonsoft.Json.Linq
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.GridView
Imports Telerik.Windows.Controls.Navigation
Imports Telerik.Windows.DragDrop
Imports Telerik.Windows.DragDrop.Behaviors
Imports UserManagementServiceConnector
Imports UserManagementServiceConnector.UserManagementSvc

Public Class CsvImport
    ''' <summary>
    ''' Copies of the users that belong to department 6, 14 or 15; a drop onto a job row reads the
    ''' UserID and names from these copies.
    ''' </summary>
    Private Property MyUsers As New ObservableCollection(Of UserResult)

    ''' <summary>
    ''' Rows shown in the import grid, filled from import.xml or the spreadsheet, changed by the
    ''' drag-and-drop and clear handlers, and written back by Save_Click. A UserId above zero marks
    ''' a row for import, and Processed marks it as already sent.
    ''' </summary>
    Private _importLine As New ObservableCollection(Of StreetWorks)
    ''' <summary>
    ''' Path chosen in the open dialog, read later by the background worker.
    ''' </summary>
    Private _file As String
    ''' <summary>
    ''' Number of rows with a user assigned when Import was pressed, held as an Integer inside an
    ''' Object.
    ''' </summary>
    Private _toProcess As Object = 0
    ''' <summary>
    ''' Count of saves started during the current import run, raised by one for each row sent.
    ''' </summary>
    Private _noProcessing As Object = 0
    ''' <summary>
    ''' Row whose save is in flight, kept so that a failed save can clear its Processed flag.
    ''' </summary>
    Private _currentJob As StreetWorks
    Private _userCredentials As UserClass
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can attach to the service completion
    ''' events.
    ''' </summary>
    Private WithEvents newUserService As UserClient = UserManagementServiceInstance.GetNewInstance
    Private _departments As ObservableCollection(Of UserManagementSvc.CompanyDepartmentResult)
    Private WithEvents _newFormsManagerService As FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance
    Private WithEvents _newCompanyService As CompanyManagementClient = CompanyManagementServiceConnector.CompanyManagementServiceInstance.GetNewInstance

    ''' <summary>
    ''' Takes the full user list, but only the filtered copies are displayed.
    ''' </summary>
    Public Sub New(users As ObservableCollection(Of UserResult))

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' Add the user object
        For Each ur In users.ToList
            For Each dp In ur.Departments
                ' A user is kept if any of their departments has ID 6, 14 or 15; Exit For stops
                ' after the first match, so each user is added once.
                If (dp.DepartmentID.Equals(6) Or dp.DepartmentID.Equals(14) Or dp.DepartmentID.Equals(15)) Then
                    ' A deep copy, so the list holds its own objects rather than those in the
                    ' caller's collection.
                    MyUsers.Add(Clone(ur))
                    Exit For
                End If
            Next
        Next
        UserListView.ItemsSource = MyUsers

        'Check if previous imports saved
        Dim strSavePath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & "Formation\Import\"
        'always a good idea to check for paths
        If Not Directory.Exists(strSavePath) Then
            ' The folder is created here, and Save_Click relies on it because it does not check
            ' for the folder before writing import.xml.
            Directory.CreateDirectory(strSavePath)
        End If
        If File.Exists($"{strSavePath}import.xml") Then
            Dim serializer As New XmlSerializer(GetType(ObservableCollection(Of StreetWorks)))

            Using fs As FileStream = File.OpenRead($"{strSavePath}import.xml")
                ' Replaces the empty collection with the saved rows, including their user
                ' assignments and Processed flags, so an unfinished import can be resumed.
                _importLine = DirectCast(serializer.Deserialize(fs), ObservableCollection(Of StreetWorks))
            End Using
            GrdImport.ItemsSource = _importLine
        End If

        ' Registers the two drag sources: jobs from the grid and users from the list. The Drop
        ' handlers below tell them apart by the payload key each source sets.
        DragDropManager.AddDragInitializeHandler(GrdImport, AddressOf Me.OnDragInitializeJobs)
        DragDropManager.AddDragInitializeHandler(UserListView, AddressOf Me.OnDragInitializeUsers)
    End Sub

    ''' <summary>
    ''' Returns a deep copy by writing the user through a DataContractSerializer into memory and
    ''' reading it back. The stream is rewound to the start before the read.
    ''' </summary>
    Public Function Clone(userResult As UserResult) As UserResult
        Using stream = New MemoryStream()
            Dim serializer = New DataContractSerializer(GetType(UserResult))
            serializer.WriteObject(stream, userResult)
            stream.Seek(0, SeekOrigin.Begin)
            Return DirectCast(serializer.ReadObject(stream), UserResult)
        End Using
    End Function

    ''' <summary>
    ''' Stores the company departments when the user service returns them. The busy indicator is
    ''' cleared first, so it goes off whether or not the call failed; an error or a null result
    ''' leaves _departments as it was.
    ''' </summary>
    Private Sub GetDepartments(sender As Object, e As UserManagementSvc.CompanyDepartmentsListGetbyCompanyIdCompletedEventArgs) Handles newUserService.CompanyDepartmentsListGetbyCompanyIdCompleted
        BusyIndicator.IsBusy = False
        Try
            If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
                _departments = e.Result
            End If
        Catch ex As Exception
            BusyIndicator.IsBusy = False
        End Try
    End Sub

    ''' <summary>
    ''' Starts a drag from the import grid. The payload holds the grid's SelectedItems under the key
    ''' "DragData", so every selected job moves together.
    ''' </summary>
    Private Sub OnDragInitializeJobs(sender As Object, args As DragInitializeEventArgs)
        args.AllowedEffects = DragDropEffects.All
        Dim payload As IDragPayload = DragDropPayloadManager.GeneratePayload(Nothing)

        Dim data As ObservableCollection(Of Object) = GrdImport.SelectedItems
        payload.SetData("DragData", data)

        args.Data = payload
    End Sub

    Private Sub OnDragInitializeUsers(sender As Object, args As DragInitializeEventArgs)
        args.AllowedEffects = DragDropEffects.All
        Dim payload As IDragPayload = DragDropPayloadManager.GeneratePayload(Nothing)

        ' The user is the data context of the element where the drag began, which is the row under
        ' the pointer rather than the list's current selection.
        Dim data = DirectCast(args.OriginalSource, FrameworkElement).DataContext
        payload.SetData("UserData", data)

        args.Data = payload
    End Sub


    ''' <summary>
    ''' While a user is dragged over the grid, selects the job row under the pointer so it is clear
    ''' which row the drop will change. Drags that carry jobs instead are ignored here.
    ''' </summary>
    Private Sub GrdImport_DragOver(sender As Object, e As System.Windows.DragEventArgs) Handles GrdImport.DragOver
        If e.Data.GetData("UserData") IsNot Nothing Then
            Dim testHitTestResult = VisualTreeHelper.HitTest(GrdImport, e.GetPosition(GrdImport))
            ' The hit element is usually a visual inside a cell, so the code walks up to the
            ' containing row; outside any row the result is Nothing and the selection stays as it
            ' was.
            Dim findMyMarker As GridViewRow = testHitTestResult.VisualHit.GetVisualParent(Of GridViewRow)()
            If findMyMarker IsNot Nothing Then
                GrdImport.SelectedItem = findMyMarker.Item
            End If
        End If
    End Sub

    ''' <summary>
    ''' Dropping a user on a job row assigns that one row by writing the user's ID and "First Last"
    ''' name into it. Any exception, such as a payload that is not a UserResult, is swallowed, and
    ''' the drop does nothing further.
    ''' </summary>
    Private Sub GrdImport_Drop(sender As Object, e As System.Windows.DragEventArgs) Handles GrdImport.Drop
        If e.Data.GetData("UserData") IsNot Nothing Then
            Try
                Dim user As UserResult = DirectCast(e.Data.GetData("UserData"), UserResult)

                Dim testHitTestResult = VisualTreeHelper.HitTest(GrdImport, e.GetPosition(GrdImport))
                Dim findMyMarker As GridViewRow = testHitTestResult.VisualHit.GetVisualParent(Of GridViewRow)()
                If Not findMyMarker Is Nothing Then
                    Dim iteml As StreetWorks = CType(findMyMarker.Item, StreetWorks)
                    iteml.UserId = user.UserID
                    iteml.Username = user.FirstName & " " & user.LastName
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Counterpart of GrdImport_DragOver for jobs dragged over the user list: it selects the user
    ''' row under the pointer.
    ''' </summary>
    Private Sub InstanceGridViews_DragOver(sender As Object, e As System.Windows.DragEventArgs) Handles UserListView.DragOver
        If e.Data.GetData("DragData") IsNot Nothing Then
            Dim testHitTestResult = VisualTreeHelper.HitTest(UserListView, e.GetPosition(UserListView))
            Dim findMyMarker As GridViewRow = testHitTestResult.VisualHit.GetVisualParent(Of GridViewRow)()
            If findMyMarker IsNot Nothing Then
                UserListView.SelectedItem = findMyMarker.Item
            End If
        End If
    End Sub

    ''' <summary>
    ''' Dropping jobs on a user row assigns that user to every job in the dragged selection. A drop
    ''' outside any row exits without a change, and exceptions are swallowed.
    ''' </summary>
    Private Sub InstanceGridViews_Drop(sender As Object, e As System.Windows.DragEventArgs) Handles UserListView.Drop
        If e.Data.GetData("DragData") IsNot Nothing Then
            Try
                Dim data = e.Data.GetData("DragData")
                Dim testHitTestResult = VisualTreeHelper.HitTest(UserListView, e.GetPosition(UserListView))
                Dim findMyMarker As GridViewRow = testHitTestResult.VisualHit.GetVisualParent(Of GridViewRow)()
                If findMyMarker Is Nothing Then
                    Exit Sub
                End If
                Dim user As UserResult = CType(findMyMarker.Item, UserResult)
                ' data is typed Object, so this loop and the property sets are late-bound; each
                ' item is expected to be a StreetWorks row.
                For Each item In data
                    item.UserId = user.UserID
                    item.Username = user.FirstName & " " & user.LastName
                Next
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Picks a workbook and starts reading it in the background. The grid is hidden, disabled and
    ''' unbound before the worker starts, because the worker clears and refills _importLine off the
    ''' UI thread; OpenExcelSheetComplete binds it again.
    ''' </summary>
    Private Sub ButtonBase_OnClick(sender As Object, e As RoutedEventArgs)
        Dim Dlg = New System.Windows.Forms.OpenFileDialog With {.Filter = "Excel files (*.xls)|*.xls|All files (*.*)|*.*"}
        If Dlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Dim worker = New BackgroundWorker()
            AddHandler worker.DoWork, AddressOf OpenExcelSheet
            AddHandler worker.RunWorkerCompleted, AddressOf OpenExcelSheetComplete
            ' Set before RunWorkerAsync so the worker reads this path.
            _file = Dlg.FileName
            LblPleaseWait.Visibility = Windows.Visibility.Visible
            GrdImport.Visibility = Windows.Visibility.Collapsed
            GrdImport.IsEnabled = False
            GrdImport.ItemsSource = Nothing
            worker.RunWorkerAsync()
            TxtCsvFile.Text = _file
        End If
    End Sub

    ''' <summary>
    ''' Opens the StreetWorkAdmin control in a fixed-size modal window; this handler waits until
    ''' that window closes.
    ''' </summary>
    Private Sub ButtonBaseAdmin_OnClick(sender As Object, e As RoutedEventArgs)

        Dim wn As New Window With {
                .Content = New StreetWorkAdmin(),
                .Width = 800,
                .Height = 800,
                .ResizeMode = ResizeMode.NoResize,
                .WindowStartupLocation = WindowStartupLocation.CenterScreen,
                .BorderThickness = New Thickness(0),
                .Title = "Admin"
            }
        wn.ShowDialog()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. Opens the workbook through Excel interop, finds the header row,
    ''' then reads one StreetWorks row per sheet row until column 1 is blank, and finally closes
    ''' Excel and releases its objects.
    ''' </summary>
    Private Sub OpenExcelSheet(sender As Object, e As DoWorkEventArgs)
        Try

            ' Earlier rows are dropped before reading, so the grid never mixes two files.
            _importLine.Clear()
            Dim range As Microsoft.Office.Interop.Excel.Range = Nothing
            Dim xlSheets As Microsoft.Office.Interop.Excel.Sheets = Nothing
            Dim xlApp As New Microsoft.Office.Interop.Excel.Application()

            ' Keeps Excel from showing prompts, which no one could answer from the background
            ' thread.
            xlApp.DisplayAlerts = False

            Dim xlWorkBooks As Microsoft.Office.Interop.Excel.Workbooks = xlApp.Workbooks
            Dim xlBook As Microsoft.Office.Interop.Excel.Workbook = xlWorkBooks.Open(_file)
            ' The workbook must have a sheet named "Sheet 1". Any exception in this method is
            ' reported, and the grid then shows whatever rows were read.
            Dim xlWorkSheet As Microsoft.Office.Interop.Excel.Worksheet = xlBook.Worksheets("Sheet 1")

            Dim cont As Boolean = False
            Dim containsHeaders As Boolean = False
            Dim h As Integer = 0
            Dim y As Integer = 1
            ' Last used row in absolute terms: a used range that starts at row 3 with 10 rows
            ' gives 3 + 10 - 1 = 12. This bound applies only to the search for the header row.
            Dim lastRow As Integer = xlWorkSheet.UsedRange.Row + xlWorkSheet.UsedRange.Rows.Count - 1

            ' h is the current row and is raised at the top of each pass. y stays 1, so both the
            ' header search and the stop test look at column 1. For example, a header at row 2
            ' with jobs in rows 3 to 5 and row 6 blank yields three rows.
            While cont = False
                h += 1
                If containsHeaders = False Then
                    If xlWorkSheet.Cells(h, y).value = "work_reference_number" Then
                        containsHeaders = True
                    ElseIf h >= lastRow Then
                        cont = True
                    End If
                Else

                    ' A blank cell in column 1 compares equal to "" and ends the read, so rows
                    ' after the first gap are never read.
                    If xlWorkSheet.Cells(h, y).value = "" Then
                        cont = True
                    Else
                        ' In column 13, contractor and region codes are replaced by names before
                        ' the text is stored as approved_contractor. This calls the company
                        ' service once for every row.
                        Dim holdingString As String = GenerateContractRegionLine(xlWorkSheet.Cells(h, 13).value)
                        ' Columns map to fields by position, 1 to 65 in order. Column 15 holds the
                        ' region list and later becomes the form's Region item.
                        _importLine.Add(New StreetWorks With {
                            .work_reference_number = xlWorkSheet.Cells(h, 1).value,
                            .street_name = xlWorkSheet.Cells(h, 2).value,
                            .area_name = xlWorkSheet.Cells(h, 3).value,
                            .usrn = xlWorkSheet.Cells(h, 4).value,
                            .highway_authority = xlWorkSheet.Cells(h, 5).value,
                            .road_category = xlWorkSheet.Cells(h, 6).value,
                            .works_location = xlWorkSheet.Cells(h, 7).value,
                            .works_location_description = xlWorkSheet.Cells(h, 8).value,
                            .works_location_coordinates = xlWorkSheet.Cells(h, 9).value,
                            .designations_applicable_to_works = xlWorkSheet.Cells(h, 10).value,
                            .promoter_organisation = xlWorkSheet.Cells(h, 11).value,
                            .promoter_contact_details = xlWorkSheet.Cells(h, 12).value,
                            .approved_contractor = holdingString,
                            .contractor_contact_details = xlWorkSheet.Cells(h, 14).value,
                            .additional_contact = xlWorkSheet.Cells(h, 15).value, ' region list
                            .additional_contact_number = xlWorkSheet.Cells(h, 16).value,
                            .additional_contact_email = xlWorkSheet.Cells(h, 17).value,
                            .proposed_start_date = xlWorkSheet.Cells(h, 18).value,
                            .proposed_start_time = xlWorkSheet.Cells(h, 19).value,
                            .proposed_end_date = xlWorkSheet.Cells(h, 20).value,
                            .proposed_end_time = xlWorkSheet.Cells(h, 21).value,
                            .total_works_duration = xlWorkSheet.Cells(h, 22).value,
                            .activity_type = xlWorkSheet.Cells(h, 23).value,
                            .description_of_work = xlWorkSheet.Cells(h, 24).value,
                            .is_an_excavation_required = xlWorkSheet.Cells(h, 25).value,
                            .works_category = xlWorkSheet.Cells(h, 26).value,
                            .project_reference_number = xlWorkSheet.Cells(h, 27).value,
                            .traffic_management_type = xlWorkSheet.Cells(h, 28).value,
                            .assessment_status = xlWorkSheet.Cells(h, 29).value,
                            .is_deemed = xlWorkSheet.Cells(h, 30).value,
                            .footway_closure = xlWorkSheet.Cells(h, 31).value,
                            .is_lane_rental_applicable = xlWorkSheet.Cells(h, 32).value,
                            .is_traffic_management_plan_required = xlWorkSheet.Cells(h, 33).value,
                            .is_environmental_health_notifiable = xlWorkSheet.Cells(h, 34).value,
                            .is_there_collaborative_working = xlWorkSheet.Cells(h, 35).value,
                            .permit_conditions = xlWorkSheet.Cells(h, 36).value,
                            .work_status = xlWorkSheet.Cells(h, 37).value,
                            .deadline_date = xlWorkSheet.Cells(h, 38).value,
                            .permit_status = xlWorkSheet.Cells(h, 39).value,
                            .reasons_for_refusal = xlWorkSheet.Cells(h, 40).value,
                            .assessment_comments = xlWorkSheet.Cells(h, 41).value,
                            .status_changed_date = xlWorkSheet.Cells(h, 42).value,
                            .lane_rental_assessment_outcome_id = xlWorkSheet.Cells(h, 43).value,
                            .lane_rental_assessment_charges_agreed = xlWorkSheet.Cells(h, 44).value,
                            .lane_rental_assessment_charge_band = xlWorkSheet.Cells(h, 45).value,
                            .lane_rental_assessment_chargeable_days = xlWorkSheet.Cells(h, 46).value,
                            .lane_rental_assessment_additional_details = xlWorkSheet.Cells(h, 47).value,
                            .permit_reference_number = xlWorkSheet.Cells(h, 48).value,
                            .assessment_discount = xlWorkSheet.Cells(h, 49).value,
                            .assessment_discount_reason = xlWorkSheet.Cells(h, 50).value,
                            .workstream_prefix = xlWorkSheet.Cells(h, 51).value,
                            .hs2_in_act_limits = xlWorkSheet.Cells(h, 52).value,
                            .hs2_consultation_requested_response_date = xlWorkSheet.Cells(h, 53).value,
                            .hs2_highway_exemption = xlWorkSheet.Cells(h, 54).value,
                            .hs2_is_consent = xlWorkSheet.Cells(h, 55).value,
                            .hs2_is_consultation = xlWorkSheet.Cells(h, 56).value,
                            .hs2_acknowledged = xlWorkSheet.Cells(h, 57).value,
                            .hs2_acknowledged_date_time = xlWorkSheet.Cells(h, 58).value,
                            .ever_modification_requested = xlWorkSheet.Cells(h, 59).value,
                            .is_duration_challenged = xlWorkSheet.Cells(h, 60).value,
                            .actual_start_date = xlWorkSheet.Cells(h, 61).value,
                            .actual_end_date = xlWorkSheet.Cells(h, 62).value,
                            .revoke_reason = xlWorkSheet.Cells(h, 63).value,
                            .reasonable_period_end_date = xlWorkSheet.Cells(h, 64).value,
                            .town = xlWorkSheet.Cells(h, 65).value
                        })
                    End If
                End If
            End While

            xlBook.Close()
            xlApp.UserControl = True
            ' Quit ends the Excel instance. The releases below drop this process's COM references
            ' so they do not keep it alive.
            xlApp.Quit()

            ReleaseObject(range)
            ReleaseObject(xlSheets)
            ' Released from the inner object outward, from the sheet up to the application.
            ReleaseObject(xlWorkSheet)
            ReleaseObject(xlBook)
            ReleaseObject(xlWorkBooks)
            ReleaseObject(xlApp)
        Catch ee As Exception
            MessageBox.Show("There was a problem reading the spreadsheet" & vbNewLine & ee.Message, "Import", MessageBoxButton.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces codes in the contractor text with full names and returns Nothing unchanged for an
    ''' empty cell. Both lists are fetched from the company service synchronously on every call.
    ''' Contractor codes are matched against the original text with case; region codes are matched
    ''' ignoring case. Each replacement works on returnData, so earlier changes carry forward: "C1
    ''' R2", with contractor C1 named Alpha and region R2 named North, becomes "Alpha R2" and then
    ''' "Alpha North".
    ''' </summary>
    Private Function GenerateContractRegionLine(originalline As String) As String
        If originalline Is Nothing Then Return originalline
        Dim contractorList As ContractorResult = _newCompanyService.ListContractors
        Dim regionList As RegionResult = _newCompanyService.ListRegions

        Dim returnData As String = originalline
        For Each ctr As ContractorClass In contractorList.ContractorList
            If originalline.Contains(ctr.Code) Then
                returnData = returnData.Replace(ctr.Code, ctr.Name)
            End If
        Next
        For Each reg As RegionClass In regionList.RegionList
            If originalline.ToLower.Contains(reg.Code.ToLower) Then
                returnData = returnData.Replace(reg.Code, reg.Name)
            End If
        Next

        Return returnData
    End Function

    ''' <summary>
    ''' Runs on the UI thread once the worker ends, whether it succeeded or not, and shows whatever
    ''' _importLine now holds.
    ''' </summary>
    Private Sub OpenExcelSheetComplete(sender As Object, e As RunWorkerCompletedEventArgs)
        LblPleaseWait.Visibility = Windows.Visibility.Collapsed
        GrdImport.Visibility = Windows.Visibility.Visible
        GrdImport.IsEnabled = True
        GrdImport.ItemsSource = _importLine
    End Sub

    ''' <summary>
    ''' Releases a COM wrapper and forces a garbage collection so no stray references keep Excel
    ''' alive. Failures, including a Nothing argument, are caught and ignored.
    ''' </summary>
    Private Sub ReleaseObject(obj As Object)
        Try
            ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub


    ''' <summary>
    ''' Closes the hosting dialog with a false result and discards unsaved edits. This control must
    ''' be the direct content of a Window shown with ShowDialog.
    ''' </summary>
    Private Sub Cancel_Click(sender As Object, e As RoutedEventArgs)
        DirectCast(Parent, Window).DialogResult = False
    End Sub

    ''' <summary>
    ''' Writes all rows, with their assignments and Processed flags, to import.xml so the next
    ''' opening restores them, then closes the dialog with a false result.
    ''' </summary>
    Private Sub Save_Click(sender As Object, e As RoutedEventArgs)
        Dim serializer As New XmlSerializer(GetType(ObservableCollection(Of StreetWorks)))

        Dim strSavePath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & "Formation\Import\"
        'write the file
        If File.Exists($"{strSavePath}import.xml") Then
            File.Delete($"{strSavePath}import.xml")
        End If
        Using fs As FileStream = File.Open($"{strSavePath}import.xml", FileMode.OpenOrCreate, FileAccess.Write)
            serializer.Serialize(fs, _importLine)
        End Using
        DirectCast(Parent, Window).DialogResult = False
    End Sub

    ''' <summary>
    ''' Starts an import run: it counts the assigned rows, resets the send counter and starts the
    ''' save chain. If no row is both assigned and unprocessed, the dialog closes at once with a
    ''' true result.
    ''' </summary>
    Private Sub Import_Click(sender As Object, e As RoutedEventArgs)
        _toProcess = (From p In _importLine Where p.UserId > 0 Select p).ToList.Count
        _noProcessing = 0
        ProcessStreetWorks()
    End Sub

    ''' <summary>
    ''' Unassigns the selected rows and clears Processed so they can be assigned and sent again.
    ''' </summary>
    Private Sub ClearSelected_Click(sender As Object, e As RoutedEventArgs)
        For Each w As StreetWorks In GrdImport.SelectedItems
            w.Username = ""
            w.UserId = 0
            w.Processed = False
        Next
    End Sub

    ''' <summary>
    ''' Does the same as ClearSelected_Click, but for every row.
    ''' </summary>
    Private Sub ClearAll_Click(sender As Object, e As RoutedEventArgs)
        For Each w As StreetWorks In _importLine
            w.Username = ""
            w.UserId = 0
            w.Processed = False
        Next
    End Sub

    ''' <summary>
    ''' Sends the first row that has a user and is not yet processed, then returns; SavedInstance
    ''' calls this again after each successful save. Processed is set before the save so the next
    ''' call moves past this row. When the loop finds nothing left to send, the dialog closes with a
    ''' true result.
    ''' </summary>
    Private Sub ProcessStreetWorks()
        'Gets the next record that needs processd
        For Each fh In _importLine
            If fh.UserId > 0 AndAlso fh.Processed = False Then
                _noProcessing += 1
                ' Builds the form with empty building, person and company records, the global
                ' company ID and default instance status, and the assigned user, and uses the work
                ' reference as the instance name.
                Dim objFilledForm As FormManagerClass = New FormManagerClass With {.Building = New MDProperty, .person = New MDPerson, .Company = New MDCompany, .Item = New ObservableCollection(Of MDItem), .CompanyId = Globals.CompanyId, .UserID = fh.UserId, .ACTIVE = True, .MetaDataType = FormsManagerServiceConnector.FormsManagerSvc.MetaDataTypes.Form, .InstanceDetails = New Instance With {.Active = True, .Name = fh.work_reference_number, .Status = Globals.DefaultInstanceStatusID}}
                objFilledForm.Method = FormsManagerServiceConnector.FormsManagerSvc.FormMethodForm.Form
                objFilledForm.FormDetails = New ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FormClass)
                objFilledForm.InstanceDetails.Notes = ""

                ' The promoter goes into a drop-down item, and MakeMdItem maps it onto one of its
                ' fixed choices.
                objFilledForm.Item.Add(MakeMdItem(FormsManagerServiceConnector.FormsManagerSvc.MetaDataDataType._DropDown, "Zone/Team", fh.promoter_organisation))
                ' Filled with the date of the import in the current culture's short format, not
                ' with a date from the sheet.
                objFilledForm.Item.Add(MakeMdItem(FormsManagerServiceConnector.FormsManagerSvc.MetaDataDataType._DateTime, "Date", Now.ToShortDateString))
                objFilledForm.Item.Add(MakeMdItem(FormsManagerServiceConnector.FormsManagerSvc.MetaDataDataType._Text, "Contractor", fh.approved_contractor))
                objFilledForm.Item.Add(MakeMdItem(FormsManagerServiceConnector.FormsManagerSvc.MetaDataDataType._Text, "End_Date", fh.proposed_end_date))
                objFilledForm.Item.Add(MakeMdItem(FormsManagerServiceConnector.FormsManagerSvc.MetaDataDataType._Text, "Footway_Closure", fh.footway_closure))
                objFilledForm.Item.Add(MakeMdItem(FormsManagerServiceConnector.FormsManagerSvc.MetaDataDataType._Text, "Highway_authority", fh.highway_authority))
                objFilledForm.Item.Add(MakeMdItem(FormsManagerServiceConnector.FormsManagerSvc.MetaDataDataType._Text, "Region", fh.additional_contact))
                ' Joins street, area, town and location description with ", ", skipping any that
                ' are Nothing. For example, street "Main St", no area and town "Town" give "Main
                ' St, Town".
                Dim location As String = fh.street_name

                If fh.area_name IsNot Nothing Then
                    location = location & ", " & fh.area_name
                End If
                If fh.town IsNot Nothing Then
                    location = location & ", " & fh.town
                End If
                If fh.works_location_description IsNot Nothing Then
                    location = location & ", " & fh.works_location_description
                End If

                objFilledForm.Item.Add(MakeMdItem(FormsManagerServiceConnector.FormsManagerSvc.MetaDataDataType._Text, "Location", location))

                objFilledForm.Item.Add(MakeMdItem(FormsManagerServiceConnector.FormsManagerSvc.MetaDataDataType._Text, "Start_Date", fh.proposed_start_date))
                objFilledForm.Item.Add(MakeMdItem(FormsManagerServiceConnector.FormsManagerSvc.MetaDataDataType._Text, "Traffic_Type", fh.traffic_management_type))
                ' Gives works_location, followed by the work description after ", " when a
                ' description is present.
                Dim wrkdesc = fh.works_location
                If fh.description_of_work IsNot Nothing Then
                    wrkdesc = wrkdesc & ", " & fh.description_of_work
                End If
                objFilledForm.Item.Add(MakeMdItem(FormsManagerServiceConnector.FormsManagerSvc.MetaDataDataType._Text, "Works_Description", wrkdesc))
                objFilledForm.Item.Add(MakeMdItem(FormsManagerServiceConnector.FormsManagerSvc.MetaDataDataType._Text, "Works_Ref", fh.work_reference_number))

                ' Attaches form 42, with the JSON from GetJson as its filled data.
                objFilledForm.FormDetails.Add(New FormsManagerServiceConnector.FormsManagerSvc.FormClass With {
                   .ACTIVE = True,
                   .FormID = 42,
                   .FilledFormData = GetJson(fh),
                .FilledFormName = "Street Works Audit",
                 .Status = 0})

                objFilledForm.Security = FormsManagerServiceConnector.Globals.SecurityData
                fh.Processed = True
                _currentJob = fh
                ' The save is asynchronous; its result arrives in SavedInstance, which continues
                ' or stops the chain.
                _newFormsManagerService.SaveAsync(objFilledForm)
                Exit Sub
            End If
        Next
        DirectCast(Parent, Window).DialogResult = True
    End Sub

    ''' <summary>
    ''' Creates an active metadata item. Drop-down items also get the fixed list of region choices,
    ''' and their value is rewritten to one of those choices when it contains a known keyword; text
    ''' that matches no keyword is kept as it is.
    ''' </summary>
    Private Function MakeMdItem(type As MetaDataDataType, description As String, value As String) As MDItem
        Dim item As MDItem = New MDItem With {.Active = True, .Type = type, .Description = description, .Value = value}
        If type.Equals(MetaDataDataType._DropDown) Then
            item.Values = New System.Collections.ObjectModel.ObservableCollection(Of String)
            item.Values.Add("Northumberland & County Durham")
            item.Values.Add("Tyne & Wear")
            item.Values.Add("Teeside")
            item.Values.Add("Yorkshire Dales")
            item.Values.Add("Yorkshire Moors & Wolds")
            item.Values.Add("West Yorkshire")
            item.Values.Add("Humber Estuary")
            item.Values.Add("South Yorkshire")
            item.Values.Add("North Lincolnshire")

            ' Each test below reads the value as already rewritten by the tests above it, so order
            ' matters. "Tyne West" becomes "Tyne & Wear" at the tyne test, and the west test then
            ' sees "tyne & wear" and leaves it alone. Both spellings of Teesside map to the same
            ' choice.
            If item.Value IsNot Nothing Then
                If item.Value.ToLower.Contains("northumberland").ToString.ToLower Then item.Value = "Northumberland & County Durham"
                If item.Value.ToLower.Contains("tyne") Then item.Value = "Tyne & Wear"
                If item.Value.ToLower.Contains("teeside") Then item.Value = "Teeside"
                If item.Value.ToLower.Contains("teesside") Then item.Value = "Teeside"
                If item.Value.ToLower.Contains("dales") Then item.Value = "Yorkshire Dales"
                If item.Value.ToLower.Contains("wolds") Then item.Value = "Yorkshire Moors & Wolds"
                If item.Value.ToLower.Contains("west") Then item.Value = "West Yorkshire"
                If item.Value.ToLower.Contains("humber") Then item.Value = "Humber Estuary"
                If item.Value.ToLower.Contains("south") Then item.Value = "South Yorkshire"
                If item.Value.ToLower.Contains("lincolnshire") Then item.Value = "North Lincolnshire"
            End If
        End If
        Return item
    End Function

    ''' <summary>
    ''' Builds the form data as a JSON object keyed by the strings "5" to "10". Dates are written as
    ''' month/day/year without zero padding, so a start in month 3 on day 5 gives "3/5/" followed by
    ''' the year.
    ''' </summary>
    Private Function GetJson(streetWork As StreetWorks) As String
        Dim myJson As JObject = New JObject()
        myJson.Add("5", streetWork.work_reference_number)
        myJson.Add("6", streetWork.approved_contractor)
        myJson.Add("7", streetWork.usrn)
        myJson.Add("8", $"{streetWork.actual_start_date.Month}/{streetWork.actual_start_date.Day}/{streetWork.actual_start_date.Year}")
        myJson.Add("9", $"{streetWork.actual_end_date.Month}/{streetWork.actual_end_date.Day}/{streetWork.actual_end_date.Year}")
        myJson.Add("10", streetWork.description_of_work)
        Return myJson.ToString
    End Function

    ''' <summary>
    ''' Continues the chain on success. On any failure the current row is marked unprocessed again
    ''' so a later Import sends it, the chain stops, and a message shows either the service's error
    ''' texts or a note that the service is unavailable.
    ''' </summary>
    Private Sub SavedInstance(sender As Object, e As SaveCompletedEventArgs) Handles _newFormsManagerService.SaveCompleted
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Success Then
            ProcessStreetWorks()
        Else
            If _currentJob IsNot Nothing Then _currentJob.Processed = False
            If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then

                ' Joins the error texts, each followed by a newline, starting from an empty
                ' string.
                Dim retMessage As String = e.Result.Errors.Aggregate("", Function(current, term) current + term.errorText & vbNewLine)

                MessageBox.Show("There was a problem saving the details" & vbNewLine & retMessage, "Form Creation", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creation",
                                MessageBoxButton.OK)
            End If
        End If
    End Sub
End Class
