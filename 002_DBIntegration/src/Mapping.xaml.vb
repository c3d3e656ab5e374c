' Hosts the screen that maps one form structure's fields onto database tables and saves that map
' together with a trigger status. Loading builds a tree of header pseudo-fields and form fields,
' recursing into subforms and expanding linked data tables into columns, then requests the saved
' map asynchronously and loads the selectable form statuses. Each saved or new mapping becomes a
' MapControl in stkMapList whose MappingUpdated event rebuilds the flattened summary grid, tree
' items can be dragged out as "FormItem" data, and GetFormField resolves a stored field ID back to
' its tree item. Saving validates everything, sends the StructureMap field through the integration
' service, then records the structure link and trigger status.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Threading
Imports DBIntegration.DBIntegrationSvc
Imports FormsCreatorServiceConnector
Imports Newtonsoft.Json.Linq
Imports Telerik.Windows.Controls

Public Class Mapping
    Inherits UserControl

    ''' <summary>
    ''' The map being edited; it starts empty, is replaced by the loaded map in
    ''' GetMappingsCompleted, new mappings are appended to its MappingsList, and SetMappings sends
    ''' it whole.
    ''' </summary>
    Dim StructureMap As New StructureMap
    Public Property FrmRelationships As Relationships
    ''' <summary>
    ''' Flattened rows of every field mapping across all MapControls, rebuilt by UpdateCompleteMap
    ''' and bound to grdCompleteMapping.
    ''' </summary>
    Public FieldMapList As New List(Of CompleteMapping)
    Public Property SaveOrderList As List(Of String)
    ''' <summary>
    ''' Declared WithEvents so DBIntegrationService_GetMappingsCompleted receives the result of
    ''' GetMappingsAsync.
    ''' </summary>
    Private WithEvents DBIntegrationService As DBIntegrationSvc.DBIntegrationServiceClient = Globals.NewServiceInstance
    Dim parentObj As Object
    Dim breadCrumbObj As StackPanel
    Private WithEvents newFormsService As FormsCreatorSvc.FormsCreationServiceClient = FormsCreatorServiceConnector.FormsCreatorServiceInstance.GetNewInstance

    Private FormsManagerService As FormsManagerServiceConnector.FormsManagerSvc.FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance
    Dim structureID As Integer
    Dim triggerID As Integer
    ''' <summary>
    ''' Active filled-form statuses for the company, cached by GetFormStatuses and read by
    ''' GetFormStatusColour and PopulateFormStatusCombo.
    ''' </summary>
    Dim FormStatuses As New List(Of FormsManagerServiceConnector.FormsManagerSvc.FilledFormStatus)
    Sub New(ByVal formStructureID As Integer, ByVal companyID As Integer, ByVal breadcrumb As StackPanel, ByVal _Parent As Object)
        'Make a new Mapping object

        ' This call is required by the designer.
        InitializeComponent()
        myBusyIndicator.IsBusy = True
        SecurityClass.FormCreatorCompanyID = companyID
        structureID = formStructureID

        parentObj = _Parent
        breadCrumbObj = breadcrumb
        ' Dispatcher.Invoke is synchronous, so LoadForm has run before the constructor returns;
        ' Background priority lets higher-priority queued dispatcher work, including rendering,
        ' run first.
        Application.Current.Dispatcher.Invoke(DispatcherPriority.Background, New Action(AddressOf LoadForm))
    End Sub


    ''' <summary>
    ''' Runs synchronously; only when the status query returns a collection are the cache, the
    ''' current trigger link and the combo refreshed.
    ''' </summary>
    Private Sub GetFormStatuses()
        Dim newRequest As New FormsManagerServiceConnector.FormsManagerSvc.FilledFormStatus With {.CompanyID = SecurityClass.FormCreatorCompanyID, .Active = True, .SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData}
        Dim results As ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FilledFormStatusResult) = FormsManagerService.FilledFormStatusSelect(newRequest)
        If results IsNot Nothing Then
            FormStatuses.Clear()
            For FillCount As Integer = 0 To results.Count - 1
                FormStatuses.Add(results(FillCount).FilledFormStatusDetails)
            Next
            Dim result As FormsManagerServiceConnector.FormsManagerSvc.DataIntegerResults
            result = FormsManagerService.GetIntegrationTriggerLink(structureID, FormsManagerServiceConnector.Globals.SecurityData)
            ' If the trigger lookup fails, triggerID keeps its previous value (0 on first load),
            ' so no status is preselected.
            If result.Success = True Then
                triggerID = result.DataResult
            End If
            PopulateFormStatusCombo()
        End If
    End Sub

    ''' <summary>
    ''' Linear search by status ID; the colour is built opaque from the status's red, green and blue
    ''' values, and with no match the function ends without a Return and yields the default Color.
    ''' </summary>
    Private Function GetFormStatusColour(StatusID As Integer) As Color
        For Each thisItem In FormStatuses
            If StatusID = thisItem.FrmFilledStatusID Then
                Dim newColor As New Color
                newColor.R = CType(thisItem.StatusColor.Red, Byte)
                newColor.G = CType(thisItem.StatusColor.Green, Byte)
                newColor.B = CType(thisItem.StatusColor.Blue, Byte)
                newColor.A = CType(255, Byte)
                Return newColor
            End If
        Next
    End Function
    ''' <summary>
    ''' Picks readable text for a coloured background by weighted brightness; for example (200, 50,
    ''' 50) gives (59800 + 29350 + 5700) / 1000 = 94.85, stored as 95, which is below 128 so the
    ''' text is white.
    ''' </summary>
    Private Function ReturnStatusTextColour(ByVal thisColor As Color) As Color
        ' Byte channels widen to Integer when multiplied by the Integer literals, so the products
        ' cannot overflow a Byte.
        Dim total As Integer = (thisColor.R * 299 + thisColor.G * 587 + thisColor.B * 114) / 1000
        Dim retColor As New Color
        If total < 128 Then
            retColor = System.Windows.Media.Colors.White
        Else
            retColor = System.Windows.Media.Colors.Black
        End If
        Return retColor
    End Function
    Private Sub PopulateFormStatusCombo()

        ' Cleared first so repeated calls from GetFormStatuses do not duplicate entries.
        cboTrigger.Items.Clear()
        If FormStatuses.Count > 0 Then
            Dim emptyItemBorder As New Border
            ' The blank first item carries Tag 0, so choosing it sets triggerID to 0 and no status
            ' is linked.
            Dim emptyItem As New RadComboBoxItem With {.Cursor = Cursors.Hand, .Tag = 0, .Content = emptyItemBorder}
            cboTrigger.Items.Add(emptyItem)
            For Each thisItem In FormStatuses
                Dim comboItem As New RadComboBoxItem With {.Cursor = Cursors.Hand}
                Dim thisColor As Color = GetFormStatusColour(thisItem.FrmFilledStatusID)
                Dim textColor As Color = ReturnStatusTextColour(thisColor)
                Dim itemBorder As New Border With {.Background = New SolidColorBrush(thisColor), .Margin = New Thickness(1)}
                Dim itemText As New TextBlock With {.Text = thisItem.StatusName, .Foreground = New SolidColorBrush(textColor), .HorizontalAlignment = HorizontalAlignment.Left, .Margin = New Thickness(5)}
                itemBorder.Child = itemText
                comboItem.Content = itemBorder
                ' The Tag holds the status ID that cboTrigger_SelectionChanged copies into
                ' triggerID and SaveData sends as the trigger.
                comboItem.Tag = thisItem.FrmFilledStatusID
                cboTrigger.Items.Add(comboItem)
                ' Preselects the stored trigger and paints the closed combo with that status's
                ' colour.
                If triggerID = thisItem.FrmFilledStatusID Then
                    cboTrigger.SelectedItem = comboItem
                    cboTrigger.Background = CType(CType(cboTrigger.SelectedItem, RadComboBoxItem).Content, Border).Background
                    cboTrigger.BorderBrush = CType(CType(cboTrigger.SelectedItem, RadComboBoxItem).Content, Border).Background

                End If
            Next
        End If
    End Sub
    Private Sub cboTrigger_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cboTrigger.SelectionChanged
        If cboTrigger.SelectedItem IsNot Nothing Then
            Dim selItem As RadComboBoxItem = cboTrigger.SelectedItem
            ' Tag is an Object, so this comparison with the Integer triggerID is late-bound;
            ' reselecting the current status leaves the colours untouched.
            If selItem.Tag <> triggerID Then
                triggerID = selItem.Tag
                cboTrigger.Background = CType(CType(cboTrigger.SelectedItem, RadComboBoxItem).Content, Border).Background
                cboTrigger.BorderBrush = CType(CType(cboTrigger.SelectedItem, RadComboBoxItem).Content, Border).Background
            End If
        End If
    End Sub

    Private Sub LoadForm()
        myBusyIndicator.IsBusy = True
        ' Hover handlers are attached in code rather than markup, one blue pair per action button
        ' and a grey pair for Cancel.
        AddHandler btnNew.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler btnNew.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave
        AddHandler btnError.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler btnError.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave
        AddHandler btnSave.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler btnSave.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave
        AddHandler BtnSaveForm.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler BtnSaveForm.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave
        AddHandler BtnCancel.MouseEnter, AddressOf Themes.Functions.GreyButton_MouseEnter
        AddHandler BtnCancel.MouseLeave, AddressOf Themes.Functions.GreyButton_MouseLeave
        Try
            ' The tree is cleared and rebuilt synchronously before the asynchronous mapping
            ' request starts, so the tree GetFormField searches is complete before any mapping
            ' controls exist.
            treeFormStructure.Items.Clear()
            FillTreeStarter()

            Dim result As FormsCreatorSvc.FormStructureReturnClass = GetFormStructure(structureID, 0)
            ' Top-level call: empty prefixes make top-level field IDs plain JSON property names.
            FillTree(result.Forms.FormData, treeFormStructure, "", "")

            Dim security As DBIntegrationSvc.SecurityClass = SecurityClass.GetSecurity
            DBIntegrationService.GetMappingsAsync(structureID, security)
            GetFormStatuses()

        Catch ex As Exception
            Themes.ToastMessage.ShowErrorToast("An Error Occured Loading Mappings", ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Adds the fixed header section: a coloured "Header Details" label row, pseudo-fields for
    ''' instance and completion metadata, then the "Form Fields" label row under which FillTree
    ''' appends the real fields.
    ''' </summary>
    Private Sub FillTreeStarter()
        Dim thisTreeItem As New RadTreeViewItem
        thisTreeItem.Header = "Header Details"
        thisTreeItem.Foreground = New SolidColorBrush(Colors.White)
        thisTreeItem.Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
        ' Label rows carry IDs "-10" and "-11" so GetFormField's Tag.MyTagId lookups still work on
        ' every top-level item.
        thisTreeItem.Tag = New FormStructureData.ItemTag With {.MyTagId = "-10"}
        treeFormStructure.Items.Add(thisTreeItem)
        Dim myJsonString As String = ""
        ' Each pseudo-field gets a bracketed token as MyTag, a fixed MyTagId and a minimal JSON
        ' property shaped like a real form field, so it can be handled like any other tree item.
        Dim thisTag As New FormStructureData.ItemTag : thisTag.MyTag = "[InstanceName]" : thisTag.MyType = FormStructureData.TagItemType.HeaderMeta : thisTag.MyTagId = "-1" : myJsonString = "{""label"": ""Instance Name"",""order"": ""0"",""type"": ""input"",""ref"": ""#""}" : thisTag.MyJson = New JProperty("0", JObject.Parse(myJsonString))
        thisTreeItem = New RadTreeViewItem With {.Tag = thisTag, .Header = "Instance Name", .Cursor = Cursors.Hand}
        treeFormStructure.Items.Add(thisTreeItem)

        myJsonString = ""
        Dim thisTagID As New FormStructureData.ItemTag : thisTagID.MyTag = "[InstanceID]" : thisTagID.MyType = FormStructureData.TagItemType.HeaderMetaId : thisTagID.MyTagId = "-4" : myJsonString = "{""label"": ""Instance ID"",""order"": ""0"",""type"": ""input"",""ref"": ""#""}" : thisTagID.MyJson = New JProperty("0", JObject.Parse(myJsonString))
        Dim thisTreeIdItem As New RadTreeViewItem With {.Tag = thisTagID, .Header = "Instance ID", .Cursor = Cursors.Hand}
        treeFormStructure.Items.Add(thisTreeIdItem)
        myJsonString = ""
        Dim thisTagFormID As New FormStructureData.ItemTag : thisTagFormID.MyTag = "[FilledFormID]" : thisTagFormID.MyType = FormStructureData.TagItemType.FormId : thisTagFormID.MyTagId = "-5" : myJsonString = "{""label"": ""Filled Form ID"",""order"": ""0"",""type"": ""input"",""ref"": ""#""}" : thisTagFormID.MyJson = New JProperty("0", JObject.Parse(myJsonString))
        Dim thisTreeFormIDItem As New RadTreeViewItem With {.Tag = thisTagFormID, .Header = "Filled Form ID", .Cursor = Cursors.Hand}
        treeFormStructure.Items.Add(thisTreeFormIDItem)
        myJsonString = ""
        Dim thisTagBy As New FormStructureData.ItemTag : thisTagBy.MyTag = "[CompletedBy]" : thisTagBy.MyType = FormStructureData.TagItemType.HeaderName : thisTagBy.MyTagId = "-2" : myJsonString = "{""label"": ""Username"",""order"": ""0"",""type"": ""input"",""ref"": ""#""}" : thisTagBy.MyJson = New JProperty("0", JObject.Parse(myJsonString))
        Dim thisTreeCompletedBy As New RadTreeViewItem With {.Tag = thisTagBy, .Header = "Completed By", .Cursor = Cursors.Hand}
        treeFormStructure.Items.Add(thisTreeCompletedBy)
        myJsonString = ""
        Dim thisTagDate As New FormStructureData.ItemTag : thisTagDate.MyTag = "[DateCompleted]" : thisTagDate.MyType = FormStructureData.TagItemType.HeaderDate : thisTagDate.MyTagId = "-3" : myJsonString = "{""label"": ""Date Completed"",""order"": ""0"",""type"": ""input"",""ref"": ""#""}" : thisTagDate.MyJson = New JProperty("0", JObject.Parse(myJsonString))
        Dim thisTreeDateCompleted As New RadTreeViewItem With {.Tag = thisTagDate, .Header = "Date Completed", .Cursor = Cursors.Hand}
        treeFormStructure.Items.Add(thisTreeDateCompleted)
        myJsonString = ""
        ' Time and Location use text IDs rather than negative numbers, and their items use the
        ' HeaderDate type.
        Dim thisTagTime As New FormStructureData.ItemTag : thisTagTime.MyTag = "[Time]" : thisTagTime.MyType = FormStructureData.TagItemType.HeaderDate : thisTagTime.MyTagId = "Time" : myJsonString = "{""label"": ""Time Completed"",""order"": ""0"",""type"": ""input"",""ref"": ""#""}" : thisTagTime.MyJson = New JProperty("0", JObject.Parse(myJsonString))
        Dim thisTreeTimeCompleted As New RadTreeViewItem With {.Tag = thisTagTime, .Header = "Time", .Cursor = Cursors.Hand}
        treeFormStructure.Items.Add(thisTreeTimeCompleted)
        myJsonString = ""
        Dim thisTagLocation As New FormStructureData.ItemTag : thisTagLocation.MyTag = "[Location]" : thisTagLocation.MyType = FormStructureData.TagItemType.HeaderDate : thisTagLocation.MyTagId = "Location" : myJsonString = "{""label"": ""Date Completed"",""order"": ""0"",""type"": ""input"",""ref"": ""#""}" : thisTagLocation.MyJson = New JProperty("0", JObject.Parse(myJsonString))
        Dim thisTreeLocCompleted As New RadTreeViewItem With {.Tag = thisTagLocation, .Header = "Location", .Cursor = Cursors.Hand}
        treeFormStructure.Items.Add(thisTreeLocCompleted)
        Dim thisFieldFormTreeItem As New RadTreeViewItem
        thisFieldFormTreeItem.Header = "Form Fields"
        thisFieldFormTreeItem.Foreground = New SolidColorBrush(Colors.White)
        thisFieldFormTreeItem.Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
        thisFieldFormTreeItem.Tag = New FormStructureData.ItemTag With {.MyTagId = "-11"}
        treeFormStructure.Items.Add(thisFieldFormTreeItem)
    End Sub
    ''' <summary>
    ''' Wired to both MouseDown and MouseUp; the action runs only when Themes.Functions.isClicked
    ''' reports a click.
    ''' </summary>
    Private Sub btnNew_Click(sender As Object, e As MouseButtonEventArgs) Handles btnNew.MouseDown, btnNew.MouseUp
        If Themes.Functions.isClicked(sender, e) = True Then
            Dim newMap As New StructureMap.Mappings
            Dim newControl As New MapControl(newMap, Me)
            AddHandler newControl.MappingUpdated, AddressOf UpdateCompleteMap
            stkMapList.Children.Add(newControl)
            ' The new control's save order starts at the last entry in its list;
            ' UpdateSaveOrder(-1) then refreshes every control's order list to include the added
            ' control.
            newControl.cboSaveOrder.SelectedIndex = newControl.cboSaveOrder.Items.Count - 1
            StructureMap.MappingsList.Add(newMap)
            UpdateSaveOrder(-1)
        End If
    End Sub
    ''' <summary>
    ''' The mapping leaves both the data list and the screen before renumbering, so UpdateSaveOrder
    ''' counts only the remaining controls; ByRef lets the caller's reference be cleared.
    ''' </summary>
    Public Sub RemoveMapping(ByRef mapping As MapControl)
        StructureMap.MappingsList.Remove(mapping.CurrentMapping)
        stkMapList.Children.Remove(mapping)
        ' The removed control's own selected order is read here, after it left the panel, to tell
        ' UpdateSaveOrder which slot disappeared.
        UpdateSaveOrder(mapping.cboSaveOrder.SelectedIndex)
        mapping = Nothing
    End Sub
    ''' <summary>
    ''' Rebuilds the shared order list ("Please Select..." then 1..N) and shifts selections after a
    ''' removal; with orders 1, 2, 3 and the control at order 2 removed, removedIndex is 2 and the
    ''' control at 3 moves to 2.
    ''' </summary>
    Private Sub UpdateSaveOrder(ByVal removedIndex As Integer)
        Dim orderList As New List(Of String)
        orderList.Add("Please Select...")
        For i = 0 To stkMapList.Children.Count - 1
            orderList.Add(i + 1)
        Next
        For Each thisMapControl As MapControl In stkMapList.Children
            ' removedIndex -1 means a control was added: any control without an order is pinned to
            ' the placeholder at index 0.
            If removedIndex = -1 And thisMapControl.cboSaveOrder.SelectedIndex <= 0 Then
                thisMapControl.cboSaveOrder.SelectedIndex = 0
            ElseIf removedIndex > 0 And thisMapControl.cboSaveOrder.SelectedIndex >= removedIndex Then
                thisMapControl.cboSaveOrder.SelectedIndex -= 1
            End If
            ' All controls share one new list instance, assigned after their indices are adjusted.
            thisMapControl.cboSaveOrder.ItemsSource = orderList
        Next
    End Sub
#Region "Form Structure"
    ''' <summary>
    ''' Adds one tree item per entry in form_fields to rootObject, which is the RadTreeView on the
    ''' first call and a subform's RadTreeViewItem when recursing.
    ''' </summary>
    Private Sub FillTree(ByVal jSonString As String, ByVal rootObject As Object, ByVal prefix As String, ByVal cleanPrefix As String)
        If Not String.IsNullOrEmpty(jSonString) Then
            Dim formJson As JObject = JObject.Parse(jSonString)
            ' The form's ID is passed as the parent ID when fetching any subform structure below
            ' it.
            Dim formID As Integer = CType(formJson("form_id"), Integer)
            For Each p As JProperty In formJson("form_fields").Children

                Dim TreeItem As New RadTreeViewItem
                TreeItem.Header = p.Value("label").ToString
                ' MyTag is the readable path with spaces in headers replaced by underscores, e.g.
                ' "My_Subform > Field_Name".
                Dim thisHeader As String = TreeItem.Header.Replace(" ", "_")
                Dim thisTag As New FormStructureData.ItemTag With {.MyJson = p}
                If Not String.IsNullOrEmpty(cleanPrefix) Then thisTag.MyTag = cleanPrefix & " > "
                thisTag.MyTag &= thisHeader
                ' MyTagId nests child IDs in brackets: field "f2" inside subform "f1" becomes
                ' "f1[f2]", and a further level gives "f1[f2][f3]"; GetFormField relies on this
                ' shape.
                If String.IsNullOrEmpty(prefix) Then
                    thisTag.MyTagId = p.Name
                Else
                    thisTag.MyTagId = prefix & "[" & p.Name & "]"
                End If
                TreeItem.Cursor = Cursors.Hand
                ' The field's JSON "type" value selects its item type, which sets enabled state,
                ' icon and tag type.
                Dim thisType As FormStructureData.ItemTypes = FormStructureData.FindItemTypeByName(p.First("type"))
                TreeItem.IsEnabled = thisType.CanMap
                If thisType IsNot Nothing Then
                    TreeItem.DefaultImageSrc = thisType.TypeIcon
                    thisTag.MyType = thisType.TypeTag
                    If thisType.TypeName = "subform" Then
                        Dim subType As Integer = 0
                        ' Walks the subform's option properties for tab_id, the structure to load;
                        ' Val yields 0 when the value is not numeric.
                        For Each subP As JProperty In CType(p.Value("option"), IEnumerable(Of JToken))
                            If subP.Name = "tab_id" Then
                                subType = Val(subP.Value.ToString)
                            End If
                        Next
                        Dim thisResult As FormsCreatorSvc.FormStructureReturnClass = GetFormStructure(subType, formID)
                        If Not String.IsNullOrWhiteSpace(thisResult.Forms.FormData) Then
                            ' Recurses with this item as the root, so subform fields nest beneath
                            ' it and inherit its ID and path as prefixes.
                            FillTree(thisResult.Forms.FormData, TreeItem, thisTag.MyTagId, thisTag.MyTag)
                        End If
                        TreeItem.Tag = ""
                    ElseIf thisType.TypeName = "databaseItem" Then
                        ' A database item expands into one child per column header of its linked
                        ' data table; nothing is added when the lookup fails.
                        Dim tableResults As FormsManagerServiceConnector.FormsManagerSvc.DataTableResults = FormsManagerService.GetDataTableData(CType(p.Value("DatabaseID"), Integer), Now, False, FormsManagerServiceConnector.Globals.SecurityData)
                        If tableResults.Success = True Then
                            For Each thisField In tableResults.DataTableDetails.DataTableHeaders
                                Dim TreeSubItem As New RadTreeViewItem
                                Dim thisSubTag As New FormStructureData.ItemTag

                                TreeSubItem.Header = thisField.ColumnHeader
                                TreeSubItem.Cursor = Cursors.Hand
                                TreeSubItem.IsEnabled = thisType.CanMap
                                Dim thisSubType As FormStructureData.ItemTypes = FormStructureData.FindItemTypeByName("input")
                                If thisSubType IsNot Nothing Then
                                    TreeSubItem.DefaultImageSrc = thisSubType.TypeIcon
                                    thisSubTag.MyType = thisSubType.TypeTag
                                End If
                                ' Column IDs are appended after "|", e.g. "f7|12" or "f1[f2]|12",
                                ' which GetFormField splits on to find the parent item.
                                thisSubTag.MyTagId = thisTag.MyTagId & "|" & thisField.ColumnID
                                thisSubTag.MyTag = thisTag.MyTag & " > " & thisField.ColumnHeader
                                Dim thisJObject As New JObject
                                thisJObject.Add(New JProperty("type", thisField.ColumnType.ToString))
                                ' Columns carry a minimal JSON property holding only the column
                                ' type, as they have no form-field definition of their own.
                                thisSubTag.MyJson = New JProperty("container", thisJObject)
                                TreeSubItem.Tag = thisSubTag
                                TreeItem.Items.Add(TreeSubItem)
                            Next
                        End If
                    End If
                    ' Only items whose type was found are tagged and added, so fields of unknown
                    ' type are left out of the tree.
                    TreeItem.Tag = thisTag
                    If TypeOf rootObject Is RadTreeView Then
                        CType(rootObject, RadTreeView).Items.Add(TreeItem)
                    Else
                        CType(rootObject, RadTreeViewItem).Items.Add(TreeItem)
                    End If

                End If

            Next
        End If
    End Sub
    ''' <summary>
    ''' Fetches a form structure's JSON through the form-creation service; parentFormID is 0 for the
    ''' top-level structure and the parent form's ID for subforms.
    ''' </summary>
    Private Function GetFormStructure(ByVal formID As Integer, ByVal parentFormID As Integer) As FormsCreatorSvc.FormStructureReturnClass
        Dim searchCriteria As New FormsCreatorSvc.FormStructureClass With {.Method = FormsCreatorSvc.FormMethodForm.FormStructure, .ParentFormID = parentFormID, .Security = FormsCreatorServiceConnector.Globals.SecurityData, .FormID = formID, .Active = True, .CompanyID = SecurityClass.FormCreatorCompanyID}
        Dim result As FormsCreatorSvc.FormStructureReturnClass = newFormsService.FormsFunctions(searchCriteria)
        Return result
    End Function
#End Region
    ''' <summary>
    ''' Mouse position at the last left-button press, compared against in MouseMove to tell a drag
    ''' from a click.
    ''' </summary>
    Private startPoint As Point
    ''' <summary>
    ''' Starts a drag of the selected tree item, not necessarily the one under the cursor, once the
    ''' button is held and the pointer has moved beyond the system drag thresholds from startPoint.
    ''' </summary>
    Private Sub treeFormStructure_MouseMove(sender As Object, e As MouseEventArgs) Handles treeFormStructure.MouseMove
        If treeFormStructure.SelectedItem IsNot Nothing Then
            If e.LeftButton = MouseButtonState.Pressed Then
                Dim position As Point = e.GetPosition(Nothing)
                Dim diff As Vector = startPoint - position
                If Math.Abs(diff.X) > SystemParameters.MinimumHorizontalDragDistance Or Math.Abs(diff.Y) > SystemParameters.MinimumVerticalDragDistance Then
                    Dim data As DataObject = New DataObject("FormItem", treeFormStructure.SelectedItem)
                    ' DoDragDrop blocks until the drop finishes or is cancelled; receivers read
                    ' the item under the "FormItem" format.
                    DragDrop.DoDragDrop(sender, data, DragDropEffects.Move)
                End If
            End If
        End If
    End Sub

    Private Sub treeFormStructure_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs) Handles treeFormStructure.MouseLeftButtonDown
        startPoint = e.GetPosition(Nothing)
    End Sub
    ''' <summary>
    ''' Rebuilds the summary from scratch on each MappingUpdated event, keeping only field rows with
    ''' a form field ID, and asks the Relationships window, if open, to refresh each mapping's
    ''' summary.
    ''' </summary>
    Private Sub UpdateCompleteMap()
        FieldMapList = New List(Of CompleteMapping)
        For Each thisMapControl As MapControl In stkMapList.Children
            For Each fieldMap In thisMapControl.FieldMapList.Where(Function(myList) Not String.IsNullOrWhiteSpace(myList.formFieldID)).ToList

                Dim newMap As New CompleteMapping
                newMap.mapReference = thisMapControl.txtStructureReference.Text
                newMap.dbTableName = thisMapControl.cboTable.SelectedItem
                newMap.dbFieldName = fieldMap.dbFieldName
                newMap.formFieldMap = fieldMap.formFieldMap
                newMap.isRelationship = fieldMap.isRelationship
                FieldMapList.Add(newMap)
            Next
            If FrmRelationships IsNot Nothing Then
                FrmRelationships.UpdateSummary(thisMapControl.CurrentMapping.MappingRef)
            End If
        Next
        ' Cleared before rebinding so the grid drops its old rows and binds to the rebuilt list.
        grdCompleteMapping.ItemsSource = Nothing
        grdCompleteMapping.ItemsSource = FieldMapList
    End Sub
    ''' <summary>
    ''' One summary-grid row: the mapping reference and table from the owning MapControl, plus one
    ''' field pairing.
    ''' </summary>
    Public Class CompleteMapping
        Public Property mapReference As String
        Public Property dbTableName As String
        Public Property dbFieldName As String
        Public Property formFieldMap As String
        Public Property isRelationship As Boolean
    End Class
#Region "Save Mapping"
    Private Sub btnSave_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles btnSave.MouseDown, btnSave.MouseUp
        If Themes.Functions.isClicked(sender, e) = True Then
            SaveData()
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when validation passes and SetMappings succeeds; the structure link and
    ''' trigger link are updated afterwards, and their results do not change the return value.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim completed As Boolean = False
        If ValidateData() = True Then
            Dim security As DBIntegrationSvc.SecurityClass = SecurityClass.GetSecurity
            Dim result As DBIntegrationSvc.ReturnResult = DBIntegrationService.SetMappings(StructureMap, security)
            If result.Success = True Then
                Themes.ToastMessage.ShowToast("Form Mapping", "Form saved successfully")
                completed = True
                ' The structure link is marked active for this form structure on a separately
                ' created client instance.
                Dim structureLinkService As FormsManagerServiceConnector.FormsManagerSvc.FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance
                Dim newStructureMap As New FormsManagerServiceConnector.FormsManagerSvc.DBIntegrationStructureMap
                newStructureMap.FormStructureID = structureID
                newStructureMap.Active = True
                Dim savResults As FormsManagerServiceConnector.FormsManagerSvc.BaseResults = structureLinkService.UpdateIntegrationStructureLink(newStructureMap, FormsManagerServiceConnector.Globals.SecurityData)
                ' Sends the trigger status chosen in cboTrigger; 0 is sent when the blank item is
                ' selected or none was found.
                Dim links As FormsManagerServiceConnector.FormsManagerSvc.BaseResults = FormsManagerService.UpdateIntegrationTriggerLink(structureID, triggerID, FormsManagerServiceConnector.Globals.SecurityData)
            Else
                Dim errorDetails As New ResultDetails(result.Success, result.ResultDetails)
            End If
        End If
        Return completed
    End Function
    ''' <summary>
    ''' Runs every check instead of stopping at the first failure, so each problem shows its own
    ''' toast and the result is False if any failed.
    ''' </summary>
    Private Function ValidateData() As Boolean
        Dim result As Boolean = True
        If String.IsNullOrWhiteSpace(StructureMap.StructureMapRef) Then
            Themes.ToastMessage.ShowErrorToast("Validation Error", "Please name the Structure Map.")
            result = False
        End If
        If StructureMap.MappingsList.Count = 0 Then
            Themes.ToastMessage.ShowErrorToast("Validation Error", "Please add at least one Database Map.")
            result = False
        Else
            Dim RefList As New List(Of String)
            For Each thisMap As MapControl In stkMapList.Children
                ' Blank references are skipped; a reference repeated N times reports N-1 errors,
                ' one per repeat after the first.
                If Not String.IsNullOrWhiteSpace(thisMap.CurrentMapping.MappingRef) Then
                    If RefList.Contains(thisMap.CurrentMapping.MappingRef) Then
                        Themes.ToastMessage.ShowErrorToast("Validation Error", "Mapping Reference (" & thisMap.CurrentMapping.MappingRef & ") Must be Unique within the structure.")
                        result = False
                    Else
                        RefList.Add(thisMap.CurrentMapping.MappingRef)
                    End If
                End If
                ' Each control validates its own fields as well; a failure there fails the whole
                ' save.
                If Not thisMap.ValidateData(True) Then result = False
            Next
        End If
        Return result
    End Function
#End Region
#Region "Form Structure Helpers"
    ''' <summary>
    ''' Resolves a stored field ID to its tree item by walking the MyTagId hierarchy FillTree built,
    ''' returning a placeholder tagged as a missing field when no item matches.
    ''' </summary>
    Public Function GetFormField(ByVal formFieldID As String) As RadTreeViewItem
        Dim thisTreeItem As New RadTreeViewItem()
        If formFieldID.Contains("[") And Not formFieldID.Contains("|") Then
            ' "f1[f2][f3]" splits into "f1", "f2]", "f3]"; each step rejoins the pieces, giving
            ' "f1[f2]" then "f1[f2][f3]", and searches the previous match's children for it.
            Dim thisArray() As String = formFieldID.Split("[")
            thisTreeItem = treeFormStructure.Items.Cast(Of Object)().Select(Function(myList) CType(myList, RadTreeViewItem)).Where(Function(myList) myList.Tag.MyTagId = thisArray(0)).FirstOrDefault()
            If thisTreeItem IsNot Nothing Then
                For i = 1 To thisArray.Count - 1
                    thisArray(i) = thisArray(i - 1) & "[" + thisArray(i)
                    thisTreeItem = thisTreeItem.Items.Cast(Of Object)().Select(Function(myList) CType(myList, RadTreeViewItem)).Where(Function(myList) myList.Tag.MyTagId = thisArray(i)).FirstOrDefault()
                    If thisTreeItem Is Nothing Then
                        Exit For
                    End If
                Next
            End If
        Else
            ' For column IDs such as "f1[f2]|12", the part before "|" finds the database item
            ' (recursing when it is nested), and its children are searched for the full ID.
            If formFieldID.Contains("|") Then
                Dim thisArray() As String = formFieldID.Split("|")
                Dim subArrayTree As RadTreeViewItem
                If thisArray(0).Contains("[") Then
                    subArrayTree = GetFormField(thisArray(0))
                Else
                    subArrayTree = treeFormStructure.Items.Cast(Of Object)().Select(Function(myList) CType(myList, RadTreeViewItem)).Where(Function(myList) myList.Tag.MyTagId = thisArray(0)).FirstOrDefault()
                End If

                If subArrayTree IsNot Nothing Then
                    thisTreeItem = subArrayTree.Items.Cast(Of Object)().Select(Function(myList) CType(myList, RadTreeViewItem)).Where(Function(myList) myList.Tag.MyTagId = formFieldID).FirstOrDefault()
                End If

            Else
                ' Plain IDs, including the header pseudo-field IDs, are only looked up among
                ' top-level items.
                thisTreeItem = treeFormStructure.Items.Cast(Of Object)().Select(Function(myList) CType(myList, RadTreeViewItem)).Where(Function(myList) myList.Tag.MyTagId = formFieldID).FirstOrDefault()
            End If
        End If
        If thisTreeItem Is Nothing Then
            thisTreeItem = New RadTreeViewItem() : thisTreeItem.Tag = New FormStructureData.ItemTag With {.MyTagId = "Missing Field", .MyTag = "Missing Field", .MyType = FormStructureData.TagItemType.missingField}
        End If
        Return thisTreeItem
    End Function
#End Region
#Region "Popups"
    ''' <summary>
    ''' Creates the Relationships window on first use and wires its UpdateMainScreen event; Hide
    ''' then Show redisplays it whether it was open or not.
    ''' </summary>
    Private Sub btnError_MouseUp(sender As Object, e As MouseButtonEventArgs) Handles btnError.MouseUp, btnError.MouseDown
        If Themes.Functions.isClicked(sender, e) = True Then
            If FrmRelationships Is Nothing Then
                FrmRelationships = New Relationships(StructureMap)
                AddHandler FrmRelationships.UpdateMainScreen, AddressOf UpdateAll
            End If
            FrmRelationships.Hide()
            FrmRelationships.Show()
            FrmRelationships.BringIntoView()
        End If

    End Sub

    ''' <summary>
    ''' Refreshes every mapping control after the Relationships window reports changes.
    ''' </summary>
    Private Sub UpdateAll()
        For Each thisItem As MapControl In stkMapList.Children
            thisItem.UpdateScreen()
        Next
    End Sub
    ''' <summary>
    ''' Leaves the screen only when the save succeeds, removing its breadcrumb through the
    ''' late-bound parent object and closing the Relationships window.
    ''' </summary>
    Private Sub BtnSaveForm_Click(sender As Object, e As MouseButtonEventArgs) Handles BtnSaveForm.MouseUp, BtnSaveForm.MouseDown
        If Themes.Functions.isClicked(sender, e) = True Then
            If SaveData() = True Then
                parentObj.PassthroughRemoveBreadCrumb(breadCrumbObj)
                If FrmRelationships IsNot Nothing Then FrmRelationships.Close()
            End If
        End If
    End Sub

    Private Sub BtnCancel_MouseUp(sender As Object, e As MouseButtonEventArgs) Handles BtnCancel.MouseUp, BtnCancel.MouseDown
        If Themes.Functions.isClicked(sender, e) = True Then
            ' Before asking for confirmation, the Relationships window's on-top state is changed
            ' through SetupOnTopButton when its button reads "Always On Top".
            If FrmRelationships IsNot Nothing AndAlso FrmRelationships.btnOnTopText.Text = "Always On Top" Then
                FrmRelationships.SetupOnTopButton()
            End If
            ' Nothing is saved on either answer; choosing No keeps the screen open with edits
            ' intact.
            Dim result As Boolean = MsgBox("Are you sure you want to exit without saving?", MsgBoxStyle.YesNo + vbQuestion, "Exit") = MsgBoxResult.Yes
            If result Then

                parentObj.PassthroughRemoveBreadCrumb(breadCrumbObj)
                If FrmRelationships IsNot Nothing Then FrmRelationships.Close()
            End If
        End If
    End Sub
#End Region
#Region "WebService"
    Private Sub DBIntegrationService_GetMappingsCompleted(sender As Object, e As DBIntegrationSvc.GetMappingsCompletedEventArgs) Handles DBIntegrationService.GetMappingsCompleted
        ' A failed load disables editing and both save buttons, so an empty map cannot be saved
        ' over the stored one.
        If e.Error IsNot Nothing Then
            grdParent.IsEnabled = False
            btnSave.IsEnabled = False
            BtnSaveForm.IsEnabled = False
            Themes.ToastMessage.ShowErrorToast("An Error Occured Loading Map Details", e.Error.Message)
            myBusyIndicator.IsBusy = False
        Else
            Dim result As DBIntegrationSvc.ReturnResult_StructureMap = e.Result
            If result IsNot Nothing Then
                If result.Success = False Then
                    Dim errorDetails As New ResultDetails(result.Success, result.ResultDetails)
                End If
                If result.ResultMap IsNot Nothing Then
                    ' A missing map is replaced by a new one; FormStructureID is then set either
                    ' way so a save targets this structure.
                    StructureMap = result.ResultMap
                Else
                    StructureMap = New StructureMap
                End If
                StructureMap.FormStructureID = structureID
                If StructureMap.MappingsList Is Nothing Then StructureMap.MappingsList = New List(Of StructureMap.Mappings)
                For Each thisItem In StructureMap.MappingsList
                    ' Read first: UpdateSaveOrder pins the new control to index 0, which the Save
                    ' Order binding writes back into SaveOrder.
                    Dim saveOrder As Integer = thisItem.SaveOrder
                    ' Each loaded mapping gets a control, then the order lists are rebuilt and the
                    ' control's stored order is restored.
                    Dim newControl As New MapControl(thisItem, Me)
                    AddHandler newControl.MappingUpdated, AddressOf UpdateCompleteMap
                    stkMapList.Children.Add(newControl)
                    UpdateSaveOrder(-1)
                    newControl.cboSaveOrder.SelectedIndex = saveOrder
                Next
                ' The map becomes the screen's DataContext so bindings such as the structure map
                ' name edit it directly.
                Me.DataContext = StructureMap
            End If

            ' The Relationships window is created even when the result is null, using whatever
            ' StructureMap then holds.
            If FrmRelationships Is Nothing Then
                FrmRelationships = New Relationships(StructureMap)
                AddHandler FrmRelationships.UpdateMainScreen, AddressOf UpdateAll
            End If
            myBusyIndicator.IsBusy = False
        End If
    End Sub
#End Region

End Class
