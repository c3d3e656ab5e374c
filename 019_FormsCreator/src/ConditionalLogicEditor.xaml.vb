''' <summary>
''' A user control whose save border turns a lighter blue on hover and, when clicked, closes its
''' hosting window with a true dialog result.
''' </summary>
Public Class ConditionalLogicEditor

    Private Sub LogonButton_MouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles SaveButton.MouseEnter
        CType(sender, System.Windows.Controls.Border).Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles SaveButton.MouseLeave
        CType(sender, System.Windows.Controls.Border).Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(37, 160, 218))
    End Sub

    Private Sub SaveButton_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles SaveButton.MouseLeftButtonUp
        ' Parent must be a Window shown with ShowDialog; otherwise the cast or the DialogResult
        ' assignment throws.
        CType(Parent, System.Windows.Window).DialogResult = True
    End Sub
End Class
