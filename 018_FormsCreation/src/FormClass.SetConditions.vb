' Turns the conditional-logic parts of the form JSON into Conditional objects grouped by governing
' control and wires them to the live controls. It also recomputes a summary's currency references
' when a currency choice changes. SetConditions is the entry point. It parses each field's
' Conditional list and any grid-column conditions into MyConditions. For whole-number ids it then
' attaches DoCondition to the governing control and applies default hiding, while fractional
' grid-row ids go to SetConfigConditionalLogic on the owning VerticalGrid. It ends with
' SetConditionGroups, where AddCondition recursively builds nested operator trees; every lookup
' goes through Items, so Items must be filled first or wiring is skipped.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.ServiceModel
Imports Telerik.Windows.Controls
Imports System.ComponentModel
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class FormClass
    Implements INotifyPropertyChanged
#Region "Summaries"
    ''' <summary>
    ''' Converts each currency reference of the summary into the summary's selected currency, then
    ''' copies the summary's Output into its number box and recalculates. Nothing happens unless
    ''' ItemId is found in both AllSummaries and Items and the summary's culture selector is
    ''' visible. SingleOrDefault throws if an ID appears twice in either list.
    ''' </summary>
    Private Sub SetSummaryFromCultureChange(ItemId As Integer)
        Dim mysummary = AllSummaries.Where(Function(b) b.ID = ItemId).SingleOrDefault
        If mysummary IsNot Nothing Then
            Dim possNumberitem = Items.Where(Function(b) b.ID = ItemId).SingleOrDefault
            Dim possDifferent As CurrencyListDetails = Nothing
            ' The cast assumes the item with this ID holds a SummaryNumber option; any other
            ' option type throws here.
            If possNumberitem IsNot Nothing AndAlso CType(possNumberitem.ItemOption, SummaryNumber).CultureSelection.Visibility = Visibility.Visible Then
                If CType(possNumberitem.ItemOption, SummaryNumber).CultureSelection.SelectedItem IsNot Nothing Then
                    possDifferent = CType(CType(possNumberitem.ItemOption, SummaryNumber).CultureSelection.SelectedItem, CurrencyListDetails)
                End If
                For Each MyReference In mysummary.Refs
                    Dim referenceItem = Items.Where(Function(b) b.ID = MyReference.Id).SingleOrDefault
                    If referenceItem IsNot Nothing Then
                        If referenceItem.ItemType = ItemClass.Type.Currency Then
                            ' An empty amount counts as zero, as in SetSummaryValue.
                            Dim mymoney As String = CType(referenceItem.ItemOption, Currency).TxtContent.Value.GetValueOrDefault()
                            Dim possSumDifferentCulture As CurrencyListDetails = Nothing
                            ' Conversion needs both the summary's and the reference's currency.
                            If possDifferent IsNot Nothing AndAlso CType(referenceItem.ItemOption, Currency).CultureSelection.SelectedItem IsNot Nothing Then
                                possSumDifferentCulture = CType(CType(referenceItem.ItemOption, Currency).CultureSelection.SelectedItem, CurrencyListDetails)

                                If ExistingCurrencyDetails IsNot Nothing Then
                                    ' Both selections are swapped for the matching
                                    ' ExistingCurrencyDetails entries by Code, so the
                                    ' rates come from that list and not from the combo items.
                                    ' A Code missing from the list yields Nothing here.
                                    possSumDifferentCulture = ExistingCurrencyDetails.Where(Function(b) b.Code = possSumDifferentCulture.Code).FirstOrDefault
                                    ' possDifferent is overwritten here and reused for later
                                    ' references; looking up the same Code again returns the same
                                    ' entry, so the result does not change.
                                    possDifferent = ExistingCurrencyDetails.Where(Function(b) b.Code = possDifferent.Code).FirstOrDefault
                                End If
                                ' Worked example: an amount of 100, a summary rate of 2 and a
                                ' reference rate of 4 give 100 * 2 / 4 = 50, stored as text. If
                                ' either side has no currency selected, the reference keeps its
                                ' previous Value.
                                MyReference.Value = CType(CType(mymoney, Double) * possDifferent.Rate / possSumDifferentCulture.Rate, String)

                            End If
                            ' This runs inside the loop after each currency reference, not once at
                            ' the end. Val takes the leading numeric part of Output and gives 0
                            ' when there is none.
                            If CType(possNumberitem.ItemOption, SummaryNumber) IsNot Nothing Then
                                CType(possNumberitem.ItemOption, SummaryNumber).TxtContent.Value = Val(mysummary.Output)
                                CType(possNumberitem.ItemOption, SummaryNumber).UpdateCalc()
                            End If
                        End If
                    End If
                Next
            End If
        End If
    End Sub
#End Region
#Region "Conditions"
    ''' <summary>
    ''' Appends to MyConditions, AllConditions and the control events without clearing them, so each
    ''' call adds to whatever earlier calls left.
    ''' </summary>
    Public Sub SetConditions()
        ' Each form_fields entry is a JProperty named by the field's id. Val parses that name, so
        ' a name that is not numeric gives 0.
        For Each jObj As Object In jSon("form_fields")
            Dim KeyID As Double = Val(CType(jObj, JProperty).Name)
            For Each keIndex As JToken In CType(jObj, JProperty).Values
                If CType(keIndex, JProperty).Name.Equals("Conditional") Then
                    For Each value As Newtonsoft.Json.Linq.JToken In CType(keIndex, JProperty).Value
                        Dim CurrCondition = New Conditional.Conditions
                        ' Optional keys are set only when present, so the object's defaults
                        ' remain. controlId, action, defaultVisibility and condition.state/type
                        ' are read without a check.
                        If value("conditionGroupId") IsNot Nothing Then CurrCondition.conditionGroupId = value("conditionGroupId")
                        If value("conditionId") IsNot Nothing Then CurrCondition.conditionId = value("conditionId")
                        CurrCondition.controlId = value("controlId")
                        CurrCondition.action = value("action")
                        CurrCondition.defaultVisibility = value("defaultVisibility")
                        CurrCondition.condition.state = value("condition")("state")
                        CurrCondition.condition.type = value("condition")("type")
                        If value("condition")("controlA") IsNot Nothing Then CurrCondition.condition.controlA = value("condition")("controlA")
                        If value("condition")("controlB") IsNot Nothing Then CurrCondition.condition.controlB = value("condition")("controlB")
                        If value("condition")("contains") IsNot Nothing Then CurrCondition.condition.contains = value("condition")("contains")
                        If value("condition")("value") IsNot Nothing Then CurrCondition.condition.value = value("condition")("value")
                        If value("activateIfHidden") IsNot Nothing Then CurrCondition.activateIfHidden = value("activateIfHidden")
                        CurrCondition.goveningControlId = KeyID
                        ' Each element of the entry's "value" array is stored as text in the
                        ' condition's value list.
                        For Each item In value("value")
                            CurrCondition.value.Add(item.ToString)
                        Next
                        ' Conditions are gathered into one Conditional per governing id, created
                        ' the first time that id is seen, so this SingleOrDefault meets at most
                        ' one match.
                        Dim possMainCondit = MyConditions.Where(Function(b) b.BaseControlId = KeyID).SingleOrDefault
                        If possMainCondit IsNot Nothing Then
                            possMainCondit.MyConditions.Add(CurrCondition)
                        Else
                            Dim newMainCondit = New Conditional With {.BaseControlId = KeyID}
                            newMainCondit.MyConditions.Add(CurrCondition)
                            MyConditions.Add(newMainCondit)
                        End If
                    Next
                End If
                If CType(keIndex, JProperty).Name.Equals("option") Then
                    For Each preIndex In CType(keIndex, JProperty).Values
                        If CType(preIndex, JProperty).Name.Equals("grid_columns") Then
                            For Each rowIndex In CType(preIndex, JProperty).Values
                                ' A row with an id replaces KeyID for its own conditions. KeyID is
                                ' not reset afterwards, so a following row without an id, or the
                                ' field's later properties, keep the last row's id.
                                If (CType(rowIndex, JObject))("id") IsNot Nothing Then KeyID = CType(rowIndex, JObject)("id")
                                If (CType(rowIndex, JObject))("Conditional") IsNot Nothing Then
                                    Dim PreMainCondits = (CType(rowIndex, JObject))("Conditional")
                                    For Each value In CType(PreMainCondits, JArray).Children
                                        ' Grid-row conditions read fewer keys than field
                                        ' conditions: controlA, controlB and activateIfHidden are
                                        ' not taken.
                                        Dim CurrCondition = New Conditional.Conditions
                                        CurrCondition.controlId = value("controlId")
                                        CurrCondition.action = value("action")
                                        CurrCondition.defaultVisibility = value("defaultVisibility")
                                        CurrCondition.condition.state = value("condition")("state")
                                        CurrCondition.condition.type = value("condition")("type")
                                        If value("condition")("contains") IsNot Nothing Then CurrCondition.condition.contains = value("condition")("contains")
                                        If value("condition")("value") IsNot Nothing Then CurrCondition.condition.value = value("condition")("value")
                                        If value("conditionGroupId") IsNot Nothing Then CurrCondition.conditionGroupId = value("conditionGroupId")
                                        If value("conditionId") IsNot Nothing Then CurrCondition.conditionId = value("conditionId")
                                        CurrCondition.goveningControlId = KeyID
                                        For Each item In value("value")
                                            CurrCondition.value.Add(item.ToString)
                                        Next
                                        Dim possMainCondit = MyConditions.Where(Function(b) b.BaseControlId = KeyID).SingleOrDefault
                                        If possMainCondit IsNot Nothing Then
                                            possMainCondit.MyConditions.Add(CurrCondition)
                                        Else
                                            Dim newMainCondit = New Conditional With {.BaseControlId = KeyID}
                                            newMainCondit.MyConditions.Add(CurrCondition)
                                            MyConditions.Add(newMainCondit)
                                        End If
                                    Next
                                End If
                            Next

                        End If
                    Next
                End If


            Next
        Next

        ' This second pass dispatches each group by its governing id. Fractional ids are grid
        ' rows; whole ids are ordinary form items.
        For Each value In MyConditions
            ' Grid-row ids parse to fractional numbers, so the part before the dot is the
            ' owning grid's ItemId. For example, 12.3 splits into "12" and "3", giving parent
            ' 12. The id is written with the invariant culture so the dot does not depend on it.
            Dim arrNewKeyID = value.BaseControlId.ToString(Globalization.CultureInfo.InvariantCulture).Split("."c)
            If arrNewKeyID.Count > 1 Then
                Dim possParent = Items.Where(Function(b) b.ID = Val(arrNewKeyID(0))).SingleOrDefault
                If possParent IsNot Nothing Then
                    If possParent.ItemType = ItemClass.Type.VerticalGrid Then
                        ' Grid-row groups skip the AllConditions step in the Else branch;
                        ' SetConfigConditionalLogic collects them per row instead.
                        SetConfigConditionalLogic(possParent.ItemOption, value)
                    End If
                End If
            Else
                Dim possParent = Items.Where(Function(b) b.ID = value.BaseControlId).SingleOrDefault
                If possParent IsNot Nothing Then
                    ' DoCondition is attached to the governing control's SetCondition event. Item
                    ' types not listed get no handler, but their Show/Hide conditions are still
                    ' collected below.
                    Select Case possParent.ItemType
                        Case ItemClass.Type.CheckGroup
                            AddHandler CType(possParent.ItemOption, CheckGroup).SetCondition, AddressOf DoCondition
                            ' InitialStage runs after the handler is attached, so any SetCondition
                            ' it raises already reaches DoCondition.
                            CType(possParent.ItemOption, CheckGroup).InitialStage()
                        Case ItemClass.Type.RadioGroup
                            AddHandler CType(possParent.ItemOption, RadioGroup).SetCondition, AddressOf DoCondition
                        Case ItemClass.Type.SelectGroup
                            AddHandler CType(possParent.ItemOption, SelectionItem).SetCondition, AddressOf DoCondition
                        Case ItemClass.Type.Input
                            AddHandler CType(possParent.ItemOption, TextInput).SetCondition, AddressOf DoCondition
                        Case ItemClass.Type.Numeric
                            AddHandler CType(possParent.ItemOption, NumericControl).SetCondition, AddressOf DoCondition
                        Case ItemClass.Type.Currency
                            AddHandler CType(possParent.ItemOption, Currency).SetCondition, AddressOf DoCondition
                        Case ItemClass.Type.SummaryNumber
                            AddHandler CType(possParent.ItemOption, SummaryNumber).SetCondition, AddressOf DoCondition
                        Case ItemClass.Type.SummaryText
                            AddHandler CType(possParent.ItemOption, SummaryText).SetCondition, AddressOf DoCondition
                        Case ItemClass.Type.MultiSelect
                            AddHandler CType(possParent.ItemOption, MultiSelectDropdown).SetCondition, AddressOf DoCondition
                        Case ItemClass.Type.Counter
                            AddHandler CType(possParent.ItemOption, Counter).SetCondition, AddressOf DoCondition
                    End Select


                End If

                For Each juncondition In value.MyConditions
                    ' Only Show and Hide actions go into AllConditions; other actions stay only in
                    ' MyConditions.
                    If juncondition.action.Equals("Show") Or juncondition.action.Equals("Hide") Then
                        If juncondition.defaultVisibility.Equals("Hide") Then
                            ' Targets with a dot in their id are grid rows, whose default hiding
                            ' happens in SetConfigConditionalLogic. Here a whole-id target is
                            ' collapsed only when both the target and the governing item exist.
                            If Not juncondition.controlId.ToString.Contains(".") Then
                                Dim targetItem = Items.Where(Function(b) b.ID = juncondition.controlId).SingleOrDefault
                                Dim HidingItem = Items.Where(Function(b) b.ID = juncondition.goveningControlId).SingleOrDefault
                                If targetItem IsNot Nothing AndAlso HidingItem IsNot Nothing Then
                                    targetItem.ItemOption.Visibility = Visibility.Collapsed
                                End If
                            End If
                        End If
                        AllConditions.Add(juncondition)
                    End If
                Next
            End If

        Next
        ' Runs last, after all per-field conditions are built, using the same jSon object.
        SetConditionGroups(jSon)
    End Sub
    ''' <summary>
    ''' Builds MyConditionGroups from the "conditionGroups" array, one per entry's "conditionGroup"
    ''' object. A missing key leaves the list unchanged. Any exception ends the loop silently and
    ''' keeps the groups added before the failing entry.
    ''' </summary>
    Public Sub SetConditionGroups(jSon As JObject)
        Try
            If jSon("conditionGroups") IsNot Nothing Then
                For Each value In jSon("conditionGroups")
                    Dim CurrConditionGroup = New ConditionGroup
                    CurrConditionGroup.ConditionGroupdId = value("conditionGroup")("ConditionGroupdId")
                    CurrConditionGroup.MyConditions = AddCondition(value("conditionGroup")("MyConditions"))
                    CurrConditionGroup.Action = value("conditionGroup")("Action")
                    CurrConditionGroup.ControlId = value("conditionGroup")("ControlId")
                    MyConditionGroups.Add(CurrConditionGroup)
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Recursively turns a JSON condition node into an operator tree. Example: {operator:1,
    ''' conditions:[{conditionId:5},{MyConditions:{...}}]} yields a node with operator 1, one leaf
    ''' for condition 5, and one child node built by a nested call.
    ''' </summary>
    Public Function AddCondition(condition As JObject) As ConditionGroup.Conditions
        Dim MyCurrCondition = New ConditionGroup.Conditions
        ' The operator text is parsed with Val and cast to the Opera enum, so "1" becomes enum
        ' value 1. Without the key the default operator stays.
        If condition("operator") IsNot Nothing Then MyCurrCondition.[operator] = CType(Val(condition("operator").ToString), ConditionGroup.Conditions.Opera)
        For Each MyCondition In condition("conditions")
            Dim newcondition = New ConditionGroup.Conditions.Condition
            ' A non-empty MyConditions makes this entry a nested subgroup; otherwise it is a leaf
            ' that refers to a condition by conditionId.
            If MyCondition("MyConditions") IsNot Nothing AndAlso MyCondition("MyConditions").Count > 0 Then
                newcondition.MyConditions = AddCondition(MyCondition("MyConditions"))
            Else
                newcondition.conditionId = MyCondition("conditionId")
            End If
            MyCurrCondition.conditions.Add(newcondition)
        Next
        Return MyCurrCondition
    End Function
    ''' <summary>
    ''' Wires a VerticalGrid's rows for one grid-row condition group across every tab. Each tab's
    ''' content must be a Grid whose first child is a StackPanel holding only VerticalGridRow items.
    ''' Any other shape throws and is caught, which silently ends the work.
    ''' </summary>
    Public Sub SetConfigConditionalLogic(currControl As VerticalGrid, condi As Conditional)
        Try
            For Each mytab As RadTabItem In currControl.TabControl.Items
                If mytab.Content IsNot Nothing Then

                    If CType(mytab.Content, Grid).Children.Count > 0 Then
                        Dim mypanel = CType(CType(mytab.Content, Grid).Children(0), StackPanel)
                        ' The row whose Id equals BaseControlId is the governing row.
                        ' SingleOrDefault throws if two rows share that Id.
                        Dim possMainControl = mypanel.Children.Cast(Of Object).Select(Of VerticalGridRow)(Function(b) CType(b, VerticalGridRow)).Where(Function(b) b.Id = condi.BaseControlId).SingleOrDefault
                        If possMainControl IsNot Nothing Then 'could be a text, numeric or select changed
                            Dim mygrid = CType(possMainControl.Content, Grid)
                            For Each oneControl In mygrid.Children
                                ' For each input type, the input's change event feeds the grid's
                                ' ValueChanged, and the grid's matching config event feeds
                                ' DoConfigCondition. SetEvents is called for the three masked and
                                ' text inputs but not for ComboBox.
                                If TypeOf oneControl Is TextBox Then
                                    AddHandler CType(oneControl, TextBox).TextChanged, AddressOf currControl.ValueChanged
                                    AddHandler currControl.SetTextConfigCondition, AddressOf DoConfigCondition
                                    currControl.SetEvents(CType(oneControl, TextBox))
                                ElseIf TypeOf oneControl Is RadMaskedNumericInput Then
                                    AddHandler CType(oneControl, RadMaskedNumericInput).ValueChanged, AddressOf currControl.ValueChanged
                                    AddHandler currControl.SetNumericConfigCondition, AddressOf DoConfigCondition
                                    currControl.SetEvents(CType(oneControl, RadMaskedNumericInput))
                                ElseIf TypeOf oneControl Is RadMaskedCurrencyInput Then
                                    AddHandler CType(oneControl, RadMaskedCurrencyInput).ValueChanged, AddressOf currControl.ValueChanged
                                    ' Currency inputs use the same SetNumericConfigCondition event
                                    ' as numeric inputs.
                                    AddHandler currControl.SetNumericConfigCondition, AddressOf DoConfigCondition
                                    currControl.SetEvents(CType(oneControl, RadMaskedCurrencyInput))
                                ElseIf TypeOf oneControl Is ComboBox Then
                                    AddHandler CType(oneControl, ComboBox).SelectionChanged, AddressOf currControl.ValueChanged
                                    AddHandler currControl.SetSelectConfigCondition, AddressOf DoConfigCondition
                                End If
                            Next
                        End If
                        For Each possRptControl As VerticalGridRow In mypanel.Children
                            ' If two conditions target the same row, SingleOrDefault throws. The
                            ' Catch then stops the remaining tabs and also skips the subscription
                            ' at the end.
                            Dim CurrCondition = condi.MyConditions.Where(Function(b) b.controlId = possRptControl.Id).SingleOrDefault
                            If CurrCondition IsNot Nothing Then
                                If CurrCondition.action.Equals("Show") Or CurrCondition.action.Equals("Hide") Then
                                    If CurrCondition.defaultVisibility.Equals("Hide") Then possRptControl.Visibility = Visibility.Collapsed
                                    ' Tabs can hold the same rows, so this check stops
                                    ' AllConditions from gaining duplicates. Default hiding above
                                    ' still applies to each tab's copy.
                                    If AllConditions.Contains(CurrCondition) Then
                                        Continue For
                                    End If
                                    AllConditions.Add(CurrCondition)
                                End If
                            End If
                        Next
                    End If
                End If
            Next
            ' Subscribed once per call, after the tab walk. An exception earlier in the Try skips
            ' this subscription.
            AddHandler currControl.SetNewTabConditions, AddressOf SetAdditionalRowLogic
        Catch ex As Exception

        End Try
    End Sub

#End Region
End Class
