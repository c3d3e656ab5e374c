Imports System.Windows.Controls.Primitives
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.Data.PropertyGrid
Imports Themes
Public Class NewDatasetColumn
    Public currentColumn As FormsManagerServiceConnector.FormsManagerSvc.ColumnHeaderClass
    Dim allColumns As List(Of String)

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
        ' This also runs on Cancel, so the name field is cleaned either way.
        txtDatasetName.Text = cleanValue(txtDatasetName.Text)
        If result Then
            ' The check reads currentColumn.ColumnHeader, not the textbox, so that must already
            ' hold the entered name. allColumns must be set before OK, or Contains fails on
            ' Nothing.
            If allColumns.Contains(currentColumn.ColumnHeader) Then
                ' DialogResult stays unset here, so the window stays open for another name.
                MessageBox.Show("Column Name must be unique")
            Else
                DialogResult = True
            End If
        Else
            DialogResult = False
        End If
    End Sub
End Class
