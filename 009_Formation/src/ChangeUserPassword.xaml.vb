Imports System.Text.RegularExpressions
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports UserManagementServiceConnector.UserManagementSvc
Imports UserManagementServiceConnector
''' <summary>
''' Dialog in which an administrator sets a new password for the user whose ID is passed to the
''' constructor. DialogResult becomes True only after the service reports success.
''' </summary>
Public Class ChangeUserPassword
    Dim _userId = 0
    Private MainUserID As Integer

    Public Sub New(UserID As Integer)

        ' This call is required by the designer.
        InitializeComponent()
        _userId = UserID
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' WithEvents lets ChangePassWordReturn receive the asynchronous completion of calls made on
    ''' this client.
    ''' </summary>
    Private WithEvents newUserService As UserManagementSvc.UserClient = UserManagementServiceInstance.GetNewInstance
    Private Sub CancelUerButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles CancelUerButton.MouseUp
        Me.DialogResult = False
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles CancelUerButton.MouseEnter
        DirectCast(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles CancelUerButton.MouseLeave
        DirectCast(sender, Border).Background = New SolidColorBrush(Colors.Gray)

    End Sub

    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles SaveUerButton.MouseEnter
        DirectCast(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles SaveUerButton.MouseLeave
        DirectCast(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    ''' <summary>
    ''' Runs on mouse release. Height grows to fit the error label: 180 when clear, 200 for a
    ''' mismatch, 250 for rule failures.
    ''' </summary>
    Private Sub SaveUerButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles SaveUerButton.MouseUp
        labelError.Content = ""
        labelError.Visibility = Visibility.Collapsed
        Height = 180
        If Not PasswordBoxNew.Password.Equals(PasswordBoxNewCheck.Password) Then
            Height = 200
            labelError.Content = "* New passwords don't match, please try again"
            labelError.Visibility = Visibility.Visible
        Else

            Dim result As PasswordRulesResult
            ' Both entries are equal here, so validating the confirmation box checks the same
            ' text.
            result = ValidatePassword(PasswordBoxNewCheck.Password)
            If Not result.Passed Then 'checks if password meets rules 
                Height = 250
                labelError.Content = "* Incorrect Password" & vbNewLine
                If result.Errors IsNot Nothing Then
                    For i = 0 To result.Errors.Count - 1
                        labelError.Content &= (result.Errors(i))
                    Next
                End If
                labelError.Visibility = Visibility.Visible
            Else
                UserCredentials.AccessDetails.Password = PasswordGeneration.Encrypt.Encryption(PasswordBoxNew.Password)
                UserCredentials.Method = MethodTypeProcedure.ChangeUserPasswordByAdmin
                ' The company security carries the signed-in user's own password, so it changes
                ' only when the chosen user is the signed-in one.
                If _userId = UserCredentials.UserID Then CompanyCredentials.CompanySecurity.Password = PasswordGeneration.Encrypt.Encryption(PasswordBoxNew.Password)
                ' UserID and the access password point at the target user only for this request.
                ' MainUserID keeps the previous ID so the completion handler can put it back.
                MainUserID = UserCredentials.UserID
                UserCredentials.UserID = _userId

                ' Returns immediately. The outcome arrives in ChangePassWordReturn, and the dialog
                ' stays open until then.
                newUserService.UserFunctionsAsync(UserCredentials)


            End If
        End If
    End Sub

    Public Class PasswordRulesResult
        Property Errors As New List(Of String)
        Property Passed As Boolean
    End Class
    ''' <summary>
    ''' Collects every failed rule instead of stopping at the first. With the defaults, "Passw0rd!"
    ''' passes: 9 characters, P, lowercase letters, 0 and "!".
    ''' </summary>
    Public Function ValidatePassword(ByVal pwd As String,
Optional minLength As Integer = 8,
Optional numUpper As Integer = 1,
Optional numLower As Integer = 1,
Optional numNumbers As Integer = 1,
Optional numSpecial As Integer = 1) As PasswordRulesResult

        Dim result As New PasswordRulesResult

        Dim count As Integer = 0
        Dim upper As New Regex("[A-Z]")
        Dim lower As New Regex("[a-z]")
        Dim number As New Regex("[0-9]")
        ' Anything outside ASCII letters and digits counts as special, including spaces and
        ' accented letters.
        Dim special As New Regex("[^a-zA-Z0-9]")

        'if password length is less than minimum value specified, add error to list
        If Len(pwd) < minLength Then
            result.Errors.Add("* Password length should be min of 8." & vbNewLine)
        End If
        'if pwd does not contain at least 1 upper case add error
        If upper.Matches(pwd).Count < numUpper Then
            result.Errors.Add("* Password should contain one uppercase character." & vbNewLine)
        End If
        'if pwd does not contain at least 1 lower case add error
        If lower.Matches(pwd).Count < numLower Then
            result.Errors.Add("* Password should contain one lowercase character." & vbNewLine)
        End If
        'if pwd does not contain at least 1 numeric value add error
        If number.Matches(pwd).Count < numNumbers Then
            result.Errors.Add("* Password should contain one Numeric value." & vbNewLine)
        End If
        'if pwd does not contain at least 1 special character add error
        If special.Matches(pwd).Count < numSpecial Then
            result.Errors.Add("* Password should contain one Non-alphanumeric character." & vbNewLine)
        End If

        ' Passed starts False and becomes True only when no rule added an error.
        If result.Errors.Count = 0 Then
            result.Passed = True
        End If

        Return result
    End Function

    Private Sub ChangePassWordReturn(sender As Object, e As UserManagementSvc.UserFunctionsCompletedEventArgs) Handles newUserService.UserFunctionsCompleted

        ' Only a non-null, successful result closes the dialog. Otherwise it stays open with no
        ' message.
        If e.Error Is Nothing AndAlso Not e.Cancelled AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            ' ParentPassword is the signed-in user's own password; another user's new one must not
            ' replace it.
            If _userId = MainUserID Then UserCredentials.UserSecurity.ParentPassword = PasswordGeneration.Encrypt.Encryption(PasswordBoxNew.Password)
            System.Windows.Forms.MessageBox.Show("Password has been successfully changed.", " Change Password for user", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
            Me.DialogResult = True

        End If
        Try
            ' Restores the previous UserID and the signed-in user's own access password whether or
            ' not the change succeeded.
            UserCredentials.UserID = MainUserID
            UserCredentials.AccessDetails.Password = UserCredentials.UserSecurity.ParentPassword
        Catch ex As Exception

        End Try


    End Sub

End Class
