Imports System.Configuration
Imports System.ServiceModel

Public Class NotificationServiceInstance

    ''' <summary>
    ''' Read once, when the class is first used, so later changes to the NotificationService_URL
    ''' setting are not seen by new clients; if the setting is missing the value is Nothing and the
    ''' scheme check in securityBinding throws NullReferenceException.
    ''' </summary>
    Private Shared endpointURL As String = System.Configuration.ConfigurationManager.AppSettings.Item("NotificationService_URL")

    Public Shared Function GetNewInstance() As NotificationService.NotificationServiceClient
        ' Each call runs both property getters, so every client gets its own freshly built binding
        ' and endpoint address and shares no channel state with earlier clients.
        Return New NotificationService.NotificationServiceClient(securityBinding, securityEndpoint)
    End Function

    Private Shared ReadOnly Property securityBinding() As BasicHttpBinding
        Get
            Dim basicHttpBinding_securityInstance As New BasicHttpBinding()

            basicHttpBinding_securityInstance.Name = "SecurityBypass"
            basicHttpBinding_securityInstance.CloseTimeout = TimeSpan.FromMinutes(2.0)
            basicHttpBinding_securityInstance.OpenTimeout = TimeSpan.FromMinutes(2.0)
            basicHttpBinding_securityInstance.ReceiveTimeout = TimeSpan.FromMinutes(10.0)
            basicHttpBinding_securityInstance.SendTimeout = TimeSpan.FromMinutes(2.0)
            basicHttpBinding_securityInstance.AllowCookies = False
            basicHttpBinding_securityInstance.BypassProxyOnLocal = False
            basicHttpBinding_securityInstance.HostNameComparisonMode = HostNameComparisonMode.StrongWildcard
            ' In Buffered transfer mode this binding requires MaxBufferSize to equal
            ' MaxReceivedMessageSize, so both are set to the same limit.
            basicHttpBinding_securityInstance.MaxBufferSize = Integer.MaxValue
            basicHttpBinding_securityInstance.MaxReceivedMessageSize = Integer.MaxValue
            basicHttpBinding_securityInstance.MaxBufferPoolSize = Integer.MaxValue
            basicHttpBinding_securityInstance.MessageEncoding = WSMessageEncoding.Text
            basicHttpBinding_securityInstance.TextEncoding = System.Text.Encoding.UTF8
            basicHttpBinding_securityInstance.TransferMode = TransferMode.Buffered
            basicHttpBinding_securityInstance.UseDefaultWebProxy = True

            ' Reader quotas cap XML parsing of incoming messages separately from the size limits
            ' above, so they are raised too for large replies to be read.
            basicHttpBinding_securityInstance.ReaderQuotas.MaxDepth = Integer.MaxValue
            basicHttpBinding_securityInstance.ReaderQuotas.MaxStringContentLength = Integer.MaxValue
            basicHttpBinding_securityInstance.ReaderQuotas.MaxArrayLength = Integer.MaxValue
            basicHttpBinding_securityInstance.ReaderQuotas.MaxBytesPerRead = Integer.MaxValue
            basicHttpBinding_securityInstance.ReaderQuotas.MaxNameTableCharCount = Integer.MaxValue

            If endpointURL.ToLower.Contains("https://") Then
                basicHttpBinding_securityInstance.Security.Mode = BasicHttpSecurityMode.Transport
            Else
                basicHttpBinding_securityInstance.Security.Mode = BasicHttpSecurityMode.None
            End If

            ' No HTTP client or proxy authentication is sent, so the connection itself carries no
            ' credentials.
            basicHttpBinding_securityInstance.Security.Transport.ClientCredentialType = HttpClientCredentialType.None
            basicHttpBinding_securityInstance.Security.Transport.ProxyCredentialType = HttpProxyCredentialType.None
            basicHttpBinding_securityInstance.Security.Transport.Realm = ""

            basicHttpBinding_securityInstance.Security.Message.ClientCredentialType = BasicHttpMessageCredentialType.UserName
            basicHttpBinding_securityInstance.Security.Message.AlgorithmSuite = System.ServiceModel.Security.SecurityAlgorithmSuite.Default

            Return basicHttpBinding_securityInstance
        End Get
    End Property

    Private Shared ReadOnly Property securityEndpoint() As EndpointAddress
        Get
            Return New EndpointAddress(endpointURL)
        End Get
    End Property
End Class
