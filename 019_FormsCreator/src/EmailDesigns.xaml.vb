' Lists a form's email templates as EmailDesignsLine rows, lets the user add, delete, edit and
' attach trigger statuses to them, and saves them. Loading is a chain of service calls: the form
' structure, then the output designs, then the company's filled-form statuses, then the
' template-to-status links, each started from the previous call's completion handler. One
' FormsCreationServiceClient serves the FormsFunctions requests, and since they share one
' completion event, ServiceAction records which request is pending and must be set before each
' call. Saving uploads the designs, re-reads them to learn their document IDs, then saves each
' row's status links.
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Telerik.Windows.Controls
Imports Themes

Public Class EmailDesigns
    Private _mainfId As Integer
    Private _parentControl As AllForms
    Private _mainContentControl As ContentControl
    Private _breadCrumbStackPanel As StackPanel
    Private _busy As RadBusyIndicator
    ''' <summary>
    ''' Every design loaded or added here, including deleted ones, which stay in the collection with
    ''' Active = False so the upload still carries them. It is Nothing when the form had no designs
    ''' and none has been added.
    ''' </summary>
    Private _documentDesigns As ObservableCollection(Of DesignOutput)
    ''' <summary>
    ''' Form data from the first fetch; adding and editing a design are refused while it is empty or
    ''' whitespace.
    ''' </summary>
    Private _formStructure As String
    Private _outputDocuments As ObservableCollection(Of AssignedOutput)
    ''' <summary>
    ''' The WithEvents field lets the Handles clauses below attach to this client's completion
    ''' events.
    ''' </summary>
    Private WithEvents _newFormsService As FormsCreationServiceClient = FormsCreatorServiceConnector.FormsCreatorServiceInstance.GetNewInstance
    ''' <summary>
    ''' Set before every FormsFunctionsAsync call so GotFormFunctionsComplete can route the reply,
    ''' because all three request kinds complete through the same event.
    ''' </summary>
    Private ServiceAction As FormsCreatorServiceConnector.FormsCreatorSvc.FormMethodForm
    ''' <summary>
    ''' Turns the busy indicator on and starts the load chain with a FetchForm request. Whichever
    ''' handler ends the chain or reports an error turns the indicator off.
    ''' </summary>
    Sub New(mainfId As Integer, parentControl As AllForms, mainContentControl As ContentControl, breadCrumbStackPanel As StackPanel, busy As RadBusyIndicator)
        InitializeComponent()
        _busy = busy
        _mainfId = mainfId
        _parentControl = parentControl
        _busy.IsBusy = True
        _mainContentControl = mainContentControl
        _breadCrumbStackPanel = breadCrumbStackPanel
        ServiceAction = FormsCreatorServiceConnector.FormsCreatorSvc.FormMethodForm.FetchForm
        Dim newForm As New FormStructureClass With {.Method = FormsCreatorServiceConnector.FormsCreatorSvc.FormMethodForm.FetchForm, .ParentFormID = 0, .Security = FormsCreatorServiceConnector.Globals.SecurityData, .FormID = _mainfId, .Active = True, .CompanyID = Globals.CompanyId}
        _newFormsService.FormsFunctionsAsync(newForm)
    End Sub
    ''' <summary>
    ''' Routes the reply by the request last sent, not by anything in the reply itself, so
    ''' ServiceAction must not change while a call is outstanding.
    ''' </summary>
    Private Sub GotFormFunctionsComplete(sender As Object, e As FormsFunctionsCompletedEventArgs) Handles _newFormsService.FormsFunctionsCompleted
        Select Case ServiceAction
            Case FormsCreatorServiceConnector.FormsCreatorSvc.FormMethodForm.FetchForm
                GotFormStructure(e)
            Case FormsCreatorServiceConnector.FormsCreatorSvc.FormMethodForm.FetchOutputDesigns
                GotFormOutputDesign(e)
            Case FormsCreatorServiceConnector.FormsCreatorSvc.FormMethodForm.UploadedOutput
                UploadedOutputComplete(e)
        End Select
    End Sub
    ''' <summary>
    ''' Runs after the upload succeeds. It fetches the designs again to learn the document IDs the
    ''' service assigned, copies them onto the rows, and sends one status link per trigger status on
    ''' each row.
    ''' </summary>
    Private Sub GatherTemplateSavingInfo()
        Dim emailSaving As New FormTemplateStatusSaving With {.CompanyId = Globals.CompanyId, .FormId = _mainfId, .UserId = Globals.UserId, .Security = FormsCreatorServiceConnector.Globals.SecurityData, .TemplateStatusSaves = New ObservableCollection(Of FormTemplateStatusSaving.TemplateStatusSave)}
        Dim newForm As New FormStructureClass With {.Method = FormsCreatorServiceConnector.FormsCreatorSvc.FormMethodForm.FetchOutputDesigns, .ParentFormID = 0, .Security = FormsCreatorServiceConnector.Globals.SecurityData, .FormID = _mainfId, .Active = True, .CompanyID = Globals.CompanyId}
        Dim counter As Integer = 0
        ' Synchronous call that waits for the service to reply before the loop runs. A failed
        ' call, or a reply without a document for every line, is reported and saves no links.
        Dim formOutputs As FormStructureReturnClass = Nothing
        Try
            ' The synchronous call returns its reply here directly, not through
            ' GotFormFunctionsComplete, so ServiceAction is left as it is.
            formOutputs = _newFormsService.FormsFunctions(newForm)
        Catch ex As Exception
        End Try
        ' The service may return more documents than rows, because deleted designs are still
        ' uploaded. Three rows with two returned documents fail here; three rows with four
        ' documents pass.
        If formOutputs Is Nothing OrElse Not formOutputs.Success OrElse formOutputs.Forms.Documents Is Nothing OrElse formOutputs.Forms.Documents.Count < LineStackPanel.Children.Count Then
            _busy.IsBusy = False
            MessageBox.Show("There was a problem saving the form email statuses", "Form Creator", MessageBoxButton.OK)
            Exit Sub
        End If
        ' Pairs rows with returned documents by position: the first row takes the first document's
        ' ID, the second row the second, and so on.
        For Each line As EmailDesignsLine In LineStackPanel.Children
            line.Design.FormDocId = formOutputs.Forms.Documents(counter).FormDocId
            For Each triggeredStatus As RadListBoxItem In CType(line.TriggerStatuses, System.Windows.Controls.ItemsControl).Items
                Dim status As FilledFormStatus = triggeredStatus.Tag
                ' An "Always Trigger" status is saved with StatusId 0, which the load handler
                ' turns back into the synthetic "Always Trigger" entry.
                Dim statusSave As New FormTemplateStatusSaving.TemplateStatusSave With {.TemplateId = line.Design.FormDocId, .StatusId = status.FrmFilledStatusID}
                emailSaving.TemplateStatusSaves.Add(statusSave)
            Next
            counter += 1
        Next
        _newFormsService.FormTemplateStatusSaveAsync(emailSaving)

    End Sub

    ''' <summary>
    ''' Second step of the load chain. On success it keeps the form data and asks for the output
    ''' designs. On failure it stops the chain and shows either the service's errors or a generic
    ''' unavailable message.
    ''' </summary>
    Private Sub GotFormStructure(e As FormsFunctionsCompletedEventArgs)
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            _formStructure = e.Result.Forms.FormData
            ' Must be set before the next request goes out so that its reply reaches
            ' GotFormOutputDesign.
            ServiceAction = FormsCreatorServiceConnector.FormsCreatorSvc.FormMethodForm.FetchOutputDesigns
            Dim newForm As New FormStructureClass With {.Method = FormsCreatorServiceConnector.FormsCreatorSvc.FormMethodForm.FetchOutputDesigns, .ParentFormID = 0, .Security = FormsCreatorServiceConnector.Globals.SecurityData, .FormID = _mainfId, .Active = True, .CompanyID = Globals.CompanyId}
            _newFormsService.FormsFunctionsAsync(newForm)
        Else
            _busy.IsBusy = False
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                Dim errorList As ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.Errors) = e.Result.Errors
                ' Joins every error text with a line break after each one, so errors "A" and "B"
                ' give "A", a break, "B", a break.
                Dim errorsString As String = errorList.Aggregate("", Function(current, term) current & term.ErrorText & vbCrLf)
                MessageBox.Show("There was a problem retrieving the form details" & vbCrLf & errorsString, "Form Creator", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creator", MessageBoxButton.OK)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Third step: keeps the output documents and, when designs exist, asks a separate
    ''' forms-manager client for the company's active filled-form statuses.
    ''' </summary>
    Private Sub GotFormOutputDesign(e As FormsFunctionsCompletedEventArgs)
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            _outputDocuments = e.Result.Forms.OutputDocuments
            ' A form with no designs ends the chain here. No rows are built and _documentDesigns
            ' stays Nothing until the user adds one.
            If e.Result.Forms.Documents IsNot Nothing AndAlso e.Result.Forms.Documents.Count > 0 Then
                _documentDesigns = e.Result.Forms.Documents
                Dim statusService As FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance
                Dim statusDetails As New FilledFormStatus With {.CompanyID = Globals.CompanyId, .Active = True, .SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData}
                ' This client is not a WithEvents field, so its handler is attached by hand.
                AddHandler statusService.FilledFormStatusSelectCompleted, AddressOf GotStatuses
                statusService.FilledFormStatusSelectAsync(statusDetails)
            Else
                _busy.IsBusy = False
            End If
        Else
            _busy.IsBusy = False
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                Dim errorList As ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.Errors) = e.Result.Errors
                Dim errorsString As String = errorList.Aggregate("", Function(current, term) current & term.ErrorText & vbCrLf)
                MessageBox.Show("There was a problem retrieving the form details" & vbCrLf & errorsString, "Form Creator", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creator", MessageBoxButton.OK)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the shared Globals.FormStatuses list, then asks for the template-to-status links.
    ''' The refresh happens before that request goes out, so the link handler can look statuses up
    ''' in the list.
    ''' </summary>
    Private Sub GotStatuses(sender As Object, e As FilledFormStatusSelectCompletedEventArgs)
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            Globals.FormStatuses.Clear()
            For counter = 0 To e.Result.Count - 1
                Globals.FormStatuses.Add(e.Result(counter).FilledFormStatusDetails)
            Next
            Dim assocRequest As New StatusFormEmails With {.CompanyID = Globals.CompanyId, .Security = FormsCreatorServiceConnector.Globals.SecurityData, .UserID = Globals.UserId}
            _newFormsService.ViewEmailTemplatesAndStatusAssociationAsync(assocRequest)
        Else
            MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creator", MessageBoxButton.OK)
        End If
        ' Clears the busy indicator once the link request is sent, without waiting for its reply.
        _busy.IsBusy = False
    End Sub


    ''' <summary>
    ''' Builds the rows even if the link request failed, so the designs are still shown, just
    ''' without trigger statuses.
    ''' </summary>
    Private Sub _newFormsService_ViewEmailTemplatesAndStatusAssociationCompleted(sender As Object, e As ViewEmailTemplatesAndStatusAssociationCompletedEventArgs) Handles _newFormsService.ViewEmailTemplatesAndStatusAssociationCompleted
        PopulateDesigns()
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success AndAlso e.Result.SFE IsNot Nothing Then
            For Each statusCom As EmailStatuses In e.Result.SFE.Statuses
                For Each templates As EmailFormsAndTemplates In statusCom.FormsList
                    ' Links are matched to rows by document ID. New rows added this session have
                    ' not been saved yet and take no link.
                    For Each line As EmailDesignsLine In LineStackPanel.Children
                        If line.Design.FormDocId.Equals(templates.TemplateID) Then
                            ' A status ID of 0 stands for a template that always triggers. It has
                            ' no entry in the status list, so a white "Always Trigger" status is
                            ' made for it.
                            If statusCom.StatusID.Equals(0) Then
                                Dim newAddStatus As New FilledFormStatus With {.CompanyID = Globals.CompanyId, .Active = True, .FrmFilledStatusID = 0, .StatusName = "Always Trigger"}
                                newAddStatus.StatusColor = New FormationColor With {.Blue = 255, .Green = 255, .Red = 255}
                                line.AddTriggerStatus(newAddStatus)
                            Else
                                ' Link IDs missing from the freshly loaded status list are skipped
                                ' silently.
                                Dim existStatus As FilledFormStatus = (From current As FilledFormStatus In Globals.FormStatuses Where current.FrmFilledStatusID.Equals(statusCom.StatusID)).SingleOrDefault
                                If existStatus IsNot Nothing Then
                                    line.AddTriggerStatus(existStatus)
                                End If
                            End If
                        End If
                    Next
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds every row from _documentDesigns, which is set whenever this runs because the link
    ''' request is only sent after designs were found.
    ''' </summary>
    Private Sub PopulateDesigns()
        LineStackPanel.Children.Clear()
        For Each design As DesignOutput In _documentDesigns
            Dim line As New EmailDesignsLine(design, _outputDocuments)
            AddHandler line.DeleteDesign, AddressOf DeleteDesign
            AddHandler line.EditDesign, AddressOf EditDesign
            LineStackPanel.Children.Add(line)
        Next
    End Sub
    Private Sub CancelButton_MouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles BtnCancel.MouseEnter
        Dim button As System.Windows.Controls.Border = CType(sender, System.Windows.Controls.Border)
        button.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles BtnCancel.MouseLeave
        Dim button As System.Windows.Controls.Border = CType(sender, System.Windows.Controls.Border)
        button.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Gray)
    End Sub

    ''' <summary>
    ''' Save and New share these blue hover colours; the senders are cast to Border, so these
    ''' buttons must stay Borders.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles BtnSave.MouseEnter, BtnNew.MouseEnter
        Dim button As System.Windows.Controls.Border = CType(sender, System.Windows.Controls.Border)
        button.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles BtnSave.MouseLeave, BtnNew.MouseLeave
        Dim button As System.Windows.Controls.Border = CType(sender, System.Windows.Controls.Border)
        button.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(37, 160, 218))
    End Sub

    Private Sub BtnNew_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles BtnNew.MouseLeftButtonUp
        ' A new design is blank, with no name, output or document ID. The save check forces a name
        ' and design, and the save step fills in the ID.
        If Not String.IsNullOrWhiteSpace(_formStructure) Then
            Dim design As New DesignOutput With {.Active = True}
            If _documentDesigns Is Nothing Then
                _documentDesigns = New ObservableCollection(Of DesignOutput)
            End If
            _documentDesigns.Add(design)
            ' Last is the design just added, so the row and the collection share the same object
            ' and edits in the row reach the upload.
            Dim newDesign As New EmailDesignsLine(_documentDesigns.Last, _outputDocuments)
            AddHandler newDesign.DeleteDesign, AddressOf DeleteDesign
            AddHandler newDesign.EditDesign, AddressOf EditDesign
            LineStackPanel.Children.Add(newDesign)
        Else
            MessageBox.Show("Please add some controls to form to create a output template", "Empty form", MessageBoxButton.OK, MessageBoxImage.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Checks every design, then every row, before uploading; the first failure shows a toast and
    ''' stops the save.
    ''' </summary>
    Private Sub BtnSave_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles BtnSave.MouseLeftButtonUp
        If _documentDesigns IsNot Nothing Then
            For Each design In _documentDesigns
                ' Checks every design still active; ones deleted with Active = False need no
                ' name or design. Only Nothing fails; an empty name passes.
                If design.Active AndAlso (design.DocumentName Is Nothing Or design.DocumentOutput Is Nothing) Then
                    ToastMessage.ShowErrorToast("Email Design", "Please ensure you complete each template name and design before saving.")
                    Exit Sub
                End If
            Next
            ' Only rows still on screen are checked, so deleted designs need no trigger status.
            For Each line As EmailDesignsLine In LineStackPanel.Children
                If CType(line.TriggerStatuses, System.Windows.Controls.ItemsControl).Items.Count = 0 Then
                    ToastMessage.ShowErrorToast("Email Design", "Please ensure you select one or more template 'Status Trigger' before saving for template '" & line.Design.DocumentName & "'")
                    Exit Sub
                End If
            Next
            ServiceAction = FormsCreatorServiceConnector.FormsCreatorSvc.FormMethodForm.UploadedOutput
            ' Sends the whole collection, deleted designs included with Active = False, along with
            ' the output documents from the load.
            Dim newForm As New FormStructureClass With {.Method = FormsCreatorServiceConnector.FormsCreatorSvc.FormMethodForm.UploadedOutput, .ParentFormID = 0, .Security = FormsCreatorServiceConnector.Globals.SecurityData, .FormID = _mainfId, .Active = True, .CompanyID = Globals.CompanyId, .Documents = _documentDesigns, .OutputDocuments = _outputDocuments}
            _newFormsService.FormsFunctionsAsync(newForm)
        Else
            ' With no designs loaded or added, there is nothing to upload and the view simply
            ' closes.
            _mainContentControl.Content = _parentControl
            Globals.RemoveBreadCrumb(_breadCrumbStackPanel)
        End If
    End Sub

    ''' <summary>
    ''' On success it moves to the second save step; on failure it clears the busy indicator and
    ''' reports the errors.
    ''' </summary>
    Private Sub UploadedOutputComplete(e As FormsFunctionsCompletedEventArgs)
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            GatherTemplateSavingInfo()
        Else
            _busy.IsBusy = False
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                Dim errorList As ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.Errors) = e.Result.Errors
                Dim errorsString As String = errorList.Aggregate("", Function(current, term) current & term.ErrorText & vbCrLf)
                MessageBox.Show("There was a problem saving the form email design" & vbCrLf & errorsString, "Form Creator", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creator", MessageBoxButton.OK)
            End If
        End If
    End Sub

    Private Sub BtnCancel_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles BtnCancel.MouseLeftButtonUp
        ' Leaves only on Yes; unsaved changes are dropped because nothing is sent to the service.
        Dim msgReturn = MsgBox("Are you sure you want to exit without saving?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Exit")
        If msgReturn = MsgBoxResult.Yes Then
            _mainContentControl.Content = _parentControl
            Globals.RemoveBreadCrumb(_breadCrumbStackPanel)
        End If
    End Sub
    ''' <summary>
    ''' The design stays in _documentDesigns marked inactive, so the next upload can tell the
    ''' service it was removed.
    ''' </summary>
    Private Sub DeleteDesign(myDesign As DesignOutput, designLine As EmailDesignsLine)
        myDesign.Active = False
        LineStackPanel.Children.Remove(designLine)
    End Sub
    ''' <summary>
    ''' Replaces this view with the template editor and passes Me so that the editor can come back
    ''' to this list with its rows as they are.
    ''' </summary>
    Private Sub EditDesign(myDesign As DesignOutput)
        If Not String.IsNullOrWhiteSpace(_formStructure) Then
            Dim newDesign As New EmailDesign(Me, _mainContentControl, _breadCrumbStackPanel, _formStructure, myDesign)
            _mainContentControl.Content = newDesign
            Globals.AddBreadCrumb("Email Template Design (" & myDesign.DocumentName & ")", newDesign, _breadCrumbStackPanel, False)
        Else
            MessageBox.Show("Please add some controls to form to create a output template", "Empty form", MessageBoxButton.OK, MessageBoxImage.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Final save step. Only on success does the view return to the parent and drop its breadcrumb;
    ''' on failure it stays open so that the user can retry.
    ''' </summary>
    Private Sub _newFormsService_FormTemplateStatusSaveCompleted(sender As Object, e As FormTemplateStatusSaveCompletedEventArgs) Handles _newFormsService.FormTemplateStatusSaveCompleted
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            ToastMessage.ShowToast("Email Design", "Email design has been saved successfully.")
            _mainContentControl.Content = _parentControl
            Globals.RemoveBreadCrumb(_breadCrumbStackPanel)
        Else
            _busy.IsBusy = False
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                MessageBox.Show("There was a problem saving the form email statuses" & vbCrLf & e.Result.ErrorMessage, "Form Creator", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creator", MessageBoxButton.OK)
            End If
        End If
    End Sub

End Class
