' A removable row control holding a selection combo box. A delete button appears while the mouse
' is over the row, and clicking it raises DeleteMe with the row so its owner can remove it. The
' current combo box choice is kept in selectedItem.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports Telerik.Windows.Controls

Public Class HistoryLine
    Inherits UserControl

    Public Sub New()
        Me.InitializeComponent()
    End Sub

    Public Event DeleteMe(currRow As HistoryLine)

    Public selectedItem As SummaryItem

    Private Sub SelectionItem_MouseEnter(sender As Object, e As MouseEventArgs) Handles Me.MouseEnter
        DeleteButton.Visibility = Visibility.Visible
    End Sub

    Private Sub SelectionItem_MouseLeave(sender As Object, e As MouseEventArgs) Handles Me.MouseLeave
        DeleteButton.Visibility = Visibility.Collapsed
    End Sub

    Private Sub DeleteButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles DeleteButton.MouseLeftButtonUp
        RaiseEvent DeleteMe(Me)
    End Sub

    ''' <summary>
    ''' Only non-null selections are stored, so clearing the combo box leaves selectedItem at its
    ''' previous value.
    ''' </summary>
    Private Sub CboSelection_OnSelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        If CboSelection.SelectedItem IsNot Nothing Then
            selectedItem = CboSelection.SelectedItem
        End If

    End Sub
End Class
