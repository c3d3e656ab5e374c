Imports System.Windows
Imports System.Windows.Controls
Imports Telerik.Windows.Controls
Imports System.Windows.Media.Imaging
Imports System.Windows.Input

''' <summary>
''' Interaction logic for SummaryNumber.xaml
''' </summary>
Partial Public Class SummaryNumber
    Inherits UserControl

    Public Property ElementId As Integer

    ''' <summary>
    ''' List box holding this element; only the remove handler uses it.
    ''' </summary>
    Private _sp As RadListBox
    Public Property MyProperties As SummaryProperties
    Public Property ForLanguages As Boolean

    Public Sub New(sp As RadListBox)
        ' Must be assigned before the binding below, which uses it as its source.
        MyProperties = New SummaryProperties()
        InitializeComponent()
        ' If MyLabel is null, the label falls back to its XAML text, captured here before the
        ' binding replaces it.
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})
        _sp = sp

        MyProperties.MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Summary\NumberSummary.png"))

        MyProperties.TypeTextBlock.Text = "Numeric Summary"
        ' Collapses the text grid and sizes the conditional-hide row to its content with Auto;
        ' SummaryText does the reverse and collapses the numeric grid instead.
        MyProperties.GridText.Visibility = Windows.Visibility.Collapsed
        MyProperties.ConditionalHideRow.Height = GridLength.Auto
        ' Zero height hides the submission row; SummaryText leaves that row as it is.
        MyProperties.SubmissionRow.Height = New GridLength(0)
        ' Marks the shared SummaryProperties as belonging to a numeric summary; SummaryText never
        ' sets this flag.
        MyProperties.IsNumeric = True
        ' A second BitmapImage from the same file path serves as the element's own icon.
        IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Summary\NumberSummary.png"))
    End Sub

    Private Sub removeLabel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles RemoveMe.MouseLeftButtonUp
        ' Removes the container that wraps this control rather than the control, then hides its
        ' properties panel.
        _sp.Items.Remove(Me.Parent)
        MyProperties.Visibility = Windows.Visibility.Collapsed
    End Sub

    Private Sub SubFormControl_MouseEnter(sender As Object, e As MouseEventArgs) Handles Me.MouseEnter
        ' The remove button appears on hover only when the element is not used for languages.
        If ForLanguages = False Then
            RemoveMe.Visibility = Windows.Visibility.Visible
        End If

    End Sub

    Private Sub SubFormControl_MouseLeave(sender As Object, e As MouseEventArgs) Handles Me.MouseLeave
        RemoveMe.Visibility = Windows.Visibility.Collapsed
    End Sub
End Class
