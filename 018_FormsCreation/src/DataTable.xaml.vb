' A user control edits one metadata item whose Value holds a data set ID, a data table ID and
' optionally a row ID, joined by colons. The constructor loads the assigned data sets from the
' service, parses Value and preselects the matching data set. That selection makes the data set
' handler fill and preselect the table combo. The table handler and the search button both write
' Value back, so whichever runs last decides its form. The control sits in a shared stack panel
' and a shared item collection, and removing it takes it out of both.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports FormsManagerServiceConnector
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Telerik.Windows.Controls

Public Class MetaDataTable
    Implements INotifyPropertyChanged
#Region "Properties"
    Private _myItem As FormsManagerSvc.MDItem
    ''' <summary>
    ''' Setting the item marks it active and makes it the data context, so the control's bindings
    ''' follow whichever item was set last.
    ''' </summary>
    Public Property MyItem As FormsManagerSvc.MDItem
        Get
            Return _myItem
        End Get
        Set(value As FormsManagerSvc.MDItem)
            _myItem = value
            _myItem.Active = True
            Me.DataContext = _myItem
            Try

            Catch ex As Exception

            End Try
            RaisePropertyChanged("MyItem")
        End Set
    End Property


#End Region

    Private _items As ObservableCollection(Of FormsManagerSvc.MDItem)

    ''' <summary>
    ''' Holds the table ID from the second part of the stored Value. It stays 0 when Value has fewer
    ''' than two parts, and only the constructor sets it.
    ''' </summary>
    Private _dataTableId As Integer
    Public SelectedRowId As Integer
    Public DataTableData As DataTableDetailsClass
    Public SelectedRow As New System.Data.DataTable

    Private _currentDataTableID As Integer
    Public Property currentDataTableID As Integer
        Get
            Return _currentDataTableID
        End Get
        Set(value As Integer)
            _currentDataTableID = value
        End Set
    End Property

    Private _stackpanel As StackPanel

    Private Property dataSetList As ObservableCollection(Of FormsManagerSvc.DataSetDetailsClass)
    ''' <summary>
    ''' The client is created before the constructor body runs, so the service call in the
    ''' constructor can use it.
    ''' </summary>
    Private WithEvents formsManagerClient As FormsManagerServiceConnector.FormsManagerSvc.FormsManagerServiceClient = FormsManagerServiceInstance.GetNewInstance


    Public Sub New(ByVal stackPanel As StackPanel, ByVal items As ObservableCollection(Of FormsManagerSvc.MDItem), ByVal showTable As Boolean, ByVal myItem As MDItem)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _stackpanel = stackPanel
        _items = items
        Me.MyItem = myItem
        ' showTable picks the mode: true hides the data set and table pickers and leaves the
        ' search button, while false hides the search button.
        If showTable Then
            lblDataset.Visibility = Visibility.Hidden
            cboDataset.Visibility = Visibility.Hidden
            lblDataTable.Visibility = Visibility.Hidden
            cboDataTable.Visibility = Visibility.Hidden
        Else
            SearchButton.Visibility = Visibility.Hidden
        End If

        Dim result As FormsManagerSvc.DataSetListResults = formsManagerClient.GetAssignedDataSets(FormsManagerServiceConnector.Globals.SecurityData)
        If result IsNot Nothing Then
            dataSetList = result.DataSetList
            cboDataset.ItemsSource = dataSetList
            cboDataset.DisplayMemberPath = "DataSetName"

            Dim value As String = _myItem.Value
            If (Not String.IsNullOrEmpty(_myItem.Value)) Then
                ' Value is split on colons, so "3:12" gives data set 3 and table 12.
                ' Convert.ToInt32 throws on any part that is not a number.
                If _myItem.Value.Split(":"c).Count > 1 Then
                    Dim selectedDataSetId As Integer = Convert.ToInt32(_myItem.Value.Split(":"c).First())

                    _dataTableId = Convert.ToInt32(_myItem.Value.Split(":"c)(1))

                    Dim dSet As DataSetDetailsClass = dataSetList.FirstOrDefault(Function(x) x.DataSetID.Equals(selectedDataSetId))
                    If dSet IsNot Nothing Then
                        ' Setting the selection raises cboDataset.SelectionChanged, which fills
                        ' the table combo and selects table _dataTableId. That in turn runs the
                        ' table handler, which cuts Value back to two parts.
                        cboDataset.SelectedItem = dSet
                    End If
                End If

                If value.Split(":"c).Count > 2 Then
                    Dim tempDataRowId As Integer = Convert.ToInt32(value.Split(":"c)(2))
                    ' The search window is built but never shown. SetId looks up the stored row,
                    ' Close discards the window, and the loaded row and table are then read from
                    ' its properties.
                    Dim findObjectWindow = New DatabaseSearch(_dataTableId)
                    findObjectWindow.SetId(tempDataRowId)
                    findObjectWindow.Close()

                    ' When SelectedId is not positive, the row grid stays hidden, and Value keeps
                    ' whatever the table handler left, if it ran.
                    If findObjectWindow.SelectedId > 0 Then
                        SelectedItem.ItemsSource = findObjectWindow.SelectedRow
                        SelectedItem.Visibility = Visibility.Visible
                        SelectedRowId = findObjectWindow.SelectedId
                        DataTableData = findObjectWindow.currentDataTable

                        Dim selectedRowClass As RowClass = DataTableData.DataTableData.Where(Function(x) x.RowID = SelectedRowId).SingleOrDefault()

                        ' Restores the three-part value that the combo handlers cut back to two
                        ' parts, from the stored IDs, as the combos stay empty when the data set or
                        ' table is no longer assigned. For example, data set 3, table 12 and row 45
                        ' give "3:12:45".
                        _myItem.Value = $"{value.Split(":"c)(0)}:{_dataTableId}:{SelectedRowId}"
                    End If


                End If
            End If
        End If


    End Sub




    ''' <summary>
    ''' This runs both for the constructor's preselection and for a user's pick. The table is
    ''' preselected only when a stored table ID exists, so with an empty Value the user must pick
    ''' the table.
    ''' </summary>
    Private Sub DatabaseCombo_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles cboDataset.SelectionChanged
        If cboDataset.SelectedItem IsNot Nothing Then
            Dim dataSetDetails As DataSetDetailsClass = CType(cboDataset.SelectedItem, DataSetDetailsClass)
            cboDataTable.ItemsSource = dataSetDetails.DataTablesList
            cboDataTable.DisplayMemberPath = "DataTableName"

            If _dataTableId > 0 Then

                Dim dt As DataTableDetailsClass = dataSetDetails.DataTablesList.FirstOrDefault(Function(x) x.DataTableID.Equals(_dataTableId))
                If dt IsNot Nothing Then
                    cboDataTable.SelectedItem = dt
                End If

            End If
        End If
    End Sub


    Private Sub TableCombo_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles cboDataTable.SelectionChanged
        If cboDataTable.SelectedItem IsNot Nothing Then
            ' Only the data set and table are written, so picking a table drops any row ID already
            ' in Value. For example, "3:12:45" becomes "3:14" after choosing table 14.
            _myItem.Value = $"{CType(cboDataset.SelectedItem, DataSetDetailsClass).DataSetID}:{CType(cboDataTable.SelectedItem, DataTableDetailsClass).DataTableID}"
        End If
    End Sub

    Private Sub SearchButton_Click(sender As Object, e As RoutedEventArgs) Handles SearchButton.Click
        ' This uses the table ID read from the stored value at construction. Picking a different
        ' table in cboDataTable does not change it. The new value takes the stored data set ID
        ' too, as the combos stay empty when the data set or table is no longer assigned.
        Dim findObjectWindow = New DatabaseSearch(_dataTableId)

        ' ShowDialog returns a nullable Boolean. Comparing it with True treats a cancelled or
        ' closed dialog (False or Nothing) as no selection.
        If findObjectWindow.ShowDialog = True Then
            If findObjectWindow.SelectedId > 0 Then
                SelectedItem.ItemsSource = findObjectWindow.SelectedRow
                SelectedItem.Visibility = Visibility.Visible
                ' The first row of the result goes, together with this item, to each
                ' MetaDataReference child in the shared panel. Other child types are skipped.
                For Each item As Object In _stackpanel.Children
                    If TypeOf item Is MetaDataReference Then
                        Dim datarefResult As MetaDataReference = CType(item, MetaDataReference)
                        datarefResult.SetValue(findObjectWindow.SelectedRow.Rows(0), Me.MyItem)
                    End If
                Next

                SelectedRowId = findObjectWindow.SelectedId
                DataTableData = findObjectWindow.currentDataTable

                Dim selectedRowClass As RowClass = DataTableData.DataTableData.Where(Function(x) x.RowID = SelectedRowId).SingleOrDefault()
                ' The data set part is taken from the current Value, so Value "3:12" with row 45
                ' gives "3:12:45".
                _myItem.Value = $"{_myItem.Value.Split(":"c)(0)}:{_dataTableId}:{SelectedRowId}"
            End If
        End If
    End Sub


#Region "Property Change"
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged


    Protected Sub RaisePropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

#End Region

    Private Sub RemoveMeButton_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles RemoveMeButton.MouseLeftButtonUp
        ' Both removals are needed: the first takes the control off screen, and the second drops
        ' the item from the collection the caller passed in.
        _stackpanel.Children.Remove(Me)
        _items.Remove(MyItem)
    End Sub
End Class
