' Stand-in for the MruManager of the DrawTools sample's Utilities library (not served), which
' FormsCreation's AdvancedDrawingField uses: a most-recently-used list of file names.

''' <summary>
''' Most-recently-used file names, newest first, at most MaxFiles of them.
''' </summary>
Public Class MruManager
    Public Const MaxFiles As Integer = 10

    Private ReadOnly _files As New List(Of String)

    ''' <summary>Puts fileName first, dropping an earlier entry of the same name.</summary>
    Public Sub Add(ByVal fileName As String)
        If String.IsNullOrEmpty(fileName) Then Return
        Delete(fileName)
        _files.Insert(0, fileName)
        If _files.Count > MaxFiles Then _files.RemoveAt(_files.Count - 1)
    End Sub

    ''' <summary>Drops fileName from the list (names compare without case).</summary>
    Public Sub Delete(ByVal fileName As String)
        _files.RemoveAll(Function(f) String.Equals(f, fileName, StringComparison.OrdinalIgnoreCase))
    End Sub
End Class

''' <summary>The file picked from the recent list.</summary>
Public Class MruFileOpenEventArgs
    Inherits EventArgs

    Public Sub New(ByVal fileName As String)
        Me.FileName = fileName
    End Sub

    Public ReadOnly Property FileName As String
End Class
