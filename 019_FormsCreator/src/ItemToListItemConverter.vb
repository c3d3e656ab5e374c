' A Telerik drag-drop data converter that lists Button and RadListBoxItem full type names as the
' formats it offers for dragged data.
Imports System.Collections
Imports System.Windows.Forms
Imports Telerik.Windows.Controls
Imports Telerik.Windows.DragDrop.Behaviors

Public Class ItemToListItemConverter
    Inherits DataConverter

    Public Overrides Function GetConvertToFormats() As String()
        Return New String() {GetType(System.Windows.Controls.Button).FullName, GetType(RadListBoxItem).FullName}
    End Function

    Public Overrides Function ConvertTo(data As Object, format As String) As Object
        ' Reads the payload stored under the Button format and casts it to a sequence; CType
        ' throws if that object is not IEnumerable.
        Dim item = CType(DataObjectHelper.GetData(data, GetType(System.Windows.Controls.Button), False), IEnumerable)

        If item IsNot Nothing Then
        End If

        Return Nothing
    End Function
End Class
