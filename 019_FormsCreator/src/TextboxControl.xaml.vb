' Builds a designer entry for a text box field, held in a RadListBox and paired with its own
' Simple settings panel. The constructor ties the entry's label to the panel's MyLabel value,
' hides the accept row and opens the rows for the text box's extra settings. Hovering shows
' RemoveMe unless ForLanguages is set. Releasing the left button on RemoveMe removes the entry's
' parent from the list box and collapses the panel.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Imaging
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.GridView

Public Class TextBoxControl
    Public Property ElementId As Integer

    Dim _sp As RadListBox
    Public Property MyProperties As Simple = New Simple
    Public Property ForLanguages As Boolean


#Region "Addact"
    Public Sub New(sp As RadListBox)
        InitializeComponent()
        ' This needs Label, so it follows InitializeComponent; TargetNullValue keeps the markup
        ' text on screen while MyLabel is null.
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})
        _sp = sp
        MyProperties.MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Basic\TextInput.png"))
        MyProperties.TypeTextBlock.Text = "Text Box"
        MyProperties.AcceptRow.Height = New GridLength(0)
        ' Auto sizes a row to its content, so these settings appear for text boxes, where a zero
        ' height would hide them.
        MyProperties.RestrictRow.Height = GridLength.Auto
        MyProperties.RuleRow.Height = GridLength.Auto
        MyProperties.MetaDataRow.Height = GridLength.Auto
        MyProperties.MetaDataRowBack.Height = GridLength.Auto
        MyProperties.GpsRow.Height = GridLength.Auto
        MyProperties.ConditionalHideRow.Height = GridLength.Auto
        MyProperties.BarcodeRow.Height = GridLength.Auto
        ' New text boxes start with this option turned on.
        MyProperties.IncludeIfNotVisible.IsChecked = True
        MyProperties.UserIdRow.Height = GridLength.Auto
        MyProperties.FilledFormIDRow.Height = GridLength.Auto
        IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Basic\TextInput.png"))
    End Sub
#End Region
#Region "MouseHover"
#Region "Delete Label"

    Private Sub removeLabel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles RemoveMe.MouseLeftButtonUp
        _sp.Items.Remove(Parent)
        MyProperties.Visibility = Visibility.Collapsed
    End Sub
#End Region

#Region "Mouse Events Subform Control"
    Private Sub SubFormControl_MouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles Me.MouseEnter
        If ForLanguages = False Then

            RemoveMe.Visibility = Windows.Visibility.Visible
        End If
    End Sub
    Private Sub SubFormControl_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles Me.MouseLeave
        RemoveMe.Visibility = Windows.Visibility.Collapsed
    End Sub
#End Region
#End Region
End Class
