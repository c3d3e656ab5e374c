' Hosts the company-management window. It picks a starting view from the account type, swaps views
' in MainContentControl and adds a breadcrumb for each view it shows. NewCompany, EditCompany and
' MyCompany build a detail view from the current list or the breadcrumb trail. DeleteCompany sends
' an asynchronous update whose completion arrives in UpdatedCompany. The window is its own
' DataContext so bindings such as MyName resolve against it, and BusyIndicator is switched on
' before the update call and off in its completion handler.
Imports System.Windows
Imports System.Windows.Controls
Imports CompanyManagementServiceConnector
Imports CompanyManagementServiceConnector.CompanyManagementSvc
Public Class Main
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Members compare by declared order, and the constructor relies on it: CompanyAdmin and User
    ''' rank above ResellerUser, so reordering changes which start view a user sees.
    ''' </summary>
    Enum AccountType
        MelnemexAdmin
        ResellerAdmin
        ResellerUser
        CompanyAdmin
        User
    End Enum
    ''' <summary>
    ''' Carries the view currently in MainContentControl so listeners can adjust their buttons to
    ''' it; the constructor raises it once after placing the first view.
    ''' </summary>
    Event CheckButtons(obj As Object)
    Sub RaiseCheckButtons()
        RaiseEvent CheckButtons(MainContentControl.Content)
    End Sub

    Private _adminId As Integer

    Public Sub New(companyCredentials As CompanyClass, userType As AccountType, adminId As Integer)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _adminId = adminId
        _companyCreadientails = companyCredentials
        _userType = userType
        Me.DataContext = Me
        ' CompanyAdmin and User start on their own company with no parent list, while the admin
        ' and reseller levels start on the company list.
        If _userType > AccountType.ResellerUser Then
            Dim myOwnCompany As New MyOwnCompany(_companyCreadientails, _companyCreadientails, False, Nothing, Me, _adminId, _userType)
            MainContentControl.Content = myOwnCompany
            AddBreadCrumb("My Company", myOwnCompany, BreadCrumbStackPanel, True)
        Else
            Dim myCompanies As New MyCompanies(_companyCreadientails, Me, _adminId, _userType)
            MainContentControl.Content = myCompanies
            AddBreadCrumb("My Companies", myCompanies, BreadCrumbStackPanel, True)
        End If
        RaiseEvent CheckButtons(MainContentControl.Content)
    End Sub

    Private _myName As String = "Company Management"
    Public Property MyName() As String
        Get
            Return _myName
        End Get
        Set(ByVal value As String)
            _myName = value
            RaisePropertyChanged("MyName")
        End Set
    End Property

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Private _companyCreadientails As CompanyClass
    Private _userType As AccountType
    ''' <summary>
    ''' Shared by DeleteCompany and UpdatedCompany; WithEvents is what lets the Handles clause
    ''' receive UpdateCompanyCompleted.
    ''' </summary>
    Private WithEvents newCompanyService As CompanyManagementClient = CompanyManagementServiceInstance.GetNewInstance()

    ''' <summary>
    ''' Only the list view can refresh; on any other view the call does nothing.
    ''' </summary>
    Public Sub Refresh()
        If TypeOf MainContentControl.Content Is MyCompanies Then
            DirectCast(MainContentControl.Content, MyCompanies).Refresh()
        End If
    End Sub
    Public Sub NewCompany()
        Dim myCompanies As MyCompanies
        ' Leaving an open detail view asks for confirmation and removes its breadcrumb first;
        ' answering No leaves the current view untouched.
        If TypeOf MainContentControl.Content Is MyCompany Then
            If MessageBox.Show("Do you want to exit without saving the existing company and create a new company?", "New Company", MessageBoxButton.YesNo, MessageBoxImage.Question) = MessageBoxResult.Yes Then
                RemoveBreadCrumb(BreadCrumbStackPanel)
            Else : Exit Sub
            End If
        End If
        ' Reads the list view back from the Tag of the first breadcrumb button so the new detail
        ' view gets it as its parent; this relies on that first breadcrumb holding a MyCompanies
        ' instance.
        myCompanies = DirectCast(DirectCast(BreadCrumbStackPanel.Children(0), Button).Tag, MyCompanies)
        ' An empty CompanyClass is the record, and True is passed where EditCompany passes False.
        Dim myCompany As New MyCompany(_companyCreadientails, New CompanyClass, True, myCompanies, Me, _adminId, _userType)
        MainContentControl.Content = myCompany
        AddBreadCrumb("New Company", myCompany, BreadCrumbStackPanel, False)
    End Sub
    Public Sub EditCompany()
        ' Acts only from the list view; the breadcrumb label is the selected company's Name.
        If TypeOf MainContentControl.Content Is MyCompanies Then
            Dim myCompanies As MyCompanies = DirectCast(MainContentControl.Content, MyCompanies)
            If Not myCompanies.CompanyListView.SelectedItem Is Nothing Then
                Dim myCompany As New MyCompany(_companyCreadientails, DirectCast(myCompanies.CompanyListView.SelectedItem, CompanyClass), False, myCompanies, Me, _adminId, _userType)
                MainContentControl.Content = myCompany
                AddBreadCrumb(DirectCast(myCompanies.CompanyListView.SelectedItem, CompanyClass).Name, myCompany, BreadCrumbStackPanel, False)
            Else
                MessageBox.Show("Please select a company to edit", "Edit Company", MessageBoxButton.OK, MessageBoxImage.Information)
            End If
        End If

    End Sub
    Public Sub DeleteCompany()
        If TypeOf MainContentControl.Content Is MyCompanies Then
            Dim myCompanies As MyCompanies = DirectCast(MainContentControl.Content, MyCompanies)
            If Not myCompanies.CompanyListView.SelectedItem Is Nothing Then
                ' Cleared again in UpdatedCompany when the service call completes.
                BusyIndicator.IsBusy = True

                Dim company As CompanyClass = DirectCast(myCompanies.CompanyListView.SelectedItem, CompanyClass)
                ' Deletion is an update that sets Active to False, carrying the signed-in
                ' company's CompanySecurity; the selected list item itself is changed before the
                ' service answers.
                company.CompanySecurity = _companyCreadientails.CompanySecurity
                company.Active = False

                newCompanyService.UpdateCompanyAsync(company)
            Else
                MessageBox.Show("Please select a company to delete", "Delete Company", MessageBoxButton.OK, MessageBoxImage.Information)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same confirmation and breadcrumb lookup as NewCompany, but opens the signed-in company
    ''' itself, labelled with its Name.
    ''' </summary>
    Public Sub MyCompany()
        If TypeOf MainContentControl.Content Is MyCompany Then
            If MessageBox.Show("Do you want to exit without saving the existing company and create a new company?", "New Company", MessageBoxButton.YesNo, MessageBoxImage.Question) = MessageBoxResult.Yes Then
                RemoveBreadCrumb(BreadCrumbStackPanel)
            Else : Exit Sub
            End If
        End If
        Dim myCompanies As MyCompanies = DirectCast(DirectCast(BreadCrumbStackPanel.Children(0), Button).Tag, MyCompanies)
        Dim myOwnCompany As New MyOwnCompany(_companyCreadientails, _companyCreadientails, False, myCompanies, Me, _adminId, _userType)
        MainContentControl.Content = myOwnCompany
        AddBreadCrumb(_companyCreadientails.Name, myOwnCompany, BreadCrumbStackPanel, False)
    End Sub

    ''' <summary>
    ''' Success needs no transport error, a result and Success = True, and then only the list view
    ''' is refreshed. A transport error shows its full text. Otherwise the service's error texts are
    ''' joined, each followed by a new line: errors "Name missing" and "Bad code" give "Name
    ''' missing", newline, "Bad code", newline.
    ''' </summary>
    Private Sub UpdatedCompany(sender As Object, e As UpdateCompanyCompletedEventArgs) Handles newCompanyService.UpdateCompanyCompleted
        BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Success = True Then
            If TypeOf MainContentControl.Content Is MyCompanies Then
                Dim myCompanies As MyCompanies = DirectCast(MainContentControl.Content, MyCompanies)
                myCompanies.Refresh()
            End If
        ElseIf Not e.Error Is Nothing Then
            MessageBox.Show(e.Error.ToString, "Company Update", MessageBoxButton.OK, MessageBoxImage.Error)
        Else
            Dim errors As String = If(e.Result Is Nothing, "No result was returned.", e.Result.Errors.Aggregate(Of String)("", Function(current, term) current & term.ErrorText + vbNewLine))
            MessageBox.Show(errors, "Company Update", MessageBoxButton.OK, MessageBoxImage.Error)
        End If
    End Sub
End Class
