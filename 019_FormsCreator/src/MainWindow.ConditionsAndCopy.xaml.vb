' Turns the designer's conditional-logic editors into the condition model, and duplicates a form
' field in place. For configurable grids, AddConfigConditionalLogic walks each column's
' ConditionalLogic editor and renumbers its selection items. Visibility logic becomes a
' ConditionGroup whose tree AddGroupConditions fills recursively, with AddComparisonConditions
' handling two-control comparisons; selection logic adds UpdateSelectGroup conditions directly.
' These methods share _conditions (one Conditional looked up per watched control id),
' _myConditionGroups and the running _conditionCount, so a group's conditions must all be built
' before the group itself is appended. The copy handler serialises the form to JSON, inserts a
' duplicate field entry and rebuilds the designer list from that JSON.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports System.Windows.Markup
Imports FormsCreator.FormDesignerControl
Imports CompanyManagementServiceConnector.APICompaniesConnector
Imports CompanyManagementServiceConnector.Tools.CompaniesAssetsClass
Imports FormsCreator.SingleConditionControl
Imports FormsCreator.FormDesignServiceConnect
Imports FormsCreator.FormDesignTools
Imports FormsCreator.FormDesignReadJSON
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Documents.FormatProviders.Html
Imports FormsCreator.FormDesignControl.RowClass
Imports Telerik.Windows.Documents.FormatProviders.Xaml
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json
Imports Telerik.Windows.Controls.Primitives
Imports System.Windows.Input
Imports Telerik.Windows.Data
Imports Telerik.Windows.Documents.Fixed.Model.Extensibility
Imports CompanyManagementServiceConnector.Tools
Imports System.Text.RegularExpressions
Imports DBIntegration
Imports Telerik.Windows.Documents.Fixed.Model.Fonts
Imports Telerik.Windows.Documents.Fixed.Model.Resources
Imports Themes

Partial Public Class MainWindow
    Inherits UserControl

#Region "Conditional logic"

    ''' <summary>
    ''' Collects the watched-control id of each SingleCondition that sits directly in the top
    ''' group's stack panel, in panel order. Nested GroupCondition and CompareCondition children are
    ''' passed over, and an empty panel gives an empty list.
    ''' </summary>
    Public Function GetListOfWarningConditionIDs(ByVal currConditionalLogic As ConditionalLogic) As List(Of Double)
        Dim IDs As New List(Of Double)
        For Each stackChildren In currConditionalLogic.TopGroupCondition.ConditionStackPanel.Children
            'Single Condition
            If TypeOf (stackChildren) Is SingleCondition Then
                IDs.Add(TryCast((stackChildren), SingleCondition)?.SelectedConditionalLogicSelectionItem.Id)
            End If
        Next
        Return IDs
    End Function
#End Region
#Region "Configurable grid conditional logic"
    ''' <summary>
    ''' Builds the grid's conditions in two passes over the columns. The first pass collects column
    ''' ids; the second remaps each column's selection-item ids and then emits visibility groups and
    ''' selection-update conditions into _myConditionGroups and _conditions.
    ''' </summary>
    Private Sub AddConfigConditionalLogic(ByVal currJson As String, ByVal config As ConfigurableGridProperties, configID As Integer)
        Dim IDs As New List(Of Double)
        ' Collects the ids of Numeric, Text, Currency and Selection columns in panel order. This
        ' sequence is what each column's selection items are mapped onto below; columns of any
        ' other kind get no entry.
        For Each stackChildren As ConfigGridSimple In config.ColumnsStackPanel.Children
            If (stackChildren.MyOwnType = ConfigGridSimple.MyType.Numeric) Then
                IDs.Add(stackChildren.ID)
            ElseIf (stackChildren.MyOwnType = ConfigGridSimple.MyType.Text) Then
                IDs.Add(stackChildren.ID)
            ElseIf (stackChildren.MyOwnType = ConfigGridSimple.MyType.Currency) Then
                IDs.Add(stackChildren.ID)
            ElseIf (stackChildren.MyOwnType = ConfigGridSimple.MyType.Selection) Then
                IDs.Add(stackChildren.ID)
            End If
        Next

        ' Second pass: each column's own ConditionalLogic editor is read and turned into model
        ' objects.
        For Each stackChildren As ConfigGridSimple In config.ColumnsStackPanel.Children

            Dim currID As Double = 0

            Dim currConditionalLogic As ConditionalLogic = Nothing

            Dim currLabel = ""
            currID = stackChildren.ID

            currConditionalLogic = stackChildren.ConfigConditionalLogic

            currLabel = stackChildren.MyLabel

            'Parse any conditional logic
            'OTHER CONDITIONAL LOGIC FOR CONDITIONS
            Try
                If currConditionalLogic IsNot Nothing Then
                    Dim sameCount As Integer = 0
                    ' Maps selection item i to IDs(i + sameCount), skipping the column's own id.
                    ' For example, with IDs = 10, 20, 30, column 20 and two items: item 0 gets 10;
                    ' at item 1, IDs(1) equals 20, so sameCount becomes 1 and the item gets 30.
                    ' Any exception here is caught and ignored, leaving the ids set so far.
                    For i = 0 To currConditionalLogic.MyConditionalLogicSelectionItems.Count - 1
                        If IDs(i).Equals(currID) Then
                            sameCount += 1
                        End If
                        currConditionalLogic.MyConditionalLogicSelectionItems(i).Id = IDs(i + sameCount)
                        currConditionalLogic.MyConditionalSelectionItems(i).Id = IDs(i + sameCount)
                    Next
                End If
            Catch ex As Exception
            End Try
            ' Every Continue For below skips only the rest of this column, so columns after
            ' this one are still processed.
            If currConditionalLogic IsNot Nothing AndAlso (currConditionalLogic.HasConditionalLogic.IsChecked) Then
                ' Logic switched on with neither visibility nor selection chosen produces nothing
                ' for this column.
                If Not currConditionalLogic.HasVisibilityLogic.IsChecked AndAlso Not currConditionalLogic.HasSelectionLogic.IsChecked Then
                    Continue For
                End If
                If currConditionalLogic.HasVisibilityLogic.IsChecked Then
                    Dim currAction As String = ""
                    Dim currDefault As String = ""

                    If currConditionalLogic.ActionBox.SelectedItem IsNot Nothing Then
                        currAction = currConditionalLogic.ActionBox.SelectedItem.Content.ToString
                    Else
                        Continue For
                    End If
                    If currConditionalLogic.DefaultBox.SelectedItem Is Nothing Then
                        Continue For
                    Else
                        currDefault = currConditionalLogic.DefaultBox.SelectedItem.Content.ToString
                    End If
                    If currConditionalLogic.TopGroupCondition.OperatorComboBox.SelectedItem Is Nothing Then
                        Continue For
                    Else
                        ' ConditionGroupdId takes the current count, which is the index this group
                        ' gets when appended below. AddGroupConditions stamps the same count into
                        ' every condition's conditionGroupId, so nothing else may be added to
                        ' _myConditionGroups in between.
                        Dim currMyConditionGroup = New ConditionGroup With {.ControlId = currId, .ConditionGroupdId = _myConditionGroups.Count, .Action = currAction, .MyConditions = New ConditionGroup.Conditions}
                        ' The operator is kept as the combo box index, not as text.
                        currMyConditionGroup.MyConditions.operator = CInt(currConditionalLogic.TopGroupCondition.OperatorComboBox.SelectedIndex)

                        ' Passing _conditions makes every watched control's conditions land in the
                        ' shared list, keyed by that control's id.
                        Dim success = AddGroupConditions(currConditionalLogic.TopGroupCondition, _conditions, currAction, currDefault, currId, currMyConditionGroup.MyConditions)
                        If Not success Then
                            Continue For
                        End If
                        ' The group is appended only after its whole condition tree was built
                        ' without a False result.
                        _myConditionGroups.Add(currMyConditionGroup)
                    End If

                End If

                If currConditionalLogic.HasSelectionLogic.IsChecked Then
                    If currConditionalLogic.SelectedSelectionItem IsNot Nothing Then
                        ' Reuses the Conditional already registered for the watched selection
                        ' item. SingleOrDefault returns Nothing when none exists and throws if
                        ' more than one shares the id.
                        Dim currConditional As Conditional = (From p In _conditions Where p.BaseControlId = currConditionalLogic.SelectedSelectionItem.Id).SingleOrDefault
                        Dim IsNew As Boolean = False
                        If currConditional Is Nothing Then
                            currConditional = New Conditional()
                            IsNew = True
                        End If
                        currConditional.BaseControlId = currConditionalLogic.SelectedSelectionItem.Id
                        ' myStreamingIndex is the row's position among all rows, skipped ones
                        ' included. It becomes the state an EQUALS condition compares against.
                        Dim myStreamingIndex = 0

                        Dim hasConditions As Boolean = False

                        For Each currChild As SelectionLogic In currConditionalLogic.ChangeValueStackPanel.Children
                            ' Selection-update conditions belong to no visibility group, which is
                            ' why conditionGroupId is -1 and defaultVisibility is "n/a".
                            Dim currCondition As New Conditional.Conditions With {.action = "UpdateSelectGroup", .controlId = currId, .defaultVisibility = "n/a", .conditionGroupId = -1}

                            'parsing options of each row of condition based on stack.

                            Dim conditionDone As Boolean

                            If currChild.MyType = SelectionLogic.SelectionType.Selection Then

                                ' Only ticked selection rows produce a condition. For example,
                                ' rows 0 unticked, 1 ticked and 2 ticked give EQUALS conditions
                                ' with states 1 and 2, because the index still advances past row
                                ' 0.
                                If currChild.ChangeIfCheckBox.IsChecked Then
                                    hasConditions = True
                                    conditionDone = True

                                    currCondition.condition.type = "EQUALS"
                                    currCondition.condition.state = myStreamingIndex
                                Else
                                    myStreamingIndex += 1
                                    Continue For
                                End If


                            ElseIf currChild.MyType = SelectionLogic.SelectionType.Text Then
                                hasConditions = True
                                conditionDone = True

                                currCondition.condition.type = "HAS"
                                currCondition.condition.contains = currChild.ContainsTextBox.Text

                            ElseIf currChild.MyType = SelectionLogic.SelectionType.Numeric Then
                                ' Numeric operator index maps 0 to 6 onto EQUALS, NOT, HAS, <, <=,
                                ' > and >=, the same table the group conditions use. Any other
                                ' index leaves the type unset.
                                hasConditions = True
                                conditionDone = True

                                'Setup comparison of condition
                                If currChild.NumericOperator.SelectedIndex = 0 Then
                                    currCondition.condition.type = "EQUALS"
                                ElseIf currChild.NumericOperator.SelectedIndex = 1 Then
                                    currCondition.condition.type = "NOT"
                                ElseIf currChild.NumericOperator.SelectedIndex = 2 Then
                                    currCondition.condition.type = "HAS"
                                ElseIf currChild.NumericOperator.SelectedIndex = 3 Then
                                    currCondition.condition.type = "<"
                                ElseIf currChild.NumericOperator.SelectedIndex = 4 Then
                                    currCondition.condition.type = "<="
                                ElseIf currChild.NumericOperator.SelectedIndex = 5 Then
                                    currCondition.condition.type = ">"
                                ElseIf currChild.NumericOperator.SelectedIndex = 6 Then
                                    currCondition.condition.type = ">="
                                End If
                                currCondition.condition.value = currChild.NumericInput.Value

                            End If

                            If conditionDone Then
                                currConditional.MyConditions.Add(currCondition)
                                ' Each text box in the row's RowsStackPanel adds its text to the
                                ' condition's value list, in panel order.
                                For Each sumChild As TextBox In currChild.RowsStackPanel.Children
                                    currCondition.value.Add(sumChild.Text)
                                Next
                            End If


                            ' Advances the position for Text and Numeric rows and for ticked
                            ' Selection rows alike.
                            myStreamingIndex += 1
                        Next

                        ' With no checked or typed rows, this column ends here and a new
                        ' Conditional is never added to _conditions.
                        If Not hasConditions Then
                            Continue For
                        End If

                        ' A Conditional found in _conditions is already in the list, so only a
                        ' newly created one is appended.
                        If IsNew Then
                            _conditions.Add(currConditional)
                        End If
                    Else
                        Continue For
                    End If


                End If
            End If
        Next
    End Sub
#End Region
#Region "Group conditions"

    ''' <summary>
    ''' Recursively converts one group editor into leaf conditions, stored under each watched
    ''' control's Conditional in newConditional, and into the group tree in myConditions. It returns
    ''' False as soon as any operator or required selection is missing, and the caller then drops
    ''' the group.
    ''' </summary>
    Private Function AddGroupConditions(ByVal groupCondition As GroupCondition, ByVal newConditional As List(Of Conditional), ByVal action As String, ByVal defaultVisibility As String, ByVal currId As Double, ByVal myConditions As ConditionGroup.Conditions) As Boolean
        For Each stackChildren In groupCondition.ConditionStackPanel.Children
            If TypeOf (stackChildren) Is SingleCondition Then
                ' Finds the Conditional for the control this single condition watches, or creates
                ' one when the list has none.
                Dim currConditional As Conditional = (From p In newConditional Where p.BaseControlId = TryCast((stackChildren), SingleCondition)?.SelectedConditionalLogicSelectionItem.Id).SingleOrDefault
                Dim IsNew As Boolean = False
                If currConditional Is Nothing Then
                    currConditional = New Conditional()
                    IsNew = True
                End If
                currConditional.BaseControlId = TryCast((stackChildren), SingleCondition)?.SelectedConditionalLogicSelectionItem.Id
                ' Operator index 0 to 6 maps to EQUALS, NOT, HAS, <, <=, > and >=; -1 (nothing
                ' chosen) aborts the whole tree.
                Dim currCondition As New Conditional.Conditions

                'Setup comparison of condition
                If TryCast(stackChildren, SingleCondition).OperatorBox.SelectedIndex = 0 Then
                    currCondition.condition.type = "EQUALS"
                ElseIf TryCast(stackChildren, SingleCondition).OperatorBox.SelectedIndex = 1 Then
                    currCondition.condition.type = "NOT"
                ElseIf TryCast(stackChildren, SingleCondition).OperatorBox.SelectedIndex = 2 Then
                    currCondition.condition.type = "HAS"
                ElseIf TryCast(stackChildren, SingleCondition).OperatorBox.SelectedIndex = 3 Then
                    currCondition.condition.type = "<"
                ElseIf TryCast(stackChildren, SingleCondition).OperatorBox.SelectedIndex = 4 Then
                    currCondition.condition.type = "<="
                ElseIf TryCast(stackChildren, SingleCondition).OperatorBox.SelectedIndex = 5 Then
                    currCondition.condition.type = ">"
                ElseIf TryCast(stackChildren, SingleCondition).OperatorBox.SelectedIndex = 6 Then
                    currCondition.condition.type = ">="
                ElseIf TryCast(stackChildren, SingleCondition).OperatorBox.SelectedIndex = -1 Then
                    Return False
                End If

                ' What is compared depends on the watched item's type. Text kinds fill contains,
                ' numeric, currency and counter kinds fill value, and any other type compares the
                ' chosen option's index as state.
                Select Case TryCast(stackChildren, SingleCondition).SelectedConditionalLogicSelectionItem.MyType
                    Case ConditionalLogicSelectionItem.Type.Text, ConditionalLogicSelectionItem.Type.TextSummary
                        currCondition.condition.contains = TryCast(stackChildren, SingleCondition).ResultTextBox.Text
                    Case ConditionalLogicSelectionItem.Type.Numeric, ConditionalLogicSelectionItem.Type.NumberSummary
                        currCondition.condition.value = TryCast(stackChildren, SingleCondition).ResultNumericBox.Value
                    Case ConditionalLogicSelectionItem.Type.Currency
                        currCondition.condition.value = TryCast(stackChildren, SingleCondition).ResultCurrencyBox.Value
                    Case ConditionalLogicSelectionItem.Type.Counter
                        currCondition.condition.value = TryCast(stackChildren, SingleCondition).txtCounter.Value
                    Case Else
                        ' An item compared by option needs a chosen option; -1 aborts the tree.
                        If TryCast(stackChildren, SingleCondition).ResultBox.SelectedIndex = -1 Then
                            Return False
                        End If
                        currCondition.condition.state = TryCast(stackChildren, SingleCondition).ResultBox.SelectedIndex
                End Select

                currCondition.activateIfHidden = TryCast(stackChildren, SingleCondition).ActivateIfHidden
                currCondition.controlId = currId
                currCondition.action = action
                currCondition.defaultVisibility = defaultVisibility
                ' Equals the ConditionGroupdId the caller gives the group, because the group is
                ' appended only after this recursion returns.
                currCondition.conditionGroupId = _myConditionGroups.Count
                ' _conditionCount gives every leaf a unique id across all groups. The tree below
                ' stores only this id, which links the leaf to the full condition held under the
                ' watched control.
                currCondition.conditionId = _conditionCount

                currConditional.MyConditions.Add(currCondition)


                If IsNew Then
                    newConditional.Add(currConditional)
                End If

                'Carry on with actual condition
                myConditions.conditions.Add(New ConditionGroup.Conditions.Condition With {.conditionId = _conditionCount})
                _conditionCount += 1
            End If
            If TypeOf (stackChildren) Is CompareCondition Then
                ' A comparison is registered under both controls it reads. The first call
                ' (AddCondition True) adds the single tree entry, and the second registers the
                ' other side under the same conditionId. The counter then advances once, so both
                ' sides share one id.
                If Not AddComparisonConditions(CType(stackChildren, CompareCondition).SelectedConditionalLogicSelectionItem.Id, newConditional, CType(stackChildren, CompareCondition), myConditions, currId, action, defaultVisibility, True) Then
                    Return False
                End If
                AddComparisonConditions(CType(stackChildren, CompareCondition).SelectedCondition.Id, newConditional, CType(stackChildren, CompareCondition), myConditions, currId, action, defaultVisibility, False)
                _conditionCount += 1
            End If
            ' A nested group becomes its own Conditions object carrying its operator index, filled
            ' by recursion. A failure anywhere inside fails the outer group too.
            If TypeOf (stackChildren) Is GroupCondition Then
                If CType(stackChildren, GroupCondition).OperatorComboBox.SelectedItem Is Nothing Then
                    Return False
                End If
                Dim myAndOrConditions As New ConditionGroup.Conditions With {.operator = CInt(CType(stackChildren, GroupCondition).OperatorComboBox.SelectedIndex)}
                Dim success = AddGroupConditions(CType(stackChildren, GroupCondition), newConditional, action, defaultVisibility, currId, myAndOrConditions)
                If Not success Then
                    Return False
                End If
                ' A nested group appears in the parent tree as an entry holding MyConditions
                ' instead of a conditionId.
                myConditions.conditions.Add(New ConditionGroup.Conditions.Condition With {.MyConditions = myAndOrConditions})
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Registers one side of a two-control comparison under controlID in newConditional, storing
    ''' both control ids as controlA and controlB. It returns False only when no operator is chosen;
    ''' it leaves _conditionCount unchanged.
    ''' </summary>
    Public Function AddComparisonConditions(ByVal controlID As Integer, ByVal newConditional As List(Of Conditional), ByVal conditionItem As CompareCondition, ByVal myConditions As ConditionGroup.Conditions, ByVal currId As Integer, ByVal action As String, ByVal defaultVisibility As String, ByVal AddCondition As Boolean) As Boolean
        'Get the right conditional
        Dim currConditional As Conditional = (From p In newConditional Where p.BaseControlId = controlID).SingleOrDefault
        Dim currComaprison As CompareCondition = conditionItem, IsNew As Boolean = False
        ' As in AddGroupConditions, a missing Conditional for this control is created and appended
        ' after the condition is added.
        If currConditional Is Nothing Then
            currConditional = New Conditional()
            IsNew = True
        End If
        currConditional.BaseControlId = controlID
        Dim currCondition As New Conditional.Conditions

        'Setup comparison of condition
        If currComaprison.OperatorBox.SelectedIndex = 0 Then
            currCondition.condition.type = "EQUALS"
        ElseIf currComaprison.OperatorBox.SelectedIndex = 1 Then
            currCondition.condition.type = "NOT"
        ElseIf currComaprison.OperatorBox.SelectedIndex = 2 Then
            currCondition.condition.type = "HAS"
        ElseIf currComaprison.OperatorBox.SelectedIndex = 3 Then
            currCondition.condition.type = "<"
        ElseIf currComaprison.OperatorBox.SelectedIndex = 4 Then
            currCondition.condition.type = "<="
        ElseIf currComaprison.OperatorBox.SelectedIndex = 5 Then
            currCondition.condition.type = ">"
        ElseIf currComaprison.OperatorBox.SelectedIndex = 6 Then
            currCondition.condition.type = ">="
        ElseIf currComaprison.OperatorBox.SelectedIndex = -1 Then
            Return False
        End If
        ' Both control ids are stored whichever side this call registers, so each side's copy of
        ' the condition holds the full comparison.
        currCondition.condition.controlA = currComaprison.SelectedConditionalLogicSelectionItem.Id
        currCondition.condition.controlB = currComaprison.SelectedCondition.Id


        currCondition.activateIfHidden = currComaprison.ActivateIfHidden
        currCondition.controlId = currId
        currCondition.action = action
        currCondition.defaultVisibility = defaultVisibility
        currCondition.conditionGroupId = _myConditionGroups.Count
        ' Uses the current counter without advancing it; the caller increments once after both
        ' sides are registered.
        currCondition.conditionId = _conditionCount

        currConditional.MyConditions.Add(currCondition)


        If IsNew Then
            newConditional.Add(currConditional)
        End If

        ' Only the first side adds a tree entry, so the group evaluates the comparison once.
        If AddCondition Then
            myConditions.conditions.Add(New ConditionGroup.Conditions.Condition With {.conditionId = _conditionCount})
        End If

        Return True
    End Function
#End Region
    ''' <summary>
    ''' Copies the selected field by serialising the whole form to JSON, inserting a duplicate entry
    ''' under a new id, and refilling ControlStackPanel from the edited JSON. Where the copy goes is
    ''' set by InsertComboBox.
    ''' </summary>
    Private Sub BtnCopyItem_OnClick(sender As Object, e As RoutedEventArgs)
        If ControlStackPanel.SelectedItem Is Nothing Then
            Return
        End If
        Dim restoreJSON As String = Nothing
        Try
            ' ValidateForm returning Nothing stops the copy before the list is touched.
            Dim newChildItems As List(Of ControlsClass) = ValidateForm(Nothing)
            If newChildItems Is Nothing Then
                Return
            End If
            Dim newJSON As String
            ' When a sub form is being edited it is passed to GetJSON; otherwise Nothing is
            ' passed.
            If _subFormControl Is Nothing Then
                newJSON = GetJSON(newChildItems, Nothing, True, 0L)

            Else
                newJSON = GetJSON(newChildItems, _subFormControl, True, 0L)
            End If
            Dim currControl = ControlStackPanel.SelectedItem
            ' The selected field's key in form_fields is its ElementId as a string.
            Dim currID = currControl.Content.ElementId
            ' The id from GetNewID becomes the key of the copy.
            Dim newID As Integer = GetNewID()

            ' From here on, an exception refills the list from the JSON taken before the change.
            restoreJSON = newJSON
            ControlStackPanel.Items.Clear()

            Dim fullObject As JObject = JObject.Parse(newJSON)
            Dim controlObject As JObject = fullObject.Item("form_fields")
            Dim currControlProjection As JToken = controlObject.Item(currID.ToString)
            ' Insert modes for a copy of key "2" with new id 9 among keys 1, 2, 3: index 0 gives
            ' 1, 2, 3, 9; index 1 gives 1, 9, 2, 3; index 2 gives 1, 2, 9, 3.
            If InsertComboBox.SelectedIndex = 0 Then
                ' Mode 0 adds the field's own token under the new key at the end and does not
                ' change the label.
                controlObject.Add(newID.ToString, currControlProjection)
            ElseIf InsertComboBox.SelectedIndex = 1 Then
                Dim newObject As New JObject()
                ' The object is rebuilt in key order so the copy can sit just before the original,
                ' because properties keep insertion order. DeepClone keeps the " Copy" label from
                ' changing the original entry.
                For Each keyValuePair In controlObject

                    If keyValuePair.Key = currID.ToString Then
                        Dim clonedControlObject As JToken = keyValuePair.Value.DeepClone()
                        Dim newLable = keyValuePair.Value("label").ToString & " Copy"
                        clonedControlObject("label") = newLable
                        newObject.Add(newID.ToString, clonedControlObject)
                    End If
                    newObject.Add(keyValuePair.Key, keyValuePair.Value)

                Next
                fullObject("form_fields") = newObject
            ElseIf InsertComboBox.SelectedIndex = 2 Then
                Dim newObject As New JObject()
                ' Same rebuild as above, but each original is added first, so the copy lands right
                ' after it.
                For Each keyValuePair In controlObject

                    newObject.Add(keyValuePair.Key, keyValuePair.Value)

                    If keyValuePair.Key = currID.ToString Then
                        Dim clonedControlObject As JToken = keyValuePair.Value.DeepClone()
                        Dim newLable = keyValuePair.Value("label").ToString & " Copy"
                        clonedControlObject("label") = newLable
                        newObject.Add(newID.ToString, clonedControlObject)
                    End If
                Next
                fullObject("form_fields") = newObject
            End If

            ' formIsLoading stays True while the form is rebuilt from the JSON. After an exception
            ' during the fill, the Catch resets it once the list is refilled.
            Globals.formIsLoading = True

            ' The designer list, cleared above, is refilled entirely from the edited JSON.
            _readJSON.FillFormCreator(fullObject, ControlStackPanel, False, Me, False, True, MainFid, Nothing, False)

            Globals.formIsLoading = False
            ' The language section is taken from the same JSON so _languageJson matches the
            ' rebuilt form.
            _languageJson = fullObject.Item("languages")

            ToastMessage.ShowToast("Copy Item", "Item copied successfully")
        Catch ex As Exception
            ' restoreJSON is still Nothing when the failure came before the list was cleared, so
            ' only the error toast is shown.
            If restoreJSON IsNot Nothing Then
                Try
                    ControlStackPanel.Items.Clear()
                    Globals.formIsLoading = True
                    ' Refills the list from the JSON captured before the edit. A second failure is
                    ' ignored, and the loading flag is reset after it either way.
                    _readJSON.FillFormCreator(JObject.Parse(restoreJSON), ControlStackPanel, False, Me, False, True, MainFid, Nothing, False)
                Catch
                End Try
                Globals.formIsLoading = False
            End If
            ToastMessage.ShowErrorToast("Copy Item", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Handles MouseUp on CmdSubmit with an empty body, so a mouse-up there runs no code in this
    ''' class.
    ''' </summary>
    Private Sub CmdSubmit_MouseUp(sender As Object, e As MouseButtonEventArgs) Handles CmdSubmit.MouseUp
    End Sub

End Class
