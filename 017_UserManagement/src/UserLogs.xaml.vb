Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports UserManagementServiceConnector.UserManagementSvc

Partial Public Class UserLogs
    ''' <summary>
    ''' Client whose UserLogsCompleted event is wired to GotUserLogs through WithEvents, so each
    ''' UserLogsAsync call made here ends in one call to that handler.
    ''' </summary>
    Private WithEvents newUserService As UserManagementServiceConnector.UserManagementSvc.UserClient = UserManagementServiceConnector.UserManagementServiceInstance.GetNewInstance
    ''' <summary>
    ''' Rows read by the CSV export. It stays empty until a load succeeds, so an export before then
    ''' writes only the header line.
    ''' </summary>
    Private Property UserDetails As New ObservableCollection(Of UserLog)
    Private ReadOnly _userCredentials As UserClass
    Public Sub New(ByVal userCredentials As UserClass)
        InitializeComponent()
        ' Kept so the reload button can repeat the same request with the same credentials.
        _userCredentials = userCredentials
        newUserService.UserLogsAsync(userCredentials)
    End Sub
    ''' <summary>
    ''' Handles completion of the request started in the constructor or by reload. Only a result
    ''' marked successful with no error message changes the list view and the export data, so a
    ''' failed reload leaves the earlier rows in place.
    ''' </summary>
    Private Sub GotUserLogs(sender As Object, e As UserLogsCompletedEventArgs) Handles newUserService.UserLogsCompleted
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            If e.Result.Success AndAlso String.IsNullOrEmpty(e.Result.ErrorMessage) Then
                UserListView.ItemsSource = e.Result.UserLogs
                ' Sets the auto-property's backing field so the export reads the same rows the
                ' view shows.
                _UserDetails = e.Result.UserLogs
            Else
                Themes.ToastMessage.ShowErrorToast("User Logs", e.Result.ErrorMessage)
            End If
        Else
            ' A transport failure shows its exception text, and a missing result shows a fixed
            ' message.
            Themes.ToastMessage.ShowErrorToast("User Logs", If(e.Error IsNot Nothing, e.Error.Message, "No data was returned."))
        End If
        ' Cleared on every outcome so the busy overlay never stays up after a response.
        MyBusyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' Builds the whole CSV in memory from the loaded rows and saves it in the user's documents
    ''' folder. It then opens the file with the program the system associates with .csv. Any
    ''' exception in building, writing or opening is shown as a toast.
    ''' </summary>
    Private Sub ButtonBase_OnClick(sender As Object, e As RoutedEventArgs)
        Try

            Dim csv = "First Name,Surname,Email,UserName,SoftwareType,SoftwareVersion,LogDate"
            csv += Environment.NewLine
            For Each logEntry In UserDetails
                csv += String.Format("{0},", logEntry.FirstName)
                csv += String.Format("{0},", logEntry.LastName)
                csv += String.Format("{0},", logEntry.Email)
                csv += String.Format("{0},", logEntry.UserName)
                ' Wrapped in double quotes so a comma inside the value stays in one column.
                csv += String.Format("""{0}"",", logEntry.SoftwareType)
                csv += String.Format("{0},", logEntry.SoftwareVersion)
                ' Two-digit day, month abbreviation taken from the current culture, four-digit
                ' year and 24-hour time.
                csv += String.Format("{0},", logEntry.LogDate.ToString("dd/MMM/yyyy HH:mm"))
                csv += Environment.NewLine
            Next

            Dim folderPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\Formation\CSV File\"
            If Not IO.Directory.Exists(folderPath) Then
                IO.Directory.CreateDirectory(folderPath)
            End If

            Dim filePath As String = folderPath & Guid.NewGuid().ToString & ".csv"
            Using sw As IO.StreamWriter = New IO.StreamWriter(filePath)
                sw.Write(csv)
            End Using
            Process.Start(filePath)

        Catch ex As Exception
            Themes.ToastMessage.ShowErrorToast("User Details", ex.Message)
        End Try

    End Sub

    Private Sub BtnReload_OnClick(sender As Object, e As RoutedEventArgs)
        MyBusyIndicator.IsBusy = True
        newUserService.UserLogsAsync(_userCredentials)
    End Sub
End Class
