' Lets the user pick a source column from a list of header names for one fixed target column, and
' raises an event with both names on each pick.
Imports System.Windows
Imports System.Windows.Controls
Imports Telerik.Windows.Controls

Public Class ColumnAssign
    Public Property columnName As String
    Public Event AssignedColumnChanged(columnName As String, selectedColumnSource As String)
    Public Sub New(
                  _columnName As String,
                  columnHeaders As List(Of String))

        ' This call is required by the designer.
        InitializeComponent()

        columnName = _columnName
        ' Add any initialization after the InitializeComponent() call.
        cboSelectedColumn.ItemsSource = columnHeaders
        ' Bindings in the control's markup resolve against this control's own properties, such as
        ' columnName.
        Me.DataContext = Me
    End Sub

    Public Sub UpdateList(columnHeaders As List(Of String))
        cboSelectedColumn.ItemsSource = columnHeaders
    End Sub

    Private Sub columnChanged() Handles cboSelectedColumn.SelectionChanged
        ' When the selection is cleared, SelectedValue is Nothing, so handlers receive Nothing as
        ' the source column.
        RaiseEvent AssignedColumnChanged(columnName, CStr(cboSelectedColumn.SelectedValue))
    End Sub

End Class
