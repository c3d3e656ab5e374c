''' <summary>
''' Shared handlers for the Border "buttons" of the forms: hover colours (wired with AddHandler
''' to MouseEnter/MouseLeave) and isClicked for handlers wired to both press and release.
''' </summary>
Public Module Functions

    ' The brush an element had before the hover colour was put on, so MouseLeave can give it back.
    Private ReadOnly OriginalBackgroundProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("OriginalBackground", GetType(Brush), GetType(Functions), New PropertyMetadata(Nothing))

    ' The element that got the last press, waiting for its release.
    Private _pressedElement As Object

    Public Sub BlueButton_MouseEnter(sender As Object, e As MouseEventArgs)
        SetHover(sender, Color.FromRgb(101, 177, 212))
    End Sub

    Public Sub BlueButton_MouseLeave(sender As Object, e As MouseEventArgs)
        RestoreBackground(sender, Color.FromRgb(37, 160, 218))
    End Sub

    Public Sub GreyButton_MouseEnter(sender As Object, e As MouseEventArgs)
        SetHover(sender, Colors.LightGray)
    End Sub

    Public Sub GreyButton_MouseLeave(sender As Object, e As MouseEventArgs)
        RestoreBackground(sender, Colors.Gray)
    End Sub

    Public Sub RedButton_MouseEnter(sender As Object, e As MouseEventArgs)
        SetHover(sender, Color.FromRgb(184, 83, 83))
    End Sub

    Public Sub RedButton_MouseLeave(sender As Object, e As MouseEventArgs)
        RestoreBackground(sender, Color.FromRgb(128, 0, 0))
    End Sub

    ''' <summary>
    ''' For a handler that gets both the press and the release of an element: False on the press
    ''' (the sender is remembered), True on a release over the element that got the press, else
    ''' False.
    ''' </summary>
    Public Function isClicked(sender As Object, e As EventArgs) As Boolean
        If IsPress(e) Then
            _pressedElement = sender
            Return False
        End If
        Dim clicked As Boolean = _pressedElement IsNot Nothing AndAlso _pressedElement Is sender
        _pressedElement = Nothing
        Return clicked
    End Function

    Private Function IsPress(e As EventArgs) As Boolean
        If TypeOf e Is MouseButtonEventArgs Then
            Return DirectCast(e, MouseButtonEventArgs).ButtonState = MouseButtonState.Pressed
        End If
        ' MouseDown, MouseLeftButtonDown, PreviewMouseDown, KeyDown ... count as a press.
        Dim routed As RoutedEventArgs = TryCast(e, RoutedEventArgs)
        Return routed IsNot Nothing AndAlso routed.RoutedEvent IsNot Nothing AndAlso routed.RoutedEvent.Name.Contains("Down")
    End Function

    Private Sub SetHover(sender As Object, hover As Color)
        Dim element As DependencyObject = TryCast(sender, DependencyObject)
        If element Is Nothing Then Return
        If element.GetValue(OriginalBackgroundProperty) Is Nothing Then
            element.SetValue(OriginalBackgroundProperty, GetBackground(element))
        End If
        SetBackground(element, New SolidColorBrush(hover))
    End Sub

    Private Sub RestoreBackground(sender As Object, resting As Color)
        Dim element As DependencyObject = TryCast(sender, DependencyObject)
        If element Is Nothing Then Return
        Dim original As Brush = TryCast(element.GetValue(OriginalBackgroundProperty), Brush)
        element.ClearValue(OriginalBackgroundProperty)
        SetBackground(element, If(original, New SolidColorBrush(resting)))
    End Sub

    Private Function GetBackground(element As DependencyObject) As Brush
        If TypeOf element Is Border Then Return DirectCast(element, Border).Background
        If TypeOf element Is Control Then Return DirectCast(element, Control).Background
        If TypeOf element Is Panel Then Return DirectCast(element, Panel).Background
        Return Nothing
    End Function

    Private Sub SetBackground(element As DependencyObject, brush As Brush)
        If TypeOf element Is Border Then
            DirectCast(element, Border).Background = brush
        ElseIf TypeOf element Is Control Then
            DirectCast(element, Control).Background = brush
        ElseIf TypeOf element Is Panel Then
            DirectCast(element, Panel).Background = brush
        End If
    End Sub

End Module
