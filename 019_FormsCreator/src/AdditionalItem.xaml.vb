Imports System.Windows.Controls

''' <summary>
''' The code-behind only loads the XAML layout and holds no logic.
''' </summary>
Public Class AdditionalItem
    Inherits UserControl

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub


End Class
