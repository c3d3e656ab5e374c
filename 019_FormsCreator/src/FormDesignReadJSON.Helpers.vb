Imports Telerik.Windows.Controls

''' <summary>
''' Members the reader's other parts call: the conditional-logic panel of a field or grid column,
''' the rebuilding of saved condition groups, the grid column renumbering and the grid's numeric
''' field list.
''' </summary>
Partial Public Class FormDesignReadJSON

    ''' <summary>
    ''' The conditional-logic panel of a designer list item, or Nothing when its properties have
    ''' none.
    ''' </summary>
    Private Function GetConditionalLogic(item As Object) As ConditionalLogic
        Try
            Return TryCast(item.Content.MyProperties.MyConditionalLogic, ConditionalLogic)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Function GetConfigConditionalLogic(column As ConfigGridSimple) As ConditionalLogic
        Return column.ConfigConditionalLogic
    End Function

    ''' <summary>
    ''' When a grid's ID changes, its columns are renumbered as ID.1, ID.2, ... from the first.
    ''' </summary>
    Public Sub ChangeConfigGridIDs(configGrid As ConfigurableGridProperties)
        configGrid.ReassignIDs(1)
    End Sub

    ''' <summary>
    ''' Rebuilds a saved condition group into the group control: nested groups become child groups,
    ''' conditions are looked up by conditionId in the collected list and become condition or
    ''' comparison rows.
    ''' </summary>
    Private Sub PopulateGroupUi(group As GroupCondition, conditions As ConditionGroup.Conditions, conditionList As List(Of Conditional.Conditions), subName As String)
        group.OperatorComboBox.SelectedIndex = CInt(conditions.operator)
        For Each entry As ConditionGroup.Conditions.Condition In conditions.conditions
            If entry.MyConditions IsNot Nothing Then
                Dim child As New GroupCondition With {.MyConditionalLogicSelectionItems = group.MyConditionalLogicSelectionItems, .MyParent = group}
                child.SubName = If(String.IsNullOrEmpty(subName), "SubGroup " & (group.SubGroups + 1), subName & "-" & (group.SubGroups + 1))
                AddHandler child.RemoveMe, AddressOf group.RemoveItem
                group.ConditionStackPanel.Children.Add(child)
                group.SubGroups += 1
                PopulateGroupUi(child, entry.MyConditions, conditionList, child.SubName)
            ElseIf entry.conditionId.HasValue Then
                Dim saved = conditionList.FirstOrDefault(Function(c) c.conditionId = entry.conditionId.Value)
                If saved Is Nothing Then Continue For
                Dim rowName As String = If(String.IsNullOrEmpty(subName), (group.Conditions + 1).ToString(), subName.Replace("SubGroup ", "") & " - " & (group.Conditions + 1))
                If Not String.IsNullOrEmpty(saved.condition.controlA) AndAlso Not String.IsNullOrEmpty(saved.condition.controlB) Then
                    Dim compare As New CompareCondition With {.MyConditionalLogicSelectionItems = group.MyConditionalLogicSelectionItems, .ActivateIfHidden = saved.activateIfHidden}
                    compare.RowNameTextBlock.Text = "Comparison " & rowName
                    AddHandler compare.RemoveMe, AddressOf group.RemoveItem
                    For Each item As ConditionalLogicSelectionItem In group.MyConditionalLogicSelectionItems
                        If item.Id = Val(saved.condition.controlA) Then compare.ItemsBox.SelectedItem = item
                        If item.Id = Val(saved.condition.controlB) Then compare.CompareBox.SelectedItem = item
                    Next
                    compare.OperatorBox.SelectedIndex = OperatorIndex(saved.condition.type)
                    group.ConditionStackPanel.Children.Add(compare)
                Else
                    Dim singleRow As New SingleCondition With {.MyConditionalLogicSelectionItems = group.MyConditionalLogicSelectionItems, .ActivateIfHidden = saved.activateIfHidden}
                    singleRow.RowNameTextBlock.Text = "Condition " & rowName
                    AddHandler singleRow.RemoveMe, AddressOf group.RemoveItem
                    For Each item As ConditionalLogicSelectionItem In singleRow.ItemsBox.Items
                        If item.Id = saved.goveningControlId Then singleRow.ItemsBox.SelectedItem = item
                    Next
                    singleRow.OperatorBox.SelectedIndex = OperatorIndex(saved.condition.type)
                    If singleRow.SelectedConditionalLogicSelectionItem IsNot Nothing Then
                        Select Case singleRow.SelectedConditionalLogicSelectionItem.MyType
                            Case ConditionalLogicSelectionItem.Type.Text, ConditionalLogicSelectionItem.Type.TextSummary
                                singleRow.ResultTextBox.Text = saved.condition.contains
                            Case ConditionalLogicSelectionItem.Type.Numeric, ConditionalLogicSelectionItem.Type.NumberSummary
                                singleRow.ResultNumericBox.Value = saved.condition.value
                            Case ConditionalLogicSelectionItem.Type.Currency
                                singleRow.ResultCurrencyBox.Value = saved.condition.value
                            Case Else
                                singleRow.ResultBox.SelectedIndex = saved.condition.state
                        End Select
                    End If
                    group.ConditionStackPanel.Children.Add(singleRow)
                End If
                group.Conditions += 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Operator box index of a saved operator: EQUALS 0, NOT 1, HAS 2, &lt; 3, &lt;= 4, &gt; 5, &gt;= 6.
    ''' </summary>
    Private Shared Function OperatorIndex(type As String) As Integer
        Return Array.IndexOf({"EQUALS", "NOT", "HAS", "<", "<=", ">", ">="}, type)
    End Function

    ''' <summary>
    ''' Fills a grid's numeric-field list from the loaded layout and selects the field its tabs
    ''' are based upon (by ElementId; -1 selects nothing).
    ''' </summary>
    Private Sub LoadAllNumericControlsForVerticalGrid(myProperties As ConfigurableGridProperties, controlStackPanel As RadListBox, tabsBasedUponId As Integer)
        myProperties.NumericControls.Items.Clear()
        For Each myControl As RadListBoxItem In controlStackPanel.Items
            If TypeOf myControl.Content Is NumericFieldControl Then
                Dim numeric = CType(myControl.Content, NumericFieldControl)
                Dim myTextBlock As New TextBlock With {.DataContext = numeric.MyProperties}
                myTextBlock.SetBinding(TextBlock.TextProperty, New Binding("MyLabel"))
                myProperties.NumericControls.Items.Add(myTextBlock)
                If numeric.ElementId = tabsBasedUponId Then myProperties.NumericControls.SelectedItem = myTextBlock
            End If
        Next
    End Sub

End Class
