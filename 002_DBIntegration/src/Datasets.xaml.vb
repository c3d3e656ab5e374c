' Code-behind for a WPF screen that edits custom datasets held by a remote integration service.
' The constructor loads the connection list synchronously and starts an asynchronous load of
' dataset names into DatasetList, which is shown in grdDatasets. Picking a name fetches that
' dataset asynchronously into currentDataset, and ResetDatasetScreen binds it to the screen.
' Choosing a connection and then a table fills the field grid from FieldsResults. The add and
' remove actions edit currentDataset.DBFields and ParamsList in place, and save or delete sends
' the dataset back through SetDataSet. pnlMainContent starts disabled and is enabled once a
' dataset is created or loaded.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.TextFormatting
Imports Telerik.Windows.Controls
Imports Themes

Public Class Datasets
    ''' <summary>
    ''' One row of the table-field grid; isIncluded is not set by the constructor and is filled in
    ''' by PopulateGrid from currentDataset.DBFields.
    ''' </summary>
    Public Class FieldMapping
        Public Property dbFieldName As String
        Public Property dbFieldType As String
        Public Property isIncluded As Boolean

        Public Sub New(columnName As String, columnType As String)
            Me.dbFieldName = columnName
            Me.dbFieldType = columnType
        End Sub
    End Class

    ''' <summary>
    ''' Entry in grdDatasets; DatasetName is the key passed to GetDataSet and GetDataSetAsync, while
    ''' DatasetID is only a list position.
    ''' </summary>
    Public Class datasetObj
        Public Property DatasetID As Integer
        Public Property DatasetName As String
    End Class

    Public Property FieldMapList As New List(Of FieldMapping)
    Public Property DatasetList As New List(Of datasetObj)
    ''' <summary>
    ''' The ID is the list count at creation, so with three entries already present the new object
    ''' gets 3; the object is returned but not added to DatasetList here.
    ''' </summary>
    Private Function newDatasetObj(name As String)
        Dim datasetItem As New datasetObj
        datasetItem.DatasetID = DatasetList.Count
        datasetItem.DatasetName = name
        Return datasetItem
    End Function
    ''' <summary>
    ''' Each add raises the count before the next newDatasetObj call, so starting from an empty list
    ''' the names get IDs 0, 1, 2 and so on, in input order.
    ''' </summary>
    Private Sub AddStringListToDataset(stringList As List(Of String))
        For Each item In stringList
            DatasetList.Add(newDatasetObj(item))
        Next
    End Sub

    ''' <summary>
    ''' Latest GetTableFields result; PopulateGrid rebuilds the field grid from it after every field
    ''' add or remove.
    ''' </summary>
    Private FieldsResults As DBIntegrationSvc.ReturnResult_DataTable
    Private securityData As New DBIntegrationSvc.SecurityClass
    Private Property currentDataset As DBIntegrationSvc.CustomDataset
    Private Property currentDatasetObj As datasetObj

    ''' <summary>
    ''' WithEvents lets the Handles clauses at the end of the class receive the asynchronous
    ''' Completed events of this client.
    ''' </summary>
    Private WithEvents DBIntegrationService As DBIntegrationSvc.DBIntegrationServiceClient = Globals.NewServiceInstance()

    Public Sub New()
        ' This call is required by the designer.
        Me.InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        AddHandler btnNewParam.MouseEnter, AddressOf Functions.BlueButton_MouseEnter
        AddHandler btnNewParam.MouseLeave, AddressOf Functions.BlueButton_MouseLeave

        AddHandler btnNewDataset.MouseEnter, AddressOf Functions.BlueButton_MouseEnter
        AddHandler btnNewDataset.MouseLeave, AddressOf Functions.BlueButton_MouseLeave

        AddHandler btnSaveDataset.MouseEnter, AddressOf Functions.BlueButton_MouseEnter
        AddHandler btnSaveDataset.MouseLeave, AddressOf Functions.BlueButton_MouseLeave

        AddHandler btnDelParam.MouseEnter, AddressOf Functions.RedButton_MouseEnter
        AddHandler btnDelParam.MouseLeave, AddressOf Functions.RedButton_MouseLeave

        AddHandler btnDelDataset.MouseEnter, AddressOf Functions.RedButton_MouseEnter
        AddHandler btnDelDataset.MouseLeave, AddressOf Functions.RedButton_MouseLeave

        securityData = SecurityClass.GetSecurity()
        ' When the endpoint is the placeholder address, no service call is made and the whole grid
        ' is disabled.
        If Globals.endpointURL <> "http://noAddress.com" Then
            Try
                ' Fetched synchronously; the combo shows ConnectionReference and exposes
                ' ConnectionID as its selected value.
                Dim list As DBIntegrationSvc.ReturnResult_ConnectionList = DBIntegrationService.GetConnectionStrings(securityData)
                Me.cboConnection.BeginInit()
                Me.cboConnection.ItemsSource = list.ResultConnectionList
                Me.cboConnection.DisplayMemberPath = "ConnectionReference"
                Me.cboConnection.SelectedValuePath = "ConnectionID"
                Me.cboConnection.EndInit()
                Me.cboTable.BeginInit()
                ' The placeholder goes into Items, which must be empty before ItemsSource is set,
                ' so cboConnection_SelectionChanged clears it before the first binding.
                cboTable.Items.Add("Please Select Connection...")
                cboTable.SelectedIndex = 0
                Me.cboTable.EndInit()
                ' Starts the asynchronous list load, whose results arrive in
                ' DBIntegrationService_GetDataSetListCompleted.
                PopulateDatasetList()
                ResetDatasetScreen()
            Catch ex As Exception
                ' Any failure while loading disables the whole grid and reports the exception
                ' message in a toast.
                grdParent.IsEnabled = False
                ToastMessage.ShowErrorToast("An Error Occured Loading Data", ex.Message)
            End Try

        Else
            grdParent.IsEnabled = False
        End If
        ' Editing stays disabled until a dataset is created or a loaded one arrives.
        SetScreenEnabled(False)
    End Sub

    ''' <summary>
    ''' Sets the busy indicator, which the list-completed handler clears; the Show Deleted checkbox
    ''' decides whether deleted datasets are requested.
    ''' </summary>
    Private Sub PopulateDatasetList()
        myBusyIndicator.IsBusy = True
        securityData = SecurityClass.GetSecurity()
        DBIntegrationService.GetDataSetListAsync(chkShowDeleted.IsChecked.Value, securityData)
    End Sub

#Region "ControlEvents"

    ''' <summary>
    ''' Loads the connection's table names synchronously, sorts them by their string form, and binds
    ''' them to cboTable.
    ''' </summary>
    Private Sub cboConnection_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cboConnection.SelectionChanged
        If cboConnection.SelectedItem IsNot Nothing Then
            Dim connection = CType(cboConnection.SelectedItem, DBIntegrationSvc.ConnectionStrings)
            securityData = SecurityClass.GetSecurity()
            Dim tables = DBIntegrationService.GetTables(connection.ConnectionID, securityData)
            If tables IsNot Nothing Then
                tables.ResultList = (From x In tables.ResultList Order By x.ToString() Select x).ToList
                cboTable.BeginInit()
                ' ItemsSource is only Nothing on the first binding, so the placeholder item is
                ' cleared just once.
                If cboTable.ItemsSource Is Nothing Then
                    cboTable.Items.Clear()
                End If
                cboTable.ItemsSource = tables.ResultList
                cboTable.EndInit()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Needs both a connection and a table; the table's selected value is the table name sent to
    ''' GetTableFields.
    ''' </summary>
    Private Sub cboTable_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cboTable.SelectionChanged
        If cboTable.SelectedItem IsNot Nothing And cboConnection.SelectedItem IsNot Nothing Then
            Dim connection = CType(cboConnection.SelectedItem, DBIntegrationSvc.ConnectionStrings)
            securityData = SecurityClass.GetSecurity()
            FieldsResults = DBIntegrationService.GetTableFields(connection.ConnectionID, cboTable.SelectedValue, securityData)
            PopulateGrid()
        End If
    End Sub

    ''' <summary>
    ''' Each row gives a name and a type label built from DATA_TYPE and CHARACTER_MAXIMUM_LENGTH;
    ''' for example "varchar" with length 50 becomes "varchar (50)".
    ''' </summary>
    Private Sub PopulateGrid()
        If FieldsResults IsNot Nothing Then
            FieldMapList = New List(Of FieldMapping)
            For Each row As DataRow In FieldsResults.ResultDataset.Rows
                Dim fldItem As New FieldMapping(row("COLUMN_NAME"), row("DATA_TYPE") & " (" & row("CHARACTER_MAXIMUM_LENGTH") & ")")
                fldItem.isIncluded = False
                ' A column is marked included when its exact name is already in
                ' currentDataset.DBFields.
                If currentDataset.DBFields.Contains(fldItem.dbFieldName) Then
                    fldItem.isIncluded = True
                End If
                FieldMapList.Add(fldItem)
            Next
            Me.grdTableFields.ItemsSource = FieldMapList
        End If
    End Sub

    Private Sub lbl_MouseEnter(sender As Object, e As MouseEventArgs) Handles lblAdd.MouseEnter, lblRemove.MouseEnter
        Dim lbl = CType(sender, System.Windows.Controls.Label)
        lbl.Background = Brushes.LightSteelBlue
    End Sub

    Private Sub lbl_MouseLeave(sender As Object, e As MouseEventArgs) Handles lblAdd.MouseLeave, lblRemove.MouseLeave
        Dim lbl = CType(sender, System.Windows.Controls.Label)
        lbl.Background = Brushes.Transparent
    End Sub

    ''' <summary>
    ''' Wired to both MouseDown and MouseUp; isClicked decides which of these events performs the
    ''' action.
    ''' </summary>
    Private Sub lblAdd_Click(sender As Object, e As MouseButtonEventArgs) Handles lblAdd.MouseUp, lblAdd.MouseDown
        If isClicked(sender, e) Then
            If grdTableFields.SelectedItem IsNot Nothing Then
                Dim selItem = CType(grdTableFields.SelectedItem, FieldMapping)
                ' Fields already included are skipped, so this path never adds a duplicate name to
                ' DBFields.
                If selItem.isIncluded = False Then
                    currentDataset.DBFields.Add(selItem.dbFieldName)
                    ' Clearing ItemsSource before assigning the same List instance forces a
                    ' rebind, since re-setting an unchanged reference does not refresh the grid.
                    If Me.grdSelectedFields.ItemsSource IsNot Nothing Then
                        Me.grdSelectedFields.ItemsSource = Nothing
                    End If
                    Me.grdSelectedFields.ItemsSource = currentDataset.DBFields
                    ' Re-running PopulateGrid updates the included marks in the field grid to
                    ' match DBFields.
                    PopulateGrid()
                End If
            End If
        End If
    End Sub

    Private Sub lblRemove_Click(sender As Object, e As MouseButtonEventArgs) Handles lblRemove.MouseUp, lblRemove.MouseDown
        If isClicked(sender, e) Then
            If grdSelectedFields.SelectedItems IsNot Nothing Then
                ' Removes the first matching name from DBFields; a name that is not present leaves
                ' the list unchanged.
                currentDataset.DBFields.Remove(grdSelectedFields.SelectedItem)
                If Me.grdSelectedFields.ItemsSource IsNot Nothing Then
                    Me.grdSelectedFields.ItemsSource = Nothing
                End If
                Me.grdSelectedFields.ItemsSource = currentDataset.DBFields
                PopulateGrid()
            End If
        End If
    End Sub

    Private Sub btnNewParam_MouseUp(sender As Object, e As MouseButtonEventArgs) Handles btnNewParam.MouseUp, btnNewParam.MouseDown
        If isClicked(sender, e) Then
            Dim newParam As New NewParameter
            If newParam.ShowDialog Then
                ' Uniqueness is an exact match on ParamName; on a duplicate the list is left
                ' unchanged and a toast is shown.
                Dim validateUnique = (From myList In currentDataset.ParamsList Where myList.ParamName = newParam.currentParameter.ParamName).FirstOrDefault
                If validateUnique Is Nothing Then
                    currentDataset.ParamsList.Add(newParam.currentParameter)
                    If Me.grdParameters.ItemsSource IsNot Nothing Then
                        Me.grdParameters.ItemsSource = Nothing
                    End If
                    Me.grdParameters.ItemsSource = currentDataset.ParamsList
                Else
                    ToastMessage.ShowErrorToast("Validation Error", "Cannot add a parameter with a name that already exists.")
                End If

            End If
        End If
    End Sub

    Private Sub btnDelParam_MouseUp(sender As Object, e As MouseButtonEventArgs) Handles btnDelParam.MouseUp, btnDelParam.MouseDown
        If isClicked(sender, e) Then
            If Me.grdParameters.SelectedItem IsNot Nothing Then
                currentDataset.ParamsList.Remove(grdParameters.SelectedItem)
                If Me.grdParameters.ItemsSource IsNot Nothing Then
                    Me.grdParameters.ItemsSource = Nothing
                End If
                Me.grdParameters.ItemsSource = currentDataset.ParamsList
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends to the end of the formula text, not at the caret; for example a parameter named
    ''' StartDate adds "&lt;param&gt;StartDate".
    ''' </summary>
    Private Sub grdParameters_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles grdParameters.MouseDoubleClick
        If Me.grdParameters.SelectedItem IsNot Nothing Then
            Dim selParam = CType(Me.grdParameters.SelectedItem, DBIntegrationSvc.CustomDataset.Params)
            Me.txtFormula.Text &= "<param>" & selParam.ParamName
        End If
    End Sub
    ''' <summary>
    ''' Both checks always run, so both toasts can appear together.
    ''' </summary>
    Private Function IsValid() As Boolean
        Dim returnBoolean = True
        If String.IsNullOrWhiteSpace(currentDataset.DatasetRef) Then
            returnBoolean = False
            ToastMessage.ShowErrorToast("Validation Error", "Missing Dataset Name")
        End If
        ' The dataset's own entry in DatasetList normally carries its name, so a count of 2 or
        ' more means another entry shares it.
        Dim returnList = (From myList In DatasetList Where myList.DatasetName = currentDataset.DatasetRef).ToList
        If returnList.Count > 1 Then
            returnBoolean = False
            ToastMessage.ShowErrorToast("Validation Error", "Dataset Name Must be Unique")
        End If
        Return returnBoolean
    End Function

    ''' <summary>
    ''' Copies the bound DatasetRef into the selected list entry and rebinds grdDatasets so the
    ''' renamed entry is shown.
    ''' </summary>
    Private Sub txtDatasetRef_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txtDatasetRef.TextChanged
        currentDatasetObj.DatasetName = currentDataset.DatasetRef
        RefreshDatasetsList()
    End Sub

    ''' <summary>
    ''' Clears every grid and the table selection, then sets DataContext so bound inputs show
    ''' currentDataset. When currentDataset is Nothing, the grids stay empty.
    ''' </summary>
    Private Sub ResetDatasetScreen()
        Me.grdParameters.SelectedItem = Nothing
        Me.grdParameters.ItemsSource = Nothing

        Me.grdSelectedFields.SelectedItem = Nothing
        Me.grdSelectedFields.ItemsSource = Nothing

        Me.grdTableFields.SelectedItem = Nothing
        Me.grdTableFields.ItemsSource = Nothing

        cboTable.SelectedItem = Nothing
        DataContext = currentDataset
        If currentDataset IsNot Nothing Then
            If Me.grdSelectedFields.ItemsSource IsNot Nothing Then
                grdSelectedFields.ItemsSource = Nothing
            End If
            Me.grdSelectedFields.ItemsSource = currentDataset.DBFields

            If Me.grdParameters.ItemsSource IsNot Nothing Then
                grdParameters.ItemsSource = Nothing
            End If
            Me.grdParameters.ItemsSource = currentDataset.ParamsList
        End If
    End Sub
    ''' <summary>
    ''' Rebinds the same DatasetList instance, relying on the clear-then-assign step to make the
    ''' grid show changes.
    ''' </summary>
    Private Sub RefreshDatasetsList()
        If grdDatasets.ItemsSource IsNot Nothing Then
            grdDatasets.ItemsSource = Nothing
        End If
        grdDatasets.ItemsSource = DatasetList
    End Sub

#Region "Buttons"

    ''' <summary>
    ''' The empty lists let the add handlers append at once. DatasetRef is still unset, so the new
    ''' list entry starts unnamed and takes its name from txtDatasetRef_TextChanged.
    ''' </summary>
    Private Sub btnNewDataset_Click(sender As Object, e As MouseButtonEventArgs) Handles btnNewDataset.MouseUp, btnNewDataset.MouseDown
        If isClicked(sender, e) Then
            SetScreenEnabled(True)
            currentDataset = New DBIntegrationSvc.CustomDataset
            currentDataset.DBFields = New List(Of String)
            currentDataset.ParamsList = New List(Of DBIntegrationSvc.CustomDataset.Params)
            currentDatasetObj = newDatasetObj(currentDataset.DatasetRef)
            DatasetList.Add(currentDatasetObj)
            ResetDatasetScreen()
            RefreshDatasetsList()
        End If
    End Sub

    ''' <summary>
    ''' Saves synchronously, and only when a dataset is loaded and passes IsValid; on failure the
    ''' success flag and details are handed to ResultDetails.
    ''' </summary>
    Private Sub btnSaveDataset_Click(sender As Object, e As MouseButtonEventArgs) Handles btnSaveDataset.MouseUp, btnSaveDataset.MouseDown
        If isClicked(sender, e) Then
            If currentDataset IsNot Nothing Then
                If IsValid() Then
                    securityData = SecurityClass.GetSecurity()
                    Dim result = DBIntegrationService.SetDataSet(currentDataset, securityData)
                    If result.Success = False Then
                        Dim resultDetails As New ResultDetails(result.Success, result.ResultDetails)
                    Else
                        ToastMessage.ShowToast("Save Result", "Dataset Updated Successful")
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Works on the grid selection, or, when nothing is selected, on the list entry whose name
    ''' matches the current DatasetRef.
    ''' </summary>
    Private Sub btnDelDataset_Click(sender As Object, e As MouseButtonEventArgs) Handles btnDelDataset.MouseUp, btnDelDataset.MouseDown
        If isClicked(sender, e) Then
            Dim selItem = CType(grdDatasets.SelectedItem, datasetObj)
            If selItem Is Nothing Then
                If currentDataset IsNot Nothing Then
                    selItem = (From myList In grdDatasets.Items.Cast(Of Object)() Where myList.DatasetName = currentDataset.DatasetRef Select CType(myList, datasetObj)).FirstOrDefault
                End If
            End If
            ' Neither a selection nor a matching name, so nothing is deleted.
            If selItem Is Nothing Then Exit Sub
            securityData = SecurityClass.GetSecurity()
            ' A fresh copy is fetched by name, so unsaved edits to currentDataset are not part of
            ' this save.
            Dim returnItem = DBIntegrationService.GetDataSet(selItem.DatasetName, securityData)
            Dim returnDataset = returnItem.ResultDataset
            If returnDataset IsNot Nothing Then
                ' The flag is toggled, so the same button restores a deleted dataset; for example
                ' Deleted False becomes True, and True becomes False.
                returnDataset.Deleted = Not returnDataset.Deleted
                securityData = SecurityClass.GetSecurity()
                Dim result = DBIntegrationService.SetDataSet(returnDataset, securityData)
                If result.Success = False Then
                    Dim resultDetails As New ResultDetails(result.Success, result.ResultDetails)
                    Exit Sub
                Else
                    ToastMessage.ShowToast("Deleted Dataset", "Dataset Deleted Successful")
                End If
            End If
            ' Only rebinds the local list; the dataset names are not requested from the service
            ' again here.
            RefreshDatasetsList()
            ResetDatasetScreen()
        End If

    End Sub

#End Region
    ''' <summary>
    ''' Either change of the checkbox reloads the list with the new filter.
    ''' </summary>
    Private Sub chkShowDeleted_Checked(sender As Object, e As RoutedEventArgs) Handles chkShowDeleted.Checked, chkShowDeleted.Unchecked
        PopulateDatasetList()
    End Sub
    ''' <summary>
    ''' The screen stays disabled with the busy indicator shown until
    ''' DBIntegrationService_GetDataSetCompleted delivers the dataset.
    ''' </summary>
    Private Sub grdDatasets_SelectionChanged(sender As Object, e As SelectionChangeEventArgs) Handles grdDatasets.SelectionChanged
        If grdDatasets.SelectedItems IsNot Nothing Then
            currentDatasetObj = CType(grdDatasets.SelectedItem, datasetObj)
            If currentDatasetObj Is Nothing Then Exit Sub
            myBusyIndicator.IsBusy = True
            SetScreenEnabled(False)
            securityData = SecurityClass.GetSecurity()
            DBIntegrationService.GetDataSetAsync(currentDatasetObj.DatasetName, securityData)
        End If
    End Sub

    Private Sub SetScreenEnabled(value As Boolean)
        pnlMainContent.IsEnabled = value
    End Sub
#End Region

    ''' <summary>
    ''' On success the list is replaced wholesale, with IDs 0 to n-1. On error or cancellation the
    ''' old list is kept, and the busy indicator is cleared in every case.
    ''' </summary>
    Private Sub DBIntegrationService_GetDataSetListCompleted(sender As Object, e As DBIntegrationSvc.GetDataSetListCompletedEventArgs) Handles DBIntegrationService.GetDataSetListCompleted
        Dim resultDetails = If(e.Error Is Nothing AndAlso Not e.Cancelled, e.Result, Nothing)
        If resultDetails IsNot Nothing Then
            DatasetList = New List(Of datasetObj)
            AddStringListToDataset(resultDetails.ResultList)
            RefreshDatasetsList()
        End If
        myBusyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' On error or cancellation currentDataset is left unchanged, yet the busy indicator is cleared
    ''' and the screen is re-enabled anyway.
    ''' </summary>
    Private Sub DBIntegrationService_GetDataSetCompleted(sender As Object, e As DBIntegrationSvc.GetDataSetCompletedEventArgs) Handles DBIntegrationService.GetDataSetCompleted
        Dim resultDetails = If(e.Error Is Nothing AndAlso Not e.Cancelled, e.Result, Nothing)
        If resultDetails IsNot Nothing Then

            currentDataset = resultDetails.ResultDataset
            ' When the service returns no dataset, a blank one is created with empty lists and
            ' named after the selected entry, so later edits have lists to work on.
            If currentDataset Is Nothing Then
                currentDataset = New DBIntegrationSvc.CustomDataset
                currentDataset.DBFields = New List(Of String)
                currentDataset.ParamsList = New List(Of DBIntegrationSvc.CustomDataset.Params)
                currentDataset.DatasetRef = currentDatasetObj.DatasetName
            End If
            ' The button label follows the Deleted flag, matching the toggle done in
            ' btnDelDataset_Click.
            If currentDataset.Deleted = True Then
                btnDelDatasetText.Text = "Restore Datatable"

            Else
                btnDelDatasetText.Text = "Delete Datatable"

            End If
            ResetDatasetScreen()
        End If
        myBusyIndicator.IsBusy = False
        SetScreenEnabled(True)
    End Sub

End Class
