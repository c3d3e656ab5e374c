' Lets a user choose where a form's uploaded documents are stored in DocuWare and map the index
' fields of a DocuWare store dialog to fields of that form. The constructor requests the form
' structure asynchronously, and GotFormDocuments builds a tree of form fields with FillTree,
' recursing into subforms and database-table columns. Picking a storage type connects to DocuWare
' and lists cabinets, picking a cabinet lists its store dialogs, and picking a dialog fills
' MyMapping with one row per index field. Tree nodes are dragged onto grid rows to set mappings,
' and saved mappings are reapplied by DoMappingsSearch once both the tree and the rows exist,
' whichever finishes second. Saving copies the mapped rows into DocuWareDetails.IndexData and
' closes the window with DialogResult True.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports Newtonsoft.Json.Linq
Imports FormsCreatorServiceConnector
Imports FormsManagerServiceConnector
Imports Telerik.Windows.Controls
Imports DocuWare.Platform.ServerClient
Imports Telerik.Windows.Controls.GridView
Imports DocumentUploadConnector.DocUploadSvc

Partial Public Class DocuWareMapping
    Inherits System.Windows.Window
    Implements INotifyPropertyChanged

	''' <summary>
	''' Ensures saved mappings are reapplied at most once; set by whichever of GotFormDocuments or
	''' PopulateMappings runs DoMappingsSearch first.
	''' </summary>
	Private _haveDoneSearch As Boolean
	''' <summary>
	''' Starts as an empty instance, so the combo handlers that write into DocuWareDetails still
	''' have a target when the constructor receives Nothing.
	''' </summary>
	Private _docuWareDetails As New DocumentUploadConnector.DocUploadSvc.DocuWareDetails
	Private _dataSetList As ObjectModel.ObservableCollection(Of FormsManagerSvc.DataSetDetailsClass)
	Private _companyId As Integer
	''' <summary>
	''' Holds the DocuWare URL, username, encrypted password and optional company name that
	''' GetCabinets uses to connect.
	''' </summary>
	Private _docuWareClass As DocumentUploadConnector.DocUploadSvc.DocuWareClass
	''' <summary>
	''' Created lazily by the first GetCabinets call and reused afterwards; it stays Nothing after a
	''' failed attempt, so the next storage-type change tries again.
	''' </summary>
	Private _connection As ServiceConnection
	''' <summary>
	''' First organization of the connection; the cabinet and dialog handlers do nothing while it is
	''' Nothing.
	''' </summary>
	Private _company As Organization
	''' <summary>
	''' One row per index field of the selected store dialog, each carrying the mapped form field
	''' id, its display path and the IsMeta flag.
	''' </summary>
	Private _myMapping As New ObjectModel.ObservableCollection(Of Mappings)

	''' <summary>
	''' The setter pushes the values into the controls in dependency order, because each selection
	''' raises a SelectionChanged handler that fills the next combo before the next loop searches
	''' it.
	''' </summary>
	Public Property DocuWareDetails As DocumentUploadConnector.DocUploadSvc.DocuWareDetails
        Get
            Return _docuWareDetails
        End Get
        Set(value As DocumentUploadConnector.DocUploadSvc.DocuWareDetails)
            _docuWareDetails = value

            ChkClipMedia.IsChecked = _docuWareDetails.ClipMedia
            ' StorageTypeID doubles as the combo index: 0 clears the cabinet list, 1 lists
            ' baskets, any higher index lists non-basket cabinets, and only 2 is validated on
            ' save.
            ComboStorageType.SelectedIndex = _docuWareDetails.StorageTypeID

            ' The "Please Select..." entry has no Tag and is skipped; a match selects the cabinet,
            ' which loads its store dialogs for the loop below.
            For Each cabinetItem As ComboBoxItem In ComboStorageName.Items
                If Not cabinetItem.Tag Is Nothing Then
                    Dim cabinet As FileCabinet = cabinetItem.Tag
                    If cabinet.Id.Equals(_docuWareDetails.StorageName) Then
                        ComboStorageName.SelectedItem = cabinetItem
                    End If
                End If
            Next
            ' Selecting the matching dialog runs ComboStoreDialog_SelectionChanged, which rebuilds
            ' MyMapping from that dialog's fields.
            For Each dialogEntry As ComboBoxItem In ComboStoreDialog.Items
                If Not dialogEntry.Tag Is Nothing Then
                    Dim dialogItem As DialogInfo = dialogEntry.Tag
                    If dialogItem.Id.Equals(_docuWareDetails.StorageDialogName) Then
                        ComboStoreDialog.SelectedItem = dialogEntry
                    End If
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' Used synchronously by GetFormStructure to fetch each subform's structure while the tree is
    ''' being built.
    ''' </summary>
    Private WithEvents newFormsService As FormsCreatorServiceConnector.FormsCreatorSvc.FormsCreationServiceClient = FormsCreatorServiceConnector.FormsCreatorServiceInstance.GetNewInstance()

    ''' <summary>
    ''' Replacing the collection raises PropertyChanged so bindings pick up the new rows;
    ''' ComboStoreDialog_SelectionChanged replaces it on every dialog change.
    ''' </summary>
    Public Property MyMapping As ObjectModel.ObservableCollection(Of Mappings)
        Get
            Return _myMapping
        End Get
        Set(value As ObjectModel.ObservableCollection(Of Mappings))
            _myMapping = value
            RaisePropertyChanged("MyMapping")
        End Set
    End Property
    ''' <summary>
    ''' Used synchronously by FillTree to read the column headers of database-table fields.
    ''' </summary>
    Private FormsManagerService As FormsManagerSvc.FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance()
    ''' <summary>
    ''' Lookup from a field type name in the form JSON to its tree icon, ItemTag type and whether
    ''' its node can be mapped; filled in the constructor.
    ''' </summary>
    Public ItemTypeList As New List(Of ItemTypes)

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private _formId As Integer
    ''' <summary>
    ''' The form structure request is fired and answered later through GotFormDocuments, while the
    ''' DocuWare combos are filled at once if saved details are passed in.
    ''' </summary>
    Public Sub New(ByVal docuWare As DocumentUploadConnector.DocUploadSvc.DocuWareDetails, formId As Integer, companyId As Integer, docuWareClass As DocumentUploadConnector.DocUploadSvc.DocuWareClass)

        ' This call is required by the designer.
        InitializeComponent()

        BtnClearMappings.Visibility = Visibility.Collapsed
        ' These fields are assigned before DocuWareDetails is set, because that setter changes the
        ' storage type and so runs GetCabinets, which needs the company id and connection
        ' settings.
        _companyId = companyId
        _docuWareClass = docuWareClass
        _formId = formId
        ' Goes through the property rather than the field so the controls show the saved storage
        ' choice and the dialog's mapping rows are built.
        If Not docuWare Is Nothing Then DocuWareDetails = docuWare
        ' Add any initialization after the InitializeComponent() call.
        AddHandler BtnCancel.MouseEnter, AddressOf Themes.Functions.GreyButton_MouseEnter
        AddHandler BtnCancel.MouseLeave, AddressOf Themes.Functions.GreyButton_MouseLeave
        AddHandler BtnSave.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler BtnSave.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave


        AddHandler BtnMedia.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler BtnMedia.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave

        ' A separate client per request, with its completion handled by GotFormDocuments;
        ' ParentFormID is 0 here, whereas subform requests pass the enclosing form's id.
        Dim newFormService As FormsCreatorServiceConnector.FormsCreatorSvc.FormsCreationServiceClient = FormsCreatorServiceConnector.FormsCreatorServiceInstance.GetNewInstance()
        Dim newFormStructure As New FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass With {.ParentFormID = 0, .Security = FormsCreatorServiceConnector.Globals.SecurityData, .FormID = formId, .Active = True, .CompanyID = companyId}
        AddHandler newFormService.FormsFunctionsCompleted, AddressOf GotFormDocuments
        newFormStructure.Method = FormsCreatorServiceConnector.FormsCreatorSvc.FormMethodForm.GetFormDocumentList
        newFormService.FormsFunctionsAsync(newFormStructure)

        ' Each entry pairs a type name with an icon, a tag type and a flag; FillTree enables a
        ' node from the entry's CanMap, so unmappable types show in the tree but cannot be picked.
        ItemTypeList.Add(New ItemTypes("formLabel", "/Images/Creator/Basic/Label.png", ItemTag.TagItemType.Formlabel, True))
        ItemTypeList.Add(New ItemTypes("input", "/Images/Creator/Basic/TextInput.png", ItemTag.TagItemType.Input, True))
        ItemTypeList.Add(New ItemTypes("multiSelectGroup", "/Images/Creator/Selection/CheckMark.png", ItemTag.TagItemType.Input, False))
        ItemTypeList.Add(New ItemTypes("textarea", "/Images/Creator/Basic/Memo.png", ItemTag.TagItemType.TextArea, True))
        ItemTypeList.Add(New ItemTypes("summarynumeric", "/Images/Creator/Summary/NumberSummary.png", ItemTag.TagItemType.SummaryNumeric, True))
        ItemTypeList.Add(New ItemTypes("summarytext", "/Images/Creator/Summary/TextSummary.png", ItemTag.TagItemType.SummaryText, True))
        ItemTypeList.Add(New ItemTypes("address", "/Images/Creator/Address/Address.png", ItemTag.TagItemType.Address, False))
        ItemTypeList.Add(New ItemTypes("document", "/Images/Creator/Media/doc.png", ItemTag.TagItemType.Document, False))
        ItemTypeList.Add(New ItemTypes("selectGroup", "/Images/Creator/Selection/Selection.png", ItemTag.TagItemType.SelectGroup, True))
        ItemTypeList.Add(New ItemTypes("checkGroup", "/Images/Creator/Selection/Check.png", ItemTag.TagItemType.CheckGroup, True))
        ItemTypeList.Add(New ItemTypes("radioGroup", "/Images/Creator/Selection/Radio.png", ItemTag.TagItemType.RadioGroup, False))
        ItemTypeList.Add(New ItemTypes("dateGroup", "/Images/Creator/Date/Date.png", ItemTag.TagItemType.DateGroup, True))
        ItemTypeList.Add(New ItemTypes("datetime", "/Images/Creator/Date/DateTime.png", ItemTag.TagItemType.DateTime, True))
        ItemTypeList.Add(New ItemTypes("time", "/Images/Creator/Date/Time.png", ItemTag.TagItemType.Time, True))
        ItemTypeList.Add(New ItemTypes("password", "/Images/Creator/Advanced/Password.png", ItemTag.TagItemType.Password, True))
        ItemTypeList.Add(New ItemTypes("image", "/Images/Creator/Media/Photo.png", ItemTag.TagItemType.Image, False))
        ' Several distinct type names share TagItemType.Image, so they are told apart only by
        ' TypeName.
        ItemTypeList.Add(New ItemTypes("editableImage", "/Images/Creator/Media/Photo.png", ItemTag.TagItemType.Image, False))
        ItemTypeList.Add(New ItemTypes("docusign", "/Images/Creator/Media/Sign.png", ItemTag.TagItemType.Image, False))
        ItemTypeList.Add(New ItemTypes("sketch", "/Images/Creator/Media/Advanced.png", ItemTag.TagItemType.Image, False))
        ItemTypeList.Add(New ItemTypes("video", "/Images/Creator/Media/Video.png", ItemTag.TagItemType.Video, False))
        ItemTypeList.Add(New ItemTypes("audio", "/Images/Creator/Media/Audio.png", ItemTag.TagItemType.Audio, False))
        ItemTypeList.Add(New ItemTypes("grid", "/Images/Creator/Address/Address.png", ItemTag.TagItemType.Grid, False))
        ItemTypeList.Add(New ItemTypes("calculator", "/Images/Creator/Advanced/Calculator.png", ItemTag.TagItemType.Calculator, False))
        ItemTypeList.Add(New ItemTypes("numeric", "/Images/Creator/Basic/Number.png", ItemTag.TagItemType.Numeric, True))
        ItemTypeList.Add(New ItemTypes("displaytext", "/Images/Creator/Basic/DisplayText.png", ItemTag.TagItemType.LargeDisplayText, True))
        ItemTypeList.Add(New ItemTypes("currency", "/Images/Creator/Basic/Currency.png", ItemTag.TagItemType.Currency, True))
        ItemTypeList.Add(New ItemTypes("advancedDrawing", "/Images/Creator/Media/Advanced.png", ItemTag.TagItemType.Image, False))
        ItemTypeList.Add(New ItemTypes("additionalPhoto", "/Images/Creator/Media/Photo.png", ItemTag.TagItemType.Image, False))
        ItemTypeList.Add(New ItemTypes("configurableGrid", "/Images/Creator/Advanced/Configurable Grid.png", ItemTag.TagItemType.ConfigurableGrid, False))
        ItemTypeList.Add(New ItemTypes("verticalGrid", "/Images/Creator/Advanced/Configurable Grid.png", ItemTag.TagItemType.verticalGrid, False))
        ItemTypeList.Add(New ItemTypes("lookupDropdown", "/Images/Creator/Advanced/Lookup.png", ItemTag.TagItemType.LookUpDropDown, False))
        ItemTypeList.Add(New ItemTypes("subform", "/Images/Creator/Basic/Subform.png", ItemTag.TagItemType.Subform, True))
        ItemTypeList.Add(New ItemTypes("documentupload", "/Images/Creator/Summary/TextSummary.png", ItemTag.TagItemType.Document, False))
        ItemTypeList.Add(New ItemTypes("databaseItem", "/Images/Creator/Advanced/Configurable Grid.png", ItemTag.TagItemType.databaseItem, True))
        ' FindItemTypeByName falls back to this entry for any unknown type name, so it has to stay
        ' in the list.
        ItemTypeList.Add(New ItemTypes("other", "/Images/Creator/Basic/DisplayText.png", ItemTag.TagItemType.TextArea, False))
    End Sub

    ''' <summary>
    ''' Exact, case-sensitive match on TypeName; an unknown name such as "signature" returns the
    ''' "other" entry, which is a TextArea and cannot be mapped. Nothing comes back only if "other"
    ''' is missing.
    ''' </summary>
    Private Function FindItemTypeByName(ItemTypeName As String) As ItemTypes
        Dim myItem As ItemTypes = ItemTypeList.Where(Function(myList) myList.TypeName = ItemTypeName).FirstOrDefault
        If myItem Is Nothing Then
            myItem = ItemTypeList.Where(Function(myList) myList.TypeName = "other").FirstOrDefault
        End If
        Return myItem
    End Function

    ''' <summary>
    ''' Completion handler for the constructor's request; it builds the tree on success, reports
    ''' errors otherwise, and always clears the busy indicator.
    ''' </summary>
    Private Sub GotFormDocuments(sender As Object, e As FormsCreatorServiceConnector.FormsCreatorSvc.FormsFunctionsCompletedEventArgs)

        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            ' Empty prefixes mark the root call, which also adds the "User's Name" meta node
            ' before the form fields.
            FillTree(e.Result.Forms.FormData, TreeFormStructure, "", "")
            ' If a dialog's rows were loaded before the tree arrived, the saved mappings are
            ' applied now, since DoMappingsSearch needs the tree to look up display names.
            If Not _haveDoneSearch AndAlso MyMapping.Count > 0 Then
                DoMappingsSearch()
                _haveDoneSearch = True
            End If
        Else
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                Dim errorList = e.Result.Errors
                ' Concatenates every error text, each followed by a line break; errors "A" and "B"
                ' give "A", newline, "B", newline.
                Dim errorString = errorList.Aggregate("", Function(current, term) current & term.ErrorText & vbCrLf)
                MessageBox.Show("There was a problem retrieving the form details" & vbCrLf & errorString, "Form Creator", MessageBoxButton.OK)
            Else
                ' Reached both when the call itself failed and when it returned no result.
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creator", MessageBoxButton.OK)
            End If

        End If
        BusyIndicator.IsBusy = False

    End Sub

    ''' <summary>
    ''' Wired to both mouse-down and mouse-up and acts only when isClicked returns True.
    ''' </summary>
    Private Sub BtnSave_MouseUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles BtnSave.MouseLeftButtonDown, BtnSave.MouseLeftButtonUp
        If Themes.Functions.isClicked(sender, e) Then
            DocuWareDetails.ClipMedia = ChkClipMedia.IsChecked
            ' IndexData is rebuilt from scratch on each save, so rows cleared since the last save
            ' are not kept; for storage types other than 2 it stays empty.
            DocuWareDetails.IndexData = New ObjectModel.ObservableCollection(Of DocumentUploadConnector.DocUploadSvc.IndexValues)
            If DocuWareDetails.StorageTypeID = 2 Then
                ' With no rows at all the check is skipped and the window closes.
                If Not MyMapping Is Nothing AndAlso MyMapping.Count > 0 Then
                    Dim taggedMappings As Integer = 0

                    For Each docuMapping As Mappings In MyMapping
                        If Not String.IsNullOrEmpty(docuMapping.IndexMappingField) Then
                            DocuWareDetails.IndexData.Add(New DocumentUploadConnector.DocUploadSvc.IndexValues With {.IndexMappedField = docuMapping.IndexMappingField, .IndexName = docuMapping.IndexName, .IsMeta = docuMapping.IsMeta})
                            ' Memo fields are stored but do not count; three mapped Memo fields
                            ' give taggedMappings 0, the message is shown and the window stays
                            ' open.
                            If Not docuMapping.DataType.Equals("Memo") Then
                                taggedMappings += 1
                            End If
                        End If
                    Next
                    If taggedMappings.Equals(0) Then
                        MessageBox.Show("At least one index field of the target file cabinet has to be mapped in order to store the document within a 'Cabinet'." & vbCrLf & "The according index field cannot be a memo field.", "DocuWare Field Mappings", MessageBoxButton.OK)
                        Exit Sub
                    End If
                End If
            End If
            ' Setting DialogResult closes the modal window; the caller reads the result from
            ' DocuWareDetails.
            DialogResult = True
        End If
    End Sub

    Private Sub BtnCancel_MouseUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles BtnCancel.MouseLeftButtonDown, BtnCancel.MouseLeftButtonUp
        DialogResult = False
    End Sub

    ''' <summary>
    ''' rootObject is either the RadTreeView or a parent RadTreeViewItem. prefix builds the MyTagId
    ''' path and cleanPrefix the display path: subform key "s1" labelled "Client Info" with child
    ''' "f2" labelled "Phone" gives MyTagId "s1[f2]" and MyTag "Client_Info &gt; Phone".
    ''' </summary>
    Private Sub FillTree(jSonString As String, rootObject As Object, prefix As String, cleanPrefix As String)
        ' Only the root call adds the meta node, so subforms do not repeat it; its id "Username"
        ' is what a saved meta mapping refers to.
        If prefix.Equals("") Then
            Dim myNode As New RadTreeViewItem With {.Header = "User's Name"}
            Dim myItemTag As New ItemTag With {.MyTagId = "Username", .MyTag = "Username", .IsMeta = True}
            myNode.Tag = myItemTag

            If TypeOf rootObject Is RadTreeView Then
                DirectCast(rootObject, RadTreeView).Items.Add(myNode)
            Else
                DirectCast(rootObject, RadTreeViewItem).Items.Add(myNode)
            End If
        End If

        If Not String.IsNullOrEmpty(jSonString) Then
            ' Expects an object with "form_id" and a "form_fields" object whose properties are
            ' fields carrying "label", "type" and, for some types, "option" or "DatabaseID".
            Dim json As JObject = JObject.Parse(jSonString)
            ' Passed as the parent form id when this form's subforms are requested.
            Dim formid As Integer = json.Item("form_id")
            For Each [property] As JProperty In json.Item("form_fields").Children
                Dim myNode As New RadTreeViewItem
                myNode.Header = [property].Value.Item("label").ToString
                ' Only spaces are replaced, so other punctuation in a label stays in the display
                ' path.
                Dim cleanItem As String = myNode.Header.Replace(" ", "_")
                Dim myItemTag As New ItemTag With {.MyJson = [property]}
                If Not String.IsNullOrEmpty(cleanPrefix) Then
                    myItemTag.MyTag = cleanPrefix & " > "
                End If
                myItemTag.MyTag &= cleanItem
                If String.IsNullOrEmpty(prefix) Then
                    myItemTag.MyTagId = [property].Name
                Else
                    myItemTag.MyTagId = prefix & "[" & [property].Name & "]"
                End If
                myNode.Cursor = System.Windows.Input.Cursors.Hand
                ' The property's value token holds the field's "type", which picks the icon, tag
                ' type and mappability.
                Dim typeItem As ItemTypes = FindItemTypeByName([property].First.Item("type"))
                ' A disabled node cannot be clicked, which keeps unmappable field types out of the
                ' drag in TreeFormStructure_MouseMove.
                myNode.IsEnabled = typeItem.CanMap
                If Not typeItem Is Nothing Then
                    myNode.DefaultImageSrc = typeItem.TypeIcon
                    myItemTag.MyType = typeItem.TypeTag
                    If typeItem.TypeName = "subform" Then
                        Dim subFormID As Integer = 0
                        ' The subform's form id is read from the "tab_id" option; Val turns "12"
                        ' into 12 and non-numeric text into 0.
                        For Each myProperty As JProperty In [property].Value.Item("option")
                            If myProperty.Name = "tab_id" Then
                                Dim tabId As String = myProperty.Value.ToString
                                subFormID = Val(tabId)
                            End If
                        Next
                        ' A blocking service call on the UI thread, made once for every subform,
                        ' nested ones included.
                        Dim subForm As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass = GetFormStructure(subFormID, formid)
                        If Not String.IsNullOrWhiteSpace(subForm.Forms.FormData) Then
                            ' Recurses with the subform node as root and its id and display path
                            ' as prefixes, so nested ids become "s1[s2][f5]".
                            FillTree(subForm.Forms.FormData, myNode, myItemTag.MyTagId, myItemTag.MyTag)
                        End If
                        myNode.Tag = ""
                    ElseIf typeItem.TypeName = "databaseItem" Then
                        ' For database fields, each table column becomes a mappable child node
                        ' shown with the "input" icon.
                        Dim myResponse As FormsManagerSvc.DataTableResults = FormsManagerService.GetDataTableData([property].Value.Item("DatabaseID"), Now, False, FormsManagerServiceConnector.Globals.SecurityData)
                        If myResponse.Success Then
                            For Each myHeader As FormsManagerSvc.ColumnHeaderClass In myResponse.DataTableDetails.DataTableHeaders
                                Dim headerNode As New RadTreeViewItem
                                Dim newTag As New ItemTag
                                headerNode.Header = myHeader.ColumnHeader
                                headerNode.Cursor = System.Windows.Input.Cursors.Hand
                                headerNode.IsEnabled = typeItem.CanMap
                                Dim typeHeader As ItemTypes = FindItemTypeByName("input")
                                If Not typeHeader Is Nothing Then
                                    headerNode.DefaultImageSrc = typeHeader.TypeIcon
                                    newTag.MyType = typeHeader.TypeTag
                                End If
                                ' Column ids join the field id and column id with a pipe, so field
                                ' "f9" and column 4 give "f9|4", and the display path ends " > "
                                ' plus the column header.
                                newTag.MyTagId = myItemTag.MyTagId & "|" & CStr(myHeader.ColumnID)
                                newTag.MyTag = myItemTag.MyTag & " > " & myHeader.ColumnHeader
                                Dim headerJson As New JObject
                                headerJson.Add(New JProperty("type", myHeader.ColumnType.ToString))
                                ' A synthetic "container" property with the column's type, giving
                                ' column nodes the same JSON shape as form fields.
                                newTag.MyJson = New JProperty("container", headerJson)
                                headerNode.Tag = newTag
                                myNode.Items.Add(headerNode)
                            Next

                        End If

                    End If
                    ' Only nodes whose type entry was found are tagged and added to the parent.
                    myNode.Tag = myItemTag
                    If TypeOf rootObject Is RadTreeView Then
                        DirectCast(rootObject, RadTreeView).Items.Add(myNode)
                    Else
                        DirectCast(rootObject, RadTreeViewItem).Items.Add(myNode)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Synchronous counterpart of the constructor's request, scoped to the window's company and the
    ''' given parent form.
    ''' </summary>
    Private Function GetFormStructure(formID As Integer, parentFormID As Integer) As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass
        Dim myFormStructure As New FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass With {.Method = FormsCreatorServiceConnector.FormsCreatorSvc.FormMethodForm.GetFormDocumentList, .ParentFormID = parentFormID, .Security = FormsCreatorServiceConnector.Globals.SecurityData, .FormID = formID, .Active = True, .CompanyID = _companyId}
        Dim myReturn As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass = newFormsService.FormsFunctions(myFormStructure)
        Return myReturn
    End Function


    ''' <summary>
    ''' The Nothing checks on ComboStorageName and BtnClearMappings let this handler run while those
    ''' fields are still Nothing.
    ''' </summary>
    Private Sub ComboStorageType_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) _
        Handles ComboStorageType.SelectionChanged
        DocuWareDetails.StorageTypeID = ComboStorageType.SelectedIndex
        If ComboStorageType.SelectedIndex > 0 Then
            GetCabinets()
            ' Baskets take no index mapping, so the tree and grid are disabled; PopulateMappings
            ' enables them again once a dialog's fields load.
            If ComboStorageType.SelectedIndex = 1 Then
                TreeViewMetaDataItems.IsEnabled = False
                TreeFormStructure.IsEnabled = False
                InstanceGridViews.IsEnabled = False
            End If
            ' The dialog list is reset because it belongs to a cabinet that is no longer selected.
            ComboStoreDialog.SelectedIndex = -1
            ComboStoreDialog.IsEnabled = False
        Else
            If Not ComboStorageName Is Nothing Then
                ComboStorageName.Items.Clear()
                ComboStorageName.IsEnabled = False
            End If
        End If
        ' Any change to the storage choice hides the clear button until the next drop.
        If Not BtnClearMappings Is Nothing Then BtnClearMappings.Visibility = Visibility.Collapsed
    End Sub

	''' <summary>
	''' Connects once, then lists either baskets or regular cabinets depending on the storage type,
	''' with a placeholder entry first.
	''' </summary>
	Private Sub GetCabinets()
		If _connection Is Nothing Then
			Dim uri = New Uri(_docuWareClass.URL)
			Try
                If String.IsNullOrEmpty(_docuWareClass.CompanyName) Then
                    ' The password is decrypted with a key made of a fixed prefix and the company
                    ' id, so the stored value only decrypts for the company it was saved under;
                    ' the overload with CompanyName is used only when one is set.
                    _connection = ServiceConnection.Create(uri, _docuWareClass.Username, Encryption.Str_Decrypt(_docuWareClass.Password, "ENCRYPTION_KEY_PREFIX" & _companyId.ToString))
				Else
                    _connection = ServiceConnection.Create(uri, _docuWareClass.Username, Encryption.Str_Decrypt(_docuWareClass.Password, "ENCRYPTION_KEY_PREFIX" & _companyId.ToString), _docuWareClass.CompanyName)
				End If
			Catch ex As Exception
				' A failed connection is reported and leaves _connection Nothing, so the sub exits
				' just below.
				MessageBox.Show("Unable to connect to DocuWare." & vbCrLf & ex.Message, "DocuWare Field Mappings", MessageBoxButton.OK)
			End Try
		End If
		If _connection Is Nothing Then Exit Sub

		' Only the first organization is used; First throws if the connection has none.
		_company = _connection.Organizations.First()
		If Not _company Is Nothing Then
			Dim cabinetList As List(Of FileCabinet)
			If ComboStorageType.SelectedIndex = 1 Then
				cabinetList = _company.GetFileCabinetsFromFilecabinetsRelation().FileCabinet.Where(Function(b) b.IsBasket.Equals(True)).ToList
			Else
				cabinetList = _company.GetFileCabinetsFromFilecabinetsRelation().FileCabinet.Where(Function(b) b.IsBasket.Equals(False)).ToList
			End If

			' The placeholder at index 0 has no Tag; selecting it fires
			' ComboStorageName_SelectionChanged, which ignores index 0.
			ComboStorageName.Items.Clear()
			ComboStorageName.Items.Add(New ComboBoxItem With {.Content = "Please Select..."})
			For Each cabinet In cabinetList
				ComboStorageName.Items.Add(New ComboBoxItem With {.Content = cabinet.Name, .Tag = cabinet})
			Next

			ComboStorageName.SelectedIndex = 0
			ComboStorageName.IsEnabled = True
		End If
	End Sub

    ''' <summary>
    ''' Stores the chosen cabinet's id and lists its store dialogs behind a placeholder; index 0 and
    ''' a missing organization leave things unchanged.
    ''' </summary>
    Private Sub ComboStorageName_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) _
    Handles ComboStorageName.SelectionChanged
        If ComboStorageName.SelectedIndex > 0 AndAlso Not _company Is Nothing Then
            'Lets get the document dialogs
            ComboStoreDialog.Items.Clear()
            ComboStoreDialog.IsEnabled = False

            Dim StorageCabinet As FileCabinet = DirectCast(ComboStorageName.SelectedItem, ComboBoxItem).Tag
            DocuWareDetails.StorageName = StorageCabinet.Id

            ' Only Store dialogs are listed, since their fields are what documents are indexed
            ' with.
            Dim docuWareDialogs As List(Of DialogInfo) = StorageCabinet.GetDialogInfosFromDialogsRelation().Dialog.Where(Function(b) b.Type.Equals(DialogTypes.Store)).ToList

            ' When the cabinet has no store dialog the combo stays empty and disabled.
            If Not docuWareDialogs Is Nothing AndAlso docuWareDialogs.Count > 0 Then
                ComboStoreDialog.Items.Add(New ComboBoxItem With {.Content = "Please Select..."})
                For Each dialogEntry In docuWareDialogs
                    ComboStoreDialog.Items.Add(New ComboBoxItem With {.Content = dialogEntry.DisplayName, .Tag = dialogEntry})
                Next
                ComboStoreDialog.SelectedIndex = 0
                ComboStoreDialog.IsEnabled = True
            End If
        End If
        If Not BtnClearMappings Is Nothing Then BtnClearMappings.Visibility = Visibility.Collapsed
    End Sub

    Private Sub ComboStoreDialog_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) _
    Handles ComboStoreDialog.SelectionChanged
        ' Picking a real dialog stores its id and replaces MyMapping, discarding any rows and
        ' mappings from a previously chosen dialog.
        If ComboStoreDialog.SelectedIndex > 0 AndAlso Not _company Is Nothing Then
            Dim selectedDialog As ComboBoxItem = ComboStoreDialog.SelectedItem
            Dim myDialog As DialogInfo = selectedDialog.Tag
            DocuWareDetails.StorageDialogName = myDialog.Id
            MyMapping = New ObjectModel.ObservableCollection(Of Mappings)
            PopulateMappings(myDialog)
        End If
        If Not BtnClearMappings Is Nothing Then BtnClearMappings.Visibility = Visibility.Collapsed
    End Sub

    ''' <summary>
    ''' Loads the full dialog definition and adds one row per field, keeping its database field name
    ''' as IndexName, its label for display and its type name for the Memo check on save.
    ''' </summary>
    Private Sub PopulateMappings(selectedDialogInfo As DialogInfo)
        'Populate the standard index data on the binding list
        Dim myDialog = selectedDialogInfo.GetDialogFromSelfRelation

        For Each stdFieldName As DialogField In myDialog.Fields
            MyMapping.Add(New Mappings With {.IndexName = stdFieldName.DBFieldName, .IndexNameLabel = stdFieldName.DlgLabel, .DataType = stdFieldName.DWFieldType.ToString})
            TreeViewMetaDataItems.IsEnabled = True
            TreeFormStructure.IsEnabled = True
            InstanceGridViews.IsEnabled = True
        Next
        ' If the tree is already built, saved mappings are applied now; otherwise GotFormDocuments
        ' does it when the tree arrives.
        If Not _haveDoneSearch AndAlso TreeFormStructure.Items.Count > 0 Then
            DoMappingsSearch()
            _haveDoneSearch = True
        End If
    End Sub

    ''' <summary>
    ''' Matches each row to saved IndexData by IndexName and copies the field id, IsMeta and the
    ''' display path found in the tree; a field id missing from the tree leaves the display name
    ''' Nothing.
    ''' </summary>
    Private Sub DoMappingsSearch()
        For Each stdFieldName As Mappings In MyMapping
            If Not DocuWareDetails.IndexData Is Nothing Then
                For Each indexValue As DocumentUploadConnector.DocUploadSvc.IndexValues In DocuWareDetails.IndexData
                    If stdFieldName.IndexName.Equals(indexValue.IndexName) Then
                        stdFieldName.IsMeta = indexValue.IsMeta
                        stdFieldName.IndexMappingField = indexValue.IndexMappedField
                        stdFieldName.IndexMappedFieldName = FindTreeViewItem(indexValue.IndexMappedField, TreeFormStructure)
                    End If
                Next
            End If
        Next
    End Sub


    ''' <summary>
    ''' Depth-first search returning the MyTag of the first leaf whose MyTagId equals id, or
    ''' Nothing. Nodes with children, such as subforms and database fields, are only descended into,
    ''' never compared themselves.
    ''' </summary>
    Private Function FindTreeViewItem(id As String, treeview As Object) As String
        Dim myNode As ItemCollection = Nothing
        If TypeOf treeview Is RadTreeView Then
            myNode = DirectCast(treeview, RadTreeView).Items
        ElseIf TypeOf treeview Is RadTreeViewItem Then
            myNode = DirectCast(treeview, RadTreeViewItem).Items
        End If
        If Not myNode Is Nothing Then
            For Each myItem As RadTreeViewItem In myNode
                If myItem.HasItems Then
                    Dim result = FindTreeViewItem(id, myItem)
                    If Not result Is Nothing Then Return result
                Else
                    If Not myItem.Tag Is Nothing AndAlso TypeOf (myItem.Tag) Is ItemTag Then
                        Dim myTag As ItemTag = myItem.Tag
                        If myTag.MyTagId.Equals(id) Then
                            Return myTag.MyTag
                        End If
                    End If
                End If
            Next
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Dragging with the left button held starts a drag of the selected tree node under the "Item"
    ''' format, which the grid's drop handler reads.
    ''' </summary>
    Private Sub TreeFormStructure_MouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles TreeFormStructure.MouseMove
        If Not TreeFormStructure.SelectedItem Is Nothing AndAlso e.LeftButton = System.Windows.Input.MouseButtonState.Pressed Then
            Dim payLoad As New DataObject("Item", TreeFormStructure.SelectedItem)

            System.Windows.DragDrop.DoDragDrop(sender, payLoad, System.Windows.DragDropEffects.Move)
        End If
    End Sub

    ''' <summary>
    ''' Data in neither the "Item" nor the "Meta" format is shown as not droppable.
    ''' </summary>
    Private Sub InstanceGridViews_DragEnter(sender As Object, e As System.Windows.DragEventArgs) Handles InstanceGridViews.DragEnter
        If e.Data.GetData("Item") Is Nothing AndAlso e.Data.GetData("Meta") Is Nothing Then
            e.Effects = System.Windows.DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Hit-tests the drop point and walks up to the enclosing grid row; drops outside any row are
    ''' ignored, and only "Item" data is applied.
    ''' </summary>
    Private Sub InstanceGridViews_Drop(sender As Object, e As System.Windows.DragEventArgs) Handles InstanceGridViews.Drop
        If Not e.Data.GetData("Item") Is Nothing Then

            Dim mySource As RadTreeViewItem = e.Data.GetData("Item")
            Dim clickedVisual As System.Windows.Media.HitTestResult = System.Windows.Media.VisualTreeHelper.HitTest(InstanceGridViews, e.GetPosition(InstanceGridViews))
            Dim row = ParentOfTypeExtensions.GetVisualParent(Of GridViewRow)(clickedVisual.VisualHit)
            If row Is Nothing Then Exit Sub
            Dim destinationItem As Mappings = row.Item

            If Not row Is Nothing AndAlso Not destinationItem Is Nothing Then
                ' The row takes the node's tag id, display path and meta flag; these are what
                ' BtnSave_MouseUp later copies into IndexData.
                destinationItem.IndexMappingField = DirectCast(mySource.Tag, ItemTag).MyTagId
                destinationItem.IndexMappedFieldName = DirectCast(mySource.Tag, ItemTag).MyTag
                destinationItem.IsMeta = DirectCast(mySource.Tag, ItemTag).IsMeta
            End If
            BtnClearMappings.Visibility = Visibility.Visible
        End If
    End Sub

    ''' <summary>
    ''' Selects the row under the pointer while dragging, showing which row a drop will map.
    ''' </summary>
    Private Sub InstanceGridViews_DragOver(sender As Object, e As System.Windows.DragEventArgs) Handles InstanceGridViews.DragOver

        If Not e.Data.GetData("Item") Is Nothing Or Not e.Data.GetData("Meta") Is Nothing Then

            'Find the visual item that was selected.
            Dim clickedVisual As System.Windows.Media.HitTestResult = System.Windows.Media.VisualTreeHelper.HitTest(InstanceGridViews, e.GetPosition(InstanceGridViews))
            Dim row = ParentOfTypeExtensions.GetVisualParent(Of GridViewRow)(clickedVisual.VisualHit)
            If Not row Is Nothing Then
                InstanceGridViews.SelectedItem = row.Item
            End If

        End If
    End Sub

    ''' <summary>
    ''' Opens the media selection dialog with the current clipped media, and on OK rebuilds the list
    ''' from the items flagged ValueDeleted, clearing that flag on each before storing it.
    ''' </summary>
    Private Sub BtnMedia_MouseLeftButtonUp(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) _
        Handles BtnMedia.MouseLeftButtonUp, BtnMedia.MouseLeftButtonDown
        If Themes.Functions.isClicked(sender, e) Then
            Dim mediaDialog As New UploadSelection(UploadSelection.MyType.Media, DocuWareDetails.ClippedMedia, _formId, _companyId, Nothing)
            If mediaDialog.ShowDialog Then

                DocuWareDetails.ClippedMedia = New ObjectModel.ObservableCollection(Of DocumentUploadConnector.DocUploadSvc.DataEnum)
                For Each myDataItem As SelectionItem In mediaDialog.ItemStackPanel.Children
                    If myDataItem.DataEnum.ValueDeleted Then
                        myDataItem.DataEnum.ValueDeleted = False
                        DocuWareDetails.ClippedMedia.Add(myDataItem.DataEnum)
                    End If
                Next
            End If
        End If
    End Sub


    ''' <summary>
    ''' Clears the field id and display name of every row but leaves IsMeta; rows with an empty
    ''' field id are skipped on save.
    ''' </summary>
    Private Sub BtnClearMappings_MouseLeftButtonUp(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) _
        Handles BtnClearMappings.MouseLeftButtonUp
        If Not MyMapping Is Nothing Then
            For Each docuMapping As Mappings In MyMapping
                docuMapping.IndexMappedFieldName = Nothing
                docuMapping.IndexMappingField = Nothing
            Next
        End If
        BtnClearMappings.Visibility = Visibility.Collapsed

    End Sub
End Class
