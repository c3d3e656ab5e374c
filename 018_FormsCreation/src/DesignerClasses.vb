' Data holders, one pairing a row name with a RadTabItem and one pairing a column name with a type
' string.
Imports Telerik.Windows.Controls

Public Class RowItem
    Public Property RowName() As String
    Public Property Tab() As RadTabItem
End Class

Public Class ColumnItem
    Public Property ColumnName() As String
    Public Property Type() As String
End Class
