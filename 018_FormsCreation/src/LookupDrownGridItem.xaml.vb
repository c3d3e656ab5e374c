' Parses a JSON item into a dictionary that maps each child label to a list of values, and binds
' it to a dropdown that shows only the keys. Choosing an entry copies its first three values into
' three text boxes. The SelectedItem setter selects an entry by key.
Imports Newtonsoft.Json.Linq
Imports System.Windows.Controls

Public Class LookupDrownGridItem

    Public Property Options As Dictionary(Of String, List(Of String))

    Public Sub New(itemjson As String)
        InitializeComponent()
        Options = New Dictionary(Of String, List(Of String))
        ' The JSON needs a "child" array of objects that each have a "label", plus an optional
        ' "option" object whose entries are objects of properties.
        Dim o As JObject = JObject.Parse(itemjson)
        Dim c As JToken = o.Item("child")

        Dim labels As List(Of String) = New List(Of String)
        For Each child As JObject In c
            labels.Add(child.Item("label").ToString())
        Next
        Dim parentoption As JObject = o.Item("option")
        Dim count As Integer = 0
        If parentoption IsNot Nothing Then
            For Each entry As KeyValuePair(Of String, JToken) In parentoption
                Dim values As List(Of String) = New List(Of String)
                For Each p As JProperty In entry.Value
                    values.Add(p.Value)
                Next
                ' Labels pair with option entries by position, so the first entry gets the first
                ' label. An extra entry or a duplicate label throws.
                Options.Add(labels(count), values)
                count += 1
            Next
        End If
        DdlContent.ItemsSource = Options
        DdlContent.DisplayMemberPath = "Key"
    End Sub

    Private Sub DdlContent_OnSelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        ' With no selection, Nothing converts to a default pair whose Key is Nothing, which the
        ' check below skips.
        Dim selectedOption As KeyValuePair(Of String, List(Of String)) = DdlContent.SelectedItem
        If selectedOption.Key IsNot Nothing Then
            ' Each list needs at least three values, or the indexing throws.
            TxtContentVal1.Text = selectedOption.Value(0)
            TxtContentVal2.Text = selectedOption.Value(1)
            TxtContentVal3.Text = selectedOption.Value(2)
        End If
    End Sub

    Public WriteOnly Property SelectedItem As String
        Set(value As String)
            ' If no key matches, v is a default pair with a Nothing key.
            Dim v = Options.Where(Function(d) d.Key.Equals(value)).Select(Function(d) d).FirstOrDefault()
            DdlContent.SelectedItem = v
        End Set
    End Property
End Class
