''' <summary>
''' Holds a condition tree tied to a control: Conditions joins its Condition entries under one
''' And/Or operator, and each Condition may hold its own Conditions, so groups nest.
''' </summary>
Public Class ConditionGroup
    Public Property ConditionGroupdId As Integer
    Public Property MyConditions As New Conditions
    Public Property Action As String
    Public Property ControlId As Double


    Class Conditions


        Public Enum Opera
            CondAnd
            CondOr
        End Enum

        Property [operator] As Opera
        Property conditions As New List(Of Condition)

        Class Condition
            Public Property conditionId As Integer?
            ''' <summary>
            ''' Starts as Nothing, unlike the outer lists, so nesting stops at a condition until
            ''' this is set.
            ''' </summary>
            Public Property MyConditions As Conditions
        End Class

    End Class


End Class
