''' <summary>
''' One metadata type offered to a user: the template's id and name, and whether the user has it.
''' </summary>
Public Class UserMetaData
    Public Property Id As Integer
    Public Property Name As String
    Public Property Checked As Boolean
End Class
