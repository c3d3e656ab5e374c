' Declares the ImageEditor class, which adds no code of its own.
Imports System.Runtime.CompilerServices

Imports Telerik.Windows
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Media.Imaging
Imports Telerik.Windows.Media.Imaging.Tools

Public Class ImageEditor

End Class
