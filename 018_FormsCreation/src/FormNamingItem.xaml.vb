' Declares the form naming control's class with no added behaviour.
Imports System.Windows.Controls
Public Class FormNamingItem

End Class
