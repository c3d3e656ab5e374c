' A repeatable subform: the constructor reads a title, an optional tooltip and a subform id from
' selection JSON. Whenever the last tab, the add tab, is selected, a new MainView for that subform
' id is inserted just before it and selected. The delete button removes the newest subform tab.
' SetLanguage forwards the language to each form held in DynamicForms.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports System.Windows.Controls.Primitives
Imports Telerik.Windows.Controls
Imports System.Windows
Imports System.Windows.Controls

Public Class ClonableSubform
    Public DynamicForms As New List(Of MainView)
    Public stacky As New StackPanel
    Public formJson As New JObject
    Public _formsReturn As New FormsReturn
    Public _subformID As Integer
    Public _position As Integer
    Public _formTreeView As New List(Of FormClass)
    Private _hasLoaded As Boolean

    Public Sub New(label As String, selectionJson As String, id As Integer, formsReturn As FormsReturn, position As Integer, formTreeView As List(Of FormClass))

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            TxtTitle.Text = label
            IconImage.Source = New Media.Imaging.BitmapImage(New Uri(Forms.Application.StartupPath & "\Images\Creator\Basic\Subform.png"))

            formJson = JObject.Parse(selectionJson)

            ' The tooltip is taken from the first property's value, whereas default_value is
            ' looked up by the id key.
            If formJson.First.First("tooltip") IsNot Nothing Then
                MyToolTip.Visibility = Visibility.Visible
                MyToolTip.ToolTipHeader.Text = label
                MyToolTip.txtToolTip.Text = CType(formJson.First.First("tooltip"), String)
            End If
            ' For example, with id 7 and JSON {"7": {"default_value": "12"}}, this yields 12.
            _subformID = CInt(formJson(id.ToString())("default_value"))

            _formsReturn = formsReturn
            _position = position
            _formTreeView = formTreeView
        Catch ex As Exception
            MessageBox.Show("Error parsing " & label & " part of form.")
        End Try

    End Sub

    Public Sub SetLanguage(myLanguage As String)
        For Each form In DynamicForms
            form.SetLanguage(myLanguage)
        Next
    End Sub

    Private Sub TabControl_SelectionChanged(sender As Object, e As RadSelectionChangedEventArgs) Handles TabControl.SelectionChanged
        AddNewSubform()
    End Sub

    ''' <summary>
    ''' For example, with items [+], selecting + inserts "Title 1" at index 0, giving [Title 1, +].
    ''' The next add is numbered from the count before insertion, so it is "Title 2".
    ''' </summary>
    Private Sub AddNewSubform()
        ' Check if the last tab was selected
        If TabControl.SelectedItem Is TabControl.Items(TabControl.Items.Count - 1) Then
            Try
                Dim newMainView As New MainView(_formsReturn, _subformID, _position, _formTreeView, True)

                Dim newItem As New RadTabItem With
                {
                    .Header = New TextBlock() With {
                        .Text = TxtTitle.Text & " " & TabControl.Items.Count
                    },
                    .Content = newMainView
                }

                TabControl.Items.Insert(TabControl.Items.Count - 1, newItem)
                ' Selecting the new tab raises SelectionChanged again, but the new tab is not the
                ' last one, so no further subform is added.
                TabControl.SelectedItem = newItem
            Catch ex As Exception
                MessageBox.Show("Error parsing " & TxtTitle.Text & " part of form.")
            End Try
        Else

        End If
    End Sub

    Private Sub DeleteButton_Click(sender As Object, e As RoutedEventArgs) Handles DeleteButton.Click
        ' Prevent removing the + tab 
        If TabControl.Items.Count > 1 Then
            TabControl.SelectedItem = TabControl.Items(0)
            ' With items [A, B, +], this selects A and removes B at index 1, the newest subform.
            ' The count check keeps the trailing add tab from ever being removed.
            TabControl.Items.RemoveAt(TabControl.Items.Count - 2)
        End If
    End Sub

    ''' <summary>
    ''' This copies through a Json.NET round trip, so only members Json.NET serializes survive. An
    ''' input of Nothing returns Nothing.
    ''' </summary>
    Public Function DeepClone(Of T)(ByRef orig As T) As T
        If Object.ReferenceEquals(orig, Nothing) Then
            Return Nothing
        End If
        Dim json As String = JsonConvert.SerializeObject(orig)
        Return JsonConvert.DeserializeObject(Of T)(json)
    End Function
End Class
