' Decides whether one stored display condition currently holds, returning True or False.
' CheckIndividualCondition finds the condition in AllConditions by ID. It first tries a pairwise
' comparison between two form items, controlA and controlB, taken from Items, reading each item's
' live WPF or Telerik control value according to its item type. If that comparison cannot be made,
' it compares one governing control against the fixed state, value or text stored in the
' condition. A governing ID containing a dot addresses a row inside a vertical grid, and the
' optional rowID picks which tab of that grid is read.
Imports FormsCreation.VerticalGrid
Imports Newtonsoft.Json
Imports Telerik.Windows.Controls
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class FormClass

    '6/13/22 - Checks individual condition to see if it still applies
    Private Function CheckIndividualCondition(ByVal conditionId As Integer, Optional ByVal rowID As Integer = 0) As Boolean
        '1. If condition does not exist (because it's since been deleted by user, return default value)
        Dim condition = (From conds In AllConditions Where conds.conditionId = conditionId).FirstOrDefault
        ' FirstOrDefault takes the first match, so duplicate condition IDs do not throw here. When
        ' the ID is no longer present, the condition simply evaluates as not applying.
        If condition Is Nothing Then Return False

        '2a. Compare control A with control B only if neither is deleted (value null)
        If Not IsNothing(condition.condition.controlA) AndAlso Not IsNothing(condition.condition.controlB) Then
            '2. Check conditions
            '2a. Both controls values are same
            Dim controlA = (From i In Items Where i.ID = condition.condition.controlA).SingleOrDefault
            Dim controlB = (From i In Items Where i.ID = condition.condition.controlB).SingleOrDefault

            ' If either referenced item has been removed from Items, the pairwise comparison is
            ' skipped and evaluation continues with the governing-control check below.
            If controlA IsNot Nothing AndAlso controlB IsNot Nothing Then

                ' With activateIfHidden False, a collapsed control on either side makes the whole
                ' condition False before any values are read. MultiSelect items are exempt from
                ' this visibility test.
                If Not condition.activateIfHidden Then
                    If Not controlA.ItemType = ItemClass.Type.MultiSelect Then
                        If controlA.ItemOption.Visibility = System.Windows.Visibility.Collapsed Then
                            Return False
                        End If
                    End If
                    If Not condition.activateIfHidden Then
                        If Not controlB.ItemType = ItemClass.Type.MultiSelect Then
                            If controlB.ItemOption.Visibility = System.Windows.Visibility.Collapsed Then
                                Return False
                            End If
                        End If
                    End If
                End If

                ' Only controlA's type picks the branch, and controlB is cast to the same option
                ' class. Both sides are therefore read as the same item type, except in the
                ' numeric family, where B is read by its own type. A type not listed here falls
                ' out of the Select, and the governing-control check runs instead.
                Select Case controlA.ItemType
                    Case ItemClass.Type.CheckGroup
                        '3.  Condition   
                        If condition.condition.type.Equals("EQUALS") Then
                            ' IsChecked is a nullable Boolean, and an unset value counts as
                            ' unchecked, so each box maps to 1 or 0. Example: A checked and B
                            ' unchecked gives 1 vs 0, so EQUALS returns False and any other type
                            ' returns True.
                            Return If(CType(controlA.ItemOption, CheckGroup).ChkBox.IsChecked, 1, 0).Equals(If(CType(controlB.ItemOption, CheckGroup).ChkBox.IsChecked, 1, 0))
                        Else
                            ' Every condition type other than EQUALS is handled as the negation,
                            ' not only NOT.
                            Return Not If(CType(controlA.ItemOption, CheckGroup).ChkBox.IsChecked, 1, 0).Equals(If(CType(controlB.ItemOption, CheckGroup).ChkBox.IsChecked, 1, 0))
                        End If

                    Case ItemClass.Type.RadioGroup
                        '3.  Condition
                        If condition.condition.type.Equals("EQUALS") Then
                            ' A GetChecked result of -1 on either side is treated as no selection.
                            ' EQUALS then fails outright, so two unselected groups never count as
                            ' equal.
                            If CType(controlA.ItemOption, RadioGroup).GetChecked().Equals(-1) Or
                           CType(controlB.ItemOption, RadioGroup).GetChecked.Equals(-1) Then Return False

                            Return CType(controlA.ItemOption, RadioGroup).GetChecked.Equals(CType(controlB.ItemOption, RadioGroup).GetChecked)
                        Else
                            ' For the negated case the same -1 result counts as a difference.
                            ' Example: A with selected index 2 and B with -1 returns True here.
                            If CType(controlA.ItemOption, RadioGroup).GetChecked().Equals(-1) Or
                           CType(controlB.ItemOption, RadioGroup).GetChecked.Equals(-1) Then Return True

                            Return Not CType(controlA.ItemOption, RadioGroup).GetChecked.Equals(CType(controlB.ItemOption, RadioGroup).GetChecked)
                        End If

                    Case ItemClass.Type.SelectGroup
                        '3.  Condition   
                        If condition.condition.type.Equals("EQUALS") Then
                            ' SelectedIndex is -1 when the combo box has no selection. As with
                            ' radio groups, an empty side fails EQUALS and satisfies the negated
                            ' type. Positions, not texts, are compared, so index 1 in A equals
                            ' index 1 in B whatever the items say.
                            If CType(controlA.ItemOption, SelectionItem).CboContent.SelectedIndex.Equals(-1) Or
                               CType(controlB.ItemOption, SelectionItem).CboContent.SelectedIndex.Equals(-1) Then Return False

                            Return CType(controlA.ItemOption, SelectionItem).CboContent.SelectedIndex.Equals(CType(controlB.ItemOption, SelectionItem).CboContent.SelectedIndex)
                        Else
                            If CType(controlA.ItemOption, SelectionItem).CboContent.SelectedIndex.Equals(-1) Or
                               CType(controlB.ItemOption, SelectionItem).CboContent.SelectedIndex.Equals(-1) Then Return True

                            Return Not CType(controlA.ItemOption, SelectionItem).CboContent.SelectedIndex.Equals(CType(controlB.ItemOption, SelectionItem).CboContent.SelectedIndex)
                        End If

                    Case ItemClass.Type.Input
                        ' Text items ignore the condition type and test case-sensitive
                        ' containment: True when A's text contains B's text. An empty text on
                        ' either side returns False. Otherwise A = "blue car" with B = "car" is
                        ' True, while the reverse order is False.
                        If String.IsNullOrEmpty(CType(controlA.ItemOption, TextInput).TxtContent.Text) Or
                           String.IsNullOrEmpty(CType(controlB.ItemOption, TextInput).TxtContent.Text) Then Return False

                        Return CType(controlA.ItemOption, TextInput).TxtContent.Text.Contains(CType(controlB.ItemOption, TextInput).TxtContent.Text)

                    Case ItemClass.Type.SummaryText
                        ' Summary text uses the same containment test and empty-text rule as
                        ' Input.
                        If String.IsNullOrEmpty(CType(controlA.ItemOption, SummaryText).TxtContent.Text) Or
                           String.IsNullOrEmpty(CType(controlB.ItemOption, SummaryText).TxtContent.Text) Then Return False

                        Return CType(controlA.ItemOption, SummaryText).TxtContent.Text.Contains(CType(controlB.ItemOption, SummaryText).TxtContent.Text)

                    Case ItemClass.Type.Counter
                        ' Only EQUALS and NOT are handled for counters. Ordering types such as "<"
                        ' return False.
                        Select Case condition.condition.type
                            Case "EQUALS"
                                Return CType(controlA.ItemOption, Counter).Value = CType(controlB.ItemOption, Counter).Value
                            Case "NOT"
                                Return Not CType(controlA.ItemOption, Counter).Value = CType(controlB.ItemOption, Counter).Value
                            Case Else
                                Return False
                        End Select
                    Case ItemClass.Type.Numeric, ItemClass.Type.Currency, ItemClass.Type.SummaryNumber
                        ' Both values start at 0 and stay 0 when the control has no value, so an
                        ' empty field compares as zero. Example: A empty and B holding 0 satisfies
                        ' EQUALS.
                        Dim itemA As Double
                        Dim itemB As Double

                        ' Each side is read by its own item type, which lets a Numeric item be
                        ' compared against a Currency or SummaryNumber item.
                        Select Case controlA.ItemType
                            Case ItemClass.Type.Numeric
                                If CType(controlA.ItemOption, NumericControl).TxtContent.Value.HasValue Then
                                    itemA = CType(controlA.ItemOption, NumericControl).TxtContent.Value.Value
                                End If
                            Case ItemClass.Type.Currency
                                If CType(controlA.ItemOption, Currency).TxtContent.Value.HasValue Then
                                    itemA = CType(CType(controlA.ItemOption, Currency).TxtContent.Value, Double)
                                End If
                            Case ItemClass.Type.SummaryNumber
                                If CType(controlA.ItemOption, SummaryNumber).TxtContent.Value.HasValue Then
                                    itemA = CType(CType(controlA.ItemOption, SummaryNumber).TxtContent.Value, Double)
                                End If
                        End Select

                        ' If B's type is outside the numeric family, none of these cases matches
                        ' and itemB remains 0.
                        Select Case controlB.ItemType
                            Case ItemClass.Type.Numeric
                                If CType(controlB.ItemOption, NumericControl).TxtContent.Value.HasValue Then
                                    itemB = CType(controlB.ItemOption, NumericControl).TxtContent.Value.Value
                                End If
                            Case ItemClass.Type.Currency
                                If CType(controlB.ItemOption, Currency).TxtContent.Value.HasValue Then
                                    itemB = CType(CType(controlB.ItemOption, Currency).TxtContent.Value, Double)
                                End If
                            Case ItemClass.Type.SummaryNumber
                                If CType(controlB.ItemOption, SummaryNumber).TxtContent.Value.HasValue Then
                                    itemB = CType(CType(controlB.ItemOption, SummaryNumber).TxtContent.Value, Double)
                                End If
                        End Select

                        '3.  Condition    
                        Select Case condition.condition.type
                            ' The comparison types put A on the left. With A = 5 and B = 7, "<"
                            ' returns True and ">=" returns False. Any other type string returns
                            ' False.
                            Case "EQUALS"
                                Return itemA.Equals(itemB)
                            Case "NOT"
                                Return Not itemA.Equals(itemB)
                            Case "<"
                                Return itemA < itemB
                            Case "<="
                                Return itemA <= itemB
                            Case ">"
                                Return itemA > itemB
                            Case ">="
                                Return itemA >= itemB
                            Case Else
                                Return False
                        End Select
                    Case ItemClass.Type.MultiSelect

                        '   0.  If either multiselect is empty, return false for ==   (We assume one control being EMPTY while the second control has data should be FALSE IN ALL circumstances)

                        Dim checkedA As New List(Of String)
                        Dim checkedB As New List(Of String)

                        ' Each list box item wraps a CheckBox, and each checked box adds its
                        ' Content text to the set compared below.
                        For Each item As Telerik.Windows.Controls.RadListBoxItem In CType(controlA.ItemOption, MultiSelectDropdown).ListBoxContent.Items
                            Dim chkBox = CType(item.Content, CheckBox)

                            'Add all checked item's content to CheckedItems collection
                            If chkBox.IsChecked Then checkedA.Add(chkBox.Content)
                        Next

                        For Each item As Telerik.Windows.Controls.RadListBoxItem In CType(controlB.ItemOption, MultiSelectDropdown).ListBoxContent.Items
                            Dim chkBox = CType(item.Content, CheckBox)

                            'Add all checked item's content to CheckedItems collection
                            If chkBox.IsChecked Then checkedB.Add(chkBox.Content)
                        Next

                        ' Either side with nothing checked returns False for every condition type,
                        ' before EQUALS or the negation is looked at.
                        If checkedA.Count = 0 Or checkedB.Count = 0 Then Return False
                        '   2.  Condition
                        If condition.condition.type.Equals("EQUALS") Then
                            If checkedA.Count = 0 Or checkedB.Count = 0 Then
                                Return False
                            End If

                            ' EQUALS needs the same count and every checked text of A present in
                            ' B, in any order. Example: A {Red, Blue} and B {Blue, Red} is True,
                            ' while A {Red} and B {Red, Blue} fails on count.
                            If Not checkedA.Count = checkedB.Count Then Return False

                            For Each item As String In checkedA
                                If Not checkedB.Contains(item) Then
                                    Return False
                                End If
                            Next
                            Return True
                        Else
                            If checkedA.Count = 0 Or checkedB.Count = 0 Then
                                Return True
                            End If

                            ' The negated type returns True on a count mismatch or on any text of
                            ' A missing from B. It returns False only for matching sets.
                            If Not checkedA.Count = checkedB.Count Then Return True

                            For Each item As String In checkedA
                                If Not checkedB.Contains(item) Then
                                    Return True
                                End If
                            Next
                            Return False
                        End If

                End Select
            End If
        End If

        '3. Check condition against the governing control
        If Not condition.goveningControlId.ToString.Contains(".") Then
            ' A governing ID without a decimal point is a plain item ID. It is looked up in Items
            ' with the same unique-ID requirement as controlA and controlB.
            Dim governingControl = (From i In Items Where i.ID = condition.goveningControlId).SingleOrDefault

            ' When the governing item is missing, the method ends with the final False.
            If governingControl IsNot Nothing Then

                ' The same hidden-control rule as in the pairwise test applies here, again
                ' skipping MultiSelect items.
                If Not condition.activateIfHidden Then
                    If Not governingControl.ItemType = ItemClass.Type.MultiSelect Then
                        If governingControl.ItemOption.Visibility = System.Windows.Visibility.Collapsed Then
                            Return False
                        End If
                    End If
                End If

                Select Case governingControl.ItemType
                    Case ItemClass.Type.CheckGroup
                        If condition.condition.type.Equals("EQUALS") Then
                            ' state holds 1 for checked and 0 for unchecked. Example: state 1 with
                            ' the box checked gives True for EQUALS and False for any other type.
                            Return condition.condition.state.Equals(If(CType(governingControl.ItemOption, CheckGroup).ChkBox.IsChecked, 1, 0))
                        Else
                            Return Not condition.condition.state.Equals(If(CType(governingControl.ItemOption, CheckGroup).ChkBox.IsChecked, 1, 0))
                        End If

                    Case ItemClass.Type.RadioGroup
                        ' With no radio option chosen, the condition fails for every type. This
                        ' differs from the pairwise branch, where no selection satisfies the
                        ' negation.
                        If CType(governingControl.ItemOption, RadioGroup).GetChecked() = -1 Then Return False

                        If condition.condition.type.Equals("EQUALS") Then
                            ' state stores the index of the option the condition expects to be
                            ' chosen.
                            Return condition.condition.state.Equals(CType(governingControl.ItemOption, RadioGroup).GetChecked())
                        Else
                            Return Not condition.condition.state.Equals(CType(governingControl.ItemOption, RadioGroup).GetChecked())
                        End If

                    Case ItemClass.Type.SelectGroup
                        ' As with radio groups, an unselected combo box fails both EQUALS and the
                        ' negated type.
                        If CType(governingControl.ItemOption, SelectionItem).CboContent.SelectedIndex = -1 Then Return False

                        If condition.condition.type.Equals("EQUALS") Then
                            Return condition.condition.state.Equals(CType(governingControl.ItemOption, SelectionItem).CboContent.SelectedIndex)
                        Else
                            Return Not condition.condition.state.Equals(CType(governingControl.ItemOption, SelectionItem).CboContent.SelectedIndex)
                        End If

                    Case ItemClass.Type.Input
                        ' Text items ignore the condition type and test whether the current text
                        ' contains the stored contains string, case-sensitively.
                        Return CType(governingControl.ItemOption, TextInput).TxtContent.Text.Contains(condition.condition.contains)

                    Case ItemClass.Type.SummaryText
                        Return CType(governingControl.ItemOption, SummaryText).TxtContent.Text.Contains(condition.condition.contains)

                    Case ItemClass.Type.Counter
                        Select Case condition.condition.type
                            Case "EQUALS"
                                ' Counters compare against the stored value. Types other than
                                ' EQUALS and NOT return False.
                                Return CType(governingControl.ItemOption, Counter).Value = condition.condition.value
                            Case "NOT"
                                Return Not CType(governingControl.ItemOption, Counter).Value = condition.condition.value
                            Case Else
                                Return False
                        End Select

                    Case ItemClass.Type.Numeric, ItemClass.Type.Currency, ItemClass.Type.SummaryNumber
                        ' An empty numeric control leaves governingValue at 0, so a stored value
                        ' of 0 matches an empty field.
                        Dim governingValue As Double

                        If governingControl.ItemType = ItemClass.Type.Numeric Then
                            If CType(governingControl.ItemOption, NumericControl).TxtContent.Value.HasValue Then
                                governingValue = CType(governingControl.ItemOption, NumericControl).TxtContent.Value.Value
                            End If
                        ElseIf governingControl.ItemType = ItemClass.Type.Currency Then
                            If CType(governingControl.ItemOption, Currency).TxtContent.Value.HasValue Then
                                governingValue = CType(CType(governingControl.ItemOption, Currency).TxtContent.Value, Double)
                            End If
                        ElseIf governingControl.ItemType = ItemClass.Type.SummaryNumber Then
                            If CType(governingControl.ItemOption, SummaryNumber).TxtContent.Value.HasValue Then
                                governingValue = CType(CType(governingControl.ItemOption, SummaryNumber).TxtContent.Value, Double)
                            End If
                        End If

                        ' The control value is on the left. Example: a stored value of 10 and a
                        ' control holding 12 gives True for ">" and ">=" and False for "<".
                        Select Case condition.condition.type
                            Case "EQUALS"
                                Return governingValue.Equals(condition.condition.value)
                            Case "NOT"
                                Return Not governingValue.Equals(condition.condition.value)
                            Case "<"
                                Return governingValue < condition.condition.value
                            Case "<="
                                Return governingValue <= condition.condition.value
                            Case ">"
                                Return governingValue > condition.condition.value
                            Case ">="
                                Return governingValue >= condition.condition.value
                            Case Else
                                Return False
                        End Select

                    Case ItemClass.Type.MultiSelect
                        If condition.condition.type.Equals("EQUALS") Then
                            ' For MultiSelect, state is the position of one list item, and the
                            ' result is whether that item's checkbox is ticked. EQUALS wants it
                            ' ticked and any other type wants it unticked. Example: state 2 with
                            ' the third option ticked returns True for EQUALS.
                            Return CType(CType(CType(governingControl.ItemOption, MultiSelectDropdown).ListBoxContent.Items(condition.condition.state), Telerik.Windows.Controls.RadListBoxItem).Content, CheckBox).IsChecked
                        Else
                            Return Not CType(CType(CType(governingControl.ItemOption, MultiSelectDropdown).ListBoxContent.Items(condition.condition.state), Telerik.Windows.Controls.RadListBoxItem).Content, CheckBox).IsChecked
                        End If
                End Select
            End If
        Else
            'Governing control is a row of a vertical grid (parent id before the dot)
            Dim parentControlId = Convert.ToInt32(condition.goveningControlId.ToString(Globalization.CultureInfo.InvariantCulture).Split("."c)(0))
            Dim gridControl = (From i In Items Where i.ID = parentControlId).SingleOrDefault

            If gridControl IsNot Nothing Then
                ' rowID picks the grid tab to read and defaults to the first tab, index 0.
                Dim tab As RadTabItem = CType(CType(gridControl.ItemOption, VerticalGrid).TabControl.Items(rowID), RadTabItem)

                ' A tab whose content grid has no children holds no rows yet, so the condition
                ' fails.
                If tab Is Nothing OrElse CType(tab.Content, Grid).Children.Count = 0 Then Return False

                ' Rows sit in a StackPanel that is the first child of the tab's content grid. Each
                ' VerticalGridRow is matched by the full dotted ID, so two rows with that ID would
                ' make SingleOrDefault throw.
                Dim panel As StackPanel = CType(CType(tab.Content, Grid).Children(0), StackPanel)
                Dim row = (From r As VerticalGridRow In panel.Children Where r.ID = condition.goveningControlId).SingleOrDefault

                If row Is Nothing Then Return False
                ' A collapsed row makes the condition False even when activateIfHidden is set,
                ' because this branch never reads that flag.
                If row.Visibility = System.Windows.Visibility.Collapsed Then Return False

                Dim rowGrid As Grid = CType(row.Content, Grid)

                ' The first child of a recognised input type decides the result, and labels or
                ' other children are skipped. Text boxes use containment, numeric and currency
                ' inputs use the comparison types with empty as 0, and combo boxes compare state
                ' with SelectedIndex.
                For Each child As Object In rowGrid.Children
                    If TypeOf child Is TextBox Then
                        Return CType(child, TextBox).Text.Contains(condition.condition.contains)

                    ElseIf TypeOf child Is RadMaskedNumericInput Then
                        Dim numericValue As Double
                        If CType(child, RadMaskedNumericInput).Value.HasValue Then
                            numericValue = CType(child, RadMaskedNumericInput).Value.Value
                        End If

                        Select Case condition.condition.type
                            Case "EQUALS"
                                Return numericValue.Equals(condition.condition.value)
                            Case "NOT"
                                Return Not numericValue.Equals(condition.condition.value)
                            Case "<"
                                Return numericValue < condition.condition.value
                            Case "<="
                                Return numericValue <= condition.condition.value
                            Case ">"
                                Return numericValue > condition.condition.value
                            Case ">="
                                Return numericValue >= condition.condition.value
                            Case Else
                                Return False
                        End Select

                    ElseIf TypeOf child Is RadMaskedCurrencyInput Then
                        Dim currencyValue As Double
                        If CType(child, RadMaskedCurrencyInput).Value.HasValue Then
                            ' The currency value is converted with CDbl so it compares as a
                            ' Double, like the numeric input.
                            currencyValue = CDbl(CType(child, RadMaskedCurrencyInput).Value.Value)
                        End If

                        Select Case condition.condition.type
                            Case "EQUALS"
                                Return currencyValue.Equals(condition.condition.value)
                            Case "NOT"
                                Return Not currencyValue.Equals(condition.condition.value)
                            Case "<"
                                Return currencyValue < condition.condition.value
                            Case "<="
                                Return currencyValue <= condition.condition.value
                            Case ">"
                                Return currencyValue > condition.condition.value
                            Case ">="
                                Return currencyValue >= condition.condition.value
                        End Select

                    ElseIf TypeOf child Is ComboBox Then
                        ' An unselected combo box in the row fails the condition for every type.
                        If CType(child, ComboBox).SelectedIndex = -1 Then Return False

                        If condition.condition.type.Equals("EQUALS") Then
                            Return condition.condition.state.Equals(CType(child, ComboBox).SelectedIndex)
                        Else
                            Return Not condition.condition.state.Equals(CType(child, ComboBox).SelectedIndex)
                        End If
                    End If
                Next
            End If
        End If

        ' Reached when no branch returned a result: the governing item or grid was not found, its
        ' type is not handled, or the row holds no recognised input control.
        Return False
    End Function

End Class
