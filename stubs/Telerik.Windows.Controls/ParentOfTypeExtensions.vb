' Stand-in for Telerik UI for WPF: walks up the visual tree.
Imports System.Runtime.CompilerServices

Namespace Telerik.Windows.Controls

    Public Module ParentOfTypeExtensions

        ''' <summary>The nearest visual ancestor of the given type, or Nothing.</summary>
        <Extension>
        Public Function GetVisualParent(Of T As Class)(element As DependencyObject) As T
            Dim current = If(element Is Nothing, Nothing, GetParent(element))
            While current IsNot Nothing
                Dim found = TryCast(current, T)
                If found IsNot Nothing Then Return found
                current = GetParent(current)
            End While
            Return Nothing
        End Function

        Private Function GetParent(element As DependencyObject) As DependencyObject
            If TypeOf element Is Visual OrElse TypeOf element Is Media3D.Visual3D Then
                Dim parent = VisualTreeHelper.GetParent(element)
                If parent IsNot Nothing Then Return parent
            End If
            Dim fe = TryCast(element, FrameworkElement)
            If fe IsNot Nothing Then Return fe.Parent
            Dim fce = TryCast(element, FrameworkContentElement)
            If fce IsNot Nothing Then Return fce.Parent
            Return Nothing
        End Function
    End Module

End Namespace
