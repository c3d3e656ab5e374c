''' <summary>
''' Holds a status rule: item ID, rule type, optional numeric value and selected option.
''' </summary>
Public Class StatusCondition

    Public Property ItemId As String
    Public Property Type As String
    Public Property Value As Double?
    Public Property SelectedItem As String

End Class
