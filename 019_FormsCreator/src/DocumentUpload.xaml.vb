' Builds a designer entry for a document upload field, made of an icon, a label and a RemoveMe
' control, and pairs it with its own Simple settings panel. The constructor ties the label to the
' panel's MyLabel value and hides the panel rows that this field type does not use. Hovering
' reveals RemoveMe unless ForLanguages is set. Releasing the left button on RemoveMe takes the
' entry out of the list box.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Imaging
Imports Telerik.Windows.Controls

Public Class DocumentUpload
    Public Property ElementId As Integer

    Dim _sp As RadListBox
    Public Property MyProperties As Simple = New Simple
    Public Property ForLanguages As Boolean

#Region "Addact"
    Public Sub New(sp As RadListBox)
        InitializeComponent()
        ' This has to run after InitializeComponent, because Label exists only from then on;
        ' TargetNullValue keeps the label text set in markup on screen whenever MyLabel is null.
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})
        _sp = sp
        MyProperties.MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Media\FileUpload.png"))
        MyProperties.TypeTextBlock.Text = "Document Upload"
        ' A zero height collapses a row, which hides that setting for upload fields.
        MyProperties.AcceptRow.Height = New GridLength(0)
        MyProperties.DefaultRow.Height = New GridLength(0)
        MyProperties.ReadOnlyRow.Height = New GridLength(0)
        MyProperties.RequiredRow.Height = New GridLength(0)
        MyProperties.SecurityRow.Height = New GridLength(0)
        MyProperties.VisOptionRow.Height = New GridLength(0)
        MyProperties.UserIdRow.Height = New GridLength(0)
        MyProperties.DbItemColumnCheck.Height = New GridLength(0)
        MyProperties.GridText.Height = 0
        IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Media\FileUpload.png"))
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
