' Code-behind for an image-editing dialog built around the Telerik image editor UI. Save and
' Cancel close the host window by setting its DialogResult to True or False, and hover handlers
' recolour the Border buttons. Once the embedded editor has loaded, its ScaleFactor is set to 0.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports Telerik.Windows.Media.Imaging
Public Class NewImageEditor
    ''' <summary>
    ''' Fires on MouseUp, so releasing any mouse button over Cancel cancels.
    ''' </summary>
    Private Sub CancelButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles CancelButton.MouseUp
        ' Any exception from the cast or the assignment is swallowed, so the click then leaves the
        ' window open.
        Try
            CType(Me.Parent, Window).DialogResult = False
        Catch ex As Exception

        End Try

    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles CancelButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles CancelButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    ''' <summary>
    ''' Save's hover colours are a lighter blue on enter and the base blue on leave.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles SaveButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub
    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles SaveButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    Private Sub SaveButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SaveButton.MouseLeftButtonUp
        ' Only a left-button release confirms, and failures are ignored as for Cancel.
        Try
            CType(Me.Parent, Window).DialogResult = True
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Applied each time the editor reports ImageEditorLoaded.
    ''' </summary>
    Private Sub ImageEditorUi_ImageEditorLoaded(sender As Object, e As EventArgs) Handles ImageEditorUi.ImageEditorLoaded
        ImageEditorUi.ImageEditor.ScaleFactor = 0
    End Sub
End Class
