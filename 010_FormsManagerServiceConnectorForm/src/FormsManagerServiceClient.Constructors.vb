
' Creates WCF clients for IFormsManagerService by passing each endpoint choice straight to
' ClientBase, which builds the channel from configuration or from an explicit binding and address.
Partial Public Class FormsManagerServiceClient
    Inherits System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService)
    Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService
    
    ''' <summary>
    ''' With no arguments, ClientBase uses this contract's endpoint from the application
    ''' configuration.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal endpointConfigurationName As String)
        MyBase.New(endpointConfigurationName)
    End Sub
    
    ''' <summary>
    ''' The named endpoint supplies the binding, while the given address replaces its configured
    ''' one.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Reads no endpoint configuration, so the caller must supply both binding and address.
    ''' </summary>
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub
    
End Class
