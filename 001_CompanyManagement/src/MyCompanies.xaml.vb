' Shows the companies found by a search for the signed-in company and opens one for editing on
' double-click. Refresh starts the asynchronous search and turns on the owning window's
' BusyIndicator. GotCompany turns it off and refills the bound collection. The constructor calls
' Refresh, so the list starts loading as soon as the view is created.
Imports System.Windows
Imports System.Windows.Controls
Imports UserManagementServiceConnector
Imports CompanyManagementServiceConnector
Imports CompanyManagementServiceConnector.CompanyManagementSvc
Public Class MyCompanies
    Private _myCompany As CompanyClass
    ''' <summary>
    ''' Cleared on each search result, refilled from it and set as CompanyListView's ItemsSource.
    ''' </summary>
    Public Property MyCompanies() As New ObjectModel.ObservableCollection(Of CompanyClass)
    Private _main As Main, _adminId As Integer, _usertype As UserManagementSvc.AccountAccountType
    Private WithEvents newCompanyService As CompanyManagementClient = CompanyManagementServiceInstance.GetNewInstance()

    Public Sub New(myCompany As CompanyClass, main As Main, adminId As Integer, userType As UserManagementSvc.AccountAccountType)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _adminId = adminId
        _myCompany = myCompany
        _main = main
        _usertype = userType

        Refresh()
    End Sub

    Public Sub Refresh()
        _main.BusyIndicator.IsBusy = True
        newCompanyService.SearchCompanyAsync(_myCompany)
    End Sub
    ''' <summary>
    ''' Busy is cleared and the list emptied before any branch, so a failed search also leaves an
    ''' empty list. A zero count with no error warns that details are unavailable; a service error
    ''' shows the retry message.
    ''' </summary>
    Private Sub GotCompany(sender As Object, e As SearchCompanyCompletedEventArgs) Handles newCompanyService.SearchCompanyCompleted
        _main.BusyIndicator.IsBusy = False
        MyCompanies.Clear()
        If e.Error Is Nothing AndAlso e.Result.Count Then
            For i = 1 To e.Result.Count - 1
                MyCompanies.Add(e.Result(i).CompanyDetails)
            Next
            CompanyListView.ItemsSource = MyCompanies
        ElseIf e.Error Is Nothing AndAlso e.Error Is Nothing AndAlso e.Result.Count = 0 Then
            MessageBox.Show("Company details are unavailable", "Company Details", MessageBoxButton.OK, MessageBoxImage.Warning)
        Else
            MessageBox.Show("The service is unavailable at this time, please try again shortly", "Logon", MessageBoxButton.OK, MessageBoxImage.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors Main.EditCompany from within the list, passing this instance as the detail view's
    ''' parent and labelling the breadcrumb with the selected company's Name.
    ''' </summary>
    Private Sub CompanyListView_MouseDoubleClick(sender As Object, e As Input.MouseButtonEventArgs) Handles CompanyListView.MouseDoubleClick
        If Not CompanyListView.SelectedItem Is Nothing Then
            Dim myCompany As New MyCompany(_myCompany, DirectCast(CompanyListView.SelectedItem, CompanyClass), False, Me, _main, _adminId, _usertype)
            _main.MainContentControl.Content = myCompany
            AddBreadCrumb(DirectCast(CompanyListView.SelectedItem, CompanyClass).Name, myCompany, _main.BreadCrumbStackPanel, False)
        Else
            MessageBox.Show("Please select a company to edit", "Edit Company", MessageBoxButton.OK, MessageBoxImage.Information)
        End If
    End Sub
End Class
