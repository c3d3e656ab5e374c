' A WPF panel that edits a label and a variable number of history rows, each a HistoryLine whose
' combo box lists the shared summary items. The label text box is bound two-way in the
' constructor. The numeric up-down sets the row count, adding or trimming rows at the end. A row's
' DeleteMe event removes that row and lowers the count. Call SetSelections after rows and
' MySummaryItems are filled, to restore each row's stored choice.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows.Controls
Imports System.Windows.Data
Imports Telerik.Windows.Controls

Public Class HistoryProperties
    Implements INotifyPropertyChanged

    Private _myLabel As String
    Public Property MyLabel As String
        Get
            Return _myLabel
        End Get
        Set(value As String)
            _myLabel = value
            RaisePropertyChanged("MyLabel")
        End Set
    End Property

    Private _mySummaryItems As New ObservableCollection(Of SummaryItem)
    Public Property MySummaryItems() As ObservableCollection(Of SummaryItem)
        Get
            Return _mySummaryItems
        End Get
        Set(value As ObservableCollection(Of SummaryItem))
            _mySummaryItems = value
            RaisePropertyChanged("MySummaryItems")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Sub New()
        InitializeComponent()
        LabelTextBox.SetBinding(TextBox.TextProperty, New Binding("MyLabel") With {.Source = Me, .Mode = BindingMode.TwoWay, .UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged})
    End Sub

    Private Sub RowsNumericUpDown_ValueChanged(sender As Object, e As RadRangeBaseValueChangedEventArgs) _
        Handles RowsNumericUpDown.ValueChanged
        If RowsStackPanel IsNot Nothing Then
            ' Trimming always removes from the end: with 5 rows and value 3, i runs 5 then 4,
            ' removing two rows.
            If RowsStackPanel.Children.Count > RowsNumericUpDown.Value Then
                For i As Double? = RowsStackPanel.Children.Count To RowsNumericUpDown.Value + 1 Step -1
                    RowsStackPanel.Children.RemoveAt(RowsStackPanel.Children.Count - 1)
                Next
            Else
                ' Growing appends rows: with 2 rows and value 4, i runs 2 then 3, adding two rows.
                For i As Double? = RowsStackPanel.Children.Count To RowsNumericUpDown.Value - 1
                    Dim newHistoryLine As New HistoryLine
                    AddHandler newHistoryLine.DeleteMe, AddressOf DeleteRow
                    Dim labelsbinding As Binding = New Binding("MySummaryItems")
                    newHistoryLine.CboSelection.SetBinding(ItemsControl.ItemsSourceProperty, labelsbinding)

                    ' The MySummaryItems binding has no Source, so it resolves through this
                    ' DataContext; replacing the collection raises PropertyChanged and every row's
                    ' list refreshes.
                    newHistoryLine.DataContext = Me
                    newHistoryLine.CboSelection.DisplayMemberPath = "Label"
                    RowsStackPanel.Children.Add(newHistoryLine)
                Next
            End If
        End If
    End Sub

    Public Sub SetSelections()
        'select the stored summary item in each row
        For Each currItem As HistoryLine In RowsStackPanel.Children
            If currItem.selectedItem IsNot Nothing Then
                For i As Integer = 0 To MySummaryItems.Count - 1
                    ' Rows are matched by Index, not by reference; if several items share an
                    ' Index, the last match wins.
                    If MySummaryItems(i).Index.Equals(currItem.selectedItem.Index) Then
                        currItem.CboSelection.SelectedIndex = i
                    End If
                Next
            End If
        Next
    End Sub

    Private Sub DeleteRow(currRow As HistoryLine)
        RowsStackPanel.Children.Remove(currRow)
        ' Lowering the value re-enters the ValueChanged handler, but the row is already gone, so
        ' counts match and nothing more is added or removed.
        RowsNumericUpDown.Value -= 1
    End Sub

End Class
