' Builds the form's summary bookkeeping from its summary items and wires up the events that keep
' those summaries current. SetSummaryItems reads the expression of each SummaryNumber and
' SummaryText item. It records each referenced field as a Summary.References entry in a Summary
' appended to AllSummaries, and it collects the tags of the referenced fields. It then subscribes
' SetSummary, or SetDbSummary, to the SetSummary event of each referenced local control, and
' passes brace references that point to other forms to AssignSubCondition. Numeric summaries are
' also hooked to culture changes. Items, FormTreeView and AllSummaries are shared with the rest of
' the partial class.
Imports System.ComponentModel
Imports System.Text.RegularExpressions

Partial Public Class FormClass
    Implements INotifyPropertyChanged

#Region "Summaries Creations"

    ''' <summary>
    ''' Works in passes that depend on the first one: parse the summaries, attach handlers by tag,
    ''' resolve brace references, then hook culture changes. AllSummaries is appended to and never
    ''' cleared here, and the last loop walks every entry in it, not only those added by this call.
    ''' </summary>
    Public Sub SetSummaryItems()

        ' Distinct field tags, each the text before the first "_" of a reference, that the parsed
        ' summaries depend on; used later to find the controls whose events must be handled.
        Dim MyTags As New List(Of String)
        ' Brace references from all summaries, added only when the list's Contains does not
        ' already find them.
        Dim OtherReferences As New List(Of Summary.References)

        For Each MyObject In Items

            ' Only the two summary item types are parsed; other items matter here only as targets
            ' of references.
            If MyObject.ItemType = ItemClass.Type.SummaryNumber Or MyObject.ItemType = ItemClass.Type.SummaryText Then

                Dim MySummary As String = MyObject.Summary

                If MyObject.ItemType = ItemClass.Type.SummaryText Then

                    ' A text summary that embeds its own reference in brackets, for example "[S1]"
                    ' inside summary S1, is skipped and gets no Summary entry.
                    If MyObject.Summary.Contains("[" & MyObject.Ref & "]") Then
                        Continue For
                    End If


                Else
                    ' An operand names a field by its part before the first "_", so "AB+2" or
                    ' "X_A" does not refer to the summary "A", while "A" or "A_1" does.
                    If MyObject.Summary.Split(New Char() {"+"c, "-"c, "/"c, "*"c, "^"c, "("c, ")"c}).Any(Function(x) x.Split("_"c)(0).Trim() = MyObject.Ref) Then
                        Continue For
                    End If

                End If

                Dim MySumm As New Summary With {.Id = MyObject.ID, .Summary = MyObject.Summary, .ControlRef = MyObject.Ref}

                ' Brace tokens reference fields by ID: "{id}" on its own, "{Tag[id]}" with a form
                ' tag, or "{Tag[sub][id]}" with a sub-item ID.
                If MySumm.Summary.Contains("{") Then

                    Dim MyTempSumm As String = MySumm.Summary


                    While MyTempSumm.Contains("{")

                        ' Tokens are consumed from the end, between the last "{" and the last "}",
                        ' so for "{A[3]}+{7}" the first pass takes "{7}" and the second takes
                        ' "{A[3]}".
                        Dim PosOpen As Integer = MyTempSumm.LastIndexOf("{")
                        Dim PosClose As Integer = MyTempSumm.LastIndexOf("}")
                        Dim MyFormTagRef As String = MyTempSumm.Substring(PosOpen, PosClose - PosOpen + 1)

                        ' PosOpenBrack cannot be 0 because the token starts with "{"; a positive
                        ' value means a bracketed item ID, and -1 means a bare "{id}".
                        Dim PosOpenBrack As Integer = MyFormTagRef.LastIndexOf("[")
                        Dim MyFormTag As String
                        Dim MySubId As Integer
                        If PosOpenBrack > 0 Then
                            MyFormTag = MyFormTagRef.Substring(0, PosOpenBrack)
                            MyFormTag = MyFormTag.Replace("{", "")
                            ' For "{Tag[3][7]}" the text before the last bracket is "Tag[3]", so
                            ' MySubId becomes 3 while FormTag keeps "Tag[3]"; the implicit
                            ' String-to-Integer conversion throws if that text is not numeric.
                            If MyFormTag.Contains("[") Then
                                Dim lastBracketPos = MyFormTag.LastIndexOf("[")
                                Dim FromLastBracket = MyFormTag.Substring(lastBracketPos + 1)
                                MySubId = FromLastBracket.Split("]")(0)
                            Else
                                ' With a single bracket, as in "{5[7]}", the tag itself becomes
                                ' MySubId (5). A tag that is not numeric leaves MySubId at 0.
                                Integer.TryParse(MyFormTag, MySubId)
                            End If


                            ' The item ID is the text after the last "[" up to the next "]", for
                            ' example "7" in both "{5[7]}" and "{Tag[3][7]}", and it stays a
                            ' string.
                            Dim MyItemId As String = MyFormTagRef.Substring(PosOpenBrack + 1).Split("]")(0)

                            MySumm.Refs.Add(New Summary.References With {.SubformItem = True, .FormTag = MyFormTag, .SubId = MySubId, .id = MyItemId})
                        Else
                            If PosOpenBrack = -1 Then
                                Dim MyItemId As String = MyFormTagRef.Replace("{", "").Replace("}", "")

                                MySumm.Refs.Add(New Summary.References With {.SubformItem = True, .FormTag = "", .SubId = 0, .id = MyItemId})

                            End If

                        End If

                        ' Replace removes every occurrence of the token, so a repeated token is
                        ' recorded once, and the loop ends when no "{" remains.
                        MyTempSumm = MyTempSumm.Replace(MyFormTagRef, "")

                    End While

                    For Each sX In MySumm.Refs
                        If Not OtherReferences.Contains(sX) Then
                            OtherReferences.Add(sX)
                        End If

                    Next

                End If

                ' Brace tokens are stripped from the working copy so the numeric operand parsing
                ' below does not see them; the rebuilt pattern matches the original token because
                ' FormTag kept any inner "[sub]".
                For Each MyRef In MySumm.Refs

                    If Not MyRef.Ref Is Nothing Then
                        MySummary = MySummary.Replace(MyRef.Ref, "")
                    ElseIf MyRef.SubformItem Then
                        MySummary = MySummary.Replace("{" & MyRef.FormTag & "[" & MyRef.id & "]" & "}", "")
                        If MyRef.FormTag = "" Then
                            MySummary = MySummary.Replace("{" & MyRef.id & "}", "")
                        End If
                    End If

                Next


                If MyObject.ItemType = ItemClass.Type.SummaryNumber Then

                    MySumm.MyType = Summary.Type.Numeric

                    ' Splitting on operators yields operands such as "A_1", literals such as "2",
                    ' and empty pieces where separators meet; for example "(A+B)" begins with an
                    ' empty piece. Spaces are not trimmed.
                    Dim MyFormulaItems() As String = MySummary.Split(New Char() {"+"c, "-"c, "/"c, "*"c, "^"c, "("c, ")"c})

                    If MyFormulaItems.Length > 0 Then

                        For i = 0 To MyFormulaItems.Length - 1

                            ' A piece that fails, such as "A_", whose empty second part makes
                            ' First throw, is skipped without a reference.
                            Try
                                Dim MyReferences As String() = MyFormulaItems(i).Split("_")

                                If String.IsNullOrEmpty(MyReferences(0)) Then
                                    Continue For
                                End If

                                ' Three parts keep the last character of the first two parts and
                                ' the first character of the third, so "AB_CD_EF" becomes "B_D_E".
                                ' Two parts keep "A_12" whole when IsNumeric accepts the first
                                ' character of the second part; otherwise "A_xy" becomes "A_x". A
                                ' single part is kept unless its first character is numeric, which
                                ' drops literals such as "2".
                                If MyReferences.Count = 3 Then

                                    MySumm.Refs.Add(New Summary.References With {.Ref = MyReferences(0).Last & "_" & MyReferences(1).Last & "_" & MyReferences(2).First})

                                ElseIf MyReferences.Count = 2 Then

                                    If IsNumeric(MyReferences(1).First) Then
                                        MySumm.Refs.Add(New Summary.References With {.Ref = MyReferences(0) & "_" & MyReferences(1)})
                                    Else
                                        MySumm.Refs.Add(New Summary.References With {.Ref = MyReferences(0) & "_" & MyReferences(1).First})
                                    End If
                                ElseIf Not IsNumeric(MyReferences(0).First) Then
                                    MySumm.Refs.Add(New Summary.References With {.Ref = MyReferences(0)})
                                End If

                            Catch ex As Exception

                            End Try

                        Next

                    End If

                Else
                    MySumm.MyType = Summary.Type.Text
                    ' The lazy lookaround pattern captures the text inside each "[...]", for
                    ' example "A_1" from "Total [A_1]". It runs on the unstripped summary, so
                    ' "{5[7]}" also yields "7", which the numeric first-character check then
                    ' drops.
                    Dim myMatches As MatchCollection = Regex.Matches(MyObject.Summary, "(?<=\[)(.*?)(?=\])")

                    For Each MyMatch In myMatches

                        If MyMatch.Groups.Count > 1 Then

                            ' Group 1 is the only capturing group, so this runs once per match,
                            ' applying the same three operand shapes as the numeric branch.
                            For y = 1 To MyMatch.Groups.Count - 1
                                Try
                                    Dim MyReferences As String() = MyMatch.Groups(y).Value.Replace("[", "").Replace("]", "").Split("_")


                                    If MyReferences.Count = 3 Then

                                        MySumm.Refs.Add(New Summary.References With {.Ref = MyReferences(0).Last & "_" & MyReferences(1).Last & "_" & MyReferences(2).First})

                                    ElseIf MyReferences.Count = 2 Then

                                        If IsNumeric(MyReferences(1).First) Then
                                            MySumm.Refs.Add(New Summary.References With {.Ref = MyReferences(0) & "_" & MyReferences(1)})
                                        Else
                                            MySumm.Refs.Add(New Summary.References With {.Ref = MyReferences(0) & "_" & MyReferences(1).First})
                                        End If
                                    ElseIf Not IsNumeric(MyReferences(0).First) Then
                                        MySumm.Refs.Add(New Summary.References With {.Ref = MyReferences(0)})
                                    End If

                                Catch ex As Exception

                                End Try

                            Next

                        End If

                    Next
                End If


                ' Only references whose Ref is set add tags, so "A_1" and "A_x" both add "A", and
                ' only once.
                For Each references In MySumm.Refs

                    If Not references.Ref Is Nothing Then
                        If references.Ref.Contains("_") Then

                            If Not MyTags.Contains(references.Ref.Split("_").First) Then

                                Dim refs As String() = references.Ref.Split("_")

                                MyTags.Add(refs.First)

                            End If

                        Else

                            If Not MyTags.Contains(references.Ref) Then

                                MyTags.Add(references.Ref)

                            End If


                        End If
                    End If

                Next

                AllSummaries.Add(MySumm)
            End If
        Next

        For Each MyTag In MyTags
            Dim MyNewTag = MyTag
            ' SingleOrDefault throws if two items share the Ref. A tag with no matching item, or
            ' an item of a type not listed below, gets no handler.
            Dim MyParent = Items.Where(Function(x) x.Ref = MyNewTag).SingleOrDefault
            If Not MyParent Is Nothing Then

                If MyParent.ItemType = ItemClass.Type.Currency Then
                    AddHandler DirectCast(MyParent.ItemOption, Currency).SetSummary, AddressOf SetSummary
                ElseIf MyParent.ItemType = ItemClass.Type.Numeric Then
                    AddHandler DirectCast(MyParent.ItemOption, NumericControl).SetSummary, AddressOf SetSummary
                ElseIf MyParent.ItemType = ItemClass.Type.Input Then
                    AddHandler DirectCast(MyParent.ItemOption, TextInput).SetSummary, AddressOf SetSummary
                ElseIf MyParent.ItemType = ItemClass.Type.TextArea Then
                    AddHandler DirectCast(MyParent.ItemOption, TextArea).SetSummary, AddressOf SetSummary
                ElseIf MyParent.ItemType = ItemClass.Type.Calculator Then
                    AddHandler DirectCast(MyParent.ItemOption, CalculatorItem).SetSummary, AddressOf SetSummary
                ElseIf MyParent.ItemType = ItemClass.Type.ConfigurableGrid Then
                    AddHandler DirectCast(MyParent.ItemOption, ConfigurableGrid).SetSummary, AddressOf SetSummary
                ElseIf MyParent.ItemType = ItemClass.Type.VerticalGrid Then
                    AddHandler DirectCast(MyParent.ItemOption, VerticalGrid).SetSummary, AddressOf SetSummary
                ElseIf MyParent.ItemType = ItemClass.Type.LookUpDropDown Then
                    AddHandler DirectCast(MyParent.ItemOption, LookUpDropDown).SetSummary, AddressOf SetSummary
                ElseIf MyParent.ItemType = ItemClass.Type.Address Then
                    AddHandler DirectCast(MyParent.ItemOption, Address).SetSummary, AddressOf SetSummary
                ElseIf MyParent.ItemType = ItemClass.Type.DateGroup Then
                    AddHandler DirectCast(MyParent.ItemOption, DateGroup).SetSummary, AddressOf SetSummary
                ElseIf MyParent.ItemType = ItemClass.Type.DateTime Then
                    AddHandler DirectCast(MyParent.ItemOption, DateTimeItem).SetSummary, AddressOf SetSummary
                ElseIf MyParent.ItemType = ItemClass.Type.Time Then
                    AddHandler DirectCast(MyParent.ItemOption, TimeControl).SetSummary, AddressOf SetSummary
                ElseIf MyParent.ItemType = ItemClass.Type.RadioGroup Then
                    AddHandler DirectCast(MyParent.ItemOption, RadioGroup).SetSummary, AddressOf SetSummary
                ElseIf MyParent.ItemType = ItemClass.Type.SelectGroup Then
                    AddHandler DirectCast(MyParent.ItemOption, SelectionItem).SetSummary, AddressOf SetSummary
                ElseIf MyParent.ItemType = ItemClass.Type.SummaryNumber Then
                    AddHandler DirectCast(MyParent.ItemOption, SummaryNumber).SetSummary, AddressOf SetSummary
                ElseIf MyParent.ItemType = ItemClass.Type.DatabaseItem Then
                    ' Database items are the only ones routed to SetDbSummary instead of
                    ' SetSummary.
                    AddHandler DirectCast(MyParent.ItemOption, DatabaseItem).SetSummary, AddressOf SetDbSummary
                ElseIf MyParent.ItemType = ItemClass.Type.MultiSelect Then
                    AddHandler DirectCast(MyParent.ItemOption, MultiSelectDropdown).SetSummary, AddressOf SetSummary
                End If
            End If
        Next

        For Each MyRef In OtherReferences

            Dim NewRef = MyRef

            ' When the FormTag matches a tagged form in FormTreeView, the ID is looked up among
            ' that form's items; otherwise it is resolved against this form's own Items. Plain
            ' "{id}" references carry an empty FormTag.
            Dim MyParentForm As FormClass = FormTreeView.Where(Function(y) Not y.FormTag Is Nothing).Where(Function(x) x.FormTag = NewRef.FormTag).SingleOrDefault
            Dim MyParentField As Object

            If Not MyParentForm Is Nothing Then

                MyParentField = MyParentForm.Items.Where(Function(x) x.ID = NewRef.Id).SingleOrDefault

            Else
                MyParentField = Items.Where(Function(x) x.ID = NewRef.Id).SingleOrDefault

            End If

            If Not MyParentField Is Nothing Then

                ' For a subform field, SubId selects the item inside the subform's own form
                ' definition, so "{Tag[3][7]}", where field 7 is a subform, resolves item 3 inside
                ' it.
                If MyParentField.ItemType = ItemClass.Type.Subform Then
                    Dim MySubform = DirectCast(MyParentField.ItemOption, SubFormItem)

                    Dim ItemWithSub = MySubform.NewForm.FormDetails.Items.Where(Function(x) x.ID = NewRef.SubId).SingleOrDefault

                    If Not ItemWithSub Is Nothing Then
                        AssignSubCondition(ItemWithSub)
                    End If

                Else
                    If Not MyParentField Is Nothing Then
                        AssignSubCondition(MyParentField)
                    End If


                End If

            End If

        Next

        ' Hooks culture-change handling for each numeric summary in AllSummaries, including
        ' entries from earlier calls; summaries whose item is not found in Items are skipped.
        For Each summ In AllSummaries

            Dim SummaryItem = Items.Where(Function(x) x.ID = summ.Id).SingleOrDefault

            If Not SummaryItem Is Nothing AndAlso SummaryItem.ItemType = ItemClass.Type.SummaryNumber Then
                AddHandler DirectCast(SummaryItem.ItemOption, SummaryNumber).SetSummaryFromCultureChange, AddressOf SetSummaryFromCultureChange
            End If

        Next

    End Sub
#End Region

End Class
