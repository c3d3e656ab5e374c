''' <summary>
''' Interaction logic for VerticalGridRow.xaml
''' </summary>
Public Class VerticalGridRow
    Public Property ID As Double
    Public Property RowNum As Integer
    Public Property ColumnNum As Integer
    Public Property Type As ItemClass.Type
    ''' <summary>
    ''' Starts as an empty list, never Nothing, so callers can add directly.
    ''' </summary>
    Public Property DefaultValues As New List(Of String)

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
