' Lets the user give each filled form a new name, then closes the hosting dialog with a result.
' The constructor adds one row per form and binds its name box to that form's FormName, so edits
' go straight into the caller's collection. Save returns True; Cancel returns False only after a
' Yes/No confirmation.
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports System.Windows.Media

Public Class FilledFormNames
    'Structure to store information of each filled form to be stored
    Public SelectedForms As New ObservableCollection(Of SelectedForm)
    Public Sub New(ByVal filledForms As ObservableCollection(Of SelectedForm))
        InitializeComponent()
        ' Keeping the caller's collection rather than a copy means renamed forms are visible to
        ' the caller once the dialog closes.
        Me.SelectedForms = filledForms
        'Generate the list items based on the number of filled forms
        For Each filledForm In SelectedForms
            Dim filledFormNameItem As New FormNamingItem
            filledFormNameItem.OriginalNameTextBlock.Text = filledForm.OriginalName
            ' The binding path resolves against the DataContext set next, and TwoWay writes typed
            ' text back into that form's FormName.
            filledFormNameItem.SpecifiedNameTextBlock.SetBinding(TextBox.TextProperty, New System.Windows.Data.Binding("FormName") With {.Mode = System.Windows.Data.BindingMode.TwoWay})
            filledFormNameItem.DataContext = filledForm
            FormStackPanel.Children.Add(filledFormNameItem)
        Next
    End Sub

    ''' <summary>
    ''' Hover lightens the Save border; leaving restores its base blue.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles SaveButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles SaveButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    Private Sub SaveButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SaveButton.MouseLeftButtonUp
        ' Both Save and Cancel assume this control sits directly in a Window, because they cast
        ' Parent to Window; setting DialogResult closes that window.
        CType(Parent, Window).DialogResult = True
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles CancelUerButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(System.Windows.Media.Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles CancelUerButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(System.Windows.Media.Colors.Gray)
    End Sub

    Private Sub CancelUerButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles CancelUerButton.MouseDown
        Dim result = MsgBox("Do you want to exit without saving any forms", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Adding Forms")
        ' Answering No does nothing, so the dialog stays open with the edits intact.
        If result = MsgBoxResult.Yes Then
            CType(Parent, Window).DialogResult = False
        End If
    End Sub
End Class
