Imports System.Windows.Threading
Public Class Logon

    ''' <summary>
    ''' WithEvents lets the Handles clauses below receive this client's completion events, and each
    ''' Logon window gets its own fresh client when it is constructed.
    ''' </summary>
    Private WithEvents formsManagerService As FormsManagerServiceConnector.FormsManagerSvc.FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance
    Private WithEvents newCompanyService As CompanyManagementServiceConnector.CompanyManagementSvc.CompanyManagementClient = CompanyManagementServiceConnector.CompanyManagementServiceInstance.GetNewInstance
    Private WithEvents newUserManagementService As UserManagementServiceConnector.UserManagementSvc.UserClient = UserManagementServiceConnector.UserManagementServiceInstance.GetNewInstance

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' IsChecked is a nullable Boolean, so the If below treats Nothing the same as unchecked
        ' and leaves both boxes empty.
        SaveCheckBox.IsChecked = My.Settings.SaveLoginDetails
        If SaveCheckBox.IsChecked Then
            UserNameTextBox.Text = My.Settings.Username
            PasswordBox.Password = My.Settings.Password
        End If

        VersionBlock.Text = My.Settings.Version & " " & My.Settings.Revision

    End Sub
    ''' <summary>
    ''' Builds the login request from the two input boxes, saves or clears the remembered details,
    ''' then starts the asynchronous call whose answer arrives in LogonReturn; the busy indicator
    ''' stays up until that handler runs.
    ''' </summary>
    Private Sub TryLogon()

        Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.SystemDefault 'Let the operating system choose the TLS version

        BusyIndicator.IsBusy = True
        BusyIndicator.BusyContent = "Please wait... Attempting to Logon"
        ' Shows the lighter hover shade while the call is in flight; LogonReturn and GotCompany
        ' restore the resting shade (104,104,104).
        LogonButton.Background = New SolidColorBrush(Color.FromRgb(130, 131, 131))

        ' A new access-details object is created on every attempt, so nothing carries over from an
        ' earlier failed try.
        UserCredentials.AccessDetails = New UserManagementServiceConnector.UserManagementSvc.UserAcces
        UserCredentials.AccessDetails.UserName = UserNameTextBox.Text
        ' Only the encrypted form of the password is sent, and the same encrypted value is used
        ' again as the parent password below.
        UserCredentials.AccessDetails.Password = PasswordGeneration.Encrypt.Encryption(PasswordBox.Password)

        UserCredentials.Method = UserManagementServiceConnector.UserManagementSvc.MethodTypeProcedure.Login
        UserCredentials.UserSecurity = New UserManagementServiceConnector.UserManagementSvc.SecurityClass
        UserCredentials.UserSecurity.Encryption = ""
        UserCredentials.UserSecurity.Transaction = ""

        UserCredentials.UserSecurity.ParentUserName = UserNameTextBox.Text
        UserCredentials.UserSecurity.ParentPassword = PasswordGeneration.Encrypt.Encryption(PasswordBox.Password)

        'Apply a transactionID to verify the LogOn attempt 
        UserCredentials.UserSecurity.Transaction = "njb"
        ' The Encryption value is computed from Transaction, so Transaction must be assigned on
        ' the line above first.
        UserCredentials.UserSecurity.Encryption = CreateEncription(UserCredentials.UserSecurity.Transaction)

        ' Save Login Details to MySettings
        My.Settings.SaveLoginDetails = SaveCheckBox.IsChecked    ' True or False
        ' GetValueOrDefault turns an indeterminate checkbox into False, which clears the stored
        ' username and password.
        If SaveCheckBox.IsChecked.GetValueOrDefault Then
            My.Settings.Username = UserNameTextBox.Text
            My.Settings.Password = PasswordBox.Password
        Else
            My.Settings.Username = ""
            My.Settings.Password = ""
        End If
        ' Settings are written before the server answers, so the checkbox choice is kept even if
        ' this attempt then fails.
        My.Settings.Save()

        'Logs the type of software to gather stats
        UserCredentials.SoftwareType = "FMS"
        'Logs the software version to gather stats
        UserCredentials.SoftwareVersion = My.Settings.Revision

        'Makes the call asynchronously
        newUserManagementService.UserFunctionsAsync(UserCredentials)

    End Sub

    ''' <summary>
    ''' On success this stores the returned IDs, departments and permissions, sets the security data
    ''' on every service connector, and then starts two independent calls: the company search,
    ''' handled by GotCompany, and the integration link lookup, handled by
    ''' formsManagerService_GetIntegrationCompanyLinkCompleted.
    ''' </summary>
    Private Sub LogonReturn(ByVal sender As Object, ByVal e As UserManagementServiceConnector.UserManagementSvc.UserFunctionsCompletedEventArgs) Handles newUserManagementService.UserFunctionsCompleted

        BusyIndicator.IsBusy = False
        LogonButton.Background = New SolidColorBrush(Color.FromRgb(104, 104, 104))

        ' A reply counts only when there is no transport error and a result object exists; any
        ' other case shows the connection message.
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            'Used to see if the send and recieve were a success
            If e.Result.Success Then

                UserCredentials.UserID = e.Result.UserID
                UserCredentials.CompanyID = e.Result.CompanyID
                UserCredentials.ParentUserID = e.Result.ParentUserID
                'Reset values
                UserCredentials.UserDetail = New UserManagementServiceConnector.UserManagementSvc.PersonalDetails

                UserCredentials.AccessDetails.AccountType = e.Result.AccountType
                UserCredentials.AccessDetails.AdminAccount = e.Result.AdminAccount

                ' UserDetail was replaced just above, so Active is set on the new empty object.
                UserCredentials.UserDetail.Active = True

                'Get all the groups the user has access to/within
                MyDepartmentGroups.Clear()

                'Setup ID for User
                UserManagementServiceConnector.Globals.CompanyID = e.Result.CompanyID
                ' These globals are set before SetupAllSecurity so the user-management connector
                ' holds the new company and user IDs.
                UserManagementServiceConnector.Globals.UserID = e.Result.UserID

                ' Departments may be Nothing; in that case MyDepartmentGroups stays empty after
                ' the Clear.
                If e.Result.Departments IsNot Nothing Then
                    'Loop through every DepartmentID and save them for later improved performance
                    For Each dep In e.Result.Departments
                        MyDepartmentGroups.Add(dep.DepartmentID)
                    Next
                End If

                UserCredentials.Permissions = e.Result.Permission

                'Make sure all services have the security details set
                SetupAllSecurity()

                CompanyCredentials.Account = New CompanyManagementServiceConnector.CompanyManagementSvc.CompanyAccount
                ' Reads SecurityData only after SetupAllSecurity has called CreateSecurity on the
                ' company connector.
                CompanyCredentials.CompanySecurity = CompanyManagementServiceConnector.Globals.SecurityData
                CompanyCredentials.CompanyID = UserCredentials.CompanyID

                'Get company details
                newCompanyService.SearchCompanyAsync(CompanyCredentials)

                ' The busy indicator comes back for the company search; GotCompany hides it again,
                ' while the integration lookup has no effect on it.
                BusyIndicator.BusyContent = "Please wait... Getting Company Details"
                BusyIndicator.IsBusy = True

                formsManagerService.GetIntegrationCompanyLinkAsync(FormsManagerServiceConnector.Globals.SecurityData)

            Else

                'if there is an error message display it
                If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                    ' Joins every returned error text, each followed by a line break, into one
                    ' string for the message box.
                    Dim ErrorText As String = e.Result.Errors.Aggregate("", Function(current As String, term As UserManagementServiceConnector.UserManagementSvc.Errors) current & term.ErrorText & vbCrLf)
                    'set an error message
                    MessageBox.Show("Details are incorrect, please try again" & vbCrLf & ErrorText, "Logon", MessageBoxButton.OK)
                Else
                    MessageBox.Show("Unable to connect to the Formation Server please check you internet connection and try again", "Logon", MessageBoxButton.OK)
                End If
            End If
        Else
            'if there is an error (connection) message display it
            MessageBox.Show("Unable to connect to the Formation Server please check you internet connection and try again", "Logon", MessageBoxButton.OK)
        End If

    End Sub

    ''' <summary>
    ''' Calls CreateSecurity on ten connectors, each with the same username and encrypted password,
    ''' so later calls through any of them carry the logged-in user's security data.
    ''' </summary>
    Private Sub SetupAllSecurity()

        CompanyManagementServiceConnector.Globals.CreateSecurity(UserCredentials.AccessDetails.UserName, UserCredentials.AccessDetails.Password)
        FormsCreatorServiceConnector.Globals.CreateSecurity(UserCredentials.AccessDetails.UserName, UserCredentials.AccessDetails.Password)
        FormsManagerServiceConnector.Globals.CreateSecurity(UserCredentials.AccessDetails.UserName, UserCredentials.AccessDetails.Password)
        IntegrationServiceConnector.Globals.CreateSecurity(UserCredentials.AccessDetails.UserName, UserCredentials.AccessDetails.Password)
        SQLDataServiceConnector.Globals.CreateSecurity(UserCredentials.AccessDetails.UserName, UserCredentials.AccessDetails.Password)
        ThemeManagerServiceConnector.Globals.CreateSecurity(UserCredentials.AccessDetails.UserName, UserCredentials.AccessDetails.Password)
        UserManagementServiceConnector.Globals.CreateSecurity(UserCredentials.AccessDetails.UserName, UserCredentials.AccessDetails.Password)
        DocumentUploadConnector.Globals.CreateSecurity(UserCredentials.AccessDetails.UserName, UserCredentials.AccessDetails.Password)
        DocumentGenerationConnector.Globals.CreateSecurity(UserCredentials.AccessDetails.UserName, UserCredentials.AccessDetails.Password)
        NotificationsServiceConnector.Globals.CreateSecurity(UserCredentials.AccessDetails.UserName, UserCredentials.AccessDetails.Password)
        ' Uses CompanyCredentials.Integrated as it stands when this runs, which is before the
        ' company search result replaces CompanyCredentials in GotCompany.
        FormsManagerServiceConnector.Globals.DBIntegrationPermissions = New FormsManagerServiceConnector.Globals.DBIntegrationPermissionDetails(CInt(CompanyCredentials.Integrated))

    End Sub

    Private Sub formsManagerService_GetIntegrationCompanyLinkCompleted(sender As Object, e As FormsManagerServiceConnector.FormsManagerSvc.GetIntegrationCompanyLinkCompletedEventArgs) Handles formsManagerService.GetIntegrationCompanyLinkCompleted

        ' These are blanked first, so an unsuccessful reply or a missing result leaves integration
        ' switched off instead of keeping values from an earlier login.
        DBIntegration.Globals.endpointURL = ""
        DBIntegration.SecurityClass.securityEncryptKey = ""

        ' An exception partway through leaves only the values assigned before it, and nothing is
        ' shown to the user.
        Try
            If e IsNot Nothing AndAlso e.Result IsNot Nothing Then
                If e.Result.Success Then

                    DBIntegration.Globals.endpointURL = e.Result.DBIntegrationData.URL
                    DBIntegration.SecurityClass.securityEncryptKey = e.Result.DBIntegrationData.UniquePass
                    DBIntegration.Globals.EmailError = e.Result.DBIntegrationData.EmailError

                End If
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' The first result becomes the current company, and every further result is added to
    ''' MyCompanies; setting DialogResult to True closes the logon dialog and reports success to
    ''' whoever opened it.
    ''' </summary>
    Private Sub GotCompany(ByVal sender As Object, ByVal e As CompanyManagementServiceConnector.CompanyManagementSvc.SearchCompanyCompletedEventArgs) Handles newCompanyService.SearchCompanyCompleted

        BusyIndicator.IsBusy = False
        LogonButton.Background = New SolidColorBrush(Color.FromRgb(104, 104, 104))
        'If no error occurs
        If e.Error Is Nothing AndAlso e.Result.Count Then

            If e.Result.First.Success Then

                ' The returned details do not carry the security data that was sent, so it is
                ' copied back in before they replace Globals.CompanyCredentials.
                e.Result.First.CompanyDetails.CompanySecurity = Globals.CompanyCredentials.CompanySecurity
                Globals.CompanyCredentials = e.Result.First.CompanyDetails

                ' The loop starts at 1 because index 0 is already the current company; with three
                ' results, indexes 1 and 2 are added, and with one result the loop does not run.
                For x = 1 To e.Result.Count - 1
                    Globals.MyCompanies.Add(e.Result(x).CompanyDetails)
                Next

                Me.DialogResult = True
            Else
                'if there is an error message display it 
                Dim ErrorText As String = e.Result.First.Errors.Aggregate("", Function(current As String, term As CompanyManagementServiceConnector.CompanyManagementSvc.Errors) current & term.ErrorText & vbCrLf)
                MessageBox.Show("Details are incorrect, please try again" & vbCrLf & ErrorText, "Logon", MessageBoxButton.OK)
            End If
        Else
            'if there is an error (connection) message display it
            If e.Error Is Nothing AndAlso e.Result.Count = 0 Then
                MessageBox.Show("Company details are unavailable", "Company Details", MessageBoxButton.OK, MessageBoxImage.Exclamation)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Logon", MessageBoxButton.OK, MessageBoxImage.Exclamation)
            End If

        End If
    End Sub

    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles LogonButton.MouseEnter
        ' The cast requires the sender to be a Border; hovering shows the lighter shade and
        ' leaving restores the resting shade.
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(130, 131, 131))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles LogonButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(104, 104, 104))
    End Sub

    Private Sub LogonButton_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs) Handles LogonButton.MouseLeftButtonDown
        ' Clicking the button and pressing Enter in either input box all lead to the same TryLogon
        ' path.
        TryLogon()
    End Sub

    Private Sub PasswordBox_KeyDown(sender As Object, e As KeyEventArgs) Handles PasswordBox.KeyDown
        If e.Key = Key.Enter Then
            TryLogon()
        End If
    End Sub

    Private Sub UserNameTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles UserNameTextBox.KeyDown
        If e.Key = Key.Enter Then
            TryLogon()
        End If
    End Sub

    Private Sub TextBlock_MouseLeftButtonUp(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        ' ShowDialog blocks until the password reset window is closed, and then control returns to
        ' the logon window.
        Dim PasswordReset As New ForgotPassword
        PasswordReset.ShowDialog()
    End Sub
End Class
