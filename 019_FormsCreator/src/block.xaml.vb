Imports System.Windows.Controls
''' <summary>
''' Plain block element with only an ElementId: it has no remove button and no property panel.
''' </summary>
Public Class block
    Public Property ElementId As Integer


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class
