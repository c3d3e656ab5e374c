Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Telerik.Windows.Controls

''' <summary>
''' One column of a configurable grid in the grid's settings panel. Its type decides which of the
''' column settings it shows; calculated columns put a formula button in every other calculated
''' column of the same grid.
''' </summary>
Public Class ConfigGridSimple
    Inherits UserControl
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' The constructor picks which settings panels to show from this value; Numeric, Currency and
    ''' DateTimeCalc share the number panel, while Text alone gets the text panel.
    ''' </summary>
    Public Enum MyType
        Text
        Numeric
        Currency
        Selection
        Datey
        Timey
        Photo
        Lookup
        Sign
        DateTimeCalc
        Subform
        GridRowObserver
    End Enum

    ''' <summary>
    ''' Raised after the column has left the panel, with its 1-based position there.
    ''' </summary>
    Public Event ItemRemoved(deletedID As Integer)
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The panel holding this column and its sibling columns; it is searched for calculated
    ''' siblings and gives this column's position on removal.
    ''' </summary>
    Private ReadOnly _parentStack As StackPanel
    ''' <summary>
    ''' May be Nothing; then no formula buttons are exchanged and removal skips the formula-use
    ''' check.
    ''' </summary>
    Private ReadOnly _parentProperties As ConfigurableGridProperties

    Public Property MyOwnType As MyType
    Public Property CalculationItem As CalculationItem
    Public Property ParentId As Integer
    Public Property ConfigConditionalLogic As ConditionalLogic
    Public Property MyItems As New ObservableCollection(Of LookupDropdownItem)

    Private _id As Double
    Public Property ID As Double
        Get
            Return _id
        End Get
        Set(value As Double)
            _id = value
            RaisePropertyChanged("ID")
        End Set
    End Property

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

    ''' <summary>
    ''' InitializeComponent must run first, because every later step touches controls declared in
    ''' the XAML.
    ''' </summary>
    Public Sub New(parentStack As StackPanel, type As MyType, Optional parentProperties As ConfigurableGridProperties = Nothing, Optional calcItem As CalculationItem = Nothing, Optional id As Double = 0, Optional parentId As Integer = 0)
        InitializeComponent()
        _parentStack = parentStack
        _parentProperties = parentProperties
        MyOwnType = type
        CalculationItem = calcItem
        Me.ID = id
        Me.ParentId = parentId
        ' Uses the conditional-logic panel from the XAML; the grid reader sets it to Nothing for
        ' row-observer columns.
        ConfigConditionalLogic = MyConfigConditionalLogic
        ConfigConditionalLogic.IsConfigurableGrid = True
        ' The binding is two-way and updates on each keystroke, so text a loader writes into
        ' ColumnNameTextBox also lands in MyLabel.
        ColumnNameTextBox.SetBinding(TextBox.TextProperty, New Binding("MyLabel") With {.Source = Me, .Mode = BindingMode.TwoWay, .UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged})
        TypeTextBlock.Text = type.ToString()

        ' Each panel shows only for the types listed in its line; a type not listed in any line,
        ' such as Sign or Subform, shows none of these panels.
        TextPanel.Visibility = If(type = MyType.Text, Visibility.Visible, Visibility.Collapsed)
        ReadOnlyCheckBox.Visibility = If(type = MyType.Text OrElse type = MyType.Numeric, Visibility.Visible, Visibility.Collapsed)
        NumberPanel.Visibility = If(type = MyType.Numeric OrElse type = MyType.Currency OrElse type = MyType.DateTimeCalc, Visibility.Visible, Visibility.Collapsed)
        CurrencyComboBox.Visibility = If(type = MyType.Currency, Visibility.Visible, Visibility.Collapsed)
        DateTimeCalcPanel.Visibility = If(type = MyType.DateTimeCalc, Visibility.Visible, Visibility.Collapsed)
        SelectionPanel.Visibility = If(type = MyType.Selection, Visibility.Visible, Visibility.Collapsed)
        PhotoPanel.Visibility = If(type = MyType.Photo, Visibility.Visible, Visibility.Collapsed)
        ObserverPanel.Visibility = If(type = MyType.GridRowObserver, Visibility.Visible, Visibility.Collapsed)

        ' A calculated column offers the other calculated columns of the grid as formula terms.
        If _parentProperties IsNot Nothing AndAlso calcItem IsNot Nothing Then
            ' The column's own calculation item is skipped, so its formula cannot offer itself as
            ' a term.
            For Each other As CalculationItem In _parentProperties.CalculationItems
                If other IsNot calcItem Then AddFormulaButton(other)
            Next
            ' Siblings learn of the new calculated column only if they are calculated and show the
            ' number panel. The reader adds a column to the stack after constructing it, so the
            ' new column is not among these children yet.
            For Each column In _parentStack.Children.OfType(Of ConfigGridSimple)()
                If column.CalculationItem IsNot Nothing AndAlso column.NumberPanel.Visibility = Visibility.Visible Then column.AddFormulaButton(calcItem)
            Next
        End If
        ' The formula option appears only when at least one term button exists.
        HasFormulaCheckBox.Visibility = If(ColumnStackPanel.Children.Count > 0, Visibility.Visible, Visibility.Collapsed)
    End Sub

    ''' <summary>
    ''' A term button carries the column letter in its Tag and "(letter)" in its caption;
    ''' ConfigurableGridProperties.ItemRemoved renames both when a column goes.
    ''' </summary>
    Private Sub AddFormulaButton(term As CalculationItem)
        Dim caption As New StackPanel With {.Orientation = Orientation.Horizontal}
        caption.Children.Add(New TextBlock With {.Text = "(" & term.Id & ")"})
        Dim button As New Button With {.Tag = term.Id, .Content = caption, .Margin = New Thickness(2)}
        ' Clicking appends the term's Tag to the formula text with no separator. For example, a
        ' term whose Id is A shows "(A)" and appends A.
        AddHandler button.Click, Sub(sender, e) FormulaTextBlock.Text &= CType(sender, Button).Tag.ToString()
        ColumnStackPanel.Children.Add(button)
        ' Shown here as well because this button may be added after the constructor has set the
        ' visibility.
        HasFormulaCheckBox.Visibility = Visibility.Visible
    End Sub

    Protected Sub RaisePropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Sub SetAsdefault()
        ' Disabling the whole control locks every setting, including the name and the remove
        ' button.
        IsEnabled = False
    End Sub

    Public Sub SetAsLanguage()
        ' Language mode keeps the control editable but locks every structural setting, so mainly
        ' the column text stays editable.
        IsEnabled = True
        RequiredCheckBox.IsEnabled = False
        ReadOnlyCheckBox.IsEnabled = False
        NumberPanel.IsEnabled = False
        DateTimeCalcPanel.IsEnabled = False
        RowsNumericUpDown.IsEnabled = False
        RemoveMe.IsEnabled = False
    End Sub

    ''' <summary>
    ''' Checks the formula and shows the verdict as the formula's colour and tooltip.
    ''' </summary>
    Public Function ValidateCalc() As Boolean
        Dim result = CalculationValidation.Validate(FormulaTextBlock.Text)
        ' The formula shows black when valid and red when invalid, with the errors joined one per
        ' line in the tooltip.
        FormulaTextBlock.Foreground = If(result.IsValid, Brushes.Black, Brushes.Red)
        FormulaTextBlock.ToolTip = If(result.IsValid, Nothing, String.Join(Environment.NewLine, result.Errors))
        Return result.IsValid
    End Function

    Private Sub FormulaTextBlock_LostFocus(sender As Object, e As RoutedEventArgs) Handles FormulaTextBlock.LostFocus
        ' IsChecked is nullable, and the "= True" comparison treats an indeterminate state as
        ' unchecked.
        If HasFormulaCheckBox.IsChecked = True Then ValidateCalc()
    End Sub

    Private Sub HasFormulaCheckBox_Unchecked(sender As Object, e As RoutedEventArgs) Handles HasFormulaCheckBox.Unchecked
        ' Unchecking discards the formula text, so checking the box again starts empty.
        FormulaTextBlock.Text = ""
    End Sub

    Private Sub RowsNumericUpDown_ValueChanged(sender As Object, e As RadRangeBaseValueChangedEventArgs) Handles RowsNumericUpDown.ValueChanged
        ' The null check covers a ValueChanged raised while RowsStackPanel is still unset.
        If RowsStackPanel IsNot Nothing Then
            If RowsStackPanel.Children.Count > RowsNumericUpDown.Value Then
                ' The loop always removes from the end. With 5 boxes and a value of 3, index runs
                ' 5 then 4, removing two boxes.
                For index = RowsStackPanel.Children.Count To (RowsNumericUpDown.Value + 1) Step -1
                    RowsStackPanel.Children.RemoveAt(RowsStackPanel.Children.Count - 1)
                Next
            Else
                ' With 2 boxes and a value of 4, index runs 2 then 3, adding two boxes with the
                ' text "Option".
                For index = RowsStackPanel.Children.Count To (RowsNumericUpDown.Value - 1) Step 1
                    RowsStackPanel.Children.Add(New TextBox() With {.Text = "Option", .Margin = New Thickness(5)})
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' A column another column's formula still uses is kept; the grid panel says so through
    ''' ItemRemoved returning False.
    ''' </summary>
    Private Sub RemoveMe_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles RemoveMe.MouseLeftButtonUp
        ' Captured before removal, because IndexOf returns -1 once the column has left the panel.
        Dim position As Integer = _parentStack.Children.IndexOf(Me) + 1
        If _parentProperties IsNot Nothing AndAlso CalculationItem IsNot Nothing Then
            ' Only calculated columns of a grid with properties are checked; all other columns are
            ' removed at once.
            If Not _parentProperties.ItemRemoved(CalculationItem.Id, CalculationItem.Index, MyOwnType) Then
                MessageBox.Show("This column is used in another column's formula.", "Configurable Grid", MessageBoxButton.OK, MessageBoxImage.Information)
                Exit Sub
            End If
        End If
        _parentStack.Children.Remove(Me)
        ' The event is raised after removal, so handlers such as the reader's ReassignIDs see the
        ' shortened panel.
        RaiseEvent ItemRemoved(position)
    End Sub

End Class
