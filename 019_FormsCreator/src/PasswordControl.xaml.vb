' Sets up the designer item for a password field on the general Simple properties panel. Six parts
' of that panel are given zero height: the accept, read-only, visibility-option, user-id and
' database-column rows, plus the grid text element. The rest matches the other field items. The
' caption has a two-way binding to MyLabel, the remove button shows only on hover and never when
' ForLanguages is set, and removal drops the parent container from the list and collapses the
' panel.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media.Imaging
Imports Telerik.Windows.Controls

Public Class PasswordControl
    Inherits System.Windows.Controls.UserControl
    Public Property ElementId As Integer
    Dim _sp As RadListBox
    ''' <summary>
    ''' Unlike the other field items, this constructor never sets IncludeIfNotVisible, so it keeps
    ''' whatever Simple gives it.
    ''' </summary>
    Public Property MyProperties As Simple = New Simple()
    Public Property ForLanguages As Boolean

    Public Sub New(sp As RadListBox)
        ' This call is required by the designer.
        InitializeComponent()
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})

        ' Add any initialization after the InitializeComponent() call.
        _sp = sp
        MyProperties.MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Advanced\Password.png"))
        MyProperties.TypeTextBlock.Text = "Password"
        MyProperties.AcceptRow.Height = New GridLength(0)
        MyProperties.ReadOnlyRow.Height = New GridLength(0)
        MyProperties.VisOptionRow.Height = New GridLength(0)
        MyProperties.UserIdRow.Height = New GridLength(0)
        MyProperties.DbItemColumnCheck.Height = New GridLength(0)
        ' GridText takes a plain numeric height of 0, so it collapses to no height like the rows
        ' above.
        MyProperties.GridText.Height = 0

        IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Advanced\Password.png"))
    End Sub
    Private Sub removeLabel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles RemoveMe.MouseLeftButtonUp
        ' The container holding this control is what _sp lists, so that container is what gets
        ' removed.
        _sp.Items.Remove(Me.Parent)

        MyProperties.Visibility = Visibility.Collapsed
    End Sub

    Private Sub SubFormControl_MouseEnter(sender As Object, e As MouseEventArgs) Handles Me.MouseEnter
        ' The button appears only when not in language mode. MouseLeave hides it again
        ' unconditionally.
        If Not ForLanguages Then
            RemoveMe.Visibility = Visibility.Visible
        End If
    End Sub

    Private Sub SubFormControl_MouseLeave(sender As Object, e As MouseEventArgs) Handles Me.MouseLeave
        RemoveMe.Visibility = Visibility.Collapsed
    End Sub
End Class
