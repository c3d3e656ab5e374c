' Rebuilds form-designer controls from one JSON property each: a submit button, a subform and a
' lookup dropdown. Each reader builds its control against the target list box and copies the
' label, user permissions, tooltip and visibility flags from the property's value object. It then
' assigns an element ID, wraps the control in a RadListBoxItem and appends it, so controls appear
' in the order the readers are called. The class field isForTemplateImport decides whether the ID
' is newly generated or taken from the JSON property name.
Imports Newtonsoft.Json.Linq
Imports System.Windows.Controls
Imports Telerik.Windows.Controls
Partial Public Class FormDesignReadJSON

    ''' <summary>
    ''' The property name carries the element ID, and its value object holds "label" and an optional
    ''' "tooltip".
    ''' </summary>
    Private Sub readSubmitButton(itm As JProperty, ByRef controlStackPanel As RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean)
        Dim sbc As SubmitButtonControl = New SubmitButtonControl(controlStackPanel)
        sbc.ForLanguages = forLanguages
        SetUserPermissions(sbc.MyProperties.UserGroups, itm)

        sbc.Label.Text = CType(itm.Value.Item("label"), String)

        ' itm.First is the property's value object, the same token as itm.Value; the tooltip
        ' checkbox is ticked only when a tooltip key exists.
        If itm.First.Item("tooltip") IsNot Nothing Then
            sbc.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            sbc.MyProperties.MyTooltip.txtTooltip.Text = itm.First.Item("tooltip").ToString
        End If

        ' Template imports get an ID from GetNewID for this list box; otherwise the property name
        ' must be an integer string, or CInt throws.
        If isForTemplateImport Then
            sbc.ElementId = GetNewID(controlStackPanel)
        Else
            sbc.ElementId = CInt(itm.Name)
        End If
        ' Disabling editing only stops hit testing on the properties panel; the control is still
        ' added to the list.
        If isEditingDisabled Then
            sbc.MyProperties.IsHitTestVisible = False
        End If

        Dim newControlListBoxItem As New RadListBoxItem()
        newControlListBoxItem.Content = sbc

        controlStackPanel.Items.Add(newControlListBoxItem)
    End Sub

    Private Sub readSubForm(itm As JProperty, ByRef controlStackPanel As RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean, mainWindow As MainWindow, forImport As Boolean, jSON As JObject, parentId As Integer, tag As String)
        Dim subFormCtrl As SubFormControl = New SubFormControl(mainWindow, controlStackPanel, tag)
        subFormCtrl.ForLanguages = forLanguages
        SetUserPermissions(subFormCtrl.MyProperties.UserGroups, itm)

        subFormCtrl.Label.Text = CType(itm.Value.Item("label"), String)

        If isForTemplateImport Then
            subFormCtrl.ElementId = GetNewID(controlStackPanel)
        Else
            subFormCtrl.ElementId = CInt(itm.Name)
        End If
        ' Only the exact type "clonableSubform" ticks the clonable checkbox; any other type leaves
        ' it at its default.
        If CStr(itm.First.Item("type")) = "clonableSubform" Then
            subFormCtrl.MyProperties.cbxClonableSubform.IsChecked = True
        End If

        If itm.First.Item("tooltip") IsNot Nothing Then
            subFormCtrl.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            subFormCtrl.MyProperties.MyTooltip.txtTooltip.Text = itm.First.Item("tooltip").ToString
        End If

        ' Outside imports, the subform ID comes from the "tab_id" entry under "option", and the
        ' parent ID comes from the top-level "form_id". Imports take the caller's parentId and
        ' leave SubFid unset.
        If Not forImport Then
            For Each itemProperty As JProperty In itm.Value.Item("option")
                If itemProperty.Name = "tab_id" Then
                    Dim myval As String = itemProperty.Value.ToString
                    ' Val reads leading digits and stops at the first non-numeric character, so
                    ' "12abc" yields 12 and "abc" yields 0.
                    subFormCtrl.SubFid = CInt(Val(myval))
                End If
            Next
            subFormCtrl.ParentFid = CInt(jSON.Item("form_id"))
        Else
            subFormCtrl.ParentFid = parentId
        End If
        ' MainParentID is copied only when a main window is supplied.
        If mainWindow IsNot Nothing Then subFormCtrl.MainParentID = mainWindow.MainParentID
        If itm.First.Item("defaultVisibility") IsNot Nothing Then
            subFormCtrl.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(itm.First.Item("defaultVisibility").ToString())
        End If
        ' CBool parses the string form, so JSON true or false becomes "True" or "False" and
        ' converts cleanly.
        If itm.First.Item("DefaultHide") IsNot Nothing Then
            subFormCtrl.MyProperties.HideCheckBox.IsChecked = CBool(itm.First.Item("DefaultHide").ToString())
        End If
        If isEditingDisabled Then
            subFormCtrl.MyProperties.IsHitTestVisible = False
        End If

        Dim newControlListBoxItem As New RadListBoxItem()
        newControlListBoxItem.Content = subFormCtrl

        controlStackPanel.Items.Add(newControlListBoxItem)

    End Sub

    Private Sub readLookupDropdown(itm As JProperty, ByRef controlStackPanel As RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean)
        Dim lookupDropdown As LookupDropdownControl = New LookupDropdownControl(controlStackPanel)
        lookupDropdown.ForLanguages = forLanguages
        SetUserPermissions(lookupDropdown.MyProperties.UserGroups, itm)
        lookupDropdown.Label.Text = CType(itm.Value.Item("label"), String)
        If isForTemplateImport Then
            lookupDropdown.ElementId = GetNewID(controlStackPanel)
        Else
            lookupDropdown.ElementId = CInt(itm.Name)
        End If

        lookupDropdown.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(itm.First.Item("required").ToString())
        lookupDropdown.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(itm.First.Item("security").ToString())
        If itm.First.Item("bulkCopy") IsNot Nothing Then
            lookupDropdown.MyProperties.BulkCopyCheckBox.IsChecked = CType(itm.First.Item("bulkCopy"), Boolean?)
        End If

        ' Only the key's presence counts, so "includeIfHidden": false still ticks the checkbox.
        lookupDropdown.MyProperties.IncludeIfNotVisible.IsChecked = If(itm.First.Item("includeIfHidden") IsNot Nothing, True, False)

        If itm.First.Item("tooltip") IsNot Nothing Then
            lookupDropdown.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            lookupDropdown.MyProperties.MyTooltip.txtTooltip.Text = itm.First.Item("tooltip").ToString
        End If
        If itm.First.Item("defaultVisibility") IsNot Nothing Then
            lookupDropdown.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(itm.First.Item("defaultVisibility").ToString())
        End If
        If itm.First.Item("DefaultHide") IsNot Nothing Then
            lookupDropdown.MyProperties.HideCheckBox.IsChecked = CBool(itm.First.Item("DefaultHide").ToString())
        End If

        ' g counts only the "select" children and indexes "option" by string keys "0", "1" and so
        ' on. For example, children [select, text, select] pair with option entries "0" and "1",
        ' not "0" and "2".
        Dim g As Integer = 0
        For Each childToken As JToken In itm.First.Item("child")
            If CStr(childToken.Item("type")) = "select" Then
                Dim lookupItem As LookupDropdownItem = New LookupDropdownItem()
                lookupItem.SelectName = CStr(childToken.Item("label"))
                Dim everyOptionOBJ As JObject = CType(itm.First.Item("option")(g.ToString), JObject)
                ' Type1 to Type3 take info1 to info3 from the option entry that matches this
                ' select child.
                lookupItem.Type1 = CStr(everyOptionOBJ.Property("info1").Value)
                lookupItem.Type2 = CStr(everyOptionOBJ.Property("info2").Value)
                lookupItem.Type3 = CStr(everyOptionOBJ.Property("info3").Value)
                lookupDropdown.MyProperties.MyItems.Add(lookupItem)
                g = g + 1
            End If
        Next
        If isEditingDisabled Then
            lookupDropdown.MyProperties.IsHitTestVisible = False
        End If

        Dim newControlListBoxItem As New RadListBoxItem()
        newControlListBoxItem.Content = lookupDropdown

        controlStackPanel.Items.Add(newControlListBoxItem)

    End Sub


End Class
