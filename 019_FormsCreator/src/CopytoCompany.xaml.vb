' Copies one form structure to each company the user ticks. The constructor stamps the form with
' the current company, user and security data and starts an asynchronous company search. The
' search result fills a stack panel with one CompanySelection entry per company. Saving runs as a
' chain: SaveForCompany sends the first ticked company and unticks it, and on success the
' completion handler calls SaveForCompany again. This repeats until no ticked entry remains, which
' shows the success message and closes the window with a true result. Any failure stops the chain
' with a message.
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Media.Imaging
Imports CompanyManagementServiceConnector.CompanyManagementSvc

Partial Public Class CopytoCompany
    Private _formDetail As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass

    Private _newFormAssignedUsers As New ObservableCollection(Of Integer)

    Private _assignedUsers As ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.AssignUserFormListResult)

    ''' <summary>
    ''' WithEvents is needed so the Handles clause on FormedSaved receives SaveAsFunctionCompleted.
    ''' </summary>
    Private WithEvents _newFormsCreatorService As FormsCreatorServiceConnector.FormsCreatorSvc.FormsCreationServiceClient = FormsCreatorServiceConnector.FormsCreatorServiceInstance.GetNewInstance()

    Private WithEvents newCompanyService As CompanyManagementClient = CompanyManagementServiceConnector.CompanyManagementServiceInstance.GetNewInstance()

    Public Sub New(formDetail As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        ' This call is required by the designer.
        InitializeComponent()
        GroupTextBox.Text = formDetail.FormName
        _formDetail = formDetail
        ' These are set once, before any copy request, so every SaveAsFunctionAsync call sends the
        ' same stamped form.
        _formDetail.CompanyID = Globals.CompanyId
        _formDetail.UserID = Globals.UserId
        _formDetail.Security = FormsCreatorServiceConnector.Globals.SecurityData

        newCompanyService.SearchCompanyAsync(Globals.CompanyCredentials)
        ' The busy indicator stays on until GotCompany runs.
        BusyIndicator.IsBusy = True
    End Sub

    Private Sub GotCompany(sender As Object, e As SearchCompanyCompletedEventArgs) Handles newCompanyService.SearchCompanyCompleted
        BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result.Count <> 0 Then
            ' Add the companies found by the search to the list
            For compRecord = 1 To e.Result.Count - 1
                Dim companySelect = New CompanySelection()
                If e.Result(compRecord).CompanyDetails.Logo IsNot Nothing Then
                    Dim logoImage = New BitmapImage
                    ' StreamSource must be assigned between BeginInit and EndInit for the logo
                    ' bytes to be decoded.
                    logoImage.BeginInit()
                    logoImage.StreamSource = New IO.MemoryStream(e.Result(compRecord).CompanyDetails.Logo)
                    logoImage.EndInit()
                    companySelect.LogoImage.Source = logoImage
                End If
                companySelect.NameTextBlock.Text = e.Result(compRecord).CompanyDetails.Name
                companySelect.Company = e.Result(compRecord).CompanyDetails
                CompanyStackPanel.Children.Add(companySelect)
            Next
        Else
            ' This branch is reached either on an error or on an empty result; only an empty
            ' result without an error gets the "unavailable details" message.
            If e.Error Is Nothing AndAlso e.Error Is Nothing AndAlso e.Result.Count = 0 Then
                MessageBox.Show("Company details are unavailable", "Company Details", MessageBoxButton.OK, MessageBoxImage.Exclamation)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Logon", MessageBoxButton.OK, MessageBoxImage.Exclamation)
            End If
        End If
    End Sub

    Private Sub CancelButton_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles CancelButton.MouseUp
        CType(Parent, System.Windows.Window).DialogResult = False
    End Sub

    Private Sub CancelButton_MouseEnter(sender As System.Object, e As System.Windows.Input.MouseEventArgs) Handles CancelButton.MouseEnter
        CType(sender, System.Windows.Controls.Border).Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As System.Object, e As System.Windows.Input.MouseEventArgs) Handles CancelButton.MouseLeave
        CType(sender, System.Windows.Controls.Border).Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Gray)
    End Sub

    Private Sub LogonButton_MouseEnter(sender As System.Object, e As System.Windows.Input.MouseEventArgs) Handles SaveButton.MouseEnter
        CType(sender, System.Windows.Controls.Border).Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As System.Object, e As System.Windows.Input.MouseEventArgs) Handles SaveButton.MouseLeave
        CType(sender, System.Windows.Controls.Border).Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(37, 160, 218))
    End Sub

    Private Sub SaveButton_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles SaveButton.MouseLeftButtonUp
        SaveForCompany()
    End Sub

    Private Sub SaveForCompany()
        BusyIndicator.IsBusy = True
        ' Each child must be a CompanySelection, or the loop's cast throws.
        For Each selectedComp As CompanySelection In CompanyStackPanel.Children

            ' IsChecked is a nullable Boolean; a Nothing value counts as unticked here.
            If selectedComp.CompanyCheckBox.IsChecked Then
                _newFormsCreatorService.SaveAsFunctionAsync(_formDetail, selectedComp.Company.CompanyID)
                ' Unticking advances the chain. For example, with A and B ticked, the first call
                ' sends A; its success handler calls back, which sends B; the third call finds
                ' nothing ticked and finishes.
                selectedComp.CompanyCheckBox.IsChecked = False
                ' Exiting keeps only one copy request in flight at a time.
                Exit Sub
            End If

        Next
        ' This line is reached only when no entry is ticked, which includes the case where none
        ' was ticked to begin with.
        MessageBox.Show("The form " & _formDetail.FormName & " has been copied successfully", "Copy Form", MessageBoxButton.OK, MessageBoxImage.Information)
        CType(Parent, System.Windows.Window).DialogResult = True
    End Sub

    Private Sub FormedSaved(sender As Object, e As FormsCreatorServiceConnector.FormsCreatorSvc.SaveAsFunctionCompletedEventArgs) Handles _newFormsCreatorService.SaveAsFunctionCompleted
        ' SaveForCompany turns the indicator back on if another company is still ticked.
        BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            SaveForCompany()
        Else
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                ' Aggregate joins each ErrorText followed by a line break. After a failure, the
                ' companies still ticked stay ticked, so pressing save again resumes with them.
                Dim errorString = e.Result.Errors.Aggregate("", Function(current, term) current + term.ErrorText + vbCrLf)
                'Report validation errors
                MessageBox.Show("There was a problem copying the form details" & vbCrLf & errorString, "Form Creator", MessageBoxButton.OK)
            Else
                'Report a failure to save
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creator", MessageBoxButton.OK)
            End If
        End If
    End Sub

End Class
