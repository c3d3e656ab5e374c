' Backs a counter element in the designer. The constructor binds the label two-way to the
' CounterProperties panel, sets its icon and type text, and lets the conditional-hide row size to
' its content. A remove button appears on hover unless ForLanguages is set, and clicking it
' removes the parent container from the list passed in and hides the panel.
Imports System.Windows.Ink
Imports System.Windows.Media.Animation
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.RichTextBoxUI
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media.Imaging
Imports FormsCreator.MainWindow

Public Class CounterControl
    Public Property ElementId As Integer
    Private _sp As RadListBox
    Public Property MyProperties As New CounterProperties
    Public Property ForLanguages As Boolean

    Public Sub New(sp As RadListBox)

        InitializeComponent()
        ' A null MyLabel falls back to the label text read at binding time.
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})
        _sp = sp
        MyProperties.MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Misc\Count.png"))
        MyProperties.TypeTextBlock.Text = "Counter"
        MyProperties.ConditionalHideRow.Height = GridLength.Auto
        IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Misc\Count.png"))
    End Sub
    Private Sub removeLabel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles RemoveMe.MouseLeftButtonUp
        ' Removing Parent rather than Me means the item sought in the list is this control's
        ' container; the panel is only hidden, not discarded.
        _sp.Items.Remove(Parent)
        MyProperties.Visibility = Windows.Visibility.Hidden
    End Sub
    Private Sub SubFormControl_MouseEnter(sender As Object, e As Input.MouseEventArgs) Handles Me.MouseEnter
        If ForLanguages = False Then
            RemoveMe.Visibility = Windows.Visibility.Visible
        End If
    End Sub

    Private Sub SubFormControl_MouseLeave(sender As Object, e As Input.MouseEventArgs) Handles Me.MouseLeave
        RemoveMe.Visibility = Visibility.Hidden
    End Sub
End Class
