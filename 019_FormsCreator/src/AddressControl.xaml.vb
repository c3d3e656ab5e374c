' Represents an address element inside a form designer's RadListBox. Its settings live in a Simple
' panel whose MyLabel is two-way bound to this row's Label. The constructor sets the icon and type
' name, hides the settings rows that do not apply, and turns on include-if-not-visible. A
' left-button release on RemoveMe deletes the row and hides its settings panel. The remove glyph
' shows only on hover and only when ForLanguages is false.
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media.Imaging
Imports UserControl = System.Windows.Controls.UserControl
Imports Telerik.Windows.Controls
Public Class AddressControl
    Inherits UserControl
    Private _sp As RadListBox
    Public Property ElementId As Integer
    Public Property MyProperties As New Simple

    Public Sub New(sp As RadListBox)
        InitializeComponent()
        ' While MyLabel is null, TargetNullValue makes the TextBlock keep the text it had from
        ' XAML when the control was built.
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})
        _sp = sp
        MyProperties.MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Address\Address.png"))
        MyProperties.TypeTextBlock.Text = "Address"
        ' A zero-height row hides that setting for address elements without removing it from the
        ' shared panel.
        MyProperties.AcceptRow.Height = New GridLength(0)
        MyProperties.ReadOnlyRow.Height = New GridLength(0)
        MyProperties.IncludeIfNotVisible.IsChecked = True
        MyProperties.UserIdRow.Height = New GridLength(0)
        MyProperties.DbItemColumnCheck.Height = New GridLength(0)
        MyProperties.GridText.Height = 0
        IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Address\Address.png"))
    End Sub
    Public Property ForLanguages As Boolean
    ''' <summary>
    ''' Despite its name, this handler runs on mouse-left-button-up.
    ''' </summary>
    Private Sub removeLabel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles RemoveMe.MouseLeftButtonUp
        _sp.Items.Remove(Parent)
        ' Collapsing the panel keeps the removed element's settings from staying on screen.
        MyProperties.Visibility = Visibility.Collapsed
    End Sub

    Private Sub SubFormControl_MouseEnter(sender As Object, e As MouseEventArgs) Handles Me.MouseEnter
        If Me.ForLanguages = False Then RemoveMe.Visibility = Visibility.Visible
    End Sub

    Private Sub SubFormControl_MouseLeave(sender As Object, e As MouseEventArgs) Handles Me.MouseLeave
        RemoveMe.Visibility = Visibility.Collapsed
    End Sub

End Class
