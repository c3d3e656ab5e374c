' Localises the grid's labels and editor choices from Lang, exports every cell to a CSV file, and
' reports single-cell edits as summary events. SetLanguage and the export both find cells by
' scanning GrdContent.Children and matching Grid.GetRow/GetColumn. Row 0 holds column headers and
' column 0 holds row labels, so data cells start at row 1, column 1. Editors call RaiseSummary,
' which passes the changed control to SetSummaryItems; that method turns its value into text and
' raises SetSummary.
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports Telerik.Windows.Controls

Partial Public Class ConfigurableGrid : Inherits UserControl

    ''' <summary>
    ''' SetSummaryItems passes these arguments in this order: the control's ID, the value as text,
    ''' Nothing for formTag, the column letter as subId and the grid row as RowNum.
    ''' </summary>
    Public Delegate Sub SetSummaryEventHandler(ByVal id As Integer, ByVal value As String, ByVal formTag As String, ByVal subId As String, ByVal RowNum As String)
    ''' <summary>
    ''' Rewrites all visible text from Lang in place, so it can run after the cells exist; editors
    ''' keep their selected position, not their selected text.
    ''' </summary>
    Public Sub SetLanguage()
        MyToolTip.txtToolTip.Text = Lang.Tooltip
        MyToolTip.ToolTipHeader.Text = Lang.Text
        'Retrieve First Rows (Header)
        For Each item In GrdContent.Children
            If Grid.GetRow(item) = 0 Then
                If Grid.GetColumn(item) = 0 Then
                    If TypeOf (item) Is TextBlock Then
                        DirectCast(item, TextBlock).Text = Lang.Text
                    End If
                End If
            End If
        Next
        'Retrieve All Rows
        For i = 0 To Lang.Rows.Count - 1
            For Each item In GrdContent.Children
                ' Lang.Rows(i) labels grid row i + 1 because row 0 is the header row, so
                ' Lang.Rows(0) goes to row 1.
                If Grid.GetRow(item) = i + 1 Then
                    If Grid.GetColumn(item) = 0 Then
                        If TypeOf (item) Is TextBlock Then
                            DirectCast(item, TextBlock).Text = Lang.Rows(i)
                        End If
                    End If
                End If
            Next
        Next

        'Retrieve All Columns
        For x = 0 To Lang.Columns.Count - 1
            For Each item In GrdContent.Children
                If Grid.GetRow(item) = 0 Then
                    If Grid.GetColumn(item) = x + 1 Then
                        If TypeOf (item) Is TextBlock Then
                            DirectCast(item, TextBlock).Text = Lang.Columns(x).Text
                        End If
                    End If
                End If

                ' Unlike the header check, this matches every row of column x + 1, so each
                ' ComboBox in that column gets the same translated list.
                If Lang.Columns(x).Selections.Count > 0 Then
                    If Grid.GetColumn(item) = x + 1 Then
                        If TypeOf (item) Is ComboBox Then
                            ' The index is saved before clearing and restored afterwards, so the
                            ' same entry comes back only if the translated list keeps the same
                            ' order.
                            Dim exSelected As Integer = DirectCast(item, ComboBox).SelectedIndex
                            ' WPF refuses direct changes to Items while ItemsSource is set, so the
                            ' source is dropped before Items.Clear and Items.Add.
                            DirectCast(item, ComboBox).ItemsSource = Nothing
                            DirectCast(item, ComboBox).Items.Clear()
                            For index = 0 To Lang.Columns(x).Selections.Count - 1
                                DirectCast(item, ComboBox).Items.Add(Lang.Columns(x).Selections(index))
                            Next
                            DirectCast(item, ComboBox).SelectedIndex = exSelected
                        End If
                    End If
                End If
                ' Each LookupDrownGridItem's Options maps a label to its three info strings, added
                ' in Info1, Info2, Info3 order.
                If Lang.Columns(x).Lookups.Count > 0 Then
                    If Grid.GetColumn(item) = x + 1 Then
                        If TypeOf (item) Is LookupDrownGridItem Then
                            Dim exSelected As Integer = DirectCast(item, LookupDrownGridItem).DdlContent.SelectedIndex
                            DirectCast(item, LookupDrownGridItem).Options.Clear()
                            For Each lk In Lang.Columns(x).Lookups
                                Dim infos = New List(Of String)
                                infos.Add(lk.Info1)
                                infos.Add(lk.Info2)
                                infos.Add(lk.Info3)
                                DirectCast(item, LookupDrownGridItem).Options.Add(lk.label, infos)
                            Next

                            ' Assigning the same Options instance again would not count as a
                            ' change, so ItemsSource is cleared first to make the drop-down
                            ' rebuild its list.
                            DirectCast(item, LookupDrownGridItem).DdlContent.ItemsSource = Nothing
                            DirectCast(item, LookupDrownGridItem).DdlContent.ItemsSource = DirectCast(item, LookupDrownGridItem).Options
                            ' Entries are key/value pairs: Key shows the label, and the info list
                            ' stays available to SetSummaryItems.
                            DirectCast(item, LookupDrownGridItem).DdlContent.DisplayMemberPath = "Key"
                            DirectCast(item, LookupDrownGridItem).DdlContent.SelectedIndex = exSelected
                        End If
                    End If
                End If
            Next
        Next


    End Sub

    ''' <summary>
    ''' Builds the whole CSV in memory one cell at a time, then asks for a file name; nothing is
    ''' written if the dialog is cancelled.
    ''' </summary>
    Private Sub ExportToCsv_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles ExportToCsv.MouseLeftButtonUp
        Dim input = ""
        Dim flag As Boolean = False
        For x As Integer = 0 To GrdContent.RowDefinitions.Count - 1
            For y As Integer = 0 To GrdContent.ColumnDefinitions.Count - 1
                flag = False
                ' Every child is checked for every cell, so the work grows with rows times columns
                ' times children, and a cell holding several matching controls adds several
                ' fields.
                For Each item In GrdContent.Children
                    If x.Equals(Grid.GetRow(item)) AndAlso y.Equals(Grid.GetColumn(item)) Then
                        If TypeOf (item) Is TextBox Then
                            ' Commas are stripped rather than quoted, so each field ends with
                            ' exactly one comma and every line ends with a trailing comma; "1,200"
                            ' becomes "1200,".
                            input &= DirectCast(item, TextBox).Text.Replace(",", "") & ","
                            flag = True
                        ElseIf TypeOf (item) Is TextBlock Then
                            input &= DirectCast(item, TextBlock).Text.Replace(",", "") & ","
                            flag = True
                        ElseIf TypeOf (item) Is ComboBox Then
                            If DirectCast(item, ComboBox).SelectedItem IsNot Nothing Then
                                ' SelectedItem decides whether anything is chosen, but the
                                ' exported text comes from SelectedValue; with no choice, a space
                                ' placeholder is written.
                                input &= DirectCast(item, ComboBox).SelectedValue.ToString.Replace(",", "") & ","
                            Else
                                input &= " ,"
                            End If
                            flag = True
                        ElseIf TypeOf (item) Is RadMaskedNumericInput Then
                            ' When Globals.DoesContainTimeText accepts the masked text, that text
                            ' is exported as shown; otherwise the numeric Value is written.
                            If Globals.DoesContainTimeText(DirectCast(item, RadMaskedNumericInput).Text) Then
                                input &= DirectCast(item, RadMaskedNumericInput).Text.ToString.Replace(",", "") & ","
                            Else
                                input &= DirectCast(item, RadMaskedNumericInput).Value.ToString.Replace(",", "") & ","
                            End If
                            flag = True
                        ElseIf TypeOf (item) Is RadMaskedCurrencyInput Then
                            input &= DirectCast(item, RadMaskedCurrencyInput).Value.ToString.Replace(",", "") & ","
                            flag = True
                        ElseIf TypeOf (item) Is RadDatePicker Then
                            Dim stringDate As String
                            If Not DirectCast(item, RadDatePicker).SelectedDate.HasValue Then
                                stringDate = ""
                            Else
                                Dim mDate = DirectCast(item, RadDatePicker).SelectedDate.Value
                                ' Parts are joined without padding as month/day/year, so month 3,
                                ' day 7 starts the field with "3/7/".
                                stringDate = mDate.Month & "/" & mDate.Day & "/" & mDate.Year
                            End If
                            input &= stringDate.Replace(",", "") & ","
                            flag = True
                        ElseIf TypeOf (item) Is RadDateTimePicker Then
                            Dim stringDate As String
                            If Not DirectCast(item, RadDateTimePicker).SelectedTime.HasValue Then
                                stringDate = ""
                            Else
                                Dim mDate = DirectCast(item, RadDateTimePicker).SelectedTime
                                stringDate = mDate.ToString()
                            End If
                            input &= stringDate.Replace(",", "") & ","
                            flag = True
                        ElseIf TypeOf (item) Is Image AndAlso y <> 0 Then
                            input &= " ,"
                            flag = True
                        ElseIf TypeOf (item) Is LookupDrownGridItem Then
                            Dim selectedItem = DirectCast(item, LookupDrownGridItem).DdlContent.SelectedItem
                            If selectedItem IsNot Nothing Then
                                ' Once SetLanguage has filled DdlContent with Options pairs, the
                                ' selected item is cast to that pair type, and only its label
                                ' (Key) is exported.
                                Dim customObject As KeyValuePair(Of String, List(Of String)) = CType(selectedItem, KeyValuePair(Of String, List(Of String)))
                                Dim text = customObject.Key.ToString
                                input &= text.Replace(",", "") & ","
                            Else
                                input &= " ,"
                            End If
                            flag = True
                        End If
                    End If
                Next
                ' A cell with no matching control still writes one comma, so later fields stay in
                ' their columns.
                If flag = False Then
                    input &= ","
                End If
            Next
            input &= vbCrLf
        Next

        ' A Windows Forms dialog is used from this WPF control; RestoreDirectory puts the current
        ' directory back after the dialog closes.
        Dim s = New System.Windows.Forms.SaveFileDialog()
        s.FileName = "Configurable Grid Output"
        s.Filter = "CSV Files (*.csv)|*.csv"
        s.RestoreDirectory = True
        If s.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim filePath As String = s.FileName
            File.WriteAllText(filePath, input)
            ' The saved file is then handed to the shell to open with the program associated with
            ' .csv.
            System.Diagnostics.Process.Start(s.FileName)
        End If
    End Sub

    Private Sub ConfigurableGrid_IsVisibleChanged(sender As Object, e As DependencyPropertyChangedEventArgs)
        ' Summing starts at column 1 because column 0 holds labels, and it runs whenever
        ' visibility flips either way.
        For i = 1 To GrdContent.ColumnDefinitions.Count - 1
            DoSumForColumnNo(i)
        Next
    End Sub

    Private Sub RaiseSummary(sender As Object, e As RoutedEventArgs)
        SetSummaryItems(sender)
    End Sub
    Public Sub SetSummaryItems(sender As Object)
        ' sender is Object, so .parent is late-bound; a control inside a LookupDrownGridItem sits
        ' in a Grid whose Parent is that item, which the next check detects.
        Dim parent As Grid = sender.parent
        Dim val As String = ""
        If TypeOf (parent.Parent) Is LookupDrownGridItem Then
            Dim lookUpDDL As LookupDrownGridItem = parent.Parent
            If lookUpDDL.DdlContent.SelectedItem IsNot Nothing Then
                ' The lookup value is sent as Key/Info1/Info2/Info3, so label "A" with infos "x",
                ' "y", "z" gives "A/x/y/z"; with no selection the value stays an empty string.
                val = lookUpDDL.DdlContent.SelectedItem.Key & "/" & lookUpDDL.DdlContent.SelectedItem.Value(0) & "/" & lookUpDDL.DdlContent.SelectedItem.Value(1) & "/" & lookUpDDL.DdlContent.SelectedItem.Value(2)
            End If
        Else
            If TypeOf (sender) Is RadMaskedNumericInput Then
                If DirectCast(sender, RadMaskedNumericInput).Value.HasValue Then
                    val = DirectCast(sender, RadMaskedNumericInput).Value.Value
                Else
                    ' An empty numeric or currency input reports "0", so summaries get a number
                    ' instead of an empty string.
                    val = "0"
                End If
            ElseIf TypeOf (sender) Is RadMaskedCurrencyInput Then
                If DirectCast(sender, RadMaskedCurrencyInput).Value.HasValue Then
                    val = DirectCast(sender, RadMaskedCurrencyInput).Value.Value
                Else
                    val = "0"
                End If

            ElseIf TypeOf (sender) Is ComboBox Then
                val = DirectCast(sender, ComboBox).SelectedValue
            ElseIf TypeOf (sender) Is RadDatePicker Then
                val = DirectCast(sender, RadDatePicker).SelectedDate.ToString
            ElseIf TypeOf (sender) Is RadDateTimePicker Then
                val = DirectCast(sender, RadDateTimePicker).SelectedTime.ToString
            ElseIf TypeOf (sender) Is LookupDrownGridItem Then
                val = DirectCast(sender, LookupDrownGridItem).DdlContent.SelectedValue
            ElseIf TypeOf (sender) Is TextBox Then
                val = DirectCast(sender, TextBox).Text
            End If
        End If
        ' Chr(column + 64) turns grid column 1 into "A", 2 into "B" and so on; the row goes to
        ' RowNum unchanged, so the first data row reports 1.
        RaiseEvent SetSummary(ID, val, Nothing, Chr(Grid.GetColumn(sender) + 64), Grid.GetRow(sender))
    End Sub
End Class
