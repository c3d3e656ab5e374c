' Applies a language to the form's existing items: each language entry is matched to an item by
' ID, and its type string decides which concrete control the item's ItemOption is cast to before
' titles, tooltips and option texts are overwritten in place. Controls are not rebuilt. Where
' option lists are rebuilt, the selected index is read first and written back afterwards, so the
' chosen position survives the change. Helper routines push input, date and vertical-grid row
' controls through their own update calls. A read-only property hands the same Items collection to
' a report builder.
Option Strict On
Imports Telerik.Windows.Controls
Imports System.Windows
Imports System.Windows.Controls
Imports System.Linq
Imports FormsCreation.Elements
Imports System.ComponentModel
Imports FormsCreation.LanguageClass
Imports FormsCreation.KeyValues
Imports ItemClass = FormsCreation.Elements.ItemClass
Imports UserManagementServiceConnector
Imports System.Windows.Controls.Primitives
Imports Telerik.Windows.Controls.Charting
Imports Telerik.Windows.Documents.Layout
Imports Newtonsoft.Json.Linq


Partial Public Class FormClass
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Tests the object against each element type in turn and calls RaiseMyEvent on the input
    ''' kinds, or UpdateCalc on a SummaryNumber. The tests are separate If blocks rather than
    ''' ElseIf, so an object matching more than one type gets every matching call. Objects of any
    ''' other type are ignored.
    ''' </summary>
    Private Sub UncheckIfCheckbox(item As Object)
        If TypeOf (item) Is Elements.CheckGroup Then
            CType(item, Elements.CheckGroup).RaiseMyEvent()
        End If
        If TypeOf (item) Is Elements.RadioGroup Then
            CType(item, Elements.RadioGroup).RaiseMyEvent()
        End If
        If TypeOf (item) Is Elements.SelectionItem Then
            CType(item, Elements.SelectionItem).RaiseMyEvent()
        End If
        If TypeOf (item) Is Elements.Currency Then
            CType(item, Elements.Currency).RaiseMyEvent()
        End If
        If TypeOf (item) Is Elements.NumericControl Then
            CType(item, Elements.NumericControl).RaiseMyEvent()
        End If
        If TypeOf (item) Is Elements.TextInput Then
            CType(item, Elements.TextInput).RaiseMyEvent()
        End If
        If TypeOf (item) Is Elements.SummaryNumber Then
            CType(item, Elements.SummaryNumber).UpdateCalc()
        End If
    End Sub
    ''' <summary>
    ''' Forwards to SetDateDefaultIfNotBeenShownBefore on date, date-time or time items. Any other
    ''' object passes through unchanged.
    ''' </summary>
    Private Sub SetDateDefaultIfNotBeenShownBefore(item As Object)
        If TypeOf (item) Is DateItem Then 'date
            CType(item, DateItem).SetDateDefaultIfNotBeenShownBefore()
        End If
        If TypeOf (item) Is Elements.DateTimeItem Then
            CType(item, Elements.DateTimeItem).SetDateDefaultIfNotBeenShownBefore()
        End If
        If TypeOf (item) Is Elements.TimeControl Then
            CType(item, Elements.TimeControl).SetDateDefaultIfNotBeenShownBefore()
        End If
    End Sub
    ''' <summary>
    ''' Requires verticalRow.Content to be a Grid, otherwise CType throws InvalidCastException. Each
    ''' TextBox, masked numeric, masked currency or ComboBox child is passed to the grid's
    ''' ValueChanged as the sender with Nothing as event args, so the handler runs as if that editor
    ''' had just changed. Other children are skipped.
    ''' </summary>
    Private Sub CheckVertRowVisibility(verticalRow As VerticalGridRow, currControl As VerticalGrid)
        Dim currGrid As Grid = CType(verticalRow.Content, Grid)
        For Each child In currGrid.Children
            If TypeOf (child) Is TextBox Then
                currControl.ValueChanged(CType(child, TextBox), Nothing)
            ElseIf TypeOf (child) Is RadMaskedNumericInput Then
                currControl.ValueChanged(CType(child, RadMaskedNumericInput), Nothing)
            ElseIf TypeOf (child) Is RadMaskedCurrencyInput Then
                currControl.ValueChanged(CType(child, RadMaskedCurrencyInput), Nothing)
            ElseIf TypeOf (child) Is ComboBox Then
                currControl.ValueChanged(CType(child, ComboBox), Nothing)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Entries whose ID matches no item are skipped, and a MyType that matches no Case changes
    ''' nothing. Each Case casts ItemOption to one concrete type, so an item whose option is of a
    ''' different type throws InvalidCastException. In most cases the tooltip body gets Tooltip,
    ''' while both the tooltip header and the visible title get Text.
    ''' </summary>
    Public Sub SetLanguage(currLang As LanguageClass)
        For Each item In currLang.LanguageSettings
            ' SingleOrDefault returns Nothing when no item has this ID, but throws
            ' InvalidOperationException if two items share it. Item IDs must therefore be unique.
            Dim currentItem As ItemClass = Me.Items.Where(Function(x) x.ID = item.Id).SingleOrDefault

            If currentItem IsNot Nothing Then
                Select Case item.MyType
                    Case "formLabel"
                        CType(currentItem.ItemOption, FormLabel).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, FormLabel).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, FormLabel).TxtLabel.Text = item.Text
                    Case "input"
                        CType(currentItem.ItemOption, TextInput).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, TextInput).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, TextInput).TxtTitle.Text = item.Text
                    Case "textarea"
                        CType(currentItem.ItemOption, TextArea).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, TextArea).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, TextArea).TxtTitle.Text = item.Text
                    Case "address"
                        CType(currentItem.ItemOption, Address).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, Address).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, Address).TxtTitle.Text = item.Text
                    Case "selectGroup"
                        CType(currentItem.ItemOption, SelectionItem).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, SelectionItem).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, SelectionItem).TxtTitle.Text = item.Text
                        ' The selected index is captured before the entries are overwritten and
                        ' restored afterwards. Rows replace combo entries by position, so the
                        ' combo needs at least Rows.Count entries. With three entries and two
                        ' rows, only indexes 0 and 1 are replaced and the third keeps its previous
                        ' text.
                        Dim index As Integer = CType(currentItem.ItemOption, SelectionItem).CboContent.SelectedIndex
                        For i = 0 To item.Rows.Count - 1
                            CType(currentItem.ItemOption, SelectionItem).CboContent.Items(i) = item.Rows(i)
                        Next
                        CType(currentItem.ItemOption, SelectionItem).CboContent.SelectedIndex = index

                    Case "checkGroup"
                        CType(currentItem.ItemOption, CheckGroup).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, CheckGroup).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, CheckGroup).TxtTitle.Text = item.Text
                    Case "radioGroup"
                        CType(currentItem.ItemOption, RadioGroup).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, RadioGroup).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, RadioGroup).TxtTitle.Text = item.Text
                        ' Assumes the first Rows.Count children of StkPanel are RadioButtons, in
                        ' the same order as the rows. Each button's Content is replaced by
                        ' position.
                        For i = 0 To item.Rows.Count - 1
                            CType(CType(currentItem.ItemOption, RadioGroup).StkPanel.Children(i), RadioButton).Content = item.Rows(i)
                        Next
                    Case "dateGroup"
                        CType(currentItem.ItemOption, DateItem).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, DateItem).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, DateItem).TxtTitle.Text = item.Text
                    Case "password"
                        CType(currentItem.ItemOption, PasswordItem).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, PasswordItem).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, PasswordItem).TxtTitle.Text = item.Text
                    Case "image"
                        CType(currentItem.ItemOption, NewImageControl).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, NewImageControl).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, NewImageControl).TxtTitle.Text = item.Text
                    Case "editableImage"
                        CType(currentItem.ItemOption, PreLoadedEditableImage).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, PreLoadedEditableImage).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, PreLoadedEditableImage).TxtTitle.Text = item.Text
                    Case "docusign", "sketch"
                        CType(currentItem.ItemOption, Docusign).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, Docusign).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, Docusign).TxtTitle.Text = item.Text
                    Case "video"
                        CType(currentItem.ItemOption, NewVideoItem).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, NewVideoItem).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, NewVideoItem).TxtTitle.Text = item.Text
                    Case "audio"
                        CType(currentItem.ItemOption, NewAudio).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, NewAudio).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, NewAudio).TxtTitle.Text = item.Text
                    Case "calculator"
                        CType(currentItem.ItemOption, CalculatorItem).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, CalculatorItem).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, CalculatorItem).TxtTitle.Text = item.Text
                        ' Besides the title, the calculator's two operand labels and its result
                        ' label each take their own fields from the entry.
                        CType(currentItem.ItemOption, CalculatorItem).TxtLabel1.Text = item.Label1
                        CType(currentItem.ItemOption, CalculatorItem).TxtLabel2.Text = item.Label2
                        CType(currentItem.ItemOption, CalculatorItem).TxtResultLabel.Text = item.ResultLabel
                        ' The guard skips rows that have no matching child. Children.Count - 1 < i
                        ' means i lies beyond the last index. With 2 CalculationRow children and 3
                        ' rows, i = 2 is skipped and only the first two titles change.
                        For i = 0 To item.Rows.Count - 1
                            If Not (CType(currentItem.ItemOption, CalculatorItem).StkMain.Children.Count - 1 < i) Then
                                CType(CType(currentItem.ItemOption, CalculatorItem).StkMain.Children(i), CalculationRow).TxtTitle.Text = item.Rows(i)
                            End If
                        Next
                    Case "numeric"
                        CType(currentItem.ItemOption, NumericControl).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, NumericControl).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, NumericControl).TxtTitle.Text = item.Text
                    Case "displaytext"
                        CType(currentItem.ItemOption, LargeDisplayText).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, LargeDisplayText).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, LargeDisplayText).TxtTitle.Text = item.Text
                        ' Display text also carries a body: Description goes into TxtContent,
                        ' separate from the title.
                        CType(currentItem.ItemOption, LargeDisplayText).TxtContent.Text = item.Description
                    Case "currency"
                        CType(currentItem.ItemOption, Currency).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, Currency).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, Currency).TxtTitle.Text = item.Text
                    ' This type string is handled through NewImageControl, the same control type
                    ' the "image" case uses.
                    Case "advancedDrawing"
                        CType(currentItem.ItemOption, NewImageControl).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, NewImageControl).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, NewImageControl).TxtTitle.Text = item.Text
                    Case "additionalPhoto"
                        ' Only the title is set here. No tooltip text is applied for this type.
                        CType(currentItem.ItemOption, AdvancedDrawingField).TxtTitle.Text = item.Text
                    Case "lookupDropdown"
                        CType(currentItem.ItemOption, LookUpDropDown).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, LookUpDropDown).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, LookUpDropDown).TxtTitle.Text = item.Text
                        ' The position is saved before Options is cleared and rebuilt from the
                        ' entry's lookups. Each lookup is added under its label with Info1 to
                        ' Info3 as a three-item list.
                        Dim index As Integer = CType(currentItem.ItemOption, LookUpDropDown).DdlContent.SelectedIndex
                        CType(currentItem.ItemOption, LookUpDropDown).Options.Clear()
                        For Each Lookup In item.Lookups
                            Dim data As List(Of String) = New List(Of String)
                            data.Add(Lookup.Info1)
                            data.Add(Lookup.Info2)
                            data.Add(Lookup.Info3)
                            CType(currentItem.ItemOption, LookUpDropDown).Options.Add(Lookup.label, data)
                        Next
                        ' ItemsSource is cleared and then reassigned. Setting it again to the same
                        ' Options instance would not make the control re-read the rebuilt
                        ' contents.
                        CType(currentItem.ItemOption, LookUpDropDown).DdlContent.ItemsSource = Nothing
                        CType(currentItem.ItemOption, LookUpDropDown).DdlContent.ItemsSource = CType(currentItem.ItemOption, LookUpDropDown).Options
                        ' "Key" makes the dropdown show each option's label. The restored
                        ' SelectedIndex points to the same position in the new list, not
                        ' necessarily to the same label.
                        CType(currentItem.ItemOption, LookUpDropDown).DdlContent.DisplayMemberPath = "Key"
                        CType(currentItem.ItemOption, LookUpDropDown).DdlContent.SelectedIndex = index
                    Case "datetime"
                        CType(currentItem.ItemOption, DateTimeItem).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, DateTimeItem).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, DateTimeItem).TxtTitle.Text = item.Text
                    Case "time"
                        CType(currentItem.ItemOption, TimeControl).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, TimeControl).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, TimeControl).TxtTitle.Text = item.Text
                    Case "document"
                        CType(currentItem.ItemOption, DocumentView).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, DocumentView).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, DocumentView).TxtTitle.Text = item.Text
                        ' Document views also take Description into their description block, in
                        ' addition to the title and tooltip.
                        CType(currentItem.ItemOption, DocumentView).DescriptionTextBlock.Text = item.Description
                    Case "documentupload"
                        CType(currentItem.ItemOption, DocumentUpload).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, DocumentUpload).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, DocumentUpload).TxtTitle.Text = item.Text
                    Case "multiSelectGroup"
                        CType(currentItem.ItemOption, MultiSelectDropdown).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, MultiSelectDropdown).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, MultiSelectDropdown).TxtTitle.Text = item.Text
                        ' This loop is bounded by the list box's item count, not by Rows.Count, so
                        ' Rows must have at least that many entries. Each item's CheckBox caption
                        ' and its Tag both receive the translated row text.
                        For i = 0 To CType(currentItem.ItemOption, MultiSelectDropdown).ListBoxContent.Items.Count - 1
                            CType(CType(CType(currentItem.ItemOption, MultiSelectDropdown).ListBoxContent.Items(i), RadListBoxItem).Content, CheckBox).Content = item.Rows(i)
                            CType(CType(currentItem.ItemOption, MultiSelectDropdown).ListBoxContent.Items(i), RadListBoxItem).Tag = item.Rows(i)
                        Next
                    Case "summarynumeric"
                        CType(currentItem.ItemOption, SummaryNumber).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, SummaryNumber).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, SummaryNumber).TxtTitle.Text = item.Text
                    Case "summarytext"
                        CType(currentItem.ItemOption, SummaryText).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, SummaryText).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, SummaryText).TxtTitle.Text = item.Text
                    Case "databaseItem"
                        CType(currentItem.ItemOption, DatabaseItem).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, DatabaseItem).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, DatabaseItem).TxtTitle.Text = item.Text
                    Case "subform"
                        CType(currentItem.ItemOption, SubFormItem).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, SubFormItem).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, SubFormItem).TxtTitle.Text = item.Text
                        ' NewForm may not exist yet, so its title is only updated when it is
                        ' present. The subform is then given the language name (currLang.MyName)
                        ' to apply on its own, rather than this entry.
                        If CType(currentItem.ItemOption, SubFormItem).NewForm IsNot Nothing Then CType(currentItem.ItemOption, SubFormItem).NewForm.TxtTitle.Text = item.Text
                        CType(currentItem.ItemOption, SubFormItem).SetLanguage(currLang.MyName)
                    Case "configurableGrid"
                        ' The configurable grid receives the whole language entry and then applies
                        ' it itself through its own SetLanguage.
                        CType(currentItem.ItemOption, ConfigurableGrid).Lang = item
                        CType(currentItem.ItemOption, ConfigurableGrid).SetLanguage()
                    Case "verticalGrid"
                        CType(currentItem.ItemOption, VerticalGrid).MyToolTip.txtToolTip.Text = item.Tooltip
                        CType(currentItem.ItemOption, VerticalGrid).MyToolTip.ToolTipHeader.Text = item.Text
                        CType(currentItem.ItemOption, VerticalGrid).TxtLabel.Text = item.Text

                        ' The loop stops at Count - 2, so the last tab is never touched. With 4
                        ' tabs, t runs over 0, 1 and 2. A tab header is replaced only when Rows
                        ' has an entry at that tab's index.
                        For t = 0 To CType(currentItem.ItemOption, VerticalGrid).TabControl.Items.Count - 2
                            Dim currTab As RadTabItem = CType(CType(currentItem.ItemOption, VerticalGrid).TabControl.Items(t), RadTabItem)
                            If item.Rows.Count > t Then
                                currTab.Header = item.Rows(t)
                            End If
                            ' Assumes each tab's content is a Grid whose first child is the
                            ' StackPanel holding that tab's VerticalGridRow controls.
                            Dim currentGrid As Grid = CType(currTab.Content, Grid)
                            Dim currentStackPanel As StackPanel = CType(currentGrid.Children(0), StackPanel)

                            ' Columns map to rows by position within each tab. The Count check
                            ' skips columns that have no row, so a tab with fewer rows than
                            ' columns keeps only the rows it has.
                            For i = 0 To item.Columns.Count - 1
                                If currentStackPanel.Children.Count > i Then
                                    Dim vertRow As VerticalGridRow = CType(currentStackPanel.Children(i), VerticalGridRow)
                                    vertRow.LabelTextBlock.Text = item.Columns(i).Text

                                    If item.Columns(i).Selections.Count > 0 Then
                                        ' The row's editor is taken as the last child of its
                                        ' MainGrid. When the column has selections, that editor
                                        ' must be a ComboBox.
                                        Dim comControl As ComboBox = CType(vertRow.MainGrid.Children(vertRow.MainGrid.Children.Count - 1), ComboBox)
                                        Dim index As Integer = comControl.SelectedIndex
                                        ' ItemsSource is cleared before Items.Clear, because WPF
                                        ' throws InvalidOperationException when Items is modified
                                        ' while ItemsSource is in use. The previous selection is
                                        ' then reapplied by position.
                                        comControl.ItemsSource = Nothing
                                        comControl.Items.Clear()
                                        For c = 0 To item.Columns(i).Selections.Count - 1
                                            comControl.Items.Add(item.Columns(i).Selections(c))
                                        Next
                                        comControl.SelectedIndex = index
                                    End If

                                    If item.Columns(i).Lookups.Count > 0 Then
                                        ' For lookup columns, the same last child must be a
                                        ' LookupDrownGridItem. Its options are rebuilt exactly
                                        ' like the lookupDropdown case: label as key, three info
                                        ' strings as value, ItemsSource reset, "Key" displayed,
                                        ' and the index restored.
                                        Dim lookupDropDown As LookupDrownGridItem = CType(vertRow.MainGrid.Children(vertRow.MainGrid.Children.Count - 1), LookupDrownGridItem)
                                        Dim index = lookupDropDown.DdlContent.SelectedIndex
                                        lookupDropDown.Options.Clear()
                                        For Each Lookup In item.Columns(i).Lookups
                                            Dim data As List(Of String) = New List(Of String)
                                            data.Add(Lookup.Info1)
                                            data.Add(Lookup.Info2)
                                            data.Add(Lookup.Info3)
                                            lookupDropDown.Options.Add(Lookup.label, data)
                                        Next
                                        lookupDropDown.DdlContent.ItemsSource = Nothing
                                        lookupDropDown.DdlContent.ItemsSource = lookupDropDown.Options
                                        lookupDropDown.DdlContent.DisplayMemberPath = "Key"
                                        lookupDropDown.DdlContent.SelectedIndex = index
                                    End If
                                End If
                            Next
                        Next
                End Select
            End If
        Next

    End Sub
    ''' <summary>
    ''' Each read creates a new ReportControls and passes it the current Items. Nothing is cached,
    ''' so every access builds a fresh list of elements that reflects whatever texts SetLanguage
    ''' last applied.
    ''' </summary>
    Public ReadOnly Property CreateCustomPdf As List(Of UIElement)
        Get
            Dim newReportControls As ReportControls = New ReportControls
            Return newReportControls.CreateItems(Me.Items)
        End Get
    End Property
End Class
