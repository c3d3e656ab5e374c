
''' <summary>
''' One client wraps one channel, which ClientBase creates and opens implicitly the first time
''' Channel is read. Every operation on this instance shares that channel. Once it has faulted,
''' every later call on the same instance fails, so a caller that catches a communication error
''' has to build a new client. The class stores no credentials of its own. Every operation
''' except GetEnums and Ping takes a SecurityClass, which is sent again with each call.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class FormationDocumentUploadClient
    Inherits System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload)
    Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload
    
    ''' <summary>
    ''' The three delegate fields per operation are filled lazily by the matching XxxAsync
    ''' method and reused for every later call on this instance. No lock guards them. Two
    ''' threads racing through the null checks can only store equivalent delegates, so the race
    ''' changes nothing.
    ''' </summary>
    Private onBeginGetDetailsDelegate As BeginOperationDelegate
    
    ''' <summary>
    ''' Once set, this points at OnEndGetDetails, which InvokeAsync calls to turn the finished
    ''' IAsyncResult into a one-element results array.
    ''' </summary>
    Private onEndGetDetailsDelegate As EndOperationDelegate
    
    ''' <summary>
    ''' Once set, this points at OnGetDetailsCompleted, the callback InvokeAsync posts when a
    ''' GetDetailsAsync call finishes.
    ''' </summary>
    Private onGetDetailsCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' After the first SetDetailsAsync call this points at OnBeginSetDetails, which expects a
    ''' two-element argument array.
    ''' </summary>
    Private onBeginSetDetailsDelegate As BeginOperationDelegate
    
    ''' <summary>
    ''' Points at OnEndSetDetails, which places the BaseResults reply at element 0 of the results
    ''' array.
    ''' </summary>
    Private onEndSetDetailsDelegate As EndOperationDelegate
    
    ''' <summary>
    ''' Points at OnSetDetailsCompleted, which raises SetDetailsCompleted only when a handler is
    ''' attached.
    ''' </summary>
    Private onSetDetailsCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Points at OnBeginGetCustomDetails, which reads an Integer form structure ID and then a
    ''' SecurityClass from the argument array.
    ''' </summary>
    Private onBeginGetCustomDetailsDelegate As BeginOperationDelegate
    
    ''' <summary>
    ''' Points at OnEndGetCustomDetails, which wraps the ReturnResult_FileDetails reply.
    ''' </summary>
    Private onEndGetCustomDetailsDelegate As EndOperationDelegate
    
    ''' <summary>
    ''' Completion callback for GetCustomDetailsAsync. It stays Nothing until that method runs once.
    ''' </summary>
    Private onGetCustomDetailsCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Points at OnBeginSetCustomDetails, which reads a FileDetailsClass and then a SecurityClass.
    ''' </summary>
    Private onBeginSetCustomDetailsDelegate As BeginOperationDelegate
    
    ''' <summary>
    ''' Points at OnEndSetCustomDetails, which wraps the BaseResults reply.
    ''' </summary>
    Private onEndSetCustomDetailsDelegate As EndOperationDelegate
    
    ''' <summary>
    ''' Completion callback for SetCustomDetailsAsync, feeding SetCustomDetailsCompleted.
    ''' </summary>
    Private onSetCustomDetailsCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Points at OnBeginCreateSubmission, the only begin handler in this class that reads a
    ''' three-element array.
    ''' </summary>
    Private onBeginCreateSubmissionDelegate As BeginOperationDelegate
    
    ''' <summary>
    ''' Points at OnEndCreateSubmission, which wraps the ReturnResult_Identifier reply.
    ''' </summary>
    Private onEndCreateSubmissionDelegate As EndOperationDelegate
    
    ''' <summary>
    ''' Completion callback for CreateSubmissionAsync, feeding CreateSubmissionCompleted.
    ''' </summary>
    Private onCreateSubmissionCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Points at OnBeginGetSubmissions, which reads a single SecurityClass at index 0.
    ''' </summary>
    Private onBeginGetSubmissionsDelegate As BeginOperationDelegate
    
    ''' <summary>
    ''' Points at OnEndGetSubmissions, which wraps a ReturnResult_SubmissionItems.
    ''' </summary>
    Private onEndGetSubmissionsDelegate As EndOperationDelegate
    
    ''' <summary>
    ''' Completion callback for GetSubmissionsAsync. It is kept apart from the unsent-submissions
    ''' callback even though both carry the same result type, so each raises its own event.
    ''' </summary>
    Private onGetSubmissionsCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Points at OnBeginGetUnsentSubmissions. Its argument array has the same one-element shape as
    ''' GetSubmissions.
    ''' </summary>
    Private onBeginGetUnsentSubmissionsDelegate As BeginOperationDelegate
    
    ''' <summary>
    ''' Points at OnEndGetUnsentSubmissions, which wraps a ReturnResult_SubmissionItems.
    ''' </summary>
    Private onEndGetUnsentSubmissionsDelegate As EndOperationDelegate
    
    ''' <summary>
    ''' Completion callback feeding GetUnsentSubmissionsCompleted.
    ''' </summary>
    Private onGetUnsentSubmissionsCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Points at OnBeginUpdateSubmission, which reads a SubmissionItem and then a SecurityClass.
    ''' </summary>
    Private onBeginUpdateSubmissionDelegate As BeginOperationDelegate
    
    ''' <summary>
    ''' Points at OnEndUpdateSubmission, which wraps a BaseResults.
    ''' </summary>
    Private onEndUpdateSubmissionDelegate As EndOperationDelegate
    
    ''' <summary>
    ''' Completion callback for UpdateSubmissionAsync.
    ''' </summary>
    Private onUpdateSubmissionCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Points at OnBeginGetSubmissionData, which reads an Integer submission ID and then a
    ''' SecurityClass.
    ''' </summary>
    Private onBeginGetSubmissionDataDelegate As BeginOperationDelegate
    
    ''' <summary>
    ''' Points at OnEndGetSubmissionData, which wraps a ReturnResult_FileList.
    ''' </summary>
    Private onEndGetSubmissionDataDelegate As EndOperationDelegate
    
    ''' <summary>
    ''' Completion callback for GetSubmissionDataAsync.
    ''' </summary>
    Private onGetSubmissionDataCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Points at OnBeginGetFileData, which reads an Integer file ID and then a SecurityClass.
    ''' </summary>
    Private onBeginGetFileDataDelegate As BeginOperationDelegate
    
    ''' <summary>
    ''' Points at OnEndGetFileData, which wraps a ReturnResult_FileData.
    ''' </summary>
    Private onEndGetFileDataDelegate As EndOperationDelegate
    
    ''' <summary>
    ''' Completion callback for GetFileDataAsync.
    ''' </summary>
    Private onGetFileDataCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Points at OnBeginSendSubmission. Its array has the same shape as GetSubmissionData: an
    ''' Integer, then a SecurityClass.
    ''' </summary>
    Private onBeginSendSubmissionDelegate As BeginOperationDelegate
    
    ''' <summary>
    ''' Points at OnEndSendSubmission, which wraps a BaseResults.
    ''' </summary>
    Private onEndSendSubmissionDelegate As EndOperationDelegate
    
    ''' <summary>
    ''' Completion callback for SendSubmissionAsync.
    ''' </summary>
    Private onSendSubmissionCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Points at OnBeginCompleteForm, which reads an Integer filled-form ID and then a
    ''' SecurityClass.
    ''' </summary>
    Private onBeginCompleteFormDelegate As BeginOperationDelegate
    
    ''' <summary>
    ''' Points at OnEndCompleteForm, which wraps a BaseResults.
    ''' </summary>
    Private onEndCompleteFormDelegate As EndOperationDelegate
    
    ''' <summary>
    ''' Completion callback for CompleteFormAsync.
    ''' </summary>
    Private onCompleteFormCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Points at OnBeginGetEnums, the one begin handler here that never reads its argument array.
    ''' </summary>
    Private onBeginGetEnumsDelegate As BeginOperationDelegate
    
    ''' <summary>
    ''' Points at OnEndGetEnums, which wraps a ReturnResult_Enums.
    ''' </summary>
    Private onEndGetEnumsDelegate As EndOperationDelegate
    
    ''' <summary>
    ''' Completion callback for GetEnumsAsync.
    ''' </summary>
    Private onGetEnumsCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Points at OnBeginPing, which reads a single Date at index 0.
    ''' </summary>
    Private onBeginPingDelegate As BeginOperationDelegate
    
    ''' <summary>
    ''' Points at OnEndPing, which wraps the Pong reply.
    ''' </summary>
    Private onEndPingDelegate As EndOperationDelegate
    
    ''' <summary>
    ''' Completion callback for PingAsync, feeding PingCompleted.
    ''' </summary>
    Private onPingCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Takes binding, behaviours and address from the application configuration. This form
    ''' needs exactly one client endpoint for this contract there; otherwise construction
    ''' throws.
    ''' </summary>
    Public Sub New()
        ' Credentials and endpoint behaviours on this instance can still be adjusted after
        ' construction, but only until the first operation call creates and opens the channel.
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' The named endpoint element must exist in configuration, or construction throws.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String)
        ' The name is matched against the name attribute of the client endpoint elements for this
        ' contract. Passing "*" picks the first endpoint for the contract instead.
        MyBase.New(endpointConfigurationName)
    End Sub
    
    ''' <summary>
    ''' Uses the binding and behaviours of the named configuration entry but sends to
    ''' remoteAddress instead of the configured address. The string must parse as an absolute
    ''' URI.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        ' The string is turned into an EndpointAddress here, so a malformed address fails during
        ' construction, before any channel exists.
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' This form accepts an address built elsewhere, which can carry identity or headers that a
    ''' plain string cannot express. The binding still comes from the named configuration entry.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Needs no configuration at all; binding and address come entirely from the arguments.
    ''' </summary>
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Each XxxCompleted event fires once per XxxAsync call. It is posted through the
    ''' SynchronizationContext captured when the call started, so a handler attached from a UI
    ''' thread runs on that thread. Failures and cancellation arrive in e.Error and e.Cancelled,
    ''' never as exceptions thrown to the caller.
    ''' </summary>
    Public Event GetDetailsCompleted As System.EventHandler(Of GetDetailsCompletedEventArgs)
    
    ''' <summary>
    ''' Raised by OnSetDetailsCompleted. Its results hold the BaseResults that OnEndSetDetails
    ''' wrapped.
    ''' </summary>
    Public Event SetDetailsCompleted As System.EventHandler(Of SetDetailsCompletedEventArgs)
    
    ''' <summary>
    ''' Raised for GetCustomDetailsAsync. The wrapped reply is a ReturnResult_FileDetails.
    ''' </summary>
    Public Event GetCustomDetailsCompleted As System.EventHandler(Of GetCustomDetailsCompletedEventArgs)
    
    ''' <summary>
    ''' Raised for SetCustomDetailsAsync with a wrapped BaseResults.
    ''' </summary>
    Public Event SetCustomDetailsCompleted As System.EventHandler(Of SetCustomDetailsCompletedEventArgs)
    
    ''' <summary>
    ''' Raised for CreateSubmissionAsync. The wrapped reply is a ReturnResult_Identifier.
    ''' </summary>
    Public Event CreateSubmissionCompleted As System.EventHandler(Of CreateSubmissionCompletedEventArgs)
    
    ''' <summary>
    ''' Raised for GetSubmissionsAsync only; GetUnsentSubmissionsAsync has its own event even though
    ''' the result type is the same.
    ''' </summary>
    Public Event GetSubmissionsCompleted As System.EventHandler(Of GetSubmissionsCompletedEventArgs)
    
    ''' <summary>
    ''' Raised for GetUnsentSubmissionsAsync with a wrapped ReturnResult_SubmissionItems.
    ''' </summary>
    Public Event GetUnsentSubmissionsCompleted As System.EventHandler(Of GetUnsentSubmissionsCompletedEventArgs)
    
    ''' <summary>
    ''' Raised for UpdateSubmissionAsync with a wrapped BaseResults.
    ''' </summary>
    Public Event UpdateSubmissionCompleted As System.EventHandler(Of UpdateSubmissionCompletedEventArgs)
    
    ''' <summary>
    ''' Raised for GetSubmissionDataAsync. The wrapped reply is a ReturnResult_FileList.
    ''' </summary>
    Public Event GetSubmissionDataCompleted As System.EventHandler(Of GetSubmissionDataCompletedEventArgs)
    
    ''' <summary>
    ''' Raised for GetFileDataAsync. The wrapped reply is a ReturnResult_FileData.
    ''' </summary>
    Public Event GetFileDataCompleted As System.EventHandler(Of GetFileDataCompletedEventArgs)
    
    ''' <summary>
    ''' Raised for SendSubmissionAsync with a wrapped BaseResults.
    ''' </summary>
    Public Event SendSubmissionCompleted As System.EventHandler(Of SendSubmissionCompletedEventArgs)
    
    ''' <summary>
    ''' Raised for CompleteFormAsync with a wrapped BaseResults.
    ''' </summary>
    Public Event CompleteFormCompleted As System.EventHandler(Of CompleteFormCompletedEventArgs)
    
    ''' <summary>
    ''' Raised for GetEnumsAsync. The wrapped reply is a ReturnResult_Enums.
    ''' </summary>
    Public Event GetEnumsCompleted As System.EventHandler(Of GetEnumsCompletedEventArgs)
    
    ''' <summary>
    ''' Raised for PingAsync. The wrapped reply is a Pong.
    ''' </summary>
    Public Event PingCompleted As System.EventHandler(Of PingCompletedEventArgs)
    
    ''' <summary>
    ''' Blocks the calling thread until the reply arrives or the binding's send timeout passes.
    ''' Service faults and transport errors surface here as exceptions.
    ''' </summary>
    Public Function GetDetails(ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass) As DocumentUploadConnector.DocUploadSvc.ReturnResult_UploadDetails Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.GetDetails
        ' Unlike GetDetailsAsync, this path touches no delegate fields and no
        ' SynchronizationContext. The reply comes back on the calling thread as the return value.
        Return MyBase.Channel.GetDetails(SecurityDetails)
    End Function
    
    ''' <summary>
    ''' The Begin/End pair is public but hidden from IntelliSense by the EditorBrowsable
    ''' setting. The IAsyncResult from BeginGetDetails must go to EndGetDetails on the same
    ''' client. The result, or any exception from the call, appears only at End.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginGetDetails(ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.BeginGetDetails
        Return MyBase.Channel.BeginGetDetails(SecurityDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' The IAsyncResult passed in must be the one BeginGetDetails returned. If that operation is
    ''' still running, this call waits for it to finish.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndGetDetails(ByVal result As System.IAsyncResult) As DocumentUploadConnector.DocUploadSvc.ReturnResult_UploadDetails Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.EndGetDetails
        Return MyBase.Channel.EndGetDetails(result)
    End Function
    
    ''' <summary>
    ''' InvokeAsync passes in the array built by GetDetailsAsync, with the SecurityClass at
    ''' index 0. Both sides must agree on that index.
    ''' </summary>
    Private Function OnBeginGetDetails(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass = CType(inValues(0),DocumentUploadConnector.DocUploadSvc.SecurityClass)
        ' Any exception thrown while starting the call, including a failed cast of inValues(0), is
        ' caught by InvokeAsync and delivered through e.Error rather than thrown from
        ' GetDetailsAsync.
        Return Me.BeginGetDetails(SecurityDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the single return value so it lands at index 0 of e.Results. If EndGetDetails
    ''' throws, InvokeAsync catches it and reports it through e.Error instead of letting it
    ''' escape.
    ''' </summary>
    Private Function OnEndGetDetails(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As DocumentUploadConnector.DocUploadSvc.ReturnResult_UploadDetails = Me.EndGetDetails(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' With no handler attached the completion is dropped: the result is discarded, and an
    ''' error from the call is neither rethrown nor logged.
    ''' </summary>
    Private Sub OnGetDetailsCompleted(ByVal state As Object)
        ' GetDetailsCompletedEvent is the hidden delegate field Visual Basic creates for the
        ' GetDetailsCompleted event. It is Nothing while no handler is attached.
        If (Not (Me.GetDetailsCompletedEvent) Is Nothing) Then
            ' The state InvokeAsync posts here is always its own
            ' InvokeAsyncCompletedEventArgs, which is why this cast holds.
            Dim e As System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload).InvokeAsyncCompletedEventArgs)
            ' The four values pass through unchanged. When e.Error is set, OnEndGetDetails never
            ' returned an array, so e.Results comes through as Nothing.
            RaiseEvent GetDetailsCompleted(Me, New GetDetailsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Same as the overload below with no user state. e.UserState will be Nothing, so
    ''' overlapping GetDetailsAsync calls cannot be told apart in the handler.
    ''' </summary>
    Public Overloads Sub GetDetailsAsync(ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass)
        Me.GetDetailsAsync(SecurityDetails, Nothing)
    End Sub
    
    ''' <summary>
    ''' Delegates are created on first use and kept for the life of the client, so repeated
    ''' calls allocate only the argument array.
    ''' </summary>
    Public Overloads Sub GetDetailsAsync(ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass, ByVal userState As Object)
        ' Each check fills only its own field. By the time InvokeAsync runs, all three fields are
        ' assigned, whichever branches ran.
        If (Me.onBeginGetDetailsDelegate Is Nothing) Then
            Me.onBeginGetDetailsDelegate = AddressOf Me.OnBeginGetDetails
        End If
        If (Me.onEndGetDetailsDelegate Is Nothing) Then
            Me.onEndGetDetailsDelegate = AddressOf Me.OnEndGetDetails
        End If
        If (Me.onGetDetailsCompletedDelegate Is Nothing) Then
            Me.onGetDetailsCompletedDelegate = AddressOf Me.OnGetDetailsCompleted
        End If
        ' Returns at once; the reply comes only through GetDetailsCompleted. The array must
        ' keep the order OnBeginGetDetails reads. userState travels untouched and comes back
        ' as e.UserState.
        MyBase.InvokeAsync(Me.onBeginGetDetailsDelegate, New Object() {SecurityDetails}, Me.onEndGetDetailsDelegate, Me.onGetDetailsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' No argument is checked here; Nothing for either argument goes straight to the channel. The
    ''' order is upload details, then security details, the same order the async path packs into its
    ''' array.
    ''' </summary>
    Public Function SetDetails(ByVal UploadDetails As DocumentUploadConnector.DocUploadSvc.UploadDetailsClass, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass) As DocumentUploadConnector.DocUploadSvc.BaseResults Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.SetDetails
        Return MyBase.Channel.SetDetails(UploadDetails, SecurityDetails)
    End Function
    
    ''' <summary>
    ''' This path captures no SynchronizationContext. The callback, if given, runs on whichever
    ''' thread completes the call, unlike SetDetailsCompleted.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginSetDetails(ByVal UploadDetails As DocumentUploadConnector.DocUploadSvc.UploadDetailsClass, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.BeginSetDetails
        Return MyBase.Channel.BeginSetDetails(UploadDetails, SecurityDetails, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndSetDetails(ByVal result As System.IAsyncResult) As DocumentUploadConnector.DocUploadSvc.BaseResults Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.EndSetDetails
        Return MyBase.Channel.EndSetDetails(result)
    End Function
    
    Private Function OnBeginSetDetails(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' UploadDetails sits at index 0 and SecurityDetails at index 1, matching the array
        ' built in SetDetailsAsync.
        Dim UploadDetails As DocumentUploadConnector.DocUploadSvc.UploadDetailsClass = CType(inValues(0),DocumentUploadConnector.DocUploadSvc.UploadDetailsClass)
        Dim SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass = CType(inValues(1),DocumentUploadConnector.DocUploadSvc.SecurityClass)
        ' Calling the public BeginSetDetails means the event-based path and the Begin/End path end
        ' up in the same channel call.
        Return Me.BeginSetDetails(UploadDetails, SecurityDetails, callback, asyncState)
    End Function
    
    Private Function OnEndSetDetails(ByVal result As System.IAsyncResult) As Object()
        ' The array returned always has length 1. That single slot is what
        ' SetDetailsCompletedEventArgs receives as its results.
        Dim retVal As DocumentUploadConnector.DocUploadSvc.BaseResults = Me.EndSetDetails(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnSetDetailsCompleted(ByVal state As Object)
        ' Reads the hidden SetDetailsCompletedEvent field. With no handler attached, the posted
        ' completion ends here and the BaseResults is dropped.
        If (Not (Me.SetDetailsCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload).InvokeAsyncCompletedEventArgs)
            ' Each completion builds a new SetDetailsCompletedEventArgs, so handlers of
            ' overlapping calls never share one args object.
            RaiseEvent SetDetailsCompleted(Me, New SetDetailsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Overloads Sub SetDetailsAsync(ByVal UploadDetails As DocumentUploadConnector.DocUploadSvc.UploadDetailsClass, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass)
        ' Forwards to the three-argument overload with Nothing as the user state.
        Me.SetDetailsAsync(UploadDetails, SecurityDetails, Nothing)
    End Sub
    
    ''' <summary>
    ''' May be called again before an earlier SetDetailsAsync completes. Each call gets its own
    ''' argument array and its own completion.
    ''' </summary>
    Public Overloads Sub SetDetailsAsync(ByVal UploadDetails As DocumentUploadConnector.DocUploadSvc.UploadDetailsClass, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass, ByVal userState As Object)
        If (Me.onBeginSetDetailsDelegate Is Nothing) Then
            Me.onBeginSetDetailsDelegate = AddressOf Me.OnBeginSetDetails
        End If
        If (Me.onEndSetDetailsDelegate Is Nothing) Then
            Me.onEndSetDetailsDelegate = AddressOf Me.OnEndSetDetails
        End If
        If (Me.onSetDetailsCompletedDelegate Is Nothing) Then
            Me.onSetDetailsCompletedDelegate = AddressOf Me.OnSetDetailsCompleted
        End If
        ' Array order is UploadDetails, then SecurityDetails, as OnBeginSetDetails expects.
        MyBase.InvokeAsync(Me.onBeginSetDetailsDelegate, New Object() {UploadDetails, SecurityDetails}, Me.onEndSetDetailsDelegate, Me.onSetDetailsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' FormStructureID is a plain Integer, so zero or negative values are sent as given; this
    ''' client does no range check.
    ''' </summary>
    Public Function GetCustomDetails(ByVal FormStructureID As Integer, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass) As DocumentUploadConnector.DocUploadSvc.ReturnResult_FileDetails Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.GetCustomDetails
        Return MyBase.Channel.GetCustomDetails(FormStructureID, SecurityDetails)
    End Function
    
    ''' <summary>
    ''' Like the other Begin methods, this is hidden from IntelliSense. A completion started here
    ''' never raises GetCustomDetailsCompleted; only the XxxAsync path does.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginGetCustomDetails(ByVal FormStructureID As Integer, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.BeginGetCustomDetails
        Return MyBase.Channel.BeginGetCustomDetails(FormStructureID, SecurityDetails, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndGetCustomDetails(ByVal result As System.IAsyncResult) As DocumentUploadConnector.DocUploadSvc.ReturnResult_FileDetails Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.EndGetCustomDetails
        Return MyBase.Channel.EndGetCustomDetails(result)
    End Function
    
    ''' <summary>
    ''' Worked case: GetCustomDetailsAsync(7, sec) builds {7, sec}. Index 0 then yields
    ''' FormStructureID = 7 and index 1 yields sec.
    ''' </summary>
    Private Function OnBeginGetCustomDetails(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' GetCustomDetailsAsync boxed FormStructureID as Integer. Unboxing needs that exact
        ' type at index 0.
        Dim FormStructureID As Integer = CType(inValues(0),Integer)
        ' A cast of Nothing to SecurityClass gives Nothing, so a missing security object reaches
        ' BeginGetCustomDetails unchanged.
        Dim SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass = CType(inValues(1),DocumentUploadConnector.DocUploadSvc.SecurityClass)
        Return Me.BeginGetCustomDetails(FormStructureID, SecurityDetails, callback, asyncState)
    End Function
    
    Private Function OnEndGetCustomDetails(ByVal result As System.IAsyncResult) As Object()
        ' If EndGetCustomDetails throws, no array is built and the failure travels to e.Error
        ' instead.
        Dim retVal As DocumentUploadConnector.DocUploadSvc.ReturnResult_FileDetails = Me.EndGetCustomDetails(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnGetCustomDetailsCompleted(ByVal state As Object)
        ' Reads the hidden GetCustomDetailsCompletedEvent field. RaiseEvent alone would also do
        ' nothing without a handler; the check only saves the cast and the args allocation.
        If (Not (Me.GetCustomDetailsCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload).InvokeAsyncCompletedEventArgs)
            ' e.UserState is whatever object was passed to GetCustomDetailsAsync, returned by
            ' reference, not copied or inspected.
            RaiseEvent GetCustomDetailsCompleted(Me, New GetCustomDetailsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Overloads Sub GetCustomDetailsAsync(ByVal FormStructureID As Integer, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass)
        ' Forwards with Nothing as the user state, so overlapping calls made through this overload
        ' cannot be told apart.
        Me.GetCustomDetailsAsync(FormStructureID, SecurityDetails, Nothing)
    End Sub
    
    Public Overloads Sub GetCustomDetailsAsync(ByVal FormStructureID As Integer, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass, ByVal userState As Object)
        ' Lazy setup, as in the other XxxAsync methods. Only the argument array is new on each
        ' call.
        If (Me.onBeginGetCustomDetailsDelegate Is Nothing) Then
            Me.onBeginGetCustomDetailsDelegate = AddressOf Me.OnBeginGetCustomDetails
        End If
        If (Me.onEndGetCustomDetailsDelegate Is Nothing) Then
            Me.onEndGetCustomDetailsDelegate = AddressOf Me.OnEndGetCustomDetails
        End If
        If (Me.onGetCustomDetailsCompletedDelegate Is Nothing) Then
            Me.onGetCustomDetailsCompletedDelegate = AddressOf Me.OnGetCustomDetailsCompleted
        End If
        ' FormStructureID is boxed into the array here; its position must stay at index 0 for
        ' OnBeginGetCustomDetails.
        MyBase.InvokeAsync(Me.onBeginGetCustomDetailsDelegate, New Object() {FormStructureID, SecurityDetails}, Me.onEndGetCustomDetailsDelegate, Me.onGetCustomDetailsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Same shape as SetDetails, but it carries a FileDetailsClass instead of an
    ''' UploadDetailsClass. Both return BaseResults.
    ''' </summary>
    Public Function SetCustomDetails(ByVal FileDetails As DocumentUploadConnector.DocUploadSvc.FileDetailsClass, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass) As DocumentUploadConnector.DocUploadSvc.BaseResults Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.SetCustomDetails
        Return MyBase.Channel.SetCustomDetails(FileDetails, SecurityDetails)
    End Function
    
    ''' <summary>
    ''' Begin entry point for SetCustomDetails. The matching EndSetCustomDetails must be called on
    ''' this same client to obtain the BaseResults.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginSetCustomDetails(ByVal FileDetails As DocumentUploadConnector.DocUploadSvc.FileDetailsClass, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.BeginSetCustomDetails
        Return MyBase.Channel.BeginSetCustomDetails(FileDetails, SecurityDetails, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndSetCustomDetails(ByVal result As System.IAsyncResult) As DocumentUploadConnector.DocUploadSvc.BaseResults Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.EndSetCustomDetails
        Return MyBase.Channel.EndSetCustomDetails(result)
    End Function
    
    Private Function OnBeginSetCustomDetails(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' FileDetails at 0, SecurityDetails at 1, as packed by SetCustomDetailsAsync.
        Dim FileDetails As DocumentUploadConnector.DocUploadSvc.FileDetailsClass = CType(inValues(0),DocumentUploadConnector.DocUploadSvc.FileDetailsClass)
        Dim SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass = CType(inValues(1),DocumentUploadConnector.DocUploadSvc.SecurityClass)
        ' Both values go to BeginSetCustomDetails in the order the contract declares, regardless
        ' of their array positions.
        Return Me.BeginSetCustomDetails(FileDetails, SecurityDetails, callback, asyncState)
    End Function
    
    Private Function OnEndSetCustomDetails(ByVal result As System.IAsyncResult) As Object()
        ' The BaseResults is placed in slot 0, the only slot SetCustomDetailsCompletedEventArgs is
        ' given.
        Dim retVal As DocumentUploadConnector.DocUploadSvc.BaseResults = Me.EndSetCustomDetails(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnSetCustomDetailsCompleted(ByVal state As Object)
        ' Reads the hidden SetCustomDetailsCompletedEvent field; an empty event means the result
        ' is discarded.
        If (Not (Me.SetCustomDetailsCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload).InvokeAsyncCompletedEventArgs)
            ' Handlers run on the context that was current when SetCustomDetailsAsync was called,
            ' not on the thread that finished the call.
            RaiseEvent SetCustomDetailsCompleted(Me, New SetCustomDetailsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Overloads Sub SetCustomDetailsAsync(ByVal FileDetails As DocumentUploadConnector.DocUploadSvc.FileDetailsClass, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass)
        ' Forwards to the user-state overload with Nothing.
        Me.SetCustomDetailsAsync(FileDetails, SecurityDetails, Nothing)
    End Sub
    
    Public Overloads Sub SetCustomDetailsAsync(ByVal FileDetails As DocumentUploadConnector.DocUploadSvc.FileDetailsClass, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass, ByVal userState As Object)
        ' Lazy setup of the three SetCustomDetails delegates, reused across calls on this client.
        If (Me.onBeginSetCustomDetailsDelegate Is Nothing) Then
            Me.onBeginSetCustomDetailsDelegate = AddressOf Me.OnBeginSetCustomDetails
        End If
        If (Me.onEndSetCustomDetailsDelegate Is Nothing) Then
            Me.onEndSetCustomDetailsDelegate = AddressOf Me.OnEndSetCustomDetails
        End If
        If (Me.onSetCustomDetailsCompletedDelegate Is Nothing) Then
            Me.onSetCustomDetailsCompletedDelegate = AddressOf Me.OnSetCustomDetailsCompleted
        End If
        ' Packing order: FileDetails, then SecurityDetails.
        MyBase.InvokeAsync(Me.onBeginSetCustomDetailsDelegate, New Object() {FileDetails, SecurityDetails}, Me.onEndSetCustomDetailsDelegate, Me.onSetCustomDetailsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' The synchronous form takes the same three values in the same order that the async path packs
    ''' them, so the two paths stay aligned.
    ''' </summary>
    Public Function CreateSubmission(ByVal FormStructureID As Integer, ByVal FilledFormID As Integer, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass) As DocumentUploadConnector.DocUploadSvc.ReturnResult_Identifier Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.CreateSubmission
        Return MyBase.Channel.CreateSubmission(FormStructureID, FilledFormID, SecurityDetails)
    End Function
    
    ''' <summary>
    ''' Begin entry point with three operation arguments before the callback and state, the most of
    ''' any operation here.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginCreateSubmission(ByVal FormStructureID As Integer, ByVal FilledFormID As Integer, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.BeginCreateSubmission
        Return MyBase.Channel.BeginCreateSubmission(FormStructureID, FilledFormID, SecurityDetails, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndCreateSubmission(ByVal result As System.IAsyncResult) As DocumentUploadConnector.DocUploadSvc.ReturnResult_Identifier Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.EndCreateSubmission
        Return MyBase.Channel.EndCreateSubmission(result)
    End Function
    
    Private Function OnBeginCreateSubmission(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' Both IDs are Integer. If the order here or in CreateSubmissionAsync is swapped, the
        ' code still compiles and the casts still succeed, but each value is sent in the
        ' other's place.
        Dim FormStructureID As Integer = CType(inValues(0),Integer)
        ' Worked case: CreateSubmissionAsync(12, 345, sec) builds {12, 345, sec}. This line then
        ' reads FilledFormID = 345, and index 2 gives sec.
        Dim FilledFormID As Integer = CType(inValues(1),Integer)
        Dim SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass = CType(inValues(2),DocumentUploadConnector.DocUploadSvc.SecurityClass)
        ' The two IDs are forwarded positionally, so their meaning depends entirely on the packing
        ' order in CreateSubmissionAsync.
        Return Me.BeginCreateSubmission(FormStructureID, FilledFormID, SecurityDetails, callback, asyncState)
    End Function
    
    Private Function OnEndCreateSubmission(ByVal result As System.IAsyncResult) As Object()
        ' The ReturnResult_Identifier lands in slot 0, which is where
        ' CreateSubmissionCompletedEventArgs receives it.
        Dim retVal As DocumentUploadConnector.DocUploadSvc.ReturnResult_Identifier = Me.EndCreateSubmission(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnCreateSubmissionCompleted(ByVal state As Object)
        ' Reads the hidden CreateSubmissionCompletedEvent field; no handler means the reply is
        ' lost.
        If (Not (Me.CreateSubmissionCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload).InvokeAsyncCompletedEventArgs)
            ' A separate args object is built per completion, so two pending CreateSubmissionAsync
            ' calls produce two distinct events.
            RaiseEvent CreateSubmissionCompleted(Me, New CreateSubmissionCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Overloads Sub CreateSubmissionAsync(ByVal FormStructureID As Integer, ByVal FilledFormID As Integer, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass)
        ' Forwards with Nothing as the user state. To match concurrent creations to their replies,
        ' use the overload that takes userState.
        Me.CreateSubmissionAsync(FormStructureID, FilledFormID, SecurityDetails, Nothing)
    End Sub
    
    Public Overloads Sub CreateSubmissionAsync(ByVal FormStructureID As Integer, ByVal FilledFormID As Integer, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass, ByVal userState As Object)
        ' Lazy setup of the three CreateSubmission delegates.
        If (Me.onBeginCreateSubmissionDelegate Is Nothing) Then
            Me.onBeginCreateSubmissionDelegate = AddressOf Me.OnBeginCreateSubmission
        End If
        If (Me.onEndCreateSubmissionDelegate Is Nothing) Then
            Me.onEndCreateSubmissionDelegate = AddressOf Me.OnEndCreateSubmission
        End If
        If (Me.onCreateSubmissionCompletedDelegate Is Nothing) Then
            Me.onCreateSubmissionCompletedDelegate = AddressOf Me.OnCreateSubmissionCompleted
        End If
        ' Index 0 is FormStructureID, 1 is FilledFormID, 2 is SecurityDetails;
        ' OnBeginCreateSubmission reads them by these positions.
        MyBase.InvokeAsync(Me.onBeginCreateSubmissionDelegate, New Object() {FormStructureID, FilledFormID, SecurityDetails}, Me.onEndCreateSubmissionDelegate, Me.onCreateSubmissionCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Takes only the SecurityClass; no filter or paging argument exists on this operation.
    ''' </summary>
    Public Function GetSubmissions(ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass) As DocumentUploadConnector.DocUploadSvc.ReturnResult_SubmissionItems Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.GetSubmissions
        Return MyBase.Channel.GetSubmissions(SecurityDetails)
    End Function
    
    ''' <summary>
    ''' Begin entry point for GetSubmissions; the IAsyncResult returned must go to EndGetSubmissions
    ''' on this client.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginGetSubmissions(ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.BeginGetSubmissions
        Return MyBase.Channel.BeginGetSubmissions(SecurityDetails, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndGetSubmissions(ByVal result As System.IAsyncResult) As DocumentUploadConnector.DocUploadSvc.ReturnResult_SubmissionItems Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.EndGetSubmissions
        Return MyBase.Channel.EndGetSubmissions(result)
    End Function
    
    Private Function OnBeginGetSubmissions(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' Index 0 is the only slot read; GetSubmissionsAsync builds a one-element array.
        Dim SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass = CType(inValues(0),DocumentUploadConnector.DocUploadSvc.SecurityClass)
        Return Me.BeginGetSubmissions(SecurityDetails, callback, asyncState)
    End Function
    
    Private Function OnEndGetSubmissions(ByVal result As System.IAsyncResult) As Object()
        ' The ReturnResult_SubmissionItems is wrapped whole; nothing here looks inside it.
        Dim retVal As DocumentUploadConnector.DocUploadSvc.ReturnResult_SubmissionItems = Me.EndGetSubmissions(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnGetSubmissionsCompleted(ByVal state As Object)
        ' Reads the hidden GetSubmissionsCompletedEvent field.
        If (Not (Me.GetSubmissionsCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload).InvokeAsyncCompletedEventArgs)
            ' Only GetSubmissionsCompleted fires here, never GetUnsentSubmissionsCompleted, even
            ' though both carry the same result type.
            RaiseEvent GetSubmissionsCompleted(Me, New GetSubmissionsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Overloads Sub GetSubmissionsAsync(ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass)
        ' Forwards with Nothing as the user state.
        Me.GetSubmissionsAsync(SecurityDetails, Nothing)
    End Sub
    
    Public Overloads Sub GetSubmissionsAsync(ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass, ByVal userState As Object)
        ' Lazy setup of the three GetSubmissions delegates.
        If (Me.onBeginGetSubmissionsDelegate Is Nothing) Then
            Me.onBeginGetSubmissionsDelegate = AddressOf Me.OnBeginGetSubmissions
        End If
        If (Me.onEndGetSubmissionsDelegate Is Nothing) Then
            Me.onEndGetSubmissionsDelegate = AddressOf Me.OnEndGetSubmissions
        End If
        If (Me.onGetSubmissionsCompletedDelegate Is Nothing) Then
            Me.onGetSubmissionsCompletedDelegate = AddressOf Me.OnGetSubmissionsCompleted
        End If
        ' The only argument is the SecurityClass, at index 0.
        MyBase.InvokeAsync(Me.onBeginGetSubmissionsDelegate, New Object() {SecurityDetails}, Me.onEndGetSubmissionsDelegate, Me.onGetSubmissionsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Takes the same argument and returns the same ReturnResult_SubmissionItems type as
    ''' GetSubmissions, so code reading either result can share handling.
    ''' </summary>
    Public Function GetUnsentSubmissions(ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass) As DocumentUploadConnector.DocUploadSvc.ReturnResult_SubmissionItems Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.GetUnsentSubmissions
        ' Only the operation name separates this from GetSubmissions; the client sends the same
        ' single SecurityClass argument.
        Return MyBase.Channel.GetUnsentSubmissions(SecurityDetails)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginGetUnsentSubmissions(ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.BeginGetUnsentSubmissions
        Return MyBase.Channel.BeginGetUnsentSubmissions(SecurityDetails, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndGetUnsentSubmissions(ByVal result As System.IAsyncResult) As DocumentUploadConnector.DocUploadSvc.ReturnResult_SubmissionItems Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.EndGetUnsentSubmissions
        Return MyBase.Channel.EndGetUnsentSubmissions(result)
    End Function
    
    Private Function OnBeginGetUnsentSubmissions(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' The single SecurityClass is read back from index 0.
        Dim SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass = CType(inValues(0),DocumentUploadConnector.DocUploadSvc.SecurityClass)
        Return Me.BeginGetUnsentSubmissions(SecurityDetails, callback, asyncState)
    End Function
    
    Private Function OnEndGetUnsentSubmissions(ByVal result As System.IAsyncResult) As Object()
        ' Wraps the ReturnResult_SubmissionItems in the usual single-slot array.
        Dim retVal As DocumentUploadConnector.DocUploadSvc.ReturnResult_SubmissionItems = Me.EndGetUnsentSubmissions(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnGetUnsentSubmissionsCompleted(ByVal state As Object)
        ' Reads the hidden GetUnsentSubmissionsCompletedEvent field.
        If (Not (Me.GetUnsentSubmissionsCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload).InvokeAsyncCompletedEventArgs)
            ' The args type is specific to this operation, so a handler shared with
            ' GetSubmissionsCompleted has to read the result through each type separately.
            RaiseEvent GetUnsentSubmissionsCompleted(Me, New GetUnsentSubmissionsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Overloads Sub GetUnsentSubmissionsAsync(ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass)
        ' Forwards with Nothing as the user state.
        Me.GetUnsentSubmissionsAsync(SecurityDetails, Nothing)
    End Sub
    
    Public Overloads Sub GetUnsentSubmissionsAsync(ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass, ByVal userState As Object)
        ' Lazy setup of the three GetUnsentSubmissions delegates.
        If (Me.onBeginGetUnsentSubmissionsDelegate Is Nothing) Then
            Me.onBeginGetUnsentSubmissionsDelegate = AddressOf Me.OnBeginGetUnsentSubmissions
        End If
        If (Me.onEndGetUnsentSubmissionsDelegate Is Nothing) Then
            Me.onEndGetUnsentSubmissionsDelegate = AddressOf Me.OnEndGetUnsentSubmissions
        End If
        If (Me.onGetUnsentSubmissionsCompletedDelegate Is Nothing) Then
            Me.onGetUnsentSubmissionsCompletedDelegate = AddressOf Me.OnGetUnsentSubmissionsCompleted
        End If
        ' The only argument is the SecurityClass, at index 0, read back by
        ' OnBeginGetUnsentSubmissions.
        MyBase.InvokeAsync(Me.onBeginGetUnsentSubmissionsDelegate, New Object() {SecurityDetails}, Me.onEndGetUnsentSubmissionsDelegate, Me.onGetUnsentSubmissionsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' The SubmissionItem is sent as given. Any change the service makes is not copied back into
    ''' it; the reply is only the BaseResults.
    ''' </summary>
    Public Function UpdateSubmission(ByVal SubmissionDetails As DocumentUploadConnector.DocUploadSvc.SubmissionItem, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass) As DocumentUploadConnector.DocUploadSvc.BaseResults Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.UpdateSubmission
        Return MyBase.Channel.UpdateSubmission(SubmissionDetails, SecurityDetails)
    End Function
    
    ''' <summary>
    ''' Begin entry point for UpdateSubmission.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginUpdateSubmission(ByVal SubmissionDetails As DocumentUploadConnector.DocUploadSvc.SubmissionItem, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.BeginUpdateSubmission
        Return MyBase.Channel.BeginUpdateSubmission(SubmissionDetails, SecurityDetails, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndUpdateSubmission(ByVal result As System.IAsyncResult) As DocumentUploadConnector.DocUploadSvc.BaseResults Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.EndUpdateSubmission
        Return MyBase.Channel.EndUpdateSubmission(result)
    End Function
    
    Private Function OnBeginUpdateSubmission(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' SubmissionDetails at 0, SecurityDetails at 1, matching UpdateSubmissionAsync.
        Dim SubmissionDetails As DocumentUploadConnector.DocUploadSvc.SubmissionItem = CType(inValues(0),DocumentUploadConnector.DocUploadSvc.SubmissionItem)
        Dim SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass = CType(inValues(1),DocumentUploadConnector.DocUploadSvc.SecurityClass)
        ' The SubmissionItem is forwarded as the same object reference that UpdateSubmissionAsync
        ' received.
        Return Me.BeginUpdateSubmission(SubmissionDetails, SecurityDetails, callback, asyncState)
    End Function
    
    Private Function OnEndUpdateSubmission(ByVal result As System.IAsyncResult) As Object()
        ' Wraps the BaseResults in slot 0.
        Dim retVal As DocumentUploadConnector.DocUploadSvc.BaseResults = Me.EndUpdateSubmission(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnUpdateSubmissionCompleted(ByVal state As Object)
        ' Reads the hidden UpdateSubmissionCompletedEvent field.
        If (Not (Me.UpdateSubmissionCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload).InvokeAsyncCompletedEventArgs)
            ' Handlers receive only the BaseResults and the user state; the SubmissionItem that
            ' was sent is not included, so pass it as userState if the handler needs it.
            RaiseEvent UpdateSubmissionCompleted(Me, New UpdateSubmissionCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Overloads Sub UpdateSubmissionAsync(ByVal SubmissionDetails As DocumentUploadConnector.DocUploadSvc.SubmissionItem, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass)
        ' Forwards with Nothing as the user state.
        Me.UpdateSubmissionAsync(SubmissionDetails, SecurityDetails, Nothing)
    End Sub
    
    Public Overloads Sub UpdateSubmissionAsync(ByVal SubmissionDetails As DocumentUploadConnector.DocUploadSvc.SubmissionItem, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass, ByVal userState As Object)
        ' Lazy setup of the three UpdateSubmission delegates.
        If (Me.onBeginUpdateSubmissionDelegate Is Nothing) Then
            Me.onBeginUpdateSubmissionDelegate = AddressOf Me.OnBeginUpdateSubmission
        End If
        If (Me.onEndUpdateSubmissionDelegate Is Nothing) Then
            Me.onEndUpdateSubmissionDelegate = AddressOf Me.OnEndUpdateSubmission
        End If
        If (Me.onUpdateSubmissionCompletedDelegate Is Nothing) Then
            Me.onUpdateSubmissionCompletedDelegate = AddressOf Me.OnUpdateSubmissionCompleted
        End If
        ' Packing order: SubmissionDetails, then SecurityDetails.
        MyBase.InvokeAsync(Me.onBeginUpdateSubmissionDelegate, New Object() {SubmissionDetails, SecurityDetails}, Me.onEndUpdateSubmissionDelegate, Me.onUpdateSubmissionCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Returns a ReturnResult_FileList for one submission ID, using the same
    ''' Integer-then-SecurityClass shape as SendSubmission.
    ''' </summary>
    Public Function GetSubmissionData(ByVal SubmissionID As Integer, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass) As DocumentUploadConnector.DocUploadSvc.ReturnResult_FileList Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.GetSubmissionData
        Return MyBase.Channel.GetSubmissionData(SubmissionID, SecurityDetails)
    End Function
    
    ''' <summary>
    ''' Begin entry point for GetSubmissionData.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginGetSubmissionData(ByVal SubmissionID As Integer, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.BeginGetSubmissionData
        Return MyBase.Channel.BeginGetSubmissionData(SubmissionID, SecurityDetails, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndGetSubmissionData(ByVal result As System.IAsyncResult) As DocumentUploadConnector.DocUploadSvc.ReturnResult_FileList Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.EndGetSubmissionData
        Return MyBase.Channel.EndGetSubmissionData(result)
    End Function
    
    Private Function OnBeginGetSubmissionData(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' SubmissionID was boxed as Integer in GetSubmissionDataAsync and must sit at index 0.
        Dim SubmissionID As Integer = CType(inValues(0),Integer)
        Dim SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass = CType(inValues(1),DocumentUploadConnector.DocUploadSvc.SecurityClass)
        ' Worked case: GetSubmissionDataAsync(42, sec) packs {42, sec}, so BeginGetSubmissionData
        ' is called with SubmissionID = 42.
        Return Me.BeginGetSubmissionData(SubmissionID, SecurityDetails, callback, asyncState)
    End Function
    
    Private Function OnEndGetSubmissionData(ByVal result As System.IAsyncResult) As Object()
        ' Wraps the ReturnResult_FileList in slot 0.
        Dim retVal As DocumentUploadConnector.DocUploadSvc.ReturnResult_FileList = Me.EndGetSubmissionData(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnGetSubmissionDataCompleted(ByVal state As Object)
        ' Reads the hidden GetSubmissionDataCompletedEvent field.
        If (Not (Me.GetSubmissionDataCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload).InvokeAsyncCompletedEventArgs)
            ' The file list reaches handlers through the typed args built here.
            RaiseEvent GetSubmissionDataCompleted(Me, New GetSubmissionDataCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Overloads Sub GetSubmissionDataAsync(ByVal SubmissionID As Integer, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass)
        ' Forwards with Nothing as the user state.
        Me.GetSubmissionDataAsync(SubmissionID, SecurityDetails, Nothing)
    End Sub
    
    Public Overloads Sub GetSubmissionDataAsync(ByVal SubmissionID As Integer, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass, ByVal userState As Object)
        ' Lazy setup of the three GetSubmissionData delegates.
        If (Me.onBeginGetSubmissionDataDelegate Is Nothing) Then
            Me.onBeginGetSubmissionDataDelegate = AddressOf Me.OnBeginGetSubmissionData
        End If
        If (Me.onEndGetSubmissionDataDelegate Is Nothing) Then
            Me.onEndGetSubmissionDataDelegate = AddressOf Me.OnEndGetSubmissionData
        End If
        If (Me.onGetSubmissionDataCompletedDelegate Is Nothing) Then
            Me.onGetSubmissionDataCompletedDelegate = AddressOf Me.OnGetSubmissionDataCompleted
        End If
        ' SubmissionID first, SecurityDetails second; OnBeginGetSubmissionData depends on this
        ' order.
        MyBase.InvokeAsync(Me.onBeginGetSubmissionDataDelegate, New Object() {SubmissionID, SecurityDetails}, Me.onEndGetSubmissionDataDelegate, Me.onGetSubmissionDataCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' The result is a data contract rather than a stream, so the whole reply is buffered. It
    ''' must fit within the binding's maximum received message size.
    ''' </summary>
    Public Function GetFileData(ByVal FileID As Integer, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass) As DocumentUploadConnector.DocUploadSvc.ReturnResult_FileData Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.GetFileData
        Return MyBase.Channel.GetFileData(FileID, SecurityDetails)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginGetFileData(ByVal FileID As Integer, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.BeginGetFileData
        ' The Begin form frees the calling thread while a large reply is received, but the whole
        ' reply is still buffered before EndGetFileData returns it.
        Return MyBase.Channel.BeginGetFileData(FileID, SecurityDetails, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndGetFileData(ByVal result As System.IAsyncResult) As DocumentUploadConnector.DocUploadSvc.ReturnResult_FileData Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.EndGetFileData
        Return MyBase.Channel.EndGetFileData(result)
    End Function
    
    Private Function OnBeginGetFileData(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' FileID at 0, SecurityDetails at 1, as packed by GetFileDataAsync.
        Dim FileID As Integer = CType(inValues(0),Integer)
        ' The SecurityClass is read from index 1, after the file ID.
        Dim SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass = CType(inValues(1),DocumentUploadConnector.DocUploadSvc.SecurityClass)
        Return Me.BeginGetFileData(FileID, SecurityDetails, callback, asyncState)
    End Function
    
    Private Function OnEndGetFileData(ByVal result As System.IAsyncResult) As Object()
        ' The whole ReturnResult_FileData sits in one array slot and stays referenced by the event
        ' args for as long as a handler holds them.
        Dim retVal As DocumentUploadConnector.DocUploadSvc.ReturnResult_FileData = Me.EndGetFileData(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnGetFileDataCompleted(ByVal state As Object)
        ' Reads the hidden GetFileDataCompletedEvent field; without a handler, the downloaded
        ' reply is dropped.
        If (Not (Me.GetFileDataCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload).InvokeAsyncCompletedEventArgs)
            ' One args object per completion, each holding its own reply, so overlapping file
            ' requests do not overwrite each other.
            RaiseEvent GetFileDataCompleted(Me, New GetFileDataCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Overloads Sub GetFileDataAsync(ByVal FileID As Integer, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass)
        ' Forwards with Nothing as the user state; overlapping downloads then cannot be matched to
        ' their file IDs.
        Me.GetFileDataAsync(FileID, SecurityDetails, Nothing)
    End Sub
    
    Public Overloads Sub GetFileDataAsync(ByVal FileID As Integer, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass, ByVal userState As Object)
        ' Lazy setup of the three GetFileData delegates.
        If (Me.onBeginGetFileDataDelegate Is Nothing) Then
            Me.onBeginGetFileDataDelegate = AddressOf Me.OnBeginGetFileData
        End If
        If (Me.onEndGetFileDataDelegate Is Nothing) Then
            Me.onEndGetFileDataDelegate = AddressOf Me.OnEndGetFileData
        End If
        If (Me.onGetFileDataCompletedDelegate Is Nothing) Then
            Me.onGetFileDataCompletedDelegate = AddressOf Me.OnGetFileDataCompleted
        End If
        ' FileID first, SecurityDetails second.
        MyBase.InvokeAsync(Me.onBeginGetFileDataDelegate, New Object() {FileID, SecurityDetails}, Me.onEndGetFileDataDelegate, Me.onGetFileDataCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocks until the reply arrives or the binding's send timeout passes. A timeout does not
    ''' show whether the service acted on the request, so a caller that retries may send the
    ''' same submission twice.
    ''' </summary>
    Public Function SendSubmission(ByVal SubmissionID As Integer, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass) As DocumentUploadConnector.DocUploadSvc.BaseResults Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.SendSubmission
        Return MyBase.Channel.SendSubmission(SubmissionID, SecurityDetails)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginSendSubmission(ByVal SubmissionID As Integer, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.BeginSendSubmission
        ' Begin entry point for SendSubmission. The request may already be on its way when this
        ' returns, even if EndSendSubmission later throws.
        Return MyBase.Channel.BeginSendSubmission(SubmissionID, SecurityDetails, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndSendSubmission(ByVal result As System.IAsyncResult) As DocumentUploadConnector.DocUploadSvc.BaseResults Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.EndSendSubmission
        Return MyBase.Channel.EndSendSubmission(result)
    End Function
    
    Private Function OnBeginSendSubmission(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' SubmissionID at 0, SecurityDetails at 1, as packed by SendSubmissionAsync.
        Dim SubmissionID As Integer = CType(inValues(0),Integer)
        Dim SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass = CType(inValues(1),DocumentUploadConnector.DocUploadSvc.SecurityClass)
        ' Worked case: SendSubmissionAsync(9, sec) packs {9, sec}, so submission 9 is the one
        ' sent.
        Return Me.BeginSendSubmission(SubmissionID, SecurityDetails, callback, asyncState)
    End Function
    
    Private Function OnEndSendSubmission(ByVal result As System.IAsyncResult) As Object()
        ' Wraps the BaseResults in slot 0.
        Dim retVal As DocumentUploadConnector.DocUploadSvc.BaseResults = Me.EndSendSubmission(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnSendSubmissionCompleted(ByVal state As Object)
        ' Reads the hidden SendSubmissionCompletedEvent field.
        If (Not (Me.SendSubmissionCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload).InvokeAsyncCompletedEventArgs)
            ' The BaseResults in the args is the only confirmation the caller gets of the send.
            RaiseEvent SendSubmissionCompleted(Me, New SendSubmissionCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Overloads Sub SendSubmissionAsync(ByVal SubmissionID As Integer, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass)
        ' Forwards with Nothing as the user state.
        Me.SendSubmissionAsync(SubmissionID, SecurityDetails, Nothing)
    End Sub
    
    Public Overloads Sub SendSubmissionAsync(ByVal SubmissionID As Integer, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass, ByVal userState As Object)
        ' Nothing here stops a second SendSubmissionAsync for the same ID while the first is still
        ' pending; both requests go out.
        If (Me.onBeginSendSubmissionDelegate Is Nothing) Then
            Me.onBeginSendSubmissionDelegate = AddressOf Me.OnBeginSendSubmission
        End If
        If (Me.onEndSendSubmissionDelegate Is Nothing) Then
            Me.onEndSendSubmissionDelegate = AddressOf Me.OnEndSendSubmission
        End If
        If (Me.onSendSubmissionCompletedDelegate Is Nothing) Then
            Me.onSendSubmissionCompletedDelegate = AddressOf Me.OnSendSubmissionCompleted
        End If
        ' SubmissionID first, SecurityDetails second. The completion still reports through
        ' SendSubmissionCompleted even when no handler will see it.
        MyBase.InvokeAsync(Me.onBeginSendSubmissionDelegate, New Object() {SubmissionID, SecurityDetails}, Me.onEndSendSubmissionDelegate, Me.onSendSubmissionCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Like SendSubmission, a timeout leaves it unknown whether the service already marked the
    ''' form complete.
    ''' </summary>
    Public Function CompleteForm(ByVal filledFormID As Integer, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass) As DocumentUploadConnector.DocUploadSvc.BaseResults Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.CompleteForm
        ' The parameter is named filledFormID, in lower camel case, unlike the other ID
        ' parameters; Visual Basic names are case-insensitive, so this causes no conflict.
        Return MyBase.Channel.CompleteForm(filledFormID, SecurityDetails)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginCompleteForm(ByVal filledFormID As Integer, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.BeginCompleteForm
        ' Begin entry point for CompleteForm.
        Return MyBase.Channel.BeginCompleteForm(filledFormID, SecurityDetails, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndCompleteForm(ByVal result As System.IAsyncResult) As DocumentUploadConnector.DocUploadSvc.BaseResults Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.EndCompleteForm
        Return MyBase.Channel.EndCompleteForm(result)
    End Function
    
    Private Function OnBeginCompleteForm(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' filledFormID at 0, SecurityDetails at 1, matching CompleteFormAsync.
        Dim filledFormID As Integer = CType(inValues(0),Integer)
        Dim SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass = CType(inValues(1),DocumentUploadConnector.DocUploadSvc.SecurityClass)
        ' Worked case: CompleteFormAsync(5, sec) packs {5, sec}, so BeginCompleteForm receives
        ' filledFormID = 5.
        Return Me.BeginCompleteForm(filledFormID, SecurityDetails, callback, asyncState)
    End Function
    
    Private Function OnEndCompleteForm(ByVal result As System.IAsyncResult) As Object()
        ' Wraps the BaseResults in slot 0.
        Dim retVal As DocumentUploadConnector.DocUploadSvc.BaseResults = Me.EndCompleteForm(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnCompleteFormCompleted(ByVal state As Object)
        ' Reads the hidden CompleteFormCompletedEvent field.
        If (Not (Me.CompleteFormCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload).InvokeAsyncCompletedEventArgs)
            ' Handlers see only the BaseResults and user state, not the form ID, unless it was
            ' passed as userState.
            RaiseEvent CompleteFormCompleted(Me, New CompleteFormCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Overloads Sub CompleteFormAsync(ByVal filledFormID As Integer, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass)
        ' Forwards with Nothing as the user state.
        Me.CompleteFormAsync(filledFormID, SecurityDetails, Nothing)
    End Sub
    
    Public Overloads Sub CompleteFormAsync(ByVal filledFormID As Integer, ByVal SecurityDetails As DocumentUploadConnector.DocUploadSvc.SecurityClass, ByVal userState As Object)
        ' Lazy setup of the three CompleteForm delegates.
        If (Me.onBeginCompleteFormDelegate Is Nothing) Then
            Me.onBeginCompleteFormDelegate = AddressOf Me.OnBeginCompleteForm
        End If
        If (Me.onEndCompleteFormDelegate Is Nothing) Then
            Me.onEndCompleteFormDelegate = AddressOf Me.OnEndCompleteForm
        End If
        If (Me.onCompleteFormCompletedDelegate Is Nothing) Then
            Me.onCompleteFormCompletedDelegate = AddressOf Me.OnCompleteFormCompleted
        End If
        ' filledFormID first, SecurityDetails second.
        MyBase.InvokeAsync(Me.onBeginCompleteFormDelegate, New Object() {filledFormID, SecurityDetails}, Me.onEndCompleteFormDelegate, Me.onCompleteFormCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' GetEnums and Ping are the only operations sent without a SecurityClass.
    ''' </summary>
    Public Function GetEnums() As DocumentUploadConnector.DocUploadSvc.ReturnResult_Enums Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.GetEnums
        ' GetEnums is called without parentheses; Visual Basic still invokes it and returns its
        ' result.
        Return MyBase.Channel.GetEnums
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginGetEnums(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.BeginGetEnums
        ' Only the callback and state are passed, since the operation itself takes no arguments.
        Return MyBase.Channel.BeginGetEnums(callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndGetEnums(ByVal result As System.IAsyncResult) As DocumentUploadConnector.DocUploadSvc.ReturnResult_Enums Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.EndGetEnums
        ' Returns the ReturnResult_Enums for the matching BeginGetEnums.
        Return MyBase.Channel.EndGetEnums(result)
    End Function
    
    ''' <summary>
    ''' GetEnumsAsync passes Nothing for inValues, so this method must not index into it.
    ''' </summary>
    Private Function OnBeginGetEnums(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' The callback and asyncState come from InvokeAsync and are handed on unchanged, which is
        ' how InvokeAsync learns the call has finished.
        Return Me.BeginGetEnums(callback, asyncState)
    End Function
    
    Private Function OnEndGetEnums(ByVal result As System.IAsyncResult) As Object()
        ' Wraps the ReturnResult_Enums in slot 0.
        Dim retVal As DocumentUploadConnector.DocUploadSvc.ReturnResult_Enums = Me.EndGetEnums(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnGetEnumsCompleted(ByVal state As Object)
        ' Reads the hidden GetEnumsCompletedEvent field.
        If (Not (Me.GetEnumsCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload).InvokeAsyncCompletedEventArgs)
            ' The enums reply reaches handlers through the typed args built here.
            RaiseEvent GetEnumsCompleted(Me, New GetEnumsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Overloads Sub GetEnumsAsync()
        ' Forwards with Nothing as the user state.
        Me.GetEnumsAsync(Nothing)
    End Sub
    
    ''' <summary>
    ''' Calling this twice before the first reply arrives is allowed. Both completions fire, and
    ''' only userState distinguishes them.
    ''' </summary>
    Public Overloads Sub GetEnumsAsync(ByVal userState As Object)
        ' Lazy setup of the three GetEnums delegates.
        If (Me.onBeginGetEnumsDelegate Is Nothing) Then
            Me.onBeginGetEnumsDelegate = AddressOf Me.OnBeginGetEnums
        End If
        If (Me.onEndGetEnumsDelegate Is Nothing) Then
            Me.onEndGetEnumsDelegate = AddressOf Me.OnEndGetEnums
        End If
        If (Me.onGetEnumsCompletedDelegate Is Nothing) Then
            Me.onGetEnumsCompletedDelegate = AddressOf Me.OnGetEnumsCompleted
        End If
        ' Nothing stands in for the argument array because GetEnums takes no arguments.
        MyBase.InvokeAsync(Me.onBeginGetEnumsDelegate, Nothing, Me.onEndGetEnumsDelegate, Me.onGetEnumsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' callTime is passed to the channel as given; this client applies no time zone or Kind
    ''' conversion.
    ''' </summary>
    Public Function Ping(ByVal callTime As Date) As DocumentUploadConnector.DocUploadSvc.Pong Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.Ping
        ' The Pong is returned as is; this client measures no round-trip time itself.
        Return MyBase.Channel.Ping(callTime)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginPing(ByVal callTime As Date, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.BeginPing
        ' Begin entry point for Ping; the Date travels ahead of the callback and state.
        Return MyBase.Channel.BeginPing(callTime, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndPing(ByVal result As System.IAsyncResult) As DocumentUploadConnector.DocUploadSvc.Pong Implements DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload.EndPing
        Return MyBase.Channel.EndPing(result)
    End Function
    
    Private Function OnBeginPing(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' PingAsync boxed callTime as a Date, so this unboxing cast needs that type at index
        ' 0.
        Dim callTime As Date = CType(inValues(0),Date)
        ' The Date read back from the array is forwarded unchanged.
        Return Me.BeginPing(callTime, callback, asyncState)
    End Function
    
    Private Function OnEndPing(ByVal result As System.IAsyncResult) As Object()
        ' Wraps the Pong in slot 0.
        Dim retVal As DocumentUploadConnector.DocUploadSvc.Pong = Me.EndPing(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' As with the other completions, a Ping that fails with no handler attached leaves no
    ''' trace, so a reachability check has to attach PingCompleted before calling PingAsync.
    ''' </summary>
    Private Sub OnPingCompleted(ByVal state As Object)
        ' Reads the hidden PingCompletedEvent field.
        If (Not (Me.PingCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of DocumentUploadConnector.DocUploadSvc.IFormationDocumentUpload).InvokeAsyncCompletedEventArgs)
            ' Cancellation and error flags are copied through, so a handler must check e.Error
            ' before trusting the Pong.
            RaiseEvent PingCompleted(Me, New PingCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Overloads Sub PingAsync(ByVal callTime As Date)
        ' Forwards with Nothing as the user state; concurrent pings then cannot be matched to
        ' their replies.
        Me.PingAsync(callTime, Nothing)
    End Sub
    
    ''' <summary>
    ''' Several pings may be outstanding at once. Passing a distinct userState per call is the
    ''' only way to match each PingCompleted to its request.
    ''' </summary>
    Public Overloads Sub PingAsync(ByVal callTime As Date, ByVal userState As Object)
        ' Lazy setup of the three Ping delegates; the only new allocation per call is the
        ' one-element array.
        If (Me.onBeginPingDelegate Is Nothing) Then
            Me.onBeginPingDelegate = AddressOf Me.OnBeginPing
        End If
        If (Me.onEndPingDelegate Is Nothing) Then
            Me.onEndPingDelegate = AddressOf Me.OnEndPing
        End If
        If (Me.onPingCompletedDelegate Is Nothing) Then
            Me.onPingCompletedDelegate = AddressOf Me.OnPingCompleted
        End If
        ' The single Date argument goes at index 0.
        MyBase.InvokeAsync(Me.onBeginPingDelegate, New Object() {callTime}, Me.onEndPingDelegate, Me.onPingCompletedDelegate, userState)
    End Sub
End Class
