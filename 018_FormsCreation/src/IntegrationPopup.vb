''' <summary>
''' The integration details beside a form in the instance's form list: FormListItem puts the
''' integration header and its send/receive history into ContentControl.
''' </summary>
Public Class IntegrationPopup
    Inherits UserControl

    Public ReadOnly ContentControl As New ContentControl

    Public Sub New()
        Dim toggle As New Button With {.Content = "i", .Width = 20, .Height = 20, .ToolTip = "Integration"}
        Dim popup As New Primitives.Popup With {.PlacementTarget = toggle, .StaysOpen = False,
            .Child = New Border With {.Background = Brushes.White, .BorderBrush = Brushes.Gray, .BorderThickness = New Thickness(1), .Child = ContentControl}}
        AddHandler toggle.Click, Sub() popup.IsOpen = Not popup.IsOpen
        Dim panel As New Grid
        panel.Children.Add(toggle)
        panel.Children.Add(popup)
        Content = panel
    End Sub
End Class
