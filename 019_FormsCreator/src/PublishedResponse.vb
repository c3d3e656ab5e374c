''' <summary>
''' Holds a status and an eagerly created data object carrying a form id.
''' </summary>
Public Class PublishedResponse

    Public Property status As String
    Public Property data As New PublishData

    Class PublishData
        Public Property formid As Integer
    End Class

End Class
