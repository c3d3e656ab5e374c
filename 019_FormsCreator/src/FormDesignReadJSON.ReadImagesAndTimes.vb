' Rebuilds designer controls for sketch, DocuSign, editable-image, image-capture, password, time
' and date-time fields from a saved form's JSON. Each reader takes one JProperty whose name is the
' element id and whose value is an object of settings. It creates the matching control bound to
' the target list box, copies the label, permissions, required and security flags and any optional
' settings onto the control's MyProperties panel, then appends it to the list box. Each reader
' checks the class's isForTemplateImport flag to decide whether the stored id is kept or a fresh
' one is taken from GetNewID. Most settings are checked for presence before use, but required and
' security are read unconditionally.
Imports Newtonsoft.Json.Linq
Imports FormsCreator.FormsCreatorService
Imports Telerik.Windows.Controls
Imports System.Windows.Controls
Imports Telerik.Windows.Data

Partial Public Class FormDesignReadJSON

    ''' <summary>
    ''' Reads a sketch field. The shared pattern is: build the control, then set permissions, label,
    ''' id, flags and optional settings, then append it. itm.First is the property's value object,
    ''' so itm.First("key") yields Nothing when the key is absent, and each optional block relies on
    ''' that.
    ''' </summary>
    Private Sub readSketch(itm As JProperty, ByRef controlStackPanel As RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean)
        Dim Item As New SketchControl(controlStackPanel)
        Item.ForLanguages = forLanguages

        ' The helper is given the whole property, not just its value object, so it can see both
        ' the name and the settings.
        SetUserPermissions(Item.MyProperties.UserGroups, itm)

        ' Indexing the value token by "label" gives Nothing for a missing key, so the label is
        ' assigned Nothing instead of raising an error.
        Item.Label.Text = itm.Value("label")

        ' On template import the stored name is not reused; GetNewID receives the target list so
        ' the new id is chosen against what it already holds.
        If (isForTemplateImport) Then
            Item.ElementId = GetNewID(controlStackPanel)
        Else
            Item.ElementId = itm.Name
        End If

        ' The token is turned into its text and wrapped again as a string JToken, so a JSON true
        ' reaches the helper as the string "True". If "required" or "security" is absent, ToString
        ' is called on Nothing and fails, so both keys must exist.
        Item.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(CType(itm.First("required").ToString(), JToken))
        Item.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(CType(itm.First("security").ToString(), JToken))


        ' The token is converted straight to the checkbox's nullable Boolean; when the key is
        ' missing the checkbox keeps its initial state.
        If itm.First("bulkCopy") IsNot Nothing Then
            Item.MyProperties.BulkCopyCheckBox.IsChecked = itm.First("bulkCopy")
        End If

        If itm.First("defaultVisibility") IsNot Nothing Then
            Item.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(CType(itm.First("defaultVisibility").ToString(), JToken))
        End If

        ' The presence of the key alone turns the tooltip on, so even an empty string gives a
        ' checked box with blank text.
        If itm.First("tooltip") IsNot Nothing Then
            Item.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            Item.MyProperties.MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
        End If

        ' The item is still added, but its property panel no longer takes mouse input, which keeps
        ' the loaded settings from being changed by clicks.
        If isEditingDisabled Then
            Item.MyProperties.IsHitTestVisible = False
        End If

        ' Each control is wrapped in a new RadListBoxItem and appended, so the on-screen order
        ' matches the order in which the readers are called.
        controlStackPanel.Items.Add(New RadListBoxItem With {.Content = Item})
    End Sub

    ''' <summary>
    ''' Reads a DocuSign field. It follows the sketch reader and additionally restores the
    ''' DefaultHide flag.
    ''' </summary>
    Private Sub readDocuSign(itm As JProperty, ByRef controlStackPanel As RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean)
        Dim Item As New DocusignControl(controlStackPanel)
        Item.ForLanguages = forLanguages

        SetUserPermissions(Item.MyProperties.UserGroups, itm)

        Item.Label.Text = itm.Value("label")

        If (isForTemplateImport) Then
            Item.ElementId = GetNewID(controlStackPanel)
        Else
            Item.ElementId = itm.Name
        End If

        Item.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(CType(itm.First("required").ToString(), JToken))
        Item.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(CType(itm.First("security").ToString(), JToken))


        If itm.First("bulkCopy") IsNot Nothing Then
            Item.MyProperties.BulkCopyCheckBox.IsChecked = itm.First("bulkCopy")
        End If

        If itm.First("defaultVisibility") IsNot Nothing Then
            Item.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(CType(itm.First("defaultVisibility").ToString(), JToken))
        End If

        ' The value is converted to text and then to Boolean by Visual Basic string conversion:
        ' JSON true becomes "True" and is checked, while text such as "yes" cannot be converted
        ' and throws.
        If itm.First("DefaultHide") IsNot Nothing Then
            Item.MyProperties.HideCheckBox.IsChecked = itm.First("DefaultHide").ToString()
        End If

        If itm.First("tooltip") IsNot Nothing Then
            Item.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            Item.MyProperties.MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
        End If

        If isEditingDisabled Then
            Item.MyProperties.IsHitTestVisible = False
        End If

        controlStackPanel.Items.Add(New RadListBoxItem With {.Content = Item})
    End Sub

    ''' <summary>
    ''' Reads an editable-image field. The root form object is needed because the control is
    ''' constructed with the form's id. Unlike the other readers, it never sets ForLanguages before
    ''' permissions and never reads defaultVisibility.
    ''' </summary>
    Private Sub readEditableImage(itm As JProperty, ByRef controlStackPanel As RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean, jSON As JObject)
        ' form_id comes from the root object passed as jSON, not from itm, so callers must supply
        ' the whole form document.
        Dim Form_ID As Integer = jSON.Item("form_id")

        Dim Item As New EditableImageControl(controlStackPanel, Form_ID)

        Item.ForLanguages = forLanguages

        SetUserPermissions(Item.MyProperties.UserGroups, itm)

        If itm.First("bulkCopy") IsNot Nothing Then
            Item.MyProperties.BulkCopyCheckBox.IsChecked = itm.First("bulkCopy")
        End If

        ' default_value holds the stored image id. The id is read before the label and id are set
        ' so that the download button can be shown at once.
        Item.MyProperties.MyImageId = itm.Value("default_value")
        ' Only a positive id reveals the download button; for example, 0 leaves it in its initial
        ' visibility and 12 makes it visible.
        If Item.MyProperties.MyImageId > 0 Then
            Item.MyProperties.BtnDownload.Visibility = System.Windows.Visibility.Visible
        End If
        Item.Label.Text = itm.Value("label")

        If (isForTemplateImport) Then
            Item.ElementId = GetNewID(controlStackPanel)
        Else
            Item.ElementId = itm.Name
        End If

        Item.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(CType(itm.First("required").ToString(), JToken))
        Item.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(CType(itm.First("security").ToString(), JToken))

        If itm.First("DefaultHide") IsNot Nothing Then
            Item.MyProperties.HideCheckBox.IsChecked = itm.First("DefaultHide").ToString()
        End If

        If itm.First("tooltip") IsNot Nothing Then
            Item.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            Item.MyProperties.MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
        End If

        If isEditingDisabled Then
            Item.MyProperties.IsHitTestVisible = False
        End If

        controlStackPanel.Items.Add(New RadListBoxItem With {.Content = Item})
    End Sub

    ''' <summary>
    ''' Reads an image-capture field, including photo count limits and the camera-only and edit-only
    ''' options.
    ''' </summary>
    Private Sub readImage(itm As JProperty, ByRef controlStackPanel As RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean)
        Dim Item As New CaptureImageControl(controlStackPanel)
        Item.ForLanguages = forLanguages

        SetUserPermissions(Item.MyProperties.UserGroups, itm)

        Item.Label.Text = itm.Value("label")

        If (isForTemplateImport) Then
            Item.ElementId = GetNewID(controlStackPanel)
        Else
            Item.ElementId = itm.Name
        End If

        Item.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(CType(itm.First("required").ToString(), JToken))
        Item.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(CType(itm.First("security").ToString(), JToken))

        If itm.First("bulkCopy") IsNot Nothing Then
            Item.MyProperties.BulkCopyCheckBox.IsChecked = itm.First("bulkCopy")
        End If

        If itm.First("defaultVisibility") IsNot Nothing Then
            Item.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(CType(itm.First("defaultVisibility").ToString(), JToken))
        End If

        If itm.First("DefaultHide") IsNot Nothing Then
            Item.MyProperties.HideCheckBox.IsChecked = itm.First("DefaultHide").ToString()
        End If

        ' PhotoMaxNum and PhotoMinNum are copied independently, and the code does not check that
        ' the minimum is not above the maximum.
        If Not itm.First("PhotoMaxNum") Is Nothing Then
            Item.MyProperties.PhotoMaxNumericUpDown.Value = itm.First("PhotoMaxNum")
        End If

        If Not itm.First("PhotoMinNum") Is Nothing Then
            Item.MyProperties.PhotoMinNumericUpDown.Value = itm.First("PhotoMinNum")
        End If

        ' isCameraOnly and isEditOnly are converted to the checkboxes' nullable Boolean only when
        ' present.
        If Not itm.First("isCameraOnly") Is Nothing Then
            Item.MyProperties.CameraOnlyCB.IsChecked = itm.First("isCameraOnly")
        End If


        If itm.First("tooltip") IsNot Nothing Then
            Item.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            Item.MyProperties.MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
        End If

        If Not itm.First("isEditOnly") Is Nothing Then
            Item.MyProperties.EditOnlyCB.IsChecked = itm.First("isEditOnly")
        End If

        If isEditingDisabled Then
            Item.MyProperties.IsHitTestVisible = False
        End If

        controlStackPanel.Items.Add(New RadListBoxItem With {.Content = Item})
    End Sub

    ''' <summary>
    ''' Reads a password field. It has the same flags as the other readers plus a default text
    ''' value.
    ''' </summary>
    Private Sub readPassword(itm As JProperty, ByRef controlStackPanel As RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean)
        Dim Item As New PasswordControl(controlStackPanel)
        Item.ForLanguages = forLanguages

        SetUserPermissions(Item.MyProperties.UserGroups, itm)

        Item.Label.Text = itm.Value("label")

        If (isForTemplateImport) Then
            Item.ElementId = GetNewID(controlStackPanel)
        Else
            Item.ElementId = itm.Name
        End If

        Item.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(CType(itm.First("required").ToString(), JToken))
        Item.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(CType(itm.First("security").ToString(), JToken))

        If itm.First("bulkCopy") IsNot Nothing Then
            Item.MyProperties.BulkCopyCheckBox.IsChecked = itm.First("bulkCopy")
        End If

        If itm.First("defaultVisibility") IsNot Nothing Then
            Item.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(CType(itm.First("defaultVisibility").ToString(), JToken))
        End If

        If itm.First("DefaultHide") IsNot Nothing Then
            Item.MyProperties.HideCheckBox.IsChecked = itm.First("DefaultHide").ToString()
        End If

        If itm.First("tooltip") IsNot Nothing Then
            Item.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            Item.MyProperties.MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
        End If

        ' default_value is read without a presence check, so a missing key simply gives the
        ' default box a Nothing text.
        Item.MyProperties.DefaultTextBox.Text = itm.Value("default_value")

        If isEditingDisabled Then
            Item.MyProperties.IsHitTestVisible = False
        End If

        controlStackPanel.Items.Add(New RadListBoxItem With {.Content = Item})
    End Sub

    ''' <summary>
    ''' Reads a time field, including its default-to-now, include-if-hidden and read-only options.
    ''' </summary>
    Private Sub readTime(itm As JProperty, ByRef controlStackPanel As RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean)
        Dim Item As New TimeItem(controlStackPanel)
        Item.ForLanguages = forLanguages

        SetUserPermissions(Item.MyProperties.UserGroups, itm)

        Item.Label.Text = itm.Value("label")

        If (isForTemplateImport) Then
            Item.ElementId = GetNewID(controlStackPanel)
        Else
            Item.ElementId = itm.Name
        End If

        Item.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(CType(itm.First("required").ToString(), JToken))
        Item.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(CType(itm.First("security").ToString(), JToken))
        If itm.First("bulkCopy") IsNot Nothing Then
            Item.MyProperties.BulkCopyCheckBox.IsChecked = itm.First("bulkCopy")
        End If

        If itm.First("defaultVisibility") IsNot Nothing Then
            Item.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(CType(itm.First("defaultVisibility").ToString(), JToken))
        End If

        If itm.First("DefaultHide") IsNot Nothing Then
            Item.MyProperties.HideCheckBox.IsChecked = itm.First("DefaultHide").ToString()
        End If


        ' DefaultDateTime is converted to the checkbox's nullable Boolean only when the key
        ' exists.
        If itm.First("DefaultDateTime") IsNot Nothing Then
            Item.MyProperties.IsDefaultDateTimeCheckBox.IsChecked = itm.First("DefaultDateTime")
        End If

        ' Only the existence of includeIfHidden matters, not its value: "includeIfHidden": false
        ' still checks the box, and only a missing key leaves it unchecked.
        Item.MyProperties.IncludeIfNotVisible.IsChecked = (itm.First("includeIfHidden") IsNot Nothing)

        If itm.First("tooltip") IsNot Nothing Then
            Item.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            Item.MyProperties.MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
        End If

        If itm.First("isReadOnly") IsNot Nothing Then
            Item.MyProperties.IsReadOnlyCheckBox.IsChecked = itm.First("isReadOnly")
        End If

        If isEditingDisabled Then
            Item.MyProperties.IsHitTestVisible = False
        End If

        controlStackPanel.Items.Add(New RadListBoxItem With {.Content = Item})
    End Sub
    ''' <summary>
    ''' Reads a date-time field. This adds a start and end date range, past-only and future-only
    ''' restrictions, and two metadata mappings to the time reader's settings.
    ''' </summary>
    Private Sub readDateTime(itm As JProperty, ByRef controlStackPanel As RadListBox, forLanguages As Boolean, isEditingDisabled As Boolean)
        Dim Item As New DateTimeItem(controlStackPanel)
        Item.ForLanguages = forLanguages


        SetUserPermissions(Item.MyProperties.UserGroups, itm)

        Item.Label.Text = itm.Value("label")

        If (isForTemplateImport) Then
            Item.ElementId = GetNewID(controlStackPanel)
        Else
            Item.ElementId = itm.Name
        End If

        Item.MyProperties.RequiredCheckBox.IsChecked = GetRequiredValue(CType(itm.First("required").ToString(), JToken))
        Item.MyProperties.SecurityCheckBox.IsChecked = GetSecurityValue(CType(itm.First("security").ToString(), JToken))
        If itm.First("bulkCopy") IsNot Nothing Then
            Item.MyProperties.BulkCopyCheckBox.IsChecked = itm.First("bulkCopy")
        End If

        If itm.First("defaultVisibility") IsNot Nothing Then
            Item.MyProperties.ShowByDefaultCheckBox.IsChecked = GetHideControlValue(CType(itm.First("defaultVisibility").ToString(), JToken))
        End If

        If itm.First("DefaultHide") IsNot Nothing Then
            Item.MyProperties.HideCheckBox.IsChecked = itm.First("DefaultHide").ToString()
        End If

        ' The date is taken as text and converted to a date by Visual Basic's culture-sensitive
        ' string conversion, so text in a format the current culture cannot parse throws.
        If itm.First("StartDate") IsNot Nothing Then
            Item.MyProperties.StartDate.SelectedDate = itm.First("StartDate").ToString()
        End If

        If itm.First("EndDate") IsNot Nothing Then
            Item.MyProperties.EndDate.SelectedDate = itm.First("EndDate").ToString()
        End If

        If itm.First("DefaultDateTime") IsNot Nothing Then
            Item.MyProperties.IsDefaultDateTimeCheckBox.IsChecked = itm.First("DefaultDateTime")
        End If

        ' Past-only and future-only are restored independently, and the code does not stop both
        ' from being checked at once.
        If itm.First("RestrictedToPastDates") IsNot Nothing Then
            Item.MyProperties.IsRestrictedToPastDatesCheckBox.IsChecked = itm.First("RestrictedToPastDates")
        End If

        If itm.First("RestrictedToFutureDates") IsNot Nothing Then
            Item.MyProperties.IsRestrictedToFutureDatesCheckBox.IsChecked = itm.First("RestrictedToFutureDates")
        End If

        ' As in the time reader, the mere presence of includeIfHidden checks this box whatever its
        ' value is.
        Item.MyProperties.IncludeIfNotVisible.IsChecked = (itm.First("includeIfHidden") IsNot Nothing)

        If itm.First("tooltip") IsNot Nothing Then
            Item.MyProperties.MyTooltip.ToolTipCheckBox.IsChecked = True
            Item.MyProperties.MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
        End If

        If itm.First("isReadOnly") IsNot Nothing Then
            Item.MyProperties.IsReadOnlyCheckBox.IsChecked = itm.First("isReadOnly")
        End If

        ' A metadata mapping is enabled only when the key exists and its value is not a JSON null:
        ' "MetaDataItem": null leaves the box unchecked. A value that is not a simple JSON value,
        ' such as an object, fails the JValue cast.
        If Not itm.First("MetaDataItem") Is Nothing Then
            If Not CType(itm.Value("MetaDataItem"), JValue).Value Is Nothing Then
                Item.MyProperties.MetaDataCheckBox.IsChecked = True
                Item.MyProperties.MetaDataText.Text = itm.First("MetaDataItem")
            End If
        End If


        ' The back mapping uses the same two-step test as the forward mapping, and the two are
        ' independent, so either one may be set without the other.
        If Not itm.First("MetaDataBackItem") Is Nothing Then
            If Not CType(itm.Value("MetaDataBackItem"), JValue).Value Is Nothing Then
                Item.MyProperties.MetaDataBackCheckBox.IsChecked = True
                Item.MyProperties.MetaDataBackText.Text = itm.First("MetaDataBackItem")
            End If
        End If

        ' The date-time control is locked in the same way as the others, after all of its settings
        ' are restored.
        If isEditingDisabled Then
            Item.MyProperties.IsHitTestVisible = False
        End If

        controlStackPanel.Items.Add(New RadListBoxItem With {.Content = Item})
    End Sub


End Class
