' Serializes the form designer's controls into the form definition JSON that the form is saved as.
' GetJSON walks a list of ControlsClass items and turns each into a JObject whose properties
' depend on its type string. It gathers them under form_fields, keyed by control Id, and wraps
' them with form-level data from _formDetails, FormProperties, _tag and _languageJson. The
' serialized text is passed through NowIncludeConditionalLogic, and the processed output is
' returned, or Nothing after an error toast. Along the way the method resets the shared
' dataTableList, may advance the id counter, and may clear Globals.gridSubformIDs after reading
' it; ColumnRef supplies letter references for grid columns.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Data
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography
Imports System.Windows.Controls.Primitives
Imports System.Windows.Markup
Imports System.Windows.Threading
Imports CompanyManagementServiceConnector
Imports DBIntegration
Imports DocumentUpload
Imports DocumentUploadConnector
Imports FormsCreator.NameListOptionList.NameListOption
Imports FormsCreatorServiceConnector
Imports FormsManagerServiceConnector
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports RichTextBoxControl
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.ImageEditor
Imports Telerik.Windows.Documents.Fixed.Model.Actions
Imports Telerik.Windows.Documents.Fixed.Model.Navigation
Imports Telerik.Windows.Documents.Fixed.Model.Tagging
Imports Themes
Imports UserManagementServiceConnector

Partial Public Class MainWindow
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Builds the JSON for the given controls. A non-zero newID overwrites the Id of each passed
    ''' item, so the caller's objects are changed. When sfControl is given, subform grid columns
    ''' take Globals.SubFid and Globals.gridSubformIDs is kept. When isSavingFormStructure is True,
    ''' the mapping is also kept. Returns Nothing when conditional logic processing fails.
    ''' </summary>
    Private Function GetJSON(lists As List(Of ControlsClass), Optional sfControl As SubFormControl = Nothing, Optional isSavingFormStructure As Boolean = False, Optional newID As Long = 0) As String

        Dim ControlBuilder As New JObject
        ' Recreated on every call, so afterwards it holds only the DataTableIDs of databaseItem
        ' controls in this list. A table used by two controls is added twice.
        dataTableList = New ObservableCollection(Of Integer)
        For Each item In lists
            ' Items without an Id are skipped completely and get no entry in form_fields.
            If item.Id Is Nothing Then Continue For
            Dim ordering
            '  For cloning one
            If newID = 0 Then
                ordering = item.order
            Else
                ' The item itself keeps newID after the call. The order written to JSON is newID
                ' too, not the item's own order.
                item.Id = newID
                ordering = newID
            End If
            Dim children As New JArray
            Dim control As New JObject
            control.Add(New JProperty("label", item.label))
            ' The colour value is only meaningful when CustomColour is set, so it is written only
            ' then.
            If item.type = "formLabel" Then
                control.Add(New JProperty("ignoreTheme", item.IgnoreTheme))
                control.Add(New JProperty("customColour", item.CustomColour))
                If item.CustomColour Then
                    control.Add(New JProperty("customColourValue", item.CustomColourValue))
                End If
            End If
            ' Numeric and currency controls write an explicit null default unless hasDefault is
            ' set. Counters write no default_value at all. All other types write their stored
            ' default as is.
            If item.type = "numeric" Or item.type = "currency" Then
                If item.hasDefault = True Then
                    control.Add(New JProperty("default_value", item.default_value))
                Else
                    control.Add(New JProperty("default_value", Nothing))
                End If
            ElseIf item.type = "counter" Then
            Else
                control.Add(New JProperty("default_value", item.default_value))
            End If
            ' Values of -1 or lower mean the tabs are not based on another control, so the
            ' property is left out.
            If item.tabsBasedUponId > -1 Then
                control.Add(New JProperty("tabsBasedUponId", item.tabsBasedUponId))
            End If
            control.Add(New JProperty("order", ordering))
            control.Add(New JProperty("required", item.required))
            control.Add(New JProperty("security", item.security))
            control.Add(New JProperty("type", item.type))
            control.Add(New JProperty("ref", item.ref))
            ' From here on, several boolean flags are written only when True, so the JSON leaves
            ' out false values rather than storing them.
            If item.ConditionalHide Then
                control.Add(New JProperty("ConditionalHide", item.ConditionalHide))
            End If
            ' The JSON key is MinimumValue, while the source property is spelled MiniumumValue.
            If item.HasLimits Then
                control.Add(New JProperty("HasLimits", True))
                control.Add(New JProperty("MinimumValue", item.MiniumumValue))
                control.Add(New JProperty("MaximumValue", item.MaximumValue))
            End If
            ' History item ids and titles are written as arrays only when they have at least one
            ' entry.
            If item.formSubmissionHistoryItems.Count > 0 Then
                control.Add(New JProperty("formSubmissionHistoryItems", New JArray(item.formSubmissionHistoryItems)))
            End If
            If item.formSubmissionHistoryItemsTitles.Count > 0 Then
                control.Add(New JProperty("formSubmissionHistoryItemsTitles", New JArray(item.formSubmissionHistoryItemsTitles)))
            End If
            ' These user, filled-form and GPS display settings apply to input controls only.
            If item.type = "input" Then
                control.Add(New JProperty("UserID", item.UserID))
                control.Add(New JProperty("ShowFilledFormID", item.ShowFilledFormID))
                control.Add(New JProperty("ShowGps", item.ShowGps))
            End If

            If item.type = "numeric" Then
                control.Add(New JProperty("showGridRow", item.showGridRow))
            End If

            If item.bulkCopy Then
                control.Add(New JProperty("bulkCopy", item.bulkCopy))
            End If

            ' Any value other than "Hide", including Nothing or an empty string, is written as
            ' "Show".
            If item.defaultVisibility = "Hide" Then
                control.Add(New JProperty("defaultVisibility", item.defaultVisibility))
            Else
                control.Add(New JProperty("defaultVisibility", "Show"))
            End If

            If item.includeIfHidden Then
                control.Add(New JProperty("includeIfHidden", item.includeIfHidden))
            End If

            If item.includeImages Then
                control.Add(New JProperty("includeImages", item.includeImages))
            End If

            If item.includeColour Then
                control.Add(New JProperty("includeColour", item.includeColour))
            End If

            If item.isBarcode Then
                control.Add(New JProperty("isBarcode", item.isBarcode))
            End If

            If item.clearAfterSubmission Then
                control.Add(New JProperty("clearAfterSubmission", item.clearAfterSubmission))
            End If

            ' For input controls the validation flag is always written, but the validation type is
            ' written only when validation is on.
            If item.type = "input" Then
                control.Add(New JProperty("inputValidation", item.inputValidation))
                If item.inputValidation Then
                    control.Add(New JProperty("inputValidationType", item.inputValidationType))
                End If
            End If

            If Not String.IsNullOrEmpty(item.tooltip) Then
                control.Add(New JProperty("tooltip", item.tooltip))
            End If

            ' Each child option carries label, type and order. Image and colour are copied only
            ' when the parent's includeImages or includeColour flag is set, matching the flags
            ' written above. A control without children gets an explicit null child.
            If item.child IsNot Nothing Then
                Dim myArray As New JArray
                For Each childOption In item.child
                    Dim childControl As New JObject
                    childControl.Add(New JProperty("label", childOption.label))
                    childControl.Add(New JProperty("type", childOption.type))
                    childControl.Add(New JProperty("order", childOption.order))
                    If item.includeImages Then
                        childControl.Add(New JProperty("image", childOption.image))
                    End If
                    If item.includeColour Then
                        childControl.Add(New JProperty("colour", childOption.colour))
                    End If
                    myArray.Add(childControl)
                Next
                control.Add(New JProperty("child", myArray))
            Else
                control.Add(New JProperty("child", Nothing))
            End If
            ' Scratch holders for the option branches below. option2 collects rows for the plain
            ' grid and option3 collects rows for configurable grids. optionEmpty stays Nothing, so
            ' every property set from it is written as a JSON null.
            Dim option1 As New JObject
            Dim option2 As New JArray
            Dim option3 As New JArray
            Dim optionEmpty As JObject
            optionEmpty = Nothing
            Dim optionGridRows As New JArray
            Dim optionGridColumns As New JArray
            Dim listOfRules As New List(Of String)
            ' Only these value-bearing and choice types carry a validation rule.
            If item.type = "numeric" Or item.type = "currency" Or item.type = "input" Or item.type = "selectGroup" Or item.type = "radioGroup" Then
                control.Add(New JProperty("rule", item.rule))
            End If

            ' Metadata is attached only to numeric, input and date/time types, while MetaDataBack
            ' is written for any type when present.
            If item.type = "numeric" Or item.type = "datetime" Or item.type = "dateGroup" Or item.type = "time" Or item.type = "input" Then
                control.Add(New JProperty("MetaDataItem", item.MetaData))
            End If

            If Not String.IsNullOrEmpty(item.MetaDataBack) Then
                control.Add(New JProperty("MetaDataBackItem", item.MetaDataBack))
            End If

            If Not String.IsNullOrEmpty(item.RemoveFormCondition) Then
                control.Add(New JProperty("RemoveFormCondition", item.RemoveFormCondition))
            End If

            ' Read-only applies to editable value types and to both configurable grid kinds.
            If item.type = "numeric" Or item.type = "currency" Or item.type = "input" Or item.type = "memo" Or
                    item.type = "textarea" Or item.type = "dateGroup" Or item.type = "datetime" Or item.type = "time" Or item.type = "configurableGrid" Or item.type = "verticalGrid" Then
                control.Add(New JProperty("isReadOnly", item.isReadOnly))
            End If

            ' The min and max dates are written only together with the restriction flag.
            If item.IncludeDateRestriction Then
                control.Add(New JProperty("includeDateRestriction", item.IncludeDateRestriction))
                control.Add(New JProperty("minDate", item.MinDate))
                control.Add(New JProperty("maxDate", item.MaxDate))
            End If

            ' Start and end dates are written only when they differ from their type's default
            ' value.
            If item.type = "datetime" Or item.type = "dateGroup" Then
                If item.StartDate <> Nothing Then
                    control.Add(New JProperty("StartDate", item.StartDate))
                End If
                If item.EndDate <> Nothing Then
                    control.Add(New JProperty("EndDate", item.EndDate))
                End If
            End If

            ' Both summary types carry the summary and the mainToGrid flag. Only numeric summaries
            ' add currency conversion settings.
            If item.type = "summarynumeric" Or item.type = "summarytext" Then
                control.Add(New JProperty("summary", item.summary))
                control.Add(New JProperty("mainToGrid", item.MainToGrid))

                If item.type = "summarynumeric" Then
                    control.Add(New JProperty("currencyConversion", item.currencyConversion))
                    control.Add(New JProperty("defaultCurrency", item.defaultCurrency))
                End If
            End If

            If item.type = "input" Then
                ' Input controls store their summary under the key databaseSummary instead of
                ' summary.
                control.Add(New JProperty("databaseSummary", item.summary))
                If item.type = "summarynumeric" Then
                    control.Add(New JProperty("currencyConversion", item.currencyConversion))
                    control.Add(New JProperty("defaultCurrency", item.defaultCurrency))
                End If
            End If

            ' formLabel controls can act as warnings. The condition ids are written only when
            ' there is at least one, while preventSubmission is always written for this type.
            If item.type = "formLabel" Then
                control.Add(New JProperty("isWarning", item.isWarning))

                If item.WarningConditionIDs.Count > 0 Then
                    control.Add(New JProperty("warningConditionIDs", item.WarningConditionIDs))
                End If

                control.Add(New JProperty("preventSubmission", item.preventSubmission))
            End If

            ' Permission groups and dropdown columns are written only when their feature flag is
            ' on, each with a fixed True marker.
            If item.UseUserPermissions Then
                control.Add(New JProperty("useUserPermission", True))
                control.Add(New JProperty("userGroupIds", item.UserGroupIds))
            End If

            If item.UseColumnNames Then
                control.Add(New JProperty("display_dropdown", True))
                control.Add(New JProperty("dropdown_column", item.ColumnNames))
            End If


            ' Besides writing the table details, the table id is recorded in dataTableList, which
            ' the caller can read after this method returns.
            If item.type.Equals("databaseItem") Then
                control.Add(New JProperty("TableName", item.TableName))
                control.Add(New JProperty("DatabaseID", item.DataTableID))
                dataTableList.Add(item.DataTableID)
            End If

            If item.type = "counter" Then
                control.Add(New JProperty("counterCheck", item.counterCheck))
            End If

            ' Time controls skip the past and future restrictions but still write a default
            ' date/time, as dateGroup and datetime do.
            If item.type = "dateGroup" Or item.type = "datetime" Or item.type = "time" Then
                If item.type <> "time" Then
                    control.Add(New JProperty("RestrictedToPastDates", item.RestrictToPastDates))
                    control.Add(New JProperty("RestrictedToFutureDates", item.RestrictToFutureDates))
                End If
                control.Add(New JProperty("DefaultDateTime", item.defaultDateTime))
            End If

            ' DefaultHide is written for every control, whatever its type.
            control.Add(New JProperty("DefaultHide", item.DefaultHide))

            ' Image controls carry the photo count limits and the capture and edit restrictions.
            If item.type = "image" Then
                control.Add(New JProperty("PhotoMaxNum", item.PhotoMax))
                control.Add(New JProperty("PhotoMinNum", item.PhotoMin))
                control.Add(New JProperty("isCameraOnly", item.CameraOnly))
                control.Add(New JProperty("isEditOnly", item.EditOnly))
            End If

            ' The first type that matches decides how item.option is written. A type with no
            ' branch, or a control whose option is Nothing, gets an explicit null option.
            If item.option IsNot Nothing Then
                ' A plain grid writes only title and name for each row and each column, with no
                ' column ids or refs.
                If item.type = "grid" Then
                    Dim itemOptions As ControlsClass.optionList
                    itemOptions = item.option
                    Dim optionJson As New JObject
                    For Each itm In itemOptions.grid_Rows
                        Dim children_ As New JObject
                        children_.Add(New JProperty("title", itm.title))
                        children_.Add(New JProperty("name", itm.name))
                        option2.Add(children_)
                    Next
                    optionJson.Add(New JProperty("grid_rows", option2))
                    For Each q In itemOptions.grid_Columns
                        Dim columnJson As New JObject
                        columnJson.Add(New JProperty("title", q.title))
                        columnJson.Add(New JProperty("name", q.name))
                        optionGridColumns.Add(columnJson)
                    Next
                    optionJson.Add(New JProperty("grid_columns", optionGridColumns))
                    option1 = optionJson
                    control.Add(New JProperty("option", option1))
                ElseIf item.type = "document" Then
                    ' CType requires item.option to hold a DocumentDetails for document controls.
                    Dim Doc = CType(item.option, ControlsClass.DocumentDetails)
                    Dim DocOption As New JObject
                    DocOption.Add(New JProperty("name", Doc.DocumentName))
                    DocOption.Add(New JProperty("id", Doc.DocumentId))
                    DocOption.Add(New JProperty("description", Doc.Description))
                    control.Add(New JProperty("option", DocOption))
                ElseIf item.type = "lookupDropdown" Then
                    ' Lookup entries are written as an object keyed by position strings, not as an
                    ' array. For example, three entries become properties "0", "1" and "2".
                    Dim index = 0
                    Dim itemOptions As ControlsClass.OptionForLookupDDL
                    itemOptions = item.option
                    Dim lookupOptions As New JObject
                    For Each lookupOption In itemOptions.option
                        Dim lookupInfo As New JObject
                        lookupInfo.Add(New JProperty("info1", lookupOption.info1))
                        lookupInfo.Add(New JProperty("info2", lookupOption.info2))
                        lookupInfo.Add(New JProperty("info3", lookupOption.info3))
                        lookupOptions.Add(New JProperty(index.ToString, lookupInfo))
                        index += 1
                    Next
                    control.Add(New JProperty("option", lookupOptions))
                ElseIf item.type = "configurableGrid" Or item.type = "verticalGrid" Then
                    Dim itemOptions As ControlsClass.optionList = item.option
                    Dim optionJson As New JObject
                    For Each itm In itemOptions.grid_Rows
                        Dim children_ As New JObject
                        children_.Add(New JProperty("title", itm.title))
                        children_.Add(New JProperty("name", itm.name))
                        option3.Add(children_)
                    Next
                    optionJson.Add(New JProperty("grid_rows", option3))
                    optionJson.Add(New JProperty("addRows", itemOptions.addRows))
                    optionJson.Add(New JProperty("preventDeleting", itemOptions.preventDeleting))
                    ' rowSum becomes True if at least one column sums. It is written on the
                    ' control itself, not inside option.
                    Dim isRowSum As Boolean = False
                    For Each gridColumn In itemOptions.grid_Columns
                        If gridColumn.sum = True Then
                            isRowSum = True
                        End If
                    Next
                    control.Add(New JProperty("rowSum", isRowSum))
                    ' srNo is the zero-based column position. It drives both the letter ref and
                    ' the cloned column id.
                    Dim srNo = 0
                    For Each q In itemOptions.grid_Columns
                        Dim columnJson As New JObject
                        ' Without cloning, the column keeps its stored id. The cloned id is parsed
                        ' with the invariant culture so the dot is always read as the decimal
                        ' separator.
                        If newID = 0 Then
                            columnJson.Add(New JProperty("id", q.id))

                        Else
                            ' When cloning, each column id becomes the new control Id followed by
                            ' the 1-based column position as decimals. For example, Id 57 and the
                            ' third column give 57.3. As in GetNewColumnID, positions that are
                            ' multiples of ten are skipped, since 57.10 would equal 57.1.
                            columnJson.Add(New JProperty("id", Double.Parse(String.Format("{0}.{1}", item.Id, srNo + 1 + srNo \ 9), Globalization.CultureInfo.InvariantCulture)))
                        End If
                        columnJson.Add(New JProperty("title", q.title))
                        columnJson.Add(New JProperty("name", q.name))
                        columnJson.Add(New JProperty("type", q.type))
                        columnJson.Add(New JProperty("required", q.required))
                        If q.imageCount > 0 Then
                            columnJson.Add(New JProperty("numberOfImages", q.imageCount))
                        End If
                        ' Each column writes id, title, name, type and required. The case below
                        ' adds type-specific properties, and types not listed here get none.
                        Select Case q.type
                            Case "selectGroup"
                                Dim option2_ As New JArray
                                ' ColumnRef turns the position into letters. For example, the
                                ' first column gets "A", the fourth "D" and the 27th "AA".
                                columnJson.Add(New JProperty("ref", ColumnRef(srNo)))
                                If q.child IsNot Nothing Then
                                    For Each childOption In q.child
                                        Dim childControl As New JObject
                                        childControl.Add(New JProperty("label", childOption.label))
                                        childControl.Add(New JProperty("type", childOption.type))
                                        childControl.Add(New JProperty("order", childOption.order))
                                        option2_.Add(childControl)
                                    Next
                                    columnJson.Add(New JProperty("child", option2_))
                                End If
                                columnJson.Add(New JProperty("option", optionEmpty))
                            Case "date", "time"
                                columnJson.Add(New JProperty("child", optionEmpty))
                                columnJson.Add(New JProperty("option", optionEmpty))
                                If q.type = "input" Then
                                    columnJson.Add(New JProperty("rule", q.rule))
                                End If
                                columnJson.Add(New JProperty("ref", ColumnRef(srNo)))
                            Case "input"
                                columnJson.Add(New JProperty("child", optionEmpty))
                                columnJson.Add(New JProperty("option", optionEmpty))
                                columnJson.Add(New JProperty("ref", ColumnRef(srNo)))
                                If q.type = "input" Then
                                    ' An input column's rule is written only when it is greater
                                    ' than zero.
                                    If q.rule > 0 Then
                                        columnJson.Add(New JProperty("rule", q.rule))
                                    End If
                                End If
                                columnJson.Add(New JProperty("isReadOnly", q.isReadOnly))
                            Case "numeric"
                                columnJson.Add(New JProperty("child", optionEmpty))
                                columnJson.Add(New JProperty("option", optionEmpty))
                                columnJson.Add(New JProperty("sum", q.sum))
                                columnJson.Add(New JProperty("ref", ColumnRef(srNo)))
                                columnJson.Add(New JProperty("hasFormula", q.hasFormula))
                                columnJson.Add(New JProperty("formula", q.formula))
                                columnJson.Add(New JProperty("rounded", q.rounded))
                                columnJson.Add(New JProperty("rule", q.rule))
                                columnJson.Add(New JProperty("isReadOnly", q.isReadOnly))

                            Case "currency"
                                ' A currency column writes its currency in the option object. When
                                ' the column has no option, it writes a null option and no child.
                                If q.option IsNot Nothing Then
                                    Dim currChild As New JObject
                                    currChild.Add(New JProperty("currency", q.option.currency))
                                    columnJson.Add(New JProperty("child", optionEmpty))
                                    columnJson.Add(New JProperty("option", currChild))
                                Else
                                    columnJson.Add(New JProperty("option", optionEmpty))
                                End If
                                columnJson.Add(New JProperty("sum", q.sum))
                                columnJson.Add(New JProperty("ref", ColumnRef(srNo)))
                                columnJson.Add(New JProperty("hasFormula", q.hasFormula))
                                columnJson.Add(New JProperty("formula", q.formula))
                                columnJson.Add(New JProperty("rounded", q.rounded))
                                columnJson.Add(New JProperty("rule", q.rule))
                            ' A lookup column writes child and option only when q.option is set.
                            ' Otherwise it carries just its ref.
                            Case "lookup"
                                columnJson.Add(New JProperty("ref", ColumnRef(srNo)))
                                If q.option IsNot Nothing Then
                                    Dim childArr As New JArray
                                    If q.child IsNot Nothing Then
                                        For Each childOption In q.child
                                            Dim childControl As New JObject
                                            childControl.Add(New JProperty("label", childOption.label))
                                            childControl.Add(New JProperty("type", childOption.type))
                                            childControl.Add(New JProperty("order", childOption.order))
                                            childArr.Add(childControl)
                                        Next
                                        columnJson.Add(New JProperty("child", childArr))
                                    End If
                                    Dim lookupOptions As New JObject
                                    Dim lookupIndex = 0
                                    If q.option IsNot Nothing Then
                                        If q.option.option IsNot Nothing Then
                                            For Each lookupOption In q.option.option

                                                Dim lookupInfo As New JObject
                                                lookupInfo.Add(New JProperty("info1", lookupOption.info1))
                                                lookupInfo.Add(New JProperty("info2", lookupOption.info2))
                                                lookupInfo.Add(New JProperty("info3", lookupOption.info3))
                                                ' As for lookup dropdown controls, column lookup
                                                ' entries are keyed by their position as strings.
                                                lookupOptions.Add(New JProperty(lookupIndex.ToString, lookupInfo))
                                                lookupIndex += 1
                                            Next
                                        End If
                                        columnJson.Add(New JProperty("option", lookupOptions))
                                    End If

                                End If
                            Case "datetimecalc"
                                columnJson.Add(New JProperty("child", optionEmpty))
                                columnJson.Add(New JProperty("option", optionEmpty))
                                columnJson.Add(New JProperty("sum", q.sum))
                                columnJson.Add(New JProperty("ref", ColumnRef(srNo)))
                                columnJson.Add(New JProperty("hasFormula", q.hasFormula))
                                columnJson.Add(New JProperty("formula", q.formula))
                                columnJson.Add(New JProperty("output", q.output))
                                columnJson.Add(New JProperty("rounded", q.rounded))
                                columnJson.Add(New JProperty("rule", q.rule))
                            ' For a top-level save, a subform column takes its tab id from
                            ' Globals.gridSubformIDs using the column id as key. Globals.SubFid is
                            ' the fallback. When sfControl is given, SubFid is used directly. The
                            ' same value is written as both default_value and option.tab_id.
                            Case "subform"
                                Dim option4 As New JObject
                                If sfControl Is Nothing Then
                                    If Globals.gridSubformIDs.ContainsKey(q.id) Then
                                        Dim FC As Integer = 0
                                        If Globals.gridSubformIDs.TryGetValue(q.id, FC) Then
                                            columnJson.Add(New JProperty("default_value", FC))
                                            option4.Add(New JProperty("tab_id", FC))
                                        Else
                                            columnJson.Add(New JProperty("default_value", Globals.SubFid))
                                            option4.Add(New JProperty("tab_id", Globals.SubFid))
                                        End If
                                    Else
                                        columnJson.Add(New JProperty("default_value", Globals.SubFid))
                                        option4.Add(New JProperty("tab_id", Globals.SubFid))
                                    End If
                                Else
                                    columnJson.Add(New JProperty("default_value", Globals.SubFid))
                                    option4.Add(New JProperty("tab_id", Globals.SubFid))
                                End If
                                columnJson.Add(New JProperty("option", option4))
                            Case "observer"
                                ' Observer columns write only their observableGridRow, with no
                                ' ref, child or option.
                                columnJson.Add(New JProperty("observableGridRow", q.observableGridRow))
                        End Select
                        ' The column array is declared once per item, so it holds only this grid's
                        ' columns.
                        children.Add(columnJson)
                        srNo += 1
                    Next
                    optionJson.Add(New JProperty("grid_columns", children))
                    option1 = optionJson
                    control.Add(New JProperty("option", option1))
                ElseIf item.type = "calculator" Then
                    Dim optionJson As New JObject
                    Dim itemOptions As ControlsClass.Calc
                    itemOptions = item.option
                    optionJson.Add(New JProperty("label1", itemOptions.label1))
                    optionJson.Add(New JProperty("label2", itemOptions.label2))
                    optionJson.Add(New JProperty("result_label", itemOptions.result_label))
                    optionJson.Add(New JProperty("operation", itemOptions.operation))
                    ' The calculator rows are copied into a list so they serialize as a JSON array
                    ' of strings.
                    For Each calcRow In itemOptions.rows
                        listOfRules.Add(calcRow)
                    Next
                    optionJson.Add(New JProperty("rows", listOfRules))
                    control.Add(New JProperty("option", optionJson))

                ElseIf item.type = "displaytext" Then
                    Dim itemOptions As ControlsClass.optionList
                    itemOptions = item.option
                    Dim optionJson As New JObject
                    ' accept is stored as its string form rather than as its native JSON type.
                    optionJson.Add(New JProperty("accept", itemOptions.accept.ToString))
                    option1 = optionJson
                    control.Add(New JProperty("option", option1))
                ElseIf item.type = "currency" Then
                    Dim itemOptions As ControlsClass.optionList
                    itemOptions = item.option
                    Dim optionJson As New JObject
                    ' The currency is written as its string form, next to whether the user may
                    ' change it.
                    optionJson.Add(New JProperty("currency", itemOptions.currency.ToString))
                    optionJson.Add(New JProperty("changeCurr", itemOptions.changeCurr))
                    option1 = optionJson
                    control.Add(New JProperty("option", option1))
                ElseIf item.type = "subform" Or item.type = "clonableSubform" Then
                    Dim itemOptions As ControlsClass.optionList
                    itemOptions = item.option
                    Dim optionJson As New JObject
                    ' Both subform kinds store only the id of the tab that holds the subform.
                    optionJson.Add(New JProperty("tab_id", itemOptions.tab_id))
                    control.Add(New JProperty("option", optionJson))
                ElseIf item.type = "observer" Then
                    ' Observer controls write observableGridRow in place of an option property, so
                    ' no option key is written for them.
                    control.Add(New JProperty("observableGridRow", item.observableGridRow))
                Else
                    control.Add(New JProperty("option", Nothing))

                End If
            Else
                control.Add(New JProperty("option", Nothing))
            End If

            Dim myProperty As JProperty
            ' An Id of "0" marks a control with no assigned id. It takes the next value of the
            ' class-level id counter, which then advances; for example, a counter at 5 gives key
            ' "5" and becomes 6.
            If item.Id.Equals("0") Then
                myProperty = New JProperty(id.ToString, control)
                id += 1
            Else
                myProperty = New JProperty(item.Id, control)
            End If
            ControlBuilder.Add(myProperty)


        Next
        Dim formJson As New JObject
        Dim emptyFormFields As New JObject
        ' Form ids are written as strings, and the type is fixed to "form".
        formJson.Add(New JProperty("form_id", _formDetails.form_id.ToString))
        formJson.Add(New JProperty("form_parent_id", _formDetails.form_parent_id.ToString))
        formJson.Add(New JProperty("label", _formDetails.label))
        formJson.Add(New JProperty("type", "form"))
        If _tag IsNot Nothing Then
            formJson.Add(New JProperty("tag", _tag))
        End If

        ' As with control flags, these form-level settings are written only when True.
        If Me.FormProperties.FormCycler Then
            formJson.Add(New JProperty("cycle", Me.FormProperties.FormCycler))
        End If
        If Me.FormProperties.LockScrolling Then
            formJson.Add(New JProperty("lockScrolling", Me.FormProperties.LockScrolling))
        End If
        If Me.FormProperties.SubmissionLock Then
            formJson.Add(New JProperty("submissionLock", Me.FormProperties.SubmissionLock))
        End If
        ' ControlBuilder is created at the top of the method, so form_fields receives the built
        ' controls even when the list produced none.
        If ControlBuilder IsNot Nothing Then
            formJson.Add(New JProperty("form_fields", ControlBuilder))

        Else
            formJson.Add(New JProperty("form_fields", emptyFormFields))

        End If
        If _languageJson IsNot Nothing Then
            formJson.Add("languages", _languageJson)
        End If
        ' The whole form is serialized once here. Conditional logic processing works on this text,
        ' not on the JObject.
        Dim json = JsonConvert.SerializeObject(formJson)

        Dim result As New ReturnConditionalResult
        Try

            ' NowIncludeConditionalLogic returns the final JSON in result.Json. A failure reported
            ' through Success is shown with its Label, and the method returns Nothing.
            result = NowIncludeConditionalLogic(json)
            If result.Success = False Then
                ToastMessage.ShowErrorToast("Error Saving Form", result.Label)
                Return Nothing
            End If

        Catch ex As Exception

            ' If processing throws, result keeps the instance created above, so the check below
            ' decides whether the method continues.
            ToastMessage.ShowErrorToast("Error Saving Form", $"The form cannot be saved as a dependency item has been deleted, {vbCrLf}Please check each items conditional logic.")

        End Try


        ' Only processed JSON is returned. The raw serialization is dropped whether processing
        ' succeeds or not.
        If result.Success = True Then
            json = result.Json
        Else
            ToastMessage.ShowErrorToast("Error Saving Form", "Conditional logic specification is incomplete in " + result.Label)
            Return Nothing
        End If


        ' The subform id mapping read by subform columns is cleared only after a top-level save
        ' that is not a structure save. Nested subform builds and structure saves leave it in
        ' place.
        If Not isSavingFormStructure Then
            If sfControl Is Nothing Then Globals.gridSubformIDs.Clear()
        End If

        ' The final JSON is also written to the console output.
        Console.Write(json)
        Return json
    End Function

    ''' <summary>
    ''' Converts a zero-based column position into spreadsheet-style letters in bijective base 26.
    ''' Position 26 gives n = 27. The first pass takes n = 26, so 26 Mod 26 = 0 gives "A" and n
    ''' becomes 1. The second pass takes n = 0, which gives another "A", so the result is "AA".
    ''' Position 27 gives "AB" the same way.
    ''' </summary>
    Private Shared Function ColumnRef(position As Integer) As String
        Dim ref = ""
        Dim n = position + 1
        While n > 0
            ' Decrementing before the Mod makes 1 to 26 map to A to Z. Without it there would be
            ' no digit for zero, and "Z" would come out wrong.
            n -= 1
            ref = Chr(n Mod 26 + 65) & ref
            n \= 26
        End While
        Return ref
    End Function

End Class
