' Designer canvas item for a pre-defined image the user can edit, tied to one form. The
' constructor binds the caption two-way to an EditPreLoadedImageProperties panel, passes the form
' ID on to that panel and sets the same icon on both. Unlike the signature and label items, it
' hides no panel rows. Clicking the remove button takes the item's container out of the owning
' RadListBox and collapses the panel.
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

Public Class EditableImageControl
    Property ElementId As Integer
    Dim _sp As RadListBox
    Dim _formId As Integer
    Public Property MyProperties As New EditPreLoadedImageProperties
    Property ForLanguages As Boolean
    Public Sub New(sp As RadListBox,
                   formId As Integer)

        ' This call is required by the designer.
        InitializeComponent()
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})
        _sp = sp
        _formId = formId
        ' The ID is copied once here, so later changes to _formId do not reach the panel.
        MyProperties.FormId = _formId
        MyProperties.MyTypeImage.Source = (New BitmapImage(New Uri(Forms.Application.StartupPath + "\Images\Creator\Media\PreImage.png")))
        MyProperties.TypeTextBlock.Text = "Edit Pre Defined Image"
        IconImage.Source = (New BitmapImage(New Uri(Forms.Application.StartupPath + "\Images\Creator\Media\PreImage.png")))
    End Sub
    Private Sub removeLabel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles RemoveMe.MouseLeftButtonUp
        _sp.Items.Remove(Parent)
        MyProperties.Visibility = Visibility.Collapsed
    End Sub
    Private Sub SubFormControl_MouseEnter(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseEnter
        ' In language mode the remove button stays hidden, so the item cannot be deleted there.
        If ForLanguages = True Then
        Else
            RemoveMe.Visibility = Visibility.Visible
        End If
    End Sub
    Private Sub SubFormControl_MouseLeave(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseLeave
        RemoveMe.Visibility = Visibility.Collapsed
    End Sub
End Class
