''' <summary>
''' Asks for the name of a new template; the caller inserts it with Template = True.
''' </summary>
Public Class AddTemplateName

    ''' <summary>
    ''' Names that are empty or only whitespace are rejected; setting DialogResult to True closes
    ''' the window and makes ShowDialog return True, with the name left in TextTemplateName.
    ''' </summary>
    Private Sub btnAddTemplate_Click(sender As Object, e As MouseButtonEventArgs) Handles SaveCompanyButton.MouseLeftButtonUp
        If Not String.IsNullOrWhiteSpace(TextTemplateName.Text) Then
            Me.DialogResult = True
        Else
            MsgBox("Please enter template name...", vbCritical, "Error!")
        End If
    End Sub

    ''' <summary>
    ''' Closes without setting DialogResult, so ShowDialog returns False.
    ''' </summary>
    Private Sub btnCancelTemplate_Click(sender As Object, e As MouseButtonEventArgs) Handles CancelCompanyButton.MouseLeftButtonUp
        Me.Close()
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles CancelCompanyButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles CancelCompanyButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    ''' <summary>
    ''' The resting colour set on leave, RGB 37,160,218, is the same as ThemeColor1 in
    ''' Theme3Dictionary.
    ''' </summary>
    Private Sub AddButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles SaveCompanyButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub AddButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles SaveCompanyButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

End Class
