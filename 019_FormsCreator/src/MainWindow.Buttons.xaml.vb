' Code-behind for the form designer's toolbar and buttons. Each "add field" click bumps the shared
' id counter and asks _formObj to insert a field at the position chosen in InsertComboBox. Other
' buttons load a structure into ControlStackPanel through _readJSON.FillFormCreator, either from a
' JSON file or from a template fetched with an async service call that GotFormStructure completes.
' The remaining buttons open the languages and form-properties editors, or cancel back to
' _parentControl. Globals.formIsLoading is set around loads and the languages screen so automatic
' ID assignment and refreshes stay off while fields are rebuilt.
Imports System.ComponentModel
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports Newtonsoft.Json.Linq


Partial Public Class MainWindow
    Inherits UserControl
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Handed to EditFormProperties when the properties window is opened.
    ''' </summary>
    Public Property FormProperties As FormProperties

    ''' <summary>
    ''' Maps a position in a fixed list of 32 currencies to its three-letter code; for example index
    ''' 2 gives "EUR" and 31 gives "KRW". Any other value, including a negative index such as -1,
    ''' falls to Case Else and yields an empty string. The result is written to the shared
    ''' currencyResult field before it is returned, so that field also holds the last lookup.
    ''' </summary>
    Private Function getCurrency(ByVal index As Integer) As String
        Select Case index
            Case 0
                currencyResult = "GBP"
            Case 1
                currencyResult = "USD"
            Case 2
                currencyResult = "EUR"
            Case 3
                currencyResult = "CAD"
            Case 4
                currencyResult = "AUD"
            Case 5
                currencyResult = "CHF"
            Case 6
                currencyResult = "DKK"
            Case 7
                currencyResult = "CZK"
            Case 8
                currencyResult = "BGN"
            Case 9
                currencyResult = "BRL"
            Case 10
                currencyResult = "CNY"
            Case 11
                currencyResult = "HKD"
            Case 12
                currencyResult = "HRK"
            Case 13
                currencyResult = "HUF"
            Case 14
                currencyResult = "IDR"
            Case 15
                currencyResult = "ILS"
            Case 16
                currencyResult = "INR"
            Case 17
                currencyResult = "JPY"
            Case 18
                currencyResult = "MXN"
            Case 19
                currencyResult = "MYR"
            Case 20
                currencyResult = "NOK"
            Case 21
                currencyResult = "NZD"
            Case 22
                currencyResult = "PHP"
            Case 23
                currencyResult = "PLN"
            Case 24
                currencyResult = "RON"
            Case 25
                currencyResult = "RUB"
            Case 26
                currencyResult = "SEK"
            Case 27
                currencyResult = "SGD"
            Case 28
                currencyResult = "THB"
            Case 29
                currencyResult = "TRY"
            Case 30
                currencyResult = "ZAR"
            Case 31
                currencyResult = "KRW"
            Case Else
                currencyResult = ""
        End Select
        Return currencyResult
    End Function

    ''' <summary>
    ''' Turns a flag into a label: True gives "Hide" and False gives "Show".
    ''' </summary>
    Private Function SetDefaultVisibility(ByVal val As Boolean) As String
        If val = True Then
            Return "Hide"
        End If
        Return "Show"
    End Function


    ''' <summary>
    ''' Stores the language set that the BtnOpenJson import also replaces.
    ''' </summary>
    Public Sub SetLangauages(jSon As JObject)
        _languageJson = jSon
    End Sub


    ''' <summary>
    ''' Drops unsaved edits after a Yes. The subform ID list is cleared only when no subform control
    ''' is being edited. The breadcrumb is then removed and the host content goes back to the
    ''' control that opened this designer.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As MouseButtonEventArgs) Handles BtnCancel.MouseLeftButtonUp
        Dim result As Integer = MsgBox("Are you sure you want to exit without saving?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Exit")
        If result = MsgBoxResult.Yes Then
            If _subFormControl Is Nothing Then gridSubformIDs.Clear()
            RemoveBreadCrumb(BreadCrumbStackPanel)
            ContentControl.Content = _parentControl
        End If
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles BtnCancel.MouseEnter
        ' Every element wired to this handler must be a Border, since TryCast gives Nothing for
        ' anything else and the next line would then fail.
        Dim myBorder = TryCast(sender, Border)
        myBorder.Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles BtnCancel.MouseLeave
        Dim myBorder = TryCast(sender, Border)
        myBorder.Background = New SolidColorBrush(Colors.Gray)
    End Sub

    ''' <summary>
    ''' Shared hover colour for the blue toolbar buttons; the matching MouseLeave handler restores
    ''' the resting shade.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(ByVal sender As System.Object, ByVal e As MouseEventArgs) Handles BtnAddNewField.MouseEnter, BtnPreviewFormipad.MouseEnter, BtnSaveJson.MouseEnter, BtnOpenJson.MouseEnter, BtnSaveForm.MouseEnter, BtnSaveDraft.MouseEnter, BtnPublish.MouseEnter, BtnEditProperties.MouseEnter, BtnEditLanguages.MouseEnter
        Dim myBorder = TryCast(sender, Border)
        myBorder.Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(ByVal sender As System.Object, ByVal e As MouseEventArgs) Handles BtnAddNewField.MouseLeave, BtnPreviewFormipad.MouseLeave, BtnSaveJson.MouseLeave, BtnOpenJson.MouseLeave, BtnSaveForm.MouseLeave, BtnSaveDraft.MouseLeave, BtnPublish.MouseLeave, BtnEditProperties.MouseLeave, BtnEditLanguages.MouseLeave
        Dim myBorder = TryCast(sender, Border)
        myBorder.Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

#Region "Add new form buttons"

    ''' <summary>
    ''' Each add handler follows the same order: increment id, then pass the InsertComboBox position
    ''' and GetNewID to the matching _formObj method. Some pass extra context: this window, _tag,
    ''' MainFid or MainParentID.
    ''' </summary>
    Private Sub CmdAddress_Click(sender As Object, e As RoutedEventArgs) Handles CmdAddress.Click
        id += 1
        _formObj.AddNewAddress(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    Private Sub CmdAdvanced_Click(sender As Object, e As RoutedEventArgs) Handles CmdAdvanced.Click
        id += 1
        _formObj.AddAdvancedDrawingField(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    Private Sub CmdAudio_Click(sender As Object, e As RoutedEventArgs) Handles CmdAudio.Click
        id += 1
        _formObj.AddNewAudio(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    Private Sub CmdCalculator_Click(sender As Object, e As RoutedEventArgs) Handles CmdCalculator.Click
        id += 1
        _formObj.AddNewCalculator(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    Private Sub CmdCheck_Click(sender As Object, e As RoutedEventArgs) Handles CmdCheck.Click
        id += 1
        _formObj.AddNewCheckBoxGroup(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    Private Sub CmdClock_Click(sender As Object, e As RoutedEventArgs) Handles CmdClock.Click
        id += 1
        _formObj.AddNewTime(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    Private Sub CmdConfigurable_Click(sender As Object, e As RoutedEventArgs) Handles CmdConfigurable.Click
        id += 1
        ' Also passes this window and _tag, which the grid builder receives along with the
        ' position.
        _formObj.AddConfigurableGrid(Me, InsertComboBox.SelectedIndex, _tag, GetNewID)
    End Sub

    Private Sub CmdCurrency_Click(sender As Object, e As RoutedEventArgs) Handles CmdCurrency.Click
        id += 1
        _formObj.AddCurrencyField(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    Private Sub CmdDate_Click(sender As Object, e As RoutedEventArgs) Handles CmdDate.Click
        id += 1
        _formObj.AddNewDateGroup(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    Private Sub CmdDateTime_Click(sender As Object, e As RoutedEventArgs) Handles CmdDateTime.Click
        id += 1
        _formObj.AddNewDateTime(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    Private Sub CmdLabel_Click(sender As Object, e As RoutedEventArgs) Handles CmdLabel.Click
        id += 1
        _formObj.AddNewLabel(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    Private Sub CmdLookup_Click(sender As Object, e As RoutedEventArgs) Handles CmdLookup.Click
        id += 1
        _formObj.AddLookupDropdown(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    Private Sub CmdMemo_Click(sender As Object, e As RoutedEventArgs) Handles CmdMemo.Click
        id += 1
        _formObj.AddNewTextArea(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    Private Sub CmdNumber_Click(sender As Object, e As RoutedEventArgs) Handles CmdNumber.Click
        id += 1
        _formObj.AddNewNumericField(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    Private Sub CmdPassword_Click(sender As Object, e As RoutedEventArgs) Handles CmdPassword.Click
        id += 1
        _formObj.AddNewPassword(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    Private Sub CmdPhoto_Click(sender As Object, e As RoutedEventArgs) Handles CmdPhoto.Click
        id += 1
        _formObj.AddAdditionalPhoto(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    Private Sub CmdPreImage_Click(sender As Object, e As RoutedEventArgs) Handles CmdPreImage.Click
        id += 1
        ' Also passes MainFid, the form ID that the image field is created under.
        _formObj.AddNewEditableImage(InsertComboBox.SelectedIndex, MainFid, GetNewID)
    End Sub

    Private Sub CmdRadio_Click(sender As Object, e As RoutedEventArgs) Handles CmdRadio.Click
        id += 1
        _formObj.AddNewRadioGroup(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    Private Sub CmdSelection_Click(sender As Object, e As RoutedEventArgs) Handles CmdSelection.Click
        id += 1
        ' The flag is set before the add call, so it already holds the dropdown kind while the
        ' field is being created; CmdStandardSelection_Click sets it to True in the same way.
        isStandardSelectDropdown = False
        _formObj.AddNewSelectionBox(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    Private Sub CmdStandardSelection_Click(sender As Object, e As RoutedEventArgs) Handles CmdStandardSelectDropdown.Click
        id += 1
        isStandardSelectDropdown = True
        _formObj.AddNewStandardSelectionBox(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    Private Sub CmdMultiSelectDropdown_Click(sender As Object, e As RoutedEventArgs) Handles CmdMultiSelectDropdown.Click
        id += 1
        _formObj.AddNewMultiSelectionDropdown(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    Private Sub CmdSign_Click(sender As Object, e As RoutedEventArgs) Handles CmdSign.Click
        id += 1
        _formObj.AddNewDocusign(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    Private Sub CmdTextInput_Click(sender As Object, e As RoutedEventArgs) Handles CmdTextInput.Click
        id += 1
        _formObj.AddNewTextBox(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    Private Sub CmdVideo_Click(sender As Object, e As RoutedEventArgs) Handles CmdVideo.Click
        id += 1
        _formObj.AddNewVideo(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    Private Sub CmdDisplayText_Click(sender As Object, e As RoutedEventArgs) Handles CmdDisplayText.Click
        id += 1
        _formObj.AddDisplayTextarea(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    Private Sub CmdSubmit_Click(sender As Object, e As RoutedEventArgs) Handles CmdSubmit.Click
        id += 1
        _formObj.AddNewSubmitButton(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    Private Sub CmdSubform_Click(sender As Object, e As RoutedEventArgs) Handles CmdSubform.Click
        id += 1
        ' Passes this window, MainFid and _tag so the subform field is created with its parent
        ' form's context.
        _formObj.AddNewSubForm(Me, MainFid, InsertComboBox.SelectedIndex, _tag, GetNewID)
    End Sub

    Private Sub CmdPreDocument_Click(sender As Object, e As RoutedEventArgs) Handles CmdPreDocument.Click
        id += 1
        _formObj.AddNewDocument(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    Private Sub CmdDocumentUpload_Click(sender As Object, e As RoutedEventArgs) Handles CmdDocumentUpload.Click
        id += 1
        _formObj.AddNewDocumentUpload(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    Private Sub CmdSummaryText_Click(sender As Object, e As RoutedEventArgs) Handles CmdSummaryText.Click
        id += 1
        ' Summary fields take both MainParentID and MainFid in addition to position and ID;
        ' CmdSummaryNumeric_Click does the same.
        _formObj.AddNewSummaryText(InsertComboBox.SelectedIndex, MainParentID, MainFid, GetNewID)
    End Sub

    Private Sub CmdSummaryNumeric_Click(sender As Object, e As RoutedEventArgs) Handles CmdSummaryNumeric.Click
        id += 1
        _formObj.AddNewSummaryNumeric(InsertComboBox.SelectedIndex, MainParentID, MainFid, GetNewID)
    End Sub

    Private Sub CmdCounter_Click(sender As Object, e As RoutedEventArgs) Handles CmdCounter.Click
        id += 1
        _formObj.AddNewCounter(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    Private Sub CmdHistory_Click(sender As Object, e As RoutedEventArgs) Handles CmdHistory.Click
        id += 1
        _formObj.AddNewHistory(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    Private Sub CmdDatabase_Click(sender As Object, e As RoutedEventArgs) Handles CmdDatabase.Click
        id += 1
        _formObj.AddNewDatabase(InsertComboBox.SelectedIndex, GetNewID)
    End Sub

    ''' <summary>
    ''' Unlike the other add handlers, this one does not touch id. It only sends a request, and the
    ''' template's fields are added later in GotFormStructure.
    ''' </summary>
    Private Sub CmdTemplate_Click(sender As Object, e As RoutedEventArgs) Handles CmdTemplate.Click
        Dim _selTemplate As New SelectTemplate
        ' GetValueOrDefault turns a Nothing dialog result into False, so closing the dialog counts
        ' as a cancel.
        Dim result As Boolean = _selTemplate.ShowDialog.GetValueOrDefault

        If result = True Then
            If _selTemplate.selectedRow IsNot Nothing Then
                Dim templateForm As FormStructureClass = _selTemplate.selectedRow
                Dim formDefinition As New FormStructureClass

                ' serviceAction is a shared field, so it keeps this method value after the call.
                serviceAction = FormMethodForm.Add_new_form_from_template

                formDefinition.Method = serviceAction
                ' A ParentFormID of 0 and the selected template's FormID make up the request,
                ' along with the global security data and company ID.
                formDefinition.ParentFormID = 0
                formDefinition.Security = FormsCreatorServiceConnector.Globals.SecurityData
                formDefinition.FormID = templateForm.FormID
                formDefinition.Active = True
                formDefinition.CompanyID = Globals.CompanyId

                newFormsCreatorService.FormsFunctionsAsync(formDefinition)
                ' The busy indicator stays on until GotFormStructure clears it.
                Me.BusyIndicator.IsBusy = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Takes FormsFunctionsCompletedEventArgs and loads the returned template structure into
    ''' ControlStackPanel. Unlike the file import, ControlStackPanel is not cleared here first.
    ''' </summary>
    Private Sub GotFormStructure(ByVal sender As Object, ByVal e As FormsFunctionsCompletedEventArgs)
        ' AndAlso short-circuits, so e.Result is read only when there is no error and no cancel;
        ' reading Result on a failed async completion throws. An empty FormData is treated like a
        ' failed fetch.
        If e.Error Is Nothing AndAlso Not e.Cancelled AndAlso Not String.IsNullOrEmpty(e.Result.Forms.FormData) Then
            Try
                Dim _thisForm As JObject = JObject.Parse(e.Result.Forms.FormData)
                ' Same arguments as the file import except the last one, which is True here and
                ' False there.
                _readJSON.FillFormCreator(_thisForm, ControlStackPanel, False, Me, False, True, MainFid, Nothing, True)
                Dim _id As Integer = GetNewID()
            Catch ex As Exception
                System.Windows.MessageBox.Show("There was a problem importing the template structure", "Form Creator", MessageBoxButton.OK)
            End Try
        Else
            System.Windows.MessageBox.Show("There was a problem retrieving the template details", "Form Creator", MessageBoxButton.OK)
        End If

        ' Reached on every path, including both message branches, so the indicator set in
        ' CmdTemplate_Click is always cleared.
        BusyIndicator.IsBusy = False
    End Sub

#End Region

#Region "Open, Edit Properties, Edit Languages"

    Private Sub BtnOpenJson_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles BtnOpenJson.MouseLeftButtonUp
        Dim blImport As Boolean = True

        ' Confirmation is asked only when the designer already has items; an empty designer
        ' imports straight away.
        If ControlStackPanel.Items.Count > 0 Then
            Dim result As System.Windows.Forms.DialogResult = System.Windows.Forms.MessageBox.Show("Do you want to remove all current items and import an existing form structure?", "Import Form Structure", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question)
            If result = System.Windows.Forms.DialogResult.No Then blImport = False
        End If

        If blImport Then
            ' The dialog opens with the current form name as the suggested file and only .json
            ' files listed.
            Dim openFileDialog1 As System.Windows.Forms.OpenFileDialog = New System.Windows.Forms.OpenFileDialog With {
             .FileName = TextFormName.Text
         }

            openFileDialog1.Filter = "Json files (*.json)|*.json"
            openFileDialog1.RestoreDirectory = True


            If openFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Dim allJson As String = File.ReadAllText(openFileDialog1.FileName)

                Dim tempFormJSON As JObject
                Try
                    ' Both the ID stripping and the parse sit inside the Try. Any malformed text
                    ' or unexpected structure shows the import message and exits before the
                    ' existing items are cleared.
                    allJson = StripSubFormIds(allJson)
                    tempFormJSON = JObject.Parse(allJson)
                Catch ex As Exception
                    System.Windows.MessageBox.Show("There was a problem importing the form structure", "Form Creator", MessageBoxButton.OK)
                    Exit Sub
                End Try

                'Clear the list
                ControlStackPanel.Items.Clear()

                'Flag to indicate that the form is loading - so things like automatic ID assignments do not kick in
                Globals.formIsLoading = True
                ' Must stay between the two formIsLoading assignments so automatic ID assignment
                ' stays off for the whole import. Items already in ControlStackPanel were removed
                ' once the text was parsed.
                _readJSON.FillFormCreator(tempFormJSON, ControlStackPanel, False, Me, False, True, MainFid, Nothing, False)
                ' Turned off again right after the fill, so later field adds get automatic IDs.
                Globals.formIsLoading = False
                ' The JObject indexer gives Nothing when the file has no "languages" key, so a
                ' file without one clears any languages set earlier.
                _languageJson = tempFormJSON("languages")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets saved subform links inside grid fields so a reloaded form does not carry IDs from the
    ''' saved structure. It walks each property of "form_fields" and keeps only those of type
    ''' configurableGrid or verticalGrid. In their "grid_columns" option it finds each column whose
    ''' type is "subform". For example, a column with default_value 57 and option.tab_id 3 ends up
    ''' with both set to 0. Any structure that does not match these shapes throws, which the caller
    ''' catches.
    ''' </summary>
    Private Function StripSubFormIds(jsonString As String) As String
        Dim obj As JObject = JObject.Parse(jsonString)

        For Each item As JProperty In obj("form_fields").Children
            If item.First("type") = "configurableGrid" Or item.First("type") = "verticalGrid" Then
                'Step through the form and remove the saved sub ids in the structure - these will be filled at the form level on show
                For Each control_option As JProperty In item.Value("option")
                    If control_option.Name = "grid_columns" Then
                        For Each grid As JObject In control_option.Value
                            Dim _type As JToken = grid.Property("type").Value
                            If _type = "subform" Then
                                grid.Property("default_value").Value = 0
                                grid("option")("tab_id") = 0
                            End If
                        Next
                    End If
                Next
            End If
        Next

        ' Reserialized so the caller can parse the cleaned text the same way as an untouched file.
        Return obj.ToString
    End Function

    Private Sub BtnEditLanguages_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles BtnEditLanguages.MouseLeftButtonUp
        'Edit Languages
        Dim _result As List(Of ControlsClass) = ValidateForm(Nothing)
        ' ValidateForm returns Nothing when validation fails, and then the languages screen is not
        ' opened.
        If _result Is Nothing Then Exit Sub
        ' The current structure is built from the validated controls and handed to the Languages
        ' screen below.
        _currStructure = GetJSON(_result, Nothing, False, 0L)
        If _currStructure IsNot Nothing Then
            'Prevent the form refreshing for a second when showing language settings
            Globals.formIsLoading = True
            Dim _langForm As New Languages(Me, ContentControl, Me.BreadCrumbStackPanel, _currStructure)
            ContentControl.Content = _langForm
            ' The breadcrumb points at the Languages control, so navigation can return to it by
            ' name.
            AddBreadCrumb(TextFormName.Text & " Languages", _langForm, BreadCrumbStackPanel, False)
        End If

    End Sub

    Private Sub BtnEditProperties_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles BtnEditProperties.MouseLeftButtonUp
        'Put a window on top of the screen to prevent form refresh happening when fields are edited in the properties window
        Dim newWindow As New Window With {
            .Title = "Edit Form Properties",
            .ResizeMode = ResizeMode.NoResize,
            .WindowStartupLocation = WindowStartupLocation.CenterScreen,
            .Width = 420,
            .Height = 500
        }

        ' The editor gets the FormProperties object held by this window.
        Dim _formProperties As New EditFormProperties(Me.FormProperties)
        newWindow.Content = _formProperties

        ' Show the new window 
        newWindow.ShowDialog()
    End Sub
#End Region


    Private Sub btnPreviewFormipad_Click(sender As Object, e As MouseButtonEventArgs) Handles BtnPreviewFormipad.MouseLeftButtonUp


    End Sub

End Class
