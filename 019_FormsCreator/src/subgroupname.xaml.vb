' A dialog body that creates a child form group under the group id given to the constructor. Save
' sends an asynchronous CreateSubGroup request through the service client field. The completion
' handler closes that client and sets the host window's DialogResult to True, but only when the
' result reports success. Cancel closes the client and sets DialogResult to False.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports FormsCreatorServiceConnector

Partial Public Class SubGroupName

    Private _parentGroupId As Integer
    Private _userCredentials As FormsCreatorSvc.SecurityClass

    Public Sub New(parentGroupId As Integer, userCredentials As FormsCreatorSvc.SecurityClass)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _parentGroupId = parentGroupId
        _userCredentials = userCredentials
    End Sub

    Private Sub CancelButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles CancelButton.MouseDown
        CloseService()
        ' The control must be the direct content of a Window for this cast to succeed; setting
        ' DialogResult then closes a dialog shown with ShowDialog.
        CType(Me.Parent, Window).DialogResult = False
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles CancelButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles CancelButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    Private Sub SaveButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles SaveButton.MouseDown
        ' An empty name shows a message instead of calling the service.
        If GroupTextBox.Text <> "" Then
            ' The indicator stays on until CreatedGroup clears it.
            BusyIndicator.IsBusy = True
            ' FormGrpParentID links the new group to the constructor's parent id, and CompanyID
            ' and security come from the shared Globals.
            Dim req As New FormsCreatorSvc.FormStructureClass With {
                .Method = FormsCreatorSvc.FormMethodForm.CreateSubGroup,
                .Groups = New FormsCreatorSvc.FormGroups With {.GroupName = GroupTextBox.Text, .FromGrpId = 0, .Description = GroupTextBoxDescription.Text, .CreatedOn = Now, .CreatedBy = Globals.UserId, .Active = True, .FormGrpParentID = _parentGroupId},
                .CompanyID = Globals.CompanyId,
                .Security = FormsCreatorServiceConnector.Globals.SecurityData
            }
            ' Returns at once; the outcome arrives in CreatedGroup through
            ' FormsFunctionsCompleted.
            newFormsCreationService.FormsFunctionsAsync(req)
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

#Region "Form Functions"

    ''' <summary>
    ''' One client per dialog, created with the control; WithEvents lets CreatedGroup handle its
    ''' completion.
    ''' </summary>
    Private WithEvents newFormsCreationService As FormsCreatorSvc.FormsCreationServiceClient = FormsCreatorServiceConnector.FormsCreatorServiceInstance.GetNewInstance

    Private Sub CreatedGroup(sender As Object, e As FormsCreatorSvc.FormsFunctionsCompletedEventArgs) Handles newFormsCreationService.FormsFunctionsCompleted
        ' On an error, a cancellation, a null or an unsuccessful result the dialog stays open for another try.
        If e.Error Is Nothing AndAlso Not e.Cancelled AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            CloseService()
            CType(Me.Parent, Window).DialogResult = True
        End If
        ' Cleared on every completion, so the form is usable again after a failed save.
        BusyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' Close ends the channel normally; if it throws, for example on a faulted channel, Abort tears
    ''' it down instead.
    ''' </summary>
    Private Sub CloseService()
        Try
            newFormsCreationService.Close()
        Catch ex As Exception
            newFormsCreationService.Abort()
        End Try
    End Sub
#End Region
End Class
