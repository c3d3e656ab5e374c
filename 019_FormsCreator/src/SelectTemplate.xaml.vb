Imports FormsCreatorServiceConnector.FormsCreatorSvc

''' <summary>
''' Lets the designer pick one of the company's templates; the designer then asks the service for
''' a copy of the chosen template's structure (Add_new_form_from_template).
''' </summary>
Public Class SelectTemplate

    ''' <summary>
    ''' The WithEvents field lets GotForms be attached to the service's completion event through
    ''' Handles. Each dialog gets its own client from GetNewInstance.
    ''' </summary>
    Private WithEvents newFormsService As FormsCreationServiceClient = FormsCreatorServiceConnector.FormsCreatorServiceInstance.GetNewInstance()

    ''' <summary>
    ''' This is set only when Select is pressed with a row chosen, so it stays Nothing after Cancel.
    ''' A caller reads it after ShowDialog returns True.
    ''' </summary>
    Public Property selectedRow As FormStructureClass

    Public Sub New()
        InitializeComponent()
        Dim request As New FormStructureClass With {.CompanyID = Globals.CompanyId, .UserID = Globals.UserId, .Active = True, .Security = FormsCreatorServiceConnector.Globals.SecurityData}
        ' The busy indicator is raised before the async call. GotForms lowers it again whether the
        ' call failed or not.
        BusyIndicator.IsBusy = True
        newFormsService.ListGroupsAndAssignedFormsAsync(request)
    End Sub

    Private Sub GotForms(sender As Object, e As ListGroupsAndAssignedFormsCompletedEventArgs) Handles newFormsService.ListGroupsAndAssignedFormsCompleted
        BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            ' Only group entries that have a form flagged Template are kept, sorted by form name.
            ' A successful call with no templates gives an empty list and no error toast.
            TemplateListBox.ItemsSource = e.Result.CompanyForm.Where(Function(f) f.Forms IsNot Nothing AndAlso f.Forms.Template).Select(Function(f) f.Forms).OrderBy(Function(f) f.FormName).ToList()
        Else
            ToastMessage.ShowErrorToast("Templates", "The templates could not be retrieved")
        End If
    End Sub

    Private Sub SelectButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SelectButton.MouseLeftButtonUp
        If TemplateListBox.SelectedItem Is Nothing Then
            MessageBox.Show("Please select a template", "Select Template", MessageBoxButton.OK, MessageBoxImage.Information)
            Exit Sub
        End If
        selectedRow = CType(TemplateListBox.SelectedItem, FormStructureClass)
        ' Setting DialogResult on a window opened with ShowDialog closes it, and ShowDialog then
        ' returns this value.
        DialogResult = True
    End Sub

    Private Sub CancelButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles CancelButton.MouseLeftButtonUp
        DialogResult = False
    End Sub

End Class
