' Dialog code-behind for drawing a signature in the Telerik image editor UI. Save and Cancel end
' the modal window with DialogResult True or False, swallowing any error from the parent cast or
' the assignment. Border backgrounds change on mouse enter and leave, and ScaleFactor is set to 0
' after the editor loads.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports Telerik.Windows.Media.Imaging
Public Class NewSignature
    ''' <summary>
    ''' Any mouse button released over Cancel triggers it, because the handler is bound to MouseUp.
    ''' </summary>
    Private Sub CancelButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles CancelButton.MouseUp
        Try
            CType(Me.Parent, Window).DialogResult = False
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Gray at rest and LightGray while hovered; sender must be a Border or the cast throws.
    ''' </summary>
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
    ''' If the control is not hosted directly in a modal Window, the exception is caught and the
    ''' dialog stays open.
    ''' </summary>
    Private Sub SaveButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SaveButton.MouseLeftButtonUp
        Try
            CType(Me.Parent, Window).DialogResult = True
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Runs after the embedded editor signals it has loaded.
    ''' </summary>
    Private Sub ImageEditorUi_ImageEditorLoaded(sender As Object, e As EventArgs) Handles ImageEditorUi.ImageEditorLoaded
        ImageEditorUi.ImageEditor.ScaleFactor = 0
    End Sub
End Class
