' Code-behind for a dialog's user control that closes its host window with a result: left-button
' release on Save sets DialogResult to True, and mouse release on Cancel sets it to False. The
' enter and leave handlers swap Border backgrounds for hover feedback. The control must be the
' Window's direct content.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports System.Windows.Media

Public Class DocusignForm : Inherits UserControl
    ''' <summary>
    ''' Bound to MouseUp, so releasing any mouse button over Cancel closes the dialog.
    ''' </summary>
    Private Sub CancelButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles CancelButton.MouseUp
        CType(Me.Parent, Window).DialogResult = False
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles CancelButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles CancelButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles SaveButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub
    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles SaveButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    ''' <summary>
    ''' If the parent is not a Window shown with ShowDialog, the cast or the assignment throws.
    ''' </summary>
    Private Sub SaveButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SaveButton.MouseLeftButtonUp
        CType(Me.Parent, Window).DialogResult = True
    End Sub
End Class
