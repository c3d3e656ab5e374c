Imports System.ComponentModel
Imports System.Security.Cryptography
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Threading
Imports System.Xml.Serialization
Imports CompanyManagementServiceConnector
Imports CompanyManagementServiceConnector.CompanyManagement
Imports DocumentUpload
Imports DocumentUploadConnector
Imports FormsCreator.Docusign
Imports FormsCreator.Enhanced_Docusign
Imports FormsCreatorServiceConnector
Imports FormsCreatorServiceConnector.FormsCreatorService
Imports FormsCreatorServiceConnector.FormsManagerService
Imports Newtonsoft.Json
Imports RichTextBoxControl.RichTextBoxControl
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Data
Imports UserManagementServiceCOnnector.UserManagement

Partial Public Class MainWindow
    Inherits System.Windows.Controls.UserControl
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Runs on every keystroke and re-evaluates every item from scratch. Visibility left by the
    ''' previous search is overwritten only for items whose content type is listed below.
    ''' </summary>
    Private Sub TxtFiler_TextChanged(sender As Object, e As System.Windows.Controls.TextChangedEventArgs) Handles TxtFiler.TextChanged
        ' Empty or Nothing text is the reset path: every item becomes visible again, including
        ' content types the filter below never inspects. Whitespace does not count as empty, so a
        ' single space keeps only labels that contain a space.
        If String.IsNullOrEmpty(TxtFiler.Text) Then
            ' obj has no declared type, so Visibility and Content are resolved at run time on each
            ' item. Every item in the collection is expected to expose them.
            For Each obj In ControlStackPanel.Items
                ' Writing Visible here is the only step that undoes the Collapsed values left by
                ' earlier searches. Deleting the last character of "a" lands on this path and
                ' shows every field again in one pass.
                obj.Visibility = Visibility.Visible
            Next
        Else
            ' Items whose Content matches none of the listed types keep whatever visibility they
            ' already had. A non-empty search can neither hide nor reveal them.
            For Each obj In ControlStackPanel.Items
                ' The first TypeOf test that succeeds decides the item. A control deriving from an
                ' earlier listed type would be judged by that earlier branch, so order matters
                ' when adding types.
                If TypeOf obj.Content Is LabelControl Then
                    ' Both sides are lowercased before Contains, so the match is case-insensitive
                    ' and substring-based. For example, "ADD" becomes "add" and matches the label
                    ' "Home Address" ("home address"). ToLower follows the current culture, so
                    ' results can vary with the user's locale. Each branch expects MyProperties
                    ' and MyLabel to be set on the control.
                    If DirectCast(obj.Content, LabelControl).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        ' Visible is written on a match, not left alone, because the previous
                        ' keystroke may have collapsed this item. Typing "ad" after "az" shows
                        ' "Home Address" again, after "az" had collapsed it.
                        obj.Visibility = Visibility.Visible
                    Else
                        ' Collapsed rather than Hidden, so filtered-out fields take no space and
                        ' the remaining matches close up in the list.
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is TextBoxControl Then
                    ' If MyLabel is Nothing, ToLower throws here and the loop stops at this item.
                    ' Items later in the list then keep the visibility from the previous
                    ' keystroke.
                    If DirectCast(obj.Content, TextBoxControl).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        ' Collapsing only changes how the item is shown. It stays in
                        ' ControlStackPanel.Items, so code that walks Items still sees fields the
                        ' filter has hidden.
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is TextAreaControl Then
                    ' Contains matches anywhere in the label, so "date" shows both "Date of Birth"
                    ' and "Update Notes". There is no whole-word or prefix rule.
                    If DirectCast(obj.Content, TextAreaControl).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is AddressControl Then
                    ' Only MyProperties.MyLabel is compared, never any other property of the
                    ' field. Text that appears only elsewhere on a field finds nothing.
                    If DirectCast(obj.Content, AddressControl).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is SelectionBoxControl Then
                    ' Each DirectCast follows a TypeOf test on the same type, so the cast cannot
                    ' fail. A new branch must name the same type in both places, or the cast
                    ' throws InvalidCastException.
                    If DirectCast(obj.Content, SelectionBoxControl).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is MultiSelectDropDown Then
                    ' String.Contains compares ordinally after both sides are lowercased, so
                    ' accented and plain letters differ. "cafe" does not match a label "Café".
                    If DirectCast(obj.Content, MultiSelectDropDown).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is StandardSelectionBoxControl Then
                    If DirectCast(obj.Content, StandardSelectionBoxControl).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is DocumentItem Then
                    If DirectCast(obj.Content, DocumentItem).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is CheckBoxGroupControl Then
                    If DirectCast(obj.Content, CheckBoxGroupControl).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is RadioGroupControl Then
                    If DirectCast(obj.Content, RadioGroupControl).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is DateGroupControl Then
                    ' The search text is not trimmed. "name " with a trailing space misses a label
                    ' that ends in "Name", but it still matches "Name of Applicant".
                    If DirectCast(obj.Content, DateGroupControl).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is DateTimeItem Then
                    If DirectCast(obj.Content, DateTimeItem).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is TimeItem Then
                    If DirectCast(obj.Content, TimeItem).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is PasswordControl Then
                    If DirectCast(obj.Content, PasswordControl).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is CaptureImageControl Then
                    If DirectCast(obj.Content, CaptureImageControl).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is EditableImageControl Then
                    If DirectCast(obj.Content, EditableImageControl).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is DocusignControl Then
                    If DirectCast(obj.Content, DocusignControl).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is SketchControl Then
                    If DirectCast(obj.Content, SketchControl).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is VideoControl Then
                    If DirectCast(obj.Content, VideoControl).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is AudioControl Then
                    If DirectCast(obj.Content, AudioControl).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is CalculatorControl Then
                    ' The search text is read from TxtFiler and lowercased again in each branch,
                    ' once per item. Within one run of the handler it yields the same string each
                    ' time, so every item in a pass is judged against the same text.
                    If DirectCast(obj.Content, CalculatorControl).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is NumericFieldControl Then
                    If DirectCast(obj.Content, NumericFieldControl).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is DisplayTextAreaControl Then
                    If DirectCast(obj.Content, DisplayTextAreaControl).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is CurrencyFieldControl Then
                    If DirectCast(obj.Content, CurrencyFieldControl).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is AdvancedDrawingControl Then
                    If DirectCast(obj.Content, AdvancedDrawingControl).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is ConfigrableGridControl Then
                    If DirectCast(obj.Content, ConfigrableGridControl).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is LookupDropdownControl Then
                    If DirectCast(obj.Content, LookupDropdownControl).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is SubFormControl Then
                    If DirectCast(obj.Content, SubFormControl).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is SubmitButtonControl Then
                    ' The submit button is filtered like any field. A search such as "name"
                    ' collapses a button labelled "Submit" until the text is cleared or matches
                    ' its label.
                    If DirectCast(obj.Content, SubmitButtonControl).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is DocumentUpload Then
                    ' The type shares its name with the DocumentUpload namespace imported above;
                    ' inside FormsCreator the bare name is this form's own tile.
                    If DirectCast(obj.Content, DocumentUpload).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is SummaryNumber Then
                    If DirectCast(obj.Content, SummaryNumber).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is SummaryText Then
                    If DirectCast(obj.Content, SummaryText).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is CounterControl Then
                    If DirectCast(obj.Content, CounterControl).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                ElseIf TypeOf obj.Content Is DatabaseItem Then
                    ' A new field type needs its own branch like these. Without one, its items are
                    ' skipped by the filter and stay as they were.
                    If DirectCast(obj.Content, DatabaseItem).MyProperties.MyLabel.ToLower.Contains(TxtFiler.Text.ToLower) Then
                        ' This is the last type tested. An item whose Content is none of these
                        ' types, or is Nothing, fails every TypeOf test, because TypeOf on Nothing
                        ' is False, and it falls through untouched.
                        obj.Visibility = Visibility.Visible
                    Else
                        obj.Visibility = Visibility.Collapsed
                    End If
                End If
            Next
        End If
    End Sub

End Class
