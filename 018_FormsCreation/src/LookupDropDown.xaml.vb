Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup
Imports System.Windows.Media.Imaging
Imports Newtonsoft.Json.Linq

''' <summary>
''' Drop-down whose entries are labels taken from "child", each paired with three values taken from
''' "option". Every change of selection or visibility is reported through SetSummary.
''' </summary>
Public Class LookUpDropDown
    Public Property Security As Boolean
    Public Property Required As Boolean
    Public Property FormID As Integer
    ''' <summary>
    ''' When set, a selection is still reported while the control is collapsed.
    ''' </summary>
    Private _alwaysinclude As Boolean
    Public Property FormTag As String
    ''' <summary>
    ''' Keys are the child labels. Each list holds the property values of the matching option entry,
    ''' in document order.
    ''' </summary>
    Public Property Options As Dictionary(Of String, List(Of String))
    Public WriteOnly Property SelectedItem() As String
        Set(value As String)
            ' Matches on the exact, case-sensitive key.
            Dim selection = Options.Where(Function(d) d.Key.Equals(value)).Select(Function(d) d).FirstOrDefault
            DdlContent.SelectedItem = selection
        End Set
    End Property

    ''' <summary>
    ''' An empty value tells the listener to remove this form's entry from the summary.
    ''' </summary>
    Public Event SetSummary(id As Integer, value As String, FormTag As String)

    Public Sub New(label As String, formid As Integer, itemjson As String, _formTag As String)

        ' This call is required by the designer.
        InitializeComponent()
        Options = New Dictionary(Of String, List(Of String))

        Me.FormID = formid
        Me.FormTag = _formTag

        TxtTitle.Text = label

        Dim _JsonObj As JObject = JObject.Parse(itemjson)

        ' Read from the first property's value, the same place as the tooltip.
        If _JsonObj.First.First.Item("includeIfHidden") IsNot Nothing Then
            'Always include
            _alwaysinclude = CBool(_JsonObj.First.First.Item("includeIfHidden"))
        End If

        If _JsonObj.First.First.Item("tooltip") IsNot Nothing Then
            MyToolTip.Visibility = Visibility.Visible
            MyToolTip.ToolTipHeader.Text = label
            MyToolTip.txtToolTip.Text = _JsonObj.First.First.Item("tooltip")
        End If

        Dim _ItemDetail As JToken = _JsonObj.Item(formid.ToString)
        ' A missing detail entry or missing "child" leaves the drop-down with no entries.
        Dim child As JToken = If(_ItemDetail IsNot Nothing, _ItemDetail.Item("child"), Nothing)

        Dim menulist As New List(Of String)
        If child IsNot Nothing Then
            ' Every child element must be an object with a "label"; their order fixes which label
            ' each option entry gets.
            For Each myitem As JObject In child
                menulist.Add(myitem.Item("label").ToString)
            Next
        End If

        ' "option" must be a JSON object for this assignment to succeed.
        Dim myoption As JObject = If(_ItemDetail IsNot Nothing, _ItemDetail.Item("option"), Nothing)
        Dim t = 0
        If myoption IsNot Nothing Then

            ' Option entries are paired with labels by position. For example, child
            ' [{label:"A"},{label:"B"}] with option {"x":{...},"y":{...}} gives "A"→values of x
            ' and "B"→values of y. More options than labels, or a repeated label, throws.
            For Each opt As Object In myoption
                Dim mylist As New List(Of String)
                Dim mykvp = CType(opt, KeyValuePair(Of String, JToken))
                Dim mytoken As JToken = mykvp.Value
                ' Each option value must itself be an object; only its property values are kept,
                ' not its names.
                For Each valueProperty As JProperty In mytoken
                    mylist.Add(valueProperty.Value)
                Next
                Options.Add(menulist.Item(t), mylist)
                t += 1
            Next
        End If

        ' Binding the dictionary makes each item a KeyValuePair, so "Key" displays the label.
        DdlContent.ItemsSource = Options
        DdlContent.DisplayMemberPath = "Key"

        IconImage.Source = New BitmapImage(New Uri(Forms.Application.StartupPath & "\Images\Creator\Advanced\Lookup.png"))

    End Sub

    Private Sub DdlContent_OnSelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        SetEvent()
    End Sub

    ''' <summary>
    ''' Shared by the selection and visibility handlers, so the summary follows both.
    ''' </summary>
    Private Sub SetEvent()
        If DdlContent.SelectedItem IsNot Nothing Then
            Dim item As KeyValuePair(Of String, List(Of String)) = DdlContent.SelectedItem

            ' Each entry needs at least three values, or indexing throws.
            TxtContentVal1.Text = item.Value.Item(0)
            TxtContentVal2.Text = item.Value.Item(1)
            TxtContentVal3.Text = item.Value.Item(2)

            ' Only Collapsed counts as hidden here; Visibility.Hidden falls to the reporting
            ' branch.
            If Visibility = Visibility.Collapsed Then
                'But we still want to flag something in the summary
                If _alwaysinclude = True Then
                    ' For key "A" with values ["1","2","3"], this sends "A/1/2/3".
                    RaiseEvent SetSummary(FormID, item.Key & "/" & item.Value.Item(0) & "/" & item.Value.Item(1) & "/" & item.Value.Item(2), FormTag)
                Else
                    'Remove from summary
                    RaiseEvent SetSummary(FormID, "", FormTag)
                End If

            Else
                RaiseEvent SetSummary(FormID, item.Key & "/" & item.Value.Item(0) & "/" & item.Value.Item(1) & "/" & item.Value.Item(2), FormTag)
            End If

        Else
            'Remove from summary
            RaiseEvent SetSummary(FormID, "", FormTag)
        End If
    End Sub

    ''' <summary>
    ''' Re-reports the current selection, so hiding or showing the control updates or clears its
    ''' summary entry.
    ''' </summary>
    Private Sub LookUpDropDown_IsVisibleChanged(sender As Object, e As DependencyPropertyChangedEventArgs) Handles Me.IsVisibleChanged
        SetEvent()
    End Sub
End Class
