Namespace Common
    Public Class Enums
        ''' <summary>
        ''' Integration.Status codes of a submitted form as FormsCreation shows them
        ''' (FormListItem.GetIntegrationStatusText, InstanceDetails.Integrated).
        ''' </summary>
        Public Enum IntegrationStatus
            Queued = 0
            Failed = 1
            Success = 2
        End Enum
    End Class
End Namespace
