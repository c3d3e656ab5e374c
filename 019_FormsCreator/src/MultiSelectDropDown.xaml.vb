' Builds the designer item for a multi-select dropdown field and shapes its SelectionProperties
' panel for that type. Selection logic and the default-value combo are hidden, the
' conditional-hide row is shown, and include-if-not-visible starts checked. The caption follows
' the panel's MyLabel through a two-way binding. Hovering shows a remove button unless
' ForLanguages is set. Clicking that button drops the item's parent from the owning list and
' collapses the panel.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media.Animation
Imports System.Windows.Media.Imaging
Imports Newtonsoft.Json
Imports Telerik.Windows.Controls

Public Class MultiSelectDropDown
    Inherits System.Windows.Controls.UserControl
    Public Property ElementId As Integer
    Dim _sp As RadListBox
    ''' <summary>
    ''' False is passed to the SelectionProperties constructor, and that class decides what the flag
    ''' changes.
    ''' </summary>
    Public Property MyProperties As SelectionProperties = New SelectionProperties(False)
    Public Property ForLanguages As Boolean

    Public Sub New(sp As RadListBox)
        ' This call is required by the designer.
        InitializeComponent()
        ' If MyLabel is null, the label keeps showing the text it had from markup, which
        ' TargetNullValue captured here.
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})

        ' Add any initialization after the InitializeComponent() call.
        _sp = sp
        MyProperties.MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Selection\CheckMark.png"))
        MyProperties.TypeTextBlock.Text = "Multi-Select Dropdown"
        MyProperties.MyConditionalLogic.HasSelectionLogic.Visibility = Visibility.Collapsed
        MyProperties.DefaultCombo.Visibility = Visibility.Collapsed
        ' GridLength.Auto sizes the row to its content, so the conditional-hide option shows. A
        ' height of 0 would hide it.
        MyProperties.ConditionalHideRow.Height = GridLength.Auto
        MyProperties.IncludeIfNotVisible.IsChecked = True
        IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Selection\CheckMark.png"))
    End Sub

    Private Sub removeLabel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles RemoveMe.MouseLeftButtonUp
        _sp.Items.Remove(Me.Parent)

        MyProperties.Visibility = Visibility.Collapsed
    End Sub

    Private Sub SubFormControl_MouseEnter(sender As Object, e As MouseEventArgs) Handles Me.MouseEnter
        ' While ForLanguages is True the remove button stays hidden, so hovering offers no delete
        ' in that mode.
        If Not ForLanguages Then
            RemoveMe.Visibility = Visibility.Visible
        End If
    End Sub

    Private Sub SubFormControl_MouseLeave(sender As Object, e As MouseEventArgs) Handles Me.MouseLeave
        RemoveMe.Visibility = Visibility.Collapsed
    End Sub
End Class
