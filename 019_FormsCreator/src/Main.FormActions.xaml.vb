' Hosts the forms designer screen. A single content area shows one view at a time (the forms list,
' a form editor, mapping, designs, history or status management), and a breadcrumb panel records
' the navigation path. Most public actions need the forms list to be shown with a form selected in
' its tree. They then open a modal dialog, replace the content view and add a breadcrumb, or send
' an asynchronous request through the forms creation service. All FormsFunctions replies come back
' through one event, so each caller stores its method in serviceAction before sending, and
' GotFormFunctionsComplete routes the reply by that value. Copy replies and the status list arrive
' through their own events, and shared session state lives in Globals and in MainContentControl,
' whose Tag keeps the root forms list.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Windows.Controls
Imports FormsCreatorServiceConnector
Imports System.Windows
Imports UserManagementServiceConnector.UserManagementSvc
Imports Telerik.Windows.Controls
Imports ImageEditor
Imports RichTextBoxControl
Imports Newtonsoft.Json.Linq
Imports FormsManagerServiceConnector
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports CompanyManagementServiceConnector
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Telerik.Windows
Imports Telerik.Windows.Controls.GridView
Imports Telerik.Windows.Data

Partial Public Class Main
    Inherits UserControl
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Exposed through MyName. The constructor makes this control its own DataContext, so bindings
    ''' to MyName read this value and pick up changes through PropertyChanged.
    ''' </summary>
    Private _myName As String = "Forms Creator"
    Private _allFormsNew As ObservableCollection(Of FormGroupsResult)
    ''' <summary>
    ''' WithEvents lets GetFormStatusList handle FilledFormStatusSelectCompleted through a Handles
    ''' clause. The client is created once, when the field initialises.
    ''' </summary>
    Private WithEvents _formsManagerService As FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance()
    ''' <summary>
    ''' Every FormsFunctions, SaveAs and SaveAsForTracker request in this class goes through this
    ''' one client. All FormsFunctions replies raise the same completed event, so the only thing
    ''' that tells them apart is serviceAction.
    ''' </summary>
    Private WithEvents newFormsService As FormsCreationServiceClient = FormsCreatorServiceConnector.FormsCreatorServiceInstance.GetNewInstance()
    ''' <summary>
    ''' One reader is kept and reused for every form opened in GotFormStructure, where it fills the
    ''' editor's control panel from the parsed form JSON.
    ''' </summary>
    Private _readJSON As New FormDesignReadJSON
    ''' <summary>
    ''' Records which FormsFunctions method was last requested. It must be assigned before
    ''' FormsFunctionsAsync is called. GotFormFunctionsComplete reads it when the reply arrives, so
    ''' it reflects the most recently issued request. A method with no Case there leaves the reply
    ''' unhandled.
    ''' </summary>
    Private serviceAction As FormsCreatorSvc.FormMethodForm

    Public Property MyName As String
        Get
            Return _myName
        End Get
        Set(value As String)
            _myName = value
            RaisePropertyChanged("MyName")
        End Set
    End Property
    ''' <summary>
    ''' Builds the root view and the session state. The Globals company, user and credential values
    ''' are assigned before AllForms is created and before any request is sent, because the requests
    ''' below read Globals.CompanyId. The forms list is stored in both Content and Tag: Content
    ''' changes as the user navigates, while Tag keeps the root list for UpdatedForm to use as the
    ''' parent of a newly created form.
    ''' </summary>
    Public Sub New(userCredential As UserClass)

        ' This call is required by the designer.
        InitializeComponent()
        ' The MyName binding depends on the control being its own DataContext.
        Me.DataContext = Me

        ' Add any initialization after the InitializeComponent() call.
        Globals.CompanyId = userCredential.CompanyID
        Globals.UserId = userCredential.UserID
        Globals.UserCredentials = userCredential
        Dim allF = New AllForms(Me)
        MainContentControl.Content = allF
        MainContentControl.Tag = allF

        Globals.CompanyCredentials.Active = True
        Globals.CompanyCredentials.CompanyID = Globals.CompanyId
        Globals.CompanyCredentials.CompanySecurity = CompanyManagementServiceConnector.Globals.SecurityData

        ' Requests the company's active filled-form statuses. The call returns at once and the
        ' list arrives later in GetFormStatusList, so Globals.FormStatuses is only refreshed once
        ' that reply is handled.
        Dim statusRequest As New FilledFormStatus With {.CompanyID = Globals.CompanyId, .Active = True, .SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData}
        _formsManagerService.FilledFormStatusSelectAsync(statusRequest)
        ' Adds the root breadcrumb for the forms list. Refresh and GetDrafts later relabel the
        ' first child of this panel, and PassthroughRemoveBreadCrumb needs at least one button to
        ' remain in it.
        Globals.AddBreadCrumb("All Forms", allF, BreadCrumbStackPanel, True)

    End Sub

    ''' <summary>
    ''' Routes every FormsFunctionsCompleted reply by serviceAction, not by anything in the reply
    ''' itself. Both read methods open the editor, InsertForm opens the new empty form,
    ''' ReadFormStatus opens status management and both delete methods refresh the list. For
    ''' example, EditForm in draft mode sets ReadFormDraftDesign, so its reply goes to
    ''' GotFormStructure.
    ''' </summary>
    Private Sub GotFormFunctionsComplete(ByVal sender As Object, ByVal e As FormsFunctionsCompletedEventArgs) Handles newFormsService.FormsFunctionsCompleted
        Select Case serviceAction
            Case FormsCreatorSvc.FormMethodForm.ReadFormDesign, FormsCreatorSvc.FormMethodForm.ReadFormDraftDesign
                GotFormStructure(sender, e)
            Case FormsCreatorSvc.FormMethodForm.InsertForm
                UpdatedForm(sender, e)
            Case FormsCreatorSvc.FormMethodForm.ReadFormStatus
                GetStructureForStatus(sender, e)
            Case FormsCreatorSvc.FormMethodForm.DeleteFormDesign, FormsCreatorSvc.FormMethodForm.DeleteFormDraftDesign
                FormStructureDeleted(sender, e)
        End Select
    End Sub
    ''' <summary>
    ''' Replaces Globals.FormStatuses with the FilledFormStatusDetails of each returned item, in
    ''' order. A Nothing result leaves the existing list untouched, while an empty result clears it.
    ''' Any exception while reading the result is caught and ignored, so the user sees no message.
    ''' </summary>
    Private Sub GetFormStatusList(sender As Object, e As FilledFormStatusSelectCompletedEventArgs) Handles _formsManagerService.FilledFormStatusSelectCompleted
        Try
            If e.Result IsNot Nothing Then
                Globals.FormStatuses.Clear()
                For i = 0 To e.Result.Count - 1
                    Globals.FormStatuses.Add(e.Result.Item(i).FilledFormStatusDetails)
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Raised by RaiseCheckButtons with whatever view the content host currently shows, so
    ''' listeners can react to the current screen.
    ''' </summary>
    Public Event CheckButtons(obj As Object)

    ''' <summary>
    ''' Called after navigation, for example from PassthroughRemoveBreadCrumb once the previous view
    ''' has been restored.
    ''' </summary>
    Public Sub RaiseCheckButtons()
        RaiseEvent CheckButtons(MainContentControl.Content)
    End Sub

    ''' <summary>
    ''' Only acts while the forms list is shown; in any other view it does nothing. Draft mode is
    ''' switched off before the list reloads, so later handlers that read Globals.ShowingDrafts,
    ''' such as EditForm and FormStructureDeleted, see normal mode.
    ''' </summary>
    Public Sub Refresh()
        If TypeOf MainContentControl.Content Is AllForms Then
            Globals.ShowingDrafts = False
            Try
                ' Relabels the first breadcrumb to show normal mode. If the panel is empty or its
                ' first child is not a Button, the cast throws and the label stays as it was. The
                ' reload below still runs.
                CType(BreadCrumbStackPanel.Children(0), Button).Content = "All Forms"
            Catch ex As Exception

            End Try
            CType(MainContentControl.Content, AllForms).Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Mirror of Refresh for draft mode. With Globals.ShowingDrafts True, EditForm asks for
    ''' ReadFormDraftDesign and a delete reply reloads drafts instead of the full list.
    ''' </summary>
    Public Sub GetDrafts()
        If TypeOf MainContentControl.Content Is AllForms Then
            Globals.ShowingDrafts = True
            Try
                ' Marks the root breadcrumb with a DRAFT prefix; a failed cast is swallowed, as in
                ' Refresh.
                CType(BreadCrumbStackPanel.Children(0), Button).Content = "DRAFT All Forms"
            Catch ex As Exception
            End Try
            CType(MainContentControl.Content, AllForms).GetDrafts()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the draft of the selected form after a Yes/No confirmation. Three conditions must
    ''' hold: the forms list is shown, a tree item is selected, and that item's Tag is a
    ''' FormStructureClass. A missing selection and a non-form item show the same prompt; any other
    ''' view does nothing.
    ''' </summary>
    Public Sub DeleteDraft()
        If TypeOf MainContentControl.Content Is AllForms Then
            Dim formsList As AllForms = CType(MainContentControl.Content, AllForms)

            If formsList IsNot Nothing Then
                If formsList.MainTreeView.SelectedItem IsNot Nothing Then
                    If TypeOf formsList.MainTreeView.SelectedItem.Tag Is FormsCreatorSvc.FormStructureClass Then
                        Dim formToOpen As FormsCreatorSvc.FormStructureClass = CType(formsList.MainTreeView.SelectedItem.Tag, FormsCreatorSvc.FormStructureClass)
                        Dim result = MessageBox.Show("Are you sure you want to delete draft for form " & formToOpen.FormName & "?", "Delete Draft", MessageBoxButton.YesNo, MessageBoxImage.Question)
                        If result = MessageBoxResult.Yes Then
                            ' serviceAction is set before the request so that FormStructureDeleted
                            ' receives the reply. Only FormID, the company and the security data
                            ' identify the form; ParentFormID is 0 and Active is False.
                            serviceAction = FormsCreatorSvc.FormMethodForm.DeleteFormDraftDesign
                            Dim formStructure As New FormsCreatorSvc.FormStructureClass With {.Method = FormsCreatorSvc.FormMethodForm.DeleteFormDraftDesign, .ParentFormID = 0, .Security = FormsCreatorServiceConnector.Globals.SecurityData, .FormID = formToOpen.FormID, .Active = False, .CompanyID = Globals.CompanyId}
                            newFormsService.FormsFunctionsAsync(formStructure)
                            ' The busy indicator is raised after the request is sent and lowered
                            ' in FormStructureDeleted whatever the outcome.
                            BusyIndicator.IsBusy = True
                        End If
                    Else
                        MessageBox.Show("Please select a form to delete", "Form Selection", MessageBoxButton.OK, MessageBoxImage.Information)
                    End If
                Else
                    MessageBox.Show("Please select a form to delete", "Form Selection", MessageBoxButton.OK, MessageBoxImage.Information)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as DeleteDraft but with DeleteFormDesign, which GotFormFunctionsComplete also
    ''' routes to FormStructureDeleted. Only the method value and the confirmation text differ.
    ''' </summary>
    Public Sub DeleteForm()
        If TypeOf MainContentControl.Content Is AllForms Then
            Dim formsList As AllForms = CType(MainContentControl.Content, AllForms)

            If formsList IsNot Nothing Then
                If formsList.MainTreeView.SelectedItem IsNot Nothing Then
                    If TypeOf formsList.MainTreeView.SelectedItem.Tag Is FormsCreatorSvc.FormStructureClass Then
                        Dim formToOpen As FormsCreatorSvc.FormStructureClass = CType(formsList.MainTreeView.SelectedItem.Tag, FormsCreatorSvc.FormStructureClass)
                        Dim result = MessageBox.Show("Are you sure you want to delete " & formToOpen.FormName & "?", "Delete Form", MessageBoxButton.YesNo, MessageBoxImage.Question)
                        If result = MessageBoxResult.Yes Then
                            serviceAction = FormsCreatorSvc.FormMethodForm.DeleteFormDesign
                            Dim formStructure As New FormsCreatorSvc.FormStructureClass With {.Method = FormsCreatorSvc.FormMethodForm.DeleteFormDesign, .ParentFormID = 0, .Security = FormsCreatorServiceConnector.Globals.SecurityData, .FormID = formToOpen.FormID, .Active = False, .CompanyID = Globals.CompanyId}
                            newFormsService.FormsFunctionsAsync(formStructure)
                            BusyIndicator.IsBusy = True
                        End If
                    Else
                        MessageBox.Show("Please select a form to delete", "Form Selection", MessageBoxButton.OK, MessageBoxImage.Information)
                    End If
                Else
                    MessageBox.Show("Please select a form to delete", "Form Selection", MessageBoxButton.OK, MessageBoxImage.Information)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the database mapping view for the selected form and adds a breadcrumb labelled with
    ''' the form name. Unlike the other actions, it shows no prompt when nothing, or a non-form
    ''' item, is selected. The company comes from Globals.UserCredentials, which the constructor set
    ''' from the same credential as Globals.CompanyId.
    ''' </summary>
    Public Sub MapForm()
        If TypeOf MainContentControl.Content Is AllForms Then
            Dim formsList As AllForms = CType(MainContentControl.Content, AllForms)

            If formsList IsNot Nothing Then
                If formsList.MainTreeView.SelectedItem IsNot Nothing Then
                    If TypeOf formsList.MainTreeView.SelectedItem.Tag Is FormsCreatorSvc.FormStructureClass Then
                        Dim formToOpen As FormsCreatorSvc.FormStructureClass = CType(formsList.MainTreeView.SelectedItem.Tag, FormsCreatorSvc.FormStructureClass)

                        Dim formId As Integer = formToOpen.FormID

                        Dim newMapping = New DBIntegration.Mapping(formId, Globals.UserCredentials.CompanyID, BreadCrumbStackPanel, Me)
                        ' Replacing Content leaves Tag untouched, so the root forms list stays
                        ' reachable.
                        MainContentControl.Content = newMapping
                        Globals.AddBreadCrumb("Map Form Structure (" & formToOpen.FormName & ")", newMapping, BreadCrumbStackPanel, False)
                    End If
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Steps back one level. Globals.RemoveBreadCrumb gets the given panel, then the Tag of the
    ''' last remaining breadcrumb button becomes the shown view. Refresh reloads the list in normal
    ''' mode if that view is the forms list, and listeners are told about the new view. At least one
    ''' Button must remain in BreadCrumbStackPanel; otherwise the index Count - 1 is -1 and the
    ''' lookup throws.
    ''' </summary>
    Public Sub PassthroughRemoveBreadCrumb(stackPanel As StackPanel)
        Globals.RemoveBreadCrumb(stackPanel)
        stackPanel = Nothing
        ' Each breadcrumb child is expected to be a Button whose Tag holds its view; any other
        ' child type makes this cast throw.
        Dim lastbutton As Button = CType(BreadCrumbStackPanel.Children(BreadCrumbStackPanel.Children.Count - 1), Button)
        MainContentControl.Content = lastbutton.Tag
        ' Refresh clears draft mode, so returning to the forms list shows the full list even if
        ' drafts were shown before leaving.
        Refresh()
        RaiseCheckButtons()
    End Sub

    ''' <summary>
    ''' Handles replies to both delete methods. On success it reloads the forms list in whichever
    ''' mode is active, drafts or all forms. On failure the message depends on the cause: a result
    ''' with Success False lists each server error on its own line, while a transport error or a
    ''' missing result reports the service as unavailable.
    ''' </summary>
    Private Sub FormStructureDeleted(sender As Object, e As FormsFunctionsCompletedEventArgs)
        BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            Try
                ' Assumes the forms list is still shown. If another view was opened in the
                ' meantime, the cast throws and the catch reports a read problem instead of
                ' refreshing.
                Dim assocform = CType(MainContentControl.Content, AllForms)
                If Globals.ShowingDrafts Then
                    assocform.GetDrafts()
                Else
                    assocform.Refresh()
                End If
            Catch ex As Exception
                MessageBox.Show("There was a problem reading the form structure", "Form Creator", MessageBoxButton.OK)
                Return
            End Try
        Else
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                ' Joins the ErrorText values onto an empty seed, each followed by a line break.
                ' For errors "A" and "B" the text is A, line break, B, line break. With no errors
                ' it is an empty string, and only the heading is shown.
                Dim textError As String = e.Result.Errors.Aggregate("", Function(current, term) current & term.ErrorText & vbCrLf)
                MessageBox.Show("There was a problem retrieving the form details" & vbCrLf & textError, "Form Creator", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creator", MessageBoxButton.OK)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Requests the selected form's design, choosing the draft or the published version from
    ''' Globals.ShowingDrafts. The request Method and serviceAction are set to the same value, so
    ''' the reply reaches GotFormStructure. Active is True here, whereas the delete requests send
    ''' False.
    ''' </summary>
    Public Sub EditForm()
        If TypeOf MainContentControl.Content Is AllForms Then
            Dim formsList As AllForms = CType(MainContentControl.Content, AllForms)

            If formsList IsNot Nothing Then
                If formsList.MainTreeView.SelectedItem IsNot Nothing Then
                    If TypeOf formsList.MainTreeView.SelectedItem.Tag Is FormsCreatorSvc.FormStructureClass Then
                        Dim formToOpen As FormsCreatorSvc.FormStructureClass = CType(formsList.MainTreeView.SelectedItem.Tag, FormsCreatorSvc.FormStructureClass)
                        Dim formStructure As New FormsCreatorSvc.FormStructureClass
                        If Globals.ShowingDrafts = True Then
                            serviceAction = FormsCreatorSvc.FormMethodForm.ReadFormDraftDesign
                            formStructure.Method = FormsCreatorSvc.FormMethodForm.ReadFormDraftDesign
                        Else
                            serviceAction = FormsCreatorSvc.FormMethodForm.ReadFormDesign
                            formStructure.Method = FormsCreatorSvc.FormMethodForm.ReadFormDesign
                        End If
                        formStructure.ParentFormID = 0
                        formStructure.Security = FormsCreatorServiceConnector.Globals.SecurityData
                        formStructure.FormID = formToOpen.FormID
                        formStructure.Active = True
                        formStructure.CompanyID = Globals.CompanyId
                        newFormsService.FormsFunctionsAsync(formStructure)
                        ' Lowered first thing in GotFormStructure, so a failed reply also clears
                        ' it.
                        BusyIndicator.IsBusy = True
                    Else
                        MessageBox.Show("Please select a form to edit", "Form Selection", MessageBoxButton.OK, MessageBoxImage.Information)
                    End If
                Else
                    MessageBox.Show("Please select a form to edit", "Form Selection", MessageBoxButton.OK, MessageBoxImage.Information)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the editor for a design read. hasRecords is True when the selected form's FormID
    ''' appears in the list's _sqlFormIDs: for FormID 42 and _sqlFormIDs 7 and 42 it is True, and
    ''' with no selection it stays False. The editor receives the form's name, id, default status,
    ''' trigger status, metadata link and dispatch flag, plus the languages section of the JSON when
    ''' form data exists.
    ''' </summary>
    Private Sub GotFormStructure(sender As Object, e As FormsFunctionsCompletedEventArgs)
        BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            Try
                ' CType yields Nothing here only if Content is Nothing; any other view that is not
                ' the list makes it throw into the outer catch. The selection is read at reply
                ' time, so it is whatever is selected when the reply arrives.
                Dim formsList As AllForms = CType(MainContentControl.Content, AllForms)
                Dim hasRecords As Boolean
                If formsList IsNot Nothing Then
                    If formsList.MainTreeView.SelectedItem IsNot Nothing Then
                        If TypeOf formsList.MainTreeView.SelectedItem.Tag Is FormsCreatorSvc.FormStructureClass Then
                            hasRecords = formsList._sqlFormIDs.Any(Function(x) x = CType(formsList.MainTreeView.SelectedItem.Tag, FormsCreatorSvc.FormStructureClass).FormID)
                        End If
                    End If
                End If
                Dim formWindow As MainWindow
                ' Empty or missing FormData means the form has no saved design, so the editor
                ' opens with no languages and no controls.
                If Not String.IsNullOrEmpty(e.Result.Forms.FormData) Then
                    Dim jsonObject As JObject
                    ' Invalid JSON throws here and lands in the outer catch, so no editor is
                    ' opened.
                    jsonObject = JObject.Parse(e.Result.Forms.FormData)
                    ' The languages entry is cast to JObject. A missing key passes Nothing, while
                    ' a value of another JSON type throws into the outer catch.
                    formWindow = New MainWindow(e.Result.Forms.FormName, e.Result.Forms.FormID, 0, e.Result.Forms.FormID, MainContentControl.Content, MainContentControl, BreadCrumbStackPanel, Nothing, e.Result.Forms.DefaultStatus, CType(jsonObject("languages"), JObject), False, e.Result.Forms.SQLTriggerStatus, Nothing, hasRecords, e.Result.Forms.MetaDataLink, e.Result.Forms.DispatchOnly)
                    Try
                        ' Globals.formIsLoading is True only while FillFormCreator runs. It is
                        ' reset on both the success and the failure path.
                        Globals.formIsLoading = True
                        ' Builds the editor's controls into formWindow.ControlStackPanel from the
                        ' parsed JSON. A failure is swallowed, so the editor still opens, possibly
                        ' with only some of its controls.
                        _readJSON.FillFormCreator(jsonObject, formWindow.ControlStackPanel, False, formWindow, False, False, 0, Nothing, False)
                        Globals.formIsLoading = False
                    Catch ex As Exception
                        'something went wrong when filling the structure
                        Globals.formIsLoading = False
                    End Try
                Else
                    formWindow = New MainWindow(e.Result.Forms.FormName, e.Result.Forms.FormID, 0, e.Result.Forms.FormID, MainContentControl.Content, MainContentControl, BreadCrumbStackPanel, Nothing, e.Result.Forms.DefaultStatus, Nothing, False, e.Result.Forms.SQLTriggerStatus, Nothing, hasRecords, e.Result.Forms.MetaDataLink, e.Result.Forms.DispatchOnly)
                End If
                ' The editor replaces the list only after it is fully built, and its breadcrumb
                ' keeps it reachable for later navigation.
                MainContentControl.Content = formWindow
                Globals.AddBreadCrumb(e.Result.Forms.FormName, formWindow, BreadCrumbStackPanel, False)
            Catch ex As Exception
                MessageBox.Show("There was a problem reading the form structure", "Form Creator", MessageBoxButton.OK)
                Return
            End Try
        Else
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                Dim textError As String = e.Result.Errors.Aggregate("", Function(current, term) current & term.ErrorText & vbCrLf)
                MessageBox.Show("There was a problem retrieving the form details" & vbCrLf & textError, "Form Creator", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creator", MessageBoxButton.OK)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens a fixed-size, centred modal window for assigning users to the selected form;
    ''' ShowDialog blocks until that window closes. Both failure branches show the same prompt, and
    ''' outside the forms list nothing happens.
    ''' </summary>
    Public Sub AssignForms()
        If TypeOf MainContentControl.Content Is AllForms Then
            Dim formsList As AllForms = CType(MainContentControl.Content, AllForms)

            If formsList IsNot Nothing Then
                If formsList.MainTreeView.SelectedItem IsNot Nothing AndAlso TypeOf formsList.MainTreeView.SelectedItem.tag Is FormStructureClass Then
                    Dim assignForm As New Window With {.Title = "Assign Users", .ResizeMode = ResizeMode.NoResize, .WindowStartupLocation = WindowStartupLocation.CenterScreen, .Width = 420, .Height = 500}
                    Dim assignFormContent As New UserAssigning(Globals.UserCredentials, CType(formsList.MainTreeView.SelectedItem.tag, FormStructureClass))
                    assignForm.Content = assignFormContent
                    assignForm.ShowDialog()
                Else
                    MessageBox.Show("Please select a form to assign users against", "Form Selection", MessageBoxButton.OK, MessageBoxImage.Information)
                End If
            Else
                MessageBox.Show("Please select a form to assign users against", "Form Selection", MessageBoxButton.OK, MessageBoxImage.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same dialog pattern as AssignForms, titled for user groups. The content gets only the
    ''' selected form, not the user credential, and the prompts reuse the users text.
    ''' </summary>
    Public Sub AssignDepartments()
        If TypeOf MainContentControl.Content Is AllForms Then
            Dim formsList As AllForms = CType(MainContentControl.Content, AllForms)

            If formsList IsNot Nothing Then
                If formsList.MainTreeView.SelectedItem IsNot Nothing AndAlso TypeOf formsList.MainTreeView.SelectedItem.tag Is FormStructureClass Then
                    Dim assignForm As New Window With {.Title = "Assign User Groups", .ResizeMode = ResizeMode.NoResize, .WindowStartupLocation = WindowStartupLocation.CenterScreen, .Width = 420, .Height = 500}
                    Dim assignFormContent As New DepartmentAssigning(CType(formsList.MainTreeView.SelectedItem.tag, FormStructureClass))
                    assignForm.Content = assignFormContent
                    assignForm.ShowDialog()
                Else
                    MessageBox.Show("Please select a form to assign users against", "Form Selection", MessageBoxButton.OK, MessageBoxImage.Information)
                End If
            Else
                MessageBox.Show("Please select a form to assign users against", "Form Selection", MessageBoxButton.OK, MessageBoxImage.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern with a larger 600 by 700 window for online allocation; the content receives the
    ''' user credential and the selected form.
    ''' </summary>
    Public Sub OnlineAssign()
        If TypeOf MainContentControl.Content Is AllForms Then
            Dim formsList As AllForms = CType(MainContentControl.Content, AllForms)

            If formsList IsNot Nothing Then
                If formsList.MainTreeView.SelectedItem IsNot Nothing AndAlso TypeOf formsList.MainTreeView.SelectedItem.tag Is FormStructureClass Then
                    Dim assignForm As New Window With {.Title = "Online Forms Allocation", .ResizeMode = ResizeMode.NoResize, .WindowStartupLocation = WindowStartupLocation.CenterScreen, .Width = 600, .Height = 700}
                    Dim assignFormContent As New OnlineForms(Globals.UserCredentials, CType(formsList.MainTreeView.SelectedItem.tag, FormStructureClass))
                    assignForm.Content = assignFormContent
                    assignForm.ShowDialog()
                Else
                    MessageBox.Show("Please select a form to assign online", "Form Selection", MessageBoxButton.OK, MessageBoxImage.Information)
                End If
            Else
                MessageBox.Show("Please select a form to assign online", "Form Selection", MessageBoxButton.OK, MessageBoxImage.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Needs no selection and no particular view, so the integrated forms allocation dialog opens
    ''' from any screen.
    ''' </summary>
    Public Sub IntegrateeAssign()
        Dim assignForm As New Window With {.Title = "Integrated Forms Allocation", .ResizeMode = ResizeMode.NoResize, .WindowStartupLocation = WindowStartupLocation.CenterScreen, .Width = 420, .Height = 500}
        Dim assignFormContent As New IntegratedForms()
        assignForm.Content = assignFormContent
        assignForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Swaps the content for the output document designer of the selected form and adds a
    ''' breadcrumb. The designer receives the forms list, the content host, the breadcrumb panel and
    ''' the busy indicator, so it shares this control's navigation state.
    ''' </summary>
    Public Sub DocumentDesign()
        If TypeOf MainContentControl.Content Is AllForms Then
            Dim formsList As AllForms = CType(MainContentControl.Content, AllForms)

            If formsList IsNot Nothing Then
                If formsList.MainTreeView.SelectedItem IsNot Nothing AndAlso TypeOf formsList.MainTreeView.SelectedItem.tag Is FormStructureClass Then
                    Dim formToDesign As FormStructureClass = CType(formsList.MainTreeView.SelectedItem.tag, FormStructureClass)
                    Dim docDesign As New DocumentDesigns(formToDesign.FormID, CType(MainContentControl.Content, AllForms), MainContentControl, BreadCrumbStackPanel, BusyIndicator)
                    MainContentControl.Content = docDesign
                    Globals.AddBreadCrumb("Output Document Designs (" & formToDesign.FormName & ")", docDesign, BreadCrumbStackPanel, False)
                Else
                    MessageBox.Show("Please select a form to design the output against", "Form Selection", MessageBoxButton.OK, MessageBoxImage.Information)
                End If
            Else
                MessageBox.Show("Please select a form to design the output against", "Form Selection", MessageBoxButton.OK, MessageBoxImage.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as DocumentDesign for email templates, with its own breadcrumb label and prompts.
    ''' </summary>
    Public Sub EmailDesign()
        If TypeOf MainContentControl.Content Is AllForms Then
            Dim formsList As AllForms = CType(MainContentControl.Content, AllForms)

            If formsList IsNot Nothing Then
                If formsList.MainTreeView.SelectedItem IsNot Nothing AndAlso TypeOf formsList.MainTreeView.SelectedItem.tag Is FormStructureClass Then
                    Dim formToDesign As FormStructureClass = CType(formsList.MainTreeView.SelectedItem.tag, FormStructureClass)
                    Dim emailDesigner As New EmailDesigns(formToDesign.FormID, CType(MainContentControl.Content, AllForms), MainContentControl, BreadCrumbStackPanel, BusyIndicator)
                    MainContentControl.Content = emailDesigner
                    Globals.AddBreadCrumb("Output Email Designs (" & formToDesign.FormName & ")", emailDesigner, BreadCrumbStackPanel, False)
                Else
                    MessageBox.Show("Please select a form to design the email template against", "Form Selection", MessageBoxButton.OK, MessageBoxImage.Information)
                End If
            Else
                MessageBox.Show("Please select a form to design the email template against", "Form Selection", MessageBoxButton.OK, MessageBoxImage.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens a modal copy-to-company window for the selected form; the copying itself happens in
    ''' that window's content.
    ''' </summary>
    Public Sub CopytoCompany()
        If TypeOf MainContentControl.Content Is AllForms Then
            Dim formsList As AllForms = CType(MainContentControl.Content, AllForms)

            If formsList IsNot Nothing Then
                If formsList.MainTreeView.SelectedItem IsNot Nothing AndAlso TypeOf formsList.MainTreeView.SelectedItem.tag Is FormStructureClass Then
                    Dim assignForm As New Window With {.Title = "Copy to Company", .ResizeMode = ResizeMode.NoResize, .WindowStartupLocation = WindowStartupLocation.CenterScreen, .Width = 420, .Height = 500}
                    Dim assignFormContent As New CopytoCompany(CType(formsList.MainTreeView.SelectedItem.tag, FormStructureClass))
                    assignForm.Content = assignFormContent
                    assignForm.ShowDialog()
                Else
                    MessageBox.Show("Please select a form to copy", "Company Allocation", MessageBoxButton.OK, MessageBoxImage.Information)
                End If
            Else
                MessageBox.Show("Please select a form to copy", "Company Allocation", MessageBoxButton.OK, MessageBoxImage.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the selected form within the current company. The Tag object itself is changed and
    ''' sent, not a new instance. Until the list reloads, the tree item's form therefore carries the
    ''' new company, user, security and "-copy" name. Copying "Intake" twice before a reload sends
    ''' "Intake-copy-copy". No serviceAction or busy indicator is set, because the replies come
    ''' through the separate SaveAs completed events.
    ''' </summary>
    Public Sub CopyForm()
        If TypeOf MainContentControl.Content Is AllForms Then
            Dim formsList As AllForms = CType(MainContentControl.Content, AllForms)

            If formsList IsNot Nothing Then
                If formsList.MainTreeView.SelectedItem IsNot Nothing AndAlso TypeOf formsList.MainTreeView.SelectedItem.tag Is FormStructureClass Then
                    Dim addNewForm As FormStructureClass = CType(formsList.MainTreeView.SelectedItem.tag, FormStructureClass)
                    addNewForm.CompanyID = Globals.CompanyId
                    addNewForm.UserID = Globals.UserId
                    addNewForm.FormName = addNewForm.FormName & "-copy"
                    addNewForm.Security = FormsCreatorServiceConnector.Globals.SecurityData
                    Dim isStandardCopy As Boolean = True
                    ' Only the user name "uat-admin", compared in lower case, is offered the
                    ' tracker copy. Answering Yes sets isStandardCopy to False, which selects
                    ' SaveAsFunctionForTrackerAsync. Every other user always goes through
                    ' SaveAsFunctionAsync.
                    If Globals.UserCredentials.AccessDetails.UserName.ToLower.Equals("uat-admin") Then
                        If MessageBox.Show("Do you want to copy this over to tracker UAT?", "Copy to Tracker?", MessageBoxButton.YesNo, MessageBoxImage.Question) = MessageBoxResult.Yes Then
                            isStandardCopy = False
                        End If
                    End If
                    If isStandardCopy Then
                        ' Sends the form and the company id; the reply arrives in FormedSaved.
                        newFormsService.SaveAsFunctionAsync(CType(formsList.MainTreeView.SelectedItem.tag, FormStructureClass), Globals.CompanyId)
                    Else
                        ' The reply to the tracker copy arrives in FormedSavedTracker.
                        newFormsService.SaveAsFunctionForTrackerAsync(CType(formsList.MainTreeView.SelectedItem.tag, FormStructureClass), Globals.CompanyId)
                    End If

                Else
                    MessageBox.Show("Please select a form to copy", "Copy Form", MessageBoxButton.OK, MessageBoxImage.Information)
                End If
            Else
                MessageBox.Show("Please select a form to copy", "Copy Form", MessageBoxButton.OK, MessageBoxImage.Information)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reloads the forms list after a successful tracker copy. It expects the list to still be the
    ''' shown view, and the cast throws otherwise. Failures are reported the same way as in the
    ''' other handlers: server errors listed, or the service reported as unavailable.
    ''' </summary>
    Private Sub FormedSavedTracker(sender As Object, e As SaveAsFunctionForTrackerCompletedEventArgs) Handles newFormsService.SaveAsFunctionForTrackerCompleted
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            Dim formsView As AllForms = CType(MainContentControl.Content, AllForms)
            formsView.Refresh()
        Else
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                Dim textError As String = e.Result.Errors.Aggregate("", Function(current, term) current & term.ErrorText & vbCrLf)
                MessageBox.Show("There was a problem retrieving the form details" & vbCrLf & textError, "Form Creator", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creator", MessageBoxButton.OK)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same handling as FormedSavedTracker, for a standard copy.
    ''' </summary>
    Private Sub FormedSaved(sender As Object, e As SaveAsFunctionCompletedEventArgs) Handles newFormsService.SaveAsFunctionCompleted
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            Dim formsView As AllForms = CType(MainContentControl.Content, AllForms)
            formsView.Refresh()
        Else
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                Dim textError As String = e.Result.Errors.Aggregate("", Function(current, term) current & term.ErrorText & vbCrLf)
                MessageBox.Show("There was a problem retrieving the form details" & vbCrLf & textError, "Form Creator", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creator", MessageBoxButton.OK)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts a new form. If a form editor is open, the user must first confirm discarding it; from
    ''' any other view it proceeds directly. The name dialog returns a Nullable Boolean, and a
    ''' cancelled or closed dialog counts as False, so nothing is sent.
    ''' </summary>
    Public Sub NewForm()

        Dim doNext As Boolean = False
        If TypeOf MainContentControl.Content Is MainWindow Then
            If MsgBox("Do you want to disrigard any changes made to the current form and create a new form?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Close Current Form Creation?") = MsgBoxResult.Yes Then
                doNext = True
            End If
        Else
            doNext = True
        End If
        If doNext Then
            Dim addName As New AddFormName
            If addName.ShowDialog Then
                serviceAction = FormsCreatorSvc.FormMethodForm.InsertForm
                ' A fresh form has FormID 0, empty FormData, an empty group set and Template
                ' False. serviceAction InsertForm routes the reply to UpdatedForm.
                Dim formStructure As New FormStructureClass With {.Groups = New FormGroups, .FormID = 0, .FormName = addName.TextFormName.Text, .FormData = "", .Method = FormsCreatorSvc.FormMethodForm.InsertForm, .ParentFormID = 0, .Security = FormsCreatorServiceConnector.Globals.SecurityData, .CreatedBy = Globals.UserId, .CreatedOn = Now, .Active = True, .Template = False, .CompanyID = Globals.CompanyId}
                newFormsService.FormsFunctionsAsync(formStructure)
                BusyIndicator.IsBusy = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Identical to NewForm, except that the name comes from the template dialog and Template is
    ''' True. The prompt text is shared with NewForm.
    ''' </summary>
    Public Sub NewTemplate()
        Dim doNext As Boolean = False
        If TypeOf MainContentControl.Content Is MainWindow Then
            If MsgBox("Do you want to disrigard any changes made to the current form and create a new form?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Close Current Form Creation?") = MsgBoxResult.Yes Then
                doNext = True
            End If
        Else
            doNext = True
        End If
        If doNext Then
            Dim addName As New AddTemplateName
            If addName.ShowDialog Then
                serviceAction = FormsCreatorSvc.FormMethodForm.InsertForm
                Dim formStructure As New FormStructureClass With {.Groups = New FormGroups, .FormID = 0, .FormName = addName.TextTemplateName.Text, .FormData = "", .Method = FormsCreatorSvc.FormMethodForm.InsertForm, .ParentFormID = 0, .Security = FormsCreatorServiceConnector.Globals.SecurityData, .CreatedBy = Globals.UserId, .CreatedOn = Now, .Active = True, .Template = True, .CompanyID = Globals.CompanyId}
                newFormsService.FormsFunctionsAsync(formStructure)
                BusyIndicator.IsBusy = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the editor for a newly inserted form. The parent view passed is
    ''' MainContentControl.Tag, the root forms list, rather than Content, which may be an editor
    ''' being discarded. A new form has no data yet, so languages are Nothing, hasRecords is False
    ''' and the metadata link is 0.
    ''' </summary>
    Private Sub UpdatedForm(sender As Object, e As FormsFunctionsCompletedEventArgs)
        BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            'open form screen and you're done
            Dim formWindow = New MainWindow(e.Result.Forms.FormName, e.Result.Forms.FormID, 0, e.Result.Forms.FormID, MainContentControl.Tag, MainContentControl, BreadCrumbStackPanel, Nothing, e.Result.Forms.DefaultStatus, Nothing, False, e.Result.Forms.SQLTriggerStatus, Nothing, False, 0, False)
            MainContentControl.Content = formWindow
            Globals.AddBreadCrumb(e.Result.Forms.FormName, formWindow, BreadCrumbStackPanel, False)
        Else
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                Dim textError As String = e.Result.Errors.Aggregate("", Function(current, term) current & term.ErrorText & vbCrLf)
                MessageBox.Show("There was a problem retrieving the form details" & vbCrLf & textError, "Form Creator", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creator", MessageBoxButton.OK)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the history view of the selected form in the content area with a "History:"
    ''' breadcrumb. Besides the form and the user credential, the view receives this control and the
    ''' list.
    ''' </summary>
    Public Sub ViewHistory()
        If TypeOf MainContentControl.Content Is AllForms Then
            Dim formsList As AllForms = CType(MainContentControl.Content, AllForms)

            If formsList IsNot Nothing Then

                If formsList.MainTreeView.SelectedItem IsNot Nothing AndAlso TypeOf formsList.MainTreeView.SelectedItem.tag Is FormStructureClass Then
                    Dim historyView As FormHistory = New FormHistory(CType(formsList.MainTreeView.SelectedItem.tag, FormStructureClass), Globals.UserCredentials, Me, formsList)
                    MainContentControl.Content = historyView
                    Globals.AddBreadCrumb("History:" & CType(formsList.MainTreeView.SelectedItem.tag, FormStructureClass).FormName, historyView, BreadCrumbStackPanel, False)
                Else
                    MessageBox.Show("Please select a form first", "Form History", MessageBoxButton.OK, MessageBoxImage.Information)
                End If
            Else
                MessageBox.Show("Please select a form to copy", "Form History", MessageBoxButton.OK, MessageBoxImage.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens a modal email alert window for the selected form; its prompts reuse the copy texts.
    ''' </summary>
    Public Sub EmailAlerts()
        If TypeOf MainContentControl.Content Is AllForms Then
            Dim formsList As AllForms = CType(MainContentControl.Content, AllForms)

            If formsList IsNot Nothing Then
                If formsList.MainTreeView.SelectedItem IsNot Nothing AndAlso TypeOf formsList.MainTreeView.SelectedItem.tag Is FormStructureClass Then
                    Dim assignForm As New Window With {.Title = "Email Alerts", .ResizeMode = ResizeMode.NoResize, .WindowStartupLocation = WindowStartupLocation.CenterScreen, .Width = 420, .Height = 500}
                    Dim assignFormContent As New EmailAlerts(CType(formsList.MainTreeView.SelectedItem.tag, FormStructureClass))
                    assignForm.Content = assignFormContent
                    assignForm.ShowDialog()
                Else
                    MessageBox.Show("Please select a form to copy", "Company Allocation", MessageBoxButton.OK, MessageBoxImage.Information)
                End If
            Else
                MessageBox.Show("Please select a form to copy", "Company Allocation", MessageBoxButton.OK, MessageBoxImage.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the language editor in a modal window; it needs no selection and no particular view.
    ''' </summary>
    Public Sub EditLanguages()
        Dim editLanguage As New Window With {.Title = "Edit Languages", .ResizeMode = ResizeMode.NoResize, .WindowStartupLocation = WindowStartupLocation.CenterScreen, .Width = 450, .Height = 500}
        Dim languageContent As New LanguagesEditing()
        editLanguage.Content = languageContent
        editLanguage.ShowDialog()
    End Sub

    ''' <summary>
    ''' Backs the INotifyPropertyChanged contract that the MyName binding listens to.
    ''' </summary>
    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Raises PropertyChanged with this control as sender. Callers pass the property name exactly
    ''' as it is bound, as MyName does.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Delegates to the forms list's own SaveAsDbTables. In any other view, a message asks the user
    ''' to return to the list.
    ''' </summary>
    Public Sub SaveAsDbTable()
        If TypeOf MainContentControl.Content Is AllForms Then
            Dim allFormsCont As AllForms = CType(MainContentControl.Content, AllForms)
            If allFormsCont IsNot Nothing Then
                allFormsCont.SaveAsDbTables()
            End If
        Else
            MessageBox.Show("Please select Forms Creator", "Save As Database Table", MessageBoxButton.OK, MessageBoxImage.Information)
        End If
    End Sub

    ''' <summary>
    ''' Requests the selected form's design for status management. The request Method is
    ''' ReadFormDesign while serviceAction is ReadFormStatus. The service therefore returns the
    ''' design, but GotFormFunctionsComplete routes the reply to GetStructureForStatus instead of
    ''' GotFormStructure. Unlike most actions, it also prompts when the forms list is not shown.
    ''' </summary>
    Public Sub ManageFormStatus()
        If TypeOf MainContentControl.Content Is AllForms Then
            Dim formsList As AllForms = CType(MainContentControl.Content, AllForms)

            If formsList IsNot Nothing Then
                If formsList.MainTreeView.SelectedItem IsNot Nothing AndAlso TypeOf formsList.MainTreeView.SelectedItem.tag Is FormStructureClass Then
                    Dim formToOpen As FormStructureClass = CType(formsList.MainTreeView.SelectedItem.tag, FormStructureClass)
                    serviceAction = FormsCreatorSvc.FormMethodForm.ReadFormStatus
                    Dim formStructure As New FormsCreatorSvc.FormStructureClass
                    formStructure.Method = FormsCreatorSvc.FormMethodForm.ReadFormDesign
                    formStructure.ParentFormID = 0
                    formStructure.Security = FormsCreatorServiceConnector.Globals.SecurityData
                    formStructure.FormID = formToOpen.FormID
                    formStructure.Active = True
                    formStructure.CompanyID = Globals.CompanyId
                    newFormsService.FormsFunctionsAsync(formStructure)
                    BusyIndicator.IsBusy = True
                Else
                    MessageBox.Show("Please select a form to manage it's custom status", "Manage Custom Status", MessageBoxButton.OK, MessageBoxImage.Information)
                End If
            Else
                MessageBox.Show("Please select a form to manage it's custom status", "Manage Custom Status", MessageBoxButton.OK, MessageBoxImage.Information)
            End If
        Else
            MessageBox.Show("Please select a form to manage it's custom status", "Manage Custom Status", MessageBoxButton.OK, MessageBoxImage.Information)
        End If
    End Sub

    ''' <summary>
    ''' Opens status management for the returned form only when its FormData is non-empty; a form
    ''' without saved data gets no view and no message. The cast requires the forms list to still be
    ''' shown, otherwise the catch reports a read problem.
    ''' </summary>
    Private Sub GetStructureForStatus(sender As Object, e As FormsFunctionsCompletedEventArgs)
        BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            Try
                If Not String.IsNullOrEmpty(e.Result.Forms.FormData) Then

                    Dim allFormOpen = CType(MainContentControl.Content, AllForms)
                    Dim manageStatusFor As New ManageStatus(Me, allFormOpen, e.Result.Forms)
                    MainContentControl.Content = manageStatusFor
                    Globals.AddBreadCrumb("Manage Form Status (" & e.Result.Forms.FormName & ")", manageStatusFor, BreadCrumbStackPanel, False)
                    MainContentControl.Content = manageStatusFor
                Else

                End If

            Catch ex As Exception
                MessageBox.Show("There was a problem reading the form structure", "Form Creator", MessageBoxButton.OK)
                Return
            End Try
        Else
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                Dim textError As String = e.Result.Errors.Aggregate("", Function(current, term) current & term.ErrorText & vbCrLf)
                MessageBox.Show("There was a problem retrieving the form details" & vbCrLf & textError, "Form Creator", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creator", MessageBoxButton.OK)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the shared draft-mode flag that Refresh and GetDrafts set.
    ''' </summary>
    Public Function GetShowingDrafts() As Boolean
        Return Globals.ShowingDrafts
    End Function

    ''' <summary>
    ''' Opens the export settings dialog of the selected form, passing its id, its name and the
    ''' company. ShowDialog blocks until the dialog closes.
    ''' </summary>
    Public Sub DocumentExportSetting()
        If TypeOf MainContentControl.Content Is AllForms Then
            Dim formsList As AllForms = CType(MainContentControl.Content, AllForms)

            If formsList IsNot Nothing Then
                If formsList.MainTreeView.SelectedItem IsNot Nothing AndAlso TypeOf formsList.MainTreeView.SelectedItem.tag Is FormStructureClass Then
                    Dim formToOpen As FormStructureClass = CType(formsList.MainTreeView.SelectedItem.tag, FormStructureClass)
                    Dim exportFile As New Global.DocumentUpload.ExportDocumentSettings(formToOpen.FormID, formToOpen.FormName, Globals.CompanyId)
                    exportFile.ShowDialog()
                Else
                    MessageBox.Show("Please select a form first", "Form Export Settings", MessageBoxButton.OK, MessageBoxImage.Information)
                End If
            Else
                MessageBox.Show("Please select a form to copy", "Form Export Settings", MessageBoxButton.OK, MessageBoxImage.Information)
            End If
        End If
    End Sub

End Class
