' Property panel for a currency field in a form builder. The label text box is bound two-way to
' MyLabel, whose setter raises PropertyChanged so bound views refresh. SetAsDefault locks the
' whole panel, while SetAsLanguage unlocks it but disables the listed settings. Checkbox handlers
' keep dependent settings consistent: metadata forces read-only, user currency selection locks the
' currency combo, and the decimal places count rebuilds the default value mask.
Imports System.ComponentModel
Imports System.Windows

Public Class CurrencyProperties
    Implements INotifyPropertyChanged

    Public Sub New()
        InitializeComponent()
        ' Using the panel itself as the source with a PropertyChanged trigger pushes each
        ' keystroke into MyLabel instead of waiting for focus loss.
        LabelTextBox.SetBinding(TextBox.TextProperty, New Binding("MyLabel") With {.Source = Me, .Mode = BindingMode.TwoWay, .UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged})
    End Sub

    Private _myLabel As String

#Region "Functions that must be copied from control to control"
    Public Property MyLabel() As String
        Get
            Return _myLabel
        End Get
        Set(ValueType As String)
            _myLabel = ValueType
            ' The name must match the "MyLabel" path bound in the constructor, or the text box
            ' will not refresh when the label is set from code.
            RaisePropertyChanged("MyLabel")
        End Set
    End Property

    ' This code should be copied with the corresponding page in FormBuilder.xaml.vb
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ' Must be copied back into the corresponding Control file
    Public Sub SetAsDefault()
        ' Disabling the root element also disables every child control, so nothing in the panel
        ' can be edited.
        Me.IsEnabled = False

    End Sub

    ' Must be copied back into the corresponding Control file
    Public Sub SetAsLanguage()
        ' The panel is enabled first, then the settings below are switched off, leaving controls
        ' such as the label text box editable.
        Me.IsEnabled = True

        SecurityCheckBox.IsEnabled = False
        RequiredCheckBox.IsEnabled = False
        ShowGridRowCheckbox.IsEnabled = False
        MyTooltip.ToolTipCheckBox.IsEnabled = False
        MyConditionalLogic.IsEnabled = False
        CurrencyCombo.IsEnabled = False
        DecimalNumericUpDown.IsEnabled = False
        DefaultTextBox.IsEnabled = False
        IsReadOnlyCheckBox.IsEnabled = False
    End Sub
#End Region

    Private Sub DecimalNumericUpDown_ValueChanged(sender As Object, e As Telerik.Windows.Controls.RadRangeBaseValueChangedEventArgs) Handles DecimalNumericUpDown.ValueChanged
        Dim Places As String = DecimalNumericUpDown.Value.ToString
        ' For example, a value of 2 gives the mask "#15.2". The null check skips the update if
        ' this fires before DefaultTextBox exists.
        If DefaultTextBox IsNot Nothing Then DefaultTextBox.Mask = "#15." & Places
    End Sub

    Private Sub UserCurrSelectCheckBox_tick(Sender As Object, e As RoutedEventArgs) Handles UserCurrSelectCheckBox.Checked
        CurrencyCombo.IsHitTestVisible = False
        CurrencyCombo.IsEnabled = False
    End Sub
    Private Sub UserCurrSelectCheckBox_untick(Sender As Object, e As RoutedEventArgs) Handles UserCurrSelectCheckBox.Unchecked
        CurrencyCombo.IsHitTestVisible = True
        CurrencyCombo.IsEnabled = True
    End Sub

    Private Sub MetaDataCheckBox_Checked(Sender As Object, e As RoutedEventArgs) Handles MetaDataCheckBox.Checked
        ' Metadata implies read-only, so the box is forced on and locked to stop the user clearing
        ' it. Unchecking reverses both and unlocks the default text box.
        IsReadOnlyCheckBox.IsChecked = True
        IsReadOnlyCheckBox.IsEnabled = False

        DefaultTextBox.IsEnabled = False
    End Sub
    Private Sub MetaDataCheckBox_UnChecked(Sender As Object, e As RoutedEventArgs) Handles MetaDataCheckBox.Unchecked
        IsReadOnlyCheckBox.IsChecked = False
        IsReadOnlyCheckBox.IsEnabled = True

        DefaultTextBox.IsEnabled = True
    End Sub

    Private Sub MyConditionalLogic_OnUnCheckHideControl(sender As Object, e As EventArgs)
        ' Hiding the control forces show-by-default off and locks it. The matching handler below
        ' only unlocks it and leaves it unchecked.
        ShowByDefaultCheckBox.IsChecked = False
        ShowByDefaultCheckBox.IsEnabled = False
    End Sub

    Private Sub MyConditionalLogic_OnCheckShowControl(sender As Object, e As EventArgs)
        ShowByDefaultCheckBox.IsEnabled = True
    End Sub

    Public Sub IncludeIfNotVisible_Unchecked(Sender As Object, e As RoutedEventArgs) Handles IncludeIfNotVisible.Unchecked
        ' The warning appears only when formIsLoading is False.
        If formIsLoading = False Then Windows.Forms.MessageBox.Show("This action will result in errors if this control follows a multiply or divide operator.", "Warning", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
    End Sub

End Class
