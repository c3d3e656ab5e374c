' Hosts the forms-creation screen. The constructor records the user and company details, starts
' two asynchronous status lookups on the forms manager service, and shows a MyInstances list as
' the first content under a root breadcrumb. The completed-event handlers fill FormStatuses and
' InstanceStatuses when the replies arrive, so those collections stay empty until then. Most
' public commands act only while MainContentControl shows a MyInstances and forward to it, whereas
' NewInstance, ShowNotifications and CustomStatus replace the content.
Imports UserManagementServiceConnector.UserManagementSvc
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports System.ComponentModel
Imports CompanyManagementServiceConnector.CompanyManagementSvc

Public Class Main
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Default display title; setting MyName afterwards notifies bindings through PropertyChanged.
    ''' </summary>
    Private _myName As String = "Forms Creation"

    Public Property MyName As String
        Get
            Return _myName
        End Get
        Set(ByVal value As String)
            _myName = value
            ' Bindings resolve against this object because the constructor sets DataContext to Me,
            ' so this notification is what refreshes them.
            RaisePropertyChanged("MyName")
        End Set
    End Property

    Private _main As Main
    ''' <summary>
    ''' WithEvents is required for the Handles clauses below to receive the service's Completed
    ''' events; each Main gets its own client.
    ''' </summary>
    Private WithEvents _formsManagerService As FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance       'Forms Manager Service Client
    Dim _userCredentials As UserClass
    ''' <summary>
    ''' Keeps the first list view so CustomStatus can still pass it on after the displayed content
    ''' has changed.
    ''' </summary>
    Dim _newMyForms As MyInstances
    Private _integratedCompany As Integer

    ''' <summary>
    ''' Passes the current content so listeners can decide which commands apply to it.
    ''' </summary>
    Public Shadows Event CheckButtons(ByVal obj As Object)

    Public Shadows Sub RaiseCheckButtons()

        RaiseEvent CheckButtons(Me.MainContentControl.Content)

    End Sub
    Public Shadows Sub Refresh()
        ' Only a list view can be refreshed; any other content is left untouched.
        If TypeOf MainContentControl.Content Is MyInstances Then
            Dim instancesControl As MyInstances = CType(MainContentControl.Content, MyInstances)
            instancesControl.Refresh()
        End If

    End Sub
    Public Sub New(ByVal thisuserCredentials As UserClass, thisCompanyCredentials As CompanyClass, myDepartmentGrps As List(Of Integer))

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        UserId = thisuserCredentials.UserID
        MyDepartmentGroups = myDepartmentGrps
        CompanyId = thisCompanyCredentials.CompanyID
        UserCredentials = thisuserCredentials
        DefaultInstanceStatusID = thisCompanyCredentials.DefaultStatus
        _integratedCompany = thisCompanyCredentials.Integrated

        Me.DataContext = Me

        '****************************** Populate Form Statuses ******************************

        Dim filledStatus As New FilledFormStatus
        With filledStatus
            .CompanyID = CompanyId
            .Active = True
            .SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData
        End With
        ' The call returns at once and the reply is handled in GetFormStatusList; the
        ' instance-status request below is sent without waiting for it.
        _formsManagerService.FilledFormStatusSelectAsync(filledStatus)
        '****************************************************************************

        '****************************** Populate Instance Statuses ******************************

        Dim instanceStatus As New InstanceFormStatus
        With instanceStatus
            .CompanyID = CompanyId
            .Active = True
            .SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData
        End With
        _formsManagerService.InstanceStatusSelectAsync(instanceStatus)
        '****************************************************************************

        '****************************** End Populate Instance Statuses ******************************

        _newMyForms = New MyInstances(Me, _integratedCompany)


        MainContentControl.Content = _newMyForms

        'remove all previous items from the stack
        AddBreadCrumb("Form Instances", _newMyForms, BreadCrumbStackPanel, True)


    End Sub

    '******************** Form Statuses********************
    Private Sub GetFormStatusList(ByVal sender As Object, ByVal e As FilledFormStatusSelectCompletedEventArgs) Handles _formsManagerService.FilledFormStatusSelectCompleted
        Try
            ' Reading Result on a failed call throws, so the Catch branch shows the service error
            ' when there is one, or else the local exception.
            If e.Result IsNot Nothing Then
                ' Clearing first makes a repeated reply replace the list rather than append to it.
                FormStatuses.Clear()
                For i = 0 To e.Result.Count - 1 Step 1
                    FormStatuses.Add(e.Result.Item(i).FilledFormStatusDetails)
                Next
            End If
        Catch ex As Exception
            MessageBox.Show(If(e.Error IsNot Nothing, e.Error.Message, ex.Message), "Form Statuses", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try
    End Sub
    '*******************************************************************************************

    '******************** instance Statuses********************
    Private Sub GetInstanceStatusList(ByVal sender As Object, ByVal e As InstanceStatusSelectCompletedEventArgs) Handles _formsManagerService.InstanceStatusSelectCompleted
        ' On a service error the existing instance statuses are kept and nothing is shown to the
        ' user.
        If e.Error Is Nothing Then
            If e.Result Is Nothing = False Then
                If e.Result IsNot Nothing Then
                    If InstanceStatuses.Count > 0 Then
                        InstanceStatuses.Clear()
                    End If
                    For i = 0 To e.Result.Count - 1 Step 1
                        InstanceStatuses.Add(e.Result.Item(i).InstanceFormStatusDetails)
                    Next
                End If
            End If
        End If
    End Sub
    '*******************************************************************************************

    '********************Sub New Instance******************************

    Public Sub NewInstance()
        ' From the list view no confirmation is needed; from any other view the user must agree to
        ' discard unsaved work.
        If TypeOf MainContentControl.Content Is MyInstances Then

        Else

            If MessageBox.Show("Do you want to exit without saving?", "Form Instance", MessageBoxButton.YesNo, MessageBoxImage.Question) = Windows.MessageBoxResult.Yes Then

                RemoveBreadCrumb(BreadCrumbStackPanel)

            Else

                ' Answering No leaves the current view and breadcrumbs as they are.
                Exit Sub
            End If

        End If

        ' Expects the first breadcrumb child to be a Button whose Tag holds the root MyInstances;
        ' a Tag of another type makes the cast throw.
        Dim parentContent As MyInstances = CType(CType(BreadCrumbStackPanel.Children(0), Button).Tag, MyInstances)

        Dim newInstanceControl As NewInstance = New NewInstance(Me, parentContent)
        MainContentControl.Content = newInstanceControl

        ' False marks this as a nested crumb rather than a new root.
        AddBreadCrumb("New Form Instance", newInstanceControl, BreadCrumbStackPanel, False)

    End Sub
    '******************************************************************

    '********************Assign To Instance**************************
    Public Sub AssignInstance()
        ' Forwards to the list view; the command does nothing while another view is displayed, as
        ' in the commands below.
        If TypeOf MainContentControl.Content Is MyInstances Then

            Dim currentContent As MyInstances = CType(MainContentControl.Content, MyInstances)

            currentContent.AssignInstance()

        End If
    End Sub
    '****************************************************************

    '********************Assign Forms To Instance********************
    Public Sub AssignInstanceForms()
        If TypeOf MainContentControl.Content Is MyInstances Then

            Dim currentContent As MyInstances = CType(MainContentControl.Content, MyInstances)


            currentContent.AssignInstanceForms()

        End If
    End Sub
    '****************************************************************

    '********************Notifications Status************************
    Public Sub ShowNotifications()
        Dim statusControl As New NotificationsStatus
        MainContentControl.Content = statusControl
        ' The view is created fresh on each call and added as a nested crumb.
        AddBreadCrumb("Notification Status", statusControl, BreadCrumbStackPanel, False)
    End Sub
    '****************************************************************

    Public Sub CopyInstance()
        If TypeOf MainContentControl.Content Is MyInstances Then

            Dim currentContent As MyInstances = CType(MainContentControl.Content, MyInstances)


            currentContent.CopyInstance()
        End If
    End Sub

    Public Sub DeleteInstance()
        If TypeOf MainContentControl.Content Is MyInstances Then

            Dim currentContent As MyInstances = CType(MainContentControl.Content, MyInstances)


            currentContent.DeleteInstance()
        End If
    End Sub

    Public Event PropertyChanged(ByVal obj As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)

        ' Sender is this Main, so bindings on it refresh the named property.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))

    End Sub


    Public Sub CustomStatus()
        _main = Me
        Dim customStats As New CustomStatus(_main, _newMyForms)
        ' A handler is attached to each new CustomStatus so its status choices surface through
        ' Main's UpdateStatus; unlike the other views, no breadcrumb is added.
        AddHandler customStats.UpdateStatus, AddressOf RaiseStatusUpdate
        MainContentControl.Content = customStats
    End Sub

    Public Event UpdateStatus(ByVal StatusID As Integer)

    ''' <summary>
    ''' Relays a status ID unchanged to subscribers of Main.UpdateStatus.
    ''' </summary>
    Public Sub RaiseStatusUpdate(ByVal StatusID As Integer)
        RaiseEvent UpdateStatus(StatusID)
    End Sub

    Public Sub OpenCsvImport()

        If TypeOf MainContentControl.Content Is MyInstances Then

            Dim currentContent As MyInstances = CType(MainContentControl.Content, MyInstances)

            ' Import runs only from the list view, like the other forwarded commands.
            currentContent.Import()

        End If

    End Sub

End Class
