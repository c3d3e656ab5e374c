' Designer canvas item for a static text label, edited through a Simple properties panel. The
' constructor binds the caption two-way to the panel's MyLabel, sets the label icon, turns on
' wrapping in the panel's label box and chooses which rows apply. Input rows such as default,
' required, read-only and security are collapsed, while the warning, ignore-theme and colour rows
' are shown. Removing takes the item's container out of the owning RadListBox and collapses the
' panel, and the remove button shows on hover unless ForLanguages is set.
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

Public Class LabelControl
    Property ElementId As Integer
    Property MyProperties As New Simple
    Property WarningConditionIDs As New List(Of Double)
    Dim _sp As RadListBox
    Property ForLanguages As Boolean
    Public Sub New(sp As RadListBox)

        ' This call is required by the designer.
        InitializeComponent()
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})
        _sp = sp
        MyProperties.MyTypeImage.Source = (New BitmapImage(New Uri(Forms.Application.StartupPath + "\Images\Creator\Basic\Label.png")))
        MyProperties.TypeTextBlock.Text = "Label"
        MyProperties.LabelTextBox.TextWrapping = TextWrapping.Wrap
        MyProperties.AcceptRow.Height = New GridLength(0)
        MyProperties.DefaultRow.Height = New GridLength(0)
        MyProperties.RequiredRow.Height = New GridLength(0)
        MyProperties.SecurityRow.Height = New GridLength(0)
        MyProperties.ReadOnlyRow.Height = New GridLength(0)
        ' Auto sizes these rows to their content, making the warning, ignore-theme and colour
        ' settings visible for labels. The signature item leaves these rows at their XAML heights.
        MyProperties.WarningRow.Height = GridLength.Auto
        MyProperties.VisOptionRow.Height = New GridLength(0)
        MyProperties.UserIdRow.Height = New GridLength(0)
        MyProperties.DbItemColumnCheck.Height = New GridLength(0)
        MyProperties.IgnoreThemeRow.Height = GridLength.Auto
        MyProperties.SelectColourRow.Height = GridLength.Auto
        MyProperties.GridText.Height = 0

        IconImage.Source = (New BitmapImage(New Uri(Forms.Application.StartupPath + "\Images\Creator\Basic\Label.png")))
    End Sub
    Private Sub removeLabel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles RemoveMe.MouseLeftButtonUp
        ' Parent is removed rather than Me, so this relies on the control sitting inside a wrapper
        ' that is itself an item of _sp.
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
