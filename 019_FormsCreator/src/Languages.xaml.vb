Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports CompanyManagementServiceConnector
Imports CompanyManagementServiceConnector.CompanyManagementSvc

''' <summary>
''' Translation screen: two property panels show the selected field of the form JSON in two
''' languages. Edits are kept in CompanyLanguages until Save hands the translated set to the parent
''' window.
''' </summary>
Public Class Languages
    ''' <summary>
    ''' The window this screen stands in for. Both exits put it back as the content of
    ''' _contentControl. Only Save also hands it the translated languages, through SetLangauages.
    ''' </summary>
    Private _parentControl As MainWindow
    ''' <summary>
    ''' This host shows this screen while translating. Setting its Content back to _parentControl is
    ''' the only way this class closes itself, on a confirmed Cancel or on Save.
    ''' </summary>
    Private _contentControl As ContentControl
    ''' <summary>
    ''' The breadcrumb panel passed in by the caller. RemoveBreadCrumb is called on it on both exit
    ''' paths, so the trail drops this screen's entry whichever button closes it.
    ''' </summary>
    Private _breadCrumbStackPanel As StackPanel
    ''' <summary>
    ''' Form definition JSON. It is parsed afresh by each reader and never modified here.
    ''' </summary>
    Private _jSon As String

    Private _testing123 As Boolean

    ''' <summary>
    ''' Index 0 is the original form text (Id 0); the rest are the company's languages, Id 1
    ''' upwards.
    ''' </summary>
    Private Property CompanyLanguages As New ObjectModel.ObservableCollection(Of LanguageClass)

    ''' <summary>
    ''' A single reader shared by the whole screen. LoadItems uses it to build the field list from
    ''' the JSON. Every Update method uses its GetRequiredValue and GetSecurityValue to turn the
    ''' stored required and security strings into checkbox values.
    ''' </summary>
    Dim _readJSON As New FormDesignReadJSON
    ''' <summary>
    ''' Declared WithEvents so that GotLanguages can handle ListlanguagesCompleted. This client
    ''' makes exactly one request, in the constructor, and GotLanguages closes it (or aborts it) at
    ''' the end of its reply, so it is not reused afterwards.
    ''' </summary>
    Private WithEvents newCompanyService As CompanyManagementSvc.CompanyManagementClient = CompanyManagementServiceInstance.GetNewInstance()

    ''' <summary>
    ''' The list item whose panels are shown. It is Nothing until the first selection.
    ''' </summary>
    Private _currentItem As Telerik.Windows.Controls.RadListBoxItem
    ''' <summary>
    ''' The language whose text the left panel currently shows and edits. ReadLeft stores the panel
    ''' into this language's settings. Only LanguageCombo1_SelectionChanged changes it, and it stays
    ''' Nothing until GotLanguages gives the combo its first selection.
    ''' </summary>
    Private _leftLanguage As LanguageClass
    ''' <summary>
    ''' The right-hand counterpart of _leftLanguage. It is set only by
    ''' LanguageCombo2_SelectionChanged, and ReadRight and LoadRight read and write through it.
    ''' </summary>
    Private _rightLanguage As LanguageClass
    ''' <summary>
    ''' Held as Object so SetAsDefault and SetAsLanguage are called late-bound on whichever panel
    ''' type is current.
    ''' </summary>
    Private _leftProperties As Object
    ''' <summary>
    ''' The right panel. Each list selection replaces it with a new instance of the same class as
    ''' the left one, so the two sides never share controls. A failed build sets it to Nothing, and
    ''' the combos then only record their choice.
    ''' </summary>
    Private _rightProperties As Object
    ''' <summary>
    ''' Element id of the shown item. ReadEither and LoadEither find the language setting by it.
    ''' </summary>
    Private _currElementId As Integer

    ''' <summary>
    ''' Construction only stores the references and starts the asynchronous language request. The
    ''' list of fields, the per-language settings and both combos are built later, in GotLanguages,
    ''' so nothing on the screen can be used until the reply arrives.
    ''' </summary>
    Public Sub New(ByVal parentControl As MainWindow, ByVal contentControl As ContentControl, ByVal breadCrumbStackPanel As StackPanel, ByVal jSon As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        _parentControl = parentControl
        _contentControl = contentControl
        _breadCrumbStackPanel = breadCrumbStackPanel
        ' The JSON is kept exactly as received. GetTypes, LoadItems, LoadDefault and LoadLanguages
        ' each parse it again, so every panel load starts from the unmodified original and not
        ' from earlier edits.
        _jSon = jSon

        ' The screen stays busy until ListlanguagesCompleted arrives in GotLanguages, and nothing
        ' is built before that.
        BusyIndicator.IsBusy = True
        ' The call is asynchronous, and the reply is handled by GotLanguages.
        newCompanyService.ListlanguagesAsync(CompanyCredentials)

    End Sub

    ''' <summary>
    ''' The question is asked every time, even when nothing was edited. Answering No leaves the
    ''' screen, the panels and every pending translation exactly as they were.
    ''' </summary>
    Private Sub BtnCancel_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles BtnCancel.MouseLeftButtonUp

        ' A confirmed exit drops every unsaved translation; only Save passes them to the parent.
        Dim result = MsgBox("Are you sure you want to exit without saving?", vbQuestion + vbYesNo, "Exit")
        If result = vbYes Then
            ' Swapping the content back closes this screen without calling SetLangauages. Every
            ' translation in CompanyLanguages is therefore discarded with this instance.
            _contentControl.Content = _parentControl
            ' This is the same breadcrumb removal that Save performs, so both exits leave the
            ' trail in the same state.
            RemoveBreadCrumb(_breadCrumbStackPanel)
        End If

    End Sub

#Region "Button Events"

    ''' <summary>
    ''' Hover colours for the two button borders; leaving restores the resting colour.
    ''' </summary>
    Private Sub CancelButton_MouseEnter(sender As Object, e As Input.MouseEventArgs) Handles BtnCancel.MouseEnter
        ' The cast requires the sender to be a Border. These handlers are wired through Handles to
        ' BtnCancel, so BtnCancel must stay a Border in the markup or the cast throws on hover.
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As Input.MouseEventArgs) Handles BtnCancel.MouseLeave
        ' Gray is Cancel's resting colour. It must match the colour the markup gives the border,
        ' or the button changes shade after the first hover.
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    ''' <summary>
    ''' Despite the Logon name, these two handlers are attached to BtnSaveForm's mouse events and
    ''' only colour the Save button. Like the Cancel handlers, they cast the sender to Border.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As Input.MouseEventArgs) Handles BtnSaveForm.MouseEnter
        ' This lighter blue is shown while the pointer is over Save. The leave handler below
        ' restores the darker resting blue.
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As Input.MouseEventArgs) Handles BtnSaveForm.MouseLeave
        ' This is Save's resting blue, restored when the pointer leaves. As with Cancel, it should
        ' match the markup so hover does not leave a different shade behind.
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

#End Region

    ''' <summary>
    ''' This handler does all of the screen's set-up once the language list arrives. Every later
    ''' step reads the shared CompanyLanguages collection and the list items built here, so the
    ''' order of the calls inside the success branch must be kept.
    ''' </summary>
    Private Sub GotLanguages(sender As Object, e As CompanyManagementSvc.ListlanguagesCompletedEventArgs) Handles newCompanyService.ListlanguagesCompleted

        ' The busy flag is cleared before the outcome is checked. On an error the screen therefore
        ' shows the message box over an empty, usable screen rather than a spinner that never
        ' stops.
        BusyIndicator.IsBusy = False
        ' Success needs no error, a result, and its Success flag. A result that reports failure
        ' falls to the last branch, which lists its error texts one per line.
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            ' Index 0 holds the original form text, with no Id set. Id 0 is what the rest of the
            ' screen treats as the original.
            CompanyLanguages.Add(New LanguageClass() With {.Language = New CompanyManagementSvc.LanguageDetail() With {.LanguageName = "Original"}})
            ' Company languages are numbered 1, 2, 3 and so on, in the order the service returns
            ' them.
            Dim ct = 1
            ' LoadItems must run first, because the loops below build settings from the list items
            ' it creates.
            LoadItems()

            ' Every language gets one setting per list item, keyed by ElementId, so the settings
            ' follow the list order.
            For Each itm In ControlStackPanel.Items
                ' The original gets settings built from the same list as every company language,
                ' so each LanguageClass ends up with the same number of settings in the same
                ' order. GetTypes depends on this, because it indexes settings by position, not by
                ' id.
                CompanyLanguages.Last.LanguageSettings.Add(New LanguageClass.LangSetting() With {.Id = itm.Content.ElementId})
            Next

            ' The languages are taken in the order the service returns them. For example, a reply
            ' listing "French " and then "German" gives French Id 1 and German Id 2, and the
            ' combos show them in that order after Original.
            For Each lang In e.Result.CompanyDetails.Languages
                ' Names are trimmed so they match the keys written on save and compared in
                ' LoadLanguages.
                lang.LanguageName = lang.LanguageName.Trim()
                ' The Id assigned here is what both combo handlers compare to stop the two sides
                ' showing the same translation. Save also uses Id greater than 0 to tell a company
                ' language from the original.
                CompanyLanguages.Add(New LanguageClass() With {.Language = lang, .Id = ct})
                ' This loop is the same one used for the original above, so each company language
                ' starts with one empty setting per list item, keyed by that item's ElementId.
                For Each itm In ControlStackPanel.Items
                    CompanyLanguages.Last.LanguageSettings.Add(New LanguageClass.LangSetting() With {.Id = itm.Content.ElementId})
                Next
                ct += 1
            Next
            ' GetTypes and LoadLanguages need the settings built above. LoadLanguages fills them
            ' from any translations already saved in the form JSON.
            GetTypes()
            LoadLanguages()
            ' The combos get their source only after every language and its saved translations
            ' exist. Selecting index 0 (the original) on each side records both languages while no
            ' panel exists yet.
            LanguageCombo1.ItemsSource = CompanyLanguages
            ' Both combos display the MyName member of each LanguageClass. MyName is not defined
            ' in this class; it is shown as its own member decides.
            LanguageCombo1.DisplayMemberPath = "MyName"
            LanguageCombo1.SelectedItem = LanguageCombo1.Items.Item(0)
            ' Both combos are bound to the same collection instance, so each side selects among
            ' the same LanguageClass objects that Save later walks. Edits made on either side land
            ' in the objects that are written out.
            LanguageCombo2.ItemsSource = CompanyLanguages
            LanguageCombo2.DisplayMemberPath = "MyName"
            LanguageCombo2.SelectedItem = LanguageCombo2.Items.Item(0)

            ' The first field is selected last, so its panels are built with both languages
            ' already set.
            If ControlStackPanel.Items.Count > 0 Then
                ' Setting the selection raises ControlStackPanel_SelectionChanged. That handler
                ' builds both panels, and it finds both languages already set by the combo
                ' assignments above. An empty form list leaves both panels blank.
                ControlStackPanel.SelectedItem = ControlStackPanel.Items.Item(0)
            End If

        ElseIf e.Error IsNot Nothing Then

            ' On a transport or service fault, the whole exception text is shown and nothing is
            ' built. CompanyLanguages stays empty, and no combo or list item is filled.
            MessageBox.Show(e.Error.ToString, "Listing Languages", MessageBoxButton.OK, MessageBoxImage.Error)

        Else

            ' The error texts are joined starting from an empty string, with a line break after
            ' each. For example, errors "A" and "B" show as "A", a newline, "B" and a final
            ' newline.
            MessageBox.Show(e.Result.Errors.Aggregate("", Function(current, term) current + term.ErrorText + vbCrLf), "Listing Languages", MessageBoxButton.OK, MessageBoxImage.Error)

        End If

        ' This flag is cleared whatever the outcome, after both the success path and the two error
        ' paths.
        formIsLoading = False

        ' The client is shut down once its single reply has been handled, whether or not the call
        ' succeeded.
        Try
            newCompanyService.Close()
        Catch ex As Exception
            ' When Close throws, for example on a channel that has already faulted, Abort tears
            ' the channel down instead, so that cleanup never raises out of the event handler.
            newCompanyService.Abort()
        End Try

    End Sub

    ''' <summary>
    ''' Every setting in every language, including the original, is stamped with its field's type
    ''' string. The value is copied from form_fields in the JSON, not read from the list item's
    ''' control.
    ''' </summary>
    Private Sub GetTypes()

        ' The JSON is parsed once here and reused for every language, because each language walks
        ' the same form_fields entries in the same order.
        Dim item = JObject.Parse(_jSon)

        For Each lng As LanguageClass In CompanyLanguages
            Dim ct = 0
            ' Settings are matched to form_fields by position, so setting ct gets the type of the
            ' ct-th entry. The list must therefore hold one item per form_fields entry, in the
            ' same order. If there are more fields than settings, this throws.
            For Each itm As JProperty In item("form_fields").Children()
                ' itm.First is the field's object, and indexing it by "type" gives the stored
                ' type. For example, the third form_fields entry sets LanguageSettings(2).MyType
                ' for each language.
                lng.LanguageSettings(ct).MyType = itm.First("type")
                ct += 1
            Next
        Next

    End Sub

    ''' <summary>
    ''' One list item is built per form field inside ControlStackPanel, using FillFormCreator.
    ''' GotLanguages relies on these items existing before it builds any settings, and their
    ''' ElementId values become the setting keys.
    ''' </summary>
    Private Sub LoadItems()

        Dim item = JObject.Parse(_jSon)
        _readJSON.FillFormCreator(item, ControlStackPanel, False, Nothing, True, False, 0, Nothing, False)

    End Sub

#Region "Loading Language"

    ''' <summary>
    ''' This is the central switch of the screen. It saves the outgoing field's edits on both sides,
    ''' creates two new panels of the incoming field's class, fills both from the original, and then
    ''' overlays each side's translation.
    ''' </summary>
    Private Sub ControlStackPanel_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles ControlStackPanel.SelectionChanged

        ' A selection cleared to Nothing changes nothing. _currentItem, _currElementId and both
        ' panels keep their values, so a later switch still saves to the right field.
        If ControlStackPanel.SelectedItem IsNot Nothing Then
            ' Before switching, the outgoing item's panel text is written back into both
            ' languages. This is skipped on the first selection, when nothing is shown yet.
            If _currentItem IsNot Nothing Then
                If _leftLanguage IsNot Nothing Then
                    ReadLeft()
                End If
                If _rightLanguage IsNot Nothing Then
                    ReadRight()
                End If
            End If
            ' _currElementId changes only after the outgoing item's edits were saved above,
            ' because ReadEither looks up its setting by this id.
            _currentItem = ControlStackPanel.SelectedItem
            ' The list item's Content is the field control built by LoadItems. Its ElementId is
            ' both the form_fields key that LoadDefault matches and the setting Id that ReadEither
            ' and LoadEither look up.
            _currElementId = _currentItem.Content.ElementId
            Try
                ' The panel class is chosen to match the class of the field control's own
                ' MyProperties. That class decides which Update method can fill the panel and
                ' which branch of ReadEither and LoadEither applies to it.
                If TypeOf _currentItem.Content.MyProperties Is CalculatorProperties Then
                    ' Each side gets its own instance, so typing in one panel never changes the
                    ' other. Every branch below follows the same pattern.
                    _leftProperties = New CalculatorProperties
                    _rightProperties = New CalculatorProperties
                ElseIf TypeOf _currentItem.Content.MyProperties Is ConfigurableGridProperties Then
                    _leftProperties = New ConfigurableGridProperties
                    _rightProperties = New ConfigurableGridProperties
                ElseIf TypeOf _currentItem.Content.MyProperties Is CurrencyProperties Then
                    _leftProperties = New CurrencyProperties
                    _rightProperties = New CurrencyProperties
                ElseIf TypeOf _currentItem.Content.MyProperties Is DocumentProperties Then
                    _leftProperties = New DocumentProperties
                    _rightProperties = New DocumentProperties
                ElseIf TypeOf _currentItem.Content.MyProperties Is EditPreLoadedImageProperties Then
                    _leftProperties = New EditPreLoadedImageProperties
                    _rightProperties = New EditPreLoadedImageProperties
                ElseIf TypeOf _currentItem.Content.MyProperties Is LoopupDropdownProperties Then
                    _leftProperties = New LoopupDropdownProperties
                    _rightProperties = New LoopupDropdownProperties
                ElseIf TypeOf _currentItem.Content.MyProperties Is SelectionProperties Then
                    ' Both selection panels are created with the constructor argument False, so
                    ' the two sides start out the same.
                    _leftProperties = New SelectionProperties(False)
                    _rightProperties = New SelectionProperties(False)
                ElseIf TypeOf _currentItem.Content.MyProperties Is Simple Then
                    _leftProperties = New Simple
                    _rightProperties = New Simple
                ElseIf TypeOf _currentItem.Content.MyProperties Is SimpleLargeDefault Then
                    _leftProperties = New SimpleLargeDefault
                    _rightProperties = New SimpleLargeDefault
                ElseIf TypeOf _currentItem.Content.MyProperties Is SummaryProperties Then
                    _leftProperties = New SummaryProperties
                    _rightProperties = New SummaryProperties
                ElseIf TypeOf _currentItem.Content.MyProperties Is DatabaseProperties Then
                    _leftProperties = New DatabaseProperties
                    _rightProperties = New DatabaseProperties
                End If

                ' Both panels are first filled from the original field, then overlaid, so
                ' untranslated parts show the original values.
                LoadDefault(True, True)
                ' Id 0 is the original, and its panel shows only the form JSON values. Any other
                ' language switches the panel with SetAsLanguage and overlays that language's
                ' stored text. If either language were Nothing here, the exception would be
                ' swallowed by the Catch below and neither panel would be shown.
                If _leftLanguage.Id = 0 Then
                    ' The original side gets no overlay. It shows exactly what LoadDefault put
                    ' into it from the form JSON, in whatever state SetAsDefault leaves the
                    ' panel's controls.
                    _leftProperties.SetAsDefault()
                Else
                    _leftProperties.SetAsLanguage()
                    ' The overlay is read by _currElementId, which was already switched to the
                    ' incoming item above. The stored translation therefore lands on the field
                    ' that is now shown.
                    LoadLeft()
                End If
                If _rightLanguage.Id = 0 Then
                    _rightProperties.SetAsDefault()
                Else
                    _rightProperties.SetAsLanguage()
                    LoadRight()
                End If

                ' The panels are put on screen only after both are fully built. Any exception
                ' above reaches the Catch before this point, so a half-filled panel is never
                ' displayed.
                PropertyControl.Content = _leftProperties
                PropertyControl2.Content = _rightProperties

            Catch ex As Exception
                ' With both panels Nothing, the combo handlers only record a newly chosen language
                ' and rebuild nothing. On the next switch ReadEither matches no type branch for
                ' Nothing, so no edits are stored for this item.
                _leftProperties = Nothing
                _rightProperties = Nothing
                PropertyControl.Content = Nothing
                PropertyControl2.Content = Nothing
            End Try

        End If

    End Sub

#Region "Loading Default to Both Lanauges"

    ''' <summary>
    ''' Fills the left and/or right panel from the field's entry in the form JSON, i.e. the original
    ''' text. Types not listed below leave the panel as it was.
    ''' </summary>
    Private Sub LoadDefault(left As Boolean, right As Boolean)

        ' The JSON is parsed on every call. Refilling a side therefore always resets it to the
        ' original values, even after the user has typed a translation into it.
        Dim item = JObject.Parse(_jSon)

        ' Every field entry is visited, but at most one matches the shown item. Entries for other
        ' fields are skipped without being read.
        For Each itm As JProperty In item("form_fields").Children()
            ' form_fields keys are element ids as text, and only the entry for the shown item is
            ' applied.
            If itm.Name.Equals(_currentItem.Content.ElementId.ToString) Then
                ' The stored type picks the Update method. That method casts the panel to one
                ' class, so the class chosen in SelectionChanged must match the type. A mismatch
                ' throws InvalidCastException, which SelectionChanged's Catch turns into two empty
                ' panels.
                If itm.First("type") = "formLabel" Then
                    ' The two flags let a single side be refilled. A language combo change refills
                    ' only its own side, so the other panel's unsaved text is not lost.
                    If left = True Then UpdateFormLabel(_leftProperties, itm)
                    If right = True Then UpdateFormLabel(_rightProperties, itm)
                ElseIf itm.First("type") = "input" Then
                    If left = True Then UpdateInput(_leftProperties, itm)
                    If right = True Then UpdateInput(_rightProperties, itm)
                ElseIf itm.First("type") = "textarea" Then
                    If left = True Then UpdateTextArea(_leftProperties, itm)
                    If right = True Then UpdateTextArea(_rightProperties, itm)
                ElseIf itm.First("type") = "address" Then
                    If left = True Then UpdateAddress(_leftProperties, itm)
                    If right = True Then UpdateAddress(_rightProperties, itm)
                ElseIf itm.First("type") = "documentupload" Then
                    If left = True Then UpdateUploadDocument(_leftProperties, itm)
                    If right = True Then UpdateUploadDocument(_rightProperties, itm)
                ElseIf itm.First("type") = "document" Then
                    If left = True Then UpdateDocument(_leftProperties, itm)
                    If right = True Then UpdateDocument(_rightProperties, itm)
                ElseIf itm.First("type") = "selectGroup" Then
                    If left = True Then UpdateSelectionBox(_leftProperties, itm)
                    If right = True Then UpdateSelectionBox(_rightProperties, itm)
                ElseIf itm.First("type") = "multiSelectGroup" Then
                    If left = True Then UpdateMultiSelect(_leftProperties, itm)
                    If right = True Then UpdateMultiSelect(_rightProperties, itm)
                ElseIf itm.First("type") = "checkGroup" Then
                    If left = True Then UpdateCheckGroup(_leftProperties, itm)
                    If right = True Then UpdateCheckGroup(_rightProperties, itm)
                ElseIf itm.First("type") = "radioGroup" Then
                    If left = True Then UpdateRadioGroup(_leftProperties, itm)
                    If right = True Then UpdateRadioGroup(_rightProperties, itm)
                ElseIf itm.First("type") = "dateGroup" Then
                    If left = True Then UpdateDateGroup(_leftProperties, itm)
                    If right = True Then UpdateDateGroup(_rightProperties, itm)
                ElseIf itm.First("type") = "datetime" Then
                    If left = True Then UpdateDateTime(_leftProperties, itm)
                    If right = True Then UpdateDateTime(_rightProperties, itm)
                ElseIf itm.First("type") = "time" Then
                    If left = True Then UpdateTime(_leftProperties, itm)
                    If right = True Then UpdateTime(_rightProperties, itm)
                ElseIf itm.First("type") = "password" Then
                    If left = True Then UpdatePassword(_leftProperties, itm)
                    If right = True Then UpdatePassword(_rightProperties, itm)
                ElseIf itm.First("type") = "image" Then
                    If left = True Then UpdateImage(_leftProperties, itm)
                    If right = True Then UpdateImage(_rightProperties, itm)
                ElseIf itm.First("type") = "editableImage" Then
                    If left = True Then UpdateEditableImage(_leftProperties, itm)
                    If right = True Then UpdateEditableImage(_rightProperties, itm)
                ElseIf itm.First("type") = "docusign" Then
                    If left = True Then UpdateSign(_leftProperties, itm)
                    If right = True Then UpdateSign(_rightProperties, itm)
                ElseIf itm.First("type") = "video" Then
                    If left = True Then UpdateVideo(_leftProperties, itm)
                    If right = True Then UpdateVideo(_rightProperties, itm)
                ElseIf itm.First("type") = "audio" Then
                    If left = True Then UpdateAudio(_leftProperties, itm)
                    If right = True Then UpdateAudio(_rightProperties, itm)
                ElseIf itm.First("type") = "calculator" Then
                    If left = True Then UpdateCalulator(_leftProperties, itm)
                    If right = True Then UpdateCalulator(_rightProperties, itm)
                ElseIf itm.First("type") = "numeric" Then
                    If left = True Then UpdateNumeric(_leftProperties, itm)
                    If right = True Then UpdateNumeric(_rightProperties, itm)
                ElseIf itm.First("type") = "displaytext" Then
                    If left = True Then UpdateDisplayText(_leftProperties, itm)
                    If right = True Then UpdateDisplayText(_rightProperties, itm)
                ElseIf itm.First("type") = "currency" Then
                    If left = True Then UpdateCurrency(_leftProperties, itm)
                    If right = True Then UpdateCurrency(_rightProperties, itm)
                ElseIf itm.First("type") = "advancedDrawing" Then
                    If left = True Then UpdateAdvanedDrawingControl(_leftProperties, itm)
                    If right = True Then UpdateAdvanedDrawingControl(_rightProperties, itm)
                ElseIf itm.First("type") = "configurableGrid" Or itm.First("type") = "verticalGrid" Then
                    If left = True Then UpdateConfigGrid(_leftProperties, itm)
                    If right = True Then UpdateConfigGrid(_rightProperties, itm)
                ElseIf itm.First("type") = "lookupDropdown" Then
                    If left = True Then UpdateLookup(_leftProperties, itm)
                    If right = True Then UpdateLookup(_rightProperties, itm)
                ElseIf itm.First("type") = "subform" Then
                    If left = True Then UpdateSubform(_leftProperties, itm)
                    If right = True Then UpdateSubform(_rightProperties, itm)
                ElseIf itm.First("type") = "summarynumeric" Then
                    If left = True Then UpdateSummaryNumber(_leftProperties, itm)
                    If right = True Then UpdateSummaryNumber(_rightProperties, itm)
                ElseIf itm.First("type") = "summarytext" Then
                    If left = True Then UpdateSummaryText(_leftProperties, itm)
                    If right = True Then UpdateSummaryText(_rightProperties, itm)
                ElseIf itm.First("type") = "databaseItem" Then
                    If left = True Then UpdateDatabaseItem(_leftProperties, itm)
                    If right = True Then UpdateDatabaseItem(_rightProperties, itm)
                End If
            End If
        Next

    End Sub

    Private Sub UpdateFormLabel(prop As Object, itm As JProperty)

        ' This is a Simple panel with the rows a label does not use collapsed to zero height.
        With CType(prop, Simple)
            ' The icon is loaded from the Images\Creator folder under the directory the executable
            ' was started from, found through StartupPath. Every Update method builds its icon
            ' path this way.
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Basic\Label.png"))
            .TypeTextBlock.Text = "Label"
            .LabelTextBox.TextWrapping = TextWrapping.Wrap
            .AcceptRow.Height = New GridLength(0)
            .DefaultRow.Height = New GridLength(0)
            .RequiredRow.Height = New GridLength(0)
            .SecurityRow.Height = New GridLength(0)
            .ReadOnlyRow.Height = New GridLength(0)

            ' Here itm.Value and itm.First both give the field's JSON object, so the two forms
            ' read keys from the same object. A missing label converts to Nothing and leaves the
            ' box empty.
            .LabelTextBox.Text = itm.Value("label")
            ' required and security must be present on the field, because ToString on a missing
            ' key throws.
            .RequiredCheckBox.IsChecked = _readJSON.GetRequiredValue(itm.First("required").ToString)
            ' Both flags are loaded even though their rows are collapsed for labels, so the panel
            ' holds the original values whether or not they are visible.
            .SecurityCheckBox.IsChecked = _readJSON.GetSecurityValue(itm.First("security").ToString)
            ' JObject returns Nothing for a missing key, so the tooltip box is ticked only when
            ' the field has a tooltip. LoadEither and ReadEither both depend on this box.
            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If

        End With

    End Sub

    ''' <summary>
    ''' Only the label is loaded. No tooltip is read, so the tooltip box stays as the new panel
    ''' created it. LoadEither and ReadEither then touch a database item's tooltip only if that box
    ''' is ticked.
    ''' </summary>
    Private Sub UpdateDatabaseItem(prop As Object, itm As JProperty)

        With CType(prop, DatabaseProperties)
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Advanced\Database.png"))
            .TypeTextBlock.Text = "Database Item"

            .LabelTextBox.Text = itm.Value("label")

            .currentDataTableID = Nothing

        End With

    End Sub

    ''' <summary>
    ''' A text box panel shows the restriction and rule rows that the label layout leaves out, and
    ''' hides only the accept row.
    ''' </summary>
    Private Sub UpdateInput(prop As Object, itm As JProperty)

        With CType(prop, Simple)
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Basic\TextInput.png"))
            .TypeTextBlock.Text = "Text Box"
            .AcceptRow.Height = New GridLength(0)
            .RestrictRow.Height = GridLength.Auto
            .RuleRow.Height = GridLength.Auto


            .LabelTextBox.Text = itm.Value("label")
            .RequiredCheckBox.IsChecked = _readJSON.GetRequiredValue(itm.First("required").ToString)
            .SecurityCheckBox.IsChecked = _readJSON.GetSecurityValue(itm.First("security").ToString)
            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If
            ' The original default fills DefaultTextBox. Because ReadEither stores that box as
            ' Description for Simple panels, the default of an input becomes part of each
            ' translation.
            .DefaultTextBox.Text = itm.Value("default_value")
            If itm.Value("rule") IsNot Nothing Then
                ' rule, when present, sets the length limit of the input. A field without a rule
                ' keeps the panel's own starting value.
                .LengthNumericUpDown.Value = itm.Value("rule")
            End If
            ' Validation settings are optional. A failure here is swallowed, so the read-only flag
            ' below still loads.
            Try
                If itm.First("inputValidation") IsNot Nothing Then
                    ' The stored inputValidation token is converted to Boolean for the checkbox.
                    ' The type combo is searched only when that converts to True.
                    .IncludeInputValidation.IsChecked = itm.First("inputValidation")
                    If .IncludeInputValidation.IsChecked Then
                        For Each cmbItem As ComboBoxItem In .InputValidationComboBox.Items
                            ' The stored inputValidationType is matched against each item's Tag
                            ' string.
                            If cmbItem.Tag.Equals(itm.First("inputValidationType").ToString) Then
                                .InputValidationComboBox.SelectedItem = cmbItem
                            End If
                        Next
                    End If
                End If
            Catch ex As Exception

            End Try


            ' isReadOnly is present only on some fields. When it is missing, the box keeps the
            ' panel's own initial state.
            If itm.First("isReadOnly") IsNot Nothing Then
                .IsReadOnlyCheckBox.IsChecked = itm.First("isReadOnly")
            End If

        End With

    End Sub

    ''' <summary>
    ''' The memo panel hides its browser preview and edit button. LoadEither's NavigateToString call
    ''' runs only when the edit button is visible, so memo translations never re-render the browser.
    ''' </summary>
    Private Sub UpdateTextArea(prop As Object, itm As JProperty)

        With CType(prop, SimpleLargeDefault)
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Basic\Memo.png"))
            .TypeTextBlock.Text = "Memo"
            .AcceptRow.Height = New GridLength(0)
            .DefaultBrowser.Visibility = Visibility.Hidden
            .EditTextButton.Visibility = Visibility.Hidden

            .LabelTextBox.Text = itm.Value("label")
            .RequiredCheckBox.IsChecked = _readJSON.GetRequiredValue(itm.First("required").ToString)
            .SecurityCheckBox.IsChecked = _readJSON.GetSecurityValue(itm.First("security").ToString)
            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If
            ' The original default text goes into DefaultTextBox. ReadEither stores this box as
            ' Description for SimpleLargeDefault panels, so a memo's default is translated per
            ' language.
            .DefaultTextBox.Text = itm.Value("default_value")

            If itm.First("isReadOnly") IsNot Nothing Then
                .IsReadOnlyCheckBox.IsChecked = itm.First("isReadOnly")
            End If

        End With

    End Sub

    ''' <summary>
    ''' An address uses the Simple panel with the accept and read-only rows collapsed. Its
    ''' default_value is loaded, so ReadEither stores it as Description like an input's.
    ''' </summary>
    Private Sub UpdateAddress(prop As Object, itm As JProperty)

        With CType(prop, Simple)
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Address\Address.png"))
            .TypeTextBlock.Text = "Address"
            .AcceptRow.Height = New GridLength(0)
            .ReadOnlyRow.Height = New GridLength(0)

            .LabelTextBox.Text = itm.Value("label")
            .RequiredCheckBox.IsChecked = _readJSON.GetRequiredValue(itm.First("required").ToString)
            .SecurityCheckBox.IsChecked = _readJSON.GetSecurityValue(itm.First("security").ToString)
            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If
            .DefaultTextBox.Text = itm.Value("default_value")

        End With

    End Sub

    ''' <summary>
    ''' The upload panel collapses the default, read-only, required and security rows, yet still
    ''' loads their values. The default text is therefore stored as Description by ReadEither even
    ''' though it is not visible.
    ''' </summary>
    Private Sub UpdateUploadDocument(prop As Object, itm As JProperty)

        With CType(prop, Simple)
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Media\FileUpload.png"))
            .TypeTextBlock.Text = "Document Upload"
            .AcceptRow.Height = New GridLength(0)
            .DefaultRow.Height = New GridLength(0)
            .ReadOnlyRow.Height = New GridLength(0)
            .RequiredRow.Height = New GridLength(0)
            .SecurityRow.Height = New GridLength(0)

            .LabelTextBox.Text = itm.Value("label")
            .RequiredCheckBox.IsChecked = _readJSON.GetRequiredValue(itm.First("required").ToString)
            .SecurityCheckBox.IsChecked = _readJSON.GetSecurityValue(itm.First("security").ToString)
            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If
            .DefaultTextBox.Text = itm.Value("default_value")

        End With

    End Sub

    ''' <summary>
    ''' Document fields keep the description inside option rather than default_value. The
    ''' description is loaded into DefaultTextBox, where ReadEither and LoadEither treat it as the
    ''' translatable Description.
    ''' </summary>
    Private Sub UpdateDocument(prop As Object, itm As JProperty)

        With CType(prop, DocumentProperties)
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Media\doc.png"))
            .TypeTextBlock.Text = "Document"

            .LabelTextBox.Text = itm.Value("label")
            .RequiredCheckBox.IsChecked = _readJSON.GetRequiredValue(itm.First("required").ToString)
            .SecurityCheckBox.IsChecked = _readJSON.GetSecurityValue(itm.First("security").ToString)
            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If

            ' Document fields keep id, name and description in option. All three must be present,
            ' and id must parse as an integer.
            Dim docProp As JObject = itm.First("option")

            ' CInt converts the id text, so "42" gives 42. Text that is not a number makes CInt
            ' throw, and SelectionChanged then clears both panels.
            .DocumentId = CInt(docProp("id").ToString)
            .DocumentName = docProp("name").ToString
            .DefaultTextBox.Text = docProp("description").ToString

        End With

    End Sub

    ''' <summary>
    ''' A selection box fills one row per select child and hides the default combo. ReadEither later
    ''' stores each row's SelectionTextBox text as that language's Rows, in row order.
    ''' </summary>
    Private Sub UpdateSelectionBox(prop As Object, itm As JProperty)

        With CType(prop, SelectionProperties)
            .LabelTextBox.Text = itm.Value("label")
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Selection\Selection.png"))
            .TypeTextBlock.Text = "Selection Box"
            ' The default combo is hidden for selection boxes. Its rows are still created, but no
            ' default index is chosen here, unlike the radio group.
            .DefaultCombo.Visibility = Visibility.Hidden

            .RequiredCheckBox.IsChecked = _readJSON.GetRequiredValue(itm.First("required").ToString)
            .SecurityCheckBox.IsChecked = _readJSON.GetSecurityValue(itm.First("security").ToString)
            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If

            If itm.Value("rule") IsNot Nothing Then
                .LengthNumericUpDown.Value = itm.Value("rule")
                ' A rule above 0 also ticks the length option; 0 leaves it off.
                If .LengthNumericUpDown.Value > 0 Then
                    .LengthOption.IsChecked = True
                End If
            End If

            Dim ct As Integer = 0
            ' The row count is set to 0 before counting, so the final value equals the number of
            ' select children found. For example, three select children end with RowsNumericUpDown
            ' at 3.
            .RowsNumericUpDown.Value = 0
            ' Only children of type select become rows. ct indexes the row panel by their order
            ' among those.
            For Each itm2 As JObject In itm.First("child")
                If itm2.Property("type").Value = "select" Then
                    ' Raising the counter has to create the next row, since Children(ct) is read
                    ' straight after it.
                    .RowsNumericUpDown.Value += 1
                    ' The rows are filled in order. For example, children [select "Yes", a
                    ' non-select child, select "No"] put "Yes" in row 0 and "No" in row 1, and the
                    ' non-select child is skipped.
                    CType(.RowsStackPanel.Children(ct), SingleSelectionItem).SelectionTextBox.Text = itm2.Property("label").Value
                    ct += 1
                End If
            Next

        End With

    End Sub

    ''' <summary>
    ''' The multi-select filler follows the same pattern as the selection box. It differs in the
    ''' icon, the type text, the hidden selection-logic control, and which child type produces rows.
    ''' </summary>
    Private Sub UpdateMultiSelect(prop As Object, itm As JProperty)

        With CType(prop, SelectionProperties)
            .LabelTextBox.Text = itm.Value("label")
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Selection\CheckMark.png"))
            .TypeTextBlock.Text = "Multi-Select Dropdown"
            .MyConditionalLogic.HasSelectionLogic.Visibility = Visibility.Hidden
            .DefaultCombo.Visibility = Visibility.Hidden


            .RequiredCheckBox.IsChecked = _readJSON.GetRequiredValue(itm.First("required").ToString)
            .SecurityCheckBox.IsChecked = _readJSON.GetSecurityValue(itm.First("security").ToString)
            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If

            If itm.Value("rule") IsNot Nothing Then
                .LengthNumericUpDown.Value = itm.Value("rule")
                If .LengthNumericUpDown.Value > 0 Then
                    .LengthOption.IsChecked = True
                End If
            End If

            Dim ct As Integer = 0
            .RowsNumericUpDown.Value = 0
            For Each itm2 As JObject In itm.First("child")
                ' For this type, rows come only from children whose type is multiSelectGroup.
                If itm2.Property("type").Value = "multiSelectGroup" Then
                    .RowsNumericUpDown.Value += 1
                    CType(.RowsStackPanel.Children(ct), SingleSelectionItem).SelectionTextBox.Text = itm2.Property("label").Value
                    ct += 1
                End If
            Next

        End With

    End Sub

    ''' <summary>
    ''' A checkbox group loads only its label, flags and tooltip. Its options are not loaded into
    ''' the Simple panel, so ReadEither stores only Text, Description and Tooltip for it.
    ''' </summary>
    Private Sub UpdateCheckGroup(prop As Object, itm As JProperty)

        With CType(prop, Simple)
            .LabelTextBox.Text = itm.Value("label")
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Selection\Check.png"))
            .TypeTextBlock.Text = "Checkbox Selection"
            .DefaultRow.Height = New GridLength(0)
            .AcceptRow.Height = New GridLength(0)
            .ReadOnlyRow.Height = New GridLength(0)

            .RequiredCheckBox.IsChecked = _readJSON.GetRequiredValue(itm.First("required").ToString)
            .SecurityCheckBox.IsChecked = _readJSON.GetSecurityValue(itm.First("security").ToString)
            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If

        End With

    End Sub

    ''' <summary>
    ''' A radio group follows the selection box pattern, but keeps DefaultCombo visible and selects
    ''' the original default in it by label.
    ''' </summary>
    Private Sub UpdateRadioGroup(prop As Object, itm As JProperty)

        With CType(prop, SelectionProperties)
            .LabelTextBox.Text = itm.Value("label")
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Selection\Radio.png"))
            .TypeTextBlock.Text = "Radio Selection"
            .MyConditionalLogic.HasSelectionLogic.Visibility = Visibility.Hidden

            .RequiredCheckBox.IsChecked = _readJSON.GetRequiredValue(itm.First("required").ToString)
            .SecurityCheckBox.IsChecked = _readJSON.GetSecurityValue(itm.First("security").ToString)
            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If

            If itm.Value("rule") IsNot Nothing Then
                .LengthNumericUpDown.Value = itm.Value("rule")
                If .LengthNumericUpDown.Value > 0 Then
                    .LengthOption.IsChecked = True
                End If
            End If

            Dim ct As Integer = 0
            .RowsNumericUpDown.Value = 0
            For Each itm2 As JObject In itm.First("child")
                If itm2.Property("type").Value = "select" Then
                    .RowsNumericUpDown.Value += 1
                    CType(.RowsStackPanel.Children(ct), SingleSelectionItem).SelectionTextBox.Text = itm2.Property("label").Value
                    ' The default option is matched by label. Its position among the select
                    ' children becomes DefaultCombo's index, e.g. a default equal to the second
                    ' option's label selects index 1.
                    If itm.Value("default_value") IsNot Nothing AndAlso Not String.IsNullOrEmpty(itm.Value("default_value").ToString) AndAlso itm.Value("default_value").ToString = itm2.Property("label").Value Then
                        ' The index written here is ct before it is incremented, which is the
                        ' option's position among the select children counted so far.
                        .DefaultCombo.SelectedIndex = ct
                    End If
                    ct += 1
                End If
            Next

        End With

    End Sub

    ''' <summary>
    ''' Date, date-time and time share the same shape: a Simple panel with the accept and default
    ''' rows collapsed, the common flags, an optional tooltip and the read-only flag. Only the icon
    ''' and type text differ.
    ''' </summary>
    Private Sub UpdateDateGroup(prop As Object, itm As JProperty)

        With CType(prop, Simple)
            .LabelTextBox.Text = itm.Value("label")
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Date\Date.png"))
            .TypeTextBlock.Text = "Date"
            .AcceptRow.Height = New GridLength(0)
            .DefaultRow.Height = New GridLength(0)

            .RequiredCheckBox.IsChecked = _readJSON.GetRequiredValue(itm.First("required").ToString)
            .SecurityCheckBox.IsChecked = _readJSON.GetSecurityValue(itm.First("security").ToString)
            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If

            If itm.First("isReadOnly") IsNot Nothing Then
                .IsReadOnlyCheckBox.IsChecked = itm.First("isReadOnly")
            End If

        End With

    End Sub

    ''' <summary>
    ''' This is the same layout as the date field, with a different icon and type text.
    ''' </summary>
    Private Sub UpdateDateTime(prop As Object, itm As JProperty)

        With CType(prop, Simple)
            .LabelTextBox.Text = itm.Value("label")
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Date\DateTime.png"))
            .TypeTextBlock.Text = "Date & Time"
            .AcceptRow.Height = New GridLength(0)
            .DefaultRow.Height = New GridLength(0)

            .RequiredCheckBox.IsChecked = _readJSON.GetRequiredValue(itm.First("required").ToString)
            .SecurityCheckBox.IsChecked = _readJSON.GetSecurityValue(itm.First("security").ToString)
            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If

            If itm.First("isReadOnly") IsNot Nothing Then
                .IsReadOnlyCheckBox.IsChecked = itm.First("isReadOnly")
            End If

        End With

    End Sub

    ''' <summary>
    ''' This is the same layout as the date field, with a clock icon.
    ''' </summary>
    Private Sub UpdateTime(prop As Object, itm As JProperty)

        With CType(prop, Simple)
            .LabelTextBox.Text = itm.Value("label")
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Date\Clock.png"))
            .TypeTextBlock.Text = "Time"
            .AcceptRow.Height = New GridLength(0)
            .DefaultRow.Height = New GridLength(0)

            .RequiredCheckBox.IsChecked = _readJSON.GetRequiredValue(itm.First("required").ToString)
            .SecurityCheckBox.IsChecked = _readJSON.GetSecurityValue(itm.First("security").ToString)
            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If

            If itm.First("isReadOnly") IsNot Nothing Then
                .IsReadOnlyCheckBox.IsChecked = itm.First("isReadOnly")
            End If

        End With

    End Sub

    ''' <summary>
    ''' A password shows its default row, so its default_value is loaded and later stored as a
    ''' translatable Description, like an input's.
    ''' </summary>
    Private Sub UpdatePassword(prop As Object, itm As JProperty)

        With CType(prop, Simple)
            .LabelTextBox.Text = itm.Value("label")
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Advanced\Password.png"))
            .TypeTextBlock.Text = "Password"
            .AcceptRow.Height = New GridLength(0)
            .ReadOnlyRow.Height = New GridLength(0)

            .RequiredCheckBox.IsChecked = _readJSON.GetRequiredValue(itm.First("required").ToString)
            .SecurityCheckBox.IsChecked = _readJSON.GetSecurityValue(itm.First("security").ToString)
            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If
            .DefaultTextBox.Text = itm.Value("default_value")

        End With

    End Sub

    ''' <summary>
    ''' Photos collapse the accept, default and read-only rows, and load only the label, the flags
    ''' and the tooltip.
    ''' </summary>
    Private Sub UpdateImage(prop As Object, itm As JProperty)

        With CType(prop, Simple)
            .LabelTextBox.Text = itm.Value("label")
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Media\Photo.png"))
            .TypeTextBlock.Text = "Photos"
            .AcceptRow.Height = New GridLength(0)
            .DefaultRow.Height = New GridLength(0)
            .ReadOnlyRow.Height = New GridLength(0)

            .RequiredCheckBox.IsChecked = _readJSON.GetRequiredValue(itm.First("required").ToString)
            .SecurityCheckBox.IsChecked = _readJSON.GetSecurityValue(itm.First("security").ToString)
            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If

        End With

    End Sub

    ''' <summary>
    ''' The editable-image panel is filled without collapsing any rows. Its label and tooltip are
    ''' what ReadEither stores for this type.
    ''' </summary>
    Private Sub UpdateEditableImage(prop As Object, itm As JProperty)

        With CType(prop, EditPreLoadedImageProperties)

            .LabelTextBox.Text = itm.Value("label")
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Media\PreImage.png"))
            .TypeTextBlock.Text = "Edit Pre Defined Image"
            ' default_value holds the image id here. A value above 0 means an image exists, and
            ' the download button is shown.
            .MyImageId = itm.Value("default_value")
            ' An id of 0 or less leaves BtnDownload in whatever visibility the new panel starts
            ' with.
            If .MyImageId > 0 Then
                .BtnDownload.Visibility = Visibility.Visible
            End If

            .RequiredCheckBox.IsChecked = _readJSON.GetRequiredValue(itm.First("required").ToString)
            .SecurityCheckBox.IsChecked = _readJSON.GetSecurityValue(itm.First("security").ToString)
            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If

        End With

    End Sub

    ''' <summary>
    ''' A signature collapses every optional row. The required and security values are still loaded
    ''' into their hidden boxes.
    ''' </summary>
    Private Sub UpdateSign(prop As Object, itm As JProperty)

        With CType(prop, Simple)
            .LabelTextBox.Text = itm.Value("label")
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Media\Sign.png"))
            .TypeTextBlock.Text = "Signature"
            .AcceptRow.Height = New GridLength(0)
            .DefaultRow.Height = New GridLength(0)
            .ReadOnlyRow.Height = New GridLength(0)
            .RequiredRow.Height = New GridLength(0)
            .SecurityRow.Height = New GridLength(0)

            .RequiredCheckBox.IsChecked = _readJSON.GetRequiredValue(itm.First("required").ToString)
            .SecurityCheckBox.IsChecked = _readJSON.GetSecurityValue(itm.First("security").ToString)
            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If

        End With

    End Sub

    ''' <summary>
    ''' Video and audio share the photo layout: the accept, default and read-only rows are
    ''' collapsed.
    ''' </summary>
    Private Sub UpdateVideo(prop As Object, itm As JProperty)

        With CType(prop, Simple)
            .LabelTextBox.Text = itm.Value("label")
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Media\Video.png"))
            .TypeTextBlock.Text = "Video"
            .AcceptRow.Height = New GridLength(0)
            .DefaultRow.Height = New GridLength(0)
            .ReadOnlyRow.Height = New GridLength(0)

            .RequiredCheckBox.IsChecked = _readJSON.GetRequiredValue(itm.First("required").ToString)
            .SecurityCheckBox.IsChecked = _readJSON.GetSecurityValue(itm.First("security").ToString)
            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If

        End With

    End Sub

    ''' <summary>
    ''' This is the same layout as video, with the audio icon and type text.
    ''' </summary>
    Private Sub UpdateAudio(prop As Object, itm As JProperty)

        With CType(prop, Simple)
            .LabelTextBox.Text = itm.Value("label")
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Media\Audio.png"))
            .TypeTextBlock.Text = "Audio"
            .AcceptRow.Height = New GridLength(0)
            .DefaultRow.Height = New GridLength(0)
            .ReadOnlyRow.Height = New GridLength(0)

            .RequiredCheckBox.IsChecked = _readJSON.GetRequiredValue(itm.First("required").ToString)
            .SecurityCheckBox.IsChecked = _readJSON.GetSecurityValue(itm.First("security").ToString)
            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If

        End With

    End Sub

    ''' <summary>
    ''' The calculator's term labels, result label and rows all live in option. ReadEither stores
    ''' each of them per language as Label1, Label2, ResultLabel and Rows.
    ''' </summary>
    Private Sub UpdateCalulator(prop As Object, itm As JProperty)

        With CType(prop, CalculatorProperties)
            .LabelTextBox.Text = itm.Value("label")
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Advanced\Calculator.png"))
            .TypeTextBlock.Text = "Calculator"

            .RequiredCheckBox.IsChecked = _readJSON.GetRequiredValue(itm.First("required").ToString)
            .SecurityCheckBox.IsChecked = _readJSON.GetSecurityValue(itm.First("security").ToString)
            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If

            Dim NewProp As JObject
            ' option must be an object holding label1, label2, result_label, operation and rows. A
            ' missing key makes one of the Property calls below fail, and SelectionChanged then
            ' clears the panels.
            NewProp = itm.First("option")
            Dim calculations As New FormsControls
            .FirstTermTextBox.Text = NewProp.Property("label1")
            .SecondTermTextBox.Text = NewProp.Property("label2").Value
            .ResultTextBox.Text = NewProp.Property("result_label").Value
            ' GetTypeOfOperation turns the stored operation value into the operator combo's index.
            .OperatorComboBox.SelectedIndex = calculations.GetTypeOfOperation(NewProp.Property("operation").Value)

            Dim tokenRows As JToken
            tokenRows = NewProp.Property("rows").Value
            ' The rows count sets RowsNumericUpDown, and each row's TextBox is then read by
            ' position. The panel must therefore hold one TextBox per counted row.
            .RowsNumericUpDown.Value = tokenRows.Count
            ' t is one less than the row count, so a calculator with no rows skips the loop
            ' entirely.
            Dim t As Integer = tokenRows.Count - 1
            For ct As Integer = 0 To t
                Dim item As TextBox
                item = CType(.RowsStackPanel.Children(ct), TextBox)
                item.Text = tokenRows(ct).ToString
            Next

        End With

    End Sub

    ''' <summary>
    ''' Numeric fields reuse CurrencyProperties with the currency row collapsed. ReadEither's
    ''' currency branch stores only the label and tooltip, so the default number is not translated.
    ''' </summary>
    Private Sub UpdateNumeric(prop As Object, itm As JProperty)

        With CType(prop, CurrencyProperties)
            .LabelTextBox.Text = itm.Value("label")
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Basic\Number.png"))
            .TypeTextBlock.Text = "Numeric"
            .CurrencyRow.Height = New GridLength(0)

            .RequiredCheckBox.IsChecked = _readJSON.GetRequiredValue(itm.First("required").ToString)
            .SecurityCheckBox.IsChecked = _readJSON.GetSecurityValue(itm.First("security").ToString)
            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If
            ' Val keeps the leading number: "12.5" gives 12.5, "7kg" gives 7, and "" gives 0.
            ' default_value must be present, because ToString on a missing key throws.
            .DefaultTextBox.Value = Val(itm.Value("default_value").ToString)

            If itm.First("isReadOnly") IsNot Nothing Then
                .IsReadOnlyCheckBox.IsChecked = itm.First("isReadOnly")
            End If

            If itm.Value("rule") IsNot Nothing Then
                ' For numeric fields, rule sets the number of decimal places. A missing rule
                ' leaves the panel's own value.
                .DecimalNumericUpDown.Value = itm.Value("rule")
            End If

        End With

    End Sub

    ''' <summary>
    ''' Display text hides DefaultTextBox but still fills it. ReadEither stores that hidden box as
    ''' Description for SimpleLargeDefault panels, so display text is carried per language.
    ''' </summary>
    Private Sub UpdateDisplayText(prop As Object, itm As JProperty)

        With CType(prop, SimpleLargeDefault)
            .LabelTextBox.Text = itm.Value("label")
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Basic\DisplayText.png"))
            .TypeTextBlock.Text = "Display Text Area"
            .ReadOnlyRow.Height = New GridLength(0)
            .DefaultTextBox.Visibility = Visibility.Hidden

            .RequiredCheckBox.IsChecked = _readJSON.GetRequiredValue(itm.First("required").ToString)
            .SecurityCheckBox.IsChecked = _readJSON.GetSecurityValue(itm.First("security").ToString)
            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If
            .DefaultTextBox.Text = itm.Value("default_value")

            ' Every property of option is visited, and only accept is applied. A missing option
            ' makes the loop throw, which empties both panels.
            For Each prp As JProperty In itm.Value("option")
                If prp.Name = "accept" Then
                    Dim readData As String = prp.Value.ToString
                    ' JSON true reads back as the string "True", so both a boolean true and the
                    ' text "True" tick the box. Anything else clears it.
                    If readData = "True" Then
                        .AcceptCheckBox.IsChecked = True
                    Else
                        .AcceptCheckBox.IsChecked = False
                    End If
                End If

            Next


        End With

    End Sub

    ''' <summary>
    ''' The currency panel loads the label, flags, tooltip, default number and decimal rule. The
    ''' currency is then chosen from option. Only the label and tooltip are translated.
    ''' </summary>
    Private Sub UpdateCurrency(prop As Object, itm As JProperty)

        With CType(prop, CurrencyProperties)
            .LabelTextBox.Text = itm.Value("label")
            ' Currency allows at most 2 decimal places. This is set before the rule value is
            ' applied below.
            .DecimalNumericUpDown.Maximum = 2
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Basic\Currency.png"))
            .TypeTextBlock.Text = "Currency"

            .RequiredCheckBox.IsChecked = _readJSON.GetRequiredValue(itm.First("required").ToString)
            .SecurityCheckBox.IsChecked = _readJSON.GetSecurityValue(itm.First("security").ToString)
            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If
            .DefaultTextBox.Value = Val(itm.Value("default_value").ToString)

            If itm.First("isReadOnly") IsNot Nothing Then
                .IsReadOnlyCheckBox.IsChecked = itm.First("isReadOnly")
            End If

            If itm.Value("rule") IsNot Nothing Then
                .DecimalNumericUpDown.Value = itm.Value("rule")
            End If

            For Each prp As JProperty In itm.Value("option")
                If prp.Name = "currency" Then
                    Dim readData As String = prp.Value.ToString
                    Dim formControlsObj As New FormsControls
                    ' An empty currency keeps the combo's current selection.
                    If Not String.IsNullOrEmpty(readData) Then .CurrencyCombo.SelectedIndex = formControlsObj.SetCurrency(readData)
                End If
            Next


        End With

    End Sub

    ''' <summary>
    ''' Advanced drawing uses the Simple panel with the accept and default rows collapsed.
    ''' </summary>
    Private Sub UpdateAdvanedDrawingControl(prop As Object, itm As JProperty)

        With CType(prop, Simple)
            .LabelTextBox.Text = itm.Value("label")
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Media\Advanced.png"))
            .TypeTextBlock.Text = "Advanced Drawing"
            .AcceptRow.Height = New GridLength(0)
            .DefaultRow.Height = New GridLength(0)

            .RequiredCheckBox.IsChecked = _readJSON.GetRequiredValue(itm.First("required").ToString)
            .SecurityCheckBox.IsChecked = _readJSON.GetSecurityValue(itm.First("security").ToString)
            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If

        End With

    End Sub

    ''' <summary>
    ''' The grid panel is rebuilt from option: grid_rows gives the row titles, and grid_columns
    ''' gives one ConfigGridSimple per column. ReadEither and LoadEither match these rows and
    ''' columns by position.
    ''' </summary>
    Private Sub UpdateConfigGrid(prop As Object, itm As JProperty)

        With CType(prop, ConfigurableGridProperties)
            .LabelTextBox.Text = itm.Value("label")
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Advanced\Configurable Grid.png"))
            .TypeTextBlock.Text = "Configurable Grid"

            .RequiredCheckBox.IsChecked = _readJSON.GetRequiredValue(itm.First("required").ToString)
            .SecurityCheckBox.IsChecked = _readJSON.GetSecurityValue(itm.First("security").ToString)
            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If

            ' Every property of option is visited. Only grid_rows and grid_columns are used, and
            ' in whichever order they appear.
            For Each optProp As JProperty In itm.Value("option")

                If optProp.Name = "grid_rows" Then
                    Dim ct As Integer = 0
                    ' The row count is rebuilt from zero, so each grid row adds one.
                    .RowsNumericUpDown.Value = 0
                    For Each itmX As JObject In optProp.Value
                        .RowsNumericUpDown.Value += 1
                        If .RowsStackPanel.Children.Count > 0 Then
                            ' A row's title is written only when the panel holds at least one row.
                            CType(.RowsStackPanel.Children(ct), TextBox).Text = itmX.Property("title").Value
                        End If
                        ct += 1
                    Next
                ElseIf optProp.Name = "grid_columns" Then
                    ' Columns are rebuilt from the JSON on every load, so loading the same panel
                    ' again does not duplicate them.
                    .ColumnsStackPanel.Children.Clear()
                    For Each itmX As JObject In optProp.Value
                        ' type and name must be present on each column; id is optional.
                        Dim TypeVar As JToken = itmX.Property("type").Value
                        Dim nameVar As JToken = itmX.Property("name").Value
                        Dim iD As Int32 = 0
                        If Not itmX.Property("id") Is Nothing Then
                            ' Column ids have the form prefix.number, and only the part after the
                            ' first dot is kept, e.g. "17.3" gives 3. An id without a dot throws
                            ' here.
                            iD = CInt(itmX.Property("id").Value.ToString.Split("."c)(1))
                        Else
                            ' Without an id, the column's position is used, e.g. the third column
                            ' gets 2.
                            iD = .ColumnsStackPanel.Children.Count()
                        End If

                        If TypeVar = "input" Then
                            ' A text column gets Nothing for the grid and calculation arguments.
                            ' Its length rule, when present, also ticks the length option when it
                            ' is above 0.
                            Dim item As New ConfigGridSimple(.ColumnsStackPanel, ConfigGridSimple.MyType.Text, Nothing, Nothing, iD, 0)
                            item.ColumnNameTextBox.Text = nameVar
                            ' SetAsdefault runs after the name is set and before any type-specific
                            ' values, in every column branch below.
                            item.SetAsdefault()
                            If Not itmX.Property("rule") Is Nothing Then
                                item.LengthNumericUpDown.Value = itmX.Property("rule").Value
                                If item.LengthNumericUpDown.Value > 0 Then
                                    item.LengthOption.IsChecked = True
                                End If
                            End If
                            .ColumnsStackPanel.Children.Add(item)
                        ElseIf TypeVar = "date" Then
                            ' The calculation item's Index is read before the column is added, so
                            ' it equals the position the column is about to take.
                            Dim newCalculator As New CalculationItem With {.Index = CType(prop, ConfigurableGridProperties).ColumnsStackPanel.Children.Count, .IsDate = True, .IsDateTimeCalc = True}
                            ' The calculation item is added to the grid's list before the column
                            ' control is created, so the Index recorded above matches the column's
                            ' coming position.
                            .CalculationItems.Add(newCalculator)
                            Dim item As New ConfigGridSimple(.ColumnsStackPanel, ConfigGridSimple.MyType.Datey, Nothing, Nothing, iD, 0)
                            item.ColumnNameTextBox.Text = nameVar
                            item.SetAsdefault()
                            .ColumnsStackPanel.Children.Add(item)
                        ElseIf TypeVar = "time" Then
                            Dim newCalculator As New CalculationItem With {.Index = CType(prop, ConfigurableGridProperties).ColumnsStackPanel.Children.Count, .IsDateTimeCalc = True}
                            .CalculationItems.Add(newCalculator)
                            Dim item As New ConfigGridSimple(.ColumnsStackPanel, ConfigGridSimple.MyType.Timey, Nothing, Nothing, iD, 0)
                            item.ColumnNameTextBox.Text = nameVar
                            item.SetAsdefault()
                            .ColumnsStackPanel.Children.Add(item)
                        ElseIf TypeVar = "image" Then
                            Dim item As New ConfigGridSimple(.ColumnsStackPanel, ConfigGridSimple.MyType.Photo, Nothing, Nothing, iD, 0)
                            item.ColumnNameTextBox.Text = nameVar
                            item.SetAsdefault()
                            .ColumnsStackPanel.Children.Add(item)
                        ElseIf TypeVar = "docusign" Then
                            Dim item As New ConfigGridSimple(.ColumnsStackPanel, ConfigGridSimple.MyType.Sign, Nothing, Nothing, iD, 0)
                            item.ColumnNameTextBox.Text = nameVar
                            item.SetAsdefault()
                            .ColumnsStackPanel.Children.Add(item)
                        ElseIf TypeVar = "numeric" Then
                            ' For numeric columns the new item is added first.
                            ' CalculationItems.Last, passed below, is then exactly this column's
                            ' item.
                            Dim newCalculator As New CalculationItem With {.Index = CType(prop, ConfigurableGridProperties).ColumnsStackPanel.Children.Count}
                            .CalculationItems.Add(newCalculator)
                            ' Numeric, date-time calc and currency columns are handed the grid
                            ' panel and their own calculation item. The other column types get
                            ' Nothing for both.
                            Dim item As New ConfigGridSimple(.ColumnsStackPanel, ConfigGridSimple.MyType.Numeric, CType(prop, ConfigurableGridProperties), .CalculationItems.Last, iD, 0)
                            item.ColumnNameTextBox.Text = nameVar
                            item.SetAsdefault()
                            ' These keys are optional. A missing one ends this block early, but
                            ' the column is still added below.
                            Try
                                If Not itmX.Property("rule") Is Nothing Then item.DecimalNumericUpDown.Value = itmX.Property("rule").Value
                                ' These values are converted from their JSON tokens. A missing
                                ' sum, hasFormula or formula ends the Try, so rounding and
                                ' ValidateCalc are skipped for that column.
                                item.IsSummedCheckBox.IsChecked = itmX.Property("sum").Value
                                item.HasFormulaCheckBox.IsChecked = itmX.Property("hasFormula").Value
                                item.FormulaTextBlock.Text = itmX.Property("formula").Value
                                ' Val returns a Double, so -1 is compared with a tolerance. A
                                ' rounded value of "-1" gives -1.0 and unticks rounding; "2" gives
                                ' 2.0, which ticks rounding and sets the value 2.
                                If Math.Abs(Val(itmX.Property("rounded").Value.ToString) - -1) < 0.000001 Then
                                    item.IsRoundedCheckBox.IsChecked = False
                                Else
                                    item.IsRoundedCheckBox.IsChecked = True
                                    item.IsRoundedValue.Value = itmX.Property("rounded").Value
                                End If

                                ' ValidateCalc runs last, once every value of the column is set.
                                If item.HasFormulaCheckBox.IsChecked Then
                                    item.ValidateCalc()
                                End If

                            Catch ex As Exception

                            End Try
                            .ColumnsStackPanel.Children.Add(item)
                        ElseIf TypeVar = "datetimecalc" Then
                            Dim CalculationType As JProperty
                            Dim newCalculator As New CalculationItem With {.Index = CType(prop, ConfigurableGridProperties).ColumnsStackPanel.Children.Count}
                            .CalculationItems.Add(newCalculator)
                            Dim item As New ConfigGridSimple(.ColumnsStackPanel, ConfigGridSimple.MyType.DateTimeCalc, CType(prop, ConfigurableGridProperties), .CalculationItems.Last, iD, 0)
                            item.ColumnNameTextBox.Text = nameVar
                            item.SetAsdefault()
                            ' output chooses the calculation mode. For example, "weeks" ticks
                            ' DateRadioButton and OptionWeeks, and "hours" ticks TimeRadioButton
                            ' and OptionHours.
                            CalculationType = itmX.Property("output")
                            ' output decides the mode. days, weeks, months and years tick the date
                            ' option; seconds, minutes and hours tick the time option. Any other
                            ' value leaves both as SetAsdefault left them.
                            Select Case CalculationType
                                Case "days", "weeks", "months", "years"
                                    item.DateRadioButton.IsChecked = True
                                    ' The inner match repeats the same output value to tick the
                                    ' matching unit option.
                                    Select Case itmX.Property("output")
                                        Case "days"
                                            item.OptionDays.IsChecked = True
                                        Case "weeks"
                                            item.OptionWeeks.IsChecked = True
                                        Case "months"
                                            item.OptionMonths.IsChecked = True
                                        Case "years"
                                            item.OptionYears.IsChecked = True
                                    End Select
                                Case "seconds", "minutes", "hours"
                                    item.TimeRadioButton.IsChecked = True
                                    Select Case itmX.Property("output")
                                        Case "seconds"
                                            item.OptionSeconds.IsChecked = True
                                        Case "minutes"
                                            item.OptionMinutes.IsChecked = True
                                        Case "hours"
                                            item.OptionHours.IsChecked = True
                                    End Select
                            End Select
                            Try
                                If Not itmX.Property("rule") Is Nothing Then item.DecimalNumericUpDown.Value = itmX.Property("rule").Value
                                item.IsSummedCheckBox.IsChecked = itmX.Property("sum").Value
                                item.HasFormulaCheckBox.IsChecked = itmX.Property("hasFormula").Value
                                item.FormulaTextBlock.Text = itmX.Property("formula").Value
                                ' Every + in the stored formula is shown as -, e.g. "a+b" shows as
                                ' "a-b".
                                item.FormulaTextBlock.Text = item.FormulaTextBlock.Text.Replace("+", "-")
                                If Math.Abs(Val(itmX.Property("rounded").Value.ToString) - -1) < 0.000001 Then
                                    item.IsRoundedCheckBox.IsChecked = False
                                Else
                                    item.IsRoundedCheckBox.IsChecked = True
                                    item.IsRoundedValue.Value = itmX.Property("rounded").Value
                                End If

                                If item.HasFormulaCheckBox.IsChecked Then
                                    item.ValidateCalc()
                                End If
                            Catch ex As Exception

                            End Try
                            .ColumnsStackPanel.Children.Add(item)
                        ElseIf TypeVar = "currency" Then
                            Dim currProp As JProperty
                            Dim currToken As JObject
                            ' The option property of the currency column is fetched, and then its
                            ' value is walked below.
                            currProp = itmX.Property("option")

                            ' Enumerating a JProperty yields its single value, so option must be
                            ' an object. The column is added only when its currency is present and
                            ' not null; otherwise this column is skipped entirely.
                            For Each currToken In currProp
                                ' The currency value is read as text. A JSON null converts to
                                ' Nothing, so the column is not created.
                                Dim readData As String = currToken.Property("currency").Value

                                If Not readData Is Nothing Then


                                    Dim newCalculator As New CalculationItem With {.Index = CType(prop, ConfigurableGridProperties).ColumnsStackPanel.Children.Count}
                                    .CalculationItems.Add(newCalculator)
                                    Dim item As New ConfigGridSimple(.ColumnsStackPanel, ConfigGridSimple.MyType.Currency, CType(prop, ConfigurableGridProperties), .CalculationItems.Last, iD, 0)
                                    item.ColumnNameTextBox.Text = nameVar
                                    item.SetAsdefault()

                                    If Not itmX.Property("rule") Is Nothing Then item.DecimalNumericUpDown.Value = itmX.Property("rule").Value

                                    Dim formControlsObj As New FormsControls
                                    ' The column's currency combo is set through the same
                                    ' SetCurrency mapping that the field-level currency panel
                                    ' uses.
                                    item.CurrencyComboBox.SelectedIndex = formControlsObj.SetCurrency(readData)
                                    Try
                                        item.IsSummedCheckBox.IsChecked = itmX.Property("sum").Value
                                        item.HasFormulaCheckBox.IsChecked = itmX.Property("hasFormula").Value
                                        item.FormulaTextBlock.Text = itmX.Property("formula").Value
                                        If Math.Abs(Val(itmX.Property("rounded").Value.ToString) - -1) < 0.000001 Then
                                            item.IsRoundedCheckBox.IsChecked = False
                                        Else
                                            item.IsRoundedCheckBox.IsChecked = True
                                            item.IsRoundedValue.Value = itmX.Property("rounded").Value
                                        End If

                                        If item.HasFormulaCheckBox.IsChecked Then
                                            item.ValidateCalc()
                                        End If
                                    Catch ex As Exception

                                    End Try
                                    .ColumnsStackPanel.Children.Add(item)
                                End If
                            Next
                        ElseIf TypeVar = "selectGroup" Then
                            ' A selection column takes its option texts from child. ReadEither
                            ' stores every row TextBox of the column as a Selection.
                            Dim item As New ConfigGridSimple(.ColumnsStackPanel, ConfigGridSimple.MyType.Selection, Nothing, Nothing, iD, 0)
                            item.ColumnNameTextBox.Text = nameVar
                            item.SetAsdefault()
                            Dim nextProp As JToken = itmX.Property("child").Value
                            Dim innerCt As Integer = 0
                            ' The count covers every child, but only select children fill a row's
                            ' text. Rows for other child types stay as the column item created
                            ' them.
                            item.RowsNumericUpDown.Value = nextProp.Count
                            For Each itmY As JObject In nextProp
                                If itmY.Property("type").Value = "select" Then
                                    CType(item.RowsStackPanel.Children(innerCt), TextBox).Text = itmY.Property("label").Value
                                    innerCt += 1
                                End If
                            Next
                            .ColumnsStackPanel.Children.Add(item)
                        ElseIf TypeVar = "lookup" Then
                            ' A lookup column builds one LookupDropdownItem per child, in child
                            ' order. ReadEither later stores these items as the column's Lookups.
                            Dim item As New ConfigGridSimple(.ColumnsStackPanel, ConfigGridSimple.MyType.Lookup, Nothing, Nothing, iD, 0)
                            item.ColumnNameTextBox.Text = nameVar
                            item.SetAsdefault()
                            Dim nextProp As JToken = itmX.Property("child").Value
                            Dim innerCt As Integer = 0
                            item.RowsNumericUpDown.Value = nextProp.Count
                            For Each itmY As JObject In nextProp
                                Dim item2 As New LookupDropdownItem
                                ' The label of the child becomes the item's SelectName, which is
                                ' the text that ReadEither keeps per language.
                                item2.SelectName = itmY("label").ToString
                                ' option is keyed by the child's position as text: "0", "1", and
                                ' so on. Each key must exist with info1 to info3, or the Property
                                ' calls below throw.
                                Dim itmOption As JObject = itmX("option")(innerCt.ToString)
                                item2.Type1 = itmOption.Property("info1").Value
                                item2.Type2 = itmOption.Property("info2").Value
                                item2.Type3 = itmOption.Property("info3").Value
                                item.MyItems.Add(item2)
                                innerCt += 1
                            Next
                            .ColumnsStackPanel.Children.Add(item)
                        End If
                    Next
                End If
            Next

        End With

    End Sub

    ''' <summary>
    ''' The lookup dropdown rebuilds its items from the select children. Each item's three info
    ''' values are paired by the order of those children with the option entries.
    ''' </summary>
    Private Sub UpdateLookup(prop As Object, itm As JProperty)

        With CType(prop, LoopupDropdownProperties)
            .LabelTextBox.Text = itm.Value("label")
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Advanced\Lookup.png"))
            .TypeTextBlock.Text = "Lookup Dropdown"

            .RequiredCheckBox.IsChecked = _readJSON.GetRequiredValue(itm.First("required").ToString)
            .SecurityCheckBox.IsChecked = _readJSON.GetSecurityValue(itm.First("security").ToString)
            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If
            Dim ct As Integer = 0
            ' Lookup items are rebuilt, so a repeated load does not append to the old ones.
            .MyItems.Clear()
            For Each itm2 As JToken In itm.First("child")
                ' Only select children become items. Other children neither add an item nor
                ' advance ct.
                If itm2("type") = "select" Then
                    Dim newItem As New LookupDropdownItem
                    newItem.SelectName = itm2("label")
                    ' Here the key is the position among select children only, so the third select
                    ' option reads option("2").
                    Dim newProp As JObject = itm.First("option")(ct.ToString)
                    newItem.Type1 = newProp.Property("info1").Value
                    newItem.Type2 = newProp.Property("info2").Value
                    newItem.Type3 = newProp.Property("info3").Value
                    .MyItems.Add(newItem)
                    ct += 1
                End If
            Next
        End With

    End Sub

    ''' <summary>
    ''' The subform panel collapses every optional row except SubformRow. Only the label and tooltip
    ''' are loaded, so ReadEither stores those and an empty Description.
    ''' </summary>
    Private Sub UpdateSubform(prop As Object, itm As JProperty)

        With CType(prop, Simple)
            .LabelTextBox.Text = itm.Value("label")
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Basic\Subform.png"))
            .TypeTextBlock.Text = "Submit Button"
            .AcceptRow.Height = New GridLength(0)
            .DefaultRow.Height = New GridLength(0)
            .RequiredRow.Height = New GridLength(0)
            .SecurityRow.Height = New GridLength(0)
            .ReadOnlyRow.Height = New GridLength(0)
            .SubformRow.Height = GridLength.Auto

            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If

        End With

    End Sub

#Region "Summary Properties"
    ''' <summary>
    ''' The numeric summary shows its formula, taken from summary, and hides the text section.
    ''' LoadEither never writes FormulaTextBlock, so every language shows the original formula.
    ''' </summary>
    Private Sub UpdateSummaryNumber(prop As Object, itm As JProperty)

        With CType(prop, SummaryProperties)
            .LabelTextBox.Text = itm.Value("label")
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Summary\NumberSummary.png"))
            .TypeTextBlock.Text = "Numeric Summary"
            .GridText.Visibility = Visibility.Hidden
            .IsNumeric = True
            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If

            ' The summary value goes into FormulaTextBlock for numeric summaries, and into
            ' TextOutputTextBox for text summaries below.
            .FormulaTextBlock.Text = itm.Value("summary")

        End With

    End Sub

    ''' <summary>
    ''' The text summary hides the numeric section. Its summary text is what ReadEither stores as
    ''' Output and LoadEither overlays per language.
    ''' </summary>
    Private Sub UpdateSummaryText(prop As Object, itm As JProperty)

        With CType(prop, SummaryProperties)

            .LabelTextBox.Text = itm.Value("label")
            .MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Summary\TextSummary.png"))
            .TypeTextBlock.Text = "Text Summary"
            .GridNumeric.Visibility = Visibility.Hidden
            If itm.First("tooltip") IsNot Nothing Then
                .MyTooltip.ToolTipCheckBox.IsChecked = True
                .MyTooltip.txtTooltip.Text = itm.First("tooltip").ToString
            End If

            .TextOutputTextBox.Text = itm.Value("summary")

        End With

    End Sub

#End Region

#End Region

#End Region

#Region "Loading Off Differing Language Settings"

#Region "Reading from UI to Language"

    ''' <summary>
    ''' These wrappers pair each side's panel with its language. Callers must invoke them before
    ''' changing _leftLanguage, _rightLanguage or _currElementId, or the text is stored under the
    ''' wrong key.
    ''' </summary>
    Private Sub ReadLeft()
        ReadEither(_leftProperties, _leftLanguage)
    End Sub

    Private Sub ReadRight()
        ReadEither(_rightProperties, _rightLanguage)
    End Sub

    ''' <summary>
    ''' Copies the translatable text from a panel into the language's setting for the current
    ''' element. Only labels, tooltips, descriptions, rows, columns, lookups, calculator labels and
    ''' summary text are kept per language.
    ''' </summary>
    Private Sub ReadEither(properties As Object, currLanguage As LanguageClass)

        ' Settings are unique per element id, and SingleOrDefault throws if two share one. When
        ' there is no match, nothing is stored.
        Dim currSetting = currLanguage.LanguageSettings.Where(Function(b) b.Id.Equals(_currElementId)).SingleOrDefault
        ' No setting exists when the id is not in this language's list. The panel's text is then
        ' dropped without error.
        If currSetting IsNot Nothing Then
            If TypeOf properties Is CalculatorProperties Then
                currSetting.Text = CType(properties, CalculatorProperties).LabelTextBox.Text
                currSetting.Label1 = CType(properties, CalculatorProperties).FirstTermTextBox.Text
                currSetting.Label2 = CType(properties, CalculatorProperties).SecondTermTextBox.Text
                currSetting.ResultLabel = CType(properties, CalculatorProperties).ResultTextBox.Text
                ' Rows are cleared before refilling, so the stored list always matches the panel's
                ' current row count. For example, removing one of three rows stores two.
                currSetting.Rows.Clear()
                For Each itm As TextBox In CType(properties, CalculatorProperties).RowsStackPanel.Children
                    currSetting.Rows.Add(itm.Text)
                Next
                ' A tooltip is stored only while its box is ticked. Unticking it leaves the last
                ' stored tooltip in place.
                If CType(properties, CalculatorProperties).MyTooltip.ToolTipCheckBox.IsChecked Then
                    currSetting.Tooltip = CType(properties, CalculatorProperties).MyTooltip.txtTooltip.Text
                End If
            ElseIf TypeOf properties Is ConfigurableGridProperties Then
                currSetting.Text = CType(properties, ConfigurableGridProperties).LabelTextBox.Text
                currSetting.Rows.Clear()
                For Each itm As TextBox In CType(properties, ConfigurableGridProperties).RowsStackPanel.Children
                    currSetting.Rows.Add(itm.Text)
                Next
                currSetting.Columns.Clear()
                ' Columns are saved in panel order. Selection columns also keep their option texts
                ' and Lookup columns their items; other column types keep only their name.
                For Each itm As ConfigGridSimple In CType(properties, ConfigurableGridProperties).ColumnsStackPanel.Children
                    Dim newColumn As New LanguageClass.LangSetting.Column
                    newColumn.Text = itm.ColumnNameTextBox.Text
                    Select Case itm.MyOwnType
                        Case Is = ConfigGridSimple.MyType.Selection
                            newColumn.Selections.Clear()
                            For Each itm2 As TextBox In itm.RowsStackPanel.Children
                                newColumn.Selections.Add(itm2.Text)
                            Next
                        Case Is = ConfigGridSimple.MyType.Lookup
                            newColumn.Lookups.Clear()
                            For Each itm2 As LookupDropdownItem In itm.MyItems
                                newColumn.Lookups.Add(New LanguageClass.LangSetting.Column.Lookup With {.label = itm2.SelectName, .Info1 = itm2.Type1, .Info2 = itm2.Type2, .Info3 = itm2.Type3})
                            Next
                    End Select
                    currSetting.Columns.Add(newColumn)
                Next
                If CType(properties, ConfigurableGridProperties).MyTooltip.ToolTipCheckBox.IsChecked Then
                    currSetting.Tooltip = CType(properties, ConfigurableGridProperties).MyTooltip.txtTooltip.Text
                End If
            ElseIf TypeOf properties Is CurrencyProperties Then
                currSetting.Text = CType(properties, CurrencyProperties).LabelTextBox.Text
                If CType(properties, CurrencyProperties).MyTooltip.ToolTipCheckBox.IsChecked Then
                    currSetting.Tooltip = CType(properties, CurrencyProperties).MyTooltip.txtTooltip.Text
                End If
            ElseIf TypeOf properties Is DocumentProperties Then
                currSetting.Text = CType(properties, DocumentProperties).LabelTextBox.Text
                currSetting.Description = CType(properties, DocumentProperties).DefaultTextBox.Text
                If CType(properties, DocumentProperties).MyTooltip.ToolTipCheckBox.IsChecked Then
                    currSetting.Tooltip = CType(properties, DocumentProperties).MyTooltip.txtTooltip.Text
                End If
            ElseIf TypeOf properties Is EditPreLoadedImageProperties Then
                currSetting.Text = CType(properties, EditPreLoadedImageProperties).LabelTextBox.Text
                If CType(properties, EditPreLoadedImageProperties).MyTooltip.ToolTipCheckBox.IsChecked Then
                    currSetting.Tooltip = CType(properties, EditPreLoadedImageProperties).MyTooltip.txtTooltip.Text
                End If
            ElseIf TypeOf properties Is LoopupDropdownProperties Then
                currSetting.Text = CType(properties, LoopupDropdownProperties).LabelTextBox.Text
                currSetting.Lookups.Clear()
                For Each itm As LookupDropdownItem In CType(properties, LoopupDropdownProperties).MyItems
                    currSetting.Lookups.Add(New LanguageClass.LangSetting.Column.Lookup With {.label = itm.SelectName, .Info1 = itm.Type1, .Info2 = itm.Type2, .Info3 = itm.Type3})
                Next
                If CType(properties, LoopupDropdownProperties).MyTooltip.ToolTipCheckBox.IsChecked Then
                    currSetting.Tooltip = CType(properties, LoopupDropdownProperties).MyTooltip.txtTooltip.Text
                End If
            ElseIf TypeOf properties Is SelectionProperties Then
                currSetting.Text = CType(properties, SelectionProperties).LabelTextBox.Text
                currSetting.Rows.Clear()
                For Each itm As SingleSelectionItem In CType(properties, SelectionProperties).RowsStackPanel.Children
                    currSetting.Rows.Add(itm.SelectionTextBox.Text)
                Next
                If CType(properties, SelectionProperties).MyTooltip.ToolTipCheckBox.IsChecked Then
                    currSetting.Tooltip = CType(properties, SelectionProperties).MyTooltip.txtTooltip.Text
                End If
            ElseIf TypeOf properties Is Simple Then
                currSetting.Text = CType(properties, Simple).LabelTextBox.Text
                currSetting.Description = CType(properties, Simple).DefaultTextBox.Text
                If CType(properties, Simple).MyTooltip.ToolTipCheckBox.IsChecked Then
                    currSetting.Tooltip = CType(properties, Simple).MyTooltip.txtTooltip.Text
                End If
            ElseIf TypeOf properties Is SimpleLargeDefault Then
                currSetting.Text = CType(properties, SimpleLargeDefault).LabelTextBox.Text
                If CType(properties, SimpleLargeDefault).MyTooltip.ToolTipCheckBox.IsChecked Then
                    currSetting.Tooltip = CType(properties, SimpleLargeDefault).MyTooltip.txtTooltip.Text
                End If
                ' For memo and display text, Description is the DefaultTextBox text, which is
                ' stored even when that box is hidden.
                currSetting.Description = CType(properties, SimpleLargeDefault).DefaultTextBox.Text
            ElseIf TypeOf properties Is SummaryProperties Then
                currSetting.Text = CType(properties, SummaryProperties).LabelTextBox.Text
                ' Only the text output is stored, so a numeric summary keeps no per-language
                ' formula.
                currSetting.Output = CType(properties, SummaryProperties).TextOutputTextBox.Text
                If CType(properties, SummaryProperties).MyTooltip.ToolTipCheckBox.IsChecked Then
                    currSetting.Tooltip = CType(properties, SummaryProperties).MyTooltip.txtTooltip.Text
                End If
            ElseIf TypeOf properties Is DatabaseProperties Then
                currSetting.Text = CType(properties, DatabaseProperties).LabelTextBox.Text
                If CType(properties, DatabaseProperties).MyTooltip.ToolTipCheckBox.IsChecked Then
                    currSetting.Tooltip = CType(properties, DatabaseProperties).MyTooltip.txtTooltip.Text
                End If
            End If
        End If

    End Sub
#End Region

#Region "Load Left and Right"

    ''' <summary>
    ''' These wrappers pair each side's panel with its language for LoadEither. They run only on a
    ''' panel that LoadDefault has just filled.
    ''' </summary>
    Private Sub LoadLeft()
        LoadEither(_leftProperties, _leftLanguage)
    End Sub

    Private Sub LoadRight()
        LoadEither(_rightProperties, _rightLanguage)
    End Sub

    ''' <summary>
    ''' Overlays a language's stored text on a panel already filled from the original. Saved rows
    ''' and columns are placed on the panel's children by index.
    ''' </summary>
    Private Sub LoadEither(properties As Object, currLanguage As LanguageClass)

        ' The lookup is the same one used in ReadEither. With no matching setting, the panel keeps
        ' the original values from LoadDefault.
        Dim currSetting = currLanguage.LanguageSettings.Where(Function(b) b.Id.Equals(_currElementId)).SingleOrDefault
        If currSetting IsNot Nothing Then
            If TypeOf properties Is CalculatorProperties Then
                CType(properties, CalculatorProperties).LabelTextBox.Text = currSetting.Text
                CType(properties, CalculatorProperties).FirstTermTextBox.Text = currSetting.Label1
                CType(properties, CalculatorProperties).SecondTermTextBox.Text = currSetting.Label2
                CType(properties, CalculatorProperties).ResultTextBox.Text = currSetting.ResultLabel
                ' Rows are placed by index. A saved row beyond the panel's rows throws here.
                Dim ct As Integer = currSetting.Rows.Count - 1
                For tct As Integer = 0 To ct
                    ' The rows were saved by ReadEither from a panel of this same field, so their
                    ' count normally matches the rows that LoadDefault created.
                    CType(CType(properties, CalculatorProperties).RowsStackPanel.Children(tct), TextBox).Text = currSetting.Rows(tct)
                Next
                ' The tooltip box was set by LoadDefault from the original field. A stored tooltip
                ' therefore shows only when the original field has one.
                If CType(properties, CalculatorProperties).MyTooltip.ToolTipCheckBox.IsChecked Then
                    CType(properties, CalculatorProperties).MyTooltip.txtTooltip.Text = currSetting.Tooltip
                End If
            ElseIf TypeOf properties Is ConfigurableGridProperties Then
                CType(properties, ConfigurableGridProperties).LabelTextBox.Text = currSetting.Text
                Dim ct As Integer = currSetting.Rows.Count - 1
                For tct As Integer = 0 To ct
                    CType(CType(properties, ConfigurableGridProperties).RowsStackPanel.Children(tct), TextBox).Text = currSetting.Rows(tct)
                Next
                ct = currSetting.Columns.Count - 1
                For tct As Integer = 0 To ct
                    ' Columns are matched by position. Only the panel column's type decides which
                    ' extra values are applied.
                    Dim currSimp As ConfigGridSimple = CType(CType(properties, ConfigurableGridProperties).ColumnsStackPanel.Children(tct), ConfigGridSimple)
                    ' Every saved column's name overwrites the panel column at the same position,
                    ' whatever its type.
                    currSimp.ColumnNameTextBox.Text = currSetting.Columns(tct).Text
                    Select Case currSimp.MyOwnType
                        Case Is = ConfigGridSimple.MyType.Selection
                            For tct2 As Integer = 0 To currSetting.Columns(tct).Selections.Count - 1
                                CType(currSimp.RowsStackPanel.Children(tct2), TextBox).Text = currSetting.Columns(tct).Selections(tct2)
                            Next
                        Case Is = ConfigGridSimple.MyType.Lookup
                            ' Lookup items are replaced entirely by the stored ones, so an empty
                            ' stored list empties the column's lookups.
                            currSimp.MyItems.Clear()
                            For tct2 As Integer = 0 To currSetting.Columns(tct).Lookups.Count - 1
                                currSimp.MyItems.Add(New LookupDropdownItem With {.SelectName = currSetting.Columns(tct).Lookups(tct2).label, .Type1 = currSetting.Columns(tct).Lookups(tct2).Info1, .Type2 = currSetting.Columns(tct).Lookups(tct2).Info2, .Type3 = currSetting.Columns(tct).Lookups(tct2).Info3})
                            Next
                    End Select
                Next
                If CType(properties, ConfigurableGridProperties).MyTooltip.ToolTipCheckBox.IsChecked Then
                    CType(properties, ConfigurableGridProperties).MyTooltip.txtTooltip.Text = currSetting.Tooltip
                End If
            ElseIf TypeOf properties Is CurrencyProperties Then
                CType(properties, CurrencyProperties).LabelTextBox.Text = currSetting.Text
                If CType(properties, CurrencyProperties).MyTooltip.ToolTipCheckBox.IsChecked Then
                    CType(properties, CurrencyProperties).MyTooltip.txtTooltip.Text = currSetting.Tooltip
                End If
            ElseIf TypeOf properties Is DocumentProperties Then
                CType(properties, DocumentProperties).LabelTextBox.Text = currSetting.Text
                CType(properties, DocumentProperties).DefaultTextBox.Text = currSetting.Description
                If CType(properties, DocumentProperties).MyTooltip.ToolTipCheckBox.IsChecked Then
                    CType(properties, DocumentProperties).MyTooltip.txtTooltip.Text = currSetting.Tooltip
                End If
            ElseIf TypeOf properties Is EditPreLoadedImageProperties Then
                CType(properties, EditPreLoadedImageProperties).LabelTextBox.Text = currSetting.Text
                If CType(properties, EditPreLoadedImageProperties).MyTooltip.ToolTipCheckBox.IsChecked Then
                    CType(properties, EditPreLoadedImageProperties).MyTooltip.txtTooltip.Text = currSetting.Tooltip
                End If
            ElseIf TypeOf properties Is LoopupDropdownProperties Then
                CType(properties, LoopupDropdownProperties).LabelTextBox.Text = currSetting.Text
                ' An empty stored lookup list keeps the original lookup items in the panel.
                If currSetting.Lookups.Count > 0 Then
                    CType(properties, LoopupDropdownProperties).MyItems.Clear()
                    For ct As Integer = 0 To currSetting.Lookups.Count - 1
                        CType(properties, LoopupDropdownProperties).MyItems.Add(New LookupDropdownItem With {.SelectName = currSetting.Lookups(ct).label, .Type1 = currSetting.Lookups(ct).Info1, .Type2 = currSetting.Lookups(ct).Info2, .Type3 = currSetting.Lookups(ct).Info3})
                    Next
                End If
                If CType(properties, LoopupDropdownProperties).MyTooltip.ToolTipCheckBox.IsChecked Then
                    CType(properties, LoopupDropdownProperties).MyTooltip.txtTooltip.Text = currSetting.Tooltip
                End If
            ElseIf TypeOf properties Is SelectionProperties Then
                CType(properties, SelectionProperties).LabelTextBox.Text = currSetting.Text
                Dim ct As Integer = currSetting.Rows.Count - 1
                For tct As Integer = 0 To ct
                    ' Saved rows beyond the panel's row count are ignored for selection fields.
                    If (tct + 1) > CType(properties, SelectionProperties).RowsStackPanel.Children.Count Then
                    Else
                        CType(CType(properties, SelectionProperties).RowsStackPanel.Children(tct), SingleSelectionItem).SelectionTextBox.Text = currSetting.Rows(tct)
                    End If
                Next
                If CType(properties, SelectionProperties).MyTooltip.ToolTipCheckBox.IsChecked Then
                    CType(properties, SelectionProperties).MyTooltip.txtTooltip.Text = currSetting.Tooltip
                End If
            ElseIf TypeOf properties Is Simple Then
                CType(properties, Simple).LabelTextBox.Text = currSetting.Text
                ' For Simple panels the stored Description replaces the default even when it is
                ' empty. For example, a translated input saved with an empty box also shows an
                ' empty default.
                CType(properties, Simple).DefaultTextBox.Text = currSetting.Description
                If CType(properties, Simple).MyTooltip.ToolTipCheckBox.IsChecked Then
                    CType(properties, Simple).MyTooltip.txtTooltip.Text = currSetting.Tooltip
                End If
            ElseIf TypeOf properties Is SimpleLargeDefault Then
                CType(properties, SimpleLargeDefault).LabelTextBox.Text = currSetting.Text
                If CType(properties, SimpleLargeDefault).MyTooltip.ToolTipCheckBox.IsChecked Then
                    CType(properties, SimpleLargeDefault).MyTooltip.txtTooltip.Text = currSetting.Tooltip
                End If
                ' The stored description replaces the default only when both are non-empty, so an
                ' empty translation keeps the original default text.
                If Not String.IsNullOrEmpty(CType(properties, SimpleLargeDefault).DefaultTextBox.Text) _
                    AndAlso Not String.IsNullOrEmpty(currSetting.Description) Then
                    CType(properties, SimpleLargeDefault).DefaultTextBox.Text = currSetting.Description

                    ' When the edit button is visible, the default is also shown in the browser,
                    ' so the browser is re-rendered with the translated text.
                    If CType(properties, SimpleLargeDefault).EditTextButton.Visibility = Visibility.Visible Then
                        CType(properties, SimpleLargeDefault).DefaultBrowser.NavigateToString(CType(properties, SimpleLargeDefault).DefaultTextBox.Text)
                    End If

                End If
            ElseIf TypeOf properties Is SummaryProperties Then
                CType(properties, SummaryProperties).LabelTextBox.Text = currSetting.Text
                ' Output replaces the text output box. For a numeric summary the box is hidden,
                ' and the formula keeps the original value.
                CType(properties, SummaryProperties).TextOutputTextBox.Text = currSetting.Output
                If CType(properties, SummaryProperties).MyTooltip.ToolTipCheckBox.IsChecked Then
                    CType(properties, SummaryProperties).MyTooltip.txtTooltip.Text = currSetting.Tooltip
                End If
            ElseIf TypeOf properties Is DatabaseProperties Then
                CType(properties, DatabaseProperties).LabelTextBox.Text = currSetting.Text
                If CType(properties, DatabaseProperties).MyTooltip.ToolTipCheckBox.IsChecked Then
                    CType(properties, DatabaseProperties).MyTooltip.txtTooltip.Text = currSetting.Tooltip
                End If
            End If
        End If

    End Sub

#End Region

#End Region

    ''' <summary>
    ''' When the language changes, the current panel's text is saved into the outgoing language, the
    ''' new language is recorded, and the panel is refilled from the original and then overlaid with
    ''' the new language's text.
    ''' </summary>
    Private Sub LanguageCombo1_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles LanguageCombo1.SelectionChanged
        If LanguageCombo1.SelectedItem IsNot Nothing Then
            ' Both sides may share a language only when it is the original (Id 0). On a clash the
            ' right side is reset to index 0, the original. That selection change runs
            ' LanguageCombo2_SelectionChanged, which saves the right panel's edits before it
            ' switches.
            If _rightLanguage IsNot Nothing AndAlso Not _rightLanguage.Id.Equals(0) Then
                ' Ids are compared. For example, choosing German (Id 2) on the left while the
                ' right shows German resets the right side to Original.
                If CType(LanguageCombo1.SelectedItem, LanguageClass).Id.Equals(_rightLanguage.Id) Then
                    LanguageCombo2.SelectedItem = LanguageCombo2.Items.Item(0)
                    ' The toast appears after the reset, so the message matches what the user now
                    ' sees on the right.
                    Themes.ToastMessage.ShowErrorToast("Forms Creator", "The same Language cannot be selected on both sides.")
                End If
            End If
            If _leftLanguage IsNot Nothing Then
                If _currentItem IsNot Nothing Then
                    ' Saving only happens while a field is shown. During start-up there is no
                    ' panel yet, so there is nothing to save.
                    ReadLeft()
                End If
            End If
            ' ReadLeft above must run before this assignment. Otherwise the edits in the left
            ' panel would be stored under the newly chosen language instead of the one they were
            ' typed for.
            _leftLanguage = CType(LanguageCombo1.SelectedItem, LanguageClass)
            ' _leftProperties stays Nothing until the first list item is shown, so during start-up
            ' only the chosen language is recorded.
            If _leftProperties IsNot Nothing Then
                ' The left panel is refilled from the original before the overlay. Fields the new
                ' language has not translated then show the original text rather than the previous
                ' language's.
                LoadDefault(True, False)
                If _leftLanguage.Id = 0 Then
                    ' Switching to Original shows only the refilled original values, and none of
                    ' the stored translation is overlaid.
                    _leftProperties.SetAsDefault()
                Else
                    _leftProperties.SetAsLanguage()
                    If _currentItem IsNot Nothing Then
                        ' The overlay uses _currElementId, so the new language's text for the
                        ' shown field is applied.
                        LoadLeft()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' This mirrors LanguageCombo1_SelectionChanged for the right panel.
    ''' </summary>
    Private Sub LanguageCombo2_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles LanguageCombo2.SelectionChanged
        ' Each check and step here matches its left-hand counterpart, with the sides swapped.
        If LanguageCombo2.SelectedItem IsNot Nothing Then
            If _leftLanguage IsNot Nothing AndAlso Not _leftLanguage.Id.Equals(0) Then
                If CType(LanguageCombo2.SelectedItem, LanguageClass).Id.Equals(_leftLanguage.Id) Then
                    LanguageCombo1.SelectedItem = LanguageCombo1.Items.Item(0)
                    Themes.ToastMessage.ShowErrorToast("Forms Creator", "The same Language cannot be selected on both sides.")
                End If
            End If
            If _rightLanguage IsNot Nothing Then
                If _currentItem IsNot Nothing Then
                    ' The edits are saved under the outgoing right-hand language, before
                    ' _rightLanguage is replaced below.
                    ReadRight()
                End If
            End If
            _rightLanguage = CType(LanguageCombo2.SelectedItem, LanguageClass)
            If _rightProperties IsNot Nothing Then
                ' Only the right panel is refilled, so the left panel's unsaved text stays as it
                ' is.
                LoadDefault(False, True)
                If _rightLanguage.Id = 0 Then
                    _rightProperties.SetAsDefault()
                Else
                    _rightProperties.SetAsLanguage()
                    If _currentItem IsNot Nothing Then
                        LoadRight()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub BtnSaveForm_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles BtnSaveForm.MouseLeftButtonUp
        ' The edits on both panels are flushed into their languages first. Otherwise changes to
        ' the field currently shown would not reach the output.
        If _leftLanguage IsNot Nothing Then
            If _currentItem IsNot Nothing Then
                ReadLeft()
            End If
        End If
        If _rightLanguage IsNot Nothing Then
            If _currentItem IsNot Nothing Then
                ReadRight()
            End If
        End If
        ' The result is built from scratch on each save. It holds one property per translated
        ' company language, mapping its name to that language's Output.
        Dim newJSON As New JObject
        Dim counter As Integer = 0
        For Each lng As LanguageClass In CompanyLanguages
            ' Id 0 is the original and is never written as a language.
            If lng.Id > 0 Then
                Dim atleastone As Boolean = False
                For Each set1 In lng.LanguageSettings
                    ' A language counts as translated when any field has label text. Tooltips,
                    ' rows or descriptions alone do not keep it in the output.
                    If Not String.IsNullOrEmpty(set1.Text) Then
                        atleastone = True
                        Exit For
                    End If
                Next
                If atleastone Then
                    ' counter counts the languages added, and it decides which message appears
                    ' below.
                    counter += 1
                    ' The language is keyed by its trimmed name, which is what LoadLanguages
                    ' matches on when the form is opened again.
                    newJSON.Add(lng.Language.LanguageName, lng.Output)
                End If
            End If
        Next
        If counter > 0 Then
            ' The parent receives the whole set in one call. Company languages without any label
            ' text are left out of it.
            _parentControl.SetLangauages(newJSON)
            If counter = 1 Then
                ' Two or more languages use the counting message below. For example, two give
                ' "There have been 2 additional languages saved to the form".
                Themes.ToastMessage.ShowToast("Forms Creator", "There have been a single additional language save to the form")
            Else
                Themes.ToastMessage.ShowToast("Forms Creator", "There have been " & counter & " additional languages saved to the form")
            End If
        Else
            ' When no language has label text, SetLangauages is not called, and the parent keeps
            ' what it had.
            Themes.ToastMessage.ShowToast("Forms Creator", "No additional languages have been saved.")
        End If
        ' Returns to the parent window whether or not anything was saved.
        _contentControl.Content = _parentControl
        ' This is the same closing step as Cancel, and it comes after the content swap above.
        RemoveBreadCrumb(_breadCrumbStackPanel)
    End Sub

    ''' <summary>
    ''' Reads translations already saved under languages, nested as language name, then element id,
    ''' then a field object with label, optional tooltip and type-specific values.
    ''' </summary>
    Private Sub LoadLanguages()

        ' Saved translations are read once, at start-up from GotLanguages, after every setting
        ' exists but before the combos are bound.
        Dim readJSON As JObject = JObject.Parse(_jSon)

        If readJSON("languages") IsNot Nothing Then
            ' Each child of languages is a property named by a language, holding that language's
            ' elements.
            For Each form As JProperty In readJSON("languages").Children()

                ' Language names are matched exactly. Two company languages with the same name
                ' make SingleOrDefault throw, and unknown names are skipped.
                Dim frmLang = CompanyLanguages.Where(Function(b) b.Language.LanguageName.Equals(form.Name)).SingleOrDefault
                If frmLang IsNot Nothing Then
                    ' form.First is the language's object. Each of its properties is one element,
                    ' keyed by element id as text.
                    For Each elm As JProperty In form.First.Children
                        ' Element keys are compared with the setting id as text. Elements not on
                        ' this form are skipped.
                        Dim currSetting = frmLang.LanguageSettings.Where(Function(b) b.Id.ToString.Equals(elm.Name)).SingleOrDefault
                        If currSetting IsNot Nothing Then
                            ' Every stored element must have a label.
                            currSetting.Text = elm.First("label").ToString
                            If elm.First("tooltip") IsNot Nothing Then
                                currSetting.Tooltip = elm.First("tooltip").ToString
                            End If
                            ' The branch follows the stored element's own type value. The MyType
                            ' that GetTypes set on the setting is not consulted.
                            Select Case elm.First("type").ToString
                                ' Only these types keep a translated default_value.
                                Case Is = "input", "textarea", "address", "password", "displaytext"
                                    ' A missing default_value leaves Description unset for that
                                    ' language. LoadEither then writes that unset value over the
                                    ' default for these types.
                                    If elm.First("default_value") IsNot Nothing Then
                                        currSetting.Description = elm.First("default_value").ToString
                                    End If
                                Case Is = "calculator"
                                    Dim calcOpt As JObject = elm.First("option")
                                    currSetting.Label1 = calcOpt("label1").ToString
                                    currSetting.Label2 = calcOpt("label2").ToString
                                    currSetting.ResultLabel = calcOpt("result_label").ToString
                                    currSetting.Rows.Clear()
                                    ' Every calculator row is stored as text, in order. LoadEither
                                    ' places these rows by index onto the calculator panel's rows.
                                    For Each itmRow In calcOpt("rows")
                                        currSetting.Rows.Add(itmRow.ToString)
                                    Next
                                Case Is = "document"
                                    Dim docItem As JObject = elm.First("option")
                                    ' The document description is stored from option. LoadEither
                                    ' puts it back into the document panel's DefaultTextBox.
                                    currSetting.Description = docItem("description").ToString
                                Case Is = "selectGroup", "multiSelectGroup", "radioGroup"
                                    currSetting.Rows.Clear()
                                    ' Every child counts here, whatever its type.
                                    For Each itm2 In elm.First("child")
                                        currSetting.Rows.Add(CType(itm2, JObject).Property("label").Value.ToString)
                                    Next
                                Case Is = "summarytext"
                                    ' Only text summaries keep a stored Output. A summarynumeric
                                    ' element has no case here and keeps only its label and
                                    ' tooltip.
                                    currSetting.Output = elm.First("summary")
                                Case Is = "lookupDropdown"
                                    currSetting.Lookups.Clear()
                                    Dim ct As Integer = 0
                                    For Each itm2 In elm.First("child")
                                        ' Here the option key is each child's position among all
                                        ' children, counting from "0".
                                        Dim itmOption As JObject = elm.First("option")(ct.ToString)
                                        currSetting.Lookups.Add(New LanguageClass.LangSetting.Column.Lookup With {.label = CType(itm2, JObject).Property("label").Value.ToString, .Info1 = itmOption.Property("info1").Value, .Info2 = itmOption.Property("info2").Value, .Info3 = itmOption.Property("info3").Value})
                                        ct += 1
                                    Next
                                Case Is = "configurableGrid", "verticalGrid"
                                    ' A failure part-way through a grid keeps the rows and columns
                                    ' read before it.
                                    Try
                                        Dim configProp As JObject = elm.First("option")
                                        currSetting.Rows.Clear()
                                        ' Values() walks the properties of each row object. Only
                                        ' title properties are kept, giving one row text per grid
                                        ' row in order.
                                        For Each itmCore In configProp("grid_rows").Values
                                            If CType(itmCore, JProperty).Name.Equals("title") Then
                                                ' Only properties named title become row texts. For
                                                ' example, rows [{title:"A"},{title:"B"}] store "A"
                                                ' and "B".
                                                currSetting.Rows.Add(CType(itmCore, JProperty).Value)
                                            End If
                                        Next
                                        currSetting.Columns.Clear()
                                        For Each itmCore In configProp("grid_columns")
                                            Dim newCol As New LanguageClass.LangSetting.Column
                                            Dim newColProp As JObject = itmCore
                                            ' Stored grid columns carry their text under title.
                                            newCol.Text = newColProp("title").ToString
                                            ' A column with option entries is read as lookups,
                                            ' keyed "0", "1", and so on per child. Otherwise its
                                            ' children's labels become selections.
                                            If Not newColProp("option") Is Nothing AndAlso newColProp("option").Count > 0 Then
                                                Dim ct As Integer = 0
                                                For Each itm2 In newColProp("child")
                                                    newCol.Selections.Clear()
                                                    ' Each lookup child is paired with the option entry
                                                    ' at its position. A missing key or info value ends
                                                    ' the Try, keeping the columns already added.
                                                    Dim itmOption As JObject = newColProp("option")(ct.ToString)
                                                    newCol.Lookups.Add(New LanguageClass.LangSetting.Column.Lookup With {.label = CType(itm2, JObject).Property("label").Value.ToString, .Info1 = itmOption.Property("info1").Value, .Info2 = itmOption.Property("info2").Value, .Info3 = itmOption.Property("info3").Value})
                                                    ct += 1
                                                Next
                                            ElseIf Not newColProp("child") Is Nothing AndAlso newColProp("child").Count > 0 Then
                                                newCol.Selections.Clear()
                                                For Each itm2 In newColProp("child")
                                                    ' Each child's label is added as one selection text,
                                                    ' in child order, and LoadEither writes these onto
                                                    ' the column's rows by index.
                                                    newCol.Selections.Add(CType(itm2, JObject)("label"))
                                                Next
                                            End If
                                            ' Columns are added in stored order. LoadEither later
                                            ' matches them to the panel's columns by this
                                            ' position.
                                            currSetting.Columns.Add(newCol)
                                        Next
                                    Catch ex As Exception

                                    End Try
                            End Select
                        End If
                    Next
                End If
            Next
        End If
    End Sub

End Class
