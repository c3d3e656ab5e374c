''' <summary>
''' Shows the title and stores the caller's security, form id and required values. The security
''' string converts implicitly to Boolean.
''' </summary>
Public Class LargeAcknowledgeText
    Public Property Security As Boolean
    Public Property FormID As Integer
    Public Property Required As Boolean
    Public Sub New(ByVal label As String, ByVal security As String, ByVal required As Boolean, ByVal formid As Integer)
        InitializeComponent()
        Me.Security = security
        Me.FormID = formid
        Me.Required = required
        TxtTitle.Text = label
    End Sub
End Class
