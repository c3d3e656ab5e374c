' Builds and maintains the form designer's ordered list of field controls. Each Add method wraps a
' new field control in a RadListBoxItem, places it in ControlStackPanel relative to the current
' selection, and selects it. Selecting an item fires IdidGetFocus, which shows that item's
' MyProperties in PropertyControl and rebuilds the lists that properties object offers from the
' other fields in the layout: numeric fields for a grid, summary and history sources, database
' columns, and conditional-logic sources with their compare candidates. ReassignLogic runs the
' conditional-logic rebuild for every field in turn, using reassignOwner to leave each field out
' of its own sources. Two small pairs of helpers translate operator symbols and currency codes to
' and from index numbers.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports DBIntegration.DBPropertiesClass
Imports FormsManagerServiceConnector
Imports Telerik.Windows.Controls

''' <summary>
''' Every method works on ControlStackPanel, the one ordered list of fields. The source lists shown
''' in a properties panel are rebuilt from that list each time a field is selected, or for all
''' fields at once by ReassignLogic.
''' </summary>
Public Class FormsControls

    ''' <summary>
    ''' Ordered list of the layout's fields. Each item the Add methods create is a RadListBoxItem
    ''' whose Content is a field control exposing ElementId and MyProperties, and the loops below
    ''' cast or late-bind on that shape. WithEvents lets IdidGetFocus handle its SelectionChanged
    ''' event through the Handles clause.
    ''' </summary>
    Public WithEvents ControlStackPanel As New RadListBox
    Public ControlsCobmo As New ComboBox
    ''' <summary>
    ''' Host for the selected field's properties panel. It starts as Nothing, so the owner must
    ''' assign it before the first selection change; until then IdidGetFocus fails at the Content
    ''' assignment and its empty Catch skips the rest of the refresh without any message.
    ''' </summary>
    Public PropertyControl As Telerik.Windows.Controls.RadTransitionControl = Nothing
    Public NextFid As Integer
    Public JumboCobmo As New ComboBox
    Public ItemOption As Object
    Public SubFid, SubFormName As String
    Public fObj As New ControlsClass.FormDetails
    Public ParentID As Integer
    Public index As Integer
    ''' <summary>
    ''' Set only while ReassignLogic rebuilds one field's conditional logic. It holds that field's
    ''' list item so LoadAllPreviousItemsIntoConditionalItems leaves it out of the sources. At all
    ''' other times it is Nothing, and the If() operator there falls back to the selected item
    ''' instead. ReassignLogic puts it back to Nothing after each rebuild.
    ''' </summary>
    Private reassignOwner As Object = Nothing

    Public Sub ResetOpacity()
        If (setOpacityObj IsNot Nothing) Then
            Dim objType As Type = setOpacityObj.GetType()
        End If
    End Sub

    '0=+,1=-,2=*,3=/
    Public Function GetTypeOfOperation(item As String) As Integer
        ' Any string other than the four operator symbols falls to Case Else and yields 0, the
        ' same code as "+". So an unknown symbol such as "x", passed through here and then through
        ' SetTypeOfOperation, comes back as "+" rather than as the original text.
        Select Case item
            Case "+"
                Return 0
            Case "-"
                Return 1
            Case "*"
                Return 2
            Case "/"
                Return 3
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Inverse of GetTypeOfOperation for codes 0 to 3. Unlike that function, an out-of-range code
    ''' such as 4 or -1 returns Nothing rather than a default symbol, so callers that display the
    ''' result must allow for a missing value.
    ''' </summary>
    Public Function SetTypeOfOperation(index As Integer) As String
        Select Case index
            Case 0
                Return "+"
            Case 1
                Return "-"
            Case 2
                Return "*"
            Case 3
                Return "/"
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Maps 32 three-letter currency codes to the numbers 0 to 31 in the order the cases are
    ''' listed. For example "GBP" gives 0, "JPY" gives 17 and "KRW" gives 31. The number is a
    ''' position in this list only; no other meaning is attached to it here.
    ''' </summary>
    Public Function SetCurrency(val As String) As Integer
        Select Case val
            Case "GBP"
                Return 0
            Case "USD"
                Return 1
            Case "EUR"
                Return 2
            Case "CAD"
                Return 3
            Case "AUD"
                Return 4
            Case "CHF"
                Return 5
            Case "DKK"
                Return 6
            Case "CZK"
                Return 7
            Case "BGN"
                Return 8
            Case "BRL"
                Return 9
            Case "CNY"
                Return 10
            Case "HKD"
                Return 11
            Case "HRK"
                Return 12
            Case "HUF"
                Return 13
            Case "IDR"
                Return 14
            Case "ILS"
                Return 15
            Case "INR"
                Return 16
            Case "JPY"
                Return 17
            Case "MXN"
                Return 18
            Case "MYR"
                Return 19
            Case "NOK"
                Return 20
            Case "NZD"
                Return 21
            Case "PHP"
                Return 22
            Case "PLN"
                Return 23
            Case "RON"
                Return 24
            Case "RUB"
                Return 25
            Case "SEK"
                Return 26
            Case "SGD"
                Return 27
            Case "THB"
                Return 28
            Case "TRY"
                Return 29
            Case "ZAR"
                Return 30
            Case "KRW"
                Return 31
            ' Unlisted codes share 0 with GBP, so a caller cannot tell an unknown code from GBP by
            ' the result alone.
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Creates a label field with the given ElementId and places it in the layout. A position of 0
    ''' appends; 1 inserts before the selected item; any other value inserts after it; and with
    ''' nothing selected every position appends. The new item ends up selected, which raises
    ''' SelectionChanged and so runs IdidGetFocus for it. The other Add methods repeat this
    ''' placement and selection pattern and differ in control type, debug label and a few extra
    ''' settings.
    ''' </summary>
    Public Sub AddNewLabel(ByVal position As Integer, ByVal id As Integer)
        ' The control is handed ControlStackPanel itself, the same list it is about to be added
        ' to.
        Dim newControl As New LabelControl(ControlStackPanel)
        ' ElementId comes from the caller. The summary and history builders below derive a
        ' zero-based Index from it as ElementId - 1, so an id of 1 becomes Index 0 there, while
        ' the conditional builders use ElementId unchanged.
        newControl.ElementId = id
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        ' The label is prefilled only when a debugger is attached. In normal runs it keeps
        ' whatever text the control itself starts with.
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Label"
        End If
        ' VB's Or evaluates both operands here, which has no side effect. When nothing is selected
        ' there is no anchor index to insert against, so positions 1 and 2 also fall back to
        ' appending.
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ' Inserting at SelectedIndex pushes the selected item down, so the new one lands
                ' just before it. Example: items A, B, C with B selected (index 1) become A, new,
                ' B, C.
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ' Inserting at SelectedIndex + 1 lands just after the selection: with B selected,
                ' A, B, C become A, B, new, C. When the last item is selected the index equals the
                ' item count, and Insert at that index adds the item at the end.
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ' Selecting the new item raises SelectionChanged, so IdidGetFocus immediately shows its
        ' properties and rebuilds its source lists from every other field already in the layout.
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ' Scrolling after selecting makes sure an item inserted outside the visible part of the
        ' list is brought on screen.
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds a single-line text input, placed and selected as in AddNewLabel. Once a TextBoxControl
    ''' is in the list, later selections of other fields pick it up as a Text conditional source
    ''' (unless its ChkConditionalHide box is checked), as a Text entry in history lists, and as a
    ''' Text entry in summary lists whose IsNumeric is False.
    ''' </summary>
    Public Sub AddNewTextBox(ByVal position As Integer, ByVal id As Integer)
        Dim newControl As New TextBoxControl(ControlStackPanel)
        newControl.ElementId = id
        ' Here the debug label is set before the list item is built. The order has no effect,
        ' because the item's Content only refers to the control and the label can change at any
        ' time.
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Text Input"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds a multi-line text input. Other fields' summary lists show a TextAreaControl as a Memo
    ''' entry, but only when the summary's IsNumeric is False. History lists always include it, and
    ''' ReassignLogic has a branch that rebuilds its own conditional logic.
    ''' </summary>
    Public Sub AddNewTextArea(ByVal position As Integer, ByVal id As Integer)
        Dim newControl As New TextAreaControl(ControlStackPanel)
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Text Area"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds an address field. Summary lists with IsNumeric False and all history lists show it as
    ''' an Address entry whose Index is ElementId - 1; for example, ElementId 6 gives Index 5.
    ''' </summary>
    Public Sub AddNewAddress(ByVal position As Integer, ByVal id As Integer)
        Dim newControl As New AddressControl(ControlStackPanel)
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Address"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds a dropdown selection field. As a conditional source it contributes a Selection item
    ''' whose SelectionList holds the text of each option row in row order, read when the rebuild
    ''' runs. Non-numeric summaries and history lists show it as a DropdownList entry.
    ''' </summary>
    Public Sub AddNewSelectionBox(ByVal position As Integer, ByVal id As Integer)
        Dim newControl As New SelectionBoxControl(ControlStackPanel)
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Selection"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds a standard selection field. Only the control type and the debug label differ from
    ''' AddNewSelectionBox; placement and selection follow AddNewLabel.
    ''' </summary>
    Public Sub AddNewStandardSelectionBox(ByVal position As Integer, ByVal id As Integer)
        Dim newControl As New StandardSelectionBoxControl(ControlStackPanel)
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Standard Selection"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds a multi-selection dropdown. It contributes a MultiSelect conditional source listing its
    ''' option texts in row order, and it appears as a MultiSelectGroup entry in non-numeric
    ''' summaries and in history lists.
    ''' </summary>
    Public Sub AddNewMultiSelectionDropdown(ByVal position As Integer, ByVal id As Integer)
        Dim newControl As New MultiSelectDropDown(ControlStackPanel)
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Multi Selection"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds a checkbox field. As a conditional source it always offers exactly two values, "False"
    ''' at index 0 and "True" at index 1, unless its ChkConditionalHide box is checked.
    ''' </summary>
    Public Sub AddNewCheckBoxGroup(ByVal position As Integer, ByVal id As Integer)
        Dim newControl As New CheckBoxGroupControl(ControlStackPanel)
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Checkbox"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds a radio group. It contributes a Radio conditional source whose values are its option
    ''' texts, and it appears as a RadioSelection entry in non-numeric summaries and in history
    ''' lists.
    ''' </summary>
    Public Sub AddNewRadioGroup(ByVal position As Integer, ByVal id As Integer)
        Dim newControl As New RadioGroupControl(ControlStackPanel)
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Radio Group"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds a date field. Non-numeric summaries and history lists show it as a Date entry with
    ''' Index ElementId - 1.
    ''' </summary>
    Public Sub AddNewDateGroup(ByVal position As Integer, ByVal id As Integer)
        Dim newControl As New DateGroupControl(ControlStackPanel)
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Date"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds a combined date and time field. Non-numeric summaries and history lists show it as a
    ''' DateTime entry, separate from the Date and Time entry types.
    ''' </summary>
    Public Sub AddNewDateTime(ByVal position As Integer, ByVal id As Integer)
        Dim newControl As New DateTimeItem(ControlStackPanel)
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Date Time"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds a time-only field. It appears as a Time entry in non-numeric summaries and in history
    ''' lists.
    ''' </summary>
    Public Sub AddNewTime(ByVal position As Integer, ByVal id As Integer)
        Dim newControl As New TimeItem(ControlStackPanel)
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Time"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds a password field. Of the methods here, only ReassignLogic names PasswordControl, to
    ''' rebuild its own conditional logic; no TypeOf check in the summary, history or conditional
    ''' source builders names it.
    ''' </summary>
    Public Sub AddNewPassword(ByVal position As Integer, ByVal id As Integer)
        Dim newControl As New PasswordControl(ControlStackPanel)
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Password"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds an image capture field. AddAdditionalPhoto creates the same control type, so both kinds
    ''' of field go through the single CaptureImageControl branch in ReassignLogic.
    ''' </summary>
    Public Sub AddNewCaptureImage(ByVal position As Integer, ByVal id As Integer)
        Dim newControl As New CaptureImageControl(ControlStackPanel)
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Image"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds an editable image field. It is the only Add method that passes a form id into the
    ''' control's constructor, alongside ControlStackPanel. The parameters run position, formId, id,
    ''' so the element id comes last here.
    ''' </summary>
    Public Sub AddNewEditableImage(ByVal position As Integer, ByVal formId As Integer, ByVal id As Integer)
        Dim newControl As New EditableImageControl(ControlStackPanel, formId)
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Image"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds a signature field, placed and selected like the others. ReassignLogic has a
    ''' DocusignControl branch that rebuilds its conditional logic.
    ''' </summary>
    Public Sub AddNewDocusign(ByVal position As Integer, ByVal id As Integer)
        Dim newControl As New DocusignControl(ControlStackPanel)
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Signature"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds a sketch field. Its debug label is "Image", the same text used for captured images,
    ''' editable images and advanced drawings, so under a debugger those fields differ by control
    ''' type rather than by their starting label.
    ''' </summary>
    Public Sub AddNewSketch(ByVal position As Integer, ByVal id As Integer)
        Dim newControl As New SketchControl(ControlStackPanel)
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Image"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds a video field. ReassignLogic picks up its conditional logic through the VideoControl
    ''' branch.
    ''' </summary>
    Public Sub AddNewVideo(ByVal position As Integer, ByVal id As Integer)
        Dim newControl As New VideoControl(ControlStackPanel)
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Video"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds an audio field, with the same placement rules as AddNewLabel.
    ''' </summary>
    Public Sub AddNewAudio(ByVal position As Integer, ByVal id As Integer)
        Dim newControl As New AudioControl(ControlStackPanel)
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Audio"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ' Here the item is scrolled into view before it is selected, the reverse of most Add
        ' methods. The selection still raises SelectionChanged, so IdidGetFocus runs for the new
        ' field all the same.
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
        ControlStackPanel.SelectedItem = newControlListBoxItem
    End Sub

    ''' <summary>
    ''' Adds a calculator field. Other fields' non-numeric summaries and history lists show it as a
    ''' Calculator entry. When a selected field's properties are a CalculatorProperties,
    ''' IdidGetFocus takes the conditional logic from that object.
    ''' </summary>
    Public Sub AddNewCalculator(ByVal position As Integer, ByVal id As Integer)
        Dim newControl As New CalculatorControl(ControlStackPanel)
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Calculator"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds a document field. ReassignLogic rebuilds its conditional logic through the DocumentItem
    ''' branch.
    ''' </summary>
    Public Sub AddNewDocument(ByVal position As Integer, ByVal id As Integer)
        Dim newControl As New DocumentItem(ControlStackPanel)
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Document"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds a document upload field, handled in ReassignLogic by the DocumentUpload branch.
    ''' </summary>
    Public Sub AddNewDocumentUpload(ByVal position As Integer, ByVal id As Integer)
        Dim newControl As New DocumentUpload(ControlStackPanel)
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Document Upload"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds a submit button. Placement follows AddNewLabel, and ReassignLogic rebuilds its
    ''' conditional logic like any other field.
    ''' </summary>
    Public Sub AddNewSubmitButton(ByVal position As Integer, ByVal id As Integer)
        Dim newControl As New SubmitButtonControl(ControlStackPanel)
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Submit Button"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ' As in AddNewAudio, the scroll comes before the selection; IdidGetFocus still runs once
        ' the item is selected.
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
        ControlStackPanel.SelectedItem = newControlListBoxItem
    End Sub

    ''' <summary>
    ''' Adds a numeric field. It becomes a Numeric conditional source, a Numeric entry in every
    ''' summary list whatever IsNumeric says, a Numeric entry in history lists, and a choice in any
    ''' configurable grid's NumericControls list when that grid is selected.
    ''' </summary>
    Public Sub AddNewNumericField(ByVal position As Integer, ByVal id As Integer)
        Dim newcontrol As New NumericFieldControl(ControlStackPanel)
        newcontrol.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newcontrol.MyProperties.LabelTextBox.Text = "Numeric Field"
        End If
        Dim newcontrollistboxitem As New RadListBoxItem With {
            .Content = newcontrol
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newcontrollistboxitem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newcontrollistboxitem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newcontrollistboxitem)
            End If
        End If
        ControlStackPanel.SelectedItem = newcontrollistboxitem
        ControlStackPanel.ScrollIntoView(newcontrollistboxitem)
    End Sub

    ''' <summary>
    ''' Adds a read-only display text area. ReassignLogic rebuilds its conditional logic through the
    ''' DisplayTextAreaControl branch.
    ''' </summary>
    Public Sub AddDisplayTextarea(ByVal position As Integer, ByVal id As Integer)
        Dim newControl As New DisplayTextAreaControl(ControlStackPanel)
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Display Text Area"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds a currency field. It becomes a Currency conditional source and a Currency entry in
    ''' every summary list, numeric or not, and in history lists.
    ''' </summary>
    Public Sub AddCurrencyField(ByVal position As Integer, ByVal id As Integer)
        Dim newcontrol As New CurrencyFieldControl(ControlStackPanel)
        newcontrol.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newcontrol.MyProperties.LabelTextBox.Text = "Currency Field"
        End If
        Dim newcontrollistboxitem As New RadListBoxItem With {
            .Content = newcontrol
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newcontrollistboxitem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newcontrollistboxitem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newcontrollistboxitem)
            End If
        End If
        ControlStackPanel.SelectedItem = newcontrollistboxitem
        ControlStackPanel.ScrollIntoView(newcontrollistboxitem)
    End Sub

    ''' <summary>
    ''' Adds an advanced drawing field. Its debug label "Image" matches the one AddNewSketch uses.
    ''' </summary>
    Public Sub AddAdvancedDrawingField(ByVal position As Integer, ByVal id As Integer)
        Dim newControl As New AdvancedDrawingControl(ControlStackPanel)
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Image"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds a configurable grid. It is one of two Add methods that need the main window: the
    ''' control receives mainWindow and tag, and its properties take mainWindow.MainFid as ParentId.
    ''' Summary and history builders later turn the grid into one total entry per summed column and
    ''' one cell entry per row of each column.
    ''' </summary>
    Public Sub AddConfigurableGrid(ByVal mainWindow As MainWindow, ByVal position As Integer, ByVal tag As String, ByVal id As Integer)
        Dim newControl As New ConfigrableGridControl(mainWindow, ControlStackPanel, tag)
        newControl.MyProperties.ParentId = mainWindow.MainFid
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Configurable Grid"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ' A new FormDesignReadJSON is created for each grid, and its ChangeConfigGridIDs method is
        ' subscribed to the grid properties' UpdateConfigIDs event. That subscription is the only
        ' reference this method keeps to the object, and it is attached before the item is
        ' selected.
        Dim myNewFormJSONObj As New FormDesignReadJSON
        AddHandler newControl.MyProperties.UpdateConfigIDs, AddressOf myNewFormJSONObj.ChangeConfigGridIDs
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds a lookup dropdown. Non-numeric summaries and history lists show it as a LookUpDropDown
    ''' entry. When its properties are a LoopupDropdownProperties, IdidGetFocus uses that object's
    ''' conditional logic.
    ''' </summary>
    Public Sub AddLookupDropdown(ByVal position As Integer, ByVal id As Integer)
        Dim newControl As New LookupDropdownControl(ControlStackPanel)
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Lookup Dropdown"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds an extra photo field by reusing CaptureImageControl with the debug label "Photo". It is
    ''' therefore indistinguishable by type from a field made by AddNewCaptureImage.
    ''' </summary>
    Public Sub AddAdditionalPhoto(ByVal position As Integer, ByVal id As Integer)
        Dim newControl As New CaptureImageControl(ControlStackPanel)
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Photo"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds a subform field. Its control receives the main window, the list and tag. ParentFid
    ''' comes from the parentId argument and MainParentID from the main window. Summary lists later
    ''' turn it into a SubformSummary rather than an ordinary summary entry.
    ''' </summary>
    Public Sub AddNewSubForm(ByVal mainWindow As MainWindow, ByVal parentId As Integer, ByVal position As Integer, ByVal tag As String, ByVal id As Integer)
        Dim newControl As New SubFormControl(mainWindow, ControlStackPanel, tag)
        ' After this line, Globals.ControlStackPanel points at the list of whichever FormsControls
        ' instance most recently added a subform.
        Globals.ControlStackPanel = ControlStackPanel
        newControl.ParentFid = parentId
        newControl.ElementId = id
        newControl.MainParentID = mainWindow.MainParentID
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Subform"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds a text summary field, giving its properties both the main form id and the current form
    ''' id. In the lists built here it serves as a TextSummary conditional source and as a
    ''' TextSummary entry in history lists.
    ''' </summary>
    Public Sub AddNewSummaryText(ByVal position As Integer, ByVal mainFormID As Integer, ByVal currentFormID As Integer, ByVal id As Integer)
        Dim newControl As New SummaryText(ControlStackPanel)
        newControl.MyProperties.MainFormID = mainFormID
        newControl.ElementId = id
        newControl.MyProperties.CurrentFormID = currentFormID
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Summary Text"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds a numeric summary field, configured with the same two form ids as AddNewSummaryText. It
    ''' becomes a NumberSummary conditional source, which compare lists pair with Numeric sources,
    ''' and a NumericSummary entry in summary and history lists.
    ''' </summary>
    Public Sub AddNewSummaryNumeric(ByVal position As Integer, ByVal mainformID As Integer, ByVal currentFormID As Integer, ByVal id As Integer)
        Dim newControl As New SummaryNumber(ControlStackPanel)
        newControl.ElementId = id
        newControl.MyProperties.MainFormID = mainformID
        newControl.MyProperties.CurrentFormID = currentFormID

        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Summary Number"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds a database field. When a summary or simple properties panel is selected later, it lists
    ''' one entry per column of this field's currentDataTable: numeric columns always, other columns
    ''' only when that panel's IsNumeric is False.
    ''' </summary>
    Public Sub AddNewDatabase(ByVal position As Integer, ByVal id As Integer)
        Dim newControl As New DatabaseItem(ControlStackPanel, 0)
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Database Item"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds a counter field. As a conditional source it binds HoldingCounter to the counter's
    ''' CounterValue as well as binding the label, so the condition panel shows the live counter
    ''' value.
    ''' </summary>
    Public Sub AddNewCounter(ByVal position As Integer, ByVal id As Integer)
        Dim newControl As New CounterControl(ControlStackPanel)
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "Counter Item"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Adds a submission history field. Whenever a field whose properties are HistoryProperties is
    ''' selected, LoadAllHistoryItems fills its MySummaryItems from the rest of the list.
    ''' </summary>
    Public Sub AddNewHistory(ByVal position As Integer, ByVal id As Integer)
        Dim newControl As New FormSubmissionHistory(ControlStackPanel)
        newControl.ElementId = id
        If (System.Diagnostics.Debugger.IsAttached) Then
            newControl.MyProperties.LabelTextBox.Text = "History Item"
        End If
        Dim newControlListBoxItem As New RadListBoxItem With {
            .Content = newControl
        }
        If position = 0 Or ControlStackPanel.SelectedItem Is Nothing Then
            ControlStackPanel.Items.Add(newControlListBoxItem)
        Else
            If position = 1 Then
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex, newControlListBoxItem)
            Else
                ControlStackPanel.Items.Insert(ControlStackPanel.SelectedIndex + 1, newControlListBoxItem)
            End If
        End If
        ControlStackPanel.SelectedItem = newControlListBoxItem
        ControlStackPanel.ScrollIntoView(newControlListBoxItem)
    End Sub

    ''' <summary>
    ''' Runs on every selection change in the list. It shows the selected field's properties and
    ''' then rebuilds the lists that those properties draw from the other fields. SelectedItem is
    ''' typed Object, so Content and MyProperties are late-bound and resolved only at run time. Any
    ''' exception in the refresh is swallowed by the empty Catch, leaving the panel partly refreshed
    ''' without any message.
    ''' </summary>
    Private Sub IdidGetFocus(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles ControlStackPanel.SelectionChanged
        Try
            ' Clearing the selection, for example by removing the selected item, also raises
            ' SelectionChanged. With nothing selected there is nothing to show, so the handler
            ' stops before touching PropertyControl.
            If (ControlStackPanel.SelectedItem Is Nothing) Then
                Exit Sub
            End If
            ' The panel shows the selected field's own properties object, so edits made there
            ' apply straight to that field.
            PropertyControl.Content = ControlStackPanel.SelectedItem.Content.MyProperties
            ' Starts as a fresh ConditionalLogic that no properties object holds. Properties types
            ' not matched below, and the HistoryProperties branch, keep this instance, so the
            ' rebuild at the end then works on it rather than on a panel that is shown.
            Dim myConditionalLogic As ConditionalLogic = New ConditionalLogic()
            'set condition control if the item has it
            If (TypeOf ControlStackPanel.SelectedItem.Content.MyProperties Is CalculatorProperties) Then
                ' The ElseIf chain tests the properties type in order and the first match wins, so
                ' a type that also matched an earlier test would never reach its own branch. Each
                ' branch takes that properties object's own MyConditionalLogic, so the rebuild at
                ' the end edits the logic panel the user is looking at.
                myConditionalLogic = CType(ControlStackPanel.SelectedItem.Content.MyProperties, CalculatorProperties).MyConditionalLogic
            ElseIf (TypeOf ControlStackPanel.SelectedItem.Content.MyProperties Is ConfigurableGridProperties) Then
                myConditionalLogic = CType(ControlStackPanel.SelectedItem.Content.MyProperties, ConfigurableGridProperties).MyConditionalLogic
                ' Grids also get their NumericControls list refreshed, so a numeric field added or
                ' renamed since the grid was last selected can be chosen.
                LoadAllNumericControlsForVerticalGrid(CType(ControlStackPanel.SelectedItem.Content.MyProperties, ConfigurableGridProperties))
            ElseIf (TypeOf ControlStackPanel.SelectedItem.Content.MyProperties Is CurrencyProperties) Then
                myConditionalLogic = CType(ControlStackPanel.SelectedItem.Content.MyProperties, CurrencyProperties).MyConditionalLogic
            ElseIf (TypeOf ControlStackPanel.SelectedItem.Content.MyProperties Is DocumentProperties) Then
                myConditionalLogic = CType(ControlStackPanel.SelectedItem.Content.MyProperties, DocumentProperties).MyConditionalLogic
            ElseIf (TypeOf ControlStackPanel.SelectedItem.Content.MyProperties Is EditPreLoadedImageProperties) Then
                myConditionalLogic = CType(ControlStackPanel.SelectedItem.Content.MyProperties, EditPreLoadedImageProperties).MyConditionalLogic
            ElseIf (TypeOf ControlStackPanel.SelectedItem.Content.MyProperties Is LoopupDropdownProperties) Then
                myConditionalLogic = CType(ControlStackPanel.SelectedItem.Content.MyProperties, LoopupDropdownProperties).MyConditionalLogic
            ElseIf (TypeOf ControlStackPanel.SelectedItem.Content.MyProperties Is SelectionProperties) Then
                myConditionalLogic = CType(ControlStackPanel.SelectedItem.Content.MyProperties, SelectionProperties).MyConditionalLogic
            ElseIf (TypeOf ControlStackPanel.SelectedItem.Content.MyProperties Is Simple) Then
                myConditionalLogic = CType(ControlStackPanel.SelectedItem.Content.MyProperties, Simple).MyConditionalLogic
                ' For Simple properties, only the database column lists are rebuilt, in addition
                ' to the conditional logic.
                LoadAllSimpleItems(CType(ControlStackPanel.SelectedItem.Content.MyProperties, Simple))
            ElseIf (TypeOf ControlStackPanel.SelectedItem.Content.MyProperties Is SimpleLargeDefault) Then
                myConditionalLogic = CType(ControlStackPanel.SelectedItem.Content.MyProperties, SimpleLargeDefault).MyConditionalLogic
            ElseIf (TypeOf ControlStackPanel.SelectedItem.Content.MyProperties Is CounterProperties) Then
                myConditionalLogic = CType(ControlStackPanel.SelectedItem.Content.MyProperties, CounterProperties).MyConditionalLogic
            ElseIf (TypeOf ControlStackPanel.SelectedItem.Content.MyProperties Is DatabaseProperties) Then
                myConditionalLogic = CType(ControlStackPanel.SelectedItem.Content.MyProperties, DatabaseProperties).MyConditionalLogic
            ElseIf (TypeOf ControlStackPanel.SelectedItem.Content.MyProperties Is SummaryProperties) Then
                myConditionalLogic = CType(ControlStackPanel.SelectedItem.Content.MyProperties, SummaryProperties).MyConditionalLogic
                ' Summary properties get all their source lists rebuilt: plain summary items,
                ' subform summaries and database summaries.
                LoadAllSummaryItems(CType(ControlStackPanel.SelectedItem.Content.MyProperties, SummaryProperties))
            ElseIf (TypeOf ControlStackPanel.SelectedItem.Content.MyProperties Is HistoryProperties) Then
                ' History properties get their source list rebuilt but keep the unattached
                ' ConditionalLogic from above.
                LoadAllHistoryItems(CType(ControlStackPanel.SelectedItem.Content.MyProperties, HistoryProperties))
            End If
            ' A matched properties object whose MyConditionalLogic is Nothing skips the
            ' conditional rebuild entirely.
            If (myConditionalLogic IsNot Nothing) Then
                LoadAllPreviousItemsIntoConditionalItems(myConditionalLogic)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Refills a grid's NumericControls with one TextBlock per NumericFieldControl in the layout,
    ''' in list order, and keeps the previous choice when a field with the same label still exists.
    ''' The grid itself is never among them, because only numeric fields are added.
    ''' </summary>
    Private Sub LoadAllNumericControlsForVerticalGrid(ByVal myProperties As ConfigurableGridProperties)
        Dim myName As String = ""
        ' The current choice is remembered by its displayed text, because the TextBlocks holding
        ' it are about to be discarded. Items in NumericControls must be TextBlocks for this cast
        ' to succeed.
        If (myProperties.NumericControls.SelectedItem IsNot Nothing) Then
            myName = CType(myProperties.NumericControls.SelectedItem, TextBlock).Text
        End If
        ' Clearing first means each selection of the grid produces a fresh list instead of adding
        ' to the old one.
        myProperties.NumericControls.Items.Clear()
        For Each myControl As RadListBoxItem In ControlStackPanel.Items
            If (TypeOf myControl.Content Is NumericFieldControl) Then
                Dim myTextBlock As New TextBlock()
                ' The TextBlock is bound to MyLabel on the numeric field's properties, so renaming
                ' that field updates this entry while the list is shown.
                myTextBlock.SetBinding(TextBlock.TextProperty, New Binding("MyLabel"))
                myTextBlock.DataContext = CType(myControl.Content, NumericFieldControl).MyProperties
                myProperties.NumericControls.Items.Add(myTextBlock)
                ' The match compares the remembered text with the field's current label. If two
                ' numeric fields share a label, each match overwrites the selection, so the last
                ' one in list order ends up selected. Example: with the earlier choice "Qty" and
                ' two fields labelled "Qty", the second one is selected.
                If (Not String.IsNullOrEmpty(myName) AndAlso myName.Equals(CType(myControl.Content, NumericFieldControl).MyProperties.MyLabel)) Then
                    myProperties.NumericControls.SelectedItem = myTextBlock
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Fills a history field's MySummaryItems from every other field in the list. Numeric kinds and
    ''' grid cells come from the first If chain, and text-like kinds from the second. Unlike
    ''' LoadAllSummaryItems, no IsNumeric check applies here, and subforms and database items add
    ''' nothing. Labels are copied as plain strings, so a later rename of a source field shows up
    ''' only on the next rebuild. SetSelections runs once the list is complete.
    ''' </summary>
    Private Sub LoadAllHistoryItems(ByVal currSummaryProperties As HistoryProperties)
        Dim index As Integer = 0
        ' Cleared first so that selecting the same history field repeatedly does not pile up
        ' duplicate entries.
        currSummaryProperties.MySummaryItems.Clear()
        For Each myControl In ControlStackPanel.Items
            ' The selected item is the history field itself and must not list itself as a source.
            If myControl Is ControlStackPanel.SelectedItem Then
                'don't add the item since it is already this item
            Else
                If (TypeOf myControl.content Is NumericFieldControl) Then
                    Dim mySummaryItem As New SummaryItem
                    mySummaryItem.MyType = SummaryItem.Type.Numeric
                    ' The label is copied as a string at this moment, not bound, so this entry
                    ' keeps the old text if the numeric field is renamed later.
                    mySummaryItem.Label = CType(myControl.Content, NumericFieldControl).MyProperties.MyLabel
                    'set index asside to the max count of items in the stack panel
                    mySummaryItem.Index = CType(myControl.Content, NumericFieldControl).ElementId - 1
                    currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                ElseIf (TypeOf myControl.content Is CurrencyFieldControl) Then
                    Dim mySummaryItem As New SummaryItem
                    mySummaryItem.MyType = SummaryItem.Type.Currency
                    mySummaryItem.Label = CType(myControl.Content, CurrencyFieldControl).MyProperties.MyLabel
                    'set index asside to the max count of items in the stack panel
                    mySummaryItem.Index = CType(myControl.Content, CurrencyFieldControl).ElementId - 1
                    currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                ElseIf (TypeOf myControl.content Is SummaryNumber) Then
                    Dim mySummaryItem As New SummaryItem
                    mySummaryItem.MyType = SummaryItem.Type.NumericSummary
                    mySummaryItem.Label = CType(myControl.Content, SummaryNumber).MyProperties.MyLabel
                    'set index asside to the max count of items in the stack panel
                    mySummaryItem.Index = CType(myControl.Content, SummaryNumber).ElementId - 1
                    currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                ElseIf (TypeOf myControl.content Is SummaryText) Then
                    Dim mySummaryItem As New SummaryItem
                    mySummaryItem.MyType = SummaryItem.Type.TextSummary
                    mySummaryItem.Label = CType(myControl.Content, SummaryText).MyProperties.MyLabel
                    'set index asside to the max count of items in the stack panel
                    mySummaryItem.Index = CType(myControl.Content, SummaryText).ElementId - 1
                    currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                ElseIf (TypeOf myControl.content Is ConfigrableGridControl) Then
                    ' Example of the grid expansion below: a grid with ElementId 5, columns Name
                    ' (text) and Qty (numeric, summed) and rows "Row A" and "Row B". This first
                    ' pass adds a Qty total with Index 4 and SubIndex 1, then Qty cells with
                    ' CellRow 1 and 2. The second chain further down then adds the Name cells with
                    ' SubIndex 0, plus a Name total if its summed box is checked.
                    Dim gridProperties As ConfigurableGridProperties = CType(myControl.Content, ConfigrableGridControl).MyProperties
                    Dim index2 As Integer = 0
                    ' Every child of ColumnsStackPanel must be a ConfigGridSimple, or the For Each
                    ' cast throws. That exception is caught only by IdidGetFocus's empty Catch, so
                    ' the history list would stay half built.
                    For Each child As ConfigGridSimple In gridProperties.ColumnsStackPanel.Children
                        Select Case child.MyOwnType
                            ' This pass handles only Numeric, Currency and DateTimeCalc columns.
                            ' Every other column type is left to the grid branch in the second If
                            ' chain.
                            Case ConfigGridSimple.MyType.Numeric, ConfigGridSimple.MyType.Currency, ConfigGridSimple.MyType.DateTimeCalc
                                ' IsChecked is a nullable Boolean; a Nothing value counts as
                                ' unchecked here, so an indeterminate box adds no total.
                                If (child.IsSummedCheckBox.IsChecked) Then
                                    'summing column headings if box is checked
                                    'sets index2 to the index of the child in ColumnsStackPanel
                                    Dim mySummaryItem As New SummaryItem
                                    mySummaryItem.MyType = SummaryItem.Type.ConfigGridTotal
                                    mySummaryItem.Label = gridProperties.MyLabel           'sets label to the summary header
                                    mySummaryItem.Index = CType(myControl.Content, ConfigrableGridControl).ElementId - 1
                                    ' SubIndex is the column's position among all columns,
                                    ' including those skipped by this pass, because index2 is
                                    ' advanced after the Select for every column.
                                    mySummaryItem.SubIndex = index2
                                    mySummaryItem.SubLabel = child.MyLabel       'sets label to summed heading
                                    currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                                End If
                                'summing each element's corresponding rows
                                Dim index3 As Integer = 1
                                ' Rows are read as TextBoxes, and their Text becomes each cell's
                                ' RowLabel; a row child of another type throws here.
                                For Each rowTextBox As TextBox In gridProperties.RowsStackPanel.Children
                                    Dim mySummaryItem As New SummaryItem
                                    mySummaryItem.MyType = SummaryItem.Type.ConfigGridCell
                                    mySummaryItem.Label = gridProperties.MyLabel           'sets label to the summary header
                                    mySummaryItem.Index = CType(myControl.Content, ConfigrableGridControl).ElementId - 1
                                    mySummaryItem.SubIndex = index2
                                    mySummaryItem.SubLabel = child.MyLabel       'sets label to summed heading
                                    ' Row numbers start at 1, while SubIndex starts at 0, so the
                                    ' cell at the first row of the third column has CellRow 1 and
                                    ' SubIndex 2.
                                    mySummaryItem.CellRow = index3
                                    mySummaryItem.RowLabel = rowTextBox.Text     'sets label to summed cell
                                    currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                                    index3 = index3 + 1
                                Next
                            Case Else
                        End Select
                        ' The counter is advanced for every column, whatever its type, so SubIndex
                        ' always matches the column's position in ColumnsStackPanel.
                        index2 = index2 + 1
                    Next
                ElseIf TypeOf myControl.content Is SubFormControl Then 'It's a subform, so only sub form items can reference it

                ElseIf TypeOf myControl.Content Is DatabaseItem Then   'It's a Database Item.  Database Items can't be summarised
                End If
                ' A second If chain, separate from the one above, so a grid passes through both
                ' chains. Text-like fields are added here unconditionally, unlike
                ' LoadAllSummaryItems, which adds them only when IsNumeric is False.
                If TypeOf myControl.content Is TextBoxControl Then
                    Dim mySummaryItem As New SummaryItem
                    mySummaryItem.MyType = SummaryItem.Type.Text
                    mySummaryItem.Label = CType(myControl.Content, TextBoxControl).MyProperties.MyLabel
                    'set index asside to the max count of items in the stack panel
                    mySummaryItem.Index = CType(myControl.Content, TextBoxControl).ElementId - 1
                    currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                ElseIf TypeOf myControl.content Is TextAreaControl Then
                    Dim mySummaryItem As New SummaryItem
                    mySummaryItem.MyType = SummaryItem.Type.Memo
                    mySummaryItem.Label = CType(myControl.Content, TextAreaControl).MyProperties.MyLabel
                    'set index asside to the max count of items in the stack panel
                    mySummaryItem.Index = CType(myControl.Content, TextAreaControl).ElementId - 1
                    currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                ElseIf TypeOf myControl.content Is MultiSelectDropDown Then
                    Dim mySummaryItem As New SummaryItem
                    mySummaryItem.MyType = SummaryItem.Type.MultiSelectGroup
                    mySummaryItem.Label = CType(myControl.Content, MultiSelectDropDown).MyProperties.MyLabel
                    'set index asside to the max count of items in the stack panel
                    mySummaryItem.Index = CType(myControl.Content, MultiSelectDropDown).ElementId - 1
                    currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                ElseIf TypeOf myControl.content Is CalculatorControl Then
                    Dim mySummaryItem As New SummaryItem
                    mySummaryItem.MyType = SummaryItem.Type.Calculator
                    mySummaryItem.Label = CType(myControl.Content, CalculatorControl).MyProperties.MyLabel
                    'set index asside to the max count of items in the stack panel
                    mySummaryItem.Index = CType(myControl.Content, CalculatorControl).ElementId - 1
                    currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                ElseIf TypeOf myControl.content Is LookupDropdownControl Then
                    Dim mySummaryItem As New SummaryItem
                    mySummaryItem.MyType = SummaryItem.Type.LookUpDropDown
                    mySummaryItem.Label = CType(myControl.Content, LookupDropdownControl).MyProperties.MyLabel
                    'set index asside to the max count of items in the stack panel
                    mySummaryItem.Index = CType(myControl.Content, LookupDropdownControl).ElementId - 1
                    currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                ElseIf TypeOf myControl.content Is AddressControl Then
                    Dim mySummaryItem As New SummaryItem
                    mySummaryItem.MyType = SummaryItem.Type.Address
                    mySummaryItem.Label = CType(myControl.Content, AddressControl).MyProperties.MyLabel
                    'set index asside to the max count of items in the stack panel
                    mySummaryItem.Index = CType(myControl.Content, AddressControl).ElementId - 1
                    currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                ElseIf TypeOf myControl.content Is DateGroupControl Then
                    Dim mySummaryItem As New SummaryItem
                    mySummaryItem.MyType = SummaryItem.Type.Date
                    mySummaryItem.Label = CType(myControl.Content, DateGroupControl).MyProperties.MyLabel
                    'set index asside to the max count of items in the stack panel
                    mySummaryItem.Index = CType(myControl.Content, DateGroupControl).ElementId - 1
                    currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                ElseIf TypeOf myControl.content Is DateTimeItem Then
                    Dim mySummaryItem As New SummaryItem
                    mySummaryItem.MyType = SummaryItem.Type.DateTime
                    mySummaryItem.Label = CType(myControl.Content, DateTimeItem).MyProperties.MyLabel
                    'set index asside to the max count of items in the stack panel
                    mySummaryItem.Index = CType(myControl.Content, DateTimeItem).ElementId - 1
                    currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                ElseIf TypeOf myControl.content Is TimeItem Then
                    Dim mySummaryItem As New SummaryItem
                    mySummaryItem.MyType = SummaryItem.Type.Time
                    mySummaryItem.Label = CType(myControl.Content, TimeItem).MyProperties.MyLabel
                    'set index asside to the max count of items in the stack panel
                    mySummaryItem.Index = CType(myControl.Content, TimeItem).ElementId - 1
                    currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                ElseIf TypeOf myControl.content Is RadioGroupControl Then
                    Dim mySummaryItem As New SummaryItem
                    mySummaryItem.MyType = SummaryItem.Type.RadioSelection
                    mySummaryItem.Label = CType(myControl.Content, RadioGroupControl).MyProperties.MyLabel
                    'set index asside to the max count of items in the stack panel
                    mySummaryItem.Index = CType(myControl.Content, RadioGroupControl).ElementId - 1
                    currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                ElseIf TypeOf myControl.content Is SelectionBoxControl Then
                    Dim mySummaryItem As New SummaryItem
                    mySummaryItem.MyType = SummaryItem.Type.DropdownList
                    mySummaryItem.Label = CType(myControl.Content, SelectionBoxControl).MyProperties.MyLabel
                    'set index asside to the max count of items in the stack panel
                    mySummaryItem.Index = CType(myControl.Content, SelectionBoxControl).ElementId - 1
                    currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                ElseIf (TypeOf myControl.content Is ConfigrableGridControl) Then
                    ' Second pass over the same grid, this time for the column types the first
                    ' pass skipped.
                    Dim gridProperties As ConfigurableGridProperties = CType(myControl.Content, ConfigrableGridControl).MyProperties
                    Dim index2 As Integer = 0
                    For Each child As ConfigGridSimple In gridProperties.ColumnsStackPanel.Children
                        Select Case child.MyOwnType
                            ' This list is the first pass's types plus Photo and Sign, and
                            ' matching it does nothing. Photo and Sign columns therefore get no
                            ' entries in either pass, while every remaining column type gets its
                            ' cells listed here.
                            Case ConfigGridSimple.MyType.Numeric, ConfigGridSimple.MyType.Currency, ConfigGridSimple.MyType.Photo, ConfigGridSimple.MyType.Sign, ConfigGridSimple.MyType.DateTimeCalc
                            Case Else
                                If (child.IsSummedCheckBox.IsChecked) Then
                                    'summing column headings if box is checked
                                    'sets index2 to the index of the child in ColumnsStackPanel
                                    Dim mySummaryItem As New SummaryItem
                                    mySummaryItem.MyType = SummaryItem.Type.ConfigGridTotal
                                    mySummaryItem.Label = gridProperties.MyLabel           'sets label to the summary header
                                    mySummaryItem.Index = CType(myControl.Content, ConfigrableGridControl).ElementId - 1
                                    mySummaryItem.SubIndex = index2
                                    mySummaryItem.SubLabel = child.MyLabel       'sets label to summed heading
                                    currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                                End If
                                'sets index2 to the index of the child in ColumnsStackPanel
                                Dim index3 As Integer = 1
                                For Each rowTextBox As TextBox In gridProperties.RowsStackPanel.Children
                                    Dim mySummaryItem As New SummaryItem
                                    mySummaryItem.MyType = SummaryItem.Type.ConfigGridCell
                                    mySummaryItem.Label = gridProperties.MyLabel           'sets label to the summary header
                                    mySummaryItem.Index = CType(myControl.Content, ConfigrableGridControl).ElementId - 1
                                    mySummaryItem.SubIndex = index2
                                    mySummaryItem.SubLabel = child.MyLabel       'sets label to summed heading
                                    mySummaryItem.CellRow = index3
                                    mySummaryItem.RowLabel = rowTextBox.Text     'sets label to summed cell
                                    currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                                    index3 = index3 + 1
                                Next
                        End Select
                        index2 = index2 + 1
                    Next
                End If
            End If
            index = index + 1
        Next
        ' Called once after the list is complete, so the history properties can apply their
        ' selections against the final set of entries.
        currSummaryProperties.SetSelections()
    End Sub

    ''' <summary>
    ''' Fills a summary field's three source lists from every other field in the list. Numeric,
    ''' currency, numeric-summary and grid numeric columns are always added; subforms go to
    ''' SubFormSummaries; database items go to DatabaseSummaries; and text-like fields, plus grid
    ''' columns of other types, are added only when the summary's IsNumeric is False. Afterwards it
    ''' shows or hides DbItemCheck and calls LoadAllButtons.
    ''' </summary>
    Private Sub LoadAllSummaryItems(ByVal currSummaryProperties As SummaryProperties)
        ' All three lists are cleared together so they always describe the same snapshot of the
        ' layout.
        currSummaryProperties.MySummaryItems.Clear()
        currSummaryProperties.SubFormSummaries.Clear()
        currSummaryProperties.DatabaseSummaries.Clear()
        Dim index As Integer = 0
        ' Records whether any database item was seen, which controls whether DbItemCheck is shown
        ' after the loop.
        Dim hasDatabaseItem As Boolean = False
        For Each myControl In ControlStackPanel.Items
            ' A summary field never offers itself as a source.
            If myControl Is ControlStackPanel.SelectedItem Then
                'don't add the item since it is already this item
            Else
                ' The numeric-valued kinds come first and are added whatever IsNumeric says, so
                ' even a numeric summary can use them.
                If (TypeOf myControl.content Is NumericFieldControl) Then
                    Dim mySummaryItem As New SummaryItem
                    mySummaryItem.MyType = SummaryItem.Type.Numeric
                    mySummaryItem.Label = CType(myControl.Content, NumericFieldControl).MyProperties.MyLabel
                    'set index asside to the max count of items in the stack panel
                    mySummaryItem.Index = CType(myControl.Content, NumericFieldControl).ElementId - 1
                    currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                ElseIf (TypeOf myControl.content Is CurrencyFieldControl) Then
                    Dim mySummaryItem As New SummaryItem
                    mySummaryItem.MyType = SummaryItem.Type.Currency
                    mySummaryItem.Label = CType(myControl.Content, CurrencyFieldControl).MyProperties.MyLabel
                    'set index asside to the max count of items in the stack panel
                    mySummaryItem.Index = CType(myControl.Content, CurrencyFieldControl).ElementId - 1
                    currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                ElseIf (TypeOf myControl.content Is SummaryNumber) Then
                    Dim mySummaryItem As New SummaryItem
                    mySummaryItem.MyType = SummaryItem.Type.NumericSummary
                    mySummaryItem.Label = CType(myControl.Content, SummaryNumber).MyProperties.MyLabel
                    'set index asside to the max count of items in the stack panel
                    mySummaryItem.Index = CType(myControl.Content, SummaryNumber).ElementId - 1
                    currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                ElseIf (TypeOf myControl.content Is ConfigrableGridControl) Then
                    ' Grid columns of Numeric, Currency and DateTimeCalc type expand exactly as in
                    ' LoadAllHistoryItems: one total per summed column and one cell per row, with
                    ' SubIndex counting all columns and CellRow starting at 1.
                    Dim gridProperties As ConfigurableGridProperties = CType(myControl.Content, ConfigrableGridControl).MyProperties
                    Dim index2 As Integer = 0
                    For Each child As ConfigGridSimple In gridProperties.ColumnsStackPanel.Children
                        Select Case child.MyOwnType
                            Case ConfigGridSimple.MyType.Numeric, ConfigGridSimple.MyType.Currency, ConfigGridSimple.MyType.DateTimeCalc
                                If (child.IsSummedCheckBox.IsChecked) Then
                                    'summing column headings if box is checked
                                    'sets index2 to the index of the child in ColumnsStackPanel
                                    Dim mySummaryItem As New SummaryItem
                                    mySummaryItem.MyType = SummaryItem.Type.ConfigGridTotal
                                    mySummaryItem.Label = gridProperties.MyLabel           'sets label to the summary header
                                    mySummaryItem.Index = CType(myControl.Content, ConfigrableGridControl).ElementId - 1
                                    mySummaryItem.SubIndex = index2
                                    mySummaryItem.SubLabel = child.MyLabel       'sets label to summed heading
                                    currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                                End If
                                'summing each element's corresponding rows
                                Dim index3 As Integer = 1
                                For Each rowTextBox As TextBox In gridProperties.RowsStackPanel.Children
                                    Dim mySummaryItem As New SummaryItem
                                    mySummaryItem.MyType = SummaryItem.Type.ConfigGridCell
                                    mySummaryItem.Label = gridProperties.MyLabel           'sets label to the summary header
                                    mySummaryItem.Index = CType(myControl.Content, ConfigrableGridControl).ElementId - 1
                                    mySummaryItem.SubIndex = index2
                                    mySummaryItem.SubLabel = child.MyLabel       'sets label to summed heading
                                    mySummaryItem.CellRow = index3
                                    mySummaryItem.RowLabel = rowTextBox.Text     'sets label to summed cell
                                    currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                                    index3 = index3 + 1
                                Next
                            Case Else
                        End Select
                        index2 = index2 + 1
                    Next
                ElseIf TypeOf myControl.content Is SubFormControl Then 'It's a subform, so only sub form items can reference it
                    ' A subform becomes a SubformSummary. Its SubId is ElementId unchanged,
                    ' whereas ordinary entries and database items use ElementId - 1; for example,
                    ' ElementId 4 gives SubId 4 here but ID 3 for a database item.
                    Dim newSubFormSummary As New SummaryProperties.SubformSummary With {
                                            .SubId = CType(myControl.Content, SubFormControl).ElementId,
                                            .SubName = CType(myControl.Content, SubFormControl).MyProperties.MyLabel,
                                            .SubFormID = CType(myControl.Content, SubFormControl).SubFid
                                        }
                    currSummaryProperties.SubFormSummaries.Add(newSubFormSummary)
                ElseIf TypeOf myControl.Content Is DatabaseItem Then   'If its a Database Item.  Database Items can't be summarised
                    ' Seeing any database item turns DbItemCheck visible after the loop.
                    hasDatabaseItem = True
                    ' One DataItemSummary per database item, holding one SummaryItem per
                    ' qualifying column. Each of these items carries the item's Index and the
                    ' column's DbColumnID, so a column is identified by the pair.
                    Dim databaseitemsummmary As New SummaryProperties.DataItemSummary With {
                        .ID = CType(myControl.content, DatabaseItem).ElementId - 1,
                        .Label = CType(myControl.content, DatabaseItem).MyProperties.MyLabel
                    }
                    With databaseitemsummmary
                        ' Columns are taken from the item's currentDataTable headers; when that
                        ' table is Nothing this line throws, and IdidGetFocus's Catch ends the
                        ' refresh.
                        For Each myItem As FormsManagerSvc.ColumnHeaderClass In CType(myControl.content, DatabaseItem).MyProperties.currentDataTable.DataTableHeaders
                            ' Numeric columns are added to both numeric and non-numeric summaries.
                            If myItem.ColumnType = FormsManagerSvc.ColumnTypes.numeric Then
                                'It's a numeric column
                                .MySummaryItems.Add(New SummaryItem With {.Label = myItem.ColumnHeader, .DbColumnID = myItem.ColumnID, .Index = CType(myControl.content, DatabaseItem).ElementId - 1, .MyType = SummaryItem.Type.DatabaseItem})
                            Else
                                'Text Based Column Types-Not a good thing to add to a summary
                                If currSummaryProperties.IsNumeric = False Then
                                    ' Non-numeric columns are added only when the summary is not
                                    ' numeric. For example, a table with a numeric Amount column
                                    ' and a text Name column yields just Amount for a numeric
                                    ' summary, and both for a text one.
                                    .MySummaryItems.Add(New SummaryItem With {.Label = myItem.ColumnHeader, .DbColumnID = myItem.ColumnID, .Index = CType(myControl.content, DatabaseItem).ElementId - 1, .MyType = SummaryItem.Type.DatabaseItem})
                                End If
                            End If
                        Next
                    End With
                    ' The DataItemSummary is added even when none of its columns qualified, so an
                    ' item with only text columns still appears with an empty list under a numeric
                    ' summary.
                    currSummaryProperties.DatabaseSummaries.Add(databaseitemsummmary)
                End If
                ' Text-like fields join only non-numeric summaries; this block runs for every item
                ' that reaches this point, including the numeric kinds already handled above, but
                ' none of those match its checks.
                If currSummaryProperties.IsNumeric = False Then
                    If TypeOf myControl.content Is TextBoxControl Then
                        Dim mySummaryItem As New SummaryItem
                        mySummaryItem.MyType = SummaryItem.Type.Text
                        mySummaryItem.Label = CType(myControl.Content, TextBoxControl).MyProperties.MyLabel
                        'set index asside to the max count of items in the stack panel
                        mySummaryItem.Index = CType(myControl.Content, TextBoxControl).ElementId - 1
                        currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                    ElseIf TypeOf myControl.content Is TextAreaControl Then
                        Dim mySummaryItem As New SummaryItem
                        mySummaryItem.MyType = SummaryItem.Type.Memo
                        mySummaryItem.Label = CType(myControl.Content, TextAreaControl).MyProperties.MyLabel
                        'set index asside to the max count of items in the stack panel
                        mySummaryItem.Index = CType(myControl.Content, TextAreaControl).ElementId - 1
                        currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                    ElseIf TypeOf myControl.content Is MultiSelectDropDown Then
                        Dim mySummaryItem As New SummaryItem
                        mySummaryItem.MyType = SummaryItem.Type.MultiSelectGroup
                        mySummaryItem.Label = CType(myControl.Content, MultiSelectDropDown).MyProperties.MyLabel
                        'set index asside to the max count of items in the stack panel
                        mySummaryItem.Index = CType(myControl.Content, MultiSelectDropDown).ElementId - 1
                        currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                    ElseIf TypeOf myControl.content Is CalculatorControl Then
                        Dim mySummaryItem As New SummaryItem
                        mySummaryItem.MyType = SummaryItem.Type.Calculator
                        mySummaryItem.Label = CType(myControl.Content, CalculatorControl).MyProperties.MyLabel
                        'set index asside to the max count of items in the stack panel
                        mySummaryItem.Index = CType(myControl.Content, CalculatorControl).ElementId - 1
                        currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                    ElseIf TypeOf myControl.content Is LookupDropdownControl Then
                        Dim mySummaryItem As New SummaryItem
                        mySummaryItem.MyType = SummaryItem.Type.LookUpDropDown
                        mySummaryItem.Label = CType(myControl.Content, LookupDropdownControl).MyProperties.MyLabel
                        'set index asside to the max count of items in the stack panel
                        mySummaryItem.Index = CType(myControl.Content, LookupDropdownControl).ElementId - 1
                        currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                    ElseIf TypeOf myControl.content Is AddressControl Then
                        Dim mySummaryItem As New SummaryItem
                        mySummaryItem.MyType = SummaryItem.Type.Address
                        mySummaryItem.Label = CType(myControl.Content, AddressControl).MyProperties.MyLabel
                        'set index asside to the max count of items in the stack panel
                        mySummaryItem.Index = CType(myControl.Content, AddressControl).ElementId - 1
                        currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                    ElseIf TypeOf myControl.content Is DateGroupControl Then
                        Dim mySummaryItem As New SummaryItem
                        mySummaryItem.MyType = SummaryItem.Type.Date
                        mySummaryItem.Label = CType(myControl.Content, DateGroupControl).MyProperties.MyLabel
                        'set index asside to the max count of items in the stack panel
                        mySummaryItem.Index = CType(myControl.Content, DateGroupControl).ElementId - 1
                        currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                    ElseIf TypeOf myControl.content Is DateTimeItem Then
                        Dim mySummaryItem As New SummaryItem
                        mySummaryItem.MyType = SummaryItem.Type.DateTime
                        mySummaryItem.Label = CType(myControl.Content, DateTimeItem).MyProperties.MyLabel
                        'set index asside to the max count of items in the stack panel
                        mySummaryItem.Index = CType(myControl.Content, DateTimeItem).ElementId - 1
                        currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                    ElseIf TypeOf myControl.content Is TimeItem Then
                        Dim mySummaryItem As New SummaryItem
                        mySummaryItem.MyType = SummaryItem.Type.Time
                        mySummaryItem.Label = CType(myControl.Content, TimeItem).MyProperties.MyLabel
                        'set index asside to the max count of items in the stack panel
                        mySummaryItem.Index = CType(myControl.Content, TimeItem).ElementId - 1
                        currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                    ElseIf TypeOf myControl.content Is RadioGroupControl Then
                        Dim mySummaryItem As New SummaryItem
                        mySummaryItem.MyType = SummaryItem.Type.RadioSelection
                        mySummaryItem.Label = CType(myControl.Content, RadioGroupControl).MyProperties.MyLabel
                        'set index asside to the max count of items in the stack panel
                        mySummaryItem.Index = CType(myControl.Content, RadioGroupControl).ElementId - 1
                        currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                    ElseIf TypeOf myControl.content Is SelectionBoxControl Then
                        Dim mySummaryItem As New SummaryItem
                        mySummaryItem.MyType = SummaryItem.Type.DropdownList
                        mySummaryItem.Label = CType(myControl.Content, SelectionBoxControl).MyProperties.MyLabel
                        'set index asside to the max count of items in the stack panel
                        mySummaryItem.Index = CType(myControl.Content, SelectionBoxControl).ElementId - 1
                        currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                    ElseIf (TypeOf myControl.content Is ConfigrableGridControl) Then
                        ' Remaining grid column types are expanded here, but only for non-numeric
                        ' summaries, mirroring the second grid pass in LoadAllHistoryItems.
                        Dim gridProperties As ConfigurableGridProperties = CType(myControl.Content, ConfigrableGridControl).MyProperties
                        Dim index2 As Integer = 0
                        For Each child As ConfigGridSimple In gridProperties.ColumnsStackPanel.Children
                            Select Case child.MyOwnType
                                ' Matching types were handled in the numeric pass or have no
                                ' entries. Photo and Sign columns never appear in summary lists.
                                Case ConfigGridSimple.MyType.Numeric, ConfigGridSimple.MyType.Currency, ConfigGridSimple.MyType.Photo, ConfigGridSimple.MyType.Sign, ConfigGridSimple.MyType.DateTimeCalc
                                Case Else
                                    If (child.IsSummedCheckBox.IsChecked) Then
                                        'summing column headings if box is checked
                                        'sets index2 to the index of the child in ColumnsStackPanel
                                        Dim mySummaryItem As New SummaryItem
                                        mySummaryItem.MyType = SummaryItem.Type.ConfigGridTotal
                                        mySummaryItem.Label = gridProperties.MyLabel           'sets label to the summary header
                                        mySummaryItem.Index = CType(myControl.Content, ConfigrableGridControl).ElementId - 1
                                        mySummaryItem.SubIndex = index2
                                        mySummaryItem.SubLabel = child.MyLabel       'sets label to summed heading
                                        currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                                    End If
                                    'sets index2 to the index of the child in ColumnsStackPanel
                                    Dim index3 As Integer = 1
                                    For Each rowTextBox As TextBox In gridProperties.RowsStackPanel.Children
                                        Dim mySummaryItem As New SummaryItem
                                        mySummaryItem.MyType = SummaryItem.Type.ConfigGridCell
                                        mySummaryItem.Label = gridProperties.MyLabel           'sets label to the summary header
                                        mySummaryItem.Index = CType(myControl.Content, ConfigrableGridControl).ElementId - 1
                                        mySummaryItem.SubIndex = index2
                                        mySummaryItem.SubLabel = child.MyLabel       'sets label to summed heading
                                        mySummaryItem.CellRow = index3
                                        mySummaryItem.RowLabel = rowTextBox.Text     'sets label to summed cell
                                        currSummaryProperties.MySummaryItems.Add(mySummaryItem)
                                        index3 = index3 + 1
                                    Next
                            End Select
                            index2 = index2 + 1
                        Next
                    End If
                End If
            End If
            index = index + 1
        Next
        ' DbItemCheck is shown only when at least one other field is a database item, so the
        ' option is hidden for layouts without one.
        If (hasDatabaseItem) Then
            currSummaryProperties.DbItemCheck.Visibility = Windows.Visibility.Visible
        Else
            currSummaryProperties.DbItemCheck.Visibility = Windows.Visibility.Collapsed
        End If
        ' Called after every list is final, so LoadAllButtons works from the complete rebuilt
        ' lists.
        currSummaryProperties.LoadAllButtons()
    End Sub

    ''' <summary>
    ''' Rebuilds only the database column summaries of a Simple properties panel, using the same
    ''' column rules as LoadAllSummaryItems: numeric columns always, other columns only when
    ''' IsNumeric is False. No other field type contributes here.
    ''' </summary>
    Private Sub LoadAllSimpleItems(ByVal currSimpleProperties As Simple)
        ' Cleared first so repeated selection of the same field does not duplicate database
        ' entries.
        currSimpleProperties.DatabaseSummaries.Clear()
        Dim hasDatabaseItem As Boolean
        For Each myControl In ControlStackPanel.Items
            ' The selected field itself is never a source, even if it is a database item.
            If myControl Is ControlStackPanel.SelectedItem Then
                'don't add the item since it is already this item
            Else
                ' Only database items are collected, each as a DataItemSummary whose ID is
                ' ElementId - 1.
                If TypeOf myControl.Content Is DatabaseItem Then   'If its a Database Item.  Database Items can't be summarised
                    hasDatabaseItem = True
                    Dim databaseitemsummmary As New SummaryProperties.DataItemSummary With {
                        .ID = CType(myControl.content, DatabaseItem).ElementId - 1,
                        .Label = CType(myControl.content, DatabaseItem).MyProperties.MyLabel
                    }
                    With databaseitemsummmary
                        ' Each header becomes one SummaryItem tagged DatabaseItem, carrying the
                        ' column's header text and ColumnID.
                        For Each myItem As FormsManagerSvc.ColumnHeaderClass In CType(myControl.content, DatabaseItem).MyProperties.currentDataTable.DataTableHeaders
                            If myItem.ColumnType = FormsManagerSvc.ColumnTypes.numeric Then
                                'It's a numeric column
                                .MySummaryItems.Add(New SummaryItem With {.Label = myItem.ColumnHeader, .DbColumnID = myItem.ColumnID, .Index = CType(myControl.content, DatabaseItem).ElementId - 1, .MyType = SummaryItem.Type.DatabaseItem})
                            Else
                                'Text Based Column Types-Not a good thing to add to a summary
                                If currSimpleProperties.IsNumeric = False Then
                                    ' Text-typed columns are offered only to non-numeric panels; a
                                    ' numeric panel sees just the numeric columns.
                                    .MySummaryItems.Add(New SummaryItem With {.Label = myItem.ColumnHeader, .DbColumnID = myItem.ColumnID, .Index = CType(myControl.content, DatabaseItem).ElementId - 1, .MyType = SummaryItem.Type.DatabaseItem})
                                End If
                            End If
                        Next
                    End With
                    ' Added even if no column qualified, so every database item is listed for the
                    ' panel.
                    currSimpleProperties.DatabaseSummaries.Add(databaseitemsummmary)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' For each condition source in a ConditionalLogic, rebuilds its CompareItems from the other
    ''' sources of a compatible type. Two sources are compatible when they have the same type, or
    ''' when one is Numeric and the other NumberSummary. Each compare item shares its source's
    ''' DataContext and binds MyLabel, so renames show through. It must run after
    ''' MyConditionalLogicSelectionItems is complete, since it pairs each entry with all the others.
    ''' </summary>
    Private Sub LoadAllPreviousItemsIntoCompareConditionalItems(ByVal currConditionalLogic As ConditionalLogic)
        Try
            ' Outer loop: the source whose compare list is being rebuilt.
            For Each currConditionalItem As ConditionalLogicSelectionItem In currConditionalLogic.MyConditionalLogicSelectionItems
                ' Clearing first makes each call replace the compare list rather than adding to
                ' it.
                currConditionalItem.CompareItems.Clear()
                For Each tmpConditionalItem As ConditionalLogicSelectionItem In currConditionalLogic.MyConditionalLogicSelectionItems
                    ' A source is never compared with itself. Ids that differ by less than 0.00001
                    ' count as the same field, which for whole-number ids means equal ids.
                    If Math.Abs(tmpConditionalItem.Id - currConditionalItem.Id) < 0.00001 Then
                        Continue For
                    End If
                    Dim allowItem As Boolean = False
                    ' Numeric and NumberSummary are accepted in either direction. Example: sources
                    ' Numeric A (id 3), NumberSummary B (id 7) and Text C (id 9) give A the
                    ' compare item B, give B the compare item A, and give C nothing unless another
                    ' Text source exists.
                    If ((currConditionalItem.MyType.Equals(ConditionalLogicSelectionItem.Type.Numeric) AndAlso tmpConditionalItem.MyType.Equals(ConditionalLogicSelectionItem.Type.NumberSummary)) Or (currConditionalItem.MyType.Equals(ConditionalLogicSelectionItem.Type.NumberSummary) AndAlso tmpConditionalItem.MyType.Equals(ConditionalLogicSelectionItem.Type.Numeric))) Then
                        allowItem = True
                    Else
                        ' Otherwise only sources of exactly the same type are compatible, so a
                        ' Currency field is never compared with a Numeric one.
                        If (tmpConditionalItem.MyType = currConditionalItem.MyType) Then
                            allowItem = True
                        End If
                    End If
                    If (allowItem) Then
                        ' Only the types listed here produce compare items; an allowed pair of any
                        ' other type adds nothing.
                        Select Case tmpConditionalItem.MyType
                            Case ConditionalLogicSelectionItem.Type.Check
                                Dim newCompareItem As ConditionalLogicCompareItem = New ConditionalLogicCompareItem With {.MyType = ConditionalLogicCompareItem.Type.Check}
                                ' Sharing the source's DataContext and binding MyLabel makes the
                                ' compare item show the source field's current label, and a later
                                ' rename updates it with no rebuild.
                                newCompareItem.HoldingTextBox.DataContext = tmpConditionalItem.HoldingTextBox.DataContext
                                newCompareItem.HoldingTextBox.SetBinding(TextBlock.TextProperty, New Binding("MyLabel"))
                                ' The compare item keeps the source's Id, so it still refers to
                                ' the same field after labels change.
                                newCompareItem.Id = tmpConditionalItem.Id
                                currConditionalItem.CompareItems.Add(newCompareItem)
                            Case ConditionalLogicSelectionItem.Type.Counter
                                Dim newCompareItem As ConditionalLogicCompareItem = New ConditionalLogicCompareItem With {.MyType = ConditionalLogicCompareItem.Type.Counter}
                                newCompareItem.HoldingTextBox.DataContext = tmpConditionalItem.HoldingTextBox.DataContext
                                newCompareItem.HoldingTextBox.SetBinding(TextBlock.TextProperty, New Binding("MyLabel"))
                                newCompareItem.Id = tmpConditionalItem.Id
                                currConditionalItem.CompareItems.Add(newCompareItem)
                            Case ConditionalLogicSelectionItem.Type.Currency
                                Dim newCompareItem As ConditionalLogicCompareItem = New ConditionalLogicCompareItem With {.MyType = ConditionalLogicCompareItem.Type.Currency}
                                newCompareItem.HoldingTextBox.DataContext = tmpConditionalItem.HoldingTextBox.DataContext
                                newCompareItem.HoldingTextBox.SetBinding(TextBlock.TextProperty, New Binding("MyLabel"))
                                newCompareItem.Id = tmpConditionalItem.Id
                                currConditionalItem.CompareItems.Add(newCompareItem)
                            Case ConditionalLogicSelectionItem.Type.MultiSelect
                                Dim newCompareItem As ConditionalLogicCompareItem = New ConditionalLogicCompareItem With {.MyType = ConditionalLogicCompareItem.Type.MultiSelect}
                                newCompareItem.HoldingTextBox.DataContext = tmpConditionalItem.HoldingTextBox.DataContext
                                newCompareItem.HoldingTextBox.SetBinding(TextBlock.TextProperty, New Binding("MyLabel"))
                                newCompareItem.Id = tmpConditionalItem.Id
                                currConditionalItem.CompareItems.Add(newCompareItem)
                            Case ConditionalLogicSelectionItem.Type.NumberSummary
                                Dim newCompareItem As ConditionalLogicCompareItem = New ConditionalLogicCompareItem With {.MyType = ConditionalLogicCompareItem.Type.NumberSummary}
                                newCompareItem.HoldingTextBox.DataContext = tmpConditionalItem.HoldingTextBox.DataContext
                                newCompareItem.HoldingTextBox.SetBinding(TextBlock.TextProperty, New Binding("MyLabel"))
                                newCompareItem.Id = tmpConditionalItem.Id
                                currConditionalItem.CompareItems.Add(newCompareItem)
                            Case ConditionalLogicSelectionItem.Type.Numeric
                                Dim newCompareItem As ConditionalLogicCompareItem = New ConditionalLogicCompareItem With {.MyType = ConditionalLogicCompareItem.Type.Numeric}
                                newCompareItem.HoldingTextBox.DataContext = tmpConditionalItem.HoldingTextBox.DataContext
                                newCompareItem.HoldingTextBox.SetBinding(TextBlock.TextProperty, New Binding("MyLabel"))
                                newCompareItem.Id = tmpConditionalItem.Id
                                currConditionalItem.CompareItems.Add(newCompareItem)
                            Case ConditionalLogicSelectionItem.Type.Radio
                                Dim newCompareItem As ConditionalLogicCompareItem = New ConditionalLogicCompareItem With {.MyType = ConditionalLogicCompareItem.Type.Radio}
                                newCompareItem.HoldingTextBox.DataContext = tmpConditionalItem.HoldingTextBox.DataContext
                                newCompareItem.HoldingTextBox.SetBinding(TextBlock.TextProperty, New Binding("MyLabel"))
                                newCompareItem.Id = tmpConditionalItem.Id
                                currConditionalItem.CompareItems.Add(newCompareItem)
                            Case ConditionalLogicSelectionItem.Type.Selection
                                Dim newCompareItem As ConditionalLogicCompareItem = New ConditionalLogicCompareItem With {.MyType = ConditionalLogicCompareItem.Type.Selection}
                                newCompareItem.HoldingTextBox.DataContext = tmpConditionalItem.HoldingTextBox.DataContext
                                newCompareItem.HoldingTextBox.SetBinding(TextBlock.TextProperty, New Binding("MyLabel"))
                                newCompareItem.Id = tmpConditionalItem.Id
                                currConditionalItem.CompareItems.Add(newCompareItem)
                            Case ConditionalLogicSelectionItem.Type.Text
                                Dim newCompareItem As ConditionalLogicCompareItem = New ConditionalLogicCompareItem With {.MyType = ConditionalLogicCompareItem.Type.Text}
                                newCompareItem.HoldingTextBox.DataContext = tmpConditionalItem.HoldingTextBox.DataContext
                                newCompareItem.HoldingTextBox.SetBinding(TextBlock.TextProperty, New Binding("MyLabel"))
                                newCompareItem.Id = tmpConditionalItem.Id
                                currConditionalItem.CompareItems.Add(newCompareItem)
                            Case ConditionalLogicSelectionItem.Type.TextSummary
                                Dim newCompareItem As ConditionalLogicCompareItem = New ConditionalLogicCompareItem With {.MyType = ConditionalLogicCompareItem.Type.TextSummary}
                                newCompareItem.HoldingTextBox.DataContext = tmpConditionalItem.HoldingTextBox.DataContext
                                newCompareItem.HoldingTextBox.SetBinding(TextBlock.TextProperty, New Binding("MyLabel"))
                                newCompareItem.Id = tmpConditionalItem.Id
                                currConditionalItem.CompareItems.Add(newCompareItem)
                        End Select
                    End If
                Next
            Next
        Catch ex As Exception
            ' Any failure in the rebuild stops it at that point and is reported with a generic
            ' message box; compare lists built before the failure remain as they are.
            MessageBox.Show("Error regenerating compare condition items... ")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the condition sources for one ConditionalLogic from every other field in the list:
    ''' checkboxes, radio groups, selections, text boxes, numeric and currency fields, numeric and
    ''' text summaries, multi-selects and counters, skipping any whose ChkConditionalHide box is
    ''' checked. It then shows or hides the panel, builds the compare lists and calls Reassign.
    ''' Called from IdidGetFocus for the selected field and from ReassignLogic for every field.
    ''' </summary>
    Private Sub LoadAllPreviousItemsIntoConditionalItems(ByVal currConditionalLogic As ConditionalLogic)
        Try
            ' Both source collections are emptied so the result reflects only the current layout.
            currConditionalLogic.MyConditionalLogicSelectionItems.Clear() 'Clear all the items.
            ' DontChange is raised for the whole rebuild and lowered again before Reassign is
            ' called.
            currConditionalLogic.DontChange = True
            currConditionalLogic.MyConditionalSelectionItems.Clear()
            ' The If in the unnumbered check below treats reassignOwner as set during
            ' ReassignLogic; when it is Nothing, the selected item is the one left out.
            For Each listItem In ControlStackPanel.Items
                ' The field whose logic is being rebuilt is left out of the sources. Outside
                ' ReassignLogic that is the item currently selected in the layout.
                If listItem Is If(reassignOwner, ControlStackPanel.SelectedItem) Then
                Else

                    ' The chain is ordered by TypeOf, and the first matching type decides which
                    ' kind of source a field becomes.
                    If (TypeOf listItem.Content Is CheckBoxGroupControl) Then
                        ' A field with ChkConditionalHide checked is skipped by Continue For and
                        ' offers no source to any other field's conditions.
                        If CType(listItem.Content, CheckBoxGroupControl).MyProperties.ChkConditionalHide.IsChecked Then
                            Continue For
                        End If
                        ' The new source's label display is bound to the checkbox field's own
                        ' properties, so renames show through without a rebuild.
                        Dim newSelectionItem As ConditionalLogicSelectionItem = New ConditionalLogicSelectionItem With {.MyType = ConditionalLogicSelectionItem.Type.Check}
                        newSelectionItem.HoldingTextBox.DataContext = CType(listItem.Content, CheckBoxGroupControl).MyProperties
                        newSelectionItem.HoldingTextBox.SetBinding(TextBlock.TextProperty, New Binding("MyLabel"))
                        ' Condition sources keep ElementId unchanged, unlike the summary entries
                        ' built above, which use ElementId - 1.
                        newSelectionItem.Id = CType(listItem.Content, CheckBoxGroupControl).ElementId
                        ' A checkbox offers exactly two values in this order, so index 0 is
                        ' "False" and index 1 is "True".
                        newSelectionItem.SelectionList.Add("False")
                        newSelectionItem.SelectionList.Add("True")
                        currConditionalLogic.MyConditionalLogicSelectionItems.Add(newSelectionItem)
                        currConditionalLogic.MyConditionalSelectionItems.Add(newSelectionItem)
                    ElseIf (TypeOf listItem.Content Is RadioGroupControl) Then
                        If CType(listItem.Content, RadioGroupControl).MyProperties.ChkConditionalHide.IsChecked Then
                            Continue For
                        End If
                        Dim newSelectionItem As ConditionalLogicSelectionItem = New ConditionalLogicSelectionItem With {.MyType = ConditionalLogicSelectionItem.Type.Radio}
                        newSelectionItem.HoldingTextBox.DataContext = CType(listItem.Content, RadioGroupControl).MyProperties
                        newSelectionItem.HoldingTextBox.SetBinding(TextBlock.TextProperty, New Binding("MyLabel"))
                        newSelectionItem.Id = CType(listItem.Content, RadioGroupControl).ElementId
                        ' Option texts are copied in row order at rebuild time. Each row must be a
                        ' SingleSelectionItem, otherwise the cast throws and the Catch below
                        ' reports it and abandons the remaining fields.
                        For Each item As SingleSelectionItem In CType(listItem.Content, RadioGroupControl).MyProperties.RowsStackPanel.Children
                            newSelectionItem.SelectionList.Add(item.SelectionTextBox.Text)
                        Next
                        currConditionalLogic.MyConditionalLogicSelectionItems.Add(newSelectionItem)
                        currConditionalLogic.MyConditionalSelectionItems.Add(newSelectionItem)
                    ElseIf (TypeOf listItem.Content Is SelectionBoxControl) Then
                        If CType(listItem.Content, SelectionBoxControl).MyProperties.ChkConditionalHide.IsChecked Then
                            Continue For
                        End If
                        Dim newSelectionItem As ConditionalLogicSelectionItem = New ConditionalLogicSelectionItem With {.MyType = ConditionalLogicSelectionItem.Type.Selection}
                        newSelectionItem.HoldingTextBox.DataContext = CType(listItem.Content, SelectionBoxControl).MyProperties
                        newSelectionItem.HoldingTextBox.SetBinding(TextBlock.TextProperty, New Binding("MyLabel"))
                        newSelectionItem.Id = CType(listItem.Content, SelectionBoxControl).ElementId
                        For Each item As SingleSelectionItem In CType(listItem.Content, SelectionBoxControl).MyProperties.RowsStackPanel.Children
                            newSelectionItem.SelectionList.Add(item.SelectionTextBox.Text)
                        Next
                        currConditionalLogic.MyConditionalLogicSelectionItems.Add(newSelectionItem)
                        currConditionalLogic.MyConditionalSelectionItems.Add(newSelectionItem)
                    ElseIf (TypeOf listItem.content Is TextBoxControl) Then
                        If CType(listItem.Content, TextBoxControl).MyProperties.ChkConditionalHide.IsChecked Then
                            Continue For
                        End If
                        Dim newSelectionItem As ConditionalLogicSelectionItem = New ConditionalLogicSelectionItem With {.MyType = ConditionalLogicSelectionItem.Type.Text}
                        newSelectionItem.HoldingTextBox.DataContext = CType(listItem.Content, TextBoxControl).MyProperties
                        newSelectionItem.HoldingTextBox.SetBinding(TextBlock.TextProperty, New Binding("MyLabel"))
                        newSelectionItem.Id = CType(listItem.Content, TextBoxControl).ElementId
                        currConditionalLogic.MyConditionalLogicSelectionItems.Add(newSelectionItem)
                        currConditionalLogic.MyConditionalSelectionItems.Add(newSelectionItem)
                    ElseIf (TypeOf listItem.content Is NumericFieldControl) Then
                        If CType(listItem.Content, NumericFieldControl).MyProperties.ChkConditionalHide.IsChecked Then
                            Continue For
                        End If
                        ' Numeric sources can later be compared with NumberSummary sources as well
                        ' as with other Numeric ones.
                        Dim newSelectionItem As ConditionalLogicSelectionItem = New ConditionalLogicSelectionItem With {.MyType = ConditionalLogicSelectionItem.Type.Numeric}
                        newSelectionItem.HoldingTextBox.DataContext = CType(listItem.Content, NumericFieldControl).MyProperties
                        newSelectionItem.HoldingTextBox.SetBinding(TextBlock.TextProperty, New Binding("MyLabel"))
                        newSelectionItem.Id = CType(listItem.Content, NumericFieldControl).ElementId
                        currConditionalLogic.MyConditionalLogicSelectionItems.Add(newSelectionItem)
                        currConditionalLogic.MyConditionalSelectionItems.Add(newSelectionItem)
                    ElseIf (TypeOf listItem.content Is CurrencyFieldControl) Then
                        If CType(listItem.Content, CurrencyFieldControl).MyProperties.ChkConditionalHide.IsChecked Then
                            Continue For
                        End If
                        Dim newSelectionItem As ConditionalLogicSelectionItem = New ConditionalLogicSelectionItem With {.MyType = ConditionalLogicSelectionItem.Type.Currency}
                        newSelectionItem.HoldingTextBox.DataContext = CType(listItem.Content, CurrencyFieldControl).MyProperties
                        newSelectionItem.HoldingTextBox.SetBinding(TextBlock.TextProperty, New Binding("MyLabel"))
                        newSelectionItem.Id = CType(listItem.Content, CurrencyFieldControl).ElementId
                        currConditionalLogic.MyConditionalLogicSelectionItems.Add(newSelectionItem)
                        currConditionalLogic.MyConditionalSelectionItems.Add(newSelectionItem)
                    ElseIf (TypeOf listItem.content Is SummaryNumber) Then
                        If CType(listItem.Content, SummaryNumber).MyProperties.ChkConditionalHide.IsChecked Then
                            Continue For
                        End If
                        ' A numeric summary is offered as a NumberSummary source, which compare
                        ' lists pair with Numeric fields.
                        Dim newSelectionItem As ConditionalLogicSelectionItem = New ConditionalLogicSelectionItem With {.MyType = ConditionalLogicSelectionItem.Type.NumberSummary}
                        newSelectionItem.HoldingTextBox.DataContext = CType(listItem.Content, SummaryNumber).MyProperties
                        newSelectionItem.HoldingTextBox.SetBinding(TextBlock.TextProperty, New Binding("MyLabel"))
                        newSelectionItem.Id = CType(listItem.Content, SummaryNumber).ElementId
                        currConditionalLogic.MyConditionalLogicSelectionItems.Add(newSelectionItem)
                        currConditionalLogic.MyConditionalSelectionItems.Add(newSelectionItem)
                    ElseIf (TypeOf listItem.content Is SummaryText) Then
                        If CType(listItem.Content, SummaryText).MyProperties.ChkConditionalHide.IsChecked Then
                            Continue For
                        End If
                        ' A text summary becomes a TextSummary source, which is compared only with
                        ' other TextSummary sources.
                        Dim newSelectionItem As ConditionalLogicSelectionItem = New ConditionalLogicSelectionItem With {.MyType = ConditionalLogicSelectionItem.Type.TextSummary}
                        newSelectionItem.HoldingTextBox.DataContext = CType(listItem.Content, SummaryText).MyProperties
                        newSelectionItem.HoldingTextBox.SetBinding(TextBlock.TextProperty, New Binding("MyLabel"))
                        newSelectionItem.Id = CType(listItem.Content, SummaryText).ElementId
                        currConditionalLogic.MyConditionalLogicSelectionItems.Add(newSelectionItem)
                        currConditionalLogic.MyConditionalSelectionItems.Add(newSelectionItem)
                    ElseIf (TypeOf listItem.content Is MultiSelectDropDown) Then
                        If CType(listItem.Content, MultiSelectDropDown).MyProperties.ChkConditionalHide.IsChecked Then
                            Continue For
                        End If
                        ' Multi-selects list their options the same way as radio groups and
                        ' selections, read from their own RowsStackPanel rows.
                        Dim newSelectionItem As ConditionalLogicSelectionItem = New ConditionalLogicSelectionItem With {.MyType = ConditionalLogicSelectionItem.Type.MultiSelect}
                        newSelectionItem.HoldingTextBox.DataContext = CType(listItem.Content, MultiSelectDropDown).MyProperties
                        newSelectionItem.HoldingTextBox.SetBinding(TextBlock.TextProperty, New Binding("MyLabel"))
                        newSelectionItem.Id = CType(listItem.Content, MultiSelectDropDown).ElementId
                        For Each child As SingleSelectionItem In CType(listItem.Content, MultiSelectDropDown).MyProperties.RowsStackPanel.Children
                            newSelectionItem.SelectionList.Add(child.SelectionTextBox.Text)
                        Next
                        currConditionalLogic.MyConditionalLogicSelectionItems.Add(newSelectionItem)
                        currConditionalLogic.MyConditionalSelectionItems.Add(newSelectionItem)
                    ElseIf (TypeOf listItem.content Is CounterControl) Then
                        If CType(listItem.Content, CounterControl).MyProperties.ChkConditionalHide.IsChecked Then
                            Continue For
                        End If
                        ' Counters are the only source with a second binding: besides the label,
                        ' HoldingCounter tracks the counter's value.
                        Dim newSelectionItem As ConditionalLogicSelectionItem = New ConditionalLogicSelectionItem With {.MyType = ConditionalLogicSelectionItem.Type.Counter}
                        newSelectionItem.HoldingTextBox.DataContext = CType(listItem.Content, CounterControl).MyProperties
                        newSelectionItem.HoldingTextBox.SetBinding(TextBlock.TextProperty, New Binding("MyLabel"))
                        newSelectionItem.HoldingCounter.DataContext = CType(listItem.Content, CounterControl).MyProperties
                        ' Binds the masked numeric input's Value to the counter's CounterValue, so
                        ' the condition panel shows the counter's current value.
                        newSelectionItem.HoldingCounter.SetBinding(Telerik.Windows.Controls.RadMaskedNumericInput.ValueProperty, New Binding("CounterValue"))
                        newSelectionItem.Id = CType(listItem.Content, CounterControl).ElementId
                        currConditionalLogic.MyConditionalLogicSelectionItems.Add(newSelectionItem)
                        currConditionalLogic.MyConditionalSelectionItems.Add(newSelectionItem)
                    End If
                End If
            Next
            ' Lowered before the visibility change and Reassign, so those steps run with
            ' DontChange off.
            currConditionalLogic.DontChange = False
            ' No sources means nothing to base a condition on, so the panel is hidden. For
            ' example, the first field added to an empty form always gets a hidden panel, because
            ' the only item in the list is itself.
            If (currConditionalLogic.MyConditionalLogicSelectionItems.Count = 0) Then
                currConditionalLogic.Visibility = Windows.Visibility.Collapsed
            Else
                currConditionalLogic.Visibility = Windows.Visibility.Visible
                ' Compare lists are built only now, once every source exists, because each
                ' source's list is drawn from all the others.
                LoadAllPreviousItemsIntoCompareConditionalItems(currConditionalLogic)
                ' Reassign runs last, after both the source lists and the compare lists are
                ' complete.
                currConditionalLogic.Reassign()
            End If
        Catch ex As Exception
            ' Any failure during the rebuild is reported with this generic message, and the rest
            ' of the rebuild, including the visibility change and Reassign, is skipped.
            MessageBox.Show("Error regenerating condition items... ")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the conditional-logic sources of every field in the list, not just the selected
    ''' one. For each field it finds that field's ConditionalLogic by control type and rebuilds it
    ''' with that field excluded from the sources. Example: with fields A, B and C and B selected,
    ''' A's logic is rebuilt from B and C, B's from A and C, and C's from A and B.
    ''' </summary>
    Public Sub ReassignLogic()
        ' Fields are visited in list order, and each rebuild reads the whole list again, so every
        ' field sees the layout as it is at that moment.
        For Each listItem In ControlStackPanel.Items
            Dim currConditionalLogic As ConditionalLogic
            ' Each field has its own Try, so a failure while reading one field's properties skips
            ' only that field and the loop goes on with the next.
            Try
                ' The chain maps each known control type to its properties' MyConditionalLogic;
                ' the first matching type wins.
                If TypeOf listItem.Content Is LabelControl Then
                    currConditionalLogic = CType(listItem.Content, LabelControl).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is TextBoxControl Then
                    currConditionalLogic = CType(listItem.Content, TextBoxControl).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is TextAreaControl Then
                    currConditionalLogic = CType(listItem.Content, TextAreaControl).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is AddressControl Then
                    currConditionalLogic = CType(listItem.Content, AddressControl).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is SelectionBoxControl Then
                    currConditionalLogic = CType(listItem.Content, SelectionBoxControl).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is MultiSelectDropDown Then
                    currConditionalLogic = CType(listItem.Content, MultiSelectDropDown).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is DocumentItem Then
                    currConditionalLogic = CType(listItem.Content, DocumentItem).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.Content Is CheckBoxGroupControl Then
                    currConditionalLogic = CType(listItem.Content, CheckBoxGroupControl).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is RadioGroupControl Then
                    currConditionalLogic = CType(listItem.Content, RadioGroupControl).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is DateGroupControl Then
                    currConditionalLogic = CType(listItem.Content, DateGroupControl).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is DateTimeItem Then
                    currConditionalLogic = CType(listItem.Content, DateTimeItem).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is TimeItem Then
                    currConditionalLogic = CType(listItem.Content, TimeItem).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is PasswordControl Then
                    currConditionalLogic = CType(listItem.Content, PasswordControl).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is CaptureImageControl Then
                    currConditionalLogic = CType(listItem.Content, CaptureImageControl).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is EditableImageControl Then
                    currConditionalLogic = CType(listItem.Content, EditableImageControl).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is DocusignControl Then
                    currConditionalLogic = CType(listItem.Content, DocusignControl).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is SketchControl Then
                    currConditionalLogic = CType(listItem.Content, SketchControl).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is VideoControl Then
                    currConditionalLogic = CType(listItem.Content, VideoControl).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is AudioControl Then
                    currConditionalLogic = CType(listItem.Content, AudioControl).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is CalculatorControl Then
                    currConditionalLogic = CType(listItem.Content, CalculatorControl).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is NumericFieldControl Then
                    currConditionalLogic = CType(listItem.Content, NumericFieldControl).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is DisplayTextAreaControl Then
                    currConditionalLogic = CType(listItem.Content, DisplayTextAreaControl).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is CurrencyFieldControl Then
                    currConditionalLogic = CType(listItem.Content, CurrencyFieldControl).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is AdvancedDrawingControl Then
                    currConditionalLogic = CType(listItem.Content, AdvancedDrawingControl).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is ConfigrableGridControl Then
                    currConditionalLogic = CType(listItem.Content, ConfigrableGridControl).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is LookupDropdownControl Then
                    currConditionalLogic = CType(listItem.Content, LookupDropdownControl).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is SubFormControl Then
                    currConditionalLogic = CType(listItem.Content, SubFormControl).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is SubmitButtonControl Then
                    currConditionalLogic = CType(listItem.Content, SubmitButtonControl).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is DocumentUpload Then
                    currConditionalLogic = CType(listItem.Content, DocumentUpload).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.Content Is SummaryNumber Then
                    currConditionalLogic = CType(listItem.Content, SummaryNumber).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is SummaryText Then
                    currConditionalLogic = CType(listItem.Content, SummaryText).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is CounterControl Then
                    currConditionalLogic = CType(listItem.Content, CounterControl).MyProperties.MyConditionalLogic
                ElseIf TypeOf listItem.content Is DatabaseItem Then
                    currConditionalLogic = CType(listItem.Content, DatabaseItem).MyProperties.MyConditionalLogic
                Else
                    ' Any other content has no conditional logic to rebuild and is skipped by the
                    ' check below.
                    currConditionalLogic = Nothing
                End If

                ' A field whose properties return Nothing for MyConditionalLogic is skipped as
                ' well.
                If (currConditionalLogic IsNot Nothing) Then
                    ' While the rebuild runs, reassignOwner makes this field, not the selected
                    ' one, the item left out. The selected field is then an ordinary source for
                    ' the others.
                    reassignOwner = listItem
                    LoadAllPreviousItemsIntoConditionalItems(currConditionalLogic)
                    ' Reset straight after the call. LoadAllPreviousItemsIntoConditionalItems
                    ' catches its own errors, so the reset is reached even when that rebuild
                    ' fails, and later selections once again exclude the selected item.
                    reassignOwner = Nothing
                End If
            Catch ex As Exception
            End Try
        Next
    End Sub

End Class
