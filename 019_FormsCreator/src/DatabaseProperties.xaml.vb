' The control lets a user pick a dataset and then one of its data tables, fetches that table's
' rows from the forms manager service and shows the live rows in a grid. The constructor starts an
' async request for the assigned datasets. Its completion fills the dataset combo and, if
' currentDataTableID is already non-zero, calls LoadData to preselect the matching dataset and
' table. Choosing a table starts GetDataTableDataAsync. That completion stores the result in
' currentDataTable and rebuilds DataTableData through the header, value and view steps, in that
' order.
Imports System.ComponentModel
Imports CompanyManagementServiceConnector.CompanyManagementSvc
Imports FormsManagerServiceConnector
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports System.Collections.ObjectModel
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.GridView
Imports RichTextBoxControl
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports System.Windows.Media.Animation
Imports System.Windows.Media.TextFormatting

Public Class DatabaseProperties
    Implements INotifyPropertyChanged

    Private Property myHeadersList As List(Of ColumnHeaderClass)
    ''' <summary>
    ''' Each table load replaces this with a new DataTable rather than clearing the old one.
    ''' </summary>
    Public Property DataTableData As DataTable = New DataTable
    Private Property _currentDataTable As New DataTableDetailsClass
    Public Property currentDataTable As DataTableDetailsClass
        Get
            Return _currentDataTable
        End Get
        Set(value As DataTableDetailsClass)
            _currentDataTable = value
            RaisePropertyChanged("currentDataTable")
        End Set
    End Property
    ''' <summary>
    ''' The setter calls LoadData, which does nothing until the dataset list has arrived. The
    ''' completed handler calls LoadData again for a non-zero ID, so the ID can be set before or
    ''' after the list loads.
    ''' </summary>
    Public Property currentDataTableID As Integer
        Get
            Return _currentDataTableID
        End Get
        Set(value As Integer)
            _currentDataTableID = value
            LoadData()
        End Set
    End Property
    Private _currentDataTableID As Integer
    Public Property MyLabel As String
        Get
            Return _myLabel
        End Get
        Set(value As String)
            _myLabel = value
            RaisePropertyChanged("MyLabel")
        End Set
    End Property
    Dim _myLabel As String


    ''' <summary>
    ''' This becomes true on the first table selection, so the "DataTable has been changed" warning
    ''' appears only on later selections.
    ''' </summary>
    Private Property _dataTableAdded As Boolean
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    Private Property dataSetList As ObservableCollection(Of DataSetDetailsClass)

    Private WithEvents formsManagerClient As FormsManagerSvc.FormsManagerServiceClient

    Public Sub New()

        formsManagerClient = FormsManagerServiceInstance.GetNewInstance

        ' ... But wait, what's this? It's InitalizeComponent ... What is that!?
        ' This initializes all elements in XAML ... Weird, right?

        InitializeComponent()
        ' The two-way binding with a PropertyChanged trigger writes MyLabel on every keystroke.
        ' The setter raises PropertyChanged, so changes made in code flow back to the text box.
        LabelTextBox.SetBinding(TextBox.TextProperty, New Binding("MyLabel") With {.Source = Me, .Mode = BindingMode.TwoWay, .UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged})


        ' ..  You need this too ..

        formsManagerClient.GetAssignedDataSetsAsync(FormsManagerServiceConnector.Globals.SecurityData)
    End Sub

    Public Sub SetAsDefault()
        'Not Required for default controls
        Me.IsEnabled = False
    End Sub

    ''' <summary>
    ''' In language mode the control stays usable, but the required flag, tooltip, conditional logic
    ''' and dataset/table choice are locked.
    ''' </summary>
    Public Sub SetAsLanguage()
        Me.IsEnabled = True
        RequiredCheckBox.IsEnabled = False
        MyTooltip.ToolTipCheckBox.IsEnabled = False
        MyConditionalLogic.IsEnabled = False
        cboDataset.IsEnabled = False
        cboDataTable.IsEnabled = False

    End Sub

    Private Sub DatabaseCombo_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cboDataset.SelectionChanged
        If cboDataset.SelectedItem Is Nothing Then Return
        Dim mySelectedDataset As DataSetDetailsClass = cboDataset.SelectedItem
        ' Choosing a dataset only lists its tables; no table data is fetched until a table is
        ' selected.
        cboDataTable.ItemsSource = mySelectedDataset.DataTablesList
        cboDataTable.DisplayMemberPath = "DataTableName"


    End Sub

    Private Sub formsManagerClient_GetAssignedDataSetsCompleted(ByVal sender As Object, ByVal e As FormsManagerSvc.GetAssignedDataSetsCompletedEventArgs) Handles formsManagerClient.GetAssignedDataSetsCompleted
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            dataSetList = e.Result.DataSetList
            cboDataset.ItemsSource = dataSetList
            cboDataset.DisplayMemberPath = "DataSetName"
            ' An ID of zero means no table is preselected, so both combos are left unselected.
            If currentDataTableID = 0 Then Return
            LoadData()
        End If
    End Sub

    Private Sub TableCombo_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cboDataTable.SelectionChanged
        If cboDataTable.SelectedItem Is Nothing Then Return
        ' Selecting the item already held as currentDataTable skips both the warning and the
        ' reload.
        If cboDataTable.SelectedItem.Equals(currentDataTable) Then Exit Sub
        If _dataTableAdded = True AndAlso currentDataTable IsNot Nothing Then MessageBox.Show("DataTable has been changed. Please modify any summaries or Output Designs to reflect change.", "Warning - Update DataTable References", MessageBoxButton.OK, MessageBoxImage.Exclamation)
        _dataTableAdded = True
        Dim mySelectedDatatable As DataTableDetailsClass = cboDataTable.SelectedItem
        ' The busy flag is cleared at the start of the completed handler, whatever the outcome.
        mybusyindicator.IsBusy = True
        formsManagerClient.GetDataTableDataAsync(mySelectedDatatable.DataTableID, Now, True, FormsManagerServiceConnector.Globals.SecurityData)

    End Sub

    Private Sub formsManagerClient_GetDataTableDataCompleted(ByVal sender As Object, ByVal e As GetDataTableDataCompletedEventArgs) Handles formsManagerClient.GetDataTableDataCompleted
        mybusyindicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            If e.Result.Success Then
                currentDataTable = e.Result.DataTableDetails
                SetupRowDataGrid()
            Else
                MessageBox.Show("Error Loading DataTable " & vbCrLf & e.Result.Errors(0).errorText)
            End If
        Else
            MessageBox.Show("Error Loading DataTable " & If(e.Error IsNot Nothing, vbCrLf & e.Error.Message, ""))
        End If
    End Sub

    ''' <summary>
    ''' The order matters: headers create the columns, values fill those columns by name, and the
    ''' view is attached last.
    ''' </summary>
    Private Sub SetupRowDataGrid()
        SetupRowDataColumnHeaders()
        SetupRowDataValues()
        UpdateRowDataGridView()
    End Sub

    Private Sub SetupRowDataColumnHeaders()
        ' Deleted headers are dropped. Duplicate names give one column; for example, two live
        ' headers named "Name" produce a single "Name" column, because Add sets the caption from
        ' the name.
        myHeadersList = currentDataTable.DataTableHeaders.Where(Function(myList) myList.IsDeleted = False).ToList
        DataTableData = New DataTable
        For Each myHeader In myHeadersList
            Dim existingColumn = DataTableData.Columns.Cast(Of DataColumn).Where(Function(myList) myList.Caption = myHeader.ColumnHeader).FirstOrDefault
            If existingColumn Is Nothing Then DataTableData.Columns.Add(myHeader.ColumnHeader)
        Next
        ' The freshly built table is published through Globals, and the flag marks it as the
        ' dropdown source.
        If Not Globals.DropdownDatatable Is DataTableData Then
            Globals.DropdownDatatable = DataTableData
            Globals.isDropdownDatatable = True
        End If

        ' The first column, taken from the first live header, cannot be edited in the grid.
        DataTableData.Columns(0).ReadOnly = True

    End Sub

    Private Sub SetupRowDataValues()
        For Each myDatarow In currentDataTable.DataTableData
            ' A row with no Stro_RowDeleted value counts as live, and any non-zero value hides
            ' it.
            Dim columnOfInterest = myDatarow.ColumnData.Where(Function(myList) myList.ColumnName = "Stro_RowDeleted").FirstOrDefault
            If columnOfInterest Is Nothing OrElse columnOfInterest.ColumnValue = 0 Then
                Dim myNewRow = DataTableData.NewRow
                For Each myColumn In myDatarow.ColumnData
                    ' Values whose name is not a live header are discarded, and live columns with
                    ' no value stay DBNull.
                    If DataTableData.Columns.Contains(myColumn.ColumnName) Then
                        myNewRow(myColumn.ColumnName) = myColumn.ColumnValue
                    End If
                Next
                DataTableData.Rows.Add(myNewRow)
            End If
        Next
    End Sub

    Private Sub UpdateRowDataGridView()
        DataTableData.TableName = currentDataTable.DataTableName
        ' AcceptChanges marks the added rows as unchanged, so the table starts with no pending
        ' edits.
        DataTableData.AcceptChanges()
        Dim mydataview As DataView = New DataView
        mydataview = New DataView(DataTableData)
        ' The grid's source is cleared before the new view of the rebuilt table is attached.
        grdRowData.ItemsSource = Nothing
        grdRowData.ItemsSource = mydataview
    End Sub


    ''' <summary>
    ''' LoadData checks each dataset for a table with currentDataTableID and acts on the first
    ''' match. It selects the dataset first, which fires DatabaseCombo_SelectionChanged and fills
    ''' cboDataTable. Only then can the table item be selected, which fires
    ''' TableCombo_SelectionChanged and the service fetch. The loop's local currentDataTable shadows
    ''' the property, so the property itself is not changed here.
    ''' </summary>
    Private Sub LoadData()
        If dataSetList Is Nothing Then Return
        For Each myDataSet In dataSetList
            Dim currentDataTable = myDataSet.DataTablesList.Where(Function(myList) myList.DataTableID = currentDataTableID).FirstOrDefault
            If currentDataTable IsNot Nothing Then
                cboDataset.SelectedItem = myDataSet
                cboDataTable.SelectedItem = currentDataTable
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Hiding conditional logic unchecks and disables ShowByDefaultCheckBox, so a control cannot be
    ''' shown by default while it is hidden.
    ''' </summary>
    Private Sub MyConditionalLogic_OnUnCheckHideControl(ByVal sender As Object, ByVal e As EventArgs)
        ShowByDefaultCheckBox.IsChecked = False
        ShowByDefaultCheckBox.IsEnabled = False
    End Sub
    ''' <summary>
    ''' Re-enabling leaves ShowByDefaultCheckBox unchecked; the user must tick it again.
    ''' </summary>
    Private Sub MyConditionalLogic_OnCheckShowControl(ByVal sender As Object, ByVal e As EventArgs)
        ShowByDefaultCheckBox.IsEnabled = True
    End Sub
    ''' <summary>
    ''' The dataset-columns toggle applies the same rule to ShowByDefaultCheckBox as the
    ''' conditional-logic handlers.
    ''' </summary>
    Private Sub MyDatasetColumns_OnUnCheckHideControl(ByVal sender As Object, ByVal e As EventArgs)
        ShowByDefaultCheckBox.IsChecked = False
        ShowByDefaultCheckBox.IsEnabled = False
    End Sub
    Private Sub MyDatasetColumns_OnCheckShowControl(ByVal sender As Object, ByVal e As EventArgs)
        ShowByDefaultCheckBox.IsEnabled = True
    End Sub

End Class
