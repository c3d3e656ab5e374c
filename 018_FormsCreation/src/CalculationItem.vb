''' <summary>
''' Plain data holders made of auto-properties; CalculationItem alone computes two read-only values,
''' a letter label from Index and a rounding flag from RoundedToo.
''' </summary>
Public Class MySpecialDictionary
    Public Property Id As Integer
    Public Property Key As String
    Public Property Value As New List(Of MyDictionary)
End Class
Public Class RuleItems
    Public Property Index As Integer
    Public Property Rule As Integer

End Class
Public Class CurrencyType
    Public Property Index As Integer
    Public Property Currency As String
End Class
Public Class CalculationItem
    Public Property Index As Integer
    Public ReadOnly Property Id() As String
        Get
            ' Adds 65 to Index as a character code, so Index 0 gives "A" and 1 gives "B"; Index 26
            ' already passes "Z".
            Return Chr(Index + 65)
        End Get
    End Property
    Public Property MyCalculation As String
    Public ReadOnly Property IsRounded() As Boolean
        Get
            ' Only -1 means not rounded; every other value, including 0, counts as rounded.
            If RoundedToo = -1 Then Return False Else Return True
        End Get
    End Property
    Public Property RoundedToo As Integer
    Public Property IsDateCalc As Boolean
    Public Property IsTimeCalc As Boolean
    Public Property Output As String
End Class

Public Class DateTimeCalcItem
    Public Property Param() As String
    Public Property [Date] As DateTime
    Public Property Time As TimeSpan
    Public Property Value As Double
    Public Property DisplayString As String

End Class
