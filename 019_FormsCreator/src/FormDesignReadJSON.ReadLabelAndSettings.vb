' Rebuilds form-designer controls from saved JSON and applies stored settings to them.
' readFormLabel turns one JSON property into a LabelControl, fills its property panel from
' optional keys, and appends it to the designer list. It calls SetUserPermissions, which ticks the
' group checkboxes whose department id appears in the JSON. SetAdditionalItems and
' SetDatasetColumns apply other optional settings; the latter writes to shared Globals state
' rather than to the control it receives.
Imports FormsCreator.FormDesignWrite
Imports FormsCreator.FormsCreatorSvc
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Newtonsoft.Json.Linq
Imports Telerik.Windows.Controls
Imports RichTextBoxControl.RichTextBoxControl
Imports System.Windows.Interop
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports Telerik.Windows.Documents.FormatProviders.Xaml
Imports Telerik.Windows.Controls.RichTextBoxUI
Imports DocumentUploadConnector
Imports DocumentUpload.DocumentUploadDocument
Imports CompanyManagementServiceConnector
Imports CompanyManagementServiceConnector.CompanyManagementSvc
Partial Public Class FormDesignReadJSON

    ''' <summary>
    ''' The property's name holds the element id and its value is an object of settings; "required"
    ''' and "security" must be present, because ToString is called on them without a null check.
    ''' </summary>
    Private Sub readFormLabel(ByVal itm As JProperty, ByRef controlStackPanel As RadListBox, ByVal forLanguages As Boolean, ByVal isEditingDisabled As Boolean)
        Dim myLabel As New LabelControl(controlStackPanel)
        myLabel.ForLanguages = forLanguages
        SetUserPermissions(myLabel.MyProperties.UserGroups, itm)
        myLabel.Label.Text = itm.Value("label")
        ' Template imports take a fresh id from GetNewID on the panel; otherwise the property name
        ' must parse as an integer or CInt throws.
        If isForTemplateImport Then
            myLabel.ElementId = GetNewID(controlStackPanel)
        Else
            myLabel.ElementId = CInt(itm.Name)
        End If
        myLabel.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(itm.First("required").ToString)
        myLabel.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(itm.First("security").ToString)
        ' The JToken indexer returns Nothing for a missing key, so each optional setting is
        ' applied only when present and otherwise keeps the control's default.
        If CObj(itm.First("ignoreTheme")) IsNot Nothing Then
            myLabel.MyProperties.ChkIgnoreTheme.IsChecked = Convert.ToBoolean(CObj(itm.First("ignoreTheme")))
        End If
        If CObj(itm.First("customColour")) IsNot Nothing Then
            myLabel.MyProperties.ChkSetColour.IsChecked = Convert.ToBoolean(CObj(itm.First("customColour")))
            If myLabel.MyProperties.ChkSetColour.IsChecked Then
                ' The colour is stored as "r,g,b"; for example "255,128,0" gives an opaque colour
                ' with R=255, G=128, B=0. A component above 255 makes CByte throw.
                Dim rgb As String() = itm.First("customColourValue").ToString().Split(","c)
                myLabel.MyProperties.xColorPicker.SelectedColor = System.Windows.Media.Color.FromArgb(255, CByte(Convert.ToInt16(rgb(0))), CByte(Convert.ToInt16(rgb(1))), CByte(Convert.ToInt16(rgb(2))))
            End If
        End If
        If CObj(itm.First("defaultVisibility")) IsNot Nothing Then
            myLabel.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(itm.First("defaultVisibility").ToString)
        End If
        If CObj(itm.First("DefaultHide")) IsNot Nothing Then
            myLabel.MyProperties.HideCheckBox.IsChecked = CBool(itm.First("DefaultHide").ToString)
        End If
        ' Any tooltip key, even an empty one, switches the tooltip checkbox on.
        If CObj(itm.First("tooltip")) IsNot Nothing Then
            myLabel.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            myLabel.MyProperties.MyTooltip.txtTooltip.Text = (itm.First("tooltip").ToString())
        End If
        If CObj(itm.First("isWarning")) IsNot Nothing Then
            myLabel.MyProperties.IsWarningCheckBox.IsChecked = CType(itm.First("isWarning"), Boolean?)
        End If
        If CObj(itm.First("preventSubmission")) IsNot Nothing Then
            myLabel.MyProperties.IsWarningValidation.IsChecked = CType(itm.First("preventSubmission"), Boolean?)
        End If
        ' Turning off hit testing stops mouse input on the whole property panel while leaving it
        ' visible.
        If isEditingDisabled Then
            myLabel.MyProperties.IsHitTestVisible = False
        End If
        ' Labels appear in the panel in the order they are read.
        controlStackPanel.Items.Add(New RadListBoxItem With {.Content = myLabel})
    End Sub

#Region "Additional Item Method"
    Private Sub SetAdditionalItems(ByVal additionalItem As AdditionalItem, ByVal value As Integer?)
        If value.HasValue Then
            additionalItem.IncludeAdditionalQuestion.IsChecked = True
            ' The stored value is offset by 2, so 2 selects index 0 and 5 selects index 3. A null
            ' value leaves the item untouched.
            additionalItem.SelectedItem.SelectedIndex = (value - 2).Value
        End If
    End Sub
#End Region

    Private Sub SetUserPermissions(userGs As UserGroups, item As JProperty)
        ' Only the presence of useUserPermission is checked, not its value.
        If CObj(item.First("useUserPermission")) IsNot Nothing AndAlso CObj(item.First("userGroupIds")) IsNot Nothing Then
            userGs.IncludePermissions.IsChecked = True
            For Each userGroup As JToken In CType(item.First("userGroupIds"), IEnumerable(Of JToken))
                For Each radListBoxItem As RadListBoxItem In userGs.ListUserGroups.Items
                    Dim myobj As UserManagementServiceConnector.UserManagementSvc.CompanyDepartmentResult = CType(radListBoxItem.Tag, UserManagementServiceConnector.UserManagementSvc.CompanyDepartmentResult)
                    ' Ids are compared as strings, and each list item's Tag must be a
                    ' CompanyDepartmentResult. Matches are ticked; existing ticks are never
                    ' cleared.
                    If userGroup.ToString().Equals(myobj.DepartmentID.ToString()) Then
                        Dim control As System.Windows.Controls.CheckBox = CType(radListBoxItem.Content, System.Windows.Controls.CheckBox)
                        control.IsChecked = True
                    End If

                Next
            Next
        End If
    End Sub

    Private Sub SetDatasetColumns(cols As DatasetColumns, item As JProperty)
        If CObj(item.First("display_dropdown")) IsNot Nothing AndAlso CObj(item.First("dropdown_column")) IsNot Nothing Then
            Dim selectedDropdownColumns As New List(Of String)
            For Each userGroup As JToken In CType(item.First("dropdown_column"), IEnumerable(Of JToken))
                selectedDropdownColumns.Add(userGroup.ToString())
            Next
            ' The shared list is replaced wholesale, so columns from an earlier read are dropped.
            Globals.selectedDropdownColumns = selectedDropdownColumns
        End If


    End Sub

End Class
