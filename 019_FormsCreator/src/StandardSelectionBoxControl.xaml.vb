Imports Telerik.Windows.Controls

''' <summary>
''' Designer tile for a standard selection dropdown: a selection box whose panel is built while
''' Globals.isStandardSelectDropdown is raised.
''' </summary>
Partial Public Class StandardSelectionBoxControl
    Inherits UserControl
    Public Property ElementId As Integer
    Dim _sp As RadListBox
    ''' <summary>
    ''' The panel is built without an image row. Its constructor reads
    ''' Globals.isStandardSelectDropdown, and property initialisers run before this constructor's
    ''' body. So the flag must already be raised when the tile is created, or the default row stays
    ''' visible.
    ''' </summary>
    Public Property MyProperties As New SelectionProperties(False)
    Public Property ForLanguages As Boolean

    Public Sub New(sp As RadListBox)
        InitializeComponent()
        ' TargetNullValue keeps the label text set in XAML while MyLabel is still Nothing.
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})
        _sp = sp
        MyProperties.MyTypeImage.Source = New BitmapImage(New System.Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Selection\Selection.png"))
        MyProperties.TypeTextBlock.Text = "Standard Selection"
        MyProperties.IncludeIfNotVisible.IsChecked = True
        MyProperties.ConditionalHideRow.Height = GridLength.Auto
        IconImage.Source = MyProperties.MyTypeImage.Source
    End Sub

    Private Sub removeLabel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles RemoveMe.MouseLeftButtonUp
        ' The tile's Parent, not the tile itself, is what sits in the list's Items, so Parent is
        ' what gets removed. The properties panel is only collapsed here.
        _sp.Items.Remove(Me.Parent)
        MyProperties.Visibility = Visibility.Collapsed
    End Sub

    Private Sub SubFormControl_MouseEnter(sender As Object, e As MouseEventArgs) Handles Me.MouseEnter
        If ForLanguages = False Then
            RemoveMe.Visibility = Visibility.Visible
        End If
    End Sub

    Private Sub SubFormControl_MouseLeave(sender As Object, e As MouseEventArgs) Handles Me.MouseLeave
        RemoveMe.Visibility = Visibility.Collapsed
    End Sub
End Class
