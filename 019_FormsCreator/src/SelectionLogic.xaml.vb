Imports Telerik.Windows.Controls

''' <summary>
''' One row of a field's selection logic: when the governing element matches (a chosen option, a
''' text it contains or a number test), this field's options become the texts in RowsStackPanel.
''' </summary>
Public Class SelectionLogic

    Public Enum SelectionType
        Selection
        Text
        Numeric
    End Enum

    Public Property MyType As SelectionType

    Private Sub RowsNumericUpDown_ValueChanged(sender As Object, e As RadRangeBaseValueChangedEventArgs) Handles RowsNumericUpDown.ValueChanged
        If RowsStackPanel Is Nothing Then Exit Sub
        While RowsStackPanel.Children.Count > RowsNumericUpDown.Value
            RowsStackPanel.Children.RemoveAt(RowsStackPanel.Children.Count - 1)
        End While
        While RowsStackPanel.Children.Count < RowsNumericUpDown.Value
            RowsStackPanel.Children.Add(New TextBox With {.Margin = New Thickness(2)})
        End While
    End Sub

End Class
