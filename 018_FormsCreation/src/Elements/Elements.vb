Imports Newtonsoft.Json.Linq
Imports Telerik.Windows.Controls

' The form field controls that ItemClass builds for a filled form. Each shows a title, its input and
' a tooltip, raises SetSummary/SetCondition when the user changes the value, and keeps what the user
' entered in the named parts (TxtContent, ChkBox, CboContent, ...) that ItemClass, FormClass,
' MainView, ReportControls and MigradocCreate read back.
Namespace Elements

    ''' <summary>
    ''' Shared frame for every field: a bordered StackPanel whose first row is a DockPanel with the
    ''' tooltip icon docked right and the title filling the rest. Subclasses call this constructor
    ''' first, then add their input to Body and wire its change event to Changed, so each user edit
    ''' reaches SetSummary and SetCondition the same way.
    ''' </summary>
    Public MustInherit Class ElementBase
        Inherits UserControl

        Public Property Security As Boolean
        Public Property Required As Boolean
        Public Property FormID As Integer
        Public Property FormTag As String
        Public Property Accept As Boolean
        Public ReadOnly CheckBorder As New Border With {.BorderBrush = Brushes.LightGray, .BorderThickness = New Thickness(1), .Margin = New Thickness(2), .Padding = New Thickness(5)}
        Public ReadOnly TxtTitle As New TextBlock With {.FontWeight = FontWeights.Bold, .TextWrapping = TextWrapping.Wrap}
        Public ReadOnly MyToolTip As New FormsCreation.Tooltip With {.Visibility = Visibility.Collapsed}
        Protected ReadOnly Body As New StackPanel
        ''' <summary>
        ''' The value of the first property of the item JSON, or Nothing when no JSON was given;
        ''' Setting and ChildLabels read from it.
        ''' </summary>
        Protected Settings As JToken

        Public Event SetSummary(id As Integer, value As String, FormTag As String)
        Public Event SetCondition(id As Integer)

        Protected Sub New(label As String, id As Integer, itemJson As String, formTag As String)
            Me.FormID = id
            Me.FormTag = formTag
            TxtTitle.Text = label
            Dim header As New DockPanel
            ' The DockPanel lets its last child fill, so the tooltip is docked and added before
            ' the title for the title to take the remaining width.
            DockPanel.SetDock(MyToolTip, Dock.Right)
            header.Children.Add(MyToolTip)
            header.Children.Add(TxtTitle)
            Body.Children.Add(header)
            CheckBorder.Child = Body
            Content = CheckBorder
            ' Without JSON the field keeps no settings, shows no tooltip and Accept stays False.
            If Not String.IsNullOrEmpty(itemJson) Then
                ' The item JSON must be an object whose first property holds the field's settings:
                ' for {"text":{"tooltip":"Help"}} the outer First is the "text" property and its
                ' First is the inner object.
                Settings = JObject.Parse(itemJson).First.First
                If Settings("tooltip") IsNot Nothing Then
                    MyToolTip.Visibility = Visibility.Visible
                    MyToolTip.ToolTipHeader.Text = label
                    MyToolTip.txtToolTip.Text = Settings("tooltip").ToString
                End If
                ' A JSON true turns into "True" and a string "TRUE" stays as it is; both
                ' lower-case to "true", while anything else leaves Accept False.
                If Settings("accept") IsNot Nothing Then Accept = (Settings("accept").ToString.ToLower = "true")
            End If
        End Sub

        Protected Function Setting(name As String) As String
            ' Missing keys, JSON nulls and a field with no settings all give "", so callers can
            ' compare with "" or call ToLower without a null check.
            If Settings Is Nothing OrElse Settings(name) Is Nothing OrElse Settings(name).Type = JTokenType.Null Then Return ""
            Return Settings(name).ToString
        End Function

        ''' <summary>The captions of the field's "child" entries, in order.</summary>
        Protected Function ChildLabels() As List(Of String)
            Dim result As New List(Of String)
            ' Only a JSON array counts; each entry must carry a "label", whose text becomes a
            ' caption in array order.
            If Settings IsNot Nothing AndAlso TypeOf Settings("child") Is JArray Then
                For Each child In Settings("child")
                    result.Add(child("label").ToString)
                Next
            End If
            Return result
        End Function

        Protected Sub Summarise(value As String)
            ' A collapsed field reports an empty value, so summaries drop what the user cannot
            ' see; the real value stays in the control.
            RaiseEvent SetSummary(FormID, If(Visibility = Visibility.Collapsed, "", value), FormTag)
        End Sub

        ''' <summary>
        ''' The summary goes out before the condition; SetCondition carries only the id, so its
        ''' handlers read the value from the control itself.
        ''' </summary>
        Protected Sub Changed(value As String)
            Summarise(value)
            RaiseEvent SetCondition(FormID)
        End Sub

        ''' <summary>
        ''' Re-sends the current value as if the user had changed it, for values set in code that
        ''' raised no event.
        ''' </summary>
        Public Sub RaiseMyEvent()
            Changed(CurrentText())
        End Sub

        ''' <summary>
        ''' Same as RaiseMyEvent, used to push a freshly built field's starting value.
        ''' </summary>
        Public Sub InitialStage()
            RaiseMyEvent()
        End Sub

        ''' <summary>
        ''' The field's value as text, which RaiseMyEvent reports.
        ''' </summary>
        Protected MustOverride Function CurrentText() As String
    End Class

    Public Class TextInput
        Inherits ElementBase
        Public ReadOnly TxtContent As New TextBox
        Public Property MetaValue As String

        Public Sub New(label As String, security As Boolean, required As Boolean, id As Integer, itemJson As String, formManager As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, formTag As String)
            MyBase.New(label, id, itemJson, formTag)
            Me.Security = security
            Me.Required = required
            ' Setting gives "" when there is no default_value, so the box starts empty.
            TxtContent.Text = Setting("default_value")
            ' A field tied to a metadata item shows the instance's value for it, read-only, as the
            ' date field (DatePicker) does.
            If Setting("MetaDataItem") <> "" AndAlso formManager IsNot Nothing Then
                ' The metadata value replaces any default_value set just above.
                MetaValue = MetaDataValue(formManager, Setting("MetaDataItem"))
                TxtContent.Text = MetaValue
                TxtContent.IsReadOnly = True
            End If
            Body.Children.Add(TxtContent)
            ' Wired after the starting text is set, so building the field raises no SetSummary;
            ' TextChanged also fires when code sets Text, so edits made in code are reported too.
            AddHandler TxtContent.TextChanged, Sub() Changed(TxtContent.Text)
        End Sub

        Private Shared Function MetaDataValue(formManager As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, name As String) As String
            Dim source As Object = Nothing
            ' Person, Building and Company are read by reflection below; Item is looked up by
            ' description; any other type leaves source Nothing and gives "".
            Select Case formManager.MetaDataType
                Case FormsManagerServiceConnector.FormsManagerSvc.MetaDataTypes.Person : source = formManager.person
                Case FormsManagerServiceConnector.FormsManagerSvc.MetaDataTypes.Building : source = formManager.Building
                Case FormsManagerServiceConnector.FormsManagerSvc.MetaDataTypes.Company : source = formManager.Company
                Case FormsManagerServiceConnector.FormsManagerSvc.MetaDataTypes.Item
                    ' Matches the description exactly, spaces included; a missing list is treated
                    ' as empty, and no match gives "".
                    Dim item = If(formManager.Item, New ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.MDItem)).FirstOrDefault(Function(i) i.Description = name)
                    Return If(item Is Nothing, "", item.Value)
            End Select
            ' The property name is the metadata name without spaces, so "First Name" reads a
            ' property FirstName; an unknown name gives "".
            Dim prop = If(source Is Nothing, Nothing, source.GetType.GetProperty(name.Replace(" ", "")))
            Return If(prop Is Nothing, "", CStr(prop.GetValue(source, Nothing)))
        End Function

        Protected Overrides Function CurrentText() As String
            Return TxtContent.Text
        End Function
    End Class

    Public Class TextArea
        Inherits ElementBase
        ''' <summary>
        ''' AcceptsReturn lets Enter add a new line instead of going to a default button.
        ''' </summary>
        Public ReadOnly TxtContent As New TextBox With {.AcceptsReturn = True, .TextWrapping = TextWrapping.Wrap, .MinHeight = 60}

        Public Sub New(label As String, security As Boolean, required As Boolean, id As Integer, itemJson As String, formTag As String)
            MyBase.New(label, id, itemJson, formTag)
            Me.Security = security
            Me.Required = required
            TxtContent.Text = Setting("default_value")
            Body.Children.Add(TxtContent)
            AddHandler TxtContent.TextChanged, Sub() Changed(TxtContent.Text)
        End Sub

        Protected Overrides Function CurrentText() As String
            Return TxtContent.Text
        End Function
    End Class

    ''' <summary>An address picked through the address search window (AddressSearchForm).</summary>
    Public Class Address
        Inherits ElementBase
        Public ReadOnly AddressTextBlock As New TextBlock With {.TextWrapping = TextWrapping.Wrap}
        Public Property Output As String
        Public Property PostCode As String

        Public Sub New(label As String, required As Boolean, id As Integer, itemJson As String, formTag As String)
            MyBase.New(label, id, itemJson, formTag)
            Me.Required = required
            Dim search As New Button With {.Content = "Search...", .HorizontalAlignment = HorizontalAlignment.Left, .Margin = New Thickness(0, 4, 0, 0)}
            AddHandler search.Click, AddressOf Search_Click
            Body.Children.Add(AddressTextBlock)
            Body.Children.Add(search)
        End Sub

        Private Sub Search_Click(sender As Object, e As RoutedEventArgs)
            Dim form As New AddressSearchForm
            Dim window As New Window With {.Title = "Address Search", .Content = form, .SizeToContent = SizeToContent.WidthAndHeight,
                .WindowStartupLocation = WindowStartupLocation.CenterScreen, .ResizeMode = ResizeMode.NoResize}
            ' Comparing the Boolean? with True treats a closed or cancelled window (False or
            ' Nothing) alike, and then nothing changes.
            If window.ShowDialog = True AndAlso form.MyAddressDetails IsNot Nothing Then
                Dim a = form.MyAddressDetails
                ' Empty lines are dropped before joining: lines "1 Main St", "", "", "Town" give
                ' "1 Main St, Town", and with post code "AB1 2CD" the shown text reads "1 Main St,
                ' Town AB1 2CD".
                Output = String.Join(", ", {a.AddressLine1, a.AddressLine2, a.AddressLine3, a.City}.Where(Function(x) Not String.IsNullOrEmpty(x)))
                PostCode = a.PostCode
                AddressTextBlock.Text = Output & " " & PostCode
                SetEvent()
            End If
        End Sub

        ''' <summary>
        ''' Reports whatever AddressTextBlock holds, so text put there from outside the search can
        ''' be sent on the same way.
        ''' </summary>
        Public Sub SetEvent()
            Changed(AddressTextBlock.Text)
        End Sub

        Protected Overrides Function CurrentText() As String
            Return AddressTextBlock.Text
        End Function
    End Class

    Public Class SelectionItem
        Inherits ElementBase
        Public ReadOnly CboContent As New ComboBox
        Public Property SelectedItem As String

        Public Sub New(label As String, itemJson As String, id As Integer, required As Boolean, formTag As String)
            MyBase.New(label, id, itemJson, formTag)
            Me.Required = required
            For Each caption In ChildLabels()
                ' Items are the caption strings, so the selected item's ToString is the caption
                ' itself.
                CboContent.Items.Add(caption)
            Next
            Body.Children.Add(CboContent)
            ' Clearing the selection reports "".
            AddHandler CboContent.SelectionChanged, Sub() Changed(CurrentText())
        End Sub

        Protected Overrides Function CurrentText() As String
            Return If(CboContent.SelectedItem Is Nothing, "", CboContent.SelectedItem.ToString)
        End Function
    End Class

    ''' <summary>A list of ticked captions: each RadListBoxItem holds a CheckBox.</summary>
    Public Class MultiSelectDropdown
        Inherits ElementBase
        Public ReadOnly ListBoxContent As New RadListBox

        ''' <summary>The captions of the ticked entries (MigradocCreate prints one row each).</summary>
        Public ReadOnly Property SelectedItem As List(Of String)
            Get
                ' IsChecked = True skips both unticked and indeterminate boxes; captions come back
                ' in list order.
                Return (From item As RadListBoxItem In ListBoxContent.Items
                        Where CType(item.Content, CheckBox).IsChecked = True
                        Select CStr(CType(item.Content, CheckBox).Content)).ToList
            End Get
        End Property

        Public Sub New(label As String, itemJson As String, id As Integer, required As Boolean, formTag As String)
            MyBase.New(label, id, itemJson, formTag)
            Me.Required = required
            For Each caption In ChildLabels()
                Dim check As New CheckBox With {.Content = caption}
                ' Click fires only on a user click, not when IsChecked is set in code, so code
                ' that ticks boxes must call RaiseMyEvent to report them.
                AddHandler check.Click, Sub() Changed(CurrentText())
                ListBoxContent.Items.Add(New RadListBoxItem With {.Content = check})
            Next
            Body.Children.Add(ListBoxContent)
        End Sub

        Protected Overrides Function CurrentText() As String
            ' Ticked "Red" and "Blue" report "Red, Blue"; nothing ticked reports "".
            Return String.Join(", ", SelectedItem)
        End Function
    End Class

    Public Class CheckGroup
        Inherits ElementBase
        Public ReadOnly ChkBox As New CheckBox

        Public Sub New(label As String, required As Boolean, id As Integer, itemJson As String)
            ' No form tag is taken, so this field's summaries carry "" as the tag.
            MyBase.New(label, id, itemJson, "")
            Me.Required = required
            ' The check box's caption is the default_value text, not its ticked state.
            ChkBox.Content = Setting("default_value")
            Body.Children.Add(ChkBox)
            AddHandler ChkBox.Click, Sub() Changed(CurrentText())
        End Sub

        Protected Overrides Function CurrentText() As String
            ' An indeterminate (Nothing) state counts as unticked and gives "False".
            Return If(ChkBox.IsChecked, "True", "False")
        End Function
    End Class

    Public Class RadioGroup
        Inherits ElementBase
        Public ReadOnly StkPanel As New StackPanel

        Public Sub New(label As String, itemJson As String, id As Integer, required As Boolean, formTag As String)
            MyBase.New(label, id, itemJson, formTag)
            Me.Required = required
            For Each caption In ChildLabels()
                ' The group name joins the id and form tag, for example "Radio7A" for id 7 and tag
                ' "A", so options of different fields on one window do not untick each other.
                Dim radio As New RadioButton With {.Content = caption, .GroupName = "Radio" & id & formTag}
                AddHandler radio.Click, Sub() Changed(CurrentText())
                StkPanel.Children.Add(radio)
            Next
            ' A ticked option cannot be unticked by clicking it, so the options end with a Clear
            ' button; the PDF gives the options all of StkPanel's children but this last one.
            Dim clear As New Button With {.Content = "Clear", .HorizontalAlignment = HorizontalAlignment.Left, .Margin = New Thickness(0, 4, 0, 0)}
            ' Unticking in code raises no Click, so the empty value is reported here once, after
            ' all options are cleared.
            AddHandler clear.Click, Sub()
                                        For Each radio In StkPanel.Children.OfType(Of RadioButton)
                                            radio.IsChecked = False
                                        Next
                                        Changed(CurrentText())
                                    End Sub
            StkPanel.Children.Add(clear)
            Body.Children.Add(StkPanel)
        End Sub

        ''' <summary>The index of the ticked option, or -1 when none is ticked.</summary>
        Public Function GetChecked() As Integer
            Dim buttons = StkPanel.Children.OfType(Of RadioButton).ToList
            ' OfType skips the Clear button, so the index counts options only: the second option
            ' ticked gives 1.
            Return buttons.FindIndex(Function(b) b.IsChecked = True)
        End Function

        Protected Overrides Function CurrentText() As String
            Dim index = GetChecked()
            ' ElementAt uses the same filtered sequence, so the index from GetChecked points at
            ' the same button.
            Return If(index < 0, "", CStr(StkPanel.Children.OfType(Of RadioButton).ElementAt(index).Content))
        End Function
    End Class

    ''' <summary>Shared by the date-time and time fields: a value shown for the first time takes the current date/time when the field's DefaultDateTime is set.</summary>
    Public MustInherit Class DateElement
        Inherits ElementBase
        ''' <summary>
        ''' Set on the first call only, so the default is applied the first time the field is shown;
        ''' a value the user clears afterwards is not filled again.
        ''' </summary>
        Private _shown As Boolean

        Protected Sub New(label As String, id As Integer, itemJson As String, formTag As String)
            MyBase.New(label, id, itemJson, formTag)
        End Sub

        Public Sub SetDateDefaultIfNotBeenShownBefore()
            If _shown Then Return
            _shown = True
            ' Setting gives "" when the key is missing, so ToLower is safe; "True" and "true" both
            ' match.
            If Setting("DefaultDateTime").ToLower = "true" Then SetToNow()
        End Sub

        Protected MustOverride Sub SetToNow()

        ''' <summary>Reports the shown value to the summaries (MainView.SetSummaries, late bound).</summary>
        Public Sub SetEvent()
            ' Unlike Changed, this raises only SetSummary, not SetCondition.
            Summarise(CurrentText())
        End Sub
    End Class

    Public Class DateTimeItem
        Inherits DateElement
        Public ReadOnly DatePicker As New RadDateTimePicker

        Public Sub New(label As String, security As Boolean, required As Boolean, id As Integer, itemJson As String, formManager As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, formTag As String)
            MyBase.New(label, id, itemJson, formTag)
            Me.Security = security
            Me.Required = required
            Body.Children.Add(DatePicker)
            AddHandler DatePicker.TextChanged, Sub() Changed(CurrentText())
        End Sub

        Protected Overrides Sub SetToNow()
            ' Only an empty picker takes the current date and time; a value already chosen is
            ' kept.
            If DatePicker.SelectedValue Is Nothing Then DatePicker.SelectedValue = Date.Now
        End Sub

        Protected Overrides Function CurrentText() As String
            ' Day, month, four-digit year and 24-hour time; in a custom format "/" and ":" are
            ' replaced by the current culture's date and time separators.
            Return If(DatePicker.SelectedValue.HasValue, DatePicker.SelectedValue.Value.ToString("dd/MM/yyyy HH:mm"), "")
        End Function
    End Class

    Public Class TimeControl
        Inherits DateElement
        Public ReadOnly DatePicker As New RadDateTimePicker With {.InputMode = InputMode.TimePicker}

        Public Sub New(label As String, security As Boolean, required As Boolean, id As Integer, itemJson As String, formTag As String)
            MyBase.New(label, id, itemJson, formTag)
            Me.Security = security
            Me.Required = required
            Body.Children.Add(DatePicker)
            AddHandler DatePicker.TextChanged, Sub() Changed(CurrentText())
        End Sub

        Protected Overrides Sub SetToNow()
            ' Only an empty time is filled; TimeOfDay keeps seconds, which the text below leaves
            ' out.
            If DatePicker.SelectedTime Is Nothing Then DatePicker.SelectedTime = Date.Now.TimeOfDay
        End Sub

        Protected Overrides Function CurrentText() As String
            ' hh is the hours part of the TimeSpan, with days dropped, and "\:" is a literal
            ' colon: 9 hours 5 minutes gives "09:05".
            Return If(DatePicker.SelectedTime.HasValue, DatePicker.SelectedTime.Value.ToString("hh\:mm"), "")
        End Function
    End Class

    ''' <summary>
    ''' The date field is DatePicker.xaml. ItemClass builds it as DateGroup; the PDF reads it as
    ''' DateControl, FormClass as DateItem and ReportControls as DateItemClass, so each name is one
    ''' step of the same class.
    ''' </summary>
    Public Class DateItemClass
        Inherits FormsCreation.DatePicker
        ''' <summary>
        ''' Takes required before itemJson and id, unlike most other fields, and passes every
        ''' argument unchanged to the base constructor.
        ''' </summary>
        Public Sub New(label As String, required As Boolean, itemJson As String, id As Integer, formManager As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, formTag As String)
            MyBase.New(label, required, itemJson, id, formManager, formTag)
        End Sub
    End Class

    Public Class DateItem
        Inherits DateItemClass
        Public Sub New(label As String, required As Boolean, itemJson As String, id As Integer, formManager As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, formTag As String)
            MyBase.New(label, required, itemJson, id, formManager, formTag)
        End Sub
    End Class

    Public Class DateControl
        Inherits DateItem
        Public Sub New(label As String, required As Boolean, itemJson As String, id As Integer, formManager As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, formTag As String)
            MyBase.New(label, required, itemJson, id, formManager, formTag)
        End Sub
    End Class

    Public Class DateGroup
        Inherits DateControl
        Public Sub New(label As String, required As Boolean, itemJson As String, id As Integer, formManager As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, formTag As String)
            MyBase.New(label, required, itemJson, id, formManager, formTag)
        End Sub
    End Class

    ''' <summary>A number, with an optional currency list when the field asks for one.</summary>
    Public Class NumericControl
        Inherits ElementBase
        Public ReadOnly TxtContent As New RadMaskedNumericInput
        Public ReadOnly CultureSelection As New ComboBox With {.Visibility = Visibility.Collapsed, .DisplayMemberPath = "Code"}
        ''' <summary>
        ''' True until SetToVGridControl is called, so an ordinary number field never raises
        ''' SetColumnNo.
        ''' </summary>
        Private _suppressColumns As Boolean = True

        Public Event SetColumnNo(value As Integer)

        Public Sub New(label As String, security As Boolean, required As Boolean, id As Integer, itemJson As String, formManager As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, formTag As String, showGridRow As Boolean)
            MyBase.New(label, id, itemJson, formTag)
            Me.Security = security
            Me.Required = required
            Body.Children.Add(TxtContent)
            Body.Children.Add(CultureSelection)
            AddHandler TxtContent.ValueChanged, Sub() UpdateCalc()
        End Sub

        ''' <summary>Makes this field drive a vertical grid's number of tabs, starting at value.</summary>
        Public Sub SetToVGridControl(value As Integer)
            ' The flag is cleared before the starting value is set, so a change reported for that
            ' value already drives the tab count; an existing value is kept.
            _suppressColumns = False
            If Not TxtContent.Value.HasValue Then TxtContent.Value = value
        End Sub

        Public Sub UpdateCalc()
            Changed(CurrentText())
            ' CInt rounds halves to the nearest even number, so 2.5 gives 2 tabs and 3.5 gives 4;
            ' a value beyond the Integer range throws OverflowException.
            If Not _suppressColumns AndAlso TxtContent.Value.HasValue Then RaiseEvent SetColumnNo(CInt(TxtContent.Value.Value))
        End Sub

        Protected Overrides Function CurrentText() As String
            ' Invariant culture keeps "." as the decimal sign, so 1234.5 always reports "1234.5".
            Return If(TxtContent.Value.HasValue, TxtContent.Value.Value.ToString(Globalization.CultureInfo.InvariantCulture), "")
        End Function
    End Class

    ''' <summary>An amount with the currency picked from the company's currency list.</summary>
    Public Class Currency
        Inherits ElementBase
        Public ReadOnly TxtContent As New RadMaskedCurrencyInput
        Public ReadOnly CultureSelection As New ComboBox With {.DisplayMemberPath = "Code"}

        Public Sub New(label As String, security As Boolean, required As Boolean, id As Integer, itemJson As String, formTag As String)
            MyBase.New(label, id, itemJson, formTag)
            Me.Security = security
            Me.Required = required
            ' Without a currency list the box stays empty and nothing can be picked.
            If Globals.Currencies IsNot Nothing Then CultureSelection.ItemsSource = Globals.Currencies
            ' The designer's option names the field's currency (by code) and whether the user may change it.
            Dim options = If(Settings Is Nothing, Nothing, Settings("option"))
            If options IsNot Nothing AndAlso options.Type = JTokenType.Object Then
                ' Picks the currency whose Code equals the option's "currency"; no match or no
                ' code leaves nothing selected.
                If Globals.Currencies IsNot Nothing Then CultureSelection.SelectedItem = Globals.Currencies.FirstOrDefault(Function(c) c.Code = CStr(options("currency")))
                ' Only an explicit "false", in any case, locks the list; a missing changeCurr
                ' gives Nothing, which does not equal "false", so the list stays open.
                CultureSelection.IsEnabled = Not "false".Equals(CStr(options("changeCurr")), StringComparison.OrdinalIgnoreCase)
            End If
            Body.Children.Add(TxtContent)
            Body.Children.Add(CultureSelection)
            AddHandler TxtContent.ValueChanged, Sub() UpdateCalc()
            ' A new currency re-reports the same amount text, since the currency is not part of
            ' it.
            AddHandler CultureSelection.SelectionChanged, Sub() UpdateCalc()
        End Sub

        Public Sub UpdateCalc()
            Changed(CurrentText())
        End Sub

        Protected Overrides Function CurrentText() As String
            Return If(TxtContent.Value.HasValue, TxtContent.Value.Value.ToString(Globalization.CultureInfo.InvariantCulture), "")
        End Function
    End Class

    ''' <summary>A read-only number that FormClass fills from the summary rules of the form.</summary>
    Public Class SummaryNumber
        Inherits ElementBase
        Public ReadOnly TxtContent As New RadMaskedNumericInput With {.IsReadOnly = True}
        Public ReadOnly CultureSelection As New ComboBox With {.Visibility = Visibility.Collapsed, .DisplayMemberPath = "Code"}

        Public Event SetSummaryFromCultureChange(itemId As Integer)

        Public Sub New(label As String, security As Boolean, required As Boolean, id As Integer, itemJson As String, formTag As String)
            MyBase.New(label, id, itemJson, formTag)
            Me.Security = security
            Me.Required = required
            If Globals.Currencies IsNot Nothing Then CultureSelection.ItemsSource = Globals.Currencies
            ' With the designer's currency conversion on, the total is shown in the picked currency,
            ' starting at the default currency (by code).
            If Setting("currencyConversion").ToLower = "true" Then
                CultureSelection.Visibility = Visibility.Visible
                ' The default currency is matched on Code; no match leaves the box without a
                ' selection.
                If Globals.Currencies IsNot Nothing Then CultureSelection.SelectedItem = Globals.Currencies.FirstOrDefault(Function(c) c.Code = Setting("defaultCurrency"))
            End If
            Body.Children.Add(TxtContent)
            Body.Children.Add(CultureSelection)
            ' A new currency raises SetSummaryFromCultureChange instead of Changed, leaving the
            ' handler to work the total out again.
            AddHandler CultureSelection.SelectionChanged, Sub() RaiseEvent SetSummaryFromCultureChange(FormID)
        End Sub

        ''' <summary>
        ''' The input is read-only and has no change handler, so code that sets the value calls this
        ''' to report it.
        ''' </summary>
        Public Sub UpdateCalc()
            Changed(CurrentText())
        End Sub

        Protected Overrides Function CurrentText() As String
            Return If(TxtContent.Value.HasValue, TxtContent.Value.Value.ToString(Globalization.CultureInfo.InvariantCulture), "")
        End Function
    End Class

    ''' <summary>A read-only text that FormClass fills from the summary rules of the form.</summary>
    Public Class SummaryText
        Inherits ElementBase
        Public ReadOnly TxtContent As New TextBox With {.IsReadOnly = True, .TextWrapping = TextWrapping.Wrap}
        Public ReadOnly CultureSelection As New ComboBox With {.Visibility = Visibility.Collapsed}

        Public Sub New(label As String, security As Boolean, required As Boolean, id As Integer, itemJson As String)
            MyBase.New(label, id, itemJson, "")
            Me.Security = security
            Me.Required = required
            Body.Children.Add(TxtContent)
            ' TextChanged fires on changes made in code too, so each value written into the box is
            ' reported straight away.
            AddHandler TxtContent.TextChanged, Sub() Changed(TxtContent.Text)
        End Sub

        Protected Overrides Function CurrentText() As String
            Return TxtContent.Text
        End Function
    End Class

    ''' <summary>A whole number the user steps up and down.</summary>
    Public Class Counter
        Inherits ElementBase
        Private ReadOnly _display As New TextBlock With {.Margin = New Thickness(8, 0, 8, 0), .VerticalAlignment = VerticalAlignment.Center}
        Private _value As Integer

        Public Sub New(label As String, id As Integer, itemJson As String, formTag As String)
            MyBase.New(label, id, itemJson, formTag)
            Dim minus As New Button With {.Content = "-", .Width = 24}
            Dim plus As New Button With {.Content = "+", .Width = 24}
            ' There is no lower or upper bound: the count can go below zero, and stepping past
            ' Integer.MaxValue throws OverflowException.
            AddHandler minus.Click, Sub() Value -= 1
            AddHandler plus.Click, Sub() Value += 1
            Dim row As New StackPanel With {.Orientation = Orientation.Horizontal}
            row.Children.Add(minus)
            row.Children.Add(_display)
            row.Children.Add(plus)
            Body.Children.Add(row)
            ' Set directly rather than through Value, so building the field raises no events.
            _display.Text = "0"
        End Sub

        Public Property Value As Integer
            Get
                Return _value
            End Get
            Set(value As Integer)
                _value = value
                _display.Text = value.ToString
                ' Reports on every assignment, even when the number does not change.
                Changed(CurrentText())
            End Set
        End Property

        Protected Overrides Function CurrentText() As String
            Return _value.ToString
        End Function
    End Class

End Namespace

''' <summary>
''' A calculator field: one CalculationRow per entry of the field's "rows", each working out
''' first (TxtLabel1) op second (TxtLabel2) into the result (TxtResultLabel).
''' </summary>
Public Class CalculatorItem
    Inherits Elements.ElementBase

    ''' <summary>
    ''' The member order matches the sign list in the constructor: Plus 0, Minus 1, Times 2, Divide
    ''' 3.
    ''' </summary>
    Public Enum CalculationType
        Plus
        Minus
        Times
        Divide
    End Enum

    Public ReadOnly StkMain As New StackPanel
    Public ReadOnly TxtLabel1 As New TextBlock With {.Width = 100}
    Public ReadOnly TxtLabel2 As New TextBlock With {.Width = 100}
    Public ReadOnly TxtResultLabel As New TextBlock With {.Width = 100}

    Public Sub New(label As String, itemJson As String, id As Integer, required As Boolean)
        MyBase.New(label, id, itemJson, "")
        Me.Required = required
        Dim options = If(Settings IsNot Nothing, Settings("option"), Nothing)
        Dim operation As CalculationType = CalculationType.Plus
        Dim rows As New List(Of String)
        If options IsNot Nothing AndAlso options.Type = JTokenType.Object Then
            ' A missing label comes back as Nothing and is replaced by "", leaving that header
            ' cell empty.
            TxtLabel1.Text = If(options("label1"), "").ToString
            TxtLabel2.Text = If(options("label2"), "").ToString
            TxtResultLabel.Text = If(options("result_label"), "").ToString
            ' The designer stores the operator sign, "+", "-", "*" or "/", in the order of CalculationType.
            Dim sign = Array.IndexOf({"+", "-", "*", "/"}, CStr(options("operation")))
            If sign >= 0 Then operation = CType(sign, CalculationType)
            ' Each entry's ToString becomes a row label; anything other than an array leaves the
            ' list empty.
            If TypeOf options("rows") Is JArray Then rows = options("rows").Select(Function(r) r.ToString).ToList
        End If
        ' A calculator always has at least one row, with an empty label when none are given.
        If rows.Count = 0 Then rows.Add("")
        Dim header As New StackPanel With {.Orientation = Orientation.Horizontal}
        header.Children.Add(TxtLabel1)
        header.Children.Add(TxtLabel2)
        header.Children.Add(TxtResultLabel)
        Body.Children.Add(header)
        For Each rowLabel In rows
            ' Every row gets the same id and operation and an empty settings object.
            Dim row As New CalculationRow(rowLabel, "{}", id, operation)
            ' A change in any row reports the whole calculator's value.
            AddHandler row.CalcChanged, Sub() Changed(CurrentText())
            StkMain.Children.Add(row)
        Next
        Body.Children.Add(StkMain)
    End Sub

    Protected Overrides Function CurrentText() As String
        ' Row results are joined with "," and no space, for example "5,12" for two rows.
        Return String.Join(",", StkMain.Children.OfType(Of CalculationRow).Select(Function(r) r.TxtResult.Text))
    End Function
End Class
