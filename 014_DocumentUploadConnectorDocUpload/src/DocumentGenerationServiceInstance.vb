Imports System.ServiceModel

Namespace Global.DocumentUploadConnector

    ''' <summary>
    ''' Builds clients in code, taking only the address from the AppSettings key DocumentUploadService_URL
    ''' (built like ThemeManagerServiceInstance).
    ''' </summary>
    Public Class DocumentGenerationServiceInstance

        ''' <summary>
        ''' Read once, when the class is first used, and kept for the life of the process, so a
        ''' later change to the setting is not seen. If the key is absent the value is Nothing, and
        ''' building the binding then fails on ToLower.
        ''' </summary>
        Private Shared endpointURL As String = System.Configuration.ConfigurationManager.AppSettings("DocumentUploadService_URL")

        ''' <summary>
        ''' Builds a new binding and endpoint on every call, so each client is independent and the
        ''' caller is responsible for closing it.
        ''' </summary>
        Public Shared Function GetNewInstance() As DocUploadSvc.FormationDocumentUploadClient
            Return New DocUploadSvc.FormationDocumentUploadClient(securityBinding, securityEndpoint)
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
                ' In buffered mode WCF requires MaxBufferSize to equal MaxReceivedMessageSize, so
                ' the two are raised together. Integer.MaxValue lifts the default 65536-byte
                ' message limit.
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
                retVal.Security.Transport.ClientCredentialType = HttpClientCredentialType.None
                retVal.Security.Transport.ProxyCredentialType = HttpProxyCredentialType.None
                retVal.Security.Transport.Realm = ""
                ' These message-level settings take effect only in the message-security modes, so
                ' under Transport or None they change nothing.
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
