' Defines a date-and-time field tile with its own icon and type text. The constructor binds the
' caption to its Simple settings panel, sizes the panel rows and stores the list box the tile
' belongs to. The remove button shows on hover unless ForLanguages is True, and clicking it takes
' the tile out of the list.
Imports System.Windows
Imports System.Windows.Media.Imaging
Imports Telerik.Windows.Controls

Public Class DateTimeItem
    Property ElementId As Integer
    Dim _sp As RadListBox
    Property MyProperties As New Simple
    Property ForLanguages As Boolean
    Public Sub New(ByVal sp As RadListBox)
        InitializeComponent()
        ' TargetNullValue holds the caption from XAML, so the tile shows that text until MyLabel
        ' gets a value.
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})
        _sp = sp
        MyProperties.MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath() & "\Images\Creator\Date\DateTime.png"))
        MyProperties.TypeTextBlock.Text = "Date & Time"
        MyProperties.AcceptRow.Height = New GridLength(0)
        MyProperties.DefaultRow.Height = New GridLength(0)
        MyProperties.MetaDataRow.Height = GridLength.Auto
        MyProperties.MetaDataRowBack.Height = GridLength.Auto
        MyProperties.DateTimeAsNowRow.Height = GridLength.Auto
        ' IncludeIfNotVisible starts ticked. The other rows use 0 to hide and Auto to show, and
        ' DataRangeRestriction gets a fixed height of 65.
        MyProperties.IncludeIfNotVisible.IsChecked = True
        MyProperties.UserIdRow.Height = New GridLength(0)
        MyProperties.DbItemColumnCheck.Height = New GridLength(0)
        MyProperties.GridText.Height = 0
        MyProperties.DataRangeRestriction.Height = New GridLength(65)

        MyProperties.DateRangeFuture.Height = GridLength.Auto
        MyProperties.DateRangePast.Height = GridLength.Auto
        IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath() & "\Images\Creator\Date\DateTime.png"))
    End Sub

    Private Sub removeLabel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles RemoveMe.MouseLeftButtonUp
        ' This removes the parent container, not the tile itself, and then hides the settings
        ' panel so it no longer shows.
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
