Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media.Animation
Imports DocumentUpload
Imports FormsCreator.Communication
Imports FormsCreatorServiceConnector
Imports Telerik.Windows.Controls
Imports FormsCreator.Data.Database
Imports DocumentUploadConnector

''' <summary>
''' A window holding only a progress bar. Callers set ElementId; nothing here reads it.
''' </summary>
Public Class GroupsContextMenu
    Property ElementId As Integer
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class
