' Rebuilds the form designer's conditional-logic editors from a saved form JSON and the control
' items already loaded into a RadListBox. A first pass over the items and their configurable-grid
' columns hands each ConditionalLogic to a helper. Next, the JSON's condition groups are
' deserialized, and each field's Conditional entries, including those nested under
' option/grid_columns, are parsed into Conditions objects. Each entry's action sets check boxes
' and combo indexes on the target control's ConditionalLogic; Show and Hide entries, and top-level
' Counter entries, are also gathered into one shared list. That list is then laid out through
' PopulateGroupUi once per saved group or, when there are no groups, as one SingleCondition row
' per entry in the target's top group.
Imports System.IO
Imports Newtonsoft.Json.Linq
Imports Telerik.Windows.Controls
Partial Public Class FormDesignReadJSON

    ''' <summary>
    ''' Expects json to hold a form_fields object whose property names are field ids;
    ''' conditionGroups is optional. Only the first loop is inside a Try, so a malformed entry
    ''' further down stops the method part-way, after some controls have already been filled in.
    ''' </summary>
    Private Sub ReadInConditional(json As JObject, controlStackPanel As RadListBox)
        '*******The first part of the code removes all conditional logic numbers. The array containing the conditional logic
        'is not reliable. This gurantees that the original taken from the form meta is corrected for the conditonal logic json. 
        'the json is consulted for the necessary conditional logic to be recreated---- 
        For Each Item As Object In controlStackPanel.Items
            ' Item is typed Object, so Content, MyProperties and ElementId are resolved by late
            ' binding at run time. An item lacking them throws, and the empty Catch then skips
            ' only the rest of that item, including its grid columns.
            Try
                Dim MyConditionalLogic As ConditionalLogic = GetConditionalLogic(Item)
                If MyConditionalLogic IsNot Nothing Then
                    LoadAllPreviousItemsIntoConditionalItems(Item, MyConditionalLogic, controlStackPanel)
                End If

                ' Grid columns carry their own ConditionalLogic, so each ConfigGridSimple column
                ' is passed to the config variants of the helpers together with the grid's
                ' ColumnsStackPanel, which stands in for the list box used for top-level items.
                If TypeOf Item.Content.MyProperties Is ConfigurableGridProperties Then
                    For Each MyControl As ConfigGridSimple In DirectCast(Item.Content.MyProperties, ConfigurableGridProperties).ColumnsStackPanel.Children
                        MyConditionalLogic = GetConfigConditionalLogic(MyControl)
                        If MyConditionalLogic IsNot Nothing Then
                            LoadAllPreviousConfigConditionalItems(MyControl, MyConditionalLogic, DirectCast(Item.Content.MyProperties, ConfigurableGridProperties).ColumnsStackPanel)

                        End If
                    Next
                End If
            Catch ex As Exception

            End Try

        Next
        ' ConditionGroupList keeps the groups from conditionGroups. ConditionList gathers parsed
        ' conditions from every field, so the final step can place them only after all fields have
        ' been read.
        Dim ConditionGroupList As New List(Of ConditionGroup)
        Dim ConditionList As New List(Of Conditional.Conditions)
        If json("conditionGroups") IsNot Nothing Then
            ' Each element wraps its group under a conditionGroup key, and elements without that
            ' key are skipped. The group is serialized to text and read back through
            ' JsonSerializer, so its keys map by property name onto the ConditionGroup type.
            For Each conditionGroupItem In json("conditionGroups")
                If conditionGroupItem("conditionGroup") IsNot Nothing Then
                    Dim json_Serializer As New Newtonsoft.Json.JsonSerializer()
                    Dim text_Reader = New StringReader(conditionGroupItem("conditionGroup").ToString())
                    Dim conditionGroup As ConditionGroup = DirectCast(json_Serializer.Deserialize(text_Reader, GetType(ConditionGroup)), ConditionGroup)
                    ConditionGroupList.Add(conditionGroup)
                End If
            Next
        End If

        For Each formData In json("form_fields")
            ' Val reads the leading number of the property name, so a field saved as "12" gives 12
            ' and a name with no leading digits gives 0. This id is the field that governs the
            ' conditions stored under it.
            Dim element_Id = Val(DirectCast(formData, JProperty).Name)
            ' Each property of the field's object is checked by name. Only Conditional and option
            ' are acted on; all other properties are passed over.
            For Each formItem In DirectCast(formData, JProperty).Values
                If DirectCast(formItem, JProperty).Name.Equals("Conditional") Then
                    For Each conditionalData In DirectCast(formItem, JProperty).Value
                        ' One Conditions object is built per array entry. controlId, action,
                        ' defaultVisibility and the condition's state and type are always read,
                        ' while the optional keys below are copied only when present, so missing
                        ' keys leave those members as the Conditions type initialises them.
                        Dim ConditionItem As New Conditional.Conditions
                        ConditionItem.controlId = conditionalData("controlId")
                        Debug.Write($"Conditional Control: {ConditionItem.conditionId}")
                        ConditionItem.action = conditionalData("action")
                        ConditionItem.defaultVisibility = conditionalData("defaultVisibility")

                        ' The condition object is indexed without a check, so an entry that has no
                        ' condition throws here, outside any Try.
                        ConditionItem.condition.state = conditionalData("condition")("state")
                        ConditionItem.condition.type = conditionalData("condition")("type")
                        If conditionalData("condition")("controlA") IsNot Nothing Then
                            ConditionItem.condition.controlA = conditionalData("condition")("controlA")
                        End If
                        If conditionalData("condition")("controlB") IsNot Nothing Then
                            ConditionItem.condition.controlB = conditionalData("condition")("controlB")
                        End If
                        If conditionalData("condition")("contains") IsNot Nothing Then
                            ConditionItem.condition.contains = conditionalData("condition")("contains")
                        End If
                        If conditionalData("condition")("value") IsNot Nothing Then
                            ConditionItem.condition.value = conditionalData("condition")("value")
                        End If
                        If conditionalData("conditionGroupId") IsNot Nothing Then
                            ConditionItem.conditionGroupId = conditionalData("conditionGroupId")
                        End If
                        If conditionalData("conditionId") IsNot Nothing Then
                            ConditionItem.conditionId = conditionalData("conditionId")
                        End If
                        If conditionalData("activateIfHidden") IsNot Nothing Then
                            ConditionItem.activateIfHidden = conditionalData("activateIfHidden")
                        End If
                        ' Each token of the entry's value array is added as text in order, so
                        ' ["Yes","No"] gives value = {"Yes","No"}. The array is iterated without a
                        ' null check, so each entry is expected to carry one.
                        For Each conditionalValue In conditionalData("value")
                            ConditionItem.value.Add(conditionalValue.ToString)
                        Next
                        ' The scan does not stop at the first hit, so if two items share the
                        ' ElementId, the last one wins. If none matches, the settings below land
                        ' on a fresh instance that was not taken from any item.
                        Dim MyConditionalLogic As New ConditionalLogic
                        For Each MyControl In controlStackPanel.Items
                            If MyControl.Content.ElementId = ConditionItem.controlId Then
                                MyConditionalLogic = GetConditionalLogic(MyControl)
                            End If
                        Next


                        ' Only these three actions are handled. An entry with any other action is
                        ' neither applied to a control nor added to ConditionList.
                        Select Case ConditionItem.action
                            Case "Show", "Hide"
                                MyConditionalLogic.HasConditionalLogic.IsChecked = True
                                MyConditionalLogic.HasVisibilityLogic.IsChecked = True
                                ' ActionBox index 0 means Show and index 1 means Hide.
                                If ConditionItem.action.Equals("Show") Then
                                    MyConditionalLogic.ActionBox.SelectedIndex = 0
                                End If
                                If ConditionItem.action.Equals("Hide") Then
                                    MyConditionalLogic.ActionBox.SelectedIndex = 1
                                End If
                                ' The condition targets controlId but was stored under field
                                ' element_Id. For example, an entry under field 7 with controlId
                                ' 12 makes control 12 show or hide based on field 7, and the flat
                                ' path later selects 7 in the row's ItemsBox.
                                ConditionItem.goveningControlId = element_Id

                                ' Any defaultVisibility other than "Show", including "Hide",
                                ' selects index 1.
                                If ConditionItem.defaultVisibility.Equals("Show") Then
                                    MyConditionalLogic.DefaultBox.SelectedIndex = 0
                                Else
                                    MyConditionalLogic.DefaultBox.SelectedIndex = 1
                                End If

                                ' Only the first entry per target control, condition group and
                                ' condition is kept. A comparison, saved under both compared
                                ' fields with one conditionId, gives one entry, while every other
                                ' condition of group 3 for control 12 is kept.
                                If Not ConditionList.Any(Function(c) c.controlId = ConditionItem.controlId AndAlso c.conditionGroupId = ConditionItem.conditionGroupId AndAlso c.conditionId = ConditionItem.conditionId) Then
                                    ConditionList.Add(ConditionItem)
                                End If

                            ' Selection-update entries are applied straight to the target's panel
                            ' and are never added to ConditionList, so they get no condition row
                            ' in the final step.
                            Case "UpdateSelectGroup"
                                MyConditionalLogic.HasConditionalLogic.IsChecked = True

                                MyConditionalLogic.HasSelectionLogic.IsChecked = True
                                ' The governing field is chosen in BasedOnComboBox by matching its
                                ' Id to element_Id. If no entry matches, the current selection is
                                ' left as it is.
                                For Each Item As ConditionalLogicSelectionItem In MyConditionalLogic.BasedOnComboBox.Items
                                    If Item.Id = element_Id Then
                                        MyConditionalLogic.BasedOnComboBox.SelectedItem = Item
                                    End If
                                Next
                                ' Only the first SelectionLogic row's type decides how the
                                ' condition is restored. An empty ChangeValueStackPanel skips
                                ' restoring values altogether.
                                If MyConditionalLogic.ChangeValueStackPanel.Children.Count > 0 Then
                                    Dim MySelection As SelectionLogic = MyConditionalLogic.ChangeValueStackPanel.Children(0)
                                    Select Case MySelection.MyType
                                        Case SelectionLogic.SelectionType.Numeric
                                            ' The operator text maps to a fixed index order:
                                            ' EQUALS 0, NOT 1, HAS 2, < 3, <= 4, > 5, >= 6. Any
                                            ' other text leaves the operator index unchanged.
                                            If ConditionItem.condition.type.Equals("EQUALS") Then
                                                MySelection.NumericOperator.SelectedIndex = 0
                                            ElseIf ConditionItem.condition.type.Equals("NOT") Then
                                                MySelection.NumericOperator.SelectedIndex = 1
                                            ElseIf ConditionItem.condition.type.Equals("HAS") Then
                                                MySelection.NumericOperator.SelectedIndex = 2
                                            ElseIf ConditionItem.condition.type.Equals("<") Then
                                                MySelection.NumericOperator.SelectedIndex = 3
                                            ElseIf ConditionItem.condition.type.Equals("<=") Then
                                                MySelection.NumericOperator.SelectedIndex = 4
                                            ElseIf ConditionItem.condition.type.Equals(">") Then
                                                MySelection.NumericOperator.SelectedIndex = 5
                                            ElseIf ConditionItem.condition.type.Equals(">=") Then
                                                MySelection.NumericOperator.SelectedIndex = 6
                                            End If
                                            MySelection.NumericInput.Value = ConditionItem.condition.value

                                        Case SelectionLogic.SelectionType.Selection
                                            ' For selection-type rows, state is used as the index
                                            ' of the row to tick. For example, state 2 ticks
                                            ' ChangeIfCheckBox on the third child, and a state
                                            ' past the last child throws.
                                            MySelection = MyConditionalLogic.ChangeValueStackPanel.Children(ConditionItem.condition.state)
                                            MySelection.ChangeIfCheckBox.IsChecked = True

                                        Case SelectionLogic.SelectionType.Text
                                            MySelection.ContainsTextBox.Text = ConditionItem.condition.contains
                                    End Select
                                    ' The row count is set from the number of saved values; a
                                    ' value array of {"a","b"} gives 2.
                                    MySelection.RowsNumericUpDown.Value = ConditionItem.value.Count
                                    ' The loop runs over the rows panel's current child count and
                                    ' indexes value by the row number. Row 0 gets "a" and row 1
                                    ' gets "b", so the loop relies on the panel having no more
                                    ' rows than there are values.
                                    For Row = 0 To MySelection.RowsStackPanel.Children.Count - 1
                                        DirectCast(MySelection.RowsStackPanel.Children(Row), System.Windows.Controls.TextBox).Text = ConditionItem.value(Row)
                                    Next
                                End If
                            ' Counter entries record the governing field and use the same
                            ' deduplication by control, group and condition id as Show and Hide.
                            Case "Counter"
                                MyConditionalLogic.HasConditionalLogic.IsChecked = True
                                MyConditionalLogic.HasCounterLogic.IsChecked = True
                                ConditionItem.goveningControlId = element_Id
                                If Not ConditionList.Any(Function(c) c.controlId = ConditionItem.controlId AndAlso c.conditionGroupId = ConditionItem.conditionGroupId AndAlso c.conditionId = ConditionItem.conditionId) Then
                                    ConditionList.Add(ConditionItem)
                                End If
                        End Select

                    Next
                End If
                ' Grid columns store their own Conditional arrays under option/grid_columns, so
                ' they are read separately from the field-level array.
                If DirectCast(formItem, JProperty).Name.Equals("option") Then
                    For Each optionData In DirectCast(formItem, JProperty).Values
                        If DirectCast(optionData, JProperty).Name.Equals("grid_columns") Then
                            For Each gridData In DirectCast(optionData, JProperty).Values
                                ' A column's id replaces element_Id for the remainder of this
                                ' field's loop. A column without an id therefore reuses the
                                ' previous column's id, or the field id if it is the first column.
                                If DirectCast(gridData, JObject)("id") IsNot Nothing Then
                                    element_Id = DirectCast(gridData, JObject)("id")
                                End If
                                If DirectCast(gridData, JObject)("Conditional") IsNot Nothing Then
                                    For Each gridConditionalData In DirectCast(gridData, JObject)("Conditional")
                                        ' The grid path reads fewer keys than the field path:
                                        ' controlA, controlB and activateIfHidden are not copied
                                        ' for columns.
                                        Dim ConditionItem As New Conditional.Conditions
                                        ConditionItem.controlId = gridConditionalData("controlId")
                                        ConditionItem.action = gridConditionalData("action")
                                        ConditionItem.defaultVisibility = gridConditionalData("defaultVisibility")
                                        ConditionItem.condition.state = gridConditionalData("condition")("state")
                                        ConditionItem.condition.type = gridConditionalData("condition")("type")
                                        If gridConditionalData("condition")("contains") IsNot Nothing Then
                                            ConditionItem.condition.contains = gridConditionalData("condition")("contains")
                                        End If
                                        If gridConditionalData("condition")("value") IsNot Nothing Then
                                            ConditionItem.condition.value = gridConditionalData("condition")("value")
                                        End If
                                        If gridConditionalData("conditionGroupId") IsNot Nothing Then
                                            ConditionItem.conditionGroupId = gridConditionalData("conditionGroupId")
                                        End If
                                        If gridConditionalData("conditionId") IsNot Nothing Then
                                            ConditionItem.conditionId = gridConditionalData("conditionId")
                                        End If

                                        For Each conditionalValue In gridConditionalData("value")
                                            ConditionItem.value.Add(conditionalValue.ToString)
                                        Next
                                        Dim MyConditionalLogic As New ConditionalLogic

                                        ' Both top-level items and every grid column are searched.
                                        ' Exit For leaves only the column loop, so a match found
                                        ' in a later item still replaces an earlier one.
                                        For Each MyControl In controlStackPanel.Items
                                            If MyControl.Content.ElementId = ConditionItem.controlId Then
                                                MyConditionalLogic = GetConditionalLogic(MyControl)
                                            End If
                                            If TypeOf MyControl.Content Is ConfigrableGridControl Then
                                                For Each MyGridControl As ConfigGridSimple In DirectCast(MyControl.Content, ConfigrableGridControl).MyProperties.ColumnsStackPanel.Children
                                                    If MyGridControl.ID = ConditionItem.controlId Then
                                                        MyConditionalLogic = GetConfigConditionalLogic(MyGridControl)
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        Next

                                        ' The grid path has no Counter case, so Counter entries on
                                        ' columns are ignored.
                                        Select Case ConditionItem.action
                                            Case "Show", "Hide"
                                                MyConditionalLogic.HasConditionalLogic.IsChecked = True
                                                MyConditionalLogic.HasVisibilityLogic.IsChecked = True
                                                If ConditionItem.action.Equals("Show") Then
                                                    MyConditionalLogic.ActionBox.SelectedIndex = 0
                                                End If
                                                If ConditionItem.action.Equals("Hide") Then
                                                    MyConditionalLogic.ActionBox.SelectedIndex = 1
                                                End If
                                                ConditionItem.goveningControlId = element_Id

                                                If ConditionItem.defaultVisibility.Equals("Show") Then
                                                    MyConditionalLogic.DefaultBox.SelectedIndex = 0
                                                Else
                                                    MyConditionalLogic.DefaultBox.SelectedIndex = 1
                                                End If
                                                ' Deduplication here relies on Contains, which uses
                                                ' the Conditions type's equality on this newly built
                                                ' object, rather than the control, group and
                                                ' condition id check used for top-level fields.
                                                If Not ConditionList.Contains(ConditionItem) Then
                                                    ConditionList.Add(ConditionItem)
                                                End If

                                            Case "UpdateSelectGroup"
                                                MyConditionalLogic.HasConditionalLogic.IsChecked = True

                                                MyConditionalLogic.HasSelectionLogic.IsChecked = True
                                                For Each Item As ConditionalLogicSelectionItem In MyConditionalLogic.BasedOnComboBox.Items
                                                    If Item.Id = element_Id Then
                                                        MyConditionalLogic.BasedOnComboBox.SelectedItem = Item
                                                    End If
                                                Next
                                                If MyConditionalLogic.ChangeValueStackPanel.Children.Count > 0 Then
                                                    Dim MySelection As SelectionLogic = MyConditionalLogic.ChangeValueStackPanel.Children(0)
                                                    Select Case MySelection.MyType
                                                        Case SelectionLogic.SelectionType.Numeric
                                                            If ConditionItem.condition.type.Equals("EQUALS") Then
                                                                MySelection.NumericOperator.SelectedIndex = 0
                                                            ElseIf ConditionItem.condition.type.Equals("NOT") Then
                                                                MySelection.NumericOperator.SelectedIndex = 1
                                                            ElseIf ConditionItem.condition.type.Equals("HAS") Then
                                                                MySelection.NumericOperator.SelectedIndex = 2
                                                            ElseIf ConditionItem.condition.type.Equals("<") Then
                                                                MySelection.NumericOperator.SelectedIndex = 3
                                                            ElseIf ConditionItem.condition.type.Equals("<=") Then
                                                                MySelection.NumericOperator.SelectedIndex = 4
                                                            ElseIf ConditionItem.condition.type.Equals(">") Then
                                                                MySelection.NumericOperator.SelectedIndex = 5
                                                            ElseIf ConditionItem.condition.type.Equals(">=") Then
                                                                MySelection.NumericOperator.SelectedIndex = 6
                                                            End If
                                                            MySelection.NumericInput.Value = ConditionItem.condition.value

                                                        Case SelectionLogic.SelectionType.Selection
                                                            MySelection = MyConditionalLogic.ChangeValueStackPanel.Children(ConditionItem.condition.state)
                                                            MySelection.ChangeIfCheckBox.IsChecked = True

                                                        Case SelectionLogic.SelectionType.Text
                                                            MySelection.ContainsTextBox.Text = ConditionItem.condition.contains
                                                    End Select
                                                    MySelection.RowsNumericUpDown.Value = ConditionItem.value.Count
                                                    For Row = 0 To MySelection.RowsStackPanel.Children.Count - 1
                                                        DirectCast(MySelection.RowsStackPanel.Children(Row), System.Windows.Controls.TextBox).Text = ConditionItem.value(Row)
                                                    Next
                                                End If


                                        End Select

                                    Next
                                End If
                            Next
                        End If

                    Next
                End If
            Next
        Next

        ' When saved groups exist, conditions are placed group by group. Otherwise each listed
        ' condition becomes its own row under the target's top group.
        If ConditionGroupList.Count > 0 Then
            For Each Group As ConditionGroup In ConditionGroupList
                Dim MyConditonalLogic As New ConditionalLogic
                For Each Item In controlStackPanel.Items

                    ' As above, the scan continues after a hit, so the last item or grid column
                    ' whose id equals Group.ControlId decides which ConditionalLogic is used.
                    If Item.Content.ElementId = Group.ControlId Then
                        MyConditonalLogic = GetConditionalLogic(Item)
                    End If
                    If TypeOf Item.Content Is ConfigrableGridControl Then
                        Dim MyGridControl As ConfigrableGridControl = Item.Content
                        For Each GridControl As ConfigGridSimple In MyGridControl.MyProperties.ColumnsStackPanel.Children
                            If GridControl.ID = Group.ControlId Then
                                MyConditonalLogic = GetConfigConditionalLogic(GridControl)
                                Exit For
                            End If

                        Next
                    End If
                Next

                ' MyConditonalLogic starts as a new instance, so this check only skips the group
                ' when a lookup helper returned Nothing.
                If MyConditonalLogic IsNot Nothing Then
                    Dim MyTopGroup As GroupCondition = MyConditonalLogic.TopGroupCondition
                    ' The whole ConditionList is passed along with each group's MyConditions for
                    ' every group, not a subset filtered for that group.
                    PopulateGroupUi(MyTopGroup, Group.MyConditions, ConditionList, "")


                End If

            Next
        Else
            For Each Condition In ConditionList


                Dim MyConditionalLogic As New ConditionalLogic
                ' A top-level match exits the outer loop at once. A grid-column match exits only
                ' the inner loop, so a later top-level match can still replace it.
                For Each Item In controlStackPanel.Items
                    If Item.Content.ElementId = Condition.controlId Then
                        MyConditionalLogic = GetConditionalLogic(Item)
                        Exit For

                    End If
                    If TypeOf Item.Content Is ConfigrableGridControl Then
                        Dim MyGridControl As ConfigrableGridControl = Item.Content
                        For Each GridControl As ConfigGridSimple In MyGridControl.MyProperties.ColumnsStackPanel.Children
                            If GridControl.ID = Condition.controlId Then
                                MyConditionalLogic = GetConfigConditionalLogic(GridControl)
                                Exit For
                            End If

                        Next
                    End If
                Next
                Dim MySingleCondition As New SingleCondition
                ' The row's RemoveMe event is routed to the RemoveItem of the top group that will
                ' hold it.
                AddHandler MySingleCondition.RemoveMe, AddressOf MyConditionalLogic.TopGroupCondition.RemoveItem
                ' Every row built on this path gets the label "Condition 1", however many rows the
                ' top group already holds.
                MySingleCondition.RowNameTextBlock.Text = "Condition 1"

                ' The row takes the top group's selectable fields, so ItemsBox can offer the
                ' governing field found below.
                MySingleCondition.MyConditionalLogicSelectionItems = MyConditionalLogic.TopGroupCondition.MyConditionalLogicSelectionItems

                ' The row's compared field is the governing field recorded while parsing. If
                ' nothing matches, no item is selected, and the type check below reads
                ' SelectedConditionalLogicSelectionItem anyway.
                For Each ConditionItem As ConditionalLogicSelectionItem In MySingleCondition.ItemsBox.Items
                    If ConditionItem.Id = Condition.goveningControlId Then
                        MySingleCondition.ItemsBox.SelectedItem = ConditionItem
                    End If
                Next
                ' Same operator order as the selection logic: EQUALS 0, NOT 1, HAS 2, < 3, <= 4, >
                ' 5, >= 6. Any other text leaves the index unchanged.
                If Condition.condition.type.Equals("EQUALS") Then
                    MySingleCondition.OperatorBox.SelectedIndex = 0
                ElseIf Condition.condition.type.Equals("NOT") Then
                    MySingleCondition.OperatorBox.SelectedIndex = 1
                ElseIf Condition.condition.type.Equals("HAS") Then
                    MySingleCondition.OperatorBox.SelectedIndex = 2
                ElseIf Condition.condition.type.Equals("<") Then
                    MySingleCondition.OperatorBox.SelectedIndex = 3
                ElseIf Condition.condition.type.Equals("<=") Then
                    MySingleCondition.OperatorBox.SelectedIndex = 4
                ElseIf Condition.condition.type.Equals(">") Then
                    MySingleCondition.OperatorBox.SelectedIndex = 5
                ElseIf Condition.condition.type.Equals(">=") Then
                    MySingleCondition.OperatorBox.SelectedIndex = 6
                End If

                ' The selected field's type decides which result box is filled: text types take
                ' contains, numeric and currency types take value, and all other types use state
                ' as the index in ResultBox.
                Select Case MySingleCondition.SelectedConditionalLogicSelectionItem.MyType
                    Case ConditionalLogicSelectionItem.Type.Text, ConditionalLogicSelectionItem.Type.TextSummary
                        MySingleCondition.ResultTextBox.Text = Condition.condition.contains
                    Case ConditionalLogicSelectionItem.Type.Numeric, ConditionalLogicSelectionItem.Type.NumberSummary
                        MySingleCondition.ResultNumericBox.Value = Condition.condition.value
                    Case ConditionalLogicSelectionItem.Type.Currency
                        MySingleCondition.ResultCurrencyBox.Value = Condition.condition.value
                    Case Else
                        MySingleCondition.ResultBox.SelectedIndex = Condition.condition.state
                End Select

                ' The top group's operator is reset to index 0 for each condition added, and the
                ' new row is appended after any rows already in the panel.
                MyConditionalLogic.TopGroupCondition.OperatorComboBox.SelectedIndex = 0
                MyConditionalLogic.TopGroupCondition.ConditionStackPanel.Children.Add(MySingleCondition)



            Next
        End If

    End Sub
End Class
