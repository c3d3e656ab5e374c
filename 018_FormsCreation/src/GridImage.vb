''' <summary>
''' Holds an ImageList with its tag, row and column text, and JSON payload.
''' </summary>
Public Class GridImage
    Public Property MyImage As ImageList = New ImageList
    Public Property MyTag As String
    Public Property Row As String
    Public Property Column As String
    Public Property FilledJson As String
End Class
