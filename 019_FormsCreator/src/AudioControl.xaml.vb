' Builds a list entry for an audio item in the form designer, paired with a Simple properties
' panel that the constructor sets up. The constructor ties the entry's label to the panel's
' MyLabel, gives the panel the audio icon and name, and hides the panel rows that do not apply to
' audio. The mouse handlers show a remove button on hover and, when it is clicked, take the entry
' out of the list box passed in.
Imports System.Windows.Controls
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media.Imaging

Public Class AudioControl
    Property ElementId As Integer
    Dim _sp As Telerik.Windows.Controls.RadListBox
    Property MyProperties As New Simple
    Property ForLanguages As Boolean
    Public Sub New(ByVal sp As Telerik.Windows.Controls.RadListBox)


        ' This call is required by the designer.
        InitializeComponent()
        ' TargetNullValue reads the label's XAML text at this moment, so that text keeps showing
        ' while MyLabel is null; TwoWay lets edits flow in both directions.
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})
        ' Add any initialization after the InitializeComponent() call.
        _sp = sp
        Me.MyProperties.MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Media\Audio.png"))
        Me.MyProperties.TypeTextBlock.Text = "Audio"

        ' A row height of 0 hides these rows from the panel for audio entries while keeping their
        ' controls in place.
        Me.MyProperties.AcceptRow.Height = New GridLength(0)
        Me.MyProperties.DefaultRow.Height = New GridLength(0)
        Me.MyProperties.ReadOnlyRow.Height = New GridLength(0)
        Me.MyProperties.VisOptionRow.Height = New GridLength(0)
        Me.MyProperties.UserIdRow.Height = New GridLength(0)
        Me.MyProperties.DbItemColumnCheck.Height = New GridLength(0)
        Me.MyProperties.GridText.Height = 0

        IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Media\Audio.png"))
    End Sub
    Private Sub removeLabel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles RemoveMe.MouseLeftButtonUp
        ' Items.Remove is given the parent, not this control, so the parent must be the object
        ' that was added to the list box; the panel is then collapsed so it stops showing the
        ' removed entry's settings.
        _sp.Items.Remove(Me.Parent)
        Me.MyProperties.Visibility = Visibility.Collapsed
    End Sub
    Private Sub SubFormControl_MouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles Me.MouseEnter
        ' While ForLanguages is set, the remove button never appears, so entries cannot be deleted
        ' from there.
        If ForLanguages = False Then
            Me.RemoveMe.Visibility = Visibility.Visible
        End If
    End Sub

    Private Sub SubFormControl_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles Me.MouseLeave
        Me.RemoveMe.Visibility = Visibility.Collapsed
    End Sub
End Class
