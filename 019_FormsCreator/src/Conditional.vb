''' <summary>
''' Holds a BaseControlId and a list of nested Conditions records; the list, each record's value
''' list and its Condition object are all created on construction, so none of them starts as
''' Nothing.
''' </summary>
Public Class Conditional
    Public Class Conditions
        Public Property conditionGroupId As Integer
        Public Property conditionId As Integer
        Public Property controlId As Double
        Public Property action As String
        Public Property goveningControlId As Double
        Public Property value As New List(Of String)
        Public Property condition As New Condition
        Public Property defaultVisibility As String
        Public Property activateIfHidden As Boolean
    End Class
    Public Property BaseControlId As Double
    Public Property MyConditions As New List(Of Conditions)
End Class
