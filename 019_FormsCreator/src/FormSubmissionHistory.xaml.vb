' Designer canvas item for a form history element, showing a caption and icon that it shares with
' a HistoryProperties panel. The caption is bound two-way to the panel's MyLabel and falls back to
' the XAML text when that value is null. It keeps the owning RadListBox but, unlike the other
' items, has no remove or hover handlers.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media.Animation
Imports System.Windows.Media.Imaging
Imports DocumentUpload
Imports FormsCreator.Communication
Imports FormsCreatorServiceConnector
Imports Telerik.Windows.Controls
Imports FormsCreator.Data.Database
Imports DocumentUploadConnector

Public Class FormSubmissionHistory
    Dim _sp As RadListBox
    Public Property ElementId As Integer
    Public Property MyProperties As New HistoryProperties
    Public Property ForLanguages As Boolean
    Public Sub New(sp As RadListBox)

        ' This call is required by the designer.
        InitializeComponent()
        Label.SetBinding(TextBlock.TextProperty, New Binding("MyLabel") With {.Source = MyProperties, .Mode = BindingMode.TwoWay, .TargetNullValue = Label.Text})
        _sp = sp
        MyProperties.MyTypeImage.Source = (New BitmapImage(New Uri(Forms.Application.StartupPath + "\Images\Creator\history.png")))
        MyProperties.TypeTextBlock.Text = "Form History"

        IconImage.Source = (New BitmapImage(New Uri(Forms.Application.StartupPath + "\Images\Creator\history.png")))
    End Sub
End Class
