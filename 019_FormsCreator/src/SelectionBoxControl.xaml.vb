' Acts as a selection-box element in a form designer and lives inside an item of the RadListBox
' given to the constructor. It follows RadioGroupControl, except that its SelectionProperties is
' built with False and the selection-logic option is not collapsed here. The remove button appears
' on hover only when ForLanguages is False. Releasing the left button on it drops the parent item
' from the list and collapses the settings panel.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media.Imaging
Imports Telerik.Windows.Controls

Partial Public Class SelectionBoxControl
    Inherits UserControl
    Public Property ElementId As Integer
    Dim _sp As RadListBox
    Public Property MyProperties As New SelectionProperties(False)
    Public Property ForLanguages As Boolean

    Public Sub New(sp As RadListBox)
        InitializeComponent()
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})
        _sp = sp
        MyProperties.MyTypeImage.Source = New BitmapImage(New System.Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Selection\Selection.png"))
        MyProperties.TypeTextBlock.Text = "Selection Box"
        MyProperties.IncludeIfNotVisible.IsChecked = True
        MyProperties.ConditionalHideRow.Height = GridLength.Auto
        IconImage.Source = New BitmapImage(New System.Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Selection\Selection.png"))
    End Sub

    Private Sub removeLabel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles RemoveMe.MouseLeftButtonUp
        ' Me.Parent, not Me, is removed, because the list item is the container wrapping this
        ' control.
        _sp.Items.Remove(Me.Parent)
        MyProperties.Visibility = Visibility.Collapsed
    End Sub

    Private Sub SubFormControl_MouseEnter(sender As Object, e As MouseEventArgs) Handles Me.MouseEnter
        If ForLanguages = False Then
            RemoveMe.Visibility = Windows.Visibility.Visible
        End If
    End Sub

    Private Sub SubFormControl_MouseLeave(sender As Object, e As MouseEventArgs) Handles Me.MouseLeave
        RemoveMe.Visibility = Windows.Visibility.Collapsed
    End Sub
End Class
