' A search entry control: the user picks one form, or ticks the all-forms box, and builds a list
' of criteria rows underneath. Choosing a form requests its structure from the forms manager
' service. The reply's JSON field definitions are flattened into FormInputs descriptors, with
' sub-form fields prefixed by the path of linking fields. The descriptors feed every form-criteria
' row, and a second constructor rebuilds a saved FormSearch by restoring its rows once the
' structure arrives.
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports FormsCreatorServiceConnector
Imports FormsManagerServiceConnector
Imports CompanyManagementServiceConnector
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.GridView
Imports UserManagementServiceConnector
Imports FormsManagerServiceConnector.FormsManagerSvc
Public Class SearchItem
    ''' <summary>
    ''' Panel that holds this entry; the delete handler removes the control from it.
    ''' </summary>
    Private _myStack As StackPanel
    ''' <summary>
    ''' Forms offered in FormsCombobox; the selected item becomes CurrFormsStructureReturnClass.
    ''' </summary>
    Private _forms As New List(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass)
    ''' <summary>
    ''' Structure records from the last successful reply, including sub-forms; the sub-ref builder
    ''' searches this list for parents.
    ''' </summary>
    Private _formStructures As ObservableCollection(Of FormsManagerSvc.FormStructureDetails)
    ''' <summary>
    ''' Flattened field descriptors that every form-criteria row is built with. Each reply replaces
    ''' the collection, so rows made for an earlier form are cleared at the same time.
    ''' </summary>
    Private _formInputs As ObservableCollection(Of FormsManagerSvc.FormInputs)
    Private _users As ObservableCollection(Of UserManagementSvc.UserResult)
    ''' <summary>
    ''' Saved search to restore; only the restoring constructor sets it, so OpenFormSearches adds
    ''' nothing for a new entry.
    ''' </summary>
    Private _selectedFormSearch As FormsManagerServiceConnector.FormsManagerSvc.FormSearch
    Public _tabId As Integer
    ''' <summary>
    ''' While True, a combobox selection change does not start a structure request. The restoring
    ''' constructor sets it before it selects the saved form in code.
    ''' </summary>
    Public OpeningForm As Boolean
    ''' <summary>
    ''' Form currently chosen in the combobox; Nothing in all-forms mode.
    ''' </summary>
    Public CurrFormsStructureReturnClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass

    ''' <summary>
    ''' Builds an empty entry with the form list bound to the combobox; no service call happens
    ''' until the user picks a form.
    ''' </summary>
    Public Sub New(
                  ByVal myStack As StackPanel,
                  ByVal forms As List(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass),
                  ByVal users As ObservableCollection(Of UserManagementSvc.UserResult),
                  ByVal tabId As Integer)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _myStack = myStack
        _forms = forms
        _users = users
        _tabId = tabId

        FormsCombobox.ItemsSource = _forms
        FormsCombobox.DisplayMemberPath = "Forms.FormName"
    End Sub

    ''' <summary>
    ''' Rebuilds an entry from a saved FormSearch. An Id of 0 restores all-forms mode straight away.
    ''' Otherwise the matching form is selected and its structure is requested, and the saved rows
    ''' are added in GotFormDataOpen.
    ''' </summary>
    Public Sub New(
                  ByVal myStack As StackPanel,
                  ByVal forms As List(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass),
                  ByVal users As ObservableCollection(Of UserManagementSvc.UserResult),
                  ByVal selectedForm As FormsManagerServiceConnector.FormsManagerSvc.FormSearch,
                  ByVal tabId As Integer)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _myStack = myStack
        _forms = forms
        _users = users
        _tabId = tabId
        _selectedFormSearch = selectedForm

        ' Set before SelectedIndex changes below, so SelectionChanged does not send a second
        ' ViewStructureDataAsync request for the same form.
        OpeningForm = True

        FormsCombobox.ItemsSource = _forms
        FormsCombobox.DisplayMemberPath = "Forms.FormName"

        ' A saved Id of 0 stands for an all-forms search, which has no form-specific fields.
        If selectedForm.Id = 0 Then
            ' Raises AllCheckBox_Checked, which clears the selection and disables the combobox.
            AllCheckBox.IsChecked = True
            CriteriaStackPanel.Children.Clear()
            NewCriteriaButton.Visibility = Windows.Visibility.Collapsed
            ' Empty descriptor list, so restored form rows get no field choices; property rows
            ' still get the user list.
            _formInputs = New ObservableCollection(Of FormsManagerSvc.FormInputs)
            OpenFormSearches()
        Else
            FormsCombobox.ItemsSource = _forms
            FormsCombobox.DisplayMemberPath = "Forms.FormName"
            ' If no form in the list has the saved Id, nothing is selected and no request is made,
            ' so the saved rows are never restored.
            Dim currentForm = _forms.Where(Function(x) x.Forms.FormID = selectedForm.Id).FirstOrDefault

            If currentForm IsNot Nothing Then
                ' Cleared again in GotFormDataOpen when the reply arrives, whatever its outcome.
                BusyIndicator.IsBusy = True
                FormsCombobox.SelectedIndex = _forms.IndexOf(currentForm)
                CurrFormsStructureReturnClass = currentForm

                ' Get the form struct and builds the list for inputbox use.
                Dim myFormManager = New FormsManagerSvc.FormManagerClass
                myFormManager.ACTIVE = True
                myFormManager.CreatedOn = Now
                myFormManager.CompanyId = Globals.CompanyId
                myFormManager.UserID = Globals.UserId
                myFormManager.FormDetails = New ObservableCollection(Of FormsManagerSvc.FormClass)
                myFormManager.FormDetails.Add(New FormsManagerSvc.FormClass With {
                                                .ACTIVE = True,
                                                .FormID = CurrFormsStructureReturnClass.Forms.FormID
                                                })
                myFormManager.Security = FormsManagerServiceConnector.Globals.SecurityData
                ' Asynchronous; the result comes back through GotFormDataOpen on the WithEvents
                ' client.
                newFormsManagerService.ViewStructureDataAsync(myFormManager)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Completion handler for every structure request, from either constructor or the combobox. On
    ''' success it resets the descriptors and criteria rows and flattens each structure. A
    ''' service-reported error shows its first error text, and a null result or error list shows a
    ''' generic notice.
    ''' </summary>
    Private Sub GotFormDataOpen(sender As Object, e As FormsManagerSvc.ViewStructureDataCompletedEventArgs) Handles newFormsManagerService.ViewStructureDataCompleted
        BusyIndicator.IsBusy = False

        If e.Error Is Nothing Then
            If e.Result IsNot Nothing Then
                If e.Result.Errors IsNot Nothing Then
                    If e.Result.Errors.Count = 0 Then
                        ' Kept for the whole reply so sub-form refs can look up their parent
                        ' structures.
                        _formStructures = e.Result.FormStructure
                        NewCriteriaButton.Visibility = Windows.Visibility.Visible
                        _formInputs = New ObservableCollection(Of FormsManagerSvc.FormInputs)
                        ' Old rows hold the previous form's descriptor collection, so they are
                        ' removed before the new one is filled.
                        CriteriaStackPanel.Children.Clear()

                        ' With no structures returned, saved rows are not restored and the panel
                        ' stays empty.
                        If _formStructures.Count > 0 Then
                            For Each item In _formStructures
                                ' Top-level structures keep plain labels and field names.
                                ' Sub-forms get their form name as a label prefix and a bracketed
                                ' path built from the linking fields in their parent chain.
                                If item.ParentID = 0 Then
                                    GatherFormInputs("", "", item)
                                Else
                                    Dim s = BuildParentSubRefString(item.ParentID, item.FormStrucId, _formStructures)
                                    GatherFormInputs(item.FormName, s, item)
                                End If
                            Next

                            ' Runs after every structure has been flattened, so restored rows can
                            ' match against the full descriptor list.
                            OpenFormSearches()
                        End If
                    Else
                        ' Only the first reported error is shown.
                        MessageBox.Show("The service is unavailable at this time, please try again shortly" & vbCrLf & e.Result.Errors(0).errorText, "Edit Form", MessageBoxButton.OK)
                    End If
                Else
                    MessageBox.Show("The form data is currently unavailable", "Edit Form", MessageBoxButton.OK)
                End If
            Else
                MessageBox.Show("The form data is currently unavailable", "Edit Form", MessageBoxButton.OK)
            End If
        Else
            If e.Error Is Nothing Then
                MessageBox.Show("The form data is currently unavailable", "Edit Form", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly" & vbCrLf & e.Error.ToString, "Edit Form", MessageBoxButton.OK)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes the entry from its parent panel; nothing else is cleaned up here.
    ''' </summary>
    Private Sub DeleteButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles DeleteButton.MouseLeftButtonUp
        _myStack.Children.Remove(Me)
    End Sub

    ''' <summary>
    ''' All-forms mode: the form selection and the form-criteria button are cleared, but existing
    ''' criteria rows stay in the panel.
    ''' </summary>
    Private Sub AllCheckBox_Checked(sender As Object, e As RoutedEventArgs) Handles AllCheckBox.Checked
        FormsCombobox.SelectedIndex = -1
        FormsCombobox.IsEnabled = False
        CurrFormsStructureReturnClass = Nothing
        NewCriteriaButton.Visibility = Windows.Visibility.Collapsed
    End Sub

    ''' <summary>
    ''' The criteria button stays hidden until a new structure reply makes it visible again.
    ''' </summary>
    Private Sub AllCheckBox_UnChecked(sender As Object, e As RoutedEventArgs) Handles AllCheckBox.Unchecked
        FormsCombobox.IsEnabled = True
        NewCriteriaButton.Visibility = Windows.Visibility.Collapsed
    End Sub

    ''' <summary>
    ''' Requests the structure of the newly selected form unless OpeningForm is set. Clearing the
    ''' selection (index -1) gives a Nothing item and no request.
    ''' </summary>
    Private Sub FormsCombobox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles FormsCombobox.SelectionChanged
        If FormsCombobox.SelectedItem IsNot Nothing And OpeningForm = False Then
            CurrFormsStructureReturnClass = DirectCast(FormsCombobox.SelectedItem, FormsCreatorSvc.FormStructureReturnClass)

            ' Get the form struct and builds the list for inputbox use.
            Dim myFormManager = New FormsManagerSvc.FormManagerClass
            myFormManager.ACTIVE = True
            myFormManager.CreatedOn = Now
            myFormManager.CompanyId = Globals.CompanyId
            myFormManager.UserID = Globals.UserId
            myFormManager.FormDetails = New ObservableCollection(Of FormsManagerSvc.FormClass)
            myFormManager.FormDetails.Add(New FormsManagerSvc.FormClass With {
                                            .ACTIVE = True,
                                            .FormID = CurrFormsStructureReturnClass.Forms.FormID
                                            })
            myFormManager.Security = FormsManagerServiceConnector.Globals.SecurityData
            newFormsManagerService.ViewStructureDataAsync(myFormManager)
            BusyIndicator.IsBusy = True
        End If
    End Sub

    ''' <summary>
    ''' Appends one descriptor per recognised field in a structure's form_fields object to
    ''' _formInputs. Each descriptor's Label gets a "subLabel: " prefix, and its Ref is the field
    ''' name, or the field name in brackets after subRef. For example, subLabel "Rooms", subRef
    ''' "rooms" and field "size" labelled "Size" give Label "Rooms: Size" and Ref "rooms[size]".
    ''' </summary>
    Private Sub GatherFormInputs(ByVal subLabel As String, ByVal subRef As String, ByVal form As FormsManagerSvc.FormStructureDetails)

        ' A structure with no JSON text adds no descriptors.
        If form.FormStructure = "" Then Exit Sub

        ' Text fields
        Dim formJson As Newtonsoft.Json.Linq.JObject
        ' Throws if the text is not valid JSON; nothing here catches it.
        formJson = Newtonsoft.Json.Linq.JObject.Parse(form.FormStructure)

        ' Each property of form_fields is one field, keyed by its name; item.First is the
        ' property's value object holding type, label and child.
        For Each item As Newtonsoft.Json.Linq.JProperty In formJson("form_fields").Children
            Dim key = item.Name

            ' Type matching is exact and case-sensitive; a field with an unlisted type adds no
            ' descriptor.
            If item.First("type").ToString.Equals("input") Then
                _formInputs.Add(New FormsManagerSvc.FormInputs With {
                                .MyType = FormsManagerSvc.FormInputs.Type.Text,
                                .Id = key,
                                .FormID = form.FormStrucId,
                                .Label = If(subLabel.Equals(""), item.First("label"), subLabel & ": " & item.First("label").ToString),
                                .Ref = If(subRef.Equals(""), item.Name, subRef & "[" & item.Name & "]")
                            })
            ElseIf item.First("type").ToString.Equals("checkGroup") Then
                _formInputs.Add(New FormsManagerSvc.FormInputs With {
                                .MyType = FormsManagerSvc.FormInputs.Type.Check,
                                .Id = key,
                                .FormID = form.FormStrucId,
                                .Label = If(subLabel.Equals(""), item.First("label"), subLabel & ": " & item.First("label").ToString),
                                .Ref = If(subRef.Equals(""), item.Name, subRef & "[" & item.Name & "]")
                                })
                ' A checkbox group is searched as a boolean, so its choices are fixed to "false"
                ' and "true" rather than taken from the JSON.
                _formInputs.Last.SelectionList = New ObservableCollection(Of String)
                _formInputs.Last.SelectionList.Add("false")
                _formInputs.Last.SelectionList.Add("true")
            ElseIf item.First("type").ToString.Equals("radioGroup") Then
                _formInputs.Add(New FormsManagerSvc.FormInputs With {
                                .MyType = FormsManagerSvc.FormInputs.Type.Radio,
                                .Id = key,
                                .FormID = form.FormStrucId,
                                .Label = If(subLabel.Equals(""), item.First("label"), subLabel & ": " & item.First("label").ToString),
                                .Ref = If(subRef.Equals(""), item.Name, subRef & "[" & item.Name & "]")
                                })
                _formInputs.Last.SelectionList = New ObservableCollection(Of String)
                ' The choices are the label of each entry in the field's child array, in JSON
                ' order.
                For Each radioItem In item.First("child")
                    _formInputs.Last.SelectionList.Add(radioItem("label"))
                Next
            ElseIf item.First("type").ToString.Equals("selectGroup") Then
                _formInputs.Add(New FormsManagerSvc.FormInputs With {
                                .MyType = FormsManagerSvc.FormInputs.Type.Selection,
                                .Id = key,
                                .FormID = form.FormStrucId,
                                .Label = If(subLabel.Equals(""), item.First("label"), subLabel & ": " & item.First("label").ToString),
                                .Ref = If(subRef.Equals(""), item.Name, subRef & "[" & item.Name & "]")
                                })
                _formInputs.Last.SelectionList = New ObservableCollection(Of String)
                For Each radioItem In item.First("child")
                    _formInputs.Last.SelectionList.Add(radioItem("label"))
                Next
            ElseIf item.First("type").ToString.Equals("multiSelectGroup") Then
                _formInputs.Add(New FormsManagerSvc.FormInputs With {
                                .MyType = FormsManagerSvc.FormInputs.Type.multiSelect,
                                .Id = key,
                                .FormID = form.FormStrucId,
                                .Label = If(subLabel.Equals(""), item.First("label"), subLabel & ": " & item.First("label").ToString),
                                .Ref = If(subRef.Equals(""), item.Name, subRef & "[" & item.Name & "]")
                            })
                _formInputs.Last.SelectionList = New ObservableCollection(Of String)
                ' Multi-select choices come from child labels, the same way as radio and select
                ' groups.
                For Each dropdownItem In item.First("child")
                    _formInputs.Last.SelectionList.Add(dropdownItem("label"))
                Next
            ElseIf item.First("type").ToString.Equals("numeric") Then
                ' Numeric, currency and summary fields get no SelectionList; only their type,
                ' label and ref are recorded.
                _formInputs.Add(New FormsManagerSvc.FormInputs With {
                                .MyType = FormsManagerSvc.FormInputs.Type.Numeric,
                                .Id = key,
                                .FormID = form.FormStrucId,
                                .Label = If(subLabel.Equals(""), item.First("label"), subLabel & ": " & item.First("label").ToString),
                                .Ref = If(subRef.Equals(""), item.Name, subRef & "[" & item.Name & "]")
                                })
            ElseIf item.First("type").ToString.Equals("currency") Then
                _formInputs.Add(New FormsManagerSvc.FormInputs With {
                                .MyType = FormsManagerSvc.FormInputs.Type.Currency,
                                .Id = key,
                                .FormID = form.FormStrucId,
                                .Label = If(subLabel.Equals(""), item.First("label"), subLabel & ": " & item.First("label").ToString),
                                .Ref = If(subRef.Equals(""), item.Name, subRef & "[" & item.Name & "]")
                                })
            ElseIf item.First("type").ToString.Equals("summarynumeric") Then
                _formInputs.Add(New FormsManagerSvc.FormInputs With {
                                .MyType = FormsManagerSvc.FormInputs.Type.NumberSummary,
                                .Id = key,
                                .FormID = form.FormStrucId,
                                .Label = If(subLabel.Equals(""), item.First("label"), subLabel & ": " & item.First("label").ToString),
                                .Ref = If(subRef.Equals(""), item.Name, subRef & "[" & item.Name & "]")
                                })
            End If

        Next
    End Sub

    ''' <summary>
    ''' Recreates the saved search's rows in the criteria panel. Form rows use the current
    ''' _formInputs, and property rows use the user list. Property rows are only restored when the
    ''' saved FormInputs collection is not Nothing.
    ''' </summary>
    Public Sub OpenFormSearches()
        If _selectedFormSearch IsNot Nothing Then
            If _selectedFormSearch.FormInputs IsNot Nothing Then
                For Each item As FormsManagerSvc.FormInputs In _selectedFormSearch.FormInputs
                    ' This SearchItemRow overload takes a saved input; the row is given the
                    ' current descriptor list along with it.
                    Dim newSearchItem As New SearchItemRow(CriteriaStackPanel, _formInputs, item)
                    CriteriaStackPanel.Children.Add(newSearchItem)
                Next

                ' Saved property criteria are restored after all form criteria, so they always
                ' appear below them.
                For Each item As FormsManagerSvc.FormProperties In _selectedFormSearch.FormProperties
                    Dim newSearchItem As New SearchItemRow(CriteriaStackPanel, _users, item)
                    CriteriaStackPanel.Children.Add(newSearchItem)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hover colour for the criteria button; the sender must be a Border for the cast to work.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles NewCriteriaButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles NewCriteriaButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    Private Sub NewPropCriteriaButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles NewPropCriteriaButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub NewPropCriteriaButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles NewPropCriteriaButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    ''' <summary>
    ''' Adds an empty form-criteria row only when a single form is selected. Otherwise it shows an
    ''' error and adds nothing.
    ''' </summary>
    Private Sub NewCriteriaButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles NewCriteriaButton.MouseLeftButtonUp
        If AllCheckBox.IsChecked Then
            MessageBox.Show("Select all forms has been checked. Unable to add form criteria.", "All forms checked.", MessageBoxButton.OK, MessageBoxImage.Error)
        ElseIf FormsCombobox.SelectedItem Is Nothing Then
            MessageBox.Show("No form selected. Please select a form before continuing.", "No form selected.", MessageBoxButton.OK, MessageBoxImage.Error)
        Else
            ' The row gets the current descriptor collection, so its field choices reflect the
            ' last structure reply.
            Dim newSearchItem As New SearchItemRow(CriteriaStackPanel, _formInputs)
            CriteriaStackPanel.Children.Add(newSearchItem)
        End If
    End Sub

    ''' <summary>
    ''' Property rows use only the user list, so they can be added in all-forms mode or before any
    ''' form is chosen.
    ''' </summary>
    Private Sub NewPropCriteriaButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles NewPropCriteriaButton.MouseLeftButtonUp
        Dim newSearchItem As New SearchItemRow(CriteriaStackPanel, _users)
        CriteriaStackPanel.Children.Add(newSearchItem)
    End Sub

    ''' <summary>
    ''' Scratch state for BuildParentSubRefString: the linking field names, from innermost to
    ''' outermost, collected by BuildChildrenList.
    ''' </summary>
    Private Property strList As List(Of String)
    Private Property formStructList As ObservableCollection(Of FormsManagerSvc.FormStructureDetails)

    ''' <summary>
    ''' Resets the scratch list, walks up the parent chain from the given sub-form, then joins the
    ''' collected names into the bracketed path that GatherFormInputs puts in front of field names.
    ''' </summary>
    Private Function BuildParentSubRefString(ByVal parentId As Integer, ByVal formStructId As Integer, ByVal formStr As ObservableCollection(Of FormsManagerSvc.FormStructureDetails)) As String
        strList = New List(Of String)
        formStructList = formStr
        BuildChildrenList(parentId, formStructId)
        Return BuildString()
    End Function

    ''' <summary>
    ''' Finds the parent structure (FormStrucId = parentId) and records each of its fields whose
    ''' default_value equals the child's id, which is the field that links to the sub-form. If the
    ''' parent has a form_parent_id above 0, it recurses one level up, using the parent's own id as
    ''' the child. For example, child 7 under parent 3 with field "rooms" defaulting to "7", where 3
    ''' has form_parent_id 0, leaves strList = ["rooms"].
    ''' </summary>
    Private Sub BuildChildrenList(ByVal parentId As Integer, ByVal formStructId As Integer)
        If formStructList IsNot Nothing And formStructList.Count > 0 Then
            ' If the parent id matches no returned structure, nothing is added and the path stays
            ' empty.
            Dim childform = formStructList.Where(Function(frm) frm.FormStrucId = parentId).Select(Function(frm) frm).FirstOrDefault
            If childform IsNot Nothing Then
                Dim formJson As Newtonsoft.Json.Linq.JObject
                formJson = Newtonsoft.Json.Linq.JObject.Parse(childform.FormStructure)

                For Each item As Newtonsoft.Json.Linq.JProperty In formJson("form_fields").Children
                    ' Fields without a default_value cannot link to a sub-form.
                    If item.First("default_value") IsNot Nothing Then
                        ' Compared as text, so the default value must be exactly the child id's
                        ' digits.
                        If item.First("default_value").ToString = formStructId.ToString Then
                            strList.Add(item.Name)
                            ' Convert.ToInt32 throws if form_parent_id is not numeric text.
                            If formJson("form_parent_id").ToString IsNot Nothing And Convert.ToInt32(formJson("form_parent_id").ToString) > 0 Then
                                Dim pId = Convert.ToInt32(formJson("form_parent_id").ToString)
                                ' The recursion runs once for each matching field, so a parent
                                ' with two fields linking the same child adds the grandparent's
                                ' link twice.
                                BuildChildrenList(pId, parentId)
                            End If
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Joins strList from outermost to innermost: the last name is written plainly and each earlier
    ''' name is appended in brackets. For example, ["sub", "group"] becomes "group[sub]", one name
    ''' stays as it is, and an empty list gives "".
    ''' </summary>
    Private Function BuildString()
        Dim s As String = ""
        If strList.Count >= 2 Then
            Dim lastIndex As Integer = strList.Count - 1
            For index = lastIndex To 0 Step -1
                If index = lastIndex Then
                    s = strList(index).ToString
                Else
                    s = s & "[" & strList(index) & "]"
                End If
            Next
        ElseIf strList.Count = 1 Then
            s = strList(0).ToString
        End If

        Return s
    End Function

    ''' <summary>
    ''' One service client per entry, created by the field initializer before either constructor
    ''' body runs. The WithEvents declaration lets GotFormDataOpen receive this client's
    ''' ViewStructureDataCompleted replies.
    ''' </summary>
    Private WithEvents newFormsManagerService As FormsManagerSvc.FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance()
End Class
