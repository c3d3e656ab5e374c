''' <summary>
''' Tells page navigation which step to take through a list.
''' </summary>
Public Enum PageIncreaseDecrease As Integer
    Decrease = 0
    Increase = 1
    SkipToStart = 2
    SkipToEnd = 3
End Enum
