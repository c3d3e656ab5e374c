' Declares the WCF service contract through which the program calls a remote forms service, where
' every operation sends one request message and waits for one reply, matched by the Action and
' ReplyAction strings on its attribute. Each of the 63 operations is declared three ways: a
' blocking method, a Begin method that starts the same exchange and returns an IAsyncResult at
' once, and an End method that takes that IAsyncResult and yields the reply. A caller either uses
' the blocking method, or calls Begin and later calls End once with the object Begin returned, and
' the result or any error comes out of End. Requests carry data-contract objects such as
' FormManagerClass, or plain IDs and flags beside a SecurityClass, and each reply type is fixed
' per operation.
Option Strict On
Option Explicit On



''' <summary>
''' GeneratedCode marks the interface as tool-produced for code analysis, and ServiceContract makes
''' it a WCF contract. ConfigurationName is the string a client endpoint in the configuration file
''' must name to use this contract, so renaming the VB interface leaves configuration working, while
''' changing this string breaks the endpoint lookup.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
<System.ServiceModel.ServiceContractAttribute(ConfigurationName:="FormsManagerSvc.IFormsManagerService")>  _
Public Interface IFormsManagerService
    
    ''' <summary>
    ''' Action is the SOAP action the request is sent with and the service dispatches on, and
    ''' ReplyAction is the one the reply must carry. Both must equal what the service declares, so
    ''' editing either still compiles but makes the call fail at runtime. FilledFormsFunctions sends
    ''' a FormManagerClass and reads a FormManagerResult, the same pair used by ViewMetadata,
    ''' MetaDataFunctions, InstanceFunction, Save and FilledFormsUpdateByStatusID.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/FilledFormsFunctions", ReplyAction:="http://tempuri.org/IFormsManagerService/FilledFormsFunctionsResponse")>  _
    Function FilledFormsFunctions(ByVal FormsDetails As FormManagerClass) As FormManagerResult
    
    ''' <summary>
    ''' AsyncPattern:=True makes WCF treat this Begin method and the matching End method as one
    ''' asynchronous operation. Because its Action equals that of FilledFormsFunctions, both forms
    ''' send the same message, so the service sees no difference between a blocking and an
    ''' asynchronous call. The callback is invoked when the exchange completes, and asyncState comes
    ''' back as IAsyncResult.AsyncState.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/FilledFormsFunctions", ReplyAction:="http://tempuri.org/IFormsManagerService/FilledFormsFunctionsResponse")>  _
    Function BeginFilledFormsFunctions(ByVal FormsDetails As FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    ''' <summary>
    ''' End carries no OperationContract attribute because WCF pairs it with
    ''' BeginFilledFormsFunctions by its name. It must be given the IAsyncResult that Begin
    ''' returned; if called before the reply is in, it waits for it, and it either returns the
    ''' FormManagerResult or throws the error that ended the call.
    ''' </summary>
    Function EndFilledFormsFunctions(ByVal result As System.IAsyncResult) As FormManagerResult
    
    ''' <summary>
    ''' The parameter name Forms, like every parameter name in this contract, becomes the name of
    ''' its element in the request body, so renaming it here without the same change at the service
    ''' means the request no longer matches what the service reads.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/ViewMetadata", ReplyAction:="http://tempuri.org/IFormsManagerService/ViewMetadataResponse")>  _
    Function ViewMetadata(ByVal Forms As FormManagerClass) As FormManagerResult
    
    ''' <summary>
    ''' Worked example of the Begin shape: ViewMetadata takes one argument, so BeginViewMetadata
    ''' takes three, Forms, then callback, then asyncState. Under Option Strict the AsyncState read
    ''' back from the IAsyncResult is typed Object and needs an explicit cast such as DirectCast
    ''' before its members can be used.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/ViewMetadata", ReplyAction:="http://tempuri.org/IFormsManagerService/ViewMetadataResponse")>  _
    Function BeginViewMetadata(ByVal Forms As FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    ''' <summary>
    ''' Must be passed the IAsyncResult produced by BeginViewMetadata and not one from another
    ''' operation's Begin; the reply type is the same FormManagerResult the blocking ViewMetadata
    ''' returns.
    ''' </summary>
    Function EndViewMetadata(ByVal result As System.IAsyncResult) As FormManagerResult
    
    ''' <summary>
    ''' ViewFormsData and ViewFormsDataForms have identical request and reply types,
    ''' FormManagerClass in and FormsReturn out, so their Action strings are the only thing that
    ''' tells the service which of the two was called.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/ViewFormsData", ReplyAction:="http://tempuri.org/IFormsManagerService/ViewFormsDataResponse")>  _
    Function ViewFormsData(ByVal Forms As FormManagerClass) As FormsReturn
    
    ''' <summary>
    ''' Returns as soon as the request has been started; the caller must keep the IAsyncResult, or
    ''' take it from the callback argument, because EndViewFormsData is the only way to obtain the
    ''' FormsReturn.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/ViewFormsData", ReplyAction:="http://tempuri.org/IFormsManagerService/ViewFormsDataResponse")>  _
    Function BeginViewFormsData(ByVal Forms As FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    ''' <summary>
    ''' Waits for the reply if it has not yet arrived, so calling it straight after
    ''' BeginViewFormsData on the same thread gives the same blocking behaviour as the plain method.
    ''' </summary>
    Function EndViewFormsData(ByVal result As System.IAsyncResult) As FormsReturn
    
    ''' <summary>
    ''' Because its argument and reply types match ViewFormsData exactly, exchanging the Action
    ''' strings of the two operations would still compile and still deserialize, yet each call would
    ''' reach the other operation.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/ViewFormsDataForms", ReplyAction:="http://tempuri.org/IFormsManagerService/ViewFormsDataFormsResponse")>  _
    Function ViewFormsDataForms(ByVal Forms As FormManagerClass) As FormsReturn
    
    ''' <summary>
    ''' Begin can itself throw if the channel cannot start the call, so callers need error handling
    ''' around both Begin and End, not only around End.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/ViewFormsDataForms", ReplyAction:="http://tempuri.org/IFormsManagerService/ViewFormsDataFormsResponse")>  _
    Function BeginViewFormsDataForms(ByVal Forms As FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    ''' <summary>
    ''' Calling only BeginViewFormsDataForms and never this End leaves both the FormsReturn and any
    ''' error that ended the call unobserved.
    ''' </summary>
    Function EndViewFormsDataForms(ByVal result As System.IAsyncResult) As FormsReturn
    
    ''' <summary>
    ''' ListInstance is one of four operations, with ListInstanceDateRange, ListInstanceByUserID and
    ''' ListInstanceByInstantName, that take an InstanceDetails and a FormManagerClass and return an
    ''' ObservableCollection of InstanceDetailsResult. The two arguments are written into the
    ''' request in declared order, Details then Forms, so reordering them changes the message.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/ListInstance", ReplyAction:="http://tempuri.org/IFormsManagerService/ListInstanceResponse")>  _
    Function ListInstance(ByVal Details As InstanceDetails, ByVal Forms As FormManagerClass) As System.Collections.ObjectModel.ObservableCollection(Of InstanceDetailsResult)
    
    ''' <summary>
    ''' Takes four arguments in this order, Details, Forms, callback and asyncState; the first two
    ''' must stay identical to ListInstance because the asynchronous form sends the very same
    ''' request.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/ListInstance", ReplyAction:="http://tempuri.org/IFormsManagerService/ListInstanceResponse")>  _
    Function BeginListInstance(ByVal Details As InstanceDetails, ByVal Forms As FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    ''' <summary>
    ''' ObservableCollection is only the client-side shape of a repeated element in the reply, so it
    ''' can raise change notifications to bound controls, but adding or removing items changes
    ''' nothing at the service. A reply without the list element can yield Nothing, so callers test
    ''' for it before enumerating.
    ''' </summary>
    Function EndListInstance(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of InstanceDetailsResult)
    
    ''' <summary>
    ''' Same signature and reply as ListInstance; the signature has no date parameters of its own,
    ''' so any range it applies can only come from fields of the InstanceDetails or FormManagerClass
    ''' objects.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/ListInstanceDateRange", ReplyAction:="http://tempuri.org/IFormsManagerService/ListInstanceDateRangeResponse")>  _
    Function ListInstanceDateRange(ByVal Details As InstanceDetails, ByVal Forms As FormManagerClass) As System.Collections.ObjectModel.ObservableCollection(Of InstanceDetailsResult)
    
    ''' <summary>
    ''' Like every Begin method here, this starts the same exchange as the blocking
    ''' ListInstanceDateRange and must be finished with EndListInstanceDateRange.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/ListInstanceDateRange", ReplyAction:="http://tempuri.org/IFormsManagerService/ListInstanceDateRangeResponse")>  _
    Function BeginListInstanceDateRange(ByVal Details As InstanceDetails, ByVal Forms As FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndListInstanceDateRange(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of InstanceDetailsResult)
    
    ''' <summary>
    ''' Takes the same two arguments as ListInstance but returns one ListInstanceResult rather than
    ''' a collection, so code moving between the two operations cannot reuse the same result
    ''' handling.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/ListInstanceByDataTable", ReplyAction:="http://tempuri.org/IFormsManagerService/ListInstanceByDataTableResponse")>  _
    Function ListInstanceByDataTable(ByVal Details As InstanceDetails, ByVal Forms As FormManagerClass) As ListInstanceResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/ListInstanceByDataTable", ReplyAction:="http://tempuri.org/IFormsManagerService/ListInstanceByDataTableResponse")>  _
    Function BeginListInstanceByDataTable(ByVal Details As InstanceDetails, ByVal Forms As FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    ''' <summary>
    ''' Returns the ListInstanceResult that the blocking ListInstanceByDataTable would have returned
    ''' for the same arguments.
    ''' </summary>
    Function EndListInstanceByDataTable(ByVal result As System.IAsyncResult) As ListInstanceResult
    
    ''' <summary>
    ''' MetaDataFunctions, InstanceFunction and FilledFormsFunctions all send a single
    ''' FormManagerClass and read a FormManagerResult; only their Action strings separate them on
    ''' the wire.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/MetaDataFunctions", ReplyAction:="http://tempuri.org/IFormsManagerService/MetaDataFunctionsResponse")>  _
    Function MetaDataFunctions(ByVal Forms As FormManagerClass) As FormManagerResult
    
    ''' <summary>
    ''' The callback passed here may run on a thread other than the one that called Begin, so code
    ''' in it that touches UI controls has to marshal back to the UI thread.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/MetaDataFunctions", ReplyAction:="http://tempuri.org/IFormsManagerService/MetaDataFunctionsResponse")>  _
    Function BeginMetaDataFunctions(ByVal Forms As FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndMetaDataFunctions(ByVal result As System.IAsyncResult) As FormManagerResult
    
    ''' <summary>
    ''' Sends one FormManagerClass and reads one FormManagerResult; any instance information this
    ''' operation uses has to be carried as fields of that object, since the signature has no other
    ''' parameter.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/InstanceFunction", ReplyAction:="http://tempuri.org/IFormsManagerService/InstanceFunctionResponse")>  _
    Function InstanceFunction(ByVal Forms As FormManagerClass) As FormManagerResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/InstanceFunction", ReplyAction:="http://tempuri.org/IFormsManagerService/InstanceFunctionResponse")>  _
    Function BeginInstanceFunction(ByVal Forms As FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndInstanceFunction(ByVal result As System.IAsyncResult) As FormManagerResult
    
    ''' <summary>
    ''' Returns FilledFormReturn, the reply type shared with FilledFormHistorySelect,
    ''' FilledFormHistory10Select and GetFormListByCompany, so one piece of reply handling can read
    ''' all four.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/ListFilledFormsByInstanceID", ReplyAction:="http://tempuri.org/IFormsManagerService/ListFilledFormsByInstanceIDResponse")>  _
    Function ListFilledFormsByInstanceID(ByVal Forms As FormManagerClass) As FilledFormReturn
    
    ''' <summary>
    ''' Accepts the same single FormManagerClass as the blocking form, plus the callback and state
    ''' object that every Begin method adds at the end of its parameter list.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/ListFilledFormsByInstanceID", ReplyAction:="http://tempuri.org/IFormsManagerService/ListFilledFormsByInstanceIDResponse")>  _
    Function BeginListFilledFormsByInstanceID(ByVal Forms As FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndListFilledFormsByInstanceID(ByVal result As System.IAsyncResult) As FilledFormReturn
    
    ''' <summary>
    ''' No operation in this contract is marked IsOneWay, so Save is request-reply like the rest:
    ''' the blocking form does not return until the service answers or the binding's send timeout
    ''' runs out.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/Save", ReplyAction:="http://tempuri.org/IFormsManagerService/SaveResponse")>  _
    Function Save(ByVal Forms As FormManagerClass) As FormManagerResult
    
    ''' <summary>
    ''' Starting a save this way keeps the calling thread free; the FormManagerResult and any error
    ''' become available only in EndSave.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/Save", ReplyAction:="http://tempuri.org/IFormsManagerService/SaveResponse")>  _
    Function BeginSave(ByVal Forms As FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndSave(ByVal result As System.IAsyncResult) As FormManagerResult
    
    ''' <summary>
    ''' ViewStructureData is the only operation that returns FormStructureReturn; it takes the same
    ''' FormManagerClass argument as most of the earlier operations.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/ViewStructureData", ReplyAction:="http://tempuri.org/IFormsManagerService/ViewStructureDataResponse")>  _
    Function ViewStructureData(ByVal Forms As FormManagerClass) As FormStructureReturn
    
    ''' <summary>
    ''' Same request message as ViewStructureData, since both share one Action.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/ViewStructureData", ReplyAction:="http://tempuri.org/IFormsManagerService/ViewStructureDataResponse")>  _
    Function BeginViewStructureData(ByVal Forms As FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndViewStructureData(ByVal result As System.IAsyncResult) As FormStructureReturn
    
    ''' <summary>
    ''' FilledFormHistorySelect and FilledFormHistory10Select have the same argument and reply types
    ''' and differ only by Action.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/FilledFormHistorySelect", ReplyAction:="http://tempuri.org/IFormsManagerService/FilledFormHistorySelectResponse")>  _
    Function FilledFormHistorySelect(ByVal Forms As FormManagerClass) As FilledFormReturn
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/FilledFormHistorySelect", ReplyAction:="http://tempuri.org/IFormsManagerService/FilledFormHistorySelectResponse")>  _
    Function BeginFilledFormHistorySelect(ByVal Forms As FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndFilledFormHistorySelect(ByVal result As System.IAsyncResult) As FilledFormReturn
    
    ''' <summary>
    ''' Its Action string contains 10 where FilledFormHistorySelect has none; that string, not the
    ''' argument, is what routes the request to this operation.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/FilledFormHistory10Select", ReplyAction:="http://tempuri.org/IFormsManagerService/FilledFormHistory10SelectResponse")>  _
    Function FilledFormHistory10Select(ByVal Forms As FormManagerClass) As FilledFormReturn
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/FilledFormHistory10Select", ReplyAction:="http://tempuri.org/IFormsManagerService/FilledFormHistory10SelectResponse")>  _
    Function BeginFilledFormHistory10Select(ByVal Forms As FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndFilledFormHistory10Select(ByVal result As System.IAsyncResult) As FilledFormReturn
    
    ''' <summary>
    ''' Returns the same collection of InstanceDetailsResult as the ListInstance group but takes
    ''' only a FormManagerClass, with no InstanceDetails argument, so it cannot be swapped in for
    ''' those calls without changing the caller.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/MetadataSearch", ReplyAction:="http://tempuri.org/IFormsManagerService/MetadataSearchResponse")>  _
    Function MetadataSearch(ByVal Forms As FormManagerClass) As System.Collections.ObjectModel.ObservableCollection(Of InstanceDetailsResult)
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/MetadataSearch", ReplyAction:="http://tempuri.org/IFormsManagerService/MetadataSearchResponse")>  _
    Function BeginMetadataSearch(ByVal Forms As FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndMetadataSearch(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of InstanceDetailsResult)
    
    ''' <summary>
    ''' UpLoadMedia and DownloadMedia both send a MediaDetails and receive a MediaDetailsResult; any
    ''' media content travels inside those objects within one request or reply message, so the
    ''' binding's maximum message size applies to it.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/UpLoadMedia", ReplyAction:="http://tempuri.org/IFormsManagerService/UpLoadMediaResponse")>  _
    Function UpLoadMedia(ByVal Details As MediaDetails) As MediaDetailsResult
    
    ''' <summary>
    ''' The upload's request message is built from Details when Begin is called, and the reply
    ''' arrives through EndUpLoadMedia.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/UpLoadMedia", ReplyAction:="http://tempuri.org/IFormsManagerService/UpLoadMediaResponse")>  _
    Function BeginUpLoadMedia(ByVal Details As MediaDetails, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndUpLoadMedia(ByVal result As System.IAsyncResult) As MediaDetailsResult
    
    ''' <summary>
    ''' For DownloadMedia the large part is the reply, so it is the client binding's receive limit
    ''' that caps how much can come back.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/DownloadMedia", ReplyAction:="http://tempuri.org/IFormsManagerService/DownloadMediaResponse")>  _
    Function DownloadMedia(ByVal Details As MediaDetails) As MediaDetailsResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/DownloadMedia", ReplyAction:="http://tempuri.org/IFormsManagerService/DownloadMediaResponse")>  _
    Function BeginDownloadMedia(ByVal Details As MediaDetails, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndDownloadMedia(ByVal result As System.IAsyncResult) As MediaDetailsResult
    
    ''' <summary>
    ''' MetadataTemplateRecall and ItemTemplateFunctions both take an ItemTemplateClass and return
    ''' ItemTemplateResult. The parameter is named template here and Template in
    ''' ItemTemplateFunctions, and because XML element names are case-sensitive the two requests
    ''' name their element differently.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/MetadataTemplateRecall", ReplyAction:="http://tempuri.org/IFormsManagerService/MetadataTemplateRecallResponse")>  _
    Function MetadataTemplateRecall(ByVal template As ItemTemplateClass) As ItemTemplateResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/MetadataTemplateRecall", ReplyAction:="http://tempuri.org/IFormsManagerService/MetadataTemplateRecallResponse")>  _
    Function BeginMetadataTemplateRecall(ByVal template As ItemTemplateClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndMetadataTemplateRecall(ByVal result As System.IAsyncResult) As ItemTemplateResult
    
    ''' <summary>
    ''' Reading and setting allocations use different request types, MetaDataAllocationsRequest here
    ''' and MetaDataAllocationsSetRequest for MetaDataAllocationsSet, but both return
    ''' MetaDataAllocationsResult.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/MetaDataAllocationsRecall", ReplyAction:="http://tempuri.org/IFormsManagerService/MetaDataAllocationsRecallResponse")>  _
    Function MetaDataAllocationsRecall(ByVal request As MetaDataAllocationsRequest) As MetaDataAllocationsResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/MetaDataAllocationsRecall", ReplyAction:="http://tempuri.org/IFormsManagerService/MetaDataAllocationsRecallResponse")>  _
    Function BeginMetaDataAllocationsRecall(ByVal request As MetaDataAllocationsRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndMetaDataAllocationsRecall(ByVal result As System.IAsyncResult) As MetaDataAllocationsResult
    
    ''' <summary>
    ''' The parameter keeps the name request, as in MetaDataAllocationsRecall, while its type
    ''' changes to MetaDataAllocationsSetRequest, so the request element name is the same but its
    ''' content type differs.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/MetaDataAllocationsSet", ReplyAction:="http://tempuri.org/IFormsManagerService/MetaDataAllocationsSetResponse")>  _
    Function MetaDataAllocationsSet(ByVal request As MetaDataAllocationsSetRequest) As MetaDataAllocationsResult
    
    ''' <summary>
    ''' Same Set request as MetaDataAllocationsSet; the MetaDataAllocationsResult comes back only
    ''' through EndMetaDataAllocationsSet.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/MetaDataAllocationsSet", ReplyAction:="http://tempuri.org/IFormsManagerService/MetaDataAllocationsSetResponse")>  _
    Function BeginMetaDataAllocationsSet(ByVal request As MetaDataAllocationsSetRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndMetaDataAllocationsSet(ByVal result As System.IAsyncResult) As MetaDataAllocationsResult
    
    ''' <summary>
    ''' The capitalised parameter name Template is the request element name for this operation and
    ''' must match the service exactly.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/ItemTemplateFunctions", ReplyAction:="http://tempuri.org/IFormsManagerService/ItemTemplateFunctionsResponse")>  _
    Function ItemTemplateFunctions(ByVal Template As ItemTemplateClass) As ItemTemplateResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/ItemTemplateFunctions", ReplyAction:="http://tempuri.org/IFormsManagerService/ItemTemplateFunctionsResponse")>  _
    Function BeginItemTemplateFunctions(ByVal Template As ItemTemplateClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndItemTemplateFunctions(ByVal result As System.IAsyncResult) As ItemTemplateResult
    
    ''' <summary>
    ''' FilledFormsStatus returns one FilledFormStatusResult for a FilledFormStatus, while
    ''' FilledFormStatusSelect sends the same argument type and returns a collection of that result
    ''' type; InstanceFormsStatus and InstanceStatusSelect form the same single-versus-list pair for
    ''' instance status.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/FilledFormsStatus", ReplyAction:="http://tempuri.org/IFormsManagerService/FilledFormsStatusResponse")>  _
    Function FilledFormsStatus(ByVal Details As FilledFormStatus) As FilledFormStatusResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/FilledFormsStatus", ReplyAction:="http://tempuri.org/IFormsManagerService/FilledFormsStatusResponse")>  _
    Function BeginFilledFormsStatus(ByVal Details As FilledFormStatus, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndFilledFormsStatus(ByVal result As System.IAsyncResult) As FilledFormStatusResult
    
    ''' <summary>
    ''' Takes an InstanceFormStatus and returns a single InstanceFormStatusResult, the element type
    ''' of the list InstanceStatusSelect returns.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/InstanceFormsStatus", ReplyAction:="http://tempuri.org/IFormsManagerService/InstanceFormsStatusResponse")>  _
    Function InstanceFormsStatus(ByVal Details As InstanceFormStatus) As InstanceFormStatusResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/InstanceFormsStatus", ReplyAction:="http://tempuri.org/IFormsManagerService/InstanceFormsStatusResponse")>  _
    Function BeginInstanceFormsStatus(ByVal Details As InstanceFormStatus, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndInstanceFormsStatus(ByVal result As System.IAsyncResult) As InstanceFormStatusResult
    
    ''' <summary>
    ''' Returns a collection of InstanceFormStatusResult for the same argument type as
    ''' InstanceFormsStatus; as with every list reply here, the result may be Nothing if the reply
    ''' has no list element.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/InstanceStatusSelect", ReplyAction:="http://tempuri.org/IFormsManagerService/InstanceStatusSelectResponse")>  _
    Function InstanceStatusSelect(ByVal Details As InstanceFormStatus) As System.Collections.ObjectModel.ObservableCollection(Of InstanceFormStatusResult)
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/InstanceStatusSelect", ReplyAction:="http://tempuri.org/IFormsManagerService/InstanceStatusSelectResponse")>  _
    Function BeginInstanceStatusSelect(ByVal Details As InstanceFormStatus, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndInstanceStatusSelect(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of InstanceFormStatusResult)
    
    ''' <summary>
    ''' Returns a collection of FilledFormStatusResult for a FilledFormStatus argument, the list
    ''' counterpart of FilledFormsStatus.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/FilledFormStatusSelect", ReplyAction:="http://tempuri.org/IFormsManagerService/FilledFormStatusSelectResponse")>  _
    Function FilledFormStatusSelect(ByVal Details As FilledFormStatus) As System.Collections.ObjectModel.ObservableCollection(Of FilledFormStatusResult)
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/FilledFormStatusSelect", ReplyAction:="http://tempuri.org/IFormsManagerService/FilledFormStatusSelectResponse")>  _
    Function BeginFilledFormStatusSelect(ByVal Details As FilledFormStatus, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndFilledFormStatusSelect(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FilledFormStatusResult)
    
    ''' <summary>
    ''' Takes only a FormManagerClass; the signature has no separate status parameter, so whatever
    ''' status ID the name refers to has to travel as a field of that object.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/FilledFormsUpdateByStatusID", ReplyAction:="http://tempuri.org/IFormsManagerService/FilledFormsUpdateByStatusIDResponse")>  _
    Function FilledFormsUpdateByStatusID(ByVal Forms As FormManagerClass) As FormManagerResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/FilledFormsUpdateByStatusID", ReplyAction:="http://tempuri.org/IFormsManagerService/FilledFormsUpdateByStatusIDResponse")>  _
    Function BeginFilledFormsUpdateByStatusID(ByVal Forms As FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndFilledFormsUpdateByStatusID(ByVal result As System.IAsyncResult) As FormManagerResult
    
    ''' <summary>
    ''' ResetIntegrationFlag returns a single IntegrationResult for an IntegrationClass, while
    ''' SelectIntegrationStatusList and SelectIntegrationDetails take the same argument type and
    ''' return collections of IntegrationResult.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/ResetIntegrationFlag", ReplyAction:="http://tempuri.org/IFormsManagerService/ResetIntegrationFlagResponse")>  _
    Function ResetIntegrationFlag(ByVal Integration As IntegrationClass) As IntegrationResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/ResetIntegrationFlag", ReplyAction:="http://tempuri.org/IFormsManagerService/ResetIntegrationFlagResponse")>  _
    Function BeginResetIntegrationFlag(ByVal Integration As IntegrationClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndResetIntegrationFlag(ByVal result As System.IAsyncResult) As IntegrationResult
    
    ''' <summary>
    ''' SelectIntegrationStatusList and SelectIntegrationDetails share argument and reply types
    ''' exactly, so the Action string alone decides which of them the service runs.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/SelectIntegrationStatusList", ReplyAction:="http://tempuri.org/IFormsManagerService/SelectIntegrationStatusListResponse")>  _
    Function SelectIntegrationStatusList(ByVal Integration As IntegrationClass) As System.Collections.ObjectModel.ObservableCollection(Of IntegrationResult)
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/SelectIntegrationStatusList", ReplyAction:="http://tempuri.org/IFormsManagerService/SelectIntegrationStatusListResponse")>  _
    Function BeginSelectIntegrationStatusList(ByVal Integration As IntegrationClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndSelectIntegrationStatusList(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of IntegrationResult)
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/SelectIntegrationDetails", ReplyAction:="http://tempuri.org/IFormsManagerService/SelectIntegrationDetailsResponse")>  _
    Function SelectIntegrationDetails(ByVal Integration As IntegrationClass) As System.Collections.ObjectModel.ObservableCollection(Of IntegrationResult)
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/SelectIntegrationDetails", ReplyAction:="http://tempuri.org/IFormsManagerService/SelectIntegrationDetailsResponse")>  _
    Function BeginSelectIntegrationDetails(ByVal Integration As IntegrationClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndSelectIntegrationDetails(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of IntegrationResult)
    
    ''' <summary>
    ''' AdvancedSearch and NextPageAdvancedSearch both send an AdvancedSearchClass and return
    ''' AdvancedSearchResult; neither has any parameter besides that object, so whatever says which
    ''' page to return must be carried inside it or held by the service.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/AdvancedSearch", ReplyAction:="http://tempuri.org/IFormsManagerService/AdvancedSearchResponse")>  _
    Function AdvancedSearch(ByVal Forms As AdvancedSearchClass) As AdvancedSearchResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/AdvancedSearch", ReplyAction:="http://tempuri.org/IFormsManagerService/AdvancedSearchResponse")>  _
    Function BeginAdvancedSearch(ByVal Forms As AdvancedSearchClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndAdvancedSearch(ByVal result As System.IAsyncResult) As AdvancedSearchResult
    
    ''' <summary>
    ''' Uses the same request and reply types as AdvancedSearch, so a caller can pass the same kind
    ''' of object to both; the Action string is what separates them.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/NextPageAdvancedSearch", ReplyAction:="http://tempuri.org/IFormsManagerService/NextPageAdvancedSearchResponse")>  _
    Function NextPageAdvancedSearch(ByVal Forms As AdvancedSearchClass) As AdvancedSearchResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/NextPageAdvancedSearch", ReplyAction:="http://tempuri.org/IFormsManagerService/NextPageAdvancedSearchResponse")>  _
    Function BeginNextPageAdvancedSearch(ByVal Forms As AdvancedSearchClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndNextPageAdvancedSearch(ByVal result As System.IAsyncResult) As AdvancedSearchResult
    
    ''' <summary>
    ''' Returns the same FilledFormReturn type as ListFilledFormsByInstanceID and the filled-form
    ''' history operations, for a FormManagerClass argument.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/GetFormListByCompany", ReplyAction:="http://tempuri.org/IFormsManagerService/GetFormListByCompanyResponse")>  _
    Function GetFormListByCompany(ByVal Forms As FormManagerClass) As FilledFormReturn
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/GetFormListByCompany", ReplyAction:="http://tempuri.org/IFormsManagerService/GetFormListByCompanyResponse")>  _
    Function BeginGetFormListByCompany(ByVal Forms As FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndGetFormListByCompany(ByVal result As System.IAsyncResult) As FilledFormReturn
    
    ''' <summary>
    ''' The reply type UserFilledFormsPermisisonReturn is used by this operation only, and its name
    ''' must match the data contract type the client deserializes into.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/UserMultipleFormsPermission", ReplyAction:="http://tempuri.org/IFormsManagerService/UserMultipleFormsPermissionResponse")>  _
    Function UserMultipleFormsPermission(ByVal Forms As FormManagerClass) As UserFilledFormsPermisisonReturn
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/UserMultipleFormsPermission", ReplyAction:="http://tempuri.org/IFormsManagerService/UserMultipleFormsPermissionResponse")>  _
    Function BeginUserMultipleFormsPermission(ByVal Forms As FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndUserMultipleFormsPermission(ByVal result As System.IAsyncResult) As UserFilledFormsPermisisonReturn
    
    ''' <summary>
    ''' Same arguments and reply as ListInstance, InstanceDetails then FormManagerClass in, a
    ''' collection of InstanceDetailsResult out.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/ListInstanceByUserID", ReplyAction:="http://tempuri.org/IFormsManagerService/ListInstanceByUserIDResponse")>  _
    Function ListInstanceByUserID(ByVal Details As InstanceDetails, ByVal Forms As FormManagerClass) As System.Collections.ObjectModel.ObservableCollection(Of InstanceDetailsResult)
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/ListInstanceByUserID", ReplyAction:="http://tempuri.org/IFormsManagerService/ListInstanceByUserIDResponse")>  _
    Function BeginListInstanceByUserID(ByVal Details As InstanceDetails, ByVal Forms As FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndListInstanceByUserID(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of InstanceDetailsResult)
    
    ''' <summary>
    ''' From here most operations pass plain values with a separate SecurityClass instead of one
    ''' wrapper object. AssignToUser sends dataTableID, isDataset, userList and securityData as four
    ''' request elements in that order; userList travels as a repeated list of integers, and an
    ''' empty collection sends an empty list.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/AssignToUser", ReplyAction:="http://tempuri.org/IFormsManagerService/AssignToUserResponse")>  _
    Function AssignToUser(ByVal dataTableID As Integer, ByVal isDataset As Boolean, ByVal userList As System.Collections.ObjectModel.ObservableCollection(Of Integer), ByVal securityData As SecurityClass) As BaseResults
    
    ''' <summary>
    ''' Worked example: the four arguments of AssignToUser become six here, with callback fifth and
    ''' asyncState sixth, and the IAsyncResult returned must go to EndAssignToUser.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/AssignToUser", ReplyAction:="http://tempuri.org/IFormsManagerService/AssignToUserResponse")>  _
    Function BeginAssignToUser(ByVal dataTableID As Integer, ByVal isDataset As Boolean, ByVal userList As System.Collections.ObjectModel.ObservableCollection(Of Integer), ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndAssignToUser(ByVal result As System.IAsyncResult) As BaseResults
    
    ''' <summary>
    ''' Has exactly the same parameter list as AssignToUser, including the name userList, and the
    ''' same BaseResults reply, so the two calls cannot be told apart by their arguments and only
    ''' the Action decides which the service performs.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/AssignToDepartments", ReplyAction:="http://tempuri.org/IFormsManagerService/AssignToDepartmentsResponse")>  _
    Function AssignToDepartments(ByVal dataTableID As Integer, ByVal isDataset As Boolean, ByVal userList As System.Collections.ObjectModel.ObservableCollection(Of Integer), ByVal securityData As SecurityClass) As BaseResults
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/AssignToDepartments", ReplyAction:="http://tempuri.org/IFormsManagerService/AssignToDepartmentsResponse")>  _
    Function BeginAssignToDepartments(ByVal dataTableID As Integer, ByVal isDataset As Boolean, ByVal userList As System.Collections.ObjectModel.ObservableCollection(Of Integer), ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndAssignToDepartments(ByVal result As System.IAsyncResult) As BaseResults
    
    ''' <summary>
    ''' Here dataTableID is a collection of Integer, not a single Integer as in AssignToUser and
    ''' GetDataTableData, so one call carries several IDs against one formStructureID; each ID is a
    ''' 32-bit Integer, so no value above 2,147,483,647 can be sent.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/LinkDataTableToFormStructure", ReplyAction:="http://tempuri.org/IFormsManagerService/LinkDataTableToFormStructureResponse")>  _
    Function LinkDataTableToFormStructure(ByVal dataTableID As System.Collections.ObjectModel.ObservableCollection(Of Integer), ByVal formStructureID As Integer, ByVal securityData As SecurityClass) As BaseResults
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/LinkDataTableToFormStructure", ReplyAction:="http://tempuri.org/IFormsManagerService/LinkDataTableToFormStructureResponse")>  _
    Function BeginLinkDataTableToFormStructure(ByVal dataTableID As System.Collections.ObjectModel.ObservableCollection(Of Integer), ByVal formStructureID As Integer, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndLinkDataTableToFormStructure(ByVal result As System.IAsyncResult) As BaseResults
    
    ''' <summary>
    ''' lastUpdateDate is a non-nullable Date, so a caller cannot send an absent date; leaving it
    ''' unset sends Date.MinValue, and the DateTime Kind of the value decides whether a time-zone
    ''' offset is written with it.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/GetDataTableData", ReplyAction:="http://tempuri.org/IFormsManagerService/GetDataTableDataResponse")>  _
    Function GetDataTableData(ByVal dataTableID As Integer, ByVal lastUpdateDate As Date, ByVal getDeleted As Boolean, ByVal securityData As SecurityClass) As DataTableResults
    
    ''' <summary>
    ''' The Date argument is written into the request when Begin is called, so changing the caller's
    ''' variable afterwards does not alter the request.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/GetDataTableData", ReplyAction:="http://tempuri.org/IFormsManagerService/GetDataTableDataResponse")>  _
    Function BeginGetDataTableData(ByVal dataTableID As Integer, ByVal lastUpdateDate As Date, ByVal getDeleted As Boolean, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndGetDataTableData(ByVal result As System.IAsyncResult) As DataTableResults
    
    ''' <summary>
    ''' Takes a dataSetID rather than a dataTableID beside the DataTableDetailsClass, and these
    ''' exact names are the request element names the service reads.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/UpdateDataTableData", ReplyAction:="http://tempuri.org/IFormsManagerService/UpdateDataTableDataResponse")>  _
    Function UpdateDataTableData(ByVal dataSetID As Integer, ByVal dataTableData As DataTableDetailsClass, ByVal securityData As SecurityClass) As BaseResults
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/UpdateDataTableData", ReplyAction:="http://tempuri.org/IFormsManagerService/UpdateDataTableDataResponse")>  _
    Function BeginUpdateDataTableData(ByVal dataSetID As Integer, ByVal dataTableData As DataTableDetailsClass, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndUpdateDataTableData(ByVal result As System.IAsyncResult) As BaseResults
    
    ''' <summary>
    ''' Takes only the DataSetDetailsClass and securityData, with no separate ID argument, and
    ''' returns BaseResults as the other update operations do.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/UpdateDataSet", ReplyAction:="http://tempuri.org/IFormsManagerService/UpdateDataSetResponse")>  _
    Function UpdateDataSet(ByVal dataSetData As DataSetDetailsClass, ByVal securityData As SecurityClass) As BaseResults
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/UpdateDataSet", ReplyAction:="http://tempuri.org/IFormsManagerService/UpdateDataSetResponse")>  _
    Function BeginUpdateDataSet(ByVal dataSetData As DataSetDetailsClass, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndUpdateDataSet(ByVal result As System.IAsyncResult) As BaseResults
    
    ''' <summary>
    ''' GetDataSetList and GetUserDataTables have the same parameter list, getDeleted then
    ''' securityData, but different Actions and reply types, DataSetListResults here and
    ''' DataTableListResults there.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/GetDataSetList", ReplyAction:="http://tempuri.org/IFormsManagerService/GetDataSetListResponse")>  _
    Function GetDataSetList(ByVal getDeleted As Boolean, ByVal securityData As SecurityClass) As DataSetListResults
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/GetDataSetList", ReplyAction:="http://tempuri.org/IFormsManagerService/GetDataSetListResponse")>  _
    Function BeginGetDataSetList(ByVal getDeleted As Boolean, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndGetDataSetList(ByVal result As System.IAsyncResult) As DataSetListResults
    
    ''' <summary>
    ''' Returns DataTableListResults, the type GetAssignedUsers and GetAssignedDepartments also
    ''' return.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/GetUserDataTables", ReplyAction:="http://tempuri.org/IFormsManagerService/GetUserDataTablesResponse")>  _
    Function GetUserDataTables(ByVal getDeleted As Boolean, ByVal securityData As SecurityClass) As DataTableListResults
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/GetUserDataTables", ReplyAction:="http://tempuri.org/IFormsManagerService/GetUserDataTablesResponse")>  _
    Function BeginGetUserDataTables(ByVal getDeleted As Boolean, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndGetUserDataTables(ByVal result As System.IAsyncResult) As DataTableListResults
    
    ''' <summary>
    ''' GetAssignedUsers and GetAssignedDepartments take dataID, isDataSet and securityData and both
    ''' return DataTableListResults. The flag is named isDataSet here but isDataset in AssignToUser;
    ''' since element names are case-sensitive these are two different request element names.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/GetAssignedUsers", ReplyAction:="http://tempuri.org/IFormsManagerService/GetAssignedUsersResponse")>  _
    Function GetAssignedUsers(ByVal dataID As Integer, ByVal isDataSet As Boolean, ByVal securityData As SecurityClass) As DataTableListResults
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/GetAssignedUsers", ReplyAction:="http://tempuri.org/IFormsManagerService/GetAssignedUsersResponse")>  _
    Function BeginGetAssignedUsers(ByVal dataID As Integer, ByVal isDataSet As Boolean, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndGetAssignedUsers(ByVal result As System.IAsyncResult) As DataTableListResults
    
    ''' <summary>
    ''' Identical signature and reply to GetAssignedUsers, so the Action alone tells the service
    ''' which list to return.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/GetAssignedDepartments", ReplyAction:="http://tempuri.org/IFormsManagerService/GetAssignedDepartmentsResponse")>  _
    Function GetAssignedDepartments(ByVal dataID As Integer, ByVal isDataSet As Boolean, ByVal securityData As SecurityClass) As DataTableListResults
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/GetAssignedDepartments", ReplyAction:="http://tempuri.org/IFormsManagerService/GetAssignedDepartmentsResponse")>  _
    Function BeginGetAssignedDepartments(ByVal dataID As Integer, ByVal isDataSet As Boolean, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndGetAssignedDepartments(ByVal result As System.IAsyncResult) As DataTableListResults
    
    ''' <summary>
    ''' Takes nothing but securityData, and returns DataSetListResults like GetDataSetList.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/GetAssignedDataSets", ReplyAction:="http://tempuri.org/IFormsManagerService/GetAssignedDataSetsResponse")>  _
    Function GetAssignedDataSets(ByVal securityData As SecurityClass) As DataSetListResults
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/GetAssignedDataSets", ReplyAction:="http://tempuri.org/IFormsManagerService/GetAssignedDataSetsResponse")>  _
    Function BeginGetAssignedDataSets(ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndGetAssignedDataSets(ByVal result As System.IAsyncResult) As DataSetListResults
    
    ''' <summary>
    ''' GetIntegrationCompanyLink returns a DBIntegrationLinkResult, while
    ''' UpdateIntegrationCompanyLink sends a DBIntegrationCompanyLink and returns only BaseResults,
    ''' so the read and write sides use different types.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/GetIntegrationCompanyLink", ReplyAction:="http://tempuri.org/IFormsManagerService/GetIntegrationCompanyLinkResponse")>  _
    Function GetIntegrationCompanyLink(ByVal securityData As SecurityClass) As DBIntegrationLinkResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/GetIntegrationCompanyLink", ReplyAction:="http://tempuri.org/IFormsManagerService/GetIntegrationCompanyLinkResponse")>  _
    Function BeginGetIntegrationCompanyLink(ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndGetIntegrationCompanyLink(ByVal result As System.IAsyncResult) As DBIntegrationLinkResult
    
    ''' <summary>
    ''' The parameter name DBInetegrationCompanyData is the request element name and has to stay
    ''' exactly as written to match what the service reads.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/UpdateIntegrationCompanyLink", ReplyAction:="http://tempuri.org/IFormsManagerService/UpdateIntegrationCompanyLinkResponse")>  _
    Function UpdateIntegrationCompanyLink(ByVal DBInetegrationCompanyData As DBIntegrationCompanyLink, ByVal securityData As SecurityClass) As BaseResults
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/UpdateIntegrationCompanyLink", ReplyAction:="http://tempuri.org/IFormsManagerService/UpdateIntegrationCompanyLinkResponse")>  _
    Function BeginUpdateIntegrationCompanyLink(ByVal DBInetegrationCompanyData As DBIntegrationCompanyLink, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndUpdateIntegrationCompanyLink(ByVal result As System.IAsyncResult) As BaseResults
    
    ''' <summary>
    ''' Returns BaseResults for a formStructureID, so the outcome of the check has to be read from
    ''' the fields of BaseResults.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/CheckDBIntegrationStructureLink", ReplyAction:="http://tempuri.org/IFormsManagerService/CheckDBIntegrationStructureLinkResponse")>  _
    Function CheckDBIntegrationStructureLink(ByVal formStructureID As Integer, ByVal securityData As SecurityClass) As BaseResults
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/CheckDBIntegrationStructureLink", ReplyAction:="http://tempuri.org/IFormsManagerService/CheckDBIntegrationStructureLinkResponse")>  _
    Function BeginCheckDBIntegrationStructureLink(ByVal formStructureID As Integer, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndCheckDBIntegrationStructureLink(ByVal result As System.IAsyncResult) As BaseResults
    
    ''' <summary>
    ''' The parameter name DBInegrationStructureData is likewise the request element name and must
    ''' stay as written; the reply is BaseResults.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/UpdateIntegrationStructureLink", ReplyAction:="http://tempuri.org/IFormsManagerService/UpdateIntegrationStructureLinkResponse")>  _
    Function UpdateIntegrationStructureLink(ByVal DBInegrationStructureData As DBIntegrationStructureMap, ByVal securityData As SecurityClass) As BaseResults
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/UpdateIntegrationStructureLink", ReplyAction:="http://tempuri.org/IFormsManagerService/UpdateIntegrationStructureLinkResponse")>  _
    Function BeginUpdateIntegrationStructureLink(ByVal DBInegrationStructureData As DBIntegrationStructureMap, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndUpdateIntegrationStructureLink(ByVal result As System.IAsyncResult) As BaseResults
    
    ''' <summary>
    ''' UpdateIntegrationSubmission and DBIntegration_SubmitFormData send the same argument types, a
    ''' DBIntegrationSubmission and a SecurityClass, but the first returns BaseResults and the
    ''' second DBIntegrationSubmissionsResults.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/UpdateIntegrationSubmission", ReplyAction:="http://tempuri.org/IFormsManagerService/UpdateIntegrationSubmissionResponse")>  _
    Function UpdateIntegrationSubmission(ByVal DBIntegrationSubmissionData As DBIntegrationSubmission, ByVal securityData As SecurityClass) As BaseResults
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/UpdateIntegrationSubmission", ReplyAction:="http://tempuri.org/IFormsManagerService/UpdateIntegrationSubmissionResponse")>  _
    Function BeginUpdateIntegrationSubmission(ByVal DBIntegrationSubmissionData As DBIntegrationSubmission, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndUpdateIntegrationSubmission(ByVal result As System.IAsyncResult) As BaseResults
    
    ''' <summary>
    ''' Takes only securityData and returns DBIntegrationSubmissionsResults, the same reply type
    ''' DBIntegration_SubmitFormData returns.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/GetCompanyIntegrationSubmissions", ReplyAction:="http://tempuri.org/IFormsManagerService/GetCompanyIntegrationSubmissionsResponse")>  _
    Function GetCompanyIntegrationSubmissions(ByVal securityData As SecurityClass) As DBIntegrationSubmissionsResults
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/GetCompanyIntegrationSubmissions", ReplyAction:="http://tempuri.org/IFormsManagerService/GetCompanyIntegrationSubmissionsResponse")>  _
    Function BeginGetCompanyIntegrationSubmissions(ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndGetCompanyIntegrationSubmissions(ByVal result As System.IAsyncResult) As DBIntegrationSubmissionsResults
    
    ''' <summary>
    ''' Same request types as UpdateIntegrationSubmission, but the reply is a
    ''' DBIntegrationSubmissionsResults rather than a BaseResults, so results from the two cannot be
    ''' handled by the same code.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/DBIntegration_SubmitFormData", ReplyAction:="http://tempuri.org/IFormsManagerService/DBIntegration_SubmitFormDataResponse")>  _
    Function DBIntegration_SubmitFormData(ByVal DBIntegrationSubmissionData As DBIntegrationSubmission, ByVal securityData As SecurityClass) As DBIntegrationSubmissionsResults
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/DBIntegration_SubmitFormData", ReplyAction:="http://tempuri.org/IFormsManagerService/DBIntegration_SubmitFormDataResponse")>  _
    Function BeginDBIntegration_SubmitFormData(ByVal DBIntegrationSubmissionData As DBIntegrationSubmission, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndDBIntegration_SubmitFormData(ByVal result As System.IAsyncResult) As DBIntegrationSubmissionsResults
    
    ''' <summary>
    ''' Returns DataStringResults for one filledFormID, the only operation here with that reply
    ''' type.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/GetFilledForm_ByID", ReplyAction:="http://tempuri.org/IFormsManagerService/GetFilledForm_ByIDResponse")>  _
    Function GetFilledForm_ByID(ByVal filledFormID As Integer, ByVal securityData As SecurityClass) As DataStringResults
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/GetFilledForm_ByID", ReplyAction:="http://tempuri.org/IFormsManagerService/GetFilledForm_ByIDResponse")>  _
    Function BeginGetFilledForm_ByID(ByVal filledFormID As Integer, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndGetFilledForm_ByID(ByVal result As System.IAsyncResult) As DataStringResults
    
    ''' <summary>
    ''' UpdateIntegrationTriggerLink sends a formStructureID and a statusID and returns BaseResults,
    ''' while GetIntegrationTriggerLink takes the same formStructureID without a statusID and
    ''' returns DataIntegerResults.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/UpdateIntegrationTriggerLink", ReplyAction:="http://tempuri.org/IFormsManagerService/UpdateIntegrationTriggerLinkResponse")>  _
    Function UpdateIntegrationTriggerLink(ByVal formStructureID As Integer, ByVal statusID As Integer, ByVal securityData As SecurityClass) As BaseResults
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/UpdateIntegrationTriggerLink", ReplyAction:="http://tempuri.org/IFormsManagerService/UpdateIntegrationTriggerLinkResponse")>  _
    Function BeginUpdateIntegrationTriggerLink(ByVal formStructureID As Integer, ByVal statusID As Integer, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndUpdateIntegrationTriggerLink(ByVal result As System.IAsyncResult) As BaseResults
    
    ''' <summary>
    ''' The only operation returning DataIntegerResults; its formStructureID is a plain 32-bit
    ''' Integer like the one UpdateIntegrationTriggerLink sends.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/GetIntegrationTriggerLink", ReplyAction:="http://tempuri.org/IFormsManagerService/GetIntegrationTriggerLinkResponse")>  _
    Function GetIntegrationTriggerLink(ByVal formStructureID As Integer, ByVal securityData As SecurityClass) As DataIntegerResults
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/GetIntegrationTriggerLink", ReplyAction:="http://tempuri.org/IFormsManagerService/GetIntegrationTriggerLinkResponse")>  _
    Function BeginGetIntegrationTriggerLink(ByVal formStructureID As Integer, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndGetIntegrationTriggerLink(ByVal result As System.IAsyncResult) As DataIntegerResults
    
    ''' <summary>
    ''' From here every operation that takes a SecurityClass names the parameter securityDetails
    ''' instead of securityData, so the request element name differs between the two groups even
    ''' though the type is the same.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/GetAllForms_ByUser", ReplyAction:="http://tempuri.org/IFormsManagerService/GetAllForms_ByUserResponse")>  _
    Function GetAllForms_ByUser(ByVal securityDetails As SecurityClass) As InstanceServiceData
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/GetAllForms_ByUser", ReplyAction:="http://tempuri.org/IFormsManagerService/GetAllForms_ByUserResponse")>  _
    Function BeginGetAllForms_ByUser(ByVal securityDetails As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndGetAllForms_ByUser(ByVal result As System.IAsyncResult) As InstanceServiceData
    
    ''' <summary>
    ''' SubmissionConfirmation and ReSendEmail have the same parameter list, filledFormID,
    ''' instanceID and securityDetails, and the same BaseResults reply, so only their Action strings
    ''' separate them.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/SubmissionConfirmation", ReplyAction:="http://tempuri.org/IFormsManagerService/SubmissionConfirmationResponse")>  _
    Function SubmissionConfirmation(ByVal filledFormID As Integer, ByVal instanceID As Integer, ByVal securityDetails As SecurityClass) As BaseResults
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/SubmissionConfirmation", ReplyAction:="http://tempuri.org/IFormsManagerService/SubmissionConfirmationResponse")>  _
    Function BeginSubmissionConfirmation(ByVal filledFormID As Integer, ByVal instanceID As Integer, ByVal securityDetails As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndSubmissionConfirmation(ByVal result As System.IAsyncResult) As BaseResults
    
    ''' <summary>
    ''' GetSentEmails takes only securityDetails and returns SentEmailsResult, while GetEmailDetails
    ''' adds an emailID and returns SentEmailDetailsResult.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/GetSentEmails", ReplyAction:="http://tempuri.org/IFormsManagerService/GetSentEmailsResponse")>  _
    Function GetSentEmails(ByVal securityDetails As SecurityClass) As SentEmailsResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/GetSentEmails", ReplyAction:="http://tempuri.org/IFormsManagerService/GetSentEmailsResponse")>  _
    Function BeginGetSentEmails(ByVal securityDetails As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndGetSentEmails(ByVal result As System.IAsyncResult) As SentEmailsResult
    
    ''' <summary>
    ''' Takes an emailID as a 32-bit Integer and returns the single SentEmailDetailsResult reply
    ''' type.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/GetEmailDetails", ReplyAction:="http://tempuri.org/IFormsManagerService/GetEmailDetailsResponse")>  _
    Function GetEmailDetails(ByVal emailID As Integer, ByVal securityDetails As SecurityClass) As SentEmailDetailsResult
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/GetEmailDetails", ReplyAction:="http://tempuri.org/IFormsManagerService/GetEmailDetailsResponse")>  _
    Function BeginGetEmailDetails(ByVal emailID As Integer, ByVal securityDetails As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndGetEmailDetails(ByVal result As System.IAsyncResult) As SentEmailDetailsResult
    
    ''' <summary>
    ''' Same arguments and reply type as SubmissionConfirmation; swapping their Action strings would
    ''' still compile and send each request to the other operation.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/ReSendEmail", ReplyAction:="http://tempuri.org/IFormsManagerService/ReSendEmailResponse")>  _
    Function ReSendEmail(ByVal filledFormID As Integer, ByVal instanceID As Integer, ByVal securityDetails As SecurityClass) As BaseResults
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/ReSendEmail", ReplyAction:="http://tempuri.org/IFormsManagerService/ReSendEmailResponse")>  _
    Function BeginReSendEmail(ByVal filledFormID As Integer, ByVal instanceID As Integer, ByVal securityDetails As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndReSendEmail(ByVal result As System.IAsyncResult) As BaseResults
    
    ''' <summary>
    ''' Removes by itemTemplateId alone, whereas MetadataTemplateRecall and ItemTemplateFunctions
    ''' send a whole ItemTemplateClass.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/DeleteMetaItemTemplate", ReplyAction:="http://tempuri.org/IFormsManagerService/DeleteMetaItemTemplateResponse")>  _
    Function DeleteMetaItemTemplate(ByVal itemTemplateId As Integer, ByVal securityDetails As SecurityClass) As BaseResults
    
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/DeleteMetaItemTemplate", ReplyAction:="http://tempuri.org/IFormsManagerService/DeleteMetaItemTemplateResponse")>  _
    Function BeginDeleteMetaItemTemplate(ByVal itemTemplateId As Integer, ByVal securityDetails As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndDeleteMetaItemTemplate(ByVal result As System.IAsyncResult) As BaseResults
    
    ''' <summary>
    ''' The parameter metaDataUpdateQuery has the same name as its type MetaDataUpdateQuery; VB
    ''' names are case-insensitive, so inside an implementing method that name refers to the
    ''' parameter and the type has to be qualified to be used.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/CheckForMetaDataUpdates", ReplyAction:="http://tempuri.org/IFormsManagerService/CheckForMetaDataUpdatesResponse")>  _
    Function CheckForMetaDataUpdates(ByVal metaDataUpdateQuery As MetaDataUpdateQuery, ByVal securityDetails As SecurityClass) As MetaDataUpdates
    
    ''' <summary>
    ''' Same request message as CheckForMetaDataUpdates; the MetaDataUpdates reply is read through
    ''' EndCheckForMetaDataUpdates.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/CheckForMetaDataUpdates", ReplyAction:="http://tempuri.org/IFormsManagerService/CheckForMetaDataUpdatesResponse")>  _
    Function BeginCheckForMetaDataUpdates(ByVal metaDataUpdateQuery As MetaDataUpdateQuery, ByVal securityDetails As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    Function EndCheckForMetaDataUpdates(ByVal result As System.IAsyncResult) As MetaDataUpdates
    
    ''' <summary>
    ''' Same arguments and reply as ListInstance; it takes no SecurityClass, unlike the operations
    ''' just before it.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IFormsManagerService/ListInstanceByInstantName", ReplyAction:="http://tempuri.org/IFormsManagerService/ListInstanceByInstantNameResponse")>  _
    Function ListInstanceByInstantName(ByVal Details As InstanceDetails, ByVal Forms As FormManagerClass) As System.Collections.ObjectModel.ObservableCollection(Of InstanceDetailsResult)
    
    ''' <summary>
    ''' As with the other ListInstance forms, Details and Forms are sent in this order and the
    ''' collection comes back only through EndListInstanceByInstantName.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/IFormsManagerService/ListInstanceByInstantName", ReplyAction:="http://tempuri.org/IFormsManagerService/ListInstanceByInstantNameResponse")>  _
    Function BeginListInstanceByInstantName(ByVal Details As InstanceDetails, ByVal Forms As FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
    
    ''' <summary>
    ''' Returns the collection of InstanceDetailsResult for the call begun by
    ''' BeginListInstanceByInstantName, or throws the error that ended it.
    ''' </summary>
    Function EndListInstanceByInstantName(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of InstanceDetailsResult)
    
End Interface
