' Routes value changes from form items into this form's summary controls. AssignSubCondition
' subscribes each supported control's SetSummary event to SetSubSummary, or to SetDbSummary for
' database items. Those handlers and SetSummary find the Summary references in AllSummaries that
' point at the changed item, store the new value on the reference and pass it to SetSummaryValue.
' SetSummaryValue finds the summary's own control in Items by ControlRef, applies a currency
' conversion when needed, and writes the summary's Output into a SummaryNumber or SummaryText
' control. References to items on other forms are resolved through FormTreeView by matching
' FormTag.
Imports CalculatorFunctionsLib
Imports System.Windows
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports NCalc
Imports System.Utilities

Partial Public Class FormClass

    ''' <summary>
    ''' Common Sub function to link all summaries from subforms to the main form summary
    ''' </summary>
    ''' <param name="item"></param>
    Private Sub AssignSubCondition(item As Object)

        ' ItemOption is cast to the concrete control type named by ItemType, so the two must agree
        ' or DirectCast throws. Item types not listed here get no handler and never push values
        ' into summaries.
        If item.ItemType = ItemClass.Type.Currency Then

            AddHandler DirectCast(item.ItemOption, Currency).SetSummary, AddressOf SetSubSummary
        ElseIf item.ItemType = ItemClass.Type.Numeric Then
            AddHandler DirectCast(item.ItemOption, NumericControl).SetSummary, AddressOf SetSubSummary
        ElseIf item.ItemType = ItemClass.Type.Input Then
            AddHandler DirectCast(item.ItemOption, TextInput).SetSummary, AddressOf SetSubSummary
        ElseIf item.ItemType = ItemClass.Type.TextArea Then
            AddHandler DirectCast(item.ItemOption, TextArea).SetSummary, AddressOf SetSubSummary
        ElseIf item.ItemType = ItemClass.Type.Calculator Then
            AddHandler DirectCast(item.ItemOption, CalculatorItem).SetSummary, AddressOf SetSubSummary
        ElseIf item.ItemType = ItemClass.Type.ConfigurableGrid Then
            AddHandler DirectCast(item.ItemOption, ConfigurableGrid).SetSummary, AddressOf SetSubSummary
        ElseIf item.ItemType = ItemClass.Type.VerticalGrid Then
            AddHandler DirectCast(item.ItemOption, VerticalGrid).SetSummary, AddressOf SetSubSummary
        ElseIf item.ItemType = ItemClass.Type.LookUpDropDown Then
            AddHandler DirectCast(item.ItemOption, LookUpDropDown).SetSummary, AddressOf SetSubSummary
        ElseIf item.ItemType = ItemClass.Type.Address Then
            AddHandler DirectCast(item.ItemOption, Address).SetSummary, AddressOf SetSubSummary
        ElseIf item.ItemType = ItemClass.Type.DateGroup Then
            AddHandler DirectCast(item.ItemOption, DateGroup).SetSummary, AddressOf SetSubSummary
        ElseIf item.ItemType = ItemClass.Type.DateTime Then
            AddHandler DirectCast(item.ItemOption, DateTimeItem).SetSummary, AddressOf SetSubSummary
        ElseIf item.ItemType = ItemClass.Type.Time Then
            AddHandler DirectCast(item.ItemOption, TimeControl).SetSummary, AddressOf SetSubSummary
        ElseIf item.ItemType = ItemClass.Type.RadioGroup Then
            AddHandler DirectCast(item.ItemOption, RadioGroup).SetSummary, AddressOf SetSubSummary
        ElseIf item.ItemType = ItemClass.Type.SelectGroup Then
            AddHandler DirectCast(item.ItemOption, SelectionItem).SetSummary, AddressOf SetSubSummary
        ElseIf item.ItemType = ItemClass.Type.SummaryNumber Then
            AddHandler DirectCast(item.ItemOption, SummaryNumber).SetSummary, AddressOf SetSubSummary
        ElseIf item.ItemType = ItemClass.Type.DatabaseItem Then
            ' Database items raise a whole row rather than a string, so they go to SetDbSummary
            ' instead of SetSubSummary.
            AddHandler DirectCast(item.ItemOption, DatabaseItem).SetSummary, AddressOf SetDbSummary
        ElseIf item.ItemType = ItemClass.Type.MultiSelect Then
            AddHandler DirectCast(item.ItemOption, MultiSelectDropdown).SetSummary, AddressOf SetSubSummary
        End If
    End Sub

    ''' <summary>
    ''' To set summary values on the main form
    ''' </summary>
    ''' <param name="itemId"></param>
    ''' <param name="value"></param>
    ''' <param name="subFormTagID"></param>
    ''' <param name="subId"></param>
    Private Sub SetSubSummary(itemId As Integer, value As String, Optional subFormTagID As String = Nothing, Optional subId As String = Nothing, Optional cellRow As String = Nothing)
        ' Normalised to an empty string so a missing subform tag is never Nothing.
        If subFormTagID Is Nothing Then subFormTagID = ""

        For Each s As Summary In AllSummaries
            ' Only references flagged as subform items are matched here, by item ID alone.
            ' SingleOrDefault throws if one summary holds two such references with the same ID.
            Dim RefObj = s.Refs.Where(Function(x) x.SubformItem = True AndAlso x.Id = itemId).SingleOrDefault

            If RefObj IsNot Nothing Then
                ' The form that owns the referenced item is found by FormTag in FormTreeView. If
                ' no form carries that tag, the item is looked up in this form's own Items
                ' instead.
                Dim oMainForm = FormTreeView.Where(Function(y As FormClass) y.FormTag IsNot Nothing).Where(Function(formobj) formobj.FormTag = RefObj.FormTag).SingleOrDefault
                Dim currCtrl

                If Not oMainForm Is Nothing Then
                    currCtrl = oMainForm.Items.Where(Function(item) item.ID = RefObj.Id).SingleOrDefault
                Else
                    currCtrl = Items.Where(Function(xItem) xItem.ID = RefObj.Id).SingleOrDefault
                End If

                If currCtrl IsNot Nothing Then
                    ' An empty FormTag is assigned so the Equals comparison below cannot run
                    ' against Nothing.
                    If currCtrl.FormTag() Is Nothing Then currCtrl.FormTag = ""

                    ' The value is accepted when the reference's FormTag matches either this form
                    ' or the control's own form. Both branches then store it on the reference and
                    ' refresh the summary display.
                    If FormTag.Equals(RefObj.FormTag) AndAlso RefObj.Id = currCtrl.ID Then
                        RefObj.Value = value
                        SetSummaryValue(currCtrl, s, RefObj, value)
                    ElseIf RefObj.FormTag.Equals(currCtrl.FormTag()) AndAlso RefObj.Id = currCtrl.ID Then
                        RefObj.Value = value
                        SetSummaryValue(currCtrl, s, RefObj, value)
                    End If
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Sets the summmary value on the database item
    ''' </summary>
    ''' <param name="itemId">Database item ID</param>
    ''' <param name="value">Database item row data</param>
    Private Sub SetDbSummary(itemId As Integer, value As FormsManagerServiceConnector.FormsManagerSvc.RowClass)

        ' Only database controls on this form are considered, matched by the raised item ID.
        Dim DbControl = Items.Where(Function(xItem) xItem.ID = itemId).SingleOrDefault

        If DbControl IsNot Nothing Then
            For Each s As Summary In AllSummaries
                For Each RefDbObj In s.Refs

                    If RefDbObj.Ref IsNot Nothing Then
                        ' The split is limited to two parts, so only the first "_" separates the
                        ' control Ref from the column name. For example, "Db1_Unit_Price" gives
                        ' "Db1" and "Unit_Price".
                        Dim RefRowSplit As String() = RefDbObj.Ref.Split(New Char() {"_"c}, 2)
                        If RefRowSplit(0).Equals(DbControl.Ref) Then
                            If RefRowSplit.Length > 1 Then
                                ' The column part must name a header in the control's table data.
                                ' Otherwise the reference is skipped.
                                Dim DbColObj = DirectCast(DbControl.ItemOption, DatabaseItem).dataTableData.DataTableHeaders.Where(Function(ColHeader) ColHeader.ColumnHeader = RefRowSplit(1)).SingleOrDefault

                                ' Hidden columns are ignored, except the "Stro_Row_ID" column,
                                ' which is always taken.
                                If DbColObj IsNot Nothing AndAlso (DbColObj.ColumnVisible Or DbColObj.ColumnHeader = "Stro_Row_ID") Then
                                    ' The cell whose ColumnName equals the header is read from the
                                    ' raised row, and its value becomes the reference value.
                                    Dim DbColValue = value.ColumnData.Where(Function(y) y.ColumnName = DbColObj.ColumnHeader).SingleOrDefault
                                    RefDbObj.Value = DbColValue.ColumnValue
                                    SetSummaryValue(DbControl, s, RefDbObj, DbColValue.ColumnValue)
                                End If
                            End If
                        End If
                    End If
                Next
            Next
        End If
    End Sub

    Private Sub SetSummary(itemId As Integer, value As String, Optional subFormTagID As String = Nothing, Optional subId As String = Nothing, Optional cellRow As String = Nothing)
        ' SetSummary handles an item on this form, found by ID. Matching below works on Ref
        ' strings built from the item's Ref plus optional subId and cellRow suffixes.
        Dim currCtrl = Items.Where(Function(xItem) xItem.ID = itemId).SingleOrDefault
        If currCtrl IsNot Nothing Then

            For Each s As Summary In AllSummaries
                For Each RefObj In s.Refs
                    If RefObj.Ref IsNot Nothing Then
                        ' For a lookup dropdown, a Ref with "_" is read as key_index, where the
                        ' part after the last "_" picks one "/"-separated field out of the value.
                        If currCtrl.ItemType = ItemClass.Type.LookUpDropDown AndAlso RefObj.Ref.Contains("_") Then
                            Dim recExtRefString As List(Of String) = value.Split("/").ToList
                            Dim RefRowSplit As String() = RefObj.Ref.Split("_")
                            ' Only the part before the last "_" of the reference is compared with
                            ' the control Ref plus any subform and row suffixes.
                            If RefObj.Ref.Substring(0, RefObj.Ref.LastIndexOf("_")).Equals(currCtrl.Ref & If(Not String.IsNullOrEmpty(subId), "_" & subId, "") & If(Not String.IsNullOrEmpty(cellRow), "_" & cellRow, "")) Then
                                ' Example: Ref "Look1_2", control Ref "Look1", value "A/B/C" gives
                                ' index 2, which is below 3, so the reference gets "C". A value
                                ' without "/" or an index past the end gives "". The whole value
                                ' is still passed to SetSummaryValue.
                                If recExtRefString.Count > 1 AndAlso Convert.ToInt16(RefRowSplit.Last) < recExtRefString.Count Then
                                    RefObj.Value = recExtRefString(Convert.ToInt16(RefRowSplit.Last))
                                Else
                                    RefObj.Value = ""
                                End If
                                SetSummaryValue(currCtrl, s, RefObj, value)
                                ' Exit For leaves only the reference loop, so the item can still
                                ' feed later summaries in AllSummaries.
                                Exit For
                            End If
                        End If

                        ' An exact Ref match takes the value as it is. With subId "S1" and cellRow
                        ' "3", control Ref "Amt" matches only "Amt_S1_3".
                        If RefObj.Ref.Equals(currCtrl.Ref & If(Not String.IsNullOrEmpty(subId), "_" & subId, "") & If(Not String.IsNullOrEmpty(cellRow), "_" & cellRow, "")) Then
                            RefObj.Value = value
                            SetSummaryValue(currCtrl, s, RefObj, value)
                            Exit For
                        End If

                    ElseIf RefObj.SubformItem AndAlso RefObj.Id = itemId Then
                        ' References without a Ref are matched like in SetSubSummary. Their value
                        ' is read from the referenced control's Output, not from the raised value.
                        Dim oMainForm = FormTreeView.Where(Function(y As FormClass) y.FormTag IsNot Nothing).Where(Function(formobj) formobj.FormTag = RefObj.FormTag).SingleOrDefault
                        Dim currCtrlObj
                        If Not oMainForm Is Nothing Then
                            currCtrlObj = oMainForm.Items.Where(Function(item) item.ID = RefObj.Id).SingleOrDefault
                        Else
                            currCtrlObj = Items.Where(Function(xItem) xItem.ID = RefObj.Id).SingleOrDefault
                        End If

                        If currCtrlObj IsNot Nothing Then
                            Dim currCtrl2 As ItemClass = currCtrlObj
                            If currCtrl2.FormTag() Is Nothing Then currCtrl2.FormTag = ""
                            If FormTag.Equals(RefObj.FormTag) AndAlso RefObj.Id = currCtrl2.ID Then
                                If currCtrl2 IsNot Nothing AndAlso currCtrl2.Output IsNot Nothing Then
                                    If currCtrl2.Output.value IsNot Nothing Then
                                        ' For currency and summary numbers, only the text before
                                        ' the first ":" of the output is kept.
                                        If currCtrl2.ItemType = ItemClass.Type.Currency Or currCtrl2.ItemType = ItemClass.Type.SummaryNumber Then
                                            RefObj.Value = currCtrl2.Output.value.ToString.Split(":")(0)
                                        ElseIf currCtrl2.ItemType = ItemClass.Type.Calculator Then
                                            ' Calculator output is a JSON object. The first
                                            ' property whose key contains "[Row Name_Result]"
                                            ' supplies the value, and if none matches the
                                            ' reference keeps its old value.
                                            Dim dataItems As JObject = currCtrl2.Output.value
                                            For Each outputObj In dataItems
                                                If outputObj.Key.Contains("[Row Name_Result]") Then
                                                    RefObj.Value = outputObj.Value
                                                    Exit For
                                                End If
                                            Next
                                        Else
                                            RefObj.Value = currCtrl2.Output.value.ToString
                                        End If
                                    Else
                                        ' With a null output value, the reference gets that null
                                        ' value rather than an empty string.
                                        RefObj.Value = currCtrl2.Output.value
                                    End If
                                Else
                                    RefObj.Value = ""
                                End If
                                ' This branch passes the control found by itemId on this form, not
                                ' the referenced control, as the source for currency conversion.
                                SetSummaryValue(currCtrl, s, RefObj, value)
                                Exit For
                            ElseIf RefObj.FormTag.Equals(currCtrl2.FormTag()) AndAlso RefObj.Id = currCtrl2.ID Then
                                If currCtrl2 IsNot Nothing AndAlso currCtrl2.Output IsNot Nothing Then
                                    If currCtrl2.Output.value IsNot Nothing Then
                                        If currCtrl2.ItemType = ItemClass.Type.Currency Or currCtrl2.ItemType = ItemClass.Type.SummaryNumber Then
                                            RefObj.Value = currCtrl2.Output.value.ToString.Split(":")(0)
                                        Else
                                            RefObj.Value = currCtrl2.Output.value.ToString
                                        End If
                                    Else
                                        RefObj.Value = currCtrl2.Output.value
                                    End If
                                Else
                                    RefObj.Value = ""
                                End If
                                SetSummaryValue(currCtrl2, s, RefObj, value)
                                Exit For
                            End If
                        End If
                    End If
                Next
            Next
        End If
    End Sub

    Private Sub SetSummaryValue(currControl As ItemClass, summary As Summary, ref As Summary.References, value As String)

        Dim sObj As Summary = summary
        ' The summary display control must be on this form, found by the summary's ControlRef.
        Dim SummaryControl = Items.Where(Function(xItem) xItem.Ref = sObj.ControlRef).SingleOrDefault

        If SummaryControl IsNot Nothing Then
            ' Currency conversion runs only for numeric summaries whose culture selector is
            ' visible, fed by a currency control, with both cultures selected.
            If sObj.MyType = Summary.Type.Numeric Then
                If DirectCast(SummaryControl.ItemOption, SummaryNumber).CultureSelection.Visibility = Visibility.Visible Then
                    If currControl.ItemType = ItemClass.Type.Currency Then
                        Dim getFromCurrency As FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyListDetails = Nothing
                        Dim getToCurrency As FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyListDetails = Nothing

                        If DirectCast(currControl.ItemOption, Currency).CultureSelection.SelectedItem IsNot Nothing Then
                            getFromCurrency = DirectCast(currControl.ItemOption, Currency).CultureSelection.SelectedItem

                            If DirectCast(SummaryControl.ItemOption, SummaryNumber).CultureSelection.SelectedItem IsNot Nothing Then
                                getToCurrency = DirectCast(SummaryControl.ItemOption, SummaryNumber).CultureSelection.SelectedItem

                                ' Rates come from the stored currency list when it has entries,
                                ' matched by Code; otherwise the rates on the selected items
                                ' are used as they are.
                                If ExistingCurrencyDetails IsNot Nothing AndAlso ExistingCurrencyDetails.Count > 0 Then
                                    ' When the stored currency list has entries, the rates are
                                    ' taken from it by Code. Otherwise the selected items' own
                                    ' rates are used.
                                    getFromCurrency = ExistingCurrencyDetails.Where(Function(item) item.Code = getFromCurrency.Code).FirstOrDefault
                                    getToCurrency = ExistingCurrencyDetails.Where(Function(item) item.Code = getToCurrency.Code).FirstOrDefault
                                End If

                                ' Empty or non-numeric input is treated as 0 before the
                                ' arithmetic.
                                If String.IsNullOrEmpty(value) Or Not IsNumeric(value) Then value = "0"

                                ' The reference value becomes value × target rate ÷ source rate.
                                ' For example, 100 with source rate 2 and target rate 3 gives 150.
                                ' It is written to ref.Value before the summary's Output is read
                                ' below.
                                ref.Value = (value * getToCurrency.Rate) / getFromCurrency.Rate
                            End If
                        End If
                    End If
                End If

                ' Runs for every numeric summary, converted or not.
                If DirectCast(SummaryControl.ItemOption, SummaryNumber) IsNot Nothing Then
                    ' Val reads only the leading number of Output, giving 0 when there is none.
                    ' UpdateCalc runs after the value and tooltip text are set.
                    DirectCast(SummaryControl.ItemOption, SummaryNumber).TxtContent.Value = Val(sObj.Output)
                    DirectCast(SummaryControl.ItemOption, SummaryNumber).MyToolTip.txtSymmaryVal.Text = sObj.SummaryValues
                    DirectCast(SummaryControl.ItemOption, SummaryNumber).UpdateCalc()
                End If
            Else
                ' Any non-numeric summary type is shown as plain text in a SummaryText control.
                If DirectCast(SummaryControl.ItemOption, SummaryText) IsNot Nothing Then
                    DirectCast(SummaryControl.ItemOption, SummaryText).TxtContent.Text = sObj.Output
                End If
            End If
        End If
    End Sub
End Class
