''' <summary>
''' File-quality part of a document upload reply (UploadResponse.UploadData.filequality).
''' </summary>
Public Class FileQualityModel
End Class
