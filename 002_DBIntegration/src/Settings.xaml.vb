' Code-behind for a settings window that configures the integration service URL, a unique password
' and a list of database connection strings, then saves the resulting link through the forms
' manager service. Load, ping and password checks run in a fixed order: a successful ping enables
' the password controls, and a successful password setup loads the connection list and enables its
' buttons. The connection list is cached in a field and edited locally; only Save All sends it to
' the integration service. The last service outcome is kept in two shared fields for the results
' dialog.
Imports System.Net.Mail
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports DBIntegration.DBIntegrationSvc
Imports FormsManagerServiceConnector
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Telerik.Windows.Controls
Imports Themes

Public Class Settings
    ''' <summary>
    ''' Outcome of the most recent integration call; CheckPassword, GetConnections and
    ''' SaveConnectionString all overwrite it, and btnPassResults shows it.
    ''' </summary>
    Private resultSuccess As Boolean
    Private resultDetails As String
    Private formsManagerService As FormsManagerSvc.FormsManagerServiceClient = FormsManagerServiceInstance.GetNewInstance()
    ''' <summary>
    ''' Local cache of connection strings from the service; add, edit and delete change only this
    ''' list until Save All.
    ''' </summary>
    Private connectionStringList As List(Of ConnectionStrings)

    Public Sub New()
        InitializeComponent()

        ' Blue hover effects for the action buttons; the delete button gets the red variant
        ' instead.
        AddHandler btnAdd.MouseEnter, AddressOf BlueButton_MouseEnter
        AddHandler btnAdd.MouseLeave, AddressOf BlueButton_MouseLeave
        AddHandler btnEdit.MouseEnter, AddressOf BlueButton_MouseEnter
        AddHandler btnEdit.MouseLeave, AddressOf BlueButton_MouseLeave
        AddHandler btnOK.MouseEnter, AddressOf BlueButton_MouseEnter
        AddHandler btnOK.MouseLeave, AddressOf BlueButton_MouseLeave
        AddHandler btnSaveAll.MouseEnter, AddressOf BlueButton_MouseEnter
        AddHandler btnSaveAll.MouseLeave, AddressOf BlueButton_MouseLeave
        AddHandler btnPassSet.MouseEnter, AddressOf BlueButton_MouseEnter
        AddHandler btnPassSet.MouseLeave, AddressOf BlueButton_MouseLeave
        AddHandler btnPing.MouseEnter, AddressOf BlueButton_MouseEnter
        AddHandler btnPing.MouseLeave, AddressOf BlueButton_MouseLeave
        AddHandler btnPassResults.MouseEnter, AddressOf BlueButton_MouseEnter
        AddHandler btnPassResults.MouseLeave, AddressOf BlueButton_MouseLeave

        AddHandler btnDel.MouseEnter, AddressOf Functions.RedButton_MouseEnter
        AddHandler btnDel.MouseLeave, AddressOf Functions.RedButton_MouseLeave

        LoadData()
    End Sub

#Region "Functions"
    Private Sub UniquePass_IsEnabled(value As Boolean)
        txtCurrentPass.IsEnabled = value
        txtNewPass.IsEnabled = value
        btnPassSet.IsEnabled = value
    End Sub

    Private Sub ConnectionString_IsEnabled(value As Boolean)
        btnAdd.IsEnabled = value
        btnEdit.IsEnabled = value
        btnDel.IsEnabled = value
        btnSaveAll.IsEnabled = value
    End Sub

    ''' <summary>
    ''' Both control groups start disabled and are enabled only by a successful ping or password
    ''' setup.
    ''' </summary>
    Private Sub LoadData()
        UniquePass_IsEnabled(False)
        ConnectionString_IsEnabled(False)

        ' The fixed comparison URL means no endpoint is configured, so the textbox is left as it
        ' is.
        If endpointURL <> "http://noAddress.com" Then
            txtServiceURL.Text = endpointURL
        End If

        If String.IsNullOrWhiteSpace(txtServiceURL.Text) Then
            lblServiceUrl_Status.Content = "Not Set"
            btnPingText.Text = "Set"
        Else
            PingServer()
        End If

        TxtEmailError.Text = EmailError

        ' With no key yet, only the new-password box stays usable, because PingServer has already
        ' enabled the group and this line disables just the current-password box.
        If String.IsNullOrWhiteSpace(SecurityClass.securityEncryptKey) Then
            lblUniquePassStatus.Content = "Not Set"
            txtCurrentPass.IsEnabled = False
        Else
            CheckPassword()
        End If
    End Sub

    ''' <summary>
    ''' The textbox value becomes endpointURL before the call, so a failed ping still stores the URL
    ''' that was entered.
    ''' </summary>
    Private Sub PingServer()
        lblServiceUrl_Error.Visibility = Visibility.Collapsed
        txtServiceURL.Foreground = Brushes.Black
        endpointURL = txtServiceURL.Text

        Try
            ' A missing service client is turned into an exception so it is reported through the
            ' same error path as a failed call.
            If IntegrationService Is Nothing Then
                Throw New Exception("Invalid URL")
            End If

            Dim Ping As Pong = IntegrationService.Ping(Now())
            ' The download time is the gap between now and the server's reply time, e.g. reply at
            ' 10:00:00.200 and now at 10:00:00.250 gives 50 ms; Math.Abs keeps the label positive.
            Dim PongDownloadTime As Integer = CInt((Now.TimeOfDay - Ping.ReturnTime.TimeOfDay).TotalMilliseconds)
            lblServiceUrl_Status.Content = "Active (" & Math.Abs(Ping.UploadPing) & "ms Up | " & Math.Abs(PongDownloadTime) & "ms Down)"
            UniquePass_IsEnabled(True)
        Catch ex As Exception
            lblServiceUrl_Status.Content = "Error"
            lblServiceUrl_Error.Content = "Error: " & ex.Message
            lblServiceUrl_Error.Visibility = Visibility.Visible
            txtServiceURL.Foreground = Brushes.Red
            ' A failed ping disables both groups, so password and connection actions cannot run
            ' against a dead endpoint.
            UniquePass_IsEnabled(False)
            ConnectionString_IsEnabled(False)
        End Try
    End Sub

    ''' <summary>
    ''' Sets up or changes the unique password, and on success loads the connection strings.
    ''' </summary>
    Private Sub CheckPassword()
        lblUniquePass_Error.Visibility = Visibility.Collapsed

        Dim newPass As String = ""
        Dim currentPass As String = SecurityClass.SHA256Hash("RandomPass")

        ' A typed current password replaces the stored key with its hash, so the check below uses
        ' what the user entered.
        If Not String.IsNullOrWhiteSpace(txtCurrentPass.Text) Then
            SecurityClass.securityEncryptKey = SecurityClass.SHA256Hash(txtCurrentPass.Text)
        End If
        If Not String.IsNullOrWhiteSpace(txtNewPass.Text) Then
            newPass = SecurityClass.SHA256Hash(txtNewPass.Text)
        End If
        ' With no key at all this is a first-time setup, so the new password's hash becomes the
        ' key.
        If String.IsNullOrWhiteSpace(SecurityClass.securityEncryptKey) Then
            SecurityClass.securityEncryptKey = newPass
        End If

        Dim securityData = SecurityClass.GetSecurity()
        ' The service is called only when an endpoint is configured and the security data carries
        ' a key.
        If endpointURL <> "http://noAddress.com" AndAlso Not String.IsNullOrWhiteSpace(securityData.EncryptKey) Then
            Try
                Dim Result As ReturnResult = IntegrationService.SetupService(newPass, securityData)
                resultSuccess = Result.Success

                resultDetails = Result.ResultDetails

                If Result.Success Then
                    lblUniquePassStatus.Content = "Passed"

                    ' After a password change succeeds, the new hash becomes the key and both
                    ' boxes are cleared.
                    If Not String.IsNullOrWhiteSpace(newPass) Then
                        SecurityClass.securityEncryptKey = newPass
                        txtCurrentPass.Text = ""
                        txtNewPass.Text = ""
                    End If

                    GetConnections(True)
                Else
                    lblUniquePassStatus.Content = "Failed"
                    SecurityClass.securityEncryptKey = currentPass
                End If
            Catch ex As Exception
                lblUniquePassStatus.Content = "Error"
                lblUniquePass_Error.Content = "Error: " & ex.Message
                lblUniquePass_Error.Visibility = Visibility.Visible
                ConnectionString_IsEnabled(False)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' With checkService True the list is fetched again from the service; with False the cached
    ''' list is only refiltered.
    ''' </summary>
    Private Sub GetConnections(checkService As Boolean)
        lblConnection_Errors.Visibility = Visibility.Collapsed
        ' Connection buttons are enabled before the fetch, so they stay enabled even when the
        ' result is Failed.
        ConnectionString_IsEnabled(True)
        Dim securityData = SecurityClass.GetSecurity()
        Try
            If checkService Then
                Dim Result As ReturnResult_ConnectionList = IntegrationService.GetConnectionStrings(securityData)
                resultSuccess = Result.Success
                resultDetails = Result.ResultDetails
                connectionStringList = Result.ResultConnectionList
            Else
                resultSuccess = True
            End If

            If resultSuccess Then
                lblUniquePassStatus.Content = "Passed"
                ' With Show Deleted checked every item passes, because deleted items match the
                ' checkbox and the rest match Not Deleted; unchecked, an item with Deleted True
                ' fails both tests and is hidden.
                Dim filteredList As List(Of ConnectionStrings) = connectionStringList.
                    Where(Function(myList) myList.Deleted = chkShowDeleted.IsChecked _
                    OrElse Not myList.Deleted).
                    ToList
                grdConnectionStrings.ItemsSource = filteredList
            Else
                lblUniquePassStatus.Content = "Failed"
            End If
        Catch ex As Exception
            lblConnection_Errors.Content = "Error"
            lblConnection_Errors.Visibility = Visibility.Visible
        End Try
    End Sub

    ''' <summary>
    ''' Each call overwrites resultSuccess but appends to resultDetails, each entry followed by a
    ''' blank line, so details from every save in one Save All run collect in one string.
    ''' </summary>
    Private Sub SaveConnectionString(ByRef connectionString As ConnectionStrings)
        Dim securityData = SecurityClass.GetSecurity()
        Try
            Dim Result As ReturnResult = IntegrationService.SetConnectionString(connectionString, securityData)
            resultSuccess = Result.Success
            resultDetails &= Result.ResultDetails & vbCrLf & vbCrLf
        Catch ex As Exception
            resultDetails &= ex.Message & vbCrLf & vbCrLf
        End Try
    End Sub
#End Region

#Region "Button Clicks"
    ''' <summary>
    ''' Each button handler is wired to both MouseDown and MouseUp; isClicked decides which events
    ''' count as a click.
    ''' </summary>
    Private Sub btnPing_Click(sender As Object, e As MouseButtonEventArgs) Handles btnPing.MouseDown, btnPing.MouseUp
        If isClicked(sender, e) = False Then
            Exit Sub
        End If

        PingServer()
    End Sub

    Private Sub btnPassSet_Click(sender As Object, e As MouseButtonEventArgs) Handles btnPassSet.MouseUp, btnPassSet.MouseDown
        If isClicked(sender, e) = False Then
            Exit Sub
        End If

        CheckPassword()
    End Sub

    ''' <summary>
    ''' Turns the box green only when the typed password hashes to the current key, so the user sees
    ''' a match before pressing Set.
    ''' </summary>
    Private Sub txtCurrentPass_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txtCurrentPass.TextChanged
        txtCurrentPass.Foreground = Brushes.Red
        If SecurityClass.SHA256Hash(txtCurrentPass.Text).Equals(SecurityClass.securityEncryptKey) Then
            txtCurrentPass.Foreground = Brushes.Green
        End If
    End Sub

    Private Sub btnPassResults_Click(sender As Object, e As MouseButtonEventArgs) Handles btnPassResults.MouseUp, btnPassResults.MouseDown
        If isClicked(sender, e) = False Then
            Exit Sub
        End If

        ' Opens the results view with the outcome of the last integration call.
        Dim result = New ResultDetails(resultSuccess, resultDetails)
    End Sub

    Private Sub chkShowDeleted_Unchecked(sender As Object, e As RoutedEventArgs) Handles chkShowDeleted.Unchecked, chkShowDeleted.Checked
        GetConnections(False)
    End Sub

    Private Sub grdConnectionStrings_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles grdConnectionStrings.MouseDoubleClick
        If grdConnectionStrings.SelectedItem Is Nothing = True Then
            Exit Sub
        End If

        ' The selected item is passed to the dialog; nothing is sent to the service until Save
        ' All.
        Dim connectionString As New ConnectionString(grdConnectionStrings.SelectedItem)

        If connectionString.ShowDialog = True Then
            GetConnections(False)
        End If
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As MouseButtonEventArgs) Handles btnAdd.MouseDown, btnAdd.MouseUp
        If isClicked(sender, e) = False Then
            Exit Sub
        End If

        Dim newConnection As New ConnectionStrings
        Dim connectionString As New ConnectionString(newConnection)

        ' The new entry joins the cached list only when the dialog is confirmed; a cancelled
        ' dialog discards it.
        If connectionString.ShowDialog = True Then
            connectionStringList.Add(newConnection)
            GetConnections(False)
        End If
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As MouseButtonEventArgs) Handles btnEdit.MouseDown, btnEdit.MouseUp
        If isClicked(sender, e) = False Then
            Exit Sub
        End If

        If grdConnectionStrings.SelectedItem Is Nothing = True Then
            Exit Sub
        End If

        Dim connectionString As New ConnectionString(grdConnectionStrings.SelectedItem)

        If connectionString.ShowDialog = True Then
            GetConnections(False)
        End If
    End Sub

    Private Sub btnDel_Click(sender As Object, e As MouseButtonEventArgs) Handles btnDel.MouseDown, btnDel.MouseUp
        If isClicked(sender, e) = False Then
            Exit Sub
        End If

        If grdConnectionStrings.SelectedItem Is Nothing = True Then
            Exit Sub
        End If

        Dim selectedConnection As ConnectionStrings = grdConnectionStrings.SelectedItem
        ' Deletion is soft: the item is only flagged, so it still appears when Show Deleted is
        ' checked and is sent with the flag on Save All.
        selectedConnection.Deleted = True
        GetConnections(False)
    End Sub

    Private Sub btnSaveAll_Click(sender As Object, e As MouseButtonEventArgs) Handles btnSaveAll.MouseDown, btnSaveAll.MouseUp
        If isClicked(sender, e) = False Then
            Exit Sub
        End If

        ' Details are cleared so SaveConnectionString can append to them for this run.
        resultDetails = ""

        ' Every cached entry is sent, including ones flagged as deleted, then the list is fetched
        ' again from the service.
        For Each connectionString As ConnectionStrings In connectionStringList
            SaveConnectionString(connectionString)
        Next
        GetConnections(True)
    End Sub

    Private Sub btnOK_Click(sender As Object, e As MouseButtonEventArgs) Handles btnOK.MouseDown, btnOK.MouseUp
        If isClicked(sender, e) = False Then
            Exit Sub
        End If

        ' The link stores the endpoint and the current key; LocalOnly is always False here.
        Dim integrationCompanyLink As New DBIntegrationCompanyLink
        integrationCompanyLink.URL = endpointURL
        integrationCompanyLink.UniquePass = SecurityClass.securityEncryptKey
        integrationCompanyLink.LocalOnly = False

        If Not String.IsNullOrEmpty(TxtEmailError.Text) Then
            Try
                Dim EmailValid As New MailAddress(TxtEmailError.Text)
                If EmailValid.Address.Equals(TxtEmailError.Text) = True Then
                    integrationCompanyLink.EmailError = TxtEmailError.Text
                Else
                    MessageBox.Show("Please enter a valid email address.")
                    Exit Sub
                End If
            Catch ex As Exception
                MessageBox.Show("Please enter a valid email address.")
                Exit Sub
            End Try
        End If

        ' The link is marked active whenever an endpoint URL is set, whatever the last ping
        ' returned.
        integrationCompanyLink.Active = Not String.IsNullOrWhiteSpace(endpointURL)

        Try
            Dim updateResults = formsManagerService.UpdateIntegrationCompanyLink(integrationCompanyLink, FormsManagerServiceConnector.SecurityData)

            ' Service errors are joined into one message, one line per error code and text;
            ' otherwise a toast confirms the save.
            If updateResults.Errors IsNot Nothing AndAlso updateResults.Errors.Count > 0 Then
                Dim errorMessage As String = ""
                For Each item In updateResults.Errors
                    errorMessage &= "Error:" & item.errorCode & " - " & item.errorText & vbNewLine
                Next
                MessageBox.Show(errorMessage)
            Else
                ToastMessage.ShowToast("Save Result", "Settings Updated Successful")
            End If
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub
#End Region
End Class
