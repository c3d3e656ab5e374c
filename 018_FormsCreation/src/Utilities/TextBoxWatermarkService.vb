Namespace Utilities

    ''' <summary>
    ''' Attached properties that show a grey watermark text in an empty TextBox
    ''' (CreateNotification.xaml: Watermark and IsWatermarkVisible).
    ''' </summary>
    Public NotInheritable Class TextBoxWatermarkService

        ''' <summary>
        ''' Both properties share the OnChanged callback, so setting either one in XAML wires up the
        ''' TextBox; the default of Nothing means no watermark.
        ''' </summary>
        Public Shared ReadOnly WatermarkProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("Watermark", GetType(String), GetType(TextBoxWatermarkService), New PropertyMetadata(Nothing, AddressOf OnChanged))
        ''' <summary>
        ''' The watermark shows only when this is True and Watermark is not empty.
        ''' </summary>
        Public Shared ReadOnly IsWatermarkVisibleProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("IsWatermarkVisible", GetType(Boolean), GetType(TextBoxWatermarkService), New PropertyMetadata(False, AddressOf OnChanged))

        Public Shared Function GetWatermark(element As DependencyObject) As String
            Return CStr(element.GetValue(WatermarkProperty))
        End Function
        Public Shared Sub SetWatermark(element As DependencyObject, value As String)
            element.SetValue(WatermarkProperty, value)
        End Sub
        Public Shared Function GetIsWatermarkVisible(element As DependencyObject) As Boolean
            Return CBool(element.GetValue(IsWatermarkVisibleProperty))
        End Function
        Public Shared Sub SetIsWatermarkVisible(element As DependencyObject, value As Boolean)
            element.SetValue(IsWatermarkVisibleProperty, value)
        End Sub

        ''' <summary>
        ''' Called whenever either property changes on any element; elements that are not a TextBox
        ''' are ignored.
        ''' </summary>
        Private Shared Sub OnChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim box = TryCast(d, TextBox)
            If box Is Nothing Then Return
            ' Removing the handler before adding it keeps exactly one TextChanged subscription,
            ' although both properties, and every change to them, come through here.
            RemoveHandler box.TextChanged, AddressOf Refresh
            AddHandler box.TextChanged, AddressOf Refresh
            ' Refreshes straight away so the box shows the right state without waiting for typing.
            Refresh(box, Nothing)
        End Sub

        Private Shared Sub Refresh(sender As Object, e As TextChangedEventArgs)
            Dim box = CType(sender, TextBox)
            ' Example: with Watermark "Search" and IsWatermarkVisible True, an empty box gets a
            ' grey "Search" brush; typing "a" makes the test fail, and the background is cleared.
            If GetIsWatermarkVisible(box) AndAlso String.IsNullOrEmpty(box.Text) AndAlso Not String.IsNullOrEmpty(GetWatermark(box)) Then
                box.Background = New VisualBrush(New TextBlock With {.Text = GetWatermark(box), .Foreground = Brushes.Gray, .Margin = New Thickness(3, 0, 0, 0)}) With {
                    .Stretch = Stretch.None, .AlignmentX = AlignmentX.Left, .AlignmentY = AlignmentY.Center}
            Else
                ' ClearValue removes the local brush, so the style or theme background shows
                ' again; it also removes any Background that was set locally before.
                box.ClearValue(Control.BackgroundProperty)
            End If
        End Sub
    End Class

End Namespace
