Imports System.Windows
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Microsoft.VisualBasic.FileIO

Public Class ImportDataset

    Dim fileData As New DataTable
    Dim fullFileName As String
    Dim columnNameList As New List(Of String)

    Public currentDataTableDetails As DataTableDetailsClass
    Public myDatatable As New DataTable
    Dim highestID As Integer


    Public Sub New(ByRef newDS As DataTableDetailsClass)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        currentDataTableDetails = newDS

        If (Not newDS.DataTableData Is Nothing) Then
            ' FirstOrDefault yields 0 when the dataset has no rows, so generated IDs then start at
            ' 1.
            Me.highestID = newDS.DataTableData.OrderByDescending(Function(myList) myList.RowID).Select(Function(myList) myList.RowID).FirstOrDefault
        Else
            highestID = 0
        End If

    End Sub

    Private Sub BrowseforFile() Handles BrowseButton.MouseLeftButtonUp
        ' Browse for CSV file and populate Filepath Variable
        Dim OpenFileDialog As New System.Windows.Forms.OpenFileDialog
        OpenFileDialog.Filter = "CSV file (*.csv)|*.csv"
        OpenFileDialog.FilterIndex = 1
        If Not OpenFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
            fullFileName = OpenFileDialog.FileName
        Else
            'If explorer is cancelled then exit the procedure
            Exit Sub
        End If

        'If no filename then exit function
        If fullFileName = "" Then
            Exit Sub
        Else
            FilenameBox.Text = fullFileName
            ReadCSV()
            MatchColumns()
        End If

    End Sub
    Private Sub ReadCSV()
        'This function reads the CSV file using the Textfield Parser to account for commas that may be present
        'in the CSV file within quotes

        Using MyReader As New TextFieldParser(fullFileName)
            MyReader.TextFieldType = FieldType.Delimited
            MyReader.SetDelimiters(",")
            Dim currentRow As String()

            Dim isFirstRow As Boolean = True

            ' Cleared on every read, because toggling the header checkbox re-reads the same file
            ' from scratch.
            fileData = New DataTable()
            columnNameList = New List(Of String)

            'Loop through all fields in the files. 
            'If any lines are corrupt, report an error and continue.
            While Not MyReader.EndOfData
                Try
                    currentRow = MyReader.ReadFields()
                    Dim i As Integer
                    If (isFirstRow) Then
                        'Add an extra column name to the Stro_Row_ID and cycle through the columns in the row and create a column header
                        fileData.Columns.Add(New DataColumn("Auto Generate", GetType(String)))
                        columnNameList.Add("Auto Generate")

                        ' A header name repeated in the file, or equal to "Auto Generate", makes
                        ' Columns.Add throw; the general catch below then stops reading.
                        For i = 0 To currentRow.Count - 1
                            Dim columnName As String = ""
                            If chkHeaderRow.IsChecked Then
                                columnName = currentRow(i)
                            Else
                                ' Without headers the names run Column_1, Column_2, … matching
                                ' file positions 0, 1, ….
                                columnName = ("Column_" & i + 1)
                            End If
                            fileData.Columns.Add(New DataColumn(columnName, GetType(String)))
                            columnNameList.Add(columnName)
                        Next
                    End If
                    ' The first row becomes data only when the header checkbox is cleared.
                    If (chkHeaderRow.IsChecked = False And (isFirstRow = True)) Or (isFirstRow = False) Then
                        'add the row
                        Dim newRow As DataRow
                        newRow = fileData.Rows.Add

                        ' ItemArray fills from position 0, so each field sits one place left of
                        ' the column named for it and the last column stays empty. A row with two
                        ' or more fields beyond the first row's count throws and ends reading.
                        newRow.ItemArray = currentRow.ToArray
                    End If
                    isFirstRow = False

                Catch ex As MalformedLineException
                    ' A malformed line fails before isFirstRow is cleared, so if it is the first
                    ' line, the next good line becomes the header row.
                    System.Windows.Forms.MessageBox.Show("Line " & ex.Message & "Is Not valid And will be skipped.")

                Catch ex As Exception
                    ' Any other error stops reading; rows read so far are kept.
                    System.Windows.Forms.MessageBox.Show("An Error Occured:  " & ex.Message)
                    Exit While
                End Try
            End While

        End Using

    End Sub

    Private Sub MatchColumns()
        'This procedure is called once the file is opened and the columns are loaded into the filedata and columnNameList

        ColumnStack.Children.Clear()
        For Each col As ColumnHeaderClass In currentDataTableDetails.DataTableHeaders

            'Ignore Updated Date and Deleted columns
            If col.ColumnHeader = "Stro_UpdatedDate" Or col.ColumnHeader = "Stro_RowDeleted" Then
                Continue For
            End If

            Dim colAssign As New ColumnAssign(col.ColumnHeader, columnNameList)
            AddHandler colAssign.AssignedColumnChanged, AddressOf ColChanged
            ColumnStack.Children.Add(colAssign)

        Next

        grdDatasetData.ItemsSource = myDatatable
        AppendOrReplaceStack.Visibility = Visibility.Visible
        NoteText.Visibility = Visibility.Visible

    End Sub
    Private Sub ColChanged(ByVal datasetColumn As String, ByVal fileColumn As String)
        updateDataset()
    End Sub
    ''' <summary>
    ''' Rebuilt in full on each mapping or append/replace change; rowID is local, so repeated
    ''' previews do not keep raising the IDs.
    ''' </summary>
    Private Sub updateDataset()
        'Run thru columns and create columns in datatable
        myDatatable = New DataTable
        For Each c As ColumnAssign In ColumnStack.Children
            myDatatable.Columns.Add(c.columnName)
        Next

        'start at highest iD or 0 if replacing
        Dim rowID As Integer = highestID
        ' rdoAppend is checked in XAML and its Checked event can fire while the window is still
        ' loading, before rdoReplace exists.
        If Not rdoReplace Is Nothing Then
            If rdoReplace.IsChecked Then
                ' Example: existing highest ID 40 and three rows give 41, 42, 43 on append, 1, 2,
                ' 3 on replace.
                rowID = 0
            End If
        End If

        'Run thru rows in Filedata, create new row in dataset datatable and fill in 
        'Generate Stro_Row_ID if that option is selected. If not, match column to source
        For Each rowData As DataRow In fileData.Rows
            Dim newRow As DataRow = myDatatable.NewRow

            For Each c As ColumnAssign In ColumnStack.Children
                ' Columns left unassigned stay DBNull.
                If c.cboSelectedColumn.SelectedIndex > -1 Then
                    If c.cboSelectedColumn.SelectedIndex = 0 Then
                        'If the index of the column is 0 (Should be the "Auto Generate" column used to populate the Stro_Row_ID
                        'Generate a new Stro_Row_ID and add it to the dataset
                        rowID = rowID + 1
                        newRow(c.columnName) = rowID
                    Else
                        ' List entry k names file field k-1, which the shift in ReadCSV places at
                        ' position k-1.
                        newRow(c.columnName) = rowData(c.cboSelectedColumn.SelectedIndex - 1)
                    End If

                End If

            Next
            myDatatable.Rows.Add(newRow)
        Next
        grdDatasetData.ItemsSource = myDatatable

    End Sub

    Private Sub Save() Handles SaveButton.MouseLeftButtonUp
        'On save check to make sure that the Stro_Row_ID has been populated, else throw error and cease saving
        For Each c As ColumnAssign In ColumnStack.Children
            If c.columnName = "Stro_Row_ID" Then

                ' Only the row ID must be assigned; other columns may stay empty.
                If c.cboSelectedColumn.SelectedIndex = -1 Then
                    System.Windows.Forms.MessageBox.Show("No Assigned Stro_Row_ID")
                    Exit Sub
                End If
            End If
        Next

        Me.DialogResult = True
    End Sub

    Private Sub CancelButton_Click() Handles CancelButton.MouseLeftButtonUp
        Me.DialogResult = False
    End Sub

    Private Sub chkHeaderRow_Unchecked(sender As Object, e As RoutedEventArgs) Handles chkHeaderRow.Unchecked, chkHeaderRow.Checked
        'If the header row status is switched then it is necessary to re-read the CSV file content. Update the columnAssign controls with their new 
        'values when this is done.
        If Not String.IsNullOrWhiteSpace(fullFileName) Then
            ReadCSV()

            For Each col As ColumnAssign In ColumnStack.Children
                col.UpdateList(columnNameList)
            Next
        End If
    End Sub

    Private Function FindColumnInRow(ByVal columnName As String, ByRef rowData As RowClass) As ColumnClass
        Return rowData.ColumnData.Where(Function(myList) myList.ColumnName = columnName).FirstOrDefault
    End Function

    Private Sub rdoReplace_Unchecked(sender As Object, e As RoutedEventArgs) Handles rdoReplace.Checked, rdoAppend.Checked
        updateDataset()
    End Sub
End Class
