' Builds a tabbed grid in which each tab is a row and each stacked entry inside a tab is a column,
' all defined by the item JSON parsed in the constructor. The constructor records column
' definitions, formulas, rules, sums and currencies in shared lists keyed by column position, and
' CreateColumns then builds one input control per column for each row tab. LoadDynamicData adds
' tabs for saved rows and fills their controls by matching tags. Value-change handlers recompute
' formulas, update column totals in SumStackPanel and raise SetSummary and condition events to the
' host. The last tab is always the add-row tab, and AddNewRow, SetColumnNo and DeleteButton_Click
' grow or shrink the rows around it.
Imports NCalc
Imports System.Runtime.CompilerServices
Imports System.IO
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json.Linq
Imports FormsManagerServiceConnector
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.MaskedInput
Imports Themes

''' <summary>
''' Tab items and _rows stay in step: tab i, other than the last add-row tab, holds a Grid whose
''' first child is the StackPanel of column rows for _rows(i). The summing, loading and deletion
''' code all index tabs on that assumption.
''' </summary>
Public Class VerticalGrid
    Inherits UserControl

    ''' <summary>
    ''' Row names in tab order. Rows from the item JSON keep their plain titles, while rows added
    ''' later are stored as "&lt;Row_n&gt;name&lt;Col&gt;", where n is one more than the count at
    ''' that moment. CreateColumns builds each row's control tags from this text.
    ''' </summary>
    Private _rows As List(Of String) = New List(Of String)()
    ''' <summary>
    ''' Column definitions keyed by column id. Enumeration position is the column index, used as
    ''' ColumnNum, as the formula letter (A = 0) and as the index in the calculation, rule, sum and
    ''' currency lists.
    ''' </summary>
    Private _Columns As Dictionary(Of Double, ColumnItem) = New Dictionary(Of Double, ColumnItem)
    Public Property Required As Boolean
    ''' <summary>
    ''' Option labels keyed by column title with spaces replaced by underscores, which matches
    ''' ColumnItem.ColumnName so CreateColumns can look them up.
    ''' </summary>
    Private DropDowns As Dictionary(Of String, List(Of String)) = New Dictionary(Of String, List(Of String))
    Public ID As Integer
    Private _itemJson As String
    ''' <summary>
    ''' Set when any column has a formula. Controls then get the DoCalculation or
    ''' DoTimeDateCalculation handlers, and SumAllColumns only does work when it is True.
    ''' </summary>
    Public _calculation As Boolean
    Public SumRow As Boolean
    ''' <summary>
    ''' Column positions that carry a sum flag; position s in this list matches
    ''' SumStackPanel.Children(s).
    ''' </summary>
    Private _summedColumns As List(Of Integer) = New List(Of Integer)
    ''' <summary>
    ''' Formula columns, each tied to its output column index. Numeric formulas are handled by
    ''' DoCalculation, and those whose output is a date or time unit by DoTimeDateCalculation.
    ''' </summary>
    Private _calculationColumns As List(Of CalculationItem) = New List(Of CalculationItem)
    ''' <summary>
    ''' Per-column integer rules. For text columns the rule is the maximum length enforced by
    ''' RuleTextChanged; for numeric and currency columns it is placed after the point in the input
    ''' mask.
    ''' </summary>
    Private _ruleColumns As List(Of RuleItems) = New List(Of RuleItems)
    ''' <summary>
    ''' Tab count at or below which DeleteButton_Click refuses to delete: the predefined rows plus
    ''' the trailing add-row tab.
    ''' </summary>
    Public Property _noofMinRows As Integer
    ''' <summary>
    ''' Set from tabsBasedUponId. A value above 0 lets SetColumnNo and AddNewRow drive the row count
    ''' from ColumnNumber.
    ''' </summary>
    Public Property TabsBasedControlNo As Integer
    ''' <summary>
    ''' Rows removed by SetColumnNo, newest first, so that SetColumnNo can put back the same tabs,
    ''' with their entered values, when the count rises again.
    ''' </summary>
    Public Property DeletedRows As List(Of RowItem) = New List(Of RowItem)
    ''' <summary>
    ''' Day counts used only to turn a months or years result back into days for GetDisplayDate.
    ''' </summary>
    Private _daysinMonth As Double = 30.4368
    Private _daysinYear As Double = 365.25
    Private _currencies As List(Of CurrencyType) = New List(Of CurrencyType)
    ''' <summary>
    ''' When set, CreateColumns makes every input read-only or disabled and gives image cells no
    ''' click handler.
    ''' </summary>
    Public _isReadOnly As Boolean
    Public Event SetNewTabConditions(ByVal currControl As VerticalGrid, ByVal tab As RadTabItem)
    ''' <summary>
    ''' Raised with the grid ID, a value as text, a column letter (A for index 0) in subId, and
    ''' either a 1-based row number or Nothing when the value is a column total.
    ''' </summary>
    Public Event SetSummary(ByVal id As Integer, ByVal value As String, ByVal formTag As String, ByVal subId As String, ByVal rowNum As String)
    ''' <summary>
    ''' Image cell waiting for a download. DownloadImage reads its OnlineId and GotMedia writes the
    ''' file into it, so a completed download always lands in the most recently clicked pending
    ''' cell.
    ''' </summary>
    Private _currImage As Image
    Public Event SetTextConfigCondition(ByVal id As Double, ByVal rowNum As Integer, ByVal type As ItemClass.Type, ByVal state As Integer, ByVal text As String)
    Public Event SetNumericConfigCondition(ByVal id As Double, ByVal rowNum As Integer, ByVal type As ItemClass.Type, ByVal state As Integer, ByVal text As String, ByVal value As Double)
    Public Event SetSelectConfigCondition(ByVal id As Double, ByVal rowNum As Integer, ByVal type As ItemClass.Type, ByVal state As Integer)

    Public Property ColumnNumber As Integer

    ''' <summary>
    ''' Service client whose DownloadMediaCompleted event is handled by GotMedia.
    ''' </summary>
    Private WithEvents newFormsManagementService As FormsManagerServiceConnector.FormsManagerSvc.FormsManagerServiceClient = FormsManagerServiceInstance.GetNewInstance

    ''' <summary>
    ''' Set by CancelRow when the user cancels the name prompt during SetColumnNo's growth loop,
    ''' which stops the loop; SetColumnNo clears it afterwards.
    ''' </summary>
    Private Canceled As Boolean

    ''' <summary>
    ''' Set when a grid that is not tab-based starts with no rows, so that selecting the lone
    ''' add-row tab still opens the name prompt in AddNewRow.
    ''' </summary>
    Private _hasLoadedWithNoRows As Boolean
    Private _height As Integer

    ''' <summary>
    ''' Parses itemJson once for options and column definitions, then builds a tab with columns for
    ''' each predefined row and a total row for each summed column. The column lists must be
    ''' complete before CreateColumns runs, because it reads them to choose handlers, masks and
    ''' cultures.
    ''' </summary>
    Public Sub New(ByVal label As String, ByVal formId As Integer, itemJson As String)

        ' This call is required by the designer.
        InitializeComponent()
        IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\" & "Images\Creator\Advanced\Configurable Grid.png"))

        ' Add any initialization after the InitializeComponent() call.
        ID = formId
        _itemJson = itemJson

        TxtLabel.Text = label

        Dim myJobject As JObject = JObject.Parse(itemJson)
        ' The tooltip, the read-only flag and the tab-count source are read from the value of the
        ' first top-level property, while the options below are read from the property named by
        ' formId.
        If myJobject.First.First("tooltip") IsNot Nothing Then
            MyToolTip.Visibility = Windows.Visibility.Visible
            MyToolTip.ToolTipHeader.Text = label
            MyToolTip.txtToolTip.Text = CStr(myJobject.First.First("tooltip"))
        End If
        If myJobject.First.First("isReadOnly") IsNot Nothing Then
            _isReadOnly = CBool(myJobject.First.First("isReadOnly"))
        End If
        ' A grid whose rows follow another control cannot add or delete rows by hand, so both
        ' buttons are hidden.
        If myJobject.First.First("tabsBasedUponId") IsNot Nothing Then
            TabsBasedControlNo = CInt(myJobject.First.First("tabsBasedUponId"))
            DeleteButton.Visibility = Windows.Visibility.Collapsed
            PlusTab.Visibility = Windows.Visibility.Collapsed
        End If

        ' Each option property is handled by name. addRows toggles the buttons, grid_rows lists
        ' the predefined rows, and every property not named grid_rows is walked as a list of
        ' column definitions, so myIndex and idCount restart for each such property.
        For Each child As JProperty In myJobject(formId.ToString)("option")

            If child.Name.Equals("addRows") Then
                Dim addRows = CStr(child.Value)
                If addRows = "False" Then
                    DeleteButton.Visibility = Windows.Visibility.Collapsed
                    PlusTab.Visibility = Windows.Visibility.Collapsed
                End If
            End If

            If child.Name.Equals("grid_rows") Then
                For Each childItem In child.First
                    _rows.Add(childItem.Item("title"))
                    Dim tabItem As RadTabItem = New RadTabItem
                    tabItem.Header = childItem.Item("title").ToString()
                    ' Inserting at Count - 1 keeps the add-row tab last; new rows always go just
                    ' before it.
                    TabControl.Items.Insert(TabControl.Items.Count - 1, tabItem)
                Next
            Else
                Dim myIndex As Integer = 0
                Dim idCount As Integer = 1
                For Each childItem In child.First

                    ' Spaces in titles become underscores so that names can be joined into control
                    ' tags and used as DropDowns keys.
                    Dim titleName = childItem.Item("title").ToString().Replace(" ", "_")
                    If Not childItem.Item("id") Is Nothing Then
                        _Columns.Add(childItem.Item("id"), New ColumnItem With {.ColumnName = titleName, .Type = childItem.Item("type")})
                    Else
                        ' Generated ids are the form ID with idCount as decimals. Multiples of ten
                        ' are skipped because, for ID 12, "12.10" parses to 12.1, the same key as
                        ' the first column, and Dictionary.Add would throw. Ids therefore run 12.1
                        ' to 12.9, then 12.11 to 12.19, then 12.21.
                        If idCount Mod 10 = 0 Then idCount += 1
                        Dim columnId As Double = Double.Parse(ID.ToString & "." & idCount)
                        _Columns.Add(columnId, New ColumnItem With {.ColumnName = titleName, .Type = childItem.Item("type")})
                    End If
                    If CStr(childItem.Item("type")) = "selectGroup" Then
                        Dim colName = childItem.Item("title").ToString().Replace(" ", "_")

                        ' The option labels of a select column are stored under the column name
                        ' for the ComboBox built later.
                        Dim o As JToken = childItem.Item("child")
                        DropDowns.Add(colName, (From ddlItem In o Select dummy = ddlItem.Item("label") Select CStr(dummy)).ToList())
                    End If

                    'try
                    Try
                        ' Any exception while reading the formula fields is swallowed, so a bad
                        ' entry leaves that column without a calculation instead of stopping the
                        ' constructor.
                        If Not childItem.Item("hasFormula") Is Nothing Then
                            If childItem.Item("hasFormula").ToString = "True" Then
                                _calculation = True
                                Dim calcItem As New CalculationItem
                                calcItem.Index = myIndex
                                calcItem.MyCalculation = CStr(childItem.Item("formula"))
                                calcItem.RoundedToo = CInt(childItem.Item("rounded"))
                                If Not childItem.Item("output") Is Nothing Then
                                    calcItem.Output = CStr(childItem.Item("output"))
                                    ' The output unit decides which handler computes the column.
                                    ' Date units go to the date pickers and time units to the time
                                    ' pickers; anything else, including no output, goes to the
                                    ' numeric path in DoCalculation.
                                    Select Case calcItem.Output
                                        Case = "days", "weeks", "months", "years"
                                            calcItem.IsDateCalc = True
                                        Case = "seconds", "minutes", "hours"
                                            calcItem.IsTimeCalc = True
                                    End Select
                                End If

                                _calculationColumns.Add(calcItem)
                            End If
                        End If
                    Catch ex As Exception

                    End Try

                    If Not childItem.Item("rule") Is Nothing Then
                        _ruleColumns.Add(New RuleItems With {.Index = myIndex, .Rule = CInt(childItem.Item("rule"))})
                    End If
                    'try
                    Try
                        ' A sum flag turns on the total panel and records the column position
                        ' whose values DoSumForColumnNo adds across all row tabs.
                        If Not childItem.Item("sum") Is Nothing Then
                            If childItem.Item("sum").ToString = "True" Then
                                SumRow = True
                                _summedColumns.Add(myIndex)
                            End If
                        End If
                    Catch ex As Exception

                    End Try

                    Try
                        If Not childItem("option") Is Nothing Then
                            If childItem("option").Children.Count > 0 Then
                                ' Only the currency code is kept. CreateColumns maps EUR and USD
                                ' to cultures and leaves other codes on the default culture.
                                If Not childItem("option").Item("currency") Is Nothing Then
                                    _currencies.Add(New CurrencyType With {.Index = myIndex, .Currency = childItem("option").Item("currency").ToString})
                                End If

                            End If
                        End If
                    Catch ex As Exception

                    End Try

                    ' Both counters advance once per column entry, so myIndex stays equal to the
                    ' entry's position in this property's list.
                    myIndex += 1
                    idCount += 1
                Next
            End If
        Next

        ' The add-row tab is counted too. For example, two predefined rows give 3, so
        ' DeleteButton_Click can only remove tabs beyond the first two rows.
        _noofMinRows = _rows.Count + 1

        ' Tab i gets row i's controls, which relies on the grid_rows tabs being the first
        ' _rows.Count items.
        For i As Integer = 0 To _rows.Count - 1
            Dim pGrid As New Grid
            DirectCast(TabControl.Items(i), RadTabItem).Content = pGrid
            CreateColumns(pGrid, i)
        Next

        ' One total row is built per summed column, in _summedColumns order. DoSumForColumnNo
        ' depends on that order when it writes into SumStackPanel.Children(s).
        For Each index In _summedColumns
            Dim totalRow As VerticalGridRow = New VerticalGridRow
            totalRow.Height = 34
            totalRow.Background = New SolidColorBrush(Windows.Media.Colors.White)
            ' The column name is taken by position from the dictionary's enumeration order, the
            ' same order CreateColumns walks.
            totalRow.LabelTextBlock.Text = "Total " & _Columns.ToList()(index).Value.ColumnName
            Dim lTextBlock = New TextBlock
            lTextBlock.FontWeight = FontWeights.Bold
            lTextBlock.Margin = New Thickness(5)
            lTextBlock.HorizontalAlignment = HorizontalAlignment.Left
            lTextBlock.VerticalAlignment = VerticalAlignment.Center
            lTextBlock.Foreground = New SolidColorBrush(Windows.Media.Colors.Black)
            ' The bold TextBlock in column 1 receives the formatted total from DoSumForColumnNo.
            Grid.SetColumn(lTextBlock, 1)
            totalRow.MainGrid.Children.Add(lTextBlock)
            SumStackPanel.Children.Add(totalRow)
        Next

    End Sub

    ''' <summary>
    ''' Restores saved rows from a flat JSON object whose keys combine a row marker, a row name,
    ''' "&lt;Col&gt;", this grid's ID followed by "[" and a column key, for example
    ''' "&lt;Row_3&gt;Trip&lt;Col&gt;12[Amount]". Keys are grouped per row number, and each group
    ''' becomes a new tab built by CreateColumns. Values are then pushed into the controls whose
    ''' tags match. Afterwards SetColumnNo re-applies the current row count.
    ''' </summary>
    Public Sub LoadDynamicData(ByVal json As String)

        Dim myJobject As JObject = JObject.Parse(json)
        Dim myDicList As List(Of JProperty) = myJobject.Properties().ToList()
        Dim rows As List(Of Integer) = New List(Of Integer)
        Dim myTotalDic As List(Of MySpecialDictionary) = New List(Of MySpecialDictionary)
        Try
            For Each myItem As JProperty In myDicList
                ' Only keys with both a row marker and "<Col>" are treated as grid values; other
                ' properties are ignored.
                If myItem.Name.Contains("<Row_") AndAlso myItem.Name.Contains("<Col>") Then

                    ' The two patterns accept row numbers 0 to 9 and 10 to 99. A three-digit
                    ' number matches neither, so that key is skipped.
                    Dim singleRowRegex As Regex = New Regex("(<)(R)(o)(w)(_)(\d)(>)")
                    Dim singleRow As Match = singleRowRegex.Match(myItem.Name)

                    Dim doubleRowRegex As Regex = New Regex("(<)(R)(o)(w)(_)([1-9][0-9])(>)")
                    Dim doubleRow As Match = doubleRowRegex.Match(myItem.Name)

                    If singleRow.Success Or doubleRow.Success Then

                        Dim rowNoString As Object
                        ' Removing the five characters of "<Row_" and then the closing ">" leaves
                        ' the digits; for example, "<Row_12>" gives "12".
                        If singleRow.Success Then rowNoString = singleRow.Value.Remove(0, 5) Else rowNoString = doubleRow.Value.Remove(0, 5)

                        rowNoString = rowNoString.Remove(rowNoString.Length - 1)
                        Dim rowNo As Integer = CInt(Val(rowNoString))

                        rows.Add(CInt(rowNoString))

                        Dim idStringList As List(Of String) = New List(Of String)
                        idStringList.Add(singleRow.Value)
                        idStringList.Add("<Col>")
                        idStringList.Add(ID.ToString & "[")
                        idStringList.Add("]")
                        ' Splitting on the row marker, "<Col>", the ID prefix and "]", with empty
                        ' entries removed, leaves the row name in split(0) and the column key in
                        ' split(1). A leading underscore on the column key is dropped.
                        Dim split As String() = myItem.Name.Split(idStringList.ToArray(), StringSplitOptions.RemoveEmptyEntries)
                        If split(1)(0) = "_" Then split(1) = split(1).Substring(1)

                        ' Values with the same row number join one group. SingleOrDefault relies
                        ' on there being at most one group per number, which the add-or-append
                        ' below maintains.
                        Dim existingItem = myTotalDic.Where(Function(s) s.Id.Equals(rowNo)).SingleOrDefault

                        If Not existingItem Is Nothing Then
                            existingItem.Value.Add(New MyDictionary With {.Key = split(1), .Value = CStr(myItem.Value)})
                        Else
                            myTotalDic.Add(
                                New MySpecialDictionary With
                                    {.Key = split(0), .Value = New List(Of MyDictionary) From {
                                        New MyDictionary With {.Key = split(1), .Value = CStr(myItem.Value)}
                                    }, .Id = rowNo
                                })
                        End If
                    End If

                End If
            Next
            ' Groups are ordered by row number so restored tabs appear in saved order. An
            ' exception anywhere in this block skips the remaining keys and this ordering, but
            ' keeps the groups built so far.
            myTotalDic = myTotalDic.OrderBy(Function(b) b.Id).ToList
        Catch ex As Exception

        End Try

        For Each item In myTotalDic

            ' Removes the row marker from the row name when the split left it in place.
            item.Key = item.Key.Replace("<Row_" & item.Id & ">", "")

            'Match keys to coldefids
            For Each innerItem As MyDictionary In item.Value
                ' Each saved value gets Id set to the position of the matching column key, and the
                ' values are then ordered by that position; values matching no column keep
                ' whatever Id they had.
                For i As Integer = 0 To _Columns.Count
                    If innerItem.Key.Equals(_Columns.Keys(i)) Then
                        innerItem.Id = i
                        Exit For
                    End If
                Next

            Next

            item.Value = item.Value.OrderBy(Function(b) b.Id).ToList

        Next

        For Each item In myTotalDic

            Dim name = item.Key

            ' idString uses the new row's 1-based position and is the tag prefix CreateColumns
            ' gives this row's controls. For example, with two existing rows and the key "Trip", a
            ' column named Amount is tagged "<Row_3>Trip<Col>Amount".
            Dim idString = "<Row_" & _rows.Count + 1 & ">" & item.Key & "<Col>"

            _rows.Add("<Row_" & _rows.Count + 1 & ">" & item.Key & "<Col>")
            Dim tabItem As RadTabItem = New RadTabItem
            ' The header is a TextBlock rather than a string; AddNewRow's duplicate check handles
            ' both header kinds.
            tabItem.Header = New TextBlock With {.Text = item.Key.Replace("_", " ")}
            TabControl.Items.Insert(TabControl.Items.Count - 1, tabItem)

            Dim pGrid As New Grid
            ' Count - 2 is the tab just inserted, because the add-row tab stays last.
            TabControl.Items(TabControl.Items.Count - 2).Content = pGrid
            CreateColumns(pGrid, _rows.Count - 1, True)
            'go thru each item and add the data from item.key

            Dim myStack As StackPanel = pGrid.Children(0)
            'find the row with the id you need.....
            For x As Integer = 0 To item.Value.Count - 1

                ' The saved key is appended to the row prefix to rebuild the tag, so saved keys
                ' must equal the column names used in CreateColumns' tags.
                Dim columnKey = idString & item.Value(x).Key
                Dim foundItem As Boolean = False
                For Each child As VerticalGridRow In myStack.Children
                    If child.Tag.Equals(columnKey) Then

                        Dim myGrid As Grid = child.Content

                        Dim resultcontrol As Object
                        For Each resultControl In myGrid.Children
                            ' Image cells keep their tag inside GridImage.MyTag, while other
                            ' controls carry the tag string directly.
                            If TypeOf resultControl.tag Is GridImage Then
                                If CType(resultControl.tag, GridImage).MyTag = columnKey Then
                                    Console.WriteLine("check")
                                    ' The media prefix and the marker text are stripped so that
                                    ' only a numeric id remains. A positive id swaps in the
                                    ' download placeholder, and the id is kept as OnlineId so that
                                    ' a click fetches the file.
                                    Dim data As String = item.Value(x).Value.Replace("image/png;base64,", "")
                                    data = data.Replace("<M|e|D|1|A>", "")
                                    If Val(data) > 0 Then
                                        DirectCast(resultControl, Image).Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\ClickDownload.png"))
                                    End If
                                    Dim myGridImage As GridImage = DirectCast(resultControl, Image).Tag

                                    myGridImage.MyImage.OnlineId = CInt(Val(data))
                                    foundItem = True
                                    Exit For
                                End If
                            Else
                                If resultControl.tag = columnKey Then
                                    Console.WriteLine("check")
                                    If TypeOf resultControl Is TextBox Then
                                        DirectCast(resultControl, TextBox).Text = item.Value(x).Value
                                    ElseIf TypeOf resultControl Is ComboBox Then
                                        DirectCast(resultControl, ComboBox).SelectedValue = item.Value(x).Value
                                    ElseIf TypeOf resultControl Is RadMaskedNumericInput Then
                                        DirectCast(resultControl, RadMaskedNumericInput).Value = CDbl(item.Value(x).Value)
                                    ElseIf TypeOf resultControl Is RadMaskedCurrencyInput Then
                                        DirectCast(resultControl, RadMaskedCurrencyInput).Value = CDec(item.Value(x).Value)
                                    ElseIf TypeOf resultControl Is RadDatePicker Then


                                        If Not String.IsNullOrEmpty(item.Value(x).Value) Then
                                            Try
                                                Dim parts = item.Value(x).Value.Split("/")
                                                ' Dates are stored as month/day/year text, so parts
                                                ' 2, 0 and 1 become year, month and day. Text that
                                                ' cannot be parsed is ignored and the picker stays
                                                ' empty.
                                                DirectCast(resultControl, RadDatePicker).SelectedDate = New Date(parts(2), parts(0), parts(1))
                                            Catch ex As Exception

                                            End Try
                                        End If
                                    ElseIf TypeOf resultControl Is RadDateTimePicker Then
                                        If Not String.IsNullOrEmpty(item.Value(x).Value) Then
                                            Try
                                                Dim parts As List(Of String) = item.Value(x).Value.Split(":").ToList
                                                ' Times are stored as hours:minutes; for example,
                                                ' "9:30" becomes a TimeSpan of 9 hours 30 minutes.
                                                ' Val turns non-numeric parts into 0.
                                                DirectCast(resultControl, RadDateTimePicker).SelectedTime = New TimeSpan(0, CInt(Val(parts(0))), CInt(Val(parts(1))), 0)
                                            Catch ex As Exception

                                            End Try
                                        End If
                                    ElseIf TypeOf resultControl Is LookupDrownGridItem Then
                                        DirectCast(resultControl, LookupDrownGridItem).SelectedItem = item.Value(x).Value

                                    End If
                                    foundItem = True
                                    Exit For
                                End If
                            End If

                        Next
                        ' Once the row with the matching tag is found, the search over rows stops,
                        ' whether or not a control inside it matched.
                        Exit For
                    End If
                    If foundItem Then Exit For
                Next

            Next

            ' Lets the host apply its conditions to each restored tab.
            RaiseEvent SetNewTabConditions(Me, tabItem)

        Next

        ' Re-applies the externally set row count now that the restored tabs exist.
        SetColumnNo(ColumnNumber)

    End Sub

    ''' <summary>
    ''' Fills myGrid with a StackPanel holding one VerticalGridRow per column, in _Columns order,
    ''' each with an input control chosen by column type. Tags are the row name joined to the column
    ''' name: with "_" between them for predefined rows, and directly for added rows, whose names
    ''' end in "&lt;Col&gt;"; newRow chooses the form. LoadDynamicData finds controls by these tags,
    ''' and handlers read a control's column and row from the VerticalGridRow's ColumnNum and
    ''' RowNum.
    ''' </summary>
    Private Sub CreateColumns(ByVal myGrid As Grid, ByVal row As Integer, Optional ByVal newRow As Boolean = False)

        Dim myStack As StackPanel = New StackPanel
        ' The StackPanel is the grid's first child; DoSumForColumnNo, SumAllColumns and
        ' LoadDynamicData read it as Children(0).
        If Not myGrid Is Nothing Then myGrid.Children.Add(myStack)

        Dim myIndex = 0
        For Each item In _Columns

            Dim gridRow As VerticalGridRow = New VerticalGridRow
            If newRow Then
                gridRow.Tag = _rows(row).Replace(" ", "_") & _Columns.Values(myIndex).ColumnName.Replace(" ", "_")
            Else
                gridRow.Tag = _rows(row).Replace(" ", "_") & "_" & _Columns.Values(myIndex).ColumnName.Replace(" ", "_")
            End If
            ' ID is the column key, RowNum is the zero-based row, and ColumnNum is the zero-based
            ' column position used for formula letters and summary events.
            gridRow.ID = item.Key
            gridRow.RowNum = row
            gridRow.ColumnNum = myIndex

            gridRow.LabelTextBlock.Text = item.Value.ColumnName.Replace(" ", "_")

            If item.Value.Type = "numeric" Then
                gridRow.Type = ItemClass.Type.Numeric

                Dim maskedInput = New RadMaskedNumericInput
                maskedInput.VerticalAlignment = VerticalAlignment.Center
                maskedInput.Margin = New Thickness(5)
                maskedInput.HorizontalAlignment = HorizontalAlignment.Left
                maskedInput.Width = 150
                maskedInput.Tag = gridRow.Tag
                ' Handlers run in the order they are added: first the summary, then the formulas,
                ' then the column total. A column with a formula is disabled because DoCalculation
                ' writes its value.
                AddHandler maskedInput.ValueChanged, AddressOf RaiseSummary
                If _calculation Then AddHandler maskedInput.ValueChanged, AddressOf DoCalculation
                Dim calcItem = _calculationColumns.Where(Function(b) b.Index.Equals(myIndex)).SingleOrDefault
                If Not calcItem Is Nothing Then maskedInput.IsEnabled = False
                If _summedColumns.Contains(myIndex) Then AddHandler maskedInput.ValueChanged, AddressOf DoSumForColumn

                Dim ruleItem = _ruleColumns.Where(Function(b) b.Index.Equals(myIndex)).SingleOrDefault
                If Not ruleItem Is Nothing Then
                    ' With rule 2 the mask becomes "#15.2", so the rule fills the part after the
                    ' point.
                    maskedInput.Mask = "#15." & ruleItem.Rule.ToString
                End If

                StyleManager.SetTheme(maskedInput, New Windows8Theme())

                gridRow.MainGrid.Children.Add(maskedInput)
                Grid.SetColumn(maskedInput, 1)
                If _isReadOnly Then maskedInput.IsReadOnly = True

            ElseIf item.Value.Type = "datetimecalc" Then
                Dim maskedInput = New RadMaskedNumericInput
                maskedInput.VerticalAlignment = VerticalAlignment.Center
                maskedInput.Margin = New Thickness(5)
                maskedInput.HorizontalAlignment = HorizontalAlignment.Left
                maskedInput.Width = 150
                maskedInput.Tag = gridRow.Tag
                ' Result field for date and time formulas. DoTimeDateCalculation finds it as the
                ' first RadMaskedNumericInput in the output column; it takes no rule mask.
                maskedInput.UpdateValueEvent = UpdateValueEvent.PropertyChanged
                maskedInput.Mask = ""
                maskedInput.FormatString = "n2"

                AddHandler maskedInput.ValueChanged, AddressOf RaiseSummary
                If _calculation Then AddHandler maskedInput.ValueChanged, AddressOf DoCalculation
                Dim calcItem = _calculationColumns.Where(Function(b) b.Index.Equals(myIndex)).SingleOrDefault
                If Not calcItem Is Nothing Then maskedInput.IsEnabled = False
                If _summedColumns.Contains(myIndex) Then AddHandler maskedInput.ValueChanged, AddressOf DoSumForColumn

                StyleManager.SetTheme(maskedInput, New Windows8Theme())

                gridRow.MainGrid.Children.Add(maskedInput)
                Grid.SetColumn(maskedInput, 1)
                If _isReadOnly Then maskedInput.IsReadOnly = True

            ElseIf item.Value.Type = "input" Then
                gridRow.Type = ItemClass.Type.Input
                Dim textInput = New TextBox
                textInput.Margin = New Thickness(5)
                textInput.Tag = gridRow.Tag
                AddHandler textInput.TextChanged, AddressOf RaiseSummary
                textInput.TextWrapping = TextWrapping.Wrap
                textInput.Height = Double.NaN
                textInput.AcceptsReturn = True

                ' A rule on a text column attaches RuleTextChanged, which cuts the text to the
                ' rule length.
                Dim ruleItem = _ruleColumns.Where(Function(b) b.Index.Equals(myIndex)).SingleOrDefault
                If Not ruleItem Is Nothing Then
                    AddHandler textInput.TextChanged, AddressOf RuleTextChanged
                End If


                StyleManager.SetTheme(textInput, New Windows8Theme())

                gridRow.MainGrid.Children.Add(textInput)
                Grid.SetColumn(textInput, 1)
                If _isReadOnly Then textInput.IsReadOnly = True

            ElseIf item.Value.Type = "currency" Then
                gridRow.Type = ItemClass.Type.Currency
                Dim maskedInput = New RadMaskedCurrencyInput
                maskedInput.VerticalAlignment = VerticalAlignment.Center
                maskedInput.Margin = New Thickness(5)
                maskedInput.HorizontalAlignment = HorizontalAlignment.Left
                maskedInput.Width = 150
                maskedInput.Tag = gridRow.Tag
                AddHandler maskedInput.ValueChanged, AddressOf RaiseSummary
                If _calculation Then AddHandler maskedInput.ValueChanged, AddressOf DoCalculation
                Dim calcItem = _calculationColumns.Where(Function(b) b.Index.Equals(myIndex)).SingleOrDefault
                If Not calcItem Is Nothing Then maskedInput.IsEnabled = False
                If _summedColumns.Contains(myIndex) Then AddHandler maskedInput.ValueChanged, AddressOf DoSumForColumn

                Dim ruleItem = _ruleColumns.Where(Function(b) b.Index.Equals(myIndex)).SingleOrDefault
                If Not ruleItem Is Nothing Then
                    ' As for numeric columns, the rule fills the part after the point, for example
                    ' "c9.2" for rule 2.
                    maskedInput.Mask = "c9." & ruleItem.Rule.ToString
                End If

                Dim currencyItem = _currencies.Where(Function(b) b.Index.Equals(myIndex)).SingleOrDefault
                If Not currencyItem Is Nothing Then
                    ' Only EUR and USD change the culture; any other code keeps the input's
                    ' default culture.
                    If currencyItem.Currency.Equals("EUR") Then
                        maskedInput.Culture = New CultureInfo("en-IE")
                    ElseIf currencyItem.Currency.Equals("USD") Then
                        maskedInput.Culture = New CultureInfo("en-US")
                    End If

                End If

                StyleManager.SetTheme(maskedInput, New Windows8Theme())

                gridRow.MainGrid.Children.Add(maskedInput)
                Grid.SetColumn(maskedInput, 1)
                If _isReadOnly Then maskedInput.IsReadOnly = True
            ElseIf item.Value.Type = "selectGroup" Then
                Dim selectCombo = New ComboBox
                selectCombo.Margin = New Thickness(5)
                selectCombo.Tag = gridRow.Tag
                AddHandler selectCombo.SelectionChanged, AddressOf RaiseSummary
                ' ItemsSource and DefaultValues share the list built in the constructor, looked up
                ' by the underscore form of the column title.
                selectCombo.ItemsSource = DropDowns(_Columns.Values(myIndex).ColumnName)

                gridRow.DefaultValues = DropDowns(_Columns.Values(myIndex).ColumnName)
                gridRow.MainGrid.Children.Add(selectCombo)
                Grid.SetColumn(selectCombo, 1)
                If _isReadOnly Then selectCombo.IsEnabled = False

            ElseIf item.Value.Type = "date" Then


                Dim datePicker = New RadDatePicker
                datePicker.Cursor = Cursors.Hand
                datePicker.VerticalAlignment = VerticalAlignment.Center
                datePicker.Margin = New Thickness(5)
                datePicker.HorizontalAlignment = HorizontalAlignment.Left
                datePicker.Width = 150
                datePicker.Tag = gridRow.Tag

                AddHandler datePicker.SelectionChanged, AddressOf RaiseSummary
                ' Date and time pickers feed DoTimeDateCalculation instead of DoCalculation, since
                ' their values are dates and times rather than numbers.
                If _calculation Then AddHandler datePicker.SelectionChanged, AddressOf DoTimeDateCalculation

                StyleManager.SetTheme(datePicker, New Windows8Theme())

                gridRow.MainGrid.Children.Add(datePicker)
                Grid.SetColumn(datePicker, 1)
                If _isReadOnly Then datePicker.IsReadOnly = True
            ElseIf item.Value.Type = "time" Then

                Dim timePicker = New RadDateTimePicker
                timePicker.InputMode = Telerik.Windows.Controls.InputMode.DateTimePicker
                timePicker.Cursor = Cursors.Hand
                timePicker.Width = 150
                timePicker.Margin = New Thickness(5)
                timePicker.HorizontalAlignment = HorizontalAlignment.Left
                timePicker.Tag = gridRow.Tag

                AddHandler timePicker.SelectionChanged, AddressOf RaiseSummary
                If _calculation Then AddHandler timePicker.SelectionChanged, AddressOf DoTimeDateCalculation

                timePicker.DateTimeWatermarkContent = New String("Enter time")
                StyleManager.SetTheme(timePicker, New Windows8Theme())

                gridRow.MainGrid.Children.Add(timePicker)
                Grid.SetColumn(timePicker, 1)
                If _isReadOnly Then timePicker.IsReadOnly = True

            ElseIf item.Value.Type = "image" Then
                Dim imageControl = New Image
                imageControl.Cursor = Cursors.Hand
                imageControl.VerticalAlignment = VerticalAlignment.Stretch
                imageControl.Margin = New Thickness(5)
                imageControl.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\" & "Images\Blank.png"))
                ' The GridImage tag holds both the cell's tag text and the image record whose
                ' OnlineId and ImageUrl the click handlers and downloads use.
                imageControl.Tag = New GridImage With {.MyTag = gridRow.Tag}

                ' Read-only grids get no click handler, so their images can be neither edited nor
                ' downloaded.
                If Not _isReadOnly Then AddHandler imageControl.MouseLeftButtonUp, AddressOf ImageClicked
                imageControl.MaxHeight = 150

                gridRow.MainGrid.Children.Add(imageControl)
                Grid.SetColumn(imageControl, 1)

            ElseIf item.Value.Type = "docusign" Then
                Dim imageControl = New Image
                imageControl.Cursor = Cursors.Hand
                imageControl.VerticalAlignment = VerticalAlignment.Stretch
                imageControl.Margin = New Thickness(5)
                imageControl.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\" & "Images\Blank.png"))
                imageControl.Tag = New GridImage With {.MyTag = gridRow.Tag}

                ' Signature cells are built like image cells but open the signature window through
                ' SignClicked.
                If Not _isReadOnly Then AddHandler imageControl.MouseLeftButtonUp, AddressOf SignClicked
                imageControl.MaxHeight = 150

                gridRow.MainGrid.Children.Add(imageControl)
                Grid.SetColumn(imageControl, 1)

            ElseIf item.Value.Type = "lookup" Then
                Dim jobj = JObject.Parse(_itemJson)
                ' The lookup control receives the raw JSON of its column definition, taken at the
                ' same index from the grid_columns array, so this expects the columns to come from
                ' grid_columns in order.
                Dim myLookup = New LookupDrownGridItem(jobj(ID.ToString).Item("option").Item("grid_columns").Item(myIndex).ToString)
                myLookup.Tag = gridRow.Tag
                ' The summary handler is attached to the lookup's inner drop-down, which is why
                ' RaiseSummary checks for a LookupDrownGridItem two levels up.
                AddHandler myLookup.DdlContent.SelectionChanged, AddressOf RaiseSummary

                gridRow.MainGrid.Children.Add(myLookup)
                Grid.SetColumn(myLookup, 1)
                If _isReadOnly Then myLookup.IsEnabled = False
            End If

            myStack.Children.Add(gridRow)
            myIndex += 1
        Next
    End Sub


    ''' <summary>
    ''' Makes the tab count match an outside row count for tab-based grids, and only once FormLoaded
    ''' is set. Growing reuses rows from DeletedRows before prompting for new ones through
    ''' AddNewRow, and shrinking moves tabs from the end into DeletedRows. For example, rows A, B
    ''' and C shrunk to 1 leave DeletedRows as B, C; growing back to 3 restores B and then C in
    ''' their old places.
    ''' </summary>
    Public Sub SetColumnNo(value As Integer)
        ColumnNumber = value

        If TabsBasedControlNo > 0 Then
            If FormLoaded Then
                If ColumnNumber > _rows.Count Then

                    ' Each pass adds at most one row, and the loop stops early once the name
                    ' prompt is cancelled. If the prompt ends with a duplicate name, no row is
                    ' added and the prompt repeats.
                    While ColumnNumber > _rows.Count AndAlso Not Canceled
                        If DeletedRows.Count = 0 Then
                            AddNewRow()
                        Else
                            _rows.Add(DeletedRows(0).RowName)
                            TabControl.Items.Insert(TabControl.Items.Count - 1, DeletedRows(0).Tab)
                            DeletedRows.RemoveAt(0)
                        End If

                    End While
                    Canceled = False
                ElseIf ColumnNumber < _rows.Count Then

                    While ColumnNumber < _rows.Count
                        ' Selection moves to the first tab before tabs are removed from the end.
                        TabControl.SelectedItem = TabControl.Items(0)
                        Dim x As RowItem = New RowItem
                        x.RowName = _rows(_rows.Count - 1)
                        x.Tab = TabControl.Items(TabControl.Items.Count - 2)
                        ' Inserting at the front keeps DeletedRows newest first, which matches the
                        ' restore order above.
                        DeletedRows.Insert(0, x)
                        TabControl.Items.RemoveAt(TabControl.Items.Count - 2)
                        _rows.RemoveAt(_rows.Count - 1)
                    End While

                    ' Totals are recomputed because the removed tabs no longer count. The extra
                    ' loop covers grids without formulas, where SumAllColumns does nothing.
                    SumAllColumns()

                    For Each index In _summedColumns
                        DoSumForColumnNo(index)
                    Next

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Truncates a text column to its rule length; for example, rule 5 turns "abcdefg" into
    ''' "abcde". The row is found as the parent of the TextBox's parent Grid, so the TextBox must
    ''' sit directly in the row's main grid. Setting Text raises TextChanged again, but the
    ''' shortened text no longer exceeds the limit, so it stops there. A rule of 0 or less sets no
    ''' limit.
    ''' </summary>
    Private Sub RuleTextChanged(ByVal sender As Object, e As TextChangedEventArgs)

        Dim textInput As TextBox = sender

        Dim parentGrid As Grid = textInput.Parent

        Dim vGridRow As VerticalGridRow = parentGrid.Parent
        Dim index = vGridRow.ColumnNum

        Dim ruleItem = _ruleColumns.Where(Function(b) b.Index.Equals(index)).SingleOrDefault
        If Not ruleItem Is Nothing Then
            If ruleItem.Rule > 0 Then
                If textInput.Text.Length > ruleItem.Rule Then
                    ' The caret position is saved and restored around the Text assignment so that
                    ' it stays where the user was typing.
                    Dim currentCaretPosition As Integer = textInput.SelectionStart

                    textInput.Text = textInput.Text.Substring(0, ruleItem.Rule)
                    textInput.SelectionStart = currentCaretPosition
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Recomputes every numeric formula in the row tab containing sender. Formula letters name
    ''' columns by position, A for column 0 and B for 1, and values come from each column's numeric
    ''' or currency input. Formulas without "^" are evaluated by NCalc with bracketed parameters;
    ''' formulas with "^" have values substituted as text and go to StringToFormula. For example,
    ''' "A*B" with A = 3 and B = 4 writes 12 into the output column and then updates that column's
    ''' total.
    ''' </summary>
    Private Sub DoCalculation(ByVal sender As Object, e As Telerik.Windows.RadRoutedEventArgs)

        Dim parentItem As Object = sender.parent
        ' Walking up to the nearest StackPanel finds the tab's column stack, whose children are
        ' indexed by column position.
        While Not TypeOf parentItem Is StackPanel
            parentItem = parentItem.parent
        End While
        Dim myStack As StackPanel = parentItem

        For Each edit As CalculationItem In _calculationColumns
            ' Date and time formulas are skipped here, because DoTimeDateCalculation handles them.
            If Not edit.IsDateCalc And Not edit.IsTimeCalc Then
                Dim myMask As Object = Nothing

                Dim gridRow As VerticalGridRow = myStack.Children(edit.Index)
                For Each item In gridRow.MainGrid.Children
                    If TypeOf item Is RadMaskedNumericInput Or TypeOf item Is RadMaskedCurrencyInput Then
                        myMask = item
                        Exit For
                    End If
                Next

                Dim expressionString As String = edit.MyCalculation
                Dim calcResult As StringToFormula.CalcResult = New StringToFormula.CalcResult()

                If Not expressionString.Contains("^") Then

                    Dim letters As List(Of String) = New List(Of String)
                    For Each c As Char In expressionString
                        If Asc(c) >= Asc("A") Then
                            If Asc(c) <= Asc("Z") Then
                                letters.Add(c)
                            End If
                        End If
                    Next

                    For Each Lett In letters
                        ' Each letter is wrapped in brackets so that NCalc reads it as a parameter
                        ' named by that letter.
                        expressionString = expressionString.Replace(Lett, "[" & Lett & "]")
                    Next

                    expressionString = expressionString.Replace("^", "^")

                    Dim expr As NCalc.Expression = New NCalc.Expression(expressionString)

                    ' Parameters are set from the letters in the bracketed string; a column whose
                    ' input is empty leaves its parameter unset.
                    For i As Integer = 0 To expressionString.Length - 1

                        Dim asci As Integer = Asc(expressionString.Substring(i, 1))
                        If asci >= Asc("A") And asci <= Asc("Z") Then
                            ' The letter's code minus the code of A gives the column position; for
                            ' example, C selects Children(2).
                            gridRow = myStack.Children(asci - Asc("A"))

                            Dim myMaskTemp As Object = Nothing

                            For Each item In gridRow.MainGrid.Children
                                If TypeOf item Is RadMaskedNumericInput Or TypeOf item Is RadMaskedCurrencyInput Then
                                    myMaskTemp = item
                                    Exit For
                                End If
                            Next

                            If Not myMaskTemp Is Nothing Then
                                If Not myMaskTemp.Value Is Nothing Then
                                    expr.Parameters(expressionString.Substring(i, 1)) = Convert.ToDouble(myMaskTemp.Value)
                                End If
                            End If
                        End If

                    Next

                    Try
                        ' Any evaluation exception, or a result CDbl cannot convert, leaves
                        ' Success False, and its message becomes the toast text below.
                        calcResult.Result = CDbl(expr.Evaluate())
                        calcResult.Success = True
                    Catch ex As Exception
                        calcResult.ErrorString = ex.Message
                    End Try

                Else
                    ' This path substitutes each column's value text into the formula, replacing
                    ' every occurrence of that letter at once.
                    For i As Integer = 0 To expressionString.Length - 1

                        Dim asci As Integer = Asc(expressionString.Substring(i, 1))
                        If asci >= Asc("A") And asci <= Asc("Z") Then
                            gridRow = myStack.Children(asci - Asc("A"))

                            Dim myMaskTemp As Object = Nothing

                            For Each item In gridRow.MainGrid.Children
                                If TypeOf item Is RadMaskedNumericInput Or TypeOf item Is RadMaskedCurrencyInput Then
                                    myMaskTemp = item
                                    Exit For
                                End If
                            Next

                            If Not myMaskTemp Is Nothing Then
                                If Not myMaskTemp.Value Is Nothing Then
                                    expressionString = expressionString.Replace(expressionString.Substring(i, 1), myMaskTemp.Value)
                                End If
                            End If
                        End If
                    Next
                    Dim formulaEvaluator As StringToFormula = New StringToFormula()

                    If Not String.IsNullOrEmpty(expressionString) Then
                        ' A leading minus sign (character code 45) gets a "0" prefix, so "-5+3" is
                        ' evaluated as "0-5+3".
                        If Asc(expressionString.First) = 45 Then expressionString = "0" & expressionString
                    End If


                    Try
                        calcResult = formulaEvaluator.Eval(expressionString)

                    Catch ex As Exception

                        calcResult.ErrorString = ex.Message
                    End Try

                End If

                If calcResult.Success Then


                    GetNumbers(calcResult.Result)
                    Try
                        ' Writing is skipped when the output control is itself the sender, for
                        ' example when SumAllColumns passes the output input in.
                        If TypeOf (myMask) Is RadMaskedNumericInput AndAlso Not myMask Is sender Then
                            DirectCast(myMask, RadMaskedNumericInput).Value = calcResult.Result
                        End If
                        If TypeOf (myMask) Is RadMaskedCurrencyInput AndAlso Not myMask Is sender Then
                            DirectCast(myMask, RadMaskedCurrencyInput).Value = calcResult.Result
                        End If
                    Catch ex As Exception

                    End Try

                Else
                    ToastMessage.ShowErrorToast("Error During Calculation", calcResult.ErrorString)
                End If
                ' Updates the output column's total after each formula. When no output input is
                ' found, myMask is Nothing and DoSumForColumn does nothing.
                DoSumForColumn(myMask, e)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Only warns when a result exceeds 10^15; the caller still writes the value.
    ''' </summary>
    Private Sub GetNumbers(ByVal value As Double)
        If value > 1000000000000000 Then
            ToastMessage.ShowErrorToast("Error During Calculation", "Value too large for calculation...")
        End If
    End Sub

    ''' <summary>
    ''' Finds the column position of sender by walking up to its VerticalGridRow and locating that
    ''' row in its StackPanel, then totals that column. The optional event argument lets it be
    ''' attached as a ValueChanged handler and also be called directly.
    ''' </summary>
    Private Sub DoSumForColumn(ByVal sender As Object, Optional e As Telerik.Windows.RadRoutedEventArgs = Nothing)

        If Not sender Is Nothing Then
            Dim parentItem As Object = sender.parent
            While Not TypeOf parentItem Is VerticalGridRow
                parentItem = parentItem.parent
            End While
            Dim vGridRow As VerticalGridRow = parentItem
            Dim myStack As StackPanel = vGridRow.Parent

            For index = 0 To myStack.Children.Count - 1
                If vGridRow Is myStack.Children(index) Then
                    DoSumForColumnNo(index)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds the numeric or currency value of one column across every row tab except the last
    ''' add-row tab, skipping rows that are not Visible; empty inputs add 0. The total is shown with
    ''' two decimals in the matching total row and raised through SetSummary with the column letter
    ''' and no row number. For example, values 1.5, 2 and empty in column C display "3.50" and raise
    ''' subId "C".
    ''' </summary>
    Private Sub DoSumForColumnNo(ByVal column As Integer)
        Dim sum As Double
        For n = 0 To ((TabControl.Items.Count - 2))

            Dim rowStack As StackPanel = CType(CType(TabControl.Items(n), RadTabItem).Content, Grid).Children(0)
            Dim specifiedGrid As VerticalGridRow = rowStack.Children(column)

            If specifiedGrid.Visibility = Visibility.Visible Then

                For Each item In specifiedGrid.MainGrid.Children
                    If TypeOf item Is RadMaskedNumericInput Or TypeOf item Is RadMaskedCurrencyInput Then
                        sum += Convert.ToDouble(item.Value)
                    End If
                Next

            End If
        Next

        For s = 0 To _summedColumns.Count - 1
            If _summedColumns(s).Equals(column) Then
                ' Position s in _summedColumns is the index of this column's total row in
                ' SumStackPanel, as built in the constructor.
                Dim sumGrid As VerticalGridRow = SumStackPanel.Children(s)
                For Each item In sumGrid.MainGrid.Children
                    If TypeOf item Is TextBlock Then
                        CType(item, TextBlock).Text = Format(sum, "#0.00")
                    End If

                Next
            End If

        Next

        RaiseEvent SetSummary(ID, sum.ToString, Nothing, Chr(column + 65), Nothing)
    End Sub

    ''' <summary>
    ''' Re-runs DoCalculation from every visible numeric or currency input in every row tab, then
    ''' refreshes all column totals. It does nothing when no column has a formula, and any exception
    ''' ends the pass silently.
    ''' </summary>
    Public Sub SumAllColumns()

        Try


            If _calculation = True Then
                For n = 0 To ((TabControl.Items.Count - 2))

                    Dim rowStack As StackPanel = CType(CType(TabControl.Items(n), RadTabItem).Content, Grid).Children(0)
                    For Each gridRow As VerticalGridRow In rowStack.Children


                        If gridRow.Visibility = Visibility.Collapsed Then
                            Continue For
                        End If

                        For Each item In gridRow.MainGrid.Children
                            If TypeOf item Is RadMaskedNumericInput Or TypeOf item Is RadMaskedCurrencyInput Then
                                DoCalculation(item, Nothing)

                            End If
                        Next
                    Next
                Next
                For Each index In _summedColumns
                    DoSumForColumnNo(index)
                Next
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Recomputes date and time formulas in the tab containing sender. Each letter's picker value
    ''' is turned into its distance from the earliest picked value, in the output unit, and those
    ''' numbers feed NCalc. For example, with output weeks, A and B picked 14 days apart give A = 0
    ''' and B = 2, so "B-A" yields 2. The result goes into the output field and is shown as text
    ''' through GetDisplayDate or GetDisplayTime; numeric formulas and the output column's total are
    ''' then refreshed.
    ''' </summary>
    Private Sub DoTimeDateCalculation(sender As Object, e As SelectionChangedEventArgs)
        Dim parentItem As Object = sender.parent
        While Not TypeOf parentItem Is StackPanel
            parentItem = parentItem.parent
        End While
        Dim myStack As StackPanel = parentItem

        For Each edit As CalculationItem In _calculationColumns
            If edit.IsDateCalc Or edit.IsTimeCalc Then
                Dim myMask As RadMaskedNumericInput = Nothing

                Dim gridRow As VerticalGridRow = myStack.Children(edit.Index)
                ' A hidden output column ends the whole handler, so later date and time formulas
                ' in the list are not computed either.
                If gridRow.Visibility = Visibility.Collapsed Then Exit Sub

                For Each item In gridRow.MainGrid.Children
                    If TypeOf item Is RadMaskedNumericInput Then
                        myMask = item
                        Exit For
                    End If
                Next

                If Not myMask Is Nothing Then

                    Dim expressionString As String = edit.MyCalculation

                    Dim dates As List(Of DateTimeCalcItem) = New List(Of DateTimeCalcItem)
                    Dim datesOrdered As List(Of DateTimeCalcItem) = New List(Of DateTimeCalcItem)
                    Dim calcResult As StringToFormula.CalcResult = New StringToFormula.CalcResult()

                    If edit.IsDateCalc Then
                        For i As Integer = 0 To expressionString.Length - 1

                            Dim asci As Integer = Asc(expressionString.Substring(i, 1))
                            ' Letters select columns as in DoCalculation, with A at position 0.
                            ' Only the first RadDatePicker in that column is read, and empty
                            ' pickers are left out.
                            If asci >= Asc("A") And asci <= Asc("[") Then
                                gridRow = myStack.Children(asci - Asc("A"))

                                Dim myControl As RadDatePicker = Nothing

                                For Each item In gridRow.MainGrid.Children
                                    If TypeOf item Is RadDatePicker Then
                                        myControl = item
                                        Exit For
                                    End If
                                Next

                                If Not myControl Is Nothing Then
                                    If myControl.SelectedDate.HasValue Then
                                        dates.Add(New DateTimeCalcItem With {.Param = expressionString.Substring(i, 1), .Date = myControl.SelectedDate.Value})

                                    End If
                                End If
                            End If
                        Next
                        ' Values are measured from the earliest date, so the earliest letter is
                        ' always 0 and the others are non-negative. For example, a date 10 days
                        ' later gives 10 for days and 10 / 7 for weeks.
                        datesOrdered = dates.OrderBy(Function(b) b.Date).ToList
                        For Each item In datesOrdered
                            Select Case edit.Output
                                Case = "days"
                                    item.Value = (item.Date - datesOrdered.First.Date).Days
                                Case = "weeks"
                                    item.Value = (item.Date - datesOrdered.First.Date).Days / 7
                                Case = "months"
                                    item.Value = (item.Date - datesOrdered.First.Date).Days * 0.0328549
                                Case = "years"

                                    item.Value = (item.Date - datesOrdered.First.Date).Days * 0.00273791
                            End Select
                        Next


                    Else
                        For i As Integer = 0 To expressionString.Length - 1

                            Dim asci As Integer = Asc(expressionString.Substring(i, 1))
                            If asci >= Asc("A") And asci <= Asc("[") Then
                                gridRow = myStack.Children(asci - Asc("A"))

                                Dim myControl As RadDateTimePicker = Nothing

                                For Each item In gridRow.MainGrid.Children
                                    If TypeOf item Is RadDateTimePicker Then
                                        myControl = item
                                        Exit For
                                    End If
                                Next

                                If Not myControl Is Nothing Then
                                    If myControl.SelectedTime.HasValue Then
                                        dates.Add(New DateTimeCalcItem With {.Param = expressionString.Substring(i, 1), .Time = myControl.SelectedTime.Value})

                                    End If
                                End If
                            End If
                        Next
                        ' Times are likewise measured from the earliest one; for example, 9:00 and
                        ' 10:30 in hours give 0 and 1.5.
                        datesOrdered = dates.OrderBy(Function(b) b.Time).ToList
                        For Each item In datesOrdered
                            Dim span As TimeSpan = item.Time - datesOrdered.First.Time
                            Select Case edit.Output
                                Case = "seconds"
                                    item.Value = span.TotalSeconds
                                Case = "minutes"
                                    item.Value = span.TotalMinutes
                                Case = "hours"
                                    item.Value = span.TotalHours
                            End Select
                        Next
                    End If

                    ' Every uppercase letter occurrence is collected, repeats included, to check
                    ' that each one has a picked value.
                    Dim uniqueLetters As List(Of String) = New List(Of String)

                    For Each c As Char In expressionString
                        If Asc(c) >= Asc("A") Then
                            If Asc(c) <= Asc("Z") Then
                                uniqueLetters.Add(c)
                            End If
                        End If
                    Next

                    Dim allLettersFound As Boolean = True

                    For Each item In uniqueLetters
                        Dim found As DateTimeCalcItem = datesOrdered.Where(Function(b) b.Param.Equals(item)).SingleOrDefault
                        If found Is Nothing Then
                            allLettersFound = False
                        End If
                    Next

                    expressionString = uniqueLetters.Aggregate(expressionString, Function(current, para) current.Replace(para, "[" & para & "]"))

                    Dim expr As NCalc.Expression = New NCalc.Expression(expressionString)

                    ' Evaluation happens only when every letter has a value; otherwise the handler
                    ' leaves the output untouched and shows no message.
                    If datesOrdered.Count >= uniqueLetters.Count And allLettersFound Then
                        For Each item In datesOrdered
                            expr.Parameters.Add(item.Param, item.Value)
                        Next


                        Try
                            calcResult.Result = CDbl(expr.Evaluate())
                            calcResult.Success = True
                            myMask.Value = calcResult.Result
                            ' After Value is set, the displayed text is replaced with a readable
                            ' duration, so the result is first converted back to seconds or days.
                            ' For example, 1.5 hours becomes 5400 seconds for GetDisplayTime.
                            myMask.TextMode = TextMode.PlainText
                            If edit.IsTimeCalc Then
                                Select Case edit.Output
                                    Case = "seconds"
                                        myMask.Text = GetDisplayTime(myMask.Value, Globals.TimeType.Seconds)
                                    Case = "minutes"
                                        myMask.Text = GetDisplayTime(myMask.Value * 60, Globals.TimeType.Minutes)
                                    Case = "hours"
                                        myMask.Text = GetDisplayTime(myMask.Value * 3600, Globals.TimeType.Hours)
                                End Select
                            ElseIf edit.IsDateCalc Then
                                Select Case edit.Output
                                    Case = "days"
                                        myMask.Text = GetDisplayDate(myMask.Value, Globals.DateType.Days)
                                    Case = "weeks"
                                        myMask.Text = GetDisplayDate(myMask.Value * 7, Globals.DateType.Weeks)
                                    Case = "months"
                                        myMask.Text = GetDisplayDate(myMask.Value * _daysinMonth, Globals.DateType.Months)
                                    Case = "years"
                                        myMask.Text = GetDisplayDate(myMask.Value * _daysinYear, Globals.DateType.Years)
                                End Select
                            End If

                            ' Numeric formulas in the same tab may read this output, so they are
                            ' recomputed, and the output column's total is refreshed after them.
                            DoCalculation(sender, Nothing)
                            DoSumForColumn(myMask, Nothing)
                        Catch ex As Exception
                            calcResult.ErrorString = ex.Message
                            ToastMessage.ShowErrorToast("Error During Calculation", calcResult.ErrorString)
                        End Try
                    End If
                Else
                    ToastMessage.ShowErrorToast("Error During Calculation", "Resulting control not found")
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' A cell known on the server (OnlineId above 0) but not yet on disk is downloaded first, and a
    ''' later click then opens it. Otherwise the current picture is copied as PNG into a maximized
    ''' editor window. Only when the dialog returns True is the edited bitmap saved as a new
    ''' GUID-named PNG in an images folder under the user's Documents folder and recorded in
    ''' ImageUrl.
    ''' </summary>
    Private Sub ImageClicked(ByVal sender As Object, ByVal e As Input.MouseButtonEventArgs)

        Dim clickedImage As Image = sender

        Dim myGridImage As GridImage = CType(clickedImage.Tag, GridImage)

        If myGridImage.MyImage.OnlineId > 0 AndAlso String.IsNullOrEmpty(myGridImage.MyImage.ImageUrl) Then
            _currImage = clickedImage

            DownloadImage()

        Else
            If Not clickedImage.Source Is Nothing Then
                Dim imageEditor = New Window() With {.WindowState = WindowState.Maximized, .BorderThickness = New Thickness(0), .Title = "Image Editor"}

                Dim myEditor = New NewImageEditor

                imageEditor.Content = myEditor

                myEditor.ImageEditorUi.IsOpenButtonVisible = True

                If Not clickedImage.Source Is Nothing Then
                    ' Encoding to a MemoryStream turns the BitmapSource into PNG bytes that the
                    ' editor's RadBitmap can load; a load failure is ignored.
                    Dim memStream As New MemoryStream()
                    Dim enc As New PngBitmapEncoder()
                    enc.Frames.Add(BitmapFrame.Create(clickedImage.Source))
                    enc.Save(memStream)

                    Try
                        myEditor.ImageEditorUi.Image = New Telerik.Windows.Media.Imaging.RadBitmap(memStream)
                    Catch ex As Exception

                    End Try
                End If

                If imageEditor.ShowDialog() Then
                    Dim myPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Formation\Images\"

                    If Not Directory.Exists(myPath) Then
                        Directory.CreateDirectory(myPath)
                    End If

                    ' A new GUID name for each save means every edit creates a new file instead of
                    ' overwriting the previous one.
                    Dim filePath As String = myPath & Guid.NewGuid.ToString() & ".png"


                    Dim memStream As New MemoryStream()
                    Dim enc As New PngBitmapEncoder()
                    enc.Frames.Add(BitmapFrame.Create(myEditor.ImageEditorUi.ImageEditor.Image.Bitmap))
                    enc.Save(memStream)

                    File.WriteAllBytes(filePath, memStream.ToArray())

                    ' The cell then shows the saved file, and the filled ImageUrl makes later
                    ' clicks open the editor instead of downloading.
                    clickedImage.Source = New BitmapImage(New Uri(filePath))
                    If clickedImage.Tag Is Nothing Then
                        clickedImage.Tag = New GridImage
                    End If

                    DirectCast(clickedImage.Tag, GridImage).MyImage.ImageUrl = filePath
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Works like ImageClicked for signature cells: pending server images are downloaded first.
    ''' Otherwise a signature window opens on the saved picture, or on a blank canvas image if
    ''' nothing has been saved yet, and a confirmed result is written to a new PNG and stored in
    ''' ImageUrl.
    ''' </summary>
    Private Sub SignClicked(ByVal sender As Object, ByVal e As Input.MouseButtonEventArgs)


        Dim clickedImage As Image = sender

        Dim myGridImage As GridImage = CType(clickedImage.Tag, GridImage)

        If myGridImage.MyImage.OnlineId > 0 AndAlso String.IsNullOrEmpty(myGridImage.MyImage.ImageUrl) Then
            _currImage = clickedImage

            DownloadImage()

        Else
            If Not clickedImage.Source Is Nothing Then
                Dim myWindow = New Window() With {.WindowState = WindowState.Maximized, .BorderThickness = New Thickness(0), .Title = "Signiture"}

                Dim mySignature = New NewSignature

                myWindow.Content = mySignature

                If Not myGridImage.MyImage.ImageUrl Is Nothing Then

                    Dim memStream As New MemoryStream()
                    Dim enc As New PngBitmapEncoder()
                    enc.Frames.Add(BitmapFrame.Create(clickedImage.Source))
                    enc.Save(memStream)
                    mySignature.ImageEditorUi.Image = New Telerik.Windows.Media.Imaging.RadBitmap(memStream)
                Else
                    ' With no saved signature, the cell is switched to the blank canvas image
                    ' before the window opens, and it keeps that image even if the window is
                    ' cancelled.
                    Dim memStream As New MemoryStream()
                    clickedImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\" & "Images\Empty.png"))
                    Dim enc As New PngBitmapEncoder()
                    enc.Frames.Add(BitmapFrame.Create(clickedImage.Source))
                    enc.Save(memStream)

                    mySignature.ImageEditorUi.Image = New Telerik.Windows.Media.Imaging.RadBitmap(memStream)

                End If

                If myWindow.ShowDialog() Then
                    Dim myPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Formation\Images\"

                    If Not Directory.Exists(myPath) Then
                        Directory.CreateDirectory(myPath)
                    End If

                    Dim filePath As String = myPath & Guid.NewGuid.ToString() & ".png"


                    Dim memStream As New MemoryStream()
                    Dim enc As New PngBitmapEncoder()
                    enc.Frames.Add(BitmapFrame.Create(mySignature.ImageEditorUi.ImageEditor.Image.Bitmap))
                    enc.Save(memStream)

                    File.WriteAllBytes(filePath, memStream.ToArray())

                    clickedImage.Source = New BitmapImage(New Uri(filePath))

                    myGridImage.MyImage.ImageUrl = filePath

                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Hooked to the name prompt's CancelRow event in AddNewRow so that SetColumnNo's growth loop
    ''' can stop.
    ''' </summary>
    Private Sub CancelRow()
        Canceled = True
    End Sub


    ''' <summary>
    ''' Every selection change goes through AddNewRow, whose first block acts only when the add-row
    ''' tab is the one selected.
    ''' </summary>
    Private Sub TabControl_SelectionChanged(sender As Object, e As Telerik.Windows.Controls.RadSelectionChangedEventArgs) Handles TabControl.SelectionChanged
        AddNewRow()
    End Sub

    ''' <summary>
    ''' Prompts for a row name and adds a row tab before the add-row tab. The first block runs when
    ''' the user selects the add-row tab; the second runs for tab-based grids still below
    ''' ColumnNumber rows and can be cancelled through CancelRow. A name equal to an existing tab
    ''' header only selects that tab and shows an error. For other grids with no rows, the selection
    ''' is cleared and _hasLoadedWithNoRows is set.
    ''' </summary>
    Private Sub AddNewRow()
        If TabControl.SelectedItem Is TabControl.Items(TabControl.Items.Count - 1) Then
            ' With only the add-row tab present, the prompt opens only once _hasLoadedWithNoRows
            ' is set, so a selection made before that flag is set does not open it.
            If TabControl.Items.Count > 1 Or _hasLoadedWithNoRows Then
                If DirectCast(TabControl.Items(TabControl.Items.Count - 1), RadTabItem).Content Is Nothing Then
                    Dim pGrid As New Grid
                    DirectCast(TabControl.Items(TabControl.Items.Count - 1), RadTabItem).Content = pGrid
                End If

                Dim newWindow As New Window With {.Title = "New Vertical Item", .WindowStartupLocation = WindowStartupLocation.CenterScreen, .Width = 300, .Height = 105}
                Dim newName As NewVerticalGridRow = New NewVerticalGridRow
                newWindow.Content = newName

                If newWindow.ShowDialog Then

                    Dim isSame As Boolean
                    For Each item As RadTabItem In TabControl.Items
                        ' Headers are strings for tabs from grid_rows and TextBlocks for added
                        ' tabs, so both kinds are compared.
                        If TypeOf item.Header Is String Then
                            If CStr(item.Header).Equals(newName.NameTextBox.Text) Then
                                isSame = True
                                TabControl.SelectedItem = item
                            End If
                        Else
                            If CType(item.Header, TextBlock).Text.Equals(newName.NameTextBox.Text) Then
                                isSame = True
                                TabControl.SelectedItem = item
                            End If

                        End If
                    Next
                    If Not isSame Then
                        Dim tabItem As RadTabItem = New RadTabItem
                        tabItem.Header = New TextBlock With {.Text = newName.NameTextBox.Text}
                        Dim myTab As RadTabItem = tabItem
                        TabControl.Items.Insert(TabControl.Items.Count - 1, myTab)
                        Dim myRow As String = newName.NameTextBox.Text.Replace(" ", "_")

                        ' For example, with two rows and the name "Day 3", the row text is
                        ' "<Row_3>Day_3<Col>", while the tab header keeps the space.
                        Dim myText As String = "<Row_" & _rows.Count + 1 & ">" & myRow & "<Col>"
                        _rows.Add(myText)

                        Dim pGrid As New Grid
                        DirectCast(TabControl.Items(TabControl.Items.Count - 2), RadTabItem).Content = pGrid
                        CreateColumns(pGrid, _rows.Count - 1, True)

                        TabControl.SelectedItem = myTab

                    Else
                        ToastMessage.ShowErrorToast("Same Name", "Please enter a different name as '" & newName.NameTextBox.Text & "' already exists.")
                    End If

                End If

                ' Raised even when the prompt was cancelled, with whichever tab is then selected.
                RaiseEvent SetNewTabConditions(Me, TabControl.SelectedItem)

            End If
        End If

        If TabsBasedControlNo > 0 Then
            If ColumnNumber > _rows.Count Then

                If DirectCast(TabControl.Items(TabControl.Items.Count - 1), RadTabItem).Content Is Nothing Then
                    Dim pGrid As New Grid
                    ' The add-row tab's placeholder takes the first tab's current height as its
                    ' minimum.
                    pGrid.MinHeight = CType(DirectCast(TabControl.Items(0), RadTabItem).Content, Grid).ActualHeight

                    DirectCast(TabControl.Items(TabControl.Items.Count - 1), RadTabItem).Content = pGrid
                End If

                Dim newWindow As New Window With {.Title = "New Vertical Item", .WindowStartupLocation = WindowStartupLocation.CenterScreen, .Width = 300, .Height = 105}
                Dim newName As NewVerticalGridRow = New NewVerticalGridRow

                ' Cancelling here sets Canceled, which ends SetColumnNo's loop.
                AddHandler newName.CancelRow, AddressOf CancelRow

                newWindow.Content = newName

                If newWindow.ShowDialog Then

                    Dim isSame As Boolean
                    For Each item As RadTabItem In TabControl.Items
                        If TypeOf item.Header Is String Then
                            If CStr(item.Header).Equals(newName.NameTextBox.Text) Then
                                isSame = True
                                TabControl.SelectedItem = item
                            End If
                        Else
                            If CType(item.Header, TextBlock).Text.Equals(newName.NameTextBox.Text) Then
                                isSame = True
                                TabControl.SelectedItem = item
                            End If

                        End If
                    Next
                    If Not isSame Then
                        Dim tabItem As RadTabItem = New RadTabItem
                        tabItem.Header = New TextBlock With {.Text = newName.NameTextBox.Text}
                        Dim myTab As RadTabItem = tabItem
                        TabControl.Items.Insert(TabControl.Items.Count - 1, myTab)
                        Dim myRow As String = newName.NameTextBox.Text.Replace(" ", "_")

                        Dim myText As String = "<Row_" & _rows.Count + 1 & ">" & myRow & "<Col>"
                        _rows.Add(myText)

                        Dim pGrid As New Grid
                        DirectCast(TabControl.Items(TabControl.Items.Count - 2), RadTabItem).Content = pGrid
                        CreateColumns(pGrid, _rows.Count - 1, True)

                        TabControl.SelectedItem = myTab

                    Else
                        ToastMessage.ShowErrorToast("Same Name", "Please enter a different name as '" & newName.NameTextBox.Text & "' already exists.")
                    End If
                End If

                RaiseEvent SetNewTabConditions(Me, TabControl.SelectedItem)

            End If
        Else
            ' A grid that is not tab-based and has no rows clears its selection and records that,
            ' so that the lone add-row tab can open the prompt when clicked.
            If _rows.Count = 0 Then
                TabControl.SelectedIndex = -1
                _hasLoadedWithNoRows = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Starts an asynchronous media download for the image in _currImage, using its OnlineId as the
    ''' location and the shared security, user and company values. GotMedia receives the result, so
    ''' _currImage must be set before this is called.
    ''' </summary>
    Public Sub DownloadImage()

        Dim details As FormsManagerSvc.MediaDetails = New FormsManagerSvc.MediaDetails
        Dim myGridImage As GridImage = CType(_currImage.Tag, GridImage)
        details.LocationID = myGridImage.MyImage.OnlineId
        details.MediaType = FormsManagerSvc.MediaTypeMedia.Photo
        details.SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData
        details.UserID = UserId
        details.CompanyID = CompanyId

        newFormsManagementService.DownloadMediaAsync(details)

    End Sub

    ''' <summary>
    ''' On success the bytes are written to a new GUID-named PNG in the images folder under
    ''' Documents. If any bytes came back, that file becomes the cell's ImageUrl and picture.
    ''' Service errors are joined into one message, one per line, while a transport error or a
    ''' missing result gives a general unavailability message.
    ''' </summary>
    Private Sub GotMedia(ByVal sender As Object, e As FormsManagerSvc.DownloadMediaCompletedEventArgs) Handles newFormsManagementService.DownloadMediaCompleted
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Success Then
            Dim myPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Formation\Images\"

            If Not Directory.Exists(myPath) Then
                Directory.CreateDirectory(myPath)
            End If

            Dim filePath As String = myPath & Guid.NewGuid.ToString() & ".png"
            File.WriteAllBytes(filePath, e.Result.Media.Data)

            If e.Result.Media.Data.Length > 0 Then
                Dim myGrid As GridImage = CType(_currImage.Tag, GridImage)

                myGrid.MyImage.ImageUrl = filePath
                _currImage.Source = New BitmapImage(New Uri(filePath))
            End If

        Else
            If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
                Dim errors As ObjectModel.ObservableCollection(Of FormsManagerSvc.Errors) = e.Result.Errors
                ' Aggregate starts from an empty string and appends each error text followed by a
                ' line break.
                Dim errorMessages = errors.Aggregate(Of String)("", Function(current, term) current & term.errorText & vbCrLf)
                MessageBox.Show("Unfortunately, there was a problem downloading the media " & vbCrLf & errorMessages, "Media Download", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Media Download", MessageBoxButton.OK)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Removes the last row tab, the one before the add-row tab, only while the tab count exceeds
    ''' _noofMinRows, so predefined rows stay. For example, with two predefined rows and one added
    ''' row there are 4 tabs against a minimum of 3, so the added row goes; at 3 tabs the error
    ''' toast shows. Unlike in SetColumnNo, the removed row is not kept in DeletedRows, and totals
    ''' are recomputed afterwards.
    ''' </summary>
    Private Sub DeleteButton_Click(sender As Object, e As RoutedEventArgs) Handles DeleteButton.Click

        If TabControl.Items.Count > _noofMinRows Then

            TabControl.SelectedItem = TabControl.Items(0)
            TabControl.Items.RemoveAt(TabControl.Items.Count - 2)
            _rows.RemoveAt(_rows.Count - 1)
            SumAllColumns()
            For Each index In _summedColumns
                DoSumForColumnNo(index)
            Next
        Else
            ToastMessage.ShowErrorToast("Vertical Grid", "Unable to delete pre-defined rows (tabs)")
        End If
    End Sub

    ''' <summary>
    ''' Reports a changed cell to the host through SetSummary with the column letter and the 1-based
    ''' row number; for example, column 0 of row 2 gives "A" and "3". A lookup's drop-down sends its
    ''' selected key and first three values joined by "/". Empty numeric and currency inputs report
    ''' "0", and empty pickers report an empty string.
    ''' </summary>
    Private Sub RaiseSummary(ByVal sender As Object, ByVal e As RoutedEventArgs)


        Dim parentGrid As Grid = sender.parent

        Dim value As String = ""
        Dim gridRow As New VerticalGridRow

        ' When sender is the lookup's inner drop-down, its parent Grid belongs to the
        ' LookupDrownGridItem, and the VerticalGridRow is two parents further up.
        If TypeOf parentGrid.Parent Is LookupDrownGridItem Then
            Dim myLookup As LookupDrownGridItem = parentGrid.Parent
            value = myLookup.DdlContent.SelectedItem.Key & "/" & myLookup.DdlContent.SelectedItem.Value(0) & "/" & myLookup.DdlContent.SelectedItem.Value(1) & "/" & myLookup.DdlContent.SelectedItem.Value(2)
            Dim myParent As Grid = myLookup.Parent
            gridRow = myParent.Parent
        Else
            gridRow = parentGrid.Parent

            If TypeOf sender Is TextBox Then
                Dim myBox As TextBox = sender

                value = myBox.Text

            ElseIf TypeOf sender Is RadMaskedNumericInput Then
                Dim myinput As RadMaskedNumericInput = sender

                If myinput.Value.HasValue Then
                    value = myinput.Value.Value
                Else
                    value = "0"
                End If

            ElseIf TypeOf sender Is RadMaskedCurrencyInput Then
                Dim myinput As RadMaskedCurrencyInput = sender

                If myinput.Value.HasValue Then
                    value = myinput.Value.Value

                Else
                    value = "0"
                End If
            ElseIf TypeOf sender Is ComboBox Then
                Dim myCombo As ComboBox = sender

                value = myCombo.SelectedValue


            ElseIf TypeOf sender Is RadDatePicker Then
                Dim myCombo As RadDatePicker = sender

                value = myCombo.SelectedDate.ToString

            ElseIf TypeOf sender Is RadDateTimePicker Then
                Dim myCombo As RadDateTimePicker = sender

                value = myCombo.SelectedTime.ToString


            ElseIf TypeOf sender Is LookupDrownGridItem Then
                Dim myCombo As LookupDrownGridItem = sender

                value = myCombo.DdlContent.SelectedValue


            End If
        End If

        RaiseEvent SetSummary(ID, value, Nothing, Chr(gridRow.ColumnNum + 65), (gridRow.RowNum + 1).ToString)

    End Sub

    ''' <summary>
    ''' Public handler that forwards to SetEvents; the sender must be an input placed inside a grid
    ''' row, as CreateColumns does.
    ''' </summary>
    Public Sub ValueChanged(ByVal sender As Object, ByVal e As RoutedEventArgs)
        SetEvents(sender)
    End Sub

    ''' <summary>
    ''' Extracts the value the same way as RaiseSummary and additionally raises the typed condition
    ''' events. Text inputs send their text, while numeric and currency inputs send their value as a
    ''' Double (0 when empty) and refresh the column total if the column is summed. State is passed
    ''' as Nothing, which arrives as 0.
    ''' </summary>
    Public Sub SetEvents(ByVal sender As Object)
        Dim parentGrid As Grid = sender.parent

        Dim value As String = ""
        Dim gridRow As New VerticalGridRow

        If TypeOf parentGrid.Parent Is LookupDrownGridItem Then
            Dim myLookup As LookupDrownGridItem = parentGrid.Parent
            value = myLookup.DdlContent.SelectedItem.Key & "/" & myLookup.DdlContent.SelectedItem.Value(0) & "/" & myLookup.DdlContent.SelectedItem.Value(1) & "/" & myLookup.DdlContent.SelectedItem.Value(2)
            Dim myParent As Grid = myLookup.Parent
            gridRow = myParent.Parent
        Else
            gridRow = parentGrid.Parent

            If TypeOf sender Is TextBox Then
                Dim myBox As TextBox = sender

                value = myBox.Text

                RaiseEvent SetTextConfigCondition(gridRow.ID, gridRow.RowNum, ItemClass.Type.Input, Nothing, myBox.Text)

            ElseIf TypeOf sender Is RadMaskedNumericInput Then
                Dim myinput As RadMaskedNumericInput = sender
                If myinput.Value.HasValue Then
                    value = myinput.Value.Value
                    RaiseEvent SetNumericConfigCondition(gridRow.ID, gridRow.RowNum, ItemClass.Type.Numeric, Nothing, "", myinput.Value)
                    If _summedColumns.Contains(gridRow.ColumnNum) Then
                        DoSumForColumn(myinput, Nothing)
                    End If
                Else
                    value = "0"
                    RaiseEvent SetNumericConfigCondition(gridRow.ID, gridRow.RowNum, ItemClass.Type.Numeric, Nothing, "", 0)
                    If _summedColumns.Contains(gridRow.ColumnNum) Then
                        DoSumForColumn(myinput, Nothing)
                    End If
                End If


            ElseIf TypeOf sender Is RadMaskedCurrencyInput Then
                Dim myinput As RadMaskedCurrencyInput = sender

                If myinput.Value.HasValue Then
                    value = myinput.Value.Value
                    ' Currency values are Decimal and are converted here, so both input kinds
                    ' raise the numeric event with the Numeric type.
                    RaiseEvent SetNumericConfigCondition(gridRow.ID, gridRow.RowNum, ItemClass.Type.Numeric, Nothing, "", Convert.ToDouble(myinput.Value.Value))
                    If _summedColumns.Contains(gridRow.ColumnNum) Then
                        DoSumForColumn(myinput, Nothing)
                    End If
                Else
                    value = "0"
                    RaiseEvent SetNumericConfigCondition(gridRow.ID, gridRow.RowNum, ItemClass.Type.Numeric, Nothing, "", 0)
                    If _summedColumns.Contains(gridRow.ColumnNum) Then
                        DoSumForColumn(myinput, Nothing)
                    End If
                End If
            ElseIf TypeOf sender Is ComboBox Then
                Dim myCombo As ComboBox = sender

                value = myCombo.SelectedValue


            ElseIf TypeOf sender Is RadDatePicker Then
                Dim myCombo As RadDatePicker = sender

                value = myCombo.SelectedDate.ToString

            ElseIf TypeOf sender Is RadDateTimePicker Then
                Dim myCombo As RadDateTimePicker = sender

                value = myCombo.SelectedTime.ToString


            ElseIf TypeOf sender Is LookupDrownGridItem Then
                Dim myCombo As LookupDrownGridItem = sender

                value = myCombo.DdlContent.SelectedValue


            End If
        End If

        RaiseEvent SetSummary(ID, value, Nothing, Chr(gridRow.ColumnNum + 65), (gridRow.RowNum + 1).ToString)

    End Sub

End Class
