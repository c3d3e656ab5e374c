' Backs a configurable grid element in the designer. The constructor binds the label two-way to
' its ConfigurableGridProperties panel and records the main window and tag both on the instance
' and in Globals. It also sets the panel's icon and type text and checks IncludeIfNotVisible by
' default. Hovering shows a remove button unless ForLanguages is set, and clicking it drops the
' parent container from the owning list and hides the panel.
Imports System.ComponentModel
Imports System.Windows.Ink
Imports System.Windows.Media.Animation
Imports FormsCreator.MainWindow
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.RichTextBoxUI
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media.Imaging

Public Class ConfigrableGridControl
    Public _getMainWindow As MainWindow
    Private Property _elementId As Integer
    ''' <summary>
    ''' Setting the id also copies it into MyProperties.ID, which keeps the panel in step; writing
    ''' _elementId directly would skip that copy.
    ''' </summary>
    Public Property ElementId As Integer
        Get
            Return _elementId
        End Get
        Set(value As Integer)
            _elementId = value
            MyProperties.ID = _elementId
        End Set
    End Property
    Private _sp As RadListBox
    Public Property MyProperties As New ConfigurableGridProperties
    Public Property ForLanguages As Boolean
    Public Property TabsBasedUponId As Integer = -1

    Public Sub New(getMainContent As MainWindow, sp As RadListBox, tag As String)

        ' This call is required by the designer.
        InitializeComponent()
        ' TargetNullValue captures the label text at this moment, so a null MyLabel shows that
        ' initial text rather than a blank.
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})

        '' Add any initialization after the InitializeComponent() call.
        Globals.MainWindow = getMainContent
        Globals.Tag = tag
        _sp = sp
        MyProperties.MyTypeImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Advanced\Configurable Grid.png"))
        MyProperties.TypeTextBlock.Text = "Configurable Grid"
        MyProperties.IncludeIfNotVisible.IsChecked = True
        ' The handler is attached after the box is checked, so only later unchecks reach it.
        AddHandler MyProperties.IncludeIfNotVisible.Unchecked, AddressOf IncludeIfNotVisible_Unchecked
        IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath + "\Images\Creator\Advanced\Configurable Grid.png"))
        _getMainWindow = getMainContent
    End Sub
    Private Sub removeLabel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles RemoveMe.MouseLeftButtonUp
        _sp.Items.Remove(Parent)
        MyProperties.Visibility = Windows.Visibility.Hidden
    End Sub
    Private Sub SubFormControl_MouseEnter(sender As Object, e As Input.MouseEventArgs) Handles Me.MouseEnter
        If ForLanguages = False Then
            RemoveMe.Visibility = Windows.Visibility.Visible
        End If
    End Sub
    Private Sub SubFormControl_MouseLeave(sender As Object, e As Input.MouseEventArgs) Handles Me.MouseLeave
        RemoveMe.Visibility = Visibility.Hidden
    End Sub
    Sub IncludeIfNotVisible_Unchecked()
        ' The warning is skipped while formIsLoading is True, so unchecks made during loading
        ' raise no message box.
        If formIsLoading = False Then
            System.Windows.Forms.MessageBox.Show("This action will result in errors if this control follows a multiply or divide operator.", "Warning", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
        End If
    End Sub
End Class
