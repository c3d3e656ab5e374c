' A two-step wizard for designing a document. In step one the user edits rich text in DocDesign.
' In step two (DocAssign) the same content is shown next to a tree of placeholder tags built from
' the form's JSON structure. The constructor opens two service clients, adds fixed header nodes
' and then one node per form field, and loads any saved XAML document. Subforms are fetched and
' expanded recursively, and database fields are expanded with dataset columns. Next and Previous
' copy the document between the two editors as XAML text. Finish stores the XAML in the shared
' DesignOutput; both Finish and Cancel return to the DocumentDesigns view, remove the breadcrumb
' and close the clients.
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Documents.FormatProviders.Xaml
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Public Class DocumentDesign
    ''' <summary>
    ''' Host area whose Content is swapped back to _documentDesigns when the wizard ends, by Finish
    ''' or by a confirmed Cancel.
    ''' </summary>
    Private ReadOnly _mainContentControl As ContentControl
    Private ReadOnly _breadCrumbStackPanel As StackPanel
    ''' <summary>
    ''' Step-one editor. It is created here, so it exists before the constructor loads the saved
    ''' document into it.
    ''' </summary>
    Public DocDesign As New RichTextBoxControl.DocDesign
    ''' <summary>
    ''' Step-two view. Its RadTreeView receives every header and field node, and its RadRichTextBox
    ''' gets a copy of the step-one document.
    ''' </summary>
    Public DocAssign As New DocumentAssign

    Private ReadOnly _documentDesigns As DocumentDesigns
    ''' <summary>
    ''' Its DocumentOutput is read once in the constructor and overwritten only by Finish, so Cancel
    ''' leaves it unchanged.
    ''' </summary>
    Private ReadOnly _design As DesignOutput
    ''' <summary>
    ''' Cache of assigned datasets, fetched when the first databaseItem field is met. If the call
    ''' does not report Success, it stays Nothing, and the next databaseItem field calls the service
    ''' again.
    ''' </summary>
    Private _dataSetList As ObservableCollection(Of DataSetDetailsClass)
    Private WithEvents formsManagerClient As FormsManagerServiceConnector.FormsManagerSvc.FormsManagerServiceClient
    Private WithEvents newFormsService As FormsCreatorServiceConnector.FormsCreatorSvc.FormsCreationServiceClient
    ''' <summary>
    ''' formStructure is form JSON with "form_id" and "form_fields". If it is null or empty, the
    ''' tree gets only the fixed header nodes.
    ''' </summary>
    Public Sub New(ByVal documentDesigns As DocumentDesigns, ByVal mainContentControl As ContentControl, ByVal breadCrumbStackPanel As StackPanel, ByVal formStructure As String, ByVal design As DesignOutput)
        ' Both clients must exist before FillTree runs, because FillTree calls them for database
        ' items and subforms.
        formsManagerClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance()
        newFormsService = FormsCreatorServiceConnector.FormsCreatorServiceInstance.GetNewInstance()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _mainContentControl = mainContentControl
        _breadCrumbStackPanel = breadCrumbStackPanel
        _documentDesigns = documentDesigns
        _design = design
        ' Must run before FillTree. The header nodes and the "Form Fields" caption are then added
        ' first, and the field nodes follow the caption as root-level siblings, not as its
        ' children.
        FillTreeStarter()


        ' Top-level call: the tree view itself is the parent and the prefix is empty, so tags take
        ' the plain "[(name)(label)]" form.
        FillTree(formStructure, DocAssign.RadTreeView, "")
        Dim xamlProvider As New XamlFormatProvider()
        ' A design that has never been saved has no XAML, and the editor then keeps its initial
        ' document.
        If _design.DocumentOutput IsNot Nothing Then
            DocDesign.RadRichTextBoxExternal.Document = xamlProvider.Import(_design.DocumentOutput)
        End If

        ContenRadTransitionControl.Content = DocDesign

    End Sub
    ''' <summary>
    ''' Adds two colored caption items with no tag and no hand cursor. Between them sit six
    ''' clickable header items. Each of those carries an ItemTag with a bracketed placeholder text,
    ''' a header type and no JSON.
    ''' </summary>
    Private Sub FillTreeStarter()
        Dim Tag As ItemTag
        Dim rtvi As RadTreeViewItem
        rtvi = New RadTreeViewItem
        rtvi.Header = "Header Details"
        rtvi.Foreground = New SolidColorBrush(Colors.White)
        rtvi.Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
        DocAssign.RadTreeView.Items.Add(rtvi)

        Tag = New ItemTag
        Tag.MyJson = Nothing
        Tag.MyTag = "[MetaObject]"
        Tag.MyType = ItemTag.Type.HeaderMeta
        rtvi = New RadTreeViewItem
        rtvi.Tag = Tag
        rtvi.Header = "Meta Data Details"
        rtvi.Cursor = Windows.Input.Cursors.Hand
        DocAssign.RadTreeView.Items.Add(rtvi)

        Tag = New ItemTag
        Tag.MyJson = Nothing
        Tag.MyTag = "[CompletedBy]"
        Tag.MyType = ItemTag.Type.HeaderName
        rtvi = New RadTreeViewItem
        rtvi.Tag = Tag
        rtvi.Header = "Completed By"
        rtvi.Cursor = Windows.Input.Cursors.Hand
        DocAssign.RadTreeView.Items.Add(rtvi)

        Tag = New ItemTag
        Tag.MyJson = Nothing
        Tag.MyTag = "[Location]"
        Tag.MyType = ItemTag.Type.HeaderLocation
        rtvi = New RadTreeViewItem
        rtvi.Tag = Tag
        rtvi.Header = "Location"
        rtvi.Cursor = Windows.Input.Cursors.Hand
        DocAssign.RadTreeView.Items.Add(rtvi)
        Tag = New ItemTag
        Tag.MyJson = Nothing
        Tag.MyTag = "[Department]"
        Tag.MyType = ItemTag.Type.HeaderDepartment
        rtvi = New RadTreeViewItem
        rtvi.Tag = Tag
        rtvi.Header = "Department"
        rtvi.Cursor = Windows.Input.Cursors.Hand
        DocAssign.RadTreeView.Items.Add(rtvi)

        Tag = New ItemTag
        Tag.MyJson = Nothing
        Tag.MyTag = "[DateCompleted]"
        Tag.MyType = ItemTag.Type.HeaderDate
        rtvi = New RadTreeViewItem
        rtvi.Tag = Tag
        rtvi.Header = "Date Completed"
        rtvi.Cursor = Windows.Input.Cursors.Hand
        DocAssign.RadTreeView.Items.Add(rtvi)

        Tag = New ItemTag
        Tag.MyJson = Nothing
        Tag.MyTag = "[FilledFormID]"
        Tag.MyType = ItemTag.Type.HeaderFilledFormID
        rtvi = New RadTreeViewItem
        rtvi.Tag = Tag
        rtvi.Header = "Filled Form ID"
        rtvi.Cursor = Windows.Input.Cursors.Hand
        DocAssign.RadTreeView.Items.Add(rtvi)

        rtvi = New RadTreeViewItem
        rtvi.Header = "Form Fields"
        rtvi.Foreground = New SolidColorBrush(Colors.White)
        rtvi.Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
        DocAssign.RadTreeView.Items.Add(rtvi)

    End Sub
    ''' <summary>
    ''' Adds one node per property under "form_fields" to rootObject. Each node's ItemTag keeps the
    ''' field's JProperty and a placeholder text built from the property name, the prefix and the
    ''' shortened label. Subform fields call this method again under their own node.
    ''' </summary>
    Private Sub FillTree(jSonString As String, rootObject As Object, prefix As String)
        Dim TreeItem As RadTreeViewItem
        Dim Tag As ItemTag
        ' A JSON string that is not valid makes JObject.Parse throw. The exception is not caught
        ' here, so it reaches the caller.
        If Not String.IsNullOrEmpty(jSonString) Then
            Dim JO As JObject
            JO = JObject.Parse(jSonString)
            Dim formid As Integer
            ' Passed as ParentFormID when subform structures are requested below.
            formid = JO.Item("form_id")
            For Each GroupName As Newtonsoft.Json.Linq.JProperty In JO.Item("form_fields").Children()
                TreeItem = New RadTreeViewItem


                TreeItem.Header = GroupName.Value("label").ToString
                Dim sValue As String
                sValue = CStr(GroupName.Value("label"))
                sValue = sValue.Replace(" ", "_")
                ' Worked example: label "Customer Name" becomes "Customer_Name" (13 characters)
                ' and is cut to "Customer_N...". Field "f3" then gets "[(f3)(Customer_N...)]" at
                ' top level, or "[(s1[f3])(Customer_N...)]" under prefix "s1".
                If sValue.Length > 10 Then sValue = sValue.Substring(0, 10) + "..."
                Tag = New ItemTag
                Tag.MyJson = GroupName
                If String.IsNullOrEmpty(prefix) Then
                    Tag.MyTag = "[(" + GroupName.Name + ")(" + sValue + ")]"
                Else
                    Tag.MyTag = "[(" + prefix + "[" + GroupName.Name + "])(" + sValue + ")]"
                End If
                TreeItem.Cursor = Windows.Input.Cursors.Hand
                ' A type string not matched by any branch leaves the node without an icon and
                ' Tag.MyType at its default. Several field types share one ItemTag type:
                ' multiSelectGroup maps to Input, and six media-like types map to Image, so
                ' consumers of the tag cannot tell them apart by MyType.
                If GroupName.First("type") = "formLabel" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Basic/Label.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.Formlabel
                ElseIf GroupName.First("type") = "input" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Basic/TextInput.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.Input
                ElseIf GroupName.First("type") = "multiSelectGroup" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Selection/CheckMark.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.Input
                ElseIf GroupName.First("type") = "textarea" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Basic/Memo.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.TextArea
                ElseIf GroupName.First("type") = "summarynumeric" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Summary/NumberSummary.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.SummaryNumeric
                ElseIf GroupName.First("type") = "summarytext" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Summary/TextSummary.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.SummaryText
                ElseIf GroupName.First("type") = "address" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Address/Address.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.Address
                ElseIf GroupName.First("type") = "document" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Media/doc.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.Document
                ElseIf GroupName.First("type") = "selectGroup" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Selection/Selection.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.SelectGroup
                ElseIf GroupName.First("type") = "checkGroup" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Selection/Check.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.CheckGroup
                ElseIf GroupName.First("type") = "radioGroup" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Selection/Radio.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.RadioGroup
                ElseIf GroupName.First("type") = "dateGroup" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Date/Date.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.DateGroup
                ElseIf GroupName.First("type") = "datetime" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Date/DateTime.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.DateTime
                ElseIf GroupName.First("type") = "time" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Date/Clock.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.Time
                ElseIf GroupName.First("type") = "password" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Advanced/Password.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.Password
                ElseIf GroupName.First("type") = "image" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Media/Photo.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.Image
                ElseIf GroupName.First("type") = "editableImage" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Media/Photo.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.Image
                ElseIf GroupName.First("type") = "docusign" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Media/Sign.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.Image
                ElseIf GroupName.First("type") = "sketch" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Media/Advanced.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.Image
                ElseIf GroupName.First("type") = "video" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Media/Video.png", UriKind.Relative)

                    Tag.MyType = ItemTag.Type.Video
                ElseIf GroupName.First("type") = "audio" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Media/Audio.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.Audio
                ElseIf GroupName.First("type") = "grid" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Address/Address.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.Grid
                ElseIf GroupName.First("type") = "calculator" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Advanced/Calculator.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.Calculator
                ElseIf GroupName.First("type") = "numeric" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Basic/Number.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.Numeric
                ElseIf GroupName.First("type") = "displaytext" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Basic/DisplayText.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.LargeDisplayText
                ElseIf GroupName.First("type") = "currency" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Basic/Currency.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.Currency
                ElseIf GroupName.First("type") = "advancedDrawing" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Media/Advanced.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.Image
                ElseIf GroupName.First("type") = "additionalPhoto" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Media/Photo.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.Image
                ElseIf GroupName.First("type") = "configurableGrid" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Advanced/Configurable Grid.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.ConfigurableGrid
                ElseIf GroupName.First("type") = "verticalGrid" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Advanced/Configurable Grid.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.verticalGrid
                ElseIf GroupName.First("type") = "lookupDropdown" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Advanced/Lookup.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.LookUpDropDown
                ElseIf GroupName.First("type") = "databaseItem" Then
                    ' Unlike the other icons, this one loads from the application's startup folder
                    ' on disk, not from a relative resource Uri.
                    TreeItem.DefaultImageSrc = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Advanced\Database.png"))
                    Tag.MyType = ItemTag.Type.DatabaseItem


                    Dim dataBaseId As Integer
                    ' The field's "DatabaseID" is matched against DataTableID across all assigned
                    ' datasets.
                    dataBaseId = GroupName.Value("DatabaseID")
                    If _dataSetList Is Nothing Then
                        Dim results As DataSetListResults
                        results = formsManagerClient.GetAssignedDataSets(FormsManagerServiceConnector.Globals.SecurityData)
                        ' Only the Success check and assignment are inside this Try. An exception
                        ' thrown by GetAssignedDataSets itself is not caught here.
                        Try
                            If results.Success Then
                                _dataSetList = results.DataSetList
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                    ' Every dataset is searched. If more than one has a table with this ID, the
                    ' columns of each matching table are added as children.
                    If _dataSetList IsNot Nothing AndAlso _dataSetList.Count > 0 Then
                        For Each myResultsList As DataSetDetailsClass In _dataSetList
                            Dim myDataTable As DataTableDetailsClass
                            myDataTable = myResultsList.DataTablesList.Where(Function(myList) myList.DataTableID = dataBaseId).FirstOrDefault()

                            If myDataTable IsNot Nothing Then

                                Dim childDbnode As RadTreeViewItem
                                For Each myCustomItem As ColumnHeaderClass In myDataTable.DataTableHeaders
                                    childDbnode = New RadTreeViewItem
                                    childDbnode.DefaultImageSrc = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Advanced\Database.png"))
                                    childDbnode.Header = myCustomItem.ColumnHeader
                                    Dim columnValue As String
                                    columnValue = myCustomItem.ColumnHeader
                                    columnValue = columnValue.Replace(" ", "_")
                                    If columnValue.Length > 10 Then columnValue = columnValue.Substring(0, 10) + "..."
                                    Dim custTag As New ItemTag
                                    custTag.MyType = ItemTag.Type.DatabaseColumn
                                    ' Column tags use only the field name, never the subform
                                    ' prefix. Example: field "f5", ColumnID 12, header "Unit
                                    ' Price" gives "Unit_Price" (exactly 10 characters, so not
                                    ' cut) and "[(f5)(12)(Unit_Price)]".
                                    custTag.MyTag = "[(" + GroupName.Name + ")(" + CStr(myCustomItem.ColumnID) + ")(" + columnValue + ")]"

                                    Dim columnTag As ItemTag
                                    columnTag = custTag
                                    childDbnode.Tag = columnTag
                                    TreeItem.Items.Add(childDbnode)
                                Next

                            End If

                        Next


                    End If



                ElseIf GroupName.First("type") = "subform" Then
                    TreeItem.DefaultImageSrc = New Uri("/Images/Creator/Basic/Subform.png", UriKind.Relative)
                    Tag.MyType = ItemTag.Type.Subform
                    ' The child form ID comes from the "tab_id" entry of the field's "option"
                    ' object. Val returns 0 for text that is not numeric, and newID also stays 0
                    ' if "tab_id" is missing.
                    Dim newID As Integer = 0
                    For Each data As Newtonsoft.Json.Linq.JProperty In GroupName.Value("option")
                        If data.Name = "tab_id" Then
                            Dim sData As String = data.Value.ToString
                            newID = Val(sData)
                        End If
                    Next

                    ' Requests the latest structure of the child form, with the current form as
                    ' parent. The call is synchronous and is made once per subform field,
                    ' including subforms nested inside subforms.
                    Dim str As FormStructureClass = New FormStructureClass With {
                        .Method = FormsCreatorServiceConnector.FormsCreatorSvc.FormMethodForm.FillItemsByFormId_LatestForm,
                        .ParentFormID = formid,
                        .Security = FormsCreatorServiceConnector.Globals.SecurityData,
                        .FormID = newID,
                        .Active = True,
                        .CompanyId = Globals.CompanyId
                    }
                    Dim myFormStructure As FormStructureReturnClass
                    myFormStructure = newFormsService.FormsFunctions(str)
                    Dim NewPrefix As String = ""
                    If String.IsNullOrEmpty(prefix) Then
                        NewPrefix = GroupName.Name
                    Else
                        ' Prefixes nest with brackets. A subform "s2" inside subform "s1" gives
                        ' "s1[s2]", so its field "f1" is tagged "[(s1[s2][f1])(...)]".
                        NewPrefix = prefix + "[" + GroupName.Name + "]"
                    End If
                    ' Child fields are added under this subform's node, not under the tree root.
                    FillTree(myFormStructure.Forms.FormData, TreeItem, NewPrefix)

                    TreeItem.Tag = ""
                End If
                TreeItem.Tag = Tag
                ' rootObject is the RadTreeView for top-level fields and the parent subform's item
                ' during recursion.
                If TypeOf (rootObject) Is RadTreeView Then
                    CType(rootObject, RadTreeView).Items.Add(TreeItem)
                Else
                    CType(rootObject, RadTreeViewItem).Items.Add(TreeItem)
                End If


            Next


        End If
    End Sub

    ''' <summary>
    ''' Exit needs a Yes answer. Answering No keeps the wizard open with its edits. On Yes,
    ''' DesignOutput is not updated.
    ''' </summary>
    Private Sub BtnCancel_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles BtnCancel.MouseLeftButtonUp

        If MsgBox("Are you sure you want to exit without saving?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Exit") = MsgBoxResult.Yes Then
            _mainContentControl.Content = _documentDesigns
            Globals.RemoveBreadCrumb(_breadCrumbStackPanel)
            CloseClients()
        End If
    End Sub

    ''' <summary>
    ''' Close throws on a faulted channel, so Abort is the fallback. Each client is handled
    ''' separately, so a failure on the first still lets the second be shut down.
    ''' </summary>
    Private Sub CloseClients()
        Try
            formsManagerClient.Close()
        Catch ex As Exception
            formsManagerClient.Abort()
        End Try
        Try
            newFormsService.Close()
        Catch ex As Exception
            newFormsService.Abort()
        End Try
    End Sub

    ''' <summary>
    ''' One button serves as both Next and Finish. The editor currently shown decides which action
    ''' runs.
    ''' </summary>
    Private Sub BtnNext_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles BtnNext.MouseLeftButtonUp
        If ContenRadTransitionControl.Content Is DocDesign Then
            HeaderTextBlock.Text = "Document Design - Part 2"
            Dim xamlProvider As New XamlFormatProvider()
            ' Exporting to XAML and importing again gives step two its own document with step
            ' one's current content. Later edits in step two reach DocDesign only when Previous
            ' copies them back.
            Dim xaml As String = xamlProvider.Export(DocDesign.RadRichTextBoxExternal.Document)
            DocAssign.RadRichTextBox.Document = xamlProvider.Import(xaml)
            ContenRadTransitionControl.Content = DocAssign
            SlideAndZoomTransition.SlideDirection = FlowDirection.RightToLeft
            BtnPrevious.Visibility = Visibility.Visible
            NextTextBlock.Text = "Finish"
        Else
            Dim xamlProvider As New XamlFormatProvider()
            ' The saved output comes from the step-two editor. Edits made in step one were already
            ' copied into it when the user moved forward.
            _design.DocumentOutput = xamlProvider.Export(DocAssign.RadRichTextBox.Document)
            _mainContentControl.Content = _documentDesigns
            Globals.RemoveBreadCrumb(_breadCrumbStackPanel)
            CloseClients()
        End If

    End Sub

    ''' <summary>
    ''' Copies step-two edits back into the step-one editor the same way, then restores the "Next"
    ''' label and hides this button.
    ''' </summary>
    Private Sub BtnPrevious_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles BtnPrevious.MouseLeftButtonUp
        HeaderTextBlock.Text = "Document Design - Part 1"
        Dim xamlProvider As New XamlFormatProvider()
        Dim xaml As String = xamlProvider.Export(DocAssign.RadRichTextBox.Document)
        DocDesign.RadRichTextBoxExternal.Document = xamlProvider.Import(xaml)
        ContenRadTransitionControl.Content = DocDesign
        SlideAndZoomTransition.SlideDirection = FlowDirection.LeftToRight
        NextTextBlock.Text = "Next"
        BtnPrevious.Visibility = Visibility.Collapsed
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As Input.MouseEventArgs) Handles BtnCancel.MouseEnter
        ' The sender is cast to Border, so these handlers assume the buttons are Border elements.
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As Input.MouseEventArgs) Handles BtnCancel.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    Private Sub LogonButton_MouseEnter(sender As Object, e As Input.MouseEventArgs) Handles BtnNext.MouseEnter, BtnPrevious.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As Input.MouseEventArgs) Handles BtnNext.MouseLeave, BtnPrevious.MouseLeave
        ' Restores the same blue used for the tree's caption items.
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub
End Class
