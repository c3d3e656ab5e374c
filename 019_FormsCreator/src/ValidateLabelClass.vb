' Collects the caption text of recognised form controls from two StackPanels, scanning one with
' GetOldControls and the other with GetNewControls and returning the captions as two separate
' lists. Each method walks the panel's direct children in order and matches each child's exact
' runtime type against a fixed set of control classes. It then casts the child and appends its
' Label.Text to a list held in a field. The two lists belong to the instance and are never
' cleared, so one call per method on a fresh instance yields exactly one panel's captions.
Imports System.Windows.Controls

Public Class ValidateLabelClass
    ''' <summary>
    ''' Both lists are created once with the instance and only ever appended to. Each method returns
    ''' its field itself rather than a copy, so a later call also grows a list the caller already
    ''' holds.
    ''' </summary>
    Private oldCaptions As New List(Of String), newCaptions As New List(Of String)
    ''' <summary>
    ''' Only direct children of mwSP1 are read, and controls nested inside another panel within it
    ''' are not reached. A panel holding a TextBoxControl, a plain TextBlock and a
    ''' NumericFieldControl yields two captions, in that child order.
    ''' </summary>
    Public Function GetOldControls(ByVal mwSP1 As StackPanel) As List(Of String)
        ' Children yields Object, so each element's type is read at run time, and every cast only
        ' follows a matching type test, which means the cast cannot fail.
        For Each child In mwSP1.Children
            ' The comparison is on the exact runtime type, so a class derived from one of these
            ' controls fails every test and is skipped. A child whose type appears in no branch
            ' adds nothing, which is why the result can be shorter than Children.Count.
            If child.GetType() = GetType(TextBoxControl) Then
                Dim t As TextBoxControl = CType(child, TextBoxControl)
                ' Captions are stored as they are: empty or repeated labels each take their own
                ' entry and are not filtered here.
                oldCaptions.Add(t.Label.Text)

            ElseIf child.GetType() = GetType(TextAreaControl) Then
                Dim t As TextAreaControl = CType(child, TextAreaControl)
                oldCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(AddressControl) Then
                Dim t As AddressControl = CType(child, AddressControl)
                oldCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(SelectionBoxControl) Then
                Dim t As SelectionBoxControl = CType(child, SelectionBoxControl)
                oldCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(CheckBoxGroupControl) Then
                Dim t As CheckBoxGroupControl = CType(child, CheckBoxGroupControl)
                oldCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(RadioGroupControl) Then
                Dim t As RadioGroupControl = CType(child, RadioGroupControl)
                oldCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(DateGroupControl) Then
                Dim t As DateGroupControl = CType(child, DateGroupControl)
                oldCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(PasswordControl) Then
                Dim t As PasswordControl = CType(child, PasswordControl)
                oldCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(CaptureImageControl) Then
                Dim t As CaptureImageControl = CType(child, CaptureImageControl)
                oldCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(EditableImageControl) Then
                Dim t As EditableImageControl = CType(child, EditableImageControl)
                oldCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(DocusignControl) Then
                Dim t As DocusignControl = CType(child, DocusignControl)
                oldCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(SketchControl) Then
                Dim t As SketchControl = CType(child, SketchControl)
                oldCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(VideoControl) Then
                Dim t As VideoControl = CType(child, VideoControl)
                oldCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(AudioControl) Then
                Dim t As AudioControl = CType(child, AudioControl)
                oldCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(CalculatorControl) Then
                Dim t As CalculatorControl = CType(child, CalculatorControl)
                oldCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(NumericFieldControl) Then
                Dim t As NumericFieldControl = CType(child, NumericFieldControl)
                oldCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(DisplayTextAreaControl) Then
                Dim t As DisplayTextAreaControl = CType(child, DisplayTextAreaControl)
                oldCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(CurrencyFieldControl) Then
                Dim t As CurrencyFieldControl = CType(child, CurrencyFieldControl)
                oldCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(AdvancedDrawingControl) Then
                Dim t As AdvancedDrawingControl = CType(child, AdvancedDrawingControl)
                oldCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(AdditionalPhotoControl) Then
                Dim t As AdditionalPhotoControl = CType(child, AdditionalPhotoControl)
                oldCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(LookupDropdownControl) Then
                Dim t As LookupDropdownControl = CType(child, LookupDropdownControl)
                oldCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(ConfigrableGridControl) Then
                Dim t As ConfigrableGridControl = CType(child, ConfigrableGridControl)
                oldCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(SubmitButtonControl) Then
                Dim t As SubmitButtonControl = CType(child, SubmitButtonControl)
                oldCaptions.Add(t.Label.Text)
            End If
        Next
        ' The field itself is returned, so calling this twice on the same panel lists every
        ' caption twice.
        Return oldCaptions
    End Function
    'newly arrayed controls

    Public Function GetNewControls(ByVal mwSP2 As StackPanel) As List(Of String)
        ' Uses the same type checks and order as GetOldControls but writes to newCaptions. Keep the
        ' two branch lists in step so captions from the old and new panels are gathered by the
        ' same rules.
        For Each child In mwSP2.Children
            ' Branch order does not change the result, because an exact type can satisfy only one
            ' test. The order only decides how many comparisons a type near the end of the chain
            ' costs.
            If child.GetType() = GetType(TextBoxControl) Then
                Dim t As TextBoxControl = CType(child, TextBoxControl)
                ' As with the old list, empty and repeated captions are added unchanged.
                newCaptions.Add(t.Label.Text)

            ElseIf child.GetType() = GetType(TextAreaControl) Then
                Dim t As TextAreaControl = CType(child, TextAreaControl)
                newCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(AddressControl) Then
                Dim t As AddressControl = CType(child, AddressControl)
                newCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(SelectionBoxControl) Then
                Dim t As SelectionBoxControl = CType(child, SelectionBoxControl)
                newCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(CheckBoxGroupControl) Then
                Dim t As CheckBoxGroupControl = CType(child, CheckBoxGroupControl)
                newCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(RadioGroupControl) Then
                Dim t As RadioGroupControl = CType(child, RadioGroupControl)
                newCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(DateGroupControl) Then
                Dim t As DateGroupControl = CType(child, DateGroupControl)
                newCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(PasswordControl) Then
                Dim t As PasswordControl = CType(child, PasswordControl)
                newCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(CaptureImageControl) Then
                Dim t As CaptureImageControl = CType(child, CaptureImageControl)
                newCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(EditableImageControl) Then
                Dim t As EditableImageControl = CType(child, EditableImageControl)
                newCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(DocusignControl) Then
                Dim t As DocusignControl = CType(child, DocusignControl)
                newCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(SketchControl) Then
                Dim t As SketchControl = CType(child, SketchControl)
                newCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(VideoControl) Then
                Dim t As VideoControl = CType(child, VideoControl)
                newCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(AudioControl) Then
                Dim t As AudioControl = CType(child, AudioControl)
                newCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(CalculatorControl) Then
                Dim t As CalculatorControl = CType(child, CalculatorControl)
                newCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(NumericFieldControl) Then
                Dim t As NumericFieldControl = CType(child, NumericFieldControl)
                newCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(DisplayTextAreaControl) Then
                Dim t As DisplayTextAreaControl = CType(child, DisplayTextAreaControl)
                newCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(CurrencyFieldControl) Then
                Dim t As CurrencyFieldControl = CType(child, CurrencyFieldControl)
                newCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(AdvancedDrawingControl) Then
                Dim t As AdvancedDrawingControl = CType(child, AdvancedDrawingControl)
                newCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(AdditionalPhotoControl) Then
                Dim t As AdditionalPhotoControl = CType(child, AdditionalPhotoControl)
                newCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(LookupDropdownControl) Then
                Dim t As LookupDropdownControl = CType(child, LookupDropdownControl)
                newCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(ConfigrableGridControl) Then
                Dim t As ConfigrableGridControl = CType(child, ConfigrableGridControl)
                ' As in GetOldControls, only the grid's own Label is read, never its column or row
                ' captions.
                newCaptions.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(SubmitButtonControl) Then
                Dim t As SubmitButtonControl = CType(child, SubmitButtonControl)
                ' Entries from the two panels line up by position only when both panels hold their
                ' recognised controls in the same order.
                newCaptions.Add(t.Label.Text)
            End If
        Next
        ' Like oldCaptions, this list keeps the captions from earlier calls on this instance.
        Return newCaptions
    End Function

End Class
