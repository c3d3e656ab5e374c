' Declares the WCF service contract through which a channel or proxy calls a document-upload
' service, with fourteen operations covering upload details, custom file details, submissions,
' their files, form completion, enum lookup and a ping. Each operation appears as a synchronous
' method plus a Begin/End pair in the asynchronous programming model, and both forms share one
' Action and ReplyAction so they produce the same request and reply messages. A caller either
' calls the synchronous method, or calls Begin and then passes the returned IAsyncResult once to
' the matching End to get the result or the exception. Twelve operations take a SecurityClass
' argument; GetEnums and Ping take none.
Option Strict On
Option Explicit On



''' <summary>
''' ConfigurationName is the contract name that endpoint configuration must give to bind to this
''' interface, so renaming it here without changing the configuration makes channel creation fail to
''' find an endpoint.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ServiceModel.ServiceContractAttribute(ConfigurationName:="DocUploadSvc.IFormationDocumentUpload")>  _
Public Interface IFormationDocumentUpload
    
    ''' <summary>
    ''' The Action string is how the service dispatches the request and the ReplyAction labels the
    ''' response; if either differs from what the service declares, the call fails with an action
    ''' mismatch even though the signature matches.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormationDocumentUpload/GetDetails", ReplyAction:="http://tempuri.org/IFormationDocumentUpload/GetDetailsResponse")>  _
    Function GetDetails(ByVal SecurityDetails As SecurityClass) As ReturnResult_UploadDetails
    
    ''' <summary>
    ''' AsyncPattern:=True makes WCF treat this Begin method and EndGetDetails as one asynchronous
    ''' form of GetDetails rather than a separate operation. That is why the Action must equal the
    ''' synchronous version's. The callback runs when the reply arrives, and asyncState comes back
    ''' as the IAsyncResult's AsyncState.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormationDocumentUpload/GetDetails", ReplyAction:="http://tempuri.org/IFormationDocumentUpload/GetDetailsResponse")>  _
    Function BeginGetDetails(ByVal SecurityDetails As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    ''' <summary>
    ''' End methods carry no OperationContract attribute because WCF pairs them with their Begin
    ''' method by name. Calling one before completion blocks until the reply arrives, and faults or
    ''' communication errors surface here rather than in Begin.
    ''' </summary>
    Function EndGetDetails(ByVal result As System.IAsyncResult) As ReturnResult_UploadDetails
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormationDocumentUpload/SetDetails", ReplyAction:="http://tempuri.org/IFormationDocumentUpload/SetDetailsResponse")>  _
    Function SetDetails(ByVal UploadDetails As UploadDetailsClass, ByVal SecurityDetails As SecurityClass) As BaseResults
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormationDocumentUpload/SetDetails", ReplyAction:="http://tempuri.org/IFormationDocumentUpload/SetDetailsResponse")>  _
    Function BeginSetDetails(ByVal UploadDetails As UploadDetailsClass, ByVal SecurityDetails As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndSetDetails(ByVal result As System.IAsyncResult) As BaseResults
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormationDocumentUpload/GetCustomDetails", ReplyAction:="http://tempuri.org/IFormationDocumentUpload/GetCustomDetailsResponse")>  _
    Function GetCustomDetails(ByVal FormStructureID As Integer, ByVal SecurityDetails As SecurityClass) As ReturnResult_FileDetails
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormationDocumentUpload/GetCustomDetails", ReplyAction:="http://tempuri.org/IFormationDocumentUpload/GetCustomDetailsResponse")>  _
    Function BeginGetCustomDetails(ByVal FormStructureID As Integer, ByVal SecurityDetails As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndGetCustomDetails(ByVal result As System.IAsyncResult) As ReturnResult_FileDetails
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormationDocumentUpload/SetCustomDetails", ReplyAction:="http://tempuri.org/IFormationDocumentUpload/SetCustomDetailsResponse")>  _
    Function SetCustomDetails(ByVal FileDetails As FileDetailsClass, ByVal SecurityDetails As SecurityClass) As BaseResults
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormationDocumentUpload/SetCustomDetails", ReplyAction:="http://tempuri.org/IFormationDocumentUpload/SetCustomDetailsResponse")>  _
    Function BeginSetCustomDetails(ByVal FileDetails As FileDetailsClass, ByVal SecurityDetails As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndSetCustomDetails(ByVal result As System.IAsyncResult) As BaseResults
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormationDocumentUpload/CreateSubmission", ReplyAction:="http://tempuri.org/IFormationDocumentUpload/CreateSubmissionResponse")>  _
    Function CreateSubmission(ByVal FormStructureID As Integer, ByVal FilledFormID As Integer, ByVal SecurityDetails As SecurityClass) As ReturnResult_Identifier
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormationDocumentUpload/CreateSubmission", ReplyAction:="http://tempuri.org/IFormationDocumentUpload/CreateSubmissionResponse")>  _
    Function BeginCreateSubmission(ByVal FormStructureID As Integer, ByVal FilledFormID As Integer, ByVal SecurityDetails As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndCreateSubmission(ByVal result As System.IAsyncResult) As ReturnResult_Identifier
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormationDocumentUpload/GetSubmissions", ReplyAction:="http://tempuri.org/IFormationDocumentUpload/GetSubmissionsResponse")>  _
    Function GetSubmissions(ByVal SecurityDetails As SecurityClass) As ReturnResult_SubmissionItems
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormationDocumentUpload/GetSubmissions", ReplyAction:="http://tempuri.org/IFormationDocumentUpload/GetSubmissionsResponse")>  _
    Function BeginGetSubmissions(ByVal SecurityDetails As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndGetSubmissions(ByVal result As System.IAsyncResult) As ReturnResult_SubmissionItems
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormationDocumentUpload/GetUnsentSubmissions", ReplyAction:="http://tempuri.org/IFormationDocumentUpload/GetUnsentSubmissionsResponse")>  _
    Function GetUnsentSubmissions(ByVal SecurityDetails As SecurityClass) As ReturnResult_SubmissionItems
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormationDocumentUpload/GetUnsentSubmissions", ReplyAction:="http://tempuri.org/IFormationDocumentUpload/GetUnsentSubmissionsResponse")>  _
    Function BeginGetUnsentSubmissions(ByVal SecurityDetails As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndGetUnsentSubmissions(ByVal result As System.IAsyncResult) As ReturnResult_SubmissionItems
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormationDocumentUpload/UpdateSubmission", ReplyAction:="http://tempuri.org/IFormationDocumentUpload/UpdateSubmissionResponse")>  _
    Function UpdateSubmission(ByVal SubmissionDetails As SubmissionItem, ByVal SecurityDetails As SecurityClass) As BaseResults
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormationDocumentUpload/UpdateSubmission", ReplyAction:="http://tempuri.org/IFormationDocumentUpload/UpdateSubmissionResponse")>  _
    Function BeginUpdateSubmission(ByVal SubmissionDetails As SubmissionItem, ByVal SecurityDetails As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndUpdateSubmission(ByVal result As System.IAsyncResult) As BaseResults
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormationDocumentUpload/GetSubmissionData", ReplyAction:="http://tempuri.org/IFormationDocumentUpload/GetSubmissionDataResponse")>  _
    Function GetSubmissionData(ByVal SubmissionID As Integer, ByVal SecurityDetails As SecurityClass) As ReturnResult_FileList
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormationDocumentUpload/GetSubmissionData", ReplyAction:="http://tempuri.org/IFormationDocumentUpload/GetSubmissionDataResponse")>  _
    Function BeginGetSubmissionData(ByVal SubmissionID As Integer, ByVal SecurityDetails As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndGetSubmissionData(ByVal result As System.IAsyncResult) As ReturnResult_FileList
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormationDocumentUpload/GetFileData", ReplyAction:="http://tempuri.org/IFormationDocumentUpload/GetFileDataResponse")>  _
    Function GetFileData(ByVal FileID As Integer, ByVal SecurityDetails As SecurityClass) As ReturnResult_FileData
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormationDocumentUpload/GetFileData", ReplyAction:="http://tempuri.org/IFormationDocumentUpload/GetFileDataResponse")>  _
    Function BeginGetFileData(ByVal FileID As Integer, ByVal SecurityDetails As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndGetFileData(ByVal result As System.IAsyncResult) As ReturnResult_FileData
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormationDocumentUpload/SendSubmission", ReplyAction:="http://tempuri.org/IFormationDocumentUpload/SendSubmissionResponse")>  _
    Function SendSubmission(ByVal SubmissionID As Integer, ByVal SecurityDetails As SecurityClass) As BaseResults
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormationDocumentUpload/SendSubmission", ReplyAction:="http://tempuri.org/IFormationDocumentUpload/SendSubmissionResponse")>  _
    Function BeginSendSubmission(ByVal SubmissionID As Integer, ByVal SecurityDetails As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndSendSubmission(ByVal result As System.IAsyncResult) As BaseResults
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormationDocumentUpload/CompleteForm", ReplyAction:="http://tempuri.org/IFormationDocumentUpload/CompleteFormResponse")>  _
    Function CompleteForm(ByVal filledFormID As Integer, ByVal SecurityDetails As SecurityClass) As BaseResults
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormationDocumentUpload/CompleteForm", ReplyAction:="http://tempuri.org/IFormationDocumentUpload/CompleteFormResponse")>  _
    Function BeginCompleteForm(ByVal filledFormID As Integer, ByVal SecurityDetails As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndCompleteForm(ByVal result As System.IAsyncResult) As BaseResults
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormationDocumentUpload/GetEnums", ReplyAction:="http://tempuri.org/IFormationDocumentUpload/GetEnumsResponse")>  _
    Function GetEnums() As ReturnResult_Enums
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormationDocumentUpload/GetEnums", ReplyAction:="http://tempuri.org/IFormationDocumentUpload/GetEnumsResponse")>  _
    Function BeginGetEnums(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndGetEnums(ByVal result As System.IAsyncResult) As ReturnResult_Enums
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormationDocumentUpload/Ping", ReplyAction:="http://tempuri.org/IFormationDocumentUpload/PingResponse")>  _
    Function Ping(ByVal callTime As Date) As Pong
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormationDocumentUpload/Ping", ReplyAction:="http://tempuri.org/IFormationDocumentUpload/PingResponse")>  _
    Function BeginPing(ByVal callTime As Date, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    ''' <summary>
    ''' Completes BeginPing and returns the Pong. It must be given the IAsyncResult from BeginPing
    ''' on this same contract, not one from another Begin call.
    ''' </summary>
    Function EndPing(ByVal result As System.IAsyncResult) As Pong
End Interface
