Imports System.Windows.Controls

''' <summary>
''' Collects the caption text of field controls placed in a form layout panel, with one method for
''' the old layout and one for the new, each into its own list.
''' </summary>
Public Class ValidateLabelClass
    ''' <summary>
    ''' These lists are fields and are never cleared, so a second call on the same instance appends
    ''' to the captions from the first call and returns the same list object.
    ''' </summary>
    Private arraystr1 As New List(Of String), arraystr2 As New List(Of String)
    ''' <summary>
    ''' Adds the caption of each matching control in the order the controls sit in mwSP1.Children.
    ''' Only direct children are read, so controls inside nested panels are not visited. Children of
    ''' any other type add nothing, so an empty panel, or one with no matching control, returns the
    ''' list unchanged.
    ''' </summary>
    Public Function GetOldControls(ByVal mwSP1 As StackPanel) As List(Of String)
        For Each child In mwSP1.Children
            ' GetType() = compares exact types, so a class derived from one of these controls is
            ' skipped rather than matched. A new field control type needs a branch here and the
            ' same branch in GetNewControls, or its caption is left out of the list.
            If child.GetType() = GetType(TextBoxControl) Then
                Dim t As TextBoxControl = CType(child, TextBoxControl)
                ' Captions are added as they are, including empty or repeated text. No trimming or
                ' duplicate check is made.
                arraystr1.Add(t.Label.Text)

            ElseIf child.GetType() = GetType(TextAreaControl) Then
                Dim t As TextAreaControl = CType(child, TextAreaControl)
                arraystr1.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(AddressControl) Then
                Dim t As AddressControl = CType(child, AddressControl)
                arraystr1.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(SelectionBoxControl) Then
                Dim t As SelectionBoxControl = CType(child, SelectionBoxControl)
                arraystr1.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(CheckBoxGroupControl) Then
                Dim t As CheckBoxGroupControl = CType(child, CheckBoxGroupControl)
                arraystr1.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(RadioGroupControl) Then
                Dim t As RadioGroupControl = CType(child, RadioGroupControl)
                arraystr1.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(DateGroupControl) Then
                Dim t As DateGroupControl = CType(child, DateGroupControl)
                arraystr1.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(PasswordControl) Then
                Dim t As PasswordControl = CType(child, PasswordControl)
                arraystr1.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(CaptureImageControl) Then
                Dim t As CaptureImageControl = CType(child, CaptureImageControl)
                arraystr1.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(EditableImageControl) Then
                Dim t As EditableImageControl = CType(child, EditableImageControl)
                arraystr1.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(DocusignControl) Then
                Dim t As DocusignControl = CType(child, DocusignControl)
                arraystr1.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(SketchControl) Then
                Dim t As SketchControl = CType(child, SketchControl)
                arraystr1.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(VideoControl) Then
                Dim t As VideoControl = CType(child, VideoControl)
                arraystr1.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(AudioControl) Then
                Dim t As AudioControl = CType(child, AudioControl)
                arraystr1.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(CalculatorControl) Then
                Dim t As CalculatorControl = CType(child, CalculatorControl)
                arraystr1.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(NumericFieldControl) Then
                Dim t As NumericFieldControl = CType(child, NumericFieldControl)
                arraystr1.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(DisplayTextAreaControl) Then
                Dim t As DisplayTextAreaControl = CType(child, DisplayTextAreaControl)
                arraystr1.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(CurrencyFieldControl) Then
                Dim t As CurrencyFieldControl = CType(child, CurrencyFieldControl)
                arraystr1.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(AdvancedDrawingControl) Then
                Dim t As AdvancedDrawingControl = CType(child, AdvancedDrawingControl)
                arraystr1.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(AdditionalPhotoControl) Then
                Dim t As AdditionalPhotoControl = CType(child, AdditionalPhotoControl)
                arraystr1.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(LookupDropdownControl) Then
                Dim t As LookupDropdownControl = CType(child, LookupDropdownControl)
                arraystr1.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(ConfigrableGridControl) Then
                Dim t As ConfigrableGridControl = CType(child, ConfigrableGridControl)
                arraystr1.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(SubmitButtonControl) Then
                Dim t As SubmitButtonControl = CType(child, SubmitButtonControl)
                arraystr1.Add(t.Label.Text)
            End If
        Next
        ' Returns the field itself, so changes the caller makes to this list also show in what
        ' later calls return.
        Return arraystr1
    End Function
    'newly arrayed controls

    Public Function GetNewControls(ByVal mwSP2 As StackPanel) As List(Of String)
        ' Uses the same type checks and order as GetOldControls but writes to arraystr2. Keep the
        ' two branch lists in step so captions from the old and new panels are gathered by the
        ' same rules.
        For Each child In mwSP2.Children
            If child.GetType() = GetType(TextBoxControl) Then
                Dim t As TextBoxControl = CType(child, TextBoxControl)
                arraystr2.Add(t.Label.Text)

            ElseIf child.GetType() = GetType(TextAreaControl) Then
                Dim t As TextAreaControl = CType(child, TextAreaControl)
                arraystr2.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(AddressControl) Then
                Dim t As AddressControl = CType(child, AddressControl)
                arraystr2.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(SelectionBoxControl) Then
                Dim t As SelectionBoxControl = CType(child, SelectionBoxControl)
                arraystr2.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(CheckBoxGroupControl) Then
                Dim t As CheckBoxGroupControl = CType(child, CheckBoxGroupControl)
                arraystr2.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(RadioGroupControl) Then
                Dim t As RadioGroupControl = CType(child, RadioGroupControl)
                arraystr2.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(DateGroupControl) Then
                Dim t As DateGroupControl = CType(child, DateGroupControl)
                arraystr2.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(PasswordControl) Then
                Dim t As PasswordControl = CType(child, PasswordControl)
                arraystr2.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(CaptureImageControl) Then
                Dim t As CaptureImageControl = CType(child, CaptureImageControl)
                arraystr2.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(EditableImageControl) Then
                Dim t As EditableImageControl = CType(child, EditableImageControl)
                arraystr2.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(DocusignControl) Then
                Dim t As DocusignControl = CType(child, DocusignControl)
                arraystr2.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(SketchControl) Then
                Dim t As SketchControl = CType(child, SketchControl)
                arraystr2.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(VideoControl) Then
                Dim t As VideoControl = CType(child, VideoControl)
                arraystr2.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(AudioControl) Then
                Dim t As AudioControl = CType(child, AudioControl)
                arraystr2.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(CalculatorControl) Then
                Dim t As CalculatorControl = CType(child, CalculatorControl)
                arraystr2.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(NumericFieldControl) Then
                Dim t As NumericFieldControl = CType(child, NumericFieldControl)
                arraystr2.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(DisplayTextAreaControl) Then
                Dim t As DisplayTextAreaControl = CType(child, DisplayTextAreaControl)
                arraystr2.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(CurrencyFieldControl) Then
                Dim t As CurrencyFieldControl = CType(child, CurrencyFieldControl)
                arraystr2.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(AdvancedDrawingControl) Then
                Dim t As AdvancedDrawingControl = CType(child, AdvancedDrawingControl)
                arraystr2.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(AdditionalPhotoControl) Then
                Dim t As AdditionalPhotoControl = CType(child, AdditionalPhotoControl)
                arraystr2.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(LookupDropdownControl) Then
                Dim t As LookupDropdownControl = CType(child, LookupDropdownControl)
                arraystr2.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(ConfigrableGridControl) Then
                Dim t As ConfigrableGridControl = CType(child, ConfigrableGridControl)
                arraystr2.Add(t.Label.Text)
            ElseIf child.GetType() = GetType(SubmitButtonControl) Then
                Dim t As SubmitButtonControl = CType(child, SubmitButtonControl)
                arraystr2.Add(t.Label.Text)
            End If
        Next
        ' Like arraystr1, this list keeps the captions from earlier calls on this instance.
        Return arraystr2
    End Function

End Class
