' Rebuilds form-designer controls from saved JSON. Each read method takes one JProperty whose name
' is the element ID and whose value object holds the settings. It creates the matching designer
' control for the target RadListBox, copies the settings onto the control's MyProperties panel,
' and appends the control wrapped in a RadListBoxItem. All methods share the class-level
' isForTemplateImport flag, which decides whether an element keeps its stored ID or gets a fresh
' one from GetNewID. Because every control is appended, the order of calls sets the order of
' elements in the designer. Optional keys read with First(...) yield Nothing when absent and are
' guarded, while required and security are read unguarded in every reader.
Imports Newtonsoft.Json.Linq
Imports Telerik.Windows.Documents.Model
Imports Telerik.Windows.Documents.Fixed
Imports Telerik.Windows.Controls.ImageEditor
Imports Telerik.Windows.Documents.Layout
Imports Telerik.Windows.Documents.Fixed.Model.ColorSpaces
Imports Telerik.Windows.Documents.ConverterEngine
Imports Telerik.Windows.Documents.Fixed.FormatProviders.Pdf
Imports Telerik.Windows.Documents.FormatProviders
Imports CompanyManagementServiceConnector
Imports UserManagementServiceConnector
Imports System.Windows

Partial Public Class FormDesignReadJSON

	''' <summary>
	''' Builds a standard selection box: the child array supplies the options, and default_value
	''' picks which option starts selected.
	''' </summary>
	Private Sub readStandardSelectGroup(ByVal itm As JProperty, ByRef controlStackPanel As Telerik.Windows.Controls.RadListBox, ByVal forLanguages As Boolean, isEditingDisabled As Boolean)
		' The global flag is raised only around the constructor and cleared right after, so only
		' this construction sees it set and later controls are not affected.
		Globals.isStandardSelectDropdown = True
		Dim newControl = New StandardSelectionBoxControl(controlStackPanel)
		newControl.ForLanguages = forLanguages
		Globals.isStandardSelectDropdown = False

		SetUserPermissions(newControl.MyProperties.UserGroups, itm)
		newControl.Label.Text = itm.Value("label")
		If (isForTemplateImport) Then
			' On template import the stored name is discarded and a new ID is taken from the
			' target list, so imported elements do not keep the IDs from their source.
			newControl.ElementId = GetNewID(controlStackPanel)
		Else
			newControl.ElementId = itm.Name
		End If

		' required and security are read without a presence check; if either key is missing,
		' ToString is called on Nothing and the load stops with a NullReferenceException.
		newControl.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(itm.First("required").ToString())
		newControl.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(itm.First("security").ToString())
		If itm.First("bulkCopy") IsNot Nothing Then
			newControl.MyProperties.BulkCopyCheckBox.IsChecked = itm.First("bulkCopy")
		End If

		' Order matters here: an element without a Conditional key starts with conditional hide
		' checked, and a ConditionalHide value read next overrides that default when present.
		If itm.First("Conditional") Is Nothing Then
			newControl.MyProperties.ChkConditionalHide.IsChecked = True
		End If

		If itm.First("ConditionalHide") IsNot Nothing Then
			newControl.MyProperties.ChkConditionalHide.IsChecked = itm.First("ConditionalHide")
		End If

		If itm.First("defaultVisibility") IsNot Nothing Then
			newControl.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(itm.First("defaultVisibility").ToString())
		End If
		If itm.First("DefaultHide") IsNot Nothing Then
			newControl.MyProperties.HideCheckBox.IsChecked = CBool(itm.First("DefaultHide").ToString())
		End If
		' Only the presence of includeIfHidden counts; its stored value is never read, so even
		' false turns the option on.
		newControl.MyProperties.IncludeIfNotVisible.IsChecked = (Not itm.First("includeIfHidden") Is Nothing)
		If Not itm.First("tooltip") Is Nothing Then
			newControl.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
			newControl.MyProperties.MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString()
		End If

		' The length option is switched on only when the rule is positive; rule 0 fills the
		' spinner but leaves the option off.
		If Not (itm.Value("rule") Is Nothing) Then
			newControl.MyProperties.LengthNumericUpDown.Value = itm.Value("rule")
			If (newControl.MyProperties.LengthNumericUpDown.Value > 0) Then
				newControl.MyProperties.LengthOption.IsChecked = True
			End If
		End If

		' idx counts only children of type select, so it stays aligned with the rows created so
		' far; other child types are skipped and do not advance it.
		Dim idx = 0
		For Each element As JObject In itm.First("child")
			If (CStr(element.Property("type").Value) = "select") Then
				' Raising the row count comes before the cast below, which expects a
				' SingleSelectionItem at position idx in RowsStackPanel.
				newControl.MyProperties.RowsNumericUpDown.Value += 1
				CType(newControl.MyProperties.RowsStackPanel.Children(idx), SingleSelectionItem).SelectionTextBox.Text = element.Property("label").Value
				' Example: children "select Red" and "select Blue" with default_value Blue give
				' two rows and SelectedIndex 1. If several labels match, the last match wins; an
				' empty or missing default leaves the selection untouched.
				If (Not itm.Value("default_value") Is Nothing) AndAlso (Not String.IsNullOrEmpty(itm.Value("default_value").ToString())) AndAlso
						itm.Value("default_value").ToString() = element.Property("label").Value Then
					newControl.MyProperties.DefaultCombo.SelectedIndex = idx
				End If
				idx = idx + 1
			End If
		Next
		' Disabling hit testing makes the properties panel ignore mouse input while the values
		' loaded above stay visible.
		If (isEditingDisabled) Then
			newControl.MyProperties.IsHitTestVisible = False
		End If
		' Each item is appended to the end, so elements appear in the order the caller reads them.
		controlStackPanel.Items.Add(New Telerik.Windows.Controls.RadListBoxItem() With {.Content = newControl})
	End Sub
	''' <summary>
	''' Builds a document element whose linked document comes from the nested option object rather
	''' than from default_value.
	''' </summary>
	Private Sub readDocument(ByVal itm As JProperty, ByRef controlStackPanel As Telerik.Windows.Controls.RadListBox, ByVal forLanguages As Boolean, isEditingDisabled As Boolean)
		Dim newControl = New DocumentItem(controlStackPanel)
		newControl.ForLanguages = forLanguages

		SetUserPermissions(newControl.MyProperties.UserGroups, itm)
		newControl.Label.Text = itm.Value("label")
		If (isForTemplateImport) Then
			newControl.ElementId = GetNewID(controlStackPanel)
		Else
			newControl.ElementId = itm.Name
		End If

		newControl.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(itm.First("required").ToString())
		newControl.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(itm.First("security").ToString())

		If itm.First("DefaultHide") IsNot Nothing Then
			newControl.MyProperties.HideCheckBox.IsChecked = CBool(itm.First("DefaultHide").ToString())
		End If
		If Not itm.First("tooltip") Is Nothing Then
			newControl.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
			newControl.MyProperties.MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString()
		End If
		' option must be an object holding id, name and description; a missing key makes ToString
		' fail, and a non-numeric id makes CInt throw.
		Dim option1 = CType(itm.First("option"), JObject)
		newControl.MyProperties.DocumentId = CInt(option1("id").ToString())
		newControl.MyProperties.DocumentName = option1("name").ToString()
		' The name is stored both on the properties panel and on the control itself, then echoed
		' into the visible name block.
		newControl.DocumentName = option1("name").ToString()
		newControl.MyProperties.DocumentNameBlock.Text = newControl.DocumentName
		newControl.MyProperties.DefaultTextBox.Text = option1("description").ToString()

		If (isEditingDisabled) Then
			newControl.MyProperties.IsHitTestVisible = False
		End If
		controlStackPanel.Items.Add(New Telerik.Windows.Controls.RadListBoxItem() With {.Content = newControl})
	End Sub
	''' <summary>
	''' Builds a document upload element; unlike the select and input readers it has no rule,
	''' conditional or includeIfHidden handling, and default_value goes straight into the default
	''' text box.
	''' </summary>
	Private Sub readDocumentUpload(ByVal itm As JProperty, ByRef controlStackPanel As Telerik.Windows.Controls.RadListBox, ByVal forLanguages As Boolean, isEditingDisabled As Boolean)
		Dim newControl = New DocumentUpload(controlStackPanel)
		newControl.ForLanguages = forLanguages

		SetUserPermissions(newControl.MyProperties.UserGroups, itm)
		newControl.Label.Text = itm.Value("label")
		If (isForTemplateImport) Then
			newControl.ElementId = GetNewID(controlStackPanel)
		Else
			newControl.ElementId = itm.Name
		End If

		newControl.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(itm.First("required").ToString())
		newControl.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(itm.First("security").ToString())
		If itm.First("bulkCopy") IsNot Nothing Then
			newControl.MyProperties.BulkCopyCheckBox.IsChecked = itm.First("bulkCopy")
		End If
		If itm.First("defaultVisibility") IsNot Nothing Then
			newControl.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(itm.First("defaultVisibility").ToString())
		End If
		If itm.First("DefaultHide") IsNot Nothing Then
			newControl.MyProperties.HideCheckBox.IsChecked = CBool(itm.First("DefaultHide").ToString())
		End If
		If Not itm.First("tooltip") Is Nothing Then
			newControl.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
			newControl.MyProperties.MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString()
		End If

		newControl.MyProperties.DefaultTextBox.Text = itm.Value("default_value")
		If (isEditingDisabled) Then
			newControl.MyProperties.IsHitTestVisible = False
		End If
		controlStackPanel.Items.Add(New Telerik.Windows.Controls.RadListBoxItem() With {.Content = newControl})
	End Sub
	''' <summary>
	''' Builds an address element with the same common settings as the upload reader plus the
	''' includeIfHidden presence flag.
	''' </summary>
	Private Sub readAddress(ByVal itm As JProperty, ByRef controlStackPanel As Telerik.Windows.Controls.RadListBox, ByVal forLanguages As Boolean, isEditingDisabled As Boolean)
		Dim newControl = New AddressControl(controlStackPanel)
		newControl.ForLanguages = forLanguages

		SetUserPermissions(newControl.MyProperties.UserGroups, itm)
		newControl.Label.Text = itm.Value("label")
		If (isForTemplateImport) Then
			newControl.ElementId = GetNewID(controlStackPanel)
		Else
			newControl.ElementId = itm.Name
		End If

		newControl.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(itm.First("required").ToString())
		newControl.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(itm.First("security").ToString())
		If itm.First("bulkCopy") IsNot Nothing Then
			newControl.MyProperties.BulkCopyCheckBox.IsChecked = itm.First("bulkCopy")
		End If
		If itm.First("defaultVisibility") IsNot Nothing Then
			newControl.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(itm.First("defaultVisibility").ToString())
		End If
		If itm.First("DefaultHide") IsNot Nothing Then
			newControl.MyProperties.HideCheckBox.IsChecked = CBool(itm.First("DefaultHide").ToString())
		End If
		newControl.MyProperties.IncludeIfNotVisible.IsChecked = (Not itm.First("includeIfHidden") Is Nothing)
		If Not itm.First("tooltip") Is Nothing Then
			newControl.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
			newControl.MyProperties.MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString()
		End If

		newControl.MyProperties.DefaultTextBox.Text = itm.Value("default_value")
		If (isEditingDisabled) Then
			newControl.MyProperties.IsHitTestVisible = False
		End If
		controlStackPanel.Items.Add(New Telerik.Windows.Controls.RadListBoxItem() With {.Content = newControl})
	End Sub
	''' <summary>
	''' Builds a text area element; compared with the address reader it adds clearAfterSubmission
	''' and isReadOnly.
	''' </summary>
	Private Sub readTextArea(ByVal itm As JProperty, ByRef controlStackPanel As Telerik.Windows.Controls.RadListBox, ByVal forLanguages As Boolean, isEditingDisabled As Boolean)
		Dim newControl = New TextAreaControl(controlStackPanel)
		newControl.ForLanguages = forLanguages

		SetUserPermissions(newControl.MyProperties.UserGroups, itm)
		newControl.Label.Text = itm.Value("label")
		If (isForTemplateImport) Then
			newControl.ElementId = GetNewID(controlStackPanel)
		Else
			newControl.ElementId = itm.Name
		End If

		newControl.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(itm.First("required").ToString())
		newControl.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(itm.First("security").ToString())
		If itm.First("bulkCopy") IsNot Nothing Then
			newControl.MyProperties.BulkCopyCheckBox.IsChecked = itm.First("bulkCopy")
		End If
		If itm.First("defaultVisibility") IsNot Nothing Then
			newControl.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(itm.First("defaultVisibility").ToString())
		End If
		If itm.First("DefaultHide") IsNot Nothing Then
			newControl.MyProperties.HideCheckBox.IsChecked = CBool(itm.First("DefaultHide").ToString())
		End If
		' Like includeIfHidden, clearAfterSubmission is a presence flag: any value, including
		' false, checks the box.
		If itm.First("clearAfterSubmission") IsNot Nothing Then
			newControl.MyProperties.ChkEmptyAfterHistoryGrab.IsChecked = True
		End If
		newControl.MyProperties.IncludeIfNotVisible.IsChecked = (Not itm.First("includeIfHidden") Is Nothing)
		If Not itm.First("tooltip") Is Nothing Then
			newControl.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
			newControl.MyProperties.MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString()
		End If

		newControl.MyProperties.DefaultTextBox.Text = itm.Value("default_value")
		' isReadOnly is assigned from the token itself, so the stored value, not just its
		' presence, decides the check box.
		If itm.First("isReadOnly") IsNot Nothing Then
			newControl.MyProperties.IsReadOnlyCheckBox.IsChecked = itm.First("isReadOnly")
		End If
		If (isEditingDisabled) Then
			newControl.MyProperties.IsHitTestVisible = False
		End If
		controlStackPanel.Items.Add(New Telerik.Windows.Controls.RadListBoxItem() With {.Content = newControl})
	End Sub
	''' <summary>
	''' Builds a single-line input element, the reader with the most settings: user and filled-form
	''' ID display, GPS, barcode, metadata mapping, length rule, input validation and a database
	''' summary.
	''' </summary>
	Private Sub readInput(ByVal itm As JProperty, ByRef controlStackPanel As Telerik.Windows.Controls.RadListBox, ByVal forLanguages As Boolean, isEditingDisabled As Boolean)
		Dim newControl = New TextBoxControl(controlStackPanel)
		newControl.ForLanguages = forLanguages

		SetUserPermissions(newControl.MyProperties.UserGroups, itm)
		' Hit testing is disabled here before any values are loaded, whereas the other readers do
		' it last; in both cases the panel ends up ignoring mouse input.
		If (isEditingDisabled) Then
			newControl.MyProperties.IsHitTestVisible = False
		End If

		newControl.Label.Text = itm.Value("label")
		If (isForTemplateImport) Then
			newControl.ElementId = GetNewID(controlStackPanel)
		Else
			newControl.ElementId = itm.Name
		End If

		newControl.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(itm.First("required").ToString())
		newControl.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(itm.First("security").ToString())
		If itm.First("bulkCopy") IsNot Nothing Then
			newControl.MyProperties.BulkCopyCheckBox.IsChecked = itm.First("bulkCopy")
		End If
		If itm.First("defaultVisibility") IsNot Nothing Then
			newControl.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(itm.First("defaultVisibility").ToString())
		End If
		If itm.First("DefaultHide") IsNot Nothing Then
			newControl.MyProperties.HideCheckBox.IsChecked = CBool(itm.First("DefaultHide").ToString())
		End If
		If itm.First("UserID") IsNot Nothing Then
			newControl.MyProperties.UserIdCheckBox.IsChecked = CBool(itm.First("UserID").ToString())
		End If
		If itm.First("ShowFilledFormID") IsNot Nothing Then
			newControl.MyProperties.FilledFormIDCheckBox.IsChecked = CBool(itm.First("ShowFilledFormID").ToString())
		End If
		If itm.First("ShowGps") IsNot Nothing Then
			newControl.MyProperties.ChkGps.IsChecked = itm.First("ShowGps")
		End If
		If itm.First("clearAfterSubmission") IsNot Nothing Then
			newControl.MyProperties.ChkEmptyAfterHistoryGrab.IsChecked = True
		End If
		newControl.MyProperties.IncludeIfNotVisible.IsChecked = (Not itm.First("includeIfHidden") Is Nothing)
		' isBarcode is a presence flag like includeIfHidden, so its stored value is ignored.
		newControl.MyProperties.ChkBarcode.IsChecked = (Not itm.First("isBarcode") Is Nothing)
		If Not itm.First("tooltip") Is Nothing Then
			newControl.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
			newControl.MyProperties.MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString()
		End If
		If itm.First("MetaDataItem") IsNot Nothing Then
			' The metadata box is checked only when the key holds a non-null value, so an explicit
			' JSON null leaves it off. A value that is an object or array fails the DirectCast to
			' JValue.
			If DirectCast(itm.Value("MetaDataItem"), JValue).Value IsNot Nothing Then
				newControl.MyProperties.MetaDataCheckBox.IsChecked = True
				newControl.MyProperties.MetaDataText.Text = itm.First("MetaDataItem")
			End If
		End If
		If itm.First("MetaDataBackItem") IsNot Nothing Then
			If DirectCast(itm.Value("MetaDataBackItem"), JValue).Value IsNot Nothing Then
				newControl.MyProperties.MetaDataBackCheckBox.IsChecked = True
				newControl.MyProperties.MetaDataBackText.Text = itm.First("MetaDataBackItem")
			End If
		End If
		If itm.First("Conditional") Is Nothing Then
			newControl.MyProperties.ChkConditionalHide.IsChecked = True
		End If
		If itm.First("ConditionalHide") IsNot Nothing Then
			newControl.MyProperties.ChkConditionalHide.IsChecked = itm.First("ConditionalHide")
		End If

		newControl.MyProperties.DefaultTextBox.Text = itm.Value("default_value")
		If Not (itm.Value("rule") Is Nothing) Then
			newControl.MyProperties.LengthNumericUpDown.Value = itm.Value("rule")
		End If

		' This check runs even when no rule is stored, so in that case the spinner's starting
		' value decides whether the length option is on.
		If (newControl.MyProperties.LengthNumericUpDown.Value > 0) Then
			newControl.MyProperties.LengthOption.IsChecked = True
		End If

		' Any failure in this block is swallowed, for example a missing inputValidationType or an
		' item with no Tag. In that case validation stays checked, but the combo box keeps
		' whatever selection it had.
		Try
			If Not itm.First("inputValidation") Is Nothing Then
				newControl.MyProperties.IncludeInputValidation.IsChecked = itm.First("inputValidation")
				If newControl.MyProperties.IncludeInputValidation.IsChecked Then
					' The matching item is found by comparing each ComboBoxItem's Tag with the
					' stored type string; with no match the selection is left as it was.
					For Each i As System.Windows.Controls.ComboBoxItem In newControl.MyProperties.InputValidationComboBox.Items
						If i.Tag.Equals(itm.First("inputValidationType").ToString()) Then
							newControl.MyProperties.InputValidationComboBox.SelectedItem = i
						End If
					Next
				End If
			End If
		Catch ex As Exception

		End Try

		If itm.First("isReadOnly") IsNot Nothing Then
			newControl.MyProperties.IsReadOnlyCheckBox.IsChecked = itm.First("isReadOnly")
		End If
		SetUserPermissions(newControl.MyProperties.UserGroups, itm)
		controlStackPanel.Items.Add(New Telerik.Windows.Controls.RadListBoxItem() With {.Content = newControl})
		' databaseSummary is read through itm.Value without ToString, so a missing key does not
		' throw the way required and security do.
		newControl.MyProperties.TextOutputTextBox.Text = itm.Value("databaseSummary")
	End Sub

End Class
