' Defines a date field tile for a list of form elements. The constructor binds the tile's caption
' to the Simple settings panel it owns, chooses which panel rows a date field shows, and keeps the
' list box so the tile can delete itself. Hovering over the tile shows the remove button unless
' ForLanguages is True.
Imports System.Windows
Imports System.Windows.Media.Imaging
Imports Telerik.Windows.Controls

Public Class DateGroupControl
    Property ElementId As Integer
    Dim _sp As RadListBox
    Property MyProperties As New Simple
    Property ForLanguages As Boolean
    Public Sub New(ByVal sp As RadListBox)
        InitializeComponent()
        ' This needs InitializeComponent to run first so that Label exists; TargetNullValue keeps
        ' the XAML caption on screen while MyLabel is null.
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})
        _sp = sp
        MyProperties.MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath() & "\Images\Creator\Date\Date.png"))
        MyProperties.TypeTextBlock.Text = "Date"
        ' A height of 0 collapses a panel row and Auto sizes it to fit its content, so these lines
        ' choose the settings a date field exposes.
        MyProperties.AcceptRow.Height = New GridLength(0)
        MyProperties.DefaultRow.Height = New GridLength(0)
        MyProperties.DateRangeRow.Height = GridLength.Auto
        MyProperties.MetaDataRow.Height = GridLength.Auto
        MyProperties.MetaDataRowBack.Height = GridLength.Auto
        MyProperties.IncludeIfNotVisible.IsChecked = True
        MyProperties.DateTimeAsNowRow.Height = GridLength.Auto
        MyProperties.UserIdRow.Height = New GridLength(0)
        MyProperties.GridText.Height = 0
        MyProperties.DbItemColumnCheck.Height = New GridLength(0)
        MyProperties.DataRangeRestriction.Height = New GridLength(65)
        MyProperties.DateRangeFuture.Height = GridLength.Auto
        MyProperties.DateRangePast.Height = GridLength.Auto

        IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath() & "\Images\Creator\Date\Date.png"))
    End Sub

    Private Sub removeLabel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles RemoveMe.MouseLeftButtonUp
        ' This removes Me.Parent, the container that holds this tile in the list, and the settings
        ' panel is only hidden.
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
