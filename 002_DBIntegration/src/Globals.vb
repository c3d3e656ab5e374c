Imports System.IO
Imports System.Runtime.Serialization
Imports System.ServiceModel

''' <summary>
''' The integration service's address, error e-mail and client, shared by every screen of this
''' part. The shell's logon fills endpointURL and EmailError from the company's integration link.
''' </summary>
Public Module Globals

    ''' <summary>
    ''' "http://noAddress.com" (or blank) means no integration service is set for the company.
    ''' </summary>
    Public Property endpointURL As String = "http://noAddress.com"
    Public Property EmailError As String = ""

    Public Enum rowStatus
        isNormal
        isWarning
        isError
    End Enum

    ''' <summary>
    ''' A client for the current endpointURL, or Nothing when the address is not a valid URL.
    ''' </summary>
    Public ReadOnly Property IntegrationService As DBIntegrationSvc.DBIntegrationServiceClient
        Get
            Return NewServiceInstance()
        End Get
    End Property

    ''' <summary>
    ''' Builds a client for endpointURL in code (https means Transport security), in the way of the
    ''' connectors' ServiceInstance classes. Returns Nothing when endpointURL is not an absolute URL.
    ''' </summary>
    Public Function NewServiceInstance() As DBIntegrationSvc.DBIntegrationServiceClient
        Dim address As Uri = Nothing
        If String.IsNullOrWhiteSpace(endpointURL) OrElse Not Uri.TryCreate(endpointURL, UriKind.Absolute, address) Then
            Return Nothing
        End If

        Dim binding As New BasicHttpBinding
        binding.Name = "SecurityBypass"
        binding.SendTimeout = TimeSpan.FromMinutes(1)
        binding.ReceiveTimeout = TimeSpan.FromMinutes(10)
        binding.MaxBufferSize = Integer.MaxValue
        binding.MaxReceivedMessageSize = Integer.MaxValue
        binding.MaxBufferPoolSize = Integer.MaxValue
        binding.ReaderQuotas.MaxDepth = Integer.MaxValue
        binding.ReaderQuotas.MaxStringContentLength = Integer.MaxValue
        binding.ReaderQuotas.MaxArrayLength = Integer.MaxValue
        binding.ReaderQuotas.MaxBytesPerRead = Integer.MaxValue
        binding.ReaderQuotas.MaxNameTableCharCount = Integer.MaxValue
        If address.Scheme = Uri.UriSchemeHttps Then
            binding.Security.Mode = BasicHttpSecurityMode.Transport
        Else
            binding.Security.Mode = BasicHttpSecurityMode.None
        End If

        Return New DBIntegrationSvc.DBIntegrationServiceClient(binding, New EndpointAddress(address))
    End Function

    ''' <summary>
    ''' Fills newObject (which must not be Nothing, as its type picks the reader) with a copy of
    ''' objecToCopy. The service types here are data contracts, so the copy goes through the
    ''' DataContractSerializer.
    ''' </summary>
    Sub DeepCopy(ByRef newObject As Object, ByVal objecToCopy As Object)

        Using memStream As New MemoryStream
            Dim serializer As New DataContractSerializer(objecToCopy.GetType)
            serializer.WriteObject(memStream, objecToCopy)

            memStream.Position = 0

            Dim objSerializer As New DataContractSerializer(newObject.GetType)
            newObject = objSerializer.ReadObject(memStream)
        End Using

    End Sub

End Module
