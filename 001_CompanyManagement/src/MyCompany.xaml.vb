' Code-behind for a company details form that creates a new company, or edits or soft-deletes an
' existing one, and binds to itself so the XAML reads ThisCompany. The constructor fills the form
' from the passed company. For a new company it also prepares a pending admin user. Saving copies
' the logo, package and integration choices back into ThisCompany and calls the company service
' asynchronously. Creation is a chain: CreateCompanyAsync completes in CreatedCompany, which sends
' the admin user, and CreatedAdminUser then refreshes the companies list and navigates back. Each
' service call turns on the main busy indicator first, and each completion handler turns it off.
Imports CompanyManagementServiceConnector.CompanyManagementSvc
Imports UserManagementServiceConnector.UserManagementSvc
Imports System.ComponentModel
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports PasswordGeneration
Imports Themes
Imports Microsoft.Win32

Public Class MyCompany
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Id of the acting administrator. It is stamped as the creator and parent user of new records.
    ''' </summary>
    Private _adminId As Integer
    Private _main As Main
    Private _myCompanies As MyCompanies
    ''' <summary>
    ''' True until the company exists on the server. The save handler uses it to choose between
    ''' create and update, and CreatedCompany clears it so the admin-user step runs once.
    ''' </summary>
    Private _newCompany As Boolean
    ''' <summary>
    ''' Pending administrator built in the constructor for a new company. It is passed to the
    ''' AdminUser dialog and sent to the user service once the company has been created.
    ''' </summary>
    Private _newAdminUser As UserClass
    Private _newAdminUserForm As AdminUser

    Private _userRole As AccountAccountType


    ''' <summary>
    ''' Company of the signed-in account. Its CompanySecurity is copied onto ThisCompany, and its
    ''' CompanyID becomes the parent of a created company.
    ''' </summary>
    Private _companyCredentials As CompanyClass


    Private _thisCompany As CompanyClass
    ''' <summary>
    ''' The setter raises PropertyChanged so bindings refresh when the whole company object is
    ''' replaced.
    ''' </summary>
    Public Property ThisCompany() As CompanyClass
        Get
            Return _thisCompany
        End Get
        Set(ByVal value As CompanyClass)
            _thisCompany = value
            RaisePropertyChanged("ThisCompany")
        End Set
    End Property

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below receive the asynchronous completion events
    ''' of these clients.
    ''' </summary>
    Private WithEvents newUserService As UserManagementServiceConnector.UserManagementSvc.UserClient = UserManagementServiceConnector.UserManagementServiceInstance.GetNewInstance()
    Private WithEvents newCompanyService As CompanyManagementServiceConnector.CompanyManagementSvc.CompanyManagementClient = CompanyManagementServiceConnector.CompanyManagementServiceInstance.GetNewInstance()

#Region "constrcutor"
    Sub New(ByVal companyCredentials As CompanyClass, ByVal company As CompanyClass, ByVal newCompany As Boolean, ByVal companiesList As MyCompanies, ByVal mainControl As Main, ByVal adminId As Integer, userRole As AccountAccountType)
        ' This call is required by the designer.
        InitializeComponent()
        _adminId = adminId
        _newCompany = newCompany
        _myCompanies = companiesList
        _main = mainControl
        _companyCredentials = companyCredentials
        _userRole = userRole
        ThisCompany = company
        ' Binds the XAML to this instance so its bindings resolve through ThisCompany.
        Me.DataContext = Me
        ' The Integrated enum value is used directly as the combo index, and
        ' ComboBox_SelectionChanged maps the index back. The order of the combo's items must
        ' therefore match the enum's numeric values.
        IntegratedComboBox.SelectedIndex = CInt(company.Integrated)
        ' A new company gets an active client admin user, an account that expires one year from
        ' now, and the caller's security data. Delete and Edit Theme are hidden because nothing
        ' exists on the server yet.
        If newCompany = True Then
            _newAdminUser = New UserClass
            _newAdminUser.AccessDetails = New UserAcces
            _newAdminUser.AccessDetails.AccountType = AccountAccountType.ClientUser
            _newAdminUser.AccessDetails.Active = True
            _newAdminUser.AccessDetails.StudioManager = True
            _newAdminUser.UserDetail = New PersonalDetails
            _newAdminUser.UserDetail.Active = True
            _newAdminUser.UserDetail.CreatedBy = adminId
            _newAdminUser.UserDetail.DateCreated = Now
            _newAdminUser.ParentUserID = adminId
            _newAdminUser.UserSecurity = UserManagementServiceConnector.Globals.SecurityData
            _newAdminUser.Method = MethodTypeProcedure.Create
            ThisCompany.Account = New CompanyAccount
            ThisCompany.DateCreated = Now
            ThisCompany.Account.ExpiryDate = Now.AddYears(1)
            ThisCompany.CompanySecurity = _companyCredentials.CompanySecurity
            DeleteCompanyButton.Visibility = Windows.Visibility.Collapsed
            ' The admin-type checkbox is offered to only one account type, and CreatedCompany
            ' reads it under the same role check.
            If userRole <> AccountAccountType.StromaClientUser Then
                StromaAdminBorder.Visibility = Windows.Visibility.Collapsed
                StromaAdminCheckBox.Visibility = Windows.Visibility.Collapsed
            End If
            EditThemeBorder.Visibility = Windows.Visibility.Collapsed
        Else
            ' Is compares references, so the delete button is hidden only when the edited object
            ' is the same instance as the signed-in company. This keeps that company from deleting
            ' itself.
            If companyCredentials Is company Then DeleteCompanyButton.Visibility = Windows.Visibility.Collapsed
            ThisCompany.CompanySecurity = _companyCredentials.CompanySecurity
            StromaAdminBorder.Visibility = Windows.Visibility.Collapsed
            StromaAdminCheckBox.Visibility = Windows.Visibility.Collapsed
        End If

        ' A missing or empty logo leaves LogoImage without a source, and the save handler then
        ' skips logo encoding.
        If company.Logo IsNot Nothing AndAlso company.Logo.Length <> 0 Then
            Dim bitmap = New BitmapImage()
            bitmap.BeginInit()
            bitmap.StreamSource = New MemoryStream(company.Logo)
            bitmap.EndInit()
            LogoImage.Source = bitmap
        End If

        ' Package values other than the two handled here leave the combo's index unchanged.
        Select Case company.Account.Package
            Case PackagePackageType.Standard
                PackageComboBox.SelectedIndex = 0
            Case PackagePackageType.Professional
                PackageComboBox.SelectedIndex = 1
        End Select
    End Sub
#End Region
#Region "borders"
    ''' <summary>
    ''' Hover handlers set a lighter colour on enter and restore the resting colour on leave. The
    ''' cast requires each sender to be a Border.
    ''' </summary>
    Private Sub CancelButton_MouseEnter(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles CancelCompanyButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles CancelCompanyButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    Private Sub Delete_MouseEnter(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles DeleteCompanyButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(184, 83, 83))
    End Sub

    Private Sub Delete_MouseLeave(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles DeleteCompanyButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(128, 0, 0))
    End Sub

    ''' <summary>
    ''' Shared by the four blue action borders, so their resting colour in the XAML should match the
    ''' colour restored on leave.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles EditThemeBorder.MouseEnter, ChangeLogoButton.MouseEnter, CreateAdminButton.MouseEnter, SaveCompanyButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles EditThemeBorder.MouseLeave, ChangeLogoButton.MouseLeave, CreateAdminButton.MouseLeave, SaveCompanyButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

#End Region

    ''' <summary>
    ''' Runs when the mouse button is released, despite its name. Yes puts the companies list back
    ''' into the main content and calls RemoveBreadCrumb on the breadcrumb panel, without saving
    ''' anything.
    ''' </summary>
    Private Sub CancelCompanyButton_MouseLeftButtonDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles CancelCompanyButton.MouseLeftButtonUp
        Select Case MsgBox("Do you want to exit without saving the company's details", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Company Details")
            Case MsgBoxResult.Yes
                _main.MainContentControl.Content = _myCompanies
                RemoveBreadCrumb(_main.BreadCrumbStackPanel)
            Case MsgBoxResult.No
        End Select
    End Sub

    Private Sub SaveCompanyButton_MouseLeftButtonUp(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles SaveCompanyButton.MouseLeftButtonUp
        Select Case MsgBox("Do you want to save the company's details", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Company Details")
            Case MsgBoxResult.Yes
                ' Only a new company is forced active. An existing company keeps its current
                ' Active value.
                If _newCompany = True Then ThisCompany.Active = True
                _main.BusyIndicator.IsBusy = True
                ' Whatever image is shown, JPEG or PNG, is re-encoded as PNG, so a logo saved
                ' through here is stored as PNG bytes.
                If LogoImage.Source IsNot Nothing Then
                    Dim streamImage As New System.IO.MemoryStream()
                    Dim encoder = New PngBitmapEncoder
                    encoder.Frames.Add(BitmapFrame.Create(CType(LogoImage.Source, BitmapSource)))
                    encoder.Save(streamImage)
                    ThisCompany.Logo = streamImage.ToArray
                End If

                ' Reverse of the constructor's mapping: index 0 is Standard and 1 is Professional.
                ' No selection leaves the package unchanged.
                Select Case PackageComboBox.SelectedIndex
                    Case 0
                        ThisCompany.Account.Package = PackagePackageType.Standard
                    Case 1
                        ThisCompany.Account.Package = PackagePackageType.Professional
                End Select

                If _newCompany = True Then
                    ' A password is generated only when none is set yet. It is stored encrypted
                    ' before the user object is handed to the dialog.
                    If _newAdminUser.AccessDetails.Password Is Nothing Then _newAdminUser.AccessDetails.Password = Encrypt.Encryption(RandomPassword.Generate(9))
                    _newAdminUserForm = New AdminUser(_newAdminUser)
                    Dim adminUserWindow As New Window
                    adminUserWindow.Height = 400
                    adminUserWindow.Width = 420
                    adminUserWindow.Content = _newAdminUserForm
                    adminUserWindow.Title = "New Company Administrator"
                    adminUserWindow.WindowStartupLocation = WindowStartupLocation.CenterScreen
                    adminUserWindow.ResizeMode = ResizeMode.NoResize
                    ' ShowDialog blocks until the admin form closes. Only a True result starts
                    ' creation; otherwise the busy indicator is released and nothing is sent.
                    If adminUserWindow.ShowDialog = True Then
                        ThisCompany.Createdby = _adminId
                        ThisCompany.ParentCompanyID = _companyCredentials.CompanyID
                        newCompanyService.CreateCompanyAsync(ThisCompany)
                    Else
                        _main.BusyIndicator.IsBusy = False
                    End If
                Else
                    newCompanyService.UpdateCompanyAsync(ThisCompany)
                End If
            Case MsgBoxResult.No
        End Select
    End Sub

    ''' <summary>
    ''' Completion of CreateCompanyAsync. On success the server's Prefix and CompanyID are copied
    ''' into ThisCompany before the admin user is built, because the user needs both values.
    ''' </summary>
    Private Sub CreatedCompany(sender As Object, e As CreateCompanyCompletedEventArgs) Handles newCompanyService.CreateCompanyCompleted
        _main.BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success = True Then
            ToastMessage.ShowToast("Company Management", "Company " & ThisCompany.Name & " created successfully")
            ThisCompany.Prefix = e.Result.Prefix
            ThisCompany.CompanyID = e.Result.CompanyID
            If _newCompany = True Then
                _main.BusyIndicator.IsBusy = True
                _newCompany = False
                ' Admin usernames are namespaced by company prefix. For example, prefix ACM and
                ' user name admin give ACM-admin.
                _newAdminUser.AccessDetails.UserName = e.Result.Prefix & "-" & _newAdminUser.AccessDetails.UserName
                _newAdminUser.CompanyID = e.Result.CompanyID
                _newAdminUser.Method = MethodTypeProcedure.Create
                _newAdminUser.AccessDetails.AdminAccount = True
                ' The checkbox counts only for the role that could see it. Every other role
                ' produces a client admin.
                If _userRole = AccountAccountType.StromaClientUser AndAlso StromaAdminCheckBox.IsChecked = True Then
                    _newAdminUser.AccessDetails.AccountType = AccountAccountType.StromaUser
                Else
                    _newAdminUser.AccessDetails.AccountType = AccountAccountType.ClientUser
                End If
                ' The busy indicator stays on across this second call and is cleared in
                ' CreatedAdminUser.
                newUserService.UserFunctionsAsync(_newAdminUser)
            Else
                If _myCompanies IsNot Nothing Then _myCompanies.Refresh()
            End If
        ElseIf e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.ToString, "Company Creation", MessageBoxButton.OK, MessageBoxImage.Error)
            _main.BusyIndicator.IsBusy = False
        Else
            ' Errors reported by the service are joined, one ErrorText per line, into the message
            ' box text.
            Dim errorString = e.Result.Errors.Aggregate("", Function(current, term) current & term.ErrorText & Environment.NewLine)
            MessageBox.Show(errorString, "Company Creation", MessageBoxButton.OK, MessageBoxImage.Error)
            _main.BusyIndicator.IsBusy = False
        End If
    End Sub

    ''' <summary>
    ''' Handles both normal saves and the delete handler's soft delete, since both go through
    ''' UpdateCompanyAsync. The toast therefore says updated in either case.
    ''' </summary>
    Private Sub UpdatedCompany(sender As Object, e As UpdateCompanyCompletedEventArgs) Handles newCompanyService.UpdateCompanyCompleted
        _main.BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success = True Then
            ToastMessage.ShowToast("Company Management", "Company " & ThisCompany.Name & " updated successfully")
            ' Client users stay on this form after saving. Other roles return to the refreshed
            ' companies list.
            If _userRole = AccountAccountType.ClientUser Then Exit Sub
            If _myCompanies IsNot Nothing Then
                _myCompanies.Refresh()
                _main.MainContentControl.Content = _myCompanies
                RemoveBreadCrumb(_main.BreadCrumbStackPanel)
            End If
        ElseIf e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.ToString, "Company Update", MessageBoxButton.OK, MessageBoxImage.Error)
            _main.BusyIndicator.IsBusy = False
        Else
            Dim errorString = If(e.Result Is Nothing, "No result was returned.", e.Result.Errors.Aggregate("", Function(current, term) current & term.ErrorText & Environment.NewLine))
            MessageBox.Show(errorString, "Company Update", MessageBoxButton.OK, MessageBoxImage.Error)
            _main.BusyIndicator.IsBusy = False
        End If
    End Sub

    ''' <summary>
    ''' Last step of creation. Success refreshes the list and leaves the form. On failure the form
    ''' stays open with its error shown, and the company created in the previous step remains.
    ''' </summary>
    Private Sub CreatedAdminUser(sender As Object, e As UserManagementServiceConnector.UserManagementSvc.UserFunctionsCompletedEventArgs) Handles newUserService.UserFunctionsCompleted
        _main.BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success = True Then
            ToastMessage.ShowToast("Company Management", "Company " & ThisCompany.Name & ", Admin User:" & _newAdminUser.AccessDetails.UserName & " created successfully")
            If _myCompanies IsNot Nothing Then
                _myCompanies.Refresh()
                _main.MainContentControl.Content = _myCompanies
                RemoveBreadCrumb(_main.BreadCrumbStackPanel)
            End If
        ElseIf e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.ToString, "Admin User Creation", MessageBoxButton.OK, MessageBoxImage.Error)
            _main.BusyIndicator.IsBusy = False
        Else
            Dim errorString = e.Result.Errors.Aggregate("", Function(current, term) current & term.ErrorText & Environment.NewLine)
            MessageBox.Show(errorString, "Admin User Creation", MessageBoxButton.OK, MessageBoxImage.Error)
            _main.BusyIndicator.IsBusy = False
        End If
    End Sub

    Private Sub DeleteCompanyButton_MouseLeftButtonUp(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles DeleteCompanyButton.MouseLeftButtonUp
        ' Delete is soft: Active is cleared, the company is sent as an update, and the result is
        ' handled in UpdatedCompany.
        Select Case MessageBox.Show("Do you want to delete " & ThisCompany.Name & "?", "Delete Company", MessageBoxButton.YesNo, MessageBoxImage.Question)
            Case MessageBoxResult.Yes
                _main.BusyIndicator.IsBusy = True
                ThisCompany.Active = False
                newCompanyService.UpdateCompanyAsync(ThisCompany)
            Case MessageBoxResult.No
        End Select
    End Sub

    Private Sub ChangeLogoButton_MouseLeftButtonUp(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles ChangeLogoButton.MouseLeftButtonUp
        ' The filter limits the choice to JPEG and PNG files. The chosen file is loaded by URI and
        ' is turned into bytes only when the company is saved.
        Dim dialog As New OpenFileDialog()
        dialog.Title = "Select a logo"
        dialog.Filter = "All supported graphics|*.jpg;*.jpeg;*.png|" & "JPEG (*.jpg;*.jpeg)|*.jpg;*.jpeg|" & "Portable Network Graphic (*.png)|*.png"
        If dialog.ShowDialog = True Then
            LogoImage.Source = New BitmapImage(New Uri(dialog.FileName))
        End If

    End Sub

    Private Sub EditThemeBorder_MouseLeftButtonUp(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles EditThemeBorder.MouseLeftButtonUp
        ' Walks up the Parent chain until it reaches a Window. The call below is late bound, so
        ' the window found must provide an EditCompanyTheme method taking these two arguments at
        ' run time.
        Dim parentWindow As Object = Parent
        Do
            parentWindow = parentWindow.parent
        Loop Until TypeOf parentWindow Is Window
        parentWindow.EditCompanyTheme(ThisCompany.CompanyID, ThisCompany.Name)
    End Sub

    Private Sub ComboBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        If IntegratedComboBox.SelectedItem IsNot Nothing Then
            ' Stores the selected index back as the Integrated enum, the inverse of the
            ' constructor's assignment.
            _thisCompany.Integrated = CType(IntegratedComboBox.SelectedIndex, PackageIntegratedType)
        End If
    End Sub

#Region "notify property changed"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Called by the ThisCompany setter. The name passed must match the property name for bindings
    ''' to update.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
#End Region

End Class
