' Defines a display text area tile backed by a SimpleLargeDefault settings panel. The constructor
' binds the caption to that panel, hides its read-only row and its default text box, and keeps the
' list box so the tile can remove itself. The remove button appears on hover and triggers that
' removal.
Imports System.Windows
Imports System.Windows.Media.Imaging
Imports Telerik.Windows.Controls

Public Class DisplayTextAreaControl
    Property ElementId As Integer
    Dim _sp As RadListBox
    Property MyProperties As New SimpleLargeDefault
    Property ForLanguages As Boolean
    Public Sub New(ByVal sp As RadListBox)
        InitializeComponent()
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})
        _sp = sp
        MyProperties.MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath() & "\Images\Creator\Basic\DisplayText.png"))
        MyProperties.TypeTextBlock.Text = "Display Text Area"
        MyProperties.ReadOnlyRow.Height = New GridLength(0)
        ' Hidden, rather than Collapsed, so the default text box still takes up its layout space
        ' in the panel.
        MyProperties.DefaultTextBox.Visibility = Visibility.Hidden
        MyProperties.IncludeIfNotVisible.IsChecked = True
        IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath() & "\Images\Creator\Basic\DisplayText.png"))
    End Sub
    Private Sub removeLabel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles RemoveMe.MouseLeftButtonUp
        ' The tile sits inside a list container, so the container is what gets removed; the panel
        ' is only hidden.
        _sp.Items.Remove(Me.Parent)
        MyProperties.Visibility = Visibility.Hidden
    End Sub
    Private Sub SubFormControl_MouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles Me.MouseEnter
        If (ForLanguages = False) Then
            RemoveMe.Visibility = Visibility.Visible
        End If
    End Sub
    Private Sub SubFormControl_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles Me.MouseLeave
        RemoveMe.Visibility = Visibility.Hidden
    End Sub

End Class
