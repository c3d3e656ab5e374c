' Rebuilds designer controls from saved JSON, one routine per control kind. Each routine takes one
' JSON property whose name is the element id and whose value is an object of settings. It creates
' the matching control bound to the target list box, copies the settings into that control's
' property panel, and appends the control to the list. All routines share the class-level
' isForTemplateImport flag, which decides where ids come from, and helpers such as
' SetUserPermissions, GetRequiredValue, GetSecurityValue and GetHideControlValue. Optional keys
' are tested for presence before they are read, so a missing key leaves the control's own default
' in place. Currency and calculator lookups go through the FormsControls object the caller passes
' in.
Partial Public Class FormDesignReadJSON
#Region "ReadControlMethods"
    ''' <summary>
    ''' Builds an advanced drawing control from one JSON entry and reads only the common settings:
    ''' label, id, permissions, required, security, bulk copy, default visibility, hide and tooltip.
    ''' It reads no options specific to this control type.
    ''' </summary>
    Private Sub readAdvancedDrawing(itm As Newtonsoft.Json.Linq.JProperty, ByRef controlStackPanel As Telerik.Windows.Controls.RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean)
        Dim AdvDrawCtrl As New AdvancedDrawingControl(controlStackPanel)
        AdvDrawCtrl.ForLanguages = forLanguages
        SetUserPermissions(AdvDrawCtrl.MyProperties.UserGroups, itm)
        AdvDrawCtrl.Label.Text = itm.Value("label")
        ' When a template is being imported, the JSON name is ignored and a fresh id is taken from
        ' GetNewID for the target list. Otherwise the property name must be an integer string:
        ' "17" becomes 17, and a name that is not numeric makes CInt throw.
        If isForTemplateImport = True Then
            AdvDrawCtrl.ElementId = GetNewID(controlStackPanel)
        Else
            AdvDrawCtrl.ElementId = CInt(itm.Name)
        End If
        ' itm.First is the entry's settings object, so itm.First("key") returns Nothing when the
        ' key is absent. "required" and "security" are read without that check, so every entry
        ' must carry both keys or ToString fails on Nothing.
        AdvDrawCtrl.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(itm.First("required").ToString())
        AdvDrawCtrl.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(itm.First("security").ToString())
        ' bulkCopy goes through a nullable Boolean cast, so a JSON null gives Nothing (the
        ' indeterminate checkbox state) instead of failing.
        If (itm.First("bulkCopy") IsNot Nothing) Then
            AdvDrawCtrl.MyProperties.BulkCopyCheckBox.IsChecked = CType(itm.First("bulkCopy"), Boolean?)
        End If
        If (itm.First("defaultVisibility") IsNot Nothing) Then
            AdvDrawCtrl.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(itm.First("defaultVisibility").ToString())
        End If
        ' DefaultHide is converted from its text with CBool. "True" and "False", including the
        ' text of a JSON boolean, convert, while other text such as "yes" makes CBool throw.
        If (itm.First("DefaultHide") IsNot Nothing) Then
            AdvDrawCtrl.MyProperties.HideCheckBox.IsChecked = CBool(itm.First("DefaultHide").ToString())
        End If
        ' The presence of a tooltip key on its own ticks the tooltip option, and its text is
        ' copied as it stands.
        If (itm.First("tooltip") IsNot Nothing) Then
            AdvDrawCtrl.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            AdvDrawCtrl.MyProperties.MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString()
        End If

        ' Turning off hit testing on the property panel blocks mouse interaction with it. The
        ' values above are still loaded first, so a locked panel shows the saved settings.
        If (isEditingDisabled = True) Then
            AdvDrawCtrl.MyProperties.IsHitTestVisible = False
        End If

        ' The control is appended last, wrapped in a RadListBoxItem, so it enters the list with
        ' every setting already applied. List order follows the order in which the caller invokes
        ' these routines.
        controlStackPanel.Items.Add(New Telerik.Windows.Controls.RadListBoxItem With {.Content = AdvDrawCtrl})
    End Sub
    ''' <summary>
    ''' Loads the common settings and, in addition, conditional hiding, the default amount,
    ''' read-only, the "rule" value and the currency options. formControlsObj turns the stored
    ''' currency code into a combo index.
    ''' </summary>
    Private Sub readCurrency(itm As Newtonsoft.Json.Linq.JProperty, ByRef controlStackPanel As Telerik.Windows.Controls.RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean, formControlsObj As FormsControls)
        Dim myCont As New CurrencyFieldControl(controlStackPanel)
        myCont.ForLanguages = forLanguages
        SetUserPermissions(myCont.MyProperties.UserGroups, itm)
        myCont.Label.Text = itm.Value("label")
        If isForTemplateImport = True Then
            myCont.ElementId = GetNewID(controlStackPanel)
        Else
            myCont.ElementId = CInt(itm.Name)
        End If

        myCont.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(itm.First("required").ToString())
        myCont.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(itm.First("security").ToString())
        If (itm.First("bulkCopy") IsNot Nothing) Then
            myCont.MyProperties.BulkCopyCheckBox.IsChecked = CType(itm.First("bulkCopy"), Boolean?)
        End If
        ' The order of these two steps matters. A missing "Conditional" key checks
        ' ChkConditionalHide, and an explicit "ConditionalHide" then overrides that. With neither
        ' key the box ends up checked, and with "ConditionalHide": false it ends up unchecked
        ' whatever "Conditional" holds.
        If (itm.First("Conditional") Is Nothing) Then
            myCont.MyProperties.ChkConditionalHide.IsChecked = True
        End If
        If (itm.First("ConditionalHide") IsNot Nothing) Then
            myCont.MyProperties.ChkConditionalHide.IsChecked = CType(itm.First("ConditionalHide"), Boolean?)
        End If
        If (itm.First("defaultVisibility") IsNot Nothing) Then
            myCont.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(itm.First("defaultVisibility").ToString())
        End If
        If (itm.First("DefaultHide") IsNot Nothing) Then
            myCont.MyProperties.HideCheckBox.IsChecked = CBool(itm.First("DefaultHide").ToString())
        End If
        ' Only the presence of "includeIfHidden" is tested, so even "includeIfHidden": false
        ' checks the box.
        myCont.MyProperties.IncludeIfNotVisible.IsChecked = (itm.First("includeIfHidden") IsNot Nothing)
        If (itm.First("tooltip") IsNot Nothing) Then
            myCont.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            myCont.MyProperties.MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString()
        End If
        ' Two checks are needed: the key may be missing, or it may be present as a JSON null,
        ' whose JValue.Value is Nothing; in both cases no default is set. The cast requires a
        ' scalar value. Val reads the leading number with a period as the decimal separator, so
        ' "12.50" gives 12.5 and "3 EUR" gives 3.
        If (itm.Value("default_value") IsNot Nothing) Then
            If (CType(itm.Value("default_value"), Newtonsoft.Json.Linq.JValue).Value IsNot Nothing) Then
                myCont.MyProperties.IncludeDefault.IsChecked = True
                myCont.MyProperties.DefaultTextBox.Value = Val(itm.Value("default_value").ToString())
            End If
        End If
        If (itm.First("isReadOnly") IsNot Nothing) Then
            myCont.MyProperties.IsReadOnlyCheckBox.IsChecked = CType(itm.First("isReadOnly"), Boolean?)
        End If
        ' The "rule" token is assigned directly to the decimal up-down and relies on implicit
        ' conversion of the token.
        If (itm.Value("rule") IsNot Nothing) Then
            myCont.MyProperties.DecimalNumericUpDown.Value = itm.Value("rule")
        End If
        ' Each child of the "option" object is matched by name, and unknown names are skipped. The
        ' loop requires "option" to exist and to be an object, because each child is taken as a
        ' JProperty.
        For Each option1 As Newtonsoft.Json.Linq.JProperty In itm.Value("option")
            If (option1.Name = "currency") Then
                Dim myMnmCode As String = option1.Value.ToString
                ' An empty or missing currency code leaves the combo's current selection
                ' unchanged.
                If String.IsNullOrEmpty(myMnmCode) = False Then
                    myCont.MyProperties.CurrencyCombo.SelectedIndex = formControlsObj.SetCurrency(myMnmCode)
                End If
            End If
            If (option1.Name = "changeCurr") Then
                myCont.MyProperties.UserCurrSelectCheckBox.IsChecked = CType(option1.Value, Boolean?)
            End If
        Next

        If (isEditingDisabled = True) Then
            myCont.MyProperties.IsHitTestVisible = False
        End If

        controlStackPanel.Items.Add(New Telerik.Windows.Controls.RadListBoxItem With {.Content = myCont})
    End Sub
    ''' <summary>
    ''' Builds a display text control. Besides the common settings, it copies default_value as the
    ''' shown text and reads the "accept" option.
    ''' </summary>
    Private Sub readDisplayText(itm As Newtonsoft.Json.Linq.JProperty, ByRef controlStackPanel As Telerik.Windows.Controls.RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean)
        Dim DispTextCtrl As New DisplayTextAreaControl(controlStackPanel)
        DispTextCtrl.ForLanguages = forLanguages
        SetUserPermissions(DispTextCtrl.MyProperties.UserGroups, itm)
        DispTextCtrl.Label.Text = itm.Value("label")
        If isForTemplateImport = True Then
            DispTextCtrl.ElementId = GetNewID(controlStackPanel)
        Else
            DispTextCtrl.ElementId = CInt(itm.Name)
        End If

        DispTextCtrl.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(itm.First("required").ToString())
        DispTextCtrl.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(itm.First("security").ToString())
        If (itm.First("bulkCopy") IsNot Nothing) Then
            DispTextCtrl.MyProperties.BulkCopyCheckBox.IsChecked = CType(itm.First("bulkCopy"), Boolean?)
        End If
        If (itm.First("defaultVisibility") IsNot Nothing) Then
            DispTextCtrl.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(itm.First("defaultVisibility").ToString())
        End If
        If (itm.First("tooltip") IsNot Nothing) Then
            DispTextCtrl.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            DispTextCtrl.MyProperties.MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString()
        End If
        If (itm.First("DefaultHide") IsNot Nothing) Then
            DispTextCtrl.MyProperties.HideCheckBox.IsChecked = CBool(itm.First("DefaultHide").ToString())
        End If
        ' default_value is assigned without the presence and null checks that the numeric readers
        ' apply to the same key.
        DispTextCtrl.MyProperties.DefaultTextBox.Text = itm.Value("default_value")
        For Each option1 As Newtonsoft.Json.Linq.JProperty In itm.Value("option")
            If (option1.Name = "accept") Then
                Dim acceptValue As String = option1.Value.ToString
                ' The string comparison is case-sensitive. A JSON true (whose text is "True") or
                ' the string "True" checks the box, while the string "true", false or any other
                ' value unchecks it.
                If (acceptValue = "True") Then
                    DispTextCtrl.MyProperties.AcceptCheckBox.IsChecked = True
                Else
                    DispTextCtrl.MyProperties.AcceptCheckBox.IsChecked = False
                End If
            End If
        Next

        If (isEditingDisabled = True) Then
            DispTextCtrl.MyProperties.IsHitTestVisible = False
        End If

        controlStackPanel.Items.Add(New Telerik.Windows.Controls.RadListBoxItem With {.Content = DispTextCtrl})
    End Sub

    ''' <summary>
    ''' Builds a numeric field control. On top of the common settings, it reads grid-row display,
    ''' conditional hiding, the default value, read-only, both metadata links, the barcode flag,
    ''' minimum and maximum limits, and the "rule" value.
    ''' </summary>
    Private Sub readNumeric(itm As Newtonsoft.Json.Linq.JProperty, ByRef controlStackPanel As Telerik.Windows.Controls.RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean)
        Dim NumericFieldCtrl As New NumericFieldControl(controlStackPanel)
        NumericFieldCtrl.ForLanguages = forLanguages
        SetUserPermissions(NumericFieldCtrl.MyProperties.UserGroups, itm)
        NumericFieldCtrl.Label.Text = itm.Value("label")
        If isForTemplateImport = True Then
            NumericFieldCtrl.ElementId = GetNewID(controlStackPanel)
        Else
            NumericFieldCtrl.ElementId = CInt(itm.Name)
        End If

        NumericFieldCtrl.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(itm.First("required").ToString())
        NumericFieldCtrl.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(itm.First("security").ToString())
        ' showGridRow is optional, and GetShowGridRowValue converts its text form.
        If (itm.First("showGridRow") IsNot Nothing) Then
            NumericFieldCtrl.MyProperties.ShowGridRowCheckbox.IsChecked = GetShowGridRowValue(itm.First("showGridRow").ToString())
        End If

        If (itm.First("defaultVisibility") IsNot Nothing) Then
            NumericFieldCtrl.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(itm.First("defaultVisibility").ToString())
        End If
        If (itm.First("DefaultHide") IsNot Nothing) Then
            NumericFieldCtrl.MyProperties.HideCheckBox.IsChecked = CBool(itm.First("DefaultHide").ToString())
        End If
        If (itm.First("bulkCopy") IsNot Nothing) Then
            NumericFieldCtrl.MyProperties.BulkCopyCheckBox.IsChecked = CType(itm.First("bulkCopy"), Boolean?)
        End If
        ' This follows the same rule as in readCurrency: a missing "Conditional" checks the box,
        ' then an explicit "ConditionalHide" overrides it, so these two steps must stay in this
        ' order.
        If (itm.First("Conditional") Is Nothing) Then
            NumericFieldCtrl.MyProperties.ChkConditionalHide.IsChecked = True
        End If
        If (itm.First("ConditionalHide") IsNot Nothing) Then
            NumericFieldCtrl.MyProperties.ChkConditionalHide.IsChecked = CType(itm.First("ConditionalHide"), Boolean?)
        End If
        NumericFieldCtrl.MyProperties.IncludeIfNotVisible.IsChecked = (itm.First("includeIfHidden") IsNot Nothing)
        If (itm.First("tooltip") IsNot Nothing) Then
            NumericFieldCtrl.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            NumericFieldCtrl.MyProperties.MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString()
        End If

        ' A missing or JSON-null default leaves IncludeDefault unchecked. Otherwise Val parses the
        ' leading number, so "7.25" gives 7.25.
        If (itm.Value("default_value") IsNot Nothing) Then
            If (CType(itm.Value("default_value"), Newtonsoft.Json.Linq.JValue).Value IsNot Nothing) Then
                NumericFieldCtrl.MyProperties.IncludeDefault.IsChecked = True
                NumericFieldCtrl.MyProperties.DefaultTextBox.Value = Val(itm.Value("default_value").ToString())
            End If
        End If

        If (itm.First("isReadOnly") IsNot Nothing) Then
            NumericFieldCtrl.MyProperties.IsReadOnlyCheckBox.IsChecked = CType(itm.First("isReadOnly"), Boolean?)
        End If
        ' Presence is tested through itm.First and null through itm.Value; both look up the same
        ' key in the settings object. A JSON null leaves the metadata box unchecked and its text
        ' untouched, while any other value is copied as text by CStr.
        If (itm.First("MetaDataItem") IsNot Nothing) Then
            If (CType(itm.Value("MetaDataItem"), Newtonsoft.Json.Linq.JValue).Value IsNot Nothing) Then
                NumericFieldCtrl.MyProperties.MetaDataCheckBox.IsChecked = True
                NumericFieldCtrl.MyProperties.MetaDataText.Text = CStr(itm.First("MetaDataItem"))
            End If
        End If
        ' The back metadata link follows the same two-step rule as MetaDataItem.
        If (itm.First("MetaDataBackItem") IsNot Nothing) Then
            If (CType(itm.Value("MetaDataBackItem"), Newtonsoft.Json.Linq.JValue).Value IsNot Nothing) Then
                NumericFieldCtrl.MyProperties.MetaDataBackCheckBox.IsChecked = True
                NumericFieldCtrl.MyProperties.MetaDataBackText.Text = CStr(itm.First("MetaDataBackItem"))
            End If
        End If

        ' Like includeIfHidden, isBarcode counts by presence only, and its value is never read.
        NumericFieldCtrl.MyProperties.ChkBarcode.IsChecked = (itm.First("isBarcode") IsNot Nothing)
        ' Limits are read only when HasLimits is true. With HasLimits false or null, MinimumValue
        ' and MaximumValue are ignored even if they are present. Each bound is optional on its
        ' own, so {"HasLimits":true,"MinimumValue":0} sets only the minimum.
        If (itm.First("HasLimits") IsNot Nothing) Then
            NumericFieldCtrl.MyProperties.ChkLimits.IsChecked = CType(itm.First("HasLimits"), Boolean?)
            If (NumericFieldCtrl.MyProperties.ChkLimits.IsChecked = True) Then
                If (itm.First("MinimumValue") IsNot Nothing) Then
                    NumericFieldCtrl.MyProperties.MinimumTextBox.Value = itm.First("MinimumValue")
                End If
                If (itm.First("MaximumValue") IsNot Nothing) Then
                    NumericFieldCtrl.MyProperties.MaximumTextBox.Value = itm.First("MaximumValue")
                End If
            End If
        End If

        ' "rule" is assigned to the decimal up-down through implicit conversion of the token, as
        ' in readCurrency.
        If (itm.Value("rule") IsNot Nothing) Then
            NumericFieldCtrl.MyProperties.DecimalNumericUpDown.Value = itm.Value("rule")
        End If

        If (isEditingDisabled = True) Then
            NumericFieldCtrl.MyProperties.IsHitTestVisible = False
        End If

        controlStackPanel.Items.Add(New Telerik.Windows.Controls.RadListBoxItem With {.Content = NumericFieldCtrl})

    End Sub

    ''' <summary>
    ''' Builds a calculator control. Besides the common settings, it reads the "option" object for
    ''' two term labels, a result label, the operator and the text of each row. formControlsObj
    ''' converts the stored operation into an operator index.
    ''' </summary>
    Private Sub readCalculator(itm As Newtonsoft.Json.Linq.JProperty, ByRef controlStackPanel As Telerik.Windows.Controls.RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean, formControlsObj As FormsControls)
        Dim CalculatorCtrl As New CalculatorControl(controlStackPanel)
        CalculatorCtrl.ForLanguages = forLanguages
        SetUserPermissions(CalculatorCtrl.MyProperties.UserGroups, itm)
        CalculatorCtrl.Label.Text = itm.Value("label")
        If isForTemplateImport = True Then
            CalculatorCtrl.ElementId = GetNewID(controlStackPanel)
        Else
            CalculatorCtrl.ElementId = CInt(itm.Name)
        End If

        CalculatorCtrl.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(itm.First("required").ToString())
        CalculatorCtrl.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(itm.First("security").ToString())
        If (itm.First("bulkCopy") IsNot Nothing) Then
            CalculatorCtrl.MyProperties.BulkCopyCheckBox.IsChecked = CType(itm.First("bulkCopy"), Boolean?)
        End If
        If (itm.First("defaultVisibility") IsNot Nothing) Then
            CalculatorCtrl.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(itm.First("defaultVisibility").ToString())
        End If
        If (itm.First("DefaultHide") IsNot Nothing) Then
            CalculatorCtrl.MyProperties.HideCheckBox.IsChecked = CBool(itm.First("DefaultHide").ToString())
        End If
        CalculatorCtrl.MyProperties.IncludeIfNotVisible.IsChecked = (itm.First("includeIfHidden") IsNot Nothing)
        If (itm.First("tooltip") IsNot Nothing) Then
            CalculatorCtrl.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            CalculatorCtrl.MyProperties.MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString()
        End If

        Dim calcOptions As New Newtonsoft.Json.Linq.JObject
        ' "option" must be a JSON object. label1, label2, result_label, operation and rows must
        ' all be present, because each Property(...).Value below is read without a presence check.
        calcOptions = CType(itm.First("option"), Newtonsoft.Json.Linq.JObject)


        CalculatorCtrl.MyProperties.FirstTermTextBox.Text = calcOptions.Property("label1").Value
        CalculatorCtrl.MyProperties.SecondTermTextBox.Text = calcOptions.Property("label2").Value
        CalculatorCtrl.MyProperties.ResultTextBox.Text = calcOptions.Property("result_label").Value
        CalculatorCtrl.MyProperties.OperatorComboBox.SelectedIndex = formControlsObj.GetTypeOfOperation(calcOptions.Property("operation").Value)

        ' The row count is set before the loop, and the loop then treats
        ' RowsStackPanel.Children(0) to Children(n-1) as TextBoxes, so the panel must hold at
        ' least that many TextBox children once the count is set. For rows ["a","b","c"] the
        ' up-down becomes 3 and the first three boxes get a, b and c. An empty array sets 0 and
        ' skips the loop.
        Dim rows As Newtonsoft.Json.Linq.JToken = calcOptions.Property("rows").Value
        CalculatorCtrl.MyProperties.RowsNumericUpDown.Value = rows.Count()
        For i = 0 To rows.Count - 1
            Dim tb As System.Windows.Controls.TextBox = CalculatorCtrl.MyProperties.RowsStackPanel.Children(i)
            tb.Text = rows(i).ToString()
        Next

        If (isEditingDisabled = True) Then
            CalculatorCtrl.MyProperties.IsHitTestVisible = False
        End If

        controlStackPanel.Items.Add(New Telerik.Windows.Controls.RadListBoxItem With {.Content = CalculatorCtrl})
    End Sub

    ''' <summary>
    ''' Builds an audio control from the common settings only, using the same checks and the same
    ''' order as readAdvancedDrawing.
    ''' </summary>
    Private Sub readAudio(itm As Newtonsoft.Json.Linq.JProperty, ByRef controlStackPanel As Telerik.Windows.Controls.RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean)
        Dim myCont As New AudioControl(controlStackPanel)
        myCont.ForLanguages = forLanguages
        SetUserPermissions(myCont.MyProperties.UserGroups, itm)
        myCont.Label.Text = itm.Value("label")
        If isForTemplateImport = True Then
            myCont.ElementId = GetNewID(controlStackPanel)
        Else
            myCont.ElementId = CInt(itm.Name)
        End If
        ' As in the other readers, "required" and "security" must be present in the entry, because
        ' they are read without a presence check.
        myCont.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(itm.First("required").ToString())
        myCont.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(itm.First("security").ToString())
        If (itm.First("bulkCopy") IsNot Nothing) Then
            myCont.MyProperties.BulkCopyCheckBox.IsChecked = CType(itm.First("bulkCopy"), Boolean?)
        End If
        If (itm.First("defaultVisibility") IsNot Nothing) Then
            myCont.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(itm.First("defaultVisibility").ToString())
        End If
        If (itm.First("DefaultHide") IsNot Nothing) Then
            myCont.MyProperties.HideCheckBox.IsChecked = CBool(itm.First("DefaultHide").ToString())
        End If

        If (itm.First("tooltip") IsNot Nothing) Then
            myCont.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            myCont.MyProperties.MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString()
        End If

        ' The property panel is locked after loading, so a read-only view still shows the saved
        ' values.
        If (isEditingDisabled = True) Then
            myCont.MyProperties.IsHitTestVisible = False
        End If

        controlStackPanel.Items.Add(New Telerik.Windows.Controls.RadListBoxItem With {.Content = myCont})
    End Sub
    ''' <summary>
    ''' Builds a video control from the same common settings as readAudio and appends it to the list
    ''' the same way.
    ''' </summary>
    Private Sub readVideo(itm As Newtonsoft.Json.Linq.JProperty, ByRef controlStackPanel As Telerik.Windows.Controls.RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean)
        Dim myCont As New VideoControl(controlStackPanel)
        myCont.ForLanguages = forLanguages
        SetUserPermissions(myCont.MyProperties.UserGroups, itm)
        myCont.Label.Text = itm.Value("label")
        If isForTemplateImport = True Then
            myCont.ElementId = GetNewID(controlStackPanel)
        Else
            myCont.ElementId = CInt(itm.Name)
        End If
        ' "required" and "security" are read unconditionally here too, so the saved entry must
        ' contain both keys.
        myCont.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(itm.First("required").ToString())
        myCont.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(itm.First("security").ToString())
        If (itm.First("bulkCopy") IsNot Nothing) Then
            myCont.MyProperties.BulkCopyCheckBox.IsChecked = CType(itm.First("bulkCopy"), Boolean?)
        End If
        If (itm.First("defaultVisibility") IsNot Nothing) Then
            myCont.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(itm.First("defaultVisibility").ToString())
        End If
        If (itm.First("DefaultHide") IsNot Nothing) Then
            myCont.MyProperties.HideCheckBox.IsChecked = CBool(itm.First("DefaultHide").ToString())
        End If

        If (itm.First("tooltip") IsNot Nothing) Then
            myCont.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            myCont.MyProperties.MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString()
        End If

        If (isEditingDisabled = True) Then
            myCont.MyProperties.IsHitTestVisible = False
        End If

        controlStackPanel.Items.Add(New Telerik.Windows.Controls.RadListBoxItem With {.Content = myCont})
    End Sub
#End Region
End Class
