Imports PasswordGeneration.Encrypt
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media

Public Class ChangePassword

#Region "Web Service"

    ''' <summary>
    ''' Client used for every service call from this window; because it is declared WithEvents, its
    ''' UserFunctionsCompleted event is raised into ChangePassWordReturn, which is where the result
    ''' of the request sent in SaveUerButton_MouseDown is handled.
    ''' </summary>
    Private WithEvents newUserService As UserManagementServiceConnector.UserManagementSvc.UserClient =
UserManagementServiceConnector.UserManagementServiceInstance.GetNewInstance

#End Region

#Region "Load Controls"

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

#End Region

    Private Sub CancelUerButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles CancelUerButton.MouseUp
        ' Setting DialogResult closes a window shown with ShowDialog and hands False back to the
        ' caller, so cancelling changes nothing.
        DialogResult = False
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles CancelUerButton.MouseEnter
        ' Hover feedback only: the Border turns light gray on enter and back to gray on leave.
        CType(sender, Border).Background = New SolidColorBrush(Windows.Media.Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles CancelUerButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Windows.Media.Colors.Gray)
    End Sub

    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles SaveUerButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Windows.Media.Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles SaveUerButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Windows.Media.Color.FromRgb(37, 160, 218))
    End Sub

    Private Sub SaveUerButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles SaveUerButton.MouseUp
        ' The typed existing password is encrypted the same way before comparing, so
        ' ParentPassword is expected to hold the encrypted form; a mismatch stops here before any
        ' credential is touched.
        If Not Encryption(PasswordBoxExiting.Password).Equals(Globals.UserCredentials.UserSecurity.ParentPassword) Then
            MsgBox("Incorrect existing password, please try again", MsgBoxStyle.Critical, "Change Password")
            Exit Sub
        End If

        ' String.Equals here is an exact, case-sensitive comparison, so "Abc" and "abc" count as
        ' different.
        If Not PasswordBoxNew.Password.Equals(PasswordBoxNewCheck.Password) Then
            MsgBox("New passwords don't match, please try again", MsgBoxStyle.Critical, "Change Password")
            Exit Sub
        End If

        ' The shared credentials are overwritten before the service replies, and they are not
        ' restored if the call fails; Method tells the service which operation to run.
        Globals.UserCredentials.AccessDetails.Password = Encryption(PasswordBoxNew.Password)
        Globals.UserCredentials.Method = UserManagementServiceConnector.UserManagementSvc.MethodTypeProcedure.ChangePassword

        ' The company credentials receive the same encrypted new password.
        Globals.CompanyCredentials.CompanySecurity.Password = Encryption(PasswordBoxNew.Password)

        ' Returns at once; the outcome arrives later in ChangePassWordReturn.
        newUserService.UserFunctionsAsync(Globals.UserCredentials)
    End Sub


    Private Sub ChangePassWordReturn(sender As Object, e As UserManagementServiceConnector.UserManagementSvc.UserFunctionsCompletedEventArgs) _
        Handles newUserService.UserFunctionsCompleted
        If e.Error IsNot Nothing Then
            MsgBox("Password could not be changed, please try again", MsgBoxStyle.Critical, "Change Password")
        ElseIf e.Result IsNot Nothing AndAlso e.Result.Success Then
            ' Updated only after success, so the next check against ParentPassword uses the new
            ' password.
            Globals.UserCredentials.UserSecurity.ParentPassword = Encryption(PasswordBoxNew.Password)

            If My.Settings.SaveLoginDetails Then
                ' The saved login setting stores the text typed in the box, not the encrypted
                ' value.
                My.Settings.Password = PasswordBoxNew.Password
                My.Settings.Save()
            End If
            System.Windows.Forms.MessageBox.Show("Password has been successfully changed.", "Change Password", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk)
            DialogResult = True
        End If
    End Sub

End Class
