Imports Telerik.Windows.Controls

''' <summary>
''' One condition of a custom status rule: a form field (StatusControl), an operator and either a
''' value or, for choice fields, one of the field's options. Edits go straight into the field's
''' StatusCondition, which ManageStatus saves.
''' </summary>
Public Class StatusItem

    Public Property StatusControl As StatusControl

    Public Sub New(control As StatusControl)
        InitializeComponent()
        StatusControl = control
        NameTextBlock.Text = control.Name
        NameTextBlock.ToolTip = control.Name
        Dim isChoice = control.MyType = StatusControl.Type.Radio OrElse control.MyType = StatusControl.Type.Check OrElse control.MyType = StatusControl.Type.DropDown
        SelectionBox.Visibility = If(isChoice, Visibility.Visible, Visibility.Collapsed)
        ValueInput.Visibility = If(isChoice, Visibility.Collapsed, Visibility.Visible)
        SelectionBox.ItemsSource = control.SelectionList
        SelectionBox.SelectedItem = control.Condition.SelectedItem
        ValueInput.Value = control.Condition.Value
        If String.IsNullOrEmpty(control.Condition.Type) Then control.Condition.Type = "="
    End Sub

    Private Sub OperatorBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles OperatorBox.SelectionChanged
        If StatusControl IsNot Nothing AndAlso OperatorBox.SelectedItem IsNot Nothing Then
            StatusControl.Condition.Type = CType(OperatorBox.SelectedItem, ComboBoxItem).Content.ToString()
        End If
    End Sub

    Private Sub ValueInput_ValueChanged(sender As Object, e As RadRangeBaseValueChangedEventArgs) Handles ValueInput.ValueChanged
        If StatusControl IsNot Nothing Then StatusControl.Condition.Value = ValueInput.Value
    End Sub

    Private Sub SelectionBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles SelectionBox.SelectionChanged
        If StatusControl IsNot Nothing Then StatusControl.Condition.SelectedItem = CStr(SelectionBox.SelectedItem)
    End Sub

End Class
