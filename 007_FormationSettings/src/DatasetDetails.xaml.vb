' Provides an editor for data sets and their data tables, which are stored through a forms manager
' web service. The tree lists data sets with their tables beneath them, and each node carries a
' TagItem. Opening a table loads a model with headers and rows of named cells. That model is
' flattened into a System.Data.DataTable for the row grid, and cell edits are copied back into the
' model before Save sends it to the service. Data sets, tables, columns and rows are deleted by
' flipping flags, and check boxes control whether flagged items are shown. Import paths merge an
' external DataTable into the editor, and tables under the data set headed "Str_DatabaseImport"
' open read-only.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports Telerik.Windows.Controls
Imports FormsManagerServiceConnector
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Telerik.Windows.Controls.GridView

Public Class DatasetDetails

    ''' <summary>
    ''' Set by UpdateDataTableScreen from the owning data set's header, and checked by the column
    ''' double-click handler as well as setReadOnly.
    ''' </summary>
    Dim isReadOnly As Boolean
    ''' <summary>
    ''' Declared WithEvents so the UpdateDataTableDataCompleted and GetDataTableDataCompleted
    ''' handlers below receive the results of the asynchronous calls. The synchronous calls on the
    ''' same client return their results directly.
    ''' </summary>
    Dim WithEvents FormsManagerService As FormsManagerSvc.FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance
    ''' <summary>
    ''' ID of the data set that owns the table being edited. It is sent with the table on Save, so
    ''' it must be refreshed through SetCurrentDataSetID whenever a different table is loaded or
    ''' created.
    ''' </summary>
    Private Property currentDatasetID As Integer
    ''' <summary>
    ''' The table model being edited. DataTableHeaders holds column definitions and DataTableData
    ''' holds rows whose ColumnData cells are matched to headers by name. Every grid handler assumes
    ''' it has been set by NewDatatable, a load or an import.
    ''' </summary>
    Public Property currentDataTable As DataTableDetailsClass
    ''' <summary>
    ''' Headers currently shown in the column grid. This is the full header list, minus deleted
    ''' headers unless the show-deleted-columns box is ticked.
    ''' </summary>
    Private Property myHeadersList As List(Of ColumnHeaderClass)
    ''' <summary>
    ''' Tree node of the table being edited. The name text box keeps its header in step with the
    ''' table name.
    ''' </summary>
    Private Property currentTreeViewItem As New RadTreeViewItem
    ''' <summary>
    ''' Data set results collected from the service. The delete and find-by-name lookups search this
    ''' list by ID or name.
    ''' </summary>
    Private Property dataSetList As New List(Of DataSetDetailsClass)
    ''' <summary>
    ''' Flat copy of currentDataTable's visible headers and rows. It backs the row grid and is
    ''' rebuilt from the model by SetupRowDataGrid.
    ''' </summary>
    Public Property DataTableData As New DataTable
    ''' <summary>
    ''' Stored in each tree node's Tag to tell data sets from tables. An itemID of 0 marks a node
    ''' not yet saved to the service: deleting such a node only reloads the tree, and
    ''' double-clicking it loads nothing.
    ''' </summary>
    Private Class TagItem
        Public isDataSet As Boolean
        Public itemID As Integer
        Public itemName As String
        Public isDeleted As Boolean

        Public Sub New(_itemID As Integer, _itemName As String, _isDataSet As Boolean, _isDeleted As Boolean)
            isDataSet = _isDataSet
            itemID = _itemID
            itemName = _itemName
            isDeleted = _isDeleted
        End Sub
    End Class
    ''' <summary>
    ''' Names of the bookkeeping columns every table carries. These columns cannot be deleted, their
    ''' model values win over grid edits in UpdateData, and the column dialog is told when it is
    ''' editing one.
    ''' </summary>
    Dim systemColumns As New List(Of String)

    Private Sub SetupSystemColumnList()
        systemColumns.Add("Stro_Row_ID")
        systemColumns.Add("Stro_UpdatedDate")
        systemColumns.Add("Stro_RowDeleted")
    End Sub

    ''' <summary>
    ''' Wires hover styling to the six buttons, then fills the tree from the service. The system
    ''' column list is only read by later event handlers, so filling it after GetDatasets is still
    ''' in time.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        AddHandler btnNewColumn.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler btnNewColumn.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave

        AddHandler btnNewRow.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler btnNewRow.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave

        AddHandler btnSave.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler btnSave.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave

        AddHandler btnDelColumn.MouseEnter, AddressOf Themes.Functions.RedButton_MouseEnter
        AddHandler btnDelColumn.MouseLeave, AddressOf Themes.Functions.RedButton_MouseLeave

        AddHandler btnDelRow.MouseEnter, AddressOf Themes.Functions.RedButton_MouseEnter
        AddHandler btnDelRow.MouseLeave, AddressOf Themes.Functions.RedButton_MouseLeave

        AddHandler btnCancel.MouseEnter, AddressOf Themes.Functions.GreyButton_MouseEnter
        AddHandler btnCancel.MouseLeave, AddressOf Themes.Functions.GreyButton_MouseLeave

        GetDatasets()
        SetupSystemColumnList()
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from the service: one node per data set, with its tables as child nodes,
    ''' each tagged with ID, name, kind and deleted flag. Unsaved nodes added locally disappear on
    ''' each rebuild. Finally it expands everything and hides deleted nodes as the check box
    ''' dictates. When the service reports failure, the tree is left empty.
    ''' </summary>
    Sub GetDatasets()
        treeDataSets.Items.Clear()
        Dim tempdataSetList As DataSetListResults = FormsManagerService.GetDataSetList(True, FormsManagerServiceConnector.Globals.SecurityData)
        If tempdataSetList.Success Then
            For Each oneDataSet In tempdataSetList.DataSetList
                dataSetList.Add(oneDataSet)
                Dim mySetItem As New RadTreeViewItem
                Dim newTagItem As New TagItem(oneDataSet.DataSetID, oneDataSet.DataSetName, True, oneDataSet.IsDeleted)
                mySetItem.Header = newTagItem.itemName
                mySetItem.Tag = newTagItem

                For Each oneDataTable In oneDataSet.DataTablesList
                    Dim myTableItem As New RadTreeViewItem
                    newTagItem = New TagItem(oneDataTable.DataTableID, oneDataTable.DataTableName, False, oneDataTable.IsDeleted)
                    myTableItem.Header = newTagItem.itemName
                    myTableItem.Tag = newTagItem
                    mySetItem.Items.Add(myTableItem)
                Next
                treeDataSets.Items.Add(mySetItem)
            Next
            treeDataSets.ExpandAll()
            UpdateTree(treeDataSets)
        End If

    End Sub

    ''' <summary>
    ''' Saves a new data set holding only its name, reloads the tree so the new set gets its service
    ''' ID, then selects it by name. On failure the first reported error is shown.
    ''' </summary>
    Public Sub CreateNewDataset(datasetName As String)

        Dim newTagItem As New TagItem(0, datasetName, True, False)
        Dim newDatasetItem As New RadTreeViewItem
        newDatasetItem.Header = newTagItem.itemName
        newDatasetItem.Tag = newTagItem

        Dim myNewDataSet As New DataSetDetailsClass
        myNewDataSet.DataSetName = datasetName

        Dim returnVal As BaseResults = FormsManagerService.UpdateDataSet(myNewDataSet, FormsManagerServiceConnector.Globals.SecurityData)
        If returnVal.Success Then
            GetDatasets()
            ' When the name is not found in the loaded list, FindDataSet_ByName in turn creates a
            ' set named "Str_DatabaseImport".
            FindDataSet_ByName(datasetName)
        Else
            MessageBox.Show(returnVal.Errors(0).errorText, "Error")
        End If

    End Sub

    ''' <summary>
    ''' Returns the data set node for the current selection. When nothing is selected, the first
    ''' root node is selected as a side effect. When a table node is selected, its parent is
    ''' returned, because tables sit exactly one level below their data set.
    ''' </summary>
    Private Function GetCurrentDataset() As RadTreeViewItem

        If treeDataSets.SelectedItem Is Nothing Then treeDataSets.SelectedItem = treeDataSets.Items(0)

        Dim itemToSearch As RadTreeViewItem = treeDataSets.SelectedItem

        Dim selectedItem As TagItem = itemToSearch.Tag

        If Not selectedItem.isDataSet Then
            itemToSearch = itemToSearch.Parent
        End If

        Return itemToSearch
    End Function

    ''' <summary>
    ''' Sends the selected node to the data set or data table delete routine according to its tag.
    ''' With no selection nothing happens.
    ''' </summary>
    Public Sub DeleteSelectedData()
        Dim selectedItem As RadTreeViewItem = treeDataSets.SelectedItem
        If selectedItem IsNot Nothing Then
            Dim myTagItem As TagItem = selectedItem.Tag

            If myTagItem.isDataSet Then
                DeleteDataset(selectedItem)
            Else
                DeleteDataTable(selectedItem)
            End If

        End If
    End Sub

    ''' <summary>
    ''' After the user confirms, flips the data set's IsDeleted flag and saves it, so running this
    ''' on an already deleted set restores it. A set with ID 0 exists only in the tree, so reloading
    ''' the tree removes it without a service call.
    ''' </summary>
    Private Sub DeleteDataset(ByVal currentItem As RadTreeViewItem)

        Dim dataSetItem As TagItem = currentItem.Tag

        If MessageBox.Show("Are you sure you wish to delete the Data Set " & dataSetItem.itemName, "Delete DataSet", MessageBoxButton.YesNo) = MessageBoxResult.Yes Then
            If dataSetItem.itemID <> 0 Then
                Dim myDataset As DataSetDetailsClass = (From myList As DataSetDetailsClass In dataSetList Where myList.DataSetID = dataSetItem.itemID).FirstOrDefault
                myDataset.IsDeleted = Not myDataset.IsDeleted
                Dim returnVal As BaseResults = FormsManagerService.UpdateDataSet(myDataset, FormsManagerServiceConnector.Globals.SecurityData)
                If returnVal.Success Then
                    GetDatasets()
                Else
                    MessageBox.Show(returnVal.Errors(0).errorText, "Error")
                End If
            Else
                GetDatasets()
            End If
        End If

    End Sub

    ''' <summary>
    ''' After confirmation, loads the full table from the service, flips its IsDeleted flag and
    ''' saves it back under its parent data set, so a deleted table is restored the same way. An
    ''' unsaved table (ID 0) is dropped by reloading the tree.
    ''' </summary>
    Private Sub DeleteDataTable(ByVal currentItem As RadTreeViewItem)
        Dim dataTableItem As TagItem = currentItem.Tag

        If MessageBox.Show("Are you sure you wish to delete the Data Table " & dataTableItem.itemName, "Delete DataTable", MessageBoxButton.YesNo) = MessageBoxResult.Yes Then
            If dataTableItem.itemID <> 0 Then
                Dim currentDataset As RadTreeViewItem = GetCurrentDataset()
                Dim myItem As TagItem = currentDataset.Tag
                ' A local variable, so the form's currentDatasetID property stays as it was for
                ' the table open in the editor.
                Dim currentDatasetID As Integer = myItem.itemID

                Dim myDataTableDetails As DataTableResults = FormsManagerService.GetDataTableData(dataTableItem.itemID, Nothing, True, FormsManagerServiceConnector.Globals.SecurityData)
                ' Load errors are toasted but do not stop the flow. The update only goes ahead
                ' when the result still carries table details.
                If myDataTableDetails.Errors.Count > 0 Then
                    For Each errorItem In myDataTableDetails.Errors
                        Themes.ToastMessage.ShowErrorToast("Error Getting Data - " & errorItem.section, errorItem.errorText)
                    Next
                End If

                If myDataTableDetails.DataTableDetails IsNot Nothing Then
                    With myDataTableDetails.DataTableDetails
                        .IsDeleted = Not .IsDeleted
                    End With
                    Dim returnVal As BaseResults = FormsManagerService.UpdateDataTableData(currentDatasetID, myDataTableDetails.DataTableDetails, FormsManagerServiceConnector.Globals.SecurityData)
                    If returnVal.Success Then
                        GetDatasets()
                    Else
                        MessageBox.Show(returnVal.Errors(0).errorText, "Error")
                    End If
                End If
            Else
                GetDatasets()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Starts an unsaved table under the current data set: a model holding only the three system
    ''' headers and no rows, plus a tree node with ID 0 that is selected and opened in the editor.
    ''' Nothing reaches the service until Save. With no data sets in the tree, nothing happens.
    ''' </summary>
    Public Sub NewDatatable(tableName As String)


        Dim newTagItem As New TagItem(0, tableName, False, False)

        If treeDataSets.Items.Count = 0 Then Exit Sub
        Dim currentDataset As RadTreeViewItem = GetCurrentDataset()

        ' Must run before the screen is shown, so that Save sends the table under the data set it
        ' was added to.
        SetCurrentDataSetID()

        currentDataTable = New DataTableDetailsClass

        With currentDataTable
            .DataTableName = tableName
            .CreatedBy = FormsManagerServiceConnector.Globals.SecurityData.UserName
            .CreatedDate = GetDate()
            .DataTableHeaders = New ObservableCollection(Of ColumnHeaderClass)
            Dim RowID As New ColumnHeaderClass With {.ColumnHeader = "Stro_Row_ID", .ColumnType = ColumnTypes.numeric}
            Dim UpdatedDate As New ColumnHeaderClass With {.ColumnHeader = "Stro_UpdatedDate", .ColumnType = ColumnTypes.DateTime}
            Dim RowDeleted As New ColumnHeaderClass With {.ColumnHeader = "Stro_RowDeleted", .ColumnType = ColumnTypes.bit}
            .DataTableHeaders.Add(RowID)
            .DataTableHeaders.Add(UpdatedDate)
            .DataTableHeaders.Add(RowDeleted)

            .DataTableData = New ObservableCollection(Of RowClass)
        End With

        currentTreeViewItem = New RadTreeViewItem
        currentTreeViewItem.Header = newTagItem.itemName
        currentTreeViewItem.Tag = newTagItem

        currentDataset.Items.Add(currentTreeViewItem)

        treeDataSets.SelectedItem = currentTreeViewItem

        UpdateDataTableScreen()

    End Sub

    ''' <summary>
    ''' Copies the table name onto the tree node. It reads the model's DataTableName rather than the
    ''' text box, so the node follows the name held by the model.
    ''' </summary>
    Private Sub txtDatasetNameBox_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txtDatasetNameBox.TextChanged
        currentTreeViewItem.Header = currentDataTable.DataTableName
    End Sub

    ''' <summary>
    ''' Loads a saved table asynchronously and shows the busy indicator. The result arrives in
    ''' GetDataTableDataCompleted. Data set nodes and unsaved tables are ignored.
    ''' </summary>
    Private Sub treeDataSets_MouseDoubleClick(sender As Object, e As Input.MouseButtonEventArgs) Handles treeDataSets.MouseDoubleClick

        Dim selectedItem As RadTreeViewItem = treeDataSets.SelectedItem
        If selectedItem IsNot Nothing Then
            Dim myTagItem As TagItem = selectedItem.Tag

            If Not myTagItem.isDataSet Then
                If myTagItem.itemID <> 0 Then
                    myBusyIndicator.IsBusy = True
                    FormsManagerService.GetDataTableDataAsync(myTagItem.itemID, Nothing, True, FormsManagerServiceConnector.Globals.SecurityData)
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Records the ID of the data set owning the selected node, for Save and for the table updates
    ''' that follow.
    ''' </summary>
    Private Sub SetCurrentDataSetID()
        Dim currentDataset As RadTreeViewItem = GetCurrentDataset()
        Dim myItem As TagItem = currentDataset.Tag
        currentDatasetID = myItem.itemID
    End Sub

    ''' <summary>
    ''' Shows currentDataTable in the editor. Tables under the "Str_DatabaseImport" set are made
    ''' read-only, the model becomes the DataContext for the bound fields, both grids are rebuilt,
    ''' and the main panel is enabled.
    ''' </summary>
    Sub UpdateDataTableScreen()
        grdTableColumns.ItemsSource = myHeadersList

        Dim currentDataset As RadTreeViewItem = GetCurrentDataset()
        isReadOnly = If(currentDataset.Header = "Str_DatabaseImport", True, False)
        setReadOnly()

        Me.DataContext = currentDataTable

        SetupRowDataGrid()
        pnlMainContent.IsEnabled = True

    End Sub

    ''' <summary>
    ''' Applies isReadOnly to the name box, the four add and delete buttons, and both grids. Save
    ''' and Cancel stay enabled.
    ''' </summary>
    Private Sub setReadOnly()
        txtDatasetNameBox.IsReadOnly = isReadOnly
        btnNewColumn.IsEnabled = Not isReadOnly
        btnDelColumn.IsEnabled = Not isReadOnly
        btnNewRow.IsEnabled = Not isReadOnly
        btnDelRow.IsEnabled = Not isReadOnly
        grdRowData.IsReadOnly = isReadOnly
        grdTableColumns.IsReadOnly = isReadOnly
    End Sub

#Region "Row Data "

    ''' <summary>
    ''' Order matters: the headers create the DataTable's columns, the row values are written only
    ''' into columns that exist, and only then is the grid bound.
    ''' </summary>
    Private Sub SetupRowDataGrid()
        SetupRowDataColumnHeaders()
        SetupRowDataValues()
        UpdateRowDataGridView()
    End Sub

    ''' <summary>
    ''' Filters the headers by the show-deleted-columns box, then creates one text column per
    ''' distinct header name on a fresh DataTable.
    ''' </summary>
    Private Sub SetupRowDataColumnHeaders()

        myHeadersList = (From myList In currentDataTable.DataTableHeaders Where myList.IsDeleted = chkShowDeletedColumns.IsChecked Or Not myList.IsDeleted).ToList

        grdTableColumns.ItemsSource = myHeadersList


        DataTableData = New DataTable

        For Each columnDetails In myHeadersList
            ' Skips a header whose name already has a column, because DataTable column names must
            ' be unique and adding a duplicate throws.
            Dim newColumn As DataColumn = (From myList In DataTableData.Columns.Cast(Of DataColumn) Where myList.Caption = columnDetails.ColumnHeader).FirstOrDefault
            If newColumn Is Nothing Then
                DataTableData.Columns.Add(columnDetails.ColumnHeader)
            End If
        Next
        ' Locks the first column against edits. For tables built by NewDatatable that column is
        ' Stro_Row_ID.
        DataTableData.Columns(0).ReadOnly = True
    End Sub

    ''' <summary>
    ''' Copies model rows into the DataTable. A row is shown when it has no Stro_RowDeleted cell,
    ''' when that cell is 0, or when it is 1 and the show-deleted-rows box is ticked. Cells whose
    ''' column is hidden or deleted are left out.
    ''' </summary>
    Private Sub SetupRowDataValues()

        For Each rowDetails In currentDataTable.DataTableData
            Dim deletedCol = (From myList In rowDetails.ColumnData Where myList.ColumnName = "Stro_RowDeleted").FirstOrDefault
            If deletedCol Is Nothing Or (chkShowDeletedRows.IsChecked And deletedCol.ColumnValue = 1) Or deletedCol.ColumnValue = 0 Then
                Dim currentRow As DataRow = DataTableData.NewRow

                For Each columnDetails In rowDetails.ColumnData
                    If DataTableData.Columns.Contains(columnDetails.ColumnName) Then currentRow(columnDetails.ColumnName) = columnDetails.ColumnValue
                Next

                DataTableData.Rows.Add(currentRow)
            End If
        Next

    End Sub

    ''' <summary>
    ''' AcceptChanges marks every row unchanged. Clearing ItemsSource before assigning a new
    ''' DataView makes the grid rebind to the rebuilt columns.
    ''' </summary>
    Private Sub UpdateRowDataGridView()

        DataTableData.TableName = currentDataTable.DataTableName
        DataTableData.AcceptChanges()

        Dim mySourceData = New DataView(DataTableData)

        grdRowData.ItemsSource = Nothing
        grdRowData.ItemsSource = mySourceData

    End Sub

    ''' <summary>
    ''' Wired to both MouseDown and MouseUp. isClicked decides whether this event completes a click.
    ''' </summary>
    Private Sub btnNewColumn_MouseDown(sender As Object, e As Input.MouseButtonEventArgs) Handles btnNewColumn.MouseDown, btnNewColumn.MouseUp
        If Not Themes.Functions.isClicked(sender, e) Then Exit Sub

        Dim newColumn = New ColumnHeaderClass With {.ColumnVisible = True}
        ' The dialog receives the names of the non-deleted columns along with the blank column it
        ' fills in.
        Dim columnNames As List(Of String) = (From myList In currentDataTable.DataTableHeaders Where myList.IsDeleted = False Select myList.ColumnHeader).ToList
        Dim columnDetailsScreen As New NewDatasetColumn(newColumn, columnNames, False)

        If columnDetailsScreen.ShowDialog Then
            currentDataTable.DataTableHeaders.Add(columnDetailsScreen.currentColumn)
            ' Every existing row gets a cell for the new column, including rows flagged deleted.
            ' The cell holds the column's default value when one is given, otherwise its value
            ' stays unset.
            For Each myRow In currentDataTable.DataTableData
                Dim myColumn As New ColumnClass
                myColumn.ColumnName = columnDetailsScreen.currentColumn.ColumnHeader
                If Not String.IsNullOrWhiteSpace(columnDetailsScreen.currentColumn.ColumnDefaultValue) Then
                    myColumn.ColumnValue = columnDetailsScreen.currentColumn.ColumnDefaultValue
                End If
                myRow.ColumnData.Add(myColumn)
            Next
            SetupRowDataGrid()
        End If
    End Sub

    ''' <summary>
    ''' Opens the column dialog for the double-clicked header and copies the result back field by
    ''' field. A rename is pushed into every row's cells first, so cells stay matched to their
    ''' header by name.
    ''' </summary>
    Private Sub grdTableColumns_MouseDoubleClick(sender As Object, e As Input.MouseButtonEventArgs) Handles grdTableColumns.MouseDoubleClick
        If isReadOnly Then Exit Sub

        If grdTableColumns.SelectedItem IsNot Nothing Then
            Dim columnDetails As ColumnHeaderClass = grdTableColumns.SelectedItem
            ' Excludes the column's own name, so keeping the current name is not treated as a
            ' clash with itself.
            Dim columnNames As List(Of String) = (From myList In currentDataTable.DataTableHeaders Where Not myList.IsDeleted And myList.ColumnHeader <> columnDetails.ColumnHeader Select myList.ColumnHeader).ToList
            Dim systemColumn As Boolean = systemColumns.Contains(columnDetails.ColumnHeader)
            Dim columnDetailsScreen As New NewDatasetColumn(columnDetails, columnNames, systemColumn)
            If columnDetailsScreen.ShowDialog Then
                columnDetails.ColumnDefaultValue = columnDetailsScreen.currentColumn.ColumnDefaultValue
                If Not columnDetails.ColumnHeader.Equals(columnDetailsScreen.currentColumn.ColumnHeader) Then
                    UpdateRowHeaders(columnDetails.ColumnHeader, columnDetailsScreen.currentColumn.ColumnHeader)
                End If
                columnDetails.ColumnHeader = columnDetailsScreen.currentColumn.ColumnHeader
                columnDetails.ColumnID = columnDetailsScreen.currentColumn.ColumnID
                columnDetails.ColumnLength = columnDetailsScreen.currentColumn.ColumnLength
                columnDetails.ColumnType = columnDetailsScreen.currentColumn.ColumnType
                columnDetails.ColumnVisible = columnDetailsScreen.currentColumn.ColumnVisible
                columnDetails.IsDeleted = columnDetailsScreen.currentColumn.IsDeleted
            End If
        End If
    End Sub

    ''' <summary>
    ''' Renames the matching cell in each row and the first header with the old name, then rebuilds
    ''' the grid. For example, renaming "Qty" to "Quantity" changes the cell named "Qty" in every
    ''' row.
    ''' </summary>
    Private Sub UpdateRowHeaders(oldName As String, newName As String)

        If currentDataTable.DataTableData IsNot Nothing Then
            For Each myRow In currentDataTable.DataTableData
                Dim currentCol = (From myList In myRow.ColumnData Where myList.ColumnName = oldName).FirstOrDefault
                If currentCol IsNot Nothing Then
                    currentCol.ColumnName = newName
                End If
            Next
        End If

        If currentDataTable.DataTableHeaders IsNot Nothing Then
            Dim currentCol = (From myList In currentDataTable.DataTableHeaders Where myList.ColumnHeader = oldName).FirstOrDefault
            If currentCol IsNot Nothing Then
                currentCol.ColumnHeader = newName
            End If
        End If

        SetupRowDataGrid()
    End Sub

    ''' <summary>
    ''' Appends a row whose RowID is the model's row count plus one. Rows flagged deleted still
    ''' count, so with 3 rows the new row gets 4. Each header gets a cell holding its default value;
    ''' the three system cells are then set to the RowID, the current time and 0.
    ''' </summary>
    Private Sub btnNewRow_MouseDown(sender As Object, e As Input.MouseButtonEventArgs) Handles btnNewRow.MouseDown, btnNewRow.MouseUp
        If Not Themes.Functions.isClicked(sender, e) Then Exit Sub

        Dim newRow As New RowClass

        newRow.RowID = currentDataTable.DataTableData.Count + 1
        newRow.ColumnData = New ObservableCollection(Of ColumnClass)

        For Each columnDetails In currentDataTable.DataTableHeaders
            Dim myColumn As New ColumnClass
            myColumn.ColumnName = columnDetails.ColumnHeader
            If Not String.IsNullOrWhiteSpace(columnDetails.ColumnDefaultValue) Then
                myColumn.ColumnValue = columnDetails.ColumnDefaultValue
            End If
            If columnDetails.ColumnHeader = "Stro_Row_ID" Then
                myColumn.ColumnValue = newRow.RowID
            ElseIf columnDetails.ColumnHeader = "Stro_UpdatedDate" Then
                myColumn.ColumnValue = GetDate()
            ElseIf columnDetails.ColumnHeader = "Stro_RowDeleted" Then
                myColumn.ColumnValue = 0
            End If
            newRow.ColumnData.Add(myColumn)
        Next
        currentDataTable.DataTableData.Add(newRow)
        Me.SetupRowDataGrid()

    End Sub

    ''' <summary>
    ''' Deletes the selected column by flagging it, so the column's cell values stay in the rows.
    ''' System columns are ignored.
    ''' </summary>
    Private Sub btnDelColumn_MouseUp(sender As Object, e As Input.MouseButtonEventArgs) Handles btnDelColumn.MouseUp, btnDelColumn.MouseDown
        If Not Themes.Functions.isClicked(sender, e) Then Exit Sub

        If grdTableColumns.SelectedItem IsNot Nothing Then
            Dim columnDetails As ColumnHeaderClass = grdTableColumns.SelectedItem
            If systemColumns.Contains(columnDetails.ColumnHeader) Then Exit Sub
            columnDetails.IsDeleted = True
            SetupRowDataGrid()
        End If

    End Sub

    ''' <summary>
    ''' Returns the local time as text with a 24-hour clock. The year-month-day order makes two such
    ''' stamps sort correctly as plain strings.
    ''' </summary>
    Private Function GetDate() As String
        Dim myFormat As String
        myFormat = "yyyy/MM/dd HH:mm:ss"

        Dim returnDate As String = Now.ToString(myFormat)
        Return returnDate
    End Function
    ''' <summary>
    ''' Deletes the row holding the first selected cell by setting its Stro_RowDeleted cell to 1 and
    ''' stamping Stro_UpdatedDate. The grid rebuild then hides the row unless deleted rows are
    ''' shown.
    ''' </summary>
    Private Sub btnDelRow_MouseUp(sender As Object, e As Input.MouseButtonEventArgs) Handles btnDelRow.MouseUp, btnDelRow.MouseDown
        If Not Themes.Functions.isClicked(sender, e) Then Exit Sub

        If grdRowData.SelectedCells Is Nothing OrElse grdRowData.SelectedCells.Count = 0 Then Exit Sub

        Dim currentCell As GridViewCellInfo = grdRowData.SelectedCells(0)
        Dim currentRow As DataRow = currentCell.Item.Row
        ' The grid row is matched back to its model row through the Stro_Row_ID value, compared
        ' with RowClass.RowID.
        Dim selectedRow As RowClass = (From myList In currentDataTable.DataTableData Where myList.RowID = currentRow("Stro_Row_ID")).FirstOrDefault

        Dim updateDateColumn As ColumnClass = (From myList In selectedRow.ColumnData Where myList.ColumnName = "Stro_UpdatedDate").FirstOrDefault
        updateDateColumn.ColumnValue = GetDate()

        Dim updateDeleted As ColumnClass = (From myList In selectedRow.ColumnData Where myList.ColumnName = "Stro_RowDeleted").FirstOrDefault
        updateDeleted.ColumnValue = 1

        SetupRowDataGrid()

    End Sub

    Private Sub chkShowDeleted_Checked(sender As Object, e As RoutedEventArgs) Handles chkShowDeletedColumns.Checked, chkShowDeletedColumns.Unchecked
        SetupRowDataGrid()
    End Sub

    ''' <summary>
    ''' Pushes grid edits into the model each time a cell edit ends.
    ''' </summary>
    Private Sub grdRowData_CellEditEnded(sender As Object, e As GridViewCellEditEndedEventArgs) Handles grdRowData.CellEditEnded
        UpdateData()
    End Sub

    ''' <summary>
    ''' Compares each grid row with the model row having the same RowID, cell by cell, for columns
    ''' present in the grid. When a system cell differs, the model value is written back into the
    ''' grid. When any other cell differs, the grid value goes into the model and Stro_UpdatedDate
    ''' is stamped. So editing "Price" from 5 to 6 changes that cell and the row's date.
    ''' </summary>
    Private Sub UpdateData()

        Dim currentRow As DataRow

        For Each currentRow In DataTableData.Rows
            Dim selectedRow As RowClass = (From myList In currentDataTable.DataTableData Where myList.RowID = currentRow("Stro_Row_ID")).FirstOrDefault
            If selectedRow IsNot Nothing Then
                For Each columnData In selectedRow.ColumnData
                    If DataTableData.Columns.Contains(columnData.ColumnName) Then
                        If Not ObjectCompare(columnData.ColumnValue, currentRow(columnData.ColumnName)) Then
                            If systemColumns.Contains(columnData.ColumnName) Then
                                currentRow(columnData.ColumnName) = columnData.ColumnValue
                            Else
                                columnData.ColumnValue = currentRow(columnData.ColumnName)
                                Dim updateDateColumn As ColumnClass = (From myList In selectedRow.ColumnData Where myList.ColumnName = "Stro_UpdatedDate").FirstOrDefault
                                updateDateColumn.ColumnValue = GetDate()
                            End If
                        End If
                    End If
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Treats two values as equal when both are Nothing, both are DBNull, Nothing or blank text, or
    ''' their string forms match. For example, Nothing and DBNull are equal, and so are 5 and "5",
    ''' since both become "5".
    ''' </summary>
    Private Function ObjectCompare(object1 As Object, object2 As Object) As Boolean

        If object1 Is Nothing And object2 Is Nothing Then
            Return True
        Else
            Dim myString1 As String = If(IsDBNull(object1) Or object1 Is Nothing, "", object1)
            Dim myString2 As String = If(IsDBNull(object2) Or object2 Is Nothing, "", object2)

            If String.IsNullOrWhiteSpace(myString1) And String.IsNullOrWhiteSpace(myString2) Then Return True
            Return myString1.Equals(myString2)
        End If

    End Function

    Private Sub chkShowDeletedRows_Unchecked(sender As Object, e As RoutedEventArgs) Handles chkShowDeletedRows.Unchecked, chkShowDeletedRows.Checked
        SetupRowDataGrid()
    End Sub

    ''' <summary>
    ''' Commits any cell still being edited before the model is sent, then saves asynchronously
    ''' under currentDatasetID. UpdateDataTableDataCompleted handles the result.
    ''' </summary>
    Private Sub btnSave_MouseDown(sender As Object, e As Input.MouseButtonEventArgs) Handles btnSave.MouseDown, btnSave.MouseUp
        If Not Themes.Functions.isClicked(sender, e) Then Exit Sub

        grdRowData.CommitEdit()
        myBusyIndicator.IsBusy = True
        FormsManagerService.UpdateDataTableDataAsync(currentDatasetID, currentDataTable, FormsManagerServiceConnector.Globals.SecurityData)
    End Sub

    ''' <summary>
    ''' Throws away unsaved edits. A saved table is reloaded from the service and shown. An unsaved
    ''' one is rebuilt by NewDatatable under the same name, which also adds another tree node for
    ''' it.
    ''' </summary>
    Private Sub btnCancel_MouseUp(sender As Object, e As Input.MouseButtonEventArgs) Handles btnCancel.MouseUp, btnCancel.MouseDown
        If Not Themes.Functions.isClicked(sender, e) Then Exit Sub
        If currentDataTable.DataTableID <> 0 Then
            Dim returnTable As DataTableResults = FormsManagerService.GetDataTableData(currentDataTable.DataTableID, Nothing, True, FormsManagerServiceConnector.Globals.SecurityData)
            If returnTable.Success Then
                SetCurrentDataSetID()
                currentDataTable = returnTable.DataTableDetails
                UpdateDataTableScreen()
            End If
        Else
            NewDatatable(currentDataTable.DataTableName)
        End If
    End Sub

#End Region

#Region "Assign to User "
    ''' <summary>
    ''' Opens the user-assignment dialog for the selected node, which may be a data set or a table.
    ''' The tag tells the dialog which kind it is.
    ''' </summary>
    Public Sub AssignToUser()
        Dim selectedItem As RadTreeViewItem = treeDataSets.SelectedItem
        If selectedItem IsNot Nothing Then
            Dim myTagItem As TagItem = selectedItem.Tag

            Dim assignScreen As New AssignToUser(myTagItem.itemID, myTagItem.isDataSet, myTagItem.itemName)
            assignScreen.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Same as AssignToUser, but opens the department-assignment dialog.
    ''' </summary>
    Public Sub AssignToGroups()
        Dim selectedItem As RadTreeViewItem = treeDataSets.SelectedItem
        If selectedItem IsNot Nothing Then
            Dim myTagItem As TagItem = selectedItem.Tag

            Dim assignScreen As New AssignToDepartment(myTagItem.itemID, myTagItem.isDataSet, myTagItem.itemName)
            assignScreen.ShowDialog()
        End If
    End Sub

    Private Sub chkDeletedDatasets_Unchecked(sender As Object, e As RoutedEventArgs) Handles chkDeletedDatasets.Unchecked, chkDeletedDatasets.Checked
        UpdateTree(treeDataSets)
    End Sub

    ''' <summary>
    ''' Walks the tree recursively. A node is shown when it is not deleted, or when it is deleted
    ''' and the show-deleted box is ticked. Collapsing a data set node also hides its tables.
    ''' </summary>
    Private Sub UpdateTree(ByRef treeView As Object)
        For Each oneItem As RadTreeViewItem In treeView.Items
            If TypeOf oneItem.Tag Is TagItem Then
                Dim myTagItem As TagItem = oneItem.Tag
                If myTagItem.isDeleted = chkDeletedDatasets.IsChecked Or Not myTagItem.isDeleted Then
                    oneItem.Visibility = Visibility.Visible
                Else
                    oneItem.Visibility = Visibility.Collapsed
                End If
            End If
            If oneItem.Items.Count > 0 Then
                UpdateTree(oneItem)
            End If
        Next
    End Sub
#End Region

#Region "Data Table Save & Load"


    ''' <summary>
    ''' Clears the busy indicator. On success it reloads the tree, so a newly saved table gets its
    ''' service ID, and disables the editor panel until another table is opened. Failures show the
    ''' first service error or the exception message.
    ''' </summary>
    Private Sub FormsManagerService_UpdateDataTableDataCompleted(ByVal sender As Object, ByVal e As FormsManagerSvc.UpdateDataTableDataCompletedEventArgs) Handles FormsManagerService.UpdateDataTableDataCompleted
        myBusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            If e.Result.Success Then
                Themes.ToastMessage.ShowToast("DataTable Save", "DataTable Saved Successfully")
                GetDatasets()
                pnlMainContent.IsEnabled = False
            Else
                MessageBox.Show("Error Saving DataTable " & vbNewLine & e.Result.Errors(0).errorText)
            End If
        Else
            MessageBox.Show("Error Saving DataTable " & vbNewLine & e.Error().Message)
        End If
    End Sub

    ''' <summary>
    ''' Finishes a double-click load. The data set ID is taken from the tree selection when the
    ''' result arrives, then the loaded table replaces the model and is shown. Service errors are
    ''' toasted one by one.
    ''' </summary>
    Private Sub FormsManagerService_GetDataTableDataCompleted(ByVal sender As Object, ByVal e As FormsManagerSvc.GetDataTableDataCompletedEventArgs) Handles FormsManagerService.GetDataTableDataCompleted
        myBusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            If e.Result.Success Then
                SetCurrentDataSetID()
                currentDataTable = e.Result.DataTableDetails
                UpdateDataTableScreen()
            Else
                If e.Result.Errors.Count > 0 Then
                    For Each errorItem In e.Result.Errors
                        Themes.ToastMessage.ShowErrorToast("Error Getting Data - " & errorItem.section, errorItem.errorText)
                    Next
                End If
            End If
        Else
            Themes.ToastMessage.ShowErrorToast("Error Loading DataTable", If(e.Error IsNot Nothing, e.Error.Message, ""))
        End If
    End Sub
#End Region
#Region "Import DataSet "


    ''' <summary>
    ''' Selects the root node of the first data set with this name and records its ID. When no set
    ''' has the name, the "Str_DatabaseImport" set is created, which comes back here once it is
    ''' saved.
    ''' </summary>
    Sub FindDataSet_ByName(dataSetName As String)
        Dim myDataSet As DataSetDetailsClass = (From myList In dataSetList Where myList.DataSetName = dataSetName).FirstOrDefault
        If myDataSet IsNot Nothing Then
            Dim currentItem As RadTreeViewItem = treeDataSets.Items.Cast(Of Object).Where(Function(myList) CType(myList.Tag, TagItem).itemID = myDataSet.DataSetID And CType(myList.Tag, TagItem).isDataSet).FirstOrDefault
            If currentItem IsNot Nothing Then currentItem.IsSelected = True
            SetCurrentDataSetID()
        Else
            CreateNewDataset("Str_DatabaseImport")
        End If

    End Sub

    ''' <summary>
    ''' Looks under the "Str_DatabaseImport" node for a child table with this name. Returns that
    ''' node when found, Nothing when the import set's node is present but has no such child, and a
    ''' new empty node when the set or its node is not found.
    ''' </summary>
    Function GetDataTableTreeItem_ByName(dataTableName As String) As RadTreeViewItem

        Dim myTreeRoot As New RadTreeViewItem
        Dim myDataSet As DataSetDetailsClass = (From myList In dataSetList Where myList.DataSetName = "Str_DatabaseImport").FirstOrDefault
        If myDataSet IsNot Nothing Then
            Dim currentItem As RadTreeViewItem = treeDataSets.Items.Cast(Of Object).Where(Function(myList) CType(myList.Tag, TagItem).itemID = myDataSet.DataSetID And CType(myList.Tag, TagItem).isDataSet).FirstOrDefault
            If currentItem IsNot Nothing Then
                Dim foundItem As RadTreeViewItem = (currentItem.Items.Cast(Of Object).Where(Function(myList) CType(myList.Tag, TagItem).itemName = dataTableName)).FirstOrDefault
                If foundItem IsNot Nothing Then myTreeRoot = foundItem Else Return Nothing
            End If
        End If
        Return myTreeRoot

    End Function

    ''' <summary>
    ''' Merges an external DataTable into the table with the same name under the import data set. An
    ''' existing table is reloaded from the service first; otherwise a new model with ID 0 is built.
    ''' Headers and rows are then merged in, with existing rows flagged deleted first, and a tree
    ''' node is added only for a new table.
    ''' </summary>
    Public Sub ImportDataset(tableName As String, databaseData As DataTable)

        Dim newTagItem As New TagItem(0, tableName, False, False)

        If treeDataSets.Items.Count = 0 Then Exit Sub
        Dim currentDataset As RadTreeViewItem = GetCurrentDataset()

        SetCurrentDataSetID()

        Dim tableTreeItem As RadTreeViewItem = GetDataTableTreeItem_ByName(tableName)
        Dim currentDataTableID As Integer

        Dim myDataTableResults As New DataTableResults
        If tableTreeItem IsNot Nothing Then
            treeDataSets.SelectedItem = tableTreeItem
            Dim tableTagItem As TagItem = tableTreeItem.Tag
            currentDataTableID = tableTagItem.itemID
            myDataTableResults = FormsManagerService.GetDataTableData(currentDataTableID, Nothing, True, FormsManagerServiceConnector.Globals.SecurityData)
        End If

        ' When the load is not made or does not report success, a new empty model is built in its
        ' place.
        If myDataTableResults.Success Then
            currentDataTable = myDataTableResults.DataTableDetails
        Else
            currentDataTable = New DataTableDetailsClass

            With currentDataTable
                .DataTableName = tableName
                .DataTableID = currentDataTableID
                .CreatedBy = FormsManagerServiceConnector.Globals.SecurityData.UserName
                .CreatedDate = GetDate()
                .DataTableHeaders = New ObservableCollection(Of ColumnHeaderClass)
                .DataTableData = New ObservableCollection(Of RowClass)
            End With
        End If

        SetupHeaders(databaseData, currentDataTable)
        SetupRows(databaseData, currentDataTable, True)

        If tableTreeItem Is Nothing Then
            currentTreeViewItem = New RadTreeViewItem
            currentTreeViewItem.Header = newTagItem.itemName
            currentTreeViewItem.Tag = newTagItem

            currentDataset.Items.Add(currentTreeViewItem)

            treeDataSets.SelectedItem = currentTreeViewItem
        End If

        UpdateDataTableScreen()
    End Sub

    ''' <summary>
    ''' Merges rows into the table already open, with no header changes. clearData decides whether
    ''' the existing rows are flagged deleted first.
    ''' </summary>
    Public Sub ImportDatasetFromFile(databaseData As DataTable, clearData As Boolean)
        SetupRows(databaseData, currentDataTable, clearData)
        UpdateDataTableScreen()
    End Sub

    ''' <summary>
    ''' Flags every header deleted, then revives or creates one header per source column, so only
    ''' source columns remain active. Each header gets its name, a type from the source column and a
    ''' length of 255. Headers keep their old cells because matching is by name.
    ''' </summary>
    Public Sub SetupHeaders(ColumnDetails As DataTable, ByRef currentDataTable As DataTableDetailsClass)

        'Set existing headers to deleted and then go through and add back the ones with the correct names
        For Each oldHeader In currentDataTable.DataTableHeaders
            oldHeader.IsDeleted = True
        Next
        For Each myColumn As DataColumn In ColumnDetails.Columns
            Dim headerExists As Boolean = False
            Dim columnHeaderDetails As ColumnHeaderClass = (From myList As ColumnHeaderClass In currentDataTable.DataTableHeaders Where myList.ColumnHeader = myColumn.ColumnName).FirstOrDefault
            If columnHeaderDetails IsNot Nothing Then headerExists = True

            If Not headerExists Then
                columnHeaderDetails = New ColumnHeaderClass
                ' Passing a property ByRef makes Visual Basic copy the result back into the
                ' property when the call returns.
                Populate_Value(columnHeaderDetails.ColumnID, 0)
            End If
            With columnHeaderDetails
                Populate_Value(.ColumnHeader, myColumn.ColumnName)
                Populate_Value(.ColumnType, convertFromDBType(myColumn))
                Populate_Value(.ColumnLength, 255)
                ' Stro_UpdatedDate and Stro_RowDeleted are not forced visible. A revived header
                ' keeps its old visibility and a new one keeps the class default.
                If Not (myColumn.ColumnName = "Stro_UpdatedDate" Or myColumn.ColumnName = "Stro_RowDeleted") Then
                    Populate_Value(.ColumnVisible, True)
                End If
                Populate_Value(.IsDeleted, False)
            End With
            If Not headerExists Then
                currentDataTable.DataTableHeaders.Add(columnHeaderDetails)
            End If
        Next


    End Sub

    ''' <summary>
    ''' Maps a .NET column type to a column type: Boolean to bit, DateTime to DateTime, and Decimal,
    ''' Double or any type whose name contains "Int" to numeric, such as System.Int32. Everything
    ''' else becomes varChar, including Single.
    ''' </summary>
    Private Function convertFromDBType(ByVal column As DataColumn) As ColumnTypes
        'Returns the internal number for this column type
        Dim returnType = ColumnTypes.varChar
        If column.DataType.Equals(GetType(Boolean)) Then
            returnType = ColumnTypes.bit
        ElseIf column.DataType.Equals(GetType(DateTime)) Then
            returnType = ColumnTypes.DateTime
        ElseIf column.DataType.Equals(GetType([Decimal])) Or column.DataType.Equals(GetType([Double])) Or column.DataType.ToString().Contains("Int") Then
            returnType = ColumnTypes.numeric
        End If
        Return returnType
    End Function

    ''' <summary>
    ''' Merges source rows into the model. A source row with a Stro_Row_ID value updates the model
    ''' row with that RowID and revives it; otherwise it is added with RowID set to the model's row
    ''' count plus one. For example, with rows 1 and 2 present, a row with ID 2 updates row 2, and a
    ''' row without an ID becomes row 3.
    ''' </summary>
    Public Sub SetupRows(RowDetails As DataTable, ByRef currentDataTable As DataTableDetailsClass, clearData As Boolean)
        'Mark all current rows as deleted
        If clearData Then
            For Each oldRow In currentDataTable.DataTableData
                Dim deleteColumn As ColumnClass = FindColumnInRow("Stro_RowDeleted", oldRow)
                deleteColumn.ColumnValue = 1
            Next
        End If

        Dim skippedRows As Integer = 0
        For Each myRows As DataRow In RowDetails.Rows
            ' Any exception while building a row skips only that source row, and the loop moves on
            ' to the next; the skipped rows are reported after the loop. For example, a
            ' Stro_Row_ID that is not a whole number cannot be converted to the Integer RowID.
            Try
                Dim isExistingRow As Boolean = False
                Dim currentRow As New RowClass
                currentRow.ColumnData = New ObservableCollection(Of ColumnClass)

                ' The Columns indexer returns Nothing for a missing column name, and AndAlso then
                ' skips reading the cell.
                If RowDetails.Columns("Stro_Row_ID") IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(myRows.Item("Stro_Row_ID").ToString) Then
                    currentRow.RowID = myRows.Item("Stro_Row_ID")
                    Dim existingRowData As RowClass = (From myList As RowClass In currentDataTable.DataTableData Where myList.RowID = currentRow.RowID).FirstOrDefault
                    If existingRowData IsNot Nothing Then
                        currentRow = existingRowData
                        isExistingRow = True
                    End If
                Else
                    ' The count grows after each new row is added, so successive rows without an
                    ' ID get consecutive numbers.
                    currentRow.RowID = currentDataTable.DataTableData.Count + 1
                End If

                If Not isExistingRow Then
                    Dim UpdatedDate As New ColumnClass With {.ColumnName = "Stro_UpdatedDate", .ColumnValue = GetDate()}
                    currentRow.ColumnData.Add(UpdatedDate)

                    Dim RowDeleted As New ColumnClass With {.ColumnName = "Stro_RowDeleted", .ColumnValue = 0}
                    currentRow.ColumnData.Add(RowDeleted)
                Else
                    Dim RowDeleted As ColumnClass = FindColumnInRow("Stro_RowDeleted", currentRow)
                    If RowDeleted IsNot Nothing Then RowDeleted.ColumnValue = 0

                    Dim UpdatedDate As ColumnClass = FindColumnInRow("Stro_UpdatedDate", currentRow)
                    If UpdatedDate IsNot Nothing Then UpdatedDate.ColumnValue = GetDate()
                End If


                'Add header and data to row
                For Each columnData As DataColumn In RowDetails.Columns
                    ' The source's own flag and date columns are ignored, because the two system
                    ' cells were already set above.
                    If columnData.ColumnName = "Stro_UpdatedDate" Or columnData.ColumnName = "Stro_RowDeleted" Then Continue For
                    Dim isExistingColumn As Boolean = False
                    Dim columnDetails As ColumnClass = (From myList As ColumnClass In currentRow.ColumnData Where myList.ColumnName = columnData.ColumnName).FirstOrDefault
                    If columnDetails IsNot Nothing Then
                        isExistingColumn = True
                    Else
                        columnDetails = New ColumnClass
                        columnDetails.ColumnName = columnData.ColumnName
                    End If

                    ' The Stro_Row_ID cell always takes the RowID settled above, never the raw
                    ' source value.
                    If columnDetails.ColumnName = "Stro_Row_ID" Then
                        columnDetails.ColumnValue = currentRow.RowID
                    Else
                        Populate_Value(columnDetails.ColumnValue, myRows.Item(columnData.ColumnName))
                    End If

                    If Not isExistingColumn Then currentRow.ColumnData.Add(columnDetails)
                Next

                If Not isExistingRow Then currentDataTable.DataTableData.Add(currentRow)

            Catch ex As Exception
                skippedRows += 1
            End Try
        Next
        If skippedRows > 0 Then Themes.ToastMessage.ShowErrorToast("Error Importing Data", skippedRows & " row(s) could not be imported.")
        myBusyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' Returns the first cell with this name in the row, or Nothing when there is none.
    ''' </summary>
    Private Function FindColumnInRow(columnName As String, ByRef rowData As RowClass) As ColumnClass
        Dim currentColumn As ColumnClass = (From myList As ColumnClass In rowData.ColumnData Where myList.ColumnName = columnName).FirstOrDefault
        Return currentColumn
    End Function

    ''' <summary>
    ''' Copies a source value into a model field. For a database null, a field that holds nothing
    ''' stays empty. Otherwise it is reset according to its current runtime type: 0 for Integer or
    ''' Double, "" for String, the current time for Date, False for Boolean, and Nothing for
    ''' anything else.
    ''' </summary>
    Public Sub Populate_Value(ByRef Class_Value As Object, Database_Value As Object)

        If Not IsDBNull(Database_Value) Then
            Class_Value = Database_Value
        Else
            'If it is an empty cell, then look at the type of value and populate appropriately
            If Class_Value Is Nothing Then
                Class_Value = Nothing
            Else
                Select Case Class_Value.GetType
                    Case GetType(Integer), GetType(Double)
                        Class_Value = 0
                    Case GetType(String)
                        Class_Value = ""
                    Case GetType(Date)
                        Class_Value = Now()
                    Case GetType(Boolean)
                        Class_Value = False
                    Case Else
                        Class_Value = Nothing
                End Select
            End If
        End If
    End Sub

#End Region

End Class
