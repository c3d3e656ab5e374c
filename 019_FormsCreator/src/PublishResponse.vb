''' <summary>
''' Holds a publish reply as two strings: a status and a result.
''' </summary>
Public Class PublishResponse

    Public Property status As String
    Public Property result As String

End Class
