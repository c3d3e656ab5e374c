' Builds a designer entry for a video field, held in a RadListBox and paired with its own Simple
' settings panel. The constructor binds the label to MyLabel and collapses the panel rows that a
' video field leaves out. Hovering shows RemoveMe unless ForLanguages is set. Releasing the left
' button on RemoveMe removes the entry's parent from the list box and collapses the panel, so its
' settings no longer show.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Imaging
Imports Telerik.Windows.Controls

Public Class VideoControl
    Public Property ElementId As Integer

    Dim _sp As RadListBox
    Public Property MyProperties As Simple = New Simple
    Public Property ForLanguages As Boolean

#Region "Addact"
    Public Sub New(sp As RadListBox)
        InitializeComponent()
        ' Label exists only after InitializeComponent; TargetNullValue keeps the markup text while
        ' MyLabel is null.
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})
        _sp = sp
        MyProperties.MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Media\Video.png"))
        MyProperties.TypeTextBlock.Text = "Video"
        MyProperties.AcceptRow.Height = New GridLength(0)
        MyProperties.DefaultRow.Height = New GridLength(0)
        MyProperties.ReadOnlyRow.Height = New GridLength(0)
        MyProperties.VisOptionRow.Height = New GridLength(0)
        MyProperties.UserIdRow.Height = New GridLength(0)
        MyProperties.DbItemColumnCheck.Height = New GridLength(0)
        MyProperties.GridText.Height = 0
        IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Media\Video.png"))
    End Sub
#End Region

#Region "MouseHover"
#Region "Delete Label"

    ''' <summary>
    ''' Despite its name, this handles the left button release; only Parent, not this control
    ''' itself, is taken out of the list.
    ''' </summary>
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
