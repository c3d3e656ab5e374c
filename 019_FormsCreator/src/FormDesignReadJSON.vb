Imports Newtonsoft.Json.Linq
Imports System.Windows.Controls
Imports Telerik.Windows.Controls
Partial Public Class FormDesignReadJSON

    Private Sub readSubmitButton(itm As JProperty, ByRef controlStackPanel As RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean)
        Dim sbc As SubmitButtonControl = New SubmitButtonControl(controlStackPanel)
        sbc.ForLanguages = forLanguages
        SetUserPermissions(sbc.MyProperties.UserGroups, itm)

        ' For a JProperty, Value and First are the same token.
        sbc.Label.Text = CType(itm.Value.Item("label"), String)

        If itm.First.Item("tooltip") IsNot Nothing Then
            sbc.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            sbc.MyProperties.MyTooltip.txtTooltip.Text = itm.First.Item("tooltip").ToString
        End If

        If isForTemplateImport Then
            sbc.ElementId = GetNewID(controlStackPanel)
        Else
            ' The property name is the element id, so it must be numeric for CInt.
            sbc.ElementId = CInt(itm.Name)
        End If
        ' This blocks input only to the properties panel. The element is still added below.
        If isEditingDisabled Then
            sbc.MyProperties.IsHitTestVisible = False
        End If

        Dim onestBus As New RadListBoxItem()
        onestBus.Content = sbc

        controlStackPanel.Items.Add(onestBus)
    End Sub

    Private Sub readSubForm(itm As JProperty, ByRef controlStackPanel As RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean, mainWindow As MainWindow, forImport As Boolean, jSON As JObject, parentId As Integer, tag As String)
        Dim subst As SubFormControl = New SubFormControl(mainWindow, controlStackPanel, tag)
        subst.ForLanguages = forLanguages
        SetUserPermissions(subst.MyProperties.UserGroups, itm)

        subst.Label.Text = CType(itm.Value.Item("label"), String)

        If isForTemplateImport Then
            subst.ElementId = GetNewID(controlStackPanel)
        Else
            subst.ElementId = CInt(itm.Name)
        End If
        If CStr(itm.First.Item("type")) = "clonableSubform" Then
            subst.MyProperties.cbxClonableSubform.IsChecked = True
        End If

        If itm.First.Item("tooltip") IsNot Nothing Then
            subst.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            subst.MyProperties.MyTooltip.txtTooltip.Text = itm.First.Item("tooltip").ToString
        End If

        ' Outside import, the sub-form id comes from option "tab_id" and the parent from the root
        ' "form_id". Val reads only the leading number, so a non-numeric tab_id gives 0.
        If Not forImport Then
            For Each itemProperty As JProperty In itm.Value.Item("option")
                If itemProperty.Name = "tab_id" Then
                    Dim myval As String = itemProperty.Value.ToString
                    subst.SubFid = CInt(Val(myval))
                End If
            Next
            subst.ParentFid = CInt(jSON.Item("form_id"))
        Else
            subst.ParentFid = parentId
        End If
        If mainWindow IsNot Nothing Then subst.MainParentID = mainWindow.MainParentID
        If itm.First.Item("defaultVisibility") IsNot Nothing Then
            subst.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(itm.First.Item("defaultVisibility").ToString())
        End If
        If itm.First.Item("DefaultHide") IsNot Nothing Then
            subst.MyProperties.HideCheckBox.IsChecked = CBool(itm.First.Item("DefaultHide").ToString())
        End If
        If isEditingDisabled Then
            subst.MyProperties.IsHitTestVisible = False
        End If

        Dim onestBus As New RadListBoxItem()
        onestBus.Content = subst

        controlStackPanel.Items.Add(onestBus)

    End Sub

    Private Sub readLookupDropdown(itm As JProperty, ByRef controlStackPanel As RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean)
        Dim sssdd As LookupDropdownControl = New LookupDropdownControl(controlStackPanel)
        sssdd.ForLanguages = forLanguages
        SetUserPermissions(sssdd.MyProperties.UserGroups, itm)
        sssdd.Label.Text = CType(itm.Value.Item("label"), String)
        If isForTemplateImport Then
            sssdd.ElementId = GetNewID(controlStackPanel)
        Else
            sssdd.ElementId = CInt(itm.Name)
        End If

        ' Unlike the other flags, "required" and "security" are read without a presence check, so
        ' every lookup dropdown must carry both keys.
        sssdd.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(itm.First.Item("required").ToString())
        sssdd.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(itm.First.Item("security").ToString())
        If itm.First.Item("bulkCopy") IsNot Nothing Then
            ' A JSON null here leaves the box in the unset state.
            sssdd.MyProperties.BulkCopyCheckBox.IsChecked = CType(itm.First.Item("bulkCopy"), Boolean?)
        End If

        ' Presence of the key alone checks the box, so "includeIfHidden": false still checks it.
        sssdd.MyProperties.IncludeIfNotVisible.IsChecked = If(itm.First.Item("includeIfHidden") IsNot Nothing, True, False)

        If itm.First.Item("tooltip") IsNot Nothing Then
            sssdd.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            sssdd.MyProperties.MyTooltip.txtTooltip.Text = itm.First.Item("tooltip").ToString
        End If
        If itm.First.Item("defaultVisibility") IsNot Nothing Then
            sssdd.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(itm.First.Item("defaultVisibility").ToString())
        End If
        If itm.First.Item("DefaultHide") IsNot Nothing Then
            sssdd.MyProperties.HideCheckBox.IsChecked = CBool(itm.First.Item("DefaultHide").ToString())
        End If

        Dim g As Integer = 0
        For Each yt As JToken In itm.First.Item("child")
            If CStr(yt.Item("type")) = "select" Then
                Dim ty As LookupDropdownItem = New LookupDropdownItem()
                ty.SelectName = CStr(yt.Item("label"))
                ' Options are keyed by the count of "select" children seen so far, not by position
                ' in "child". For example, the third select reads option "2" even if non-select
                ' children come before it. Each select needs a matching option entry holding info1
                ' to info3.
                Dim everyOptionOBJ As JObject = CType(itm.First.Item("option")(g.ToString), JObject)
                ty.Type1 = CStr(everyOptionOBJ.Property("info1").Value)
                ty.Type2 = CStr(everyOptionOBJ.Property("info2").Value)
                ty.Type3 = CStr(everyOptionOBJ.Property("info3").Value)
                sssdd.MyProperties.MyItems.Add(ty)
                g = g + 1
            End If
        Next
        If isEditingDisabled Then
            sssdd.MyProperties.IsHitTestVisible = False
        End If

        Dim onestBus As New RadListBoxItem()
        onestBus.Content = sssdd

        controlStackPanel.Items.Add(onestBus)

    End Sub


End Class
