' A WPF view for editing one company record. The constructor takes the company and its navigation
' context, copies the credentials' security onto the record, and shows the logo: from bytes
' already present, or else by asking the company management service for it. Replies arrive through
' the completion handlers of the WithEvents client, and these clear the main window's busy
' indicator that the requesting code set. Saving re-encodes the displayed logo as PNG into the
' record and sends the record to the service. On success the view usually returns to the companies
' list and drops a breadcrumb, but operators stay on this view.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports CompanyManagementServiceConnector
Imports Themes
Imports UserManagementServiceConnector

Partial Public Class MyOwnCompany
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Called by the ThisCompany setter so that bindings re-read the property; changes to the
    ''' company's own members raise nothing here.
    ''' </summary>
    Protected Sub RaisePropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Property ThisCompany As CompanyManagementSvc.CompanyClass
        Get
            Return _thisCompany
        End Get
        Set(value As CompanyManagementSvc.CompanyClass)
            _thisCompany = value
            RaisePropertyChanged("ThisCompany")
        End Set
    End Property

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) _
        Implements INotifyPropertyChanged.PropertyChanged

    Private _adminId As Integer
    Private _main As Main
    Private _myCompanies As MyCompanies
    Private _newCompany As Boolean
    Private _newAdminUser As UserManagementSvc.UserClass
    Private _newAdminUserForm As AdminUser
    Private _userRole As UserManagementSvc.AccountAccountType

    ''' <summary>
    ''' One client is created per view, and the Handles clauses below receive both its logo and
    ''' update completions.
    ''' </summary>
    Private WithEvents newCompanyService As CompanyManagementSvc.CompanyManagementClient _
        = CompanyManagementServiceInstance.GetNewInstance
    Private _companyCredentials As CompanyManagementSvc.CompanyClass
    Private _thisCompany As CompanyManagementSvc.CompanyClass

    Public Sub New(companyCredentials As CompanyManagementSvc.CompanyClass,
                   currentCompany As CompanyManagementSvc.CompanyClass,
                   newCompany As Boolean, companiesList As MyCompanies, mainWindow As Main,
                   adminId As Integer, userRole As UserManagementSvc.AccountAccountType)
        InitializeComponent()
        _adminId = adminId
        _newCompany = newCompany
        _myCompanies = companiesList
        _main = mainWindow
        _companyCredentials = companyCredentials
        _userRole = userRole
        ThisCompany = currentCompany
        ' This is set before any service call, so the logo request and the later update both carry
        ' the security taken from the credentials argument.
        ThisCompany.CompanySecurity = _companyCredentials.CompanySecurity
        ' This compares the enum's underlying number, so the roles that lose the Cancel button
        ' depend on AccountAccountType's ordering.
        If _userRole > 2 Then
            CancelCompanyButton.Visibility = Visibility.Collapsed
        End If
        ' A null logo and an empty array both fall through to the service request; only non-empty
        ' bytes are decoded here, between BeginInit and EndInit.
        If Not currentCompany.Logo Is Nothing AndAlso Not currentCompany.Logo.Length = 0 Then
            Dim companyLogoImage As New BitmapImage()
            companyLogoImage.BeginInit()
            companyLogoImage.StreamSource = New IO.MemoryStream(currentCompany.Logo)
            companyLogoImage.EndInit()
            LogoImage.Source = companyLogoImage
        Else
            ' Set here and cleared by GotLogo on every path, including the failure paths.
            _main.BusyIndicator.IsBusy = True
            newCompanyService.CompanyLogoAsync(currentCompany)
        End If
    End Sub

    Private Sub GotLogo(sender As Object,
                        e As CompanyManagementSvc.CompanyLogoCompletedEventArgs) _
        Handles newCompanyService.CompanyLogoCompleted
        ' There are three outcomes: a transport error or null result shows the unavailable
        ' message, Success False lists the service errors, and success with a null logo leaves the
        ' image empty.
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
            If e.Result.Success Then
                If Not e.Result.CompanyDetails.Logo Is Nothing Then
                    ThisCompany.Logo = e.Result.CompanyDetails.Logo
                    Dim companyLogoImage As New BitmapImage()
                    companyLogoImage.BeginInit()
                    companyLogoImage.StreamSource = New IO.MemoryStream(ThisCompany.Logo)
                    companyLogoImage.EndInit()
                    LogoImage.Source = companyLogoImage
                End If
            Else
                ' Aggregate appends each ErrorText plus a newline, so errors "A" and "B" give "A",
                ' newline, "B", newline.
                MessageBox.Show("There was an error while obtaining the company logo" & vbNewLine &
                                e.Result.Errors.Aggregate("", Function(current, term) current & term.ErrorText & vbNewLine),
                                "Company Management", MessageBoxButton.OK)
            End If
        Else
            MessageBox.Show("The service is unavailable at this time, please try again shortly", "Logon", MessageBoxButton.OK)
        End If
        _main.BusyIndicator.IsBusy = False
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) _
        Handles CancelCompanyButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) _
        Handles CancelCompanyButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    ''' <summary>
    ''' Shared by the Change Logo and Save buttons; leaving always sets the darker blue, whatever
    ''' colour the button had before.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) _
        Handles ChangeLogoButton.MouseEnter, SaveCompanyButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) _
        Handles ChangeLogoButton.MouseLeave, SaveCompanyButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    ''' <summary>
    ''' Despite its name, this runs on mouse button release, not press.
    ''' </summary>
    Private Sub CancelCompanyButton_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs) _
        Handles CancelCompanyButton.MouseLeftButtonUp
        Dim result = MsgBox("Do you want to exit without saving the company's details", _
                            MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Company Details")
        If result = vbYes Then
            ' Shows the same MyCompanies instance that was passed in, without the Refresh the save
            ' path performs.
            _main.MainContentControl.Content = _myCompanies
            RemoveBreadCrumb(_main.BreadCrumbStackPanel)
        End If
    End Sub

    Private Sub SaveCompanyButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) _
        Handles SaveCompanyButton.MouseLeftButtonUp
        Dim result = MsgBox("Do you want to save the company's details", _
                            MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Company Details")
        If result = vbYes Then
            If _newCompany Then
                ' Only new companies are forced active; an existing company keeps its current
                ' Active value.
                ThisCompany.Active = True
            End If

            _main.BusyIndicator.IsBusy = True

            ' Whatever is displayed (service logo, decoded bytes or a picked file) is re-encoded,
            ' so the saved Logo is PNG even when a JPEG was chosen. With no image, Logo keeps its
            ' prior bytes.
            If Not LogoImage.Source Is Nothing Then
                Dim png As New PngBitmapEncoder()
                Dim ms As New IO.MemoryStream
                png.Frames.Add(BitmapFrame.Create(LogoImage.Source))
                png.Save(ms)
                ThisCompany.Logo = ms.ToArray
            End If
            ' The busy indicator stays on until UpdatedCompany runs.
            newCompanyService.UpdateCompanyAsync(ThisCompany)
        End If
    End Sub

    Private Sub UpdatedCompany(sender As Object, 
                               e As CompanyManagementSvc.UpdateCompanyCompletedEventArgs) _
            Handles newCompanyService.UpdateCompanyCompleted
        ' Cleared first so that every branch leaves it off; the later clears repeat this.
        _main.BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Success Then
            ToastMessage.ShowToast("Company Management", "Company " & ThisCompany.Name & " updated successfully")
            ' An operator stays on this view after a successful save, with no list refresh or
            ' navigation.
            If _userRole = UserManagementSvc.AccountAccountType.Operator Then
                Return
            End If
            ' Without a companies list there is nowhere to return, so the view remains shown.
            If Not _myCompanies Is Nothing Then
                _myCompanies.Refresh()
                _main.MainContentControl.Content = _myCompanies
                RemoveBreadCrumb(_main.BreadCrumbStackPanel)
            End If
        ElseIf Not e.Error Is Nothing Then
            MessageBox.Show(e.Error.ToString, "Company Update", MessageBoxButton.OK,
                            MessageBoxImage.Error)
            _main.BusyIndicator.IsBusy = False
        Else
            ' A null result with no error still reaches this branch and gets a fixed message
            ' instead of a service error list.
            Dim errors = If(e.Result Is Nothing, "No result was returned.", e.Result.Errors.Aggregate(
                "", Function(current, term) current & term.ErrorText & vbNewLine))
            MessageBox.Show(errors, "Company Update", MessageBoxButton.OK,
                            MessageBoxImage.Error)
            _main.BusyIndicator.IsBusy = False
        End If
    End Sub

    Private Sub ChangeLogoButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) _
        Handles ChangeLogoButton.MouseLeftButtonUp
        Dim dialog As New Microsoft.Win32.OpenFileDialog()
        dialog.Title = "Select a logo"
        dialog.Filter = "All supported graphics|*.jpg;*.jpeg;*.png|" & "JPEG (*.jpg;*.jpeg)|*.jpg;*.jpeg|Portable Network Graphic (*.png)|*.png"
        Dim result = dialog.ShowDialog()

        ' ShowDialog returns a nullable Boolean, and the comparison is true only for a confirmed
        ' selection, not for cancel or Nothing.
        If result = True Then
            ' Only the display changes here; ThisCompany.Logo gets these pixels when the save
            ' handler encodes them.
            LogoImage.Source = New BitmapImage(New Uri(dialog.FileName))
        End If
    End Sub
End Class
