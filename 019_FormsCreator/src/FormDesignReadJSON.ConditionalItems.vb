' Builds the conditional-logic choices offered for one field in the form designer. For a given
' control in a RadListBox of form fields, it gathers each other field of a handled kind that is
' not itself marked conditionally hidden. Each such field is wrapped in a
' ConditionalLogicSelectionItem and stored in the ConditionalLogic panel's two item collections. A
' second method then pairs each gathered item with the other gathered items of a compatible type
' to form its compare list. It depends on the first method having filled
' MyConditionalLogicSelectionItems, and each call starts again from emptied collections.
Imports System.Windows

Partial Public Class FormDesignReadJSON
    ''' <summary>
    ''' Rebuilds currConditionalLogic's selection items from the fields in controlStackPanel,
    ''' excluding control itself, then shows or hides the panel and rebuilds the compare lists.
    ''' Entries are matched by the type of their Content, and an entry whose Content is none of the
    ''' ten handled types is ignored without error. Members such as chk.Content are reached by late
    ''' binding because the loop variable is typed Object.
    ''' </summary>
    Private Sub LoadAllPreviousItemsIntoConditionalItems(control As Object, currConditionalLogic As ConditionalLogic, controlStackPanel As Telerik.Windows.Controls.RadListBox)
        ' Both collections are cleared first so repeated calls do not duplicate entries. Every
        ' item added below goes into both collections as the same object instance, so a change
        ' made through one collection is visible through the other.
        currConditionalLogic.MyConditionalLogicSelectionItems.Clear()
        currConditionalLogic.MyConditionalSelectionItems.Clear()
        For Each chk In controlStackPanel.Items
            ' This is a reference comparison. Only the list entry that is the very control being
            ' configured is skipped, so fields both before and after it in the list are offered.
            If chk Is control Then
            Else
                ' Each branch follows one pattern: skip the field if its ChkConditionalHide box is
                ' checked, create an item tagged with the matching Type, bind its caption to the
                ' field's label, copy any option texts, copy the ElementId, and add the item to
                ' both collections.
                If TypeOf chk.Content Is CheckBoxGroupControl Then
                    Dim CheckBox As CheckBoxGroupControl = chk.Content
                    ' IsChecked is a nullable Boolean, and VB treats Nothing as False here, so
                    ' only an explicitly checked box removes the field from the choices.
                    If CheckBox.MyProperties.ChkConditionalHide.IsChecked Then
                        Continue For
                    End If
                    Dim newSelection As New ConditionalLogicSelectionItem With {.MyType = ConditionalLogicSelectionItem.Type.Check}
                    ' Binding MyLabel against the field's MyProperties keeps the caption in step
                    ' with later edits to the field's label instead of holding a one-time copy of
                    ' the text.
                    newSelection.HoldingTextBox.DataContext = CheckBox.MyProperties
                    newSelection.HoldingTextBox.SetBinding(Controls.TextBlock.TextProperty, New System.Windows.Data.Binding("MyLabel"))




                    ' A checkbox offers exactly two values, listed in the order False then True.
                    ' The selection list holds them as strings, not Boolean values.
                    newSelection.SelectionList.Add("False")
                    newSelection.SelectionList.Add("True")
                    ' ElementId becomes the item's Id, which the compare step uses to keep an item
                    ' out of its own compare list.
                    newSelection.Id = CheckBox.ElementId
                    currConditionalLogic.MyConditionalLogicSelectionItems.Add(newSelection)
                    currConditionalLogic.MyConditionalSelectionItems.Add(newSelection)
                ElseIf TypeOf chk.Content Is RadioGroupControl Then
                    Dim RadControlField As RadioGroupControl = chk.Content
                    If RadControlField.MyProperties.ChkConditionalHide.IsChecked Then
                        Continue For
                    End If
                    Dim newRadioSelectionItem As New ConditionalLogicSelectionItem With {
                            .MyType = ConditionalLogicSelectionItem.Type.Radio
                        }
                    newRadioSelectionItem.HoldingTextBox.DataContext = RadControlField.MyProperties
                    newRadioSelectionItem.HoldingTextBox.SetBinding(Controls.TextBlock.TextProperty, New System.Windows.Data.Binding("MyLabel"))


                    ' Option texts are copied as plain strings at this moment, so renaming or
                    ' adding an option afterwards is not reflected until this method runs again.
                    ' Each child of RowsStackPanel has to be a SingleSelectionItem, since the For
                    ' Each casts every child and this method has no exception handler.
                    For Each selectionItem As SingleSelectionItem In RadControlField.MyProperties.RowsStackPanel.Children
                        newRadioSelectionItem.SelectionList.Add(selectionItem.SelectionTextBox.Text)
                    Next
                    newRadioSelectionItem.Id = RadControlField.ElementId
                    currConditionalLogic.MyConditionalLogicSelectionItems.Add(newRadioSelectionItem)
                    currConditionalLogic.MyConditionalSelectionItems.Add(newRadioSelectionItem)
                ElseIf TypeOf chk.Content Is SelectionBoxControl Then
                    Dim SelectionBox As SelectionBoxControl = chk.Content
                    If SelectionBox.MyProperties.ChkConditionalHide.IsChecked Then
                        Continue For
                    End If
                    Dim newSelectionBox As New ConditionalLogicSelectionItem With {
                            .MyType = ConditionalLogicSelectionItem.Type.Selection
                        }
                    newSelectionBox.HoldingTextBox.DataContext = SelectionBox.MyProperties
                    newSelectionBox.HoldingTextBox.SetBinding(Controls.TextBlock.TextProperty, New System.Windows.Data.Binding("MyLabel"))


                    ' This takes the same snapshot of option texts as for radio groups, and an
                    ' empty RowsStackPanel leaves SelectionList empty.
                    For Each selectionItem As SingleSelectionItem In SelectionBox.MyProperties.RowsStackPanel.Children
                        newSelectionBox.SelectionList.Add(selectionItem.SelectionTextBox.Text)
                    Next
                    newSelectionBox.Id = SelectionBox.ElementId
                    currConditionalLogic.MyConditionalLogicSelectionItems.Add(newSelectionBox)
                    currConditionalLogic.MyConditionalSelectionItems.Add(newSelectionBox)
                ElseIf TypeOf chk.content Is TextBoxControl Then
                    Dim TextControlField As TextBoxControl = chk.Content
                    If TextControlField.MyProperties.ChkConditionalHide.IsChecked Then
                        Continue For
                    End If
                    Dim newTextBox As New ConditionalLogicSelectionItem With {
                            .MyType = ConditionalLogicSelectionItem.Type.Text
                        }
                    newTextBox.HoldingTextBox.DataContext = TextControlField.MyProperties
                    newTextBox.HoldingTextBox.SetBinding(Controls.TextBlock.TextProperty, New System.Windows.Data.Binding("MyLabel"))


                    newTextBox.Id = TextControlField.ElementId
                    currConditionalLogic.MyConditionalLogicSelectionItems.Add(newTextBox)
                    currConditionalLogic.MyConditionalSelectionItems.Add(newTextBox)
                ElseIf TypeOf chk.content Is NumericFieldControl Then
                    Dim NumericControlField As NumericFieldControl = chk.Content
                    If NumericControlField.MyProperties.ChkConditionalHide.IsChecked Then
                        Continue For
                    End If
                    Dim newNumericBox As New ConditionalLogicSelectionItem With {
                            .MyType = ConditionalLogicSelectionItem.Type.Numeric
                        }
                    newNumericBox.HoldingTextBox.DataContext = NumericControlField.MyProperties
                    newNumericBox.HoldingTextBox.SetBinding(Controls.TextBlock.TextProperty, New System.Windows.Data.Binding("MyLabel"))

                    newNumericBox.Id = NumericControlField.ElementId
                    currConditionalLogic.MyConditionalLogicSelectionItems.Add(newNumericBox)
                    currConditionalLogic.MyConditionalSelectionItems.Add(newNumericBox)
                ElseIf TypeOf chk.content Is CurrencyFieldControl Then
                    Dim CurrencyControlField As CurrencyFieldControl = chk.Content
                    If CurrencyControlField.MyProperties.ChkConditionalHide.IsChecked Then
                        Continue For
                    End If
                    Dim newCurrencyBox As New ConditionalLogicSelectionItem With {
                            .MyType = ConditionalLogicSelectionItem.Type.Currency
                        }
                    newCurrencyBox.HoldingTextBox.DataContext = CurrencyControlField.MyProperties
                    newCurrencyBox.HoldingTextBox.SetBinding(Controls.TextBlock.TextProperty, New System.Windows.Data.Binding("MyLabel"))

                    newCurrencyBox.Id = CurrencyControlField.ElementId
                    currConditionalLogic.MyConditionalLogicSelectionItems.Add(newCurrencyBox)
                    currConditionalLogic.MyConditionalSelectionItems.Add(newCurrencyBox)
                ElseIf TypeOf chk.content Is SummaryNumber Then
                    Dim SummaryNumberControl As SummaryNumber = chk.Content
                    If SummaryNumberControl.MyProperties.ChkConditionalHide.IsChecked Then
                        Continue For
                    End If
                    Dim newNumberSummaryBox As New ConditionalLogicSelectionItem With {
                            .MyType = ConditionalLogicSelectionItem.Type.NumberSummary
                        }
                    newNumberSummaryBox.HoldingTextBox.DataContext = SummaryNumberControl.MyProperties
                    newNumberSummaryBox.HoldingTextBox.SetBinding(Controls.TextBlock.TextProperty, New System.Windows.Data.Binding("MyLabel"))

                    newNumberSummaryBox.Id = SummaryNumberControl.ElementId
                    currConditionalLogic.MyConditionalLogicSelectionItems.Add(newNumberSummaryBox)
                    currConditionalLogic.MyConditionalSelectionItems.Add(newNumberSummaryBox)
                ElseIf TypeOf chk.content Is SummaryText Then
                    Dim SummaryTextControl As SummaryText = chk.Content
                    If SummaryTextControl.MyProperties.ChkConditionalHide.IsChecked Then
                        Continue For
                    End If
                    Dim newTextSummaryBox As New ConditionalLogicSelectionItem With {
                            .MyType = ConditionalLogicSelectionItem.Type.TextSummary
                        }
                    newTextSummaryBox.HoldingTextBox.DataContext = SummaryTextControl.MyProperties
                    newTextSummaryBox.HoldingTextBox.SetBinding(Controls.TextBlock.TextProperty, New System.Windows.Data.Binding("MyLabel"))

                    newTextSummaryBox.Id = SummaryTextControl.ElementId
                    currConditionalLogic.MyConditionalLogicSelectionItems.Add(newTextSummaryBox)
                    currConditionalLogic.MyConditionalSelectionItems.Add(newTextSummaryBox)
                ElseIf TypeOf chk.content Is MultiSelectDropDown Then
                    Dim MultiSelectBoxControl As MultiSelectDropDown = chk.Content
                    If MultiSelectBoxControl.MyProperties.ChkConditionalHide.IsChecked Then
                        Continue For
                    End If
                    Dim newMultiSelectionBox As New ConditionalLogicSelectionItem With {
                            .MyType = ConditionalLogicSelectionItem.Type.MultiSelect
                        }
                    newMultiSelectionBox.HoldingTextBox.DataContext = MultiSelectBoxControl.MyProperties
                    newMultiSelectionBox.HoldingTextBox.SetBinding(Controls.TextBlock.TextProperty, New System.Windows.Data.Binding("MyLabel"))

                    newMultiSelectionBox.Id = MultiSelectBoxControl.ElementId
                    ' Unlike the other option-based kinds, the Id is set here before the options
                    ' are copied, and this order has no effect on the result.
                    For Each selectionItem As SingleSelectionItem In MultiSelectBoxControl.MyProperties.RowsStackPanel.Children
                        newMultiSelectionBox.SelectionList.Add(selectionItem.SelectionTextBox.Text)
                    Next
                    currConditionalLogic.MyConditionalLogicSelectionItems.Add(newMultiSelectionBox)
                    currConditionalLogic.MyConditionalSelectionItems.Add(newMultiSelectionBox)
                ElseIf TypeOf chk.content Is CounterControl Then
                    Dim CounterFieldControl As CounterControl = chk.Content
                    If CounterFieldControl.MyProperties.ChkConditionalHide.IsChecked Then
                        Continue For
                    End If
                    Dim newCounterBox As New ConditionalLogicSelectionItem With {
                            .MyType = ConditionalLogicSelectionItem.Type.Counter
                        }
                    newCounterBox.HoldingTextBox.DataContext = CounterFieldControl.MyProperties
                    newCounterBox.HoldingTextBox.SetBinding(Controls.TextBlock.TextProperty, New System.Windows.Data.Binding("MyLabel"))
                    ' A counter item also shows the field's current count, because HoldingCounter
                    ' is bound to CounterValue on the same MyProperties object as the caption.
                    newCounterBox.HoldingCounter.DataContext = CounterFieldControl.MyProperties
                    newCounterBox.HoldingCounter.SetBinding(Telerik.Windows.Controls.RadMaskedNumericInput.ValueProperty, New System.Windows.Data.Binding("CounterValue"))

                    newCounterBox.Id = CounterFieldControl.ElementId
                    currConditionalLogic.MyConditionalLogicSelectionItems.Add(newCounterBox)
                    currConditionalLogic.MyConditionalSelectionItems.Add(newCounterBox)
                End If
            End If
        Next
        ' DontChange is reset after the rebuild whether or not any item was found.
        currConditionalLogic.DontChange = False
        ' With no eligible fields the panel is collapsed, and both the compare lists and Reassign
        ' are skipped. This happens, for example, when the list holds only this control or only
        ' fields with conditional hide checked.
        If currConditionalLogic.MyConditionalLogicSelectionItems.Count = 0 Then
            currConditionalLogic.Visibility = Visibility.Collapsed
        Else
            currConditionalLogic.Visibility = Visibility.Visible
            ' Compare lists are built only after the selection collection is complete, because
            ' each item's compare list is drawn from the whole collection. Reassign is called
            ' after that, so it runs against finished lists.
            LoadAllPreviousItemsIntoCompareConditionalItems(currConditionalLogic)
            currConditionalLogic.Reassign()
        End If
    End Sub

    ''' <summary>
    ''' Gives each selection item a fresh CompareItems list holding every other selection item of a
    ''' compatible type. Compatible means the same Type, plus one extra pairing in which Numeric and
    ''' NumberSummary match each other. Example: with A Numeric (Id 1), B NumberSummary (Id 2), C
    ''' Text (Id 3) and D Numeric (Id 4), A gets B and D, B gets A and D, D gets A and B, and C gets
    ''' none.
    ''' </summary>
    Private Sub LoadAllPreviousItemsIntoCompareConditionalItems(currConditionalLogic As ConditionalLogic)
        Try

            For Each selectionItem In currConditionalLogic.MyConditionalLogicSelectionItems
                ' Clearing first keeps the method repeatable, since lists from an earlier call
                ' would otherwise grow on each call.
                selectionItem.CompareItems.Clear()
                For Each compareItem In currConditionalLogic.MyConditionalLogicSelectionItems
                    ' Ids are compared with a tolerance of 0.00001 instead of exact equality. The
                    ' item itself, and any other item whose Id lies within that distance, is
                    ' therefore left out of its own compare list.
                    If Math.Abs(compareItem.Id - selectionItem.Id) < 0.00001 Then
                        Continue For
                    End If
                    Dim allowAdd As Boolean = False
                    ' The cross pairing is tested in both directions, so a numeric field and a
                    ' number summary each appear in the other's list. Currency and Counter are not
                    ' part of this pairing and only match their own type.
                    If (selectionItem.MyType.Equals(ConditionalLogicSelectionItem.Type.Numeric) AndAlso compareItem.MyType.Equals(ConditionalLogicSelectionItem.Type.NumberSummary)) Or (selectionItem.MyType.Equals(ConditionalLogicSelectionItem.Type.NumberSummary) AndAlso compareItem.MyType.Equals(ConditionalLogicSelectionItem.Type.Numeric)) Then
                        allowAdd = True
                    Else
                        If compareItem.MyType = selectionItem.MyType Then
                            allowAdd = True
                        End If
                    End If
                    If allowAdd Then
                        ' The compare type always mirrors the selection type of compareItem. Each
                        ' of the ten selection types created by
                        ' LoadAllPreviousItemsIntoConditionalItems has a case here, so no
                        ' compatible item is dropped.
                        Select Case compareItem.MyType
                            Case ConditionalLogicSelectionItem.Type.Check
                                Dim NewCompareItem As ConditionalLogicCompareItem = New ConditionalLogicCompareItem With {.MyType = ConditionalLogicCompareItem.Type.Check}
                                ' The compare item reuses the DataContext already set on the
                                ' source item's caption, which is the field's MyProperties object.
                                ' Its caption is therefore bound to the same live label rather
                                ' than a copy.
                                NewCompareItem.HoldingTextBox.DataContext = compareItem.HoldingTextBox.DataContext
                                NewCompareItem.HoldingTextBox.SetBinding(Controls.TextBlock.TextProperty, New System.Windows.Data.Binding("MyLabel"))
                                NewCompareItem.Id = compareItem.Id
                                selectionItem.CompareItems.Add(NewCompareItem)
                            Case ConditionalLogicSelectionItem.Type.Counter
                                ' Counter compare items get only the label binding. The
                                ' CounterValue binding on the selection item's HoldingCounter is
                                ' not carried over.
                                Dim NewCompareItem As ConditionalLogicCompareItem = New ConditionalLogicCompareItem With {.MyType = ConditionalLogicCompareItem.Type.Counter}
                                NewCompareItem.HoldingTextBox.DataContext = compareItem.HoldingTextBox.DataContext
                                NewCompareItem.HoldingTextBox.SetBinding(Controls.TextBlock.TextProperty, New System.Windows.Data.Binding("MyLabel"))
                                NewCompareItem.Id = compareItem.Id

                                selectionItem.CompareItems.Add(NewCompareItem)
                            Case ConditionalLogicSelectionItem.Type.Currency
                                Dim NewCompareItem As ConditionalLogicCompareItem = New ConditionalLogicCompareItem With {.MyType = ConditionalLogicCompareItem.Type.Currency}
                                NewCompareItem.HoldingTextBox.DataContext = compareItem.HoldingTextBox.DataContext
                                NewCompareItem.HoldingTextBox.SetBinding(Controls.TextBlock.TextProperty, New System.Windows.Data.Binding("MyLabel"))
                                NewCompareItem.Id = compareItem.Id
                                selectionItem.CompareItems.Add(NewCompareItem)
                            Case ConditionalLogicSelectionItem.Type.MultiSelect
                                Dim NewCompareItem As ConditionalLogicCompareItem = New ConditionalLogicCompareItem With {.MyType = ConditionalLogicCompareItem.Type.MultiSelect}
                                NewCompareItem.HoldingTextBox.DataContext = compareItem.HoldingTextBox.DataContext
                                NewCompareItem.HoldingTextBox.SetBinding(Controls.TextBlock.TextProperty, New System.Windows.Data.Binding("MyLabel"))
                                NewCompareItem.Id = compareItem.Id
                                selectionItem.CompareItems.Add(NewCompareItem)
                            Case ConditionalLogicSelectionItem.Type.NumberSummary
                                Dim NewCompareItem As ConditionalLogicCompareItem = New ConditionalLogicCompareItem With {.MyType = ConditionalLogicCompareItem.Type.NumberSummary}
                                NewCompareItem.HoldingTextBox.DataContext = compareItem.HoldingTextBox.DataContext
                                NewCompareItem.HoldingTextBox.SetBinding(Controls.TextBlock.TextProperty, New System.Windows.Data.Binding("MyLabel"))
                                NewCompareItem.Id = compareItem.Id
                                selectionItem.CompareItems.Add(NewCompareItem)
                            Case ConditionalLogicSelectionItem.Type.Numeric
                                Dim NewCompareItem As ConditionalLogicCompareItem = New ConditionalLogicCompareItem With {.MyType = ConditionalLogicCompareItem.Type.Numeric}
                                NewCompareItem.HoldingTextBox.DataContext = compareItem.HoldingTextBox.DataContext
                                NewCompareItem.HoldingTextBox.SetBinding(Controls.TextBlock.TextProperty, New System.Windows.Data.Binding("MyLabel"))
                                NewCompareItem.Id = compareItem.Id
                                selectionItem.CompareItems.Add(NewCompareItem)
                            Case ConditionalLogicSelectionItem.Type.Radio
                                Dim NewCompareItem As ConditionalLogicCompareItem = New ConditionalLogicCompareItem With {.MyType = ConditionalLogicCompareItem.Type.Radio}
                                NewCompareItem.HoldingTextBox.DataContext = compareItem.HoldingTextBox.DataContext
                                NewCompareItem.HoldingTextBox.SetBinding(Controls.TextBlock.TextProperty, New System.Windows.Data.Binding("MyLabel"))
                                NewCompareItem.Id = compareItem.Id
                                selectionItem.CompareItems.Add(NewCompareItem)
                            Case ConditionalLogicSelectionItem.Type.Selection
                                Dim NewCompareItem As ConditionalLogicCompareItem = New ConditionalLogicCompareItem With {.MyType = ConditionalLogicCompareItem.Type.Selection}
                                NewCompareItem.HoldingTextBox.DataContext = compareItem.HoldingTextBox.DataContext
                                NewCompareItem.HoldingTextBox.SetBinding(Controls.TextBlock.TextProperty, New System.Windows.Data.Binding("MyLabel"))
                                NewCompareItem.Id = compareItem.Id
                                selectionItem.CompareItems.Add(NewCompareItem)
                            Case ConditionalLogicSelectionItem.Type.Text
                                Dim NewCompareItem As ConditionalLogicCompareItem = New ConditionalLogicCompareItem With {.MyType = ConditionalLogicCompareItem.Type.Text}
                                NewCompareItem.HoldingTextBox.DataContext = compareItem.HoldingTextBox.DataContext
                                NewCompareItem.HoldingTextBox.SetBinding(Controls.TextBlock.TextProperty, New System.Windows.Data.Binding("MyLabel"))
                                NewCompareItem.Id = compareItem.Id
                                selectionItem.CompareItems.Add(NewCompareItem)
                            Case ConditionalLogicSelectionItem.Type.TextSummary
                                Dim NewCompareItem As ConditionalLogicCompareItem = New ConditionalLogicCompareItem With {.MyType = ConditionalLogicCompareItem.Type.TextSummary}
                                NewCompareItem.HoldingTextBox.DataContext = compareItem.HoldingTextBox.DataContext
                                NewCompareItem.HoldingTextBox.SetBinding(Controls.TextBlock.TextProperty, New System.Windows.Data.Binding("MyLabel"))
                                NewCompareItem.Id = compareItem.Id
                                selectionItem.CompareItems.Add(NewCompareItem)
                        End Select
                    End If
                Next
            Next
        Catch ex As Exception
            ' Any exception ends the whole rebuild and the user sees only this generic message.
            ' Items processed earlier keep their new lists, the item being processed keeps a
            ' partial one, and items not yet reached keep their previous lists.
            MessageBox.Show("Error regenerating compare condition items... ")
        End Try
    End Sub
End Class
