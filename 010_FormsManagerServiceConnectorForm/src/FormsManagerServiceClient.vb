' Wraps a WCF client for the IFormsManagerService contract in the event-based asynchronous
' pattern. The class inherits ClientBase(Of IFormsManagerService) and implements that same
' interface, so an instance can be used wherever the contract is expected. For every service
' operation it keeps three private fields in a fixed order: a BeginOperationDelegate, an
' EndOperationDelegate and a SendOrPostCallback. It also declares one Completed event named after
' the same operation. These three delegate types are the arguments that ClientBase.InvokeAsync
' takes: it begins the call, ends it to get an Object() of results, then posts the completion
' callback to the SynchronizationContext captured when the call started. Option Strict and Option
' Explicit apply to the whole file, and DebuggerStepThrough makes the debugger step over the
' class's members rather than into them.
Option Strict On
Option Explicit On



<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Partial Public Class FormsManagerServiceClient
    Inherits System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService)
    Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService
    
    ''' <summary>
    ''' BeginOperationDelegate is a delegate type nested in ClientBase(Of TChannel), and it can be
    ''' written here without qualification only because this class inherits ClientBase. Its shape is
    ''' Function(inValues As Object(), callback As AsyncCallback, state As Object) As IAsyncResult,
    ''' so arguments arrive untyped and must be cast back to the operation's parameter types.
    ''' </summary>
    Private onBeginFilledFormsFunctionsDelegate As BeginOperationDelegate
    
    ''' <summary>
    ''' EndOperationDelegate has the shape Function(result As IAsyncResult) As Object(). It turns
    ''' the finished IAsyncResult into the operation's outputs packed into an Object(), which
    ''' InvokeAsync passes on as the Results of an InvokeAsyncCompletedEventArgs.
    ''' </summary>
    Private onEndFilledFormsFunctionsDelegate As EndOperationDelegate
    
    ''' <summary>
    ''' SendOrPostCallback is Sub(state As Object). InvokeAsync posts it through the AsyncOperation
    ''' it created at the start. When a SynchronizationContext such as a Windows Forms UI thread was
    ''' current, the callback runs on that thread; when there was none, it runs on a thread-pool
    ''' thread.
    ''' </summary>
    Private onFilledFormsFunctionsCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' From here on each operation repeats the same Begin, End and Completed fields in the same
    ''' order. A new operation needs all three plus a matching Completed event, because InvokeAsync
    ''' takes the three delegates together in a single call.
    ''' </summary>
    Private onBeginViewMetadataDelegate As BeginOperationDelegate
    
    ''' <summary>
    ''' As a Private instance field with no initializer, this starts as Nothing on every new client.
    ''' Each client instance keeps its own copy; it is not shared across instances.
    ''' </summary>
    Private onEndViewMetadataDelegate As EndOperationDelegate
    
    ''' <summary>
    ''' The state object given to a callback posted by InvokeAsync is an
    ''' InvokeAsyncCompletedEventArgs, which carries Results, Error, Cancelled and UserState. Under
    ''' Option Strict, getting it back from Object needs an explicit DirectCast or CType.
    ''' </summary>
    Private onViewMetadataCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' ViewFormsData and ViewFormsDataForms are separate operations with separate triples and
    ''' separate Completed events. A handler attached to one never receives the other's result, even
    ''' though the names share a prefix.
    ''' </summary>
    Private onBeginViewFormsDataDelegate As BeginOperationDelegate
    
    Private onEndViewFormsDataDelegate As EndOperationDelegate
    
    Private onViewFormsDataCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginViewFormsDataFormsDelegate As BeginOperationDelegate
    
    Private onEndViewFormsDataFormsDelegate As EndOperationDelegate
    
    Private onViewFormsDataFormsCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' ListInstance, ListInstanceDateRange, ListInstanceByDataTable and ListInstanceByUserID each
    ''' keep an independent triple. Calls to them that are pending at the same time therefore report
    ''' through distinct Completed events.
    ''' </summary>
    Private onBeginListInstanceDelegate As BeginOperationDelegate
    
    Private onEndListInstanceDelegate As EndOperationDelegate
    
    ''' <summary>
    ''' Completion callbacks run after the channel call finishes, so anything they touch may have
    ''' changed since the call began. The userState object passed to InvokeAsync comes back as
    ''' UserState, and it is how two overlapping calls to the same operation can be told apart.
    ''' </summary>
    Private onListInstanceCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginListInstanceDateRangeDelegate As BeginOperationDelegate
    
    Private onEndListInstanceDateRangeDelegate As EndOperationDelegate
    
    ''' <summary>
    ''' If the end delegate throws, for example because the channel faulted or the service returned
    ''' a fault, InvokeAsync catches the exception instead of throwing it on the calling thread. The
    ''' completion callback still runs, with Results as Nothing and the exception in Error.
    ''' </summary>
    Private onListInstanceDateRangeCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginListInstanceByDataTableDelegate As BeginOperationDelegate
    
    Private onEndListInstanceByDataTableDelegate As EndOperationDelegate
    
    ''' <summary>
    ''' Posting is asynchronous: the callback is queued on the captured context, not run inline. A
    ''' thread with a Windows Forms context must keep pumping messages, because blocking it while
    ''' waiting for ListInstanceByDataTableCompleted, or any other Completed event, stops the queued
    ''' callback from ever running.
    ''' </summary>
    Private onListInstanceByDataTableCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Delegates are immutable. Storing a new delegate in this field later does not change one
    ''' already handed to InvokeAsync for a call that is still pending.
    ''' </summary>
    Private onBeginMetaDataFunctionsDelegate As BeginOperationDelegate
    
    Private onEndMetaDataFunctionsDelegate As EndOperationDelegate
    
    Private onMetaDataFunctionsCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Inputs reach a begin delegate only as positions in an Object(). For a two-argument
    ''' operation, index 0 holds the first argument and index 1 the second. Nothing in the array
    ''' names them, so caller and delegate must agree on the order.
    ''' </summary>
    Private onBeginInstanceFunctionDelegate As BeginOperationDelegate
    
    Private onEndInstanceFunctionDelegate As EndOperationDelegate
    
    Private onInstanceFunctionCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' The Object() returned by an end delegate is also read by position. A single returned value
    ''' sits at element 0 of a length-1 array and is boxed when it is a value type such as Integer,
    ''' so under Option Strict it needs CInt or DirectCast to come back out.
    ''' </summary>
    Private onBeginListFilledFormsByInstanceIDDelegate As BeginOperationDelegate
    
    Private onEndListFilledFormsByInstanceIDDelegate As EndOperationDelegate
    
    Private onListFilledFormsByInstanceIDCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Save's triple has the same shape as those of the read operations. Nothing in these fields
    ''' marks which calls change server data and which only read it.
    ''' </summary>
    Private onBeginSaveDelegate As BeginOperationDelegate
    
    Private onEndSaveDelegate As EndOperationDelegate
    
    Private onSaveCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Each triple is tied to its operation only through its names. The compiler does not check
    ''' that a Begin delegate and an End delegate target the same operation, so when editing, the
    ''' three fields of one operation must be kept together.
    ''' </summary>
    Private onBeginViewStructureDataDelegate As BeginOperationDelegate
    
    Private onEndViewStructureDataDelegate As EndOperationDelegate
    
    Private onViewStructureDataCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' FilledFormHistorySelect and FilledFormHistory10Select are distinct operations, and
    ''' subscribing to one event does not deliver the other's results.
    ''' </summary>
    Private onBeginFilledFormHistorySelectDelegate As BeginOperationDelegate
    
    Private onEndFilledFormHistorySelectDelegate As EndOperationDelegate
    
    Private onFilledFormHistorySelectCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginFilledFormHistory10SelectDelegate As BeginOperationDelegate
    
    Private onEndFilledFormHistory10SelectDelegate As EndOperationDelegate
    
    Private onFilledFormHistory10SelectCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginMetadataSearchDelegate As BeginOperationDelegate
    
    Private onEndMetadataSearchDelegate As EndOperationDelegate
    
    Private onMetadataSearchCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' VB identifiers are case-insensitive, so a reference spelled UploadMedia binds to these
    ''' UpLoadMedia members rather than creating new ones. The same applies to the mixed MetaData
    ''' and Metadata spellings in nearby names.
    ''' </summary>
    Private onBeginUpLoadMediaDelegate As BeginOperationDelegate
    
    Private onEndUpLoadMediaDelegate As EndOperationDelegate
    
    Private onUpLoadMediaCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Nothing in these fields serialises calls across operations. DownloadMediaCompleted can
    ''' therefore fire while a call to any other operation on this instance is still pending.
    ''' </summary>
    Private onBeginDownloadMediaDelegate As BeginOperationDelegate
    
    Private onEndDownloadMediaDelegate As EndOperationDelegate
    
    Private onDownloadMediaCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginMetadataTemplateRecallDelegate As BeginOperationDelegate
    
    Private onEndMetadataTemplateRecallDelegate As EndOperationDelegate
    
    Private onMetadataTemplateRecallCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' MetaDataAllocationsRecall and MetaDataAllocationsSet are started independently and may
    ''' finish in either order. If one call depends on the other having finished, start it from the
    ''' first one's Completed handler rather than right after starting the first.
    ''' </summary>
    Private onBeginMetaDataAllocationsRecallDelegate As BeginOperationDelegate
    
    Private onEndMetaDataAllocationsRecallDelegate As EndOperationDelegate
    
    Private onMetaDataAllocationsRecallCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginMetaDataAllocationsSetDelegate As BeginOperationDelegate
    
    Private onEndMetaDataAllocationsSetDelegate As EndOperationDelegate
    
    Private onMetaDataAllocationsSetCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginItemTemplateFunctionsDelegate As BeginOperationDelegate
    
    Private onEndItemTemplateFunctionsDelegate As EndOperationDelegate
    
    Private onItemTemplateFunctionsCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' The status group uses names that differ by a single letter, such as FilledFormsStatus versus
    ''' FilledFormStatusSelect. Wiring a handler to the wrong event still compiles but listens to a
    ''' different operation.
    ''' </summary>
    Private onBeginFilledFormsStatusDelegate As BeginOperationDelegate
    
    Private onEndFilledFormsStatusDelegate As EndOperationDelegate
    
    Private onFilledFormsStatusCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginInstanceFormsStatusDelegate As BeginOperationDelegate
    
    Private onEndInstanceFormsStatusDelegate As EndOperationDelegate
    
    Private onInstanceFormsStatusCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginInstanceStatusSelectDelegate As BeginOperationDelegate
    
    Private onEndInstanceStatusSelectDelegate As EndOperationDelegate
    
    Private onInstanceStatusSelectCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginFilledFormStatusSelectDelegate As BeginOperationDelegate
    
    Private onEndFilledFormStatusSelectDelegate As EndOperationDelegate
    
    Private onFilledFormStatusSelectCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginFilledFormsUpdateByStatusIDDelegate As BeginOperationDelegate
    
    Private onEndFilledFormsUpdateByStatusIDDelegate As EndOperationDelegate
    
    Private onFilledFormsUpdateByStatusIDCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Several operations from ResetIntegrationFlag onward share an Integration prefix. Like all
    ''' the others here, each has its own triple and event, and these fields hold no state that
    ''' links them.
    ''' </summary>
    Private onBeginResetIntegrationFlagDelegate As BeginOperationDelegate
    
    Private onEndResetIntegrationFlagDelegate As EndOperationDelegate
    
    Private onResetIntegrationFlagCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginSelectIntegrationStatusListDelegate As BeginOperationDelegate
    
    Private onEndSelectIntegrationStatusListDelegate As EndOperationDelegate
    
    Private onSelectIntegrationStatusListCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginSelectIntegrationDetailsDelegate As BeginOperationDelegate
    
    Private onEndSelectIntegrationDetailsDelegate As EndOperationDelegate
    
    Private onSelectIntegrationDetailsCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' AdvancedSearch and NextPageAdvancedSearch each have their own triple. A caller that starts
    ''' both must not assume their Completed events arrive in the order the calls were made.
    ''' </summary>
    Private onBeginAdvancedSearchDelegate As BeginOperationDelegate
    
    Private onEndAdvancedSearchDelegate As EndOperationDelegate
    
    Private onAdvancedSearchCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginNextPageAdvancedSearchDelegate As BeginOperationDelegate
    
    Private onEndNextPageAdvancedSearchDelegate As EndOperationDelegate
    
    Private onNextPageAdvancedSearchCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginGetFormListByCompanyDelegate As BeginOperationDelegate
    
    Private onEndGetFormListByCompanyDelegate As EndOperationDelegate
    
    Private onGetFormListByCompanyCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginUserMultipleFormsPermissionDelegate As BeginOperationDelegate
    
    Private onEndUserMultipleFormsPermissionDelegate As EndOperationDelegate
    
    Private onUserMultipleFormsPermissionCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginListInstanceByUserIDDelegate As BeginOperationDelegate
    
    Private onEndListInstanceByUserIDDelegate As EndOperationDelegate
    
    Private onListInstanceByUserIDCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginAssignToUserDelegate As BeginOperationDelegate
    
    Private onEndAssignToUserDelegate As EndOperationDelegate
    
    Private onAssignToUserCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginAssignToDepartmentsDelegate As BeginOperationDelegate
    
    Private onEndAssignToDepartmentsDelegate As EndOperationDelegate
    
    Private onAssignToDepartmentsCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' The Completed events are declared with EventHandler(Of T) on the instance, so every handler
    ''' added to an event runs for every completion of that operation on this client. That includes
    ''' calls started by another part of the program using the same instance.
    ''' </summary>
    Private onBeginLinkDataTableToFormStructureDelegate As BeginOperationDelegate
    
    Private onEndLinkDataTableToFormStructureDelegate As EndOperationDelegate
    
    Private onLinkDataTableToFormStructureCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginGetDataTableDataDelegate As BeginOperationDelegate
    
    Private onEndGetDataTableDataDelegate As EndOperationDelegate
    
    Private onGetDataTableDataCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Calling AddHandler each time an update starts, without a matching RemoveHandler, stacks
    ''' subscriptions. For example, three starts each followed by AddHandler mean the handler runs
    ''' three times when UpdateDataTableDataCompleted next fires.
    ''' </summary>
    Private onBeginUpdateDataTableDataDelegate As BeginOperationDelegate
    
    Private onEndUpdateDataTableDataDelegate As EndOperationDelegate
    
    Private onUpdateDataTableDataCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginUpdateDataSetDelegate As BeginOperationDelegate
    
    Private onEndUpdateDataSetDelegate As EndOperationDelegate
    
    Private onUpdateDataSetCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginGetDataSetListDelegate As BeginOperationDelegate
    
    Private onEndGetDataSetListDelegate As EndOperationDelegate
    
    Private onGetDataSetListCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginGetUserDataTablesDelegate As BeginOperationDelegate
    
    Private onEndGetUserDataTablesDelegate As EndOperationDelegate
    
    Private onGetUserDataTablesCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' An event holds strong references to its handlers. A subscribed form or object stays
    ''' reachable for as long as this client instance does, unless it is removed with RemoveHandler.
    ''' </summary>
    Private onBeginGetAssignedUsersDelegate As BeginOperationDelegate
    
    Private onEndGetAssignedUsersDelegate As EndOperationDelegate
    
    Private onGetAssignedUsersCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginGetAssignedDepartmentsDelegate As BeginOperationDelegate
    
    Private onEndGetAssignedDepartmentsDelegate As EndOperationDelegate
    
    Private onGetAssignedDepartmentsCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginGetAssignedDataSetsDelegate As BeginOperationDelegate
    
    Private onEndGetAssignedDataSetsDelegate As EndOperationDelegate
    
    Private onGetAssignedDataSetsCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' ClientBase keeps one inner channel per instance, so closing or aborting the client affects
    ''' every operation in this class at once, not just the integration ones.
    ''' </summary>
    Private onBeginGetIntegrationCompanyLinkDelegate As BeginOperationDelegate
    
    Private onEndGetIntegrationCompanyLinkDelegate As EndOperationDelegate
    
    Private onGetIntegrationCompanyLinkCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginUpdateIntegrationCompanyLinkDelegate As BeginOperationDelegate
    
    Private onEndUpdateIntegrationCompanyLinkDelegate As EndOperationDelegate
    
    Private onUpdateIntegrationCompanyLinkCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginCheckDBIntegrationStructureLinkDelegate As BeginOperationDelegate
    
    Private onEndCheckDBIntegrationStructureLinkDelegate As EndOperationDelegate
    
    Private onCheckDBIntegrationStructureLinkCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginUpdateIntegrationStructureLinkDelegate As BeginOperationDelegate
    
    Private onEndUpdateIntegrationStructureLinkDelegate As EndOperationDelegate
    
    Private onUpdateIntegrationStructureLinkCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginUpdateIntegrationSubmissionDelegate As BeginOperationDelegate
    
    Private onEndUpdateIntegrationSubmissionDelegate As EndOperationDelegate
    
    Private onUpdateIntegrationSubmissionCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginGetCompanyIntegrationSubmissionsDelegate As BeginOperationDelegate
    
    Private onEndGetCompanyIntegrationSubmissionsDelegate As EndOperationDelegate
    
    Private onGetCompanyIntegrationSubmissionsCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' DBIntegration_SubmitFormData and GetFilledForm_ByID keep their underscores as part of the
    ''' identifiers. Their event args types use the same spelling, so renaming one without the
    ''' others breaks the pairing.
    ''' </summary>
    Private onBeginDBIntegration_SubmitFormDataDelegate As BeginOperationDelegate
    
    Private onEndDBIntegration_SubmitFormDataDelegate As EndOperationDelegate
    
    Private onDBIntegration_SubmitFormDataCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginGetFilledForm_ByIDDelegate As BeginOperationDelegate
    
    Private onEndGetFilledForm_ByIDDelegate As EndOperationDelegate
    
    Private onGetFilledForm_ByIDCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginUpdateIntegrationTriggerLinkDelegate As BeginOperationDelegate
    
    Private onEndUpdateIntegrationTriggerLinkDelegate As EndOperationDelegate
    
    Private onUpdateIntegrationTriggerLinkCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginGetIntegrationTriggerLinkDelegate As BeginOperationDelegate
    
    Private onEndGetIntegrationTriggerLinkDelegate As EndOperationDelegate
    
    Private onGetIntegrationTriggerLinkCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginGetAllForms_ByUserDelegate As BeginOperationDelegate
    
    Private onEndGetAllForms_ByUserDelegate As EndOperationDelegate
    
    Private onGetAllForms_ByUserCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginSubmissionConfirmationDelegate As BeginOperationDelegate
    
    Private onEndSubmissionConfirmationDelegate As EndOperationDelegate
    
    Private onSubmissionConfirmationCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' InvokeAsyncCompletedEventArgs derives from AsyncCompletedEventArgs, which exposes Error and
    ''' Cancelled. Handlers should check Error before reading any result, because Results is Nothing
    ''' when the call failed.
    ''' </summary>
    Private onBeginGetSentEmailsDelegate As BeginOperationDelegate
    
    Private onEndGetSentEmailsDelegate As EndOperationDelegate
    
    Private onGetSentEmailsCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginGetEmailDetailsDelegate As BeginOperationDelegate
    
    Private onEndGetEmailDetailsDelegate As EndOperationDelegate
    
    ''' <summary>
    ''' Last of the triples. The Completed events below follow the same operation order as these
    ''' fields, one event per triple, and each is typed with its own operation's event args.
    ''' </summary>
    Private onGetEmailDetailsCompletedDelegate As System.Threading.SendOrPostCallback
    
    '''<remarks/>
    Public Event FilledFormsFunctionsCompleted As System.EventHandler(Of FilledFormsFunctionsCompletedEventArgs)
    
    '''<remarks/>
    Public Event ViewMetadataCompleted As System.EventHandler(Of ViewMetadataCompletedEventArgs)
    
    '''<remarks/>
    Public Event ViewFormsDataCompleted As System.EventHandler(Of ViewFormsDataCompletedEventArgs)
    
    '''<remarks/>
    Public Event ViewFormsDataFormsCompleted As System.EventHandler(Of ViewFormsDataFormsCompletedEventArgs)
    
    '''<remarks/>
    Public Event ListInstanceCompleted As System.EventHandler(Of ListInstanceCompletedEventArgs)
    
    '''<remarks/>
    Public Event ListInstanceDateRangeCompleted As System.EventHandler(Of ListInstanceDateRangeCompletedEventArgs)
    
    '''<remarks/>
    Public Event ListInstanceByDataTableCompleted As System.EventHandler(Of ListInstanceByDataTableCompletedEventArgs)
    
    '''<remarks/>
    Public Event MetaDataFunctionsCompleted As System.EventHandler(Of MetaDataFunctionsCompletedEventArgs)
    
    '''<remarks/>
    Public Event InstanceFunctionCompleted As System.EventHandler(Of InstanceFunctionCompletedEventArgs)
    
    '''<remarks/>
    Public Event ListFilledFormsByInstanceIDCompleted As System.EventHandler(Of ListFilledFormsByInstanceIDCompletedEventArgs)
    
    '''<remarks/>
    Public Event SaveCompleted As System.EventHandler(Of SaveCompletedEventArgs)
    
    '''<remarks/>
    Public Event ViewStructureDataCompleted As System.EventHandler(Of ViewStructureDataCompletedEventArgs)
    
    '''<remarks/>
    Public Event FilledFormHistorySelectCompleted As System.EventHandler(Of FilledFormHistorySelectCompletedEventArgs)
    
    '''<remarks/>
    Public Event FilledFormHistory10SelectCompleted As System.EventHandler(Of FilledFormHistory10SelectCompletedEventArgs)
    
    '''<remarks/>
    Public Event MetadataSearchCompleted As System.EventHandler(Of MetadataSearchCompletedEventArgs)
    
    '''<remarks/>
    Public Event UpLoadMediaCompleted As System.EventHandler(Of UpLoadMediaCompletedEventArgs)
    
    '''<remarks/>
    Public Event DownloadMediaCompleted As System.EventHandler(Of DownloadMediaCompletedEventArgs)
    
    '''<remarks/>
    Public Event MetadataTemplateRecallCompleted As System.EventHandler(Of MetadataTemplateRecallCompletedEventArgs)
    
    '''<remarks/>
    Public Event MetaDataAllocationsRecallCompleted As System.EventHandler(Of MetaDataAllocationsRecallCompletedEventArgs)
    
    '''<remarks/>
    Public Event MetaDataAllocationsSetCompleted As System.EventHandler(Of MetaDataAllocationsSetCompletedEventArgs)
    
    '''<remarks/>
    Public Event ItemTemplateFunctionsCompleted As System.EventHandler(Of ItemTemplateFunctionsCompletedEventArgs)
    
    '''<remarks/>
    Public Event FilledFormsStatusCompleted As System.EventHandler(Of FilledFormsStatusCompletedEventArgs)
    
    '''<remarks/>
    Public Event InstanceFormsStatusCompleted As System.EventHandler(Of InstanceFormsStatusCompletedEventArgs)
    
    '''<remarks/>
    Public Event InstanceStatusSelectCompleted As System.EventHandler(Of InstanceStatusSelectCompletedEventArgs)
    
    '''<remarks/>
    Public Event FilledFormStatusSelectCompleted As System.EventHandler(Of FilledFormStatusSelectCompletedEventArgs)
    
    '''<remarks/>
    Public Event FilledFormsUpdateByStatusIDCompleted As System.EventHandler(Of FilledFormsUpdateByStatusIDCompletedEventArgs)
    
    '''<remarks/>
    Public Event ResetIntegrationFlagCompleted As System.EventHandler(Of ResetIntegrationFlagCompletedEventArgs)
    
    '''<remarks/>
    Public Event SelectIntegrationStatusListCompleted As System.EventHandler(Of SelectIntegrationStatusListCompletedEventArgs)
    
    '''<remarks/>
    Public Event SelectIntegrationDetailsCompleted As System.EventHandler(Of SelectIntegrationDetailsCompletedEventArgs)
    
    '''<remarks/>
    Public Event AdvancedSearchCompleted As System.EventHandler(Of AdvancedSearchCompletedEventArgs)
    
    '''<remarks/>
    Public Event NextPageAdvancedSearchCompleted As System.EventHandler(Of NextPageAdvancedSearchCompletedEventArgs)
    
    '''<remarks/>
    Public Event GetFormListByCompanyCompleted As System.EventHandler(Of GetFormListByCompanyCompletedEventArgs)
    
    '''<remarks/>
    Public Event UserMultipleFormsPermissionCompleted As System.EventHandler(Of UserMultipleFormsPermissionCompletedEventArgs)
    
    '''<remarks/>
    Public Event ListInstanceByUserIDCompleted As System.EventHandler(Of ListInstanceByUserIDCompletedEventArgs)
    
    '''<remarks/>
    Public Event AssignToUserCompleted As System.EventHandler(Of AssignToUserCompletedEventArgs)
    
    '''<remarks/>
    Public Event AssignToDepartmentsCompleted As System.EventHandler(Of AssignToDepartmentsCompletedEventArgs)
    
    '''<remarks/>
    Public Event LinkDataTableToFormStructureCompleted As System.EventHandler(Of LinkDataTableToFormStructureCompletedEventArgs)
    
    '''<remarks/>
    Public Event GetDataTableDataCompleted As System.EventHandler(Of GetDataTableDataCompletedEventArgs)
    
    '''<remarks/>
    Public Event UpdateDataTableDataCompleted As System.EventHandler(Of UpdateDataTableDataCompletedEventArgs)
    
    '''<remarks/>
    Public Event UpdateDataSetCompleted As System.EventHandler(Of UpdateDataSetCompletedEventArgs)
    
    '''<remarks/>
    Public Event GetDataSetListCompleted As System.EventHandler(Of GetDataSetListCompletedEventArgs)
    
    '''<remarks/>
    Public Event GetUserDataTablesCompleted As System.EventHandler(Of GetUserDataTablesCompletedEventArgs)
    
    '''<remarks/>
    Public Event GetAssignedUsersCompleted As System.EventHandler(Of GetAssignedUsersCompletedEventArgs)
    
    '''<remarks/>
    Public Event GetAssignedDepartmentsCompleted As System.EventHandler(Of GetAssignedDepartmentsCompletedEventArgs)
    
    '''<remarks/>
    Public Event GetAssignedDataSetsCompleted As System.EventHandler(Of GetAssignedDataSetsCompletedEventArgs)
    
    '''<remarks/>
    Public Event GetIntegrationCompanyLinkCompleted As System.EventHandler(Of GetIntegrationCompanyLinkCompletedEventArgs)
    
    '''<remarks/>
    Public Event UpdateIntegrationCompanyLinkCompleted As System.EventHandler(Of UpdateIntegrationCompanyLinkCompletedEventArgs)
    
    '''<remarks/>
    Public Event CheckDBIntegrationStructureLinkCompleted As System.EventHandler(Of CheckDBIntegrationStructureLinkCompletedEventArgs)
    
    '''<remarks/>
    Public Event UpdateIntegrationStructureLinkCompleted As System.EventHandler(Of UpdateIntegrationStructureLinkCompletedEventArgs)
    
    '''<remarks/>
    Public Event UpdateIntegrationSubmissionCompleted As System.EventHandler(Of UpdateIntegrationSubmissionCompletedEventArgs)
    
    '''<remarks/>
    Public Event GetCompanyIntegrationSubmissionsCompleted As System.EventHandler(Of GetCompanyIntegrationSubmissionsCompletedEventArgs)
    
    '''<remarks/>
    Public Event DBIntegration_SubmitFormDataCompleted As System.EventHandler(Of DBIntegration_SubmitFormDataCompletedEventArgs)
    
    '''<remarks/>
    Public Event GetFilledForm_ByIDCompleted As System.EventHandler(Of GetFilledForm_ByIDCompletedEventArgs)
    
    '''<remarks/>
    Public Event UpdateIntegrationTriggerLinkCompleted As System.EventHandler(Of UpdateIntegrationTriggerLinkCompletedEventArgs)
    
    '''<remarks/>
    Public Event GetIntegrationTriggerLinkCompleted As System.EventHandler(Of GetIntegrationTriggerLinkCompletedEventArgs)
    
    '''<remarks/>
    Public Event GetAllForms_ByUserCompleted As System.EventHandler(Of GetAllForms_ByUserCompletedEventArgs)
    
    '''<remarks/>
    Public Event SubmissionConfirmationCompleted As System.EventHandler(Of SubmissionConfirmationCompletedEventArgs)
    
    '''<remarks/>
    Public Event GetSentEmailsCompleted As System.EventHandler(Of GetSentEmailsCompletedEventArgs)
    
    '''<remarks/>
    Public Event GetEmailDetailsCompleted As System.EventHandler(Of GetEmailDetailsCompletedEventArgs)
    
End Class
