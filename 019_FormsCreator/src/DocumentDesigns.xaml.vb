' Shows and edits the output document designs of one form, loading them through a chain of
' asynchronous service calls before it builds any rows. The constructor starts the chain, and each
' completion handler starts the next step: form data, then output designs, then email designs,
' then custom file details. Only the last step builds one DocumentDesignsLine per design and
' clears the busy indicator. All form-service requests share one client, and the serviceAction
' field tells the single completion event which handler to run. After loading, the user can add,
' soft-delete or edit designs in memory, then save the whole collection or cancel back to the
' parent AllForms control.
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports FormsCreatorServiceConnector
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports DocumentUploadConnector
Imports DocumentUploadConnector.DocUploadSvc
Imports Telerik.Windows.Controls
Imports Themes

Public Class DocumentDesigns
    ''' <summary>
    ''' The form id. Every request in the chain and the save carries it, and so does the
    ''' custom-details call on the upload service.
    ''' </summary>
    Private _mainfId As Integer
    Private _parentControl As AllForms
    Private _mainContentControl As ContentControl
    Private _breadCrumbStackPanel As StackPanel
    Private _busy As RadBusyIndicator
    ''' <summary>
    ''' Stays Nothing when the service returns no designs, and PopulateDesigns then shows no rows.
    ''' Deleted designs are kept here with Active set to False, so the save sends them as well.
    ''' </summary>
    Private _documentDesigns As ObservableCollection(Of FormsCreatorSvc.DesignOutput)
    ''' <summary>
    ''' Starts as an empty collection and is replaced only when the email-design request returns a
    ''' non-empty list. Every line receives this same instance.
    ''' </summary>
    Private _emailDesigns As New ObservableCollection(Of FormsCreatorSvc.DesignOutput)
    Private _fileDetails As FileDetailsClass
    ''' <summary>
    ''' Form data from the first request. When it is empty or whitespace, adding or editing a design
    ''' is refused with a message.
    ''' </summary>
    Private _formStructure As String

    ''' <summary>
    ''' One client carries every form-service request, and its single completed event is handled by
    ''' GotFormFunctionsComplete.
    ''' </summary>
    Private WithEvents newFormsService As FormsCreationServiceClient = FormsCreatorServiceInstance.GetNewInstance()
    ''' <summary>
    ''' Records which request is outstanding and must be set before each FormsFunctionsAsync call,
    ''' because the completion handler uses it to choose how to read the result.
    ''' </summary>
    Private serviceAction As FormMethodForm
    ''' <summary>
    ''' Turns the shared busy indicator on before the first request is sent. It is turned off only
    ''' at the end of the load chain or when a step fails.
    ''' </summary>
    Public Sub New(mainfId As Integer, parentControl As AllForms, mainContentControl As ContentControl, breadCrumbStackPanel As StackPanel, busy As RadBusyIndicator)
        InitializeComponent()
        _busy = busy
        _mainfId = mainfId
        _parentControl = parentControl
        _busy.IsBusy = True
        _mainContentControl = mainContentControl
        _breadCrumbStackPanel = breadCrumbStackPanel
        ' Set before the call so that the completion is routed to GotFormStructure.
        serviceAction = FormMethodForm.LoadFormData
        Dim form As New FormStructureClass With {.Method = FormMethodForm.LoadFormData, .ParentFormID = 0, .Security = FormsCreatorServiceConnector.Globals.SecurityData,
                .FormID = _mainfId, .Active = True, .CompanyID = Globals.CompanyId}
        newFormsService.FormsFunctionsAsync(form)
    End Sub
    ''' <summary>
    ''' Routes each completion by the action recorded before the request. The registration-template
    ''' actions have no handler here, so their completions do nothing.
    ''' </summary>
    Private Sub GotFormFunctionsComplete(ByVal sender As Object, ByVal e As FormsCreatorSvc.FormsFunctionsCompletedEventArgs) Handles newFormsService.FormsFunctionsCompleted
        Select Case serviceAction
            Case FormMethodForm.LoadFormData
                GotFormStructure(sender, e)
            Case FormMethodForm.FormOutput
                GotFormOutputDesign(sender, e)
            Case FormMethodForm.UploadFormOutput
                UploadedOutputComplete(sender, e)
            Case FormMethodForm.GetEmailDesign
                GotEmailDesigns(sender, e)
            Case FormMethodForm.GetRegistrationTemplate

            Case FormMethodForm.UploadRegistrationTemplate

        End Select
    End Sub
    ''' <summary>
    ''' Third step of the load. An empty or missing list keeps the earlier _emailDesigns and does
    ''' not stop the chain, which goes on to fetch custom details from the upload service.
    ''' </summary>
    Private Sub GotEmailDesigns(ByVal sender As Object, ByVal e As FormsCreatorSvc.FormsFunctionsCompletedEventArgs)
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            If e.Result.Forms.Documents IsNot Nothing AndAlso e.Result.Forms.Documents.Count > 0 Then
                _emailDesigns = e.Result.Forms.Documents
            End If
            ' A new upload-service client is created for this one call, and the handler is
            ' attached before the request is sent so the completion is not missed.
            Dim docClient = DocumentGenerationServiceInstance.GetNewInstance()
            AddHandler docClient.GetCustomDetailsCompleted, AddressOf GotCustomDetails
            docClient.GetCustomDetailsAsync(_mainfId, DocumentUploadConnector.Globals.SecurityData)
        Else
            _busy.IsBusy = False
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                ' Joins every error text, each followed by a CRLF; for errors "A" and "B" this
                ' gives "A", CRLF, "B", CRLF after the header line.
                Dim errors As String = e.Result.Errors.Aggregate("", Function(current, Term) current & (Term.ErrorText & vbCrLf))
                MessageBox.Show("There was a problem retrieving the form details" & vbCrLf & errors, "Form Creator", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creator", MessageBoxButton.OK)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Last step of the load. The rows are built and the indicator cleared on success and on
    ''' failure alike. After a failure only a toast is shown and _fileDetails is left unchanged, so
    ''' the lines get whatever it holds.
    ''' </summary>
    Private Sub GotCustomDetails(sender As Object, e As GetCustomDetailsCompletedEventArgs)
        If e.Error Is Nothing Then
            If e.Result.Success Then
                _fileDetails = e.Result.FileDetails
            Else
                If Not String.IsNullOrEmpty(e.Result.ResultDetails) Then
                    ToastMessage.ShowErrorToast("Get Form Details", e.Result.ResultDetails)
                Else
                    ToastMessage.ShowToast("Get Form Details", "Unknown Error Occured")
                End If
            End If
        Else
            ToastMessage.ShowErrorToast("Get Form Details", e.Error.Message)
        End If
        PopulateDesigns()
        _busy.IsBusy = False
    End Sub
    ''' <summary>
    ''' First step: keeps the form data, then asks for the output designs of the same form.
    ''' </summary>
    Private Sub GotFormStructure(ByVal sender As Object, ByVal e As FormsCreatorSvc.FormsFunctionsCompletedEventArgs)
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            _formStructure = e.Result.Forms.FormData
            ' Advanced before the next request so its completion reaches GotFormOutputDesign.
            serviceAction = FormMethodForm.FormOutput
            Dim form As New FormStructureClass With {.Method = FormMethodForm.FormOutput, .ParentFormID = 0, .Security = FormsCreatorServiceConnector.Globals.SecurityData,
                    .FormID = _mainfId, .Active = True, .CompanyID = Globals.CompanyId}
            newFormsService.FormsFunctionsAsync(form)
        Else
            _busy.IsBusy = False
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                Dim errors As String = e.Result.Errors.Aggregate("", Function(current, Term) current & (Term.ErrorText & vbCrLf))
                MessageBox.Show("There was a problem retrieving the form details" & vbCrLf & errors, "Form Creator", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creator", MessageBoxButton.OK)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Second step: keeps any returned designs, then asks for the email designs with the same form
    ''' id.
    ''' </summary>
    Private Sub GotFormOutputDesign(ByVal sender As Object, ByVal e As FormsCreatorSvc.FormsFunctionsCompletedEventArgs)
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            If e.Result.Forms.Documents IsNot Nothing AndAlso e.Result.Forms.Documents.Count > 0 Then
                _documentDesigns = e.Result.Forms.Documents
            End If
            serviceAction = FormMethodForm.GetEmailDesign
            Dim form As New FormStructureClass With {.Method = FormMethodForm.GetEmailDesign, .ParentFormID = 0, .Security = FormsCreatorServiceConnector.Globals.SecurityData,
                    .FormID = _mainfId, .Active = True, .CompanyID = Globals.CompanyId}
            newFormsService.FormsFunctionsAsync(form)
        Else
            _busy.IsBusy = False
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                Dim errors As String = e.Result.Errors.Aggregate("", Function(current, Term) current & (Term.ErrorText & vbCrLf))
                MessageBox.Show("There was a problem retrieving the form details" & vbCrLf & errors, "Form Creator", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creator", MessageBoxButton.OK)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clears the panel first so a second call does not duplicate rows. It adds a row for every
    ''' entry in the collection whatever its Active value, and wires the delete and edit events back
    ''' to this control.
    ''' </summary>
    Private Sub PopulateDesigns()
        LineStackPanel.Children.Clear()
        If _documentDesigns Is Nothing Then Return
        For Each design In _documentDesigns
            Dim newLine As New DocumentDesignsLine(_emailDesigns, _fileDetails) With {.Design = design}
            AddHandler newLine.DeleteDesign, AddressOf DeleteDesign
            AddHandler newLine.EditDesign, AddressOf EditDesign
            LineStackPanel.Children.Add(newLine)
        Next
    End Sub
    ''' <summary>
    ''' Hover feedback: the cancel border turns light grey on enter and back to grey on leave.
    ''' </summary>
    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles BtnCancel.MouseEnter
        DirectCast(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub
    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles BtnCancel.MouseLeave
        DirectCast(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub
    ''' <summary>
    ''' The save and new borders share these handlers and switch between a lighter and a darker
    ''' blue.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles BtnSave.MouseEnter, BtnNew.MouseEnter
        DirectCast(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub
    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles BtnSave.MouseLeave, BtnNew.MouseLeave
        DirectCast(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub
    ''' <summary>
    ''' Creates the collection if the load returned none. It appends a new active design and binds
    ''' the row to Last, the item just added, so the row and the collection hold the same object.
    ''' </summary>
    Private Sub BtnNew_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles BtnNew.MouseLeftButtonUp
        If Not String.IsNullOrWhiteSpace(_formStructure) Then
            Dim newDesign As New FormsCreatorSvc.DesignOutput With {.Active = True}
            If _documentDesigns Is Nothing Then _documentDesigns = New ObservableCollection(Of FormsCreatorSvc.DesignOutput)
            _documentDesigns.Add(newDesign)
            Dim newLine As New DocumentDesignsLine(_emailDesigns, _fileDetails) With {.Design = _documentDesigns.Last}
            AddHandler newLine.DeleteDesign, AddressOf DeleteDesign
            AddHandler newLine.EditDesign, AddressOf EditDesign
            LineStackPanel.Children.Add(newLine)
        Else
            MessageBox.Show("Please add some controls to form to create a output template", "Empty form", MessageBoxButton.OK, MessageBoxImage.Exclamation)

        End If
    End Sub
    ''' <summary>
    ''' Sends the whole collection in one upload, including designs marked inactive by DeleteDesign.
    ''' If no design was ever loaded or added, Documents is Nothing.
    ''' </summary>
    Private Sub BtnSave_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles BtnSave.MouseLeftButtonUp
        serviceAction = FormMethodForm.UploadFormOutput
        Dim form As New FormStructureClass With {.Method = FormMethodForm.UploadFormOutput, .ParentFormID = 0, .Security = FormsCreatorServiceConnector.Globals.SecurityData,
                .FormID = _mainfId, .Active = True, .CompanyID = Globals.CompanyId, .Documents = _documentDesigns}
        newFormsService.FormsFunctionsAsync(form)
    End Sub
    ''' <summary>
    ''' On success returns to the parent control and pops the breadcrumb. On failure the user stays
    ''' here with the edits kept, so saving again resends the same collection.
    ''' </summary>
    Private Sub UploadedOutputComplete(ByVal sender As Object, ByVal e As FormsCreatorSvc.FormsFunctionsCompletedEventArgs)
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            ToastMessage.ShowToast("Output Design", "Output design has been saved successfully.")
            _mainContentControl.Content = _parentControl
            Globals.RemoveBreadCrumb(_breadCrumbStackPanel)
        Else
            _busy.IsBusy = False
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                Dim errors As String = e.Result.Errors.Aggregate("", Function(current, Term) current & (Term.ErrorText & vbCrLf))
                MessageBox.Show("There was a problem saving the form output design" & vbCrLf & errors, "Form Creator", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creator", MessageBoxButton.OK)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Leaves without sending anything once confirmed. Edits made to the in-memory design objects
    ''' are not uploaded.
    ''' </summary>
    Private Sub BtnCancel_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles BtnCancel.MouseLeftButtonUp
        If MsgBox("Are you sure you want to exit without saving?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Exit") = MsgBoxResult.Yes Then
            _mainContentControl.Content = _parentControl
            Globals.RemoveBreadCrumb(_breadCrumbStackPanel)
        End If
    End Sub
    ''' <summary>
    ''' Soft delete: the design stays in _documentDesigns with Active False, so the next save sends
    ''' it marked inactive instead of dropping it. Only its row is removed from the panel.
    ''' </summary>
    Private Sub DeleteDesign(ByVal myDesign As FormsCreatorSvc.DesignOutput, designLine As DocumentDesignsLine)
        myDesign.Active = False
        LineStackPanel.Children.Remove(designLine)
    End Sub
    ''' <summary>
    ''' Opens the designer for one design, passing this control, the content host and the form data
    ''' so the designer can work on that object and later return. The breadcrumb label includes the
    ''' document name, which is blank for a newly added design.
    ''' </summary>
    Private Sub EditDesign(ByVal myDesign As FormsCreatorSvc.DesignOutput)
        If Not String.IsNullOrWhiteSpace(_formStructure) Then
            If Not String.IsNullOrWhiteSpace(_formStructure) Then
                Dim docDesign As New DocumentDesign(Me, _mainContentControl, _breadCrumbStackPanel, _formStructure, myDesign)
                _mainContentControl.Content = docDesign
                Globals.AddBreadCrumb("Output Document Design (" & myDesign.DocumentName & ")", docDesign, _breadCrumbStackPanel, False)
            Else
                MessageBox.Show("Please add some controls to form to create a output template", "Empty form", MessageBoxButton.OK, MessageBoxImage.Exclamation)
            End If
        Else
            MessageBox.Show("Please add some controls to form to create a output template", "Empty form", MessageBoxButton.OK, MessageBoxImage.Exclamation)
        End If
    End Sub
End Class
