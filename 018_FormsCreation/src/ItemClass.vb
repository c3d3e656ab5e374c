' Each instance stands for one field of a dynamic form and moves that field's value between a WPF
' control and JSON. ItemOption builds the control once, choosing its class by ItemType from the
' metadata properties and locking it when the user's groups do not match. Output then reads that
' control and returns a Newtonsoft JProperty named by ID (a list of them for subforms), setting
' MissingField when a required field is empty. The Input setter parses a stored string, in the
' shapes Output writes, back into the same control, and SetCompareColour tints its border.
' ItemOption must be read before the other three members, because they all work on the cached
' _ItemOption field directly.
Imports System.Text.RegularExpressions
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports FormsCreatorServiceConnector
Imports FormsManagerServiceConnector
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Telerik.Windows.Controls
Imports Themes

''' <summary>
''' One instance describes a single form field. The public properties are plain settings and must be
''' filled before ItemOption is first read, because each control constructor receives them only at
''' that moment; changing Label, Required or the others afterwards does not reach a control that is
''' already built.
''' </summary>
Public Class ItemClass

    ''' <summary>
    ''' ID becomes the JSON property name in every Output branch and the prefix of grid cell keys
    ''' such as "12[r1c2]"; the Subform branch of Input also finds child fields by comparing
    ''' ID.ToString with parts of the stored path.
    ''' </summary>
    Public Property ID As Integer
    ''' <summary>
    ''' ItemType drives the Select Case in ItemOption, Output, SetCompareColour and Input, so a
    ''' field kind must be handled in all four for it to display, serialise, tint and reload.
    ''' </summary>
    Public Property ItemType As Type
    Public Property Ref As String
    ''' <summary>
    ''' Nullable because only some kinds use it: Subform and ClonableSubform call Position.Value,
    ''' which throws InvalidOperationException when it is unset, while ConfigurableGrid receives the
    ''' nullable value as it is.
    ''' </summary>
    Public Property Position As Integer?
    Public Property NeverShowMe As Boolean
    ''' <summary>
    ''' Defaults to an empty string, so the constructors that take a form tag get Nothing only if a
    ''' caller assigns Nothing explicitly.
    ''' </summary>
    Public Property FormTag As String = ""
    Public Property Summary As String
    Public Property Main As Main
    Public Property Label As String
    Public Property DefaultValue As String
    Public Property Order As Integer
    Public Property Required As Boolean
    ''' <summary>
    ''' Only the NumericControl constructor receives this flag.
    ''' </summary>
    Public Property ShowGridRow As Boolean
    Public Property RawData As Object
    Public Property Security As Boolean
    ''' <summary>
    ''' Unlike ID, this is handed only to DocumentUpload, in the argument position where the other
    ''' controls receive the field ID.
    ''' </summary>
    Public Property FormID As Integer

    ''' <summary>
    ''' Passed to the Subform, ClonableSubform and ConfigurableGrid constructors, together with
    ''' FormTreeView.
    ''' </summary>
    Public Property FormsReturn As FormsManagerSvc.FormsReturn
    ''' <summary>
    ''' Backing store for ItemOption. It stays Nothing until ItemOption is read. Output,
    ''' SetCompareColour and Input use this field and not the property, so they never build the
    ''' control themselves; Input exits early and the other two fail on a cast of Nothing if it was
    ''' never built.
    ''' </summary>
    Private _ItemOption As Object

    Public surface As New Canvas()

    ''' <summary>
    ''' Set to True by Output when a required field has no value. This class never sets it back to
    ''' False, so a caller that validates more than once must clear it between passes.
    ''' </summary>
    Public Property MissingField As Boolean
    Public Property ItemsToDownload As Boolean

    ''' <summary>
    ''' When True, every control built in ItemOption except Formlabel and Counter is checked with
    ''' IsNotAllowed and locked if that check returns True.
    ''' </summary>
    Public Property UserPermissions As Boolean
    ''' <summary>
    ''' Read by IsNotAllowed; it must not be Nothing whenever UserPermissions is True, otherwise
    ''' building the control throws from inside the ItemOption getter.
    ''' </summary>
    Public Property UserGroupIds As List(Of Integer)
    ''' <summary>
    ''' Passed to the TextInput, DateGroup, NumericControl and DateTimeItem constructors. Input also
    ''' reads FormDetails.First().FilledFormID from it for text fields configured to show the
    ''' filled-form ID.
    ''' </summary>
    Public Property FormManager As FormsManagerSvc.FormManagerClass

    Public Property IsAdditional As Boolean

    ''' <summary>
    ''' Handed to the Subform, ClonableSubform and ConfigurableGrid constructors along with
    ''' FormsReturn.
    ''' </summary>
    Public Property FormTreeView As List(Of FormClass)

    ''' <summary>
    ''' Lazily creates the control for ItemType, caches it in _ItemOption and returns that same
    ''' instance on every later read. Each case passes a different subset of the field's settings to
    ''' its constructor and then, when UserPermissions is True and IsNotAllowed reports no matching
    ''' group, locks it. SubmitButton, LargeAcknowledgeText and HistoryLog have no case here, so for
    ''' them the result stays Nothing and each read runs the Select again.
    ''' </summary>
    Public ReadOnly Property ItemOption() As Object
        Get
            ' Building only while the cache is empty means construction happens once, so Output
            ' and Input always work on the same instance this property handed out.
            If _ItemOption Is Nothing Then
                Select Case ItemType
                    Case Type.Formlabel
                        ' No permission check is applied to labels.
                        _ItemOption = New FormLabel(Label, ItemJson)
                    Case Type.Input
                        _ItemOption = New TextInput(Label, Security, Required, ID, ItemJson, FormManager, FormTag)

                        ' The same two-step check repeats in the cases below, and the group test
                        ' only runs when UserPermissions is True. For TextInput and TextArea the
                        ' lock sets IsReadOnly on the text box, so it stays enabled but cannot be
                        ' edited; the other controls are disabled entirely through IsEnabled.
                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, TextInput).TxtContent.IsReadOnly = True

                            End If
                        End If
                    Case Type.TextArea
                        _ItemOption = New TextArea(Label, Security, Required, ID, ItemJson, FormTag)

                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, TextArea).TxtContent.IsReadOnly = True

                            End If
                        End If
                    Case Type.Address
                        _ItemOption = New Address(Label, Required, ID, ItemJson, FormTag)
                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, Address).IsEnabled = False

                            End If
                        End If
                    Case Type.SelectGroup
                        _ItemOption = New SelectionItem(Label, ItemJson, ID, Required, FormTag)
                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, SelectionItem).IsEnabled = False

                            End If
                        End If
                    Case Type.MultiSelect
                        _ItemOption = New MultiSelectDropdown(Label, ItemJson, ID, Required, FormTag)
                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, MultiSelectDropdown).IsEnabled = False
                            End If
                        End If
                    Case Type.CheckGroup
                        ' CheckGroup is built without FormTag; its constructor takes the required
                        ' flag before the ID.
                        _ItemOption = New CheckGroup(Label, Required, ID, ItemJson)
                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, CheckGroup).IsEnabled = False
                            End If
                        End If
                    Case Type.RadioGroup
                        _ItemOption = New RadioGroup(Label, ItemJson, ID, Required, FormTag)
                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, RadioGroup).IsEnabled = False
                            End If
                        End If
                    Case Type.DateGroup
                        ' DateGroup receives FormManager and FormTag, like TextInput, DateTimeItem
                        ' and NumericControl.
                        _ItemOption = New DateGroup(Label, Required, ItemJson, ID, FormManager, FormTag)
                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, DateGroup).IsEnabled = False
                            End If
                        End If
                    Case Type.Image
                        ' The image control receives neither ID nor FormTag; Output and Input
                        ' refer to its images only through their OnlineId values and paths.
                        _ItemOption = New NewImageControl(Label, Security, Required, ItemJson)
                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, NewImageControl).IsEnabled = False
                            End If
                        End If
                    Case Type.Docusign
                        ' Docusign always passes True as the second constructor argument, where
                        ' the Sketch case below passes the Security property. Both kinds share the
                        ' Docusign control class, which is why Output and Input handle them
                        ' together.
                        _ItemOption = New Docusign(Label, True, Required, ItemJson)
                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, Docusign).IsEnabled = False
                            End If
                        End If
                    Case Type.Sketch
                        _ItemOption = New Docusign(Label, Security, Required, ItemJson)
                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, Docusign).IsEnabled = False
                            End If
                        End If
                    Case Type.Video
                        _ItemOption = New NewVideoItem(Label, Required, ItemJson)
                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, NewVideoItem).IsEnabled = False
                            End If
                        End If
                    Case Type.Grid
                        _ItemOption = New GridItem(Label, ItemJson, ID, Required)
                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, GridItem).IsEnabled = False
                            End If
                        End If
                    Case Type.Calculator
                        _ItemOption = New CalculatorItem(Label, ItemJson, ID, Required)
                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, CalculatorItem).IsEnabled = False
                            End If
                        End If
                    Case Type.AdvancedDrawing
                        _ItemOption = New AdvancedDrawingField(Label, Security, Required, ItemJson)
                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, AdvancedDrawingField).IsEnabled = False
                            End If
                        End If
                    Case Type.Subform
                        ' Position.Value throws InvalidOperationException if Position was never
                        ' set; the exception escapes the getter and leaves _ItemOption Nothing, so
                        ' subform fields need Position before ItemOption is first read.
                        _ItemOption = New SubFormItem(Label, ItemJson, ID, FormsReturn, Position.Value, FormTreeView)
                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, SubFormItem).IsEnabled = False
                            End If
                        End If
                    Case Type.Audio
                        _ItemOption = New NewAudio(Label, Required, ItemJson)

                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, NewAudio).IsEnabled = False
                            End If
                        End If


                    Case Type.Password
                        _ItemOption = New PasswordItem(Label, Required, ItemJson)
                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, PasswordItem).IsEnabled = False
                            End If
                        End If
                    Case Type.EditableImage
                        _ItemOption = New PreLoadedEditableImage(Label, Security, Required, ID, ItemJson)
                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, PreLoadedEditableImage).IsEnabled = False
                            End If
                        End If

                    Case Type.Numeric
                        ' NumericControl is the only constructor that receives ShowGridRow.
                        _ItemOption = New NumericControl(Label, Security, Required, ID, ItemJson, FormManager, FormTag, ShowGridRow)
                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, NumericControl).IsEnabled = False
                            End If
                        End If
                    Case Type.LargeDisplayText
                        _ItemOption = New LargeDisplayText(Label, Security, ID, ItemJson)
                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, LargeDisplayText).IsEnabled = False
                            End If
                        End If

                    Case Type.Currency
                        _ItemOption = New Currency(Label, Security, Required, ID, ItemJson, FormTag)
                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, Currency).IsEnabled = False
                            End If
                        End If
                    Case Type.LookUpDropDown
                        _ItemOption = New LookUpDropDown(Label, ID, ItemJson, FormTag)
                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, LookUpDropDown).IsEnabled = False
                            End If
                        End If
                    Case Type.ConfigurableGrid
                        ' ConfigurableGrid is the only control given the Main reference, and it
                        ' takes Position as a nullable rather than through .Value.
                        _ItemOption = New ConfigurableGrid(Label, ID, ItemJson, FormTreeView, Position, Main, FormsReturn)
                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, ConfigurableGrid).IsEnabled = False
                            End If
                        End If
                    Case Type.CalculationGrid
                        _ItemOption = New CalculationGrid(Label, ItemJson, ID, Required)
                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, CalculationGrid).IsEnabled = False
                            End If
                        End If
                    Case Type.DateTime
                        _ItemOption = New DateTimeItem(Label, Security, Required, ID, ItemJson, FormManager, FormTag)

                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, DateTimeItem).IsEnabled = False
                            End If
                        End If
                    Case Type.Time
                        _ItemOption = New TimeControl(Label, Security, Required, ID, ItemJson, FormTag)

                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, TimeControl).IsEnabled = False
                            End If
                        End If

                    Case Type.Document
                        _ItemOption = New DocumentView(Label, Security, Required, ID, ItemJson)
                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, DocumentView).IsEnabled = False
                            End If
                        End If
                    Case Type.Documentupload
                        ' The document uploader is given FormID rather than the field ID.
                        _ItemOption = New DocumentUpload(Label, Security, Required, FormID, ItemJson)
                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, DocumentUpload).IsEnabled = False
                            End If
                        End If
                    Case Type.SummaryNumber
                        _ItemOption = New SummaryNumber(Label, Security, Required, ID, ItemJson, FormTag)
                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, SummaryNumber).IsEnabled = False

                            End If
                        End If
                    Case Type.SummaryText
                        _ItemOption = New SummaryText(Label, Security, Required, ID, ItemJson)
                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, SummaryText).IsEnabled = False

                            End If
                        End If
                    Case Type.VerticalGrid
                        _ItemOption = New VerticalGrid(Label, ID, ItemJson)


                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, VerticalGrid).IsEnabled = False

                            End If
                        End If
                    Case Type.DatabaseItem

                        _ItemOption = New DatabaseItem(Label, ID, ItemJson)


                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, DatabaseItem).IsEnabled = False

                            End If
                        End If
                    Case Type.Counter
                        ' Counters, like labels, are never locked by the permission check.
                        _ItemOption = New Counter(Label, ID, ItemJson, FormTag)
                    Case Type.ClonableSubform
                        ' Like Subform, this kind needs Position set. Output and SetCompareColour
                        ' have no ClonableSubform case, so such a field yields Nothing from Output
                        ' and is left untinted.
                        _ItemOption = New ClonableSubform(Label, ItemJson, ID, FormsReturn, Position.Value, FormTreeView)


                        If Me.UserPermissions Then
                            If IsNotAllowed() Then
                                DirectCast(Me._ItemOption, ClonableSubform).IsEnabled = False

                            End If
                        End If
                End Select
            End If

            ' For kinds with no case above this returns Nothing.
            Return _ItemOption
        End Get
    End Property

    ''' <summary>
    ''' Returns True, meaning lock the control, unless at least one entry of UserGroupIds is
    ''' contained in MyDepartmentGroups. For example UserGroupIds {3, 7} with 7 present gives False
    ''' and the control stays editable. An empty UserGroupIds gives True, so a field with no groups
    ''' is always locked when UserPermissions is True.
    ''' </summary>
    Private Function IsNotAllowed() As Boolean
        Dim isMatch As Boolean = True
        For Each item In UserGroupIds
            ' The loop does not stop at the first match; later items cannot turn the result back
            ' to True, so continuing only costs time.
            If MyDepartmentGroups.Contains(item) Then
                isMatch = False
            End If

        Next

        Return isMatch
    End Function

    ''' <summary>
    ''' Raw JSON definition of the field, passed unchanged to every control constructor. The
    ''' Input-kind branch of the Input setter also parses it and expects the value of its first
    ''' property to be an object that may hold ShowFilledFormID.
    ''' </summary>
    Public Property ItemJson As String

    ''' <summary>
    ''' Holds the most recent result produced by Output. It is typed Object because the Subform
    ''' branch stores a List(Of JProperty) here while the other branches store a single JProperty.
    ''' </summary>
    Public Property MyJProperty As Object

    ''' <summary>
    ''' Serialises the current value of the built control. Each case casts _ItemOption to the class
    ''' ItemOption created for that kind, so ItemOption must have been read first. The result is a
    ''' JProperty named by ID whose value is text, a number, a Boolean, a list or a nested JObject
    ''' depending on the kind; Subform returns a list of JProperty and several kinds return Nothing
    ''' when empty. Required checks run before the value is read and only ever set MissingField.
    ''' </summary>
    Public ReadOnly Property Output As Object
        Get

            Select Case ItemType
                Case Type.Formlabel
                    Return Nothing
                ' Text inputs always produce a property; an empty box is written as an empty
                ' string rather than left out.
                Case Type.Input

                    Dim myText As TextInput = DirectCast(Me._ItemOption, TextInput)
                    If myText.Required Then
                        If String.IsNullOrEmpty(myText.TxtContent.Text) Then
                            MissingField = True

                        End If
                    End If

                    MyJProperty = New JProperty(ID.ToString(), DirectCast(Me._ItemOption, TextInput).TxtContent.Text)
                    Return MyJProperty

                Case Type.LookUpDropDown
                    ' Lookup dropdowns write only the key of the selected KeyValuePair(Of String,
                    ' List(Of String)); the list part is dropped, and a selected item of any other
                    ' type makes the conversion below throw. With nothing selected no new property
                    ' is built.
                    Dim myDropDown = CType(Me._ItemOption, LookUpDropDown)

                    Dim mySelected = myDropDown.DdlContent.SelectedItem
                    If mySelected Is Nothing Then

                    Else

                        Dim returnedKeyValue As KeyValuePair(Of String, List(Of String)) = mySelected

                        Dim result As String = returnedKeyValue.Key.ToString

                        MyJProperty = New JProperty(ID.ToString(), result)
                    End If

                    Return MyJProperty
                Case Type.Numeric
                    ' The required check here tests Text for Nothing only, so an empty string does
                    ' not count as missing.
                    If CType(Me._ItemOption, NumericControl).Required Then
                        If CType(Me._ItemOption, NumericControl).TxtContent.Text Is Nothing Then
                            MissingField = True
                        End If
                    End If
                    Try
                        ' For IDs listed in NumericZeroDecimalPlaces the value passes through an
                        ' Integer and is written as a whole-number string; VB rounds a half to the
                        ' nearest even integer here, so 2.5 becomes "2" and 3.5 becomes "4". Other
                        ' IDs keep the control's value as it is.
                        If NumericZeroDecimalPlaces.Contains(ID) Then

                            Dim value As Integer = CType(Me._ItemOption, NumericControl).TxtContent.Value

                            MyJProperty = New JProperty(ID.ToString(), value.ToString())
                        Else
                            MyJProperty = New JProperty(ID.ToString(), CType(Me._ItemOption, NumericControl).TxtContent.Value)

                        End If

                    Catch ex As Exception

                    End Try
                    Return MyJProperty
                Case Type.Currency
                    If CType(Me._ItemOption, Currency).Required Then
                        If CType(Me._ItemOption, Currency).TxtContent.Text Is Nothing Then
                            MissingField = True
                        End If
                    End If
                    Try
                        ' Currency amounts are kept only when they differ from zero by more than
                        ' 0.00001, so a zero amount builds no new property.
                        If Math.Abs(Val(DirectCast(Me._ItemOption, Currency).TxtContent.Value) - 0) > 0.00001 Then
                            If DirectCast(Me._ItemOption, Currency).CultureSelection.SelectedItem IsNot Nothing Then
                                Dim result As String = ""
                                ' With a currency chosen the value is the string "amount:code",
                                ' for example 12.5 with Code "EUR" gives "12.5:EUR", which Input
                                ' later splits on the colon; without a currency the bare number is
                                ' written.
                                result = Val(DirectCast(Me._ItemOption, Currency).TxtContent.Value) & ":" & CType(DirectCast(Me._ItemOption, Currency).CultureSelection.SelectedItem, FormsCreatorSvc.CurrencyListDetails).Code

                                MyJProperty = New JProperty(ID.ToString(), result)
                            Else
                                MyJProperty = New JProperty(ID.ToString(), Val(DirectCast(Me._ItemOption, Currency).TxtContent.Value))

                            End If
                        End If
                    Catch ex As Exception

                    End Try

                    Return MyJProperty
                Case Type.TextArea
                    If CType(Me._ItemOption, TextArea).Required Then
                        If String.IsNullOrEmpty(CType(Me._ItemOption, TextArea).TxtContent.Text) Then
                            MissingField = True
                        End If
                    End If
                    MyJProperty = New JProperty(ID.ToString(), DirectCast(Me._ItemOption, TextArea).TxtContent.Text)
                    Return MyJProperty
                Case Type.LargeDisplayText
                    ' Written as the text of the nullable IsChecked, "True" or "False", which the
                    ' Input setter converts back to a Boolean. This branch never sets
                    ' MissingField.
                    MyJProperty = New JProperty(ID.ToString(), DirectCast(Me._ItemOption, LargeDisplayText).ChkAccept.IsChecked.ToString())
                    Return MyJProperty
                Case Type.Password
                    If CType(Me._ItemOption, PasswordItem).Required Then
                        If String.IsNullOrEmpty(CType(Me._ItemOption, PasswordItem).TxtContent.Password) Then
                            MissingField = True
                        End If
                    End If
                    ' The value written is the control's Password string as entered.
                    MyJProperty = New JProperty(ID.ToString(), DirectCast(Me._ItemOption, PasswordItem).TxtContent.Password)
                    Return MyJProperty
                Case Type.Address
                    If CType(Me._ItemOption, Address).Required Then
                        If String.IsNullOrEmpty(DirectCast(Me._ItemOption, Address).Output) Then
                            MissingField = True

                        End If
                    End If
                    ' Addresses become a nested object with "address" and "postcode"; an empty
                    ' Output string yields Nothing instead of a property.
                    If Not String.IsNullOrEmpty(DirectCast(Me._ItemOption, Address).Output) Then
                        Dim data As New JObject()

                        Dim myValue = DirectCast(Me._ItemOption, Address).Output
                        Dim myReg As New Regex(",\s\W")
                        Dim match = myReg.Replace(myValue, "").ToString()
                        match = match.Trim
                        ' Every comma is removed from the stored address text, so "a, b" is saved
                        ' as "a b", and the Input setter therefore reloads it without commas.
                        data.Add(New JProperty("address", myValue.Replace(",", "")))

                        data.Add(New JProperty("postcode", DirectCast(Me._ItemOption, Address).PostCode))

                        MyJProperty = New JProperty(ID.ToString(), data)

                        Return MyJProperty
                    Else
                        Return Nothing

                    End If

                Case Type.SelectGroup
                    If CType(Me._ItemOption, SelectionItem).Required Then
                        If CType(Me._ItemOption, SelectionItem).CboContent.SelectedItem Is Nothing Then
                            MissingField = True
                        End If
                    End If
                    ' The selected item object itself becomes the value; with nothing selected the
                    ' case ends without returning, and control reaches the final Return Nothing.
                    If CType(Me._ItemOption, SelectionItem).CboContent.SelectedItem IsNot Nothing Then

                        MyJProperty = New JProperty(ID.ToString(), CType(Me._ItemOption, SelectionItem).CboContent.SelectedItem)

                        Return MyJProperty
                    End If
                Case Type.MultiSelect
                    ' Collects the Content of every checked box in list order; Cast(Of String)
                    ' throws if a box's Content is not a String. With no box checked the case ends
                    ' and the getter returns Nothing. The Input setter reads the resulting JSON
                    ' array back.
                    Dim lbitem As List(Of String) = (From check As RadListBoxItem In CType(Me._ItemOption, MultiSelectDropdown).ListBoxContent.Items Where CType(check.Content, CheckBox).IsChecked Select CType(check.Content, CheckBox).Content).Cast(Of String).ToList
                    If lbitem.Count > 0 Then
                        MyJProperty = New JProperty(ID.ToString, lbitem)
                        Return MyJProperty
                    End If

                Case Type.CheckGroup
                    If CType(Me._ItemOption, CheckGroup).Required Then
                        ' Only an undetermined (Nothing) IsChecked counts as missing; an explicit
                        ' False is treated as an answer.
                        If CType(Me._ItemOption, CheckGroup).ChkBox.IsChecked Is Nothing Then
                            MissingField = True
                        End If
                    End If
                    ' The nullable IsChecked is written as it is, so an undetermined box becomes a
                    ' JSON null.
                    MyJProperty = New JProperty(ID.ToString(), CType(Me._ItemOption, CheckGroup).ChkBox.IsChecked)
                    Return MyJProperty
                Case Type.RadioGroup
                    If CType(Me._ItemOption, RadioGroup).Required Then
                        ' GetValueOrDefault treats an undetermined RadioButton as unchecked, so a
                        ' required group is missing only when no child is checked.
                        If Not CType(Me._ItemOption, RadioGroup).StkPanel.Children.OfType(Of RadioButton)().Any(Function(r) r.IsChecked.GetValueOrDefault()) Then
                            MissingField = True
                        End If
                    End If
                    ' The Content of the first checked RadioButton is written and the loop stops
                    ' there; if none is checked, control reaches the final Return Nothing.
                    For Each item In CType(Me._ItemOption, RadioGroup).StkPanel.Children
                        If TypeOf (item) Is RadioButton Then
                            If CType(item, RadioButton).IsChecked Then

                                MyJProperty = New JProperty(ID.ToString(), CType(item, RadioButton).Content)
                                Return MyJProperty
                            End If
                        End If
                    Next

                Case Type.DateGroup
                    If CType(Me._ItemOption, DateGroup).Required Then
                        If CType(Me._ItemOption, DateGroup).DatePicker.SelectedDate Is Nothing Then
                            MissingField = True
                        End If
                    End If
                    If CType(Me._ItemOption, DateGroup).DatePicker.SelectedDate IsNot Nothing Then

                        Dim myDate As DateTime = DirectCast(Me._ItemOption, DateGroup).DatePicker.SelectedDate.Value

                        ' The VB Month, Day and Year functions give month first with no zero
                        ' padding, so the fifth day of March becomes "3/5/" followed by the
                        ' four-digit year. The grid date readers in the Input setter rebuild dates
                        ' from this part order.
                        Dim result As String = Month(myDate) & "/" & Day(myDate) & "/" & Year(myDate)

                        MyJProperty = New JProperty(ID.ToString(), result)
                        Return MyJProperty

                    End If
                    Return Nothing
                Case Type.DateTime
                    If CType(Me._ItemOption, DateTimeItem).Required Then
                        If CType(Me._ItemOption, DateTimeItem).DatePicker.SelectedDate Is Nothing Then
                            MissingField = True
                        End If
                    End If
                    If CType(Me._ItemOption, DateTimeItem).DatePicker.SelectedDate IsNot Nothing Then

                        ' The custom format gives zero-padded month and day and a 24-hour clock.
                        ' Because "/" and ":" in a custom format are replaced by the current
                        ' culture's separators, the Input setter's DateTime branch, which splits
                        ' on "/", " " and ":", depends on a culture that uses those characters.
                        Dim result As String = Format(DirectCast(Me._ItemOption, DateTimeItem).DatePicker.SelectedValue, "MM/dd/yyyy HH:mm")


                        MyJProperty = New JProperty(ID.ToString(), result)
                        Return MyJProperty

                    End If
                    Return Nothing
                Case Type.Time
                    If CType(Me._ItemOption, TimeControl).Required Then
                        If CType(Me._ItemOption, TimeControl).DatePicker.SelectedTime Is Nothing Then
                            MissingField = True
                        End If
                    End If
                    If CType(Me._ItemOption, TimeControl).DatePicker.SelectedDate IsNot Nothing Then

                        ' The stored text is the string form of SelectedTime; the Input setter
                        ' splits it on ":" and takes the first two parts as hours and minutes, so
                        ' any seconds are dropped on reload.
                        Dim myDate As String = DirectCast(Me._ItemOption, TimeControl).DatePicker.SelectedTime.ToString

                        MyJProperty = New JProperty(ID.ToString(), myDate)
                        Return MyJProperty

                    End If
                    Return Nothing
                Case Type.Image
                    Try
                        If CType(Me._ItemOption, NewImageControl).Required Then
                            ' Only a Nothing list counts as missing; an existing but empty
                            ' ImagesList passes and is written as an empty array.
                            If CType(Me._ItemOption, NewImageControl).ImagesList Is Nothing Then
                                MissingField = True
                            End If
                        End If

                        If CType(Me._ItemOption, NewImageControl).ImagesList IsNot Nothing Then
                            Dim myList As New List(Of String)

                            For Each item In CType(Me._ItemOption, NewImageControl).ImagesList
                                If Not String.IsNullOrEmpty(item.ImageUrl) Then
                                    ' Each image becomes
                                    ' "image/png;base64,ID,<M|e|D|1|A>path<M|e|D|1|A>" when it has
                                    ' an ImageUrl, or "image/png;base64,<M|e|D|1|A>ID<M|e|D|1|A>"
                                    ' when only OnlineId is known. The first form carries the
                                    ' ImageUrl string itself; no file is read here. For OnlineId
                                    ' 42 without a path the value is
                                    ' "image/png;base64,<M|e|D|1|A>42<M|e|D|1|A>", which the Input
                                    ' setter strips back to 42.
                                    myList.Add("image/png;base64," & item.OnlineId.ToString() &
                                                    ",<M|e|D|1|A>" & item.ImageUrl & "<M|e|D|1|A>")
                                Else
                                    myList.Add("image/png;base64," & "<M|e|D|1|A>" & item.OnlineId.ToString() & "<M|e|D|1|A>")
                                End If

                            Next

                            MyJProperty = New JProperty(ID.ToString(), myList)
                            Return MyJProperty

                        End If
                    Catch ex As Exception
                        ' Any exception is shown to the user in a message box, and the getter then
                        ' returns Nothing for this field.
                        MessageBox.Show(ex.ToString)
                    End Try

                    Return Nothing
                Case Type.Documentupload
                    If CType(Me._ItemOption, DocumentUpload).Required Then
                        If String.IsNullOrEmpty(DirectCast(Me._ItemOption, DocumentUpload).MyImageSelected.ImageUrl) AndAlso
                            DirectCast(Me._ItemOption, DocumentUpload).MyImageSelected.OnlineId = 0 Then

                            MissingField = True
                        End If
                    End If

                    ' An upload with neither an ImageUrl nor a non-zero OnlineId produces Nothing.
                    ' Otherwise the value is an object holding "ext", empty when the extension is
                    ' unknown, and "media".
                    If String.IsNullOrEmpty(DirectCast(Me._ItemOption, DocumentUpload).MyImageSelected.ImageUrl) AndAlso
                    DirectCast(Me._ItemOption, DocumentUpload).MyImageSelected.OnlineId = 0 Then
                        Return Nothing
                    Else
                        Dim result As String

                        Dim docList As New JObject()

                        If Not String.IsNullOrEmpty(DirectCast(Me._ItemOption, DocumentUpload).MyImageSelected.Ext) Then
                            docList.Add(New JProperty("ext", DirectCast(Me._ItemOption, DocumentUpload).MyImageSelected.Ext))
                        Else
                            docList.Add(New JProperty("ext", ""))

                        End If

                        If Not String.IsNullOrEmpty(DirectCast(Me._ItemOption, DocumentUpload).MyImageSelected.ImageUrl) Then

                            ' When a local path is set the file's bytes are read and embedded as
                            ' Base64 between the markers, after the OnlineId. This read has no Try
                            ' around it, so a missing or locked file raises an IO exception out of
                            ' Output.
                            Dim o As Byte() = IO.File.ReadAllBytes(DirectCast(Me._ItemOption, DocumentUpload).MyImageSelected.ImageUrl)

                            result = "doc/doc;base64," & DirectCast(Me._ItemOption, DocumentUpload).MyImageSelected.OnlineId.ToString() &
                                           ",<M|e|D|1|A>" & Convert.ToBase64String(o) & "<M|e|D|1|A>"
                        Else

                            ' Without a path only the OnlineId is wrapped in markers. The Input
                            ' setter's Documentupload branch reads the ID from the text after the
                            ' last comma, which in this form is the marker-wrapped OnlineId.
                            result = "doc/doc;base64," & "<M|e|D|1|A>" & DirectCast(Me._ItemOption, DocumentUpload).MyImageSelected.OnlineId.ToString() & "<M|e|D|1|A>"

                        End If

                        docList.Add(New JProperty("media", result))

                        MyJProperty = New JProperty(ID.ToString(), docList)
                        Return MyJProperty

                    End If
                Case Type.EditableImage
                    If CType(Me._ItemOption, PreLoadedEditableImage).Required Then
                        If String.IsNullOrEmpty(DirectCast(Me._ItemOption, PreLoadedEditableImage).MyImageSelected.ImageUrl) AndAlso
                            DirectCast(Me._ItemOption, PreLoadedEditableImage).MyImageSelected.OnlineId = 0 Then
                            MissingField = True
                        End If
                    End If

                    If String.IsNullOrEmpty(DirectCast(Me._ItemOption, PreLoadedEditableImage).MyImageSelected.ImageUrl) AndAlso
                    DirectCast(Me._ItemOption, PreLoadedEditableImage).MyImageSelected.OnlineId = 0 Then
                        Return Nothing
                    Else
                        Dim result As String

                        ' Editable images use the same two string shapes as Image but for a single
                        ' MyImageSelected, and the first shape carries the ImageUrl string rather
                        ' than file contents.
                        If Not String.IsNullOrEmpty(DirectCast(Me._ItemOption, PreLoadedEditableImage).MyImageSelected.ImageUrl) Then
                            result = "image/png;base64," & DirectCast(Me._ItemOption, PreLoadedEditableImage).MyImageSelected.OnlineId.ToString() &
                                           ",<M|e|D|1|A>" & DirectCast(Me._ItemOption, PreLoadedEditableImage).MyImageSelected.ImageUrl & "<M|e|D|1|A>"

                        Else
                            result = "image/png;base64," & "<M|e|D|1|A>" & DirectCast(Me._ItemOption, PreLoadedEditableImage).MyImageSelected.OnlineId.ToString() &
                                           "<M|e|D|1|A>"
                        End If

                        MyJProperty = New JProperty(ID.ToString(), result)
                        Return MyJProperty

                    End If
                ' Docusign and Sketch share the Docusign control and the single-image encoding
                ' used for EditableImage. An exception is reported in a message box and the case
                ' ends, so the getter returns Nothing.
                Case Type.Docusign, Type.Sketch
                    Try
                        If CType(Me._ItemOption, Docusign).Required Then
                            If String.IsNullOrEmpty(DirectCast(Me._ItemOption, Docusign).MyImage.ImageUrl) AndAlso
                                DirectCast(Me._ItemOption, Docusign).MyImage.OnlineId = 0 Then
                                MissingField = True
                            End If
                        End If

                        If String.IsNullOrEmpty(DirectCast(Me._ItemOption, Docusign).MyImage.ImageUrl) AndAlso
                            DirectCast(Me._ItemOption, Docusign).MyImage.OnlineId = 0 Then
                            Return Nothing
                        Else
                            Dim result As String

                            If Not String.IsNullOrEmpty(DirectCast(Me._ItemOption, Docusign).MyImage.ImageUrl) Then
                                result = "image/png;base64," & DirectCast(Me._ItemOption, Docusign).MyImage.OnlineId.ToString() &
                                               ",<M|e|D|1|A>" & DirectCast(Me._ItemOption, Docusign).MyImage.ImageUrl & "<M|e|D|1|A>"
                            Else
                                result = "image/png;base64," & "<M|e|D|1|A>" & DirectCast(Me._ItemOption, Docusign).MyImage.OnlineId.ToString() &
                                         "<M|e|D|1|A>"
                            End If
                            MyJProperty = New JProperty(ID.ToString(), result)
                            Return MyJProperty

                        End If
                    Catch ex As Exception
                        MessageBox.Show(ex.ToString)
                    End Try

                Case Type.Video

                    If CType(Me._ItemOption, NewVideoItem).Required Then
                        If String.IsNullOrEmpty(DirectCast(Me._ItemOption, NewVideoItem).MyVideo.ImageUrl) AndAlso
                                        DirectCast(Me._ItemOption, NewVideoItem).MyVideo.OnlineId = 0 Then
                            MissingField = True
                        End If
                    End If
                    ' Videos use a "video;base64," prefix. The ID-only form is written only when
                    ' OnlineId is above zero, so a video with no path and an OnlineId of 0 or
                    ' below returns Nothing.
                    If Not String.IsNullOrEmpty(DirectCast(Me._ItemOption, NewVideoItem).MyVideo.ImageUrl) Then
                        MyJProperty = New JProperty(ID.ToString(), "video;base64," & DirectCast(Me._ItemOption, NewVideoItem).MyVideo.OnlineId.ToString() &
                                               ",<M|e|D|1|A>" & DirectCast(Me._ItemOption, NewVideoItem).MyVideo.ImageUrl & "<M|e|D|1|A>")

                        Return MyJProperty
                    ElseIf DirectCast(Me._ItemOption, NewVideoItem).MyVideo.OnlineId > 0 Then
                        MyJProperty = New JProperty(ID.ToString(), "video;base64," & "<M|e|D|1|A>" & DirectCast(Me._ItemOption, NewVideoItem).MyVideo.OnlineId.ToString() &
                                               "<M|e|D|1|A>")

                        Return MyJProperty
                    End If
                    Return Nothing
                Case Type.Audio

                    If CType(Me._ItemOption, NewAudio).Required Then
                        If String.IsNullOrEmpty(DirectCast(Me._ItemOption, NewAudio).MyAudio.ImageUrl) AndAlso
                                        DirectCast(Me._ItemOption, NewAudio).MyAudio.OnlineId = 0 Then
                            MissingField = True
                        End If
                    End If

                    ' Audio follows the video rules with an "audio;base64," prefix: the outer test
                    ' returns Nothing when there is no path and OnlineId is 0, and the inner
                    ' ElseIf skips negative IDs, ending at Return Nothing.
                    If String.IsNullOrEmpty(DirectCast(Me._ItemOption, NewAudio).MyAudio.ImageUrl) AndAlso
                    DirectCast(Me._ItemOption, NewAudio).MyAudio.OnlineId = 0 Then
                        Return Nothing
                    Else

                        If Not String.IsNullOrEmpty(DirectCast(Me._ItemOption, NewAudio).MyAudio.ImageUrl) Then
                            MyJProperty = New JProperty(ID.ToString(), "audio;base64," & DirectCast(Me._ItemOption, NewAudio).MyAudio.OnlineId.ToString() &
                                           ",<M|e|D|1|A>" & DirectCast(Me._ItemOption, NewAudio).MyAudio.ImageUrl & "<M|e|D|1|A>")

                            Return MyJProperty
                        ElseIf DirectCast(Me._ItemOption, NewAudio).MyAudio.OnlineId > 0 Then
                            MyJProperty = New JProperty(ID.ToString(), "audio;base64," & "<M|e|D|1|A>" & DirectCast(Me._ItemOption, NewAudio).MyAudio.OnlineId.ToString() &
                                           "<M|e|D|1|A>")

                            Return MyJProperty
                        End If

                    End If
                    Return Nothing
                Case Type.Grid

                    If CType(Me._ItemOption, GridItem).Required Then
                        If CType(Me._ItemOption, GridItem).GrdContent.Children Is Nothing Then
                            MissingField = True
                        End If
                    End If

                    Dim data As JObject = New JObject()

                    ' Every TextBox child becomes a key "ID[Tag]" in a nested object, so ID 12
                    ' with Tag "r1c2" gives "12[r1c2]". JObject.Add throws on a duplicate name, so
                    ' two boxes with the same Tag make Output throw for this field; children that
                    ' are not TextBoxes are ignored.
                    For Each item In CType(Me._ItemOption, GridItem).GrdContent.Children
                        If TypeOf (item) Is TextBox Then
                            data.Add(New JProperty(ID & "[" & CType(item, TextBox).Tag & "]", CType(item, TextBox).Text))
                        End If
                    Next

                    MyJProperty = New JProperty(ID.ToString(), data)

                    Return MyJProperty

                Case Type.DatabaseItem

                    Dim myitem As DatabaseItem = DirectCast(Me._ItemOption, DatabaseItem)
                    Dim result As String = ""

                    ' The database value is JSON text built by hand and stored as a string
                    ' property, not as a nested object. Missing item data gives an empty string;
                    ' data with no row whose RowID equals selectedRowID gives "{}".
                    If myitem Is Nothing OrElse myitem.dataTableData Is Nothing OrElse
                        myitem.dataTableData.DataTableData Is Nothing Then
                    Else
                        result = "{"
                        Dim foundrow = myitem.dataTableData.DataTableData.Where(Function(myList) myList.RowID.Equals(myitem.selectedRowID)).FirstOrDefault()

                        If foundrow IsNot Nothing Then
                            Dim headers = myitem.dataTableData.DataTableHeaders

                            ' Only headers not marked IsDeleted are written, in header order,
                            ' keyed by ColumnID.
                            Dim filteredheaders = headers.Where(Function(myList) myList.IsDeleted = False).ToList

                            For Each myheader In filteredheaders
                                Dim foundcolumn = foundrow.ColumnData.Where(Function(myList) myList.ColumnName.Equals(myheader.ColumnHeader)).FirstOrDefault()

                                ' JsonConvert.ToString quotes and escapes the cell value, while
                                ' ColumnID is quoted but not escaped. A header with no column
                                ' whose ColumnName matches its ColumnHeader writes an empty
                                ' string, so ColumnIDs 5 and 6 with only the first matched,
                                ' holding "a", give {"5":"a", "6":""}.
                                result = result & """" & myheader.ColumnID & """" & ":" & JsonConvert.ToString(If(foundcolumn Is Nothing, "", Convert.ToString(foundcolumn.ColumnValue)))

                                ' A separator follows every header except one that equals the last
                                ' filtered header.
                                If Not myheader.Equals(filteredheaders.Last) Then result = result & ", "

                            Next


                        End If
                        result = result & "}"

                    End If

                    MyJProperty = New JProperty(ID.ToString(), result)

                    Return MyJProperty

                Case Type.ConfigurableGrid
                    If CType(Me._ItemOption, ConfigurableGrid).Required Then
                        If CType(Me._ItemOption, ConfigurableGrid).GrdContent.Children Is Nothing Then
                            MissingField = True
                        End If
                    End If

                    ' Configurable grids are flattened into one object of "ID[Tag]" keys, one per
                    ' tagged child control, with a reader for each control type. The TryGetValue
                    ' tests make the first control with a given key win and skip later duplicates;
                    ' each child is read inside its own Try, so a failing control is left out
                    ' while the rest are still written.
                    Dim data As JObject = New JObject()
                    Dim myJToken As JToken = Nothing
                    For Each item In CType(Me._ItemOption, ConfigurableGrid).GrdContent.Children
                        Try
                            If TypeOf (item) Is TextBox Then
                                ' TryGetValue writes Nothing into myJToken when the key is absent,
                                ' so the shared variable never carries an earlier match into the
                                ' next test.
                                data.TryGetValue(ID & "[" & CType(item, TextBox).Tag & "]", myJToken)
                                ' Controls whose Tag is Nothing are not written.
                                If CType(item, TextBox).Tag <> Nothing And myJToken Is Nothing Then
                                    data.Add(New JProperty(ID & "[" & CType(item, TextBox).Tag & "]", CType(item, TextBox).Text))

                                End If
                            ElseIf TypeOf (item) Is ComboBox Then
                                data.TryGetValue(ID & "[" & CType(item, ComboBox).Tag & "]", myJToken)
                                If CType(item, ComboBox).Tag <> Nothing And myJToken Is Nothing Then
                                    data.Add(New JProperty(ID & "[" & CType(item, ComboBox).Tag & "]",
                                                           CType(item, ComboBox).SelectedValue))
                                End If
                            ElseIf TypeOf (item) Is RadMaskedNumericInput Then
                                data.TryGetValue(ID & "[" & CType(item, RadMaskedNumericInput).Tag & "]", myJToken)
                                If CType(item, RadMaskedNumericInput).Tag <> Nothing And myJToken Is Nothing Then
                                    data.Add(New JProperty(ID & "[" & CType(item, RadMaskedNumericInput).Tag & "]",
                                                           CType(item, RadMaskedNumericInput).Value.ToString()))
                                End If
                            ElseIf TypeOf (item) Is RadMaskedCurrencyInput Then
                                data.TryGetValue(ID & "[" & CType(item, RadMaskedCurrencyInput).Tag & "]", myJToken)
                                If CType(item, RadMaskedCurrencyInput).Tag <> Nothing And myJToken Is Nothing Then
                                    data.Add(New JProperty(ID & "[" & CType(item, RadMaskedCurrencyInput).Tag & "]",
                                                           CType(item, RadMaskedCurrencyInput).Value.ToString()))
                                End If
                            ElseIf TypeOf (item) Is RadDatePicker Then
                                data.TryGetValue(ID & "[" & CType(item, RadDatePicker).Tag & "]", myJToken)
                                If CType(item, RadDatePicker).Tag <> Nothing And myJToken Is Nothing Then

                                    Dim result As Object

                                    If Not CType(item, RadDatePicker).SelectedDate.HasValue Then
                                        result = ""
                                    Else

                                        Dim myDate As DateTime = CType(item, RadDatePicker).SelectedDate.Value

                                        ' Grid dates use the same unpadded month/day/year text as
                                        ' DateGroup, and an empty picker writes an empty string;
                                        ' the Input setter rebuilds the date as New Date(year,
                                        ' month, day) from these three parts.
                                        result = Month(myDate) & "/" & Day(myDate) & "/" & Year(myDate)
                                    End If

                                    data.Add(New JProperty(ID & "[" & CType(item, RadDatePicker).Tag & "]", result))
                                End If
                            ElseIf TypeOf (item) Is RadDateTimePicker Then
                                data.TryGetValue(ID & "[" & CType(item, RadDateTimePicker).Tag & "]", myJToken)
                                If CType(item, RadDateTimePicker).Tag <> Nothing And myJToken Is Nothing Then

                                    Dim result As Object

                                    If Not CType(item, RadDateTimePicker).SelectedTime.HasValue Then
                                        result = ""
                                    Else

                                        ' The time cell stores SelectedTime as text, which the
                                        ' Input setter splits on ":" to take hours and minutes.
                                        result = CType(item, RadDateTimePicker).SelectedTime.ToString

                                    End If

                                    data.Add(New JProperty(ID & "[" & CType(item, RadDateTimePicker).Tag & "]", result))
                                End If
                            ElseIf TypeOf item Is Image Then
                                Dim myimage As System.Windows.Controls.Image = DirectCast(item, System.Windows.Controls.Image)

                                ' Image cells keep their data in a GridImage object held in the
                                ' Image's Tag, and their key uses GridImage.MyTag rather than the
                                ' Tag itself. These cells skip the duplicate check, so a repeated
                                ' MyTag makes Add throw and the surrounding Try drops that cell.
                                Dim myGridImage As GridImage = DirectCast(myimage.Tag, GridImage)

                                Dim result As String = ""
                                If Not String.IsNullOrEmpty(myGridImage.MyImage.ImageUrl) Then
                                    ' Unlike the Image field, a grid image with a local path
                                    ' embeds the file's bytes as Base64; with only an OnlineId
                                    ' above zero the ID-only form is used, and otherwise the cell
                                    ' is written as an empty string.
                                    Dim o As Byte() = IO.File.ReadAllBytes(myGridImage.MyImage.ImageUrl)

                                    result = "image/png;base64," & myGridImage.MyImage.OnlineId.ToString() &
                                                    ",<M|e|D|1|A>" & Convert.ToBase64String(o) & "<M|e|D|1|A>"

                                ElseIf myGridImage.MyImage.OnlineId > 0 Then
                                    result = "image/png;base64," & "<M|e|D|1|A>" & myGridImage.MyImage.OnlineId.ToString() &
                                             "<M|e|D|1|A>"
                                End If
                                If Not String.IsNullOrEmpty(result) Then
                                    data.Add(New JProperty(ID & "[" & myGridImage.MyTag & "]", result))
                                Else
                                    data.Add(New JProperty(ID & "[" & myGridImage.MyTag & "]", ""))
                                End If
                            ElseIf (TypeOf (item) Is LookupDrownGridItem) Then
                                Dim myDropDown = CType(item, LookupDrownGridItem).DdlContent

                                Dim mySelected = myDropDown.SelectedItem
                                If mySelected Is Nothing Then

                                    data.Add(New JProperty(ID & "[" & CType(item, LookupDrownGridItem).Tag & "]", ""))
                                Else

                                    ' Lookup cells write the selected pair's key, or an empty
                                    ' string when nothing is selected.
                                    Dim returnedKeyValue As KeyValuePair(Of String, List(Of String)) = mySelected

                                    Dim result As String = returnedKeyValue.Key.ToString

                                    data.Add(New JProperty(ID & "[" & CType(item, LookupDrownGridItem).Tag & "]", result))

                                End If

                            End If
                        Catch ex As Exception

                        End Try

                    Next

                    MyJProperty = New JProperty(ID.ToString(), data)

                    Return MyJProperty
                Case Type.VerticalGrid
                    Dim myGrid As VerticalGrid = DirectCast(Me._ItemOption, VerticalGrid)

                    Dim data As JObject = New JObject()
                    ' Vertical grids are read tab by tab: each tab's content is a Grid whose first
                    ' child is a StackPanel of VerticalGridRow items, and each row's content Grid
                    ' holds the cell controls. Tabs with no content or an empty Grid are skipped.
                    ' The readers match the ConfigurableGrid ones, but there is no duplicate check
                    ' and no Try per child, so any exception or repeated key ends Output for this
                    ' field.
                    For Each tabItem As RadTabItem In myGrid.TabControl.Items
                        If Not tabItem.Content Is Nothing Then
                            If DirectCast(tabItem.Content, Grid).Children.Count > 0 Then

                                ' DirectCast throws if the first child of a tab's Grid is not a
                                ' StackPanel or a row is not a VerticalGridRow.
                                Dim myStackPanel As StackPanel = DirectCast(DirectCast(tabItem.Content, Grid).Children(0), StackPanel)

                                For Each myVerticalRow As VerticalGridRow In myStackPanel.Children
                                    Dim myRow As Grid = DirectCast(myVerticalRow.Content, Grid)

                                    For Each item In myRow.Children
                                        If TypeOf (item) Is TextBox Then
                                            If CType(item, TextBox).Tag IsNot Nothing Then

                                                data.Add(New JProperty(ID & "[" & CType(item, TextBox).Tag & "]", CType(item, TextBox).Text))

                                            End If


                                        ElseIf TypeOf (item) Is ComboBox Then
                                            If CType(item, ComboBox).Tag IsNot Nothing Then
                                                data.Add(New JProperty(ID & "[" & CType(item, ComboBox).Tag & "]",
                                                               CType(item, ComboBox).SelectedValue))
                                            End If

                                        ElseIf TypeOf (item) Is RadMaskedNumericInput Then
                                            If CType(item, RadMaskedNumericInput).Tag IsNot Nothing Then
                                                data.Add(New JProperty(ID & "[" & CType(item, RadMaskedNumericInput).Tag & "]",
                                                               CType(item, RadMaskedNumericInput).Value.ToString()))

                                            End If
                                        ElseIf TypeOf (item) Is RadMaskedCurrencyInput Then
                                            If CType(item, RadMaskedCurrencyInput).Tag IsNot Nothing Then
                                                data.Add(New JProperty(ID & "[" & CType(item, RadMaskedCurrencyInput).Tag & "]",
                                                               CType(item, RadMaskedCurrencyInput).Value.ToString()))

                                            End If
                                        ElseIf TypeOf (item) Is RadDatePicker Then
                                            If CType(item, RadDatePicker).Tag IsNot Nothing Then

                                                Dim result As Object

                                                If Not CType(item, RadDatePicker).SelectedDate.HasValue Then
                                                    result = ""
                                                Else

                                                    Dim myDate As DateTime = CType(item, RadDatePicker).SelectedDate.Value

                                                    result = Month(myDate) & "/" & Day(myDate) & "/" & Year(myDate)

                                                End If

                                                data.Add(New JProperty(ID & "[" & CType(item, RadDatePicker).Tag & "]", result))

                                            End If
                                        ElseIf TypeOf (item) Is RadDateTimePicker Then
                                            If CType(item, RadDateTimePicker).Tag IsNot Nothing Then

                                                Dim result As Object

                                                If Not CType(item, RadDateTimePicker).SelectedTime.HasValue Then
                                                    result = ""
                                                Else

                                                    result = CType(item, RadDateTimePicker).SelectedTime.ToString
                                                End If

                                                data.Add(New JProperty(ID & "[" & CType(item, RadDateTimePicker).Tag & "]", result))
                                            End If
                                        ElseIf TypeOf item Is Image Then
                                            Dim myimage As System.Windows.Controls.Image = DirectCast(item, System.Windows.Controls.Image)

                                            Dim myGridImage As GridImage = DirectCast(myimage.Tag, GridImage)

                                            Dim result As String = ""
                                            If Not String.IsNullOrEmpty(myGridImage.MyImage.ImageUrl) Then
                                                Dim o As Byte() = IO.File.ReadAllBytes(myGridImage.MyImage.ImageUrl)

                                                result = "image/png;base64," & myGridImage.MyImage.OnlineId.ToString() &
                                                            ",<M|e|D|1|A>" & Convert.ToBase64String(o) & "<M|e|D|1|A>"
                                            ElseIf myGridImage.MyImage.OnlineId > 0 Then
                                                result = "image/png;base64," & "<M|e|D|1|A>" & myGridImage.MyImage.OnlineId.ToString() &
                                                         "<M|e|D|1|A>"
                                            End If


                                            If Not String.IsNullOrEmpty(result) Then
                                                data.Add(New JProperty(ID & "[" & myGridImage.MyTag & "]", result))
                                            Else
                                                data.Add(New JProperty(ID & "[" & myGridImage.MyTag & "]", ""))

                                            End If
                                        ElseIf (TypeOf (item) Is LookupDrownGridItem) Then
                                            Dim myDropDown = CType(item, LookupDrownGridItem).DdlContent

                                            Dim mySelected = myDropDown.SelectedItem
                                            If mySelected Is Nothing Then

                                                data.Add(New JProperty(ID & "[" & CType(item, LookupDrownGridItem).Tag & "]", ""))
                                            Else

                                                Dim returnedKeyValue As KeyValuePair(Of String, List(Of String)) = mySelected

                                                Dim result As String = returnedKeyValue.Key.ToString

                                                data.Add(New JProperty(ID & "[" & CType(item, LookupDrownGridItem).Tag & "]", result))
                                            End If


                                        End If
                                    Next
                                Next

                            End If
                        End If

                    Next


                    MyJProperty = New JProperty(ID.ToString(), data)

                    Return MyJProperty

                Case Type.CalculationGrid
                    Dim data As JObject = New JObject()
                    ' Calculation grids write every TextBox as "ID[Tag]" with no required check.
                    ' The Input setter has no CalculationGrid branch, so these values are written
                    ' here but not reloaded by this class.
                    For Each item In CType(Me._ItemOption, CalculationGrid).GrdContent.Children
                        If TypeOf (item) Is TextBox Then
                            data.Add(New JProperty(ID & "[" & CType(item, TextBox).Tag & "]", CType(item, TextBox).Text))
                        End If

                    Next
                    MyJProperty = New JProperty(ID.ToString(), data)
                    Return MyJProperty
                Case Type.Calculator
                    If CType(Me._ItemOption, CalculatorItem).Required Then
                        ' The required check tests the children collection for Nothing, not for
                        ' being empty.
                        If CType(Me._ItemOption, CalculatorItem).StkMain.Children Is Nothing Then
                            MissingField = True
                        End If
                    End If


                    Dim data As JObject = New JObject()

                    ' For each CalculationRow the result, and each operand whose label is not
                    ' empty, is written rounded to three decimals. Keys are "ID[label]" for an
                    ' untitled row and "ID[title_label]" for a titled one: ID 7, title "A", result
                    ' label "Total" and text "2.34567" give "7[A_Total]" with "2.346". Val reads
                    ' the text with "." as decimal point and stops at the first character it
                    ' cannot read, so non-numeric text becomes "0".
                    For Each item In CType(Me._ItemOption, CalculatorItem).StkMain.Children

                        If TypeOf (item) Is CalculationRow Then


                            If CType(item, CalculationRow).TxtTitle.Text = "" Then
                                data.Add(New JProperty(ID & "[" & CType(Me._ItemOption, CalculatorItem).TxtResultLabel.Text & "]", Math.Round(Val(CType(item, CalculationRow).TxtResult.Text), 3).ToString()))

                            Else
                                data.Add(New JProperty(ID & "[" & CType(item, CalculationRow).TxtTitle.Text & "_" &
                                       CType(Me._ItemOption, CalculatorItem).TxtResultLabel.Text & "]",
                                        Math.Round(Val(CType(item, CalculationRow).TxtResult.Text), 3).ToString()))
                            End If


                            ' The operand entries are each wrapped in a Try, so a duplicate
                            ' operand key is dropped, while a duplicate result key is not caught
                            ' and ends Output for this field.
                            If CType(Me._ItemOption, CalculatorItem).TxtLabel1.Text <> "" Then
                                Try
                                    If CType(item, CalculationRow).TxtTitle.Text = "" Then
                                        data.Add(New JProperty(ID & "[" & CType(Me._ItemOption, CalculatorItem).TxtLabel1.Text & "]", Math.Round(Val(CType(item, CalculationRow).TxtFirst.Text), 3).ToString()))

                                    Else
                                        data.Add(New JProperty(ID & "[" & CType(item, CalculationRow).TxtTitle.Text & "_" &
                                               CType(Me._ItemOption, CalculatorItem).TxtLabel1.Text & "]",
                                                Math.Round(Val(CType(item, CalculationRow).TxtFirst.Text), 3).ToString()))

                                    End If
                                Catch ex As Exception

                                End Try

                            End If
                            If CType(Me._ItemOption, CalculatorItem).TxtLabel2.Text <> "" Then
                                Try
                                    If CType(item, CalculationRow).TxtTitle.Text = "" Then
                                        data.Add(New JProperty(ID & "[" & CType(Me._ItemOption, CalculatorItem).TxtLabel2.Text & "]", Math.Round(Val(CType(item, CalculationRow).TxtSecond.Text), 3).ToString()))

                                    Else
                                        data.Add(New JProperty(ID & "[" & CType(item, CalculationRow).TxtTitle.Text & "_" &
                                               CType(Me._ItemOption, CalculatorItem).TxtLabel2.Text & "]",
                                                Math.Round(Val(CType(item, CalculationRow).TxtSecond.Text), 3).ToString()))

                                    End If
                                Catch ex As Exception

                                End Try
                            End If
                        End If
                    Next

                    MyJProperty = New JProperty(ID.ToString(), data)
                    Return MyJProperty
                Case Type.Subform

                    Dim myList As New List(Of JProperty)

                    If _ItemOption IsNot Nothing Then
                        Try

                            ' Subforms return a List(Of JProperty) rather than one property: the
                            ' nested MainView's FormDetails.Output JSON is parsed and each of its
                            ' properties is renamed under this field's ID. JObject.Parse throws
                            ' for text that is not a JSON object, and any exception here leaves
                            ' the list empty.
                            Dim myString As String = DirectCast(DirectCast(Me._ItemOption, SubFormItem).ExpMain.Content, MainView).FormDetails.Output
                            Dim parsedObject As JObject = JObject.Parse(myString)


                            Dim myNewList As New List(Of JProperty)

                            For Each myproperty As Object In parsedObject.Children
                                Dim pro As JProperty
                                Dim myName As String = ""

                                ' Names are rebuilt as a chain of bracketed parts: "5" becomes
                                ' "[5]", and "9[3]" splits into "9" and "3]", giving "[9][3]".
                                ' With ID 20 the final names are "20[5]" and "20[9][3]"; the Input
                                ' setter's Subform branch resolves paths of the "9[3]" shape by
                                ' walking nested subforms.
                                If myproperty.Name.ToString().Contains("[") Then
                                    Dim myNames = myproperty.Name.ToString().Split("[")

                                    For i = 0 To myNames.Count - 1
                                        myName &= "[" & myNames(i).Replace("]", "") & "]"
                                    Next
                                Else
                                    myName = "[" & myproperty.Name & "]"
                                End If

                                pro = New JProperty(ID & myName, myproperty.value)
                                If Not myList.Any(Function(x) x.Name = pro.Name) Then
                                    myNewList.Add(pro)
                                End If

                            Next

                            myList.AddRange(myNewList)
                        Catch ex As Exception

                        End Try
                    End If

                    MyJProperty = myList
                    Return MyJProperty

                Case Type.LargeAcknowledgeText
                    ' An acknowledgement counts as missing whenever its box is explicitly
                    ' unchecked, regardless of Required; an undetermined IsChecked does not set
                    ' the flag.
                    If CType(Me._ItemOption, LargeAcknowledgeText).ChkAccept.IsChecked = False Then
                        MissingField = True
                    End If
                    MyJProperty = New JProperty(ID.ToString(), DirectCast(Me._ItemOption, LargeAcknowledgeText).ChkAccept.IsChecked)
                    Return MyJProperty
                Case Type.SummaryNumber
                    Try
                        ' With a currency selected the value is "amount:code" even for a zero
                        ' amount; without one only a non-zero amount builds a new property.
                        If CType(Me._ItemOption, SummaryNumber).CultureSelection.SelectedItem IsNot Nothing Then

                            Dim result As String = ""
                            result = Val(DirectCast(Me._ItemOption, SummaryNumber).TxtContent.Value) &
                                        ":" & CType(DirectCast(Me._ItemOption, SummaryNumber).CultureSelection.SelectedItem, FormsCreatorSvc.CurrencyListDetails).Code

                            MyJProperty = New JProperty(ID.ToString(), result)
                        Else
                            If DirectCast(Me._ItemOption, SummaryNumber).TxtContent.Value <> 0 Then

                                MyJProperty = New JProperty(ID.ToString(), DirectCast(Me._ItemOption, SummaryNumber).TxtContent.Value)
                            End If
                        End If
                    Catch ex As Exception

                    End Try

                    Return MyJProperty

                Case Type.SummaryText
                    ' Matches one or two digits, a slash, one or two digits, a slash and a
                    ' four-digit year. Only the first match is rewritten: its first two parts are
                    ' swapped and every occurrence of that exact text in the input is replaced, so
                    ' "4/11/" plus a year becomes "11/4/" plus the same year, while other,
                    ' different dates in the text stay as they are.
                    Dim pattern As String = "\d{1,2}\/\d{1,2}\/\d{4}"
                    Dim input As String = DirectCast(Me._ItemOption, SummaryText).TxtContent.Text

                    If Regex.IsMatch(input, pattern) Then

                        Dim matchList = Regex.Matches(input, pattern)

                        Dim foundMatch As String = matchList(0).ToString

                        Dim swapmatch As String = foundMatch.Split("/")(1) & "/" &
                            foundMatch.Split("/")(0) & "/" &
                            foundMatch.Split("/")(2)

                        input = input.Replace(foundMatch, swapmatch)
                    End If

                    MyJProperty = New JProperty(ID.ToString(), input)
                    Return MyJProperty

                Case Type.SubmitButton
                    Return Nothing

                Case Type.Counter
                    ' Counters write the control's Value as it stands, with no required check.
                    MyJProperty = New JProperty(ID.ToString(), DirectCast(Me._ItemOption, Counter).Value)
                    Return MyJProperty
            End Select

            ' Reached by kinds with no case above, such as AdvancedDrawing, Document,
            ' ClonableSubform and HistoryLog, and by branches that end without returning.
            Return Nothing

        End Get
    End Property

    Private Property JSonContent As Object


    ''' <summary>
    ''' Tints the background of the built control's CheckBorder to mark a comparison result: Clear
    ''' uses RGB 37,160,218, Different 204,0,0 and Missing 0,120,0. ConfigurableGrid uses white for
    ''' Clear, while CalculationGrid, Documentupload and kinds without a case are left unchanged.
    ''' Errors, including a cast of a control that was never built, are shown as an error toast
    ''' rather than thrown.
    ''' </summary>
    Public Sub SetCompareColour(colour As CompareColour)
        Dim myColour As Color


        ' All three CompareColour members are mapped, so myColour is always assigned before it is
        ' used.
        Select Case colour
            Case CompareColour.Clear
                myColour = Color.FromRgb(37, 160, 218)
            Case CompareColour.Different
                myColour = Color.FromRgb(204, 0, 0)
            Case CompareColour.Missing
                myColour = Color.FromRgb(0, 120, 0)


        End Select

        Try
            Select Case ItemType
                Case Type.Formlabel

                    ' Labels have a CheckBorder too, so they can be tinted even though Output
                    ' never writes them.
                    CType(Me._ItemOption, FormLabel).CheckBorder.Background = New SolidColorBrush(myColour)
                Case Type.Input
                    CType(Me._ItemOption, TextInput).CheckBorder.Background = New SolidColorBrush(myColour)
                Case Type.TextArea

                    CType(Me._ItemOption, TextArea).CheckBorder.Background = New SolidColorBrush(myColour)
                Case Type.Address

                    CType(Me._ItemOption, Address).CheckBorder.Background = New SolidColorBrush(myColour)
                Case Type.SelectGroup

                    CType(Me._ItemOption, SelectionItem).CheckBorder.Background = New SolidColorBrush(myColour)
                Case Type.CheckGroup

                    CType(Me._ItemOption, CheckGroup).CheckBorder.Background = New SolidColorBrush(myColour)
                Case Type.RadioGroup

                    CType(Me._ItemOption, RadioGroup).CheckBorder.Background = New SolidColorBrush(myColour)
                Case Type.DateGroup

                    CType(Me._ItemOption, DateGroup).CheckBorder.Background = New SolidColorBrush(myColour)
                Case Type.Image

                    CType(Me._ItemOption, NewImageControl).CheckBorder.Background = New SolidColorBrush(myColour)
                Case Type.Docusign

                    CType(Me._ItemOption, Docusign).CheckBorder.Background = New SolidColorBrush(myColour)
                Case Type.Sketch

                    CType(Me._ItemOption, Docusign).CheckBorder.Background = New SolidColorBrush(myColour)
                Case Type.Video

                    CType(Me._ItemOption, NewVideoItem).CheckBorder.Background = New SolidColorBrush(myColour)
                Case Type.Grid

                    CType(Me._ItemOption, GridItem).CheckBorder.Background = New SolidColorBrush(myColour)
                Case Type.Calculator

                    CType(Me._ItemOption, CalculatorItem).CheckBorder.Background = New SolidColorBrush(myColour)
                Case Type.AdvancedDrawing

                    CType(Me._ItemOption, AdvancedDrawingField).CheckBorder.Background = New SolidColorBrush(myColour)
                Case Type.Subform

                    CType(Me._ItemOption, SubFormItem).CheckBorder.Background = New SolidColorBrush(myColour)
                Case Type.Audio

                    CType(Me._ItemOption, NewAudio).CheckBorder.Background = New SolidColorBrush(myColour)
                Case Type.Password

                    CType(Me._ItemOption, PasswordItem).CheckBorder.Background = New SolidColorBrush(myColour)


                Case Type.EditableImage

                    CType(Me._ItemOption, PreLoadedEditableImage).CheckBorder.Background = New SolidColorBrush(myColour)


                Case Type.Numeric
                    CType(Me._ItemOption, NumericControl).CheckBorder.Background = New SolidColorBrush(myColour)
                Case Type.LargeDisplayText

                    CType(Me._ItemOption, LargeDisplayText).CheckBorder.Background = New SolidColorBrush(myColour)


                Case Type.Currency

                    CType(Me._ItemOption, Currency).CheckBorder.Background = New SolidColorBrush(myColour)


                Case Type.LookUpDropDown

                    CType(Me._ItemOption, LookUpDropDown).CheckBorder.Background = New SolidColorBrush(myColour)


                Case Type.ConfigurableGrid
                    ' Clear resets configurable grids to white instead of the blue used for other
                    ' fields.
                    If colour = CompareColour.Clear Then
                        CType(Me._ItemOption, ConfigurableGrid).CheckBorder.Background = New SolidColorBrush(Colors.White)
                    Else
                        CType(Me._ItemOption, ConfigurableGrid).CheckBorder.Background = New SolidColorBrush(myColour)

                    End If

                Case Type.CalculationGrid

                Case Type.DateTime

                    CType(Me._ItemOption, DateTimeItem).CheckBorder.Background = New SolidColorBrush(myColour)

                Case Type.Time

                    CType(Me._ItemOption, TimeControl).CheckBorder.Background = New SolidColorBrush(myColour)

                Case Type.Document

                    CType(Me._ItemOption, DocumentView).CheckBorder.Background = New SolidColorBrush(myColour)

                Case Type.Documentupload


            End Select
        Catch ex As Exception
            ToastMessage.ShowErrorToast("Error", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Comparison states accepted by SetCompareColour, each mapped to one background colour there.
    ''' </summary>
    Public Enum CompareColour
        Clear
        Different
        Missing
    End Enum


    ''' <summary>
    ''' Loads a stored string back into the built control, parsing the shape Output writes for each
    ''' kind. Blank values and an unbuilt control are ignored, so ItemOption must be read before
    ''' assigning. All parsing runs inside one Try: a failure stops the branch at that point, leaves
    ''' whatever was already applied in place, and shows a toast naming the value.
    ''' </summary>
    Public WriteOnly Property Input As String

        Set(value As String)
            Try
                ' Exiting here means an empty stored value never clears a control that already has
                ' content.
                If String.IsNullOrWhiteSpace(value) Then Exit Property
                If Me._ItemOption Is Nothing Then Exit Property
                Select Case ItemType


                    Case Type.Formlabel

                    Case Type.Counter
                        ' The raw string is handed to the counter's Value.
                        CType(Me._ItemOption, Counter).Value = value


                    Case Type.Input
                        EscapeSpecialCharacters(value)
                        ' The stored text is applied only when the TextInput's MetaValue is empty;
                        ' a control that has a MetaValue keeps its own text.
                        If Not String.IsNullOrEmpty(value) AndAlso String.IsNullOrEmpty(CType(Me._ItemOption, TextInput).MetaValue) Then
                            Dim showFilledFormID As Boolean = False
                            ' ItemJson is expected to be an object whose first property's value
                            ' holds the settings; ShowFilledFormID is read from there and
                            ' converted to Boolean, and a missing key leaves it False.
                            Dim myToken = JToken.Parse(ItemJson).First.First.Item("ShowFilledFormID")

                            If myToken IsNot Nothing Then
                                showFilledFormID = myToken
                            End If

                            If Me.FormManager IsNot Nothing Then
                                ' When ShowFilledFormID is True and FormManager is set, the box
                                ' shows the FilledFormID of the first FormDetails entry instead of
                                ' the stored value; without a FormManager the stored value is
                                ' used.
                                DirectCast(Me._ItemOption, TextInput).TxtContent.Text = If(showFilledFormID, Me.FormManager.FormDetails.First().FilledFormID.ToString(), value)
                            Else
                                DirectCast(Me._ItemOption, TextInput).TxtContent.Text = value
                            End If

                        End If
                    Case Type.TextArea
                        EscapeSpecialCharacters(value)

                        If Not String.IsNullOrEmpty(value) Then
                            DirectCast(Me._ItemOption, TextArea).TxtContent.Text = value

                        End If
                    Case Type.LookUpDropDown
                        Dim txt = TryCast(Me._ItemOption, LookUpDropDown)
                        If txt IsNot Nothing Then
                            txt.SelectedItem = value
                        End If
                    Case Type.Numeric
                        Dim data = TryCast(Me._ItemOption, NumericControl)
                        If data IsNot Nothing Then
                            ' The string is converted to the control's value type by VB, and
                            ' UpdateCalc must follow the assignment so it works on the loaded
                            ' value.
                            data.TxtContent.Value = value
                            data.UpdateCalc()
                        End If
                    Case Type.LargeDisplayText
                        Dim data = TryCast(Me._ItemOption, LargeDisplayText)
                        If data IsNot Nothing Then
                            ' Accepts the "True" or "False" text Output writes; any other text
                            ' fails the Boolean conversion and ends in the error toast.
                            data.ChkAccept.IsChecked = value

                        End If

                    Case Type.Password
                        DirectCast(Me._ItemOption, PasswordItem).TxtContent.Password = value

                    Case Type.DatabaseItem

                        Dim myItem As DatabaseItem = TryCast(Me._ItemOption, DatabaseItem)

                        If myItem IsNot Nothing Then
                            ' Selection is delegated to the DatabaseItem, which receives the raw
                            ' stored string.
                            myItem.setSelectedItem_ByString(value)

                        End If

                    Case Type.Address
                        ' Expects the object Output writes, with "address" and "postcode"; invalid
                        ' JSON throws into the error toast. The address is shown followed by a
                        ' space and the postcode, and SetEvent is called only after all three are
                        ' set.
                        Dim jo = JObject.Parse(value)

                        Dim data = TryCast(Me._ItemOption, Address)

                        If data IsNot Nothing Then
                            data.Output = jo("address")

                            data.PostCode = jo("postcode")

                            data.AddressTextBlock.Text = data.Output & " " & data.PostCode

                            data.SetEvent()
                        End If

                    Case Type.SelectGroup

                        Dim data = TryCast(Me._ItemOption, SelectionItem)

                        If data IsNot Nothing Then
                            ' The matching item is found by comparing each item's ToString with
                            ' the stored text; with no match CboContent.SelectedItem becomes
                            ' Nothing while SelectedItem still holds the text.
                            data.SelectedItem = value
                            data.CboContent.SelectedItem =
                                data.CboContent.Items.Cast(Of Object).Where(Function(myList) myList.ToString = value).FirstOrDefault

                        End If


                    Case Type.MultiSelect
                        ' The value must be a JSON array of labels, as Output writes. Boxes whose
                        ' Content equals an entry are checked; boxes not named are left as they
                        ' were, so loading never unchecks anything.
                        Dim jo = JArray.Parse(value)

                        For Each item In jo

                            For Each lbItem As Telerik.Windows.Controls.RadListBoxItem In CType(Me._ItemOption, MultiSelectDropdown).ListBoxContent.Items

                                If CType(lbItem.Content, CheckBox).Content = item.ToString Then
                                    CType(lbItem.Content, CheckBox).IsChecked = True
                                End If

                            Next
                        Next

                    Case Type.CheckGroup

                        Dim data = TryCast(Me._ItemOption, CheckGroup)
                        If data IsNot Nothing Then
                            ' The text is converted to Boolean, then InitialStage runs on the
                            ' control after the state change.
                            data.ChkBox.IsChecked = value
                            data.InitialStage()
                        End If

                    Case Type.RadioGroup

                        Dim data = TryCast(Me._ItemOption, RadioGroup)

                        If data IsNot Nothing Then

                            For Each item In data.StkPanel.Children
                                If TypeOf item Is RadioButton Then
                                    Dim rbs As RadioButton = TryCast(item, RadioButton)
                                    If rbs IsNot Nothing Then
                                        ' Every RadioButton is reset: only those whose Content
                                        ' equals the stored text end up checked, so a value
                                        ' matching none leaves the group with no selection.
                                        rbs.IsChecked = (rbs.Content = value)
                                    End If
                                End If
                            Next

                            data.InitialStage()

                        End If

                    Case Type.DateGroup
                        ' Dashes are turned into slashes so dash-separated dates go through the
                        ' same split.
                        If value.Contains("-") Then
                            value = value.Replace("-", "/")
                        End If
                        If value.Contains("/") Then
                            Dim data As String() = value.Split("/")
                            Dim d = TryCast(Me._ItemOption, DateGroup)
                            If d IsNot Nothing Then

                                Dim parsedDate As New DateTime()
                                ' The parts are first tried in the order second/first/third and
                                ' then as stored, each with DateTime.TryParse under the current
                                ' culture, and the first order that parses wins. For Output's
                                ' "3/5/" plus a year the first attempt is "5/3/" plus that year. A
                                ' value with fewer than three parts throws on the index and ends
                                ' in the error toast.
                                If DateTime.TryParse(data(1) & "/" & data(0) & "/" & data(2), parsedDate) Then
                                    d.DatePicker.SelectedDate = parsedDate
                                Else

                                    If DateTime.TryParse(data(0) & "/" & data(1) & "/" & data(2), parsedDate) Then
                                        d.DatePicker.SelectedDate = parsedDate
                                    Else
                                        ToastMessage.ShowErrorToast("Error Loading Data", "Invalid Date In Data")
                                    End If
                                End If


                            End If
                        Else
                            ToastMessage.ShowErrorToast("Error Loading Data", "Invalid Date In Data")
                        End If
                    Case Type.DateTime
                        If value.Contains("-") Then
                            value = value.Replace("-", "/")
                        End If
                        ' Expects Output's "MM/dd/yyyy HH:mm" shape after dashes become slashes;
                        ' all three separators must be present or an error toast is shown. The
                        ' date is tried as second/first/year under the current culture, so
                        ' "03/05/" plus a year and " 14:30" is parsed from "05/03/" plus that
                        ' year, and the time becomes 14 hours 30 minutes.
                        If value.Contains("/") AndAlso value.Contains(" ") AndAlso value.Contains(":") Then

                            Dim myDate As List(Of String) = value.Split("/").ToList

                            Dim myYear As List(Of String) = myDate(2).Split(" ").ToList

                            Dim myTime As List(Of String) = myYear(1).Split(":").ToList

                            Dim d = TryCast(Me._ItemOption, DateTimeItem)
                            If d IsNot Nothing Then

                                Dim parsedDate As New DateTime()
                                If DateTime.TryParse(myDate(1) & "/" & myDate(0) & "/" & myYear(0), parsedDate) Then
                                    d.DatePicker.SelectedDate = parsedDate

                                Else
                                    ToastMessage.ShowErrorToast("Error Loading Data", "Invaid Date In Data")

                                End If

                                ' The time is applied even when the date failed to parse; seconds
                                ' in the source are ignored and non-numeric parts become 0 through
                                ' Val.
                                d.DatePicker.SelectedTime = New TimeSpan(0, Val(myTime(0)), Val(myTime(1)), 0)

                            End If

                        Else
                            ToastMessage.ShowErrorToast("Error Loading Data", "Invaid Datetime In Data")
                        End If
                    Case Type.Time
                        ' A value without a colon is ignored without a message.
                        If value.Contains(":") Then

                            Dim myTime As List(Of String) = value.Split(":").ToList


                            Dim d = TryCast(Me._ItemOption, TimeControl)
                            If d IsNot Nothing Then

                                ' Hours and minutes come from the first two parts, and Val turns
                                ' unreadable parts into 0.
                                d.DatePicker.SelectedTime = New TimeSpan(0, Val(myTime(0)), Val(myTime(1)), 0)

                            End If

                        End If


                    ' Values for these kinds may arrive as a JSON array, detected by any "[" in
                    ' the text, or as one string. Each entry loses the prefix and markers and Val
                    ' takes its leading number: "image/png;base64,42,<M|e|D|1|A>path<M|e|D|1|A>"
                    ' becomes "42,path" and yields 42, and the ID-only form yields its ID
                    ' directly.
                    Case Type.Image, Type.Docusign, Type.Sketch, Type.AdvancedDrawing, Type.EditableImage

                        Dim imageList As New List(Of Integer)

                        Dim result As Object = Nothing

                        If value.Contains("[") Then
                            result = JsonConvert.DeserializeObject(value)
                        End If

                        If TypeOf result Is JArray Then
                            For i = 0 To result.Count - 1
                                Dim myValue = result(i).ToString
                                If Not String.IsNullOrEmpty(myValue) Then
                                    myValue = myValue.Replace("image/png;base64,", "")
                                    myValue = myValue.Replace("<M|e|D|1|A>", "")
                                    ' Array entries are kept whenever any text remains after
                                    ' stripping, even if Val gives 0; the single-string path below
                                    ' keeps only IDs above zero.
                                    If myValue.Length > 0 Then
                                        imageList.Add(Val(myValue))

                                    End If
                                End If

                            Next

                        Else

                            Dim myValue = value.ToString

                            myValue = myValue.Replace("image/png;base64,", "")
                            myValue = myValue.Replace("<M|e|D|1|A>", "")

                            If myValue.Length > 0 Then
                                If Val(myValue) > 0 Then
                                    imageList.Add(Val(myValue))
                                End If
                            End If

                        End If

                        ' Image appends every ID to ImagesList, while EditableImage, Docusign and
                        ' Sketch store a single ID, so with several IDs the last one wins.
                        ' AdvancedDrawing IDs are parsed but not applied.
                        For Each item In imageList

                            Select Case ItemType
                                Case Type.Image

                                    Dim c = TryCast(Me._ItemOption, NewImageControl)

                                    If c IsNot Nothing Then

                                        ' ImagesList must already exist; the control is tested for
                                        ' Nothing but its list is not.
                                        c.ImagesList.Add(New ImageList With {.OnlineId = item})

                                        ' A loaded image switches the control to download mode by
                                        ' showing the download button and collapsing add,
                                        ' navigation, rotate and delete.
                                        c.BtnDownload.Visibility = Visibility.Visible
                                        c.BtnAdd.Visibility = Visibility.Collapsed

                                        c.BtnNext.Visibility = Visibility.Collapsed
                                        c.BtnPrev.Visibility = Visibility.Collapsed
                                        c.BtnRotate.Visibility = Visibility.Collapsed
                                        c.BtnDelete.Visibility = Visibility.Collapsed
                                    End If
                                Case Type.EditableImage

                                    Dim c = TryCast(Me._ItemOption, PreLoadedEditableImage)

                                    If c IsNot Nothing Then

                                        ' Only the OnlineId is restored; ImageUrl is left as it
                                        ' was, so Output writes the ID-only form unless a path is
                                        ' set later.
                                        c.MyImageSelected.OnlineId = item

                                        c.BtnDownload.Visibility = Visibility.Visible

                                        c.SelectImageButton.Visibility = Visibility.Collapsed
                                    End If

                                Case Type.Docusign


                                    Dim c = TryCast(Me._ItemOption, Docusign)

                                    If c IsNot Nothing Then

                                        ' Docusign and Sketch load identically: the ID is stored,
                                        ' download is shown, and the clear and edit commands are
                                        ' collapsed.
                                        c.MyImage.OnlineId = item

                                        c.BtnDownload.Visibility = Visibility.Visible

                                        c.CmdClear.Visibility = Visibility.Collapsed
                                        c.CmdEdit.Visibility = Visibility.Collapsed


                                    End If
                                Case Type.Sketch

                                    Dim c = TryCast(Me._ItemOption, Docusign)

                                    If c IsNot Nothing Then

                                        c.MyImage.OnlineId = item

                                        c.BtnDownload.Visibility = Visibility.Visible

                                        c.CmdClear.Visibility = Visibility.Collapsed
                                        c.CmdEdit.Visibility = Visibility.Collapsed


                                    End If
                                Case Type.AdvancedDrawing


                                Case Type.Video


                                Case Type.Grid

                                Case Type.Calculator


                            End Select


                        Next

                    Case Type.Documentupload
                        ' Expects Output's object text for uploads. The ID is the text after the
                        ' last comma with "}" and the markers removed, read by Val: for {"ext":
                        ' "pdf", "media": "doc/doc;base64,<M|e|D|1|A>15<M|e|D|1|A>"} that leaves
                        ' 15 followed by a quote, and Val gives 15.
                        Dim myDoc = value.Split(New [Char]() {","c}).Last.Replace("}", "").Trim

                        If Not String.IsNullOrEmpty(myDoc) Then

                            myDoc = myDoc.Replace("<M|e|D|1|A>", "")
                            If myDoc.Length > 0 Then

                                Dim c = TryCast(Me._ItemOption, DocumentUpload)

                                If c IsNot Nothing Then
                                    c.MyImageSelected.OnlineId = Val(myDoc)
                                    ' The extension comes from the text before the first comma,
                                    ' taking what follows its last colon and removing quotes, so
                                    ' the example above gives pdf.
                                    c.MyImageSelected.Ext = value.Split(",").First.Split(":").Last.Trim.Replace("""", "")

                                    c.BtnDownload.Visibility = Visibility.Visible

                                    c.SelectImageButton.Visibility = Visibility.Collapsed

                                End If
                            End If
                        End If
                    Case Type.Video
                        ' The prefix and markers are stripped and Val reads the leading number, so
                        ' the path form "video;base64,5,<M|e|D|1|A>path<M|e|D|1|A>" also yields ID
                        ' 5.
                        value = value.Replace("video;base64,", "")
                        value = value.Replace("<M|e|D|1|A>", "").ToString

                        If Not String.IsNullOrEmpty(value) Then

                            Dim c = TryCast(Me._ItemOption, NewVideoItem)

                            If c IsNot Nothing Then
                                c.MyVideo.OnlineId = Val(value)

                                c.BtnDownload.Visibility = Visibility.Visible

                                c.ControlStackPanel.Visibility = Visibility.Collapsed

                            End If
                        End If
                    Case Type.Audio
                        ' Audio loads like video: the ID comes from Val, download is shown and the
                        ' recording controls are collapsed.
                        value = value.Replace("audio;base64,", "")
                        value = value.Replace("<M|e|D|1|A>", "").ToString

                        If Not String.IsNullOrEmpty(value) Then

                            Dim c = TryCast(Me._ItemOption, NewAudio)

                            If c IsNot Nothing Then
                                c.MyAudio.OnlineId = Val(value)

                                c.BtnDownload.Visibility = Visibility.Visible

                                c.GridConstrols.Visibility = Visibility.Collapsed

                            End If
                        End If
                    Case Type.Grid

                        ' Grid values are the "ID[Tag]" object Output writes; each TextBox is
                        ' filled from the key built from its Tag, and a key absent from the object
                        ' sets the text to Nothing.
                        Dim jo = JObject.Parse(value)

                        If _ItemOption IsNot Nothing Then

                            For Each item In CType(Me._ItemOption, GridItem).GrdContent.Children

                                If TypeOf (item) Is System.Windows.Controls.TextBox Then

                                    CType(item, System.Windows.Controls.TextBox).Text = jo.Item(ID.ToString & "[" & CType(item, TextBox).Tag & "]")

                                End If

                            Next
                        End If


                    Case Type.ConfigurableGrid

                        Dim jo = JObject.Parse(value)

                        If _ItemOption IsNot Nothing Then

                            ' An empty object changes nothing. Otherwise each cell control is
                            ' filled from its "ID[Tag]" key and passed to SetSummaryItems, then
                            ' LoadDynamicData receives the whole JSON and SumAllColumns runs once
                            ' every cell is set.
                            If jo.Count > 0 Then

                                For Each item In CType(Me._ItemOption, ConfigurableGrid).GrdContent.Children
                                    If TypeOf (item) Is System.Windows.Controls.TextBox Then

                                        ' TextBoxes are always assigned, so a missing key sets
                                        ' their text to Nothing; most of the other readers below
                                        ' leave a control untouched when its key is missing.
                                        CType(item, System.Windows.Controls.TextBox).Text = jo.Item(ID.ToString & "[" & CType(item, System.Windows.Controls.TextBox).Tag & "]")

                                        CType(Me._ItemOption, ConfigurableGrid).SetSummaryItems(CType(item, System.Windows.Controls.TextBox))

                                    ElseIf TypeOf (item) Is ComboBox Then
                                        Dim myJToken = jo.Item(ID.ToString & "[" & CType(item, ComboBox).Tag & "]")
                                        If myJToken IsNot Nothing Then
                                            CType(item, System.Windows.Controls.ComboBox).SelectedItem = myJToken.ToString
                                            CType(Me._ItemOption, ConfigurableGrid).SetSummaryItems(CType(item, System.Windows.Controls.ComboBox))
                                        End If

                                    ElseIf TypeOf (item) Is RadMaskedNumericInput Then
                                        Dim myJToken = jo.Item(ID.ToString & "[" & CType(item, RadMaskedNumericInput).Tag & "]")
                                        If myJToken IsNot Nothing Then

                                            ' Numeric cells are only loaded when enabled and not
                                            ' read-only, leaving locked cells as they are.
                                            If CType(item, RadMaskedNumericInput).IsEnabled = True AndAlso
                                        CType(item, RadMaskedNumericInput).IsReadOnly = False Then
                                                CType(item, RadMaskedNumericInput).Value = Val(myJToken.ToString)
                                                CType(Me._ItemOption, ConfigurableGrid).SetSummaryItems(CType(item, RadMaskedNumericInput))

                                            End If
                                        End If
                                    ElseIf TypeOf (item) Is RadMaskedCurrencyInput Then
                                        Dim myJToken = jo.Item(ID.ToString & "[" & CType(item, RadMaskedCurrencyInput).Tag & "]")
                                        If myJToken IsNot Nothing Then
                                            CType(item, RadMaskedCurrencyInput).Value = Val(myJToken.ToString)

                                        End If

                                        ' SetSummaryItems runs for currency cells even when no
                                        ' value was found.
                                        CType(Me._ItemOption, ConfigurableGrid).SetSummaryItems(CType(item, RadMaskedCurrencyInput))

                                    ElseIf TypeOf (item) Is RadDatePicker Then

                                        Dim result As String = jo.Item(ID.ToString & "[" & CType(item, RadDatePicker).Tag & "]")

                                        If Not String.IsNullOrEmpty(result) Then
                                            Try
                                                Dim split As String() = result.Split("/")

                                                ' Stored grid dates are month/day/year, so the parts
                                                ' go into New Date(part 2, part 0, part 1); a
                                                ' malformed date is dropped by the Try.
                                                CType(item, RadDatePicker).SelectedDate = New Date(CInt(split(2)), CInt(split(0)), CInt(split(1)))

                                                CType(Me._ItemOption, ConfigurableGrid).SetSummaryItems(CType(item, RadDatePicker))

                                            Catch ex As Exception

                                            End Try

                                        End If


                                    ElseIf TypeOf (item) Is RadDateTimePicker Then
                                        Dim result As String = jo.Item(ID.ToString & "[" & CType(item, RadDateTimePicker).Tag & "]")

                                        If Not String.IsNullOrEmpty(result) Then


                                            ' Time cells need a colon in the stored text; without
                                            ' one, reading the second part throws, and as this is
                                            ' outside any inner Try the rest of the load ends in
                                            ' the outer toast.
                                            Dim myTime As List(Of String) = result.Split(":").ToList

                                            CType(item, RadDateTimePicker).SelectedTime = New TimeSpan(0, Val(myTime(0)), Val(myTime(1)), 0)
                                            CType(Me._ItemOption, ConfigurableGrid).SetSummaryItems(CType(item, RadDateTimePicker))

                                        End If

                                    ElseIf TypeOf item Is Image Then

                                        If CType(item, Image).Tag IsNot Nothing Then
                                            Dim myimage As System.Windows.Controls.Image = DirectCast(item, System.Windows.Controls.Image)

                                            Dim myValue As String = ID.ToString & "[" & CType(myimage.Tag, GridImage).MyTag & "]"

                                            ' An object stored for an image cell is kept as text
                                            ' in GridImage.FilledJson. A string is treated as the
                                            ' image encoding and reduced to its OnlineId, and the
                                            ' cell shows ClickDownload.png from the Images folder
                                            ' under the application's startup path.
                                            If TypeOf (jo.Item(myValue)) Is JObject Then
                                                CType(myimage.Tag, GridImage).FilledJson = jo.Item(myValue).ToString

                                            Else
                                                Dim myString As String = jo.Item(myValue)

                                                If Not String.IsNullOrEmpty(myString) Then
                                                    myString = myString.Replace("image/png;base64,", "")
                                                    myString = myString.Replace("<M|e|D|1|A>", "")

                                                    Dim myGridImage As GridImage = DirectCast(myimage.Tag, GridImage)
                                                    myGridImage.MyImage.OnlineId = Val(myString)
                                                    myimage.Source = New System.Windows.Media.Imaging.BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & ("\Images\ClickDownload.png")))
                                                End If

                                            End If
                                        End If
                                    ElseIf (TypeOf (item) Is LookupDrownGridItem) Then
                                        Dim myJToken = jo.Item(ID.ToString & "[" & CType(item, LookupDrownGridItem).Tag & "]")
                                        Try
                                            ' The token is assigned to the lookup as it is, and
                                            ' errors are swallowed per cell.
                                            CType(item, LookupDrownGridItem).SelectedItem = (myJToken)
                                            CType(Me._ItemOption, ConfigurableGrid).SetSummaryItems(CType(item, LookupDrownGridItem))
                                        Catch ex As Exception

                                        End Try
                                    End If

                                Next
                                ' LoadDynamicData gets the full stored JSON only after every fixed
                                ' cell has been filled.
                                CType(Me._ItemOption, ConfigurableGrid).LoadDynamicData(value)
                                CType(Me._ItemOption, ConfigurableGrid).SumAllColumns()
                            End If

                        End If

                    Case Type.VerticalGrid

                        Dim jo = JObject.Parse(value)

                        ' Vertical grids are walked through the same tab, StackPanel and row
                        ' structure that Output reads; each filled control is passed to SetEvents,
                        ' and LoadDynamicData and SumAllColumns run once at the end. An empty
                        ' object changes nothing.
                        If jo.Count > 0 Then

                            Dim data = DirectCast(Me._ItemOption, VerticalGrid)

                            For Each item As RadTabItem In data.TabControl.Items

                                If Not item.Content Is Nothing Then

                                    If DirectCast(item.Content, Grid).Children.Count > 0 Then
                                        Dim myStackpanel As StackPanel = DirectCast(DirectCast(item.Content, Grid).Children(0), StackPanel)

                                        For Each myRow As VerticalGridRow In myStackpanel.Children
                                            Dim myGrid As Grid = myRow.Content

                                            For Each gridChild In myGrid.Children

                                                If TypeOf (gridChild) Is System.Windows.Controls.TextBox Then

                                                    CType(gridChild, System.Windows.Controls.TextBox).Text = jo.Item(ID.ToString & "[" & CType(gridChild, System.Windows.Controls.TextBox).Tag & "]")
                                                    data.SetEvents(CType(gridChild, System.Windows.Controls.TextBox))

                                                ElseIf TypeOf (gridChild) Is ComboBox Then

                                                    Dim myJToken = jo.Item(ID.ToString & "[" & CType(gridChild, ComboBox).Tag & "]")
                                                    If myJToken IsNot Nothing Then
                                                        CType(gridChild, ComboBox).SelectedItem = myJToken.ToString
                                                        data.SetEvents(CType(gridChild, ComboBox))
                                                    End If


                                                ElseIf TypeOf (gridChild) Is RadMaskedNumericInput Then

                                                    Dim myJToken = jo.Item(ID.ToString & "[" & CType(gridChild, RadMaskedNumericInput).Tag & "]")
                                                    If myJToken IsNot Nothing Then
                                                        ' Only IsEnabled is tested here, so read-only
                                                        ' numeric cells are still overwritten, unlike in the
                                                        ' ConfigurableGrid branch.
                                                        If CType(gridChild, System.Windows.Controls.Control).IsEnabled = True Then
                                                            CType(gridChild, RadMaskedNumericInput).Value = Val(myJToken.ToString)
                                                            data.SetEvents(CType(gridChild, RadMaskedNumericInput))
                                                        End If
                                                    End If


                                                ElseIf TypeOf (gridChild) Is RadMaskedCurrencyInput Then


                                                    Dim myJToken = jo.Item(ID.ToString & "[" & CType(gridChild, RadMaskedCurrencyInput).Tag & "]")
                                                    If myJToken IsNot Nothing Then
                                                        CType(gridChild, RadMaskedCurrencyInput).Value = Val(myJToken.ToString)
                                                        data.SetEvents(CType(gridChild, RadMaskedCurrencyInput))
                                                    End If


                                                ElseIf TypeOf (gridChild) Is RadDatePicker Then

                                                    Dim result As String = jo.Item(ID.ToString & "[" & CType(gridChild, RadDatePicker).Tag & "]")

                                                    If Not String.IsNullOrEmpty(result) Then
                                                        Try
                                                            Dim split As String() = result.Split("/")

                                                            CType(gridChild, RadDatePicker).SelectedDate = New Date(CInt(split(2)), CInt(split(0)), CInt(split(1)))
                                                            data.SetEvents(CType(gridChild, RadDatePicker))
                                                        Catch ex As Exception

                                                        End Try

                                                    End If


                                                ElseIf TypeOf (gridChild) Is RadDateTimePicker Then
                                                    Dim result As String = jo.Item(ID.ToString & "[" & CType(gridChild, RadDateTimePicker).Tag & "]")

                                                    ' Unlike the ConfigurableGrid branch, the time is
                                                    ' parsed only when the text contains a colon.
                                                    If Not String.IsNullOrEmpty(result) AndAlso result.Contains(":") Then

                                                        Dim myTime As List(Of String) = result.Split(":").ToList

                                                        CType(gridChild, RadDateTimePicker).SelectedTime = New TimeSpan(0, Val(myTime(0)), Val(myTime(1)), 0)

                                                        data.SetEvents(CType(gridChild, RadDateTimePicker))

                                                    End If

                                                ElseIf TypeOf gridChild Is Image Then
                                                    If CType(gridChild, Image).Tag IsNot Nothing Then

                                                        Dim result As String = jo.Item(ID.ToString & "[" & CType(CType(gridChild, Image).Tag, GridImage).MyTag & "]")

                                                        If Not String.IsNullOrEmpty(result) Then
                                                            result = result.Replace("image/png;base64,", "")
                                                            result = result.Replace("<M|e|D|1|A>", "")

                                                            Dim myGridImage As GridImage = DirectCast(CType(gridChild, Image).Tag, GridImage)
                                                            myGridImage.MyImage.OnlineId = Val(result)
                                                            CType(gridChild, Image).Source = New System.Windows.Media.Imaging.BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & ("\Images\ClickDownload.png")))

                                                        End If
                                                    End If


                                                ElseIf (TypeOf (gridChild) Is LookupDrownGridItem) Then
                                                    Dim myJToken = jo.Item(ID.ToString & "[" & CType(gridChild, LookupDrownGridItem).Tag & "]")
                                                    Try
                                                        CType(gridChild, LookupDrownGridItem).SelectedItem = CType(myJToken, String)

                                                        data.SetEvents(CType(gridChild, LookupDrownGridItem))
                                                    Catch ex As Exception

                                                    End Try

                                                End If

                                            Next
                                        Next

                                    End If

                                End If
                            Next
                            data.LoadDynamicData(value)
                            data.SumAllColumns()
                        End If


                    Case Type.Calculator

                        Dim jo = JObject.Parse(value)


                        ' Each key is split on "[" and its last part, minus the closing bracket,
                        ' is split on "_", so "7[A_Total]" gives row title "A" and label "Total".
                        ' A value is applied only when the label equals TxtLabel1 (first operand)
                        ' or TxtLabel2 (second operand), so result entries are not written back.
                        For Each item As KeyValuePair(Of String, JToken) In jo

                            Dim myValues As List(Of String) = item.Key.Split("[").ToList

                            ' A last part of a single character, just "]", carries no title and is
                            ' skipped.
                            If myValues.Last.Length > 1 Then
                                Dim myTitle As String = myValues.Last.Substring(0, myValues.Last.Length - 1)

                                Dim myLabels = myTitle.Split("_").ToList

                                Dim myCalc = TryCast(Me._ItemOption, CalculatorItem)


                                If myCalc IsNot Nothing Then

                                    ' With a single row the title is ignored and only the label
                                    ' decides the field. With several rows the row's TxtTitle must
                                    ' equal the first part, so an untitled key such as "7[Width]"
                                    ' only reaches a row titled "Width".
                                    If myCalc.StkMain.Children.Count = 1 Then

                                        Dim calcRow = DirectCast(myCalc.StkMain.Children(0), CalculationRow)
                                        If myCalc.TxtLabel1.Text = myLabels.Last Then
                                            calcRow.TxtFirst.Text = item.Value
                                        ElseIf myCalc.TxtLabel2.Text = myLabels.Last Then
                                            calcRow.TxtSecond.Text = item.Value
                                        End If


                                    Else

                                        For Each calcRow As CalculationRow In myCalc.StkMain.Children

                                            If calcRow.TxtTitle.Text = myLabels.First Then

                                                If myCalc.TxtLabel1.Text = myLabels.Last Then
                                                    calcRow.TxtFirst.Text = item.Value
                                                ElseIf myCalc.TxtLabel2.Text = myLabels.Last Then
                                                    calcRow.TxtSecond.Text = item.Value
                                                End If
                                            End If
                                        Next

                                    End If
                                End If
                            End If


                        Next

                    Case Type.Currency


                        Dim data = TryCast(Me._ItemOption, Currency)

                        If data IsNot Nothing Then
                            ' Reads Output's "amount:code" or a bare amount. The amount goes
                            ' through Val, and the currency whose Code equals the text after the
                            ' last colon is selected; no match leaves the selection as it was.
                            If value.Contains(":") Then
                                Dim myvals As List(Of String) = value.Split(":").ToList

                                data.TxtContent.Value = Val(myvals.First)

                                For Each item As FormsCreatorSvc.CurrencyListDetails In data.CultureSelection.Items
                                    If item.Code.Equals(myvals.Last) Then
                                        data.CultureSelection.SelectedItem = item
                                    End If
                                Next
                            Else
                                data.TxtContent.Value = Val(value)
                            End If
                            ' UpdateCalc runs after both the amount and the currency are set.
                            data.UpdateCalc()
                        End If
                    Case Type.Subform
                        Try
                            ' Subform values are "path,value": the text before the first comma
                            ' names a field and the rest, rejoined with commas, is its value, so
                            ' "4,a,b" gives field 4 and value "a,b". A value without a comma is
                            ' ignored.
                            If value.Contains(",") Then

                                Dim myList As List(Of String) = value.Split(",").ToList

                                value = ""
                                For i = 1 To myList.Count - 1
                                    If i = myList.Count - 1 Then
                                        value = value & myList(i)

                                    Else
                                        value = value & myList(i) & ","

                                    End If
                                Next

                                ' Doubled brackets are collapsed before splitting, so "9[[3]]" is
                                ' handled like "9[3]".
                                myList(0) = myList.First.Replace("[[", "[").Replace("]]", "]")
                                Dim preSplit = myList.First.Split("[")
                                ' A path without brackets names a field of this subform directly;
                                ' SingleOrDefault throws if two fields share that ID, and the
                                ' toast below reports it.
                                If preSplit.Count = 1 Then
                                    Dim myField = (From b In DirectCast(DirectCast(Me._ItemOption, SubFormItem).ExpMain.Content, MainView).FormDetails.Items Where b.ID.ToString.Equals(myList.First)).SingleOrDefault
                                    If myField IsNot Nothing Then
                                        myField.Input = value
                                    End If
                                Else
                                    Dim foundField As ItemClass = Nothing
                                    ' For "9[3]" the parts are "9" and "3]": field 9 is found in
                                    ' this subform, then the trailing bracket is dropped and field
                                    ' 3 is looked up inside field 9's own subform through its
                                    ' ItemOption, one level per part. The value goes to that
                                    ' field's Input, so any kind can be reached.
                                    For Each item In preSplit
                                        If foundField Is Nothing Then
                                            Dim foundID As String = item
                                            foundField = DirectCast(DirectCast(Me._ItemOption, SubFormItem).ExpMain.Content, MainView).FormDetails.Items _
                                .Where(Function(b As ItemClass) b.ID.ToString.Equals(foundID)).SingleOrDefault
                                        Else
                                            Dim foundID As String = item.Substring(0, item.Length - 1)
                                            foundField = DirectCast(DirectCast(foundField.ItemOption, SubFormItem).ExpMain.Content, MainView).FormDetails.Items _
                                .Where(Function(b As ItemClass) b.ID.ToString.Equals(foundID)).SingleOrDefault

                                        End If
                                    Next
                                    If foundField IsNot Nothing Then
                                        foundField.Input = value
                                    End If

                                End If

                            End If

                        Catch ex As Exception
                            ToastMessage.ShowErrorToast("Error Loading Subform", "An Error Occured Loading Subform Data" & vbNewLine & ex.Message)
                        End Try
                    Case Type.SummaryNumber

                        ' SummaryNumber takes the same "amount:code" form as Currency but does not
                        ' run UpdateCalc.
                        If value.Contains(":") Then
                            Dim myvals As List(Of String) = value.Split(":").ToList


                            Dim myNumber = TryCast(Me._ItemOption, SummaryNumber)

                            If myNumber IsNot Nothing Then
                                myNumber.TxtContent.Value = Val(myvals.First)
                                For Each item As FormsCreatorSvc.CurrencyListDetails In myNumber.CultureSelection.Items
                                    If item.Code.Equals(myvals.Last) Then
                                        myNumber.CultureSelection.SelectedItem = item
                                    End If
                                Next
                            End If

                        Else

                            Dim myNumber = TryCast(Me._ItemOption, SummaryNumber)

                            If myNumber IsNot Nothing Then
                                ' Without a colon the raw text is assigned to the control's Value.
                                myNumber.TxtContent.Value = value
                            End If
                        End If


                    Case Type.SubmitButton


                End Select
            Catch ex As Exception
                ' The toast repeats the raw value, so the failing field can be recognised from the
                ' message.
                ToastMessage.ShowErrorToast("Unhandled Exception Loading data", "Unable to load the value : " & value & vbNewLine & ex.Message)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' A plain pair of public string fields with no behaviour of its own.
    ''' </summary>
    Public Class ImageProperty
        Public Key As String
        Public Value As String

    End Class

    ''' <summary>
    ''' Field kinds, numbered from 0 in declaration order by default; inserting a member shifts
    ''' every later number, which matters wherever these values are stored as integers.
    ''' </summary>
    Public Enum Type
        Formlabel
        Input
        TextArea
        Address
        SelectGroup
        CheckGroup
        RadioGroup
        DateGroup
        Image
        Docusign
        Sketch
        Video
        Grid
        Calculator
        AdvancedDrawing
        Subform
        ''' <summary>
        ''' Gets no control from ItemOption, Nothing from Output and no action from Input.
        ''' </summary>
        SubmitButton
        Audio
        Password
        EditableImage
        Numeric
        LargeDisplayText
        ''' <summary>
        ''' ItemOption has no case for this member.
        ''' </summary>
        LargeAcknowledgeText
        Currency
        LookUpDropDown
        ConfigurableGrid
        CalculationGrid
        DateTime
        Time
        Document
        Documentupload
        MultiSelect
        SummaryNumber
        SummaryText
        VerticalGrid
        DatabaseItem
        Counter
        ClonableSubform
        ''' <summary>
        ''' No branch in this class handles this member.
        ''' </summary>
        HistoryLog
    End Enum


End Class
