' Declares the client-side contract for a remote forms and integration service, plus the
' enumerations its messages carry. Each service operation appears twice: once as a blocking call,
' and once as a Begin/End pair that WCF binds to the same SOAP action, so callers can use either
' style against one endpoint. The enums are data contracts whose wire names and namespaces come
' from their attributes rather than from the VB names. That lets the serializer match them to the
' types the service defines.
Option Strict On
Option Explicit On

Imports System
Imports System.Runtime.Serialization
Imports System.Collections.ObjectModel



''' <summary>
''' The serializer matches this enum by the contract name FormMethod.Form in the FormsManagerService
''' namespace, not by the VB name. The VB name can change freely, but these attribute values must
''' stay as the service expects.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="FormMethod.Form", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService")>  _
Public Enum FormMethodForm
    
    ''' <summary>
    ''' EnumMember without a Value makes DataContractSerializer write the member name, such as
    ''' Insert, instead of the number. Renaming a member therefore changes the text sent on the
    ''' wire.
    ''' </summary>
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    None = 0
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Insert = 1
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Update = 2
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Deactivate = 3
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Activate = 4
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    ViewData = 5
End Enum

''' <summary>
''' ConfigurationName is the string that a client endpoint's contract setting in the application
''' configuration must use to select this interface.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ServiceModel.ServiceContractAttribute(ConfigurationName:="IntegrationServiceSvc.IFormationServ")>  _
Public Interface IFormationServ
    
    ''' <summary>
    ''' Action and ReplyAction name the request and reply messages. The service dispatches on these
    ''' URIs, so they must match its side exactly.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormationServ/ShowList", ReplyAction:="http://tempuri.org/IFormationServ/ShowListResponse")>  _
    Function ShowList(ByVal Request As DataRequest) As System.Collections.ObjectModel.ObservableCollection(Of ListResult)
    
    ''' <summary>
    ''' AsyncPattern marks this as the asynchronous form of ShowList. Because it carries the same
    ''' Action, the channel sends the same message as the blocking call and does not add a separate
    ''' operation.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormationServ/ShowList", ReplyAction:="http://tempuri.org/IFormationServ/ShowListResponse")>  _
    Function BeginShowList(ByVal Request As DataRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    ''' <summary>
    ''' This method has no attribute of its own: WCF pairs it with BeginShowList by name. It must
    ''' receive the IAsyncResult returned by that Begin call, and any fault from the service is
    ''' raised here rather than in Begin.
    ''' </summary>
    Function EndShowList(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of ListResult)
    
    ''' <summary>
    ''' Takes the same DataRequest as ShowList but returns a single DataResult instead of a list.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormationServ/GetData", ReplyAction:="http://tempuri.org/IFormationServ/GetDataResponse")>  _
    Function GetData(ByVal Request As DataRequest) As DataResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormationServ/GetData", ReplyAction:="http://tempuri.org/IFormationServ/GetDataResponse")>  _
    Function BeginGetData(ByVal Request As DataRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndGetData(ByVal result As System.IAsyncResult) As DataResult
    
    ''' <summary>
    ''' The only operation taking a SendRequest; its reply comes back as a SendResponse.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormationServ/Send", ReplyAction:="http://tempuri.org/IFormationServ/SendResponse")>  _
    Function Send(ByVal Request As SendRequest) As SendResponse
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormationServ/Send", ReplyAction:="http://tempuri.org/IFormationServ/SendResponse")>  _
    Function BeginSend(ByVal Request As SendRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndSend(ByVal result As System.IAsyncResult) As SendResponse
    
    ''' <summary>
    ''' Shares DataRequest with GetData but returns a collection of DataResult, one request yielding
    ''' many results.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormationServ/GetBatchData", ReplyAction:="http://tempuri.org/IFormationServ/GetBatchDataResponse")>  _
    Function GetBatchData(ByVal Request As DataRequest) As System.Collections.ObjectModel.ObservableCollection(Of DataResult)
    
    ''' <summary>
    ''' As with every pair here, the Begin and End halves must be called on the same client
    ''' instance, with End given this call's IAsyncResult.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormationServ/GetBatchData", ReplyAction:="http://tempuri.org/IFormationServ/GetBatchDataResponse")>  _
    Function BeginGetBatchData(ByVal Request As DataRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndGetBatchData(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of DataResult)
    
    ''' <summary>
    ''' Takes a MediaDetails value rather than a DataRequest and returns a MediaDetailsResult.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormationServ/DownloadMedia", ReplyAction:="http://tempuri.org/IFormationServ/DownloadMediaResponse")>  _
    Function DownloadMedia(ByVal Details As MediaDetails) As MediaDetailsResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormationServ/DownloadMedia", ReplyAction:="http://tempuri.org/IFormationServ/DownloadMediaResponse")>  _
    Function BeginDownloadMedia(ByVal Details As MediaDetails, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndDownloadMedia(ByVal result As System.IAsyncResult) As MediaDetailsResult
    
    ''' <summary>
    ''' The reply is a list of StructureResult. As with every list reply here, it is materialised as
    ''' an ObservableCollection on the client.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormationServ/GetStructure", ReplyAction:="http://tempuri.org/IFormationServ/GetStructureResponse")>  _
    Function GetStructure(ByVal Request As DataRequest) As System.Collections.ObjectModel.ObservableCollection(Of StructureResult)
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormationServ/GetStructure", ReplyAction:="http://tempuri.org/IFormationServ/GetStructureResponse")>  _
    Function BeginGetStructure(ByVal Request As DataRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndGetStructure(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of StructureResult)
    
    ''' <summary>
    ''' The only operation that sends a FormManagerClass to the service; the outcome comes back as
    ''' FormManagerResult.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormationServ/Save", ReplyAction:="http://tempuri.org/IFormationServ/SaveResponse")>  _
    Function Save(ByVal Value As FormManagerClass) As FormManagerResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormationServ/Save", ReplyAction:="http://tempuri.org/IFormationServ/SaveResponse")>  _
    Function BeginSave(ByVal Value As FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndSave(ByVal result As System.IAsyncResult) As FormManagerResult
    
    ''' <summary>
    ''' Plain string in and string out. Its lowercase operation name is part of the Action URI, and
    ''' the Begintest and Endtest names must keep that exact spelling for the pairing to hold.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormationServ/test", ReplyAction:="http://tempuri.org/IFormationServ/testResponse")>  _
    Function test(ByVal Request As String) As String
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormationServ/test", ReplyAction:="http://tempuri.org/IFormationServ/testResponse")>  _
    Function Begintest(ByVal Request As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function Endtest(ByVal result As System.IAsyncResult) As String
    
    ''' <summary>
    ''' Takes an AllMediaRequest and returns an AllMediaResult in one reply.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormationServ/DownloadAllMedia", ReplyAction:="http://tempuri.org/IFormationServ/DownloadAllMediaResponse")>  _
    Function DownloadAllMedia(ByVal MediaRequest As AllMediaRequest) As AllMediaResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormationServ/DownloadAllMedia", ReplyAction:="http://tempuri.org/IFormationServ/DownloadAllMediaResponse")>  _
    Function BeginDownloadAllMedia(ByVal MediaRequest As AllMediaRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndDownloadAllMedia(ByVal result As System.IAsyncResult) As AllMediaResult
End Interface

''' <summary>
''' This contract lives in the IntegrationService namespace, while the other enums here use
''' FormsManagerService. Moving it to a different namespace would stop the serializer from matching
''' it.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="MediaType.Media", [Namespace]:="http://schemas.datacontract.org/2004/07/IntegrationService")>  _
Public Enum MediaTypeMedia
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Photo = 0
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Video = 1
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Audio = 2
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Document = 3
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Predefine = 4
End Enum

''' <summary>
''' The members begin with an underscore. Because EnumMember has no Value, those underscored names
''' are exactly what is written to and read from the wire.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="MetaData.DataType", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService")>  _
Public Enum MetaDataDataType
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    _Date = 0
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    _DateTime = 1
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    _Text = 2
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    _Numeric = 3
End Enum

''' <summary>
''' Values are deserialized by name. A name arriving from the service that is not among these
''' members fails deserialization instead of mapping to a number.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="MetaData.Types", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService")>  _
Public Enum MetaDataTypes
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Person = 0
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Company = 1
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Building = 2
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Item = 3
End Enum
