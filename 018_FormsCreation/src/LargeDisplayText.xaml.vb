Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Imaging
Imports Newtonsoft.Json.Linq

Public Class LargeDisplayText

    Public Property Security As Boolean
    Public Property FormID As Integer
    Public Property Accept As Boolean

    ''' <summary>
    ''' The item JSON must parse to an object whose first property's value may hold a "tooltip",
    ''' while the details for this control sit under a key equal to formid.
    ''' </summary>
    Public Sub New(label As String, security As String, formid As Integer, itemJson As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' CBool on text accepts "True"/"False" or numeric text and throws on anything else.
        Me.Security = CBool(security)
        Me.FormID = formid

        TxtTitle.Text = label

        Dim _JsonObj As JObject = JObject.Parse(itemJson)

        ' First.First is the first property's value, so an empty JSON object leaves First as
        ' Nothing and this line fails.
        If _JsonObj.First.First.Item("tooltip") IsNot Nothing Then
            MyToolTip.Visibility = Visibility.Visible
            MyToolTip.ToolTipHeader.Text = label
            MyToolTip.txtToolTip.Text = _JsonObj.First.First.Item("tooltip")
        End If

        Dim _ItemDetail As JToken = _JsonObj.Item(formid.ToString)

        ' With no entry for this formid, the title and tooltip stay set but the content stays
        ' empty, Accept keeps its default False and no icon is loaded.
        If _ItemDetail Is Nothing Then
            Exit Sub
        End If

        Dim defaultvalue As JToken = _ItemDetail.Item("default_value")
        Dim myoption As JToken = _ItemDetail.Item("option")

        Dim acceptOption As JToken = If(TypeOf myoption Is JObject, myoption.Item("accept"), Nothing)

        ' When the detail entry exists, default_value must be present, since ToString is called on
        ' it directly.
        TxtContent.Text = defaultvalue.ToString

        ' A JSON true renders as "True", which lowers to "true", so a boolean and the string
        ' "true" both show the checkbox.
        If acceptOption IsNot Nothing AndAlso acceptOption.ToString.ToLower = "true" Then
            Me.Accept = True
            ChkAccept.Visibility = Visibility.Visible
        Else
            Me.Accept = False
            ChkAccept.Visibility = Visibility.Collapsed
        End If

        IconImage.Source = New BitmapImage(New Uri(Forms.Application.StartupPath & "\Images\Creator\Basic\Memo.png"))

    End Sub

    ''' <summary>
    ''' Shows the content as HTML in a modal 800x600 window titled with the label.
    ''' </summary>
    Private Sub Button_Click(sender As Object, e As Windows.RoutedEventArgs)
        Dim MyWin As New Window With {
            .Width = 800,
            .Height = 600,
            .WindowStartupLocation = WindowStartupLocation.CenterScreen,
            .Title = TxtTitle.Text
        }
        Dim web As New Controls.WebBrowser

        ' Empty content leaves the browser blank instead of navigating to an empty page.
        If String.IsNullOrEmpty(TxtContent.Text) = False Then
            web.NavigateToString(TxtContent.Text)
        End If

        MyWin.Content = web

        MyWin.ShowDialog()
    End Sub
End Class
