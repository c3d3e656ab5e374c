' Turns two kinds of designer items, a configurable grid and an additional photo field, into
' ControlsClass records for the saved form definition. Each validator casts the item's Content to
' its control type and reads the property panel. On bad input it shows an error toast, re-selects
' the offending item in ControlStackPanel and returns Nothing; otherwise it returns a filled
' record. Both validators share MainWindow state: id hands out element ids to items that still
' hold zero, and controlCount supplies each record's order. Callers must treat a Nothing result as
' a failed validation.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports Newtonsoft.Json
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.Input
Imports RichTextBoxControl
Imports Themes

Partial Public Class MainWindow
    Inherits System.Windows.Controls.UserControl
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Builds the grid record in stages: label, element id and order, grid kind and tab source,
    ''' flags and tooltip, then rows, then one GridColumns entry per column editor, and finally a
    ''' duplicate check on column names. The first failing check returns Nothing. The element id
    ''' taken earlier stays on the item even when a later check fails, so the next save reuses it
    ''' rather than drawing a new one.
    ''' </summary>
    Private Function ValidateConfigurableGridControl(items As Object) As ControlsClass

        Dim TempControlClass As New ControlsClass

        ' An empty label stops validation at once. IsLabelChanged is reset to False on this
        ' failure and on the duplicate row and column failures, but not on the tab-source or
        ' column-label failures.
        If CType(items.Content, ConfigrableGridControl).Label.Text <> "" Then
            TempControlClass.label = CType(items.Content, ConfigrableGridControl).Label.Text
        Else
            ToastMessage.ShowErrorToast("Error", "Please enter label name for Configurable Grid field")
            ControlStackPanel.SelectedItem = items
            IsLabelChanged = False
            Return Nothing
        End If

        ' A zero ElementId means the item has not yet been given an id. It takes the shared
        ' counter, which then advances. For example, with id = 7 the grid gets 7 and id becomes 8.
        ' On later saves the non-zero ElementId is kept, so a grid's id is stable across saves.
        If CType(items.Content, ConfigrableGridControl).ElementId = 0 Then
            CType(items.Content, ConfigrableGridControl).ElementId = id
            id += 1
        End If

        TempControlClass.Id = CType(items.Content, ConfigrableGridControl).ElementId
        ' The order is the controlCount value before this control. The counter is only incremented
        ' near the end, after every check has passed, so a rejected grid does not use up an order
        ' slot.
        TempControlClass.order = controlCount
        TempControlClass.bulkCopy = CType(items.content, ConfigrableGridControl).MyProperties.BulkCopyCheckBox.IsChecked
        TempControlClass.DefaultHide = CType(items.Content, ConfigrableGridControl).MyProperties.HideCheckBox.IsChecked
        ' A vertical grid is written with the literal type "verticalGrid", while a normal grid
        ' uses the enum name. Only vertical grids can take their tab count from a numeric control,
        ' and only when NumberofTabsCheckBox is checked.
        If CType(items.content, ConfigrableGridControl).MyProperties.VerticalCheckBox.IsChecked Then
            TempControlClass.type = "verticalGrid"
            If CType(items.Content, ConfigrableGridControl).MyProperties.NumberofTabsCheckBox.IsChecked Then
                If CType(items.Content, ConfigrableGridControl).MyProperties.NumericControls.SelectedItem IsNot Nothing Then
                    ' The numeric control is looked up from both the selected index and the
                    ' selected TextBlock's text. A result of -1 is treated as a stale selection
                    ' and rejected, so the user must pick the numeric control again.
                    Dim retVal = GetNumericControlId(CType(items.Content, ConfigrableGridControl).MyProperties.NumericControls.SelectedIndex, CType(CType(items.Content, ConfigrableGridControl).MyProperties.NumericControls.SelectedItem, TextBlock).Text, ControlStackPanel)
                    If retVal <> -1 Then
                        TempControlClass.tabsBasedUponId = retVal
                    Else
                        ToastMessage.ShowErrorToast("Error", "Please correct the numeric selection, numeric inputs have changed.")
                        ControlStackPanel.SelectedItem = items
                        Return Nothing
                    End If
                Else
                    ToastMessage.ShowErrorToast("Error", "Please enter numeric control the number of tabs is based upon.")
                    ControlStackPanel.SelectedItem = items
                    Return Nothing
                End If
            End If
        Else
            TempControlClass.type = ControlType.configurableGrid.ToString
        End If

        ' SetBooleanValue and SetDefaultVisibility convert the nullable checkbox states into the
        ' record's own representation. The other flags are copied straight from IsChecked.
        TempControlClass.required = SetBooleanValue(CType(items.Content, ConfigrableGridControl).MyProperties.RequiredCheckBox.IsChecked)
        TempControlClass.security = SetBooleanValue(CType(items.Content, ConfigrableGridControl).MyProperties.SecurityCheckBox.IsChecked)
        TempControlClass.defaultVisibility = SetDefaultVisibility(CType(items.Content, ConfigrableGridControl).MyProperties.ShowByDefaultCheckBox.IsChecked)
        TempControlClass.includeIfHidden = CType(items.content, ConfigrableGridControl).MyProperties.IncludeIfNotVisible.IsChecked
        TempControlClass.isReadOnly = CType(items.Content, ConfigrableGridControl).MyProperties.IsReadOnlyCheckBox.IsChecked
        ' The outer test also lets an indeterminate (Nothing) checkbox through, but the inner test
        ' then requires IsChecked IsNot Nothing. In effect a tooltip is stored only when the box
        ' is checked and the text is non-empty; otherwise tooltip keeps its default.
        If CType(items.Content, ConfigrableGridControl).MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True Or
            CType(items.Content, ConfigrableGridControl).MyProperties.MyTooltip.ToolTipCheckBox.IsChecked Is Nothing Then
            If CType(items.Content, ConfigrableGridControl).MyProperties.MyTooltip.txtTooltip.Text <> "" And CType(items.Content, ConfigrableGridControl).MyProperties.MyTooltip.ToolTipCheckBox.IsChecked IsNot Nothing Then
                TempControlClass.tooltip = CType(items.Content, ConfigrableGridControl).MyProperties.MyTooltip.txtTooltip.Text
            End If
        End If

        ' Grid content is not stored as child controls. Rows and columns go into the optionList
        ' that is attached at the end.
        TempControlClass.child = Nothing

        Dim options As New ControlsClass.optionList
        options.addRows = CType(items.Content, ConfigrableGridControl).MyProperties.CanAddRowCheckBox.IsChecked
        options.preventDeleting = CType(items.Content, ConfigrableGridControl).MyProperties.PreventDeleteCheckBox.IsChecked
        'will save grid rows here!
        Dim tempList = New List(Of String)
        ' Row names are trimmed before the duplicate check, so " Day 1" and "Day 1" collide. Empty
        ' rows are not rejected on their own, but two blank rows count as a duplicate. Each row's
        ' name and title are both set to the trimmed text.
        For Each row As TextBox In CType(items.Content, ConfigrableGridControl).MyProperties.RowsStackPanel.Children
            Dim tempName As String = row.Text.Trim
            If tempList.Contains(tempName) Then
                ToastMessage.ShowErrorToast("Error", "The row name '" + tempName + "' has been used more than once." + vbCrLf +
                                            "Please use unique names for each row (" + TempControlClass.label + ")")
                ControlStackPanel.SelectedItem = items
                IsLabelChanged = False
                Return Nothing
            Else
                tempList.Add(tempName)
                Dim tempRow = New ControlsClass.GridItems
                tempRow.name = tempName
                tempRow.title = tempName
                options.grid_Rows.Add(tempRow)
            End If
        Next

        'locate column info
        For Each Column As ConfigGridSimple In CType(items.Content, ConfigrableGridControl).MyProperties.ColumnsStackPanel.Children

            ' Only null or empty labels are rejected; a label of spaces passes. Column labels are
            ' not trimmed, unlike row names, so "Qty" and "Qty " are treated as different names by
            ' the later duplicate check.
            If String.IsNullOrEmpty(Column.ColumnNameTextBox.Text) Then
                ToastMessage.ShowErrorToast("Error", "Please enter label name for all Configurable Grid columns")
                ControlStackPanel.SelectedItem = items
                Return Nothing
            Else
                'add in grid column
                Dim tempColumn = New ControlsClass.GridColumns
                ' The column editor's own ID is carried over so that a saved column keeps its
                ' identity.
                tempColumn.id = Column.ID
                ' Each editor type fills its own subset of fields and a fixed type string. The If
                ' chain has no Else, so an editor whose MyOwnType matches no branch adds no column
                ' and raises no error.
                If Column.MyOwnType = ConfigGridSimple.MyType.Text Then
                    tempColumn.name = Column.ColumnNameTextBox.Text
                    tempColumn.title = Column.ColumnNameTextBox.Text
                    tempColumn.option = Nothing
                    tempColumn.type = "input"
                    tempColumn.required = Column.RequiredCheckBox.IsChecked
                    ' A maximum length is stored in rule only while the length spinner is enabled;
                    ' otherwise rule keeps its default.
                    If Column.LengthNumericUpDown.IsEnabled Then tempColumn.rule = Column.LengthNumericUpDown.Value
                    tempColumn.child = Nothing
                    options.grid_Columns.Add(tempColumn)
                    tempColumn.isReadOnly = Column.ReadOnlyCheckBox.IsChecked
                ElseIf Column.MyOwnType = ConfigGridSimple.MyType.Numeric Then
                    tempColumn.name = Column.ColumnNameTextBox.Text
                    tempColumn.title = Column.ColumnNameTextBox.Text
                    tempColumn.option = Nothing
                    tempColumn.type = "numeric"
                    tempColumn.required = Column.RequiredCheckBox.IsChecked
                    tempColumn.child = Nothing
                    tempColumn.sum = Column.IsSummedCheckBox.IsChecked
                    ' For numeric columns, rule holds the DecimalNumericUpDown value, and sum and
                    ' hasFormula copy their checkboxes.
                    tempColumn.rule = Column.DecimalNumericUpDown.Value
                    tempColumn.hasFormula = Column.HasFormulaCheckBox.IsChecked
                    ' rounded is -1 unless the column has a formula and rounding is checked, in
                    ' which case it takes IsRoundedValue. The currency branch repeats the same
                    ' rule.
                    If tempColumn.hasFormula Then
                        tempColumn.formula = Column.FormulaTextBlock.Text
                        If Column.IsRoundedCheckBox.IsChecked Then
                            tempColumn.rounded = Column.IsRoundedValue.Value
                        Else
                            tempColumn.rounded = -1
                        End If
                    Else
                        tempColumn.rounded = -1
                    End If

                    options.grid_Columns.Add(tempColumn)
                    tempColumn.isReadOnly = Column.ReadOnlyCheckBox.IsChecked
                ElseIf Column.MyOwnType = ConfigGridSimple.MyType.Currency Then
                    tempColumn.name = Column.ColumnNameTextBox.Text
                    tempColumn.title = Column.ColumnNameTextBox.Text
                    tempColumn.option = Nothing
                    ' The currency column gets its own OptionGrid, whose currency comes from
                    ' getCurrency applied to the combo box's selected index.
                    Dim currencyOption = New ControlsClass.OptionGrid
                    currencyOption.currency = getCurrency(Column.CurrencyComboBox.SelectedIndex)
                    tempColumn.option = currencyOption
                    tempColumn.type = "currency"
                    tempColumn.required = Column.RequiredCheckBox.IsChecked
                    tempColumn.child = Nothing
                    tempColumn.rule = Column.DecimalNumericUpDown.Value
                    tempColumn.sum = Column.IsSummedCheckBox.IsChecked
                    tempColumn.hasFormula = Column.HasFormulaCheckBox.IsChecked
                    If tempColumn.hasFormula Then
                        tempColumn.formula = Column.FormulaTextBlock.Text
                        If Column.IsRoundedCheckBox.IsChecked Then
                            tempColumn.rounded = Column.IsRoundedValue.Value
                        Else
                            tempColumn.rounded = -1
                        End If
                    Else
                        tempColumn.rounded = -1
                    End If

                    options.grid_Columns.Add(tempColumn)
                ElseIf Column.MyOwnType = ConfigGridSimple.MyType.Selection Then
                    tempColumn.name = Column.ColumnNameTextBox.Text
                    tempColumn.title = Column.ColumnNameTextBox.Text
                    tempColumn.option = Nothing

                    ' Each option row becomes a "select" child whose order is its zero-based
                    ' position as a string. Three rows give orders "0", "1" and "2". Option texts
                    ' are neither trimmed nor checked for duplicates.
                    Dim childList = New List(Of ControlsClass.ChildControls)
                    Dim innerCount As Integer = 0
                    For Each row As TextBox In Column.RowsStackPanel.Children
                        Dim tempChild As New ControlsClass.ChildControls
                        tempChild.label = row.Text
                        tempChild.order = innerCount.ToString
                        tempChild.type = "select"
                        childList.Add(tempChild)
                        innerCount += 1
                    Next

                    tempColumn.option = Nothing
                    tempColumn.type = "selectGroup"
                    tempColumn.required = Column.RequiredCheckBox.IsChecked
                    tempColumn.child = childList
                    options.grid_Columns.Add(tempColumn)
                ElseIf Column.MyOwnType = ConfigGridSimple.MyType.Datey Then
                    tempColumn.name = Column.ColumnNameTextBox.Text
                    tempColumn.title = Column.ColumnNameTextBox.Text
                    tempColumn.option = Nothing
                    tempColumn.type = "date"
                    tempColumn.required = Column.RequiredCheckBox.IsChecked
                    tempColumn.child = Nothing
                    options.grid_Columns.Add(tempColumn)
                ElseIf Column.MyOwnType = ConfigGridSimple.MyType.Timey Then
                    tempColumn.name = Column.ColumnNameTextBox.Text
                    tempColumn.title = Column.ColumnNameTextBox.Text
                    tempColumn.option = Nothing
                    tempColumn.type = "time"
                    tempColumn.required = Column.RequiredCheckBox.IsChecked
                    tempColumn.child = Nothing
                    options.grid_Columns.Add(tempColumn)
                ElseIf Column.MyOwnType = ConfigGridSimple.MyType.Photo Then
                    tempColumn.name = Column.ColumnNameTextBox.Text
                    tempColumn.title = Column.ColumnNameTextBox.Text
                    tempColumn.option = Nothing
                    tempColumn.type = "image"
                    tempColumn.required = Column.RequiredCheckBox.IsChecked
                    tempColumn.child = Nothing
                    ' The photo column stores the allowed number of images from
                    ' ImagesNumericUpDown.
                    tempColumn.imageCount = Column.ImagesNumericUpDown.Value
                    options.grid_Columns.Add(tempColumn)
                ElseIf Column.MyOwnType = ConfigGridSimple.MyType.Sign Then
                    tempColumn.name = Column.ColumnNameTextBox.Text
                    tempColumn.title = Column.ColumnNameTextBox.Text
                    tempColumn.option = Nothing
                    tempColumn.type = "docusign"
                    tempColumn.required = Column.RequiredCheckBox.IsChecked
                    tempColumn.child = Nothing
                    options.grid_Columns.Add(tempColumn)
                ElseIf Column.MyOwnType = ConfigGridSimple.MyType.Lookup Then
                    tempColumn.name = Column.ColumnNameTextBox.Text
                    tempColumn.title = Column.ColumnNameTextBox.Text

                    Dim innerCount As Integer = 0
                    ' This branch adds to tempColumn.option.option and tempColumn.child without
                    ' creating either collection, so a new GridColumns must already hold both.
                    ' Each LookupDropdownItem adds one child (label, type "select", running order)
                    ' and one lookup object with its three Type values, kept in the same sequence.
                    For Each row As LookupDropdownItem In Column.MyItems
                        Dim tempChild As New ControlsClass.ChildControls
                        tempChild.label = row.SelectName
                        tempChild.type = "select"
                        tempChild.order = innerCount.ToString
                        'Lookup changes
                        Dim lookupList As New ControlsClass.ListOfLookupObj
                        lookupList.info1 = row.Type1
                        lookupList.info2 = row.Type2
                        lookupList.info3 = row.Type3
                        tempColumn.option.option.Add(lookupList)
                        tempColumn.child.Add(tempChild)
                        innerCount += 1
                    Next
                    tempColumn.type = "lookup"
                    tempColumn.required = Column.RequiredCheckBox.IsChecked
                    options.grid_Columns.Add(tempColumn)
                ElseIf Column.MyOwnType = ConfigGridSimple.MyType.DateTimeCalc Then
                    tempColumn.name = Column.ColumnNameTextBox.Text
                    tempColumn.title = Column.ColumnNameTextBox.Text
                    tempColumn.option = Nothing
                    tempColumn.type = "datetimecalc"
                    tempColumn.required = Column.RequiredCheckBox.IsChecked
                    tempColumn.child = Nothing
                    tempColumn.sum = Column.IsSummedCheckBox.IsChecked
                    tempColumn.rule = Column.DecimalNumericUpDown.Value
                    tempColumn.hasFormula = Column.HasFormulaCheckBox.IsChecked
                    If tempColumn.hasFormula Then
                        ' Every '-' in the formula is stored as '+'. That is why the checks below
                        ' look for '+' while the messages speak of '-'.
                        tempColumn.formula = Column.FormulaTextBlock.Text.Replace("-", "+")

                        ' A column marked as having a formula must have non-empty formula text.
                        If String.IsNullOrEmpty(tempColumn.formula) Then
                            ToastMessage.ShowErrorToast("Required Formula", "The formula must be specified within " + CType(items.Content, ConfigrableGridControl).Label.Text + " , column " + Column.ColumnNameTextBox.Text)
                            ControlStackPanel.SelectedItem = items
                            Return Nothing
                        Else
                            ' A trailing operator is rejected. For example, "A-B-" is stored as
                            ' "A+B+" and fails here.
                            If tempColumn.formula.Last.Equals("+"c) Then
                                ToastMessage.ShowErrorToast("Formula Error", "The formula must be specified correctly within " + CType(items.Content, ConfigrableGridControl).Label.Text + " , column " + Column.ColumnNameTextBox.Text + ".  It cannot end with a '-'.")
                                ControlStackPanel.SelectedItem = items
                                Return Nothing
                            End If

                            ' A three-character formula whose first and last characters match,
                            ' such as "A-A" (stored as "A+A"), is rejected. The message turns '+'
                            ' back into '-' and shows "A-A".
                            If tempColumn.formula.Length.Equals(3) Then
                                If tempColumn.formula.First.Equals(tempColumn.formula.Last) Then
                                    ToastMessage.ShowErrorToast("Formula Error", "The formula must be specified correctly within " + CType(items.Content, ConfigrableGridControl).Label.Text + " , column " + Column.ColumnNameTextBox.Text + ".  " + tempColumn.formula.Replace("+", "-") + " is not allowed")
                                    ControlStackPanel.SelectedItem = items
                                    Return Nothing
                                End If
                            End If


                        End If

                    Else
                        ' Here rounded is set to -1 only when there is no formula. With a formula,
                        ' rounded is left at its default.
                        tempColumn.rounded = -1
                    End If

                    ' The output unit depends on the date/time mode: days, weeks, months or years
                    ' for dates, and seconds, minutes or hours otherwise. Each If runs
                    ' independently, so the last checked option wins. If none is checked, output
                    ' keeps its default.
                    If Column.DateRadioButton.IsChecked Then
                        If Column.OptionDays.IsChecked Then
                            tempColumn.output = "days"
                        End If
                        If Column.OptionWeeks.IsChecked Then
                            tempColumn.output = "weeks"
                        End If
                        If Column.OptionMonths.IsChecked Then
                            tempColumn.output = "months"
                        End If
                        If Column.OptionYears.IsChecked Then
                            tempColumn.output = "years"
                        End If
                    Else
                        If Column.OptionSeconds.IsChecked Then
                            tempColumn.output = "seconds"
                        End If
                        If Column.OptionMinutes.IsChecked Then
                            tempColumn.output = "minutes"
                        End If
                        If Column.OptionHours.IsChecked Then
                            tempColumn.output = "hours"
                        End If
                    End If

                    options.grid_Columns.Add(tempColumn)
                ElseIf Column.MyOwnType = ConfigGridSimple.MyType.Subform Then
                    tempColumn.name = Column.ColumnNameTextBox.Text
                    tempColumn.title = Column.ColumnNameTextBox.Text
                    tempColumn.required = Column.RequiredCheckBox.IsChecked
                    tempColumn.option = Nothing
                    tempColumn.type = "subform"
                    options.grid_Columns.Add(tempColumn)
                ElseIf Column.MyOwnType = ConfigGridSimple.MyType.GridRowObserver Then
                    tempColumn.name = Column.ColumnNameTextBox.Text
                    tempColumn.title = Column.ColumnNameTextBox.Text
                    tempColumn.required = Column.RequiredCheckBox.IsChecked
                    ' An observer column stores the text of ObservableTextBox as the grid row it
                    ' watches.
                    tempColumn.observableGridRow = Column.ObservableTextBox.Text
                    tempColumn.option = Nothing
                    tempColumn.type = "observer"
                    options.grid_Columns.Add(tempColumn)
                End If

            End If
        Next
        'Column names can't duplicate!
        Dim columnNamesSeen = New List(Of String)
        ' Duplicate names are checked only after every column is built, using List.Contains with
        ' exact, case-sensitive string comparison. "Qty" twice is rejected, but "Qty" and "qty"
        ' pass.
        For Each _Column In options.grid_Columns
            If columnNamesSeen.Contains(_Column.name) Then
                ToastMessage.ShowErrorToast("Error", "Please note that the column name '" + _Column.name + "' occurs more than once in the definition of '" + TempControlClass.label + "'")
                ControlStackPanel.SelectedItem = items
                IsLabelChanged = False
                Return Nothing
            Else
                columnNamesSeen.Add(_Column.name)
            End If
        Next
        ' Options are attached and controlCount advanced only after all checks pass. The grid's
        ' user groups are then applied to the record through AddUserPermissions.
        TempControlClass.option = options
        controlCount += 1
        AddUserPermissions(CType(items.content, ConfigrableGridControl).MyProperties.UserGroups, TempControlClass)
        Return TempControlClass
    End Function

    ''' <summary>
    ''' Validates an additional-photo item with the same label, element-id and order steps as the
    ''' grid. It stores no options, children or permissions, and its only failure case is an empty
    ''' label.
    ''' </summary>
    Private Function ValidateAdditionalPhotoControl(ByVal items As Object) As ControlsClass

        Dim TempControlClass As New ControlsClass

        If CType(items.Content, AdditionalPhotoControl).Label.Text <> "" Then
            TempControlClass.label = CType(items.Content, AdditionalPhotoControl).Label.Text
        Else
            ToastMessage.ShowErrorToast("Error", "Please enter label name for Additional Photo field")
            ControlStackPanel.SelectedItem = items
            IsLabelChanged = False
            Return Nothing
        End If

        ' This uses the same zero-means-unassigned rule and shared id counter as the grid, so ids
        ' stay unique across both control kinds.
        If CType(items.Content, AdditionalPhotoControl).ElementId = 0 Then
            CType(items.Content, AdditionalPhotoControl).ElementId = id
            id += 1
        End If

        TempControlClass.Id = CType(items.Content, AdditionalPhotoControl).ElementId
        TempControlClass.order = controlCount
        ' The type string is the enum member's name taken through ToString.
        TempControlClass.type = ControlType.additionalPhoto.ToString
        TempControlClass.child = Nothing
        TempControlClass.option = Nothing

        ' The order counter is advanced only after the record is complete, matching the grid
        ' validator.
        controlCount += 1
        Return TempControlClass


    End Function

End Class
