' Rebuilds form-designer group controls (date, radio, checkbox, multi-select and dropdown) from
' one JSON property each, where the property name is the element id and its value object holds the
' settings. Each reader creates its control against the target list box, copies the shared
' settings (label, user groups, required and security flags, visibility, tooltip) and then its own
' extras, and wraps the control in a RadListBoxItem added to that list. Option rows are filled by
' raising the rows spinner by one and then writing into RowsStackPanel at a running index, so the
' code relies on each increment having added that child. The class-level isForTemplateImport flag
' decides whether ids are kept or newly generated.
Imports System.Drawing
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.GridView
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.IO

Partial Public Class FormDesignReadJSON
    ''' <summary>
    ''' Builds a DateGroupControl from the element's JSON object. itm.First(key) and itm.Value(key)
    ''' both read a key of that object, and an absent key yields Nothing, which is why most settings
    ''' below sit behind a presence check.
    ''' </summary>
    Private Sub readDateGroup(itm As Newtonsoft.Json.Linq.JProperty, ByRef controlStackPanel As RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean)
        Dim uc As DateGroupControl = New DateGroupControl(controlStackPanel)
        uc.ForLanguages = forLanguages
        SetUserPermissions(uc.MyProperties.UserGroups, itm)
        uc.Label.Text = itm.Value("label")
        ' On template import the JSON name is ignored and GetNewID supplies the id from the target
        ' list; otherwise the property name is used as stored.
        If isForTemplateImport Then
            uc.ElementId = GetNewID(controlStackPanel)
        Else
            uc.ElementId = itm.Name
        End If
        ' Required and security are read without a presence check, so every element object is
        ' expected to carry both keys; their strings go through GetRequiredValue and
        ' GetSecurityValue rather than a plain Boolean conversion.
        uc.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(itm.First("required").ToString)
        uc.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(itm.First("security").ToString)
        If itm.First("bulkCopy") IsNot Nothing Then
            uc.MyProperties.BulkCopyCheckBox.IsChecked = itm.First("bulkCopy")
        End If
        If itm.First("defaultVisibility") IsNot Nothing Then
            uc.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(itm.First("defaultVisibility").ToString)
        End If
        ' DefaultHide is converted from its text with CBool, so "True"/"False" and numeric strings
        ' both work, e.g. "0" gives False.
        If itm.First("DefaultHide") IsNot Nothing Then
            uc.MyProperties.HideCheckBox.IsChecked = CBool(itm.First("DefaultHide").ToString)
        End If
        ' The start and end dates are assigned as strings and converted to the pickers' date type
        ' by Visual Basic's implicit conversion.
        If itm.First("StartDate") IsNot Nothing Then
            uc.MyProperties.StartDate.SelectedDate = itm.First("StartDate").ToString
        End If
        If itm.First("EndDate") IsNot Nothing Then
            uc.MyProperties.EndDate.SelectedDate = itm.First("EndDate").ToString
        End If
        If itm.First("DefaultDateTime") IsNot Nothing Then
            uc.MyProperties.IsDefaultDateTimeCheckBox.IsChecked = itm.First("DefaultDateTime")
        End If
        If itm.First("RestrictedToPastDates") IsNot Nothing Then
            uc.MyProperties.IsRestrictedToPastDatesCheckBox.IsChecked = itm.First("RestrictedToPastDates")
        End If
        If itm.First("RestrictedToFutureDates") IsNot Nothing Then
            uc.MyProperties.IsRestrictedToFutureDatesCheckBox.IsChecked = itm.First("RestrictedToFutureDates")
        End If
        ' Only the presence of includeIfHidden matters: a key with value false still checks the
        ' box, and an absent key unchecks it.
        uc.MyProperties.IncludeIfNotVisible.IsChecked = itm.First("includeIfHidden") IsNot Nothing

        ' Any tooltip key, even one holding an empty string, turns the tooltip option on and
        ' copies its text.
        If itm.First("tooltip") IsNot Nothing Then
            uc.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            uc.MyProperties.MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
        End If
        ' The date control joins the list here, before the read-only, metadata and date-range
        ' settings; those later assignments still reach it through the same uc reference.
        controlStackPanel.Items.Add(New RadListBoxItem With {.Content = uc})
        If itm.First("isReadOnly") IsNot Nothing Then
            uc.MyProperties.IsReadOnlyCheckBox.IsChecked = itm.First("isReadOnly")
        End If
        ' MetaDataItem counts only when present and non-null: a JSON null leaves the metadata
        ' option as the control created it, while a string such as "Ref" checks it and fills the
        ' text.
        If itm.First("MetaDataItem") IsNot Nothing Then

            If CType(itm.Value("MetaDataItem"), JValue).Value IsNot Nothing Then
                uc.MyProperties.MetaDataCheckBox.IsChecked = True
                uc.MyProperties.MetaDataText.Text = itm.First("MetaDataItem")
            End If
        End If
        ' MetaDataBackItem follows the same present-and-non-null rule as MetaDataItem.
        If itm.First("MetaDataBackItem") IsNot Nothing Then

            If CType(itm.Value("MetaDataBackItem"), JValue).Value IsNot Nothing Then
                uc.MyProperties.MetaDataBackCheckBox.IsChecked = True
                uc.MyProperties.MetaDataBackText.Text = itm.First("MetaDataBackItem")
            End If
        End If


        ' The includeDateRestriction key switches the range on by presence alone; minDate and
        ' maxDate are then converted with Convert.ToDateTime into the two range pickers.
        If itm.First("includeDateRestriction") IsNot Nothing Then
            uc.MyProperties.ChkDateRange.IsChecked = True
            uc.MyProperties.DteMin.SelectedDate = Convert.ToDateTime(itm.First("minDate"))
            uc.MyProperties.DteMax.SelectedDate = Convert.ToDateTime(itm.First("maxDate"))
        End If
        ' With editing disabled the properties panel stops receiving mouse input, while the loaded
        ' values stay shown.
        If isEditingDisabled Then
            uc.MyProperties.IsHitTestVisible = False
        End If
    End Sub
    ''' <summary>
    ''' Builds a RadioGroupControl; beyond the shared settings it reads image and colour flags, a
    ''' length rule, and one row per child of type select, each with an optional image, colour and
    ''' default choice.
    ''' </summary>
    Private Sub readRadioGroup(itm As Newtonsoft.Json.Linq.JProperty, ByRef controlStackPanel As RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean)
        Dim uc As RadioGroupControl = New RadioGroupControl(controlStackPanel)
        uc.ForLanguages = forLanguages
        SetUserPermissions(uc.MyProperties.UserGroups, itm)
        uc.Label.Text = itm.Value("label")
        If isForTemplateImport Then
            uc.ElementId = GetNewID(controlStackPanel)
        Else
            uc.ElementId = itm.Name
        End If
        uc.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(itm.First("required").ToString)
        uc.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(itm.First("security").ToString)
        If itm.First("bulkCopy") IsNot Nothing Then
            uc.MyProperties.BulkCopyCheckBox.IsChecked = itm.First("bulkCopy")
        End If
        ' Order matters: a missing Conditional key checks conditional hide first, then an explicit
        ' ConditionalHide value overrides it, so an object with ConditionalHide false and no
        ' Conditional ends unchecked.
        If itm.First("Conditional") Is Nothing Then
            uc.MyProperties.ChkConditionalHide.IsChecked = True
        End If
        If itm.First("ConditionalHide") IsNot Nothing Then
            uc.MyProperties.ChkConditionalHide.IsChecked = itm.First("ConditionalHide")
        End If
        If itm.First("defaultVisibility") IsNot Nothing Then
            uc.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(itm.First("defaultVisibility").ToString)
        End If
        If itm.First("DefaultHide") IsNot Nothing Then
            uc.MyProperties.HideCheckBox.IsChecked = CBool(itm.First("DefaultHide").ToString)
        End If

        uc.MyProperties.IncludeIfNotVisible.IsChecked = itm.First("includeIfHidden") IsNot Nothing

        ' IncludeImages and IncludeColour are set by key presence before the rows are read,
        ' because each row's image visibility below is taken from IncludeImages.
        uc.MyProperties.IncludeImages.IsChecked = itm.First("includeImages") IsNot Nothing
        uc.MyProperties.IncludeColour.IsChecked = itm.First("includeColour") IsNot Nothing

        If itm.First("tooltip") IsNot Nothing Then
            uc.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            uc.MyProperties.MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
        End If
        ' The rule value is copied into the length spinner and the length option is checked only
        ' when it is above zero; rule 0 leaves the spinner at 0 with the option off.
        If itm.Value("rule") IsNot Nothing Then
            uc.MyProperties.LengthNumericUpDown.Value = itm.Value("rule")
            If uc.MyProperties.LengthNumericUpDown.Value > 0 Then
                uc.MyProperties.LengthOption.IsChecked = True
            End If
        End If
        ' count tracks only accepted children, so it equals the row index in RowsStackPanel: for
        ' children select A, other, select B, the spinner is raised twice, A fills row 0 and B row
        ' 1.
        Dim count As Integer = 0
        For Each child As JObject In itm.First("child")
            If child.Property("type").Value = "select" Then
                uc.MyProperties.RowsNumericUpDown.Value = uc.MyProperties.RowsNumericUpDown.Value + 1
                CType(uc.MyProperties.RowsStackPanel.Children(count), SingleSelectionItem).SelectionTextBox.Text = child.Property("label").Value
                ' The default choice comes from comparing default_value with each row label; an
                ' empty value leaves the selection untouched, and if two rows share the matching
                ' label the later one wins because its index is assigned last.
                If itm.Value("default_value") IsNot Nothing Then
                    If Not String.IsNullOrEmpty(itm.Value("default_value").ToString()) Then
                        If itm.Value("default_value").ToString() = child.Property("label").Value Then
                            uc.MyProperties.DefaultCombo.SelectedIndex = count
                        End If
                    End If
                End If
                ' A row image arrives as Base64 text; the decoded bytes are read into a
                ' System.Drawing image through a memory stream, and SetBitMapSource is then called
                ' on that row.
                If child.Property("image") IsNot Nothing Then
                    Dim imageByte As Byte() = Convert.FromBase64String(child.Property("image"))
                    Dim ms As New System.IO.MemoryStream(imageByte)
                    ms.Position = 0
                    CType(uc.MyProperties.RowsStackPanel.Children(count), SingleSelectionItem).MyBitmap = System.Drawing.Image.FromStream(ms)
                    CType(uc.MyProperties.RowsStackPanel.Children(count), SingleSelectionItem).SetBitMapSource()
                    ms.Close()
                End If

                ' Colour is stored as "R,G,B" and made fully opaque: "0,128,255" gives alpha 255,
                ' red 0, green 128, blue 255, and components beyond the third are ignored.
                If child.Property("colour") IsNot Nothing Then
                    Dim clr As String = child.Property("colour").Value.ToString

                    Dim colorComponents As String() = clr.Split(New Char() {","c})

                    CType(uc.MyProperties.RowsStackPanel.Children(count), SingleSelectionItem).xColorPicker.SelectedColor = System.Windows.Media.Color.FromArgb(255, Convert.ToInt16(colorComponents(0)), Convert.ToInt16(colorComponents(1)), Convert.ToInt16(colorComponents(2)))
                End If
                ' Each row's image is shown or collapsed to match the IncludeImages flag read
                ' earlier.
                CType(uc.MyProperties.RowsStackPanel.Children(count), SingleSelectionItem).MyImage.Visibility = If(uc.MyProperties.IncludeImages.IsChecked, System.Windows.Visibility.Visible, System.Windows.Visibility.Collapsed)
                count = count + 1
            End If
        Next
        ' After all rows exist, ShowHideImages is called once with the same flag.
        uc.MyProperties.ShowHideImages(uc.MyProperties.IncludeImages.IsChecked)
        If isEditingDisabled Then
            uc.MyProperties.IsHitTestVisible = False
        End If

        ' Unlike the date reader, this control is added to the list only after every setting,
        ' including the disabled-editing state, is applied.
        controlStackPanel.Items.Add(New RadListBoxItem With {.Content = uc})
    End Sub
    ''' <summary>
    ''' Builds a CheckBoxGroupControl from the shared settings only; this reader takes no length
    ''' rule and no child rows from the JSON.
    ''' </summary>
    Private Sub readCheckGroup(itm As Newtonsoft.Json.Linq.JProperty, ByRef controlStackPanel As RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean)
        Dim uc As CheckBoxGroupControl = New CheckBoxGroupControl(controlStackPanel)
        uc.ForLanguages = forLanguages
        SetUserPermissions(uc.MyProperties.UserGroups, itm)
        uc.Label.Text = itm.Value("label")
        If isForTemplateImport Then
            uc.ElementId = GetNewID(controlStackPanel)
        Else
            uc.ElementId = itm.Name
        End If
        uc.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(itm.First("required").ToString)
        uc.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(itm.First("security").ToString)
        ' Same precedence as the radio group: an explicit ConditionalHide value replaces the
        ' default set for a missing Conditional key.
        If itm.First("Conditional") Is Nothing Then
            uc.MyProperties.ChkConditionalHide.IsChecked = True
        End If
        If itm.First("ConditionalHide") IsNot Nothing Then
            uc.MyProperties.ChkConditionalHide.IsChecked = itm.First("ConditionalHide")
        End If
        If itm.First("bulkCopy") IsNot Nothing Then
            uc.MyProperties.BulkCopyCheckBox.IsChecked = itm.First("bulkCopy")
        End If
        If itm.First("defaultVisibility") IsNot Nothing Then
            uc.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(itm.First("defaultVisibility").ToString)
        End If
        If itm.First("DefaultHide") IsNot Nothing Then
            uc.MyProperties.HideCheckBox.IsChecked = CBool(itm.First("DefaultHide").ToString)
        End If
        uc.MyProperties.IncludeIfNotVisible.IsChecked = itm.First("includeIfHidden") IsNot Nothing
        If itm.First("tooltip") IsNot Nothing Then
            uc.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            uc.MyProperties.MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
        End If
        If isEditingDisabled Then
            uc.MyProperties.IsHitTestVisible = False
        End If
        controlStackPanel.Items.Add(New RadListBoxItem With {.Content = uc})
    End Sub
    ''' <summary>
    ''' Builds a MultiSelectDropDown; it accepts children of type multiSelectGroup instead of
    ''' select, and reads neither includeIfHidden nor default_value, so those settings stay as the
    ''' control was created.
    ''' </summary>
    Private Sub readMultiSelectGroup(itm As Newtonsoft.Json.Linq.JProperty, ByRef controlStackPanel As RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean)
        Dim uc As MultiSelectDropDown = New MultiSelectDropDown(controlStackPanel)
        uc.ForLanguages = forLanguages
        SetUserPermissions(uc.MyProperties.UserGroups, itm)
        uc.Label.Text = itm.Value("label")
        If isForTemplateImport Then
            uc.ElementId = GetNewID(controlStackPanel)
        Else
            uc.ElementId = itm.Name
        End If
        uc.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(itm.First("required").ToString)
        uc.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(itm.First("security").ToString)
        If itm.First("bulkCopy") IsNot Nothing Then
            uc.MyProperties.BulkCopyCheckBox.IsChecked = itm.First("bulkCopy")
        End If
        If itm.First("Conditional") Is Nothing Then
            uc.MyProperties.ChkConditionalHide.IsChecked = True
        End If
        If itm.First("ConditionalHide") IsNot Nothing Then
            uc.MyProperties.ChkConditionalHide.IsChecked = itm.First("ConditionalHide")
        End If
        If itm.First("defaultVisibility") IsNot Nothing Then
            uc.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(itm.First("defaultVisibility").ToString)
        End If
        If itm.First("DefaultHide") IsNot Nothing Then
            uc.MyProperties.HideCheckBox.IsChecked = CBool(itm.First("DefaultHide").ToString)
        End If
        If itm.First("tooltip") IsNot Nothing Then
            uc.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            uc.MyProperties.MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
        End If
        ' Same length rule as the other readers: the option is checked only for a rule above zero.
        If itm.Value("rule") IsNot Nothing Then
            uc.MyProperties.LengthNumericUpDown.Value = itm.Value("rule")
            If uc.MyProperties.LengthNumericUpDown.Value > 0 Then
                uc.MyProperties.LengthOption.IsChecked = True
            End If
        End If
        Dim count As Integer = 0
        ' Only labels are copied for each accepted child; count advances with the spinner so each
        ' label lands in the row just added.
        For Each child As JObject In itm.First("child")
            If child.Property("type").Value = "multiSelectGroup" Then
                uc.MyProperties.RowsNumericUpDown.Value = uc.MyProperties.RowsNumericUpDown.Value + 1
                CType(uc.MyProperties.RowsStackPanel.Children(count), SingleSelectionItem).SelectionTextBox.Text = child.Property("label").Value
                count = count + 1
            End If
        Next
        If isEditingDisabled Then
            uc.MyProperties.IsHitTestVisible = False
        End If

        controlStackPanel.Items.Add(New RadListBoxItem With {.Content = uc})
    End Sub
    ''' <summary>
    ''' Builds a SelectionBoxControl with the same child and default handling as the radio group,
    ''' but without images or colours.
    ''' </summary>
    Private Sub readSelectGroup(itm As Newtonsoft.Json.Linq.JProperty, ByRef controlStackPanel As RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean)
        ' The shared isStandardSelectDropdown field is cleared before the control is constructed
        ' and stays False after this reader returns.
        isStandardSelectDropdown = False
        Dim uc As SelectionBoxControl = New SelectionBoxControl(controlStackPanel)
        uc.ForLanguages = forLanguages
        SetUserPermissions(uc.MyProperties.UserGroups, itm)
        uc.Label.Text = itm.Value("label")
        If isForTemplateImport Then
            uc.ElementId = GetNewID(controlStackPanel)
        Else
            uc.ElementId = itm.Name
        End If
        uc.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(itm.First("required").ToString)
        uc.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(itm.First("security").ToString)
        If itm.First("bulkCopy") IsNot Nothing Then
            uc.MyProperties.BulkCopyCheckBox.IsChecked = itm.First("bulkCopy")
        End If

        If itm.First("Conditional") Is Nothing Then
            uc.MyProperties.ChkConditionalHide.IsChecked = True
        End If
        If itm.First("ConditionalHide") IsNot Nothing Then
            uc.MyProperties.ChkConditionalHide.IsChecked = itm.First("ConditionalHide")
        End If
        If itm.First("defaultVisibility") IsNot Nothing Then
            uc.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(itm.First("defaultVisibility").ToString)
        End If
        If itm.First("DefaultHide") IsNot Nothing Then
            uc.MyProperties.HideCheckBox.IsChecked = CBool(itm.First("DefaultHide").ToString)
        End If
        uc.MyProperties.IncludeIfNotVisible.IsChecked = itm.First("includeIfHidden") IsNot Nothing
        If itm.First("tooltip") IsNot Nothing Then
            uc.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            uc.MyProperties.MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
        End If
        If itm.Value("rule") IsNot Nothing Then
            uc.MyProperties.LengthNumericUpDown.Value = itm.Value("rule")
            If uc.MyProperties.LengthNumericUpDown.Value > 0 Then
                uc.MyProperties.LengthOption.IsChecked = True
            End If
        End If
        Dim count As Integer = 0
        ' Children whose type is not select are skipped without advancing count, keeping labels
        ' and the default index aligned with the RowsStackPanel rows.
        For Each child As JObject In itm.First("child")
            If child.Property("type").Value = "select" Then
                uc.MyProperties.RowsNumericUpDown.Value = uc.MyProperties.RowsNumericUpDown.Value + 1
                CType(uc.MyProperties.RowsStackPanel.Children(count), SingleSelectionItem).SelectionTextBox.Text = child.Property("label").Value
                ' default_value is compared to each accepted label and the matching row index
                ' becomes DefaultCombo's selection, e.g. default_value B with rows A, B selects
                ' index 1.
                If itm.Value("default_value") IsNot Nothing Then
                    If Not String.IsNullOrEmpty(itm.Value("default_value").ToString()) Then
                        If itm.Value("default_value").ToString() = child.Property("label").Value Then
                            uc.MyProperties.DefaultCombo.SelectedIndex = count
                        End If

                    End If
                End If
                count = count + 1
            End If
        Next
        If isEditingDisabled Then
            uc.MyProperties.IsHitTestVisible = False
        End If
        ' The control is appended as the last item of the target list box.
        controlStackPanel.Items.Add(New RadListBoxItem With {.Content = uc})
    End Sub

End Class
