' When the name box gains focus, selects the list box entry that contains this condition set.
Imports System.Windows.Controls
Imports System.Windows
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.Data
Partial Public Class ConditionSet
    Inherits System.Windows.Controls.UserControl

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub TextBoxName_GotFocus(sender As Object, e As RoutedEventArgs) Handles TextBoxName.GotFocus
        Dim Parent As Object = Me
        Dim ParentItem As RadListBoxItem = Nothing
        ' Walks up the late-bound Parent chain until it reaches a RadListBox. The last
        ' RadListBoxItem passed on the way is the one directly under that list box.
        Do
            Parent = Parent.Parent
            If TypeOf Parent Is RadListBoxItem Then
                ParentItem = Parent
            End If
        Loop Until TypeOf Parent Is RadListBox
        CType(Parent, RadListBox).SelectedItem = ParentItem
    End Sub

End Class
