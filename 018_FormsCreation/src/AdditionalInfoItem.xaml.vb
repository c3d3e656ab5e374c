Public Class AdditionalInfoItem
    ''' <summary>
    ''' Row shown under AdditionalInfoHeader; instanceId displays as its default text.
    ''' </summary>
    Public Sub New(instanceId As Integer, filledFormId As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        InstanceIdField.Text = instanceId
        FilledFormIdField.Text = filledFormId
    End Sub
End Class
