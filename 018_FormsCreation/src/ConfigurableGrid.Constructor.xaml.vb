' Builds a grid-shaped form control from a JSON item definition. It first reads the include,
' read-only and tooltip flags. It then walks the option section once to collect row titles, column
' types and per-column settings (formula, decimal rule, sum, currency, dropdown labels). Only
' after that does it create the cells, because whether every numeric cell gets a calculation
' handler depends on all columns having been read. Grid row 0 and column 0 hold headers, so a data
' cell at grid position (r, c) maps to row title r-1 and column entry c-1, and every per-column
' list is keyed by that zero-based column position. An optional totals row and the title strip in
' the top-left cell are added last, and the final row count is stored.
Imports Newtonsoft.Json.Linq
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging

''' <summary>
''' A grid which you can specifiy colunms and rows
''' </summary>
Partial Public Class ConfigurableGrid
    Inherits UserControl

    ''' <summary>
    ''' Row titles in definition order; grid row r shows _rows(r - 1).
    ''' </summary>
    Private _rows As New List(Of String)
    ''' <summary>
    ''' Column title, with spaces turned into underscores, mapped to its type string. Entries are
    ''' read back by position, so entry i is drawn in grid column i + 1. A repeated title makes Add
    ''' throw, which ends the whole build in the outer catch.
    ''' </summary>
    Private _Columns As New Dictionary(Of String, String)
    ''' <summary>
    ''' Dropdown labels for each selectGroup column, keyed by the same underscored title used in
    ''' _Columns so the cell loop can find them.
    ''' </summary>
    Private DropDowns As New Dictionary(Of String, List(Of String))
    ''' <summary>
    ''' Zero-based column positions whose values are totalled; the totals row places each one at
    ''' grid column position + 1.
    ''' </summary>
    Private _summedColumns As New List(Of Integer)
    Private _calculationColumns As New List(Of CalculationItem)
    Private _ruleColumns As New List(Of RuleItems)
    Private _currencies As New List(Of CurrencyType)
    ''' <summary>
    ''' Fixed day counts held as fields; the constructor does not read them.
    ''' </summary>
    Private _daysinMonth As Double = 30.4368
    Private _daysinYear As Double = 365.25
    Private _isReadOnly As Boolean = False

    ''' <summary>
    ''' Everything is built here at construction time. JObject.Parse sits outside the try, so
    ''' malformed JSON makes the constructor itself throw.
    ''' </summary>
    Public Sub New(ByVal label As String, ByVal formId As Integer, ByVal itemJson As String, ByVal formTreeView As List(Of FormClass), ByVal position As Integer?, ByVal main As Main, ByVal formsReturn As FormsManagerServiceConnector.FormsManagerSvc.FormsReturn)
        InitializeComponent()
        _main = main
        _position = position
        _formsReturn = formsReturn
        _formTreeView = formTreeView
        ID = formId
        _itemJson = itemJson

        ' The flags below are read from the value of the root's first property, while the options
        ' are looked up under the formId key. The two agree when the root holds just that one key.
        Dim configurableGridDetails As JObject = JObject.Parse(itemJson)
        ' The key's value decides whether the grid is always included.
        If configurableGridDetails.First.First("includeIfHidden") IsNot Nothing Then
            ' CBool uses the token's conversion to Boolean, so a JSON true or false is expected
            ' here.
            _alwaysinclude = CBool(configurableGridDetails.First.First("includeIfHidden"))
        End If
        If configurableGridDetails.First.First("isReadOnly") IsNot Nothing Then
            _isReadOnly = CBool(configurableGridDetails.First.First("isReadOnly"))
        End If

        ' The tooltip is only shown when the key exists; its header reuses the grid's label.
        If configurableGridDetails.First.First("tooltip") IsNot Nothing Then
            MyToolTip.Visibility = Windows.Visibility.Visible
            MyToolTip.ToolTipHeader.Text = label
            MyToolTip.txtToolTip.Text = CStr(configurableGridDetails.First.First("tooltip"))
        End If


        ' Any exception not caught per column or per cell ends the build here, is shown to
        ' the user and leaves a partly drawn grid.
        Try
            ' A 25-pixel icon with a 5-pixel margin, loaded from the Images folder beside the
            ' executable and placed in the title strip at the end.
            Dim img As New Image() With {.Width = 25, .Height = 25, .Margin = New Thickness(5), .HorizontalAlignment = HorizontalAlignment.Left}
            img.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\" & "Creator\Advanced\Configurable Grid.png"))
            ' Row 0 and column 0 are reserved for headers before any data rows or columns are
            ' appended.
            GrdContent.RowDefinitions.Add(New RowDefinition() With {.Height = GridLength.Auto})
            GrdContent.ColumnDefinitions.Add(New ColumnDefinition() With {.Width = GridLength.Auto})

            'get the titlenames of the columns for use laters
            For Each optionItem As JProperty In configurableGridDetails(formId.ToString())("option")
                ' CStr of a JSON false gives "False", so either the boolean false or the string
                ' "False" hides the add and remove row buttons.
                If optionItem.Name.Equals("addRows") Then
                    If CStr(optionItem.Value) = "False" Then
                        SaveUerButton.Visibility = Windows.Visibility.Collapsed
                        RemoveRow.Visibility = Windows.Visibility.Collapsed
                    End If
                End If

                ' The grid_rows property adds one Auto-height row per title. Every other option
                ' property is walked as a list of column definitions; a scalar such as addRows has
                ' no child tokens, so it adds nothing there.
                If optionItem.Name.Equals("grid_rows") Then
                    For Each rowItem As JToken In optionItem.First
                        _rows.Add(rowItem("title"))
                        GrdContent.RowDefinitions.Add(New RowDefinition() With {.Height = GridLength.Auto})
                    Next
                Else
                    ' Zero-based position of the column within this property's list. It is the key
                    ' that ties calculation, rule, sum and currency entries to the cell loop's
                    ' columnIndex - 1.
                    Dim ruleCounter As Integer = 0

                    For Each columnItem As JToken In optionItem.First
                        Dim title = columnItem("title").ToString().Replace(" ", "_")
                        _Columns.Add(title, columnItem("type"))

                        ' Each data column starts with a 120-pixel minimum width; the cell loop
                        ' later switches most types to Auto or a fixed width.
                        GrdContent.ColumnDefinitions.Add(New ColumnDefinition() With {.MinWidth = 120})

                        If columnItem("type") = "selectGroup" Then
                            Dim selectGroupTitle = columnItem("title").ToString().Replace(" ", "_")
                            Dim selectGroupChildren = columnItem("child")

                            ' Collects each child's label as a string, in child order, as the
                            ' dropdown's items.
                            Dim lookupValues As List(Of String) = (From ddlItem In selectGroupChildren
                                                                   Select dummy = ddlItem("label")
                                                                   Select CStr(dummy)).ToList()
                            DropDowns.Add(selectGroupTitle, lookupValues)
                        End If

                        Try
                            ' Failures while reading the formula settings are swallowed, so such a
                            ' column just gets no calculation entry.
                            If columnItem("hasFormula") IsNot Nothing Then
                                ' Compared as text: a JSON true prints as "True" and matches,
                                ' while a string "true" does not.
                                If columnItem("hasFormula").ToString() = "True" Then
                                    ' Setting this one flag makes every numeric, datetimecalc,
                                    ' currency, date and time cell in the grid call the
                                    ' calculation handlers, not only the formula column.
                                    _calculation = True
                                    Dim calulationItem As New CalculationItem() With {.Index = ruleCounter, .MyCalculation = CStr(columnItem("formula")), .RoundedToo = CInt(columnItem("rounded"))}
                                    If columnItem("output") IsNot Nothing Then
                                        calulationItem.Output = CStr(columnItem("output"))
                                        ' Output units decide which kind of calculation the item
                                        ' is. Day-to-year units mark a date calculation and
                                        ' second-to-hour units mark a time calculation; any other
                                        ' output sets neither flag.
                                        Select Case calulationItem.Output
                                            Case "days", "weeks", "months", "years"
                                                calulationItem.IsDateCalc = True
                                            Case "seconds", "minutes", "hours"
                                                calulationItem.IsTimeCalc = True
                                        End Select
                                    End If
                                    _calculationColumns.Add(calulationItem)
                                End If

                            End If
                        Catch ex As Exception

                        End Try

                        ' The rule value is used later as the decimal part of an input mask. It is
                        ' read outside an inner try, so a non-integer rule ends the build in the
                        ' outer catch.
                        If columnItem("rule") IsNot Nothing Then
                            Dim ruleItem As New RuleItems() With {.Index = ruleCounter, .Rule = CInt(columnItem("rule"))}
                            _ruleColumns.Add(ruleItem)
                        End If

                        Try

                            If columnItem("sum") IsNot Nothing Then
                                If columnItem("sum").ToString() = "True" Then
                                    ' Any summed column turns on the totals row that is added
                                    ' after the cell loop.
                                    SumRow = True
                                    _summedColumns.Add(ruleCounter)
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                        Try
                            ' Only a non-empty option object is checked for a currency code;
                            ' lookup failures are swallowed.
                            If columnItem("option") IsNot Nothing Then
                                If columnItem("option").Children().Count > 0 Then
                                    If columnItem("option")("currency") IsNot Nothing Then
                                        Dim currencyItem As New CurrencyType() With {.Index = ruleCounter, .Currency = columnItem("option")("currency").ToString()}
                                        _currencies.Add(currencyItem)
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                        ' Advanced for every column, including ones whose optional settings
                        ' failed, so positions stay aligned with the _Columns entries.
                        ruleCounter = ruleCounter + 1
                    Next
                End If
            Next
            ' Both bounds are inclusive to cover the header row and column. For example, 2 columns
            ' and 3 rows give 3 x 4 = 12 iterations: the corner (0,0) is skipped, and the rest are
            ' 3 row headers, 2 column headers and 6 data cells.
            For columnIndex As Integer = 0 To _Columns.Count
                For rowIndex As Integer = 0 To _rows.Count
                    ' A failure in any one cell is swallowed. If it happens before the control is
                    ' added to the grid, that cell stays empty and the loop goes on.
                    Try
                        If columnIndex = 0 And rowIndex > 0 Then
                            ' No column is set, so the border and text fall into column 0, the row
                            ' header column.
                            Dim cellBorder As Border = New Border With {.BorderBrush = New SolidColorBrush(Color.FromRgb(37, 160, 218))}
                            cellBorder.Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
                            cellBorder.BorderThickness = New Thickness(1)
                            cellBorder.SetValue(Grid.RowProperty, rowIndex)
                            GrdContent.Children.Add(cellBorder)
                            Dim txtRow As New TextBlock() With {.VerticalAlignment = VerticalAlignment.Center}
                            txtRow.Text = _rows(rowIndex - 1)
                            txtRow.Margin = New Thickness(5, 2, 5, 2)
                            txtRow.Foreground = Brushes.White
                            txtRow.FontWeight = FontWeights.Bold
                            txtRow.SetValue(Grid.RowProperty, rowIndex)
                            GrdContent.Children.Add(txtRow)
                        ElseIf columnIndex > 0 And rowIndex = 0 Then
                            Dim cellBorder As Border = New Border With {.BorderBrush = New SolidColorBrush(Color.FromRgb(37, 160, 218))}
                            cellBorder.Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
                            cellBorder.BorderThickness = New Thickness(1)
                            cellBorder.SetValue(Grid.ColumnProperty, columnIndex)
                            GrdContent.Children.Add(cellBorder)
                            Dim TxtColumn As New TextBlock()
                            ' Keys are read by position; index columnIndex - 1 lines up with the
                            ' ruleCounter value stored for that column.
                            TxtColumn.Text = _Columns.Keys(columnIndex - 1)
                            TxtColumn.Margin = New Thickness(5, 2, 5, 2)
                            TxtColumn.Foreground = Brushes.White
                            TxtColumn.HorizontalAlignment = HorizontalAlignment.Center
                            TxtColumn.FontWeight = FontWeights.Bold
                            TxtColumn.SetValue(Grid.ColumnProperty, columnIndex)
                            GrdContent.Children.Add(TxtColumn)
                        ElseIf rowIndex <> 0 And columnIndex <> 0 Then
                            ' Declared as Object, so members such as IsReadOnly, Height and Tag
                            ' are resolved at run time on whichever control is built. A member the
                            ' control lacks raises an error that the per-cell catch absorbs.
                            Dim txt As Object
                            If _Columns.Values(columnIndex - 1) = "numeric" Then
                                txt = New Telerik.Windows.Controls.RadMaskedNumericInput() With {.HorizontalAlignment = HorizontalAlignment.Center}
                                ' Handlers run in the order they are attached: summary first, then
                                ' the calculation, then the column sum.
                                AddHandler CType(txt, Telerik.Windows.Controls.RadMaskedInputBase).ValueChanged, AddressOf RaiseSummary
                                If _calculation Then
                                    AddHandler CType(txt, Telerik.Windows.Controls.RadMaskedInputBase).ValueChanged, AddressOf DoCalculation
                                End If
                                ' SingleOrDefault yields Nothing when no entry has this index and
                                ' throws when two do; the throw lands in the per-cell catch.
                                Dim calculationItem = (From item In _calculationColumns
                                                       Where item.Index = columnIndex - 1
                                                       Select item).SingleOrDefault()
                                'If it is a calculation, disbale it
                                If calculationItem IsNot Nothing Then
                                    ' A formula column is computed, so its cells are disabled
                                    ' rather than made read-only.
                                    CType(txt, Telerik.Windows.Controls.RadMaskedNumericInput).IsEnabled = False
                                End If
                                If _summedColumns.Contains(columnIndex - 1) Then
                                    AddHandler CType(txt, Telerik.Windows.Controls.RadMaskedInputBase).ValueChanged, AddressOf DoSumForColumn
                                End If
                                ' Auto width still respects the 120-pixel minimum set when the
                                ' column was created.
                                GrdContent.ColumnDefinitions(columnIndex).Width = GridLength.Auto
                                Dim ruleItem = (From item In _ruleColumns
                                                Where item.Index = columnIndex - 1
                                                Select item).SingleOrDefault()
                                If ruleItem IsNot Nothing Then
                                    ' The rule becomes the decimal part of the mask; for example,
                                    ' rule 2 gives "#15.2".
                                    CType(txt, Telerik.Windows.Controls.RadMaskedInputBase).Mask = "#15." & ruleItem.Rule.ToString()
                                End If
                                txt.IsReadOnly = _isReadOnly
                                txt.Height = 20

                            ElseIf _Columns.Values(columnIndex - 1) = "datetimecalc" Then
                                ' Built like a numeric cell but never given a mask. Read-only is
                                ' only switched on here, never explicitly off.
                                txt = New Telerik.Windows.Controls.RadMaskedNumericInput() With {.HorizontalAlignment = HorizontalAlignment.Center}
                                AddHandler CType(txt, Telerik.Windows.Controls.RadMaskedInputBase).ValueChanged, AddressOf RaiseSummary
                                If _calculation Then
                                    AddHandler CType(txt, Telerik.Windows.Controls.RadMaskedInputBase).ValueChanged, AddressOf DoCalculation
                                End If

                                Dim calculationItem = (From item In _calculationColumns
                                                       Where item.Index = columnIndex - 1
                                                       Select item).SingleOrDefault()
                                'If it is a calculation, disbale it
                                If calculationItem IsNot Nothing Then
                                    CType(txt, Telerik.Windows.Controls.RadMaskedNumericInput).IsEnabled = False
                                End If
                                If _summedColumns.Contains(columnIndex - 1) Then
                                    AddHandler CType(txt, Telerik.Windows.Controls.RadMaskedInputBase).ValueChanged, AddressOf DoSumForColumn
                                End If
                                GrdContent.ColumnDefinitions(columnIndex).Width = GridLength.Auto

                                txt.Height = 20
                                If _isReadOnly Then
                                    txt.IsReadOnly = True
                                End If

                            ElseIf _Columns.Values(columnIndex - 1) = "input" Then
                                ' Multi-line text: wrapping, Return accepted, and an auto height
                                ' (NaN) so the row grows with the text.
                                txt = New TextBox() With {.HorizontalAlignment = HorizontalAlignment.Stretch}
                                'I put this here so that the wrap takes effect eventhough it says the property is not available
                                txt.TextWrapping = TextWrapping.Wrap
                                txt.Height = Double.NaN
                                AddHandler CType(txt, TextBox).TextChanged, AddressOf TextChanged
                                ' Overwritten by the shared row placement after the type switch.
                                txt.SetValue(Grid.RowProperty, 0)
                                txt.AcceptsReturn = True
                                ' Text columns get a fixed 400-pixel width instead of Auto, which
                                ' the width bindings below also pick up.
                                GrdContent.ColumnDefinitions(columnIndex).Width = New GridLength(400)
                                Dim ruleItem = (From item In _ruleColumns
                                                Where item.Index = columnIndex - 1
                                                Select item).SingleOrDefault()
                                ' For text cells a rule only attaches the rule check handler; no
                                ' mask applies to a TextBox.
                                If ruleItem IsNot Nothing Then
                                    AddHandler CType(txt, TextBox).TextChanged, AddressOf RuleTextChanged
                                End If
                                txt.IsReadOnly = _isReadOnly
                                txt.Height = Double.NaN

                            ElseIf _Columns.Values(columnIndex - 1) = "currency" Then
                                txt = New Telerik.Windows.Controls.RadMaskedCurrencyInput() With {.HorizontalAlignment = HorizontalAlignment.Center}
                                AddHandler CType(txt, Telerik.Windows.Controls.RadMaskedInputBase).ValueChanged, AddressOf RaiseSummary
                                If _calculation Then
                                    AddHandler CType(txt, Telerik.Windows.Controls.RadMaskedInputBase).ValueChanged, AddressOf DoCalculation
                                End If

                                Dim calculationItem = (From item In _calculationColumns
                                                       Where item.Index = columnIndex - 1
                                                       Select item).SingleOrDefault()
                                'If it is a calculation, disbale it
                                If calculationItem IsNot Nothing Then
                                    CType(txt, Telerik.Windows.Controls.RadMaskedCurrencyInput).IsEnabled = False
                                End If
                                If _summedColumns.Contains(columnIndex - 1) Then
                                    AddHandler CType(txt, Telerik.Windows.Controls.RadMaskedInputBase).ValueChanged, AddressOf DoSumForColumn
                                End If
                                GrdContent.ColumnDefinitions(columnIndex).Width = GridLength.Auto

                                Dim ruleItem = (From item In _ruleColumns
                                                Where item.Index = columnIndex - 1
                                                Select item).SingleOrDefault()
                                If ruleItem IsNot Nothing Then
                                    ' Currency mask with the rule as decimals; for example, rule 2
                                    ' gives "c9.2".
                                    CType(txt, Telerik.Windows.Controls.RadMaskedInputBase).Mask = "c9." & ruleItem.Rule.ToString()
                                End If

                                Dim currencyItem = (From item In _currencies
                                                    Where item.Index = columnIndex - 1
                                                    Select item).SingleOrDefault()
                                If currencyItem IsNot Nothing Then
                                    ' EUR and USD map to the Irish and US cultures for formatting;
                                    ' any other code keeps the control's default culture.
                                    If currencyItem.Currency.Equals("EUR") Then
                                        CType(txt, Telerik.Windows.Controls.RadMaskedInputBase).Culture = New CultureInfo("en-IE")
                                    ElseIf currencyItem.Currency.Equals("USD") Then
                                        CType(txt, Telerik.Windows.Controls.RadMaskedInputBase).Culture = New CultureInfo("en-US")
                                    End If
                                End If
                                txt.IsReadOnly = _isReadOnly
                                txt.Height = 20

                            ElseIf _Columns.Values(columnIndex - 1) = "selectGroup" Then
                                txt = New ComboBox()
                                ' The key is always present because every selectGroup column
                                ' registered its list while the definitions were parsed.
                                CType(txt, ComboBox).ItemsSource = DropDowns(_Columns.Keys(columnIndex - 1))
                                AddHandler CType(txt, ComboBox).SelectionChanged, AddressOf RaiseSummary
                                txt.Height = 20
                                ' Read-only dropdowns are disabled so no selection can change.
                                If _isReadOnly Then
                                    txt.IsEnabled = False
                                End If
                            ElseIf _Columns.Values(columnIndex - 1) = "date" Then
                                txt = New Telerik.Windows.Controls.RadDatePicker() With {.Cursor = Cursors.Hand}
                                AddHandler CType(txt, Telerik.Windows.Controls.RadDatePicker).SelectionChanged, AddressOf RaiseSummary
                                If _calculation Then
                                    ' Date and time cells use the date/time calculation handler
                                    ' instead of the numeric one.
                                    AddHandler CType(txt, Telerik.Windows.Controls.RadDatePicker).SelectionChanged, AddressOf DoTimeDateCalculation
                                End If

                                GrdContent.ColumnDefinitions(columnIndex).Width = GridLength.Auto
                                ' Date and time pickers get the Windows8 theme explicitly.
                                Telerik.Windows.Controls.StyleManager.SetTheme(txt, New Telerik.Windows.Controls.Windows8Theme())
                                txt.Height = 20

                                txt.IsReadOnly = _isReadOnly
                            ElseIf _Columns.Values(columnIndex - 1) = "time" Then
                                txt = New Telerik.Windows.Controls.RadDateTimePicker() With {.InputMode = Telerik.Windows.Controls.InputMode.TimePicker, .Cursor = Cursors.Hand}
                                AddHandler CType(txt, Telerik.Windows.Controls.RadDateTimePicker).SelectionChanged, AddressOf RaiseSummary
                                If _calculation Then
                                    AddHandler CType(txt, Telerik.Windows.Controls.RadDateTimePicker).SelectionChanged, AddressOf DoTimeDateCalculation
                                End If

                                CType(txt, Telerik.Windows.Controls.RadDateTimePicker).DateTimeWatermarkContent = New String("Enter time")
                                GrdContent.ColumnDefinitions(columnIndex).Width = GridLength.Auto
                                Telerik.Windows.Controls.StyleManager.SetTheme(txt, New Telerik.Windows.Controls.Windows8Theme())
                                txt.Height = 20
                                txt.IsReadOnly = _isReadOnly

                            ElseIf _Columns.Values(columnIndex - 1) = "image" Then
                                ' Image and signature cells start with a blank picture; a click
                                ' handler is attached only when the grid is editable.
                                Dim imageItem As New Image With {.Cursor = Cursors.Hand, .VerticalAlignment = VerticalAlignment.Stretch}
                                imageItem.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\" & "Blank.png"))
                                If Not _isReadOnly Then
                                    AddHandler imageItem.MouseLeftButtonUp, AddressOf ImageClicked
                                End If
                                imageItem.MaxHeight = 115
                                txt = imageItem


                            ElseIf _Columns.Values(columnIndex - 1) = "docusign" Then
                                Dim imageItem As New Image With {.Cursor = Cursors.Hand, .VerticalAlignment = VerticalAlignment.Stretch}
                                imageItem.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\" & "Blank.png"))
                                If Not _isReadOnly Then
                                    AddHandler imageItem.MouseLeftButtonUp, AddressOf SignClicked
                                End If
                                imageItem.MaxHeight = 115
                                txt = imageItem

                            ElseIf _Columns.Values(columnIndex - 1) = "lookup" Then
                                ' Hands the control the raw JSON of the column at this position in
                                ' grid_columns, so lookup columns are expected to come from that
                                ' property.
                                txt = New LookupDrownGridItem(configurableGridDetails(formId.ToString())("option")("grid_columns")(columnIndex - 1).ToString())
                                If _isReadOnly Then
                                    txt.IsEnabled = False
                                End If
                            ElseIf _Columns.Values(columnIndex - 1) = "subform" Then
                                ' Subform cells show a small icon capped at 30 pixels and open the
                                ' subform on click when editable.
                                Dim subformImage As New Image With {.Cursor = Cursors.Hand, .VerticalAlignment = VerticalAlignment.Stretch}
                                subformImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Basic\Subform.png"))

                                If Not _isReadOnly Then
                                    AddHandler subformImage.MouseLeftButtonUp, AddressOf SubformClicked
                                End If
                                subformImage.MaxHeight = 30
                                txt = subformImage
                            Else
                                txt = New TextBox
                                txt.IsReadOnly = _isReadOnly
                            End If
                            ' Placement shared by every data cell type; the row set here also
                            ' replaces the earlier row 0 on text cells.
                            txt.Margin = New Thickness(5, 2, 5, 2)
                            txt.SetValue(Grid.ColumnProperty, columnIndex)
                            txt.SetValue(Grid.RowProperty, rowIndex)
                            ' The tag is the row and column names joined with underscores. For
                            ' example, row "Week 1" and column "Hours_Worked" give
                            ' "Week_1_Hours_Worked".
                            txt.Tag = _rows(rowIndex - 1).Replace(" ", "_") & "_" & _Columns.Keys(columnIndex - 1).Replace(" ", "_")
                            ' Image cells carry a GridImage instead, holding the same key plus the
                            ' row title and column key as they were stored.
                            If TypeOf txt Is Image Then
                                txt.Tag = New GridImage() With {.MyTag = _rows(rowIndex - 1).Replace(" ", "_") & "_" & _Columns.Keys(columnIndex - 1).Replace(" ", "_"), .Row = _rows(rowIndex - 1), .Column = _Columns.Keys(columnIndex - 1)}
                            Else
                                txt.Tag = _rows(rowIndex - 1).Replace(" ", "_") & "_" & _Columns.Keys(columnIndex - 1).Replace(" ", "_")
                            End If
                            GrdContent.Children.Add(txt)
                            If TypeOf (txt) Is TextBox Then
                                ' The binding sources are the GridLength values read at this
                                ' moment, so each text box is sized from its column's width and
                                ' row's height as set above.
                                txt.SetBinding(FrameworkElement.MaxWidthProperty, New Binding() With {.Source = GrdContent.ColumnDefinitions(columnIndex).Width})
                                txt.SetBinding(FrameworkElement.MinWidthProperty, New Binding() With {.Source = GrdContent.ColumnDefinitions(columnIndex).Width})
                                txt.SetBinding(FrameworkElement.WidthProperty, New Binding() With {.Source = GrdContent.ColumnDefinitions(columnIndex).Width})

                                txt.SetBinding(FrameworkElement.MaxHeightProperty, New Binding() With {.Source = GrdContent.RowDefinitions(rowIndex).Height})

                            End If
                        End If
                    Catch ex As Exception

                    End Try
                Next
            Next
            ' SumRow was set while parsing if any column asked for a sum.
            If SumRow Then
                ' The totals row is appended after all data rows, so its index is
                ' RowDefinitions.Count - 1.
                GrdContent.RowDefinitions.Add(New RowDefinition() With {.Height = GridLength.Auto})
                Dim sumBorder As Border = New Border With {.BorderBrush = New SolidColorBrush(Color.FromRgb(37, 160, 218))}
                sumBorder.Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
                sumBorder.BorderThickness = New Thickness(1)
                sumBorder.SetValue(Grid.RowProperty, GrdContent.RowDefinitions.Count - 1)
                GrdContent.Children.Add(sumBorder)
                ' The label's column is set to 0; the border has no column set, so it also stays
                ' in column 0.
                Dim txtRow As New TextBlock() With {.Text = "Total's Row", .HorizontalAlignment = HorizontalAlignment.Left, .FontWeight = FontWeights.Bold, .Foreground = New SolidColorBrush(Colors.White), .VerticalAlignment = VerticalAlignment.Center, .Margin = New Thickness(5)}
                txtRow.SetValue(Grid.ColumnProperty, 0)
                txtRow.SetValue(Grid.RowProperty, GrdContent.RowDefinitions.Count - 1)
                GrdContent.Children.Add(txtRow)
                ' Each summed column gets an empty bold text block, one grid column to the right
                ' of its zero-based position to skip the header column.
                For Each item As Integer In _summedColumns
                    Dim txtbox As TextBlock = New TextBlock
                    txtbox.HorizontalAlignment = HorizontalAlignment.Center
                    txtbox.VerticalAlignment = VerticalAlignment.Center
                    txtbox.FontWeight = FontWeights.Bold
                    txtbox.Margin = New Thickness(5)
                    txtbox.Foreground = New SolidColorBrush(Colors.Black)
                    txtbox.SetValue(Grid.ColumnProperty, item + 1)
                    txtbox.SetValue(Grid.RowProperty, GrdContent.RowDefinitions.Count - 1)
                    GrdContent.Children.Add(txtbox)
                Next
            End If

            ' The border, title and icon have no row or column set, so all three land in the empty
            ' corner cell (0,0). Because they are added last, they draw above the header cells.
            Dim ColumnBorder As Border = New Border()
            With ColumnBorder
                .BorderBrush = New SolidColorBrush(Color.FromRgb(37, 160, 218))
                .Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
                .CornerRadius = New CornerRadius(0, 0, 0, 0)
                .BorderThickness = New Thickness(1)
            End With
            GrdContent.Children.Add(ColumnBorder)
            ' The 35-pixel left margin leaves room for the icon: 5 margin + 25 width + 5 margin.
            Dim lblTitle As New TextBlock() With {.Text = label, .Margin = New Thickness(35, 2, 5, 2), .FontWeight = FontWeights.Bold, .Foreground = Brushes.White, .VerticalAlignment = VerticalAlignment.Center}
            GrdContent.Children.Add(lblTitle)
            GrdContent.Children.Add(img)
        Catch ex As Exception
            ' Only the message is shown and construction carries on, leaving whatever rows and
            ' cells were added so far.
            MessageBox.Show(ex.Message)
        End Try
        ' Counts the header row, every data row and the totals row if present. For example, 3 data
        ' rows with a sum give 1 + 3 + 1 = 5.
        _noofMinRows = GrdContent.RowDefinitions.Count
    End Sub
End Class
