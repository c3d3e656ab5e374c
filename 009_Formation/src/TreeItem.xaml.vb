''' <summary>
''' Draws a list row whose colors show selection and hover, and which asks its owner to remove it.
''' The owner calls SetSelected to paint the row white with black text, or transparent with white
''' text. The mouse handlers show the delete button while the pointer is over the row and tint the
''' row light gray only when it is unselected, so hovering never overrides the selected look.
''' Clicking the delete button raises DeleteMe with the row itself.
''' </summary>
Public Class TreeItem
    Private _isSelected As Boolean
    Public Event DeleteMe(ByVal tree As TreeItem)

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Public Sub SetSelected(selected As Boolean)
        _isSelected = selected
        If selected Then
            WhiteBorder.Background = New SolidColorBrush(Colors.White)
            TextBlock.Foreground = New SolidColorBrush(Colors.Black)
            DeleteButton.Background = New SolidColorBrush(Colors.White)
        Else
            TextBlock.Foreground = New SolidColorBrush(Colors.White)
            WhiteBorder.Background = New SolidColorBrush(Colors.Transparent)
            DeleteButton.Background = New SolidColorBrush(Colors.Transparent)
        End If
    End Sub

    Private Sub MainGrid_MouseEnter(sender As Object, e As MouseEventArgs) Handles MainGrid.MouseEnter
        DeleteButton.Visibility = Windows.Visibility.Visible
        If _isSelected = False Then
            WhiteBorder.Background = New SolidColorBrush(Colors.LightGray)
            DeleteButton.Background = New SolidColorBrush(Colors.LightGray)
        End If
    End Sub

    Private Sub MainGrid_MouseLeave(sender As Object, e As MouseEventArgs) Handles MainGrid.MouseLeave
        DeleteButton.Visibility = Windows.Visibility.Collapsed
        If _isSelected = False Then
            WhiteBorder.Background = New SolidColorBrush(Colors.Transparent)
            DeleteButton.Background = New SolidColorBrush(Colors.Transparent)
        End If
    End Sub

    Private Sub DeleteButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles DeleteButton.MouseLeftButtonUp
        ' Passing Me lets one handler shared by many rows know which row to remove.
        RaiseEvent DeleteMe(Me)
    End Sub
End Class
