' Declares the client-side contract through which the program calls a remote forms service over
' WCF, with each operation present both as a blocking method and as a Begin/End pair that WCF maps
' onto the same request and reply messages. A caller either calls the plain method and waits for
' the reply, or calls Begin with a callback and a state object and later passes the returned
' IAsyncResult to the matching End, which yields the same result type or throws the fault raised
' by the call. Requests carry data classes such as FormStructureClass, and replies come back
' either as one result object or as an ObservableCollection of result objects. The interface keeps
' no state of its own; a channel or client class built on it supplies the endpoint, which it finds
' through the configuration name. Option Strict On turns implicit narrowing conversions and late
' binding into compile errors, so values passed to and taken from these calls must already have
' the declared types.
Option Strict On
Option Explicit On



''' <summary>
''' ConfigurationName is the key WCF matches against the contract attribute of a client endpoint in
''' the application configuration, so that entry must use this exact string or no endpoint is found
''' when the channel is created. No Namespace is given, so every Action below starts with the
''' default service namespace followed by the contract name.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ServiceModel.ServiceContractAttribute(ConfigurationName:="FormsCreatorSvc.IFormsCreationService")>  _
Public Interface IFormsCreationService
    
    ''' <summary>
    ''' Each Action is the service namespace, the contract name and the operation name joined by
    ''' slashes, and ReplyAction is the same string with Response appended; the service dispatches
    ''' on these strings, so they must match its contract exactly. The request body wraps the
    ''' parameters in declaration order under element names taken from the parameter names, so
    ''' renaming FormsDetails or newCompanyId changes what the service receives.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/SaveAsFunction", ReplyAction:="http://tempuri.org/IFormsCreationService/SaveAsFunctionResponse")>  _
    Function SaveAsFunction(ByVal FormsDetails As FormStructureClass, ByVal newCompanyId As Integer) As FormStructureReturnClass
    
    ''' <summary>
    ''' AsyncPattern:=True marks this Begin method and EndSaveAsFunction as the asynchronous shape
    ''' of the same operation; because the Action and ReplyAction repeat those of the plain method,
    ''' WCF treats both shapes as one operation and sends identical messages. Begin keeps the
    ''' operation's own parameters, the Integer included, ahead of the AsyncCallback and state
    ''' object, and returns without waiting for the reply.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/SaveAsFunction", ReplyAction:="http://tempuri.org/IFormsCreationService/SaveAsFunctionResponse")>  _
    Function BeginSaveAsFunction(ByVal FormsDetails As FormStructureClass, ByVal newCompanyId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    ''' <summary>
    ''' End methods carry no attribute; WCF pairs each with its Begin by name, so the two names must
    ''' change together. End must receive the IAsyncResult returned by that Begin call, blocks if
    ''' the reply has not yet arrived, and throws here any fault or communication error from the
    ''' call rather than from Begin.
    ''' </summary>
    Function EndSaveAsFunction(ByVal result As System.IAsyncResult) As FormStructureReturnClass
    
    ''' <summary>
    ''' Unlike SaveAsFunction this takes only the form structure, yet returns the same single
    ''' FormStructureReturnClass, so code reading that reply can serve both calls.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/FormsFunctions", ReplyAction:="http://tempuri.org/IFormsCreationService/FormsFunctionsResponse")>  _
    Function FormsFunctions(ByVal FormsDetails As FormStructureClass) As FormStructureReturnClass
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/FormsFunctions", ReplyAction:="http://tempuri.org/IFormsCreationService/FormsFunctionsResponse")>  _
    Function BeginFormsFunctions(ByVal FormsDetails As FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndFormsFunctions(ByVal result As System.IAsyncResult) As FormStructureReturnClass
    
    ''' <summary>
    ''' The repeated elements of the reply are deserialized into an ObservableCollection of
    ''' AssignFormListResult, which raises change notifications when items are added or removed
    ''' after the call, so the result can be bound directly to a list view.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/ListFormsFunctions", ReplyAction:="http://tempuri.org/IFormsCreationService/ListFormsFunctionsResponse")>  _
    Function ListFormsFunctions(ByVal FormsDetails As AssignFormList) As System.Collections.ObjectModel.ObservableCollection(Of AssignFormListResult)
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/ListFormsFunctions", ReplyAction:="http://tempuri.org/IFormsCreationService/ListFormsFunctionsResponse")>  _
    Function BeginListFormsFunctions(ByVal FormsDetails As AssignFormList, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndListFormsFunctions(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of AssignFormListResult)
    
    ''' <summary>
    ''' ListuersByFormID and ListuersAssignedByFormID share the AssignUserFormList request type and
    ''' the AssignUserFormListResult collection reply, so they differ only in Action; calling the
    ''' wrong one still compiles and returns a reply of the same shape.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/ListuersByFormID", ReplyAction:="http://tempuri.org/IFormsCreationService/ListuersByFormIDResponse")>  _
    Function ListuersByFormID(ByVal FormsDetails As AssignUserFormList) As System.Collections.ObjectModel.ObservableCollection(Of AssignUserFormListResult)
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/ListuersByFormID", ReplyAction:="http://tempuri.org/IFormsCreationService/ListuersByFormIDResponse")>  _
    Function BeginListuersByFormID(ByVal FormsDetails As AssignUserFormList, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndListuersByFormID(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of AssignUserFormListResult)
    
    ''' <summary>
    ''' Returns one AssignDepartmentFormListResult rather than a collection, the same type
    ''' ListDepartmentsAssignedByFormID returns, so one routine can read either reply.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/UpdateDepartmentsByFormId", ReplyAction:="http://tempuri.org/IFormsCreationService/UpdateDepartmentsByFormIdResponse")>  _
    Function UpdateDepartmentsByFormId(ByVal FormsDetails As AssignDepartmentFormList) As AssignDepartmentFormListResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/UpdateDepartmentsByFormId", ReplyAction:="http://tempuri.org/IFormsCreationService/UpdateDepartmentsByFormIdResponse")>  _
    Function BeginUpdateDepartmentsByFormId(ByVal FormsDetails As AssignDepartmentFormList, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndUpdateDepartmentsByFormId(ByVal result As System.IAsyncResult) As AssignDepartmentFormListResult
    
    ''' <summary>
    ''' The parameter here is named FormsClass rather than FormsDetails; as that name becomes the
    ''' request element name, it must stay as the service's contract spells it even though the type
    ''' is the same FormStructureClass used elsewhere.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/FormsGroupListGetbyCompanyId", ReplyAction:="http://tempuri.org/IFormsCreationService/FormsGroupListGetbyCompanyIdResponse")>  _
    Function FormsGroupListGetbyCompanyId(ByVal FormsClass As FormStructureClass) As System.Collections.ObjectModel.ObservableCollection(Of FormGroupsResult)
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/FormsGroupListGetbyCompanyId", ReplyAction:="http://tempuri.org/IFormsCreationService/FormsGroupListGetbyCompanyIdResponse")>  _
    Function BeginFormsGroupListGetbyCompanyId(ByVal FormsClass As FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndFormsGroupListGetbyCompanyId(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormGroupsResult)
    
    ''' <summary>
    ''' ListFormsByCompanyID, FormsData, ShowHistory10, ShowHistory, FrmStrucDataSelectMobile and
    ''' ListDraftFormsByCompanyID all take one FormStructureClass and return a collection of
    ''' FormStructureReturnClass, so the compiler cannot tell one from another and only the chosen
    ''' method decides which Action is sent.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/ListFormsByCompanyID", ReplyAction:="http://tempuri.org/IFormsCreationService/ListFormsByCompanyIDResponse")>  _
    Function ListFormsByCompanyID(ByVal FormsClass As FormStructureClass) As System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass)
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/ListFormsByCompanyID", ReplyAction:="http://tempuri.org/IFormsCreationService/ListFormsByCompanyIDResponse")>  _
    Function BeginListFormsByCompanyID(ByVal FormsClass As FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndListFormsByCompanyID(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass)
    
    ''' <summary>
    ''' The plain form blocks the calling thread until the reply arrives or the binding's send
    ''' timeout elapses, at which point a TimeoutException is thrown; on a UI thread the Begin form
    ''' keeps the interface responsive.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/FormsData", ReplyAction:="http://tempuri.org/IFormsCreationService/FormsDataResponse")>  _
    Function FormsData(ByVal FormsClass As FormStructureClass) As System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass)
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/FormsData", ReplyAction:="http://tempuri.org/IFormsCreationService/FormsDataResponse")>  _
    Function BeginFormsData(ByVal FormsClass As FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndFormsData(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass)
    
    ''' <summary>
    ''' ListUserAssignedForms and ListUserAssignedFormsForMobile take FormStructureClass and return
    ''' collections of FormGroupsResult, the same element type FormsGroupListGetbyCompanyId returns,
    ''' so one binding routine can consume all three replies.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/ListUserAssignedForms", ReplyAction:="http://tempuri.org/IFormsCreationService/ListUserAssignedFormsResponse")>  _
    Function ListUserAssignedForms(ByVal FormsClass As FormStructureClass) As System.Collections.ObjectModel.ObservableCollection(Of FormGroupsResult)
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/ListUserAssignedForms", ReplyAction:="http://tempuri.org/IFormsCreationService/ListUserAssignedFormsResponse")>  _
    Function BeginListUserAssignedForms(ByVal FormsClass As FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndListUserAssignedForms(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormGroupsResult)
    
    ''' <summary>
    ''' Returns a single FormGroupStructureResult rather than a collection;
    ''' ListGroupsAndAssignedFormsWithEmailTemplates returns the same type from the same request
    ''' type.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/ListGroupsAndAssignedForms", ReplyAction:="http://tempuri.org/IFormsCreationService/ListGroupsAndAssignedFormsResponse")>  _
    Function ListGroupsAndAssignedForms(ByVal FormsClass As FormStructureClass) As FormGroupStructureResult
    
    ''' <summary>
    ''' The asyncState object is not sent to the service; it comes back unchanged through the
    ''' AsyncState property of the IAsyncResult, which lets the callback recover context such as the
    ''' proxy on which to call End.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/ListGroupsAndAssignedForms", ReplyAction:="http://tempuri.org/IFormsCreationService/ListGroupsAndAssignedFormsResponse")>  _
    Function BeginListGroupsAndAssignedForms(ByVal FormsClass As FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndListGroupsAndAssignedForms(ByVal result As System.IAsyncResult) As FormGroupStructureResult
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/ListuersAssignedByFormID", ReplyAction:="http://tempuri.org/IFormsCreationService/ListuersAssignedByFormIDResponse")>  _
    Function ListuersAssignedByFormID(ByVal FormsDetails As AssignUserFormList) As System.Collections.ObjectModel.ObservableCollection(Of AssignUserFormListResult)
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/ListuersAssignedByFormID", ReplyAction:="http://tempuri.org/IFormsCreationService/ListuersAssignedByFormIDResponse")>  _
    Function BeginListuersAssignedByFormID(ByVal FormsDetails As AssignUserFormList, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    ''' <summary>
    ''' End should be called once per Begin; the returned collection is the only copy of the reply,
    ''' so callers keep it rather than calling End again, which the async result does not allow.
    ''' </summary>
    Function EndListuersAssignedByFormID(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of AssignUserFormListResult)
    
    ''' <summary>
    ''' This takes AssignUserFormList, the request type of the user listings, not the
    ''' AssignDepartmentFormList that UpdateDepartmentsByFormId takes, so a caller reading assigned
    ''' departments builds the user-list request.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/ListDepartmentsAssignedByFormID", ReplyAction:="http://tempuri.org/IFormsCreationService/ListDepartmentsAssignedByFormIDResponse")>  _
    Function ListDepartmentsAssignedByFormID(ByVal FormsDetails As AssignUserFormList) As AssignDepartmentFormListResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/ListDepartmentsAssignedByFormID", ReplyAction:="http://tempuri.org/IFormsCreationService/ListDepartmentsAssignedByFormIDResponse")>  _
    Function BeginListDepartmentsAssignedByFormID(ByVal FormsDetails As AssignUserFormList, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndListDepartmentsAssignedByFormID(ByVal result As System.IAsyncResult) As AssignDepartmentFormListResult
    
    ''' <summary>
    ''' ShowHistory10 and ShowHistory share request and reply types; the digits are part of the
    ''' operation name and therefore of the Action and the message element names, so they cannot be
    ''' dropped on this side alone.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/ShowHistory10", ReplyAction:="http://tempuri.org/IFormsCreationService/ShowHistory10Response")>  _
    Function ShowHistory10(ByVal FormsClass As FormStructureClass) As System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass)
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/ShowHistory10", ReplyAction:="http://tempuri.org/IFormsCreationService/ShowHistory10Response")>  _
    Function BeginShowHistory10(ByVal FormsClass As FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndShowHistory10(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass)
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/ShowHistory", ReplyAction:="http://tempuri.org/IFormsCreationService/ShowHistoryResponse")>  _
    Function ShowHistory(ByVal FormsClass As FormStructureClass) As System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass)
    
    ''' <summary>
    ''' If Nothing is passed as the callback, the caller must wait on the returned IAsyncResult
    ''' through its AsyncWaitHandle or IsCompleted and then call EndShowHistory; End is still the
    ''' only way to get the collection.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/ShowHistory", ReplyAction:="http://tempuri.org/IFormsCreationService/ShowHistoryResponse")>  _
    Function BeginShowHistory(ByVal FormsClass As FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndShowHistory(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass)
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/FrmStrucDataSelectMobile", ReplyAction:="http://tempuri.org/IFormsCreationService/FrmStrucDataSelectMobileResponse")>  _
    Function FrmStrucDataSelectMobile(ByVal Forms As FormStructureClass) As System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass)
    
    ''' <summary>
    ''' The callback given to Begin can run on a worker or I/O thread chosen by WCF rather than the
    ''' UI thread, so code that fills a bound ObservableCollection from it has to marshal the update
    ''' to the UI thread first.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/FrmStrucDataSelectMobile", ReplyAction:="http://tempuri.org/IFormsCreationService/FrmStrucDataSelectMobileResponse")>  _
    Function BeginFrmStrucDataSelectMobile(ByVal Forms As FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndFrmStrucDataSelectMobile(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass)
    
    ''' <summary>
    ''' ResetOnlineLink, ListOnlineForms and AssignFormsOnline return one AssignFormsOnlineResult,
    ''' while AssignIntegratedForms and ListIntegratedForms return a collection of that same type,
    ''' so a change to that data class affects all five replies.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/ResetOnlineLink", ReplyAction:="http://tempuri.org/IFormsCreationService/ResetOnlineLinkResponse")>  _
    Function ResetOnlineLink(ByVal FormsClass As FormStructureClass) As AssignFormsOnlineResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/ResetOnlineLink", ReplyAction:="http://tempuri.org/IFormsCreationService/ResetOnlineLinkResponse")>  _
    Function BeginResetOnlineLink(ByVal FormsClass As FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndResetOnlineLink(ByVal result As System.IAsyncResult) As AssignFormsOnlineResult
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/ListOnlineForms", ReplyAction:="http://tempuri.org/IFormsCreationService/ListOnlineFormsResponse")>  _
    Function ListOnlineForms(ByVal FormsClass As FormStructureClass) As AssignFormsOnlineResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/ListOnlineForms", ReplyAction:="http://tempuri.org/IFormsCreationService/ListOnlineFormsResponse")>  _
    Function BeginListOnlineForms(ByVal FormsClass As FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndListOnlineForms(ByVal result As System.IAsyncResult) As AssignFormsOnlineResult
    
    ''' <summary>
    ''' AssignFormsOnline and AssignIntegratedForms both send AssignOnlineFormList; they differ in
    ''' Action and in whether one result or a collection comes back.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/AssignFormsOnline", ReplyAction:="http://tempuri.org/IFormsCreationService/AssignFormsOnlineResponse")>  _
    Function AssignFormsOnline(ByVal FormsClass As AssignOnlineFormList) As AssignFormsOnlineResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/AssignFormsOnline", ReplyAction:="http://tempuri.org/IFormsCreationService/AssignFormsOnlineResponse")>  _
    Function BeginAssignFormsOnline(ByVal FormsClass As AssignOnlineFormList, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndAssignFormsOnline(ByVal result As System.IAsyncResult) As AssignFormsOnlineResult
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/AssignIntegratedForms", ReplyAction:="http://tempuri.org/IFormsCreationService/AssignIntegratedFormsResponse")>  _
    Function AssignIntegratedForms(ByVal FormsClass As AssignOnlineFormList) As System.Collections.ObjectModel.ObservableCollection(Of AssignFormsOnlineResult)
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/AssignIntegratedForms", ReplyAction:="http://tempuri.org/IFormsCreationService/AssignIntegratedFormsResponse")>  _
    Function BeginAssignIntegratedForms(ByVal FormsClass As AssignOnlineFormList, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndAssignIntegratedForms(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of AssignFormsOnlineResult)
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/ListIntegratedForms", ReplyAction:="http://tempuri.org/IFormsCreationService/ListIntegratedFormsResponse")>  _
    Function ListIntegratedForms(ByVal FormsClass As FormStructureClass) As System.Collections.ObjectModel.ObservableCollection(Of AssignFormsOnlineResult)
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/ListIntegratedForms", ReplyAction:="http://tempuri.org/IFormsCreationService/ListIntegratedFormsResponse")>  _
    Function BeginListIntegratedForms(ByVal FormsClass As FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndListIntegratedForms(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of AssignFormsOnlineResult)
    
    ''' <summary>
    ''' This is the only operation whose request carries a String part, followed by a SecurityClass
    ''' part; both are wrapped in that order, and the Begin form below keeps them ahead of the
    ''' callback and state.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/GetFormFromGuid", ReplyAction:="http://tempuri.org/IFormsCreationService/GetFormFromGuidResponse")>  _
    Function GetFormFromGuid(ByVal guid As String, ByVal security As SecurityClass) As GetFormFromGuidResult
    
    ''' <summary>
    ''' Begin can throw at once if the channel is already closed or faulted, before any message is
    ''' sent; errors that happen after sending surface from EndGetFormFromGuid instead.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/GetFormFromGuid", ReplyAction:="http://tempuri.org/IFormsCreationService/GetFormFromGuidResponse")>  _
    Function BeginGetFormFromGuid(ByVal guid As String, ByVal security As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndGetFormFromGuid(ByVal result As System.IAsyncResult) As GetFormFromGuidResult
    
    ''' <summary>
    ''' AssignMultipleForms and ListAssignToMultipleUser both send FilledFomsMultipleUser and
    ''' receive FilledFomrsMultipleUserResult, so only the Action separates the two calls.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/AssignMultipleForms", ReplyAction:="http://tempuri.org/IFormsCreationService/AssignMultipleFormsResponse")>  _
    Function AssignMultipleForms(ByVal FormsClass As FilledFomsMultipleUser) As FilledFomrsMultipleUserResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/AssignMultipleForms", ReplyAction:="http://tempuri.org/IFormsCreationService/AssignMultipleFormsResponse")>  _
    Function BeginAssignMultipleForms(ByVal FormsClass As FilledFomsMultipleUser, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndAssignMultipleForms(ByVal result As System.IAsyncResult) As FilledFomrsMultipleUserResult
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/ListAssignToMultipleUser", ReplyAction:="http://tempuri.org/IFormsCreationService/ListAssignToMultipleUserResponse")>  _
    Function ListAssignToMultipleUser(ByVal FormsClass As FilledFomsMultipleUser) As FilledFomrsMultipleUserResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/ListAssignToMultipleUser", ReplyAction:="http://tempuri.org/IFormsCreationService/ListAssignToMultipleUserResponse")>  _
    Function BeginListAssignToMultipleUser(ByVal FormsClass As FilledFomsMultipleUser, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndListAssignToMultipleUser(ByVal result As System.IAsyncResult) As FilledFomrsMultipleUserResult
    
    ''' <summary>
    ''' EmailAlertFunction and ListEmailAlert both exchange EmailAlertClass for
    ''' EmailAlertReturnClass; the parameter is named Forms here and FormsClass in ListEmailAlert,
    ''' and each name is what its own request element carries.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/EmailAlertFunction", ReplyAction:="http://tempuri.org/IFormsCreationService/EmailAlertFunctionResponse")>  _
    Function EmailAlertFunction(ByVal Forms As EmailAlertClass) As EmailAlertReturnClass
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/EmailAlertFunction", ReplyAction:="http://tempuri.org/IFormsCreationService/EmailAlertFunctionResponse")>  _
    Function BeginEmailAlertFunction(ByVal Forms As EmailAlertClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndEmailAlertFunction(ByVal result As System.IAsyncResult) As EmailAlertReturnClass
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/ListEmailAlert", ReplyAction:="http://tempuri.org/IFormsCreationService/ListEmailAlertResponse")>  _
    Function ListEmailAlert(ByVal FormsClass As EmailAlertClass) As EmailAlertReturnClass
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/ListEmailAlert", ReplyAction:="http://tempuri.org/IFormsCreationService/ListEmailAlertResponse")>  _
    Function BeginListEmailAlert(ByVal FormsClass As EmailAlertClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndListEmailAlert(ByVal result As System.IAsyncResult) As EmailAlertReturnClass
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/ListUserAssignedFormsForMobile", ReplyAction:="http://tempuri.org/IFormsCreationService/ListUserAssignedFormsForMobileResponse")>  _
    Function ListUserAssignedFormsForMobile(ByVal FormsClass As FormStructureClass) As System.Collections.ObjectModel.ObservableCollection(Of FormGroupsResult)
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/ListUserAssignedFormsForMobile", ReplyAction:="http://tempuri.org/IFormsCreationService/ListUserAssignedFormsForMobileResponse")>  _
    Function BeginListUserAssignedFormsForMobile(ByVal FormsClass As FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndListUserAssignedFormsForMobile(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormGroupsResult)
    
    ''' <summary>
    ''' The spelling DefaltStatus is the operation name on the wire, carried in the Action and the
    ''' message element names, so it cannot be changed in this interface alone without the service
    ''' ceasing to recognize the call.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/DefaltStatus", ReplyAction:="http://tempuri.org/IFormsCreationService/DefaltStatusResponse")>  _
    Function DefaltStatus(ByVal Forms As FormStructureClass) As FormStructureReturnClass
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/DefaltStatus", ReplyAction:="http://tempuri.org/IFormsCreationService/DefaltStatusResponse")>  _
    Function BeginDefaltStatus(ByVal Forms As FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndDefaltStatus(ByVal result As System.IAsyncResult) As FormStructureReturnClass
    
    ''' <summary>
    ''' Has the same parameters and result type as SaveAsFunction, so the two are interchangeable at
    ''' compile time; in the Begin form the Integer again sits between the form structure and the
    ''' callback.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/SaveAsFunctionForTracker", ReplyAction:="http://tempuri.org/IFormsCreationService/SaveAsFunctionForTrackerResponse")>  _
    Function SaveAsFunctionForTracker(ByVal FormsDetails As FormStructureClass, ByVal newCompanyId As Integer) As FormStructureReturnClass
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/SaveAsFunctionForTracker", ReplyAction:="http://tempuri.org/IFormsCreationService/SaveAsFunctionForTrackerResponse")>  _
    Function BeginSaveAsFunctionForTracker(ByVal FormsDetails As FormStructureClass, ByVal newCompanyId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndSaveAsFunctionForTracker(ByVal result As System.IAsyncResult) As FormStructureReturnClass
    
    ''' <summary>
    ''' CurrencyFunction and ListCurrencyDetails both take CurrencyDetails and return
    ''' CurrencyResult, differing only in Action.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/CurrencyFunction", ReplyAction:="http://tempuri.org/IFormsCreationService/CurrencyFunctionResponse")>  _
    Function CurrencyFunction(ByVal Currency As CurrencyDetails) As CurrencyResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/CurrencyFunction", ReplyAction:="http://tempuri.org/IFormsCreationService/CurrencyFunctionResponse")>  _
    Function BeginCurrencyFunction(ByVal Currency As CurrencyDetails, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndCurrencyFunction(ByVal result As System.IAsyncResult) As CurrencyResult
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/ListCurrencyDetails", ReplyAction:="http://tempuri.org/IFormsCreationService/ListCurrencyDetailsResponse")>  _
    Function ListCurrencyDetails(ByVal Currency As CurrencyDetails) As CurrencyResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/ListCurrencyDetails", ReplyAction:="http://tempuri.org/IFormsCreationService/ListCurrencyDetailsResponse")>  _
    Function BeginListCurrencyDetails(ByVal Currency As CurrencyDetails, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndListCurrencyDetails(ByVal result As System.IAsyncResult) As CurrencyResult
    
    ''' <summary>
    ''' SaveStatusConditions, GetStatusConditions and their Multi variants all take
    ''' StatusConditionDetails and return StatusConditionsResult, so the four calls share one
    ''' request and one reply shape and are told apart only by their Action strings.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/SaveStatusConditions", ReplyAction:="http://tempuri.org/IFormsCreationService/SaveStatusConditionsResponse")>  _
    Function SaveStatusConditions(ByVal statusCondition As StatusConditionDetails) As StatusConditionsResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/SaveStatusConditions", ReplyAction:="http://tempuri.org/IFormsCreationService/SaveStatusConditionsResponse")>  _
    Function BeginSaveStatusConditions(ByVal statusCondition As StatusConditionDetails, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndSaveStatusConditions(ByVal result As System.IAsyncResult) As StatusConditionsResult
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/GetStatusConditions", ReplyAction:="http://tempuri.org/IFormsCreationService/GetStatusConditionsResponse")>  _
    Function GetStatusConditions(ByVal statusCondition As StatusConditionDetails) As StatusConditionsResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/GetStatusConditions", ReplyAction:="http://tempuri.org/IFormsCreationService/GetStatusConditionsResponse")>  _
    Function BeginGetStatusConditions(ByVal statusCondition As StatusConditionDetails, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndGetStatusConditions(ByVal result As System.IAsyncResult) As StatusConditionsResult
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/SaveStatusConditionsMulti", ReplyAction:="http://tempuri.org/IFormsCreationService/SaveStatusConditionsMultiResponse")>  _
    Function SaveStatusConditionsMulti(ByVal statusCondition As StatusConditionDetails) As StatusConditionsResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/SaveStatusConditionsMulti", ReplyAction:="http://tempuri.org/IFormsCreationService/SaveStatusConditionsMultiResponse")>  _
    Function BeginSaveStatusConditionsMulti(ByVal statusCondition As StatusConditionDetails, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndSaveStatusConditionsMulti(ByVal result As System.IAsyncResult) As StatusConditionsResult
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/GetStatusConditionsMulti", ReplyAction:="http://tempuri.org/IFormsCreationService/GetStatusConditionsMultiResponse")>  _
    Function GetStatusConditionsMulti(ByVal statusCondition As StatusConditionDetails) As StatusConditionsResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/GetStatusConditionsMulti", ReplyAction:="http://tempuri.org/IFormsCreationService/GetStatusConditionsMultiResponse")>  _
    Function BeginGetStatusConditionsMulti(ByVal statusCondition As StatusConditionDetails, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndGetStatusConditionsMulti(ByVal result As System.IAsyncResult) As StatusConditionsResult
    
    ''' <summary>
    ''' FlattableForms takes AssignFlatFormList while DisplayFlatTableForms takes
    ''' FormStructureClass, yet both return collections of AssignFormsFlatResult, so one routine can
    ''' read either reply.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/FlattableForms", ReplyAction:="http://tempuri.org/IFormsCreationService/FlattableFormsResponse")>  _
    Function FlattableForms(ByVal FormsClass As AssignFlatFormList) As System.Collections.ObjectModel.ObservableCollection(Of AssignFormsFlatResult)
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/FlattableForms", ReplyAction:="http://tempuri.org/IFormsCreationService/FlattableFormsResponse")>  _
    Function BeginFlattableForms(ByVal FormsClass As AssignFlatFormList, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndFlattableForms(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of AssignFormsFlatResult)
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/DisplayFlatTableForms", ReplyAction:="http://tempuri.org/IFormsCreationService/DisplayFlatTableFormsResponse")>  _
    Function DisplayFlatTableForms(ByVal FormsClass As FormStructureClass) As System.Collections.ObjectModel.ObservableCollection(Of AssignFormsFlatResult)
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/DisplayFlatTableForms", ReplyAction:="http://tempuri.org/IFormsCreationService/DisplayFlatTableFormsResponse")>  _
    Function BeginDisplayFlatTableForms(ByVal FormsClass As FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndDisplayFlatTableForms(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of AssignFormsFlatResult)
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/ListDraftFormsByCompanyID", ReplyAction:="http://tempuri.org/IFormsCreationService/ListDraftFormsByCompanyIDResponse")>  _
    Function ListDraftFormsByCompanyID(ByVal FormsClass As FormStructureClass) As System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass)
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/ListDraftFormsByCompanyID", ReplyAction:="http://tempuri.org/IFormsCreationService/ListDraftFormsByCompanyIDResponse")>  _
    Function BeginListDraftFormsByCompanyID(ByVal FormsClass As FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndListDraftFormsByCompanyID(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass)
    
    ''' <summary>
    ''' The ReplyAction literal is split with &amp; and a line continuation; both halves are
    ''' constants, so the attribute receives one joined string ending in Response, and any edit must
    ''' keep the halves joining exactly as the Begin form below repeats them.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/ListGroupsAndAssignedFormsWithEmailTemplates", ReplyAction:="http://tempuri.org/IFormsCreationService/ListGroupsAndAssignedFormsWithEmailTemplatesRe"& _ 
        "sponse")>  _
    Function ListGroupsAndAssignedFormsWithEmailTemplates(ByVal FormsClass As FormStructureClass) As FormGroupStructureResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/ListGroupsAndAssignedFormsWithEmailTemplates", ReplyAction:="http://tempuri.org/IFormsCreationService/ListGroupsAndAssignedFormsWithEmailTemplatesRe"& _ 
        "sponse")>  _
    Function BeginListGroupsAndAssignedFormsWithEmailTemplates(ByVal FormsClass As FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    ''' <summary>
    ''' Returns the same FormGroupStructureResult as EndListGroupsAndAssignedForms, so the two
    ''' asynchronous completions can share handling code.
    ''' </summary>
    Function EndListGroupsAndAssignedFormsWithEmailTemplates(ByVal result As System.IAsyncResult) As FormGroupStructureResult
    
    ''' <summary>
    ''' EmailTemplateStatus and ViewEmailTemplatesAndStatusAssociation both exchange
    ''' StatusFormEmails for StatusFormEmailsResult; the second names its parameter sfe, and that
    ''' name is what its request element carries.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/EmailTemplateStatus", ReplyAction:="http://tempuri.org/IFormsCreationService/EmailTemplateStatusResponse")>  _
    Function EmailTemplateStatus(ByVal statusFormTemplate As StatusFormEmails) As StatusFormEmailsResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/EmailTemplateStatus", ReplyAction:="http://tempuri.org/IFormsCreationService/EmailTemplateStatusResponse")>  _
    Function BeginEmailTemplateStatus(ByVal statusFormTemplate As StatusFormEmails, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndEmailTemplateStatus(ByVal result As System.IAsyncResult) As StatusFormEmailsResult
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/ViewEmailTemplatesAndStatusAssociation", ReplyAction:="http://tempuri.org/IFormsCreationService/ViewEmailTemplatesAndStatusAssociationResponse")>  _
    Function ViewEmailTemplatesAndStatusAssociation(ByVal sfe As StatusFormEmails) As StatusFormEmailsResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/ViewEmailTemplatesAndStatusAssociation", ReplyAction:="http://tempuri.org/IFormsCreationService/ViewEmailTemplatesAndStatusAssociationResponse")>  _
    Function BeginViewEmailTemplatesAndStatusAssociation(ByVal sfe As StatusFormEmails, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndViewEmailTemplatesAndStatusAssociation(ByVal result As System.IAsyncResult) As StatusFormEmailsResult
    
    ''' <summary>
    ''' FormTemplateStatusSave and FormTemplateStatusRetrieve take the same FormTemplateStatusSaving
    ''' request but return different types, FormTemplateStatusSavingResult and
    ''' FormTemplateStatusRetrieveResult, so their replies cannot be handled by the same code.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/FormTemplateStatusSave", ReplyAction:="http://tempuri.org/IFormsCreationService/FormTemplateStatusSaveResponse")>  _
    Function FormTemplateStatusSave(ByVal formTemplateStatus As FormTemplateStatusSaving) As FormTemplateStatusSavingResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/FormTemplateStatusSave", ReplyAction:="http://tempuri.org/IFormsCreationService/FormTemplateStatusSaveResponse")>  _
    Function BeginFormTemplateStatusSave(ByVal formTemplateStatus As FormTemplateStatusSaving, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndFormTemplateStatusSave(ByVal result As System.IAsyncResult) As FormTemplateStatusSavingResult
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/FormTemplateStatusRetrieve", ReplyAction:="http://tempuri.org/IFormsCreationService/FormTemplateStatusRetrieveResponse")>  _
    Function FormTemplateStatusRetrieve(ByVal formTemplateStatus As FormTemplateStatusSaving) As FormTemplateStatusRetrieveResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/FormTemplateStatusRetrieve", ReplyAction:="http://tempuri.org/IFormsCreationService/FormTemplateStatusRetrieveResponse")>  _
    Function BeginFormTemplateStatusRetrieve(ByVal formTemplateStatus As FormTemplateStatusSaving, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndFormTemplateStatusRetrieve(ByVal result As System.IAsyncResult) As FormTemplateStatusRetrieveResult
    
    ''' <summary>
    ''' Takes no parameters, so its request body is an empty wrapper and the Begin form below takes
    ''' only the callback and state; the reply is a single Boolean.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsCreationService/ServiceActivation", ReplyAction:="http://tempuri.org/IFormsCreationService/ServiceActivationResponse")>  _
    Function ServiceActivation() As Boolean
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsCreationService/ServiceActivation", ReplyAction:="http://tempuri.org/IFormsCreationService/ServiceActivationResponse")>  _
    Function BeginServiceActivation(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    ''' <summary>
    ''' Like every End in this contract, it returns what the plain method would return for the same
    ''' call, so a caller can switch between the blocking and the Begin/End forms without changing
    ''' how the result is handled.
    ''' </summary>
    Function EndServiceActivation(ByVal result As System.IAsyncResult) As Boolean
End Interface
