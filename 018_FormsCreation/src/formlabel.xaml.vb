' Shows the caller's label as wrapping text and reads its options from the value of the JSON's
' first property. A tooltip option shows the tooltip, headed by the label, and a true isWarning
' flag shows both warning marks on dark red.
Imports System.Windows
Imports System.Windows.Media
Imports Newtonsoft.Json.Linq
Public Class FormLabel
    Public Sub New(ByVal label As String, ByVal jSon As String)
        InitializeComponent()

        TxtLabel.Text = label
        TxtLabel.TextWrapping = TextWrapping.Wrap

        Dim options As JToken = JToken.Parse(jSon)

        ' First.First steps into the value of the root's first property, as in
        ' {"q1":{"tooltip":"Hint"}}.
        If Not options.First.First("tooltip") Is Nothing Then
            MyToolTip.Visibility = Visibility.Visible
            MyToolTip.ToolTipHeader.Text = label
            MyToolTip.txtToolTip.Text = options.First.First("tooltip")
        End If

        If Not options.First.First("isWarning") Is Nothing Then
            If options.First.First("isWarning") Then
                Warning1.Visibility = Visibility.Visible
                Warning2.Visibility = Visibility.Visible
                MainGrid.Background = New SolidColorBrush(Colors.DarkRed)
            End If
        End If

    End Sub

End Class
