' Runs a modal dialog that edits a dataset column. The constructor copies the given column into
' currentColumn and binds the form to that copy, so the caller's object stays untouched. The OK
' button, Enter, Cancel and Escape all go through closeScreen, which sets DialogResult to True
' only when the header is not among the names the column may not take.
Imports System.Windows.Controls.Primitives
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.Data.PropertyGrid
Imports Themes
Public Class NewDatasetColumn
    Public currentColumn As FormsManagerServiceConnector.FormsManagerSvc.ColumnHeaderClass
    Dim allColumns As List(Of String)

    ''' <summary>
    ''' The dialog edits a copy of column, which the caller reads back from currentColumn after OK.
    ''' columnNames are the names the column may not take; a system column keeps its name and type.
    ''' </summary>
    Public Sub New(column As FormsManagerServiceConnector.FormsManagerSvc.ColumnHeaderClass, columnNames As List(Of String), isSystemColumn As Boolean)
        InitializeComponent()

        ' The copy is made field by field, so Cancel cannot change the caller's column; a field
        ' added to the class must be added here too.
        currentColumn = New FormsManagerServiceConnector.FormsManagerSvc.ColumnHeaderClass With {
            .ColumnHeader = column.ColumnHeader, .ColumnID = column.ColumnID, .ColumnLength = column.ColumnLength,
            .ColumnType = column.ColumnType, .ColumnVisible = column.ColumnVisible, .IsDeleted = column.IsDeleted,
            .ColumnDefaultValue = column.ColumnDefaultValue}
        allColumns = columnNames

        TxtTitle.Text = If(String.IsNullOrEmpty(column.ColumnHeader), "New Column", "Column " & column.ColumnHeader)
        cboType.ItemsSource = [Enum].GetValues(GetType(FormsManagerServiceConnector.FormsManagerSvc.ColumnTypes))
        txtDatasetName.IsEnabled = Not isSystemColumn
        cboType.IsEnabled = Not isSystemColumn
        DataContext = currentColumn

        AddHandler btnOK.MouseEnter, AddressOf Functions.BlueButton_MouseEnter
        AddHandler btnOK.MouseLeave, AddressOf Functions.BlueButton_MouseLeave
        AddHandler btnCancel.MouseEnter, AddressOf Functions.GreyButton_MouseEnter
        AddHandler btnCancel.MouseLeave, AddressOf Functions.GreyButton_MouseLeave
        AddHandler Me.PreviewKeyDown, AddressOf KeyDownCheck
    End Sub

    ''' <summary>
    ''' This is wired to both MouseDown and MouseUp, so Functions.isClicked is called on each half
    ''' of a press.
    ''' </summary>
    Sub SaveDatasetButton_click(sender As Object, e As RoutedEventArgs) Handles btnOK.MouseDown, btnOK.MouseUp
        If Functions.isClicked(sender, e) Then
            closeScreen(True)
        End If
    End Sub

    Private Sub btnCancelDatasetButton_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles btnCancel.MouseDown, btnCancel.MouseUp
        If Functions.isClicked(sender, e) Then
            closeScreen(False)
        End If
    End Sub

    Private Sub KeyDownCheck(sender As Object, e As Input.KeyEventArgs)
        If e.Key = Input.Key.Return Then
            closeScreen(True)
        End If
        If e.Key = Input.Key.Escape Then
            closeScreen(False)
        End If
    End Sub

    Private Sub closeScreen(result As Boolean)
        ' The name is cleaned before the uniqueness check below, which reads ColumnHeader from the
        ' bound copy, not from the textbox.
        txtDatasetName.Text = cleanValue(txtDatasetName.Text)
        If result Then
            ' This uses List.Contains, which compares case-sensitively. With names {"Age","Name"},
            ' "Age" shows the message and keeps the dialog open, while "age" closes it with True.
            If allColumns.Contains(currentColumn.ColumnHeader) Then
                MessageBox.Show("Column Name must be unique")
            Else
                DialogResult = True
            End If
        Else
            DialogResult = False
        End If
    End Sub
End Class
