' Wraps the IFormationServ service contract in a WCF ClientBase client, and offers each of its
' operations in three forms: a blocking call, a Begin/End pair and an event-based XxxAsync call.
' The blocking and Begin/End members pass straight to the channel that ClientBase builds from the
' binding and address chosen in the constructor. The XxxAsync form gives ClientBase.InvokeAsync
' three private adapters. OnBeginXxx unpacks the argument array and starts the call, OnEndXxx
' packs the reply into an array, and OnXxxCompleted turns the base result into the operation's own
' CompletedEventArgs and raises its event. The adapter delegates live in fields, are created on
' the first XxxAsync call of that operation and are reused after that.
Option Strict On
Option Explicit On



''' <summary>
''' DebuggerStepThrough makes the debugger step over these members. The class both derives from
''' ClientBase of the contract and implements the contract itself. So an instance can be passed
''' wherever IFormationServ is expected, and it still offers the event-based members that the
''' interface lacks.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class FormationServClient
    Inherits System.ServiceModel.ClientBase(Of IntegrationServiceConnector.IntegrationServiceSvc.IFormationServ)
    Implements IntegrationServiceConnector.IntegrationServiceSvc.IFormationServ
    
    ''' <summary>
    ''' Adapter handed to InvokeAsync: it receives the packed arguments and starts the ShowList
    ''' call. It stays Nothing until the first ShowListAsync assigns it, and every later call reuses
    ''' the same delegate.
    ''' </summary>
    Private onBeginShowListDelegate As BeginOperationDelegate
    
    ''' <summary>
    ''' Turns a finished ShowList call into the Object() that InvokeAsync passes on as Results; it
    ''' is assigned lazily together with its Begin partner.
    ''' </summary>
    Private onEndShowListDelegate As EndOperationDelegate
    
    ''' <summary>
    ''' InvokeAsync posts this once the call ends, on the synchronization context captured when
    ''' ShowListAsync ran, so a UI caller gets ShowListCompleted on its own thread.
    ''' </summary>
    Private onShowListCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' The GetData trio follows the same lazy pattern: each stays Nothing until GetDataAsync first
    ''' runs, then is reused.
    ''' </summary>
    Private onBeginGetDataDelegate As BeginOperationDelegate
    
    Private onEndGetDataDelegate As EndOperationDelegate
    
    Private onGetDataCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Assigned on the first SendAsync and reused after that.
    ''' </summary>
    Private onBeginSendDelegate As BeginOperationDelegate
    
    Private onEndSendDelegate As EndOperationDelegate
    
    Private onSendCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Assigned on the first GetBatchDataAsync and reused after that.
    ''' </summary>
    Private onBeginGetBatchDataDelegate As BeginOperationDelegate
    
    Private onEndGetBatchDataDelegate As EndOperationDelegate
    
    Private onGetBatchDataCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Assigned on the first DownloadMediaAsync and reused after that.
    ''' </summary>
    Private onBeginDownloadMediaDelegate As BeginOperationDelegate
    
    Private onEndDownloadMediaDelegate As EndOperationDelegate
    
    Private onDownloadMediaCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Assigned on the first GetStructureAsync and reused after that.
    ''' </summary>
    Private onBeginGetStructureDelegate As BeginOperationDelegate
    
    Private onEndGetStructureDelegate As EndOperationDelegate
    
    Private onGetStructureCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Assigned on the first SaveAsync and reused after that.
    ''' </summary>
    Private onBeginSaveDelegate As BeginOperationDelegate
    
    Private onEndSaveDelegate As EndOperationDelegate
    
    Private onSaveCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Assigned on the first testAsync and reused after that.
    ''' </summary>
    Private onBegintestDelegate As BeginOperationDelegate
    
    Private onEndtestDelegate As EndOperationDelegate
    
    Private ontestCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Assigned on the first DownloadAllMediaAsync and reused after that.
    ''' </summary>
    Private onBeginDownloadAllMediaDelegate As BeginOperationDelegate
    
    Private onEndDownloadAllMediaDelegate As EndOperationDelegate
    
    Private onDownloadAllMediaCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Uses the one endpoint for this contract in the application configuration; ClientBase throws
    ''' if it finds none or more than one.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Picks the configured endpoint by name, which is needed when the configuration lists several
    ''' endpoints for this contract.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String)
        MyBase.New(endpointConfigurationName)
    End Sub
    
    ''' <summary>
    ''' Takes the binding and behaviours from the named endpoint but sends to remoteAddress instead
    ''' of the configured address; the string must be a valid URI.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Same as the string overload, but an EndpointAddress can also carry identity and headers.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Needs no configuration at all, because the binding and address come wholly from the caller.
    ''' </summary>
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Raised once for each ShowListAsync call, whether it succeeded or failed. Handlers should
    ''' check Error before reading the result, and can use UserState to tell overlapping calls
    ''' apart.
    ''' </summary>
    Public Event ShowListCompleted As System.EventHandler(Of ShowListCompletedEventArgs)
    
    ''' <summary>
    ''' Like every XxxCompleted event here, it is raised through the context captured by the
    ''' XxxAsync call that started it.
    ''' </summary>
    Public Event GetDataCompleted As System.EventHandler(Of GetDataCompletedEventArgs)
    
    Public Event SendCompleted As System.EventHandler(Of SendCompletedEventArgs)
    
    Public Event GetBatchDataCompleted As System.EventHandler(Of GetBatchDataCompletedEventArgs)
    
    Public Event DownloadMediaCompleted As System.EventHandler(Of DownloadMediaCompletedEventArgs)
    
    Public Event GetStructureCompleted As System.EventHandler(Of GetStructureCompletedEventArgs)
    
    Public Event SaveCompleted As System.EventHandler(Of SaveCompletedEventArgs)
    
    ''' <summary>
    ''' Carries the String reply of test under the same Error-first rule.
    ''' </summary>
    Public Event testCompleted As System.EventHandler(Of testCompletedEventArgs)
    
    Public Event DownloadAllMediaCompleted As System.EventHandler(Of DownloadAllMediaCompletedEventArgs)
    
    ''' <summary>
    ''' Blocks the calling thread until the reply arrives. MyBase.Channel creates the channel on
    ''' first use, so the first call also pays for setting up the connection, and service faults or
    ''' communication errors surface here as exceptions.
    ''' </summary>
    Public Function ShowList(ByVal Request As DataRequest) As System.Collections.ObjectModel.ObservableCollection(Of ListResult) Implements IFormationServ.ShowList
        Return MyBase.Channel.ShowList(Request)
    End Function
    
    ''' <summary>
    ''' Begin/End pair in the IAsyncResult pattern, hidden from IntelliSense by the Advanced
    ''' browsable state. The callback may run on a worker thread rather than the caller's, and the
    ''' IAsyncResult it returns must be handed to EndShowList.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginShowList(ByVal Request As DataRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IFormationServ.BeginShowList
        Return MyBase.Channel.BeginShowList(Request, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Blocks until the call started by BeginShowList finishes and rethrows any failure from it;
    ''' call it exactly once for each Begin.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndShowList(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of ListResult) Implements IFormationServ.EndShowList
        Return MyBase.Channel.EndShowList(result)
    End Function
    
    ''' <summary>
    ''' First step of the ShowListAsync path. inValues is the array built in ShowListAsync, so slot
    ''' 0 holds the request, and the two must change together if the operation ever gains
    ''' parameters.
    ''' </summary>
    Private Function OnBeginShowList(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' Option Strict On forbids an implicit narrowing from Object, hence the explicit CType; a
        ' Nothing request stays Nothing.
        Dim Request As DataRequest = CType(inValues(0),DataRequest)
        Return Me.BeginShowList(Request, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Second step, which InvokeAsync runs when the call finishes. An exception from EndShowList
    ''' leaves this method, and ClientBase records it as the Error of the completion args instead of
    ''' throwing it at the caller.
    ''' </summary>
    Private Function OnEndShowList(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of ListResult) = Me.EndShowList(result)
        ' The reply is wrapped in a one-element array because InvokeAsync carries results as
        ' Object(); the event args read them back from Results.
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Third step, run through the posted callback, where state is the
    ''' InvokeAsyncCompletedEventArgs built by ClientBase. For example, a call started with
    ''' userState "batch-1" that threw arrives with Results Nothing, Error set and UserState
    ''' "batch-1", and those values pass straight into ShowListCompletedEventArgs.
    ''' </summary>
    Private Sub OnShowListCompleted(ByVal state As Object)
        ' ShowListCompletedEvent is the hidden backing field that VB creates for the event;
        ' testing it skips the cast and the allocation when nobody has subscribed.
        If (Not (Me.ShowListCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of IntegrationServiceConnector.IntegrationServiceSvc.IFormationServ).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IntegrationServiceConnector.IntegrationServiceSvc.IFormationServ).InvokeAsyncCompletedEventArgs)
            RaiseEvent ShowListCompleted(Me, New ShowListCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Overload without user state, so handlers see UserState as Nothing.
    ''' </summary>
    Public Sub ShowListAsync(ByVal Request As DataRequest)
        Me.ShowListAsync(Request, Nothing)
    End Sub
    
    ''' <summary>
    ''' Builds the three adapters on first use, then queues the call. It returns at once, and the
    ''' outcome arrives only through ShowListCompleted.
    ''' </summary>
    Public Sub ShowListAsync(ByVal Request As DataRequest, ByVal userState As Object)
        ' Cached, so repeated calls reuse one delegate instead of allocating a new one each time.
        If (Me.onBeginShowListDelegate Is Nothing) Then
            Me.onBeginShowListDelegate = AddressOf Me.OnBeginShowList
        End If
        If (Me.onEndShowListDelegate Is Nothing) Then
            Me.onEndShowListDelegate = AddressOf Me.OnEndShowList
        End If
        If (Me.onShowListCompletedDelegate Is Nothing) Then
            Me.onShowListCompletedDelegate = AddressOf Me.OnShowListCompleted
        End If
        ' Packs the request into a one-element array that OnBeginShowList unpacks at index 0;
        ' userState travels untouched to the completion args.
        MyBase.InvokeAsync(Me.onBeginShowListDelegate, New Object() {Request}, Me.onEndShowListDelegate, Me.onShowListCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Takes the same DataRequest as ShowList but returns a single DataResult; it blocks until the
    ''' reply arrives.
    ''' </summary>
    Public Function GetData(ByVal Request As DataRequest) As DataResult Implements IFormationServ.GetData
        Return MyBase.Channel.GetData(Request)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginGetData(ByVal Request As DataRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IFormationServ.BeginGetData
        Return MyBase.Channel.BeginGetData(Request, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndGetData(ByVal result As System.IAsyncResult) As DataResult Implements IFormationServ.EndGetData
        Return MyBase.Channel.EndGetData(result)
    End Function
    
    Private Function OnBeginGetData(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' Slot 0 matches the one-element array built in GetDataAsync.
        Dim Request As DataRequest = CType(inValues(0),DataRequest)
        Return Me.BeginGetData(Request, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' A failure in EndGetData leaves this method, and ClientBase turns it into the completion's
    ''' Error.
    ''' </summary>
    Private Function OnEndGetData(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As DataResult = Me.EndGetData(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnGetDataCompleted(ByVal state As Object)
        ' Skips building GetDataCompletedEventArgs when GetDataCompleted has no handler.
        If (Not (Me.GetDataCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of IntegrationServiceConnector.IntegrationServiceSvc.IFormationServ).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IntegrationServiceConnector.IntegrationServiceSvc.IFormationServ).InvokeAsyncCompletedEventArgs)
            RaiseEvent GetDataCompleted(Me, New GetDataCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Sub GetDataAsync(ByVal Request As DataRequest)
        Me.GetDataAsync(Request, Nothing)
    End Sub
    
    ''' <summary>
    ''' Same three-step flow as ShowListAsync: OnBeginGetData starts the call, OnEndGetData packs
    ''' the DataResult, and OnGetDataCompleted raises GetDataCompleted.
    ''' </summary>
    Public Sub GetDataAsync(ByVal Request As DataRequest, ByVal userState As Object)
        If (Me.onBeginGetDataDelegate Is Nothing) Then
            Me.onBeginGetDataDelegate = AddressOf Me.OnBeginGetData
        End If
        If (Me.onEndGetDataDelegate Is Nothing) Then
            Me.onEndGetDataDelegate = AddressOf Me.OnEndGetData
        End If
        If (Me.onGetDataCompletedDelegate Is Nothing) Then
            Me.onGetDataCompletedDelegate = AddressOf Me.OnGetDataCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginGetDataDelegate, New Object() {Request}, Me.onEndGetDataDelegate, Me.onGetDataCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Takes a SendRequest rather than a DataRequest and returns a SendResponse; otherwise it
    ''' blocks and forwards to the channel like the others.
    ''' </summary>
    Public Function Send(ByVal Request As SendRequest) As SendResponse Implements IFormationServ.Send
        Return MyBase.Channel.Send(Request)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginSend(ByVal Request As SendRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IFormationServ.BeginSend
        Return MyBase.Channel.BeginSend(Request, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndSend(ByVal result As System.IAsyncResult) As SendResponse Implements IFormationServ.EndSend
        Return MyBase.Channel.EndSend(result)
    End Function
    
    Private Function OnBeginSend(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' The slot must hold a SendRequest or Nothing, or CType throws InvalidCastException;
        ' SendAsync ensures this through its parameter type.
        Dim Request As SendRequest = CType(inValues(0),SendRequest)
        Return Me.BeginSend(Request, callback, asyncState)
    End Function
    
    Private Function OnEndSend(ByVal result As System.IAsyncResult) As Object()
        ' Packs the SendResponse as the single element of the results array.
        Dim retVal As SendResponse = Me.EndSend(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnSendCompleted(ByVal state As Object)
        ' Skips unpacking when SendCompleted has no handler.
        If (Not (Me.SendCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of IntegrationServiceConnector.IntegrationServiceSvc.IFormationServ).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IntegrationServiceConnector.IntegrationServiceSvc.IFormationServ).InvokeAsyncCompletedEventArgs)
            RaiseEvent SendCompleted(Me, New SendCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Sub SendAsync(ByVal Request As SendRequest)
        Me.SendAsync(Request, Nothing)
    End Sub
    
    ''' <summary>
    ''' Queues the call and returns at once; the SendResponse or the error arrives through
    ''' SendCompleted along with userState.
    ''' </summary>
    Public Sub SendAsync(ByVal Request As SendRequest, ByVal userState As Object)
        If (Me.onBeginSendDelegate Is Nothing) Then
            Me.onBeginSendDelegate = AddressOf Me.OnBeginSend
        End If
        If (Me.onEndSendDelegate Is Nothing) Then
            Me.onEndSendDelegate = AddressOf Me.OnEndSend
        End If
        If (Me.onSendCompletedDelegate Is Nothing) Then
            Me.onSendCompletedDelegate = AddressOf Me.OnSendCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginSendDelegate, New Object() {Request}, Me.onEndSendDelegate, Me.onSendCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Takes the same DataRequest as GetData but returns an ObservableCollection of DataResult.
    ''' </summary>
    Public Function GetBatchData(ByVal Request As DataRequest) As System.Collections.ObjectModel.ObservableCollection(Of DataResult) Implements IFormationServ.GetBatchData
        Return MyBase.Channel.GetBatchData(Request)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginGetBatchData(ByVal Request As DataRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IFormationServ.BeginGetBatchData
        Return MyBase.Channel.BeginGetBatchData(Request, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndGetBatchData(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of DataResult) Implements IFormationServ.EndGetBatchData
        Return MyBase.Channel.EndGetBatchData(result)
    End Function
    
    Private Function OnBeginGetBatchData(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Request As DataRequest = CType(inValues(0),DataRequest)
        Return Me.BeginGetBatchData(Request, callback, asyncState)
    End Function
    
    Private Function OnEndGetBatchData(ByVal result As System.IAsyncResult) As Object()
        ' The whole collection travels as the single element of the results array.
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of DataResult) = Me.EndGetBatchData(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnGetBatchDataCompleted(ByVal state As Object)
        If (Not (Me.GetBatchDataCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of IntegrationServiceConnector.IntegrationServiceSvc.IFormationServ).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IntegrationServiceConnector.IntegrationServiceSvc.IFormationServ).InvokeAsyncCompletedEventArgs)
            RaiseEvent GetBatchDataCompleted(Me, New GetBatchDataCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Sub GetBatchDataAsync(ByVal Request As DataRequest)
        Me.GetBatchDataAsync(Request, Nothing)
    End Sub
    
    ''' <summary>
    ''' Same three-step flow: the request goes in slot 0, and the collection comes back through
    ''' GetBatchDataCompleted.
    ''' </summary>
    Public Sub GetBatchDataAsync(ByVal Request As DataRequest, ByVal userState As Object)
        If (Me.onBeginGetBatchDataDelegate Is Nothing) Then
            Me.onBeginGetBatchDataDelegate = AddressOf Me.OnBeginGetBatchData
        End If
        If (Me.onEndGetBatchDataDelegate Is Nothing) Then
            Me.onEndGetBatchDataDelegate = AddressOf Me.OnEndGetBatchData
        End If
        If (Me.onGetBatchDataCompletedDelegate Is Nothing) Then
            Me.onGetBatchDataCompletedDelegate = AddressOf Me.OnGetBatchDataCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginGetBatchDataDelegate, New Object() {Request}, Me.onEndGetBatchDataDelegate, Me.onGetBatchDataCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Takes MediaDetails and returns MediaDetailsResult, blocking until the reply arrives.
    ''' </summary>
    Public Function DownloadMedia(ByVal Details As MediaDetails) As MediaDetailsResult Implements IFormationServ.DownloadMedia
        Return MyBase.Channel.DownloadMedia(Details)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginDownloadMedia(ByVal Details As MediaDetails, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IFormationServ.BeginDownloadMedia
        Return MyBase.Channel.BeginDownloadMedia(Details, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndDownloadMedia(ByVal result As System.IAsyncResult) As MediaDetailsResult Implements IFormationServ.EndDownloadMedia
        Return MyBase.Channel.EndDownloadMedia(result)
    End Function
    
    Private Function OnBeginDownloadMedia(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' The slot must hold MediaDetails, as built by DownloadMediaAsync.
        Dim Details As MediaDetails = CType(inValues(0),MediaDetails)
        Return Me.BeginDownloadMedia(Details, callback, asyncState)
    End Function
    
    Private Function OnEndDownloadMedia(ByVal result As System.IAsyncResult) As Object()
        ' Any failure from EndDownloadMedia becomes the completion's Error instead of reaching the
        ' caller.
        Dim retVal As MediaDetailsResult = Me.EndDownloadMedia(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnDownloadMediaCompleted(ByVal state As Object)
        If (Not (Me.DownloadMediaCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of IntegrationServiceConnector.IntegrationServiceSvc.IFormationServ).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IntegrationServiceConnector.IntegrationServiceSvc.IFormationServ).InvokeAsyncCompletedEventArgs)
            RaiseEvent DownloadMediaCompleted(Me, New DownloadMediaCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Sub DownloadMediaAsync(ByVal Details As MediaDetails)
        Me.DownloadMediaAsync(Details, Nothing)
    End Sub
    
    ''' <summary>
    ''' Queues the call with Details in slot 0; the MediaDetailsResult arrives through
    ''' DownloadMediaCompleted.
    ''' </summary>
    Public Sub DownloadMediaAsync(ByVal Details As MediaDetails, ByVal userState As Object)
        If (Me.onBeginDownloadMediaDelegate Is Nothing) Then
            Me.onBeginDownloadMediaDelegate = AddressOf Me.OnBeginDownloadMedia
        End If
        If (Me.onEndDownloadMediaDelegate Is Nothing) Then
            Me.onEndDownloadMediaDelegate = AddressOf Me.OnEndDownloadMedia
        End If
        If (Me.onDownloadMediaCompletedDelegate Is Nothing) Then
            Me.onDownloadMediaCompletedDelegate = AddressOf Me.OnDownloadMediaCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginDownloadMediaDelegate, New Object() {Details}, Me.onEndDownloadMediaDelegate, Me.onDownloadMediaCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Takes a DataRequest and returns an ObservableCollection of StructureResult.
    ''' </summary>
    Public Function GetStructure(ByVal Request As DataRequest) As System.Collections.ObjectModel.ObservableCollection(Of StructureResult) Implements IFormationServ.GetStructure
        Return MyBase.Channel.GetStructure(Request)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginGetStructure(ByVal Request As DataRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IFormationServ.BeginGetStructure
        Return MyBase.Channel.BeginGetStructure(Request, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndGetStructure(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of StructureResult) Implements IFormationServ.EndGetStructure
        Return MyBase.Channel.EndGetStructure(result)
    End Function
    
    Private Function OnBeginGetStructure(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' Slot 0 matches the array built in GetStructureAsync.
        Dim Request As DataRequest = CType(inValues(0),DataRequest)
        Return Me.BeginGetStructure(Request, callback, asyncState)
    End Function
    
    Private Function OnEndGetStructure(ByVal result As System.IAsyncResult) As Object()
        ' The collection is packed as the one element of the results array.
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of StructureResult) = Me.EndGetStructure(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnGetStructureCompleted(ByVal state As Object)
        If (Not (Me.GetStructureCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of IntegrationServiceConnector.IntegrationServiceSvc.IFormationServ).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IntegrationServiceConnector.IntegrationServiceSvc.IFormationServ).InvokeAsyncCompletedEventArgs)
            RaiseEvent GetStructureCompleted(Me, New GetStructureCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Sub GetStructureAsync(ByVal Request As DataRequest)
        Me.GetStructureAsync(Request, Nothing)
    End Sub
    
    ''' <summary>
    ''' Same three-step flow; the collection comes back through GetStructureCompleted.
    ''' </summary>
    Public Sub GetStructureAsync(ByVal Request As DataRequest, ByVal userState As Object)
        If (Me.onBeginGetStructureDelegate Is Nothing) Then
            Me.onBeginGetStructureDelegate = AddressOf Me.OnBeginGetStructure
        End If
        If (Me.onEndGetStructureDelegate Is Nothing) Then
            Me.onEndGetStructureDelegate = AddressOf Me.OnEndGetStructure
        End If
        If (Me.onGetStructureCompletedDelegate Is Nothing) Then
            Me.onGetStructureCompletedDelegate = AddressOf Me.OnGetStructureCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginGetStructureDelegate, New Object() {Request}, Me.onEndGetStructureDelegate, Me.onGetStructureCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Sends a FormManagerClass value and returns a FormManagerResult, blocking until the reply
    ''' arrives.
    ''' </summary>
    Public Function Save(ByVal Value As FormManagerClass) As FormManagerResult Implements IFormationServ.Save
        Return MyBase.Channel.Save(Value)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginSave(ByVal Value As FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IFormationServ.BeginSave
        Return MyBase.Channel.BeginSave(Value, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndSave(ByVal result As System.IAsyncResult) As FormManagerResult Implements IFormationServ.EndSave
        Return MyBase.Channel.EndSave(result)
    End Function
    
    Private Function OnBeginSave(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' The slot must hold a FormManagerClass, as built by SaveAsync.
        Dim Value As FormManagerClass = CType(inValues(0),FormManagerClass)
        Return Me.BeginSave(Value, callback, asyncState)
    End Function
    
    Private Function OnEndSave(ByVal result As System.IAsyncResult) As Object()
        ' Any failure from EndSave becomes the completion's Error.
        Dim retVal As FormManagerResult = Me.EndSave(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnSaveCompleted(ByVal state As Object)
        If (Not (Me.SaveCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of IntegrationServiceConnector.IntegrationServiceSvc.IFormationServ).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IntegrationServiceConnector.IntegrationServiceSvc.IFormationServ).InvokeAsyncCompletedEventArgs)
            RaiseEvent SaveCompleted(Me, New SaveCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Sub SaveAsync(ByVal Value As FormManagerClass)
        Me.SaveAsync(Value, Nothing)
    End Sub
    
    ''' <summary>
    ''' Queues the call with Value in slot 0; the FormManagerResult arrives through SaveCompleted.
    ''' </summary>
    Public Sub SaveAsync(ByVal Value As FormManagerClass, ByVal userState As Object)
        If (Me.onBeginSaveDelegate Is Nothing) Then
            Me.onBeginSaveDelegate = AddressOf Me.OnBeginSave
        End If
        If (Me.onEndSaveDelegate Is Nothing) Then
            Me.onEndSaveDelegate = AddressOf Me.OnEndSave
        End If
        If (Me.onSaveCompletedDelegate Is Nothing) Then
            Me.onSaveCompletedDelegate = AddressOf Me.OnSaveCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginSaveDelegate, New Object() {Value}, Me.onEndSaveDelegate, Me.onSaveCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Takes a String and returns a String, blocking until the reply arrives.
    ''' </summary>
    Public Function test(ByVal Request As String) As String Implements IFormationServ.test
        Return MyBase.Channel.test(Request)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function Begintest(ByVal Request As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IFormationServ.Begintest
        Return MyBase.Channel.Begintest(Request, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function Endtest(ByVal result As System.IAsyncResult) As String Implements IFormationServ.Endtest
        Return MyBase.Channel.Endtest(result)
    End Function
    
    Private Function OnBegintest(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' CType from Object to String turns Nothing into Nothing. A non-String element would throw
        ' InvalidCastException, but testAsync only ever passes a String.
        Dim Request As String = CType(inValues(0),String)
        Return Me.Begintest(Request, callback, asyncState)
    End Function
    
    Private Function OnEndtest(ByVal result As System.IAsyncResult) As Object()
        ' The String reply travels as the single element of the results array.
        Dim retVal As String = Me.Endtest(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OntestCompleted(ByVal state As Object)
        ' Skips building testCompletedEventArgs when testCompleted has no handler.
        If (Not (Me.testCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of IntegrationServiceConnector.IntegrationServiceSvc.IFormationServ).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IntegrationServiceConnector.IntegrationServiceSvc.IFormationServ).InvokeAsyncCompletedEventArgs)
            RaiseEvent testCompleted(Me, New testCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Sub testAsync(ByVal Request As String)
        Me.testAsync(Request, Nothing)
    End Sub
    
    ''' <summary>
    ''' Same three-step flow; the String reply arrives through testCompleted.
    ''' </summary>
    Public Sub testAsync(ByVal Request As String, ByVal userState As Object)
        If (Me.onBegintestDelegate Is Nothing) Then
            Me.onBegintestDelegate = AddressOf Me.OnBegintest
        End If
        If (Me.onEndtestDelegate Is Nothing) Then
            Me.onEndtestDelegate = AddressOf Me.OnEndtest
        End If
        If (Me.ontestCompletedDelegate Is Nothing) Then
            Me.ontestCompletedDelegate = AddressOf Me.OntestCompleted
        End If
        MyBase.InvokeAsync(Me.onBegintestDelegate, New Object() {Request}, Me.onEndtestDelegate, Me.ontestCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Takes an AllMediaRequest and returns an AllMediaResult, blocking until the reply arrives.
    ''' </summary>
    Public Function DownloadAllMedia(ByVal MediaRequest As AllMediaRequest) As AllMediaResult Implements IFormationServ.DownloadAllMedia
        Return MyBase.Channel.DownloadAllMedia(MediaRequest)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginDownloadAllMedia(ByVal MediaRequest As AllMediaRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IFormationServ.BeginDownloadAllMedia
        Return MyBase.Channel.BeginDownloadAllMedia(MediaRequest, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndDownloadAllMedia(ByVal result As System.IAsyncResult) As AllMediaResult Implements IFormationServ.EndDownloadAllMedia
        Return MyBase.Channel.EndDownloadAllMedia(result)
    End Function
    
    Private Function OnBeginDownloadAllMedia(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' The slot must hold an AllMediaRequest, as built by DownloadAllMediaAsync.
        Dim MediaRequest As AllMediaRequest = CType(inValues(0),AllMediaRequest)
        Return Me.BeginDownloadAllMedia(MediaRequest, callback, asyncState)
    End Function
    
    Private Function OnEndDownloadAllMedia(ByVal result As System.IAsyncResult) As Object()
        ' Any failure from EndDownloadAllMedia becomes the completion's Error.
        Dim retVal As AllMediaResult = Me.EndDownloadAllMedia(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnDownloadAllMediaCompleted(ByVal state As Object)
        ' Skips unpacking when DownloadAllMediaCompleted has no handler.
        If (Not (Me.DownloadAllMediaCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of IntegrationServiceConnector.IntegrationServiceSvc.IFormationServ).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IntegrationServiceConnector.IntegrationServiceSvc.IFormationServ).InvokeAsyncCompletedEventArgs)
            RaiseEvent DownloadAllMediaCompleted(Me, New DownloadAllMediaCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Sub DownloadAllMediaAsync(ByVal MediaRequest As AllMediaRequest)
        Me.DownloadAllMediaAsync(MediaRequest, Nothing)
    End Sub
    
    ''' <summary>
    ''' Last of the event-based members, with the same flow. The adapters are created on first use,
    ''' MediaRequest goes in slot 0, and the AllMediaResult or the error arrives through
    ''' DownloadAllMediaCompleted.
    ''' </summary>
    Public Sub DownloadAllMediaAsync(ByVal MediaRequest As AllMediaRequest, ByVal userState As Object)
        If (Me.onBeginDownloadAllMediaDelegate Is Nothing) Then
            Me.onBeginDownloadAllMediaDelegate = AddressOf Me.OnBeginDownloadAllMedia
        End If
        If (Me.onEndDownloadAllMediaDelegate Is Nothing) Then
            Me.onEndDownloadAllMediaDelegate = AddressOf Me.OnEndDownloadAllMedia
        End If
        If (Me.onDownloadAllMediaCompletedDelegate Is Nothing) Then
            Me.onDownloadAllMediaCompletedDelegate = AddressOf Me.OnDownloadAllMediaCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginDownloadAllMediaDelegate, New Object() {MediaRequest}, Me.onEndDownloadAllMediaDelegate, Me.onDownloadAllMediaCompletedDelegate, userState)
    End Sub
End Class
