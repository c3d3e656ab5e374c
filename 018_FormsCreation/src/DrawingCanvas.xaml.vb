''' <summary>
''' Code-behind class for the drawing canvas; it declares no members.
''' </summary>
Public Class DrawingCanvas

End Class
