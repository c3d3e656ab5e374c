Imports System.ComponentModel

''' <summary>
''' The shared settings panel of the simple fields (text, memo, label, date, time, photo, audio, ...).
''' Each field shows the rows it needs by setting their heights; the panel itself keeps the values
''' that the form JSON is read into and built from.
''' </summary>
Public Class Simple
    Inherits UserControl
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' MyLabel raises PropertyChanged so that everything bound to it follows each edit. That
    ''' includes the two-way LabelTextBox binding and the tiles whose Label binds to MyProperties.
    ''' </summary>
    Private _myLabel As String
    Public Property MyLabel As String
        Get
            Return Me._myLabel
        End Get
        Set(ByVal value As String)
            Me._myLabel = value
            Me.RaisePropertyChanged("MyLabel")
        End Set
    End Property

    ''' <summary>
    ''' A numeric field lists only the number columns of the form's database items.
    ''' </summary>
    Public Property IsNumeric As Boolean

    ''' <summary>
    ''' The constructor hands this same list instance to DbItemsCombo. Adding items, or replacing
    ''' the list through the setter, only reaches the combo when its drop-down next opens.
    ''' </summary>
    Private _databaseSummaries As New List(Of SummaryProperties.DataItemSummary)
    Public Property DatabaseSummaries As List(Of SummaryProperties.DataItemSummary)
        Get
            Return _databaseSummaries
        End Get
        Set(value As List(Of SummaryProperties.DataItemSummary))
            _databaseSummaries = value
            RaisePropertyChanged("DatabaseSummaries")
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
        ' UpdateSourceTrigger.PropertyChanged writes MyLabel on every keystroke, not on lost
        ' focus. This keeps a tile's label in step while typing.
        LabelTextBox.SetBinding(TextBox.TextProperty, New Binding("MyLabel") With {.Source = Me, .Mode = BindingMode.TwoWay, .UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged})
        DbItemsCombo.ItemsSource = _databaseSummaries
    End Sub

    Public Sub SetAsDefault()
        Me.IsEnabled = False
    End Sub

    ''' <summary>
    ''' The panel is re-enabled first, because SetAsDefault may have disabled all of it. The check
    ''' boxes are then locked one by one, so only the text entries stay editable.
    ''' </summary>
    Public Sub SetAsLanguage()
        Me.IsEnabled = True
        Me.SecurityCheckBox.IsEnabled = False
        Me.RequiredCheckBox.IsEnabled = False
        Me.MyTooltip.ToolTipCheckBox.IsEnabled = False
        Me.MyConditionalLogic.IsEnabled = False
        Me.AcceptCheckBox.IsEnabled = False
        Me.IsReadOnlyCheckBox.IsEnabled = False
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The default text is held as HTML. It is imported into the rich text editor and exported back
    ''' only when the window returns True. Closing the window any other way keeps the old text.
    ''' </summary>
    Private Sub EditTextButton_Click(sender As Object, e As RoutedEventArgs) Handles EditTextButton.Click
        Dim NewHTMLWindow As New HtmlEditor
        Dim winHTML As New Window With {.WindowState = WindowState.Maximized, .WindowStartupLocation = WindowStartupLocation.CenterScreen, .Title = "Area Text", .Content = NewHTMLWindow}
        Dim RadDocPrvdr As New Telerik.Windows.Documents.FormatProviders.Html.HtmlFormatProvider
        If Not String.IsNullOrEmpty(DefaultTextBox.Text) Then
            NewHTMLWindow.DocDesign.RadRichTextBoxExternal.Document = RadDocPrvdr.Import(DefaultTextBox.Text)
        End If
        If winHTML.ShowDialog() = True Then
            DefaultTextBox.Text = RadDocPrvdr.Export(NewHTMLWindow.DocDesign.RadRichTextBoxExternal.Document)
        End If
    End Sub

    ''' <summary>
    ''' The preview is refreshed only for non-empty text. Clearing the box leaves the browser
    ''' showing the last page.
    ''' </summary>
    Private Sub DefaultTextBox_TextChanged(sender As Object, e As TextChangedEventArgs) Handles DefaultTextBox.TextChanged
        If Not String.IsNullOrEmpty(DefaultTextBox.Text) Then
            DefaultBrowser.NavigateToString(DefaultTextBox.Text)
        End If
    End Sub

    Private Sub DbItemsCombo_DropDownOpened(sender As Object, e As EventArgs) Handles DbItemsCombo.DropDownOpened
        ' A plain List raises no change notifications. Clearing and resetting ItemsSource forces
        ' the combo to re-read the current _databaseSummaries.
        DbItemsCombo.ItemsSource = Nothing
        DbItemsCombo.ItemsSource = _databaseSummaries
    End Sub

    Sub IncludeIfNotVisible_Unchecked(Sender As Object, e As RoutedEventArgs) Handles IncludeIfNotVisible.Unchecked
        ' The warning is skipped while formIsLoading is set. This way, reading a saved form with
        ' this box unchecked does not raise the message.
        If formIsLoading = False Then
            MessageBox.Show("This action will result in errors if this control follows a multiply or divide operator.", "Warning", MessageBoxButton.OK, MessageBoxImage.Exclamation)
        End If
    End Sub

    Private Sub MyConditionalLogic_OnUnCheckHideControl(sender As Object, e As EventArgs)
        ' When conditional logic is turned off, ShowByDefault is forced False and locked. Turning
        ' it back on only unlocks it, so the value stays False until changed.
        ShowByDefaultCheckBox.IsChecked = False
        ShowByDefaultCheckBox.IsEnabled = False
    End Sub

    Private Sub MyConditionalLogic_OnCheckShowControl(sender As Object, e As EventArgs)
        ShowByDefaultCheckBox.IsEnabled = True
    End Sub

End Class
