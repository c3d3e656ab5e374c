''' <summary>
''' Plain data holder with six settable properties and no logic; value is a nullable Double, so it
''' can be left unset.
''' </summary>
Public Class Condition
    Public Property type As String
    Public Property state As Integer
    Public Property contains As String
    Public Property value As System.Nullable(Of Double)
    Public Property controlA As String
    Public Property controlB As String
End Class
