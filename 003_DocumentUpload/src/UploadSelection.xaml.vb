' Builds a dialog that lists a form's output documents or its media fields and lets the user tick
' which ones to include. The constructor sends one asynchronous request to the forms creation
' service and picks the request method from the mode. GotFormDocuments handles the reply. In
' Outputs mode it adds one SelectionItem per document. In Media mode it hands the form JSON to
' PopulateFormMediaElements, which walks the fields and recurses into subforms. Entries that match
' the caller's existing items are flagged and renamed, and Save leaves the DocuWareDetails of the
' checked items in the public DocuWareDetails collection.
Imports System.Collections.ObjectModel
Imports System.Windows.Input
Imports DocumentUploadConnector.DocUploadSvc
Imports FormsCreatorServiceConnector
Imports FormsManagerServiceConnector
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class UploadSelection
    ''' <summary>
    ''' Chooses what the dialog lists: Outputs lists form documents from the service reply, and
    ''' Media lists media-type fields found in the form JSON.
    ''' </summary>
    Public Enum MyType
        Media
        Outputs
    End Enum

    Private _myType As MyType
    Private _companyId As Integer
    Private _formId As Integer
    ''' <summary>
    ''' Items chosen before, and may be Nothing. Output entries are matched on ValueID and media
    ''' entries on ValueID_Str.
    ''' </summary>
    Private _items As ObservableCollection(Of DataEnum)
    ''' <summary>
    ''' Optional, and handed unchanged to every SelectionItem.
    ''' </summary>
    Private _docuWareClass As DocuWareClass

    ''' <summary>
    ''' Public so a caller can seed it with details keyed by FormDocumentID before the reply is
    ''' handled, and read the chosen details after Save has rebuilt it.
    ''' </summary>
    Public Property DocuWareDetails As New ObservableCollection(Of DocuWareDetails)

    Sub New(selectionType As MyType, items As ObservableCollection(Of DataEnum), formId As Integer, companyId As Integer, Optional docuWare As DocuWareClass = Nothing)
        ' This call is required by the designer.
        InitializeComponent()
        _companyId = companyId
        _formId = formId
        ' Add any initialization after the InitializeComponent() call.
        _items = items
        _docuWareClass = docuWare
        Dim formServiceClient As FormsCreatorSvc.FormsCreationServiceClient = FormsCreatorServiceInstance.GetNewInstance()

        Dim formStructure As New FormsCreatorSvc.FormStructureClass With {
                .ParentFormID = 0, .Security = FormsCreatorServiceConnector.Globals.SecurityData, .FormID = formId, .Active = True, .CompanyID = _companyId
            }
        ' The handler is attached before the async call is started, so the completion event has a
        ' subscriber when it is raised.
        AddHandler formServiceClient.FormsFunctionsCompleted, AddressOf GotFormDocuments
        ' Both methods report back through the same FormsFunctionsCompleted handler, which
        ' branches on _myType rather than on the method used.
        If selectionType.Equals(MyType.Outputs) Then
            formStructure.Method = FormsCreatorSvc.FormMethodForm.LoadContactDetails
        Else
            formStructure.Method = FormsCreatorSvc.FormMethodForm.LoadForm
        End If
        formServiceClient.FormsFunctionsAsync(formStructure)

        _myType = selectionType
        If _myType = MyType.Media Then
            TxtTitle.Text = "Select Media to Upload"
        Else
            TxtTitle.Text = "Select Document Type(s) to Upload"
        End If

        ' Hover styling only, with grey for Cancel and blue for Save.
        AddHandler BtnCancel.MouseEnter, AddressOf Themes.Functions.GreyButton_MouseEnter
        AddHandler BtnCancel.MouseLeave, AddressOf Themes.Functions.GreyButton_MouseLeave

        AddHandler BtnSave.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler BtnSave.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave
    End Sub

    ''' <summary>
    ''' Handles the reply in both modes. Service errors, failed results and results with errors end
    ''' in a toast, and BusyIndicator is cleared after each of these paths.
    ''' </summary>
    Private Sub GotFormDocuments(sender As Object, e As FormsCreatorSvc.FormsFunctionsCompletedEventArgs)
        If e.Error Is Nothing Then
            If e.Result IsNot Nothing AndAlso e.Result.Success Then
                If _myType = MyType.Outputs Then
                    ' If the form has no documents, nothing is added and the panel stays empty.
                    If e.Result.Forms.Documents IsNot Nothing AndAlso e.Result.Forms.Documents.Count > 0 Then
                        'now lets get the status of all filled form documents for this contact
                        Dim serviceClient As FormsManagerSvc.FormsManagerServiceClient = FormsManagerServiceInstance.GetNewInstance()
                        Dim filt = New FormsManagerSvc.FilledFormStatus With {.CompanyID = _companyId, .Active = True}
                        filt.SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData
                        ' Called synchronously, once for the whole reply, and the same status list
                        ' is passed to every SelectionItem built below.
                        Dim allStatus = serviceClient.FilledFormStatusSelect(filt)
                        For Each item As FormsCreatorSvc.DesignOutput In e.Result.Forms.Documents
                            Dim docRec = New DataEnum With {.ValueID = item.FormDocId, .ValueName = item.DocumentName}

                            If _items IsNot Nothing Then
                                ' Matches on FormDocId. If several stored items match, the last
                                ' one supplies the name and ValueID_Str.
                                For Each existingItem As DataEnum In _items.Where(Function(stored) stored.ValueID.Equals(item.FormDocId))
                                    docRec.ValueDeleted = True
                                    docRec.ValueName = existingItem.ValueName
                                    docRec.ValueID_Str = existingItem.ValueID_Str
                                Next
                            End If


                            Dim selItem As New SelectionItem(docRec, item.DocumentName, MyType.Outputs, _docuWareClass, _formId, _companyId, allStatus)
                            ' Merges seeded details by document id. For example, with seeded
                            ' details for ids 5 and 9 and documents 5 and 7, document 5 takes the
                            ' seeded object while document 7 keeps its own details, stamped with
                            ' FormDocumentID 7.
                            If DocuWareDetails IsNot Nothing Then
                                Dim merge As Boolean = False
                                For Each detail As DocuWareDetails In DocuWareDetails
                                    If (detail.FormDocumentID.Equals(item.FormDocId)) Then
                                        selItem.DocuWareDetails = detail
                                        merge = True
                                    End If
                                Next
                                If Not merge Then
                                    selItem.DocuWareDetails.FormDocumentID = item.FormDocId
                                End If
                            End If
                            ItemStackPanel.Children.Add(selItem)

                        Next
                    End If
                Else
                    'Load uploaded media list
                    PopulateFormMediaElements(e.Result.Forms.FormData, "")
                End If
            Else
                ' Only the first reported error is shown.
                If e.Result IsNot Nothing AndAlso e.Result.Errors.Count > 0 Then
                    Themes.ToastMessage.ShowErrorToast("Save Form Details", e.Result.Errors(0).ErrorText)
                Else
                    Themes.ToastMessage.ShowToast("Save Form Details", "Unknown Error Occured")
                End If
            End If
        Else
            Themes.ToastMessage.ShowErrorToast("Save Form Details", e.Error.Message)
        End If
        ' Runs after every branch above completes, including the error toasts.
        BusyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' Recurses through "form_fields" and uses mainFormItem as the name prefix for nested subforms.
    ''' At top level the prefix is empty, so field "photo" keeps the name "photo". Inside subform
    ''' field "contact" it becomes "contact[photo]".
    ''' </summary>
    Private Sub PopulateFormMediaElements(formStructure As String, mainFormItem As String)
        Dim groupData As JObject = JObject.Parse(formStructure)
        For Each jPropertyGroup As JProperty In groupData("form_fields").Children()
            Dim mainName As String = If(String.IsNullOrEmpty(mainFormItem), jPropertyGroup.Name, mainFormItem & "[" & jPropertyGroup.Name & "]")
            ' First is the field's value object. Its "type" token is converted to a String, and
            ' any type not listed below is skipped.
            Dim formType As String = jPropertyGroup.First("type")
            Select Case formType
                ' The six media cases below are identical. Each keys the entry by mainName and
                ' uses the field label as its name. A matching stored item sets ValueDeleted and
                ' replaces the name.
                Case "image"
                    Dim dataItem As New DataEnum With {
                            .ValueID_Str = mainName
                        }
                    dataItem.ValueName = jPropertyGroup.First("label").ToString()
                    If _items IsNot Nothing Then
                        For Each existingItem As DataEnum In _items.Where(Function(stored) stored.ValueID_Str.Equals(mainName))
                            dataItem.ValueDeleted = True
                            dataItem.ValueName = existingItem.ValueName
                        Next
                    End If
                    Dim selItem As New SelectionItem(dataItem, jPropertyGroup.First("label").ToString(), MyType.Media, _docuWareClass, _formId, _companyId, Nothing)
                    ItemStackPanel.Children.Add(selItem)
                Case "editableImage"
                    Dim dataItem As New DataEnum With {
                            .ValueID_Str = mainName
                        }
                    dataItem.ValueName = jPropertyGroup.First("label").ToString()
                    If _items IsNot Nothing Then
                        For Each existingItem As DataEnum In _items.Where(Function(stored) stored.ValueID_Str.Equals(mainName))
                            dataItem.ValueDeleted = True
                            dataItem.ValueName = existingItem.ValueName
                        Next
                    End If
                    Dim selItem As New SelectionItem(dataItem, jPropertyGroup.First("label").ToString(), MyType.Media, _docuWareClass, _formId, _companyId, Nothing)
                    ItemStackPanel.Children.Add(selItem)
                Case "docusign"
                    Dim dataItem As New DataEnum With {
                            .ValueID_Str = mainName
                        }
                    dataItem.ValueName = jPropertyGroup.First("label").ToString()
                    If _items IsNot Nothing Then
                        For Each existingItem As DataEnum In _items.Where(Function(stored) stored.ValueID_Str.Equals(mainName))
                            dataItem.ValueDeleted = True
                            dataItem.ValueName = existingItem.ValueName
                        Next
                    End If
                    Dim selItem As New SelectionItem(dataItem, jPropertyGroup.First("label").ToString(), MyType.Media, _docuWareClass, _formId, _companyId, Nothing)
                    ItemStackPanel.Children.Add(selItem)
                Case "sketch"
                    Dim dataItem As New DataEnum With {
                            .ValueID_Str = mainName
                        }
                    dataItem.ValueName = jPropertyGroup.First("label").ToString()
                    If _items IsNot Nothing Then
                        For Each existingItem As DataEnum In _items.Where(Function(stored) stored.ValueID_Str.Equals(mainName))
                            dataItem.ValueDeleted = True
                            dataItem.ValueName = existingItem.ValueName
                        Next
                    End If
                    Dim selItem As New SelectionItem(dataItem, jPropertyGroup.First("label").ToString(), MyType.Media, _docuWareClass, _formId, _companyId, Nothing)
                    ItemStackPanel.Children.Add(selItem)
                Case "video"
                    Dim dataItem As New DataEnum With {
                            .ValueID_Str = mainName
                        }
                    dataItem.ValueName = jPropertyGroup.First("label").ToString()
                    If _items IsNot Nothing Then
                        For Each existingItem As DataEnum In _items.Where(Function(stored) stored.ValueID_Str.Equals(mainName))
                            dataItem.ValueDeleted = True
                            dataItem.ValueName = existingItem.ValueName
                        Next
                    End If
                    Dim selItem As New SelectionItem(dataItem, jPropertyGroup.First("label").ToString(), MyType.Media, _docuWareClass, _formId, _companyId, Nothing)
                    ItemStackPanel.Children.Add(selItem)
                Case "audio"
                    Dim dataItem As New DataEnum With {
                            .ValueID_Str = mainName
                        }
                    dataItem.ValueName = jPropertyGroup.First("label").ToString()
                    If _items IsNot Nothing Then
                        For Each existingItem As DataEnum In _items.Where(Function(stored) stored.ValueID_Str.Equals(mainName))
                            dataItem.ValueDeleted = True
                            dataItem.ValueName = existingItem.ValueName
                        Next
                    End If
                    Dim selItem As New SelectionItem(dataItem, jPropertyGroup.First("label").ToString(), MyType.Media, _docuWareClass, _formId, _companyId, Nothing)
                    ItemStackPanel.Children.Add(selItem)
                ' Adds one entry per image or docusign column. The ID is built as a pattern-like
                ' string: top-level grid "items" with column "Site Photo" gives
                ' "items/items\[.*Site_Photo]".
                Case "configurableGrid", "verticalGrid"
                    For Each gCol As JToken In jPropertyGroup.First("option")("grid_columns").Children()
                        If gCol("type").ToString().Equals("image") Or gCol("type").ToString().Equals("docusign") Then
                            Dim dataItem As New DataEnum With {
                                    .ValueID_Str = mainName & "/" & jPropertyGroup.Name & "\[.*" & gCol("name").ToString().Replace(" ", "_") & "]"
                                }
                            ' The display name keeps the raw column name with its spaces. The
                            ' SelectionItem caption is the grid's label, not the column's.
                            dataItem.ValueName = gCol("name").ToString()
                            If _items IsNot Nothing Then
                                For Each existingItem As DataEnum In _items.Where(Function(stored) stored.ValueID_Str.Equals(dataItem.ValueID_Str))
                                    dataItem.ValueDeleted = True
                                    dataItem.ValueName = existingItem.ValueName
                                Next
                            End If
                            Dim selItem As New SelectionItem(dataItem, jPropertyGroup.First("label").ToString(), MyType.Media, _docuWareClass, _formId, _companyId, Nothing)
                            ItemStackPanel.Children.Add(selItem)
                        End If
                    Next
                ' Loads the subform named by the field synchronously on the UI thread and recurses
                ' with mainName as the prefix. A failed or empty load adds nothing and raises no
                ' message.
                Case "subform"
                    Dim formServiceClient As FormsCreatorSvc.FormsCreationServiceClient = FormsCreatorServiceInstance.GetNewInstance()
                    ' The field's default_value token is converted to Integer to give the subform
                    ' id.
                    Dim formId As Integer = jPropertyGroup.First("default_value")

                    Dim subFormStructure As New FormsCreatorSvc.FormStructureClass With {
                            .ParentFormID = 0, .Security = FormsCreatorServiceConnector.Globals.SecurityData, .FormID = formId, .Active = True, .CompanyID = _companyId,
                            .Method = FormsCreatorSvc.FormMethodForm.LoadForm
                        }
                    Dim res As FormsCreatorSvc.FormStructureReturnClass = formServiceClient.FormsFunctions(subFormStructure)
                    If res IsNot Nothing AndAlso res.Success AndAlso res.Forms IsNot Nothing AndAlso Not String.IsNullOrEmpty(res.Forms.FormData) Then PopulateFormMediaElements(res.Forms.FormData, mainName)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Both button events route here, and Themes.Functions.isClicked decides whether this one
    ''' completes a click. The collection is cleared and refilled, so seeded details whose items are
    ''' left unchecked are dropped.
    ''' </summary>
    Private Sub BtnSave_MouseUp(sender As Object, e As MouseButtonEventArgs) Handles BtnSave.MouseLeftButtonUp, BtnSave.MouseLeftButtonDown
        If Themes.Functions.isClicked(sender, e) Then
            DocuWareDetails.Clear()
            ' The typed loop relies on the panel holding only SelectionItem controls, which is all
            ' this class adds to it.
            For Each selItem As SelectionItem In ItemStackPanel.Children
                ' IsChecked is a nullable Boolean, and Nothing counts as unchecked here.
                If selItem.CheckBoxInclude.IsChecked Then
                    DocuWareDetails.Add(selItem.DocuWareDetails)
                End If
            Next
            ' In WPF, setting DialogResult on a window opened with ShowDialog closes it and
            ' returns this value to the caller.
            DialogResult = True
        End If


    End Sub

    ''' <summary>
    ''' Closes with False and leaves DocuWareDetails as it was before Save.
    ''' </summary>
    Private Sub BtnCancel_MouseUp(sender As Object, e As MouseButtonEventArgs) Handles BtnCancel.MouseLeftButtonUp, BtnCancel.MouseLeftButtonDown
        If Themes.Functions.isClicked(sender, e) Then
            DialogResult = False
        End If

    End Sub
End Class
