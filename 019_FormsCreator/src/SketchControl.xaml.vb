' Acts as a signature element in a form designer, with its settings held in a Simple instance. The
' constructor binds Label's text two-way to MyLabel. It hides the accept, default and read-only
' rows and the include-if-not-visible option.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media.Imaging
Imports Telerik.Windows.Controls

Partial Public Class SketchControl
    Inherits UserControl
    Public Property ElementId As Integer
    Dim _sp As RadListBox
    Public Property MyProperties As New Simple
    Public Property ForLanguages As Boolean

    Public Sub New(sp As RadListBox)
        InitializeComponent()
        Label.SetBinding(TextBox.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})
        _sp = sp
        MyProperties.MyTypeImage.Source = New BitmapImage(New System.Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Media\Sign.png"))
        MyProperties.TypeTextBlock.Text = "Signiture"
        MyProperties.AcceptRow.Height = New GridLength(0)
        MyProperties.DefaultRow.Height = New GridLength(0)
        MyProperties.ReadOnlyRow.Height = New GridLength(0)
        MyProperties.IncludeIfNotVisible.Visibility = Visibility.Collapsed
    End Sub

    Private Sub removeLabel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles RemoveLabel.MouseDown
        ' Removes the parent item on mouse down. Unlike the selection controls, it leaves the
        ' settings panel's visibility unchanged.
        _sp.Items.Remove(Me.Parent)
    End Sub
End Class
