' Builds the form-designer screen and saves the designed form, either to the forms service or to a
' local JSON file. The constructor creates service clients, attaches their completion handlers,
' stores the form's identity and navigation context, and shows either Publish or Save Draft. Every
' save follows the same path: ValidateForm, then GetJSON, then a FormStructureClass request sent
' through FormsFunctionsAsync. The shared serviceAction field records which request was sent, and
' GetFormFunctionsComplete reads it when the reply arrives to decide which handler runs. A
' successful publish from the draft view sends a DeleteDraft request next; other successful saves
' return to the parent control and link data tables to the saved form.
Imports Newtonsoft.Json.Linq
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media.Imaging
Imports FormsCreator.Themes
Imports FormsCreatorServiceConnector
Imports FormsManagerServiceConnector
Imports ControlsClass
Imports DocumentUpload.Document_Upload
Imports UserManagementServiceConnector
Imports CompanyManagementServiceConnector


Partial Public Class MainWindow
    Inherits UserControl
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' mainfId of 0 marks a form that does not exist yet, because SaveForm sends Create when
    ''' MainFid is 0 and Update otherwise. parentfId is sent as ParentFormID on every save.
    ''' </summary>
    Public Sub New(ByVal mainfname As String, ByVal mainfId As Integer, ByVal parentfId As Integer, ByVal MainParentID As Integer, ByVal parentControl As Object, ByVal contentControl As ContentControl, ByVal breadCrumbStackPanel As StackPanel, ByVal subFormControl As SubFormControl, ByVal defaultStatus As Integer, ByVal languages As Newtonsoft.Json.Linq.JObject, Optional ByVal getSubForms As Boolean = False, Optional ByVal SQLStatusID As Integer = 0, Optional ByVal tag As String = Nothing, Optional ByVal IsSqlForm As Boolean = False, Optional ByVal metaDataLink As Integer = 0, Optional dispatch As Boolean = False)
        InitializeComponent()
        newFormsCreatorService = FormsCreatorServiceConnector.FormsCreatorServiceInstance.GetNewInstance()
        formsManagerService = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance()
        ' These handlers stay attached for the life of the window, so every FormsFunctions reply
        ' from this client, whether for a load, a save or a draft delete, arrives at
        ' GetFormFunctionsComplete.
        AddHandler newFormsCreatorService.FormsFunctionsCompleted, AddressOf GetFormFunctionsComplete
        AddHandler formsManagerService.LinkDataTableToFormStructureCompleted, AddressOf formsManagerService_LinkDataTableToFormStructureCompleted
        ' The helper objects are created before the Try block, so they exist even if a step inside
        ' it throws; the assignments to _formObj at the end of the constructor rely on this.
        _formObj = New FormsControls()
        _readJSON = New FormDesignReadJSON()
        FormProperties = New FormProperties()
        Try
            _mainfname = mainfname
            MainFid = mainfId
            _parentfId = parentfId
            ' _formDetails takes the same id, parent id and name that were passed in, with the
            ' name used as its label.
            _formDetails = New ControlsClass.FormDetails With {.form_id = mainfId, .form_parent_id = parentfId, .label = mainfname}
            id = 0
            Me.MainParentID = MainParentID
            _areSubformControlsNeeded = getSubForms
            TextFormName.Text = _mainfname
            Me.BreadCrumbStackPanel = breadCrumbStackPanel
            _languageJson = languages
            _tag = tag
            ' Any exception in this block ends the block at that step, but construction still
            ' continues with the FormProperties assignments below.
            SetImageSources()
        Catch ex As Exception

        End Try
        ' SaveForm and SaveDraft copy these FormProperties values into each request, so these
        ' constructor arguments become the initial form settings that are saved.
        Me.FormProperties.SQLStatusID = SQLStatusID
        Me.FormProperties.IsSQLForm = IsSqlForm
        Me.FormProperties.StatusID = defaultStatus
        Me.FormProperties.MetaDataLink = metaDataLink
        Me.FormProperties.DispatchOnly = dispatch
        ' In the draft view, Publish writes the live form and the Save button saves the draft.
        ' Outside the draft view, Publish is hidden and Save Draft is shown instead.
        If ShowingDrafts = True Then
            BtnPublish.Visibility = Visibility.Visible
            BtnSaveDraft.Visibility = Visibility.Collapsed
        Else
            BtnPublish.Visibility = Visibility.Collapsed
            BtnSaveDraft.Visibility = Visibility.Visible
        End If
        Try
        Catch ex As Exception

        End Try
        _subFormControl = subFormControl
        _parentControl = parentControl
        Me.ContentControl = contentControl
        ' _formObj gets the window's own designer list, control combo and property panel, so it
        ' works on the same UI elements the user sees.
        _formObj.ControlStackPanel = ControlStackPanel
        _formObj.ControlsCobmo = ControlsCombo
        _formObj.PropertyControl = PropertyControl
    End Sub

    ''' <summary>
    ''' Each icon is loaded from a file under the Images\Creator folder beside the application's
    ''' startup path, not from embedded resources. If a file is missing, the BitmapImage constructor
    ''' throws. ImgSelection and ImgStandardSelectDropdown share the same Selection.png file.
    ''' </summary>
    Private Sub SetImageSources()
        ImgCurrency.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Basic\Currency.png"))
        ImgDisplayText.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Basic\DisplayText.png"))
        ImgLabel.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Basic\Label.png"))
        ImgNumeric.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Basic\Number.png"))
        ImgTextInput.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Basic\TextInput.png"))
        ImgMemo.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Basic\Memo.png"))
        ImgAddress.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Address\Address.png"))
        ImgCalculator.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Advanced\Calculator.png"))
        ImgConfigurable.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Advanced\Configurable Grid.png"))
        ImgLookup.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Advanced\Lookup.png"))
        ImgPassword.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Advanced\Password.png"))
        ImgDatabase.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Advanced\Database.png"))
        ImgDate.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Date\Date.png"))
        ImgDateTime.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Date\DateTime.png"))
        ImgClock.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Date\Clock.png"))
        ImgSelection.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Selection\Selection.png"))
        ImgCheck.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Selection\Check.png"))
        ImgRadio.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Selection\Radio.png"))
        ImgMultiSelectDropdown.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Selection\CheckMark.png"))
        ImgStandardSelectDropdown.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Selection\Selection.png"))
        ImgAdvanced.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Media\Advanced.png"))
        ImgAudio.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Media\Audio.png"))
        ImgPhoto.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Media\Photo.png"))
        ImgPreImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Media\PreImage.png"))
        ImgSign.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Media\Sign.png"))
        ImgVideo.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Media\Video.png"))
        ImgSubmit.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Basic\Submit.png"))
        ImgSubform.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Basic\Subform.png"))
        ImgPreDocument.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Media\doc.png"))
        ImgDocumentUpload.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Media\FileUpload.png"))
        ImgSummaryNumeric.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Summary\NumberSummary.png"))
        ImgSummaryText.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Summary\TextSummary.png"))
        ImgCounter.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Misc\Count.png"))
        ImgHistory.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\history.png"))

    End Sub

    ''' <summary>
    ''' Passes the newly selected designer item to anyone subscribed to controlItemChanged.
    ''' </summary>
    Private Sub ItemChanged() Handles ControlStackPanel.SelectionChanged
        RaiseEvent controlItemChanged(ControlStackPanel.SelectedItem)
    End Sub

    Dim cmb As New ComboBox
    ''' <summary>
    ''' Has no As clause, so callers get an Object and must cast it back to a ComboBox.
    ''' </summary>
    Public Function GetControlsCombo()
        cmb = ControlsCombo
        Return cmb
    End Function

    Public Function GetMainWindow()
        Return Me
    End Function

    ''' <summary>
    ''' A WinForms context menu is built on each right-click. Its items are tagged 1 for Copy and 2
    ''' for Paste, and each item has its own handler.
    ''' </summary>
    Private Sub ControlStackPanelRightClick(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles ControlStackPanel.MouseRightButtonUp
        Dim m As New System.Windows.Forms.ContextMenuStrip
        Dim menuItem As System.Windows.Forms.ToolStripItem = m.Items.Add("Copy")
        menuItem.Tag = 1
        AddHandler menuItem.Click, AddressOf menuChoiceCopy

        menuItem = m.Items.Add("Paste")
        menuItem.Tag = 2
        AddHandler menuItem.Click, AddressOf menuChoicePaste

        Dim tempPoint As System.Windows.Point = e.MouseDevice.GetPosition(m.Parent)
        Dim p As System.Drawing.Point
        ' The WPF position is a Double and System.Drawing.Point needs integers, so Int truncates
        ' each value; for example, 120.7 becomes 120.
        p.X = Int(tempPoint.X)
        p.Y = Int(tempPoint.Y)
        m.Show(p)

    End Sub
    Private Sub menuChoiceCopy(ByVal sender As Object, ByVal e As EventArgs)
        ' Only the selected item is validated and kept. Copying again replaces the earlier copy,
        ' and one copy can be pasted any number of times.
        _listOfControlToCopy = ValidateForm(ControlStackPanel.SelectedItem)
    End Sub

    Private Sub menuChoicePaste(ByVal sender As Object, ByVal e As EventArgs)
        ' Paste does nothing until something has been copied.
        If _listOfControlToCopy Is Nothing Then Exit Sub
        ' If we are doing a paste then a new id must be used as there might be more than 1 of that type of control on the screen
        'want to have more than 1 id box on the screen so we don't want an existing id copied
        'there is the need to check the id fields of other copied controls (controls new to this form)
        'to try and assign unique id's to these fields not already existing on the current form, but this won't take care of the need for unique naming
        Dim jsonStr = GetJSON(_listOfControlToCopy, Nothing, False, GetNewID)
        ' FillFormCreator takes a JObject, so the JSON text from GetJSON is parsed back into one.
        Dim newJobject = Newtonsoft.Json.Linq.JObject.Parse(jsonStr)
        ' formIsLoading is True only while FillFormCreator adds the pasted controls to
        ' ControlStackPanel, and it is cleared as soon as the fill returns.
        formIsLoading = True
        _readJSON.FillFormCreator(newJobject, ControlStackPanel, False, Me, False, True, MainFid, Nothing, False)
        formIsLoading = False
    End Sub
    ''' <summary>
    ''' Exports the form to a local file instead of the service. Validation works as it does for a
    ''' service save, but GetJSON gets True as its third argument here and False in both service
    ''' saves.
    ''' </summary>
    Private Sub BtnSaveJson_Click(sender As Object, e As MouseButtonEventArgs) Handles BtnSaveJson.MouseLeftButtonUp
        Dim myJson As String
        Dim validControlsList As List(Of ControlsClass) = ValidateForm()
        'if subform then pass through _subFormControl
        If validControlsList Is Nothing Then
            Exit Sub
        End If
        ' When the window edits a subform, its SubFormControl is passed to GetJSON; otherwise
        ' Nothing is passed.
        If _subFormControl Is Nothing Then
            myJson = GetJSON(validControlsList, Nothing, True, 0)
        Else
            myJson = GetJSON(validControlsList, _subFormControl, True, 0)
        End If


        ' An empty JSON result shows no dialog. The dialog suggests the form name as the file name
        ' and shows only .json files, and File.WriteAllText replaces any existing file of the
        ' chosen name.
        If Not String.IsNullOrEmpty(myJson) Then
            Dim saveFileDialog As New System.Windows.Forms.SaveFileDialog With {
                .FileName = TextFormName.Text
                }
            saveFileDialog.Filter = "Json files (*.json)|*.json"
            saveFileDialog.RestoreDirectory = True
            If saveFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                System.IO.File.WriteAllText(saveFileDialog.FileName, myJson)
            End If
        End If
    End Sub
    Private Sub btnSaveForm_Click(sender As Object, e As MouseButtonEventArgs) Handles BtnSaveForm.MouseLeftButtonUp
        ' In the draft view, SavingDraft is set before the request is sent, so UpdatedForm treats
        ' the reply as a draft save and does not send DeleteDraft.
        If ShowingDrafts Then
            SavingDraft = True
            SaveDraft()
        Else
            SaveForm()
        End If


    End Sub

    Private Sub btnPublish_Click(sender As Object, e As MouseButtonEventArgs) Handles BtnPublish.MouseLeftButtonUp
        ' Only OK continues. Cancel or closing the box leaves the live form and SavingDraft
        ' unchanged.
        If System.Windows.Forms.MessageBox.Show("Publishing form will overwrite the live form. Are you sure you want to publish?", "Confirm Publish",
                                             System.Windows.Forms.MessageBoxButtons.OKCancel, System.Windows.Forms.MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.[OK] Then
            ' SavingDraft False, together with ShowingDrafts, makes UpdatedForm delete the draft
            ' once the live save succeeds.
            SavingDraft = False
            SaveForm()
        End If
    End Sub

    ''' <summary>
    ''' Sends the form to the service as a live create or update. The reply is handled by
    ''' UpdatedForm, because Create and Update fall into the Case Else branch of
    ''' GetFormFunctionsComplete.
    ''' </summary>
    Private Sub SaveForm()
        Dim myJson As String = Nothing
        Dim validControlsList As List(Of ControlsClass) = ValidateForm()
        'if subform then pass through _subFormControl
        If validControlsList Is Nothing Then
            Exit Sub
        End If
        If _subFormControl Is Nothing Then
            myJson = GetJSON(validControlsList, Nothing, False, 0)
        Else
            myJson = GetJSON(validControlsList, _subFormControl, False, 0)

        End If
        If Not String.IsNullOrEmpty(myJson) Then
            Dim fInfo As New FormsCreatorSvc.FormStructureClass
            fInfo.Groups = New FormsCreatorSvc.FormGroups
            fInfo.FormName = TextFormName.Text
            fInfo.FormData = myJson
            fInfo.FormID = MainFid
            ' Method and serviceAction are always set to the same value. The request tells the
            ' service what to do, and serviceAction tells the completion handler how to read the
            ' reply.
            If MainFid = 0 Then
                fInfo.Method = FormsCreatorSvc.FormMethodForm.Create
                serviceAction = FormsCreatorSvc.FormMethodForm.Create
            Else
                fInfo.Method = FormsCreatorSvc.FormMethodForm.Update
                serviceAction = FormsCreatorSvc.FormMethodForm.Update
            End If

            fInfo.ParentFormID = _parentfId
            fInfo.Security = FormsCreatorServiceConnector.Globals.SecurityData
            ' Only live saves carry a checksum. It is the lowercase hex SHA-256 of the exact JSON
            ' text sent in FormData.
            fInfo.CheckSum = EncryptSHA256(myJson)
            fInfo.CreatedBy = Globals.UserId
            fInfo.CreatedOn = Now
            fInfo.Active = True
            fInfo.CompanyID = Globals.CompanyId
            fInfo.DefaultStatus = FormProperties.StatusID
            fInfo.SQLTriggerStatus = FormProperties.SQLStatusID
            fInfo.MetaDataLink = FormProperties.MetaDataLink
            fInfo.DispatchOnly = FormProperties.DispatchOnly
            ' The call returns straight away, and the result arrives later in
            ' GetFormFunctionsComplete.
            newFormsCreatorService.FormsFunctionsAsync(fInfo)
            ' These resets happen when the request is sent, not when it succeeds, so a failed save
            ' also clears gridColumnsListGlobal and IsLabelChanged. UpdatedForm turns the busy
            ' indicator off again.
            gridColumnsListGlobal = Nothing
            BusyIndicator.IsBusy = True
            IsLabelChanged = False

        End If
    End Sub

    Private Sub btnSaveDraft_Click(sender As Object, e As MouseButtonEventArgs) Handles BtnSaveDraft.MouseLeftButtonUp
        ' The Save Draft button is visible only outside the draft view. There UpdatedForm ignores
        ' SavingDraft because ShowingDrafts is False, so the reply is handled as an ordinary save.
        SaveDraft()
        SavingDraft = True
    End Sub
    ''' <summary>
    ''' Works like SaveForm, but it sends a draft method and no checksum. It passes Nothing for the
    ''' subform argument even when _subFormControl is set.
    ''' </summary>
    Private Sub SaveDraft()
        Dim myJson As String
        Dim validControlsList As List(Of ControlsClass) = ValidateForm()
        'if subform then pass through _subFormControl
        If validControlsList Is Nothing Then
            Exit Sub
        End If
        myJson = GetJSON(validControlsList, Nothing, False, 0)
        If Not String.IsNullOrEmpty(myJson) Then
            Dim fInfo As New FormsCreatorSvc.FormStructureClass
            fInfo.Groups = New FormsCreatorSvc.FormGroups
            fInfo.FormID = MainFid
            fInfo.FormName = TextFormName.Text
            fInfo.FormData = myJson
            ' From the draft view the request is CreateDraft; from the live view it is SaveDraft.
            ' Both replies are routed to UpdatedForm.
            If ShowingDrafts Then
                fInfo.Method = FormsCreatorSvc.FormMethodForm.CreateDraft
                serviceAction = FormsCreatorSvc.FormMethodForm.CreateDraft
            Else
                fInfo.Method = FormsCreatorSvc.FormMethodForm.SaveDraft
                serviceAction = FormsCreatorSvc.FormMethodForm.SaveDraft
            End If

            fInfo.ParentFormID = _parentfId
            fInfo.Security = FormsCreatorServiceConnector.Globals.SecurityData
            fInfo.CreatedBy = Globals.UserId
            fInfo.CreatedOn = Now
            fInfo.Active = True
            fInfo.CompanyID = Globals.CompanyId
            fInfo.DefaultStatus = FormProperties.StatusID
            fInfo.SQLTriggerStatus = FormProperties.SQLStatusID
            fInfo.MetaDataLink = FormProperties.MetaDataLink
            fInfo.DispatchOnly = FormProperties.DispatchOnly
            newFormsCreatorService.FormsFunctionsAsync(fInfo)
            gridColumnsListGlobal = Nothing
            BusyIndicator.IsBusy = True
            IsLabelChanged = False
        End If
    End Sub

    Private Sub GetFormFunctionsComplete(sender As Object, e As FormsCreatorServiceConnector.FormsCreatorSvc.FormsFunctionsCompletedEventArgs)
        ' serviceAction holds the method of the most recent request, so it must be set before each
        ' FormsFunctionsAsync call. GetForm, ViewDraftData and Add_new_form_from_template load a
        ' structure; DeleteDraft goes to its own handler; every other method, including Create,
        ' Update, CreateDraft and SaveDraft, is treated as a save.
        Select Case serviceAction
            Case FormsCreatorSvc.FormMethodForm.GetForm, FormsCreatorSvc.FormMethodForm.ViewDraftData, FormsCreatorSvc.FormMethodForm.Add_new_form_from_template
                GotFormStructure(sender, e)
            Case FormsCreatorSvc.FormMethodForm.DeleteDraft
                DraftFormStructureDeleted(sender, e)
            Case Else
                UpdatedForm(sender, e)
        End Select
    End Sub


    ''' <summary>
    ''' Handles a save reply. It either chains a draft delete or finishes by navigating back,
    ''' refreshing the parent and linking data tables.
    ''' </summary>
    Private Sub UpdatedForm(ByVal sender As Object, ByVal e As FormsCreatorServiceConnector.FormsCreatorSvc.FormsFunctionsCompletedEventArgs)
        BusyIndicator.IsBusy = False
        ' A save counts as successful only when there is no transport error, a result came
        ' back and that result reports success.
        If e.[Error] Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Success = True Then

            ' A publish from the draft view needs a second call to remove the draft, so navigation
            ' waits for DraftFormStructureDeleted. The busy indicator was already cleared above
            ' and is not shown again for this call.
            If ShowingDrafts = True AndAlso SavingDraft = False Then
                Dim fInfo As New FormsCreatorSvc.FormStructureClass
                fInfo.Method = FormsCreatorSvc.FormMethodForm.DeleteDraft
                serviceAction = FormsCreatorSvc.FormMethodForm.DeleteDraft
                ' The delete request carries only the form id, company, security data,
                ' ParentFormID 0 and Active False. It has no form data.
                fInfo.ParentFormID = 0
                fInfo.Security = FormsCreatorServiceConnector.Globals.SecurityData
                fInfo.FormID = MainFid
                fInfo.Active = False
                fInfo.CompanyID = Globals.CompanyId
                newFormsCreatorService.FormsFunctionsAsync(fInfo)
            Else
                'only show the message that form has been saved are we save the live version
                ToastMessage.ShowToast("Forms Creator", "Form saved successfully")

                'Return to AllForms screen
                ContentControl.Content = (_parentControl)
                ' Runs after the content has been swapped back to the parent control, which
                ' removes this screen's breadcrumb entry.
                RemoveBreadCrumb(BreadCrumbStackPanel)

                'Refresh Form list
                If TypeOf _parentControl Is AllForms Then
                    If ShowingDrafts Then
                        DirectCast(_parentControl, AllForms).GetDrafts()
                    Else
                        DirectCast(_parentControl, AllForms).Refresh()
                    End If
                Else
                    If Not _subFormControl Is Nothing Then
                        If Not e.Result.Forms Is Nothing Then
                            _subFormControl.SubFid = e.Result.Forms.FormID
                        End If
                    End If
                End If
                ' A new form starts with MainFid 0, so the id returned by the service is used when
                ' present. For example, a created form that the service numbers 57 links its data
                ' tables to 57, not to 0.
                Dim fid As Integer = MainFid
                If Not e.Result.Forms Is Nothing Then
                    fid = e.Result.Forms.FormID
                End If
                ' The reply goes to formsManagerService_LinkDataTableToFormStructureCompleted,
                ' which reports only failures.
                formsManagerService.LinkDataTableToFormStructureAsync(dataTableList, fid, FormsManagerServiceConnector.Globals.SecurityData)
            End If
        Else
            ' A reply that arrived but failed lists every error text, each followed by CrLf; for
            ' example, errors "A" and "B" give "A\r\nB\r\n". A transport error or a missing result
            ' gives the generic unavailable message instead.
            If e.[Error] Is Nothing AndAlso Not e.Result Is Nothing Then
                Dim errorText As String = e.Result.Errors.Aggregate("", Function(current, term) current + term.ErrorText + ControlChars.CrLf)
                System.Windows.MessageBox.Show("There was a problem saving the form details" & ControlChars.CrLf & errorText, "Form Creator", MessageBoxButton.OK)
            Else
                System.Windows.MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creator", MessageBoxButton.OK)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only after the DeleteDraft request that UpdatedForm sends when a publish from the draft
    ''' view succeeds. After this, the draft view's parent reloads its drafts.
    ''' </summary>
    Private Sub DraftFormStructureDeleted(ByVal sender As Object, ByVal e As FormsCreatorServiceConnector.FormsCreatorSvc.FormsFunctionsCompletedEventArgs)
        BusyIndicator.IsBusy = False
        ' As in UpdatedForm, Success must be True; a reply with Success False goes to the error
        ' branch below.
        If e.[Error] Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Success = True Then
            ' Any exception while navigating back or refreshing the parent is caught and shown as
            ' a message, so the handler never throws.
            Try
                'only show the message that form has been saved are we save the live version
                ToastMessage.ShowToast("Forms Creator", "Form saved successfully")

                'Return to AllForms screen
                ContentControl.Content = (_parentControl)
                RemoveBreadCrumb(BreadCrumbStackPanel)


                'Refresh Form list
                If TypeOf _parentControl Is AllForms Then
                    If ShowingDrafts Then
                        DirectCast(_parentControl, AllForms).GetDrafts()
                    Else
                        DirectCast(_parentControl, AllForms).Refresh()
                    End If
                End If

            Catch ex As Exception
                System.Windows.MessageBox.Show("There was a problem reading the form structure", "Form Creator", System.Windows.MessageBoxButton.OK)
            End Try
        Else
            ' These failure messages are built the same way as in UpdatedForm, but the wording
            ' speaks of retrieving the form details.
            If e.[Error] Is Nothing AndAlso Not e.Result Is Nothing Then
                Dim errorText As String = e.Result.Errors.Aggregate("", Function(current, term) current + term.ErrorText + ControlChars.CrLf)
                System.Windows.MessageBox.Show("There was a problem retrieving the form details" & ControlChars.CrLf & errorText, "Form Creator", MessageBoxButton.OK)
            Else
                System.Windows.MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creator", MessageBoxButton.OK)
            End If
        End If

    End Sub

    ''' <summary>
    ''' A successful link shows nothing. A failed reply shows only the first error text, and any
    ''' other case shows the message of e.Error.
    ''' </summary>
    Private Sub formsManagerService_LinkDataTableToFormStructureCompleted(sender As Object, e As FormsManagerServiceConnector.FormsManagerSvc.LinkDataTableToFormStructureCompletedEventArgs)
        If e.[Error] Is Nothing AndAlso Not e.Result Is Nothing Then
            If e.Result.Success Then

            Else
                System.Windows.Forms.MessageBox.Show("Error Linking datatables to form structure: " & vbNewLine & e.Result.Errors(0).errorText)
            End If
        Else
            System.Windows.Forms.MessageBox.Show("Error Linking datatables to form structure: " & vbNewLine & e.[Error].Message)
        End If

    End Sub

    ''' <summary>
    ''' Hashes the ASCII bytes of the text, where each character outside ASCII becomes '?'. Each
    ''' hash byte becomes two lowercase hex digits, for example 10 becomes "0a", so the result is
    ''' always 64 characters. The Nothing seed joins like an empty string.
    ''' </summary>
    Private Function EncryptSHA256(ByVal checkString As String) As String
        Dim SHA256CSP As New System.Security.Cryptography.SHA256CryptoServiceProvider()
        Dim byteSourceText = System.Text.Encoding.ASCII.GetBytes(checkString)
        Dim byteHash = SHA256CSP.ComputeHash(byteSourceText)
        Return byteHash.Aggregate(Of String)(Nothing, Function(current, bit) current + bit.ToString("x2"))
    End Function

    ''' <summary>
    ''' Counts only the NumericFieldControl items, in list order, to find the numeric control at
    ''' selectedIndex. It returns that control's ElementId when its label equals selectedText, -1
    ''' when the label differs, and 0 when there are too few numeric controls. For example, with
    ''' items [text, numeric "A", numeric "B"], index 1 and text "B" return B's ElementId.
    ''' </summary>
    Private Function GetNumericControlId(ByVal selectedIndex As Integer, ByVal selectedText As String, ByVal stackPanel As Telerik.Windows.Controls.RadListBox) As Integer
        Dim counter = -1
        For Each rb As Telerik.Windows.Controls.RadListBoxItem In stackPanel.Items
            If TypeOf rb.Content Is NumericFieldControl Then
                counter += 1
                If counter.Equals(selectedIndex) Then
                    If selectedText.Equals(DirectCast(rb.Content, NumericFieldControl).MyProperties.MyLabel) Then
                        Return DirectCast(rb.Content, NumericFieldControl).ElementId
                    Else
                        Return -1 'does not match original control so finish
                    End If
                End If
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Runs only when IncludePermissions is checked. Each list item must have a
    ''' CompanyDepartmentResult in its Tag and a CheckBox as its Content, or the cast throws. The
    ''' DepartmentID of each checked item is appended to UserGroupIds without removing existing
    ''' entries.
    ''' </summary>
    Private Sub AddUserPermissions(ByVal userGs As UserGroups, ByVal array As ControlsClass)
        If userGs.IncludePermissions.IsChecked Then
            array.UseUserPermissions = True
            For Each rb As Telerik.Windows.Controls.RadListBoxItem In userGs.ListUserGroups.Items
                Dim userGroup = DirectCast(rb.Tag, UserManagementSvc.CompanyDepartmentResult)
                Dim itemCheckBox = DirectCast((rb.Content), CheckBox)
                If itemCheckBox.IsChecked Then
                    array.UserGroupIds.Add(userGroup.DepartmentID)
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Works like AddUserPermissions, but each item's Tag must be a column-name string. The name of
    ''' each checked column is appended to ColumnNames.
    ''' </summary>
    Private Sub AddRequiredColumns(ByVal dCols As DatasetColumns, ByVal array As ControlsClass)
        If dCols.RequiredDatasetColumn.IsChecked Then
            array.UseColumnNames = True
            For Each rb As Telerik.Windows.Controls.RadListBoxItem In dCols.ListDataColumns.Items
                Dim dtColumn = CType(rb.Tag, String)
                Dim itemCheckBox = DirectCast((rb.Content), CheckBox)
                If itemCheckBox.IsChecked Then
                    array.ColumnNames.Add(dtColumn)
                End If
            Next
        End If
    End Sub



    ''' <summary>
    ''' Returns False only when the additional question is included but no combo item is selected.
    ''' In every other case it returns True, and it stores the selected item's Tag only when a
    ''' selection exists.
    ''' </summary>
    Private Function AddAdditional(ByVal additionalItemControl As AdditionalItem, ByVal array As ControlsClass) As Boolean
        If additionalItemControl.IncludeAdditionalQuestion.IsChecked Then
            If Not additionalItemControl.SelectedItem.SelectedItem Is Nothing Then
                array.additionalItem = DirectCast(additionalItemControl.SelectedItem.SelectedItem, Telerik.Windows.Controls.RadComboBoxItem).Tag
                Return True
            Else
                Return False
            End If
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Returns the lowercase JSON-style literals "true" and "false", not the "True" and "False"
    ''' that Boolean.ToString gives.
    ''' </summary>
    Private Function SetBooleanValue(ByVal val As Boolean) As String
        Dim returnVal As String
        If val = True Then
            returnVal = "true"
        Else
            returnVal = "false"
        End If

        Return returnVal

    End Function
End Class
