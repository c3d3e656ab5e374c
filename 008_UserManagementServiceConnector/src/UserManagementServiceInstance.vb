' Builds WCF clients for the user management service from one endpoint address read from
' application settings. GetNewInstance joins a new binding from securityBinding with a new address
' from securityEndpoint, so each call returns a separate client that the caller owns and closes.
' The address is the only state shared between calls, and it is read once.
Imports System.Configuration

Public Class UserManagementServiceInstance

    ''' <summary>
    ''' Read once, when the class is first used, so later changes to the setting are not seen. A
    ''' missing setting leaves Nothing, which makes securityBinding and securityEndpoint throw.
    ''' </summary>
    Private Shared endpointURL As String = ConfigurationManager.AppSettings("UserManagementService_URL")

    Public Shared Function GetNewInstance() As UserManagementSvc.UserClient
        Return New UserManagementSvc.UserClient(securityBinding, securityEndpoint)
    End Function

    Private Shared ReadOnly Property securityBinding() As ServiceModel.BasicHttpBinding
        Get
            Dim objBinding As New ServiceModel.BasicHttpBinding
            objBinding.Name = "SecurityBypass"
            objBinding.CloseTimeout = TimeSpan.FromMinutes(1)
            objBinding.OpenTimeout = TimeSpan.FromMinutes(1)
            objBinding.ReceiveTimeout = TimeSpan.FromMinutes(10)
            objBinding.SendTimeout = TimeSpan.FromMinutes(1)
            objBinding.AllowCookies = False
            objBinding.BypassProxyOnLocal = False
            objBinding.HostNameComparisonMode = ServiceModel.HostNameComparisonMode.StrongWildcard
            ' In buffered mode MaxBufferSize must equal MaxReceivedMessageSize, so the two stay
            ' paired. With the reader quotas also at their maximum, large replies are not rejected
            ' for size.
            objBinding.MaxBufferSize = Integer.MaxValue
            objBinding.MaxReceivedMessageSize = Integer.MaxValue
            objBinding.MaxBufferPoolSize = Integer.MaxValue
            objBinding.MessageEncoding = ServiceModel.WSMessageEncoding.Text
            objBinding.TextEncoding = System.Text.Encoding.UTF8
            objBinding.TransferMode = ServiceModel.TransferMode.Buffered
            objBinding.UseDefaultWebProxy = True

            objBinding.ReaderQuotas.MaxDepth = Integer.MaxValue
            objBinding.ReaderQuotas.MaxStringContentLength = Integer.MaxValue
            objBinding.ReaderQuotas.MaxArrayLength = Integer.MaxValue
            objBinding.ReaderQuotas.MaxBytesPerRead = Integer.MaxValue
            objBinding.ReaderQuotas.MaxNameTableCharCount = Integer.MaxValue

            If endpointURL.ToLower.Contains("https://") Then
                objBinding.Security.Mode = ServiceModel.BasicHttpSecurityMode.Transport
            Else
                objBinding.Security.Mode = ServiceModel.BasicHttpSecurityMode.None
            End If
            objBinding.Security.Transport.ClientCredentialType = ServiceModel.HttpClientCredentialType.None
            objBinding.Security.Transport.ProxyCredentialType = ServiceModel.HttpProxyCredentialType.None
            objBinding.Security.Transport.Realm = ""
            objBinding.Security.Message.ClientCredentialType = ServiceModel.BasicHttpMessageCredentialType.UserName
            objBinding.Security.Message.AlgorithmSuite = ServiceModel.Security.SecurityAlgorithmSuite.Default

            Return objBinding
        End Get
    End Property

    Private Shared ReadOnly Property securityEndpoint() As ServiceModel.EndpointAddress
        Get
            Return New ServiceModel.EndpointAddress(endpointURL)
        End Get
    End Property

End Class
