' A WPF date field for a generated form. The constructor reads the field's options from a JSON
' item, can prefill the date from the form manager's person, building, company or item metadata
' and lock it, and then shows the label and icon. Whenever the selection or the visibility
' changes, SetEvent raises SetSummary with the field id, the date as dd/MM/yyyy or an empty
' string, and the form tag. The host can call SetDateDefaultIfNotBeenShownBefore to fill in the
' current date when the DefaultDateTime option is set.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup
Imports System.Runtime.CompilerServices
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Newtonsoft.Json.Linq

Partial Public Class DatePicker
    Inherits UserControl

    Public Property Required As Boolean
    Public Property FormTag As String
    ''' <summary>
    ''' Raised with the id, the formatted date or an empty string, and the tag, so the listener can
    ''' record this field's value.
    ''' </summary>
    Public Event SetSummary(id As Integer, ByVal value As String, FormTag As String)
    Private _formId As Integer
    Private _alwaysinclude As Boolean
    Private _defaultIfShown As Boolean

    Sub New(ByVal label As String, ByVal required As Boolean, ByVal itemJson As String, ByVal id As Integer, ByVal FormManager As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal _formTag As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Required = required
        Me._formId = id
        FormTag = _formTag
        ' Options are read from the value of the root object's first property, so an item such as
        ' {"date":{"tooltip":"Pick one"}} yields the tooltip "Pick one".
        Dim json As JObject = JObject.Parse(itemJson)
        'Tooltip
        If json.First.First("tooltip") IsNot Nothing Then
            MyToolTip.Visibility = Visibility.Visible
            MyToolTip.ToolTipHeader.Text = label
            MyToolTip.txtToolTip.Text = json.First.First("tooltip")
        End If
        'Always Include
        If json.First.First("includeIfHidden") IsNot Nothing Then
            ' The key's value decides whether the field is always included.
            _alwaysinclude = CBool(json.First.First("includeIfHidden"))
        End If

        'Is read only
        Dim ro As Boolean
        If json.First.First("isReadOnly") IsNot Nothing Then
            ro = CBool(json.First.First("isReadOnly"))
            If ro = True Then
                ' A read-only field is filled with the current date and time, and the user cannot
                ' change it.
                DatePicker.SelectedDate = Now
                DatePicker.IsReadOnly = True
            End If
        End If


        'Default shown
        If json.First.First("DefaultDateTime") IsNot Nothing Then
            ' Only stored here; it takes effect when the host calls
            ' SetDateDefaultIfNotBeenShownBefore.
            _defaultIfShown = json.First.First("DefaultDateTime")
        End If

        'Meta Data Item
        If json.First.First("MetaDataItem") IsNot Nothing Then
            Dim mditem As String = json.First.First("MetaDataItem").ToString
            If Not String.IsNullOrEmpty(mditem) Then
                ' Failures are swallowed and leave the date unset, for example a property whose
                ' value is Nothing or a value that does not convert to a date.
                Try
                    Select Case FormManager.MetaDataType
                        Case MetaDataTypes.Person
                            ' Spaces are removed so that a metadata name such as "Start Date"
                            ' matches a property named StartDate.
                            mditem = mditem.Replace(" ", "")
                            Dim pl As System.Reflection.PropertyInfo = FormManager.person.[GetType]().GetProperty(mditem)
                            If pl IsNot Nothing Then
                                DatePicker.SelectedDate = CDate(pl.GetValue(FormManager.person, Nothing).ToString)
                            End If
                        Case MetaDataTypes.Building
                            mditem = mditem.Replace(" ", "")
                            Dim pl As System.Reflection.PropertyInfo = FormManager.Building.[GetType]().GetProperty(mditem)
                            If pl IsNot Nothing Then
                                DatePicker.SelectedDate = CDate(pl.GetValue(FormManager.Building, Nothing).ToString)
                            End If
                        Case MetaDataTypes.Company
                            mditem = mditem.Replace(" ", "")
                            Dim pl As System.Reflection.PropertyInfo = FormManager.Company.[GetType]().GetProperty(mditem)
                            If pl IsNot Nothing Then
                                DatePicker.SelectedDate = CDate(pl.GetValue(FormManager.Company, Nothing).ToString)
                            End If
                        Case MetaDataTypes.Item
                            ' Item metadata is matched on the exact Description, with spaces kept,
                            ' and the first entry whose value converts to a date wins.
                            For Each add As MDItem In FormManager.Item
                                ' A value that fails to convert is skipped, and the search goes on
                                ' to the next entry.
                                Try
                                    If add.Description = mditem Then
                                        DatePicker.SelectedDate = CDate(add.Value)
                                        Exit For
                                    End If
                                Catch
                                End Try
                            Next

                    End Select

                Catch ex As Exception
                End Try
                ' The picker is locked whenever a non-empty MetaDataItem is given, even when no
                ' matching value was found.
                DatePicker.IsReadOnly = True
            End If
        End If


        TxtTitle.Text = label
        ' The icon is loaded from Images\Creator\Date\Date.png under the application's startup
        ' folder.
        IconImage.Source = New System.Windows.Media.Imaging.BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Date\Date.png"))
    End Sub

    Private Sub DatePicker_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles DatePicker.SelectionChanged
        SetEvent()


    End Sub
    ''' <summary>
    ''' Hidden fields report an empty string unless includeIfHidden was set. Visible fields, and
    ''' hidden fields that are always included, report the selection as dd/MM/yyyy.
    ''' </summary>
    Public Sub SetEvent()
        If DatePicker.SelectedDate.HasValue Then
            If Me.Visibility = System.Windows.Visibility.Collapsed Then ' if the datepicker is collapsed (section hidden)  then set the date to empty or if alwaysinclude == true default it to the current date
                If _alwaysinclude Then
                    RaiseEvent SetSummary(_formId, DatePicker.SelectedDate.Value.ToString("dd/MM/yyyy"), FormTag)
                Else
                    RaiseEvent SetSummary(_formId, "", FormTag)
                End If
            Else ' if its visible set the date selected in it
                RaiseEvent SetSummary(_formId, DatePicker.SelectedDate.Value.ToString("dd/MM/yyyy"), FormTag)
            End If
        Else
            RaiseEvent SetSummary(_formId, "", FormTag)
        End If
    End Sub
    ''' <summary>
    ''' Re-sending on visibility changes clears the summary when a section is hidden and restores it
    ''' when the section is shown again.
    ''' </summary>
    Private Sub DatePicker_IsVisibleChanged(sender As Object, e As System.Windows.DependencyPropertyChangedEventArgs) Handles Me.IsVisibleChanged
        SetEvent()
    End Sub

    ''' <summary>
    ''' Only acts when DefaultDateTime is true and no date is selected. The assignment fires
    ''' SelectionChanged, which then raises SetSummary.
    ''' </summary>
    Public Sub SetDateDefaultIfNotBeenShownBefore()
        If _defaultIfShown = True Then
            If Not DatePicker.SelectedDate.HasValue Then
                'set default to today
                DatePicker.SelectedDate = Now
            End If
        End If
    End Sub

End Class
