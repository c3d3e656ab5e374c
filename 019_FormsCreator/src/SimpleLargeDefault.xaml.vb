' A WPF user control for editing a form field's label and default HTML text. The constructor binds
' the label box two-way to MyLabel, so keystrokes and code-side assignments stay in sync through
' PropertyChanged. The default text is edited in a maximized modal HtmlEditor window, converted
' through Telerik's HtmlFormatProvider, and previewed in a browser control whenever it changes.
' SetAsDefault and SetAsLanguage switch the control between fully disabled and partly editable.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls

Public Class SimpleLargeDefault
    Inherits UserControl
    Implements INotifyPropertyChanged

    Private _myLabel As String
    Public Property MyLabel As String
        Get
            Return Me._myLabel
        End Get
        Set(ByVal value As String)
            Me._myLabel = value
            ' The name passed must match the binding path "MyLabel", or LabelTextBox won't refresh
            ' when the label is set from code.
            Me.RaisePropertyChanged("MyLabel")
        End Set
    End Property

    Public Sub SetAsDefault()
        Me.IsEnabled = False
    End Sub

    Public Sub SetAsLanguage()
        Me.IsEnabled = True
        ' Re-enables the control, then disables only these six options, leaving the rest editable.
        Me.SecurityCheckBox.IsEnabled = False
        Me.RequiredCheckBox.IsEnabled = False
        Me.MyTooltip.ToolTipCheckBox.IsEnabled = False
        Me.MyConditionalLogic.IsEnabled = False
        Me.AcceptCheckBox.IsEnabled = False
        Me.IsReadOnlyCheckBox.IsEnabled = False
    End Sub

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
        ' Runs after InitializeComponent because LabelTextBox exists only then; the
        ' PropertyChanged trigger pushes every keystroke into MyLabel.
        LabelTextBox.SetBinding(TextBox.TextProperty, New Binding("MyLabel") With {.Source = Me, .Mode = BindingMode.TwoWay, .UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged})
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub


    Private Sub EditTextButton_Click(sender As Object, e As RoutedEventArgs) Handles EditTextButton.Click
        Dim NewHTMLWindow As New HtmlEditor

        Dim winHTML As New Window
        winHTML.WindowState = WindowState.Maximized
        winHTML.WindowStartupLocation = WindowStartupLocation.CenterScreen
        winHTML.BorderThickness = New Thickness(0)
        winHTML.Title = "Area Text"
        winHTML.Content = NewHTMLWindow

        Dim RadDocPrvdr As New Telerik.Windows.Documents.FormatProviders.Html.HtmlFormatProvider

        ' Empty text is not imported, so the editor opens with its own blank document.
        If Not String.IsNullOrEmpty(DefaultTextBox.Text) Then
            NewHTMLWindow.DocDesign.RadRichTextBoxExternal.Document = RadDocPrvdr.Import(DefaultTextBox.Text)
        End If

        ' ShowDialog returns a nullable Boolean; only True writes the edited HTML back, so
        ' cancelling keeps the old text.
        If winHTML.ShowDialog() = True Then
            DefaultTextBox.Text = RadDocPrvdr.Export(NewHTMLWindow.DocDesign.RadRichTextBoxExternal.Document)
        End If

    End Sub

    Private Sub DefaultTextBox_TextChanged(sender As Object, e As TextChangedEventArgs) Handles DefaultTextBox.TextChanged
        ' Clearing the text doesn't navigate, so the browser keeps showing the last non-empty
        ' preview.
        If Not String.IsNullOrEmpty(DefaultTextBox.Text) Then
            DefaultBrowser.NavigateToString(DefaultTextBox.Text)
        End If
    End Sub


    Private Sub MyConditionalLogic_OnUnCheckHideControl(sender As Object, e As EventArgs)
        ShowByDefaultCheckBox.IsChecked = False
        ShowByDefaultCheckBox.IsEnabled = False
    End Sub

    Private Sub MyConditionalLogic_OnCheckShowControl(sender As Object, e As EventArgs)
        ' Re-enabling doesn't restore the check that was cleared when conditional logic was
        ' unchecked.
        ShowByDefaultCheckBox.IsEnabled = True
    End Sub

    Sub IncludeIfNotVisible_Unchecked(Sender As Object, e As RoutedEventArgs) Handles IncludeIfNotVisible.Unchecked
        ' The warning appears only while formIsLoading is False.
        If formIsLoading = False Then
            MessageBox.Show("This action will result in errors if this control follows a multiply or divide operator.", "Warning", MessageBoxButton.OK, MessageBoxImage.Exclamation)
        End If
    End Sub

End Class
