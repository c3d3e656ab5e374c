' Loads the notifications this company has sent when constructed and again on refresh, and loads
' the recipients of whichever notification is selected in the grid, all through one asynchronous
' service client. Each request sets the busy indicator, and its completion handler clears it. A
' completion handler replaces a bound collection only when the call finished without error or
' cancellation and reported success. Setting Notifications or Users raises PropertyChanged so the
' bindings pick up the new collection.
Imports System.ComponentModel
Imports System.Windows
Imports NotificationsServiceConnector

Public Class NotificationsStatus

    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Assigning this WithEvents field attaches the Handles methods below, so it has to be set
    ''' before any asynchronous call is started.
    ''' </summary>
    Private WithEvents _newNotificationService As NotificationService.NotificationServiceClient
    Private _notifications As ObjectModel.ObservableCollection(Of NotificationService.AssignedNotificationList)

    Public Property Notifications As ObjectModel.ObservableCollection(Of NotificationService.AssignedNotificationList)
        Get
            Return _notifications
        End Get
        Set(value As ObjectModel.ObservableCollection(Of NotificationService.AssignedNotificationList))
            _notifications = value
            RaisePropertyChanged("Notifications")
        End Set
    End Property

    Private Sub GotNotifications(sender As Object, e As NotificationService.GetNotificationSentListCompletedEventArgs) Handles _newNotificationService.GetNotificationSentListCompleted
        BusyIndicator.IsBusy = False
        ' On error, cancellation, a missing result or an unsuccessful result, the current list
        ' stays as it is.
        If e.Error Is Nothing AndAlso Not e.Cancelled AndAlso e.Result IsNot Nothing Then
            If e.Result.Success Then
                Notifications = e.Result.list
            End If
        End If
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Sub New()
        ' The client is created before the first request so that its completion event reaches
        ' GotNotifications.
        _newNotificationService = NotificationServiceInstance.GetNewInstance
        InitializeComponent()

        _newNotificationService.GetNotificationSentListAsync(Globals.CompanyId, NotificationsServiceConnector.Globals.SecurityData)
    End Sub

    Private Sub InstanceGridViews_OnSelectionChanged(sender As Object, e As Telerik.Windows.Controls.SelectionChangeEventArgs)
        ' When the selection is cleared, nothing is requested and Users keeps the recipients of
        ' the previous selection.
        If InstanceGridViews.SelectedItem IsNot Nothing Then
            BusyIndicator.IsBusy = True
            Dim selectedNotification As NotificationService.AssignedNotificationList = InstanceGridViews.SelectedItem
            _newNotificationService.GetNotificationUserListAsync(selectedNotification.NotificationID, NotificationsServiceConnector.Globals.SecurityData)
        End If
    End Sub

    Private Sub GotNotificationUsers(sender As Object, e As NotificationService.GetNotificationUserListCompletedEventArgs) Handles _newNotificationService.GetNotificationUserListCompleted
        BusyIndicator.IsBusy = False
        ' The display list is filled completely and then assigned once, so the grid is rebound
        ' with a single change notification.
        Dim tempList As New ObjectModel.ObservableCollection(Of DisplayNotificationUsers)
        If e.Error Is Nothing AndAlso Not e.Cancelled AndAlso e.Result IsNot Nothing Then
            If e.Result.Success Then
                For Each item As NotificationService.NotificationUsers In e.Result.list
                    Dim tempUser As New DisplayNotificationUsers

                    tempUser.Delivered = item.Delivered
                    tempUser.FirstName = item.FirstName
                    tempUser.LastName = item.LastName
                    tempUser.Responded = item.Responded
                    tempUser.Response = item.Response

                    ' Responses timed more than a year ago show as blank text. A ResponseDateTime
                    ' left at DateTime.MinValue is always earlier than the cutoff, so it shows as
                    ' blank too.
                    If item.ResponseDateTime > Now.AddYears(-1) Then
                        ' The text shows the day, the abbreviated month name, the four-digit year
                        ' and the time on a 24-hour clock.
                        tempUser.ResponseDateTime = item.ResponseDateTime.ToString("dd, MMM, yyyy HH:mm")
                    Else
                        tempUser.ResponseDateTime = ""
                    End If
                    tempList.Add(tempUser)

                Next
                Users = tempList
            End If
        End If
    End Sub

    Private _users As ObjectModel.ObservableCollection(Of DisplayNotificationUsers)
    Public Property Users As ObjectModel.ObservableCollection(Of DisplayNotificationUsers)
        Get
            Return _users
        End Get
        Set(value As ObjectModel.ObservableCollection(Of DisplayNotificationUsers))
            _users = value
            RaisePropertyChanged("Users")
        End Set
    End Property

    ''' <summary>
    ''' The response time is held as a string so that the grid shows the preformatted text, or
    ''' blank, as it is.
    ''' </summary>
    Public Class DisplayNotificationUsers
        Property Delivered As Boolean
        Property FirstName As String
        Property LastName As String
        Property Responded As Boolean
        Property Response As String
        Property ResponseDateTime As String
    End Class

    Private Sub CmdRefresh_OnClick(sender As Object, e As RoutedEventArgs)
        BusyIndicator.IsBusy = True
        _newNotificationService.GetNotificationSentListAsync(Globals.CompanyId, NotificationsServiceConnector.Globals.SecurityData)
    End Sub
End Class
