' Dialog content that asks for a name and description and adds a new department under a given
' parent department through the user management service. The constructor stores the parent id and
' the caller's credentials. Save builds an insert request from them and the text boxes, then sends
' it asynchronously. The reply arrives in the completed handler, which closes the hosting window
' with a true result only on success. Cancel closes it with false, and unloading closes the
' service client.
Imports Telerik.Windows.Controls
Imports System.Windows.Controls
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media
Imports System

Partial Public Class SubGroupName
    Dim _parentGroupId As Integer
    Dim _userCredentials As UserManagementServiceConnector.UserManagementSvc.UserClass
    ''' <summary>
    ''' WithEvents lets the Handles clause on AddedDepartmentComplete receive this client's
    ''' DepartmentsCompleted replies.
    ''' </summary>
    Dim WithEvents newUserService As UserManagementServiceConnector.UserManagementSvc.UserClient = UserManagementServiceConnector.UserManagementServiceInstance.GetNewInstance()

    Sub New(parentGroupId As Integer, userCredentials As UserManagementServiceConnector.UserManagementSvc.UserClass)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _parentGroupId = parentGroupId
        _userCredentials = userCredentials
    End Sub

    Private Sub CancelButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles CancelButton.MouseDown
        ' Setting DialogResult closes the window; the cast assumes this control is the direct
        ' content of a Window.
        CType(Me.Parent, Window).DialogResult = False
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles CancelButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)

    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles CancelButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    Private Sub SaveButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles SaveButton.MouseDown
        ' Only an exactly empty name is rejected; a name of spaces passes, and the description may
        ' be empty.
        If GroupTextBox.Text <> "" Then
            Dim NewUserSection As New UserManagementServiceConnector.UserManagementSvc.UserDepartment()
            NewUserSection.Active = True
            NewUserSection.CompanyID = _userCredentials.CompanyID
            ' The new department sits under the parent id given to the constructor, while company
            ' and user come from the caller's credentials.
            NewUserSection.DepartmentParentID = _parentGroupId
            NewUserSection.Method = UserManagementServiceConnector.UserManagementSvc.DepartmentTypeProcedure.InsertType
            NewUserSection.Name = GroupTextBox.Text
            NewUserSection.Description = GroupTextBoxDescription.Text
            NewUserSection.UserID = _userCredentials.UserID

            'Add department to the parent department
            newUserService.DepartmentsAsync(NewUserSection, _userCredentials)
        Else
            MessageBox.Show("Please enter a name for the new department group", "Departments", MessageBoxButton.OK, MessageBoxImage.Information)
        End If
    End Sub

    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles SaveButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles SaveButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    Private Sub AddedDepartmentComplete(ByVal sender As Object, ByVal e As UserManagementServiceConnector.UserManagementSvc.DepartmentsCompletedEventArgs) Handles newUserService.DepartmentsCompleted
        ' On a service error, a null result or an unsuccessful result nothing happens, so the
        ' dialog stays open and shows no message.
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
            If e.Result.Success Then
                'Save successful
                CType(Me.Parent, Window).DialogResult = True
            End If
        End If
    End Sub

    Private Sub SubGroupName_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded
        Try
            newUserService.Close()
        Catch
            ' If Close throws, Abort tears the client down so that unloading does not fail.
            newUserService.Abort()
        End Try
    End Sub

End Class
