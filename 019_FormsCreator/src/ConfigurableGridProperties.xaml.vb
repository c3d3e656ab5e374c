' Edits the properties of one configurable grid: its label, a list of row names sized by a numeric
' up-down, and a stack of column editors (ConfigGridSimple) added by clicking one image per column
' type. Each column gets an ID of the form ID.n built from this control's ID, and the renumbering
' methods keep it in panel order when a column is added or removed. Currency, numeric, date, time
' and date-time-calculation columns also append a CalculationItem to the shared CalculationItems
' list. When one of those is deleted, ItemRemoved shifts down the Index and the button letters of
' the entries after it. After each column is added, and when the vertical check box is checked,
' every column's conditional-logic list is rebuilt from the other columns.
Imports System.Math
Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.IO
Imports Telerik.Windows.Controls
Imports System.Windows.Media.Animation
Imports System.Windows.Media.Imaging
Imports FormsCreatorServiceConnector
Imports UserManagementServiceConnector
Imports System.Linq
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Input

Partial Public Class ConfigurableGridProperties
    Inherits UserControl


    Implements INotifyPropertyChanged


    ''' <summary>
    ''' Passed unchanged to the constructor of every column this control adds.
    ''' </summary>
    Public Property ParentId As Integer

    Private _myLabel As String
    ''' <summary>
    ''' Backs the label text box through the two-way binding set up in the constructor; the setter
    ''' raises PropertyChanged so that binding and any other MyLabel bindings refresh.
    ''' </summary>
    Public Property MyLabel() As String
        Get
            Return _myLabel
        End Get
        Set(value As String)
            _myLabel = value
            Call RaisePropertyChanged("MyLabel")
        End Set
    End Property
    ''' <summary>
    ''' Backing storage for ID; assign through ID so that both notifications fire.
    ''' </summary>
    Private Property _id As Integer

    ''' <summary>
    ''' Gets or sets the _id.
    ''' </summary>
    Public Property ID As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            _id = value
            Call RaisePropertyChanged("ID")
            ' UpdateConfigIDs is raised after PropertyChanged; this setter does not touch the
            ' columns' IDs, which keep the old prefix until a renumbering method runs.
            RaiseEvent UpdateConfigIDs(Me)
        End Set
    End Property
    Public Property CanAddRow As Boolean

    Public Event UpdateConfigIDs(ConfigGrid As ConfigurableGridProperties)
    ''' <summary>
    ''' Shared with the currency, numeric and date-time-calculation columns, which receive its
    ''' newest entry in their constructor; an entry's Index is its column's zero-based position when
    ''' it was added.
    ''' </summary>
    Public Property CalculationItems As New List(Of CalculationItem)
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Runs SetAsLanguage first because that re-enables the label and rows, then disables those
    ''' too, so nothing on the grid itself stays editable; each column is switched with its own
    ''' SetAsdefault.
    ''' </summary>
    Public Sub SetAsDefault()
        Me.SetAsLanguage()
        LabelTextBox.IsEnabled = False
        RowsStackPanel.IsEnabled = False
        For Each item As ConfigGridSimple In ColumnsStackPanel.Children
            item.SetAsdefault()
        Next
    End Sub

    ''' <summary>
    ''' Leaves only text editable: the label and row names stay enabled while security, required,
    ''' tooltip, conditional logic, the row count and every column-adding image are disabled, and
    ''' each column is switched the same way.
    ''' </summary>
    Public Sub SetAsLanguage()
        Me.IsEnabled = True
        LabelTextBox.IsEnabled = True
        RowsStackPanel.IsEnabled = True
        SecurityCheckBox.IsEnabled = False
        RequiredCheckBox.IsEnabled = False
        MyTooltip.ToolTipCheckBox.IsEnabled = False
        MyConditionalLogic.IsEnabled = False
        RowsNumericUpDown.IsEnabled = False
        ImageCurrency.IsEnabled = False
        ImageDate.IsEnabled = False
        ImageDateTimeCalc.IsEnabled = False
        ImageLookup.IsEnabled = False
        ImageNumeric.IsEnabled = False
        ImagePhoto.IsEnabled = False
        ImageSelection.IsEnabled = False
        ImageSigniture.IsEnabled = False
        ImageText.IsEnabled = False
        ImageTime.IsEnabled = False
        ImageSubform.IsEnabled = False
        GridRowObserver.IsEnabled = False

        For Each item As ConfigGridSimple In ColumnsStackPanel.Children
            item.SetAsLanguage()
        Next
    End Sub


    Public Sub New()
        InitializeComponent()
        ' UpdateSourceTrigger.PropertyChanged pushes every keystroke into MyLabel instead of
        ' waiting for the text box to lose focus.
        LabelTextBox.SetBinding(TextBox.TextProperty, New Binding("MyLabel") With {.Source = Me, .Mode = BindingMode.TwoWay, .UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged})

        ' Icons are loaded from the Images folder under the running executable's directory, so
        ' that folder must be deployed beside it.
        ImageText.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Basic\TextInput.png"))
        ImageNumeric.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Basic\Number.png"))
        ImageCurrency.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Basic\Currency.png"))
        ImageSelection.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Selection\Selection.png"))
        ImageDate.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Date\Date.png"))
        ImageTime.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Date\Clock.png"))
        ImagePhoto.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Media\Photo.png"))
        ImageLookup.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Advanced\Lookup.png"))
        ImageSigniture.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Media\Sign.png"))
        ImageDateTimeCalc.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\DateCalc.png"))
        ImageSubform.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Basic\Subform.png"))
        GridRowObserver.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Summary\TextSummary.png"))


    End Sub

    ''' <summary>
    ''' Returns False and changes nothing when any column with its formula turned on still mentions
    ''' id in its formula text. Otherwise it removes the button tagged id, drops the matching
    ''' CalculationItem, decrements the Index of every later item, and relabels later buttons so
    ''' their letters stay contiguous.
    ''' </summary>
    Public Function ItemRemoved(id As String, index As Integer, itsType As ConfigGridSimple.MyType) As Boolean
        Dim canDelete As Boolean = True
        For Each calcItems As ConfigGridSimple In ColumnsStackPanel.Children
            If calcItems.HasFormulaCheckBox.IsChecked AndAlso calcItems.FormulaTextBlock.Text.Contains(id) Then
                canDelete = False
            End If
        Next
        If canDelete Then
            For Each calcItems As ConfigGridSimple In ColumnsStackPanel.Children
                For Each calcButton As Button In calcItems.ColumnStackPanel.Children
                    If calcButton.Tag.Equals(id) Then
                        'I found the button I need to remove
                        calcItems.ColumnStackPanel.Children.Remove(calcButton)
                        'only occurrences will be in this item anyways so end here
                        If calcItems.ColumnStackPanel.Children.Count = 0 Then
                            ' Once its last button is gone, the column's formula option is
                            ' switched off and hidden.
                            calcItems.HasFormulaCheckBox.IsChecked = False
                            calcItems.HasFormulaCheckBox.Visibility = Visibility.Collapsed
                        End If
                        ' Exit For stops the button loop right after changing the collection it is
                        ' walking; it leaves only that inner loop, so the remaining columns are
                        ' still searched.
                        Exit For
                    End If
                Next
            Next
            ' Only the first CalculationItem whose Id equals id is removed.
            Dim itemFound As CalculationItem = CalculationItems.Where(Function(b) b.Id.Equals(id)).FirstOrDefault
            If itemFound IsNot Nothing Then
                CalculationItems.Remove(itemFound)
            End If
            ' Items after the removed position move down one so Index keeps matching the column
            ' position; with index 1 removed, an item at 3 becomes 2.
            Dim secondCalcItems As List(Of CalculationItem) = CalculationItems.Where(Function(b) b.Index > index).ToList
            If secondCalcItems IsNot Nothing AndAlso secondCalcItems.Count > 0 Then
                For Each item In secondCalcItems
                    item.Index -= 1
                Next
            End If
            For Each colItem As ConfigGridSimple In ColumnsStackPanel.Children
                For Each calcButton As Button In colItem.ColumnStackPanel.Children
                    ' The tag's first character code minus 65 (the code of 'A') gives its
                    ' position, so tags are letters counted from A. With index 1 removed, a button
                    ' tagged D (68 - 65 = 3 > 1) becomes C and its first TextBlock shows (C); tags
                    ' at or before index are left alone.
                    If Asc(calcButton.Tag.ToString()) - 65 > index Then
                        'I need to change the tag
                        calcButton.Tag = Chr(Asc(calcButton.Tag.ToString) - 1).ToString()
                        CType(CType(calcButton.Content, StackPanel).Children(0), TextBlock).Text = "(" & calcButton.Tag & ")"
                        Console.Write(colItem.CalculationItem.Index)
                    End If
                Next
            Next

        End If
        Return canDelete
    End Function


    ''' <summary>
    ''' Renumbers the columns from 1-based position deletedID to the end with the same skip-tens
    ''' scheme as ReAssignAllColumnIDs; earlier columns keep their IDs.
    ''' </summary>
    Public Sub ReassignIDs(deletedID As Integer)
        Dim start As Integer = deletedID
        ' Maps a 1-based position p to suffix p + (p - 1) \ 9, which skips 10, 20 and so on:
        ' deletedID 12 gives 12 + 1 = 13, and position 10 gives 11.
        Dim fullCount As Integer = start + (start - 1) \ 9
        While start <= ColumnsStackPanel.Children.Count
            ' Multiples of ten are skipped because a suffix of 10 parses to the same Double as 1
            ' (3.10 equals 3.1), which would give two columns equal IDs.
            If (fullCount Mod 10 = 0) Then
                fullCount += 1
            End If
            CType(ColumnsStackPanel.Children(start - 1), ConfigGridSimple).ID = Convert.ToDouble(ID & "." & fullCount, System.Globalization.CultureInfo.InvariantCulture)
            start += 1
            fullCount += 1
        End While
    End Sub

    ''' <summary>
    ''' Trims or pads RowsStackPanel to exactly the up-down's value; the null check covers the
    ''' handler running before the panel exists.
    ''' </summary>
    Private Sub RowsNumericUpDown_ValueChanged(sender As Object, e As RadRangeBaseValueChangedEventArgs) Handles RowsNumericUpDown.ValueChanged
        If RowsStackPanel IsNot Nothing Then
            If RowsStackPanel.Children.Count > RowsNumericUpDown.Value Then
                ' Always removes the last child: going from 5 rows to 3 runs the loop for 5 and 4,
                ' removing two.
                For index = RowsStackPanel.Children.Count To (RowsNumericUpDown.Value + 1) Step -1
                    RowsStackPanel.Children.RemoveAt(RowsStackPanel.Children.Count - 1)
                Next
            Else
                ' New rows get placeholder text; going from 2 rows to 4 runs the loop for 2 and 3,
                ' adding two.
                For index = RowsStackPanel.Children.Count To (RowsNumericUpDown.Value - 1) Step 1
                    RowsStackPanel.Children.Add(New TextBox() With {.Text = "Row Name", .Margin = New Thickness(5)})
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Index is read before the column is added, so it equals the new column's zero-based position;
    ''' the column receives this control and the new item.
    ''' </summary>
    Private Sub ImageCurrency_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles ImageCurrency.MouseLeftButtonUp
        Dim myCalcGridItem As New CalculationItem()
        myCalcGridItem.Index = ColumnsStackPanel.Children.Count
        CalculationItems.Add(myCalcGridItem)
        Dim myConfigGrid = New ConfigGridSimple(ColumnsStackPanel, ConfigGridSimple.MyType.Currency, Me, CalculationItems.Last, GetNewColumnID, ParentId)
        ' This subscription is what renumbers all columns when this one reports its removal.
        AddHandler myConfigGrid.ItemRemoved, AddressOf ReAssignAllColumnIDs
        ColumnsStackPanel.Children.Add(myConfigGrid)


        Dim labelBinding As New Binding("MyLabel") With {.Mode = BindingMode.TwoWay}
        ' The CalculationItem's button shows the column's label: its Content binds two-way to
        ' MyLabel on the column, which is set as DataContext.
        CalculationItems.Last.MyButton.SetBinding(ContentControl.ContentProperty, labelBinding)
        CalculationItems.Last.MyButton.DataContext = myConfigGrid

        ' Rebuilds every column's condition list so the existing columns can refer to the new one.
        Call ProcessAllConditionalItems()
    End Sub

    ''' <summary>
    ''' Same steps as the currency handler, for a numeric column.
    ''' </summary>
    Private Sub ImageNumeric_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles ImageNumeric.MouseLeftButtonUp
        Dim myCalcGridItem As New CalculationItem()
        myCalcGridItem.Index = ColumnsStackPanel.Children.Count
        CalculationItems.Add(myCalcGridItem)
        Dim myConfigGrid = New ConfigGridSimple(ColumnsStackPanel, ConfigGridSimple.MyType.Numeric, Me, CalculationItems.Last, GetNewColumnID, ParentId)
        AddHandler myConfigGrid.ItemRemoved, AddressOf ReAssignAllColumnIDs
        ColumnsStackPanel.Children.Add(myConfigGrid)


        Dim labelBinding As New Binding("MyLabel") With {.Mode = BindingMode.TwoWay}
        CalculationItems.Last.MyButton.SetBinding(ContentControl.ContentProperty, labelBinding)
        CalculationItems.Last.MyButton.DataContext = myConfigGrid

        Call ProcessAllConditionalItems()
    End Sub

    ''' <summary>
    ''' Selection columns get no CalculationItem; the column receives Nothing for both this control
    ''' and the item.
    ''' </summary>
    Private Sub ImageSelection_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles ImageSelection.MouseLeftButtonUp
        Dim myConfigGrid = New ConfigGridSimple(ColumnsStackPanel, ConfigGridSimple.MyType.Selection, Nothing, Nothing, GetNewColumnID, ParentId)
        AddHandler myConfigGrid.ItemRemoved, AddressOf ReAssignAllColumnIDs
        ColumnsStackPanel.Children.Add(myConfigGrid)
        Call ProcessAllConditionalItems()
    End Sub

    Private Sub ImageText_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles ImageText.MouseLeftButtonUp
        Dim myConfigGrid = New ConfigGridSimple(ColumnsStackPanel, ConfigGridSimple.MyType.Text, Nothing, Nothing, GetNewColumnID, ParentId)
        AddHandler myConfigGrid.ItemRemoved, AddressOf ReAssignAllColumnIDs
        ColumnsStackPanel.Children.Add(myConfigGrid)
        Call ProcessAllConditionalItems()
    End Sub

    ''' <summary>
    ''' Registers a CalculationItem flagged as date and as date-time-calc, but the column is built
    ''' without this control or the item; only the label binding links them.
    ''' </summary>
    Private Sub ImageDate_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles ImageDate.MouseLeftButtonUp
        Dim myCalcGridItem As New CalculationItem()
        myCalcGridItem.Index = ColumnsStackPanel.Children.Count
        myCalcGridItem.IsDate = True
        myCalcGridItem.IsDateTimeCalc = True
        CalculationItems.Add(myCalcGridItem)
        Dim myConfigGrid = New ConfigGridSimple(ColumnsStackPanel, ConfigGridSimple.MyType.Datey, Nothing, Nothing, GetNewColumnID, ParentId)
        AddHandler myConfigGrid.ItemRemoved, AddressOf ReAssignAllColumnIDs
        ColumnsStackPanel.Children.Add(myConfigGrid)

        Dim labelBinding As New Binding("MyLabel") With {.Mode = BindingMode.TwoWay}
        CalculationItems.Last.MyButton.SetBinding(ContentControl.ContentProperty, labelBinding)
        CalculationItems.Last.MyButton.DataContext = myConfigGrid

        Call ProcessAllConditionalItems()
    End Sub

    ''' <summary>
    ''' Like the date handler but flagged only as date-time-calc; the column again receives Nothing
    ''' for this control and the item.
    ''' </summary>
    Private Sub ImageTime_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles ImageTime.MouseLeftButtonUp
        Dim myCalcGridItem As New CalculationItem()
        myCalcGridItem.Index = ColumnsStackPanel.Children.Count
        myCalcGridItem.IsDateTimeCalc = True
        CalculationItems.Add(myCalcGridItem)
        Dim myConfigGrid = New ConfigGridSimple(ColumnsStackPanel, ConfigGridSimple.MyType.Timey, Nothing, Nothing, GetNewColumnID, ParentId)
        AddHandler myConfigGrid.ItemRemoved, AddressOf ReAssignAllColumnIDs
        ColumnsStackPanel.Children.Add(myConfigGrid)
        Dim labelBinding As New Binding("MyLabel") With {.Mode = BindingMode.TwoWay}
        CalculationItems.Last.MyButton.SetBinding(ContentControl.ContentProperty, labelBinding)
        CalculationItems.Last.MyButton.DataContext = myConfigGrid

        Call ProcessAllConditionalItems()
    End Sub

    ''' <summary>
    ''' Photo, lookup, signature, subform and row-observer columns follow the selection pattern,
    ''' with no CalculationItem.
    ''' </summary>
    Private Sub ImagePhoto_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles ImagePhoto.MouseLeftButtonUp
        Dim myConfigGrid = New ConfigGridSimple(ColumnsStackPanel, ConfigGridSimple.MyType.Photo, Nothing, Nothing, GetNewColumnID, ParentId)
        AddHandler myConfigGrid.ItemRemoved, AddressOf ReAssignAllColumnIDs
        ColumnsStackPanel.Children.Add(myConfigGrid)
        Call ProcessAllConditionalItems()
    End Sub

    Private Sub ImageLookup_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles ImageLookup.MouseLeftButtonUp
        Dim myConfigGrid = New ConfigGridSimple(ColumnsStackPanel, ConfigGridSimple.MyType.Lookup, Nothing, Nothing, GetNewColumnID, ParentId)
        AddHandler myConfigGrid.ItemRemoved, AddressOf ReAssignAllColumnIDs
        ColumnsStackPanel.Children.Add(myConfigGrid)
        Call ProcessAllConditionalItems()
    End Sub

    Private Sub ImageSigniture_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles ImageSigniture.MouseLeftButtonUp
        Dim myConfigGrid = New ConfigGridSimple(ColumnsStackPanel, ConfigGridSimple.MyType.Sign, Nothing, Nothing, GetNewColumnID, ParentId)
        AddHandler myConfigGrid.ItemRemoved, AddressOf ReAssignAllColumnIDs
        ColumnsStackPanel.Children.Add(myConfigGrid)
        Call ProcessAllConditionalItems()
    End Sub

    ''' <summary>
    ''' Same as the currency handler: the column receives this control and the new CalculationItem.
    ''' </summary>
    Private Sub ImageDateTimeCalc_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles ImageDateTimeCalc.MouseLeftButtonUp
        Dim myCalcGridItem As New CalculationItem()
        myCalcGridItem.Index = ColumnsStackPanel.Children.Count
        CalculationItems.Add(myCalcGridItem)
        Dim myConfigGrid = New ConfigGridSimple(ColumnsStackPanel, ConfigGridSimple.MyType.DateTimeCalc, Me, CalculationItems.Last, GetNewColumnID, ParentId)
        AddHandler myConfigGrid.ItemRemoved, AddressOf ReAssignAllColumnIDs
        ColumnsStackPanel.Children.Add(myConfigGrid)

        Dim labelBinding As New Binding("MyLabel") With {.Mode = BindingMode.TwoWay}
        CalculationItems.Last.MyButton.SetBinding(ContentControl.ContentProperty, labelBinding)
        CalculationItems.Last.MyButton.DataContext = myConfigGrid

        Call ProcessAllConditionalItems()
    End Sub

    Private Sub ImageSubform_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles ImageSubform.MouseLeftButtonUp
        Dim myConfigGrid = New ConfigGridSimple(ColumnsStackPanel, ConfigGridSimple.MyType.Subform, Nothing, Nothing, GetNewColumnID, ParentId)
        AddHandler myConfigGrid.ItemRemoved, AddressOf ReAssignAllColumnIDs
        ColumnsStackPanel.Children.Add(myConfigGrid)

        Call ProcessAllConditionalItems()
    End Sub

    ''' <summary>
    ''' Row-observer column, added like the text column with no CalculationItem.
    ''' </summary>
    Private Sub GridRowObserver_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles GridRowObserver.MouseLeftButtonUp
        Dim myConfigGrid = New ConfigGridSimple(ColumnsStackPanel, ConfigGridSimple.MyType.GridRowObserver, Nothing, Nothing, GetNewColumnID, ParentId)
        AddHandler myConfigGrid.ItemRemoved, AddressOf ReAssignAllColumnIDs
        ColumnsStackPanel.Children.Add(myConfigGrid)

        Call ProcessAllConditionalItems()
    End Sub

    ''' <summary>
    ''' Every column is renumbered as ID.1, ID.2, ... in panel order whenever a column raises
    ''' ItemRemoved. As in ReassignIDs, multiples of ten are skipped here.
    ''' </summary>
    Private Sub ReAssignAllColumnIDs()
        Dim baseID As Integer = 1
        For Each item As ConfigGridSimple In ColumnsStackPanel.Children
            ' From the tenth column on the suffixes match ReassignIDs and GetNewColumnID, so the
            ' tenth column gets 11.
            If (baseID Mod 10 = 0) Then
                baseID += 1
            End If
            item.ID = Double.Parse($"{ID}.{baseID}", System.Globalization.CultureInfo.InvariantCulture)
            baseID += 1
        Next
    End Sub

    ''' <summary>
    ''' This must be evaluated before the new column is added to the panel, which the click handlers
    ''' do by passing it as a constructor argument. With ID 3 and two columns it returns 3.3. The
    ''' interpolated string is parsed with the invariant culture, whose decimal separator is the dot.
    ''' </summary>
    Private Function GetNewColumnID() As Double
        ' With 9 columns present this is 9 + 1 + 1 = 11, so the tenth column skips suffix 10 like
        ' the renumbering methods.
        Dim newID As Integer = ColumnsStackPanel.Children.Count + 1 + ColumnsStackPanel.Children.Count \ 9
        Return Double.Parse($"{ID}.{newID}", System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Shows every column's conditional-logic editor and refreshes their lists; unchecking only
    ''' hides them and leaves the lists as they were.
    ''' </summary>
    Sub VerticalCheckBox_Checked(sender As Object, e As RoutedEventArgs) Handles VerticalCheckBox.Checked
        For Each item In ColumnsStackPanel.Children
            If TypeOf (item) Is ConfigGridSimple Then
                Dim myGridItem As ConfigGridSimple = CType(item, ConfigGridSimple)
                myGridItem.ConfigConditionalLogic.Visibility = Visibility.Visible
            End If
        Next
        Call ProcessAllConditionalItems()
    End Sub
    Sub VerticalCheckBox_UnChecked(sender As Object, e As RoutedEventArgs) Handles VerticalCheckBox.Unchecked
        For Each item In ColumnsStackPanel.Children
            If TypeOf (item) Is ConfigGridSimple Then
                Dim myGridItem As ConfigGridSimple = CType(item, ConfigGridSimple)
                myGridItem.ConfigConditionalLogic.Visibility = Visibility.Collapsed
            End If
        Next
    End Sub

    ''' <summary>
    ''' Does nothing unless the vertical check box is checked; an unset (Nothing) value counts as
    ''' unchecked.
    ''' </summary>
    Sub ProcessAllConditionalItems()
        If VerticalCheckBox.IsChecked Then
            For Each item In ColumnsStackPanel.Children
                If TypeOf (item) Is ConfigGridSimple Then
                    Dim currItem As ConfigGridSimple = CType(item, ConfigGridSimple)
                    Dim currConditionalLogic As ConditionalLogic = currItem.ConfigConditionalLogic
                    If currConditionalLogic IsNot Nothing Then
                        Call LoadAllPreviousItemsIntoConditionalItems(currConditionalLogic, currItem.ID)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Offers every other column in the panel, not only earlier ones; only numeric, text, currency
    ''' and selection columns become choices.
    ''' </summary>
    Private Sub LoadAllPreviousItemsIntoConditionalItems(currConditionalLogic As ConditionalLogic, currColumnID As Double)
        Try
            currConditionalLogic.MyConditionalLogicSelectionItems.Clear()
            ' DontChange stays True while both lists are refilled and is cleared just before
            ' Reassign.
            currConditionalLogic.DontChange = True
            currConditionalLogic.MyConditionalSelectionItems.Clear()
            For Each item In ColumnsStackPanel.Children
                ' Columns are told apart by their Double ID, which is why the ID schemes avoid
                ' equal values.
                If CType(item, ConfigGridSimple).ID <> currColumnID Then
                    If CType(item, ConfigGridSimple).MyOwnType = ConfigGridSimple.MyType.Numeric Then
                        Dim newItem As New ConditionalLogicSelectionItem With {.MyType = ConditionalLogicSelectionItem.Type.Numeric}
                        ' The choice's text binds to the column's MyLabel, so renaming a column
                        ' updates it without a rebuild.
                        newItem.HoldingTextBox.DataContext = CType(item, ConfigGridSimple)
                        newItem.HoldingTextBox.SetBinding(TextBlock.TextProperty, New Binding() With {.Path = New PropertyPath("MyLabel")})
                        newItem.Id = CType(item, ConfigGridSimple).ID
                        currConditionalLogic.MyConditionalLogicSelectionItems.Add(newItem)
                        ' The same item instance goes into both lists.
                        currConditionalLogic.MyConditionalSelectionItems.Add(newItem)
                    ElseIf CType(item, ConfigGridSimple).MyOwnType = ConfigGridSimple.MyType.Text Then
                        Dim newItem As New ConditionalLogicSelectionItem With {.MyType = ConditionalLogicSelectionItem.Type.Text}
                        newItem.HoldingTextBox.DataContext = CType(item, ConfigGridSimple)
                        newItem.HoldingTextBox.SetBinding(TextBlock.TextProperty, New Binding() With {.Path = New PropertyPath("MyLabel")})
                        newItem.Id = CType(item, ConfigGridSimple).ID
                        currConditionalLogic.MyConditionalLogicSelectionItems.Add(newItem)
                        currConditionalLogic.MyConditionalSelectionItems.Add(newItem)
                    ElseIf CType(item, ConfigGridSimple).MyOwnType = ConfigGridSimple.MyType.Currency Then
                        Dim newItem As New ConditionalLogicSelectionItem With {.MyType = ConditionalLogicSelectionItem.Type.Currency}
                        newItem.HoldingTextBox.DataContext = CType(item, ConfigGridSimple)
                        newItem.HoldingTextBox.SetBinding(TextBlock.TextProperty, New Binding() With {.Path = New PropertyPath("MyLabel")})
                        newItem.Id = CType(item, ConfigGridSimple).ID
                        currConditionalLogic.MyConditionalLogicSelectionItems.Add(newItem)
                        currConditionalLogic.MyConditionalSelectionItems.Add(newItem)
                    ElseIf CType(item, ConfigGridSimple).MyOwnType = ConfigGridSimple.MyType.Selection Then

                        Dim newItem As New ConditionalLogicSelectionItem With {.MyType = ConditionalLogicSelectionItem.Type.Selection}
                        newItem.HoldingTextBox.DataContext = CType(item, ConfigGridSimple)
                        newItem.HoldingTextBox.SetBinding(TextBlock.TextProperty, New Binding() With {.Path = New PropertyPath("MyLabel")})
                        newItem.Id = CType(item, ConfigGridSimple).ID

                        ' Row names are copied as strings, so later edits to a selection column's
                        ' rows appear only after the next rebuild.
                        For Each row As TextBox In CType(item, ConfigGridSimple).RowsStackPanel.Children
                            newItem.SelectionList.Add(row.Text)
                        Next
                        currConditionalLogic.MyConditionalLogicSelectionItems.Add(newItem)
                        currConditionalLogic.MyConditionalSelectionItems.Add(newItem)

                    End If
                End If
            Next
            currConditionalLogic.DontChange = False
            ' With no eligible columns the editor is hidden instead of showing an empty list.
            If currConditionalLogic.MyConditionalLogicSelectionItems.Count = 0 Then
                currConditionalLogic.Visibility = Visibility.Collapsed
            Else
                currConditionalLogic.Visibility = Visibility.Visible
                currConditionalLogic.Reassign()

            End If

        Catch ex As Exception
            ' Any failure, including a child that is not a ConfigGridSimple failing the casts,
            ' only shows this message; the lists keep whatever was added before it, and DontChange
            ' keeps the value it had at that point.
            System.Windows.Forms.MessageBox.Show("Error regenerating condition items...")
        End Try
    End Sub

    ''' <summary>
    ''' Hiding the control by condition turns off show-by-default and locks it.
    ''' </summary>
    Private Sub MyConditionalLogic_OnUnCheckHideControl(sender As Object, e As EventArgs)
        ShowByDefaultCheckBox.IsChecked = False
        ShowByDefaultCheckBox.IsEnabled = False
    End Sub

    ''' <summary>
    ''' Unlocks show-by-default without checking it again.
    ''' </summary>
    Private Sub MyConditionalLogic_OnCheckShowControl(sender As Object, e As EventArgs)
        ShowByDefaultCheckBox.IsEnabled = True
    End Sub

End Class
