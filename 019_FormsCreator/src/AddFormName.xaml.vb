''' <summary>
''' Collects a form name in a dialog. The save border closes it with a true dialog result only when
''' the text box holds text other than whitespace; otherwise it shows an error and stays open. Both
''' cancelling and closing clear Globals.addMainFormBool and call ResetOpacity on objFormControls.
''' The two borders act as buttons and change colour on hover.
''' </summary>
Public Class AddFormName
    Public mainID As Integer
    Public getFormName As String
    Public objFormControls As New FormsControls

    Private Sub btnAddForm_Click(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles SaveCompanyButton.MouseLeftButtonUp
        If Not String.IsNullOrWhiteSpace(TextFormName.Text) Then
            ' Setting DialogResult closes a dialog shown with ShowDialog, so the Closed handler
            ' below also runs on a successful save, clearing the flag and resetting opacity.
            Me.DialogResult = True
        Else
            MsgBox("Please enter form name...", vbCritical, "Error!")
        End If

    End Sub

    Private Sub btnCancelForm_Click(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles CancelCompanyButton.MouseLeftButtonUp
        ' The flag and opacity are reset here before Close, and then again by the Closed handler.
        Globals.addMainFormBool = False
        objFormControls.ResetOpacity()
        Me.Close()
    End Sub

    Private Sub CancelButton_MouseEnter(sender As System.Object, e As System.Windows.Input.MouseEventArgs) Handles CancelCompanyButton.MouseEnter
        ' The hover colours are paired: LightGray on enter and Gray on leave for cancel, and a
        ' lighter and darker blue for save.
        CType(sender, System.Windows.Controls.Border).Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As System.Object, e As System.Windows.Input.MouseEventArgs) Handles CancelCompanyButton.MouseLeave
        CType(sender, System.Windows.Controls.Border).Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Gray)
    End Sub

    Private Sub LogonButton_MouseEnter(sender As System.Object, e As System.Windows.Input.MouseEventArgs) Handles SaveCompanyButton.MouseEnter
        CType(sender, System.Windows.Controls.Border).Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As System.Object, e As System.Windows.Input.MouseEventArgs) Handles SaveCompanyButton.MouseLeave
        CType(sender, System.Windows.Controls.Border).Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(37, 160, 218))
    End Sub

    Private Sub AddFormName_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' This handler runs however the window closes, whether by save, cancel or the window
        ' frame, so the cleanup does not depend on which button was used.
        Globals.addMainFormBool = False
        objFormControls.ResetOpacity()
        Me.Close()
    End Sub
End Class
