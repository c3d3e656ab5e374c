' Acts as a removable row in a Telerik list box, and keeps the shared Globals.IsLabelChanged flag
' current: loading clears it and any edit to Label sets it.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Public Class AdditionalPhotoControl
    Public Property ElementId As Integer

    Dim _sp As Telerik.Windows.Controls.RadListBox
    Public Sub New(sp As Telerik.Windows.Controls.RadListBox)
        InitializeComponent()
        _sp = sp
    End Sub
    Public Property ForLanguages As Boolean
    Private Sub removeLabel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles RemoveLabel.MouseDown
        ' Removes Parent rather than Me, so it relies on the list box holding this control's
        ' parent container as the item.
        _sp.Items.Remove(Parent)
    End Sub

    Private Sub AdditionalPhotoControl_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Globals.IsLabelChanged = False
    End Sub

    Private Sub Label_TextChanged(sender As Object, e As TextChangedEventArgs) Handles Label.TextChanged
        Globals.IsLabelChanged = True
    End Sub
End Class
