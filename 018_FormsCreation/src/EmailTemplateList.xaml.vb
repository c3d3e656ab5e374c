' Shows the templates of one form as checkable tree items and records the chosen ones in the
' EmailStatuses object passed to the constructor. The constructor starts an asynchronous template
' request, and GotTemplates fills the tree when the reply arrives. Items whose FormDocId matches
' an active entry for this form come up already checked. Checking an item adds or reactivates an
' entry, and unchecking sets its Active flag to 0 rather than removing it.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports Telerik.Windows
Imports Telerik.Windows.Controls
Imports FormsCreatorServiceConnector
Imports FormsCreatorServiceConnector.FormsCreatorSvc

Public Class EmailTemplateList
    Private _formname As String
    Private _emailStatuses As EmailStatuses
    Private _form As FormStructureClass
    ''' <summary>
    ''' WithEvents lets GotTemplates handle FormsFunctionsCompleted for this client.
    ''' </summary>
    Private WithEvents newFormsService As FormsCreationServiceClient = FormsCreatorServiceInstance.GetNewInstance

    Public Sub New(FormName As String, form As FormStructureClass, ByRef formEmailStatus As EmailStatuses)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _formname = FormName
        FormNameTitle.Text = _formname
        ' GotTemplates reads _emailStatuses and _form, so both must be set before the service
        ' reply is handled.
        AddTemplatesToTree(form)
        _emailStatuses = formEmailStatus
        _form = form
    End Sub
    ''' <summary>
    ''' Only the form argument's FormID comes from the caller; the request is active-only, with
    ''' parent ID 0 and the global security and company values.
    ''' </summary>
    Private Sub AddTemplatesToTree(form As FormStructureClass)
        Dim [structure] As New FormStructureClass
        [structure].Method = FormMethodForm.LoadTemplatesForForm
        [structure].ParentFormID = 0
        [structure].Security = FormsCreatorServiceConnector.Globals.SecurityData
        [structure].FormID = form.FormID
        [structure].Active = True
        [structure].CompanyID = Globals.CompanyId
        newFormsService.FormsFunctionsAsync([structure])
    End Sub

    Private Sub GotTemplates(sender As Object, e As FormsCreatorServiceConnector.FormsCreatorSvc.FormsFunctionsCompletedEventArgs) Handles newFormsService.FormsFunctionsCompleted
        ' This branch covers three failures: a transport error, a missing result, or a result
        ' flagged unsuccessful. Only the last has service error texts to show; the others get the
        ' generic unavailable message.
        If e.Error IsNot Nothing OrElse e.Result Is Nothing OrElse Not e.Result.Success Then
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                Dim errors As ObservableCollection(Of Errors) = e.Result.Errors
                ' The error texts are joined with a line break after each, so errors "A" and "B"
                ' become "A", break, "B", break.
                Dim errorMessage As String = errors.Aggregate("", Function(current, term) current & term.ErrorText & vbCrLf)
                MessageBox.Show("There was a problem retrieving the form templates" & vbCrLf & errorMessage, "Form Templates", MessageBoxButton.OK)
                Exit Sub
            End If
            MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Templates", MessageBoxButton.OK)
            Exit Sub
        End If
        ' With a null or empty document list the tree stays empty and no message is shown.
        If Not (e.Result.Forms.Documents Is Nothing OrElse e.Result.Forms.Documents.Count <= 0) Then
            Dim templates = New ObservableCollection(Of DesignOutput)
            Dim forms As IEnumerable(Of EmailFormsAndTemplates) = Nothing
            If _emailStatuses.FormsList IsNot Nothing Then
                ' This keeps only entries for this form with Active = 1, so a template that was
                ' unchecked earlier (Active 0) is not pre-checked.
                forms = _emailStatuses.FormsList.Where(Function(x) x.FormID = _form.FormID AndAlso x.Active = 1)
            End If
            templates = e.Result.Forms.Documents
            For Each forms1 As DesignOutput In templates
                Dim item As New RadTreeViewItem()
                item.Header = forms1.DocumentName
                item.Tag = forms1
                FormTree.Items.Add(item)
                AddHandler item.Checked, AddressOf TemplateChecked
                AddHandler item.Unchecked, AddressOf TemplateUnchecked
                ' When FormsList was null, nothing is pre-checked.
                If forms Is Nothing Then Continue For
                For Each templateform As EmailFormsAndTemplates In forms
                    If templateform.TemplateID = forms1.FormDocId Then
                        item.CheckState = System.Windows.Automation.ToggleState.On
                    End If
                Next
            Next
        End If
    End Sub

    Private Sub TemplateChecked(sender As Object, e As RadRoutedEventArgs)
        Dim item As RadTreeViewItem = CType(sender, RadTreeViewItem)
        Dim design As DesignOutput = item.Tag
        ' The list is created on first check so the new entry has somewhere to go.
        If _emailStatuses.FormsList Is Nothing Then
            _emailStatuses.FormsList = New ObservableCollection(Of EmailFormsAndTemplates)
        End If
        Dim check As EmailFormsAndTemplates = _emailStatuses.FormsList.Where(Function(x) x.FormID = _form.FormID AndAlso x.TemplateID = design.FormDocId).FirstOrDefault()
        ' Existing entries are reused, so each form and template pair is kept once and only its
        ' Active flag toggles.
        If check Is Nothing Then
            Dim addForm As New EmailFormsAndTemplates
            addForm.Active = 1
            addForm.FormID = _form.FormID
            addForm.TemplateID = design.FormDocId
            _emailStatuses.FormsList.Add(addForm)
        Else
            check.Active = 1
        End If
    End Sub

    Private Sub TemplateUnchecked(sender As Object, e As RadRoutedEventArgs)
        Dim item As RadTreeViewItem = CType(sender, RadTreeViewItem)
        Dim design As DesignOutput = item.Tag
        ' Finds the entry for this form and template so its flag can be cleared.
        Dim check As EmailFormsAndTemplates = _emailStatuses.FormsList.Where(Function(x) x.FormID = _form.FormID AndAlso x.TemplateID = design.FormDocId).FirstOrDefault()
        check.Active = 0
    End Sub
End Class
