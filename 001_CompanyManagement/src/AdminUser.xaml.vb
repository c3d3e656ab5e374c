Imports UserManagementServiceConnector.UserManagementSvc

''' <summary>
''' Takes the new company's administrator details into the UserClass it is given. MyCompany shows
''' it in a dialog and, on OK, creates the company and then the user (UserFunctions Create).
''' </summary>
Public Class AdminUser

    Public Property ThisUser As UserClass

    Public Sub New(ByVal newAdminUser As UserClass)
        ' This call is required by the designer.
        InitializeComponent()
        ThisUser = newAdminUser
        Me.DataContext = Me
    End Sub

    Private Sub SaveUserButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SaveUserButton.MouseLeftButtonUp
        If String.IsNullOrEmpty(ThisUser.AccessDetails.UserName) OrElse String.IsNullOrEmpty(ThisUser.UserDetail.Email) Then
            MessageBox.Show("Username and email address are required", "Company Administrator", MessageBoxButton.OK, MessageBoxImage.Exclamation)
        Else
            Window.GetWindow(Me).DialogResult = True
        End If
    End Sub

    Private Sub CancelUserButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles CancelUserButton.MouseLeftButtonUp
        Window.GetWindow(Me).DialogResult = False
    End Sub

    Private Sub SaveButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles SaveUserButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub SaveButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles SaveUserButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles CancelUserButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles CancelUserButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

End Class
