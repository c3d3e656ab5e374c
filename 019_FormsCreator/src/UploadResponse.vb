''' <summary>
''' Holds an upload status plus eagerly created data with an upload id and file quality.
''' </summary>
Public Class UploadResponse

    Public Property status As String
    Public Property data As New UploadData

    Class UploadData
        Public Property uploadid As Integer
        Public Property filequality As FileQualityModel
    End Class

End Class
