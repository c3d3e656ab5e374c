Imports UserManagementServiceConnector.UserManagementSvc

''' <summary>
''' The User Management module the shell opens: it starts on the users list and carries out the
''' shell's ribbon commands on the screen showing.
''' </summary>
Public Class Main
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Listeners get whatever screen is showing. AddBreadCrumb, RemoveBreadCrumb and
    ''' BreadCrumbClick raise this after each change, so the shell can match its ribbon buttons to
    ''' that screen.
    ''' </summary>
    Event CheckButtons(obj As Object)
    Sub RaiseCheckButtons()
        RaiseEvent CheckButtons(MainContentControl.Content)
    End Sub

    Private _userCredentials As UserClass

    Public Sub New(userCredentials As UserClass, prefix As String, canCustomiseTables As Boolean)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _userCredentials = userCredentials
        ' The globals are set before MyUsers is built, because the users screens and breadcrumb
        ' code read them from the shared module.
        Globals.CompanyPrefix = prefix
        Globals._canCustomiseTables = canCustomiseTables
        Globals.Security = FormsCreatorServiceConnector.Globals.SecurityData
        ' Binding to itself lets the XAML read MyName. Changes reach the view through
        ' PropertyChanged.
        Me.DataContext = Me

        Dim myUsers As New MyUsers(Me, _userCredentials)
        MainContentControl.Content = myUsers
        ' As the first crumb it gets no ">" separator, so it stays at Children(0), where
        ' MyUsersList looks for it.
        AddBreadCrumb("My Users", myUsers, BreadCrumbStackPanel, True)
    End Sub

    Private _myName As String = "User Management"
    Public Property MyName() As String
        Get
            Return _myName
        End Get
        Set(ByVal value As String)
            _myName = value
            ' Without this notification a bound header would keep showing the old name.
            RaisePropertyChanged("MyName")
        End Set
    End Property

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The users list is the first breadcrumb's Tag.
    ''' </summary>
    Private Function MyUsersList() As MyUsers
        ' This holds only while Children(0) is the "My Users" button added in New. Trimming crumbs
        ' always keeps it because RemoveBreadCrumbs cuts only after the matching button.
        Return DirectCast(DirectCast(BreadCrumbStackPanel.Children(0), Button).Tag, MyUsers)
    End Function

    ''' <summary>
    ''' Goes back to the users list before another screen opens. Leaving an open user screen needs
    ''' confirmation; answering No keeps it.
    ''' </summary>
    Private Function LeaveCurrentScreen() As Boolean
        If TypeOf MainContentControl.Content Is User Then
            If MessageBox.Show("Do you want to exit without saving the existing user?", "User Management", MessageBoxButton.YesNo, MessageBoxImage.Question) <> MessageBoxResult.Yes Then
                Return False
            End If
        End If
        ' This drops every crumb after "My Users". The caller then sets new content and adds one
        ' crumb, so the trail is always "My Users > screen", never deeper.
        RemoveBreadCrumbs(MyUsersList(), BreadCrumbStackPanel)
        Return True
    End Function

    Private Sub OpenUser(name As String, bulk As Boolean)
        If Not LeaveCurrentScreen() Then Exit Sub
        Dim myUsers As MyUsers = MyUsersList()
        ' Departments come from the existing users list, so the new screen does not fetch them
        ' itself.
        Dim newUser As New User(myUsers, Me, Nothing, True, bulk, _userCredentials, myUsers.GetDepartments())
        MainContentControl.Content = newUser
        AddBreadCrumb(name, newUser, BreadCrumbStackPanel, False)
    End Sub

    Private Sub OpenReport(name As String, report As Object)
        If Not LeaveCurrentScreen() Then Exit Sub
        MainContentControl.Content = report
        AddBreadCrumb(name, report, BreadCrumbStackPanel, False)
    End Sub

    ''' <summary>
    ''' Refresh and the user commands below act only while the users list is showing. On a user or
    ''' report screen they do nothing.
    ''' </summary>
    Public Sub Refresh()
        If TypeOf MainContentControl.Content Is MyUsers Then
            DirectCast(MainContentControl.Content, MyUsers).Refresh()
        End If
    End Sub

    Public Sub NewUser()
        OpenUser("New User", False)
    End Sub

    Public Sub BulkUsers()
        OpenUser("Bulk Users", True)
    End Sub

    Public Sub EditUser()
        If TypeOf MainContentControl.Content Is MyUsers Then
            DirectCast(MainContentControl.Content, MyUsers).EditUser()
        End If
    End Sub

    Public Sub DeleteUser()
        If TypeOf MainContentControl.Content Is MyUsers Then
            DirectCast(MainContentControl.Content, MyUsers).DeleteUser()
        End If
    End Sub

    Public Sub UnlockUser()
        If TypeOf MainContentControl.Content Is MyUsers Then
            DirectCast(MainContentControl.Content, MyUsers).UnlockUser()
        End If
    End Sub

    ''' <summary>
    ''' The selected user's id for the shell's password reset, or 0 when no user is selected.
    ''' </summary>
    Public Function ChangeUserPassWord() As Integer
        If TypeOf MainContentControl.Content Is MyUsers Then
            Return DirectCast(MainContentControl.Content, MyUsers).ChangeUserPassword()
        End If
        Return 0
    End Function

    Public Sub GroupPermissions()
        If TypeOf MainContentControl.Content Is MyUsers Then
            DirectCast(MainContentControl.Content, MyUsers).GroupPermissions()
        End If
    End Sub

    Public Sub UsersDetails()
        ' A new report screen is built on each request, so nothing from an earlier viewing is
        ' carried over.
        OpenReport("Users Details", New UsersDetails(_userCredentials))
    End Sub

    Public Sub UserLogins()
        ' The crumb reads "User Logons" although the screen is UserLogs.
        OpenReport("User Logons", New UserLogs(_userCredentials))
    End Sub
End Class
