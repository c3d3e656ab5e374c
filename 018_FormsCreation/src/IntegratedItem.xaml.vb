Public Class IntegratedItem
    Public Sub New(IntegrationStatus As String, DateSent As Date, DateReceived As Date, IntegrationRef As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Status.Text = IntegrationStatus
        Reference.Text = IntegrationRef
        ' Short date and short time follow the current culture, joined by " - ", with no time zone
        ' conversion.
        Sent.Text = DateSent.ToShortDateString() & " - " & DateSent.ToShortTimeString
        Received.Text = DateReceived.ToShortDateString() & " - " & DateReceived.ToShortTimeString
    End Sub
End Class
