Imports System.ComponentModel
Imports Telerik.Windows.Controls

''' <summary>
''' Settings panel of the selection fields (selection box, standard selection, multi-select,
''' radio group). Each option is a SingleSelectionItem row; the default combo lists the options'
''' texts. A radio group's options may carry an image and a colour.
''' </summary>
Public Class SelectionProperties
    Inherits UserControl
    Implements INotifyPropertyChanged

    Private ReadOnly _includeImage As Boolean

    Private _myLabel As String
    Public Property MyLabel As String
        Get
            Return _myLabel
        End Get
        Set(value As String)
            _myLabel = value
            RaisePropertyChanged("MyLabel")
        End Set
    End Property

    Public Sub New(includeImage As Boolean)
        InitializeComponent()
        _includeImage = includeImage
        LabelTextBox.SetBinding(TextBox.TextProperty, New Binding("MyLabel") With {.Source = Me, .Mode = BindingMode.TwoWay, .UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged})
        ImagesRow.Height = If(includeImage, GridLength.Auto, New GridLength(0))
        ' A standard selection dropdown has no default option.
        If Globals.isStandardSelectDropdown Then DefaultRow.Height = New GridLength(0)
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub RaisePropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Sub SetAsDefault()
        IsEnabled = False
    End Sub

    Public Sub SetAsLanguage()
        IsEnabled = True
        SecurityCheckBox.IsEnabled = False
        RequiredCheckBox.IsEnabled = False
        MyTooltip.ToolTipCheckBox.IsEnabled = False
        MyConditionalLogic.IsEnabled = False
        RowsNumericUpDown.IsEnabled = False
        DefaultCombo.IsEnabled = False
    End Sub

    Public Sub ShowHideImages(value As Boolean?)
        For Each row As SingleSelectionItem In RowsStackPanel.Children
            row.HideShowImage(value = True)
        Next
    End Sub

    Private Sub IncludeImages_Changed(sender As Object, e As RoutedEventArgs) Handles IncludeImages.Checked, IncludeImages.Unchecked
        ShowHideImages(IncludeImages.IsChecked)
    End Sub

    ''' <summary>
    ''' Rows are added or removed at the end, so earlier option texts survive a resize.
    ''' </summary>
    Private Sub RowsNumericUpDown_ValueChanged(sender As Object, e As RadRangeBaseValueChangedEventArgs) Handles RowsNumericUpDown.ValueChanged
        If RowsStackPanel Is Nothing Then Exit Sub
        While RowsStackPanel.Children.Count > RowsNumericUpDown.Value
            RowsStackPanel.Children.RemoveAt(RowsStackPanel.Children.Count - 1)
        End While
        While RowsStackPanel.Children.Count < RowsNumericUpDown.Value
            Dim row As New SingleSelectionItem(_includeImage)
            row.SelectionTextBox.Text = "Option " & (RowsStackPanel.Children.Count + 1)
            row.HideShowImage(IncludeImages.IsChecked = True)
            AddHandler row.DeleteMe, AddressOf DeleteRow
            AddHandler row.SelectionTextBox.TextChanged, Sub() RefreshDefaults()
            RowsStackPanel.Children.Add(row)
        End While
        RefreshDefaults()
    End Sub

    Private Sub DeleteRow(currRow As SingleSelectionItem)
        RowsStackPanel.Children.Remove(currRow)
        RowsNumericUpDown.Value = RowsStackPanel.Children.Count
        RefreshDefaults()
    End Sub

    ''' <summary>
    ''' The default combo mirrors the option texts by position; the selected position is kept.
    ''' </summary>
    Private Sub RefreshDefaults()
        Dim selected As Integer = DefaultCombo.SelectedIndex
        DefaultCombo.Items.Clear()
        For Each row As SingleSelectionItem In RowsStackPanel.Children
            DefaultCombo.Items.Add(row.SelectionTextBox.Text)
        Next
        If selected < DefaultCombo.Items.Count Then DefaultCombo.SelectedIndex = selected
    End Sub

    Private Sub MyConditionalLogic_OnUnCheckHideControl(sender As Object, e As EventArgs)
        ShowByDefaultCheckBox.IsChecked = False
        ShowByDefaultCheckBox.IsEnabled = False
    End Sub

    Private Sub MyConditionalLogic_OnCheckShowControl(sender As Object, e As EventArgs)
        ShowByDefaultCheckBox.IsEnabled = True
    End Sub

End Class
