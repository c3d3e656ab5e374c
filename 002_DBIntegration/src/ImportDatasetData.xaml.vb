' A dialog that asks the integration service for the available dataset names, lists them in a
' grid, and loads a preview of whichever dataset the user double-clicks. The constructor fills
' DatasetList and binds it. A double-click then fills currentDatasetData and the index-column
' combo. Import reshapes that table in place before closing with a true result. Callers read
' currentDatasetData and selectedDatasetName once the dialog returns true. Import does nothing
' until a dataset has been loaded.
Imports DBIntegration.DBIntegrationSvc.StructureMap
Imports DBIntegration.DBIntegrationSvc
Imports Telerik.Windows.Controls
Partial Public Class ImportDatasetData


     Public Property DatasetList As New List(Of datasetObj)
    Private securityData As New DBIntegrationSvc.SecurityClass

    Public Class datasetObj
        Public Property DatasetID As Integer
        Public Property DatasetName As String
    End Class

    Private Function newDatasetObj(ByVal name As String)
        Dim newDS As New datasetObj
        ' The ID is the list count before the add, so entries are numbered 0, 1, 2 in the order
        ' they are added.
        newDS.DatasetID = DatasetList.Count
        newDS.DatasetName = name
        Return newDS
    End Function

    Private Sub AddStringListToDataset(ByVal stringList As List(Of String))
        For Each entry In stringList
            DatasetList.Add(newDatasetObj(entry))
        Next
    End Sub
    Private Property currentDatasetObj As datasetObj
    Public Property currentDatasetData As DataTable
    Public Property selectedDatasetName As String
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AddHandler btnImport.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler btnImport.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave

        AddHandler btnCancel.MouseEnter, AddressOf Themes.Functions.GreyButton_MouseEnter
        AddHandler btnCancel.MouseLeave, AddressOf Themes.Functions.GreyButton_MouseLeave

        securityData = Global.DBIntegration.SecurityClass.GetSecurity

        ' When endpointURL equals this address the service is not called and the grid stays empty.
        If endpointURL <> "http://noAddress.com" Then

            Try
                Dim dsList As DBIntegrationSvc.ReturnResult_StringList = IntegrationService.GetDataSetList(False, securityData)

                ' The list is replaced rather than appended to, so IDs start again from 0.
                DatasetList = New List(Of datasetObj)

                AddStringListToDataset(dsList.ResultList)

                RefreshDatasetsList()

            Catch ex As Exception
                Themes.ToastMessage.ShowErrorToast("An Error Occured Loading Data", ex.Message)

            End Try
        End If

    End Sub

    Private Sub RefreshDatasetsList()

        ' Clearing ItemsSource first makes the grid rebind even when the same list instance is
        ' assigned again.
        If Me.grdDatasets.ItemsSource IsNot Nothing Then
            Me.grdDatasets.ItemsSource = Nothing
        End If

        Me.grdDatasets.ItemsSource = DatasetList
    End Sub

    Private Sub grdDatasets_MouseDoubleClick(sender As Object, e As Input.MouseButtonEventArgs) Handles grdDatasets.MouseDoubleClick

        If grdDatasets.SelectedItem IsNot Nothing Then
            Me.currentDatasetObj = grdDatasets.SelectedItem
            ' Spaces become underscores, so "Sales Data" gives "Sales_Data". The service call
            ' below still receives the original name.
            selectedDatasetName = Me.currentDatasetObj.DatasetName.Replace(" ", "_")
            securityData = Global.DBIntegration.SecurityClass.GetSecurity

            Try
                Dim dsResult As ReturnResult_DataTable = IntegrationService.GetDataSetData(currentDatasetObj.DatasetName, securityData)
                If dsResult.Success Then

                    currentDatasetData = dsResult.ResultDataset

                    Me.grdDatasetData.ItemsSource = currentDatasetData

                    Dim itemsList As New List(Of String)
                    ' "None" takes combo index 0, so combo index n stands for table column n-1,
                    ' which is the mapping Import relies on.
                    itemsList.Add("None")
                    For Each dc As DataColumn In currentDatasetData.Columns
                        itemsList.Add(dc.ColumnName)
                    Next
                    Me.cboIndexColumn.ItemsSource = itemsList
                    Me.cboIndexColumn.SelectedIndex = 0
                Else
                    Dim resultdet As New ResultDetails(dsResult.Success, dsResult.ResultDetails)
                End If
            Catch ex As Exception
                Themes.ToastMessage.ShowErrorToast("Error Getting Data", ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Both MouseDown and MouseUp are routed here, and Themes.Functions.isClicked decides which of
    ''' them counts as a click.
    ''' </summary>
    Private Sub btnImport_Click(sender As Object, e As Input.MouseButtonEventArgs) Handles btnImport.MouseDown, btnImport.MouseUp
        If Themes.Functions.isClicked(sender, e) Then
            If currentDatasetData Is Nothing Then
                Exit Sub
            End If

            ' With combo index 2, column 1 (the second column) is renamed Stro_Row_ID. With index
            ' 0, a new Double column is added and later numbered from 1 in the loop below.
            If Me.cboIndexColumn.SelectedIndex > 0 Then
                currentDatasetData.Columns(Me.cboIndexColumn.SelectedIndex - 1).ColumnName = "Stro_Row_ID"
            Else
                currentDatasetData.Columns.Add("Stro_Row_ID", GetType(Double))
            End If

            ' These columns are added to the loaded table itself, which is the same object callers
            ' read after the dialog closes.
            currentDatasetData.Columns.Add("Stro_UpdatedDate", GetType(DateTime))
            currentDatasetData.Columns.Add("Stro_RowDeleted", GetType(Boolean))
            Dim rowID As Integer = 1

            For Each row As DataRow In currentDatasetData.Rows
                ' Every row is marked as not deleted and stamped with the current local time.
                row("Stro_RowDeleted") = 0
                row("Stro_UpdatedDate") = Now

                If Me.cboIndexColumn.SelectedIndex = 0 Then
                    row("Stro_Row_ID") = rowID
                    rowID += 1
                End If
            Next

            ' Setting DialogResult closes the dialog, and the caller receives true.
            DialogResult = True
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As Input.MouseButtonEventArgs) Handles btnCancel.MouseDown, btnCancel.MouseUp
        If Themes.Functions.isClicked(sender, e) Then
            ' Cancel closes the dialog with false and leaves any loaded table unmodified.
            DialogResult = False
        End If
    End Sub
End Class
