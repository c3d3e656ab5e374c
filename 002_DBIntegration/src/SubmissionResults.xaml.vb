' Shows a grid of the company's integration submissions and lets the user send selected ones to
' the DB integration service. A refresh starts with GetCompanyIntegrationSubmissionsAsync and
' finishes in its completed handler, which refills the shared submissionList and clears the busy
' indicator. Submitting passes each selected row through a chain of steps. It fetches the filled
' form's JSON, normalises its date fields against the form structure and appends instance and user
' details under keys -1 to -5. It then saves the result and sends the outcome on the row back to
' the forms manager. Each submit, refresh and completed save ends in another grid reload.
#Region " Imports "

Imports System.ServiceModel
Imports System.Windows.Input
Imports Telerik.Windows.Controls.GridView
Imports FormsCreatorServiceConnector.FormsCreatorGlobals
Imports FormsManagerServiceConnector.FormsManagerGlobals
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports DBIntegration.DBIntegrationSvc
Imports FormsManagerServiceConnector
Imports Telerik.Windows.Controls

#End Region

Partial Public Class SubmissionResults

#Region " Fields "

    ''' <summary>
    ''' WithEvents lets the Handles clauses below receive this client's completed events. The client
    ''' serves the synchronous form and structure lookups as well as the asynchronous submission
    ''' list.
    ''' </summary>
    Private WithEvents formsManagerService As FormsManagerSvc.FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance()
    Private WithEvents DBIntegrationService As DBIntegrationServiceClient = NewServiceInstance()
    ''' <summary>
    ''' The same list instance is the grid's ItemsSource after each refresh. The completed handler
    ''' clears and refills it instead of replacing it.
    ''' </summary>
    Private submissionList As New List(Of DBIntegrationSubmissionData)
    ''' <summary>
    ''' Set in the constructor and sent with the structure request in ChangeDateInformation.
    ''' </summary>
    Private _companyID As Integer
    Private _userId As Integer
#End Region

#Region " Constructors "

    Public Sub New(companyId As Integer, userId As Integer)
        Me.InitializeComponent()

        AddHandler btnSelectAll.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler btnSelectAll.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave
        AddHandler btnRefresh.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler btnRefresh.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave
        AddHandler btnSubmitSelected.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler btnSubmitSelected.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave
        ' The load starts before the IDs are stored, which does not matter because UpdateGrid uses
        ' only the shared security data.
        UpdateGrid()
        _companyID = companyId
        _userId = userId
    End Sub


#End Region

#Region " Methods "

    ''' <summary>
    ''' Handles both MouseDown and MouseUp, and Themes.Functions.IsClicked decides whether the event
    ''' counts as a click.
    ''' </summary>
    Private Sub btnSelectAll_Click(sender As Object, e As MouseButtonEventArgs) Handles btnSelectAll.MouseDown, btnSelectAll.MouseUp
        If Themes.Functions.IsClicked(sender, e) Then
            grdSubmissionList.SelectAll()
        End If
    End Sub

    Private Sub btnSubmitSelected_Click(sender As Object, e As MouseButtonEventArgs) Handles btnSubmitSelected.MouseUp, btnSubmitSelected.MouseDown
        If Themes.Functions.IsClicked(sender, e) Then
            myBusyIndicator.IsBusy = True
            Try
                ' Rows are processed one at a time with synchronous service calls. An exception
                ' stops the remaining rows and shows a toast, and the grid is still reloaded
                ' afterwards.
                For Each item In grdSubmissionList.SelectedItems
                    Dim submitItem As DBIntegrationSubmissionData = DirectCast(item, DBIntegrationSubmissionData)
                    With submitItem
                        Dim formData As DataStringResults = formsManagerService.GetFilledForm_ByID(.FilledFormID, FormsManagerServiceConnector.Globals.SecurityData)

                        ' A form that comes back with errors is skipped without changing its row
                        ' or reporting anything.
                        If formData.Errors.Count = 0 Then
                            ' The JSON goes through two rewrites in order: date normalisation,
                            ' then the appended detail keys. Each rewrite parses and reserialises
                            ' the whole document.
                            formData.DataResult = ChangeDateInformation(formData.DataResult, .FormStructureID, .FilledFormID)
                            formData.DataResult = FillOtherDetails(formData.DataResult, submitItem.InstanceName, formData.InstanceId, .FilledFormID)
                            Dim ReturnInfo As DBIntegrationSvc.ReturnResult = DBIntegrationService.SaveFormData(formData.DataResult, .FilledFormID, .FormStructureID, SecurityClass.GetSecurity())

                            Dim submission As New DBIntegrationSubmission
                            ' Status and details are written to the grid row object itself.
                            ' Success only marks it Pending; the Completed colour appears once
                            ' the server reports that status.
                            .Details = ReturnInfo.ResultDetails
                            If ReturnInfo.Success Then
                                .Status = SubmissionStatus.Pending
                            Else
                                .Status = SubmissionStatus.Failed
                            End If
                            submission.SubmissionData = submitItem
                            ' The row object itself, now carrying Status and Details, is wrapped
                            ' and sent back, so the stored submission matches what the grid shows.
                            formsManagerService.UpdateIntegrationSubmission(submission, FormsManagerServiceConnector.Globals.SecurityData)
                        End If
                    End With
                Next
            Catch ex As Exception
                Themes.ToastMessage.ShowErrorToast("An Error Occured Submitting", ex.Message)
            End Try
            UpdateGrid()
        End If
    End Sub

    ''' <summary>
    ''' Looks up the form structure for this filled form, collects the keys of its date and datetime
    ''' fields and rewrites each matching value in formData into a fixed text form.
    ''' </summary>
    Private Function ChangeDateInformation(formData As String, formStructureId As Integer, filledFormId As Integer) As String

        Dim formClass As New FormsManagerSvc.FormManagerClass()

        formClass.ACTIVE = True
        formClass.CreatedOn = Now
        formClass.CompanyId = _companyID
        formClass.UserID = _userId
        formClass.FormDetails = New ObjectModel.ObservableCollection(Of FormsManagerSvc.FormClass)
        formClass.FormDetails.Add(New FormsManagerSvc.FormClass() With {.ACTIVE = True, .FilledFormID = filledFormId, .FormID = formStructureId})
        Dim instance As New FormsManagerSvc.Instance
        formClass.InstanceDetails = instance
        formClass.Security = FormsManagerServiceConnector.Globals.SecurityData
        ' The request carries one FormClass entry, an empty Instance and the current company, user
        ' and security data. The first structure in the reply is treated as the top-level form,
        ' and the full collection is passed on so that subforms can be resolved.
        Dim formsStructure As FormStructureReturn = formsManagerService.ViewStructureData(formClass)

        'This returns the keys of all date or datetime elements
        Dim dateItems As List(Of String) = GetDateItems(formsStructure.FormStructure.First().FormStructure, "", formsStructure.FormStructure)

        Dim dataObject As JObject = JObject.Parse(formData)

        For Each item In dateItems
            If dataObject(item) IsNot Nothing Then ' check if the user has actually placed a date. On the date time element it sems hidden doesnt have to be filled on the form data.
                Dim dateString As String = dataObject(item).ToString().Replace("\", "")

                ' A colon is the only test for a time part: any value containing one is parsed as
                ' a datetime, and everything else as a date.
                If dateString.Contains(":") Then
                    'Its a datetime
                    Dim culture As Globalization.CultureInfo = New Globalization.CultureInfo("en-US")
                    ' Parsing follows en-US rules, while the ToShortDateString and
                    ' ToLongTimeString output follows the current culture of the running thread.
                    Dim datetimeval As Date = DateTime.Parse(dateString, culture)
                    dataObject(item) = $"{datetimeval.ToShortDateString()} {datetimeval.ToLongTimeString()}"
                Else
                    'its a date only
                    If String.IsNullOrEmpty(dateString) = False Then

                        Dim culture As Globalization.CultureInfo = New Globalization.CultureInfo("en-US")
                        Dim datetimeval As Date = Date.Parse(dateString, culture)
                        dataObject(item) = $"{datetimeval.ToLongDateString()}"
                    Else
                        ' An empty date becomes DateTime.MinValue, the same value used below for
                        ' absent keys, so every date key ends up present in the output.
                        dataObject(item) = DateTime.MinValue
                    End If

                End If
            Else
                dataObject.Add(item, DateTime.MinValue)
            End If

        Next

        Return dataObject.ToString

    End Function

    ''' <summary>
    ''' Appends the instance name, current user name, today's long date, instance ID and filled form
    ''' ID under the string keys -1 through -5. JObject.Add throws if a key already exists, so
    ''' formData must not already contain any of them.
    ''' </summary>
    Private Function FillOtherDetails(formData As String, instanceName As String, instanceId As Integer, filledFormId As Integer)

        Dim dataObject As JObject = JObject.Parse(formData)

        dataObject.Add("-1", instanceName)
        dataObject.Add("-2", FormsManagerServiceConnector.Globals.SecurityData.UserName)
        dataObject.Add("-3", Now.ToLongDateString())
        dataObject.Add("-4", instanceId)
        dataObject.Add("-5", filledFormId)

        Return dataObject.ToString()
    End Function

    ''' <summary>
    ''' Walks form_fields recursively and returns the data key of every dateGroup or datetime field,
    ''' with subform names wrapped in brackets as a path. Example: top-level subform T containing
    ''' subform S containing date field d gives prefix T, then T[S], then the key T[S][d].
    ''' </summary>
    Private Function GetDateItems(json As String, prefix As String, structures As ObjectModel.ObservableCollection(Of FormStructureDetails)) As List(Of String)
        Dim ListOfDates As New List(Of String)

        Dim dataObject As JObject = JObject.Parse(json)

        For Each child In dataObject("form_fields").Children

            Dim formmatItem As JProperty = DirectCast(child, JProperty)
            ' For a JProperty, First is its value. Every field value must have a type entry,
            ' because ToString is called on it directly.
            Dim formItemValue As JToken = child.First
            Dim type As String = formItemValue("type").ToString
            If type = "dateGroup" OrElse type = "datetime" Then
                If String.IsNullOrEmpty(prefix) Then
                    ListOfDates.Add($"{formmatItem.Name}")
                Else
                    ListOfDates.Add($"{prefix}[{formmatItem.Name}]")
                End If

            ElseIf type = "subform" Then
                Dim tabId As Integer = 0
                ' tab_id identifies the structure that holds the subform's own fields. Val reads
                ' its leading number, so a non-numeric value gives 0.
                For Each optionItem As JProperty In formmatItem.Value("option")
                    If optionItem.Name = "tab_id" Then
                        Dim tabValue As String = optionItem.Value.ToString()
                        tabId = CInt(Val(tabValue))
                    End If
                Next

                ' Takes the first structure whose FormStrucId equals tabId, and its JSON is then
                ' searched recursively with the extended prefix.
                Dim match = (From b In structures
                             Where b.FormStrucId.Equals(tabId)
                             Select b.FormStructure).FirstOrDefault

                Dim newprefix As String = ""
                If String.IsNullOrEmpty(prefix) Then
                    newprefix = $"{formmatItem.Name}"
                Else
                    newprefix = $"{prefix}[{formmatItem.Name}]"
                End If
                ListOfDates.AddRange(GetDateItems(match, newprefix, structures))

            End If
        Next
        Return ListOfDates
    End Function

    ''' <summary>
    ''' Like the DB integration save completion below, this only reloads the grid.
    ''' </summary>
    Private Sub formsManagerService_DBIntegration_SubmitFormDataCompleted(sender As Object, e As DBIntegration_SubmitFormDataCompletedEventArgs) Handles formsManagerService.DBIntegration_SubmitFormDataCompleted

        UpdateGrid()

    End Sub

    ''' <summary>
    ''' On error or cancellation the list is emptied but ItemsSource is left as it was. The busy
    ''' indicator is cleared in either case.
    ''' </summary>
    Private Sub formsManagerService_GetCompanyIntegrationSubmissionsCompleted(sender As Object, e As GetCompanyIntegrationSubmissionsCompletedEventArgs) Handles formsManagerService.GetCompanyIntegrationSubmissionsCompleted
        Dim results As DBIntegrationSubmissionsResults = Nothing
        If e.Error Is Nothing AndAlso Not e.Cancelled Then results = e.Result
        submissionList.Clear()
        If results IsNot Nothing Then
            For Each Item In results.SubmissionList
                submissionList.Add(Item)
            Next
            ' Resetting ItemsSource to Nothing first makes the grid rebind, because the same List
            ' instance raises no change notifications.
            grdSubmissionList.ItemsSource = Nothing
            grdSubmissionList.ItemsSource = submissionList
        End If
        myBusyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' Makes the double-clicked submission the control's DataContext, so bindings on the control
    ''' resolve against that row.
    ''' </summary>
    Private Sub grdSubmissionList_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles grdSubmissionList.MouseDoubleClick
        If grdSubmissionList.SelectedItem IsNot Nothing Then
            Me.DataContext = grdSubmissionList.SelectedItem
        End If
    End Sub

    ''' <summary>
    ''' Only starts the request; the busy indicator stays on until
    ''' GetCompanyIntegrationSubmissionsCompleted runs.
    ''' </summary>
    Private Sub UpdateGrid()
        myBusyIndicator.IsBusy = True
        formsManagerService.GetCompanyIntegrationSubmissionsAsync(FormsManagerServiceConnector.Globals.SecurityData)
    End Sub

    Private Sub DBIntegrationService_SaveFormDataCompleted(sender As Object, e As DBIntegrationSvc.SaveFormDataCompletedEventArgs) Handles DBIntegrationService.SaveFormDataCompleted
        UpdateGrid()
    End Sub

    Private Sub btnRefresh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles btnRefresh.MouseDown, btnRefresh.MouseUp
        If Themes.Functions.IsClicked(sender, e) Then
            UpdateGrid()
        End If

    End Sub

#End Region

End Class
