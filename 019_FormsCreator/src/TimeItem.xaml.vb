' Builds a designer entry for a time field, held in a RadListBox and paired with its own Simple
' settings panel. The constructor binds the label to MyLabel and hides the accept, default and
' user id rows and the grid text. It also shows DateTimeAsNowRow. Hovering shows RemoveMe unless
' ForLanguages is set. Releasing the left button on RemoveMe removes the entry's parent from the
' list box and collapses the panel.
Imports System.Drawing
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Imaging
Imports Telerik.Windows.Controls

Public Class TimeItem
    Public Property ElementId As Integer

    Dim _sp As RadListBox
    Public Property ForLanguages As Boolean

    Public Property MyProperties As Simple = New Simple

#Region "Addact"
    Public Sub New(sp As RadListBox)
        InitializeComponent()
        ' This follows InitializeComponent because Label must exist first; TargetNullValue shows
        ' the markup text while MyLabel is null.
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})
        _sp = sp
        MyProperties.MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Date\Clock.png"))
        MyProperties.TypeTextBlock.Text = "Time"
        MyProperties.AcceptRow.Height = New GridLength(0)
        MyProperties.DefaultRow.Height = New GridLength(0)
        MyProperties.IncludeIfNotVisible.IsChecked = True
        MyProperties.DateTimeAsNowRow.Height = GridLength.Auto
        MyProperties.UserIdRow.Height = New GridLength(0)
        MyProperties.DbItemColumnCheck.Height = New GridLength(0)
        ' GridText is hidden through its own height rather than through a grid row.
        MyProperties.GridText.Height = 0
        IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Date\Clock.png"))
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
