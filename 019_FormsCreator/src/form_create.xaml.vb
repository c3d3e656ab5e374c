' Turns a saved form definition, held as JSON, back into designer controls inside a Telerik list
' box, one list item per field. FillFormCreator walks the "form_fields" object in order and hands
' each field to a read method chosen by its "type" value. Every read method builds a control,
' copies the stored settings into that control's MyProperties panel, assigns an element id and
' appends the control wrapped in a RadListBoxItem. The private isForTemplateImport flag is set at
' the start of each fill and tells every reader whether to keep the stored id or pick a fresh one
' through GetNewID. After all fields exist, grids are linked to numeric controls, conditional
' logic is read, and the first item is selected.
Imports System.Security.Cryptography.X509Certificates
Imports FormsCreator.InputMathCalculation
Imports Microsoft.Win32
Imports Newtonsoft.Json.Linq
Imports Telerik.Windows.Data
Imports System.Windows
Imports System.Windows.Controls.Primitives
Imports Telerik.Documents.Common.Model
Imports Telerik.Pdf
Imports Telerik.Windows.Controls.ImageEditor
Imports Telerik.Windows.Media.Imaging
Imports System.Web
Imports FormsCreator.UserGroups
Imports Telerik.Windows.Controls.Navigation
Imports System.Web.UI.WebControls
Imports Telerik.Windows.Documents.Model
Imports Telerik.Windows.Controls.GridView
Imports System.Windows.Documents.Serialization

Partial Public Class FormDesignReadJSON
    ''' <summary>
    ''' Written by FillFormCreator before any field is read and checked by each read method. When it
    ''' is True the property name in the JSON is ignored and GetNewID supplies the element id.
    ''' </summary>
    Private isForTemplateImport As Boolean = False
    ''' <summary>
    ''' Reads the JSON objects and fills backend classes to prepare then for rendering 
    ''' </summary>
    ''' <param name="jSON">JSON to read in</param>
    ''' <param name="controlStackPanel">List box to put new item in</param>
    ''' <param name="isEditingDisabled">If editing is disabled and this is a preview, it is true</param>
    ''' <param name="mainWindow">Standard mainWindow class, this is passed so that the form information can be obtained</param>
    ''' <param name="forLanguages">This is for the language translator. Any text controls are translated</param>
    ''' <param name="forImport">If the templates are imported to create new forms</param>
    ''' <param name="parentId">If this form is a subform, it shows the if of the parent</param>
    ''' <param name="tag">TAG fields are used for indexing subforms so they can be differentiated from each other if the company has more than one</param>
    ''' <param name="isImportingTemplate">Given a template, it is true if importing a template</param>
    Public Sub FillFormCreator(ByVal jSON As JObject, ByVal controlStackPanel As Telerik.Windows.Controls.RadListBox, Optional ByVal isEditingDisabled As Boolean = False, Optional ByVal mainWindow As MainWindow = Nothing, Optional ByVal forLanguages As Boolean = False, Optional ByVal forImport As Boolean = False, Optional ByVal parentId As Integer = 0, Optional ByVal tag As String = Nothing, Optional ByVal isImportingTemplate As Boolean = Nothing)
        ' One instance is shared by the calculator, currency, grid and numeric summary readers for
        ' the whole fill, so they all see the same FormsControls helper.
        Dim formControlsObj As New FormsControls
        ' Must be set before the loop, because the readers consult the field rather than taking a
        ' parameter. The parameter defaults to Nothing, which becomes False for a Boolean.
        isForTemplateImport = isImportingTemplate
       
        ' Each property of "form_fields" is one field: its name is the stored element id and its
        ' value is an object with a "type" key. Controls are added in property order, so that
        ' order becomes the order in the list box.
        For Each item As JProperty In jSON("form_fields").Children
            ' item.First is the property's value object. A type that matches no branch adds no
            ' control, but the id and form-property block below still runs for that field.
            If item.First.Item("type") = "formLabel" Then
                readFormLabel(item, controlStackPanel,forLanguages, isEditingDisabled)
            ElseIf item.First.Item("type") = "input" Then
                readInput(item, controlStackPanel, forLanguages, isEditingDisabled)
            ElseIf item.First.Item("type") = "textarea" Then
                readTextArea(item, controlStackPanel, forLanguages, isEditingDisabled)
            ElseIf item.First.Item("type") = "address" Then
                readAddress(item, controlStackPanel, forLanguages, isEditingDisabled) 
            ElseIf item.First.Item("type") = "documentupload" Then
                readDocumentUpload(item, controlStackPanel, forLanguages, isEditingDisabled)
            ElseIf item.First.Item("type") = "document" Then
                readDocument(item, controlStackPanel, forLanguages, isEditingDisabled)
            ElseIf item.First.Item("type") = "selectGroup" Then
                readSelectGroup(item, controlStackPanel, forLanguages, isEditingDisabled)
            ElseIf item.First.Item("type") = "standardmultiselectdropdown" Then
                readStandardSelectGroup(item, controlStackPanel, forLanguages, isEditingDisabled)
            ElseIf item.First.Item("type") = "multiSelectGroup" Then
                readMultiSelectGroup(item, controlStackPanel, forLanguages, isEditingDisabled)
            ElseIf item.First.Item("type") = "checkGroup" Then
                readCheckGroup(item, controlStackPanel, forLanguages, isEditingDisabled)
            ElseIf item.First.Item("type") = "radioGroup" Then
                readRadioGroup(item, controlStackPanel, forLanguages, isEditingDisabled)
            ElseIf item.First.Item("type") = "dateGroup" Then
                readDateGroup(item, controlStackPanel, forLanguages, isEditingDisabled)
            ElseIf item.First.Item("type") = "datetime" Then
                readDateTime(item, controlStackPanel, forLanguages, isEditingDisabled)
            ElseIf item.First.Item("type") = "time" Then
                readTime(item, controlStackPanel, forLanguages, isEditingDisabled)
            ElseIf item.First.Item("type") = "password" Then
                readPassword(item, controlStackPanel, forLanguages, isEditingDisabled)
            ElseIf item.First.Item("type") = "image" Then
                readImage(item, controlStackPanel, forLanguages, isEditingDisabled)
            ElseIf item.First.Item("type") = "editableImage" Then
                readEditableImage(item, controlStackPanel, forLanguages, isEditingDisabled, jSON)
            ElseIf item.First.Item("type") = "docusign" Then
                readDocuSign(item, controlStackPanel, forLanguages, isEditingDisabled)
            ElseIf item.First.Item("type") = "sketch" Then
                readSketch(item, controlStackPanel, forLanguages, isEditingDisabled)
            ElseIf item.First.Item("type") = "video" Then
                readVideo(item, controlStackPanel, forLanguages, isEditingDisabled)
            ElseIf item.First.Item("type") = "audio" Then
                readAudio(item, controlStackPanel, forLanguages, isEditingDisabled)
            ElseIf item.First.Item("type") = "calculator" Then
                readCalculator(item, controlStackPanel, forLanguages, isEditingDisabled, formControlsObj)
            ElseIf item.First.Item("type") = "numeric" Then
                readNumeric(item, controlStackPanel, forLanguages, isEditingDisabled)
            ElseIf item.First.Item("type") = "displaytext" Then
                readDisplayText(item, controlStackPanel, forLanguages, isEditingDisabled)
            ElseIf item.First.Item("type") = "currency" Then
                readCurrency(item, controlStackPanel, forLanguages, isEditingDisabled, formControlsObj)
            ElseIf item.First.Item("type") = "advancedDrawing" Then
                readAdvancedDrawing(item, controlStackPanel, forLanguages, isEditingDisabled)
            ElseIf item.First.Item("type") = "configurableGrid" Or item.First.Item("type") = "verticalGrid" Then
                readConfigurableGrid(item, controlStackPanel, forLanguages, isEditingDisabled, mainWindow, formControlsObj, tag, CInt(jSON.Property("form_id").Value))
            ElseIf item.First.Item("type") = "lookupDropdown" Then
                readLookupDropdown(item, controlStackPanel, forLanguages, isEditingDisabled)
            ElseIf item.First.Item("type") = "subform" Or item.First.Item("type") = "clonableSubform" Then
                readSubForm(item, controlStackPanel, forLanguages, isEditingDisabled, mainWindow, forImport, jSON, parentId, tag)
            ElseIf item.First.Item("type") = "submitButton" Then
                readSubmitButton(item, controlStackPanel, forLanguages, isEditingDisabled)
            ElseIf item.First.Item("type") = "summarynumeric" Then
                ' The "form_id" token is passed as is and converted to the Integer parameter on
                ' the call.
                readSummaryNumeric(item, controlStackPanel, forLanguages, isEditingDisabled, jSON.Item("form_id"), mainWindow, formControlsObj)
            ElseIf item.First.Item("type") = "summarytext" Then
                readSummaryText(item, controlStackPanel, forLanguages, isEditingDisabled, jSON.Item("form_id"), mainWindow)
            ElseIf item.First.Item("type") = "databaseItem" Then
                readDatabaseItem(item, controlStackPanel, forLanguages, isEditingDisabled)
            ElseIf item.First.Item("type") = "counter" Then
                readCounter(item, controlStackPanel, forLanguages, isEditingDisabled)
            ElseIf item.First.Item("type") = "formSubmissionHistory" Then
                ReadFormSubmissionHistory(item, controlStackPanel, forLanguages, isEditingDisabled)
            End If
            ' This bookkeeping only runs when a MainWindow is supplied, as in the designer.
            ' Previews that pass none skip it.
            Try
                If mainWindow IsNot Nothing Then
                    Dim ctrlFormFieldId As String = item.Name
                    ' Raises mainWindow.id to the current field's stored name whenever that name
                    ' is not smaller. After the loop it holds the largest id in the JSON.
                    If ctrlFormFieldId >= mainWindow.id Then 'keep track of all ids since the form designer was opened
                        mainWindow.id = ctrlFormFieldId
                    End If
                    ' The form-level flags are read again on every field, which gives the same
                    ' result each time. They are applied only if the form has at least one field.
                    If jSON.Item("cycle") IsNot Nothing Then
                            mainWindow.FormProperties.FormCycler = CType(jSON.Item("cycle"),Boolean)
                    End If
                    If jSON.Item("lockScrolling") IsNot Nothing Then
                        mainWindow.FormProperties.LockScrolling = CType(jSON.Item("lockScrolling"), Boolean)
                    End If
                    If jSON.Item("submissionLock") IsNot Nothing Then
                        mainWindow.FormProperties.SubmissionLock = CType(jSON.Item("submissionLock"), Boolean)
                    End If

                End If
            Catch ex As Exception
                ' Any conversion error skips the rest of this block for the current field only. A
                ' bad id can therefore also leave the form flags unset for that pass, but later
                ' fields still try again.
                Continue For
            End Try
        Next
        ' Runs as a second pass because a grid may refer to numeric controls that appear after it
        ' in the JSON. Only after the first loop are all of them in the list.
        For Each item As Telerik.Windows.Controls.RadListBoxItem In controlStackPanel.Items
            If Not TypeOf item.Content Is ConfigrableGridControl Then Continue For
            LoadAllNumericControlsForVerticalGrid(CType(item.Content, ConfigrableGridControl).MyProperties, controlStackPanel, CType(item.Content, ConfigrableGridControl).TabsBasedUponId)
        Next
        Try
            ' Conditional logic refers to other controls by id, so it is read last. A failure here
            ' only shows a message; the controls already loaded stay in place.
            ReadInConditional(jSON, controlStackPanel)
        Catch ex As Exception
            MessageBox.Show("Error configuring conditional logic items...")
        End Try
        ' Selects the first control so its properties panel shows. This is skipped when the list
        ' is empty and for the language translator.
        If Not controlStackPanel.Items.Count <= 0 Then
            If forLanguages Then Exit Sub
            controlStackPanel.SelectedItem = controlStackPanel.Items.Item(0)
        End If
    End Sub

    'Finds the first ID, counting up from 1, that no control in the form uses yet (to avoid collisions).
    Friend Function GetNewID(ByRef controlStackPanel As Telerik.Windows.Controls.RadListBox) As Integer
        ' Scans the ElementId of every item's Content, so each list item must hold a control
        ' exposing that member. Example: ids 1, 2 and 4 in use gives 3, and an empty list gives 1.
        Dim newID As Integer = 1
        Dim allIDs = New List(Of Integer)
        For Each itm In controlStackPanel.Items
            allIDs.Add(itm.Content.ElementId)
        Next
        ' A reader calls this before adding its own item. During an import the first control gets
        ' 1, the next 2, and so on, filling the lowest free gaps first.
        While allIDs.Contains(newID)
            newID += 1
        End While
        Return newID
    End Function
    ''' <summary>
    ''' Rebuilds the submission history control, including its rows of chosen history items and
    ''' their titles.
    ''' </summary>
    Private Sub ReadFormSubmissionHistory(itm As JProperty, controlStackPanel As Telerik.Windows.Controls.RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean)
        Dim newFormSubHistory = New FormSubmissionHistory(controlStackPanel)
        newFormSubHistory.ForLanguages = forLanguages
        newFormSubHistory.Label.Text = CStr(itm.Value.Item("label"))
        If isForTemplateImport = True Then
            newFormSubHistory.ElementId = GetNewID(controlStackPanel)
        Else
            newFormSubHistory.ElementId = CType(itm.Name, Integer)
        End If
        If itm.First.Item("DefaultHide") IsNot Nothing Then
            newFormSubHistory.MyProperties.HideCheckBox.IsChecked = CBool(itm.First.Item("DefaultHide").ToString)
        End If
        If Not itm.Value.Item("formSubmissionHistoryItems") Is Nothing Then
            Dim historyItems As JArray = CType(itm.Value.Item("formSubmissionHistoryItems"), JArray)
            ' Setting the row count first is what the loop below depends on. RowsStackPanel must
            ' then hold at least that many HistoryLine children, or the index or cast inside the
            ' loop throws.
            newFormSubHistory.MyProperties.RowsNumericUpDown.Value = historyItems.Count
            For i = 0 To historyItems.Count - 1
                Dim tempItem As HistoryLine = CType(newFormSubHistory.MyProperties.RowsStackPanel.Children(i), HistoryLine)
                Dim summaryItem = New SummaryItem()
                ' Stored entries are 1-based and SummaryItem.Index is 0-based: a stored 3 becomes
                ' index 2.
                summaryItem.Index = Convert.ToInt32(historyItems(i)) - 1
                tempItem.selectedItem = summaryItem
            Next
        End If
        ' Titles are matched to rows by position. This assumes the rows were created from
        ' "formSubmissionHistoryItems" above; a titles array longer than that row count fails on
        ' the index.
        If Not itm.Value.Item("formSubmissionHistoryItemsTitles") Is Nothing Then
            Dim historyItems As JArray = CType(itm.Value.Item("formSubmissionHistoryItemsTitles"), JArray)
            For i = 0 To historyItems.Count - 1
                Dim tempItem As HistoryLine = CType(newFormSubHistory.MyProperties.RowsStackPanel.Children(i), HistoryLine)
                tempItem.TxtSelection.Text = Convert.ToString(historyItems(i))
            Next
        End If

        ' In preview mode the properties panel stops taking mouse input, so settings can be viewed
        ' but not changed.
        If isEditingDisabled Then
            newFormSubHistory.MyProperties.IsHitTestVisible = False
        End If
        ' Other code reads controls back through RadListBoxItem.Content, both GetNewID and the
        ' grid pass in FillFormCreator, so every reader wraps its control this way.
        Dim listBox As Telerik.Windows.Controls.RadListBoxItem = New Telerik.Windows.Controls.RadListBoxItem()
        listBox.Content = newFormSubHistory
        controlStackPanel.Items.Add(listBox)
    End Sub
    ''' <summary>
    ''' Counter fields store their current value under "counterCheck". The value is applied only
    ''' when that key is present.
    ''' </summary>
    Private Sub readCounter(itm As JProperty, ByVal controlStackPanel As Telerik.Windows.Controls.RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean)
        Dim newCounter As New CounterControl(controlStackPanel)
        newCounter.ForLanguages = forLanguages
        newCounter.Label.Text = CStr(itm.Value.Item("label"))
        If isForTemplateImport = True Then
            newCounter.ElementId = GetNewID(controlStackPanel)
        Else
            newCounter.ElementId = CType(itm.Name, Integer)
        End If
        If Not itm.Value.Item("counterCheck") Is Nothing Then
            newCounter.MyProperties.CounterValue = CInt(itm.Value.Item("counterCheck"))
        End If
        If isEditingDisabled Then
            newCounter.MyProperties.IsHitTestVisible = False
        End If
        If itm.First.Item("DefaultHide") IsNot Nothing Then
            newCounter.MyProperties.HideCheckBox.IsChecked = CBool(itm.First.Item("DefaultHide").ToString)
        End If
        Dim listBox As Telerik.Windows.Controls.RadListBoxItem = New Telerik.Windows.Controls.RadListBoxItem()
        listBox.Content = newCounter
        controlStackPanel.Items.Add(listBox)
    End Sub
    ''' <summary>
    ''' Same steps as ReadFormSubmissionHistory without the hide flag and history rows.
    ''' </summary>
    Private Sub readHistory(itm As JProperty, ByVal controlStackPanel As Telerik.Windows.Controls.RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean)
        Dim newSubmissionHistory As New FormSubmissionHistory(controlStackPanel)
        newSubmissionHistory.ForLanguages = forLanguages
        newSubmissionHistory.Label.Text = CStr(itm.Value.Item("label"))
        If isForTemplateImport = True Then
            newSubmissionHistory.ElementId = GetNewID(controlStackPanel)
        Else
            newSubmissionHistory.ElementId = CType(itm.Name, Integer)
        End If
        If isEditingDisabled Then
            newSubmissionHistory.MyProperties.IsHitTestVisible = False
        End If
        Dim listBox As Telerik.Windows.Controls.RadListBoxItem = New Telerik.Windows.Controls.RadListBoxItem()
        listBox.Content = newSubmissionHistory
        controlStackPanel.Items.Add(listBox)
    End Sub
    Private Sub readDatabaseItem(itm As JProperty, ByRef controlStackPanel As Telerik.Windows.Controls.RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean)
        ' The table id is read first because the DatabaseItem constructor needs it.
        Dim tempTable = CType(itm.Value.Item("DatabaseID"), Integer)
        Dim newDatabaseItem As DatabaseItem = New DatabaseItem(controlStackPanel, tempTable)
        newDatabaseItem.ForLanguages = forLanguages
        SetUserPermissions(newDatabaseItem.MyProperties.UserGroups, itm)
        ' Permissions and dataset columns are copied from the same field object by shared helpers
        ' before the remaining settings.
        SetDatasetColumns(newDatabaseItem.MyProperties.MyDatasetColumns, itm)
        ' A tooltip key, even with empty text, switches the tooltip checkbox on and copies its
        ' text.
        If itm.First.Item("tooltip") IsNot Nothing Then
            newDatabaseItem.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            newDatabaseItem.MyProperties.MyTooltip.txtTooltip.Text = itm.First.Item("tooltip").ToString
        End If
        newDatabaseItem.MyProperties.MyLabel = CStr(itm.Value.Item("label"))
        If isForTemplateImport = True Then
            newDatabaseItem.ElementId = GetNewID(controlStackPanel)
        Else
            newDatabaseItem.ElementId = CType(itm.Name, Integer)
        End If
        If Not itm.First.Item("bulkCopy") Is Nothing Then
            newDatabaseItem.MyProperties.BulkCopyCheckBox.IsChecked = itm.First.Item("bulkCopy")
        End If
        ' "required" is read without a presence check, unlike the optional keys around it.
        newDatabaseItem.MyProperties.RequiredCheckBox.IsChecked = CBool(itm.First.Item("required"))
        If Not itm.First.Item("defaultVisibility") Is Nothing Then
            ' The stored visibility string is turned into the checkbox state by
            ' GetHideControlValue rather than read as a Boolean.
            newDatabaseItem.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(itm.First.Item("defaultVisibility").ToString)
        End If
        If itm.First.Item("DefaultHide") IsNot Nothing Then
            newDatabaseItem.MyProperties.HideCheckBox.IsChecked = CBool(itm.First.Item("DefaultHide").ToString)
        End If
        If isEditingDisabled Then
            newDatabaseItem.MyProperties.IsHitTestVisible = False
        End If

        Dim listBox As Telerik.Windows.Controls.RadListBoxItem = New Telerik.Windows.Controls.RadListBoxItem()
        listBox.Content = newDatabaseItem
        controlStackPanel.Items.Add(listBox)
    End Sub

    ''' <summary>
    ''' Rebuilds a text summary control. It records both the current form id and the id of the
    ''' top-level form it belongs to.
    ''' </summary>
    Private Sub readSummaryText(itm As JProperty, ByRef controlStackPanel As Telerik.Windows.Controls.RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean, formID As Integer, mainWindow As MainWindow)
        Dim newTextSummary As SummaryText = New SummaryText(controlStackPanel)
        newTextSummary.ForLanguages = forLanguages
        SetUserPermissions(newTextSummary.MyProperties.UserGroups, itm)
        If itm.First.Item("tooltip") IsNot Nothing Then
            newTextSummary.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            newTextSummary.MyProperties.MyTooltip.txtTooltip.Text = itm.First.Item("tooltip").ToString
        End If
        If Not itm.First.Item("DefaultHide") Is Nothing Then
            newTextSummary.MyProperties.HideCheckBox.IsChecked = CBool(itm.First.Item("DefaultHide").ToString)
        End If
        ' A field saved without a "Conditional" key starts with conditional hide checked. An
        ' explicit "ConditionalHide" below then overrides that, so the order of these two checks
        ' matters.
        If itm.First.Item("Conditional") Is Nothing Then
            newTextSummary.MyProperties.ChkConditionalHide.IsChecked = True
        End If
        If Not itm.First.Item("ConditionalHide") Is Nothing Then
            newTextSummary.MyProperties.ChkConditionalHide.IsChecked = itm.First.Item("ConditionalHide")
        End If
        If Not mainWindow Is Nothing Then
            ' MainFormID is the parent's id for a subform and the form's own id otherwise.
            ' Example: form 12 inside main form 5 gets 5, and a top-level form 5 also gets 5.
            ' Without a MainWindow it is not set.
            If mainWindow.MainParentID = 0 Then
                newTextSummary.MyProperties.MainFormID = formID
            Else
                newTextSummary.MyProperties.MainFormID = mainWindow.MainParentID
            End If
        End If
        newTextSummary.MyProperties.CurrentFormID = formID
        newTextSummary.Label.Text = CStr(itm.Value.Item("label"))
        If isForTemplateImport = True Then
            newTextSummary.ElementId = GetNewID(controlStackPanel)
        Else
            newTextSummary.ElementId = CType(itm.Name, Integer)
        End If
        If Not itm.First.Item("defaultVisibility") Is Nothing Then
            newTextSummary.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(itm.First.Item("defaultVisibility").ToString)
        End If
        ' Two checks are needed: the key may exist with a JSON null value. In that case the
        ' metadata checkbox stays off.
        If Not itm.First.Item("MetaDataBackItem") Is Nothing Then
            If Not CType(itm.Value.Item("MetaDataBackItem"), JValue).Value Is Nothing Then
                newTextSummary.MyProperties.MetaDataBackCheckBox.IsChecked = True
                newTextSummary.MyProperties.MetaDataBackText.Text = itm.First().Item("MetaDataBackItem")
            End If

        End If
        ' The "mainToGrid" flag is applied only when the key exists and holds a non-null value.
        If Not itm.First.Item("mainToGrid") Is Nothing Then
            If Not CType(itm.Value.Item("mainToGrid"), JValue).Value Is Nothing Then
                newTextSummary.MyProperties.MainToGrid.IsChecked = CType(itm.Value.Item("mainToGrid"), JValue).Value
            End If
        End If
        ' Same key-present and value-not-null rule as the metadata item. A non-null condition
        ' turns the remove-form checkbox on and copies its text.
        If Not itm.First.Item("RemoveFormCondition") Is Nothing Then
            If Not CType(itm.Value.Item("RemoveFormCondition"), JValue).Value Is Nothing Then
                newTextSummary.MyProperties.ChkRemoveForm.IsChecked = True
                newTextSummary.MyProperties.TxtRemoveForm.Text = CStr(itm.First.Item("RemoveFormCondition"))
            End If
        End If
        If isEditingDisabled Then
            newTextSummary.MyProperties.IsHitTestVisible = False
        End If
        ' The summary expression is stored under "summary" and shown as is in the output box.
        newTextSummary.MyProperties.TextOutputTextBox.Text = CStr(itm.Value.Item("summary"))
        Dim listBox As Telerik.Windows.Controls.RadListBoxItem = New Telerik.Windows.Controls.RadListBoxItem()
        listBox.Content = newTextSummary
        controlStackPanel.Items.Add(listBox)
    End Sub
    ''' <summary>
    ''' Rebuilds a numeric summary control. It shares the text summary's steps and adds currency
    ''' conversion and optional minimum and maximum limits.
    ''' </summary>
    Private Sub readSummaryNumeric(itm As JProperty, ByRef controlStackPanel As Telerik.Windows.Controls.RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean, formID As Integer, mainWindow As MainWindow, formControlsObj As FormsControls)
        Dim newNumberSummary As SummaryNumber = New SummaryNumber(controlStackPanel)
        newNumberSummary.ForLanguages = forLanguages
        SetUserPermissions(newNumberSummary.MyProperties.UserGroups, itm)
        If itm.First.Item("tooltip") IsNot Nothing Then
            newNumberSummary.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            newNumberSummary.MyProperties.MyTooltip.txtTooltip.Text = itm.First.Item("tooltip").ToString
        End If

        ' When conversion is stored, the default currency sets both the combo index, through the
        ' shared FormsControls helper, and its displayed text.
        If Not itm.First.Item("currencyConversion") Is Nothing Then
            newNumberSummary.MyProperties.IncludeCurrencyCheckBox.IsChecked = itm.First.Item("currencyConversion")
            newNumberSummary.MyProperties.cmbCurrency.SelectedIndex = formControlsObj.SetCurrency(itm.First.Item("defaultCurrency"))
            newNumberSummary.MyProperties.cmbCurrency.Text = itm.First.Item("defaultCurrency")
        End If
        ' Same default as in readSummaryText: no "Conditional" key means conditional hide starts
        ' checked unless "ConditionalHide" overrides it.
        If itm.First.Item("Conditional") Is Nothing Then
            newNumberSummary.MyProperties.ChkConditionalHide.IsChecked = True
        End If
        If Not itm.First.Item("ConditionalHide") Is Nothing Then
            newNumberSummary.MyProperties.ChkConditionalHide.IsChecked = itm.First.Item("ConditionalHide")
        End If
        If Not mainWindow Is Nothing Then
            If mainWindow.MainParentID = 0 Then
                newNumberSummary.MyProperties.MainFormID = formID
            Else
                newNumberSummary.MyProperties.MainFormID = mainWindow.MainParentID
            End If
        End If
        If Not itm.First.Item("defaultVisibility") Is Nothing Then
            newNumberSummary.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(itm.First.Item("defaultVisibility").ToString)
        End If
        If itm.First.Item("DefaultHide") IsNot Nothing Then
            newNumberSummary.MyProperties.HideCheckBox.IsChecked = CBool(itm.First.Item("DefaultHide").ToString)
        End If
        If Not itm.First.Item("MetaDataBackItem") Is Nothing Then
            If Not CType(itm.Value.Item("MetaDataBackItem"), JValue).Value Is Nothing Then
                newNumberSummary.MyProperties.MetaDataBackCheckBox.IsChecked = True
                newNumberSummary.MyProperties.MetaDataBackText.Text = itm.First().Item("MetaDataBackItem")
            End If
        End If
        If Not itm.First.Item("mainToGrid") Is Nothing Then
            If Not CType(itm.Value.Item("mainToGrid"), JValue).Value Is Nothing Then
                newNumberSummary.MyProperties.MainToGrid.IsChecked = CType(itm.Value.Item("mainToGrid"), JValue).Value
            End If
        End If
        ' Minimum and maximum are read only when the limits flag comes back True. With limits off,
        ' any stored bounds are ignored.
        If Not itm.First.Item("HasLimits") Is Nothing Then
            newNumberSummary.MyProperties.ChkLimits.IsChecked = itm.First.Item("HasLimits")
            If newNumberSummary.MyProperties.ChkLimits.IsChecked = True Then
                If Not itm.First.Item("MinimumValue") Is Nothing Then
                    newNumberSummary.MyProperties.MinimumTextBox.Value = itm.First.Item("MinimumValue")
                End If

                If Not itm.First.Item("MaximumValue") Is Nothing Then
                    newNumberSummary.MyProperties.MaximumTextBox.Value = itm.First.Item("MaximumValue")
                End If
            End If

        End If
        ' CurrentFormID is always the form being read, while MainFormID above may point to a
        ' parent.
        newNumberSummary.MyProperties.CurrentFormID = formID
        newNumberSummary.Label.Text = CStr(itm.Value.Item("label"))
        If isForTemplateImport = True Then
            newNumberSummary.ElementId = GetNewID(controlStackPanel)
        Else
            newNumberSummary.ElementId = CType(itm.Name, Integer)
        End If
        If isEditingDisabled Then newNumberSummary.MyProperties.IsHitTestVisible = False

        ' For numeric summaries the "summary" string is the formula, shown in the formula text
        ' block.
        newNumberSummary.MyProperties.FormulaTextBlock.Text = CStr(itm.Value.Item("summary"))
        Dim listBox As Telerik.Windows.Controls.RadListBoxItem = New Telerik.Windows.Controls.RadListBoxItem()
        listBox.Content = newNumberSummary
        controlStackPanel.Items.Add(listBox)
    End Sub
End Class
