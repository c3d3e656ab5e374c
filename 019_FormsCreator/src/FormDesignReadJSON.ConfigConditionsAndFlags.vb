' Rebuilds the list of other fields that a conditional-logic panel can test against, and turns
' text values read from JSON tokens into Boolean field flags.
' LoadAllPreviousConfigConditionalItems reads the field configurations that sit beside the edited
' field in one stack panel. It builds a selection item for each one and puts it in both of the
' panel's lists. Only after that does it reset the panel's DontChange flag and decide whether to
' show the panel. The Get helpers are separate one-step converters that compare a token's text
' with a fixed word.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Telerik.Windows.Controls
Imports FormsCreator.ControlsClass
Imports Telerik.Windows.Controls.Grid

Partial Public Class FormDesignReadJSON

    '' Conditional Logic Keep In ReadJSON
    Private Sub LoadAllPreviousConfigConditionalItems(ByVal control As ConfigGridSimple, ByVal currConditionalLogic As ConditionalLogic, ByVal controlStackPanel As StackPanel)
        ' Clearing both lists first makes a repeated call rebuild the choices instead of appending
        ' duplicates.
        currConditionalLogic.MyConditionalLogicSelectionItems.Clear()
        currConditionalLogic.MyConditionalSelectionItems.Clear()
        ' The typed loop variable casts every child, so any child that is not a ConfigGridSimple
        ' throws InvalidCastException. Only Numeric, Text, Currency and Selection configs yield a
        ' choice; other types are skipped.
        For Each _ConfigGridSimple As ConfigGridSimple In controlStackPanel.Children
            ' The field whose logic is being edited is left out so it is never offered as a
            ' condition on itself.
            If Not _ConfigGridSimple.Equals(control) Then
                If _ConfigGridSimple.MyOwnType = ConfigGridSimple.MyType.Numeric Then
                    Dim NumericSelection As New ConditionalLogicSelectionItem With {.MyType = ConditionalLogicSelectionItem.Type.Numeric}
                    NumericSelection.HoldingTextBox.DataContext = _ConfigGridSimple
                    ' The label is bound to the config's MyLabel rather than copied, so renaming
                    ' the field later updates the choice text; Id ties the choice back to its
                    ' config.
                    NumericSelection.HoldingTextBox.SetBinding(TextBlock.TextProperty, New Data.Binding("MyLabel"))
                    NumericSelection.Id = _ConfigGridSimple.ID
                    currConditionalLogic.MyConditionalLogicSelectionItems.Add(NumericSelection)
                    currConditionalLogic.MyConditionalSelectionItems.Add(NumericSelection)
                ElseIf _ConfigGridSimple.MyOwnType = ConfigGridSimple.MyType.Text Then
                    Dim singleLineSelection As New ConditionalLogicSelectionItem With {.MyType = ConditionalLogicSelectionItem.Type.Text}
                    singleLineSelection.HoldingTextBox.DataContext = _ConfigGridSimple
                    singleLineSelection.HoldingTextBox.SetBinding(TextBlock.TextProperty, New Data.Binding("MyLabel"))
                    singleLineSelection.Id = _ConfigGridSimple.ID
                    currConditionalLogic.MyConditionalLogicSelectionItems.Add(singleLineSelection)
                    currConditionalLogic.MyConditionalSelectionItems.Add(singleLineSelection)
                ElseIf _ConfigGridSimple.MyOwnType = ConfigGridSimple.MyType.Currency Then
                    Dim currencySelection As New ConditionalLogicSelectionItem With {.MyType = ConditionalLogicSelectionItem.Type.Currency}
                    currencySelection.HoldingTextBox.DataContext = _ConfigGridSimple
                    currencySelection.HoldingTextBox.SetBinding(TextBlock.TextProperty, New Data.Binding("MyLabel"))
                    currencySelection.Id = _ConfigGridSimple.ID
                    currConditionalLogic.MyConditionalLogicSelectionItems.Add(currencySelection)
                    currConditionalLogic.MyConditionalSelectionItems.Add(currencySelection)
                ElseIf _ConfigGridSimple.MyOwnType = ConfigGridSimple.MyType.Selection Then
                    Dim SelectionSelection As New ConditionalLogicSelectionItem With {.MyType = ConditionalLogicSelectionItem.Type.Selection}
                    SelectionSelection.HoldingTextBox.DataContext = _ConfigGridSimple
                    SelectionSelection.HoldingTextBox.SetBinding(TextBlock.TextProperty, New Data.Binding("MyLabel"))
                    SelectionSelection.Id = _ConfigGridSimple.ID
                    ' Option texts are collected in panel order from SingleSelectionItem rows and
                    ' plain TextBox rows; any other child adds nothing.
                    For Each item As Object In _ConfigGridSimple.RowsStackPanel.Children
                        If TypeOf item Is SingleSelectionItem Then
                            SelectionSelection.SelectionList.Add(item.SelectionTextBox.Text)
                        End If

                        If TypeOf item Is TextBox Then
                            SelectionSelection.SelectionList.Add(item.Text)
                        End If
                    Next
                    currConditionalLogic.MyConditionalLogicSelectionItems.Add(SelectionSelection)
                    currConditionalLogic.MyConditionalSelectionItems.Add(SelectionSelection)
                End If
            End If
        Next
        ' DontChange is cleared only after both lists are complete.
        currConditionalLogic.DontChange = False

        ' With no eligible neighbours the panel is collapsed and Reassign is skipped; otherwise
        ' Reassign runs on the freshly filled lists.
        If currConditionalLogic.MyConditionalLogicSelectionItems.Count = 0 Then
            currConditionalLogic.Visibility = Visibility.Collapsed
        Else
            currConditionalLogic.Visibility = Visibility.Visible
            currConditionalLogic.Reassign()
        End If
    End Sub

    Public Function GetShowGridRowValue(ByVal jToken As JToken) As Boolean
        ' This is an exact, case-sensitive text match: only "true" gives True, so "True", "1" or
        ' empty text give False, and a Nothing token throws NullReferenceException instead.
        If jToken.ToString = "true" Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function GetRequiredValue(ByVal jToken As JToken) As Boolean
        If jToken.ToString = "true" Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function GetSecurityValue(ByVal jToken As JToken) As Boolean
        If jToken.ToString = "true" Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function GetDisplayValue(ByVal jToken As JToken) As Boolean
        ' The default here is reversed: only the exact text "Hide" gives False, so any other text
        ' leaves the control displayed.
        If jToken.ToString = "Hide" Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Function GetHideControlValue(ByVal jToken As JToken) As Boolean
        ' This mirrors GetDisplayValue, so for the same token the two functions always return
        ' opposite values.
        If jToken.ToString = "Hide" Then
            Return True
        Else
            Return False
        End If
    End Function

End Class
