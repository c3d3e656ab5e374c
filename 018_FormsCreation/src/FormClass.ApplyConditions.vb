Imports Telerik.Windows.Controls

Partial Public Class FormClass

    ''' <summary>
    ''' Raised by a field's SetCondition when the user changes it: every Show/Hide rule that the
    ''' field governs (alone or as controlA/controlB) is checked again and applied to its target,
    ''' then the condition groups.
    ''' </summary>
    Private Sub DoCondition(id As Integer)
        For Each cond In AllConditions.Where(Function(c) c.goveningControlId = id OrElse
                                                   c.condition.controlA = id.ToString OrElse
                                                   c.condition.controlB = id.ToString).ToList
            If Not cond.controlId.ToString.Contains(".") Then
                ApplyToItem(cond.controlId, cond.action, CheckIndividualCondition(cond.conditionId))
            End If
        Next
        ApplyConditionGroups()
    End Sub

    ''' <summary>
    ''' Raised by a vertical grid when a governing cell of tab rowNum changes: the rules it governs
    ''' are checked for that tab and applied to the target rows of the same tab, or to form fields.
    ''' </summary>
    Private Sub DoConfigCondition(id As Double, rowNum As Integer, type As ItemClass.Type, state As Integer, Optional text As String = Nothing, Optional value As Double = 0)
        For Each cond In AllConditions.Where(Function(c) c.goveningControlId = id).ToList
            Dim applies = CheckIndividualCondition(cond.conditionId, rowNum)
            If cond.controlId.ToString.Contains(".") Then
                Dim row = FindGridRow(cond.controlId, rowNum)
                If row IsNot Nothing Then row.Visibility = If(ShowFor(cond.action, applies), Visibility.Visible, Visibility.Collapsed)
            Else
                ApplyToItem(cond.controlId, cond.action, applies)
            End If
        Next
        ApplyConditionGroups()
    End Sub

    ''' <summary>
    ''' A tab added to a vertical grid after load gets the same row logic as the first ones:
    ''' default-hidden rows start collapsed and governing rows report their changes.
    ''' </summary>
    Private Sub SetAdditionalRowLogic(currControl As VerticalGrid, tab As RadTabItem)
        If tab Is Nothing OrElse tab.Content Is Nothing OrElse CType(tab.Content, Grid).Children.Count = 0 Then Return
        Dim panel = CType(CType(tab.Content, Grid).Children(0), StackPanel)
        For Each row As VerticalGridRow In panel.Children
            If AllConditions.Any(Function(c) c.controlId = row.ID AndAlso c.defaultVisibility = "Hide") Then row.Visibility = Visibility.Collapsed
            If AllConditions.Any(Function(c) c.goveningControlId = row.ID) Then
                For Each child In CType(row.Content, Grid).Children
                    If TypeOf child Is TextBox Then
                        AddHandler CType(child, TextBox).TextChanged, AddressOf currControl.ValueChanged
                    ElseIf TypeOf child Is RadMaskedNumericInput Then
                        AddHandler CType(child, RadMaskedNumericInput).ValueChanged, AddressOf currControl.ValueChanged
                    ElseIf TypeOf child Is RadMaskedCurrencyInput Then
                        AddHandler CType(child, RadMaskedCurrencyInput).ValueChanged, AddressOf currControl.ValueChanged
                    ElseIf TypeOf child Is ComboBox Then
                        AddHandler CType(child, ComboBox).SelectionChanged, AddressOf currControl.ValueChanged
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>A group is shown or hidden by the AND/OR of its members, which may be groups themselves.</summary>
    Private Sub ApplyConditionGroups()
        For Each group In MyConditionGroups
            ApplyToItem(group.ControlId, group.Action, EvaluateConditionGroup(group.MyConditions))
        Next
    End Sub

    Public Function EvaluateConditionGroup(group As ConditionGroup.Conditions) As Boolean
        If group Is Nothing OrElse group.conditions.Count = 0 Then Return False
        Dim results = group.conditions.Select(Function(c) If(c.MyConditions IsNot Nothing,
                                                             EvaluateConditionGroup(c.MyConditions),
                                                             CheckIndividualCondition(c.conditionId.GetValueOrDefault))).ToList
        If group.operator = ConditionGroup.Conditions.Opera.CondOr Then Return results.Any(Function(r) r)
        Return results.All(Function(r) r)
    End Function

    ''' <summary>"Show" shows the target when the rule applies; any other action ("Hide") hides it then.</summary>
    Public Shared Function ShowFor(action As String, applies As Boolean) As Boolean
        Return If(action = "Show", applies, Not applies)
    End Function

    Private Sub ApplyToItem(controlId As Double, action As String, applies As Boolean)
        Dim target = Items.Where(Function(i) i.ID = controlId).FirstOrDefault
        If target Is Nothing OrElse target.ItemOption Is Nothing Then Return
        Dim element = CType(target.ItemOption, UIElement)
        Dim wasShown = element.Visibility <> Visibility.Collapsed
        Dim show = ShowFor(action, applies)
        If show = wasShown Then Return
        element.Visibility = If(show, Visibility.Visible, Visibility.Collapsed)
        If show Then SetDateDefaultIfNotBeenShownBefore(element)
        ' The field's own change event runs again, so summaries and rules that read it follow.
        UncheckIfCheckbox(element)
    End Sub

    Private Function FindGridRow(rowId As Double, tabIndex As Integer) As VerticalGridRow
        Dim parentId = Convert.ToInt32(rowId.ToString(Globalization.CultureInfo.InvariantCulture).Split("."c)(0))
        Dim grid = Items.Where(Function(i) i.ID = parentId AndAlso i.ItemType = ItemClass.Type.VerticalGrid).FirstOrDefault
        If grid Is Nothing Then Return Nothing
        Dim tabs = CType(grid.ItemOption, VerticalGrid).TabControl.Items
        If tabIndex < 0 OrElse tabIndex >= tabs.Count Then Return Nothing
        Dim tab = CType(tabs(tabIndex), RadTabItem)
        If tab.Content Is Nothing OrElse CType(tab.Content, Grid).Children.Count = 0 Then Return Nothing
        Return CType(CType(tab.Content, Grid).Children(0), StackPanel).Children.OfType(Of VerticalGridRow).FirstOrDefault(Function(r) r.ID = rowId)
    End Function

End Class
