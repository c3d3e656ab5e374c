' Designer canvas item for a signature field. The constructor binds the visible caption two-way to
' a Simple properties panel, sets the signature icon on both the panel and this item, and
' collapses panel rows that do not apply to signatures. The owning RadListBox is kept so the item
' can remove its own container from it. A remove button appears on hover unless ForLanguages is
' set.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports System.Windows.Media.Animation
Imports System.Windows.Media.Imaging
Imports DocumentUpload
Imports FormsCreator.Communication
Imports FormsCreatorServiceConnector
Imports Telerik.Windows.Controls
Imports FormsCreator.Data.Database
Imports DocumentUploadConnector

Public Class DocusignControl
    Property ElementId As Integer
    Property ForLanguages As Boolean
    Dim _sp As RadListBox
    Public Property MyProperties As New Simple
    Public Sub New(sp As RadListBox
                   )

        ' This call is required by the designer.
        InitializeComponent()
        ' TargetNullValue captures the caption already set in XAML, so a null MyLabel shows that
        ' default instead of blank text.
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})
        _sp = sp
        MyProperties.MyTypeImage.Source = (New BitmapImage(New Uri(Forms.Application.StartupPath + "\Images\Creator\Media\Sign.png")))
        MyProperties.TypeTextBlock.Text = "Signature"
        MyProperties.AcceptRow.Height = New GridLength(0)
        MyProperties.DefaultRow.Height = New GridLength(0)
        MyProperties.ReadOnlyRow.Height = New GridLength(0)
        MyProperties.SecurityRow.Height = New GridLength(0)
        MyProperties.VisOptionRow.Height = New GridLength(0)
        MyProperties.UserIdRow.Height = New GridLength(0)
        MyProperties.DbItemColumnCheck.Height = New GridLength(0)
        MyProperties.GridText.Height = 0
        IconImage.Source = (New BitmapImage(New Uri(Forms.Application.StartupPath + "\Images\Creator\Media\Sign.png")))
    End Sub
    Private Sub removeLabel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles RemoveMe.MouseLeftButtonUp
        ' Parent is removed rather than Me, so this relies on the control sitting inside a wrapper
        ' that is itself an item of _sp; the panel is then collapsed so it stops editing a removed
        ' item.
        _sp.Items.Remove(Parent)
        MyProperties.Visibility = Visibility.Collapsed
    End Sub
    Private Sub SubFormControl_MouseEnter(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseEnter
        If ForLanguages = True Then
        Else
            RemoveMe.Visibility = Visibility.Visible
        End If
    End Sub
    Private Sub SubFormControl_MouseLeave(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseLeave
        RemoveMe.Visibility = Visibility.Collapsed
    End Sub
End Class
