' Creates the designer item for a numeric field. It reuses the currency properties panel and
' reshapes it: the currency row is set to zero height, while the metadata, conditional-hide and
' barcode rows are sized to their content. The caption follows the panel's MyLabel through a
' two-way binding. A remove button appears on hover unless ForLanguages is set. Releasing it
' removes the item's parent from the RadListBox passed in and collapses the panel.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media.Imaging
Imports System.ComponentModel
Imports Telerik.Windows.Controls

Public Class NumericFieldControl
    Inherits System.Windows.Controls.UserControl
    Public Property ElementId As Integer
    Dim _sp As RadListBox
    Public Property MyProperties As CurrencyProperties = New CurrencyProperties()
    Public Property ForLanguages As Boolean

    Public Sub New(sp As RadListBox)
        ' This call is required by the designer.
        InitializeComponent()
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})

        ' Add any initialization after the InitializeComponent() call.
        _sp = sp
        MyProperties.MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Basic\Number.png"))
        MyProperties.TypeTextBlock.Text = "Numeric"
        ' A height of 0 hides the currency row and leaves a plain number field. Auto on the
        ' following rows shows them at their content height.
        MyProperties.CurrencyRow.Height = New GridLength(0)
        MyProperties.MetaDataRow.Height = GridLength.Auto
        MyProperties.MetaDataRowBack.Height = GridLength.Auto
        MyProperties.ConditionalHideRow.Height = GridLength.Auto
        MyProperties.IncludeIfNotVisible.IsChecked = True
        MyProperties.BarcodeRow.Height = GridLength.Auto
        IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Basic\Number.png"))
    End Sub

    Private Sub removeLabel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles RemoveMe.MouseLeftButtonUp
        ' Me.Parent is the entry held by _sp, so the item leaves the list. The panel is only
        ' collapsed, not removed, so it is hidden next.
        _sp.Items.Remove(Me.Parent)

        MyProperties.Visibility = Visibility.Collapsed
    End Sub

    Private Sub SubFormControl_MouseEnter(sender As Object, e As MouseEventArgs) Handles Me.MouseEnter
        If Not ForLanguages Then
            RemoveMe.Visibility = Visibility.Visible
        End If
    End Sub

    Private Sub SubFormControl_MouseLeave(sender As Object, e As MouseEventArgs) Handles Me.MouseLeave
        ' The button is hidden on leave whatever ForLanguages is, so it shows only while the
        ' pointer is over the item.
        RemoveMe.Visibility = Visibility.Collapsed
    End Sub
End Class
