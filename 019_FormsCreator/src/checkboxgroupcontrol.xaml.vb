' Builds a list entry for a checkbox selection item, paired with a Simple properties panel. The
' constructor binds the entry's label to MyLabel and hides the default, accept, read-only and user
' id rows as well as DbItemColumnCheck. It shows the conditional hide row and checks
' IncludeIfNotVisible. Hovering shows a remove button unless ForLanguages is set, and clicking it
' removes the entry's parent from the list box given at construction.
Imports System.Windows.Controls
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media.Imaging

Public Class CheckBoxGroupControl
    Property ElementId As Integer
    Dim _sp As Telerik.Windows.Controls.RadListBox
    Property MyProperties As New Simple
    Property ForLanguages As Boolean

    Public Sub New(ByVal sp As Telerik.Windows.Controls.RadListBox)


        ' This call is required by the designer.
        InitializeComponent()
        ' The TwoWay binding keeps the caption and the panel's MyLabel in step, and the label's
        ' starting text is the fallback shown while MyLabel is null.
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})
        ' Add any initialization after the InitializeComponent() call.
        _sp = sp
        Me.MyProperties.MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Selection\Check.png"))
        Me.MyProperties.TypeTextBlock.Text = "Checkbox Selection"

        Me.MyProperties.DefaultRow.Height = New GridLength(0)
        Me.MyProperties.AcceptRow.Height = New GridLength(0)
        Me.MyProperties.ReadOnlyRow.Height = New GridLength(0)
        ' Auto lets this row size to its content, so the conditional hide setting appears for
        ' checkbox groups.
        Me.MyProperties.ConditionalHideRow.Height = GridLength.Auto
        ' Each new checkbox group starts with this box checked.
        Me.MyProperties.IncludeIfNotVisible.IsChecked = True

        Me.MyProperties.UserIdRow.Height = New GridLength(0)
        Me.MyProperties.DbItemColumnCheck.Height = New GridLength(0)

        ' Unlike the rows above, GridText takes a plain numeric height, so 0 hides it directly.
        Me.MyProperties.GridText.Height = 0

        IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Selection\Check.png"))
    End Sub
    Private Sub removeLabel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles RemoveMe.MouseLeftButtonUp
        ' The list removal needs the parent to be the item held by the list box; the panel is
        ' collapsed afterwards.
        _sp.Items.Remove(Me.Parent)
        Me.MyProperties.Visibility = Visibility.Collapsed
    End Sub
    Private Sub SubFormControl_MouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles Me.MouseEnter
        If ForLanguages = False Then
            Me.RemoveMe.Visibility = Visibility.Visible
        End If
    End Sub

    ''' <summary>
    ''' The button is hidden on every leave, even in language mode where entering never showed it.
    ''' </summary>
    Private Sub SubFormControl_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles Me.MouseLeave
        Me.RemoveMe.Visibility = Visibility.Collapsed
    End Sub


End Class
