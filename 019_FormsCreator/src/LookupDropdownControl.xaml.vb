' Builds the designer item for a lookup dropdown field. The constructor binds the item's caption
' to its paired properties panel and gives both the lookup icon. A remove button appears on hover
' unless ForLanguages is set, and clicking it takes the item out of the owning list and hides the
' panel.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media.Imaging
Imports Telerik.Windows.Controls

Public Class LookupDropdownControl
    Inherits System.Windows.Controls.UserControl
    Public Property ElementId As Integer
    Dim _sp As RadListBox
    ''' <summary>
    ''' This is the properties panel paired with this item. Its MyLabel feeds the caption binding,
    ''' and removing the item collapses the panel.
    ''' </summary>
    Public Property MyProperties As LoopupDropdownProperties = New LoopupDropdownProperties()
    Public Property ForLanguages As Boolean

    Public Sub New(sp As RadListBox)
        ' This call is required by the designer.
        InitializeComponent()
        ' The caption is bound two-way to MyProperties.MyLabel. TargetNullValue holds the label's
        ' text from markup, so a null MyLabel still shows that default.
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})

        ' Add any initialization after the InitializeComponent() call.
        _sp = sp
        ' Prefixing StartupPath makes the string absolute, which the Uri constructor needs. The
        ' same file is loaded a second time for IconImage below.
        MyProperties.MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Advanced\Lookup.png"))
        MyProperties.TypeTextBlock.Text = "Lookup Dropdown"
        MyProperties.IncludeIfNotVisible.IsChecked = True
        IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Advanced\Lookup.png"))
    End Sub

    Private Sub removeLabel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles RemoveMe.MouseLeftButtonUp
        ' This removes the parent container, not the control itself. The item must therefore sit
        ' in a container that is an entry of _sp.Items.
        _sp.Items.Remove(Me.Parent)

        MyProperties.Visibility = Visibility.Collapsed
    End Sub

    Private Sub SubFormControl_MouseEnter(sender As Object, e As MouseEventArgs) Handles Me.MouseEnter
        If Not ForLanguages Then
            RemoveMe.Visibility = Visibility.Visible
        End If
    End Sub

    Private Sub SubFormControl_MouseLeave(sender As Object, e As MouseEventArgs) Handles Me.MouseLeave
        RemoveMe.Visibility = Visibility.Collapsed
    End Sub
End Class
