' Lets the user pick one row from a database table and reports that row through the SetSummary
' event. The constructor reads the table ID from the item's JSON. A selection then arrives either
' from the DatabaseSearch dialog in SearchButton_Click or from a stored JSON string in
' setSelectedItem_ByString. Both paths set selectedRowID and dataTableData, which InitialStage
' relies on to raise the summary again.
Imports System.ComponentModel
Imports System.Data
Imports FormsManagerServiceConnector
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class DatabaseItem
    Implements INotifyPropertyChanged
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Event SetSummary(ByVal id As Integer, ByVal value As FormsManagerSvc.RowClass)
    Public Sub New(ByVal label As String, ByVal formid As Integer, ByVal itemjson As String)
        InitializeComponent()
        Me.FormID = formid
        TxtTitle.Text = label

        Dim parsedJson = JObject.Parse(itemjson)
        ' The tooltip is read only from the value of the first top-level property.
        If parsedJson.First.First("tooltip") IsNot Nothing Then
            MyToolTip.Visibility = Windows.Visibility.Visible
            MyToolTip.ToolTipHeader.Text = label
            MyToolTip.txtToolTip.Text = CType(parsedJson.First.First("tooltip"), String)
        End If
        ' If the JSON has several properties, the DatabaseID of the last one wins.
        For Each component In parsedJson.Children()
            Dim itemProperty As JProperty = component
            dataTableID = CType(itemProperty.Value("DatabaseID"), Integer)
        Next

        IconImage.Source = New Imaging.BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Advanced\Database.png"))

    End Sub
    Public Property Required As Boolean
    Public Property FormID As Integer
    Protected Sub RaisePropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    Public dataTableID As Integer
    Public selectedRowID As Integer
    Public dataTableData As FormsManagerSvc.DataTableDetailsClass

    Private Sub SearchButton_Click(sender As Object, e As RoutedEventArgs) Handles SearchButton.Click
        Dim searchWindow As New DatabaseSearch(dataTableID)
        If searchWindow.ShowDialog Then
            ' A dialog accepted without a positive SelectedId leaves the previous selection as it
            ' was.
            If searchWindow.SelectedId > 0 Then
                SelectedItem.ItemsSource = searchWindow.SelectedRow
                SelectedItem.Visibility = Windows.Visibility.Visible
                selectedRowID = searchWindow.SelectedId
                dataTableData = searchWindow.currentDataTable
                ' SingleOrDefault yields Nothing when no row has this ID and throws if two rows
                ' share it; Nothing is passed to SetSummary as is.
                Dim sum = dataTableData.DataTableData.Where(Function(x) x.RowID = selectedRowID).SingleOrDefault()

                RaiseEvent SetSummary(Me.FormID, sum)
            End If
        End If
    End Sub
    Public Sub InitialStage()
        ' dataTableData is only needed once a row is chosen; both selection paths set it together
        ' with selectedRowID.
        If selectedRowID > 0 Then
            Dim sum = dataTableData.DataTableData.Where(Function(x) x.RowID = selectedRowID).SingleOrDefault()
            RaiseEvent SetSummary(Me.FormID, sum)
        End If
    End Sub
    Public Sub setSelectedItem_ByString(ByVal value As String)
        ' A null, empty or "{}" value leaves the current selection untouched.
        If String.IsNullOrEmpty(value) OrElse value.Equals("{}") Then
        Else
            Dim storedSelection = JObject.Parse(value)
            ' The search window is built only to load the table and is closed without being shown.
            Dim currentSearch = New DatabaseSearch(dataTableID)

            dataTableData = currentSearch.currentDataTable
            currentSearch.Close()

            Dim rowIdHeader = dataTableData.DataTableHeaders.FirstOrDefault(Function(myList) myList.ColumnHeader = "Stro_Row_ID")
            ' The stored JSON is keyed by column ID, so if the "Stro_Row_ID" header has ColumnID
            ' 7, the row ID is read from storedSelection("7").
            selectedRowID = storedSelection(rowIdHeader.ColumnID.ToString())
            Dim sum = dataTableData.DataTableData.Where(Function(x) x.RowID = selectedRowID).SingleOrDefault()

            ' Builds a one-row display table of Stro_Row_ID plus the visible columns. Row values
            ' whose column name is not among these are skipped.
            Dim myTable As New DataTable()
            myTable.Columns.Add("Stro_Row_ID")
            For Each header In dataTableData.DataTableHeaders
                If header.ColumnVisible Then
                    myTable.Columns.Add(header.ColumnHeader)
                End If
            Next
            Dim row As DataRow
            row = myTable.NewRow()
            If sum IsNot Nothing Then
                For Each col In sum.ColumnData
                    If myTable.Columns.Contains(col.ColumnName) Then
                        row(col.ColumnName) = col.ColumnValue
                    End If

                Next
            End If
            myTable.Rows.Add(row)

            SelectedItem.ItemsSource = myTable
            SelectedItem.Visibility = Windows.Visibility.Visible

            ' Any exception thrown by a SetSummary handler is caught and ignored here.
            Try
                RaiseEvent SetSummary(FormID, sum)
            Catch ex As Exception

            End Try
        End If
    End Sub
End Class
