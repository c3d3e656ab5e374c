' Shows a prompt whose save button turns lighter blue while hovered and, on left-click release,
' passes the typed row name to OnRowNameAdded subscribers.
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media

Public Class NewRowGridPrompt

    Public Delegate Sub RowNameAdded(rowName As String)
    Public Event OnRowNameAdded As RowNameAdded

    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles SaveUerButton.MouseEnter
        ' The cast needs the sender to be a Border, which is the element that receives the
        ' background colour.
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212)) 'lighter blue
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles SaveUerButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218)) 'standard blue
    End Sub

    Private Sub SaveUerButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SaveUerButton.MouseLeftButtonUp
        ' Empty text raises nothing, but whitespace-only text is still raised as a row name.
        If TxtRowName.Text <> String.Empty Then
            RaiseEvent OnRowNameAdded(TxtRowName.Text)
        End If
    End Sub
End Class
