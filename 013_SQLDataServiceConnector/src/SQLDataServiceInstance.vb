' Builds clients for the database service from a URL alone, without reading any binding settings
' from configuration. GetNewInstance pairs a binding and an endpoint address, both built from the
' same URL. Each call creates new objects, so clients share no binding state. The URL's scheme
' decides whether the binding uses transport security.
Option Explicit On

Imports System.ServiceModel
Imports SQLDataServiceConnector.SQLDataSvc

Public Class SQLDataServiceInstance

    ''' <summary>
    ''' url must not be Nothing, because securityBinding calls ToLower on it before any client
    ''' exists.
    ''' </summary>
    Public Shared Function GetNewInstance(ByVal url As String) As DatabaseServiceClient
        Return New DatabaseServiceClient(securityBinding(url), securityEndpoint(url))
    End Function

    Private Shared ReadOnly Property securityBinding(ByVal url As String) As BasicHttpBinding
        Get
            Dim httpIndivSecurityBinding As New BasicHttpBinding
            With httpIndivSecurityBinding
                .Name = "SecurityBypass"
                .CloseTimeout = TimeSpan.FromMinutes(1)
                .OpenTimeout = TimeSpan.FromMinutes(1)
                .ReceiveTimeout = TimeSpan.FromMinutes(10)
                .SendTimeout = TimeSpan.FromMinutes(1)
                .AllowCookies = False
                .BypassProxyOnLocal = False
                .HostNameComparisonMode = HostNameComparisonMode.StrongWildcard
                ' In buffered mode, WCF requires MaxBufferSize to equal MaxReceivedMessageSize.
                ' Both are Integer.MaxValue, so any reply up to that size is read whole into
                ' memory.
                .MaxBufferSize = Integer.MaxValue
                .MaxReceivedMessageSize = Integer.MaxValue
                .MaxBufferPoolSize = Integer.MaxValue
                .MessageEncoding = WSMessageEncoding.Text
                .TextEncoding = System.Text.Encoding.UTF8
                .TransferMode = TransferMode.Buffered
                .UseDefaultWebProxy = True

                .ReaderQuotas.MaxDepth = Integer.MaxValue
                .ReaderQuotas.MaxStringContentLength = Integer.MaxValue
                .ReaderQuotas.MaxArrayLength = Integer.MaxValue
                .ReaderQuotas.MaxBytesPerRead = Integer.MaxValue
                .ReaderQuotas.MaxNameTableCharCount = Integer.MaxValue

                If url.ToLower.Contains("https://") Then
                    .Security.Mode = BasicHttpSecurityMode.Transport
                Else
                    .Security.Mode = BasicHttpSecurityMode.None
                End If
                ' The client sends no HTTP credentials to the server or to the proxy.
                .Security.Transport.ClientCredentialType = HttpClientCredentialType.None
                .Security.Transport.ProxyCredentialType = HttpProxyCredentialType.None
                .Security.Transport.Realm = ""

                .Security.Message.ClientCredentialType = BasicHttpMessageCredentialType.UserName
                .Security.Message.AlgorithmSuite = System.ServiceModel.Security.SecurityAlgorithmSuite.Default
            End With
            Return httpIndivSecurityBinding
        End Get
    End Property

    Private Shared ReadOnly Property securityEndpoint(ByVal url As String) As EndpointAddress
        Get
            Return New EndpointAddress(url)
        End Get
    End Property

End Class
