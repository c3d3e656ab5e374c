' A WPF user control where a form designer builds a summary by inserting field references. In
' numeric mode (IsNumeric) the references and keypad tokens go into FormulaTextBlock, and the
' formula is revalidated after each change. In text mode, bracketed placeholders are appended to
' TextOutputTextBox. References come from two sources: buttons built from SummaryItem lists, which
' route through ButtonRowClick, and a tree filled from the service. For the tree, checking
' SubformCheck starts an async form request, GotFormStructure passes the JSON to FillTree, and
' double-clicking a node calls AddSummaryItem. IsNumeric, MainFormID and CurrentFormID must be set
' before buttons are loaded or the tree is requested.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports System.Windows.Media
Imports FormsCreatorServiceConnector
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports Newtonsoft.Json.Linq
Imports Telerik.Windows.Controls

Public Class SummaryProperties
    Inherits UserControl
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' One service client serves the whole control. WithEvents lets the two completion handlers
    ''' below receive the async results for currency and form structure, and FillTree also makes
    ''' blocking calls on this same client.
    ''' </summary>
    Dim WithEvents newFormsService As FormsCreatorSvc.FormsCreationServiceClient = FormsCreatorServiceConnector.FormsCreatorServiceInstance.GetNewInstance()
    ''' <summary>
    ''' Chooses both the output target and which field types are offered. FillTree adds text-style
    ''' fields only when this is False, and LoadAllButtons puts buttons in the numeric or text panel
    ''' based on it.
    ''' </summary>
    Public Property IsNumeric As Boolean
    Public Property MainFormID As Integer
    ''' <summary>
    ''' FillTree compares each parsed form's form_id with this value. Every field of a form whose id
    ''' differs is flagged SubFormItem, which makes the click handlers wrap it in braces.
    ''' </summary>
    Public Property CurrentFormID As Integer
    Sub New()
        ' These start as empty objects rather than Nothing, so code that reads
        ' SelectedSubform.SubId or the item lists before any selection is made does not
        ' dereference Nothing.
        SelectedSubform = New SubformSummary
        SelectedDataItem = New DataItemSummary
        MySummaryItems = New List(Of SummaryItem)

        ' This call is required by the designer.
        InitializeComponent()
        ' The binding is built in code with this control as its source. TwoWay with the
        ' PropertyChanged trigger writes MyLabel on every keystroke, and setting MyLabel from code
        ' raises PropertyChanged, which pushes the new value back into the box.
        LabelTextBox.SetBinding(TextBox.TextProperty, New Binding("MyLabel") With {.Source = Me, .Mode = BindingMode.TwoWay, .UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged})

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Dim _myLabel As String

    ''' <summary>
    ''' The setter raises PropertyChanged on every assignment, even when the value is unchanged, so
    ''' the bound LabelTextBox always refreshes.
    ''' </summary>
    Public Property MyLabel As String
        Get
            Return _myLabel
        End Get
        Set(value As String)
            _myLabel = value
            RaisePropertyChanged("MyLabel")
        End Set
    End Property

    ''' <summary>
    ''' Groups the summary items belonging to one subform. In numeric mode, ButtonRowClick uses
    ''' SubId as the opening "{" reference when an item has no usable Tag.
    ''' </summary>
    Public Class SubformSummary
        Public Property SubFormID As Integer
        Public Property SubId As Integer
        Public Property SubName As String

        Public Property MySummaryItems As List(Of SummaryItem)
        Sub New()
            MySummaryItems = New List(Of SummaryItem)
        End Sub
    End Class
    ''' <summary>
    ''' One selectable database source. When it is picked in cboDbItems, its MySummaryItems are
    ''' turned into buttons in DataItemStack by PopulateDataItems.
    ''' </summary>
    Public Class DataItemSummary
        Public Property ID As Integer
        Public Property Label As String

        Public Property MySummaryItems As List(Of SummaryItem)
        Sub New()
            MySummaryItems = New List(Of SummaryItem)
        End Sub
    End Class

    ''' <summary>
    ''' The backing store is itself an auto-property with an initializer, so SubFormSummaries reads
    ''' as an empty list, never Nothing, until it is replaced.
    ''' </summary>
    Private Property _subFormSummaries As List(Of SubformSummary) = New List(Of SubformSummary)

    ''' <summary>
    ''' Only replacing the whole list raises a notification. Adding to or removing from the existing
    ''' List(Of T) does not, so bound views update only on reassignment.
    ''' </summary>
    Public Property SubFormSummaries As List(Of SubformSummary)
        Get
            Return _subFormSummaries
        End Get
        Set(value As List(Of SubformSummary))
            _subFormSummaries = value
            RaisePropertyChanged("SubFormSummaries")
        End Set
    End Property

    ''' <summary>
    ''' Initialised the same way as the subform list, so DatabaseSummaries starts as an empty list.
    ''' </summary>
    Private Property _databaseSummaries As List(Of DataItemSummary) = New List(Of DataItemSummary)

    Public Property DatabaseSummaries As List(Of DataItemSummary)
        Get
            Return _databaseSummaries
        End Get
        Set(value As List(Of DataItemSummary))
            _databaseSummaries = value
            RaisePropertyChanged("DatabaseSummaries")
        End Set
    End Property

    Public Property SelectedSubform As SubformSummary

    Public Property SelectedDataItem As DataItemSummary

    ''' <summary>
    ''' The source list for LoadAllButtons. It must be filled before that method is called.
    ''' </summary>
    Public Property MySummaryItems As List(Of SummaryItem)
    ''' <summary>
    ''' Both panels are cleared first, then every item goes into exactly one of them based on
    ''' IsNumeric. Reloading after changing IsNumeric therefore leaves the other panel empty rather
    ''' than holding stale buttons.
    ''' </summary>
    Public Sub LoadAllButtons()
        NumericItemStackPanel.Children.Clear()
        TextItemStackPanel.Children.Clear()
        For Each Item As SummaryItem In MySummaryItems
            If IsNumeric Then
                NumericItemStackPanel.Children.Add(AddButton(Item))
            Else
                TextItemStackPanel.Children.Add(AddButton(Item))
            End If

        Next
    End Sub

    Public Sub LoadAllSubButtons()
        For Each Item As SummaryItem In SelectedSubform.MySummaryItems


        Next
    End Sub

    ''' <summary>
    ''' Height NaN gives the button automatic height, so the wrapping TextBlock can grow it for long
    ''' labels. The SummaryItem is stored in Tag because ButtonRowClick reads it back from the
    ''' sender, and every button built here routes its clicks to that handler.
    ''' </summary>
    Private Function AddButton(ByVal calc As SummaryItem) As Button

        Dim Row As New Button With {.Margin = New Thickness(5, 1, 5, 1), .Cursor = Cursors.Hand, .Height = Double.NaN}
        Row.BorderBrush = New SolidColorBrush(Color.FromRgb(37, 160, 218))
        Row.Tag = calc

        Row.HorizontalContentAlignment = HorizontalAlignment.Left

        With Row
            .Content = New TextBlock With {.Margin = New Thickness(5, 0, 5, 0), .Text = calc.MyText, .TextWrapping = TextWrapping.Wrap}
            AddHandler .Click, AddressOf ButtonRowClick

        End With

        Return Row
    End Function

    ''' <summary>
    ''' Appends a reference for the clicked item. In numeric mode a subform item with an empty Tag
    ''' and SelectedSubform.SubId 3 and SubformID 12 gives "{3[12]}". A non-subform ConfigGridCell
    ''' with Id 4, SubId 2 and CellRow 1 gives the bare "4_2_1". Text mode wraps non-subform
    ''' references in brackets instead, for example "[4_2_1]".
    ''' </summary>
    Private Sub ButtonRowClick(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Dim Row As Button = CType(sender, Button)
        Dim CurrentItem As SummaryItem
        CurrentItem = CType(Row.Tag, SummaryItem)
        If IsNumeric Then
            If CurrentItem.SubFormItem Then
                ' In numeric mode the item's Tag replaces SelectedSubform.SubId only when it
                ' contains "[". A Tag such as "5[2]" with SubformID 12 yields "{5[2][12]}". The
                ' text branch below accepts any non-empty Tag.
                If Not String.IsNullOrEmpty(CurrentItem.Tag) AndAlso CurrentItem.Tag.Contains("[") Then
                    Me.FormulaTextBlock.Text &= "{" & CurrentItem.Tag
                Else
                    Me.FormulaTextBlock.Text &= "{" & SelectedSubform.SubId
                End If
                If CurrentItem.MyType = SummaryItem.Type.ConfigGridTotal Then
                    Me.FormulaTextBlock.Text &= "[" & CurrentItem.SubformID & "_" & CurrentItem.SubId & "]}"
                ElseIf CurrentItem.MyType = SummaryItem.Type.ConfigGridCell Then
                    Me.FormulaTextBlock.Text &= "[" & CurrentItem.SubformID & "_" & CurrentItem.SubId & "_" & CurrentItem.CellRow & "]}"
                Else
                    Me.FormulaTextBlock.Text &= "[" & CurrentItem.SubformID & "]}"
                End If
            Else
                ' Non-subform numeric references get no delimiters, so they sit directly beside
                ' operators typed from the keypad and are removed by DeleteItem one character at a
                ' time.
                If CurrentItem.MyType = SummaryItem.Type.ConfigGridTotal Then
                    Me.FormulaTextBlock.Text &= CurrentItem.Id & "_" & CurrentItem.SubId
                ElseIf CurrentItem.MyType = SummaryItem.Type.ConfigGridCell Then
                    Me.FormulaTextBlock.Text &= CurrentItem.Id & "_" & CurrentItem.SubId & "_" & CurrentItem.CellRow
                ElseIf CurrentItem.MyType = SummaryItem.Type.DatabaseItem Then
                    Me.FormulaTextBlock.Text &= CurrentItem.Id & "_" & CurrentItem.DbColumnID
                Else
                    Me.FormulaTextBlock.Text &= CurrentItem.Id
                End If
            End If
            ' Only numeric mode is revalidated. The text output is never passed to
            ' CalculationValidation.
            ValidateCalc()

        Else
            ' Text-mode subform references use the same "{prefix[field]}" shape as numeric ones,
            ' but here any non-empty Tag becomes the prefix.
            If CurrentItem.SubFormItem Then
                If Not String.IsNullOrEmpty(CurrentItem.Tag) Then
                    Me.TextOutputTextBox.Text &= "{" & CurrentItem.Tag
                Else
                    Me.TextOutputTextBox.Text &= "{" & SelectedSubform.SubId
                End If
                If CurrentItem.MyType = SummaryItem.Type.ConfigGridTotal Then
                    Me.TextOutputTextBox.Text &= "[" & CurrentItem.SubformID & "_" & CurrentItem.SubId & "]}"
                ElseIf CurrentItem.MyType = SummaryItem.Type.ConfigGridCell Then
                    Me.TextOutputTextBox.Text &= "[" & CurrentItem.SubformID & "_" & CurrentItem.SubId & "_" & CurrentItem.CellRow & "]}"
                Else

                    Me.TextOutputTextBox.Text &= "[" & CurrentItem.SubformID & "]}"
                End If
            Else
                If CurrentItem.MyType = SummaryItem.Type.ConfigGridTotal Then
                    Me.TextOutputTextBox.Text &= "[" & CurrentItem.Id & "_" & CurrentItem.SubId & "]"
                ElseIf CurrentItem.MyType = SummaryItem.Type.ConfigGridCell Then
                    Me.TextOutputTextBox.Text &= "[" & CurrentItem.Id & "_" & CurrentItem.SubId & "_" & CurrentItem.CellRow & "]"
                ElseIf CurrentItem.MyType = SummaryItem.Type.DatabaseItem Then
                    Me.TextOutputTextBox.Text &= "[" & CurrentItem.Id & "_" & CurrentItem.DbColumnID & "]"
                Else
                    Me.TextOutputTextBox.Text &= "[" & CurrentItem.Id & "]"
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Disables the whole control, including the label, keypad and both item panels.
    ''' </summary>
    Public Sub SetAsDefault()
        Me.IsEnabled = False
    End Sub


    ''' <summary>
    ''' Re-enables the control but locks the tooltip checkbox, conditional logic, numeric grid and
    ''' text item panel. Controls not listed here, such as LabelTextBox, stay editable.
    ''' </summary>
    Public Sub SetAsLanguage()
        Me.IsEnabled = True
        MyTooltip.ToolTipCheckBox.IsEnabled = False
        MyConditionalLogic.IsEnabled = False
        GridNumeric.IsEnabled = False
        TextItemStackPanel.IsEnabled = False
    End Sub
    ''' <summary>
    ''' Each keypad button's Content string is appended verbatim, so that text is the exact token
    ''' written into the formula (a digit, operator, bracket or power sign). The formula is
    ''' revalidated after each press.
    ''' </summary>
    Private Sub CalcButtonClick(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Btn7.Click, Btn8.Click, Btn9.Click, Btn4.Click, Btn5.Click, Btn6.Click, Btn1.Click, Btn2.Click, Btn3.Click, Btn0.Click, Btnd.Click, BtnDivide.Click, BtnMultiply.Click, BtnMinus.Click, BtnPlus.Click, BtnOpenB.Click, BtnCloseB.Click, BtnPower.Click
        Me.FormulaTextBlock.Text = Me.FormulaTextBlock.Text & CType(sender, Button).Content.ToString
        ValidateCalc()
    End Sub

    ''' <summary>
    ''' When the formula ends with "}", everything from the last "{" onward is removed, so
    ''' "1+{3[12]}" becomes "1+" in one press. Otherwise one character is removed. If what remains
    ''' ends with "_", two more characters go, so "4_2" becomes "4_" and then "". An empty formula
    ''' is left alone and not revalidated.
    ''' </summary>
    Private Sub DeleteItem(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles BtnDelete.Click
        If Not FormulaTextBlock.Text.Count = 0 Then
            If FormulaTextBlock.Text.Substring(FormulaTextBlock.Text.Length - 1).Equals("}") Then
                FormulaTextBlock.Text = FormulaTextBlock.Text.Substring(0, FormulaTextBlock.Text.LastIndexOf("{"))
            Else
                If FormulaTextBlock.Text <> "" Then
                    FormulaTextBlock.Text = FormulaTextBlock.Text.Substring(0, FormulaTextBlock.Text.Length - 1)
                End If
            End If
            ' This second check runs after either kind of deletion, so a reference left ending in
            ' "_" by a single-character delete does not remain half-deleted.
            If FormulaTextBlock.Text.Length > 1 Then
                If FormulaTextBlock.Text.Substring(FormulaTextBlock.Text.Length - 1, 1).Equals("_") Then
                    FormulaTextBlock.Text = FormulaTextBlock.Text.Substring(0, FormulaTextBlock.Text.Length - 2)
                End If
            End If

            ValidateCalc()
        End If
    End Sub


    ''' <summary>
    ''' Delegates to CalculationValidation.Validate. An invalid formula shows the error list and
    ''' turns FormulaTextBlock dark red with white text, and a valid one restores white and black
    ''' and collapses the error panel. ItemsSource is reassigned in both branches, so errors from an
    ''' earlier invalid state are always replaced.
    ''' </summary>
    Public Sub ValidateCalc()
        Dim ReturnItem As ValidationReturn = CalculationValidation.Validate(FormulaTextBlock.Text)
        If ReturnItem.IsValid = False Then
            ErrorsListBox.ItemsSource = ReturnItem.Errors
            InvalidFormula.Visibility = Visibility.Visible
            FormulaTextBlock.Background = New SolidColorBrush(Colors.DarkRed)
            FormulaTextBlock.Foreground = New SolidColorBrush(Colors.White)
        Else
            FormulaTextBlock.Background = New SolidColorBrush(Colors.White)
            FormulaTextBlock.Foreground = New SolidColorBrush(Colors.Black)
            InvalidFormula.Visibility = Visibility.Collapsed
            ErrorsListBox.ItemsSource = ReturnItem.Errors
        End If

    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raises PropertyChanged with this control as sender. The name passed must match the property
    ''' name exactly for the bindings on it to refresh.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))

    End Sub

    ''' <summary>
    ''' ItemsSource is cleared before Items.Clear because WPF throws if Items is modified while an
    ''' ItemsSource is in use. The currency request is only started here. Its result arrives in
    ''' GotCurrencyDetails, so the Try catches failures in starting the call, not service errors.
    ''' </summary>
    Private Sub CurrencyCheckboxTicked() Handles IncludeCurrencyCheckBox.Checked
        Try
            cmbCurrency.ItemsSource = Nothing
            cmbCurrency.Items.Clear()
            Dim newCurrencyDetails = New CurrencyDetails
            newCurrencyDetails.CompanyID = Globals.CompanyId
            newCurrencyDetails.Security = FormsCreatorServiceConnector.Globals.SecurityData

            newFormsService.ListCurrencyDetailsAsync(newCurrencyDetails)


        Catch ex As Exception

            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the async currency request completes. A service error shows a message and leaves
    ''' the combo empty. Otherwise the returned currencies are bound and the earlier choice is
    ''' restored by matching Code. If the service returns no currencies, a single Sterling entry is
    ''' added directly to Items.
    ''' </summary>
    Public Sub GotCurrencyDetails(sender As Object, e As ListCurrencyDetailsCompletedEventArgs) Handles newFormsService.ListCurrencyDetailsCompleted
        If e.Error IsNot Nothing Then
            MessageBox.Show("Service is unavailable at the moment")
            Exit Sub
        End If

        If e.Result.Currency.Count > 0 Then
            Dim curr As New CurrencyListDetails
            ' The combo text is captured before the items are replaced, so the code shown before
            ' the reload can be reselected afterwards.
            If cmbCurrency.Text IsNot Nothing Then
                curr.Code = cmbCurrency.Text
            End If
            cmbCurrency.ItemsSource = e.Result.Currency
            cmbCurrency.DisplayMemberPath = "Code"

            If curr.Code IsNot Nothing Then
                ' FirstOrDefault yields Nothing when no returned currency has the remembered code,
                ' which leaves the combo with no selection.
                cmbCurrency.SelectedItem = e.Result.Currency.Where(Function(x) x.Code.Equals(curr.Code)).FirstOrDefault
            End If
        Else
            Dim curr As New CurrencyListDetails
            If cmbCurrency.Text IsNot Nothing Then
                curr.Code = cmbCurrency.Text
            End If
            'Otherwise load sterling by default
            cmbCurrency.Items.Clear()
            Dim sterling As New CurrencyListDetails
            sterling.Code = "GBP"
            sterling.Description = "Sterling"
            sterling.Active = True
            cmbCurrency.Items.Add(sterling)

            cmbCurrency.DisplayMemberPath = "Code"

            ' Sterling is selected whenever the combo had text before the reload, whatever that
            ' text was, because there is only one item to choose.
            If curr.Code IsNot Nothing Then
                cmbCurrency.SelectedItem = sterling
            End If
        End If


    End Sub


    ''' <summary>
    ''' ShowByDefaultCheckBox only has meaning while conditional logic is on. Turning it off forces
    ''' the box unchecked and locks it.
    ''' </summary>
    Private Sub MyConditionalLogic_OnUnCheckHideControl(sender As Object, e As EventArgs)
        ShowByDefaultCheckBox.IsChecked = False
        ShowByDefaultCheckBox.IsEnabled = False
    End Sub

    ''' <summary>
    ''' Turning conditional logic back on unlocks the box but does not restore an earlier checked
    ''' state.
    ''' </summary>
    Private Sub MyConditionalLogic_OnCheckShowControl(sender As Object, e As EventArgs)
        ShowByDefaultCheckBox.IsEnabled = True
    End Sub

    ''' <summary>
    ''' Asks the service, asynchronously, for the main form's structure using MainFormID at top
    ''' level (ParentFormID 0). GotFormStructure builds treeViewSummary from the reply. The tree is
    ''' not cleared here, because the Unchecked handler clears it.
    ''' </summary>
    Private Sub SubFormCheck_Checked(sender As Object, e As RoutedEventArgs) Handles SubformCheck.Checked

        Dim CurrForm As New FormStructureClass
        CurrForm.Method = FormMethodForm.ViewData
        CurrForm.ParentFormID = 0
        CurrForm.Security = FormsCreatorServiceConnector.Globals.SecurityData
        CurrForm.FormID = MainFormID
        CurrForm.Active = True
        CurrForm.CompanyID = Globals.CompanyId
        newFormsService.FormsFunctionsAsync(CurrForm)
    End Sub
    ''' <summary>
    ''' Clears the subform's collected items and the whole tree, so the next check rebuilds them
    ''' from a fresh service reply.
    ''' </summary>
    Private Sub SubFormCheck_UnChecked(sender As Object, e As RoutedEventArgs) Handles SubformCheck.Unchecked
        SelectedSubform.MySummaryItems.Clear()
        treeViewSummary.Items.Clear()

    End Sub
    ''' <summary>
    ''' Fills the tree only when there is no transport error, a result exists, Success is set and
    ''' FormData is non-empty. A service-side failure lists the returned error texts, and a
    ''' transport failure or missing result shows a generic message. SubBusyIndicator is cleared at
    ''' the end whichever path was taken.
    ''' </summary>
    Private Sub GotFormStructure(ByVal sender As Object, ByVal e As FormsFunctionsCompletedEventArgs) Handles newFormsService.FormsFunctionsCompleted
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            If Not String.IsNullOrEmpty(e.Result.Forms.FormData) Then
                Dim CurJobject As JObject = JObject.Parse(e.Result.Forms.FormData)


                FillTree(e.Result.Forms.FormData, treeViewSummary, "")
                'Success
            End If
        Else
            'Error
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                ' Aggregate starts from "" and appends each ErrorText followed by a newline, so
                ' errors "A" and "B" become "A", newline, "B", newline.
                Dim ErrorsString = (From c In e.Result.Errors Select c.ErrorText).Aggregate("", Function(current, term) current & term & vbNewLine)

                MessageBox.Show("There was a problem retrieving the form details" & vbNewLine & ErrorsString, "Form Creator", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creator", MessageBoxButton.OK)



            End If
        End If
        SubBusyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' Parses one form's JSON and adds a tree node for each usable entry in form_fields. Each
    ''' property name is the field id and its "type" selects the SummaryItem.Type and icon.
    ''' rootObject is the RadTreeView at top level or the subform's RadTreeViewItem when recursing.
    ''' Entries whose type matches no branch build a node that is then discarded.
    ''' </summary>
    Private Sub FillTree(jSonString As String, rootObject As Object, prefix As String)
        Dim InsertCounter As Integer

        Dim isSubform As Boolean
        If jSonString IsNot Nothing Then
            Dim CurJobject As JObject = JObject.Parse(jSonString)
            ' When form_id differs from CurrentFormID, every item of this form is marked as a
            ' subform item. This also applies at top level if MainFormID and CurrentFormID differ.
            Dim SubFormId As Integer = CType(CurJobject("form_id"), Integer)
            If SubFormId <> CurrentFormID Then
                isSubform = True
            End If
            Dim Tag As String = String.Empty


            ' A form-level "tag" is copied into every item of this form and later becomes the
            ' opening "{" prefix of its reference.
            If CurJobject("tag") IsNot Nothing Then
                Tag = CType(CurJobject("tag"), String)
            End If

            For Each item As JProperty In CurJobject("form_fields").Children
                Dim Usable As Boolean = False

                Dim NewItem As New RadTreeViewItem
                NewItem.Header = item.Value("label").ToString
                NewItem.Cursor = Cursors.Hand
                ' Numeric, currency and numeric-summary fields are offered in both modes.
                ' Text-style fields are added further down only when IsNumeric is False.
                If CType(item.First("type"), String) = "numeric" Then
                    ' The field id comes from the property name through a numeric conversion, so a
                    ' non-numeric name throws and stops the fill.
                    Dim Numeric As New SummaryItem With {.MyType = SummaryItem.Type.Numeric, .Label = CType(item.Value("label"), String), .Index = InsertCounter, .SubFormItem = isSubform, .SubformID = CType(item.Name, Double), .Tag = Tag}
                    NewItem.DefaultImageSrc = New Uri("/Images/Creator/Basic/Number.png", UriKind.Relative)
                    NewItem.Tag = Numeric
                    Usable = True
                ElseIf CType(item.First("type"), String) = "currency" Then
                    Dim Currency As New SummaryItem With {.MyType = SummaryItem.Type.Currency, .Label = CType(item.Value("label"), String), .Index = InsertCounter, .SubFormItem = isSubform, .SubformID = CType(item.Name, Double), .Tag = Tag}
                    NewItem.DefaultImageSrc = New Uri("/Images/Creator/Basic/Currency.png", UriKind.Relative)
                    NewItem.Tag = Currency
                    Usable = True

                ElseIf CType(item.First("type"), String) = "summarynumeric" Then
                    Dim NumericSummary As New SummaryItem With {.MyType = SummaryItem.Type.NumericSummary, .Label = CType(item.Value("label"), String), .Index = InsertCounter, .SubFormItem = isSubform, .SubformID = CType(item.Name, Double), .Tag = Tag}
                    NewItem.DefaultImageSrc = New Uri("/Images/Creator/Summary/NumberSummary.png", UriKind.Relative)
                    NewItem.Tag = NumericSummary
                    Usable = True

                ElseIf CType(item.First("type"), String) = "subform" Then
                    NewItem.DefaultImageSrc = New Uri("/Images/Creator/Basic/Subform.png", UriKind.Relative)
                    Dim TabId As Integer = 0
                    For Each [Option] As JProperty In CType(item.Value("option"), IEnumerable(Of JToken))
                        If [Option].Name = "tab_id" Then
                            Dim TabItem = [Option].Value.ToString
                            TabId = CInt(Val(TabItem))
                        End If
                    Next

                    Dim CurrForm As New FormStructureClass
                    CurrForm.Method = FormMethodForm.ViewData
                    CurrForm.ParentFormID = SubFormId
                    CurrForm.Security = FormsCreatorServiceConnector.Globals.SecurityData
                    CurrForm.FormID = TabId
                    CurrForm.Active = True
                    CurrForm.CompanyID = Globals.CompanyId
                    Dim ReturnValue As FormStructureReturnClass = newFormsService.FormsFunctions(CurrForm)

                    Dim NewPrefix As String = ""
                    If String.IsNullOrEmpty(prefix) Then
                        NewPrefix = item.Name
                    Else
                        NewPrefix = prefix & "[" & item.Name & "]"
                    End If
                    If ReturnValue IsNot Nothing AndAlso ReturnValue.Forms IsNot Nothing AndAlso Not String.IsNullOrEmpty(ReturnValue.Forms.FormData) Then
                        FillTree(ReturnValue.Forms.FormData, NewItem, NewPrefix)
                    End If
                    ' The subform node holds an empty string in Tag rather than a SummaryItem, so
                    ' double-clicking it makes the cast in RadTreeView_ItemDoubleClick fail, and
                    ' that failure is swallowed.
                    NewItem.Tag = ""
                    Usable = True
                ElseIf CType(item.First("type"), String) = "configurableGrid" Or CType(item.First("type"), String) = "verticalGrid" Then

                End If


                ' Text mode adds input, memo, calculator, lookup, address, date, time, radio,
                ' select and multi-select fields. Configurable and vertical grids produce no node
                ' in either mode because Usable stays False for them.
                If Not IsNumeric Then
                    If CType(item.First("type"), String) = "input" Then
                        Dim TextBox As New SummaryItem With {.MyType = SummaryItem.Type.Text, .Label = CType(item.Value("label"), String), .Index = InsertCounter, .SubFormItem = isSubform, .SubformID = CType(item.Name, Double), .Tag = Tag}
                        NewItem.DefaultImageSrc = New Uri("/Images/Creator/Basic/TextInput.png", UriKind.Relative)
                        NewItem.Tag = TextBox
                        Usable = True
                    ElseIf CType(item.First("type"), String) = "textarea" Then
                        Dim Memo As New SummaryItem With {.MyType = SummaryItem.Type.Memo, .Label = CType(item.Value("label"), String), .Index = InsertCounter, .SubFormItem = isSubform, .SubformID = CType(item.Name, Double), .Tag = Tag}
                        NewItem.DefaultImageSrc = New Uri("/Images/Creator/Basic/Memo.png", UriKind.Relative)
                        NewItem.Tag = Memo
                        Usable = True

                    ElseIf CType(item.First("type"), String) = "calculator" Then
                        Dim Calculator As New SummaryItem With {.MyType = SummaryItem.Type.Calculator, .Label = CType(item.Value("label"), String), .Index = InsertCounter, .SubFormItem = isSubform, .SubformID = CType(item.Name, Double), .Tag = Tag}
                        NewItem.DefaultImageSrc = New Uri("/Images/Creator/Advanced/Calculator.png", UriKind.Relative)
                        NewItem.Tag = Calculator
                        Usable = True

                    ElseIf CType(item.First("type"), String) = "lookupDropdown" Then
                        Dim LookUp As New SummaryItem With {.MyType = SummaryItem.Type.LookUpDropDown, .Label = CType(item.Value("label"), String), .Index = InsertCounter, .SubFormItem = isSubform, .SubformID = CType(item.Name, Double), .Tag = Tag}
                        NewItem.DefaultImageSrc = New Uri("/Images/Creator/Advanced/Lookup.png", UriKind.Relative)
                        NewItem.Tag = LookUp
                        Usable = True
                    ElseIf CType(item.First("type"), String) = "address" Then
                        Dim Address As New SummaryItem With {.MyType = SummaryItem.Type.Address, .Label = CType(item.Value("label"), String), .Index = InsertCounter, .SubFormItem = isSubform, .SubformID = CType(item.Name, Double), .Tag = Tag}
                        NewItem.DefaultImageSrc = New Uri("/Images/Creator/Address/Address.png", UriKind.Relative)
                        NewItem.Tag = Address
                        Usable = True

                    ElseIf CType(item.First("type"), String) = "dateGroup" Then
                        Dim DateItem As New SummaryItem With {.MyType = SummaryItem.Type.Date, .Label = CType(item.Value("label"), String), .Index = InsertCounter, .SubFormItem = isSubform, .SubformID = CType(item.Name, Double), .Tag = Tag}
                        NewItem.DefaultImageSrc = New Uri("/Images/Creator/Date/Date.png", UriKind.Relative)
                        NewItem.Tag = DateItem
                        Usable = True
                    ElseIf CType(item.First("type"), String) = "datetime" Then
                        Dim DateTimeItem As New SummaryItem With {.MyType = SummaryItem.Type.DateTime, .Label = CType(item.Value("label"), String), .Index = InsertCounter, .SubFormItem = isSubform, .SubformID = CType(item.Name, Double), .Tag = Tag}
                        NewItem.DefaultImageSrc = New Uri("/Images/Creator/Date/DateTime.png", UriKind.Relative)
                        NewItem.Tag = DateTimeItem
                        Usable = True

                    ElseIf CType(item.First("type"), String) = "time" Then
                        Dim TimeItem As New SummaryItem With {.MyType = SummaryItem.Type.Time, .Label = CType(item.Value("label"), String), .Index = InsertCounter, .SubFormItem = isSubform, .SubformID = CType(item.Name, Double), .Tag = Tag}
                        NewItem.DefaultImageSrc = New Uri("/Images/Creator/Date/Clock.png", UriKind.Relative)
                        NewItem.Tag = TimeItem
                        Usable = True
                    ElseIf CType(item.First("type"), String) = "radioGroup" Then
                        Dim RadioGroup As New SummaryItem With {.MyType = SummaryItem.Type.RadioSelection, .Label = CType(item.Value("label"), String), .Index = InsertCounter, .SubFormItem = isSubform, .SubformID = CType(item.Name, Double), .Tag = Tag}
                        NewItem.DefaultImageSrc = New Uri("/Images/Creator/Selection/Radio.png", UriKind.Relative)
                        NewItem.Tag = RadioGroup
                        Usable = True

                    ElseIf CType(item.First("type"), String) = "selectGroup" Then
                        Dim SelectGroup As New SummaryItem With {.MyType = SummaryItem.Type.DropdownList, .Label = CType(item.Value("label"), String), .Index = InsertCounter, .SubFormItem = isSubform, .SubformID = CType(item.Name, Double), .Tag = Tag}
                        NewItem.DefaultImageSrc = New Uri("/Images/Creator/Selection/Selection.png", UriKind.Relative)
                        NewItem.Tag = SelectGroup
                        Usable = True
                    ElseIf CType(item.First("type"), String) = "configurableGrid" Or CType(item.First("type"), String) = "verticalGrid" Then


                    ElseIf CType(item.First("type"), String) = "multiSelectGroup" Then
                        Dim SelectGroup As New SummaryItem With {.MyType = SummaryItem.Type.MultiSelectGroup, .Label = CType(item.Value("label"), String), .Index = InsertCounter, .SubFormItem = isSubform, .SubformID = CType(item.Name, Double), .Tag = Tag}
                        NewItem.DefaultImageSrc = New Uri("/Images/Creator/Selection/CheckMark.png", UriKind.Relative)
                        NewItem.Tag = SelectGroup
                        Usable = True
                    End If
                End If

                ' The counter advances for every field, including skipped ones, so Index records
                ' the field's position in form_fields rather than among the visible nodes.
                InsertCounter += 1

                ' Only usable nodes are attached, either to the tree itself or beneath the parent
                ' subform node during recursion.
                If TypeOf rootObject Is RadTreeView AndAlso Usable Then
                    CType(rootObject, RadTreeView).Items.Add(NewItem)
                ElseIf Usable Then
                    CType(rootObject, RadTreeViewItem).Items.Add(NewItem)

                End If

            Next
        End If


    End Sub

    ''' <summary>
    ''' Uses the tree's SelectedItem rather than the event source. Any failure, such as no selection
    ''' or a subform node whose Tag is not a SummaryItem, is silently ignored.
    ''' </summary>
    Sub RadTreeView_ItemDoubleClick(ByVal sender As Object, ByVal e As Telerik.Windows.RadRoutedEventArgs) Handles treeViewSummary.ItemDoubleClick
        Try


            Dim context As RadTreeViewItem = CType(treeViewSummary.SelectedItem, RadTreeViewItem)

            Dim currSummaryItem As SummaryItem = CType(context.Tag, SummaryItem)
            AddSummaryItem(currSummaryItem)


        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Builds the same kind of reference as ButtonRowClick but for tree items, with different
    ''' prefix rules. A subform field with an empty Tag becomes just "{SubformID}", for example
    ''' "{12}", while a Tag of "5" gives "{5[12]}". Here any non-empty Tag is used, with no "["
    ''' test. In text mode non-subform items are bracketed, and only ConfigGridTotal gets the
    ''' composite id.
    ''' </summary>
    Private Sub AddSummaryItem(currSummaryItem As SummaryItem)
        If IsNumeric Then
            If currSummaryItem.SubFormItem Then
                If Not String.IsNullOrEmpty(currSummaryItem.Tag) Then
                    Me.FormulaTextBlock.Text &= "{" & currSummaryItem.Tag
                    If currSummaryItem.MyType = SummaryItem.Type.ConfigGridTotal Then
                        Me.FormulaTextBlock.Text &= "[" & currSummaryItem.SubformID & "_" & currSummaryItem.SubId & "]}"
                    ElseIf currSummaryItem.MyType = SummaryItem.Type.ConfigGridCell Then
                        Me.FormulaTextBlock.Text &= "{" & SelectedSubform.SubId & "[" & currSummaryItem.SubformID & "_" & currSummaryItem.SubId & "_" & currSummaryItem.CellRow & "]}"
                    Else
                        Me.FormulaTextBlock.Text &= "[" & currSummaryItem.SubformID & "]}"
                    End If
                Else
                    Me.FormulaTextBlock.Text &= "{" & currSummaryItem.SubformID & "}"
                End If
            Else
                If currSummaryItem.MyType = SummaryItem.Type.ConfigGridTotal Then
                    Me.FormulaTextBlock.Text &= currSummaryItem.Id & "_" & currSummaryItem.SubId
                ElseIf currSummaryItem.MyType = SummaryItem.Type.ConfigGridCell Then
                    Me.FormulaTextBlock.Text &= currSummaryItem.Id & "_" & currSummaryItem.SubId & "_" & currSummaryItem.CellRow
                ElseIf currSummaryItem.MyType = SummaryItem.Type.DatabaseItem Then
                    Me.FormulaTextBlock.Text &= currSummaryItem.Id & "_" & currSummaryItem.DbColumnID
                Else
                    Me.FormulaTextBlock.Text &= currSummaryItem.Id
                End If
            End If

            ' As with button clicks, only numeric mode triggers validation.
            ValidateCalc()
        Else
            If currSummaryItem.SubFormItem Then
                If Not String.IsNullOrEmpty(currSummaryItem.Tag) Then
                    Me.TextOutputTextBox.Text &= "{" & currSummaryItem.Tag
                    If currSummaryItem.MyType = SummaryItem.Type.ConfigGridTotal Then
                        Me.TextOutputTextBox.Text &= "{" & SelectedSubform.SubId & "[" & currSummaryItem.SubformID & "_" & currSummaryItem.SubId & "]}"
                    ElseIf currSummaryItem.MyType = SummaryItem.Type.ConfigGridCell Then
                        Me.TextOutputTextBox.Text &= "{" & SelectedSubform.SubId & "[" & currSummaryItem.SubformID & "_" & currSummaryItem.SubId & "_" & currSummaryItem.CellRow & "]}"
                    Else

                        Me.TextOutputTextBox.Text &= "[" & currSummaryItem.SubformID & "]}"
                    End If

                Else
                    Me.TextOutputTextBox.Text &= "{" & currSummaryItem.SubformID & "}"
                End If
            Else
                If currSummaryItem.MyType = SummaryItem.Type.ConfigGridTotal Then
                    Me.TextOutputTextBox.Text &= "[" & currSummaryItem.Id & "_" & currSummaryItem.SubId & "]"
                Else
                    Me.TextOutputTextBox.Text &= "[" & currSummaryItem.Id & "]"
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' The database item picker is shown only while this box is checked.
    ''' </summary>
    Private Sub DbItemCheck_Checked(sender As Object, e As RoutedEventArgs) Handles DbItemCheck.Checked
        cboDbItems.Visibility = Visibility.Visible
    End Sub

    ''' <summary>
    ''' Resetting SelectedIndex to -1 raises SelectionChanged with no selected item, which the
    ''' handler below ignores. The generated data item buttons are removed here instead.
    ''' </summary>
    Private Sub DbItemCheck_UnChecked(sender As Object, e As RoutedEventArgs) Handles DbItemCheck.Unchecked
        cboDbItems.Visibility = Visibility.Collapsed
        cboDbItems.SelectedIndex = -1
        DataItemStack.Children.Clear()
    End Sub

    ''' <summary>
    ''' Every item in cboDbItems must be a DataItemSummary, because the selection is cast to that
    ''' type. The button stack is cleared before repopulating, so the buttons always reflect only
    ''' the current source.
    ''' </summary>
    Private Sub SubFormCombo_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cboDbItems.SelectionChanged
        If cboDbItems.SelectedItem IsNot Nothing Then
            SelectedDataItem = CType(cboDbItems.SelectedItem, DataItemSummary)
            DataItemStack.Children.Clear()
            PopulateDataItems()
        End If

    End Sub

    ''' <summary>
    ''' Does not clear DataItemStack itself and relies on the caller to do so. Buttons come from
    ''' AddButton, so their clicks follow the same ButtonRowClick path as the main panels.
    ''' </summary>
    Private Sub PopulateDataItems()
        For Each Item As SummaryItem In SelectedDataItem.MySummaryItems
            DataItemStack.Children.Add(AddButton(Item))
        Next
    End Sub
End Class
