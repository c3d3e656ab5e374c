' Builds a password field item for a form from a label, a required flag and a JSON setting. When
' the value of the JSON's first property holds a "tooltip" key, the tooltip is shown under the
' label. The title and a password icon from the startup folder's Images directory are then set.
Imports System.Windows
Imports System.Windows.Media.Imaging
Imports Newtonsoft.Json.Linq

Public Class PasswordItem

#Region "Properties"

    Public Property Security As Boolean
    Public Property Required As Boolean

#End Region

#Region "New"

    Public Sub New(label As String, required As Boolean, jSon As String)

        ' This call is required by the designer.
        InitializeComponent()

        Dim jSonResponse = JToken.Parse(jSon)

        ' First.First steps into the value of the first property, so {"pw":{"tooltip":"x"}}
        ' reaches the inner object; JSON with no properties makes First Nothing and this line
        ' throws.
        If jSonResponse.First.First("tooltip") IsNot Nothing Then
            MyToolTip.Visibility = Visibility.Visible
            MyToolTip.ToolTipHeader.Text = label

            MyToolTip.txtToolTip.Text = jSonResponse.First.First("tooltip")
        End If

        Me.Security = Security
        Me.Required = required

        Me.TxtTitle.Text = label
        Me.IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Advanced\Password.png"))

    End Sub
#End Region

End Class
