''' <summary>
''' Plain data holder for a choice: a label, an integer order and a type string.
''' </summary>
Public Class ChoicesClass
    Public Property label As String
    Public Property order As Integer
    Public Property type As String
End Class
