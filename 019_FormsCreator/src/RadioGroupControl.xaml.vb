' Acts as a radio-selection element in a form designer and lives inside an item of the RadListBox
' given to the constructor. Its settings sit in MyProperties, and the visible Label shows their
' label through a two-way binding. Hovering shows the RemoveMe button unless ForLanguages is set.
' Releasing the left button on it removes the item from the list and hides the settings panel.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media.Imaging
Imports Telerik.Windows.Controls
Partial Public Class RadioGroupControl
    Inherits UserControl
    Public Property ElementId As Integer
    Dim _sp As RadListBox
    Public Property MyProperties As New SelectionProperties(True)
    Public Property ForLanguages As Boolean

    Public Sub New(sp As RadListBox)
        InitializeComponent()
        ' TargetNullValue takes Label's markup text before the binding applies, so a null MyLabel
        ' still shows that text.
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})
        _sp = sp
        MyProperties.MyTypeImage.Source = New BitmapImage(New System.Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Selection\Radio.png"))
        MyProperties.TypeTextBlock.Text = "Radio Selection"
        MyProperties.MyConditionalLogic.HasSelectionLogic.Visibility = Visibility.Collapsed
        MyProperties.IncludeIfNotVisible.IsChecked = True
        MyProperties.ConditionalHideRow.Height = GridLength.Auto
        IconImage.Source = New BitmapImage(New System.Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Selection\Radio.png"))
    End Sub

    Private Sub removeLabel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles RemoveMe.MouseLeftButtonUp
        _sp.Items.Remove(Me.Parent)
        MyProperties.Visibility = Visibility.Collapsed
    End Sub

    Private Sub SubFormControl_MouseEnter(sender As Object, e As MouseEventArgs) Handles Me.MouseEnter
        If Not ForLanguages Then RemoveMe.Visibility = Windows.Visibility.Visible
    End Sub

    Private Sub SubFormControl_MouseLeave(sender As Object, e As MouseEventArgs) Handles Me.MouseLeave
        RemoveMe.Visibility = Windows.Visibility.Collapsed
    End Sub
End Class
