' Shows one filled form for viewing and editing, and can also embed itself as a sub-form inside
' another instance of the same view. Each constructor parses the form-structure JSON into
' FormDetails items, places their controls in StcForm, builds the language list and loads any
' saved filled data. Saving runs as a chain of service callbacks: ParseJson pulls inline media out
' of the output JSON, UploadMedia sends one item per round trip until all are done, UploadJson
' posts the form data, Saved asks for a submission confirmation, and Submitted returns to the view
' the form was opened from. Whether _advancedSearch is set decides which instance id is saved and
' which view is shown afterwards. PDF and CSV export first check, through CheckMedia, that the
' media in this form and its nested sub-forms has been downloaded.
Imports Utilities
Imports System.IO
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Controls
Imports System.Collections.ObjectModel
Imports FormsCreatorServiceConnector
Imports System.Windows.Media
Imports System.Text.RegularExpressions
Imports System.ComponentModel
Imports Themes
Imports Telerik.Windows.Controls
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports CompanyManagementServiceConnector
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports CompanyManagementServiceConnector.CompanyManagementSvc

''' <summary>
''' The view's bindable properties report changes through INotifyPropertyChanged, so a UI bound to
''' ItemCollection or FormDetails refreshes when either property is replaced.
''' </summary>
Public Class MainView
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Raises PropertyChanged with the given name, which must match the property's name exactly for
    ''' a binding to pick up the change.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#Region "Properties"
    Public Property ItemCollection() As ObservableCollection(Of Object)
        Get
            Return _itemCollection
        End Get
        Set(ByVal value As ObservableCollection(Of Object))
            _itemCollection = value
            RaisePropertyChanged("ItemCollection")
        End Set
    End Property
    Private Property _itemCollection() As New ObservableCollection(Of Object)
    ''' <summary>
    ''' Parsed structure of the form shown here; PopulateFormDetail, LoadLanguages and the sub-form
    ''' constructors all read it.
    ''' </summary>
    Public FormJson As JObject
    ''' <summary>
    ''' Media pulled out of the output JSON during a save. UploadMedia works through it in order,
    ''' and UploadJson swaps each item's base64 payload in _output for its OnlineId.
    ''' </summary>
    Private _mediaElements As New List(Of MediaElement)
    ''' <summary>
    ''' Model of the form shown here. Every constructor fills it before controls are built, and the
    ''' save, CSV and PDF paths read from it.
    ''' </summary>
    Public Property FormDetails() As FormClass
        Get
            Return _formDetails
        End Get
        Set(ByVal value As FormClass)
            _formDetails = value
            RaisePropertyChanged("FormDetails")
        End Set
    End Property
    Private Property _formDetails() As New FormClass
    Dim _main As Main
    Dim _myInstances As MyInstances
    Dim _advancedSearch As AdvancedSearch
    Dim _instanceDetails As InstanceDetails
    ''' <summary>
    ''' JSON being saved. ParseJson, then UploadJson, rewrite it before it is posted.
    ''' </summary>
    Dim _output As String
    ''' <summary>
    ''' The one media item whose upload is in flight; UploadedMediaElement marks this item as
    ''' uploaded.
    ''' </summary>
    Dim _currentMedia As MediaElement
    Dim _fileN As String
    Dim _formId As Integer
    ''' <summary>
    ''' Status sent on save. It starts as the stored status and StatusChanged replaces it when the
    ''' user picks another one.
    ''' </summary>
    Dim _status As Integer
    ''' <summary>
    ''' Position passed in by the caller. Fields marked "additionalItem" are shown only when it
    ''' divides evenly, and subform items inherit it.
    ''' </summary>
    Dim _position As Integer
    Dim _instanceId As Integer
    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses below receive the upload, save and
    ''' submission-confirmation completions.
    ''' </summary>
    Private WithEvents _formsManagerService As FormsManagerServiceConnector.FormsManagerSvc.FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance
    Private WithEvents newFormsService As FormsCreationServiceClient = FormsCreatorServiceInstance.GetNewInstance()
    Private WithEvents newCompanyService As CompanyManagementSvc.CompanyManagementClient = CompanyManagementServiceInstance.GetNewInstance()
    ''' <summary>
    ''' Language entries built by LoadLanguages. The first is always "Default", taken from
    ''' form_fields, and ComboLanguages is bound to this collection.
    ''' </summary>
    Private Property CompanyLanguages As New ObservableCollection(Of LanguageClass)
    ''' <summary>
    ''' Set only after LoadLanguages has bound and preselected the combo, so the SelectionChanged
    ''' that binding raises does not apply a language.
    ''' </summary>
    Dim _loadedLanguages As Boolean
    ''' <summary>
    ''' False means the next toggle click collapses every sub-form.
    ''' </summary>
    Dim _toggled As Boolean
    ''' <summary>
    ''' Progress counters for the media upload run: _count is the item being sent and _total is
    ''' fixed at the start of the run.
    ''' </summary>
    Dim _count As Integer
    Dim _total As Integer
#End Region

#Region "Form Browsing"

    ''' <summary>
    ''' Opens a filled form chosen from the instance list. The instance being saved comes from
    ''' instanceDetails, and formManager is kept on FormDetails. PopulateFormDetail has to run
    ''' before PopulateForm, because PopulateForm adds the controls of the items that
    ''' PopulateFormDetail creates. Any exception raised while parsing or building is reported as a
    ''' toast.
    ''' </summary>
    Public Sub New(ByVal main As Main, myInstances As MyInstances, formsReturn As FormsReturn, formManager As FormManagerClass, instanceDetails As InstanceDetails, position As Integer)

        ' This call is required by the designer.
        InitializeComponent()
        _position = position
        _main = main
        _myInstances = myInstances
        FormDetails.FormsReturn = formsReturn
        FormDetails.FormManager = formManager
        ' The main form's id is read from the first structure in the list, while sub-form
        ' constructors look their own structure up by id in that same list.
        _formId = formsReturn.FormStructure.FormStructure.First.FormStrucId
        ' Keeps the stored status so UploadJson can tell whether the user changed it and set
        ' ManualStatus.
        _status = formsReturn.FilledForm.FormData(0).Status
        _instanceDetails = instanceDetails
        FormLoaded = False
        LoadingSummaries = False
        Try
            FormJson = JObject.Parse(formsReturn.FormStructure.FormStructure.First.FormStructure)
            StatusSelect.PopulateFormStatusCombo(_status)
            PopulateFormDetail()
            PopulateForm()
            TxtTitle.Text = formsReturn.FilledForm.FormData.First.FilledFormName
            LoadLanguages()

            ' When filled data exists, it is kept on CmdJson for copying, used to reselect the
            ' saved language, and handed to FormDetails as input.
            If Not formsReturn.FilledForm.FormData.First.FormFilledData Is Nothing Then
                CmdJson.Tag = formsReturn.FilledForm.FormData.First.FormFilledData
                Dim jFile = JObject.Parse(formsReturn.FilledForm.FormData.First.FormFilledData)
                ' A saved "language" key is matched against the entry names, so a name that no
                ' entry has leaves the default selection from LoadLanguages in place.
                If Not jFile("language") Is Nothing Then
                    For Each item In ComboLanguages.Items
                        If CType(item, LanguageClass).MyName.Equals(jFile("language").ToString) Then
                            ComboLanguages.SelectedItem = item
                        End If
                    Next
                End If
                FormDetails.Input = formsReturn.FilledForm.FormData.First.FormFilledData
            End If

        Catch ex As Exception
            ToastMessage.ShowErrorToast("Loading Error", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the summary-related state on every form in the shared tree, this one and any
    ''' registered sub-forms. Input-like items get InitialStage and date and time items get
    ''' SetEvent. Any exception from an item is swallowed, so the items processed before it keep
    ''' their state.
    ''' </summary>
    Public Sub SetSummaries()
        ' LoadingSummaries is set before the items are touched, so code that reads it can tell
        ' these calls apart from user edits.
        LoadingSummaries = True
        Try
            For Each form In FormDetails.FormTreeView
                form.SetSummaryItems()
                For Each Item In form.Items
                    Select Case Item.ItemType
                        Case ItemClass.Type.Input, ItemClass.Type.SelectGroup, ItemClass.Type.CheckGroup, ItemClass.Type.RadioGroup, ItemClass.Type.Numeric, ItemClass.Type.Currency, ItemClass.Type.MultiSelect, ItemClass.Type.DatabaseItem
                            Item.ItemOption.InitialStage()
                    End Select

                    Select Case Item.ItemType
                        Case ItemClass.Type.DateGroup, ItemClass.Type.DateTime, ItemClass.Type.Time
                            Item.ItemOption.SetEvent()
                        Case Else
                    End Select

                    Select Case Item.ItemType
                        Case ItemClass.Type.Subform

                        Case Else

                    End Select
                Next
            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Opens a form from advanced search. Saving uses _instanceId here, because _instanceDetails is
    ''' never set on this path. Errors are reported, and FormLoaded stays False after a
    ''' failure.
    ''' </summary>
    Public Sub New(ByVal main As Main, myInstances As MyInstances, formsReturn As FormsReturn, advancedSearch As AdvancedSearch, instanceId As Integer)

        ' This call is required by the designer.
        InitializeComponent()
        _main = main
        _instanceId = instanceId
        _myInstances = myInstances
        _advancedSearch = advancedSearch
        FormDetails.FormsReturn = formsReturn
        _formId = formsReturn.FormStructure.FormStructure.First.FormStrucId
        _status = formsReturn.FilledForm.FormData(0).Status
        FormLoaded = False
        LoadingSummaries = False
        Try
            FormJson = JObject.Parse(formsReturn.FormStructure.FormStructure.First.FormStructure)
            StatusSelect.PopulateFormStatusCombo(_status)
            PopulateFormDetail()
            PopulateForm()
            TxtTitle.Text = formsReturn.FilledForm.FormData.First.FilledFormName
            LoadLanguages()

            If Not formsReturn.FilledForm.FormData.First.FormFilledData Is Nothing Then
                CmdJson.Tag = formsReturn.FilledForm.FormData.First.FormFilledData
                Dim jFile = JObject.Parse(formsReturn.FilledForm.FormData.First.FormFilledData)
                If Not jFile("language") Is Nothing Then
                    For Each item In ComboLanguages.Items
                        If CType(item, LanguageClass).MyName.Equals(jFile("language").ToString) Then
                            ComboLanguages.SelectedItem = item
                        End If
                    Next
                End If
                ' Unlike the instance-list constructor, this path prepares summaries before the
                ' saved input is handed to FormDetails.
                SetSummaries()
                FormDetails.Input = formsReturn.FilledForm.FormData.First.FormFilledData
            End If
        Catch ex As Exception
            ToastMessage.ShowErrorToast("Loading Error", ex.Message)
            Exit Sub
        End Try

        ' Reached only when nothing above threw, because the Catch block exits the constructor
        ' first.
        FormLoaded = True

    End Sub
#End Region

#Region "Populate Form"
    ''' <summary>
    ''' Applies every language entry whose name equals lang. A name that matches nothing changes
    ''' nothing, and duplicate names are applied in list order.
    ''' </summary>
    Public Sub SetLanguage(ByVal lang As String)

        For Each language As LanguageClass In CompanyLanguages
            If language.MyName.Equals(lang) Then
                FormDetails.SetLanguage(language)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Builds the language list only when the structure has a "languages" key. Entry 0 is
    ''' "Default", built from form_fields. Each property of "languages" then adds an entry named
    ''' after that property, whose first child holds per-field settings keyed like form_fields. With
    ''' no "languages" key the whole language panel is collapsed.
    ''' </summary>
    Private Sub LoadLanguages()

        If Not FormJson("languages") Is Nothing Then

            Dim defaultLanguage = New LanguageClass()
            defaultLanguage.Language = New LanguageDetail With {.LanguageName = "Default"}
            'For the default language
            For Each item As JProperty In FormJson("form_fields").Children

                defaultLanguage.LanguageSettings.Add(GetLangSetting(item))
            Next
            CompanyLanguages.Add(defaultLanguage)

            For Each item As JProperty In FormJson("languages").Children

                Dim otherLanguage = New LanguageClass()
                otherLanguage.Language = New LanguageDetail With {.LanguageName = item.Name}

                ' item.Children.First is the object of field settings for this language, and each
                ' of its properties goes through GetLangSetting in the same way as the default
                ' fields.
                For Each languageItem As JProperty In item.Children.First
                    otherLanguage.LanguageSettings.Add(GetLangSetting(languageItem))
                Next
                CompanyLanguages.Add(otherLanguage)

            Next
            ComboLanguages.ItemsSource = CompanyLanguages
            ComboLanguages.DisplayMemberPath = "MyName"
            ' Preselects the default entry. _loadedLanguages is still False at this point, so the
            ' selection handler skips this change.
            ComboLanguages.SelectedItem = ComboLanguages.Items(0)
            _loadedLanguages = True
        Else
            LanguagesStackPanal.Visibility = Visibility.Collapsed
        End If


    End Sub
    ''' <summary>
    ''' Turns one field property into a language setting. Every field gets its label, its type and,
    ''' when present, its tooltip; the type then decides which other text is copied. Reading a
    ''' required key that is absent, such as "label" or a calculator's "label1", throws.
    ''' </summary>
    Private Function GetLangSetting(ByVal item As JProperty) As LanguageClass.LangSetting
        Dim lObject As New LanguageClass.LangSetting With {.Id = item.Name}

        With lObject
            If Not lObject Is Nothing Then
                .Text = item.First("label").ToString
                .MyType = item.First("type").ToString
                If item.First("tooltip") IsNot Nothing Then
                    .Tooltip = item.First("tooltip").ToString
                End If
                Select Case .MyType
                    Case "input", "textarea", "address", "password", "displaytext"
                        If item.First("default_value") IsNot Nothing Then
                            .Description = item.First("default_value").ToString
                        End If
                    Case "calculator"
                        Dim jOption = CType(item.First("option"), JObject)
                        .Label1 = jOption("label1").ToString
                        .Label2 = jOption("label2").ToString
                        .ResultLabel = jOption("result_label").ToString
                        .Rows.Clear()
                        For Each jItem In jOption("rows")
                            .Rows.Add(jItem.ToString)
                        Next

                    Case "document"
                        Dim jOption = CType(item.First("option"), JObject)
                        .Description = jOption("description").ToString
                    Case "selectGroup", "multiSelectGroup", "radioGroup"
                        .Rows.Clear()
                        ' Each child object contributes its "label" as one row, in the order
                        ' given, for select, multi-select and radio groups.
                        For Each jOption As JObject In item.First("child")
                            .Rows.Add(jOption.Property("label").Value.ToString)
                        Next
                    Case "summarytext"
                        .Output = item.First("summary")
                    Case "lookupDropdown"
                        .Lookups.Clear()
                        ' Children and options are paired by position: child n takes its info
                        ' values from the option keyed n as text. For example, the second child
                        ' reads option "1".
                        Dim counter As Integer = 0
                        For Each jOption2 In item.First("child")
                            Dim jOption As JObject = jOption2
                            Dim jOption1 As JObject = item.First("option")(counter.ToString)
                            .Lookups.Add(New LanguageClass.LangSetting.Column.Lookup With {.label = jOption.Property("label").Value.ToString, .Info1 = jOption1.Property("info1").Value, .Info2 = jOption1.Property("info2").Value, .Info3 = jOption1.Property("info3").Value})
                            counter += 1
                        Next
                    Case "configurableGrid", "verticalGrid"
                        Dim jOptions As JObject = item.First("option")

                        .Rows.Clear()

                        ' Values flattens each row object into its properties, and only those
                        ' named "title" become rows, so each row's title appears once in row
                        ' order.
                        For Each jRow In jOptions("grid_rows").Values
                            Dim jOption As JProperty = jRow
                            If jOption.Name.Equals("title") Then
                                .Rows.Add(jOption.Value)
                            End If
                        Next

                        .Columns.Clear()
                        For Each columnt As JObject In jOptions("grid_columns")
                            Dim langColumn As New LanguageClass.LangSetting.Column
                            langColumn.Text = columnt("title").ToString

                            ' A column with a non-empty "option" pairs its children with options
                            ' by index, as lookups. Otherwise its children's labels become plain
                            ' selections.
                            If columnt("option") IsNot Nothing AndAlso columnt("option").Count > 0 Then
                                Dim counter1 As Integer = 0
                                For Each jOption1 In columnt("child")
                                    Dim jOption As JObject = jOption1
                                    langColumn.Selections.Clear()
                                    Dim jOption2 As JObject = columnt("option")(counter1.ToString)
                                    langColumn.Lookups.Add(New LanguageClass.LangSetting.Column.Lookup With {.label = jOption.Property("label").Value.ToString, .Info1 = jOption2.Property("info1").Value, .Info2 = jOption2.Property("info2").Value, .Info3 = jOption2.Property("info3").Value})
                                    counter1 += 1
                                Next

                            ElseIf columnt("child") IsNot Nothing AndAlso columnt("child").Count > 0 Then
                                langColumn.Selections.Clear()
                                For Each item22 In columnt("child")
                                    langColumn.Selections.Add(item22("label"))
                                Next
                            End If

                            .Columns.Add(langColumn)
                        Next
                End Select
            End If

        End With
        Return lObject
    End Function
#End Region

#Region "Form Creation"

#Region "Sub-Forms"
    ''' <summary>
    ''' Embedded sub-form. Non-grid sub-forms lose their own buttons and border so they sit inside
    ''' the parent. Save, PDF, CSV, language and status controls are always hidden: a sub-form has
    ''' no instance of its own to save to. formTreeView is the parent's list, and this form is
    ''' appended to it.
    ''' </summary>
    Public Sub New(formsReturn As FormsReturn, subFormId As Integer, position As Integer, formTreeView As List(Of FormClass), Optional isGridSubform As Boolean = False, Optional main As Main = Nothing, Optional filledFormJson As String = "")
        ' This call is required by the designer.
        InitializeComponent()
        _position = position
        _main = main
        If Not isGridSubform Then
            CancelUerButton.Visibility = Visibility.Collapsed
            DownloadAllImagesButton.Visibility = Visibility.Collapsed
            ToggleSubforms.Visibility = Visibility.Collapsed
            MyBorder.BorderThickness = New Thickness(0)
        End If
        SaveUerButton.Visibility = Visibility.Collapsed
        CreatPdfButton.Visibility = Visibility.Collapsed
        CsvOutputButton.Visibility = Visibility.Collapsed
        ComboLanguages.Visibility = Visibility.Collapsed
        StatusSelect.Visibility = Visibility.Collapsed

        Try
            ' SingleOrDefault throws if two structures share the id. If none match, reading
            ' FormStructure from Nothing throws. Either is reported below.
            Dim formStruct = formsReturn.FormStructure.FormStructure.Where(Function(b) b.FormStrucId.Equals(subFormId)).SingleOrDefault.FormStructure
            FormJson = JObject.Parse(formStruct)
            TxtTitle.Text = FormJson("label")
            FormDetails.FormsReturn = formsReturn
            PopulateFormDetail(formTreeView)
            LoadLanguages()
            PopulateForm()

            If isGridSubform Then
                CmdJson.Tag = filledFormJson
                FormDetails.Input = filledFormJson
                SetSummaries()
            Else
                If Not formsReturn.FilledForm.FormData.First.FormFilledData Is Nothing Then
                    CmdJson.Tag = formsReturn.FilledForm.FormData.First.FormFilledData
                End If
            End If

        Catch ex As Exception
            ToastMessage.ShowErrorToast("Loading Error", ex.Message)
        End Try

    End Sub

    Public Sub New(formsReturn As FormsReturn, subFormId As Integer, position As Integer, formTreeView As List(Of FormClass), clonedSubform As Boolean)
        ' This call is required by the designer.

        InitializeComponent()
        _position = position
        CancelUerButton.Visibility = Visibility.Collapsed
        SaveUerButton.Visibility = Visibility.Collapsed
        CreatPdfButton.Visibility = Visibility.Collapsed
        DownloadAllImagesButton.Visibility = Visibility.Collapsed
        CsvOutputButton.Visibility = Visibility.Collapsed
        MyBorder.BorderThickness = New Thickness(0)
        ComboLanguages.Visibility = Visibility.Collapsed
        StatusSelect.Visibility = Visibility.Collapsed

        Try
            Dim formStruct = formsReturn.FormStructure.FormStructure.Where(Function(b) b.FormStrucId.Equals(subFormId)).SingleOrDefault.FormStructure

            If clonedSubform Then
                TitleBlock.Visibility = Visibility.Collapsed
            Else
                TxtTitle.Text = formsReturn.FormStructure.FormStructure.Where(Function(b) b.FormStrucId.Equals(subFormId)).SingleOrDefault.FormName
            End If

            FormJson = JObject.Parse(formStruct)
            FormDetails.FormsReturn = formsReturn
            PopulateFormDetail(formTreeView)
            LoadLanguages()
            PopulateForm()

            If Not formsReturn.FilledForm.FormData.First.FormFilledData Is Nothing Then
                CmdJson.Tag = formsReturn.FilledForm.FormData.First.FormFilledData
            End If
        Catch ex As Exception

        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Adds each item's control to StcForm in item order, except counters, which get no visible
    ''' control. It then collapses items marked NeverShowMe, applies default values and links
    ''' vertical grids to the numeric field that sets their column count.
    ''' </summary>
    Private Sub PopulateForm()

        For Each f As ItemClass In FormDetails.Items
            If Not f.ItemOption Is Nothing Then
                If Not f.ItemType = ItemClass.Type.Counter Then
                    StcForm.Children.Add(f.ItemOption)
                End If
            End If
            If f.NeverShowMe = True Then
                f.ItemOption.Visibility = Visibility.Collapsed
            End If

            ' An empty default or the text "0" leaves the control as built. Numeric and currency
            ' defaults go through Val, so "12.5abc" becomes 12.5.
            If Not String.IsNullOrEmpty(f.DefaultValue) AndAlso Not f.DefaultValue.Equals("0") Then
                Select Case f.ItemType
                    Case ItemClass.Type.Currency
                        CType(f.ItemOption, Currency).TxtContent.Value = Val(f.DefaultValue)
                    Case ItemClass.Type.Numeric
                        CType(f.ItemOption, NumericControl).TxtContent.Value = Val(f.DefaultValue)
                    Case ItemClass.Type.Input
                        CType(f.ItemOption, TextInput).TxtContent.Text = f.DefaultValue
                    Case ItemClass.Type.TextArea
                        CType(f.ItemOption, TextArea).TxtContent.Text = f.DefaultValue
                    Case ItemClass.Type.Password
                        CType(f.ItemOption, PasswordItem).TxtContent.Password = f.DefaultValue
                    Case ItemClass.Type.Address
                        CType(f.ItemOption, Address).AddressTextBlock.Text = f.DefaultValue
                        CType(f.ItemOption, Address).SetEvent()
                End Select
            End If

            ' The character Â is stripped from text inputs, text areas and large display text,
            ' whether it came from a default or from the control itself.
            Select Case f.ItemType
                Case ItemClass.Type.Input
                    CType(f.ItemOption, TextInput).TxtContent.Text = CType(f.ItemOption, TextInput).TxtContent.Text.Replace("Â", "")
                Case ItemClass.Type.TextArea
                    CType(f.ItemOption, TextArea).TxtContent.Text = CType(f.ItemOption, TextArea).TxtContent.Text.Replace("Â", "")
                Case ItemClass.Type.LargeDisplayText
                    CType(f.ItemOption, LargeDisplayText).TxtContent.Text = CType(f.ItemOption, LargeDisplayText).TxtContent.Text.Replace("Â", "")
            End Select

            Select Case f.ItemType
                Case ItemClass.Type.Input, ItemClass.Type.SelectGroup, ItemClass.Type.CheckGroup, ItemClass.Type.RadioGroup, ItemClass.Type.Numeric, ItemClass.Type.Currency, ItemClass.Type.MultiSelect, ItemClass.Type.SummaryText
                Case Else
            End Select

            Select Case f.ItemType
                Case ItemClass.Type.DateGroup, ItemClass.Type.DateTime, ItemClass.Type.Time

                Case Else

            End Select
            Select Case f.ItemType
                Case ItemClass.Type.VerticalGrid
                    ' A positive TabsBasedControlNo names the numeric item that drives this grid.
                    ' That numeric control is set to the grid's minimum row count less one, and
                    ' its SetColumnNo event is routed to the grid, so changing the number changes
                    ' the grid.
                    If CType(f.ItemOption, VerticalGrid).TabsBasedControlNo > 0 Then
                        Dim f1 = FormDetails.Items.FirstOrDefault(Function(x As ItemClass) x.ID = CType(f.ItemOption, VerticalGrid).TabsBasedControlNo)
                        CType(f1.ItemOption, NumericControl).SetToVGridControl(CType(f.ItemOption, VerticalGrid)._noofMinRows - 1)
                        AddHandler CType(f1.ItemOption, NumericControl).SetColumnNo, AddressOf CType(f.ItemOption, VerticalGrid).SetColumnNo
                    End If
                Case Else

            End Select
        Next

    End Sub

    ''' <summary>
    ''' Copies the form-level keys and builds one ItemClass per property of form_fields, mapping
    ''' each JSON type name to an item type. A type with no case, including "calculationGrid", keeps
    ''' the default item type. When no tree list is passed, a new one is started; sub-forms pass
    ''' their parent's list so that every form ends up in one list.
    ''' </summary>
    Private Sub PopulateFormDetail(Optional formTreeView As List(Of FormClass) = Nothing)

        Dim isNum As Boolean = False
        Dim isCurrency As Boolean = False
        If formTreeView Is Nothing Then
            formTreeView = New List(Of FormClass)
        End If
        With FormDetails
            .ID = FormJson("form_id")
            .FormParentId = FormJson("form_parent_id")
            .Type = FormJson("type")
            .Label = FormJson("label")

            If Not FormJson("tag") Is Nothing Then
                .FormTag = FormJson("tag")
            Else
                .FormTag = ""
            End If
            ' A true "submissionLock" shows the submitted checkbox; when the key is absent or
            ' false, its visibility is left as it is.
            If Not FormJson("submissionLock") Is Nothing Then
                Dim submissionLock As Boolean
                submissionLock = FormJson("submissionLock")
                If submissionLock Then
                    CbxSubmitted.Visibility = Visibility.Visible

                End If
            End If
            .FormTreeView = formTreeView

            For Each field In FormJson("form_fields").Children
                Dim i As New ItemClass With {.Main = _main}
                i.Label = field.First("label")

                i.FormID = FormJson("form_id")
                i.FormManager = FormDetails.FormManager
                i.ID = CType(field, JProperty).Name
                Select Case field.First("type").ToString
                    Case "formLabel"
                        i.ItemType = ItemClass.Type.Formlabel
                    Case "input"
                        i.ItemType = ItemClass.Type.Input
                    Case "textarea"
                        i.ItemType = ItemClass.Type.TextArea
                    Case "address"
                        i.ItemType = ItemClass.Type.Address
                    Case "selectGroup"
                        i.ItemType = ItemClass.Type.SelectGroup
                    Case "checkGroup"
                        i.ItemType = ItemClass.Type.CheckGroup
                    Case "radioGroup"
                        i.ItemType = ItemClass.Type.RadioGroup
                    Case "dateGroup"
                        i.ItemType = ItemClass.Type.DateGroup
                    Case "image"
                        i.ItemType = ItemClass.Type.Image
                    Case "datetime"
                        i.ItemType = ItemClass.Type.DateTime
                    Case "time"
                        i.ItemType = ItemClass.Type.Time
                    Case "docusign"
                        i.ItemType = ItemClass.Type.Docusign
                    Case "sketch"
                        i.ItemType = ItemClass.Type.Sketch
                    Case "video"
                        i.ItemType = ItemClass.Type.Video
                    Case "grid"
                        ' A "grid" whose default_value is the text "True" becomes a calculation
                        ' grid, and any other value gives a plain grid.
                        If Not field.First("default_value") Is Nothing AndAlso field.First("default_value").ToString = "True" Then
                            i.ItemType = ItemClass.Type.CalculationGrid
                        Else
                            i.ItemType = ItemClass.Type.Grid
                        End If

                    Case "calculator"
                        i.ItemType = ItemClass.Type.Calculator
                    Case "advancedDrawing"
                        i.ItemType = ItemClass.Type.Image
                    Case "subform"
                        i.FormsReturn = FormDetails.FormsReturn
                        i.ItemType = ItemClass.Type.Subform
                        i.Position = _position
                    Case "submitButton"
                        i.ItemType = ItemClass.Type.SubmitButton
                    Case "audio"
                        i.ItemType = ItemClass.Type.Audio
                    Case "password"
                        i.ItemType = ItemClass.Type.Password
                    Case "editableImage"
                        i.ItemType = ItemClass.Type.EditableImage
                    Case "numeric"
                        i.ItemType = ItemClass.Type.Numeric
                    Case "displaytext"
                        i.ItemType = ItemClass.Type.LargeDisplayText
                    Case "currency"
                        i.ItemType = ItemClass.Type.Currency
                        isCurrency = True
                    Case "lookupDropdown"
                        i.ItemType = ItemClass.Type.LookUpDropDown
                    Case "configurableGrid"
                        i.ItemType = ItemClass.Type.ConfigurableGrid
                        i.Position = _position
                        i.FormsReturn = FormDetails.FormsReturn
                    Case "calculationGrid"
                    Case "document"
                        i.ItemType = ItemClass.Type.Document
                    Case "documentupload"
                        i.ItemType = ItemClass.Type.Documentupload
                    Case "multiSelectGroup"
                        i.ItemType = ItemClass.Type.MultiSelect
                    Case "summarynumeric"
                        i.ItemType = ItemClass.Type.SummaryNumber
                        isNum = True
                    Case "summarytext"
                        i.ItemType = ItemClass.Type.SummaryText
                    Case "verticalGrid"
                        i.ItemType = ItemClass.Type.VerticalGrid
                    Case "databaseItem"
                        i.ItemType = ItemClass.Type.DatabaseItem
                    Case "counter"
                        i.ItemType = ItemClass.Type.Counter
                    Case "clonableSubform"
                        i.FormsReturn = FormDetails.FormsReturn
                        i.ItemType = ItemClass.Type.ClonableSubform
                        i.Position = _position
                    Case "formSubmissionHistory"
                        i.ItemType = ItemClass.Type.HistoryLog
                End Select

                ' The field shows only when _position divides evenly by "additionalItem". For
                ' example, position 6 with 3 gives 2 and the field shows, while position 5 gives
                ' 1.67 and the field is hidden.
                If Not field.First("additionalItem") Is Nothing Then
                    Dim y As Decimal = _position / Val(field.First("additionalItem"))
                    Dim x = Math.Round(y)
                    If x.Equals(y) Then

                    Else
                        i.NeverShowMe = True
                    End If
                End If

                ' "Hide" marks the item NeverShowMe, so PopulateForm collapses its control
                ' whatever the condition rules do later.
                If Not field.First("defaultVisibility") Is Nothing Then
                    If field.First("defaultVisibility").ToString = "Hide" Then
                        i.NeverShowMe = True
                    End If
                End If

                ' Numeric fields whose "rule" is "0" have their id added to
                ' NumericZeroDecimalPlaces. A numeric field with no "rule" key throws here.
                If i.ItemType = ItemClass.Type.Numeric Then
                    If field.First("rule").ToString = "0" Then
                        NumericZeroDecimalPlaces.Add(i.ID)
                    End If
                End If
                ' A default_value whose text is "null" is stored as an empty string, which
                ' PopulateForm treats as having no default.
                i.DefaultValue = If(CStr(field.First("default_value")) = "null", "", field.First("default_value"))
                i.Order = CInt(field.First("order"))
                ' "required" is read for every type except submit buttons, subforms, summary
                ' numerics, summary texts, counters, clonable subforms and history logs.
                If i.ItemType = ItemClass.Type.SubmitButton = False And i.ItemType = ItemClass.Type.Subform = False AndAlso i.ItemType <> ItemClass.Type.SummaryNumber AndAlso i.ItemType <> ItemClass.Type.SummaryText AndAlso i.ItemType <> ItemClass.Type.Counter AndAlso i.ItemType <> ItemClass.Type.ClonableSubform AndAlso i.ItemType <> ItemClass.Type.HistoryLog Then
                    i.Required = field.First("required")
                End If

                If Not field.First("ref") Is Nothing Then
                    i.Ref = field.First("ref")
                End If

                ' User-group permissions apply only when both "useUserPermission" and
                ' "userGroupIds" are present, and every listed id is copied to the item.
                If Not field.First("useUserPermission") Is Nothing AndAlso Not field.First("userGroupIds") Is Nothing Then
                    i.UserPermissions = True
                    i.UserGroupIds = New List(Of Integer)
                    For Each item In field.First("userGroupIds")
                        i.UserGroupIds.Add(item)
                    Next
                End If

                If Not FormJson("tag") Is Nothing Then
                    i.FormTag = FormJson("tag")
                End If
                i.FormTreeView = .FormTreeView

                If Not field.First("summary") Is Nothing Then
                    i.Summary = CStr(field.First("summary"))
                End If

                ' Wraps the field's property text in braces so that it forms a standalone object,
                ' for example "f1": {...} becomes {"f1": {...}}.
                i.ItemJson = "{" & field.ToString & "}"
                .Items.Add(i)
            Next

        End With

        ' HasCurrency is set only when the form has both a summary numeric field and a currency
        ' field.
        If isNum Then
            If isCurrency Then
                FormDetails.HasCurrency = isCurrency
            End If
        End If

        ' The form is added to the shared tree after its items are built, and SetConditions runs
        ' only once jSon is assigned.
        FormDetails.FormTreeView.Add(FormDetails)
        FormDetails.jSon = FormJson
        FormDetails.SetConditions()

        ' Date, date-time and time controls get their default only if they are still visible after
        ' SetConditions, so fields hidden by a condition keep no default.
        For Each item In FormDetails.Items
            If item.ItemType.Equals(ItemClass.Type.DateGroup) Then
                If CType(item.ItemOption, DateGroup).Visibility = Visibility.Visible Then
                    CType(item.ItemOption, DateGroup).SetDateDefaultIfNotBeenShownBefore()
                End If
            End If

            If item.ItemType.Equals(ItemClass.Type.DateTime) Then
                Dim dTime = CType(item.ItemOption, DateTimeItem)
                If dTime.Visibility = Visibility.Visible Then
                    CType(item.ItemOption, DateTimeItem).SetDateDefaultIfNotBeenShownBefore()
                End If
            End If

            If item.ItemType.Equals(ItemClass.Type.Time) Then
                Dim tTime = CType(item.ItemOption, TimeControl)
                If tTime.Visibility = Visibility.Visible Then
                    CType(item.ItemOption, TimeControl).SetDateDefaultIfNotBeenShownBefore()
                End If
            End If
        Next


    End Sub

    ''' <summary>
    ''' Hover colours for the action buttons, which are Border elements, so the cast fails on any
    ''' other sender.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles ToggleSubforms.MouseEnter, DownloadAllImagesButton.MouseEnter, CsvOutputButton.MouseEnter, CreatPdfButton.MouseEnter, SaveUerButton.MouseEnter
        DirectCast(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub
    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles ToggleSubforms.MouseLeave, DownloadAllImagesButton.MouseLeave, CsvOutputButton.MouseLeave, CreatPdfButton.MouseLeave, SaveUerButton.MouseLeave
        DirectCast(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub
    ''' <summary>
    ''' After the user confirms, the view returns to advanced search when it was opened from there.
    ''' Otherwise it shows the Tag of the button that is last in the breadcrumb panel once
    ''' RemoveBreadCrumb has run. The form's controls are then cleared.
    ''' </summary>
    Private Sub CancelUerButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles CancelUerButton.MouseDown
        If MsgBox("Do you want to exit without saving the user's details", CType(vbYesNo + vbQuestion, MsgBoxStyle), "User Details") = vbYes Then
            RemoveBreadCrumb(_main.BreadCrumbStackPanel)
            If Not _advancedSearch Is Nothing Then
                _main.MainContentControl.Content = _advancedSearch
            Else
                _main.MainContentControl.Content = CType(_main.BreadCrumbStackPanel.Children(_main.BreadCrumbStackPanel.Children.Count - 1), Button).Tag
            End If

            StcForm.Children.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Sets every sub-form expander in the shared tree to _toggled and then flips it. The first
    ''' click collapses all sub-forms and relabels the button "Expand All Subforms"; the next click
    ''' expands them again. A failure part way through is swallowed and leaves the flag unchanged.
    ''' </summary>
    Private Sub ToggleSubforms_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles ToggleSubforms.MouseLeftButtonUp
        Try
            For Each form In FormDetails.FormTreeView
                For Each item In form.Items
                    Select Case item.ItemType
                        Case ItemClass.Type.Subform
                            CType(item.ItemOption, SubFormItem).ExpMain.IsExpanded = _toggled
                    End Select
                Next
            Next
            TxtToggled.Text = If(_toggled, "Collapse All Subforms", "Expand All Subforms")
            _toggled = Not _toggled
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles CancelUerButton.MouseEnter
        DirectCast(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub
    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles CancelUerButton.MouseLeave
        DirectCast(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    ''' <summary>
    ''' Starts a save: it takes the form output, tags it with the chosen language when that is not
    ''' the default at index 0, and passes it to ParseJson. The busy indicator stays on until a
    ''' completion handler or an error clears it.
    ''' </summary>
    Private Sub SaveUerButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SaveUerButton.MouseLeftButtonUp

        _main.BusyIndicator.IsBusy = True
        Try
            _output = FormDetails.Output
            If ComboLanguages.SelectedIndex > 0 Then
                Dim json1 = JObject.Parse(_output)
                ' This "language" key is what the constructors read back to reselect the language
                ' when the form is opened again.
                json1.Add("language", CType(ComboLanguages.SelectedItem, LanguageClass).MyName)
                _output = json1.ToString
            End If

            ParseJson(_output)
        Catch ex As Exception
            MessageBox.Show("Error Saving Form", ex.Message)
            _main.BusyIndicator.IsBusy = False
        End Try

    End Sub
    ''' <summary>
    ''' Finds inline media among the top-level properties of the output by looking for base64
    ''' markers in their text. Each media value has the shape prefix,id,payload. For example,
    ''' "data:image/png;base64,12,AAAA" becomes "data:image/png;base64,AAAA" in the JSON and queues
    ''' AAAA with OnlineId 12. Values with fewer than three comma-separated parts are left as they
    ''' are.
    ''' </summary>
    Private Sub ParseJson(jSon1 As String)
        'Lets locate the media elements to be uploaded
        Try
            Dim jsonObject = JObject.Parse(jSon1)

            ' The list and counters are reset so a save run never carries over items from an
            ' earlier attempt.
            _mediaElements.Clear()
            _count = 0
            _total = 0
            'Find all the media elements
            For Each item As JProperty In jsonObject.Properties
                If item.Value.ToString.Contains("image/png;base64") Then
                    Dim jArr = jsonObject(item.Name)


                    ' An array is scanned entry by entry and an object property by property; any
                    ' other value is treated as a single media string.
                    If jArr.GetType() = GetType(JArray) Then
                        'For multiple items
                        Dim iC As Integer = jArr.Count() - 1
                        For i As Integer = 0 To iC
                            Dim sT = jArr(i).ToString
                            Dim list1 = sT.Split(CChar(",")).ToList()
                            If list1.Count > 2 Then
                                jArr(i) = list1(0) & "," & list1(2)
                                ' The stored payload has the <M|e|D|1|A> marker removed, while the
                                ' JSON keeps it around the payload, so the later replace swaps out
                                ' only the payload.
                                AddMediaPhoto(MediaElement.MType.Photo, list1(2).Replace("<M|e|D|1|A>", ""), False, CInt(list1(1)))
                            End If
                        Next
                    ElseIf jArr.GetType() = GetType(JObject) Then
                        'For multiple items
                        For Each childToken As JToken In jArr
                            If childToken.ToString.Contains("image/png;base64") Then
                                Dim list1 = CType(childToken, JProperty).Value.ToString.Split(CChar(",")).ToList()
                                If list1.Count > 2 Then
                                    CType(childToken, JProperty).Value = list1(0) & "," & list1(2)
                                    AddMediaPhoto(MediaElement.MType.Photo, list1(2).Replace("<M|e|D|1|A>", ""), False, CInt(list1(1)))
                                End If
                            End If

                        Next
                    Else
                        Dim sT = item.Value.ToString
                        Dim list1 = sT.Split(CChar(",")).ToList()
                        If list1.Count > 2 Then
                            item.Value = list1(0) & "," & list1(2)
                            AddMediaPhoto(MediaElement.MType.Photo, list1(2).Replace("<M|e|D|1|A>", ""), False, CInt(list1(1)))
                        End If
                    End If

                ElseIf item.Value.ToString.Contains("video;base64") Then
                    Dim sT = item.Value.ToString
                    Dim list1 = sT.Split(CChar(",")).ToList()
                    If list1.Count > 2 Then
                        item.Value = list1(0) & "," & list1(2)
                        AddMediaPhoto(MediaElement.MType.Video, list1(2).Replace("<M|e|D|1|A>", ""), False, CInt(list1(1)))
                    End If

                ElseIf item.Value.ToString.Contains("audio;base64") Then
                    Dim list1 = item.Value.ToString.Split(CChar(",")).ToList()
                    If list1.Count > 2 Then
                        item.Value = list1(0) & "," & list1(2)
                        AddMediaPhoto(MediaElement.MType.Audio, list1(2).Replace("<M|e|D|1|A>", ""), False, CInt(list1(1)))
                    End If
                ElseIf item.Value.ToString.Contains("doc/doc;base64") Then
                    ' Document values are objects: the media string sits under "media" and the
                    ' file extension under "ext", which UploadMedia uses for the upload.
                    Dim list1 = item.Value("media").ToString.Split(CChar(",")).ToList()
                    If list1.Count > 2 Then
                        item.Value("media") = list1(0) & "," & list1(2)
                        _mediaElements.Add(New MediaElement With {.Base64String = list1(2).Replace("<M|e|D|1|A>", ""), .MediaType = MediaElement.MType.Document, .Encrypted = False, .OnlineId = CInt(list1(1)), .Ext = item.Value("ext")})
                    End If
                End If

            Next
            ' _output now holds the payloads without their ids. UploadJson swaps each payload for
            ' the id it gets from its upload.
            _output = jsonObject.ToString

            If _mediaElements.Count > 0 Then
                UploadMedia()

            Else
                UploadJson()
            End If
        Catch ex As Exception
            MessageBox.Show("Error Compiling data for Form", ex.Message)
            _main.BusyIndicator.IsBusy = False
        End Try

    End Sub

    ''' <summary>
    ''' Uploads the first media item not yet uploaded and returns at once, so only one request is in
    ''' flight; UploadedMediaElement calls back in for the next. Once every item is uploaded it
    ''' moves on to UploadJson. With three items the busy text reads "1 of 3", then "2 of 3", then
    ''' "3 of 3".
    ''' </summary>
    Private Sub UploadMedia()


        ' _total is fixed on the first call of a run, because later calls re-enter with some items
        ' already done.
        If _total = 0 Then _total = _mediaElements.Count
        For Each item As MediaElement In _mediaElements
            If Not item.Uploaded Then
                _count += 1
                Dim newMediaDetails As New MediaDetails
                With newMediaDetails
                    .Active = True
                    .CompanyID = CompanyId
                    ' A Photo uploads as png, a Video as mov and anything else as mp3.
                    ' Documents are overridden next.
                    .FileExtension = If(item.MediaType = MediaElement.MType.Photo, "png", If(item.MediaType = MediaElement.MType.Video, "mov", "mp3"))
                    .SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData
                    .UserID = UserId
                    .FilledFormID = FormDetails.FormsReturn.FilledForm.FormData.First.FilledFormID
                    ' The upload is tied to the filled form's id, and its payload comes from the
                    ' item's Bytee.
                    .Data = item.Bytee
                End With

                If item.MediaType = MediaElement.MType.Document Then newMediaDetails.FileExtension = item.Ext

                _currentMedia = item
                _formsManagerService.UpLoadMediaAsync(newMediaDetails)
                _main.BusyIndicator.BusyContent = "Uploading Media Item " & _count.ToString & " of " & _total.ToString & "..."
                Exit Sub
            End If
        Next

        UploadJson()
    End Sub

    Private Sub UploadedMediaElement(sender As Object, e As UpLoadMediaCompletedEventArgs) Handles _formsManagerService.UpLoadMediaCompleted
        ' On success the item is marked uploaded and takes the server's location id, which
        ' UploadJson later writes into the JSON. On failure the chain stops and the error text is
        ' shown.
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Success Then

            _currentMedia.Uploaded = True
            _currentMedia.OnlineId = e.Result.Media.LocationID

            UploadMedia()
        Else
            _main.BusyIndicator.IsBusy = False
            If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
                Dim aggError = e.Result.Errors.Aggregate("", Function(current, term) current & term.errorText & vbNewLine)
                MessageBox.Show("Unfortunately, there was a problem uploading the media " & vbNewLine & aggError, "Media Upload", MessageBoxButton.OK)
            Else
                MessageBox.Show(e.Error.Message, "Media Upload", MessageBoxButton.OK)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds the save request from _output and posts it. Counters are reset first so the next save
    ''' starts its media count at 1.
    ''' </summary>
    Private Sub UploadJson()

        _count = 0
        _total = 0

        If _mediaElements.Count > 0 Then
            ToastMessage.ShowToast("Filled Form Media", "Successfully saved all media")
        End If

        For Each media1 As MediaElement In _mediaElements
            ' Each payload is replaced by its OnlineId. Backslashes are doubled to match how they
            ' appear in the serialized JSON.
            _output = _output.Replace(media1.Base64String.Replace("\", "\\"), media1.OnlineId)
        Next


        Dim formManager = New FormManagerClass With {.ACTIVE = True, .FormDetails = New ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FormClass), .UserID = UserId}

        Dim filledForm = New FormsManagerServiceConnector.FormsManagerSvc.FormClass With {
            .ACTIVE = True,
            .FilledFormName = FormDetails.FormsReturn.FilledForm.FormData.First.FilledFormName,
            .FilledFormID = FormDetails.FormsReturn.FilledForm.FormData.First.FilledFormID
        }
        ' Escapes every forward slash as \/ before the data is sent.
        _output = Regex.Replace(_output, "/", "\/")
        _output = Regex.Replace(_output, "\\/", "\/")
        filledForm.FilledFormData = _output
        filledForm.FormID = FormDetails.FormsReturn.FormStructure.FormStructure.First.FormStrucId

        ' ManualStatus is set only when the chosen status differs from the one the form was loaded
        ' with.
        If Not FormDetails.FormsReturn.FilledForm.FormData(0).Status = _status Then
            filledForm.ManualStatus = True
        End If

        filledForm.Status = _status

        formManager.FormDetails.Add(filledForm)
        formManager.CreatedOn = Now
        formManager.CompanyId = CompanyId
        formManager.UserID = UserId
        formManager.UserName = FormsManagerServiceConnector.Globals.SecurityData.UserName
        formManager.Password = FormsManagerServiceConnector.Globals.SecurityData.Password

        formManager.InstanceDetails = New Instance()

        ' The advanced-search path saves against _instanceId; the instance-list path uses
        ' _instanceDetails.
        If Not _advancedSearch Is Nothing Then
            formManager.InstanceDetails.InstanceID = _instanceId
        Else
            formManager.InstanceDetails.InstanceID = _instanceDetails.Instance.InstanceID
        End If

        formManager.Security = FormsManagerServiceConnector.Globals.SecurityData
        formManager.FormStructList = FormDetails.FormsReturn.FormStructure.FormStructure
        _formsManagerService.FilledFormsFunctionsAsync(formManager)

        _main.BusyIndicator.BusyContent = "Saving Form Data..."
        _main.BusyIndicator.IsBusy = True
    End Sub

    Private Sub AddMediaPhoto(media As MediaElement.MType, stringE As String, encrypted As Boolean, onlineId As Integer)
        _mediaElements.Add(New MediaElement With {.Base64String = stringE, .MediaType = media, .Encrypted = encrypted, .OnlineId = onlineId})
    End Sub

    ''' <summary>
    ''' After a successful save, a submission confirmation is requested for the same filled form and
    ''' instance, and Submitted handles its reply.
    ''' </summary>
    Private Sub Saved(sender As Object, e As FilledFormsFunctionsCompletedEventArgs) Handles _formsManagerService.FilledFormsFunctionsCompleted
        _main.BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Success Then
            ToastMessage.ShowToast("Filled Form Saving", "Form was successfully saved")
            Dim iId As Integer
            If Not _advancedSearch Is Nothing Then
                iId = _instanceId
            Else
                iId = _instanceDetails.Instance.InstanceID
            End If

            _formsManagerService.SubmissionConfirmationAsync(FormDetails.FormsReturn.FilledForm.FormData.First.FilledFormID, iId, FormsManagerServiceConnector.Globals.SecurityData)

        Else
            If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
                Dim aggError = e.Result.Errors.Aggregate("", Function(current, term) current & term.errorText & vbNewLine)
                MessageBox.Show("There was an error while saving" & vbNewLine & aggError, "Filled Form Saving", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Logon", MessageBoxButton.OK)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Success needs both a success flag and an empty error list. The view then returns to advanced
    ''' search, which reruns its search, or to the instance list.
    ''' </summary>
    Private Sub Submitted(sender As Object, e As SubmissionConfirmationCompletedEventArgs) Handles _formsManagerService.SubmissionConfirmationCompleted
        _main.BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Success AndAlso e.Result.Errors.Count = 0 Then
            ToastMessage.ShowToast("Filled Form Submission", "Form submission notification successfully submitted")
            If Not _advancedSearch Is Nothing Then
                _main.MainContentControl.Content = _advancedSearch
                _advancedSearch.ConductFullAdvSearch(50, 1)
            Else
                _main.MainContentControl.Content = _myInstances
                ' Clearing the selection first makes setting it to _instanceDetails a real change
                ' even when that instance was already selected.
                _myInstances.InstanceGridViews.SelectedItem = Nothing
                _myInstances.InstanceGridViews.SelectedItem = _instanceDetails
                _main.MainContentControl.Content = _myInstances
            End If
            RemoveBreadCrumb(_main.BreadCrumbStackPanel)
            _main.BusyIndicator.BusyContent = "Please Wait..."
        Else
            If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
                Dim aggError = e.Result.Errors.Aggregate("", Function(current, term) current & term.errorText & vbNewLine)
                MessageBox.Show("There was an error while saving" & vbNewLine & aggError, "Filled Form Saving", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Logon", MessageBoxButton.OK)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaving the panel or releasing the button clears the drag state held in Tag, which ends a
    ''' resize.
    ''' </summary>
    Private Sub StcForm_MouseLeave(sender As Object, e As MouseEventArgs) Handles StcForm.MouseLeave
        StcForm.Tag = Nothing
    End Sub
    Private Sub StcForm_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles StcForm.MouseLeftButtonUp
        StcForm.Tag = Nothing
    End Sub
    ''' <summary>
    ''' While Tag holds drag state, the dragged element's height follows the vertical mouse
    ''' movement, with a floor of 200. For example, a start height of 300 and a move of 150 upward
    ''' gives 150, which is raised to 200.
    ''' </summary>
    Private Sub StcForm_MouseMove(sender As Object, e As MouseEventArgs) Handles StcForm.MouseMove
        If Not StcForm.Tag Is Nothing Then
            Dim currentPoint = Mouse.GetPosition(StcForm)
            Dim newHeight = StcForm.Tag.StartHeight + (currentPoint.Y - StcForm.Tag.StartPoint.Y)
            If newHeight < 200 Then newHeight = 200
            StcForm.Tag.MinHeight = newHeight
            StcForm.Tag.MaxHeight = newHeight
            StcForm.Tag.StartPoint = currentPoint
            StcForm.Tag.StartHeight = newHeight
        End If
    End Sub
#End Region

    ''' <summary>
    ''' A PDF needs all media downloaded. Yes starts the downloads and stops, so the user has to
    ''' click again; No carries on with whatever media is present; Cancel stops. The request then
    ''' asks the forms service for this form's output design.
    ''' </summary>
    Private Sub CreatPdfButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles CreatPdfButton.MouseLeftButtonUp

        If Not CheckMedia(StcForm) Then

            Select Case MessageBox.Show("There is still media to download, would you like to download them?", "Media Details", MessageBoxButton.YesNoCancel, MessageBoxImage.Question)
                Case MessageBoxResult.Yes
                    GetImages(StcForm)
                    Exit Sub
                Case MessageBoxResult.Cancel
                    Exit Sub
            End Select

        End If

        _main.BusyIndicator.IsBusy = True

        Dim outputStruct As New FormStructureClass With {.Method = FormsCreatorSvc.FormMethodForm.OutputDesign, .ParentFormID = 0, .Security = FormsCreatorServiceConnector.Globals.SecurityData, .FormID = _formId, .Active = True, .CompanyID = CompanyId}
        newFormsService.FormsFunctionsAsync(outputStruct)

    End Sub
    ''' <summary>
    ''' Output documents defined for the form open in a modal viewer. Without them, the company logo
    ''' is requested and GotLogo builds a generic PDF.
    ''' </summary>
    Private Sub GotFormOutputDesign(sender As Object, e As FormsFunctionsCompletedEventArgs) Handles newFormsService.FormsFunctionsCompleted
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Success Then
            If Not e.Result.Forms.Documents Is Nothing AndAlso e.Result.Forms.Documents.Count > 0 Then
                Dim docWindow As New Window With {.Title = "Document Viewer", .WindowStartupLocation = WindowStartupLocation.CenterScreen, .WindowState = WindowState.Maximized}

                ' The instance list's selection is this form's instance only when the view was
                ' opened from that list; a view from advanced search has neither.
                Dim outputView As New Outputs(e.Result.Forms.Documents, FormDetails, If(_advancedSearch Is Nothing, CType(_myInstances.InstanceGridViews.SelectedItem, InstanceDetails), Nothing), If(_advancedSearch Is Nothing, _myInstances.CurrentInstance, Nothing))
                docWindow.Content = outputView
                docWindow.ShowDialog()
            Else
                Dim companyMgmt = New CompanyManagementSvc.CompanyClass With {.CompanyID = CompanyId, .CompanySecurity = CompanyManagementServiceConnector.Globals.SecurityData, .Active = True}
                newCompanyService.CompanyLogoAsync(companyMgmt)
            End If

        Else
            If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
                Dim aggError = e.Result.Errors.Aggregate("", Function(current, term) current & term.ErrorText & vbNewLine)
                MessageBox.Show("There was a problem retrieving the form details" & vbNewLine & aggError, "Form Creator", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creator", MessageBoxButton.OK)
            End If
        End If
        _main.BusyIndicator.IsBusy = False
    End Sub
    ''' <summary>
    ''' Builds the PDF from FormDetails and the company logo and opens the returned file with its
    ''' default program. An empty file name opens nothing.
    ''' </summary>
    Private Sub GotLogo(sender As Object, e As CompanyManagementSvc.CompanyLogoCompletedEventArgs) Handles newCompanyService.CompanyLogoCompleted
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Success Then
            Dim MC As New PDF.MigradocCreate
            Dim fileName = MC.Create_Document(FormDetails, e.Result.CompanyDetails.Logo)
            If Not String.IsNullOrEmpty(fileName) Then Process.Start(fileName)

        Else
            If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
                Dim aggError = e.Result.Errors.Aggregate("", Function(current, term) current & term.ErrorText & vbNewLine)
                MessageBox.Show("There was an error while obtaining the company logo" & vbNewLine & aggError, "PDF Creation", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Logon", MessageBoxButton.OK)
            End If
        End If
        _main.BusyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' Exports the item outputs as rows of label and value to a new CSV file and opens it. Values
    ''' are written unquoted, so a comma inside a value adds a column, except in multi-select
    ''' values, where commas become spaces. When media has not yet been downloaded, the user is
    ''' offered the download instead.
    ''' </summary>
    Private Sub CsvOutputButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles CsvOutputButton.MouseLeftButtonUp
        Try

            If CheckMedia(StcForm) Then


                Dim myDictionary1 As New List(Of MyDictionary)
                For Each item In FormDetails.Items
                    If Not item.Output Is Nothing Then
                        ' Outputs with several entries are handled one entry at a time. Keys are
                        ' prefixed with the item label, and a nested object adds one row per inner
                        ' property.
                        If item.Output.Count > 1 Then
                            For Each item2 In item.Output
                                Dim outputJson = New JObject(item2)
                                If Not outputJson.First.Children().First.Count > 1 Then
                                    Try
                                        myDictionary1.Add(New MyDictionary With {
                                        .Key = item.Label & "-" & CType(outputJson.First, JProperty).Name.ToString,
                                        .Value = CType(outputJson.First, JProperty).Value.ToString})
                                    Catch ex As Exception

                                    End Try
                                Else
                                    For Each item1 In outputJson.First.Children().First
                                        If CType(item1, JProperty).Name Is Nothing Then
                                            Exit For
                                        Else
                                            myDictionary1.Add(New MyDictionary With {
                                          .Key = item.Label & "-" & CType(item1, JProperty).Name.ToString,
                                          .Value = CType(item1, JProperty).Value.ToString().Replace("{", "").Replace("}", "")})
                                        End If

                                    Next
                                End If

                            Next
                        Else
                            Dim outputJson = New JObject(item.Output)
                            If outputJson.First.Children().First.Count > 1 Then
                                For Each item1 In outputJson.First.Children().First

                                    If TypeOf (item1) Is JValue Then
                                        If item.ItemType = ItemClass.Type.MultiSelect Then
                                            myDictionary1.Add(New MyDictionary() With {
                                          .Key = """" & item.Label & """",
                                          .Value = CType(item1, JValue).Value.ToString.Replace("{", "").Replace("}", "").Replace(",", " ")})
                                        Else

                                        End If

                                    Else
                                        myDictionary1.Add(New MyDictionary() With {
                                          .Key = CType(item1, JProperty).Name.ToString,
                                          .Value = CType(item1, JProperty).Value.ToString.Replace("{", "").Replace("}", "")})
                                    End If

                                Next
                            Else
                                ' A simple output keeps only the text after its last colon, with
                                ' braces and commas removed, so a value that contains a colon
                                ' keeps only its final part.
                                myDictionary1.Add(New MyDictionary() With {
                                          .Key = """" & item.Label & """",
                                          .Value = item.Output.ToString.Replace("{", "").Replace("}", "").Replace(",", "").Split(CChar(":")).LastOrDefault()})
                            End If
                        End If
                    End If
                Next

                Dim csvRows As List(Of MyDictionary) = New List(Of MyDictionary)()

                For Each item In myDictionary1
                    ' Any value that still contains the media marker is written as "Image Content"
                    ' in place of its payload.
                    Dim valueStr = If(item.Value.Contains("<M|e|D|1|A>"), "Image Content", item.Value)
                    csvRows.Add(New MyDictionary With {.Key = item.Key, .Value = valueStr})
                Next

                Dim headerContent As String = ""
                For Each myD As MyDictionary In csvRows
                    If myD.Key.Contains("<Row") Then
                        ' Matches a row tag with one or more digits, such as "<Row_3>". Only the first
                        ' match in the key is replaced.
                        Dim rowPattern As New Regex("(<)(R)(o)(w)(_)(\d+)(>)")
                        Dim rowMatch As Match = rowPattern.Match(myD.Key)
                        Dim str As String = myD.Key.Replace(rowMatch.ToString(), ",").Replace("<Col>", ",").Replace("[", "").Replace("]", "")
                        Dim strs As String() = str.Split(","c)
                        For Each s As String In strs
                            If Not String.IsNullOrEmpty(s) Then
                                headerContent += s + ","
                            End If
                        Next
                        headerContent += myD.Value & vbNewLine
                    ElseIf myD.Key.Contains("[") Then
                        Dim str As String = myD.Key.Replace("[", ",").Replace("]", "").Replace("__", ",").Replace("_", " ")
                        Dim strs As String() = str.Split(","c)
                        For Each s As String In strs
                            If Not String.IsNullOrEmpty(s) Then
                                headerContent += s & ","
                            End If
                        Next
                        headerContent += myD.Value & vbNewLine
                    Else
                        headerContent += myD.Key & "," & myD.Value & vbNewLine
                    End If
                Next

                'At this point we gather the information from the selected row into the headerContent, now we save the file with the name of the title
                Dim filePath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Formation" & "\CSV File" & "\"

                If Not Directory.Exists(filePath) Then
                    Directory.CreateDirectory(filePath)
                End If

                Dim fullPath As String = filePath & Guid.NewGuid.ToString & ".csv"

                Using sw As New StreamWriter(fullPath)
                    sw.Write(headerContent)
                End Using
                Process.Start(fullPath)

            Else

                If MessageBox.Show("There is still media to download, would you like to download them?", "Media Details", MessageBoxButton.OKCancel, MessageBoxImage.Question) = MessageBoxResult.OK Then
                    GetImages(StcForm)
                End If

            End If

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub DownloadAllImagesButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles DownloadAllImagesButton.MouseLeftButtonUp
        GetImages(StcForm)
    End Sub

    ''' <summary>
    ''' Returns False as soon as any control directly in the panel still shows a download button, or
    ''' a grid image has an online id but no local url. Sub-forms are checked through their own
    ''' panels, so media at any depth counts. An empty panel returns True.
    ''' </summary>
    Private Function CheckMedia(stack As StackPanel) As Boolean
        For Each uiElement In stack.Children
            If TypeOf (uiElement) Is Docusign Then
                If CType(uiElement, Docusign).BtnDownload.Visibility = Visibility.Visible Then
                    Return False
                End If
            ElseIf TypeOf (uiElement) Is NewImageControl Then
                If CType(uiElement, NewImageControl).BtnDownload.Visibility = Visibility.Visible Then
                    Return False
                End If
            ElseIf TypeOf (uiElement) Is NewAudio Then
                If CType(uiElement, NewAudio).BtnDownload.Visibility = Visibility.Visible Then
                    Return False
                End If
            ElseIf TypeOf (uiElement) Is ConfigurableGrid Then
                Dim cGrid = CType(uiElement, ConfigurableGrid)
                For i As Integer = 0 To cGrid.GrdContent.Children.Count - 1
                    If TypeOf cGrid.GrdContent.Children(i) Is Image Then
                        If Not (CType(cGrid.GrdContent.Children(i), Image)).Tag Is Nothing AndAlso String.IsNullOrEmpty(CType(CType(cGrid.GrdContent.Children(i), Image).Tag, GridImage).MyImage.ImageUrl) AndAlso CType(CType(cGrid.GrdContent.Children(i), Image).Tag, GridImage).MyImage.OnlineId > 0 Then
                            Return False
                        End If
                    End If
                Next
            ElseIf TypeOf (uiElement) Is PreLoadedEditableImage Then
                If CType(uiElement, PreLoadedEditableImage).BtnDownload.Visibility = Visibility.Visible Then
                    Return False
                End If
            ElseIf TypeOf (uiElement) Is SubFormItem Then
                Dim subFormMediaLoaded = CheckMedia(CType(uiElement, SubFormItem).NewForm.StcForm)
                If Not subFormMediaLoaded Then
                    Return False
                End If
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Starts the download on every media control that CheckMedia inspects, again descending into
    ''' sub-form panels. Controls whose media is already present are called as well.
    ''' </summary>
    Private Sub GetImages(stack As StackPanel)
        For Each uiElement In stack.Children
            If TypeOf (uiElement) Is Docusign Then
                CType(uiElement, Docusign).DownloadImage()
            ElseIf TypeOf (uiElement) Is NewImageControl Then
                CType(uiElement, NewImageControl).DownloadImage()
            ElseIf TypeOf (uiElement) Is NewAudio Then
                CType(uiElement, NewAudio).DownloadAudio()
            ElseIf TypeOf (uiElement) Is ConfigurableGrid Then
                Dim cGrid = CType(uiElement, ConfigurableGrid)
                cGrid.DownloadImages()
            ElseIf TypeOf (uiElement) Is PreLoadedEditableImage Then
                CType(uiElement, PreLoadedEditableImage).DownloadImage()
            ElseIf TypeOf (uiElement) Is SubFormItem Then
                GetImages(CType(uiElement, SubFormItem).NewForm.StcForm)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The chosen status is read from the item's Tag; UploadJson sends it and compares it with the
    ''' stored status.
    ''' </summary>
    Private Sub StatusChanged(item As Telerik.Windows.Controls.RadComboBoxItem) Handles StatusSelect.SelectionChanged
        _status = CInt(item.Tag)
    End Sub

    ''' <summary>
    ''' On every change the default entry is applied first and then the chosen one, so choosing
    ''' index 0 applies the default twice.
    ''' </summary>
    Private Sub ComboLanguages_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles ComboLanguages.SelectionChanged

        If Not ComboLanguages.SelectedItem Is Nothing AndAlso _loadedLanguages Then

            FormDetails.SetLanguage(CompanyLanguages.First)
            FormDetails.SetLanguage(CType(ComboLanguages.SelectedItem, LanguageClass))

        End If

    End Sub

    ''' <summary>
    ''' Copies the raw filled-form JSON kept on CmdJson to the clipboard, and does nothing when
    ''' there is none.
    ''' </summary>
    Private Sub CmdJson_OnClick(sender As Object, e As RoutedEventArgs)
        If String.IsNullOrEmpty(CStr(CmdJson.Tag)) Then Exit Sub
        My.Computer.Clipboard.SetText(CmdJson.Tag)
    End Sub

    ''' <summary>
    ''' Shown only once FormDetails has its structure JSON. The panel stacks a header and the JSON
    ''' header and data views; the instance item is added only on the instance-list path, where
    ''' _instanceDetails is set.
    ''' </summary>
    Private Sub AdditionalInfo_Loaded(sender As Object, e As RoutedEventArgs) Handles AdditionalInfo.Loaded
        If _formDetails.jSon Is Nothing Then Exit Sub
        AdditionalInfo.Visibility = Visibility.Visible
        Dim jS As String = _formDetails.jSon.ToString
        Dim fFDataHeader As New AdditionalInfoHeader(_instanceDetails, _formId)
        Dim jEListHead As New JsonElementHeader(jS)
        Dim jElement As New JsonElementData(jS)
        Dim stack1 As New StackPanel
        stack1.Children.Add(fFDataHeader)
        stack1.Visibility = Visibility.Visible

        If Not _instanceDetails Is Nothing Then
            Dim instanceId As Integer = _instanceDetails.Instance.InstanceID
            Dim formsId As String = FormDetails.FormsReturn.FilledForm.FormData.First.FilledFormID
            Dim iItem As New AdditionalInfoItem(instanceId, formsId)
            stack1.Children.Add(iItem)
        End If

        stack1.Children.Add(jEListHead)
        stack1.Children.Add(jElement)
        AdditionalInfo.ContentControl.Content = stack1
    End Sub

End Class
