' Resizes grid text boxes in 20-unit steps as their text grows or shrinks, reports each change
' through SetSummary, and blocks all-letter keystrokes in currency and numeric boxes.
Imports FormsCreatorServiceConnector.FormsCreatorService
Imports Newtonsoft.Json
Imports Telerik.Windows.Controls
Imports Utilities
Imports System.Text.RegularExpressions
Imports System.Windows.Markup
Imports System.Windows.Controls
Imports System.Windows.Input

Partial Public Class ConfigurableGrid
    Inherits UserControl

    Private Sub TextChanged(sender As Object, e As TextChangedEventArgs)
        ' Rectangle just past the last character shows where the text ends.
        Dim pos = sender.GetRectFromCharacterIndex(sender.text.length)
        If sender.Height - pos.Bottom > 20 Then
            sender.Height -= 20
        End If
        If sender.ActualWidth - pos.Left <= 10 Or pos.Bottom - sender.Height > 0 Then
            sender.Height += 20
        End If
        ' Grid column becomes a letter; column 2 gives Chr(66), "B".
        RaiseEvent SetSummary(ID, CType(sender, TextBox).Text, Nothing, Chr(Grid.GetColumn(sender) + 64), Grid.GetRow(sender))
    End Sub
    Private Sub CurrencyTextInput(sender As Object, e As TextCompositionEventArgs)
        ' Check if input is numeric
        e.Handled = IsAlphabetic(e.Text)
    End Sub
    Private Sub NumericTextInput(sender As Object, e As TextCompositionEventArgs)
        ' Check if input is numeric
        e.Handled = IsAlphabetic(e.Text)
    End Sub
    ''' <summary>
    ''' True only when every character is an ASCII letter, so "5" or "a1" pass.
    ''' </summary>
    Private Function IsAlphabetic(value As String)
        Dim reg As Regex = New Regex("^[a-zA-Z]+$")
        Return reg.IsMatch(value)
    End Function
End Class
