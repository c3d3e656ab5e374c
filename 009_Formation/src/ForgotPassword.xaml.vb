Imports UserManagementServiceConnector
Imports PasswordGeneration.Encrypt
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports Telerik.Windows.Controls
Imports UserManagementServiceConnector.UserManagementSvc

Public Class ForgotPassword

#Region "Web Service"

    ''' <summary>
    ''' One client serves both the reset request and the save; both completions arrive in
    ''' RequestPasswordComplete, which tells them apart through _request.
    ''' </summary>
    Private WithEvents newUserService As UserManagementServiceConnector.UserManagementSvc.UserClient =
UserManagementServiceConnector.UserManagementServiceInstance.GetNewInstance

    ''' <summary>
    ''' Records which call was sent last: True for the reset request, False for saving the new
    ''' password; the completion handler reads it to pick the message and to decide whether to
    ''' close.
    ''' </summary>
    Private _request As Boolean

#End Region


#Region "Load Controls"

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

#End Region
    Private Sub CancelUerButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles CancelUerButton.MouseUp
        DialogResult = False
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles CancelUerButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Windows.Media.Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles CancelUerButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Windows.Media.Colors.Gray)
    End Sub

    ''' <summary>
    ''' Shared by SaveUerButton and RequestButton so both give the same hover colours.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles SaveUerButton.MouseEnter, RequestButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Windows.Media.Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles SaveUerButton.MouseLeave, RequestButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Windows.Media.Color.FromRgb(37, 160, 218))
    End Sub


    Private Sub RequestButton_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs) Handles RequestButton.MouseLeftButtonUp
        ' The request is built from scratch rather than from Globals.UserCredentials; apart from
        ' the method and the transaction fields, only the user name is filled, and the detail and
        ' security objects are created empty.
        Dim PasswordRequest As New UserManagementServiceConnector.UserManagementSvc.UserClass
        PasswordRequest.Method = UserManagementServiceConnector.UserManagementSvc.MethodTypeProcedure.ResetPassword
        PasswordRequest.UserDetail = New UserManagementServiceConnector.UserManagementSvc.PersonalDetails
        PasswordRequest.UserSecurity = New UserManagementServiceConnector.UserManagementSvc.SecurityClass
        PasswordRequest.UserSecurity.Transaction = "njb"
        ' The Encryption field is derived from the Transaction value just set, so the two must be
        ' assigned in this order.
        PasswordRequest.UserSecurity.Encryption = Globals.CreateEncription(PasswordRequest.UserSecurity.Transaction)
        PasswordRequest.AccessDetails = New UserManagementServiceConnector.UserManagementSvc.UserAcces
        PasswordRequest.AccessDetails.UserName = UsernameTextBox.Text
        ' Set before the call so that the completion handler sees the right mode.
        _request = True

        newUserService.UserFunctionsAsync(PasswordRequest)
        ' Cleared again at the start of RequestPasswordComplete, whatever the outcome.
        BusyIndicator.IsBusy = True
    End Sub

    Private Sub RequestPasswordComplete(sender As Object, e As UserFunctionsCompletedEventArgs) _
           Handles newUserService.UserFunctionsCompleted
        BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            ' A successful reset request only shows a message and leaves the window open; only a
            ' successful save closes it with True.
            If _request Then
                System.Windows.MessageBox.Show("Please check your email for reset instructions", "Reset Password", MessageBoxButton.OK, MessageBoxImage.Information)
            Else
                System.Windows.MessageBox.Show("Password successfully updated", "Reset Password", MessageBoxButton.OK, MessageBoxImage.Information)
                DialogResult = True
            End If
        ElseIf e.Error IsNot Nothing Then
            ' The full exception text is shown as it is.
            System.Windows.MessageBox.Show(e.Error.ToString, "Reset Password", MessageBoxButton.OK, MessageBoxImage.Error)
            BusyIndicator.IsBusy = False
        ElseIf e.Result Is Nothing Then
            System.Windows.MessageBox.Show("No response received from the server", "Reset Password", MessageBoxButton.OK, MessageBoxImage.Error)
        Else
            ' Joins each ErrorText with a trailing newline; for two errors "A" and "B" the message
            ' is "A", newline, "B", newline, and an empty Errors list gives an empty message.
            Dim response As String = e.Result.Errors.Aggregate("",
                                                               Function(current, term)
                                                                   Return current + term.ErrorText + vbNewLine
                                                               End Function)
            System.Windows.MessageBox.Show(response, "Reset Password", MessageBoxButton.OK, MessageBoxImage.Error)
            BusyIndicator.IsBusy = False
        End If
    End Sub

    Private Sub SaveUerButton_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs) _
        Handles SaveUerButton.MouseLeftButtonUp
        ' Nothing is sent if the two entries of the new password differ.
        If Not PasswordBoxNew.Password.Equals(PasswordBoxNewCheck.Password) Then
            MsgBox("New passwords don't match, please try again", MsgBoxStyle.Critical, "Change Password")
            Exit Sub
        End If

        Dim ChangePassword As New UserManagementServiceConnector.UserManagementSvc.UserClass
        ' The same username is sent with two encrypted values: ForgotPasswordStr carries the
        ' password typed in PasswordBoxTemp and AccessDetails.Password carries the new one.
        ChangePassword.Method = UserManagementServiceConnector.UserManagementSvc.MethodTypeProcedure.ForgotPassword_Reset
        ChangePassword.UserDetail = New UserManagementServiceConnector.UserManagementSvc.PersonalDetails
        ChangePassword.UserSecurity = New UserManagementServiceConnector.UserManagementSvc.SecurityClass
        ChangePassword.UserSecurity.Transaction = "njb"
        ChangePassword.UserSecurity.Encryption = Globals.CreateEncription(ChangePassword.UserSecurity.Transaction)
        ChangePassword.ForgotPasswordStr = Encryption(PasswordBoxTemp.Password)
        ChangePassword.AccessDetails = New UserManagementServiceConnector.UserManagementSvc.UserAcces
        ChangePassword.AccessDetails.UserName = UsernameTextBox.Text
        ChangePassword.AccessDetails.Password = Encryption(PasswordBoxNew.Password)
        ' False so that a successful reply closes the window instead of showing the email message.
        _request = False
        newUserService.UserFunctionsAsync(ChangePassword)
        BusyIndicator.IsBusy = True
    End Sub
End Class
