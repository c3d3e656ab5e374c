Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Telerik.Windows.Controls

''' <summary>
''' The designer's validation pass and conditional-logic pass of the save path: ValidateForm reads
''' every field's tile and settings panel into ControlsClass items for GetJSON, and
''' NowIncludeConditionalLogic writes each field's rules into the serialized form.
''' </summary>
Partial Public Class MainWindow

    ''' <summary>
    ''' The lowest element id no field of the form uses yet.
    ''' </summary>
    Public Function GetNewID() As Integer
        ' Hands the designer's tile list to _readJSON, which works out the id from the tiles
        ' currently in ControlStackPanel.
        Return _readJSON.GetNewID(ControlStackPanel)
    End Function

    ''' <summary>
    ''' Reads every field (or only onlyItem) into a ControlsClass. Returns Nothing after telling the
    ''' user, and selecting the field, when a field is not specified completely.
    ''' </summary>
    Private Function ValidateForm(Optional onlyItem As Object = Nothing) As List(Of ControlsClass)
        Dim result As New List(Of ControlsClass)
        ' controlCount is the running order number that ValidateControl stamps on each field, so
        ' it restarts at 0 on every pass. With onlyItem given, that single field gets order 0.
        controlCount = 0
        ' A single onlyItem is wrapped in a one-element array, so the same loop handles both the
        ' whole-form pass and the single-field pass.
        Dim items As IEnumerable = If(onlyItem Is Nothing, CType(ControlStackPanel.Items, IEnumerable), New Object() {onlyItem})
        For Each item In items
            Dim control As ControlsClass
            ' Configurable grid and additional-photo tiles have their own validators. Every other
            ' tile goes through ValidateControl.
            If TypeOf item.Content Is ConfigrableGridControl Then
                control = ValidateConfigurableGridControl(item)
            ElseIf TypeOf item.Content Is AdditionalPhotoControl Then
                control = ValidateAdditionalPhotoControl(item)
            Else
                control = ValidateControl(item)
            End If
            ' The first incomplete field ends the pass. Fields already read are discarded, so
            ' callers get either every field or Nothing.
            If control Is Nothing Then Return Nothing
            result.Add(control)
        Next
        Return result
    End Function

    ''' <summary>
    ''' The JSON type of a designer tile, as FillFormCreator reads it.
    ''' </summary>
    Private Shared Function GetControlTypeName(content As Object) As String
        ' Select Case True takes the first case whose TypeOf test holds. If one tile class derived
        ' from another listed here, the earlier case would win, so the order of the cases matters.
        Select Case True
            Case TypeOf content Is LabelControl : Return "formLabel"
            Case TypeOf content Is TextBoxControl : Return "input"
            Case TypeOf content Is TextAreaControl : Return "textarea"
            Case TypeOf content Is AddressControl : Return "address"
            Case TypeOf content Is DocumentUpload : Return "documentupload"
            Case TypeOf content Is DocumentItem : Return "document"
            Case TypeOf content Is SelectionBoxControl : Return "selectGroup"
            Case TypeOf content Is StandardSelectionBoxControl : Return "standardmultiselectdropdown"
            Case TypeOf content Is MultiSelectDropDown : Return "multiSelectGroup"
            Case TypeOf content Is CheckBoxGroupControl : Return "checkGroup"
            Case TypeOf content Is RadioGroupControl : Return "radioGroup"
            Case TypeOf content Is DateGroupControl : Return "dateGroup"
            Case TypeOf content Is DateTimeItem : Return "datetime"
            Case TypeOf content Is TimeItem : Return "time"
            Case TypeOf content Is PasswordControl : Return "password"
            Case TypeOf content Is CaptureImageControl : Return "image"
            Case TypeOf content Is EditableImageControl : Return "editableImage"
            Case TypeOf content Is DocusignControl : Return "docusign"
            Case TypeOf content Is SketchControl : Return "sketch"
            Case TypeOf content Is VideoControl : Return "video"
            Case TypeOf content Is AudioControl : Return "audio"
            Case TypeOf content Is CalculatorControl : Return "calculator"
            Case TypeOf content Is NumericFieldControl : Return "numeric"
            Case TypeOf content Is DisplayTextAreaControl : Return "displaytext"
            Case TypeOf content Is CurrencyFieldControl : Return "currency"
            Case TypeOf content Is AdvancedDrawingControl : Return "advancedDrawing"
            Case TypeOf content Is LookupDropdownControl : Return "lookupDropdown"
            Case TypeOf content Is SubFormControl : Return "subform"
            Case TypeOf content Is SubmitButtonControl : Return "submitButton"
            Case TypeOf content Is SummaryNumber : Return "summarynumeric"
            Case TypeOf content Is SummaryText : Return "summarytext"
            Case TypeOf content Is DatabaseItem : Return "databaseItem"
            Case TypeOf content Is CounterControl : Return "counter"
            Case TypeOf content Is FormSubmissionHistory : Return "formSubmissionHistory"
        End Select
        ' A tile of any unlisted type gets no type name. ValidateControl then returns an entry
        ' whose type is Nothing.
        Return Nothing
    End Function

    ''' <summary>
    ''' A setting of a field's panel, or def when the panel has no such setting.
    ''' </summary>
    Private Shared Function Setting(Of T)(read As Func(Of T), def As T) As T
        ' Any exception thrown by read yields def. This covers a member the late-bound panel lacks
        ' and also a failed conversion inside read, so a malformed value looks the same as an
        ' absent setting.
        Try
            Return read()
        Catch ex As Exception
            Return def
        End Try
    End Function

    Private Function ValidateControl(item As Object) As ControlsClass
        Dim content As Object = item.Content
        ' Panels differ by tile type and are reached late-bound through Object. Each optional
        ' setting is therefore read through Setting with a default instead of being accessed
        ' directly.
        Dim props As Object = Setting(Function() content.MyProperties, Nothing)
        Dim c As New ControlsClass With {.type = GetControlTypeName(content), .child = Nothing, .option = Nothing}
        ' An unknown tile, or one without a settings panel, returns early. Its entry carries only
        ' its type: no label check, no id assignment and no order number, and controlCount is not
        ' advanced.
        If c.type Is Nothing OrElse props Is Nothing Then Return c

        c.label = Setting(Function() CStr(props.LabelTextBox.Text), "")
        ' When the panel's label box is empty or whitespace, the tile's own Label text is tried
        ' before the field is rejected.
        If String.IsNullOrWhiteSpace(c.label) Then c.label = Setting(Function() CStr(content.Label.Text), "")
        If String.IsNullOrWhiteSpace(c.label) Then
            ToastMessage.ShowErrorToast("Error", "Please enter label name for all " & c.type & " fields")
            ' Selecting the offending tile brings its settings up for the user. IsLabelChanged is
            ' cleared before the pass is abandoned.
            ControlStackPanel.SelectedItem = item
            IsLabelChanged = False
            Return Nothing
        End If

        ' ElementId 0 marks a field without an id yet. It takes the shared counter and advances
        ' it, so with id at 7 two new fields in one pass get 7 and 8, and fields that already have
        ' ids keep them.
        If content.ElementId = 0 Then
            content.ElementId = id
            id += 1
        End If
        c.Id = content.ElementId
        c.order = controlCount

        ' Comparing IsChecked with True turns the checkbox state into a plain flag. Setting
        ' supplies False when the panel has no such checkbox.
        c.required = SetBooleanValue(Setting(Function() props.RequiredCheckBox.IsChecked = True, False))
        c.security = SetBooleanValue(Setting(Function() props.SecurityCheckBox.IsChecked = True, False))
        c.defaultVisibility = SetDefaultVisibility(Setting(Function() props.ShowByDefaultCheckBox.IsChecked = True, False))
        c.includeIfHidden = Setting(Function() props.IncludeIfNotVisible.IsChecked = True, False)
        c.DefaultHide = Setting(Function() props.HideCheckBox.IsChecked = True, False)
        c.bulkCopy = Setting(Function() props.BulkCopyCheckBox.IsChecked = True, False)
        c.ConditionalHide = Setting(Function() props.ChkConditionalHide.IsChecked = True, False)
        c.isReadOnly = Setting(Function() props.IsReadOnlyCheckBox.IsChecked = True, False)
        ' Tooltip, length rule, metadata and remove-form text are read only when their enabling
        ' checkbox is ticked. Otherwise those properties keep whatever ControlsClass starts them
        ' with.
        If Setting(Function() props.MyTooltip.ToolTipCheckBox.IsChecked = True, False) Then c.tooltip = Setting(Function() CStr(props.MyTooltip.txtTooltip.Text), "")
        If Setting(Function() props.LengthOption.IsChecked = True, False) Then c.rule = Setting(Function() CInt(props.LengthNumericUpDown.Value), 0)
        If Setting(Function() props.MetaDataCheckBox.IsChecked = True, False) Then c.MetaData = Setting(Function() CStr(props.MetaDataText.Text), Nothing)
        If Setting(Function() props.MetaDataBackCheckBox.IsChecked = True, False) Then c.MetaDataBack = Setting(Function() CStr(props.MetaDataBackText.Text), Nothing)
        If Setting(Function() props.ChkRemoveForm.IsChecked = True, False) Then c.RemoveFormCondition = Setting(Function() CStr(props.TxtRemoveForm.Text), Nothing)
        c.isBarcode = Setting(Function() props.ChkBarcode.IsChecked = True, False)
        c.UserID = Setting(Function() props.UserIdCheckBox.IsChecked = True, False)
        c.ShowFilledFormID = Setting(Function() props.FilledFormIDCheckBox.IsChecked = True, False)
        c.ShowGps = Setting(Function() props.ChkGps.IsChecked = True, False)
        c.clearAfterSubmission = Setting(Function() props.ChkEmptyAfterHistoryGrab.IsChecked = True, False)
        c.inputValidation = Setting(Function() props.IncludeInputValidation.IsChecked = True, False)
        ' The validation type comes from the Tag of the chosen combo item and is read only when
        ' input validation is on.
        If c.inputValidation Then c.inputValidationType = Setting(Function() CStr(props.InputValidationComboBox.SelectedItem.Tag), Nothing)
        c.defaultDateTime = Setting(Function() props.IsDefaultDateTimeCheckBox.IsChecked = True, False)
        c.RestrictToPastDates = Setting(Function() props.IsRestrictedToPastDatesCheckBox.IsChecked = True, False)
        c.RestrictToFutureDates = Setting(Function() props.IsRestrictedToFutureDatesCheckBox.IsChecked = True, False)
        c.IncludeDateRestriction = Setting(Function() props.ChkDateRange.IsChecked = True, False)
        ' Min and max dates are read only when the date range option is ticked. A missing or
        ' unconvertible date falls back to Nothing through Setting.
        If c.IncludeDateRestriction Then
            c.MinDate = Setting(Function() CDate(props.DteMin.SelectedDate), Nothing)
            c.MaxDate = Setting(Function() CDate(props.DteMax.SelectedDate), Nothing)
        End If
        c.PhotoMax = Setting(Function() CInt(props.PhotoMaxNumericUpDown.Value), 0)
        c.PhotoMin = Setting(Function() CInt(props.PhotoMinNumericUpDown.Value), 0)
        c.CameraOnly = Setting(Function() props.CameraOnlyCB.IsChecked = True, False)
        c.EditOnly = Setting(Function() props.EditOnlyCB.IsChecked = True, False)
        c.includeImages = Setting(Function() props.IncludeImages.IsChecked = True, False)
        c.includeColour = Setting(Function() props.IncludeColour.IsChecked = True, False)

        ' TryCast gives Nothing when the panel's UserGroups is of another type, so permissions and
        ' required columns are added only when the panel really has those editors.
        Dim userGroups = Setting(Function() TryCast(props.UserGroups, UserGroups), Nothing)
        If userGroups IsNot Nothing Then AddUserPermissions(userGroups, c)
        Dim datasetColumns = Setting(Function() TryCast(props.MyDatasetColumns, DatasetColumns), Nothing)
        If datasetColumns IsNot Nothing Then AddRequiredColumns(datasetColumns, c)

        ' Type-specific settings follow. Some reads here are not wrapped in Setting, such as the
        ' colour picker, the option rows, DefaultCombo and the calculator boxes, so those panels
        ' must have these members or the exception leaves ValidateControl.
        Select Case c.type
            Case "formLabel"
                c.isWarning = Setting(Function() props.IsWarningCheckBox.IsChecked = True, False)
                c.preventSubmission = Setting(Function() props.IsWarningValidation.IsChecked = True, False)
                c.IgnoreTheme = Setting(Function() props.ChkIgnoreTheme.IsChecked = True, False)
                c.CustomColour = Setting(Function() props.ChkSetColour.IsChecked = True, False)
                If c.CustomColour Then
                    Dim colour As Color = props.xColorPicker.SelectedColor
                    ' A colour is stored as decimal "R,G,B"; pure red becomes "255,0,0". Option
                    ' rows below use the same format.
                    c.CustomColourValue = $"{colour.R},{colour.G},{colour.B}"
                End If
                ' Warning condition ids are collected only for a warning label whose panel has a
                ' conditional-logic editor.
                If c.isWarning AndAlso props.MyConditionalLogic IsNot Nothing Then c.WarningConditionIDs = GetListOfWarningConditionIDs(props.MyConditionalLogic)
            Case "input", "textarea", "password", "dateGroup", "datetime", "time"
                c.default_value = Setting(Function() CStr(props.DefaultTextBox.Text), "")
                ' Only plain inputs carry the text output summary, although all six types share
                ' the default value box.
                If c.type = "input" Then c.summary = Setting(Function() CStr(props.TextOutputTextBox.Text), "")
                If c.type = "dateGroup" OrElse c.type = "datetime" Then
                    c.StartDate = Setting(Function() CDate(props.StartDate.SelectedDate), Nothing)
                    c.EndDate = Setting(Function() CDate(props.EndDate.SelectedDate), Nothing)
                End If
            Case "displaytext"
                c.default_value = Setting(Function() CStr(props.DefaultTextBox.Text), "")
                c.option = New ControlsClass.optionList With {.accept = Setting(Function() props.AcceptCheckBox.IsChecked = True, False)}
            Case "selectGroup", "standardmultiselectdropdown", "multiSelectGroup", "radioGroup"
                c.child = New List(Of ControlsClass.ChildControls)
                Dim order As Integer = 0
                ' Each option row becomes a child with its zero-based position as a string ("0",
                ' "1", …). Its bitmap is embedded as Base64 PNG only when images are included and
                ' the row has one.
                For Each row As SingleSelectionItem In props.RowsStackPanel.Children
                    Dim child As New ControlsClass.ChildControls With {.label = row.SelectionTextBox.Text, .type = "select", .order = order.ToString}
                    If c.includeImages AndAlso row.MyBitmap IsNot Nothing Then
                        Using ms As New IO.MemoryStream
                            row.MyBitmap.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                            child.image = Convert.ToBase64String(ms.ToArray())
                        End Using
                    End If
                    If c.includeColour Then
                        Dim colour As Color = row.xColorPicker.SelectedColor
                        child.colour = $"{colour.R},{colour.G},{colour.B}"
                    End If
                    c.child.Add(child)
                    order += 1
                Next
                ' The default option is taken from DefaultCombo's selection and converted with
                ' CStr. It is left unset when nothing is selected.
                If props.DefaultCombo.SelectedItem IsNot Nothing Then c.default_value = CStr(props.DefaultCombo.SelectedItem)
            Case "currency"
                ' The currency comes from getCurrency applied to the combo's selected index, which
                ' falls back to 0 if it cannot be read. The changeCurr flag records whether users
                ' may pick another currency.
                Dim itemOptions As New ControlsClass.optionList With {.currency = getCurrency(Setting(Function() CInt(props.CurrencyCombo.SelectedIndex), 0)), .changeCurr = Setting(Function() props.UserCurrSelectCheckBox.IsChecked = True, False)}
                c.option = itemOptions
                ' For currency and numeric fields, rule holds the number of decimal places rather
                ' than a length.
                c.rule = Setting(Function() CInt(props.DecimalNumericUpDown.Value), 0)
                c.hasDefault = Setting(Function() props.IncludeDefault.IsChecked = True, False)
                If c.hasDefault Then c.default_value = Setting(Function() CStr(props.DefaultTextBox.Value), Nothing)
            Case "numeric"
                c.rule = Setting(Function() CInt(props.DecimalNumericUpDown.Value), 0)
                c.hasDefault = Setting(Function() props.IncludeDefault.IsChecked = True, False)
                If c.hasDefault Then c.default_value = Setting(Function() CStr(props.DefaultTextBox.Value), Nothing)
                c.HasLimits = Setting(Function() props.ChkLimits.IsChecked = True, False)
                ' Minimum and maximum are read only when limits are ticked. Either one falls back
                ' to 0 if its box cannot be read.
                If c.HasLimits Then
                    c.MiniumumValue = Setting(Function() CDbl(props.MinimumTextBox.Value), 0)
                    c.MaximumValue = Setting(Function() CDbl(props.MaximumTextBox.Value), 0)
                End If
                c.showGridRow = SetBooleanValue(Setting(Function() props.ShowGridRowCheckbox.IsChecked = True, False))
            Case "lookupDropdown"
                Dim lookup As New ControlsClass.OptionForLookupDDL
                c.child = New List(Of ControlsClass.ChildControls)
                Dim order As Integer = 0
                ' Each lookup row adds one entry to the option list and one child with the same
                ' position. The option list and the child list therefore stay in step, index for
                ' index.
                For Each row As LookupDropdownItem In props.MyItems
                    lookup.option.Add(New ControlsClass.ListOfLookupObj With {.info1 = row.Type1, .info2 = row.Type2, .info3 = row.Type3})
                    c.child.Add(New ControlsClass.ChildControls With {.label = row.SelectName, .type = "select", .order = order.ToString})
                    order += 1
                Next
                c.option = lookup
            Case "document"
                c.option = New ControlsClass.DocumentDetails With {.DocumentId = props.DocumentId, .DocumentName = props.DocumentName, .Description = Setting(Function() CStr(props.DefaultTextBox.Text), "")}
            Case "calculator"
                ' The operation stored is whatever _formObj.SetTypeOfOperation returns for the
                ' operator combo's selected index.
                Dim calc As New ControlsClass.Calc With {.label1 = props.FirstTermTextBox.Text, .label2 = props.SecondTermTextBox.Text, .result_label = props.ResultTextBox.Text, .operation = _formObj.SetTypeOfOperation(props.OperatorComboBox.SelectedIndex)}
                For Each row As TextBox In props.RowsStackPanel.Children
                    calc.rows.Add(row.Text)
                Next
                c.option = calc
            Case "subform"
                ' The type name is replaced after GetControlTypeName, so a subform with the
                ' clonable box ticked is saved as "clonableSubform".
                If Setting(Function() props.cbxClonableSubform.IsChecked = True, False) Then c.type = "clonableSubform"
                ' tab_id links the field to the subform's own form through SubFid.
                c.option = New ControlsClass.optionList With {.tab_id = CType(content, SubFormControl).SubFid.ToString}
            Case "summarytext"
                c.summary = Setting(Function() CStr(props.TextOutputTextBox.Text), "")
                c.MainToGrid = Setting(Function() props.MainToGrid.IsChecked = True, False)
            Case "summarynumeric"
                c.summary = Setting(Function() CStr(props.FormulaTextBlock.Text), "")
                c.MainToGrid = Setting(Function() props.MainToGrid.IsChecked = True, False)
                c.currencyConversion = Setting(Function() props.IncludeCurrencyCheckBox.IsChecked = True, False)
                If c.currencyConversion Then c.defaultCurrency = Setting(Function() CStr(props.cmbCurrency.Text), Nothing)
            Case "databaseItem"
                ' The data table id and name each fall back independently (0 and Nothing) when the
                ' panel has no current table.
                c.DataTableID = Setting(Function() CInt(props.currentDataTableID), 0)
                c.TableName = Setting(Function() CStr(props.currentDataTable.DataTableName), Nothing)
            Case "counter"
                c.counterCheck = Setting(Function() CInt(props.CounterValue), 0)
            Case "formSubmissionHistory"
                ' Each history row stores its selection's Index plus one, so the first item (index
                ' 0) is saved as 1. Rows with no selection are skipped from both lists, keeping
                ' items and titles parallel.
                For Each row As HistoryLine In props.RowsStackPanel.Children
                    Dim chosen = row.selectedItem
                    If chosen Is Nothing Then Continue For
                    c.formSubmissionHistoryItems.Add(chosen.Index + 1)
                    c.formSubmissionHistoryItemsTitles.Add(row.TxtSelection.Text)
                Next
        End Select

        ' controlCount advances only for fully built fields, so order numbers run without gaps
        ' over the fields returned.
        controlCount += 1
        Return c
    End Function

    ''' <summary>
    ''' Builds every field's show/hide, selection and counter rules into _conditions and _myConditionGroups,
    ''' then writes them into the serialized form: each rule under the form field of the control
    ''' that governs it ("Conditional"), and the groups under "conditionGroups". Fails with the
    ''' field's label when a rule is not specified completely.
    ''' </summary>
    Private Function NowIncludeConditionalLogic(json As String) As ReturnConditionalResult
        ' The rule lists are rebuilt on every call, so saving twice does not duplicate rules from
        ' an earlier save.
        _conditions = New List(Of Conditional)
        _myConditionGroups = New List(Of ConditionGroup)
        _conditionCount = 0

        For Each item As RadListBoxItem In ControlStackPanel.Items
            Dim content As Object = item.Content
            ' Setting yields Nothing for tiles whose panel has no ConditionalLogic editor. Those
            ' tiles contribute no field rules.
            Dim logic As ConditionalLogic = Setting(Function() TryCast(content.MyProperties.MyConditionalLogic, ConditionalLogic), Nothing)
            Dim label As String = Setting(Function() CStr(content.MyProperties.MyLabel), "")
            If logic IsNot Nothing AndAlso logic.HasConditionalLogic.IsChecked = True Then
                ' ElementId is widened to Double because rule and group ids are Doubles. The first
                ' failing field stops the whole build and its label is reported.
                If Not AddFieldConditions(logic, CDbl(content.ElementId)) Then
                    Return New ReturnConditionalResult With {.Success = False, .Label = label}
                End If
            End If
            ' Configurable grid tiles add rules for their columns whether or not the tile's own
            ' conditional-logic box is ticked.
            If TypeOf content Is ConfigrableGridControl Then
                Dim grid = CType(content, ConfigrableGridControl)
                AddConfigConditionalLogic(json, grid.MyProperties, grid.ElementId)
            End If
        Next

        ' The JSON must be an object. Its "form_fields" object is keyed by each field's id as
        ' text.
        Dim form As JObject = JObject.Parse(json)
        Dim fields = TryCast(form("form_fields"), JObject)
        For Each currConditional In _conditions
            Dim key As String = currConditional.BaseControlId.ToString()
            If fields Is Nothing Then Exit For
            ' A BaseControlId such as 12 looks for key "12". If 12.5 has no "12.5" entry, the
            ' integer part "12" is tried instead.
            If fields(key) Is Nothing Then key = Math.Floor(currConditional.BaseControlId).ToString()
            ' Rules whose base field is not in form_fields are dropped silently and do not fail
            ' the save.
            If fields(key) Is Nothing Then Continue For
            ' All of a base field's rules are written as one array, replacing any "Conditional"
            ' the field already had.
            fields(key)("Conditional") = JArray.FromObject(currConditional.MyConditions)
        Next
        If _myConditionGroups.Count > 0 Then
            ' Each group is wrapped in its own object under a "conditionGroup" key, in the order
            ' the groups were added.
            form("conditionGroups") = New JArray(_myConditionGroups.Select(Function(g) New JObject(New JProperty("conditionGroup", JObject.FromObject(g)))))
        End If
        ' On success Label is empty and Json holds the form with rules and groups merged in.
        Return New ReturnConditionalResult With {.Success = True, .Label = "", .Json = JsonConvert.SerializeObject(form)}
    End Function

    ''' <summary>
    ''' One field's rules: its visibility group (action, default and conditions), its selection
    ''' logic and its counter group (action "Counter" on the same conditions), as the grid columns'
    ''' rules are built in AddConfigConditionalLogic.
    ''' </summary>
    Private Function AddFieldConditions(logic As ConditionalLogic, currId As Double) As Boolean
        If logic.HasVisibilityLogic.IsChecked = True Then
            ' A visibility rule needs an action, a default and a top operator. If any is missing,
            ' False makes the caller report this field's label.
            If logic.ActionBox.SelectedItem Is Nothing OrElse logic.DefaultBox.SelectedItem Is Nothing OrElse logic.TopGroupCondition.OperatorComboBox.SelectedItem Is Nothing Then Return False
            Dim currAction As String = logic.ActionBox.SelectedItem.Content.ToString
            Dim currDefault As String = logic.DefaultBox.SelectedItem.Content.ToString
            ' Group ids are the count of groups so far. With two groups already added, this group
            ' gets id 2, matching its position in _myConditionGroups.
            Dim group = New ConditionGroup With {.ControlId = currId, .ConditionGroupdId = _myConditionGroups.Count, .Action = currAction, .MyConditions = New ConditionGroup.Conditions}
            group.MyConditions.operator = CInt(logic.TopGroupCondition.OperatorComboBox.SelectedIndex)
            ' AddGroupConditions receives the shared rule list as well as this group's condition
            ' container. A failure there abandons the field before the group is recorded.
            If Not AddGroupConditions(logic.TopGroupCondition, _conditions, currAction, currDefault, currId, group.MyConditions) Then Return False
            _myConditionGroups.Add(group)
        End If

        ' Selection logic is filed under the field chosen as its source
        ' (SelectedSelectionItem.Id). This field, currId, is only the target named in each rule.
        If logic.HasSelectionLogic.IsChecked = True AndAlso logic.SelectedSelectionItem IsNot Nothing Then
            Dim baseId As Double = logic.SelectedSelectionItem.Id
            ' There is at most one Conditional per base id. An existing one is reused, so rules
            ' from several fields that watch the same source collect in one entry.
            Dim currConditional As Conditional = _conditions.SingleOrDefault(Function(p) p.BaseControlId = baseId)
            If currConditional Is Nothing Then
                currConditional = New Conditional With {.BaseControlId = baseId}
                _conditions.Add(currConditional)
            End If
            ' rowIndex counts every row, skipped ones included, so a condition's state is the
            ' row's position. If row 0 is unticked and row 1 ticked, the rule is EQUALS with state
            ' 1.
            Dim rowIndex As Integer = 0
            For Each row As SelectionLogic In logic.ChangeValueStackPanel.Children
                ' conditionGroupId -1 marks a selection rule that belongs to no group. Its
                ' visibility default is "n/a".
                Dim currCondition As New Conditional.Conditions With {.action = "UpdateSelectGroup", .controlId = currId, .defaultVisibility = "n/a", .conditionGroupId = -1}
                Select Case row.MyType
                    Case SelectionLogic.SelectionType.Selection
                        If row.ChangeIfCheckBox.IsChecked <> True Then
                            rowIndex += 1
                            Continue For
                        End If
                        currCondition.condition.type = "EQUALS"
                        currCondition.condition.state = rowIndex
                    Case SelectionLogic.SelectionType.Text
                        currCondition.condition.type = "HAS"
                        currCondition.condition.contains = row.ContainsTextBox.Text
                    Case SelectionLogic.SelectionType.Numeric
                        ' The operator combo's index picks from the seven listed operators; index
                        ' 3 gives "<". With no selection, index -1 is raised to 0, which gives
                        ' "EQUALS".
                        currCondition.condition.type = {"EQUALS", "NOT", "HAS", "<", "<=", ">", ">="}(Math.Max(0, row.NumericOperator.SelectedIndex))
                        currCondition.condition.value = row.NumericInput.Value
                End Select
                ' Every row type appends the texts of its value boxes to the rule's values,
                ' whatever condition it tests.
                For Each valueBox As TextBox In row.RowsStackPanel.Children
                    currCondition.value.Add(valueBox.Text)
                Next
                currConditional.MyConditions.Add(currCondition)
                rowIndex += 1
            Next
        End If

        ' Counter logic reuses the same top group conditions as visibility logic. With both
        ' ticked, two groups are built from one set of conditions, and only the operator is
        ' required here, not an action or a default.
        If logic.HasCounterLogic.IsChecked = True Then
            If logic.TopGroupCondition.OperatorComboBox.SelectedItem Is Nothing Then Return False
            Dim group = New ConditionGroup With {.ControlId = currId, .ConditionGroupdId = _myConditionGroups.Count, .Action = "Counter", .MyConditions = New ConditionGroup.Conditions}
            group.MyConditions.operator = CInt(logic.TopGroupCondition.OperatorComboBox.SelectedIndex)
            If Not AddGroupConditions(logic.TopGroupCondition, _conditions, "Counter", "n/a", currId, group.MyConditions) Then Return False
            _myConditionGroups.Add(group)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Asks for this designer's stored structure (a subform opened from its tile); the reply goes
    ''' through GetFormFunctionsComplete to GotFormStructure, which fills the designer.
    ''' </summary>
    Public Sub LoadFormStructure()
        ' MainFid 0 means there is no stored form to ask for, so no request is sent.
        If MainFid = 0 Then Exit Sub
        serviceAction = FormsCreatorServiceConnector.FormsCreatorSvc.FormMethodForm.GetForm
        ' The request carries the parent form id, the shared security data and the company id
        ' alongside the form id.
        Dim request As New FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass With {.Method = serviceAction, .FormID = MainFid, .ParentFormID = _parentfId, .Security = FormsCreatorServiceConnector.Globals.SecurityData, .Active = True, .CompanyID = Globals.CompanyId}
        newFormsCreatorService.FormsFunctionsAsync(request)
        ' The busy indicator is raised after the asynchronous call is made, since
        ' FormsFunctionsAsync returns before the reply arrives.
        BusyIndicator.IsBusy = True
    End Sub

End Class
