' Code-behind for a WPF properties panel that keeps its label text in MyLabel, bound two-way to
' LabelTextBox and announced through PropertyChanged. SetAsDefault and SetAsLanguage switch which
' editors are usable. A row-count spinner keeps one text box per row in RowsStackPanel, and
' conditional-logic events control whether ShowByDefaultCheckBox can be used.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls

Public Class CalculatorProperties
    Implements INotifyPropertyChanged

    Private _myLabel As String

    Property MyLabel As String
        Get
            Return _myLabel
        End Get
        Set(ByVal value As String)
            _myLabel = value
            RaisePropertyChanged("MyLabel")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Sub SetAsDefault()
        ' Disabling the whole panel also disables every editor inside it.
        IsEnabled = False
    End Sub

    Sub SetAsLanguage()
        ' Re-enables the panel first, then switches off selected editors one by one.
        IsEnabled = True
        SecurityCheckBox.IsEnabled = False
        RequiredCheckBox.IsEnabled = False
        MyTooltip.ToolTipCheckBox.IsEnabled = False
        MyConditionalLogic.IsEnabled = False
        OperatorComboBox.IsEnabled = False
        RowsNumericUpDown.IsEnabled = False
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' The source is Me, so no DataContext is needed, and MyLabel updates on every keystroke.
        LabelTextBox.SetBinding(TextBox.TextProperty, New Binding("MyLabel") With {.Source = Me, .Mode = BindingMode.TwoWay, .UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged})

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub RowsNumericUpDown_ValueChanged(sender As Object, e As Telerik.Windows.Controls.RadRangeBaseValueChangedEventArgs) Handles RowsNumericUpDown.ValueChanged
        ' The handler can run before RowsStackPanel has been assigned, and this check skips that
        ' call.
        If RowsStackPanel IsNot Nothing Then
            If RowsStackPanel.Children.Count > RowsNumericUpDown.Value Then
                ' Removes the last child on each pass: with 5 children and Value 3, passes i=5 and
                ' i=4 leave 3.
                For i = RowsStackPanel.Children.Count To RowsNumericUpDown.Value + 1 Step -1
                    RowsStackPanel.Children.RemoveAt(RowsStackPanel.Children.Count - 1)
                Next
            Else : For i = RowsStackPanel.Children.Count To RowsNumericUpDown.Value - 1
                    ' With 2 children and Value 4, passes i=2 and i=3 add two boxes.
                    RowsStackPanel.Children.Add(New TextBox With {.Text = "Row Name", .Margin = New Thickness(5)})
                Next
            End If
        End If
    End Sub

    Private Sub MyConditionalLogic_OnUnCheckHideControl(sender As Object, e As EventArgs)
        ' Clears the box before locking it, so it can't stay checked while disabled.
        ShowByDefaultCheckBox.IsChecked = False
        ShowByDefaultCheckBox.IsEnabled = False
    End Sub

    Private Sub MyConditionalLogic_OnCheckShowControl(sender As Object, e As EventArgs)
        ShowByDefaultCheckBox.IsEnabled = True
    End Sub
End Class
