' Code-behind for a panel whose RequiredDatasetColumn checkbox drives two things. Checking and
' unchecking raise UnCheckHideControl and EnableHideControl so a host can adjust its hide control.
' Checking also fills ListDataColumns with one checkbox per column of the shared
' Globals.DropdownDatatable. Column names found in Globals.selectedDropdownColumns start out
' ticked.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Windows
Imports System.Windows.Controls
Imports Telerik.Windows.Controls


Public Class DatasetColumns
    Implements INotifyPropertyChanged
     
    Public Property Datatable As DataTable
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AddHandler RequiredDatasetColumn.Checked, AddressOf HasVisibilityLogic_OnChecked
        AddHandler RequiredDatasetColumn.Unchecked, AddressOf HasVisibilityLogic_OnUnChecked
    End Sub
    Private Sub HasVisibilityLogic_OnChecked(sender As Object, e As RoutedEventArgs)


        OnUncheckControl()

    End Sub

    Private Sub HasVisibilityLogic_OnUnChecked(sender As Object, e As RoutedEventArgs)


        OnEnableHideControl()

    End Sub

    Public Event UnCheckHideControl As EventHandler(Of EventArgs)

    Protected Sub OnUncheckControl()
        RaiseEvent UnCheckHideControl(Me, New EventArgs())
    End Sub

    Public Event EnableHideControl As EventHandler(Of EventArgs)

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub OnEnableHideControl()
        RaiseEvent EnableHideControl(Me, New EventArgs())
    End Sub

    Private Sub RequiredDatasetColumn_Checked(sender As Object, e As RoutedEventArgs) Handles RequiredDatasetColumn.Checked

        Datatable = Globals.DropdownDatatable
        ' The shared table is copied into the Datatable property first, so when no table exists
        ' the property becomes Nothing and the list is left untouched.
        If Datatable Is Nothing Then Exit Sub

        ' The list is rebuilt only while the shared flag is set. Clearing it below keeps later
        ' checks from wiping the user's ticks.
        If Globals.isDropdownDatatable = True Then

            ListDataColumns.Items.Clear()
            For Each column As DataColumn In Datatable.Columns

                ' Each item stores the column name in Tag and shows a checkbox labelled with the
                ' same name.
                Dim buddyItem As New RadListBoxItem With {.Tag = column.ColumnName}
                Dim cBox As New CheckBox With {.Content = column.ColumnName}
                ' With no saved selection, every column checkbox starts unticked.
                If Globals.selectedDropdownColumns IsNot Nothing Then
                    If Globals.selectedDropdownColumns.Contains(column.ColumnName) Then
                        cBox.IsChecked = True
                    End If
                End If
                buddyItem.Content = cBox
                ListDataColumns.Items.Add(buddyItem)
            Next
            Globals.isDropdownDatatable = False
        End If


    End Sub
End Class
