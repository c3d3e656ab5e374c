' Loads one data table's rows from the forms manager service, lets the user filter them with
' criteria rows, and hands back the row the user picks. The constructor fetches the table details,
' keeps the wanted headers, then builds a typed master DataTable and fills it with non-deleted
' rows. Search joins every criterion into one DataTable.Select expression, binds a filtered copy
' to the grid, and cleanGridView then sets each grid column's read-only and visibility state.
' Picking a row, or calling SetId, copies that row into a one-row SelectedRow table and sets
' SelectedId.
Imports System.Windows.Controls
Imports System.Windows.Input
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Telerik.Windows.Controls

Public Class DatabaseSearch

    ''' <summary>
    ''' The client is created when the field initializes, and the constructor calls it synchronously
    ''' before the dialog is shown.
    ''' </summary>
    Private WithEvents formsmanagerservice As FormsManagerServiceConnector.FormsManagerSvc.FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance

    ''' <summary>
    ''' Holds one row with the same column names and types as DataTableData, or Nothing until a row
    ''' is chosen.
    ''' </summary>
    Public Property SelectedRow As DataTable
    Public Property SelectedId As Integer
    Public Property currentDataTable As DataTableDetailsClass
    ''' <summary>
    ''' Master table of all loaded rows; Search only reads it, so clearing the criteria brings back
    ''' the full set.
    ''' </summary>
    Public Property DataTableData As New DataTable
    ''' <summary>
    ''' Headers kept by the constructor; SetupRowDataColumnHeaders builds columns from them, and
    ''' each search criterion offers them as column choices.
    ''' </summary>
    Private myHeadersList As List(Of ColumnHeaderClass)

    Public Sub New(dataTableID As Integer)
        ' This call is required by the designer.
        InitializeComponent()

        AddHandler btnAddFilter.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler btnAddFilter.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave
        AddHandler btnSearch.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler btnSearch.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave
        AddHandler btnSelectItem.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler btnSelectItem.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave
        AddHandler btnCloseButton.MouseEnter, AddressOf Themes.Functions.GreyButton_MouseEnter
        AddHandler btnCloseButton.MouseLeave, AddressOf Themes.Functions.GreyButton_MouseLeave

        ' If the call fails, no headers or rows are loaded.
        Dim result = formsmanagerservice.GetDataTableData(dataTableID, Date.MinValue, False, FormsManagerServiceConnector.Globals.SecurityData)
        If result.Success Then

            currentDataTable = result.DataTableDetails
            ' A header is kept if it is not deleted and is visible or named Stro_Row_ID, so the ID
            ' column is kept even when hidden and selection can read it. Ordering by ColumnID
            ' fixes the grid's column order.
            Me.myHeadersList = currentDataTable.DataTableHeaders.Where(Function(myList) Not myList.IsDeleted And (myList.ColumnVisible Or myList.ColumnHeader = "Stro_Row_ID")).OrderBy(Function(x) x.ColumnID).ToList
            SetupRowDataGrid()

        End If


    End Sub

#Region "Search Controls"

    Private Sub NewItem_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles btnAddFilter.MouseLeftButtonUp
        ' The criterion is added to SearchStackPanel, and Search reads its criteria from that
        ' panel's children.
        Dim myNewCriteria As New ColumnSearchItem(myHeadersList, SearchStackPanel)
        ' Pressing Enter in either input box of a criterion runs the search at once.
        AddHandler myNewCriteria.ResultTextBox.KeyDown, AddressOf TextEnter
        AddHandler myNewCriteria.ResultNumericBox.KeyDown, AddressOf TextEnter
        SearchStackPanel.Children.Add(myNewCriteria)
    End Sub

    Private Sub TextEnter(sender As Object, e As KeyEventArgs)
        If e.Key = Key.Enter Then
            Search()
        End If
    End Sub

#End Region

    Private Sub CloseButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles btnCloseButton.MouseLeftButtonUp
        Me.DialogResult = False
    End Sub

    Private Sub Search()

        ' With no criteria the grid is bound to the master table itself rather than to a copy.
        If (SearchStackPanel.Children.Count = 0) Then
            grdSelectedItem.ItemsSource = DataTableData
        Else

            Dim okay As Boolean = True

            ' A criterion is complete only when it has a column and an operator, and, if its text
            ' box is visible, non-empty text.
            For Each currSearchItem As ColumnSearchItem In SearchStackPanel.Children
                If currSearchItem.ItemsBox.SelectedItem Is Nothing Then okay = False
                If currSearchItem.OperatorBox.SelectedItem Is Nothing Then okay = False
                If (currSearchItem.ResultTextBox.Visibility = Windows.Visibility.Visible) AndAlso (currSearchItem.ResultTextBox.Text = "") Then okay = False
            Next

            If okay = False Then

                Themes.ToastMessage.ShowErrorToast("Database Search", "Please enter all details within the search criteria")

            Else

                Try
                    Dim currentTable As New DataTable
                    Dim rowFilter As String = ""
                    Dim firstCriteria As Boolean = True
                    ' Criteria are joined with And. For example, Name equals O'Neil plus Age >= 30
                    ' gives "[Name] = 'O''Neil' And [Age] >= 30".
                    For Each currSearchItem As ColumnSearchItem In SearchStackPanel.Children
                        Dim currentColumnheader As ColumnHeaderClass = CType(currSearchItem.ItemsBox.SelectedItem, ColumnHeaderClass)
                        If Not firstCriteria Then rowFilter = rowFilter & " And "
                        firstCriteria = False
                        ' The name is bracketed, with "\" and "]" escaped, so names with spaces or
                        ' reserved words such as "Like" or "Not" still make a valid filter.
                        rowFilter &= "[" & currentColumnheader.ColumnHeader.Replace("\", "\\").Replace("]", "\]") & "]"

                        ' Index 0 is equals, 1 is not equals, and 2 is contains, through like with
                        ' % on both sides. Indexes 3 to 6 compare numbers, reading
                        ' ResultTextBox.Text through CDbl, which throws on text that is not a
                        ' number.
                        Select Case currSearchItem.OperatorBox.SelectedIndex

                            Case 0
                                rowFilter &= " = '" & currSearchItem.ResultTextBox.Text.Replace("'", "''") & "'"

                            Case 1
                                rowFilter &= " <> '" & currSearchItem.ResultTextBox.Text.Replace("'", "''") & "'"

                            Case 2
                                rowFilter &= " like '%" & currSearchItem.ResultTextBox.Text.Replace("'", "''") & "%'"

                            Case 3
                                rowFilter &= " < " & CDbl(currSearchItem.ResultTextBox.Text)

                            Case 4
                                rowFilter &= " <= " & CDbl(currSearchItem.ResultTextBox.Text)

                            Case 5
                                rowFilter &= " > " & CDbl(currSearchItem.ResultTextBox.Text)

                            Case 6
                                rowFilter &= " >= " & CDbl(currSearchItem.ResultTextBox.Text)

                            Case Else

                        End Select

                    Next

                    ' Matching rows are imported into a new table with the same columns, so the
                    ' grid shows only the matches and the master table is left as it was.
                    Dim matchingRows As DataRow() = DataTableData.Select(rowFilter)

                    For Each col As DataColumn In DataTableData.Columns
                        currentTable.Columns.Add(col.ColumnName, col.DataType)
                    Next

                    For Each row As DataRow In matchingRows
                        currentTable.ImportRow(row)
                    Next

                    grdSelectedItem.ItemsSource = currentTable
                Catch ex As Exception
                    ' Any failure, such as a non-numeric value or a bad expression, keeps the
                    ' previous grid source and reports the message.
                    Themes.ToastMessage.ShowErrorToast("Database Search Error", "Error Performing the Search" & vbNewLine & ex.Message)
                End Try
            End If
        End If

        ' Runs on every path, so column settings are applied again after any rebinding.
        cleanGridView()

    End Sub

    Private Sub cleanGridView()
        For Each column As Telerik.Windows.Controls.GridViewColumn In grdSelectedItem.Columns
            ' Grid columns are matched to headers by comparing the header text with the header
            ' name.
            Dim myDataColumn As ColumnHeaderClass = currentDataTable.DataTableHeaders.Where(Function(myList) myList.ColumnHeader = column.Header).FirstOrDefault
            column.IsReadOnly = True
            column.IsVisible = myDataColumn.ColumnVisible
        Next

    End Sub
    Private Sub SearchButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles btnSearch.MouseLeftButtonUp
        Search()
    End Sub

    ''' <summary>
    ''' Columns must exist before rows are added; Search then binds the grid.
    ''' </summary>
    Private Sub SetupRowDataGrid()
        SetupRowDataColumnHeaders()
        SetupRowDataValues()
        'Stro_Row_ID should already be a column header and part of the grid
        Search()
    End Sub

    Private Sub SetupRowDataColumnHeaders()
        DataTableData = New DataTable

        For Each myColumn As ColumnHeaderClass In myHeadersList
            ' A header whose name already matches a column caption is skipped, so duplicate header
            ' names give one column.
            Dim myDataColumn As DataColumn = DataTableData.Columns.Cast(Of Object).Select(Function(myList) CType(myList, DataColumn)).Where(Function(myList) myList.Caption = myColumn.ColumnHeader).FirstOrDefault
            If myDataColumn Is Nothing Then
                DataTableData.Columns.Add(myColumn.ColumnHeader, convertType(myColumn.ColumnType))
            End If
        Next

    End Sub

    ''' <summary>
    ''' bit maps to Boolean, datetime to Date, numeric to Double, and every other type to String.
    ''' </summary>
    Private Function convertType(currType As ColumnTypes) As Type

        Dim tempType As Type = GetType(String)
        Select Case currType
            Case ColumnTypes.bit
                tempType = GetType(Boolean)
            Case ColumnTypes.datetime
                tempType = GetType(Date)
            Case ColumnTypes.numeric
                tempType = GetType(Double)
            Case Else
                tempType = GetType(String)
        End Select
        Return tempType
    End Function

    Private Sub SetupRowDataValues()

        For Each row As RowClass In currentDataTable.DataTableData

            ' Rows whose Stro_RowDeleted cell is non-zero are skipped; rows without that cell are
            ' kept.
            Dim DeteledColumn As ColumnClass = row.ColumnData.Where(Function(myList) myList.ColumnName = "Stro_RowDeleted").FirstOrDefault

            If DeteledColumn Is Nothing OrElse DeteledColumn.ColumnValue = 0 Then

                Dim currentRow As DataRow = DataTableData.NewRow()

                For Each dataCell As ColumnClass In row.ColumnData

                    ' Cells with no matching column, for example those of dropped headers, are
                    ' ignored. Blank values are never assigned, so they stay DBNull instead of
                    ' being converted to Boolean, Date or Double.
                    If DataTableData.Columns.Contains(dataCell.ColumnName) Then
                        If Not String.IsNullOrWhiteSpace(dataCell.ColumnValue) Then
                            currentRow.Item(dataCell.ColumnName) = dataCell.ColumnValue
                        End If
                    End If
                Next

                DataTableData.Rows.Add(currentRow)

            End If

        Next

    End Sub

    ''' <summary>
    ''' Handles both MouseDown and MouseUp, so a single click can run this twice. The grid item is a
    ''' DataRowView because the grid is bound to a DataTable.
    ''' </summary>
    Private Sub btnSelectItem_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles btnSelectItem.MouseDown, btnSelectItem.MouseUp

        If grdSelectedItem.SelectedItem IsNot Nothing Then
            Dim myDataRow As DataRow = CType(grdSelectedItem.SelectedItem, DataRowView).Row
            ' Needs the Stro_Row_ID column, which the constructor's header filter keeps unless
            ' that header is deleted.
            SelectedId = myDataRow.Item("Stro_Row_ID")
            SelectedRow = New DataTable

            For Each column As DataColumn In DataTableData.Columns
                SelectedRow.Columns.Add(column.ColumnName, column.DataType)
            Next
            Dim myNewRow As DataRow = SelectedRow.NewRow

            ' Each column is copied by name, so the new row mirrors the selected row.
            For Each dataItem In SelectedRow.Columns
                myNewRow.Item(dataItem.ColumnName) = myDataRow.Item(dataItem.ColumnName)
            Next

            SelectedRow.Rows.Add(myNewRow)
            Me.DialogResult = True
        Else
            Themes.ToastMessage.ShowErrorToast("Database Search", "Please select an item first")
        End If

    End Sub

    ''' <summary>
    ''' Looks the ID up only in the table the grid shows now, so a row hidden by the current search
    ''' is not found. SelectedId is set either way, and SelectedRow stays unchanged when no row
    ''' matches.
    ''' </summary>
    Public Sub SetId(id As Integer)

        SelectedId = id

        Dim currentTable As DataTable = grdSelectedItem.ItemsSource

        ' The filter is built from the integer, for example id 42 gives "Stro_Row_ID = 42".
        Dim foundRow = currentTable.Select(String.Format("Stro_Row_ID = {0}", id)).FirstOrDefault

        If foundRow IsNot Nothing Then

            SelectedRow = New DataTable

            For Each column As DataColumn In DataTableData.Columns
                SelectedRow.Columns.Add(column.ColumnName, column.DataType)
            Next
            Dim myNewRow As DataRow = SelectedRow.NewRow

            For Each dataItem In SelectedRow.Columns
                myNewRow.Item(dataItem.ColumnName) = foundRow.Item(dataItem.ColumnName)
            Next

            SelectedRow.Rows.Add(myNewRow)

        End If


    End Sub


    ''' <summary>
    ''' Runs the search again with whatever criteria exist when the dialog loads, which rebinds the
    ''' grid and reapplies the column settings.
    ''' </summary>
    Private Sub DatabaseSearch_Loaded(sender As Object, e As Windows.RoutedEventArgs) Handles Me.Loaded
        'Apply Row Filter
        Search()
    End Sub


End Class
