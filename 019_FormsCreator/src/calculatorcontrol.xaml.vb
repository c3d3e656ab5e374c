' Builds a list entry for a calculator item, paired with its own CalculatorProperties panel. The
' constructor binds the entry's label to the panel's MyLabel, sets the panel's icon and name, and
' checks IncludeIfNotVisible. Hovering shows a remove button, and clicking it removes the entry
' from the list box given at construction.
Imports System.Windows.Controls
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media.Imaging

Public Class CalculatorControl
    Property ElementId As Integer
    Dim _sp As Telerik.Windows.Controls.RadListBox
    Public Property ForLanguages As Boolean
    Public Property MyProperties As New CalculatorProperties
    Public Sub New(ByVal sp As Telerik.Windows.Controls.RadListBox)


        ' This call is required by the designer.
        InitializeComponent()
        ' The label's XAML text, read here, is shown while MyLabel is null, and edits made in
        ' either place reach the other.
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})

        ' Add any initialization after the InitializeComponent() call.
        _sp = sp
        Me.MyProperties.MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Advanced\Calculator.png"))
        Me.MyProperties.TypeTextBlock.Text = "Calculator"
        ' Each new calculator entry starts with IncludeIfNotVisible checked, and no panel rows are
        ' hidden for it.
        Me.MyProperties.IncludeIfNotVisible.IsChecked = True

        IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Advanced\Calculator.png"))
    End Sub
    Private Sub removeLabel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles RemoveMe.MouseLeftButtonUp
        ' The parent, not this control, is removed, so the parent must be the item the list box
        ' holds.
        _sp.Items.Remove(Me.Parent)
        Me.MyProperties.Visibility = Visibility.Collapsed
    End Sub
    Private Sub SubFormControl_MouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles Me.MouseEnter
        If ForLanguages = False Then
            Me.RemoveMe.Visibility = Visibility.Visible
        End If
    End Sub

    Private Sub SubFormControl_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles Me.MouseLeave
        ' Leaving always hides the button, whatever the ForLanguages value is.
        Me.RemoveMe.Visibility = Visibility.Collapsed
    End Sub


End Class
