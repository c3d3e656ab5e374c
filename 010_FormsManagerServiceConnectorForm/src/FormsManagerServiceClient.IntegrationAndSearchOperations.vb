Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.ServiceModel


Partial Public Class FormsManagerServiceClient
    Inherits System.ServiceModel.ClientBase(Of Global.FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService)
    Implements Global.FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService
    
    ''' <summary>
    ''' Event-based start of the status select operation. The caller's userState travels untouched
    ''' to the completed event args, so one handler can tell overlapping calls apart. The three
    ''' delegate fields are created on the first call and reused afterwards, so later calls allocate
    ''' no new delegates. The single-element array {Details} is what the begin handler later
    ''' receives as inValues, with Details in slot 0.
    ''' </summary>
    Public Overloads Sub FilledFormStatusSelectAsync(ByVal Details As FilledFormStatus, ByVal userState As Object)
        If (Me.onBeginFilledFormStatusSelectDelegate Is Nothing) Then
            Me.onBeginFilledFormStatusSelectDelegate = AddressOf Me.OnBeginFilledFormStatusSelect
        End If
        If (Me.onEndFilledFormStatusSelectDelegate Is Nothing) Then
            Me.onEndFilledFormStatusSelectDelegate = AddressOf Me.OnEndFilledFormStatusSelect
        End If
        If (Me.onFilledFormStatusSelectCompletedDelegate Is Nothing) Then
            Me.onFilledFormStatusSelectCompletedDelegate = AddressOf Me.OnFilledFormStatusSelectCompleted
        End If
        ' InvokeAsync calls the begin delegate right away and runs the end delegate when the
        ' channel reports completion. It then posts the completed delegate to the synchronization
        ' context captured at this call, so a UI caller gets its event back on its own thread.
        MyBase.InvokeAsync(Me.onBeginFilledFormStatusSelectDelegate, New Object() {Details}, Me.onEndFilledFormStatusSelectDelegate, Me.onFilledFormStatusSelectCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking call: the request is sent through the base class channel and this thread waits for
    ''' the reply. Service faults and communication failures surface as exceptions thrown from this
    ''' call.
    ''' </summary>
    Public Function FilledFormsUpdateByStatusID(ByVal Forms As FormManagerClass) As FormManagerResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.FilledFormsUpdateByStatusID
        Return MyBase.Channel.FilledFormsUpdateByStatusID(Forms)
    End Function
    
    ''' <summary>
    ''' Hidden from basic IntelliSense by the EditorBrowsable attribute. It starts the call on the
    ''' channel and returns at once; callback runs when the reply arrives, and asyncState rides on
    ''' the returned IAsyncResult. Every Begin must be matched by EndFilledFormsUpdateByStatusID
    ''' with the same IAsyncResult to collect the result.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginFilledFormsUpdateByStatusID(ByVal Forms As FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginFilledFormsUpdateByStatusID
        Return MyBase.Channel.BeginFilledFormsUpdateByStatusID(Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Collects the reply for an IAsyncResult produced by BeginFilledFormsUpdateByStatusID. It
    ''' blocks if the call has not yet finished, and it rethrows any fault or transport error raised
    ''' while the call ran.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndFilledFormsUpdateByStatusID(ByVal result As System.IAsyncResult) As FormManagerResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndFilledFormsUpdateByStatusID
        Return MyBase.Channel.EndFilledFormsUpdateByStatusID(result)
    End Function
    
    ''' <summary>
    ''' Begin handler for InvokeAsync. inValues is the array built in
    ''' FilledFormsUpdateByStatusIDAsync, so slot 0 must hold the FormManagerClass. A Nothing
    ''' argument passes through CType as Nothing, while an object of another type makes CType throw
    ''' InvalidCastException.
    ''' </summary>
    Private Function OnBeginFilledFormsUpdateByStatusID(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Forms As FormManagerClass = CType(inValues(0),FormManagerClass)
        Return Me.BeginFilledFormsUpdateByStatusID(Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' End handler: it wraps the single FormManagerResult in a one-element array, which InvokeAsync
    ''' stores as Results on the completed event args. If End throws, InvokeAsync captures the
    ''' exception as the event's Error instead, and no array is built.
    ''' </summary>
    Private Function OnEndFilledFormsUpdateByStatusID(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormManagerResult = Me.EndFilledFormsUpdateByStatusID(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Runs on the context captured when the Async call started; state is the base class
    ''' InvokeAsyncCompletedEventArgs. When no handler is attached to
    ''' FilledFormsUpdateByStatusIDCompleted, the result and any error are dropped without being
    ''' surfaced anywhere.
    ''' </summary>
    Private Sub OnFilledFormsUpdateByStatusIDCompleted(ByVal state As Object)
        ' FilledFormsUpdateByStatusIDCompletedEvent is the backing field Visual Basic generates
        ' for the event, so this checks for subscribers before any cast or allocation happens.
        If (Not (Me.FilledFormsUpdateByStatusIDCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            ' Results, Error, Cancelled and UserState are handed to the operation-specific args
            ' type. A handler should read Error and Cancelled before touching the result.
            RaiseEvent FilledFormsUpdateByStatusIDCompleted(Me, New FilledFormsUpdateByStatusIDCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Overload without user state; the completed event then reports Nothing as UserState, so
    ''' concurrent calls through this overload cannot be told apart by state.
    ''' </summary>
    Public Overloads Sub FilledFormsUpdateByStatusIDAsync(ByVal Forms As FormManagerClass)
        Me.FilledFormsUpdateByStatusIDAsync(Forms, Nothing)
    End Sub
    
    ''' <summary>
    ''' Uses the same lazy delegate caching as the status select method above. Here the packed array
    ''' is {Forms}, which OnBeginFilledFormsUpdateByStatusID reads back as slot 0.
    ''' </summary>
    Public Overloads Sub FilledFormsUpdateByStatusIDAsync(ByVal Forms As FormManagerClass, ByVal userState As Object)
        If (Me.onBeginFilledFormsUpdateByStatusIDDelegate Is Nothing) Then
            Me.onBeginFilledFormsUpdateByStatusIDDelegate = AddressOf Me.OnBeginFilledFormsUpdateByStatusID
        End If
        If (Me.onEndFilledFormsUpdateByStatusIDDelegate Is Nothing) Then
            Me.onEndFilledFormsUpdateByStatusIDDelegate = AddressOf Me.OnEndFilledFormsUpdateByStatusID
        End If
        If (Me.onFilledFormsUpdateByStatusIDCompletedDelegate Is Nothing) Then
            Me.onFilledFormsUpdateByStatusIDCompletedDelegate = AddressOf Me.OnFilledFormsUpdateByStatusIDCompleted
        End If
        ' Returns as soon as the begin step has been started; the outcome is delivered only
        ' through FilledFormsUpdateByStatusIDCompleted.
        MyBase.InvokeAsync(Me.onBeginFilledFormsUpdateByStatusIDDelegate, New Object() {Forms}, Me.onEndFilledFormsUpdateByStatusIDDelegate, Me.onFilledFormsUpdateByStatusIDCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking pass-through to reset the integration flag. The IntegrationClass argument is
    ''' serialized into the request, so any change the service makes to it does not appear in the
    ''' caller's object; only the returned IntegrationResult carries data back.
    ''' </summary>
    Public Function ResetIntegrationFlag(ByVal Integration As IntegrationClass) As IntegrationResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.ResetIntegrationFlag
        Return MyBase.Channel.ResetIntegrationFlag(Integration)
    End Function
    
    ''' <summary>
    ''' Advanced-pattern start of the reset. The caller owns the returned IAsyncResult and must pass
    ''' it to EndResetIntegrationFlag to obtain the IntegrationResult or to observe a failure.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginResetIntegrationFlag(ByVal Integration As IntegrationClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginResetIntegrationFlag
        Return MyBase.Channel.BeginResetIntegrationFlag(Integration, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndResetIntegrationFlag(ByVal result As System.IAsyncResult) As IntegrationResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndResetIntegrationFlag
        Return MyBase.Channel.EndResetIntegrationFlag(result)
    End Function
    
    ''' <summary>
    ''' Unpacks slot 0 of the array built by ResetIntegrationFlagAsync. InvokeAsync calls this
    ''' handler before it returns, so it runs on the thread that started the Async call.
    ''' </summary>
    Private Function OnBeginResetIntegrationFlag(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Integration As IntegrationClass = CType(inValues(0),IntegrationClass)
        Return Me.BeginResetIntegrationFlag(Integration, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Called from the channel's completion path, which may be a worker thread. It only wraps the
    ''' result and leaves marshalling back to the caller's context to the completed delegate.
    ''' </summary>
    Private Function OnEndResetIntegrationFlag(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As IntegrationResult = Me.EndResetIntegrationFlag(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises ResetIntegrationFlagCompleted with the wrapped IntegrationResult. When the end step
    ''' threw, Error is set on the args and no result array exists, so handlers must check Error
    ''' first.
    ''' </summary>
    Private Sub OnResetIntegrationFlagCompleted(ByVal state As Object)
        If (Not (Me.ResetIntegrationFlagCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent ResetIntegrationFlagCompleted(Me, New ResetIntegrationFlagCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Forwards with Nothing as user state; the delegate setup happens only in the two-argument
    ''' overload below.
    ''' </summary>
    Public Overloads Sub ResetIntegrationFlagAsync(ByVal Integration As IntegrationClass)
        Me.ResetIntegrationFlagAsync(Integration, Nothing)
    End Sub
    
    ''' <summary>
    ''' The cached delegates are tied to this client instance, so the first reset on a new client
    ''' builds them and every later reset reuses the same three.
    ''' </summary>
    Public Overloads Sub ResetIntegrationFlagAsync(ByVal Integration As IntegrationClass, ByVal userState As Object)
        If (Me.onBeginResetIntegrationFlagDelegate Is Nothing) Then
            Me.onBeginResetIntegrationFlagDelegate = AddressOf Me.OnBeginResetIntegrationFlag
        End If
        If (Me.onEndResetIntegrationFlagDelegate Is Nothing) Then
            Me.onEndResetIntegrationFlagDelegate = AddressOf Me.OnEndResetIntegrationFlag
        End If
        If (Me.onResetIntegrationFlagCompletedDelegate Is Nothing) Then
            Me.onResetIntegrationFlagCompletedDelegate = AddressOf Me.OnResetIntegrationFlagCompleted
        End If
        ' Packs {Integration} as a one-element array; OnBeginResetIntegrationFlag depends on this
        ' exact position.
        MyBase.InvokeAsync(Me.onBeginResetIntegrationFlagDelegate, New Object() {Integration}, Me.onEndResetIntegrationFlagDelegate, Me.onResetIntegrationFlagCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Returns the integration status rows as an ObservableCollection, the collection type fixed by
    ''' the contract. Each call yields a new collection deserialized from the reply, so a collection
    ''' returned by an earlier call is not updated in place.
    ''' </summary>
    Public Function SelectIntegrationStatusList(ByVal Integration As IntegrationClass) As System.Collections.ObjectModel.ObservableCollection(Of IntegrationResult) Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.SelectIntegrationStatusList
        Return MyBase.Channel.SelectIntegrationStatusList(Integration)
    End Function
    
    ''' <summary>
    ''' Starts the status list query without blocking; EndSelectIntegrationStatusList with the same
    ''' IAsyncResult returns the collection.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginSelectIntegrationStatusList(ByVal Integration As IntegrationClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginSelectIntegrationStatusList
        Return MyBase.Channel.BeginSelectIntegrationStatusList(Integration, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndSelectIntegrationStatusList(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of IntegrationResult) Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndSelectIntegrationStatusList
        Return MyBase.Channel.EndSelectIntegrationStatusList(result)
    End Function
    
    ''' <summary>
    ''' Single-slot unpacking as in the other handlers. The status list and details queries take the
    ''' same IntegrationClass argument, but they use separate delegate fields and events, so their
    ''' async completions never mix.
    ''' </summary>
    Private Function OnBeginSelectIntegrationStatusList(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Integration As IntegrationClass = CType(inValues(0),IntegrationClass)
        Return Me.BeginSelectIntegrationStatusList(Integration, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' The collection is placed unchanged in slot 0 of the result array, whether the service
    ''' returned rows, an empty collection, or Nothing.
    ''' </summary>
    Private Function OnEndSelectIntegrationStatusList(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of IntegrationResult) = Me.EndSelectIntegrationStatusList(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' With no subscriber to SelectIntegrationStatusListCompleted, the status rows fetched by an
    ''' async call are discarded.
    ''' </summary>
    Private Sub OnSelectIntegrationStatusListCompleted(ByVal state As Object)
        If (Not (Me.SelectIntegrationStatusListCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent SelectIntegrationStatusListCompleted(Me, New SelectIntegrationStatusListCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Overloads Sub SelectIntegrationStatusListAsync(ByVal Integration As IntegrationClass)
        Me.SelectIntegrationStatusListAsync(Integration, Nothing)
    End Sub
    
    ''' <summary>
    ''' Same caching pattern; the three fields used here belong only to the status list operation.
    ''' </summary>
    Public Overloads Sub SelectIntegrationStatusListAsync(ByVal Integration As IntegrationClass, ByVal userState As Object)
        If (Me.onBeginSelectIntegrationStatusListDelegate Is Nothing) Then
            Me.onBeginSelectIntegrationStatusListDelegate = AddressOf Me.OnBeginSelectIntegrationStatusList
        End If
        If (Me.onEndSelectIntegrationStatusListDelegate Is Nothing) Then
            Me.onEndSelectIntegrationStatusListDelegate = AddressOf Me.OnEndSelectIntegrationStatusList
        End If
        If (Me.onSelectIntegrationStatusListCompletedDelegate Is Nothing) Then
            Me.onSelectIntegrationStatusListCompletedDelegate = AddressOf Me.OnSelectIntegrationStatusListCompleted
        End If
        ' Starts the list query asynchronously with {Integration} as the argument array and the
        ' caller's userState carried through to the event.
        MyBase.InvokeAsync(Me.onBeginSelectIntegrationStatusListDelegate, New Object() {Integration}, Me.onEndSelectIntegrationStatusListDelegate, Me.onSelectIntegrationStatusListCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Details query with the same argument and return types as SelectIntegrationStatusList but a
    ''' distinct contract operation. Swapping one method for the other still compiles, so the call
    ''' site alone decides which service operation runs.
    ''' </summary>
    Public Function SelectIntegrationDetails(ByVal Integration As IntegrationClass) As System.Collections.ObjectModel.ObservableCollection(Of IntegrationResult) Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.SelectIntegrationDetails
        Return MyBase.Channel.SelectIntegrationDetails(Integration)
    End Function
    
    ''' <summary>
    ''' Advanced-pattern start of the details query; the returned IAsyncResult must go to
    ''' EndSelectIntegrationDetails, not to the status list End method, even though the result types
    ''' match.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginSelectIntegrationDetails(ByVal Integration As IntegrationClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginSelectIntegrationDetails
        Return MyBase.Channel.BeginSelectIntegrationDetails(Integration, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndSelectIntegrationDetails(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of IntegrationResult) Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndSelectIntegrationDetails
        Return MyBase.Channel.EndSelectIntegrationDetails(result)
    End Function
    
    ''' <summary>
    ''' Reads slot 0 as IntegrationClass from the array built in SelectIntegrationDetailsAsync.
    ''' </summary>
    Private Function OnBeginSelectIntegrationDetails(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Integration As IntegrationClass = CType(inValues(0),IntegrationClass)
        Return Me.BeginSelectIntegrationDetails(Integration, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the details collection in a one-element array for the completed event args.
    ''' </summary>
    Private Function OnEndSelectIntegrationDetails(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of IntegrationResult) = Me.EndSelectIntegrationDetails(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises SelectIntegrationDetailsCompleted only when a handler is attached; otherwise the
    ''' details and any error are dropped.
    ''' </summary>
    Private Sub OnSelectIntegrationDetailsCompleted(ByVal state As Object)
        If (Not (Me.SelectIntegrationDetailsCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent SelectIntegrationDetailsCompleted(Me, New SelectIntegrationDetailsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Overloads Sub SelectIntegrationDetailsAsync(ByVal Integration As IntegrationClass)
        Me.SelectIntegrationDetailsAsync(Integration, Nothing)
    End Sub
    
    ''' <summary>
    ''' Caches the details delegates on first use and starts the call. userState comes back on
    ''' SelectIntegrationDetailsCompleted, which separates this query's replies from status list
    ''' replies.
    ''' </summary>
    Public Overloads Sub SelectIntegrationDetailsAsync(ByVal Integration As IntegrationClass, ByVal userState As Object)
        If (Me.onBeginSelectIntegrationDetailsDelegate Is Nothing) Then
            Me.onBeginSelectIntegrationDetailsDelegate = AddressOf Me.OnBeginSelectIntegrationDetails
        End If
        If (Me.onEndSelectIntegrationDetailsDelegate Is Nothing) Then
            Me.onEndSelectIntegrationDetailsDelegate = AddressOf Me.OnEndSelectIntegrationDetails
        End If
        If (Me.onSelectIntegrationDetailsCompletedDelegate Is Nothing) Then
            Me.onSelectIntegrationDetailsCompletedDelegate = AddressOf Me.OnSelectIntegrationDetailsCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginSelectIntegrationDetailsDelegate, New Object() {Integration}, Me.onEndSelectIntegrationDetailsDelegate, Me.onSelectIntegrationDetailsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Runs an advanced search with an AdvancedSearchClass request. NextPageAdvancedSearch takes
    ''' the same request type and returns the same AdvancedSearchResult type but is a separate
    ''' contract operation.
    ''' </summary>
    Public Function AdvancedSearch(ByVal Forms As AdvancedSearchClass) As AdvancedSearchResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.AdvancedSearch
        Return MyBase.Channel.AdvancedSearch(Forms)
    End Function
    
    ''' <summary>
    ''' Starts the search on the channel; the caller must end it with EndAdvancedSearch using this
    ''' IAsyncResult.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginAdvancedSearch(ByVal Forms As AdvancedSearchClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginAdvancedSearch
        Return MyBase.Channel.BeginAdvancedSearch(Forms, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndAdvancedSearch(ByVal result As System.IAsyncResult) As AdvancedSearchResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndAdvancedSearch
        Return MyBase.Channel.EndAdvancedSearch(result)
    End Function
    
    ''' <summary>
    ''' Slot 0 holds the AdvancedSearchClass packed by AdvancedSearchAsync.
    ''' </summary>
    Private Function OnBeginAdvancedSearch(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Forms As AdvancedSearchClass = CType(inValues(0),AdvancedSearchClass)
        Return Me.BeginAdvancedSearch(Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' The AdvancedSearchResult is wrapped as the only element of the result array that InvokeAsync
    ''' stores on the event args.
    ''' </summary>
    Private Function OnEndAdvancedSearch(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As AdvancedSearchResult = Me.EndAdvancedSearch(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises AdvancedSearchCompleted. Replies to NextPageAdvancedSearchAsync arrive on
    ''' NextPageAdvancedSearchCompleted instead, so a handler on this event never sees them.
    ''' </summary>
    Private Sub OnAdvancedSearchCompleted(ByVal state As Object)
        If (Not (Me.AdvancedSearchCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent AdvancedSearchCompleted(Me, New AdvancedSearchCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Overloads Sub AdvancedSearchAsync(ByVal Forms As AdvancedSearchClass)
        Me.AdvancedSearchAsync(Forms, Nothing)
    End Sub
    
    ''' <summary>
    ''' Starts a search call without waiting. For example, AdvancedSearchAsync(s) followed at once
    ''' by NextPageAdvancedSearchAsync(s) starts two independent calls, and their completed events
    ''' may arrive in either order.
    ''' </summary>
    Public Overloads Sub AdvancedSearchAsync(ByVal Forms As AdvancedSearchClass, ByVal userState As Object)
        If (Me.onBeginAdvancedSearchDelegate Is Nothing) Then
            Me.onBeginAdvancedSearchDelegate = AddressOf Me.OnBeginAdvancedSearch
        End If
        If (Me.onEndAdvancedSearchDelegate Is Nothing) Then
            Me.onEndAdvancedSearchDelegate = AddressOf Me.OnEndAdvancedSearch
        End If
        If (Me.onAdvancedSearchCompletedDelegate Is Nothing) Then
            Me.onAdvancedSearchCompletedDelegate = AddressOf Me.OnAdvancedSearchCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginAdvancedSearchDelegate, New Object() {Forms}, Me.onEndAdvancedSearchDelegate, Me.onAdvancedSearchCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking call for a further page of results; it uses the same request object shape as
    ''' AdvancedSearch and goes over the same channel.
    ''' </summary>
    Public Function NextPageAdvancedSearch(ByVal Forms As AdvancedSearchClass) As AdvancedSearchResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.NextPageAdvancedSearch
        Return MyBase.Channel.NextPageAdvancedSearch(Forms)
    End Function
    
    ''' <summary>
    ''' Advanced-pattern start of the next-page request; it pairs only with
    ''' EndNextPageAdvancedSearch.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginNextPageAdvancedSearch(ByVal Forms As AdvancedSearchClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginNextPageAdvancedSearch
        Return MyBase.Channel.BeginNextPageAdvancedSearch(Forms, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndNextPageAdvancedSearch(ByVal result As System.IAsyncResult) As AdvancedSearchResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndNextPageAdvancedSearch
        Return MyBase.Channel.EndNextPageAdvancedSearch(result)
    End Function
    
    ''' <summary>
    ''' Casts slot 0 back to AdvancedSearchClass; the array comes from NextPageAdvancedSearchAsync.
    ''' </summary>
    Private Function OnBeginNextPageAdvancedSearch(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Forms As AdvancedSearchClass = CType(inValues(0),AdvancedSearchClass)
        Return Me.BeginNextPageAdvancedSearch(Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the page result in a one-element array; an exception from End becomes the event's
    ''' Error instead.
    ''' </summary>
    Private Function OnEndNextPageAdvancedSearch(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As AdvancedSearchResult = Me.EndNextPageAdvancedSearch(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Delivers the next-page result through its own event, and only when a handler is attached.
    ''' </summary>
    Private Sub OnNextPageAdvancedSearchCompleted(ByVal state As Object)
        If (Not (Me.NextPageAdvancedSearchCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent NextPageAdvancedSearchCompleted(Me, New NextPageAdvancedSearchCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Overloads Sub NextPageAdvancedSearchAsync(ByVal Forms As AdvancedSearchClass)
        Me.NextPageAdvancedSearchAsync(Forms, Nothing)
    End Sub
    
    ''' <summary>
    ''' Uses delegate fields separate from the first-page search, so both search kinds can be in
    ''' flight at once without sharing completion handling.
    ''' </summary>
    Public Overloads Sub NextPageAdvancedSearchAsync(ByVal Forms As AdvancedSearchClass, ByVal userState As Object)
        If (Me.onBeginNextPageAdvancedSearchDelegate Is Nothing) Then
            Me.onBeginNextPageAdvancedSearchDelegate = AddressOf Me.OnBeginNextPageAdvancedSearch
        End If
        If (Me.onEndNextPageAdvancedSearchDelegate Is Nothing) Then
            Me.onEndNextPageAdvancedSearchDelegate = AddressOf Me.OnEndNextPageAdvancedSearch
        End If
        If (Me.onNextPageAdvancedSearchCompletedDelegate Is Nothing) Then
            Me.onNextPageAdvancedSearchCompletedDelegate = AddressOf Me.OnNextPageAdvancedSearchCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginNextPageAdvancedSearchDelegate, New Object() {Forms}, Me.onEndNextPageAdvancedSearchDelegate, Me.onNextPageAdvancedSearchCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking request for a form list by company, returning a FilledFormReturn built from the
    ''' service reply.
    ''' </summary>
    Public Function GetFormListByCompany(ByVal Forms As FormManagerClass) As FilledFormReturn Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.GetFormListByCompany
        Return MyBase.Channel.GetFormListByCompany(Forms)
    End Function
    
    ''' <summary>
    ''' Advanced-pattern start of the company form list request; pair it with
    ''' EndGetFormListByCompany.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginGetFormListByCompany(ByVal Forms As FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginGetFormListByCompany
        Return MyBase.Channel.BeginGetFormListByCompany(Forms, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndGetFormListByCompany(ByVal result As System.IAsyncResult) As FilledFormReturn Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndGetFormListByCompany
        Return MyBase.Channel.EndGetFormListByCompany(result)
    End Function
    
    ''' <summary>
    ''' Reads slot 0 of the array packed by GetFormListByCompanyAsync as FormManagerClass.
    ''' </summary>
    Private Function OnBeginGetFormListByCompany(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Forms As FormManagerClass = CType(inValues(0),FormManagerClass)
        Return Me.BeginGetFormListByCompany(Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Stores the FilledFormReturn in a one-element array for the completed event args.
    ''' </summary>
    Private Function OnEndGetFormListByCompany(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FilledFormReturn = Me.EndGetFormListByCompany(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises GetFormListByCompanyCompleted on the captured context; without subscribers the list
    ''' is discarded.
    ''' </summary>
    Private Sub OnGetFormListByCompanyCompleted(ByVal state As Object)
        If (Not (Me.GetFormListByCompanyCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent GetFormListByCompanyCompleted(Me, New GetFormListByCompanyCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Overloads Sub GetFormListByCompanyAsync(ByVal Forms As FormManagerClass)
        Me.GetFormListByCompanyAsync(Forms, Nothing)
    End Sub
    
    ''' <summary>
    ''' Lazily builds and caches this operation's three delegates, then starts the call with {Forms}
    ''' as the argument array.
    ''' </summary>
    Public Overloads Sub GetFormListByCompanyAsync(ByVal Forms As FormManagerClass, ByVal userState As Object)
        If (Me.onBeginGetFormListByCompanyDelegate Is Nothing) Then
            Me.onBeginGetFormListByCompanyDelegate = AddressOf Me.OnBeginGetFormListByCompany
        End If
        If (Me.onEndGetFormListByCompanyDelegate Is Nothing) Then
            Me.onEndGetFormListByCompanyDelegate = AddressOf Me.OnEndGetFormListByCompany
        End If
        If (Me.onGetFormListByCompanyCompletedDelegate Is Nothing) Then
            Me.onGetFormListByCompanyCompletedDelegate = AddressOf Me.OnGetFormListByCompanyCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginGetFormListByCompanyDelegate, New Object() {Forms}, Me.onEndGetFormListByCompanyDelegate, Me.onGetFormListByCompanyCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking permission check over multiple forms. The FormManagerClass request goes through the
    ''' channel, and a UserFilledFormsPermisisonReturn comes back, with the type name spelled as the
    ''' contract declares it.
    ''' </summary>
    Public Function UserMultipleFormsPermission(ByVal Forms As FormManagerClass) As UserFilledFormsPermisisonReturn Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.UserMultipleFormsPermission
        Return MyBase.Channel.UserMultipleFormsPermission(Forms)
    End Function
    
    ''' <summary>
    ''' Starts the permission check without blocking; EndUserMultipleFormsPermission with the same
    ''' IAsyncResult returns the permission result.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginUserMultipleFormsPermission(ByVal Forms As FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginUserMultipleFormsPermission
        Return MyBase.Channel.BeginUserMultipleFormsPermission(Forms, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndUserMultipleFormsPermission(ByVal result As System.IAsyncResult) As UserFilledFormsPermisisonReturn Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndUserMultipleFormsPermission
        Return MyBase.Channel.EndUserMultipleFormsPermission(result)
    End Function
    
    ''' <summary>
    ''' Unpacks the single FormManagerClass from slot 0 before calling the Begin method.
    ''' </summary>
    Private Function OnBeginUserMultipleFormsPermission(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Forms As FormManagerClass = CType(inValues(0),FormManagerClass)
        Return Me.BeginUserMultipleFormsPermission(Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the permission result for InvokeAsync; its type is fixed by the End method.
    ''' </summary>
    Private Function OnEndUserMultipleFormsPermission(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As UserFilledFormsPermisisonReturn = Me.EndUserMultipleFormsPermission(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises UserMultipleFormsPermissionCompleted with the wrapped permission result, or with
    ''' Error set when the call failed.
    ''' </summary>
    Private Sub OnUserMultipleFormsPermissionCompleted(ByVal state As Object)
        If (Not (Me.UserMultipleFormsPermissionCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent UserMultipleFormsPermissionCompleted(Me, New UserMultipleFormsPermissionCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Overloads Sub UserMultipleFormsPermissionAsync(ByVal Forms As FormManagerClass)
        Me.UserMultipleFormsPermissionAsync(Forms, Nothing)
    End Sub
    
    ''' <summary>
    ''' Same caching and dispatch as the other Async methods, with its own delegate fields and
    ''' event.
    ''' </summary>
    Public Overloads Sub UserMultipleFormsPermissionAsync(ByVal Forms As FormManagerClass, ByVal userState As Object)
        If (Me.onBeginUserMultipleFormsPermissionDelegate Is Nothing) Then
            Me.onBeginUserMultipleFormsPermissionDelegate = AddressOf Me.OnBeginUserMultipleFormsPermission
        End If
        If (Me.onEndUserMultipleFormsPermissionDelegate Is Nothing) Then
            Me.onEndUserMultipleFormsPermissionDelegate = AddressOf Me.OnEndUserMultipleFormsPermission
        End If
        If (Me.onUserMultipleFormsPermissionCompletedDelegate Is Nothing) Then
            Me.onUserMultipleFormsPermissionCompletedDelegate = AddressOf Me.OnUserMultipleFormsPermissionCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginUserMultipleFormsPermissionDelegate, New Object() {Forms}, Me.onEndUserMultipleFormsPermissionDelegate, Me.onUserMultipleFormsPermissionCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' The only operation in this group with two arguments: InstanceDetails first, FormManagerClass
    ''' second. Both are sent through the channel in that order, and the reply is an
    ''' ObservableCollection of InstanceDetailsResult.
    ''' </summary>
    Public Function ListInstanceByUserID(ByVal Details As InstanceDetails, ByVal Forms As FormManagerClass) As System.Collections.ObjectModel.ObservableCollection(Of InstanceDetailsResult) Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.ListInstanceByUserID
        Return MyBase.Channel.ListInstanceByUserID(Details, Forms)
    End Function
    
    ''' <summary>
    ''' Advanced-pattern start of the instance listing. Both request arguments are passed ahead of
    ''' callback and asyncState in the same order as the blocking call.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginListInstanceByUserID(ByVal Details As InstanceDetails, ByVal Forms As FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginListInstanceByUserID
        Return MyBase.Channel.BeginListInstanceByUserID(Details, Forms, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndListInstanceByUserID(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of InstanceDetailsResult) Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndListInstanceByUserID
        Return MyBase.Channel.EndListInstanceByUserID(result)
    End Function
    
    ''' <summary>
    ''' Reads two slots. For example, ListInstanceByUserIDAsync(d, f) packs {d, f}, so slot 0 is
    ''' read as InstanceDetails and slot 1 as FormManagerClass. Swapping the order in either place
    ''' makes CType throw InvalidCastException for non-Nothing values.
    ''' </summary>
    Private Function OnBeginListInstanceByUserID(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Details As InstanceDetails = CType(inValues(0),InstanceDetails)
        Dim Forms As FormManagerClass = CType(inValues(1),FormManagerClass)
        Return Me.BeginListInstanceByUserID(Details, Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the instance collection as the single result element, even though the request carried
    ''' two arguments.
    ''' </summary>
    Private Function OnEndListInstanceByUserID(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of InstanceDetailsResult) = Me.EndListInstanceByUserID(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises ListInstanceByUserIDCompleted when a handler is attached; otherwise the instance list
    ''' and any error are dropped.
    ''' </summary>
    Private Sub OnListInstanceByUserIDCompleted(ByVal state As Object)
        If (Not (Me.ListInstanceByUserIDCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent ListInstanceByUserIDCompleted(Me, New ListInstanceByUserIDCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Forwards both arguments in the same order with Nothing as user state to the three-argument
    ''' overload, which sets up the delegates and starts the call.
    ''' </summary>
    Public Overloads Sub ListInstanceByUserIDAsync(ByVal Details As InstanceDetails, ByVal Forms As FormManagerClass)
        Me.ListInstanceByUserIDAsync(Details, Forms, Nothing)
    End Sub
    
End Class
