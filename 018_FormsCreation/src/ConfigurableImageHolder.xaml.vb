''' <summary>
''' Declares the image holder class with no members of its own.
''' </summary>
Public Class ConfigurableImageHolder
End Class
