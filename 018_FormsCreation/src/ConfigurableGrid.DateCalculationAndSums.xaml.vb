' Recomputes date and time difference columns, column totals and row removal for a grid of Telerik
' input controls, where each cell is found by its Grid row and column. When a picker changes,
' DoTimeDateCalculation turns the dates or times in that row into numbers relative to the earliest
' one. It evaluates each calculation column's formula with NCalc, writes the result into the
' numeric input in that column, and then refreshes that column's total through DoSumForColumn.
' DoSumForColumnNo adds up the numeric and currency inputs in a column, writes the total into the
' TextBlock in the last grid row, and raises SetSummary with the column letter. Grid column N maps
' to letter Chr(N + 64), so column 1 is "A".
Imports System.Windows
Imports System.Windows.Controls
Imports Telerik.Windows
Imports Telerik.Windows.Controls
Imports Themes

Partial Public Class ConfigurableGrid
    Inherits UserControl

    ''' <summary>
    ''' Handles a picker change, and Loaded also calls it with a null argument. Every date or time
    ''' calculation column is recomputed for the sender's row, not only columns that depend on the
    ''' sender.
    ''' </summary>
    Private Sub DoTimeDateCalculation(sender As Object, e As SelectionChangedEventArgs)


        ' All lookups below are limited to this row, because each row is calculated on its own.
        Dim lastrow As Integer = Grid.GetRow(sender)
        For Each calc In _calculationColumns
            If calc.IsDateCalc Or calc.IsTimeCalc Then

                Dim UpdateControl As RadMaskedNumericInput = Nothing
                ' Calculation column calc.Index is shown in grid column calc.Index + 1, since grid
                ' column 0 is not a data column. If several numeric inputs match, the last one in
                ' Children is used.
                For I = 0 To GrdContent.Children.Count - 1
                    If TypeOf (GrdContent.Children(I)) Is RadMaskedNumericInput Then
                        Dim Cont = CType(GrdContent.Children(I), RadMaskedNumericInput)
                        If Grid.GetRow(Cont) = lastrow Then
                            If Grid.GetColumn(Cont) = calc.Index + 1 Then
                                UpdateControl = Cont
                            End If
                        End If
                    End If


                Next
                If UpdateControl IsNot Nothing Then
                    ' Removing the handler before adding it means repeated calls leave exactly one
                    ' ValueChanged subscription from this method, not a growing number of them.
                    RemoveHandler UpdateControl.ValueChanged, AddressOf DoCalculation
                    AddHandler UpdateControl.ValueChanged, AddressOf DoCalculation

                    Dim Calcstring As String = calc.MyCalculation
                    Dim params As New List(Of DateTimeCalcItem)
                    Dim orderedParams As New List(Of DateTimeCalcItem)

                    Dim resultobj As New StringToFormula.CalcResult

                    If calc.IsDateCalc Then
                        For I = 0 To calc.Index
                            For J = 0 To GrdContent.Children.Count - 1
                                If TypeOf (GrdContent.Children(J)) Is RadDatePicker Then
                                    If Grid.GetRow(GrdContent.Children(J)) = lastrow Then
                                        If Grid.GetColumn(GrdContent.Children(J)) = I + 1 Then
                                            Dim Cont = CType(GrdContent.Children(J), RadDatePicker)
                                            If Cont.SelectedDate IsNot Nothing Then
                                                params.Add(New DateTimeCalcItem With {.Param = Chr(I + 65).ToString, .Date = Cont.SelectedDate})
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        Next

                        ' Sorting by date makes orderedParams.First the earliest date. Every value
                        ' is then an offset from it, and the earliest date itself gets 0.
                        orderedParams = params.OrderBy(Function(b) b.Date).ToList
                        For Each para In orderedParams
                            Select Case calc.Output 'calc days decimal
                                Case "days"
                                    ' Worked example: A is earliest and B is 10 days later. For
                                    ' "days", B = 10 and A = 0. For "weeks", B = 10 / 7 ≈ 1.43.
                                    para.Value = (para.Date - orderedParams.First.Date).TotalDays
                                Case "weeks"
                                    para.Value = (para.Date - orderedParams.First.Date).TotalDays / 7
                                Case "months"
                                    para.Value = (para.Date - orderedParams.First.Date).TotalDays / _daysinMonth
                                Case "years"
                                    para.Value = (para.Date - orderedParams.First.Date).TotalDays / _daysinYear
                            End Select

                        Next

                    Else
                        'Time Calc
                        'find all date times controls in row, order by date and compare first to rest of them
                        For I = 0 To calc.Index
                            ' Same scan as the date branch, but only RadDateTimePickers in
                            ' TimePicker mode with a selected time are used.
                            For J = 0 To GrdContent.Children.Count - 1
                                If TypeOf (GrdContent.Children(J)) Is RadDateTimePicker Then
                                    If Grid.GetRow(GrdContent.Children(J)) = lastrow Then
                                        If Grid.GetColumn(GrdContent.Children(J)) = I + 1 Then
                                            If CType(GrdContent.Children(J), RadDateTimePicker).InputMode = InputMode.TimePicker Then
                                                Dim Cont = CType(GrdContent.Children(J), RadDateTimePicker)
                                                If Cont.SelectedTime IsNot Nothing Then
                                                    params.Add(New DateTimeCalcItem With {.Param = Chr(I + 65).ToString, .Time = Cont.SelectedTime})
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        Next

                        ' Times are sorted the same way, so each value is the elapsed span from
                        ' the earliest time in the row.
                        orderedParams = params.OrderBy(Function(b) b.Time).ToList
                        For Each para In orderedParams
                            ' The earliest time gives a zero span. A time 90 seconds later gives
                            ' TotalSeconds = 90, or TotalMinutes = 1.5.
                            Dim x As TimeSpan = para.Time - orderedParams.First.Time
                            Select Case calc.Output
                                Case "seconds"

                                    para.Value = x.TotalSeconds

                                Case "minutes"

                                    para.Value = x.TotalMinutes

                                Case "hours"

                                    para.Value = x.TotalMinutes

                            End Select
                        Next

                    End If


                    'make List of params in string
                    Dim plist As New List(Of String)
                    ' Collects the distinct uppercase letters A–Z in the formula, in order of
                    ' first appearance. For example, "B-A" gives [B, A]. These are the parameters
                    ' the formula needs.
                    For Each c In Calcstring
                        If Asc(c) >= 65 AndAlso Asc(c) <= 90 AndAlso Not plist.Contains(c.ToString) Then 'make sure c in calc A-Z
                            plist.Add(c)
                        End If
                    Next

                    'all attributes present?
                    Dim error2 As Boolean = True
                    For Each f In plist
                        ' error2 stays True only when every letter in the formula has a value in
                        ' this row. A missing date or time turns it False.
                        If orderedParams.SingleOrDefault(Function(b) b.Param = f) Is Nothing Then
                            error2 = False
                        End If
                    Next

                    'the old version of the calc. put [] around params
                    'make new string myexpression and use that with expression instead of calc.mycalculation


                    Dim mycalc = plist.Aggregate(Calcstring, Function(current, para) current.Replace(para, "[" + para + "]"))

                    Dim calculation As New NCalc.Expression(mycalc)

                    ' Evaluation happens only when every referenced letter has a value. Otherwise
                    ' nothing is written and no message is shown.
                    If orderedParams.Count >= plist.Count And error2 Then
                        'get paramaters
                        For Each p In orderedParams
                            ' Adds every collected column, even those the formula does not use.
                            ' The keys are the single letters matched by the bracketed names.
                            calculation.Parameters.Add(p.Param, p.Value)
                        Next

                        Try
                            ' CDbl converts NCalc's object result to a number. A non-numeric
                            ' result or a bad formula throws, and the Catch below reports it.
                            resultobj.Result = CDbl(calculation.Evaluate())
                            resultobj.Success = True
                            UpdateControl.Value = resultobj.Result
                            ' The control is switched to masked text mode before Text is
                            ' overwritten with the formatted display string below.
                            UpdateControl.TextMode = Telerik.Windows.Controls.MaskedInput.TextMode.MaskedText
                            If calc.IsTimeCalc Then
                                Select Case calc.Output
                                    Case "seconds"

                                        UpdateControl.Text = GetDisplayTime(CDbl(UpdateControl.Value), TimeType.Seconds)

                                    Case "minutes"

                                        ' For minutes and hours, the stored value is multiplied by
                                        ' 60 before it is passed to GetDisplayTime. Seconds are
                                        ' passed unscaled.
                                        UpdateControl.Text = GetDisplayTime(CDbl(UpdateControl.Value * 60), TimeType.Minutes)


                                    Case "hours"

                                        UpdateControl.Text = GetDisplayTime(CDbl(UpdateControl.Value * 60), TimeType.Hours)

                                End Select
                            ElseIf calc.IsDateCalc Then
                                Select Case calc.Output 'Else calc days decimal
                                    Case "days"

                                        UpdateControl.Text = GetDisplayDate(UpdateControl.Value, Globals.DateType.Days)

                                    Case "weeks"

                                        ' Non-day outputs are turned back into days (× 7, ×
                                        ' _daysinMonth, × _daysinYear) before formatting. This
                                        ' undoes the division made when the value was computed.
                                        UpdateControl.Text = GetDisplayDate(CDbl(UpdateControl.Value * 7), Globals.DateType.Weeks)

                                    Case "months"

                                        UpdateControl.Text = GetDisplayDate(CDbl(UpdateControl.Value * _daysinMonth), Globals.DateType.Months)

                                    Case "years"

                                        UpdateControl.Text = GetDisplayDate(CDbl(UpdateControl.Value * _daysinYear), Globals.DateType.Years)

                                End Select
                            End If

                            ' Lets DoCalculation react to the new value with the original sender.
                            ' The result column's total is then refreshed.
                            DoCalculation(sender, Nothing)

                            DoSumForColumn(UpdateControl)
                        Catch e1 As Exception
                            ' Any evaluation or display error is shown as a toast, and the loop
                            ' goes on with the next calculation column.
                            resultobj.ErrorString = e1.Message
                            ToastMessage.ShowErrorToast("Error During Calculation", resultobj.ErrorString)
                        End Try
                    End If
                Else
                    ' Shown when the calculation column has no numeric input in this row.
                    ToastMessage.ShowErrorToast("Error During Calculation", "Resulting control not found")
                End If

            End If

        Next

    End Sub


    ''' <summary>
    ''' Infinity is ignored. Finite values above 1e15 only raise a warning toast, and nothing is
    ''' returned or changed.
    ''' </summary>
    Private Sub GetNumbers(value As Double)
        If Double.IsInfinity(value) Then Exit Sub
        If value > 1.0E+15 Then
            ToastMessage.ShowErrorToast("Error During Calculation", "Value too large for calculation...")
        End If
    End Sub

    ''' <summary>
    ''' Entry point for a control event: it sums the column the sender sits in.
    ''' </summary>
    Private Sub DoSumForColumn(sender As Object, Optional e As RadRoutedEventArgs = Nothing)
        Dim lastcol As Integer = Grid.GetColumn(sender)
        DoSumForColumnNo(lastcol)
    End Sub

    ''' <summary>
    ''' A single pass over Children does two jobs: it adds up the inputs in the column and finds the
    ''' total TextBlock in the last grid row.
    ''' </summary>
    Private Sub DoSumForColumnNo(column As Integer)
        Dim thissum As New TextBlock
        Dim TotalSum As Double = 0

        For Each li In GrdContent.Children

            ' Both numeric and currency inputs count toward the total. Inputs with a null Value
            ' are skipped, so an empty column sums to 0.
            If TypeOf (li) Is RadMaskedNumericInput Or TypeOf (li) Is RadMaskedCurrencyInput Then
                If Grid.GetColumn(li) = column Then
                    If TypeOf (li) Is RadMaskedNumericInput Then
                        If CType(li, RadMaskedNumericInput).Value IsNot Nothing Then
                            TotalSum = TotalSum + CType(li, RadMaskedNumericInput).Value
                        End If
                    End If

                    If TypeOf (li) Is RadMaskedCurrencyInput Then
                        If CType(li, RadMaskedCurrencyInput).Value IsNot Nothing Then
                            TotalSum = TotalSum + Convert.ToDouble(CType(li, RadMaskedCurrencyInput).Value)
                        End If
                    End If

                End If

            ElseIf TypeOf (li) Is TextBlock Then

                If Grid.GetColumn(li) = column Then
                    ' Only a TextBlock in the last row definition is the total cell. TextBlocks in
                    ' other rows, such as labels, are ignored.
                    If Grid.GetRow(li) = GrdContent.RowDefinitions.Count - 1 Then
                        thissum = li
                    End If
                End If
            End If
        Next

        If thissum IsNot Nothing Then
            Dim calculationdone As Boolean = False
            If _calculationColumns IsNot Nothing Then
                ' Calculation columns are indexed from 0 while grid columns start at 1, hence
                ' column - 1.
                Dim mycalc = _calculationColumns.Where(Function(b) b.Index = column - 1)

                Dim calccol = mycalc.Select(Function(b) b).FirstOrDefault
                If calccol IsNot Nothing Then
                    If calccol.IsTimeCalc Then
                        Select Case calccol.Output
                            Case "seconds"

                                ' A time or date calculation column shows its total in the same
                                ' time or date display format as its cells, scaled the same way as
                                ' in DoTimeDateCalculation.
                                thissum.Text = GetDisplayTime(TotalSum, TimeType.Seconds)

                            Case "minutes"

                                thissum.Text = GetDisplayTime(TotalSum * 60, TimeType.Minutes)

                            Case "hours"

                                thissum.Text = GetDisplayTime(TotalSum * 60, TimeType.Hours)

                        End Select
                        calculationdone = True
                    ElseIf calccol.IsDateCalc Then
                        Select Case calccol.Output 'else calc days decimal
                            Case "days"

                                thissum.Text = GetDisplayDate(TotalSum, Globals.DateType.Days)

                            Case "weeks"

                                thissum.Text = GetDisplayDate(TotalSum * 7, Globals.DateType.Weeks)

                            Case "months"

                                thissum.Text = GetDisplayDate(TotalSum * _daysinMonth, Globals.DateType.Months)

                            Case "years"

                                thissum.Text = GetDisplayDate(TotalSum * _daysinYear, Globals.DateType.Years)

                        End Select
                        calculationdone = True
                    End If
                End If
            End If

            If calculationdone = False Then
                ' Other columns show two decimals, so a total of 3.456 is shown as "3.46".
                thissum.Text = Format(TotalSum, "#0.00")
            End If
        End If


        ' When the control is collapsed, the total is reported only if _alwaysinclude is set.
        ' Otherwise an empty string is sent for the column letter, so column 1 reports as "A".
        If Visibility = Windows.Visibility.Collapsed Then
            If _alwaysinclude = True Then
                RaiseEvent SetSummary(ID, TotalSum.ToString, Nothing, Chr(column + 65 - 1), Nothing)
            Else
                RaiseEvent SetSummary(ID, "", Nothing, Chr(column + 65 - 1), Nothing)
            End If

        Else
            RaiseEvent SetSummary(ID, TotalSum.ToString, Nothing, Chr(column + 65 - 1), Nothing)
        End If


    End Sub

    ''' <summary>
    ''' Column 0 is skipped because totals start at data column 1.
    ''' </summary>
    Public Sub SumAllColumns()
        For J = 1 To GrdContent.ColumnDefinitions.Count - 1
            DoSumForColumnNo(J)
        Next

        Try
            ' When _calculation is set, DoCalculation runs for every numeric and currency input.
            ' Any exception is caught and ignored, so the totals written above are kept.
            If _calculation Then
                For Each li In GrdContent.Children
                    If TypeOf (li) Is RadMaskedNumericInput Or TypeOf (li) Is RadMaskedCurrencyInput Then
                        DoCalculation(li, Nothing)
                    End If
                Next
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub RemoveRow_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles RemoveRow.MouseLeftButtonUp
        ' Rows cannot be removed once the row count is down to the configured minimum, which
        ' counts a sum row if there is one.
        If GrdContent.RowDefinitions.Count = _noofMinRows Then
            MessageBox.Show("Removal of rows predefined is not allowed", "Row Deleting", MessageBoxButton.OK, MessageBoxImage.Stop)
            Exit Sub
        End If
        Dim row As Integer

        ' The last data row is the final row definition, or the one before it when a sum row sits
        ' at the bottom.
        row = GrdContent.RowDefinitions.Count - 1
        If SumRow = True Then
            row = row - 1
        End If

        Dim listingofcontrolsinrow As New List(Of Object)

        ' The controls are collected first and removed afterwards, because Children cannot be
        ' changed while it is being enumerated.
        For Each li In GrdContent.Children
            If CType(li, UIElement).GetValue(Grid.RowProperty).Equals(row) Then
                listingofcontrolsinrow.Add(li)
            End If
        Next

        For Each li In listingofcontrolsinrow
            GrdContent.Children.Remove(li)
        Next

        ' Controls in the row below are moved up to fill the gap, which moves the sum row's
        ' controls when there is one.
        For Each li In GrdContent.Children
            If CType(li, UIElement).GetValue(Grid.RowProperty).Equals(row + 1) Then
                CType(li, UIElement).SetValue(Grid.RowProperty, row)
            End If

        Next

        If SumRow = True Then
            ' Removes the row definition that the data row used. The sum row's definition stays at
            ' the end.
            GrdContent.RowDefinitions.RemoveAt(GrdContent.RowDefinitions.Count - 2)
        Else
            GrdContent.RowDefinitions.RemoveAt(GrdContent.RowDefinitions.Count - 1)

        End If

        ' Keeps _rows in step with the grid by dropping its last entry.
        _rows.RemoveAt(_rows.Count - 1)

        If SumRow = True Then
            'regenerate sumrow
            SumAllColumns()
        End If
    End Sub

    ''' <summary>
    ''' Limits a text box to the maximum length set for its column. A rule of 0 or less means no
    ''' limit.
    ''' </summary>
    Private Sub RuleTextChanged(sender As Object, e As TextChangedEventArgs)
        Dim thistextbox As TextBox = sender
        'check for column
        Dim lastcol As Integer = Grid.GetColumn(sender)

        ' Rules are matched to grid column - 1. SingleOrDefault throws if two rules share the same
        ' index.
        Dim rule = _ruleColumns.SingleOrDefault(Function(b) b.Index = lastcol - 1)

        If rule IsNot Nothing Then
            If rule.Rule > 0 Then
                If thistextbox.Text.Length > rule.Rule Then
                    Dim position As Integer = thistextbox.SelectionStart
                    ' Setting Text raises TextChanged again, but the length then equals the limit,
                    ' so the second call changes nothing. The caret position is restored
                    ' afterwards.
                    thistextbox.Text = thistextbox.Text.Substring(0, rule.Rule)
                    thistextbox.SelectionStart = position
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Runs the date and time calculations once for each picker on load, so result columns are
    ''' filled from the initial values without waiting for a user change.
    ''' </summary>
    Private Sub ConfigurableGrid_Loaded(sender As Object, e As RoutedEventArgs)
        For Each cont In GrdContent.Children

            If TypeOf (cont) Is RadDatePicker Then
                DoTimeDateCalculation(cont, Nothing)
            End If

            If TypeOf (cont) Is RadDateTimePicker Then
                DoTimeDateCalculation(cont, Nothing)
            End If

        Next
    End Sub
End Class
