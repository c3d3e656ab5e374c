Imports System.Collections.ObjectModel
Imports Newtonsoft.Json.Linq
Imports Telerik.Windows.Documents.FormatProviders.Xaml

''' <summary>One form of the instance being copied: copy it, and copy its data too (CopyInstance).</summary>
Public Class CopyFormLine
    Inherits UserControl

    Public Property FormData As FormsManagerServiceConnector.FormsManagerSvc.FilledFormData
    ''' <summary>
    ''' By default the form is copied without its data; nothing here links the two boxes, so "copy
    ''' data" can be ticked while "copy form" is not.
    ''' </summary>
    Public ReadOnly CopyCheckBox As New CheckBox With {.IsChecked = True, .Margin = New Thickness(4), .ToolTip = "Copy this form"}
    Public ReadOnly CopyDataCheckBox As New CheckBox With {.Margin = New Thickness(4), .ToolTip = "Copy its data"}
    Public ReadOnly DescriptionTextBox As New TextBox With {.Width = 250, .Margin = New Thickness(4)}

    ''' <summary>
    ''' Row order: copy tick, editable description, copy-data tick and its label.
    ''' </summary>
    Public Sub New()
        Dim row As New StackPanel With {.Orientation = Orientation.Horizontal}
        row.Children.Add(CopyCheckBox)
        row.Children.Add(DescriptionTextBox)
        row.Children.Add(CopyDataCheckBox)
        row.Children.Add(New TextBlock With {.Text = "Copy data", .VerticalAlignment = VerticalAlignment.Center})
        Content = row
    End Sub
End Class

''' <summary>The column captions above the list of an instance's forms (MyInstances).</summary>
Public Class FormListHeader
    Inherits UserControl

    Public Sub New()
        Dim row As New Grid With {.Background = Brushes.Gainsboro}
        ' Adds one column per caption; Count - 1 after the add is the new column's index, so the
        ' captions land in columns 0 to 3 in array order, each with the default 1* width.
        For Each caption In {"Form Name", "Status", "Date", "User"}
            row.ColumnDefinitions.Add(New ColumnDefinition)
            Dim text As New TextBlock With {.Text = caption, .FontWeight = FontWeights.Bold, .Margin = New Thickness(5, 2, 5, 2)}
            Grid.SetColumn(text, row.ColumnDefinitions.Count - 1)
            row.Children.Add(text)
        Next
        Content = row
    End Sub
End Class

''' <summary>
''' The output documents designed for a form: pick one and it is filled from the form's values by
''' OutputGeneration and shown.
''' </summary>
Public Class Outputs
    Inherits UserControl

    Private ReadOnly _formDetails As FormClass
    Private ReadOnly _instanceDetails As InstanceDetails
    Private ReadOnly _formManager As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass
    Private ReadOnly _list As New ListBox With {.Width = 250}
    Private ReadOnly _viewer As New ContentControl

    ''' <summary>
    ''' Each design is wrapped in an OutputListItem; choosing one in the list generates and shows
    ''' its document.
    ''' </summary>
    Public Sub New(documents As IEnumerable(Of FormsCreatorServiceConnector.FormsCreatorSvc.DesignOutput), formDetails As FormClass, instanceDetails As InstanceDetails, formManager As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        _formDetails = formDetails
        _instanceDetails = instanceDetails
        _formManager = formManager
        For Each design In documents
            _list.Items.Add(New OutputListItem(design))
        Next
        AddHandler _list.SelectionChanged, AddressOf Output_Selected
        Dim panel As New DockPanel
        DockPanel.SetDock(_list, Dock.Left)
        panel.Children.Add(_list)
        panel.Children.Add(_viewer)
        Content = panel
    End Sub

    ''' <summary>
    ''' Runs on every selection change and returns when the selection is cleared. Each selection
    ''' builds a new RadRichTextBox, so the output is regenerated rather than reused.
    ''' </summary>
    Private Sub Output_Selected(sender As Object, e As SelectionChangedEventArgs)
        Dim item = TryCast(_list.SelectedItem, OutputListItem)
        If item Is Nothing Then Return
        Try
            Dim box As New Telerik.Windows.Controls.RadRichTextBox
            ' An empty DocumentOutput leaves the box's default empty document, and generation
            ' still runs on it.
            If Not String.IsNullOrEmpty(item.Design.DocumentOutput) Then box.Document = New XamlFormatProvider().Import(item.Design.DocumentOutput)
            _viewer.Content = New OutputGeneration(box, _formDetails, _instanceDetails, _formManager, item.Design.DeleteImages).Generate()
            ' Set only after Generate returns; if it throws, the flag is left unchanged and an
            ' error toast is shown.
            item.IsGenerated = True
        Catch ex As Exception
            Themes.ToastMessage.ShowErrorToast("Output", "The document could not be generated" & vbNewLine & ex.Message)
        End Try
    End Sub
End Class

''' <summary>The captions (keys) of a filled form's stored JSON, shown in the additional info panel.</summary>
Public Class JsonElementHeader
    Inherits UserControl

    Public Sub New(json As String)
        Dim panel As New StackPanel With {.Orientation = Orientation.Horizontal}
        ' One bold cell, 120 wide, for each top-level property in document order; nested objects
        ' are not expanded.
        For Each prop In JsonProperties(json)
            panel.Children.Add(New TextBlock With {.Text = prop.Name, .FontWeight = FontWeights.Bold, .Width = 120, .Margin = New Thickness(2)})
        Next
        Content = panel
    End Sub

    ''' <summary>
    ''' Any parse failure, such as Nothing, an empty string or a JSON array, gives an empty list, so
    ''' the header and data panels show nothing instead of throwing.
    ''' </summary>
    Friend Shared Function JsonProperties(json As String) As IEnumerable(Of JProperty)
        Try
            Return JObject.Parse(json).Properties().ToList
        Catch ex As Exception
            Return New List(Of JProperty)
        End Try
    End Function
End Class

''' <summary>The values of a filled form's stored JSON, under JsonElementHeader.</summary>
Public Class JsonElementData
    Inherits UserControl

    Public Sub New(json As String)
        Dim panel As New StackPanel With {.Orientation = Orientation.Horizontal}
        ' Parses the same JSON again into the same property order, and both panels use width 120,
        ' so each value sits under its caption. A nested object or array shows as its JSON text,
        ' trimmed with an ellipsis.
        For Each prop In JsonElementHeader.JsonProperties(json)
            panel.Children.Add(New TextBlock With {.Text = prop.Value.ToString, .Width = 120, .Margin = New Thickness(2), .TextTrimming = TextTrimming.CharacterEllipsis})
        Next
        Content = panel
    End Sub
End Class

''' <summary>Plain text from rich (HTML) text for the PDF.</summary>
Public Class StripHtml
    Public Shared Function ToPlainText(html As String) As String
        ' Nothing or "" gives "".
        If String.IsNullOrEmpty(html) Then Return ""
        ' Line breaks and paragraph ends become newlines before the tags are removed, so paragraph
        ' breaks survive. Example: "<p>a</p><p>b&amp;c</p>" becomes "<p>a\n<p>b&amp;c\n", then
        ' "a\nb&amp;c\n", and after decoding and Trim "a\nb&c".
        Dim text = System.Text.RegularExpressions.Regex.Replace(html, "<br\s*/?>|</p>", vbLf, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        ' Removes every remaining tag; a "<" with no closing ">" is left in the text.
        text = System.Text.RegularExpressions.Regex.Replace(text, "<[^>]*>", "")
        Return System.Net.WebUtility.HtmlDecode(text).Trim
    End Function
End Class

''' <summary>
''' The company's currencies and exchange rates: listed from the forms service
''' (ListCurrencyDetails), edited in the grid and saved back (CurrencyFunction).
''' </summary>
Public Class CurrencyExchange
    Inherits UserControl

    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach to this service instance's Completed
    ''' events.
    ''' </summary>
    Private WithEvents creatorService As FormsCreatorServiceConnector.FormsCreatorSvc.FormsCreationServiceClient = FormsCreatorServiceConnector.FormsCreatorServiceInstance.GetNewInstance
    Private ReadOnly _grid As New DataGrid With {.AutoGenerateColumns = False, .CanUserAddRows = False}
    ''' <summary>
    ''' Replaced by the cached list or by the service's list, so the grid must be rebound whenever
    ''' this field changes.
    ''' </summary>
    Private _currencies As New ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyListDetails)

    Public Sub New()
        _grid.Columns.Add(New DataGridTextColumn With {.Header = "Code", .Binding = New Binding("Code"), .IsReadOnly = True})
        _grid.Columns.Add(New DataGridTextColumn With {.Header = "Description", .Binding = New Binding("Description"), .IsReadOnly = True})
        _grid.Columns.Add(New DataGridTextColumn With {.Header = "Rate", .Binding = New Binding("Rate")})
        _grid.Columns.Add(New DataGridCheckBoxColumn With {.Header = "Active", .Binding = New Binding("Active")})
        Dim save As New Button With {.Content = "Save", .Width = 80, .Margin = New Thickness(5), .HorizontalAlignment = HorizontalAlignment.Right}
        AddHandler save.Click, Sub() SaveAll()
        Dim panel As New DockPanel
        DockPanel.SetDock(save, Dock.Bottom)
        panel.Children.Add(save)
        panel.Children.Add(_grid)
        Content = panel
        ' A cached list with items is used directly; it is the same collection object, so edits in
        ' the grid change Globals.Currencies before any save.
        If Globals.Currencies IsNot Nothing AndAlso Globals.Currencies.Count > 0 Then
            _currencies = Globals.Currencies
        Else
            ' Until GotCurrencies runs, the grid is bound to the empty collection.
            creatorService.ListCurrencyDetailsAsync(NewRequest())
        End If
        _grid.ItemsSource = _currencies
    End Sub

    ''' <summary>
    ''' The request carries the current _currencies: empty when listing, and the edited rows when
    ''' saving.
    ''' </summary>
    Private Function NewRequest() As FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyDetails
        Return New FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyDetails With {
            .CompanyID = Globals.CompanyId, .CurrencyList = _currencies, .Security = FormsCreatorServiceConnector.Globals.SecurityData}
    End Function

    ''' <summary>
    ''' Three outcomes: rows returned replace the list; a call without error that returns no rows
    ''' seeds defaults through PullLatest; an error shows a toast and leaves the grid as it was.
    ''' </summary>
    Private Sub GotCurrencies(sender As Object, e As FormsCreatorServiceConnector.FormsCreatorSvc.ListCurrencyDetailsCompletedEventArgs) Handles creatorService.ListCurrencyDetailsCompleted
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Currency IsNot Nothing AndAlso e.Result.Currency.Count > 0 Then
            _currencies = e.Result.Currency
            ' Rebinding is needed because _currencies now points to a new collection, while
            ' ItemsSource still holds the old one.
            _grid.ItemsSource = _currencies
        ElseIf e.Error Is Nothing Then
            PullLatest()
        Else
            Themes.ToastMessage.ShowErrorToast("Currency Exchange", "There was a problem getting the company exchange settings" & vbNewLine & e.Error.Message)
        End If
    End Sub

    ''' <summary>
    ''' Fills the list with the currencies of the cultures this machine knows, each at rate 1, for
    ''' the company to set its rates, when it has none stored.
    ''' </summary>
    Public Sub PullLatest()
        ' Seeds only an empty list, so calling this again adds no duplicates.
        If _currencies.Count > 0 Then Return
        ' Grouping by ISO symbol gives one row per currency, for example fr-FR and de-DE both give
        ' a single EUR row; the description comes from the first region in the group, and rows are
        ' sorted by code.
        Dim regions = From culture In Globalization.CultureInfo.GetCultures(Globalization.CultureTypes.SpecificCultures)
                      Let region = New Globalization.RegionInfo(culture.Name)
                      Group By region.ISOCurrencySymbol Into First()
                      Order By ISOCurrencySymbol
        For Each entry In regions
            ' Seeded rows exist only in the grid until SaveAll sends them.
            _currencies.Add(New FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyListDetails With {
                .Code = entry.ISOCurrencySymbol, .Description = entry.First.region.CurrencyEnglishName, .Rate = "1", .Active = True, .DateAdded = Date.Now})
        Next
        _grid.ItemsSource = _currencies
    End Sub

    Public Sub SaveAll()
        ' Sends the whole list as it stands in _currencies.
        creatorService.CurrencyFunctionAsync(NewRequest())
    End Sub

    Private Sub Saved(sender As Object, e As FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyFunctionCompletedEventArgs) Handles creatorService.CurrencyFunctionCompleted
        ' Globals.Currencies is updated only when the service reports success.
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            Globals.Currencies = _currencies
            Themes.ToastMessage.ShowToast("Currency Exchange", "The exchange rates were saved")
        Else
            Themes.ToastMessage.ShowErrorToast("Currency Exchange", "The exchange rates could not be saved")
        End If
    End Sub
End Class
