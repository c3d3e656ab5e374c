' Backs a currency field in the designer. The constructor binds the label two-way to its
' CurrencyProperties panel, sets DecimalNumericUpDown's maximum to 2, checks IncludeIfNotVisible
' by default, collapses the limits row, and sets the icon and type text. Hovering shows the remove
' button unless ForLanguages is set, and removal drops the parent container from the list and
' hides the panel.
Imports System.Windows.Ink
Imports System.Windows.Media.Animation
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.RichTextBoxUI
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media.Imaging
Imports FormsCreator.MainWindow

Public Class CurrencyFieldControl
    Public Property ElementId As Integer
    Private _sp As RadListBox
    Public Property MyProperties As New CurrencyProperties
    Public Property ForLanguages As Boolean

    Public Sub New(sp As RadListBox)

        InitializeComponent()
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})
        _sp = sp
        MyProperties.DecimalNumericUpDown.Maximum = 2
        MyProperties.MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Basic\Currency.png"))
        MyProperties.TypeTextBlock.Text = "Currency"
        MyProperties.IncludeIfNotVisible.IsChecked = True
        ' A zero-height row hides the limits section without removing it, unlike Auto, which would
        ' size the row to its content.
        MyProperties.LimitsRow.Height = New GridLength(0)
        IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Basic\Currency.png"))
    End Sub

    Private Sub removeLabel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles RemoveMe.MouseLeftButtonUp
        _sp.Items.Remove(Parent)
        MyProperties.Visibility = Windows.Visibility.Hidden
    End Sub
    Private Sub SubFormControl_MouseEnter(sender As Object, e As Input.MouseEventArgs) Handles Me.MouseEnter
        If ForLanguages = False Then
            RemoveMe.Visibility = Windows.Visibility.Visible
        End If
    End Sub
    ''' <summary>
    ''' This hides the button unconditionally, so it is gone after the pointer leaves even when
    ''' ForLanguages is set.
    ''' </summary>
    Private Sub SubFormControl_MouseLeave(sender As Object, e As Input.MouseEventArgs) Handles Me.MouseLeave
        RemoveMe.Visibility = Visibility.Hidden
    End Sub
End Class
