' Rebuilds one configurable grid element of the form designer from its saved JSON property and
' appends it, wrapped in a RadListBoxItem, to the designer's list box. readConfigurableGrid
' creates a ConfigrableGridControl and copies the grid-level settings (label, id, vertical layout,
' required, security, visibility, tooltip, read-only) onto its MyProperties panel. It then walks
' the "option" object: "grid_rows" restores row titles, and "grid_columns" builds ConfigGridSimple
' editors for each recognised column type. Column ids combine the grid's ElementId with a
' per-column index, and positionInGrid keeps those indices distinct within the grid. Subform
' columns record their default value in the class-level gridSubformIDs dictionary, and the
' finished grid is wired to ChangeConfigGridIDs before it is added.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Linq
Imports System.Web
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.ImageEditor
Imports System.Windows.Documents
Imports System.Windows.Media.Effects
Imports System.Net.Mail
Imports Telerik.Windows.Documents.Extensibility
Imports Telerik.Windows

Partial Public Class FormDesignReadJSON

    ''' <summary>
    ''' itm is the grid's JSON property: its name is the element id and its value holds the
    ''' settings. parentId is stored on the grid and also passed on to subform columns.
    ''' </summary>
    Private Sub readConfigurableGrid(ByVal itm As JProperty, ByRef controlStackPanel As RadListBox, ByVal forLanguages As Boolean, ByVal isEditingDisabled As Boolean, ByVal mainWindow As MainWindow, ByVal formControlsObj As FormsControls, ByVal tag As String, ByVal parentId As Integer)
        Dim gridItem As New ConfigrableGridControl(mainWindow, controlStackPanel, tag)
        gridItem.ForLanguages = forLanguages
        gridItem.MyProperties.ParentId = parentId
        ' Adding rows is on by default and stays on unless an "addRows" entry under "option" sets
        ' it otherwise.
        gridItem.MyProperties.CanAddRowCheckBox.IsChecked = True
        SetUserPermissions(gridItem.MyProperties.UserGroups, itm)
        gridItem.Label.Text = itm.Value("label")
        ' isForTemplateImport is a class-level flag. On template import the saved id is ignored
        ' and a new one is taken from GetNewID for this list. Otherwise the property name must
        ' parse as an integer, or CInt throws.
        If isForTemplateImport Then
            gridItem.ElementId = GetNewID(controlStackPanel)
        Else
            gridItem.ElementId = CInt(itm.Name)
        End If


        ' Tabs based on another element are read only for vertical grids. A "tabsBasedUponId" key
        ' on a horizontal grid is ignored.
        If itm.First("type") = "verticalGrid" Then
            gridItem.MyProperties.VerticalCheckBox.IsChecked = True
            If itm.First("tabsBasedUponId") IsNot Nothing Then
                gridItem.TabsBasedUponId = itm.First("tabsBasedUponId")
                gridItem.MyProperties.NumberofTabsCheckBox.IsChecked = True
            End If
        End If
        ' "required" and "security" are read without a Nothing check, so both keys must be
        ' present. A missing one raises an exception here, before the grid is added to the list.
        gridItem.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(itm.First("required").ToString)
        gridItem.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(itm.First("security").ToString)
        If itm.First("defaultVisibility") IsNot Nothing Then
            ' The keys from here on are optional and are applied only when present, so absent keys
            ' leave the control's defaults in place.
            gridItem.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(itm.First("defaultVisibility").ToString)
        End If
        If itm.First("DefaultHide") IsNot Nothing Then
            gridItem.MyProperties.HideCheckBox.IsChecked = CBool(itm.First("DefaultHide").ToString)
        End If

        If itm.First("bulkCopy") IsNot Nothing Then
            gridItem.MyProperties.BulkCopyCheckBox.IsChecked = itm.First("bulkCopy")
        End If

        ' Only the presence of "includeIfHidden" is tested, so the box is checked whatever value
        ' the key holds, including false.
        gridItem.MyProperties.IncludeIfNotVisible.IsChecked = itm.First("includeIfHidden") IsNot Nothing

        If itm.First("tooltip") IsNot Nothing Then
            gridItem.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            gridItem.MyProperties.MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
        End If

        If itm.First("isReadOnly") IsNot Nothing Then
            gridItem.MyProperties.IsReadOnlyCheckBox.IsChecked = itm.First("isReadOnly")
        End If

        ' "option" must be a JSON object, because each child is read as a JProperty and dispatched
        ' on its name.
        For Each item As JProperty In itm.Value("option")
            If item.Name = "addRows" Then
                gridItem.MyProperties.CanAddRowCheckBox.IsChecked = item.Value
            End If
            If item.Name = "preventDeleting" Then
                gridItem.MyProperties.PreventDeleteCheckBox.IsChecked = item.Value
            End If
            If item.Name = "grid_rows" Then
                ' counter is the position of the row text box that receives the next title. It
                ' advances for every row, whether or not the title was written.
                Dim counter As Integer = 0
                For Each subitem As JObject In item.Value
                    ' The row count goes up by one per saved row, so three saved rows add three to
                    ' the spinner.
                    gridItem.MyProperties.RowsNumericUpDown.Value = gridItem.MyProperties.RowsNumericUpDown.Value + 1
                    ' A title is written only if RowsStackPanel already has children. A failing
                    ' cast, an out-of-range position or a missing "title" is caught, and that row
                    ' keeps its text.
                    If gridItem.MyProperties.RowsStackPanel.Children.Count > 0 Then
                        Try
                            CType(gridItem.MyProperties.RowsStackPanel.Children(counter), TextBox).Text = subitem.Property("title").Value
                        Catch ex As Exception

                        End Try
                    End If
                    counter = counter + 1
                Next
            ElseIf item.Name = "grid_columns" Then
                ' Records the index of every column handled so far in this grid. It is filled even
                ' for types that add no column.
                Dim positionInGrid As New List(Of Integer)()
                For Each subitem As JObject In item.Value
                    Dim type = subitem.Property("type").Value
                    Dim colName = subitem.Property("name").Value
                    Dim index = 0
                    Dim requiredValue As Boolean = False
                    If subitem.Property("id") IsNot Nothing Then
                        ' An id such as "12.3" splits into "12" and "3", giving index 3. An id
                        ' with no dot gives index 0.
                        Dim words As String() = subitem.Property("id").Value.ToString().Split(New Char() {"."c})
                        If words.Count() > 1 Then
                            index = CInt(words(1))
                        Else
                            index = 0
                        End If
                    Else
                        ' Without an id, the column takes the next position: with two columns
                        ' already in the panel, index becomes 3.
                        index = gridItem.MyProperties.ColumnsStackPanel.Children.Count + 1
                    End If
                    ' Steps past indices already taken in this grid, and skips multiples of 10
                    ' while doing so. The id is later parsed as a double, so "12.10" would equal
                    ' "12.1". For example, if indices 8 and 9 are used, a column asking for 8 ends
                    ' at 11.
                    Do While positionInGrid.Any(Function(i) i = index)
                        index = index + 1
                        If index Mod 10 = 0 Then
                            index = index + 1
                        End If
                    Loop
                    If subitem.Property("required") IsNot Nothing Then
                        ' Columns without "required" are not required.
                        requiredValue = subitem.Property("required").Value
                    End If
                    If type = "input" Then
                        ' Every column's id is the string ElementId & "." & index parsed with the
                        ' invariant culture: grid 12 with index 3 gives 12.3. This holds whatever
                        ' the machine's decimal separator is.
                        Dim configSimpItem = New ConfigGridSimple(gridItem.MyProperties.ColumnsStackPanel, ConfigGridSimple.MyType.Text,, Nothing, Convert.ToDouble(gridItem.ElementId & "." & index, System.Globalization.CultureInfo.InvariantCulture))
                        ' Each column removed from the panel triggers ReassignIDs on the grid's
                        ' properties.
                        AddHandler configSimpItem.ItemRemoved, AddressOf gridItem.MyProperties.ReassignIDs
                        configSimpItem.ColumnNameTextBox.Text = colName
                        If subitem.Property("rule") IsNot Nothing Then
                            configSimpItem.LengthNumericUpDown.Value = subitem.Property("rule").Value
                            ' The length limit counts as active only when the saved rule is above
                            ' zero. A rule of 0 leaves the option unchecked.
                            If configSimpItem.LengthNumericUpDown.Value > 0 Then
                                configSimpItem.LengthOption.IsChecked = True
                            End If
                        End If
                        configSimpItem.RequiredCheckBox.IsChecked = requiredValue
                        gridItem.MyProperties.ColumnsStackPanel.Children.Add(configSimpItem)
                        If subitem.Property("isReadOnly") IsNot Nothing Then
                            configSimpItem.ReadOnlyCheckBox.IsChecked = subitem.Property("isReadOnly").Value
                        End If
                    ElseIf type = "date" Then
                        Dim calcitem As New CalculationItem()
                        ' Children.Count is read before this column is added, so the calculation
                        ' item's Index equals the position the column is about to take.
                        calcitem.Index = gridItem.MyProperties.ColumnsStackPanel.Children.Count
                        calcitem.IsDate = True
                        calcitem.IsDateTimeCalc = True
                        gridItem.MyProperties.CalculationItems.Add(calcitem)
                        ' Date columns register a calculation item marked as a date, but the
                        ' editor itself receives Nothing in place of one.
                        Dim configSimpItem = New ConfigGridSimple(gridItem.MyProperties.ColumnsStackPanel, ConfigGridSimple.MyType.Datey,, Nothing, Convert.ToDouble(gridItem.ElementId & "." & index, System.Globalization.CultureInfo.InvariantCulture))
                        AddHandler configSimpItem.ItemRemoved, AddressOf gridItem.MyProperties.ReassignIDs
                        configSimpItem.ColumnNameTextBox.Text = colName
                        configSimpItem.RequiredCheckBox.IsChecked = requiredValue
                        gridItem.MyProperties.ColumnsStackPanel.Children.Add(configSimpItem)

                    ElseIf type = "time" Then
                        Dim calcitem As New CalculationItem()
                        ' Time columns register a calculation item for date/time calculations
                        ' without the date flag. As with dates, the editor receives Nothing.
                        calcitem.Index = gridItem.MyProperties.ColumnsStackPanel.Children.Count
                        calcitem.IsDateTimeCalc = True
                        gridItem.MyProperties.CalculationItems.Add(calcitem)
                        Dim configSimpItem = New ConfigGridSimple(gridItem.MyProperties.ColumnsStackPanel, ConfigGridSimple.MyType.Timey,, Nothing, Convert.ToDouble(gridItem.ElementId & "." & index, System.Globalization.CultureInfo.InvariantCulture))
                        AddHandler configSimpItem.ItemRemoved, AddressOf gridItem.MyProperties.ReassignIDs
                        configSimpItem.ColumnNameTextBox.Text = colName
                        configSimpItem.RequiredCheckBox.IsChecked = requiredValue
                        gridItem.MyProperties.ColumnsStackPanel.Children.Add(configSimpItem)

                    ElseIf type = "image" Then

                        Dim configSimpItem = New ConfigGridSimple(gridItem.MyProperties.ColumnsStackPanel, ConfigGridSimple.MyType.Photo,, Nothing, Convert.ToDouble(gridItem.ElementId & "." & index, System.Globalization.CultureInfo.InvariantCulture))
                        AddHandler configSimpItem.ItemRemoved, AddressOf gridItem.MyProperties.ReassignIDs
                        configSimpItem.ColumnNameTextBox.Text = colName
                        If subitem.Property("numberOfImages") IsNot Nothing Then
                            ' The image count is restored only when "numberOfImages" is present,
                            ' so otherwise the editor's default applies.
                            configSimpItem.ImagesNumericUpDown.Value = subitem.Property("numberOfImages").Value
                        End If
                        configSimpItem.RequiredCheckBox.IsChecked = requiredValue
                        gridItem.MyProperties.ColumnsStackPanel.Children.Add(configSimpItem)
                    ElseIf type = "docusign" Then

                        Dim configSimpItem = New ConfigGridSimple(gridItem.MyProperties.ColumnsStackPanel, ConfigGridSimple.MyType.Sign,, Nothing, Convert.ToDouble(gridItem.ElementId & "." & index, System.Globalization.CultureInfo.InvariantCulture))
                        AddHandler configSimpItem.ItemRemoved, AddressOf gridItem.MyProperties.ReassignIDs
                        configSimpItem.ColumnNameTextBox.Text = colName
                        configSimpItem.RequiredCheckBox.IsChecked = requiredValue
                        gridItem.MyProperties.ColumnsStackPanel.Children.Add(configSimpItem)


                    ElseIf type = "numeric" Then
                        Dim calcitem As New CalculationItem()
                        ' The new calculation item is appended and then passed to the editor
                        ' through CalculationItems.Last, so the editor and the list share it.
                        calcitem.Index = gridItem.MyProperties.ColumnsStackPanel.Children.Count
                        gridItem.MyProperties.CalculationItems.Add(calcitem)
                        Dim configSimpItem = New ConfigGridSimple(gridItem.MyProperties.ColumnsStackPanel, ConfigGridSimple.MyType.Numeric,, gridItem.MyProperties.CalculationItems.Last, Convert.ToDouble(gridItem.ElementId & "." & index, System.Globalization.CultureInfo.InvariantCulture))
                        AddHandler configSimpItem.ItemRemoved, AddressOf gridItem.MyProperties.ReassignIDs
                        configSimpItem.ColumnNameTextBox.Text = colName
                        configSimpItem.RequiredCheckBox.IsChecked = requiredValue
                        ' If "sum", "hasFormula", "formula" or "rounded" is missing, reading its
                        ' Value throws. The exception is caught, so the remaining settings in this
                        ' block are skipped, but the column is still added below.
                        Try
                            If subitem.Property("rule") IsNot Nothing Then
                                configSimpItem.DecimalNumericUpDown.Value = subitem.Property("rule").Value
                            End If
                            configSimpItem.IsSummedCheckBox.IsChecked = subitem.Property("sum").Value
                            configSimpItem.HasFormulaCheckBox.IsChecked = subitem.Property("hasFormula").Value
                            configSimpItem.FormulaTextBlock.Text = subitem.Property("formula").Value
                            ' A rounded value of -1 means rounding is off. Val("-1") gives -1, the
                            ' difference is 0, and the box is unchecked. Any other value, such as
                            ' 2, checks the box and becomes the rounding value.
                            If Math.Abs(Val(subitem.Property("rounded").Value.ToString()) - -1) < 0.000001 Then
                                configSimpItem.IsRoundedCheckBox.IsChecked = False
                            Else
                                configSimpItem.IsRoundedCheckBox.IsChecked = True
                                configSimpItem.IsRoundedValue.Value = subitem.Property("rounded").Value
                            End If
                            If subitem.Property("isReadOnly") IsNot Nothing Then
                                configSimpItem.ReadOnlyCheckBox.IsChecked = subitem.Property("isReadOnly").Value
                            End If
                            If configSimpItem.HasFormulaCheckBox.IsChecked Then
                                ' The formula is validated only after its text and flags are
                                ' restored, since it runs on the loaded state.
                                configSimpItem.ValidateCalc()
                            End If
                        Catch ex As Exception

                        End Try


                        gridItem.MyProperties.ColumnsStackPanel.Children.Add(configSimpItem)
                    ElseIf type = "datetimecalc" Then

                        Dim calcitem As New CalculationItem()
                        calcitem.Index = gridItem.MyProperties.ColumnsStackPanel.Children.Count
                        gridItem.MyProperties.CalculationItems.Add(calcitem)
                        ' Date/time calculation columns, like currency columns, also receive the
                        ' grid's properties object besides their calculation item.
                        Dim configSimpItem = New ConfigGridSimple(gridItem.MyProperties.ColumnsStackPanel, ConfigGridSimple.MyType.DateTimeCalc, gridItem.MyProperties, gridItem.MyProperties.CalculationItems.Last, Convert.ToDouble(gridItem.ElementId & "." & index, System.Globalization.CultureInfo.InvariantCulture))
                        AddHandler configSimpItem.ItemRemoved, AddressOf gridItem.MyProperties.ReassignIDs

                        configSimpItem.ColumnNameTextBox.Text = colName
                        ' Output units from days to years select the date mode, and seconds to
                        ' hours select the time mode. Any other value, or a missing key, leaves
                        ' both modes unchanged.
                        Select Case subitem.Property("output")
                            Case "days"
                                configSimpItem.DateRadioButton.IsChecked = True
                                configSimpItem.OptionDays.IsChecked = True
                            Case "weeks"
                                configSimpItem.DateRadioButton.IsChecked = True
                                configSimpItem.OptionWeeks.IsChecked = True
                            Case "months"
                                configSimpItem.DateRadioButton.IsChecked = True
                                configSimpItem.OptionMonths.IsChecked = True
                            Case "years"
                                configSimpItem.DateRadioButton.IsChecked = True
                                configSimpItem.OptionYears.IsChecked = True
                            Case "seconds"
                                configSimpItem.TimeRadioButton.IsChecked = True
                                configSimpItem.OptionSeconds.IsChecked = True
                            Case "minutes"
                                configSimpItem.TimeRadioButton.IsChecked = True
                                configSimpItem.OptionMinutes.IsChecked = True
                            Case "hours"
                                configSimpItem.TimeRadioButton.IsChecked = True
                                configSimpItem.OptionHours.IsChecked = True
                        End Select

                        Try
                            If subitem.Property("rule") IsNot Nothing Then
                                configSimpItem.DecimalNumericUpDown.Value = subitem.Property("rule").Value
                            End If
                            configSimpItem.IsSummedCheckBox.IsChecked = subitem.Property("sum").Value
                            configSimpItem.HasFormulaCheckBox.IsChecked = subitem.Property("hasFormula").Value
                            configSimpItem.FormulaTextBlock.Text = subitem.Property("formula").Value
                            ' Every "+" in the saved formula is shown as "-", so "a+b" is
                            ' displayed as "a-b".
                            configSimpItem.FormulaTextBlock.Text = configSimpItem.FormulaTextBlock.Text.Replace("+", "-")
                            If Math.Abs(Val(subitem.Property("rounded").Value.ToString()) - -1) < 0.000001 Then
                                configSimpItem.IsRoundedCheckBox.IsChecked = False
                            Else
                                configSimpItem.IsRoundedCheckBox.IsChecked = True
                                configSimpItem.IsRoundedValue.Value = subitem.Property("rounded").Value
                            End If
                            If configSimpItem.HasFormulaCheckBox.IsChecked Then
                                configSimpItem.ValidateCalc()
                            End If
                        Catch ex As Exception

                        End Try
                        ' Required and the add to the panel sit outside the Try, so they still
                        ' happen when a setting inside it fails.
                        configSimpItem.RequiredCheckBox.IsChecked = requiredValue
                        gridItem.MyProperties.ColumnsStackPanel.Children.Add(configSimpItem)
                    ElseIf type = "currency" Then
                        ' Each option entry whose "currency" is not Nothing produces a currency
                        ' column. All columns built here use the same index, and so the same
                        ' derived id.
                        For Each curItem As JObject In subitem.Property("option")
                            Dim currency As String = CStr(curItem.Property("currency").Value)
                            If Not currency Is Nothing Then
                                Dim calcitem As New CalculationItem()
                                calcitem.Index = gridItem.MyProperties.ColumnsStackPanel.Children.Count
                                gridItem.MyProperties.CalculationItems.Add(calcitem)
                                Dim configSimpItem = New ConfigGridSimple(gridItem.MyProperties.ColumnsStackPanel, ConfigGridSimple.MyType.Currency, gridItem.MyProperties, gridItem.MyProperties.CalculationItems.Last, Convert.ToDouble(gridItem.ElementId & "." & index, System.Globalization.CultureInfo.InvariantCulture))
                                AddHandler configSimpItem.ItemRemoved, AddressOf gridItem.MyProperties.ReassignIDs
                                configSimpItem.ColumnNameTextBox.Text = colName
                                If subitem.Property("rule") IsNot Nothing Then
                                    configSimpItem.DecimalNumericUpDown.Value = subitem.Property("rule").Value
                                End If
                                ' SetCurrency maps the currency value to the combo box position
                                ' that is selected.
                                configSimpItem.CurrencyComboBox.SelectedIndex = formControlsObj.SetCurrency(currency)
                                Try
                                    configSimpItem.IsSummedCheckBox.IsChecked = subitem.Property("sum").Value
                                    configSimpItem.HasFormulaCheckBox.IsChecked = subitem.Property("hasFormula").Value
                                    configSimpItem.FormulaTextBlock.Text = subitem.Property("formula").Value
                                    If Math.Abs(Val(subitem.Property("rounded").Value.ToString()) - -1) < 0.000001 Then
                                        configSimpItem.IsRoundedCheckBox.IsChecked = False
                                    Else
                                        configSimpItem.IsRoundedCheckBox.IsChecked = True
                                        configSimpItem.IsRoundedValue.Value = subitem.Property("rounded").Value
                                    End If
                                    If configSimpItem.HasFormulaCheckBox.IsChecked Then
                                        configSimpItem.ValidateCalc()
                                    End If
                                Catch ex As Exception

                                End Try

                                configSimpItem.RequiredCheckBox.IsChecked = requiredValue
                                ' The currency column is added even when its Try block failed
                                ' partway.
                                gridItem.MyProperties.ColumnsStackPanel.Children.Add(configSimpItem)
                            End If
                        Next
                    ElseIf type = "selectGroup" Then

                        Dim configSimpItem = New ConfigGridSimple(gridItem.MyProperties.ColumnsStackPanel, ConfigGridSimple.MyType.Selection,, Nothing, Convert.ToDouble(gridItem.ElementId & "." & index, System.Globalization.CultureInfo.InvariantCulture))
                        AddHandler configSimpItem.ItemRemoved, AddressOf gridItem.MyProperties.ReassignIDs
                        configSimpItem.ColumnNameTextBox.Text = colName
                        ' "child" holds the choices of the selection. Only children of type
                        ' "select" fill text boxes.
                        Dim children = subitem.Property("child").Value
                        Dim childCounter = 0

                        ' The count is set before the loop, because the loop addresses
                        ' RowsStackPanel.Children by position. No Try guards this loop, so a bad
                        ' cast or position raises an exception out of the method.
                        configSimpItem.RowsNumericUpDown.Value = Enumerable.Count(children)
                        For Each child As JObject In children
                            If (child.Property("type").Value = "select") Then
                                ' childCounter counts only "select" children, so a child of
                                ' another type does not use up a text box.
                                CType(configSimpItem.RowsStackPanel.Children(childCounter), TextBox).Text = child.Property("label").Value
                                childCounter += 1
                            End If
                        Next
                        configSimpItem.RequiredCheckBox.IsChecked = requiredValue
                        gridItem.MyProperties.ColumnsStackPanel.Children.Add(configSimpItem)
                    ElseIf type = "lookup" Then

                        Dim configSimpItem = New ConfigGridSimple(gridItem.MyProperties.ColumnsStackPanel, ConfigGridSimple.MyType.Lookup,, Nothing, Convert.ToDouble(gridItem.ElementId & "." & index, System.Globalization.CultureInfo.InvariantCulture))
                        AddHandler configSimpItem.ItemRemoved, AddressOf gridItem.MyProperties.ReassignIDs
                        configSimpItem.ColumnNameTextBox.Text = colName
                        Dim children = subitem.Property("child").Value
                        Dim childCounter = 0

                        configSimpItem.RowsNumericUpDown.Value = Enumerable.Count(children)
                        For Each child As JObject In children
                            Dim lookupItem = New LookupDropdownItem()
                            lookupItem.SelectName = child("label").ToString()
                            ' The lookup's "option" object is keyed by position as strings ("0",
                            ' "1", …). Entry n supplies info1–info3 for the nth child.
                            Dim optionInfo As JObject = subitem("option")(childCounter.ToString())

                            lookupItem.Type1 = optionInfo.Property("info1").Value
                            lookupItem.Type2 = optionInfo.Property("info2").Value
                            lookupItem.Type3 = optionInfo.Property("info3").Value

                            configSimpItem.MyItems.Add(lookupItem)
                            childCounter = childCounter + 1
                        Next

                        configSimpItem.RequiredCheckBox.IsChecked = requiredValue
                        gridItem.MyProperties.ColumnsStackPanel.Children.Add(configSimpItem)
                    ElseIf type = "subform" Then
                        Dim configSimpItem = New ConfigGridSimple(gridItem.MyProperties.ColumnsStackPanel, ConfigGridSimple.MyType.Subform,, Nothing, Convert.ToDouble(gridItem.ElementId & "." & index, System.Globalization.CultureInfo.InvariantCulture), parentId)
                        AddHandler configSimpItem.ItemRemoved, AddressOf gridItem.MyProperties.ReassignIDs
                        configSimpItem.ColumnNameTextBox.Text = colName
                        configSimpItem.RequiredCheckBox.IsChecked = requiredValue
                        ' SubFid is a class-level field and ends up holding the default value of
                        ' the last subform column read.
                        SubFid = subitem.Property("default_value").Value
                        ' The dictionary is keyed by the column's ID, so a repeated ID overwrites
                        ' the stored default value instead of failing on Add.
                        If gridSubformIDs.ContainsKey(configSimpItem.ID) Then
                            gridSubformIDs(configSimpItem.ID) = SubFid
                        Else
                            gridSubformIDs.Add(configSimpItem.ID, subitem.Property("default_value").Value)
                        End If
                        gridItem.MyProperties.ColumnsStackPanel.Children.Add(configSimpItem)
                    ElseIf type = "observer" Then

                        Dim configSimpItem = New ConfigGridSimple(gridItem.MyProperties.ColumnsStackPanel, ConfigGridSimple.MyType.GridRowObserver,, Nothing, Convert.ToDouble(gridItem.ElementId & "." & index, System.Globalization.CultureInfo.InvariantCulture))
                        AddHandler configSimpItem.ItemRemoved, AddressOf gridItem.MyProperties.ReassignIDs
                        configSimpItem.ColumnNameTextBox.Text = colName
                        ' Observer columns are loaded with no conditional logic.
                        configSimpItem.ConfigConditionalLogic = Nothing
                        If subitem.Property("observableGridRow") IsNot Nothing Then
                            ' The observed row is restored only when "observableGridRow" is
                            ' present.
                            configSimpItem.ObservableTextBox.Text = subitem.Property("observableGridRow").Value
                        End If

                        configSimpItem.RequiredCheckBox.IsChecked = requiredValue


                        gridItem.MyProperties.ColumnsStackPanel.Children.Add(configSimpItem)

                    End If
                    ' The index is recorded after every column, including unrecognised types, so
                    ' later columns cannot reuse it.
                    positionInGrid.Add(index)
                Next
            End If
        Next

        ' Attached only after all columns exist, so building the columns does not reach
        ' ChangeConfigGridIDs through this handler.
        AddHandler gridItem.MyProperties.UpdateConfigIDs, AddressOf ChangeConfigGridIDs
        ' Runs once, after every column is in the panel, so the conditional items see the complete
        ' set of columns.
        gridItem.MyProperties.ProcessAllConditionalItems()
        If isEditingDisabled Then
            ' When editing is disabled, the grid's properties panel stops receiving mouse input
            ' but stays visible with its loaded values.
            gridItem.MyProperties.IsHitTestVisible = False
        End If

        ' The grid is added to the designer list last, only after its properties and columns are
        ' fully restored.
        controlStackPanel.Items.Add(New RadListBoxItem() With {.Content = gridItem})
    End Sub


End Class
