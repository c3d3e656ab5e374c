' Shows column headers in ItemsBox and, when RemoveBorder is clicked, removes itself from the
' StackPanel passed to its constructor.
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports System.Windows

Public Class ColumnSearchItem
    Dim _stackPanel As StackPanel

    Public Sub New(ByVal columns As List(Of ColumnHeaderClass), ByVal stackPanel As StackPanel)
        InitializeComponent()
        _stackPanel = stackPanel
        ItemsBox.ItemsSource = columns
        ' Each column is shown by its ColumnHeader property text.
        ItemsBox.DisplayMemberPath = "ColumnHeader"
    End Sub

    Private Sub RemoveBorder_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles RemoveBorder.MouseLeftButtonUp
        ' If this control is not among the panel's children, nothing is removed.
        _stackPanel.Children.Remove(Me)
    End Sub

End Class
