' Builds grid rows from a JSON object whose property names encode a row number, a row label and a
' column name. LoadDynamicData first groups the values by row number and sorts rows by number and
' cells by column order. For each row it then appends an entry to _rows, a RowDefinition, a
' coloured label box in column 0 and one input control per column, with the control type chosen by
' the type string in _Columns. Controls are wired to calculation, sum, rule and click handlers
' depending on _calculation, _calculationColumns, _summedColumns, _ruleColumns and the column
' type, and each is tagged with a row/column key. _Columns, DropDowns and _itemJson are read while
' building, so they must be filled before the call.
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports Documents
Imports FormsCreation.MainWindow
Imports NAudio.Gui
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json.Schema
Imports Telerik.Windows
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Data

Partial Public Class ConfigurableGrid
    Inherits UserControl

    ''' <summary>
    ''' Cells are placed by position: after sorting, the n-th value of a row goes into grid column n
    ''' and takes its control type from the n-th entry of _Columns, while column 0 holds the row
    ''' label. New rows are appended after those already in _rows, so calling this again adds rows
    ''' instead of replacing them.
    ''' </summary>
    Sub LoadDynamicData(json As String)
        ''' This subroutine process a given json and fills the contents of the grid
        ''' The json is in the format <Row_(No.)>(ColumnName),{"key":"value"}
        ''' First process each property according to the row id.
        Dim jsonObject As JObject = JObject.Parse(json)
        Dim jsonObjectList As List(Of JProperty) = jsonObject.Properties.ToList
        Dim RowIds As New List(Of Integer)
        ' RowValues holds one MySpecialDictionary per row number: Key is the row label, Id the row
        ' number and Value the list of column-name/value pairs found for that row.
        Dim RowValues As New List(Of MySpecialDictionary)
        Try

            For Each [property] As JProperty In jsonObjectList
                ' Only names carrying both a row marker and the "<Col>" joiner are treated as
                ' cells; every other property is ignored.
                If [property].Name.Contains("<Row_")
                    If [property].Name.Contains("<Col>")
                        ' FirstRegex matches a one-digit marker such as "<Row_7>", and SecondRegex
                        ' matches two digits from 10 to 99, so a marker such as "<Row_123>"
                        ' matches neither and its property is skipped.
                        Dim FirstRegex As New System.Text.RegularExpressions.Regex("(<)(R)(o)(w)(_)(\d)(>)")
                        Dim SecondRegex As New System.Text.RegularExpressions.Regex("(<)(R)(o)(w)(_)([1-9][0-9])(>)")
                        Dim FirstMatch = FirstRegex.Match([property].Name)
                        Dim SecondMatch = SecondRegex.Match([property].Name)
                        If FirstMatch.Success Or SecondMatch.Success
                            Dim Row = New With {.Id = 0}
                            Dim RowText = ""
                            If FirstMatch.Success
                                ' Removing the five characters "<Row_" and then the trailing ">"
                                ' leaves only the digits, so "<Row_12>" gives "12".
                                RowText = FirstMatch.Value.Remove(0, 5)
                            Else
                                RowText = SecondMatch.Value.Remove(0, 5)
                            End If
                            RowText = RowText.Remove(RowText.Length - 1)
                            ' Val reads those digits as a number, so Row.Id is 12 in that example;
                            ' RowIds receives the same text converted to Integer.
                            Row.Id = Val(RowText)
                            RowIds.Add(RowText)
                            Dim RowTextList = New List(Of String)
                            RowTextList.Add(FirstMatch.Value)
                            RowTextList.Add("<Col>")
                            ' The separators remove the row marker, the "<Col>" joiner and the
                            ' control's own "ID[" and "]" wrapper, so "<Row_1>Apples<Col>Price"
                            ' splits into "Apples" (row label) and "Price" (column name);
                            ' RemoveEmptyEntries drops the empty piece before the label.
                            RowTextList.Add(Me.ID & "[")
                            RowTextList.Add("]")
                            'This will replace all the contents containing the Row Name
                            Dim RowTextArray = [property].Name.Split(RowTextList.ToArray, StringSplitOptions.RemoveEmptyEntries)
                            ' SingleOrDefault never sees two matches here, because a row is only
                            ' added to RowValues when no entry with its Id exists yet.
                            Dim existing = RowValues.Where(Function(b) b.Id = Row.Id).SingleOrDefault()
                            If existing IsNot Nothing
                                ' Append values to the array.
                                existing.Value.Add(New MyDictionary With {.Key = RowTextArray(1), .Value = [property].Value.ToString})
                            Else
                                ' Add new row to list.
                                Dim NewValue As New List(Of MyDictionary)
                                NewValue.Add(New MyDictionary With {.Key = RowTextArray(1), .Value = [property].Value.ToString})
                                ' The first cell seen for a row creates its entry and fixes the
                                ' row label from RowTextArray(0); later cells of the same row only
                                ' add RowTextArray(1) and their value.
                                RowValues.Add(New MySpecialDictionary With {.Key = RowTextArray(0), .Value = NewValue, .Id = Row.Id})
                            End If
                        End If
                    End If
                End If
            Next

            ' Sorting by row number makes the grid follow the numbers, not the property order;
            ' properties for rows 3, 1 and 2 are laid out as 1, 2, 3.
            RowValues = RowValues.OrderBy(Function(b) b.Id).ToList

        Catch ex As Exception
            ' An error while reading properties only writes its message to the debug output, and
            ' the rows collected up to then are still laid out below; a JSON parse error at the
            ' top is outside this Try and reaches the caller.
            Debug.WriteLine(ex.Message)
        End Try
        For Each Pair In RowValues
            ' Strips a row marker still left in the label, such as "<Row_3>" for Id 3.
            Pair.Key = Pair.Key.Replace("<Row_" & Pair.Id & ">", "")
            For Each Entry In Pair.Value
                ' Entry.Id becomes the position of the entry's column name in _Columns.Keys, so
                ' the sort below puts the cells in column order; with columns Name, Qty and Price,
                ' entries Price and Name get Ids 2 and 0 and are reordered Name, Price.
                For counter = 0 To Me._Columns.Count
                    If Entry.Key.Equals(Me._Columns.Keys(counter))
                        Entry.Id = counter
                        Exit For
                    End If
                Next
            Next
            Pair.Value = Pair.Value.OrderBy(Function(b) b.Id).ToList
        Next
        For Each Pair In RowValues

            ' Rows are stored as "<Row_n>label" with n counting on from the rows already present,
            ' so JSON row numbers only decide order; with two existing rows the next becomes
            ' "<Row_3>" plus its label.
            Me._rows.Add("<Row_" & Me._rows.Count + 1 & ">" & Pair.Key)

            ' Coderow is the grid row index and, minus one, the index of this row in _rows, so
            ' grid row 0 holds no entry of _rows.
            Dim Coderow As Integer = Me._rows.Count
            Dim RowDefinition1 As New RowDefinition() With {
                    .Height = GridLength.Auto
                }
            Me.GrdContent.RowDefinitions.Add(RowDefinition1)
            ' With a sum row, the last grid row holds the totals; after a definition is added, the
            ' children of the previous last row move down one. With 5 definitions the totals move
            ' from row 3 to row 4, and the new cells take row 3.
            If Me.SumRow
                For Each item In Me.GrdContent.Children
                    If Grid.GetRow(item) = Me.GrdContent.RowDefinitions.Count - 2
                        Grid.SetRow(item, Me.GrdContent.RowDefinitions.Count - 1)
                    End If
                Next
            End If
            Dim Control = Me.GrdContent
            Dim txtBox1 As TextBox = New TextBox()
            txtBox1.Text = Pair.Key
            txtBox1.Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
            txtBox1.FontWeight = FontWeights.Bold
            txtBox1.Foreground = Brushes.White
            txtBox1.SetValue(Grid.ColumnProperty, 0)
            txtBox1.SetValue(Grid.RowProperty, Coderow)
            txtBox1.Margin = New Thickness(1)
            ' The border is added to the grid before the text box, so the text box is drawn over
            ' it in the same cell.
            Dim ColBorder As New Border()
            ColBorder.BorderBrush = Brushes.Black
            ColBorder.BorderThickness = New Thickness(1)
            ColBorder.SetValue(Grid.ColumnProperty, 0)
            ColBorder.SetValue(Grid.RowProperty, Coderow)
            Control.Children.Add(ColBorder)
            Control.Children.Add(txtBox1)
            ' Index starts at 1 because column 0 holds the label; Content.Id - 1 indexes both the
            ' row's value list and _Columns.
            For Index As Integer = 1 To Pair.Value.Count
                Dim Content = New With {Key .Id = Index}
                Dim NewColumn = Pair.Value.Item(Content.Id - 1).Value
                ' Declared as Object, so Mask, IsEnabled, Culture, Options and the other members
                ' set below are resolved at run time against whatever control the branch created.
                Dim cellControl As Object
                If Me._Columns.Values(Content.Id - 1) = "numeric"
                    cellControl = New Telerik.Windows.Controls.RadMaskedNumericInput() With {.HorizontalAlignment = HorizontalAlignment.Center}
                    If Me._calculation
                        AddHandler TryCast(cellControl, RadMaskedNumericInput).ValueChanged, AddressOf Me.DoCalculation
                    End If
                    Dim Calculation = Me._calculationColumns.Where(Function(c) c.Index = Content.Id - 1).SingleOrDefault
                    ' A column listed in _calculationColumns is disabled so the user cannot type
                    ' into it.
                    If Calculation IsNot Nothing
                        cellControl.IsEnabled = False
                    End If


                    If Me._summedColumns.Contains(Content.Id - 1)
                        AddHandler TryCast(cellControl, RadMaskedNumericInput).ValueChanged, AddressOf Me.DoSumForColumn
                    End If
                    Me.GrdContent.ColumnDefinitions(Content.Id).Width = GridLength.Auto


                    Dim Rule = Me._ruleColumns.Where(Function(r) r.Index = Content.Id - 1).SingleOrDefault
                    If Rule IsNot Nothing
                        ' The rule value becomes the part after the dot, so a rule of 2 gives the
                        ' mask "#15.2".
                        cellControl.Mask = "#15." & Rule.Rule.ToString
                    End If


                    ' Val returns 0 for empty or non-numeric text and reads only a period as
                    ' decimal separator, so "12.5" becomes 12.5 and "12,5" becomes 12.
                    TryCast(cellControl, RadMaskedNumericInput).Value = Val(NewColumn)
                    cellControl.Height = 20
                ElseIf Me._Columns.Values(Content.Id - 1) = "datetimecalc"
                    Dim RadMaskedNumericInput = New Telerik.Windows.Controls.RadMaskedNumericInput
                    RadMaskedNumericInput.HorizontalAlignment = HorizontalAlignment.Center
                    ' This cell is read-only and gets no value from the JSON entry here.
                    RadMaskedNumericInput.IsReadOnly = True
                    RadMaskedNumericInput.Tag = 1
                    cellControl = RadMaskedNumericInput
                    If Me._calculation
                        AddHandler TryCast(cellControl, Telerik.Windows.Controls.RadMaskedNumericInput).ValueChanged, AddressOf Me.DoCalculation
                    End If
                    Dim Calculation = Me._calculationColumns.Where(Function(c) c.Index = Content.Id - 1).SingleOrDefault
                    If Calculation IsNot Nothing
                        cellControl.IsEnabled = False
                    End If

                    If Me._summedColumns.Contains(Content.Id - 1)
                        AddHandler TryCast(cellControl, Telerik.Windows.Controls.RadMaskedNumericInput).ValueChanged, AddressOf Me.DoSumForColumn
                    End If

                    Me.GrdContent.ColumnDefinitions(Content.Id).Width = GridLength.Auto
                    cellControl.Height = 20
                ElseIf Me._Columns.Values(Content.Id - 1) = "input" Or Me._Columns.Values(Content.Id - 1) = "observer" Then
                    cellControl = New System.Windows.Controls.TextBox
                    ' AcceptsReturn allows several lines, and the NaN height set below lets the
                    ' row grow with them, unlike the fixed height of 20 used by the other
                    ' controls.
                    cellControl.AcceptsReturn = True
                    Dim Rule = Me._ruleColumns.Where(Function(r) r.Index = Content.Id - 1).SingleOrDefault
                    If Rule IsNot Nothing
                        AddHandler TryCast(cellControl, System.Windows.Controls.TextBox).TextChanged, AddressOf RuleTextChanged
                    End If
                    DirectCast(cellControl, System.Windows.Controls.TextBox).Text = NewColumn
                    cellControl.Height = Double.NaN
                ElseIf Me._Columns.Values(Content.Id - 1) = "currency"
                    cellControl = New Telerik.Windows.Controls.RadMaskedCurrencyInput() With {
                            .HorizontalAlignment = HorizontalAlignment.Center
                        }
                    If Me._calculation
                        AddHandler TryCast(cellControl, RadMaskedCurrencyInput).ValueChanged, AddressOf Me.DoCalculation
                    End If
                    Dim Calculation = Me._calculationColumns.Where(Function(c) c.Index = Content.Id - 1).SingleOrDefault
                    If Calculation IsNot Nothing
                        cellControl.IsEnabled = False
                    End If

                    If Me._summedColumns.Contains(Content.Id - 1)
                        AddHandler TryCast(cellControl, RadMaskedCurrencyInput).ValueChanged, AddressOf Me.DoSumForColumn
                    End If
                    Me.GrdContent.ColumnDefinitions(Content.Id).Width = GridLength.Auto

                    Dim Rule = Me._ruleColumns.Where(Function(r) r.Index = Content.Id - 1).SingleOrDefault

                    If Rule IsNot Nothing
                        ' Same scheme as the numeric mask: a rule of 2 gives "c9.2".
                        cellControl.Mask = "c9." & Rule.Rule.ToString
                    End If

                    Dim Currency_ = Me._currencies.Where(Function(c) c.Index = Content.Id - 1).SingleOrDefault
                    If Not Currency_ Is Nothing Then
                        ' Only EUR and USD change the culture, which sets the currency symbol and
                        ' number format; any other code keeps the control's default culture.
                        If Currency_.Currency.Equals("EUR")
                            cellControl.Culture = New System.Globalization.CultureInfo("en-IE")
                        ElseIf Currency_.Currency.Equals("USD")
                            cellControl.Culture = New System.Globalization.CultureInfo("en-US")
                        End If
                    End If

                    TryCast(cellControl, RadMaskedCurrencyInput).Value = Val(NewColumn)
                    cellControl.Height = 20
                ElseIf Me._Columns.Values(Content.Id - 1) = "selectGroup"
                    cellControl = New System.Windows.Controls.ComboBox

                    cellControl.ItemsSource = Me.DropDowns.Item(Me._Columns.Keys(Content.Id - 1))
                    If Not Me.Lang Is Nothing
                        ' ItemsSource is cleared first because WPF does not allow Items to be
                        ' changed while ItemsSource is set; the items then come from the
                        ' translated selections of this column instead of DropDowns.
                        cellControl.ItemsSource = Nothing
                        cellControl.Items.Clear()
                        For Item_ = 0 To Me.Lang.Columns(Content.Id - 1).Selections.Count - 1
                            cellControl.Items.Add(Me.Lang.Columns(Content.Id - 1).Selections(Item_))
                        Next
                    End If

                    ' The stored text is selected only if it equals one of the items; otherwise
                    ' nothing is selected.
                    cellControl.SelectedItem = NewColumn
                    cellControl.Height = 20
                ElseIf Me._Columns.Values(Content.Id - 1) = "date"
                    cellControl = New Telerik.Windows.Controls.RadDatePicker With {.Cursor = Input.Cursors.Hand}
                    If Me._calculation
                        AddHandler TryCast(cellControl, RadDatePicker).SelectionChanged, AddressOf Me.DoTimeDateCalculation
                    End If
                    Me.GrdContent.ColumnDefinitions(Content.Id).Width = GridLength.Auto
                    StyleManager.SetTheme(cellControl, New Windows8Theme())

                    If Not String.IsNullOrEmpty(NewColumn)
                        Try
                            ' Dates are read as month/day/year: the third part is the year, the
                            ' first the month and the second the day. Text that does not give
                            ' three valid parts throws inside the Try and leaves the picker empty.
                            Dim DateString = NewColumn.Split("/")
                            TryCast(cellControl, RadDatePicker).SelectedDate = New Date(DateString(2), DateString(0), DateString(1))
                            ' Runs the calculation once for this picker, with Nothing as event
                            ' argument, whether or not a handler was attached above.
                            DoTimeDateCalculation(cellControl, Nothing)
                        Catch ex As Exception

                        End Try
                    End If

                    cellControl.Height = 20
                ElseIf Me._Columns.Values(Content.Id - 1) = "time"
                    cellControl = New Telerik.Windows.Controls.RadDateTimePicker() With {.InputMode = InputMode.DateTimePicker, .Cursor = Input.Cursors.Hand}
                    If Me._calculation
                        AddHandler TryCast(cellControl, RadDateTimePicker).SelectionChanged, AddressOf Me.DoTimeDateCalculation
                    End If
                    cellControl.DateTimeWatermarkContent = "Enter time"
                    Me.GrdContent.ColumnDefinitions(Content.Id).Width = GridLength.Auto
                    StyleManager.SetTheme(cellControl, New Windows8Theme())
                    If Not String.IsNullOrEmpty(NewColumn)
                        Dim TimeString = NewColumn.Split(":").ToList
                        ' "hours:minutes" text becomes a TimeSpan with zero days and seconds, so
                        ' "14:30" gives 14 hours 30 minutes; Val turns non-numeric parts into 0.
                        TryCast(cellControl, RadDateTimePicker).SelectedTime = New TimeSpan(0, Val(TimeString(0)), Val(TimeString(1)), 0)
                        DoTimeDateCalculation(cellControl, Nothing)
                    End If

                    cellControl.Height = 20
                ElseIf Me._Columns.Values(Content.Id - 1) = "image"
                    ' After the prefix and the marker are removed, a positive number is taken as
                    ' an online id and shows the download picture, otherwise the blank one; the
                    ' same number becomes OnlineId in the tag below.
                    NewColumn = NewColumn.Replace("image/png;base64,", "")
                    NewColumn = NewColumn.Replace("<M|e|D|1|A>", "")
                    Dim NewImage As System.Windows.Controls.Image
                    If Val(NewColumn) > 0
                        NewImage = New Image()
                        NewImage.Cursor = Input.Cursors.Hand
                        NewImage.VerticalAlignment = VerticalAlignment.Stretch
                        NewImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\ClickDownload.png"))
                    Else
                        NewImage = New Image()
                        NewImage.Cursor = Input.Cursors.Hand
                        NewImage.VerticalAlignment = VerticalAlignment.Stretch
                        NewImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Blank.png"))

                    End If
                    AddHandler NewImage.MouseLeftButtonUp, AddressOf Me.ImageClicked
                    NewImage.MaxHeight = 115

                    cellControl = NewImage
                ElseIf Me._Columns.Values(Content.Id - 1) = "docusign"
                    ' Same handling as an image cell, but clicks go to SignClicked.
                    NewColumn = NewColumn.Replace("image/png;base64,", "")
                    NewColumn = NewColumn.Replace("<M|e|D|1|A>", "")
                    Dim NewImage As System.Windows.Controls.Image
                    If Val(NewColumn) > 0
                        NewImage = New Image()
                        NewImage.Cursor = Input.Cursors.Hand
                        NewImage.VerticalAlignment = VerticalAlignment.Stretch
                        NewImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\ClickDownload.png"))
                    Else
                        NewImage = New Image()
                        NewImage.Cursor = Input.Cursors.Hand
                        NewImage.VerticalAlignment = VerticalAlignment.Stretch
                        NewImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Blank.png"))

                    End If
                    AddHandler NewImage.MouseLeftButtonUp, AddressOf Me.SignClicked
                    NewImage.MaxHeight = 115

                    cellControl = NewImage
                ElseIf Me._Columns.Values(Content.Id - 1) = "subform"
                    ' The subform cell always shows the same icon; its text, minus the prefix, is
                    ' kept as FilledJson in the tag below.
                    NewColumn = NewColumn.Replace("image/png;base64,", "")
                    Dim NewImage As System.Windows.Controls.Image

                    NewImage = New Image()
                    NewImage.Cursor = Input.Cursors.Hand
                    NewImage.VerticalAlignment = VerticalAlignment.Stretch
                    NewImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Basic\Subform.png"))


                    AddHandler NewImage.MouseLeftButtonUp, AddressOf Me.SubformClicked
                    NewImage.MaxHeight = 30

                    cellControl = NewImage
                ElseIf Me._Columns.Values(Content.Id - 1) = "lookup"
                    ' _itemJson is parsed again for each lookup cell, and the JSON of this
                    ' column's entry under the control's ID, option, grid_columns is passed to the
                    ' lookup control.
                    Dim TableItemJson = JObject.Parse(Me._itemJson)
                    cellControl = New LookupDrownGridItem(TableItemJson.Item(Me.ID.ToString)("option")("grid_columns")(Content.Id - 1).ToString)
                    If Not Me.Lang Is Nothing
                        cellControl.Options.Clear()
                        For Each Item In Me.Lang.Columns(Content.Id - 1).Lookups
                            Dim infos As New List(Of String)
                            infos.Add(Item.Info1)
                            infos.Add(Item.Info2)
                            infos.Add(Item.Info3)
                            ' Each translated label maps to its three info values.
                            cellControl.Options.Add(Item.label, infos)
                        Next
                        ' ItemsSource is reset to Nothing before reassignment so the drop-down
                        ' rebinds even when Options is the collection it already shows;
                        ' DisplayMemberPath "Key" shows each label.
                        DirectCast(cellControl, LookupDrownGridItem).DdlContent.ItemsSource = Nothing
                        DirectCast(cellControl, LookupDrownGridItem).DdlContent.ItemsSource = cellControl.Options
                        DirectCast(cellControl, LookupDrownGridItem).DdlContent.DisplayMemberPath = "Key"
                    End If
                    DirectCast(cellControl, LookupDrownGridItem).SelectedItem = NewColumn
                Else
                    cellControl = New System.Windows.Controls.TextBox
                End If
                cellControl.Margin = New Thickness(5, 2, 5, 2)
                cellControl.SetValue(Grid.ColumnProperty, Content.Id)
                cellControl.SetValue(Grid.RowProperty, Coderow)
                ' Image cells get a GridImage tag with row, column, online id and, for subforms,
                ' the stored JSON. Other cells get a string key with spaces replaced by
                ' underscores: "<Row_1>Red apples" and "Unit price" give
                ' "<Row_1>Red_apples<Col>Unit_price", the same shape as the incoming names.
                If TypeOf cellControl Is Image
                    Dim SubValue As New GridImage
                    SubValue.MyTag = Me._rows.Item(Coderow - 1).Replace(" ", "_") & "<Col>" & Me._Columns.Keys.ElementAtOrDefault(Content.Id - 1).Replace(" ", "_")
                    SubValue.MyImage = New ImageList With {.OnlineId = Val(NewColumn)}
                    SubValue.Row = Me._rows(Coderow - 1)
                    SubValue.Column = Me._Columns.Keys(Content.Id - 1)
                    SubValue.FilledJson = ""
                    If Me._Columns.Values(Content.Id - 1) = "subform"
                        SubValue.FilledJson = NewColumn
                    End If

                    cellControl.Tag = SubValue
                Else
                    cellControl.Tag = Me._rows(Coderow - 1).Replace(" ", "_") & "<Col>" & Me._Columns.Keys.ElementAtOrDefault(Content.Id - 1).Replace(" ", "_")
                End If
                Me.GrdContent.Children.Add(cellControl)
            Next
        Next
        ' Once every row exists, each date and date-time picker in the grid, including those of
        ' earlier rows, is passed to DoTimeDateCalculation again.
        For Each child As Object In Me.GrdContent.Children
            If TypeOf child Is RadDatePicker
                DoTimeDateCalculation(child, Nothing)
            End If
            If TypeOf child Is RadDateTimePicker
                DoTimeDateCalculation(child, Nothing)
            End If

        Next

        If Not Me.Lang Is Nothing
        End If

    End Sub

End Class
