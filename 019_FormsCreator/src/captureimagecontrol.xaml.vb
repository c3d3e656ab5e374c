' Builds a list entry for a photo capture item, paired with a Simple properties panel. The
' constructor binds the entry's label to MyLabel and hides the panel rows that do not apply. It
' then sets the photo rows to Auto so they size to their content and appear. The remove button
' shows on hover unless ForLanguages is set, and clicking it removes the entry's parent from the
' list box passed in.
Imports System.Windows.Controls
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media.Imaging

Public Class CaptureImageControl
    Property ElementId As Integer
    Dim _sp As Telerik.Windows.Controls.RadListBox
    Property MyProperties As New Simple
    Property ForLanguages As Boolean

    Public Sub New(ByVal sp As Telerik.Windows.Controls.RadListBox)


        ' This call is required by the designer.
        InitializeComponent()
        ' The label's text as set in XAML becomes the fallback shown while MyLabel is null.
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})
        ' Add any initialization after the InitializeComponent() call.
        _sp = sp
        Me.MyProperties.MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Media\Photo.png"))
        Me.MyProperties.TypeTextBlock.Text = "Photos"

        ' A height of 0 collapses these Simple rows for photo entries.
        Me.MyProperties.AcceptRow.Height = New GridLength(0)
        Me.MyProperties.DefaultRow.Height = New GridLength(0)
        Me.MyProperties.ReadOnlyRow.Height = New GridLength(0)
        Me.MyProperties.VisOptionRow.Height = New GridLength(0)
        Me.MyProperties.UserIdRow.Height = New GridLength(0)
        Me.MyProperties.DbItemColumnCheck.Height = New GridLength(0)
        ' GridText takes a plain numeric Height rather than a GridLength, so 0 here hides that
        ' element itself.
        Me.MyProperties.GridText.Height = 0
        ' Auto sizes these rows to their content, so the PhotoMax, PhotoMin, camera-only and
        ' edit-only settings show for this entry.
        Me.MyProperties.PhotoMax.Height = GridLength.Auto
        Me.MyProperties.PhotoMin.Height = GridLength.Auto
        Me.MyProperties.CameraOnlyRow.Height = GridLength.Auto
        Me.MyProperties.EditOnlyRow.Height = GridLength.Auto

        IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Media\Photo.png"))
    End Sub
    Private Sub removeLabel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles RemoveMe.MouseLeftButtonUp
        ' The parent must be the object the list box holds; collapsing the panel afterwards hides
        ' the settings of the removed entry.
        _sp.Items.Remove(Me.Parent)
        Me.MyProperties.Visibility = Visibility.Collapsed
    End Sub
    Private Sub SubFormControl_MouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles Me.MouseEnter
        ' In language mode the button stays hidden, so the entry cannot be removed there.
        If ForLanguages = False Then
            Me.RemoveMe.Visibility = Visibility.Visible
        End If
    End Sub

    Private Sub SubFormControl_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles Me.MouseLeave
        Me.RemoveMe.Visibility = Visibility.Collapsed
    End Sub
End Class
