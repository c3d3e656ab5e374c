' An email entry row that checks its text against a regular expression on every change. The box
' turns white with black text when the text matches, and dark red with white text when it does
' not. Hovering the row shows its delete button. Releasing the left mouse button on that button
' raises DeleteMe with this row, so the owner can remove it.
Imports System.Text.RegularExpressions
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media

Public Class EmailAlert
#Region "Fields"
    Private _mask As String = "^[a-zA-Z0-9_.+-]+@[a-zA-Z0-9-]+\.[a-zA-Z0-9-.]+$"
#End Region
#Region "Events"
    Public Event DeleteMe(currEmail As EmailAlert)

#End Region
    Private Sub EmailTextBox_TextChanged(sender As Object, e As TextChangedEventArgs) Handles EmailTextBox.TextChanged
        If Not String.IsNullOrEmpty(_mask) Then
            If validateEmail() Then
                EmailTextBox.Background = New SolidColorBrush(Colors.White)
                EmailTextBox.Foreground = New SolidColorBrush(Colors.Black)
            Else
                EmailTextBox.Background = New SolidColorBrush(Colors.DarkRed)
                EmailTextBox.Foreground = New SolidColorBrush(Colors.White)
            End If
        End If
    End Sub
#Region "Methods"
    Public Function validateEmail() As Boolean
        Dim reg As Regex = New Regex(_mask)
        Dim m As Match = reg.Match(EmailTextBox.Text)
        Return m.Success()
    End Function
#End Region
    Private Sub EmailAlert_MouseEnter(sender As Object, e As MouseEventArgs) Handles Me.MouseEnter
        DeleteButton.Visibility = Visibility.Visible
    End Sub

    Private Sub EmailAlert_MouseLeave(sender As Object, e As MouseEventArgs) Handles Me.MouseLeave
        DeleteButton.Visibility = Visibility.Collapsed
    End Sub

    Private Sub DeleteButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles DeleteButton.MouseLeftButtonUp
        RaiseEvent DeleteMe(Me)
    End Sub
End Class
