' Defines a document tile whose caption binds to a DocumentProperties panel. Unlike the field
' tiles, it changes no panel rows, only the icon and the type text. Hovering shows the remove
' button unless ForLanguages is True, and clicking it removes the tile's container from the stored
' list box.
Imports System.Windows
Imports System.Windows.Media.Imaging
Imports Telerik.Windows.Controls

Public Class DocumentItem
    Property ElementId As Integer
    ''' <summary>
    ''' These are plain properties kept with the tile; nothing in this class reads or writes them.
    ''' </summary>
    Property DocumentId As Integer
    Property DocumentName As String
    Dim _sp As RadListBox

    Property MyProperties As New DocumentProperties
    Property ForLanguages As Boolean
    Public Sub New(ByVal sp As RadListBox)
        InitializeComponent()
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})
        _sp = sp
        MyProperties.MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath() & "\Images\Creator\Media\doc.png"))
        MyProperties.TypeTextBlock.Text = "Document"
        IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath() & "\Images\Creator\Media\doc.png"))
    End Sub
    Private Sub removeLabel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles RemoveMe.MouseLeftButtonUp
        _sp.Items.Remove(Me.Parent)
        MyProperties.Visibility = Visibility.Hidden
    End Sub
    Private Sub SubFormControl_MouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles Me.MouseEnter
        If (ForLanguages = False) Then
            RemoveMe.Visibility = Visibility.Visible
        End If
    End Sub
    ''' <summary>
    ''' This hides the button with no condition, so leaving the tile clears it even when
    ''' ForLanguages is True.
    ''' </summary>
    Private Sub SubFormControl_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles Me.MouseLeave
        RemoveMe.Visibility = Visibility.Hidden
    End Sub
End Class
