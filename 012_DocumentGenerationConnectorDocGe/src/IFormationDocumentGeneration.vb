' Declares the client-side WCF contract for a remote document generation service, covering
' credential checks, a ping, document generation and email document generation. Each operation
' appears twice: once as a blocking call and once as a Begin/End pair in the IAsyncResult pattern.
' Both forms send the same SOAP action, so the service sees a single operation either way.
' Document requests carry a SecurityClass alongside a DocumentClass and return BaseResults, while
' the ping returns a Pong.
Imports Microsoft.VisualBasic
Imports System
Imports System.ServiceModel




''' <summary>
''' ConfigurationName must match the contract name in the client endpoint configuration, or the
''' channel factory cannot locate the endpoint settings for this interface.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ServiceModel.ServiceContractAttribute(ConfigurationName:="DocGenerationSvc.IFormationDocumentGeneration")>  _
Public Interface IFormationDocumentGeneration
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormationDocumentGeneration/CheckCredentials", ReplyAction:="http://tempuri.org/IFormationDocumentGeneration/CheckCredentialsResponse")>  _
    Function CheckCredentials(ByVal SecurityDetails As SecurityClass) As BaseResults
    
    ''' <summary>
    ''' AsyncPattern marks this as the asynchronous form of CheckCredentials; it reuses the same
    ''' Action and ReplyAction, so no extra operation is exposed.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormationDocumentGeneration/CheckCredentials", ReplyAction:="http://tempuri.org/IFormationDocumentGeneration/CheckCredentialsResponse")>  _
    Function BeginCheckCredentials(ByVal SecurityDetails As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    ''' <summary>
    ''' End methods carry no attribute because WCF pairs them with their Begin method by name.
    ''' Passing the IAsyncResult from the Begin call returns the reply or rethrows any fault.
    ''' </summary>
    Function EndCheckCredentials(ByVal result As System.IAsyncResult) As BaseResults
    
    ''' <summary>
    ''' Ping takes no SecurityClass, so it can check reachability without credentials.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormationDocumentGeneration/Ping", ReplyAction:="http://tempuri.org/IFormationDocumentGeneration/PingResponse")>  _
    Function Ping(ByVal callTime As Date) As Pong
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormationDocumentGeneration/Ping", ReplyAction:="http://tempuri.org/IFormationDocumentGeneration/PingResponse")>  _
    Function BeginPing(ByVal callTime As Date, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndPing(ByVal result As System.IAsyncResult) As Pong
    
    ''' <summary>
    ''' DocumentGeneration and GenerateEmailDocument share identical parameter and result types;
    ''' only the SOAP action tells the service which one to run.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormationDocumentGeneration/DocumentGeneration", ReplyAction:="http://tempuri.org/IFormationDocumentGeneration/DocumentGenerationResponse")>  _
    Function DocumentGeneration(ByVal credentials As SecurityClass, ByVal documentDetails As DocumentClass) As BaseResults
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormationDocumentGeneration/DocumentGeneration", ReplyAction:="http://tempuri.org/IFormationDocumentGeneration/DocumentGenerationResponse")>  _
    Function BeginDocumentGeneration(ByVal credentials As SecurityClass, ByVal documentDetails As DocumentClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndDocumentGeneration(ByVal result As System.IAsyncResult) As BaseResults
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormationDocumentGeneration/GenerateEmailDocument", ReplyAction:="http://tempuri.org/IFormationDocumentGeneration/GenerateEmailDocumentResponse")>  _
    Function GenerateEmailDocument(ByVal credentials As SecurityClass, ByVal documentDetails As DocumentClass) As BaseResults
    
    ''' <summary>
    ''' The callback runs when the reply arrives, and asyncState comes back through
    ''' IAsyncResult.AsyncState for use in the matching End call.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormationDocumentGeneration/GenerateEmailDocument", ReplyAction:="http://tempuri.org/IFormationDocumentGeneration/GenerateEmailDocumentResponse")>  _
    Function BeginGenerateEmailDocument(ByVal credentials As SecurityClass, ByVal documentDetails As DocumentClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndGenerateEmailDocument(ByVal result As System.IAsyncResult) As BaseResults
End Interface
