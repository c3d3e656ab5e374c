' Handles the buttons of a row-entry view whose Parent is a Window. OK sets the window's
' DialogResult to True. Cancel raises CancelRow, then closes the window. The Cancel border turns
' light gray on hover.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media

Public Class NewVerticalGridRow

    Private Sub OkButton_Click(sender As Object, e As RoutedEventArgs) Handles OkButton.Click
        CType(Me.Parent, Window).DialogResult = True
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles BtnCancel.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles BtnCancel.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    Public Event CancelRow()

    Private Sub btnCancel_Click(sender As Object, e As MouseButtonEventArgs) Handles BtnCancel.MouseLeftButtonUp
        RaiseEvent CancelRow()
        ' CancelRow is raised before closing, so handlers run even if Close throws and the
        ' exception is discarded.
        Try
            CType(Me.Parent, Window).Close()
        Catch ex As Exception

        End Try
    End Sub
End Class
