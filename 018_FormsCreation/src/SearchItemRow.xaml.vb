' Builds one editable row of a search query, either a criterion on a form field (FormInputs) or on
' a form property (FormProperties), and keeps the chosen model object updated as the user edits
' it. The constructors pick the mode from their argument types, fill ItemsBox with candidates and,
' when given a saved criterion, select its entry and call PopulateSearchRow to restore its
' operator and value. ItemsBox_SelectionChanged and PopulateSearchRow both start with
' ResetSearchItems and then reveal only the operator entries and value editor that suit the chosen
' type. The change handlers write each edit straight into SelectedSearchItem or
' SelectedSearchProperty, so a caller reads the criterion from those objects rather than from the
' controls. A row removes itself from its hosting StackPanel when RemoveBorder is clicked.
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports FormsCreatorServiceConnector
Imports FormsManagerServiceConnector.FormsManagerSvc

''' <summary>
''' Controls used here are declared in the row's XAML and exist only after InitializeComponent,
''' which is why each constructor calls it before touching any control.
''' </summary>
Public Class SearchItemRow

    ''' <summary>
    ''' Panel that hosts this row; kept only so the remove handler can take the row out of it.
    ''' </summary>
    Private _myStack As StackPanel
    ''' <summary>
    ''' Candidate form fields shown in ItemsBox; set only by the form-field constructors, so it
    ''' stays Nothing in property rows.
    ''' </summary>
    Public Property MyFormInputs As ObservableCollection(Of FormInputs)
    ''' <summary>
    ''' The form field this row edits. Handlers write operator and value into it, so it carries the
    ''' criterion; within this class it is never set in property rows.
    ''' </summary>
    Public Property SelectedSearchItem As FormInputs
    ''' <summary>
    ''' User wrappers for UsersCombobox, filled only by the property constructors; form-field rows
    ''' leave it empty.
    ''' </summary>
    Dim _users As New ObservableCollection(Of User)
    ''' <summary>
    ''' The property criterion this row edits; it starts as a blank list entry when the user picks a
    ''' type and is replaced by the saved criterion when one is passed in.
    ''' </summary>
    Public Property SelectedSearchProperty As FormProperties
    ''' <summary>
    ''' Last status id picked in either status picker, shared by both; it is 0 until set, which is
    ''' the value the plain property constructor hands to the pickers.
    ''' </summary>
    Public Property _status As Integer

    ''' <summary>
    ''' Selects the badge SetSimpleUi shows: F for form-field rows, P for property rows; Other hides
    ''' the badge.
    ''' </summary>
    Private Enum UiTypes
        FormCriteria
        ProrpertyCriteria
        Other
    End Enum

    ''' <summary>
    ''' Form-field row with nothing selected: lists the fields and waits for the user to pick one.
    ''' </summary>
    Public Sub New(ByVal myStack As StackPanel, ByVal formInputs As ObservableCollection(Of FormInputs))

        InitializeComponent()

        MyFormInputs = formInputs
        _myStack = myStack
        ' Entries show their Label text while the selected object is still the FormInputs instance
        ' itself.
        ItemsBox.DisplayMemberPath = "Label"
        ItemsBox.ItemsSource = MyFormInputs
        SetSimpleUi(UiTypes.FormCriteria)
    End Sub
    ''' <summary>
    ''' Form-field row restored from a saved criterion. The saved item is matched to a list entry by
    ''' both Id and FormID, so two fields sharing an Id on different forms do not match each other.
    ''' </summary>
    Public Sub New(ByVal myStack As StackPanel, ByVal formInputs As ObservableCollection(Of FormInputs), ByVal selectedItem As FormInputs)

        InitializeComponent()
        MyFormInputs = formInputs
        _myStack = myStack
        ItemsBox.DisplayMemberPath = "Label"
        ItemsBox.ItemsSource = MyFormInputs
        Dim res = MyFormInputs.Where(Function(x) x.Id = selectedItem.Id And x.FormID = selectedItem.FormID).FirstOrDefault
        ' When no list entry matches, the row stays unselected and the saved condition and value
        ' are not shown.
        If res IsNot Nothing Then
            ' Setting SelectedIndex raises ItemsBox_SelectionChanged at once, which lays out
            ' editors for the list entry and makes it SelectedSearchItem; PopulateSearchRow then
            ' swaps in the passed selectedItem and fills its saved operator and value, so these
            ' two steps must stay in this order.
            ItemsBox.SelectedIndex = MyFormInputs.IndexOf(res)
            PopulateSearchRow(selectedItem)
        End If
        SetSimpleUi(UiTypes.FormCriteria)
    End Sub
    ''' <summary>
    ''' Property row with nothing selected; users from the user service are wrapped as User entries
    ''' for the user picker.
    ''' </summary>
    Public Sub New(ByVal myStack As StackPanel, ByVal users As ObservableCollection(Of UserManagementServiceConnector.UserManagementSvc.UserResult))

        InitializeComponent()

        ' Ten blank FormProperties carrying only Type. Their order here is the index the restoring
        ' constructor maps each Type to, so both lists must change together.
        Dim dummnyList As New List(Of FormProperties)
        dummnyList.Add(New FormProperties With {.Type = FormProperties.PropertyType.Status})
        dummnyList.Add(New FormProperties With {.Type = FormProperties.PropertyType.FormTemplateStatus})
        dummnyList.Add(New FormProperties With {.Type = FormProperties.PropertyType.TemplateName})
        dummnyList.Add(New FormProperties With {.Type = FormProperties.PropertyType.FilledFormID})
        dummnyList.Add(New FormProperties With {.Type = FormProperties.PropertyType.User})
        dummnyList.Add(New FormProperties With {.Type = FormProperties.PropertyType.FormData})
        dummnyList.Add(New FormProperties With {.Type = FormProperties.PropertyType.MetadataPerson})
        dummnyList.Add(New FormProperties With {.Type = FormProperties.PropertyType.MetadataCompany})
        dummnyList.Add(New FormProperties With {.Type = FormProperties.PropertyType.MetadataBuilding})
        dummnyList.Add(New FormProperties With {.Type = FormProperties.PropertyType.ChangeDate})


        _myStack = myStack
        ' _status is still 0 here, so both status pickers are given that starting value.
        StatusSelectFormSet.PopulateInstanceStatusCombo(_status)
        StatusSelectForm.PopulateFormStatusCombo(_status)

        ' Each wrapper's FullName is first name and last name joined by one space; UserID is kept
        ' so saved criteria can find their user.
        For Each i In users
            _users.Add(New User With {.FullName = i.FirstName + " " + i.LastName, .UserID = i.UserID})
        Next
        UsersCombobox.ItemsSource = _users
        UsersCombobox.DisplayMemberPath = "FullName"
        ' Blank entries have no label, so ItemsBox shows each entry's Type value instead.
        ItemsBox.DisplayMemberPath = "Type"
        ItemsBox.ItemsSource = dummnyList
        ' Without the CanViewStatus permission both status pickers stay visible but stop receiving
        ' mouse input, so their status cannot be changed by clicking.
        If Globals.UserCredentials.Permissions.CanViewStatus = False Then

            StatusSelectFormSet.IsHitTestVisible = False
            StatusSelectForm.IsHitTestVisible = False

        End If
        SetSimpleUi(UiTypes.ProrpertyCriteria)
    End Sub
    ''' <summary>
    ''' Property row restored from a saved criterion; a Nothing user list is accepted here and
    ''' leaves the user picker empty.
    ''' </summary>
    Public Sub New(ByVal myStack As StackPanel, ByVal users As ObservableCollection(Of UserManagementServiceConnector.UserManagementSvc.UserResult), ByVal selectedItem As FormProperties)

        InitializeComponent()

        Dim dummnyList As New List(Of FormProperties)
        dummnyList.Add(New FormProperties With {.Type = FormProperties.PropertyType.Status})
        dummnyList.Add(New FormProperties With {.Type = FormProperties.PropertyType.FormTemplateStatus})
        dummnyList.Add(New FormProperties With {.Type = FormProperties.PropertyType.TemplateName})
        dummnyList.Add(New FormProperties With {.Type = FormProperties.PropertyType.FilledFormID})
        dummnyList.Add(New FormProperties With {.Type = FormProperties.PropertyType.User})
        dummnyList.Add(New FormProperties With {.Type = FormProperties.PropertyType.FormData})
        dummnyList.Add(New FormProperties With {.Type = FormProperties.PropertyType.MetadataPerson})
        dummnyList.Add(New FormProperties With {.Type = FormProperties.PropertyType.MetadataCompany})
        dummnyList.Add(New FormProperties With {.Type = FormProperties.PropertyType.MetadataBuilding})
        dummnyList.Add(New FormProperties With {.Type = FormProperties.PropertyType.ChangeDate})


        _myStack = myStack
        ' The saved status is read before the pickers are filled, so they receive the stored id
        ' instead of 0.
        _status = selectedItem.StatusID
        StatusSelectFormSet.PopulateInstanceStatusCombo(_status)
        StatusSelectForm.PopulateFormStatusCombo(_status)
        If users IsNot Nothing Then
            For Each i In users
                _users.Add(New User With {.FullName = i.FirstName + " " + i.LastName, .UserID = i.UserID})
            Next
        End If
        UsersCombobox.ItemsSource = _users
        UsersCombobox.DisplayMemberPath = "FullName"
        ItemsBox.DisplayMemberPath = "Type"
        ItemsBox.ItemsSource = dummnyList
        If Globals.UserCredentials.Permissions.CanViewStatus = False Then

            StatusSelectFormSet.IsHitTestVisible = False
            StatusSelectForm.IsHitTestVisible = False

        End If
        ' Maps the saved Type to its position in the list built above; a Type outside these ten
        ' leaves ItemsBox unselected. Setting the index raises ItemsBox_SelectionChanged, which
        ' shows the editors and, for ChangeDate, writes a default date range into the blank entry.
        Select Case selectedItem.Type
            Case FormProperties.PropertyType.Status
                ItemsBox.SelectedIndex = 0
            Case FormProperties.PropertyType.FormTemplateStatus
                ItemsBox.SelectedIndex = 1
            Case FormProperties.PropertyType.TemplateName
                ItemsBox.SelectedIndex = 2
            Case FormProperties.PropertyType.FilledFormID
                ItemsBox.SelectedIndex = 3
            Case FormProperties.PropertyType.User
                ItemsBox.SelectedIndex = 4
            Case FormProperties.PropertyType.FormData
                ItemsBox.SelectedIndex = 5
            Case FormProperties.PropertyType.MetadataPerson
                ItemsBox.SelectedIndex = 6
            Case FormProperties.PropertyType.MetadataCompany
                ItemsBox.SelectedIndex = 7
            Case FormProperties.PropertyType.MetadataBuilding
                ItemsBox.SelectedIndex = 8
            Case FormProperties.PropertyType.ChangeDate
                ItemsBox.SelectedIndex = 9
        End Select
        ' Runs after the selection so the saved property replaces the blank entry as
        ' SelectedSearchProperty, and its condition, value and dates overwrite the defaults just
        ' shown.
        PopulateSearchRow(Nothing, selectedItem)
        SetSimpleUi(UiTypes.ProrpertyCriteria)
    End Sub


    ''' <summary>
    ''' Restores a saved criterion into the controls. For each argument given, it resets all
    ''' editors, stores the object as the current selection, selects the operator matching its
    ''' Condition text, then shows and fills the editor for its type. Setting controls here raises
    ''' their change handlers, which write the control values back into the object.
    ''' </summary>
    Private Sub PopulateSearchRow(Optional ByVal selectedItem As FormInputs = Nothing, Optional ByVal selectedProperty As FormProperties = Nothing)
        If selectedItem IsNot Nothing Then
            SelectedSearchItem = selectedItem
            ResetSearchItems()
            ' An empty or unknown Condition matches no case and leaves no operator selected.
            Select Case SelectedSearchItem.Condition

                Case "="
                    OperatorBox.SelectedItem = EqualsItem
                Case ">"
                    OperatorBox.SelectedItem = MoreThanItem
                Case ">="
                    OperatorBox.SelectedItem = MoreThanEqualTooItem
                Case "<>"
                    OperatorBox.SelectedItem = NotEqualsItem
                Case "<"
                    OperatorBox.SelectedItem = LessThanItem
                Case "<="
                    OperatorBox.SelectedItem = LessThanEqualTooItem
                Case "Has"
                    OperatorBox.SelectedItem = ContainsItem
            End Select

            Select Case SelectedSearchItem.MyType
                ' Choice-like fields offer only the equals and not-equals operators and list their
                ' allowed values in ResultBox.
                Case FormInputs.Type.Selection, FormInputs.Type.table, FormInputs.Type.profile, FormInputs.Type.signature
                    EqualsItem.Visibility = Windows.Visibility.Visible
                    NotEqualsItem.Visibility = Windows.Visibility.Visible
                    ResultBox.Visibility = Windows.Visibility.Visible

                    ' Clearing drops choices left from a previous field. The counter i tracks each
                    ' entry's position so the one equal to the saved SearchIt gets selected; with
                    ' choices A, B, C and SearchIt B, index 1 is selected.
                    ResultBox.Items.Clear()
                    Dim i = 0
                    For Each item In SelectedSearchItem.SelectionList
                        ResultBox.Items.Add(New System.Windows.Controls.ComboBoxItem() With {.Content = item})
                        If item.Equals(SelectedSearchItem.SearchIt) Then
                            ResultBox.SelectedIndex = i
                        End If
                        i += 1
                    Next
                    ' No entry matched the saved value, so the saved value itself is offered as
                    ' the selection.
                    If ResultBox.SelectedIndex = -1 Then
                        ResultBox.SelectedItem = SelectedSearchItem.SearchIt
                    End If
                ' Text fields offer only the contains operator, matched by the Has condition.
                Case FormInputs.Type.text
                    ContainsItem.Visibility = Windows.Visibility.Visible
                    ResultTextBox.Visibility = Windows.Visibility.Visible
                    ResultTextBox.Text = SelectedSearchItem.SearchIt
                    ' Reading the text back turns a Nothing SearchIt into an empty string, since a
                    ' WPF TextBox never returns Nothing from Text.
                    SelectedSearchItem.SearchIt = ResultTextBox.Text
                ' Number-like fields offer all six comparisons; numeric and float use
                ' ResultNumericBox, while currency uses ResultCurrencyBox.
                Case FormInputs.Type.numeric, FormInputs.Type.float, FormInputs.Type.currency
                    EqualsItem.Visibility = Windows.Visibility.Visible
                    NotEqualsItem.Visibility = Windows.Visibility.Visible
                    LessThanItem.Visibility = Windows.Visibility.Visible
                    LessThanEqualTooItem.Visibility = Windows.Visibility.Visible
                    MoreThanItem.Visibility = Windows.Visibility.Visible
                    MoreThanEqualTooItem.Visibility = Windows.Visibility.Visible
                    If SelectedSearchItem.MyType = FormInputs.Type.numeric Or SelectedSearchItem.MyType = FormInputs.Type.float Then
                        ResultNumericBox.Visibility = Windows.Visibility.Visible

                        ' An empty saved value clears the box; otherwise the text is parsed using
                        ' the current culture, so "2.5" gives 2.5 where the period is the decimal
                        ' mark, and text that is not a number raises an exception.
                        If String.IsNullOrEmpty(SelectedSearchItem.SearchIt) Then
                            ResultNumericBox.Value = Nothing
                        Else
                            ResultNumericBox.Value = Convert.ToDouble(SelectedSearchItem.SearchIt)
                        End If
                        ' Writing the box value back gives SearchIt the box's own formatting; an
                        ' empty box yields an empty string, since ToString on an empty Nullable
                        ' returns "".
                        SelectedSearchItem.SearchIt = ResultNumericBox.Value.ToString
                    Else
                        ResultCurrencyBox.Visibility = Windows.Visibility.Visible

                        If String.IsNullOrEmpty(SelectedSearchItem.SearchIt) Then
                            ResultCurrencyBox.Value = Nothing
                        Else
                            ResultCurrencyBox.Value = Convert.ToDouble(SelectedSearchItem.SearchIt)
                        End If
                        ' Same write-back for currency values.
                        SelectedSearchItem.SearchIt = ResultCurrencyBox.Value.ToString
                    End If

            End Select
        End If
        ' Property branch: the same reset-then-fill sequence, with extra operator names that only
        ' property criteria use.
        If selectedProperty IsNot Nothing Then

            SelectedSearchProperty = selectedProperty
            ResetSearchItems()
            Select Case SelectedSearchProperty.Condition

                Case "="
                    OperatorBox.SelectedItem = EqualsItem
                Case ">"
                    OperatorBox.SelectedItem = MoreThanItem
                Case ">="
                    OperatorBox.SelectedItem = MoreThanEqualTooItem
                Case "<>"
                    OperatorBox.SelectedItem = NotEqualsItem
                Case "<"
                    OperatorBox.SelectedItem = LessThanItem
                Case "<="
                    OperatorBox.SelectedItem = LessThanEqualTooItem
                Case "Has"
                    OperatorBox.SelectedItem = ContainsItem
                Case "Date"
                    OperatorBox.SelectedItem = DateItem
                Case "DateTime"
                    OperatorBox.SelectedItem = DateTimeItem
                Case "Numeric"
                    OperatorBox.SelectedItem = NumericItem
                Case "Text"
                    OperatorBox.SelectedItem = TextItem
                Case "Select"
                    OperatorBox.SelectedItem = SelectItem

            End Select

            ' Each type reveals its own editor. The FormData and Metadata types read MetaDataItem,
            ' so a property of those types must carry one.
            Select Case SelectedSearchProperty.Type
                Case FormProperties.PropertyType.Status
                    OperatorBox.Visibility = Windows.Visibility.Visible
                    NotEqualsItem.Visibility = Windows.Visibility.Visible
                    EqualsItem.Visibility = Windows.Visibility.Visible
                    StatusSelectFormSet.Visibility = Windows.Visibility.Visible
                Case FormProperties.PropertyType.FormTemplateStatus
                    OperatorBox.Visibility = Windows.Visibility.Visible
                    NotEqualsItem.Visibility = Windows.Visibility.Visible
                    EqualsItem.Visibility = Windows.Visibility.Visible
                    StatusSelectForm.Visibility = Windows.Visibility.Visible
                ' Only FormData also shows MetaNameTextBox, where the metadata name is edited.
                Case FormProperties.PropertyType.FormData
                    OperatorBox.Visibility = Windows.Visibility.Visible
                    MetaDataStackPanel.Visibility = Windows.Visibility.Visible
                    ContainsItem.Visibility = Windows.Visibility.Visible
                    ResultTextBox.Visibility = Windows.Visibility.Visible
                    MetaNameTextBox.Visibility = Windows.Visibility.Visible
                    MetaNameTextBox.Text = selectedProperty.MetaDataItem.Name
                    ResultTextBox.Text = selectedProperty.MetaDataItem.Value
                Case FormProperties.PropertyType.MetadataPerson
                    OperatorBox.Visibility = Windows.Visibility.Visible
                    MetaDataStackPanel.Visibility = Windows.Visibility.Visible
                    ContainsItem.Visibility = Windows.Visibility.Visible
                    ResultTextBox.Visibility = Windows.Visibility.Visible
                    MetaNameTextBox.Text = selectedProperty.MetaDataItem.Name
                    ResultTextBox.Text = selectedProperty.MetaDataItem.Value
                Case FormProperties.PropertyType.MetadataCompany
                    OperatorBox.Visibility = Windows.Visibility.Visible
                    MetaDataStackPanel.Visibility = Windows.Visibility.Visible
                    ContainsItem.Visibility = Windows.Visibility.Visible
                    ResultTextBox.Visibility = Windows.Visibility.Visible
                    MetaNameTextBox.Text = selectedProperty.MetaDataItem.Name
                    ResultTextBox.Text = selectedProperty.MetaDataItem.Value

                Case FormProperties.PropertyType.MetadataBuilding
                    OperatorBox.Visibility = Windows.Visibility.Visible
                    MetaDataStackPanel.Visibility = Windows.Visibility.Visible
                    ContainsItem.Visibility = Windows.Visibility.Visible
                    ResultTextBox.Visibility = Windows.Visibility.Visible
                    MetaNameTextBox.Text = selectedProperty.MetaDataItem.Name
                    ResultTextBox.Text = selectedProperty.MetaDataItem.Value

                Case FormProperties.PropertyType.TemplateName
                    OperatorBox.Visibility = Windows.Visibility.Visible
                    ContainsItem.Visibility = Windows.Visibility.Visible
                    ResultTextBox.Visibility = Windows.Visibility.Visible
                    ' The template-name criterion is shown in the free-text box, taken from
                    ' FormSetID.
                    ResultTextBox.Text = selectedProperty.FormSetID

                ' OperatorBox is not touched here, but ResetSearchItems left it visible, so the id
                ' box appears together with the equals and not-equals choices.
                Case FormProperties.PropertyType.FilledFormID
                    FilledFormIDBox.Visibility = Windows.Visibility.Visible
                    EqualsItem.Visibility = Windows.Visibility.Visible
                    NotEqualsItem.Visibility = Windows.Visibility.Visible
                    FilledFormIDBox.Value = selectedProperty.FilledFormID
                Case FormProperties.PropertyType.User
                    OperatorBox.Visibility = Windows.Visibility.Visible
                    UsersCombobox.Visibility = Windows.Visibility.Visible
                    EqualsItem.Visibility = Windows.Visibility.Visible
                    NotEqualsItem.Visibility = Windows.Visibility.Visible
                    ' The saved UserID is looked up among the wrappers; a user missing from the
                    ' list leaves the picker unselected.
                    Dim selitem = _users.Where(Function(x) x.UserID = selectedProperty.UserID).FirstOrDefault
                    If selitem IsNot Nothing Then
                        UsersCombobox.SelectedIndex = _users.IndexOf(selitem)

                    End If
                ' A date range replaces the operator with two date pickers; setting them raises
                ' the date handlers, which copy the same dates back into SelectedSearchProperty.
                Case FormProperties.PropertyType.ChangeDate
                    OperatorBox.Visibility = Windows.Visibility.Collapsed
                    stckDates.Visibility = Windows.Visibility.Visible
                    dtFrom.SelectedDate = SelectedSearchProperty.DateStart
                    dtTo.SelectedDate = SelectedSearchProperty.DateEnd
            End Select

        End If


    End Sub

    ''' <summary>
    ''' Puts the row into a neutral state: every operator entry and value editor is collapsed, and
    ''' OperatorBox stays visible with nothing chosen. Callers then reveal what the new type needs.
    ''' </summary>
    Private Sub ResetSearchItems()

        EqualsItem.Visibility = Windows.Visibility.Collapsed
        NotEqualsItem.Visibility = Windows.Visibility.Collapsed
        ContainsItem.Visibility = Windows.Visibility.Collapsed
        LessThanItem.Visibility = Windows.Visibility.Collapsed
        LessThanEqualTooItem.Visibility = Windows.Visibility.Collapsed
        MoreThanItem.Visibility = Windows.Visibility.Collapsed
        MoreThanEqualTooItem.Visibility = Windows.Visibility.Collapsed
        DateItem.Visibility = Windows.Visibility.Collapsed
        DateTimeItem.Visibility = Windows.Visibility.Collapsed
        NumericItem.Visibility = Windows.Visibility.Collapsed
        TextItem.Visibility = Windows.Visibility.Collapsed
        SelectItem.Visibility = Windows.Visibility.Collapsed
        ResultBox.Visibility = Windows.Visibility.Collapsed
        ResultTextBox.Visibility = Windows.Visibility.Collapsed
        ResultNumericBox.Visibility = Windows.Visibility.Collapsed
        ResultCurrencyBox.Visibility = Windows.Visibility.Collapsed
        FilledFormIDBox.Visibility = Windows.Visibility.Collapsed
        StatusSelectFormSet.Visibility = Windows.Visibility.Collapsed
        UsersCombobox.Visibility = Windows.Visibility.Collapsed
        MetaDataStackPanel.Visibility = Windows.Visibility.Collapsed
        MetaNameTextBox.Visibility = Windows.Visibility.Collapsed
        StatusSelectForm.Visibility = Windows.Visibility.Collapsed
        OperatorBox.Visibility = Windows.Visibility.Visible
        ' Clearing the operator raises OperatorBox_SelectionChanged with no item, which the
        ' handler ignores, so the model's Condition keeps its old value until a new operator is
        ' picked.
        OperatorBox.SelectedIndex = -1
        stckDates.Visibility = Windows.Visibility.Collapsed
        MetaPersonComboBox.Visibility = Windows.Visibility.Collapsed
        MetaCompanyComboBox.Visibility = Windows.Visibility.Collapsed
        MetaBuildingComboBox.Visibility = Windows.Visibility.Collapsed
    End Sub

    ''' <summary>
    ''' Takes this row out of its host panel; for the click to remove it, the row must sit in the
    ''' same panel passed to its constructor.
    ''' </summary>
    Private Sub RemoveBorder_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles RemoveBorder.MouseLeftButtonUp

        _myStack.Children.Remove(Me)

    End Sub

    ''' <summary>
    ''' Reacts to a new field or property in ItemsBox: it resets the editors, makes the choice the
    ''' current selection, shows only the editors for its type and seeds the model's value from the
    ''' visible control.
    ''' </summary>
    Private Sub ItemsBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles ItemsBox.SelectionChanged

        If ItemsBox.SelectedItem IsNot Nothing Then

            ResetSearchItems()
            ' Within this class SelectedSearchItem only holds FormInputs from form-field rows, so
            ' the cast is reached only when ItemsBox also holds FormInputs. A switch to a field of
            ' another type leaves no operator chosen.
            If SelectedSearchItem IsNot Nothing Then
                If SelectedSearchItem.MyType <> CType(ItemsBox.SelectedItem, FormInputs).MyType Then
                    OperatorBox.SelectedItem = Nothing
                End If
            End If

            If TypeOf (ItemsBox.SelectedItem) Is FormInputs Then
                SelectedSearchItem = CType(ItemsBox.SelectedItem, FormInputs)
                Select Case SelectedSearchItem.MyType
                    Case FormInputs.Type.Selection, FormInputs.Type.table, FormInputs.Type.profile, FormInputs.Type.signature
                        EqualsItem.Visibility = Windows.Visibility.Visible
                        NotEqualsItem.Visibility = Windows.Visibility.Visible
                        ResultBox.Visibility = Windows.Visibility.Visible
                        OperatorBox.Visibility = Windows.Visibility.Visible

                        ResultBox.Items.Clear()

                        ' The choices are rebuilt with nothing selected, and the old value is
                        ' cleared so a value from the previous field cannot carry over.
                        For Each item In SelectedSearchItem.SelectionList
                            ResultBox.Items.Add(New System.Windows.Controls.ComboBoxItem() With {.Content = item})
                        Next
                        SelectedSearchItem.SearchIt = ""
                    Case FormInputs.Type.text
                        ContainsItem.Visibility = Windows.Visibility.Visible
                        ResultTextBox.Visibility = Windows.Visibility.Visible
                        ' The current text becomes the value, so text typed before switching
                        ' fields is kept.
                        SelectedSearchItem.SearchIt = ResultTextBox.Text
                    Case FormInputs.Type.numeric, FormInputs.Type.currency, FormInputs.Type.float
                        EqualsItem.Visibility = Windows.Visibility.Visible
                        NotEqualsItem.Visibility = Windows.Visibility.Visible
                        LessThanItem.Visibility = Windows.Visibility.Visible
                        LessThanEqualTooItem.Visibility = Windows.Visibility.Visible
                        MoreThanItem.Visibility = Windows.Visibility.Visible
                        MoreThanEqualTooItem.Visibility = Windows.Visibility.Visible
                        If SelectedSearchItem.MyType = FormInputs.Type.numeric Or SelectedSearchItem.MyType = FormInputs.Type.float Then
                            ResultNumericBox.Visibility = Windows.Visibility.Visible

                            ' Seeds SearchIt from whatever the box already holds; an empty box
                            ' gives an empty string.
                            SelectedSearchItem.SearchIt = ResultNumericBox.Value.ToString
                        Else
                            ResultCurrencyBox.Visibility = Windows.Visibility.Visible

                            SelectedSearchItem.SearchIt = ResultCurrencyBox.Value.ToString
                        End If

                End Select
            ElseIf TypeOf (ItemsBox.SelectedItem) Is FormProperties Then
                ' The blank list entry becomes SelectedSearchProperty; the restoring constructor
                ' later swaps in the saved one.
                SelectedSearchProperty = CType(ItemsBox.SelectedItem, FormProperties)
                Select Case SelectedSearchProperty.Type
                    Case FormProperties.PropertyType.Status
                        NotEqualsItem.Visibility = Windows.Visibility.Visible
                        EqualsItem.Visibility = Windows.Visibility.Visible
                        StatusSelectFormSet.Visibility = Windows.Visibility.Visible
                        OperatorBox.Visibility = Windows.Visibility.Visible
                    Case FormProperties.PropertyType.FormTemplateStatus
                        NotEqualsItem.Visibility = Windows.Visibility.Visible
                        EqualsItem.Visibility = Windows.Visibility.Visible
                        StatusSelectForm.Visibility = Windows.Visibility.Visible
                    Case FormProperties.PropertyType.FilledFormID
                        FilledFormIDBox.Visibility = Windows.Visibility.Visible
                        EqualsItem.Visibility = Windows.Visibility.Visible
                        NotEqualsItem.Visibility = Windows.Visibility.Visible
                        OperatorBox.Visibility = Windows.Visibility.Visible
                    Case FormProperties.PropertyType.FormData
                        MetaDataStackPanel.Visibility = Windows.Visibility.Visible
                        ContainsItem.Visibility = Windows.Visibility.Visible
                        ResultTextBox.Visibility = Windows.Visibility.Visible
                        OperatorBox.Visibility = Windows.Visibility.Visible
                        MetaNameTextBox.Visibility = Windows.Visibility.Visible
                    ' Each Metadata type also shows its own lookup combo beside the name and value
                    ' editors.
                    Case FormProperties.PropertyType.MetadataPerson
                        MetaDataStackPanel.Visibility = Windows.Visibility.Visible
                        ContainsItem.Visibility = Windows.Visibility.Visible
                        ResultTextBox.Visibility = Windows.Visibility.Visible
                        OperatorBox.Visibility = Windows.Visibility.Visible
                        MetaPersonComboBox.Visibility = Windows.Visibility.Visible

                    Case FormProperties.PropertyType.MetadataCompany
                        MetaDataStackPanel.Visibility = Windows.Visibility.Visible
                        ContainsItem.Visibility = Windows.Visibility.Visible
                        ResultTextBox.Visibility = Windows.Visibility.Visible
                        OperatorBox.Visibility = Windows.Visibility.Visible
                        MetaCompanyComboBox.Visibility = Windows.Visibility.Visible
                    Case FormProperties.PropertyType.MetadataBuilding
                        MetaDataStackPanel.Visibility = Windows.Visibility.Visible
                        ContainsItem.Visibility = Windows.Visibility.Visible
                        ResultTextBox.Visibility = Windows.Visibility.Visible
                        OperatorBox.Visibility = Windows.Visibility.Visible
                        MetaBuildingComboBox.Visibility = Windows.Visibility.Visible
                    Case FormProperties.PropertyType.TemplateName
                        ContainsItem.Visibility = Windows.Visibility.Visible
                        ResultTextBox.Visibility = Windows.Visibility.Visible

                        OperatorBox.Visibility = Windows.Visibility.Visible
                    Case FormProperties.PropertyType.User
                        UsersCombobox.Visibility = Windows.Visibility.Visible
                        EqualsItem.Visibility = Windows.Visibility.Visible
                        NotEqualsItem.Visibility = Windows.Visibility.Visible
                        OperatorBox.Visibility = Windows.Visibility.Visible
                    ' A new date criterion defaults to the month up to now. AddMonths(-1) keeps
                    ' the day and time, moving to the last day of the month when the earlier month
                    ' is shorter. Setting both pickers raises their handlers, so DateStart and
                    ' DateEnd get these defaults at once.
                    Case FormProperties.PropertyType.ChangeDate
                        OperatorBox.Visibility = Windows.Visibility.Collapsed
                        stckDates.Visibility = Windows.Visibility.Visible
                        Dim dat = DateTime.Now
                        dat = dat.AddMonths(-1)
                        dtFrom.SelectedDate = dat
                        dtTo.SelectedDate = DateTime.Now
                End Select

            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows a one-letter badge telling the user which kind of criterion the row holds; every
    ''' constructor calls it last.
    ''' </summary>
    Private Sub SetSimpleUi(ByVal typeObj As UiTypes)

        If typeObj = UiTypes.FormCriteria Then



            txtTypeProp.Text = "F"
            objTypeProp.Visibility = Windows.Visibility.Visible

        ElseIf typeObj = UiTypes.ProrpertyCriteria Then


            txtTypeProp.Text = "P"
            objTypeProp.Visibility = Windows.Visibility.Visible

        Else


            objTypeProp.Visibility = Windows.Visibility.Collapsed
        End If
    End Sub

    ''' <summary>
    ''' Reads the chosen status id from the item's Tag and stores it in _status and in the current
    ''' property; a Tag holding 2 gives StatusID 2, and a Tag CInt cannot convert raises an
    ''' exception.
    ''' </summary>
    Private Sub FormSetStatusChanged(item As Telerik.Windows.Controls.RadComboBoxItem) Handles StatusSelectFormSet.SelectionChanged
        _status = CInt(item.Tag)
        If SelectedSearchProperty IsNot Nothing Then
            SelectedSearchProperty.StatusID = _status
        End If

    End Sub

    ''' <summary>
    ''' Same as FormSetStatusChanged for the form-template status picker; both write the same
    ''' _status and StatusID, so the picker changed last decides the value.
    ''' </summary>
    Private Sub FormStatusChanged(item As Telerik.Windows.Controls.RadComboBoxItem) Handles StatusSelectForm.SelectionChanged
        _status = CInt(item.Tag)
        If SelectedSearchProperty IsNot Nothing Then
            SelectedSearchProperty.StatusID = _status
        End If
    End Sub

    ''' <summary>
    ''' The value is the selected ComboBoxItem's Content, the string added from SelectionList.
    ''' Clearing ResultBox raises this event with no selection, which is ignored.
    ''' </summary>
    Private Sub ResultBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles ResultBox.SelectionChanged
        If ResultBox.SelectedItem IsNot Nothing Then
            If SelectedSearchItem IsNot Nothing Then
                SelectedSearchItem.SearchIt = ResultBox.SelectedItem.Content
            End If
        End If

    End Sub

    ''' <summary>
    ''' Only a present value is copied; clearing the box leaves the previous SearchIt in place.
    ''' </summary>
    Private Sub ResultCurrencyBox_ValueChanged(sender As Object, e As Telerik.Windows.RadRoutedEventArgs) Handles ResultCurrencyBox.ValueChanged
        If ResultCurrencyBox.Value.HasValue Then
            If SelectedSearchItem IsNot Nothing Then
                SelectedSearchItem.SearchIt = ResultCurrencyBox.Value.ToString
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule for numeric and float fields.
    ''' </summary>
    Private Sub ResultNumericBox_ValueChanged(sender As Object, e As Telerik.Windows.RadRoutedEventArgs) Handles ResultNumericBox.ValueChanged

        If ResultNumericBox.Value.HasValue Then
            If SelectedSearchItem IsNot Nothing Then
                SelectedSearchItem.SearchIt = ResultNumericBox.Value.ToString
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies every edit into the form field's SearchIt; only a form-field selection is written
    ''' here.
    ''' </summary>
    Private Sub ResultTextBox_TextChanged(sender As Object, e As TextChangedEventArgs) Handles ResultTextBox.TextChanged
        If SelectedSearchItem IsNot Nothing Then
            SelectedSearchItem.SearchIt = ResultTextBox.Text
        End If
    End Sub

    ''' <summary>
    ''' Writes the selected operator item's Content into Condition of whichever model object is set;
    ''' with no operator selected, Condition is left unchanged.
    ''' </summary>
    Private Sub OperatorBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles OperatorBox.SelectionChanged
        If SelectedSearchItem IsNot Nothing Then
            If OperatorBox.SelectedItem IsNot Nothing Then
                SelectedSearchItem.Condition = OperatorBox.SelectedItem.Content
            End If
        End If
        If SelectedSearchProperty IsNot Nothing Then
            If OperatorBox.SelectedItem IsNot Nothing Then
                SelectedSearchProperty.Condition = OperatorBox.SelectedItem.Content
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies the end date into the property; clearing the picker keeps the previous DateEnd.
    ''' </summary>
    Private Sub dtTo_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles dtTo.SelectionChanged
        If SelectedSearchProperty IsNot Nothing Then
            If dtTo.SelectedDate.HasValue Then
                SelectedSearchProperty.DateEnd = dtTo.SelectedDate.Value
            End If

        End If
    End Sub

    ''' <summary>
    ''' Copies the start date into the property; clearing the picker keeps the previous DateStart.
    ''' </summary>
    Private Sub dtFrom_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles dtFrom.SelectionChanged
        If SelectedSearchProperty IsNot Nothing Then
            If dtFrom.SelectedDate.HasValue Then
                SelectedSearchProperty.DateStart = dtFrom.SelectedDate.Value
            End If

        End If
    End Sub


    ''' <summary>
    ''' User wrapper for the user picker: FullName is the text UsersCombobox shows, and UserID is
    ''' what saved criteria are matched by.
    ''' </summary>
    Public Class User
        Public Property UserID As Integer
        Public Property FullName As String
    End Class

End Class
