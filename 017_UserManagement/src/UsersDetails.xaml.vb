Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.IO
Imports System.Windows
Imports System.Windows.Interop
Imports UserManagementServiceConnector.UserManagementSvc

Partial Public Class UsersDetails
    ''' <summary>
    ''' Client whose UsersDetailsCompleted event reaches GotUsersDetails through WithEvents. Each
    ''' UsersDetailsAsync call made here ends in exactly one call to that handler.
    ''' </summary>
    Private WithEvents newUserService As UserManagementServiceConnector.UserManagementSvc.UserClient = UserManagementServiceConnector.UserManagementServiceInstance.GetNewInstance
    ''' <summary>
    ''' Rows read by the CSV export. Until a load succeeds this holds an empty collection, and
    ''' exporting it produces a file with only the header line.
    ''' </summary>
    Private Property UserDetails As New ObservableCollection(Of UserDetails)
    Private ReadOnly _userCredentials As UserClass
    Public Sub New(ByVal userCredentials As UserClass)
        InitializeComponent()
        ' Stored so BtnReload_OnClick can send the same request again later.
        _userCredentials = userCredentials
        newUserService.UsersDetailsAsync(userCredentials)
    End Sub
    ''' <summary>
    ''' Handles completion of both the initial request and each reload. The grid source and the
    ''' export rows change only when the service reports success with an empty error message. Any
    ''' other outcome shows a toast and keeps whatever was loaded before.
    ''' </summary>
    Private Sub GotUsersDetails(sender As Object, e As UsersDetailsCompletedEventArgs) Handles newUserService.UsersDetailsCompleted
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            If e.Result.Success AndAlso String.IsNullOrEmpty(e.Result.ErrorMessage) Then
                UserListView.ItemsSource = e.Result.UserDetails
                ' Assigns the auto-property's backing field, so the export uses the same list the
                ' view is bound to.
                _UserDetails = e.Result.UserDetails
            Else
                Themes.ToastMessage.ShowErrorToast("User Details", e.Result.ErrorMessage)
            End If
        Else
            ' Shows the exception text for a failed call, or a fixed message when the call
            ' completed with no result.
            Themes.ToastMessage.ShowErrorToast("User Details", If(e.Error IsNot Nothing, e.Error.Message, "No user details were returned."))
        End If
        ' Runs on every path so the busy indicator is always released after a response.
        MyBusyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' Writes one header line, then one line per loaded user with fields in the header's order,
    ''' into a single string. It saves the string to a new file and opens that file with the shell's
    ''' associated program. Errors from any step are caught and shown as a toast.
    ''' </summary>
    Private Sub ButtonBase_OnClick(sender As Object, e As RoutedEventArgs)
        Try

            ' Column order must match the property order in the loop below. Inserting or removing
            ' a field in one place without the other shifts every later column under the wrong
            ' heading.
            Dim csv = "Title,First Name,Surname,UserName,Is Admin,Mobile Account,FMS Manager,Email,Telephone,Mobile,Location,Department,Postcode Coverage,Active,Can View Theme,Can View FilledForms,Can View Forms,Can View Jobs,Can View Calendar,Can View User,Can View Company,Can View System,Can Create Forms,Can Design Status,Can View Status,Can View Language,Can View Dataset,Can Create Formset,Can Create SQL Table,Can Add Filled Forms,Can Copy Instance,Can Restore History,Can Save Metadata,Can Delete Instance,Can Set Exchange Rates,Can Skip MetaData"
            csv += Environment.NewLine
            For Each detail In UserDetails
                csv += String.Format("{0},", detail.Title)
                csv += String.Format("{0},", detail.FirstName)
                csv += String.Format("{0},", detail.LastName)
                csv += String.Format("{0},", detail.UserName)
                ' Boolean flags from here on are written with ToString, so they appear as True or
                ' False.
                csv += String.Format("{0},", detail.AdminAcc.ToString)
                csv += String.Format("{0},", detail.MobileAcc.ToString)
                ' StudioManager fills the column headed "FMS Manager".
                csv += String.Format("{0},", detail.StudioManager.ToString)
                csv += String.Format("{0},", detail.Email)
                csv += String.Format("{0},", detail.Telephone)
                csv += String.Format("{0},", detail.Mobile)
                ' Quoted so a comma inside the location does not split it into two columns.
                csv += String.Format("""{0}"",", detail.Location)
                csv += String.Format("{0},", detail.Department)
                ' Quoted for the same reason, since a coverage value can hold several
                ' comma-separated entries.
                csv += String.Format("""{0}"",", detail.PostcodeCov)
                csv += String.Format("{0},", detail.Active.ToString)
                csv += String.Format("{0},", detail.CanViewTheme.ToString)
                csv += String.Format("{0},", detail.CanViewFilledForms.ToString)
                csv += String.Format("{0},", detail.CanViewForms.ToString)
                csv += String.Format("{0},", detail.CanViewJobs.ToString)
                csv += String.Format("{0},", detail.CanViewCalendar.ToString)
                csv += String.Format("{0},", detail.CanViewUser.ToString)
                csv += String.Format("{0},", detail.CanViewCompany.ToString)
                csv += String.Format("{0},", detail.CanViewSystem.ToString)
                csv += String.Format("{0},", detail.CanCreateForms.ToString)
                csv += String.Format("{0},", detail.CanDesignStatus.ToString)
                csv += String.Format("{0},", detail.CanViewStatus.ToString)
                csv += String.Format("{0},", detail.CanViewLanguage.ToString)
                csv += String.Format("{0},", detail.CanViewDataset.ToString)
                csv += String.Format("{0},", detail.CanCreateFormset.ToString)
                csv += String.Format("{0},", detail.CanCreateSQLtable.ToString)
                csv += String.Format("{0},", detail.CanAddFilledForms.ToString)
                csv += String.Format("{0},", detail.CanCopyInstance.ToString)
                csv += String.Format("{0},", detail.CanRestoreHistory.ToString)
                csv += String.Format("{0},", detail.CanSaveMetadata.ToString)
                csv += String.Format("{0},", detail.CanDeleteInstance.ToString)
                csv += String.Format("{0},", detail.CanSetExchangeRates.ToString)
                csv += String.Format("{0},", detail.CanSkipMetaData.ToString)
                csv += Environment.NewLine
            Next

            ' Personal resolves to the user's documents folder. CreateDirectory also creates the
            ' missing parent folder when neither level exists yet.
            Dim folderPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\Formation\CSV File\"
            If Not IO.Directory.Exists(folderPath) Then
                IO.Directory.CreateDirectory(folderPath)
            End If

            ' A fresh GUID per export gives each file a new name, so earlier exports are never
            ' overwritten.
            Dim filePath As String = folderPath & Guid.NewGuid().ToString & ".csv"
            Using sw As IO.StreamWriter = New IO.StreamWriter(filePath)
                sw.Write(csv)
            End Using
            ' Opens the saved file with whichever program the system associates with .csv.
            Process.Start(filePath)

        Catch ex As Exception
            Themes.ToastMessage.ShowErrorToast("User Details", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the busy indicator before reissuing the request. GotUsersDetails hides it again when
    ''' the reply arrives.
    ''' </summary>
    Private Sub BtnReload_OnClick(sender As Object, e As RoutedEventArgs)
        MyBusyIndicator.IsBusy = True
        newUserService.UsersDetailsAsync(_userCredentials)
    End Sub
End Class
