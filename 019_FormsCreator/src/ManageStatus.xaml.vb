' Edits the status condition sets of one form. Each set holds field conditions, a status to apply
' when they hold, a status for when they do not (kept for the last set only) and optional user
' assignments. The constructor builds a checkable tree of the form's fields from the structure
' JSON, fetching subform structures as it goes, then asks the service for stored sets. The service
' replies fill the set list and then the user combos. Choosing a set in ControlStackPanel first
' writes the previous set's rows back as JSON through SaveConditions, then loads the new set's
' JSON into StatusControls and ticks the matching tree items. Saving sends every set with its list
' position as priority.
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports UserManagementServiceConnector.UserManagementSvc
Imports DocumentUploadConnector
Imports CompanyManagementServiceConnector.CompanyManagementSvc
Imports System.ComponentModel
Imports Telerik.Windows.Controls
Imports Themes

Partial Public Class ManageStatus
    Inherits UserControl
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Backing store for StatusControls; the setter's change event fires only when the whole
    ''' collection is replaced, while adds and removes are reported by the collection itself.
    ''' </summary>
    Private Property _statusControls As New ObservableCollection(Of StatusItem)

    ''' <summary>
    ''' Condition rows for the currently selected set, one per chosen field; AddCheckedItems skips a
    ''' field already listed with the same ID and FormId.
    ''' </summary>
    Public Property StatusControls As ObservableCollection(Of StatusItem)
        Get
            Return _statusControls
        End Get
        Set(ByVal value As ObservableCollection(Of StatusItem))
            _statusControls = value
            RaisePropertyChanged("StatusControls")
        End Set
    End Property

    Private _main As Main

    Private _users As New ObservableCollection(Of UserResult)
    ''' <summary>
    ''' Every field control FillTree builds, subform children included, in tree order;
    ''' PopulateConditions finds a stored condition here by Condition.ItemId. Each field has a
    ''' single control, so its Condition is reused by whichever set is loaded.
    ''' </summary>
    Private _allItems As New List(Of StatusControl)
    Private _allForms As AllForms

    ''' <summary>
    ''' Stays True until the first status-condition reply is handled, so tree Checked events raised
    ''' while loading add no rows; Unchecked events are not gated by it.
    ''' </summary>
    Private _loading As Boolean = True

    Private _formStructure As FormStructureClass

    ''' <summary>
    ''' All condition sets, kept in the same order as ControlStackPanel.Items: both are appended
    ''' together on load and by ButtonNew, and removed together by ButtonDelete. SelectionChanged
    ''' relies on this to map a set back to its list item by index.
    ''' </summary>
    Private _currentStatusConditions As New StatusConditionDetails

    ''' <summary>
    ''' Set being edited; Nothing until a list item is chosen and after a delete, which makes the
    ''' assignment handlers ignore changes.
    ''' </summary>
    Public Property SelectedStatusConditions As StatusConditionDetails

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Builds the field tree synchronously, then starts the asynchronous fetch of stored sets; the
    ''' busy indicator stays on until GotStatusConditions runs. The service client field used by
    ''' FillTree already exists here, since Visual Basic runs field initializers before the
    ''' constructor body.
    ''' </summary>
    Sub New(main As Main, allForms As AllForms, formStructure As FormStructureClass)

        InitializeComponent()

        BusyIndicator.IsBusy = True

        _main = main
        _allForms = allForms
        _formStructure = formStructure

        ' Insert code required on object creation below this point.
        FillTree(_formStructure.FormData, RadTreeView, "")

        ' Request keyed by company and form; its reply is handled by GotStatusConditions.
        Dim statusConditions As New StatusConditionDetails With {
            .CompanyID = Globals.CompanyId,
            .FormStrucID = _formStructure.FormID,
            .Security = FormsCreatorServiceConnector.Globals.SecurityData
        }


        newFormsCreatorService.GetStatusConditionsMultiAsync(statusConditions)
    End Sub


    Private WithEvents newFormsCreatorService As FormsCreatorServiceConnector.FormsCreatorSvc.FormsCreationServiceClient = FormsCreatorServiceConnector.FormsCreatorServiceInstance.GetNewInstance()
    ''' <summary>
    ''' Handles the stored-sets reply: fills both status combos, wraps each stored set in a list
    ''' item and then requests users. _loading is cleared at the end on every path, which enables
    ''' the tree's Checked handler.
    ''' </summary>
    Public Sub GotStatusConditions(sender As Object, e As GetStatusConditionsMultiCompletedEventArgs) Handles newFormsCreatorService.GetStatusConditionsMultiCompleted

        BusyIndicator.IsBusy = False

        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            StatusSelect.PopulateFormStatusCombo(0)
            ElseStatusSelect.PopulateFormStatusCombo(0)

            If e.Result.Condition IsNot Nothing Then
                _currentStatusConditions = e.Result.Condition
                For Each statusCondition In _currentStatusConditions.StatusConditions

                    Dim setControl = New ConditionSet
                    Dim item = New Telerik.Windows.Controls.RadListBoxItem
                    item.Content = setControl
                    ' The Tag holds the same StatusConditionDetails object that sits in
                    ' _currentStatusConditions, so edits made through SelectedStatusConditions
                    ' reach the list that SaveButton sends.
                    item.Tag = statusCondition

                    setControl.TextBoxName.Text = statusCondition.Name

                    ControlStackPanel.Items.Add(item)

                Next
                ' Users are requested only when stored sets came back, so _users stays empty
                ' otherwise.
                newUserService.ListUsersAsync(Globals.UserCredentials)
                ' Turned on again for the user request; GetUsers turns it off.
                BusyIndicator.IsBusy = True
            End If

            ' Service-reported errors are shown even when sets were returned, but only the first
            ' error's code and text.
            If e.Result.Errors.Count > 0 Then
                MessageBox.Show("There was a problem retrieving the Status Conditions" & vbNewLine &
                                "Error Code: " & e.Result.Errors(0).ErrorCode & " " & e.Result.Errors(0).ErrorText, "Form Creator", MessageBoxButton.OK)
            End If
        Else
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                Dim errors As String = e.Result.Errors.Aggregate("", Function(current, term) current & term.ErrorText & vbNewLine)
                MessageBox.Show("There was a problem retrieving the Status Conditions" & vbNewLine & errors, "Form Creator", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creator", MessageBoxButton.OK)
            End If
        End If

        _loading = False
    End Sub


    Private WithEvents newUserService As UserManagementServiceConnector.UserManagementSvc.UserClient = UserManagementServiceConnector.UserManagementServiceInstance.GetNewInstance()

    ''' <summary>
    ''' The same user list feeds both assignment combos and _users, which SelectionChanged searches
    ''' by UserID to restore a saved assignee.
    ''' </summary>
    Private Sub GetUsers(sender As Object, e As ListUsersCompletedEventArgs) Handles newUserService.ListUsersCompleted
        BusyIndicator.IsBusy = False

        Try
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                CboAssignConditionMet.ItemsSource = e.Result
                CboAssignConditionNotMet.ItemsSource = e.Result


                _users = e.Result
            End If

        Catch ex As Exception
            ' Any exception while binding the list is shown as a message instead of propagating.
            MessageBox.Show(ex.Message, "Users", MessageBoxButton.OK, MessageBoxImage.Asterisk)
        End Try
    End Sub

    ''' <summary>
    ''' Reads a set's ConditionData, a Conditions object whose numbered entries carry ID, Type and
    ''' optional Value and SelectedItem, as written by SaveConditions. Each entry is copied into the
    ''' matching field control's Condition and wrapped in a new StatusItem row, and the field's tree
    ''' item is checked.
    ''' </summary>
    Private Sub PopulateConditions(value As String)

        Dim messages As JObject = JObject.Parse(value)

        For Each setItem As JProperty In messages("Conditions").Children()
            ' ID is the field path FillTree stored in Condition.ItemId, for example f3 for a
            ' top-level field or f5[f3] for a field inside subform f5.
            Dim control = _allItems.Where(Function(x) x.Condition.ItemId.Equals(setItem.Value("ID").ToString)).FirstOrDefault
            ' A condition whose field is no longer in the form is skipped, and the conditions
            ' after it are still shown.
            If control Is Nothing Then
                Continue For
            End If

            If setItem.Value("Value") IsNot Nothing Then
                control.Condition.Value = setItem.Value("Value")
            End If
            If setItem.Value("SelectedItem") IsNot Nothing Then
                control.Condition.SelectedItem = setItem.Value("SelectedItem")
            End If
            control.Condition.Type = setItem.Value("Type")

            Dim newStatusItem As New StatusItem(control)
            ' Operator text maps to OperatorBox positions: = 0, <> 1, < 2, <= 3, > 4, >= 5; any
            ' other text leaves the box's own selection.
            If control.Condition.Type.Equals("=") Then
                newStatusItem.OperatorBox.SelectedIndex = 0
            ElseIf control.Condition.Type.Equals("<>") Then
                newStatusItem.OperatorBox.SelectedIndex = 1
            ElseIf control.Condition.Type.Equals("<") Then
                newStatusItem.OperatorBox.SelectedIndex = 2
            ElseIf control.Condition.Type.Equals("<=") Then
                newStatusItem.OperatorBox.SelectedIndex = 3
            ElseIf control.Condition.Type.Equals(">") Then
                newStatusItem.OperatorBox.SelectedIndex = 4
            ElseIf control.Condition.Type.Equals(">=") Then
                newStatusItem.OperatorBox.SelectedIndex = 5
            End If
            ' The row is listed before its tree item is checked; AddCheckedItems skips a field
            ' already listed by ID and FormId, so checking the item cannot add the field twice.
            StatusControls.Add(newStatusItem)

            ' Top-level fields match on ID and FormId. When the FormIds differ, as for a field
            ' read from a subform's structure, that item's children are searched by MyTag, e.g.
            ' [(f5[f3])(Total_Amou...)] contains f5[f3]. Only one level of children is searched.
            For Each node In RadTreeView.Items
                Dim treeItem As RadTreeViewItem = node
                Dim itemControl As StatusControl = treeItem.Tag
                If itemControl.ID = control.ID And itemControl.FormId = control.FormId Then
                    treeItem.CheckState = Automation.ToggleState.On
                    Exit For
                End If

                If itemControl.FormId <> control.FormId Then
                    For Each childNode In treeItem.Items
                        Dim childTreeItem As RadTreeViewItem = childNode
                        Dim childControl As StatusControl = childTreeItem.Tag
                        If childControl.MyTag.Contains(setItem.Value("ID").ToString) Then
                            childTreeItem.CheckState = Automation.ToggleState.On
                            Exit For
                        End If
                    Next
                End If

            Next
        Next ' Loops through array

    End Sub

    ''' <summary>
    ''' Adds one tree item per supported field of the form JSON (form_id plus a form_fields object)
    ''' under rootObject, which is either the RadTreeView or a parent RadTreeViewItem. Subform
    ''' fields fetch their structure with a blocking service call and recurse with prefix set to the
    ''' subform's path, so nested ItemIds read like parent[child].
    ''' </summary>
    Private Sub FillTree(jSonString As String, rootObject As Object, prefix As String)

        Dim obj = JObject.Parse(jSonString)
        Dim formId As Integer = CType(obj.Item("form_id"), Integer)
        For Each form_field As JProperty In obj.Item("form_fields").Children()
            Dim item As JProperty = form_field

            Dim itemTreeItem As New RadTreeViewItem
            itemTreeItem.Header = item.Value("label").ToString
            ' Short label used only inside MyTag: spaces become underscores and anything over 10
            ' characters is cut to 10 plus ..., so Total Amount Due becomes Total_Amou...
            Dim label As String = item.Value("label")
            label = label.Replace(" ", "_")
            If label.Length > 10 Then
                label = label.Substring(0, 10) & "..."
            End If
            Dim fieldControl As New StatusControl With {
                .MyJson = form_field
            }

            ' MyTag is [(name)(label)] at top level and [(prefix[name])(label)] inside a subform,
            ' e.g. [(f3)(Total_Amou...)] or [(f5[f3])(Total_Amou...)]; PopulateConditions matches
            ' child tree items by this text.
            If String.IsNullOrEmpty(prefix) Then
                fieldControl.MyTag = "[(" & form_field.Name & ")(" & label & ")]"
            Else
                fieldControl.MyTag = "[(" & prefix & "[" & form_field.Name & "])(" & label & ")]"
            End If
            itemTreeItem.Cursor = Input.Cursors.Hand

            fieldControl.Name = item.Value("label").ToString
            fieldControl.ID = form_field.Name
            ' FormId comes from this JSON's form_id, so fields of a subform carry the subform's
            ' id, not the parent's.
            fieldControl.FormId = formId

            Dim itemName As String = ""
            If String.IsNullOrEmpty(prefix) Then
                itemName = item.Name
            Else
                itemName = prefix & "[" & item.Name & "]"
            End If

            ' ItemId is the field path written into saved condition JSON and used by
            ' PopulateConditions to find this control again.
            fieldControl.Condition.ItemId = itemName


            If form_field.First("type") = "summarynumeric" Then
                itemTreeItem.DefaultImageSrc = New Uri("/Images/Creator/Summary/NumberSummary.png", UriKind.Relative)
                fieldControl.MyType = StatusControl.Type.SummaryNumeric

            ElseIf form_field.First("type") = "numeric" Then
                itemTreeItem.DefaultImageSrc = New Uri("/Images/Creator/Basic/Number.png", UriKind.Relative)
                fieldControl.MyType = StatusControl.Type.Numeric

            ElseIf form_field.First("type") = "currency" Then
                itemTreeItem.DefaultImageSrc = New Uri("/Images/Creator/Basic/Currency.png", UriKind.Relative)
                fieldControl.MyType = StatusControl.Type.Currency

            ElseIf form_field.First("type") = "radioGroup" Then
                itemTreeItem.DefaultImageSrc = New Uri("/Images/Creator/Selection/Radio.png", UriKind.Relative)
                fieldControl.MyType = StatusControl.Type.Radio
                fieldControl.SelectionList = New List(Of String)

                ' Radio choices are the labels of child entries whose type is select, in JSON
                ' order.
                For Each selection In form_field.First("child")
                    Dim choice As JObject = selection
                    If choice.Property("type").Value = "select" Then
                        fieldControl.SelectionList.Add(choice.Property("label").Value)
                    End If
                Next

            ElseIf form_field.First("type") = "checkGroup" Then
                itemTreeItem.DefaultImageSrc = New Uri("/Images/Creator/Selection/Check.png", UriKind.Relative)
                fieldControl.MyType = StatusControl.Type.Check
                fieldControl.SelectionList = New List(Of String)
                ' Check fields compare against the two fixed choices True and False.
                fieldControl.SelectionList.Add("True")
                fieldControl.SelectionList.Add("False")

            ElseIf form_field.First("type") = "selectGroup" Then
                itemTreeItem.DefaultImageSrc = New Uri("/Images/Creator/Selection/Selection.png", UriKind.Relative)
                fieldControl.MyType = StatusControl.Type.DropDown
                fieldControl.SelectionList = New List(Of String)
                ' ANY is placed first, ahead of the labels of child entries of type select.
                fieldControl.SelectionList.Add("ANY")
                For Each selection In form_field.First("child")
                    Dim choice As JObject = selection
                    If choice.Property("type").Value = "select" Then
                        fieldControl.SelectionList.Add(choice.Property("label").Value)
                    End If
                Next

            ElseIf form_field.First("type") = "subform" Then
                itemTreeItem.DefaultImageSrc = New Uri("/Images/Creator/Basic/Subform.png", UriKind.Relative)
                fieldControl.MyType = StatusControl.Type.Subform

                Dim subFormId As Integer = 0
                ' The subform's structure id is read from the tab_id option; Val turns 12 into 12
                ' and text with no leading digits into 0.
                For Each option2 In item.Value("option")
                    Dim optionProperty As JProperty = option2
                    If optionProperty.Name = "tab_id" Then
                        Dim propertyValue As String = optionProperty.Value.ToString
                        subFormId = Val(propertyValue)
                    End If
                Next

                Dim formStructure As New FormStructureClass With {
                    .Method = FormMethodForm.FormStructure,
                    .ParentFormID = formId,
                    .Security = FormsCreatorServiceConnector.Globals.SecurityData,
                    .FormID = subFormId,
                    .Active = True,
                    .CompanyID = Globals.CompanyId
                }
                ' Synchronous call, so the constructor waits on one call per subform field at
                ' every nesting level.
                Dim result = newFormsCreatorService.FormsFunctions(formStructure)

                Dim aItemName As String = ""
                If String.IsNullOrEmpty(prefix) Then
                    aItemName = form_field.Name
                Else
                    aItemName = prefix & "[" & form_field.Name & "]"
                End If

                fieldControl.Condition.ItemId = aItemName

                ' Recursion adds the subform's fields as children of this tree item, with
                ' aItemName as their prefix; with no FormData the subform shows no children.
                If result.Forms.FormData IsNot Nothing Then
                    FillTree(result.Forms.FormData, itemTreeItem, aItemName)
                End If


                itemTreeItem.Tag = ""
            Else
                ' Any other field type gets no tree item and no entry in _allItems, so a stored
                ' condition on such a field is skipped by PopulateConditions.
                Continue For
            End If

            _allItems.Add(fieldControl)

            ' This replaces the empty-string Tag set above, so every tree item, subform ones
            ' included, carries its StatusControl; the handlers cast Tag to StatusControl and
            ' depend on this.
            itemTreeItem.Tag = fieldControl


            If TypeOf (rootObject) Is RadTreeView Then
                CType(rootObject, RadTreeView).Items.Add(itemTreeItem)
            Else
                CType(rootObject, RadTreeViewItem).Items.Add(itemTreeItem)
            End If

        Next

    End Sub


    Private Sub CancelButton_MouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles CancelButton.MouseEnter
        ' Hover colours for the cancel border: light gray while the pointer is over it, gray on
        ' leave.
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub
    Private Sub CancelButton_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles CancelButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub
    ''' <summary>
    ''' Returns to the AllForms view and drops the breadcrumb without sending anything to the
    ''' service.
    ''' </summary>
    Private Sub CancelButton_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles CancelButton.MouseLeftButtonUp
        _main.MainContentControl.Content = _allForms
        RemoveBreadCrumb(_main.BreadCrumbStackPanel)
    End Sub

    ''' <summary>
    ''' After confirmation, empties the rows of the current set and unchecks the tree; the set's
    ''' ConditionData stays as it was until SaveConditions runs.
    ''' </summary>
    Private Sub RemoveButtons_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles RemoveButton.MouseLeftButtonUp
        If MessageBox.Show("Are you sure you want to remove all existing conditions?", "Remove all conditions?", MessageBoxButton.OKCancel, MessageBoxImage.Question) = MessageBoxResult.OK Then

            BusyIndicator.IsBusy = True

            StatusControls.Clear()

            RemoveAllConditions(RadTreeView.Items)

            BusyIndicator.IsBusy = False
        End If
    End Sub
    ''' <summary>
    ''' Subform children are passed to RemoveUnCheckedItems, which drops rows for any unchecked
    ''' child; each top-level item is then set Off.
    ''' </summary>
    Private Sub RemoveAllConditions(items As System.Windows.Controls.ItemCollection)
        For Each item In items
            Dim treeItem As RadTreeViewItem = item
            Dim control As StatusControl = treeItem.Tag
            If control.MyType = StatusControl.Type.Subform Then
                RemoveUnCheckedItems(treeItem.Items)
            End If
            treeItem.CheckState = Automation.ToggleState.Off
        Next
    End Sub

    ''' <summary>
    ''' With no sets and no rows, nothing is sent and the view closes. Otherwise the selected set is
    ''' validated and written first, so an invalid set stops the save and keeps the view open.
    ''' </summary>
    Private Sub SaveButton_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles SaveButton.MouseLeftButtonUp

        If ControlStackPanel.Items.Count = 0 AndAlso StatusControls.Count = 0 Then
            _main.MainContentControl.Content = _allForms
            RemoveBreadCrumb(_main.BreadCrumbStackPanel)
            Exit Sub
        End If

        BusyIndicator.IsBusy = True

        'Add them to the conditions
        Dim conditions = New JArray()


        If SelectedStatusConditions IsNot Nothing Then
            If Not SaveConditions() Then
                BusyIndicator.IsBusy = False
                Exit Sub
            End If
        End If

        ' The list is rebuilt from ControlStackPanel, so the saved order is the displayed order.
        _currentStatusConditions.StatusConditions.Clear()
        Dim cnt As Integer = 0

        For Each o In ControlStackPanel.Items
            Dim item As Telerik.Windows.Controls.RadListBoxItem = o
            _currentStatusConditions.StatusConditions.Add(item.Tag)

            ' Only the last set keeps its else status; every earlier set is sent with
            ' FrmFilledElseStatusID 0, matching SelectionChanged, which enables the else controls
            ' only for the last item.
            If item IsNot ControlStackPanel.Items(ControlStackPanel.Items.Count - 1) Then
                _currentStatusConditions.StatusConditions.Last.FrmFilledElseStatusID = 0
            End If

            _currentStatusConditions.StatusConditions.Last.Name = DirectCast(item.Content, ConditionSet).TextBoxName.Text

            ' Priority is the zero-based list position: three sets get 0, 1 and 2.
            _currentStatusConditions.StatusConditions.Last.Priority = cnt
            _currentStatusConditions.StatusConditions.Last.CompanyID = Globals.CompanyId

            cnt += 1

        Next


        With _currentStatusConditions
            .Active = True
            .CompanyID = Globals.CompanyId
            .FormStrucID = _formStructure.FormID
            .UseList = True
        End With

        _currentStatusConditions.Security = FormsCreatorServiceConnector.Globals.SecurityData
        ' The reply is handled by SavedStatus, which turns the busy indicator off.
        newFormsCreatorService.SaveStatusConditionsMultiAsync(_currentStatusConditions)

    End Sub

    ''' <summary>
    ''' Validates the rows of SelectedStatusConditions and, only when all pass, writes them and the
    ''' two chosen statuses into that set. Returns False after a toast naming the first row missing
    ''' its value or operator. Callers check SelectedStatusConditions first; with none selected the
    ''' empty branch falls through to the default False.
    ''' </summary>
    Private Function SaveConditions() As Boolean
        If SelectedStatusConditions Is Nothing Then

        Else
            'Check conditions
            Dim value = (From c In StatusControls Select c.StatusControl).ToList()
            ' Rows are sorted by FormId, then ID, so the numbered entries follow that order rather
            ' than the row order.
            Dim list = value.OrderBy(Function(x) x.FormId). _
                            ThenBy(Function(x) x.ID).ToList
            'Add them to the conditions
            Dim root = New JObject()
            Dim conditions = New JObject
            Dim i As Integer = 1


            For Each item In list
                ' Radio, check and drop-down fields need SelectedItem; every other type needs
                ' Value.
                If item.MyType = StatusControl.Type.Radio Or item.MyType = StatusControl.Type.Check Or item.MyType = StatusControl.Type.DropDown Then
                    If item.Condition.SelectedItem Is Nothing Then
                        BusyIndicator.IsBusy = False

                        ToastMessage.ShowErrorToast("Error", "Please select a value for condition: " & item.Name)

                        Return False
                    End If
                Else
                    If item.Condition.Value Is Nothing Then
                        BusyIndicator.IsBusy = False

                        ToastMessage.ShowErrorToast("Error", "Please enter a value for condition: " & item.Name)

                        Return False
                    End If
                End If

                If item.Condition.Type Is Nothing Then
                    BusyIndicator.IsBusy = False

                    ToastMessage.ShowErrorToast("Error", "Please enter an operator for condition: " & item.Name)

                    Return False
                End If

                Dim condition As New JObject
                condition.Add(New JProperty("ID", item.Condition.ItemId))
                condition.Add(New JProperty("Type", item.Condition.Type))
                If item.Condition.Value IsNot Nothing Then
                    condition.Add(New JProperty("Value", item.Condition.Value))
                End If
                If item.Condition.SelectedItem IsNot Nothing Then
                    condition.Add(New JProperty("SelectedItem", item.Condition.SelectedItem))
                End If

                ' Entries are keyed 1, 2, 3 in sorted order, e.g.
                ' {Conditions:{1:{ID:f3,Type:>,Value:10}}}, the shape PopulateConditions reads
                ' back.
                conditions.Add(New JProperty(i, condition))

                i += 1
            Next

            root.Add(New JProperty("Conditions", conditions))

            Dim messageValue As String = Newtonsoft.Json.JsonConvert.SerializeObject(root)

            ' Statuses are taken from the combos only after every row passes, so a failed check
            ' leaves the set unchanged.
            SelectedStatusConditions.FrmFilledStatusID = StatusSelect.GetStatus()
            SelectedStatusConditions.FrmFilledElseStatusID = ElseStatusSelect.GetStatus()

            SelectedStatusConditions.ConditionData = messageValue
            Return True
        End If

    End Function

    ''' <summary>
    ''' Success needs no transport error and an empty error list; only then does the view close.
    ''' </summary>
    Private Sub SavedStatus(sender As Object, e As SaveStatusConditionsMultiCompletedEventArgs) Handles newFormsCreatorService.SaveStatusConditionsMultiCompleted
        BusyIndicator.IsBusy = False

        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Errors.Count = 0 Then

            ToastMessage.ShowToast("Forms Creator", "Status Conditions saved successfully")

            _main.MainContentControl.Content = _allForms
            RemoveBreadCrumb(_main.BreadCrumbStackPanel)
        Else
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                Dim errors As String = e.Result.Errors.Aggregate("", Function(current, term) current & term.ErrorText & vbNewLine)
                MessageBox.Show("There was a problem saving the Status Conditions" & vbNewLine & errors, "Form Creator", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creator", MessageBoxButton.OK)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hover colours shared by the save and remove borders.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles SaveButton.MouseEnter, RemoveButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub
    Private Sub LogonButton_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles SaveButton.MouseLeave, RemoveButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    ''' <summary>
    ''' Ignored while loading. Each check rescans the whole tree and adds a row for every checked or
    ''' partly checked field not yet listed.
    ''' </summary>
    Private Sub RadTreeView_Checked(sender As System.Object, e As Telerik.Windows.RadRoutedEventArgs) Handles RadTreeView.Checked
        If Not _loading Then
            AddCheckedItems(CType(sender, RadTreeView).Items, "")
        End If
    End Sub
    ''' <summary>
    ''' Rescans the whole tree and removes the row of every field whose item is Off.
    ''' </summary>
    Private Sub RadTreeView_UnChecked(sender As System.Object, e As Telerik.Windows.RadRoutedEventArgs) Handles RadTreeView.Unchecked
        RemoveUnCheckedItems(CType(sender, RadTreeView).Items)
    End Sub
    Private Sub AddCheckedItems(items As System.Windows.Controls.ItemCollection, prefix As String)
        For Each item In items
            ' Any state other than Off counts, so a partly checked subform is descended into.
            If CType(item, RadTreeViewItem).CheckState <> Automation.ToggleState.Off Then
                Dim treeItem As RadTreeViewItem = item
                Dim control As StatusControl = treeItem.Tag
                If control.MyType = StatusControl.Type.Subform Then
                    AddCheckedItems(treeItem.Items, "")
                Else
                    Dim control2 = New StatusItem(control)
                    ' Same field means the same ID and FormId; a field already listed keeps its
                    ' existing row and its entered values.
                    If (From c In StatusControls Where c.StatusControl.ID = control2.StatusControl.ID AndAlso c.StatusControl.FormId = control2.StatusControl.FormId).Any Then
                        Continue For
                    End If
                    StatusControls.Add(control2)
                End If
            End If
        Next

    End Sub
    Private Sub RemoveUnCheckedItems(items As System.Windows.Controls.ItemCollection)
        For Each item In items
            Dim treeItem As RadTreeViewItem = item
            Dim control As StatusControl = treeItem.Tag
            ' Children are visited whatever the subform item's own state, so unchecked fields
            ' under a still-checked subform lose their rows too.
            If control.MyType = StatusControl.Type.Subform Then
                RemoveUnCheckedItems(treeItem.Items)
            End If

            If treeItem.CheckState = Automation.ToggleState.Off Then
                Dim control2 = New StatusItem(control)
                Dim deletedControl As StatusItem = (From c In StatusControls Where c.StatusControl.ID = control2.StatusControl.ID And c.StatusControl.FormId = control2.StatusControl.FormId).FirstOrDefault
                If deletedControl IsNot Nothing Then
                    StatusControls.Remove(deletedControl)
                End If

            End If
        Next
    End Sub


    ''' <summary>
    ''' Set just before the handler reselects the previous item, so the SelectionChanged that
    ''' reselection raises is consumed without saving or reloading.
    ''' </summary>
    Private _ignore As Boolean
    ''' <summary>
    ''' Switching sets saves the outgoing set, then resets the tree and rows and loads the incoming
    ''' set's statuses, assignees and conditions.
    ''' </summary>
    Private Sub ControlStackPanel_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles ControlStackPanel.SelectionChanged

        If _ignore Then
            _ignore = False
            Exit Sub
        End If

        'Check to see it was ignored

        If SelectedStatusConditions IsNot Nothing Then
            If Not SaveConditions() Then
                _ignore = True
                ' Position in _currentStatusConditions equals position in ControlStackPanel.Items,
                ' so the invalid set's list item is selected again and its unsaved rows stay in
                ' place.
                Dim aIndex = _currentStatusConditions.StatusConditions.IndexOf(SelectedStatusConditions)
                ControlStackPanel.SelectedItem = ControlStackPanel.Items(aIndex)
                Exit Sub
            End If
        End If

        If ControlStackPanel.SelectedItem Is Nothing Then
            Exit Sub
        End If


        ' Only top-level items are set Off here.
        For Each treeItem As RadTreeViewItem In RadTreeView.Items
            treeItem.CheckState = Automation.ToggleState.Off
        Next

        If SelectedStackPanel.Items.Count > 0 Then
            SelectedStackPanel.Items.Clear()
        End If

        RadTreeView.IsEnabled = True
        StatusSelect.IsEnabled = True
        ' The else status and else assignment are editable only on the last set, the one
        ' SaveButton sends with its else status kept.
        If ControlStackPanel.Items(ControlStackPanel.Items.Count - 1) Is ControlStackPanel.SelectedItem Then
            ElseStatusSelect.IsEnabled = True
            ChkAssignConditionNotMet.IsEnabled = True
        Else
            ElseStatusSelect.IsEnabled = False
            ChkAssignConditionNotMet.IsEnabled = False
        End If

        SelectedStatusConditions = CType(DirectCast(ControlStackPanel.SelectedItem, Telerik.Windows.Controls.RadListBoxItem).Tag, FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionDetails)


        StatusSelect.SetStatus(SelectedStatusConditions.FrmFilledStatusID)
        ElseStatusSelect.SetStatus(SelectedStatusConditions.FrmFilledElseStatusID)

        ' A saved assignee id of 0 or less means none; an id not found in _users also leaves the
        ' combo empty, as when no stored sets came back and users were never fetched.
        If SelectedStatusConditions.UserAssignId > 0 Then
            Dim value = Aggregate b In _users Where b.UserID.Equals(SelectedStatusConditions.UserAssignId) Into FirstOrDefault()
            CboAssignConditionMet.SelectedItem = value
        Else
            CboAssignConditionMet.SelectedItem = Nothing
        End If

        If SelectedStatusConditions.UserAssignIdElse > 0 Then
            Dim value = Aggregate b In _users Where b.UserID.Equals(SelectedStatusConditions.UserAssignIdElse) Into FirstOrDefault()
            CboAssignConditionNotMet.SelectedItem = value
        Else
            CboAssignConditionNotMet.SelectedItem = Nothing
        End If


        ChkAssignConditionMet.IsChecked = SelectedStatusConditions.UserAssign
        ChkAssignConditionNotMet.IsChecked = SelectedStatusConditions.UserAssignElse

        ' Malformed ConditionData is reported instead of ending the handler with an exception;
        ' rows added before the failure stay listed.
        Try
            If SelectedStatusConditions.ConditionData IsNot Nothing Then
                PopulateConditions(SelectedStatusConditions.ConditionData)
            End If
        Catch ex As Exception
            MessageBox.Show("There was a problem reading the existing conditions", "Manage Form Status", MessageBoxButton.OK)
        End Try

    End Sub

    ''' <summary>
    ''' Creates an empty active set for this form and names it by the new set count, e.g. Condition
    ''' Set 3 when two exist. Selecting it runs SelectionChanged, which saves the previous set
    ''' first.
    ''' </summary>
    Private Sub ButtonNew_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles ButtonNew.Click


        Dim statusDetail As New StatusConditionDetails With
                {.Active = True, .CompanyID = Globals.CompanyId, .FormStrucID = _formStructure.FormID}

        Dim setControl = New ConditionSet
        Dim item = New Telerik.Windows.Controls.RadListBoxItem
        item.Content = setControl
        item.Tag = statusDetail

        _currentStatusConditions.StatusConditions.Add(statusDetail)

        setControl.TextBoxName.Text = "Condition Set " & _currentStatusConditions.StatusConditions.Count.ToString

        ControlStackPanel.Items.Add(item)
        ControlStackPanel.SelectedItem = item

    End Sub

    Private Sub ButtonDelete_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles ButtonDelete.Click
        If ControlStackPanel.SelectedItem Is Nothing Then
            Exit Sub
        End If

        ' SelectedStatusConditions is cleared before the item is removed, so a selection change
        ' raised by the removal does not validate or write into the deleted set.
        _currentStatusConditions.StatusConditions.Remove(ControlStackPanel.SelectedItem.Tag)
        SelectedStatusConditions = Nothing
        ControlStackPanel.Items.Remove(ControlStackPanel.SelectedItem)

        For Each treeItem As RadTreeViewItem In RadTreeView.Items
            treeItem.CheckState = Automation.ToggleState.Off
        Next

        ' The status combos and assignment controls are emptied so no set appears selected.
        StatusSelect.SetStatus(0)
        ElseStatusSelect.SetStatus(0)

        CboAssignConditionMet.SelectedItem = Nothing
        CboAssignConditionNotMet.SelectedItem = Nothing
        ChkAssignConditionNotMet.IsChecked = False
        ChkAssignConditionMet.IsChecked = False

    End Sub

    ''' <summary>
    ''' Copies the chosen user's UserID into the selected set, or 0 when cleared; ignored while no
    ''' set is selected.
    ''' </summary>
    Private Sub CboAssignConditionMet_OnSelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        If SelectedStatusConditions Is Nothing Then Exit Sub
        If CboAssignConditionMet.SelectedItem IsNot Nothing Then
            SelectedStatusConditions.UserAssignId = CType(CboAssignConditionMet.SelectedItem, UserResult).UserID
        Else
            SelectedStatusConditions.UserAssignId = 0
        End If
    End Sub

    ''' <summary>
    ''' Same as the condition-met combo, for the assignee used when the conditions are not met.
    ''' </summary>
    Private Sub CboAssignConditionNotMet_OnSelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        If SelectedStatusConditions Is Nothing Then Exit Sub
        If CboAssignConditionNotMet.SelectedItem IsNot Nothing Then
            SelectedStatusConditions.UserAssignIdElse = CType(CboAssignConditionNotMet.SelectedItem, UserResult).UserID
        Else
            SelectedStatusConditions.UserAssignIdElse = 0
        End If
    End Sub

    ''' <summary>
    ''' Stores the new check state as the set's else-assignment flag.
    ''' </summary>
    Private Sub ChkAssignConditionNotMet_OnChecked(sender As Object, e As RoutedEventArgs)
        If SelectedStatusConditions Is Nothing Then Exit Sub
        SelectedStatusConditions.UserAssignElse = ChkAssignConditionNotMet.IsChecked.Value
    End Sub

    ''' <summary>
    ''' Unchecking also clears the not-met assignee combo's selection.
    ''' </summary>
    Private Sub ChkAssignConditionNotMet_OnUnchecked(sender As Object, e As RoutedEventArgs)
        If SelectedStatusConditions Is Nothing Then Exit Sub
        SelectedStatusConditions.UserAssignElse = ChkAssignConditionNotMet.IsChecked.Value
        CboAssignConditionNotMet.SelectedItem = Nothing
    End Sub

    ''' <summary>
    ''' Stores the new check state as the set's assignment flag.
    ''' </summary>
    Private Sub ChkAssignConditionMet_OnChecked(sender As Object, e As RoutedEventArgs)
        If SelectedStatusConditions Is Nothing Then Exit Sub
        SelectedStatusConditions.UserAssign = ChkAssignConditionMet.IsChecked.Value
    End Sub

    ''' <summary>
    ''' Unchecking also clears the met assignee combo's selection.
    ''' </summary>
    Private Sub ChkAssignConditionMet_OnUnchecked(sender As Object, e As RoutedEventArgs)
        If SelectedStatusConditions Is Nothing Then Exit Sub
        SelectedStatusConditions.UserAssign = ChkAssignConditionMet.IsChecked.Value
        CboAssignConditionMet.SelectedItem = Nothing
    End Sub
End Class
