' Builds a subform entry: it sets the title and icon, shows a tooltip taken from the selection
' JSON, and embeds a nested MainView in the expander. If any step fails, a message box appears and
' NewForm stays Nothing, which SetLanguage checks for.
Imports NCalc
Imports Newtonsoft.Json.Linq
Imports System.Windows
Imports System.Windows.Media.Imaging
''' <summary>
''' Interaction logic for SubFormItem.xaml
''' </summary>
Public Class SubFormItem
    Public NewForm As MainView
    Sub New(ByVal label As String, selectionJson As String, id As Integer, formsReturn As FormsManagerServiceConnector.FormsManagerSvc.FormsReturn, position As Integer, formTreeView As List(Of FormClass))

        ' This call is required by the designer.
        InitializeComponent()
        Try
            ' Add any initialization after the InitializeComponent() call.
            TxtTitle.Text = label
            IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Basic\Subform.png"))

            Dim no As JObject = JObject.Parse(selectionJson)
            ' The tooltip is read from the first property's value, whatever the id is.
            If no.First.First("tooltip") IsNot Nothing Then
                MyToolTip.Visibility = Visibility.Visible
                MyToolTip.ToolTipHeader.Text = label
                MyToolTip.txtToolTip.Text = no.First.First("tooltip")
            End If

            ' For id 5 this reads the "default_value" under key "5". A missing key throws, and the
            ' Catch handles it.
            Dim myID As Integer = no.Item(id.ToString)("default_value")
            NewForm = New MainView(formsReturn, myID, position, formTreeView, False, Nothing, "")
            ExpMain.Content = NewForm
        Catch ex As Exception
            MessageBox.Show("Error parsing " + label + " part of form.")
        End Try


    End Sub

    Public Sub SetLanguage(myLanguage As String)
        If NewForm IsNot Nothing Then NewForm.SetLanguage(myLanguage)
    End Sub
End Class
