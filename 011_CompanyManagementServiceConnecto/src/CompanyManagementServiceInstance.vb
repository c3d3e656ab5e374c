' Builds Company Management service clients in code from an address read from the
' CompanyManagementService_URL app setting. GetNewInstance pairs a newly built binding with a new
' endpoint address on each call, so each caller gets its own client. Both properties read the
' shared endpointURL, which is set once when the class is first used.
Imports System.ServiceModel

Namespace Global.CompanyManagementServiceConnector

Public Class CompanyManagementServiceInstance

    ''' <summary>
    ''' Read once, when a shared member of this class is first touched, so later changes to the
    ''' setting are not seen by this process.
    ''' </summary>
    Private Shared endpointURL As String = System.Configuration.ConfigurationManager.AppSettings("CompanyManagementService_URL")

    Public Shared Function GetNewInstance() As CompanyManagementSvc.CompanyManagementClient
        Return New CompanyManagementSvc.CompanyManagementClient(securityBinding, securityEndpoint)
    End Function

    Private Shared ReadOnly Property securityBinding As BasicHttpBinding
        Get
            Dim retVal As New BasicHttpBinding
            retVal.Name = "SecurityBypass"
            retVal.CloseTimeout = TimeSpan.FromMinutes(1)
            retVal.OpenTimeout = TimeSpan.FromMinutes(1)
            retVal.ReceiveTimeout = TimeSpan.FromMinutes(10)
            retVal.SendTimeout = TimeSpan.FromMinutes(1)
            retVal.AllowCookies = False
            retVal.BypassProxyOnLocal = False
            retVal.HostNameComparisonMode = HostNameComparisonMode.StrongWildcard
            ' Size and reader quotas are raised to Integer.MaxValue so that large replies are not
            ' rejected by the binding's much smaller default limits.
            retVal.MaxBufferSize = Integer.MaxValue
            retVal.MaxReceivedMessageSize = Integer.MaxValue
            retVal.MaxBufferPoolSize = Integer.MaxValue
            retVal.MessageEncoding = WSMessageEncoding.Text
            retVal.TextEncoding = Text.Encoding.UTF8
            retVal.TransferMode = TransferMode.Buffered
            retVal.UseDefaultWebProxy = True
            retVal.ReaderQuotas.MaxDepth = Integer.MaxValue
            retVal.ReaderQuotas.MaxStringContentLength = Integer.MaxValue
            retVal.ReaderQuotas.MaxArrayLength = Integer.MaxValue
            retVal.ReaderQuotas.MaxBytesPerRead = Integer.MaxValue
            retVal.ReaderQuotas.MaxNameTableCharCount = Integer.MaxValue

            If endpointURL.ToLower.Contains("https://") Then
                retVal.Security.Mode = BasicHttpSecurityMode.Transport
            Else
                retVal.Security.Mode = BasicHttpSecurityMode.None
            End If
            ' These credential settings are applied whatever the mode; in None or Transport mode
            ' the binding does not use message-level credentials.
            retVal.Security.Transport.ClientCredentialType = HttpClientCredentialType.None
            retVal.Security.Transport.ProxyCredentialType = HttpProxyCredentialType.None
            retVal.Security.Transport.Realm = ""
            retVal.Security.Message.ClientCredentialType = BasicHttpMessageCredentialType.UserName
            retVal.Security.Message.AlgorithmSuite = ServiceModel.Security.SecurityAlgorithmSuite.Default

            Return retVal
        End Get
    End Property
    Private Shared ReadOnly Property securityEndpoint As EndpointAddress
        Get
            Return New EndpointAddress(endpointURL)
        End Get
    End Property

End Class

End Namespace
