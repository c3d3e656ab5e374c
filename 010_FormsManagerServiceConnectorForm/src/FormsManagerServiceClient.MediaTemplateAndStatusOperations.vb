' Wraps a set of remote service operations (media transfer, metadata templates and allocations,
' item template functions, and form status queries) in a WCF client, in up to three call styles
' per operation. The plain method blocks on the channel and returns its reply. The Begin/End pair
' forwards to the channel's asynchronous pair. The ...Async method passes cached OnBegin, OnEnd
' and On...Completed delegates to ClientBase.InvokeAsync. The argument travels in a one-element
' object array into OnBegin, and the End result returns in a one-element array that the completion
' handler turns into typed event arguments. Shared state is limited to the lazily filled delegate
' fields and the event backing fields.
Imports System.ServiceModel
Imports System.ComponentModel
Imports System.Collections.ObjectModel



Partial Public Class FormsManagerServiceClient
    Inherits System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService)
    Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService
    
    ''' <summary>
    ''' Runs as the completion step of InvokeAsync once the upload finishes or fails. InvokeAsync
    ''' posts it through the synchronization context captured at call time, so a UI caller receives
    ''' the event on its own thread.
    ''' </summary>
    Private Sub OnUpLoadMediaCompleted(ByVal state As Object)
        ' UpLoadMediaCompletedEvent is the backing delegate Visual Basic creates for the event,
        ' and it is Nothing while no handler is attached. The check skips building event arguments
        ' that nobody would receive.
        If (Not (Me.UpLoadMediaCompletedEvent) Is Nothing) Then
            ' InvokeAsync always passes its own InvokeAsyncCompletedEventArgs as the state object,
            ' so this cast matches. Results holds the array returned by the OnEnd step, or Nothing
            ' when Error is set.
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            ' Error, Cancelled and UserState are copied unchanged, so handlers must check Error
            ' before using the result. UserState is the object given to the two-argument
            ' UpLoadMediaAsync overload.
            RaiseEvent UpLoadMediaCompleted(Me, New UpLoadMediaCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Convenience overload that starts the upload with no user state. Handlers then see Nothing in
    ''' UserState and cannot tell overlapping uploads apart.
    ''' </summary>
    Public Overloads Sub UpLoadMediaAsync(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.MediaDetails)
        Me.UpLoadMediaAsync(Details, Nothing)
    End Sub
    
    ''' <summary>
    ''' Starts the upload without blocking, and the outcome arrives only through the
    ''' UpLoadMediaCompleted event. A distinct userState lets a handler match each completion to its
    ''' call when several run at once.
    ''' </summary>
    Public Overloads Sub UpLoadMediaAsync(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.MediaDetails, ByVal userState As Object)
        ' The three delegates are created on the first call and reused afterwards, so later calls
        ' allocate no new delegate objects. Each check is independent, so a field left Nothing is
        ' still filled here.
        If (Me.onBeginUpLoadMediaDelegate Is Nothing) Then
            Me.onBeginUpLoadMediaDelegate = AddressOf Me.OnBeginUpLoadMedia
        End If
        If (Me.onEndUpLoadMediaDelegate Is Nothing) Then
            Me.onEndUpLoadMediaDelegate = AddressOf Me.OnEndUpLoadMedia
        End If
        ' The completion delegate must also be set before InvokeAsync, because InvokeAsync stores
        ' it and calls it when the operation ends.
        If (Me.onUpLoadMediaCompletedDelegate Is Nothing) Then
            Me.onUpLoadMediaCompletedDelegate = AddressOf Me.OnUpLoadMediaCompleted
        End If
        ' Details is packed as element 0 of the argument array, which is the index the begin
        ' delegate reads. Adding a parameter would mean extending this array and the unpacking in
        ' the begin step in the same order.
        MyBase.InvokeAsync(Me.onBeginUpLoadMediaDelegate, New Object() {Details}, Me.onEndUpLoadMediaDelegate, Me.onUpLoadMediaCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Sends one blocking request over the channel and returns its reply. Channel faults and
    ''' communication errors surface as exceptions in the caller rather than as a result value.
    ''' </summary>
    Public Function DownloadMedia(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.MediaDetails) As FormsManagerServiceConnector.FormsManagerSvc.MediaDetailsResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.DownloadMedia
        Return MyBase.Channel.DownloadMedia(Details)
    End Function
    
    ''' <summary>
    ''' Advanced browsability hides this method from default IntelliSense listings, pointing callers
    ''' toward DownloadMediaAsync. It starts the request on the channel and returns at once. The
    ''' returned IAsyncResult must later go to EndDownloadMedia.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginDownloadMedia(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.MediaDetails, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginDownloadMedia
        Return MyBase.Channel.BeginDownloadMedia(Details, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Completes a call started by BeginDownloadMedia and must receive that call's IAsyncResult. It
    ''' blocks if the reply has not arrived yet, and rethrows any error from the exchange.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndDownloadMedia(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.MediaDetailsResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndDownloadMedia
        Return MyBase.Channel.EndDownloadMedia(result)
    End Function
    
    ''' <summary>
    ''' Begin step that InvokeAsync uses for DownloadMediaAsync. The callback and asyncState come
    ''' from InvokeAsync and must reach the channel unchanged so it can run the end step.
    ''' </summary>
    Private Function OnBeginDownloadMedia(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' Recovers the argument placed at index 0 by DownloadMediaAsync. The cast cannot fail for
        ' arrays built there, because only a MediaDetails, or Nothing, is stored.
        Dim Details As FormsManagerServiceConnector.FormsManagerSvc.MediaDetails = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.MediaDetails)
        Return Me.BeginDownloadMedia(Details, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' End step that InvokeAsync calls once the channel signals completion. An exception thrown by
    ''' EndDownloadMedia here is captured by InvokeAsync and delivered as the event's Error.
    ''' </summary>
    Private Function OnEndDownloadMedia(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.MediaDetailsResult = Me.EndDownloadMedia(result)
        ' InvokeAsync carries results as an object array, so the single reply becomes element 0.
        ' For example, a reply r becomes {r}, which then appears as e.Results in
        ' OnDownloadMediaCompleted.
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Completion step for DownloadMediaAsync, which turns the untyped InvokeAsync outcome into
    ''' DownloadMediaCompleted event arguments.
    ''' </summary>
    Private Sub OnDownloadMediaCompleted(ByVal state As Object)
        ' With no handler attached the outcome is dropped, including any Error, so a failed call
        ' goes unnoticed unless someone subscribes.
        If (Not (Me.DownloadMediaCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            ' Example: DownloadMediaAsync(d, "x") sends {d} to OnBeginDownloadMedia. The reply r
            ' comes back as {r} from OnEndDownloadMedia, and here handlers receive Results {r}
            ' with UserState "x".
            RaiseEvent DownloadMediaCompleted(Me, New DownloadMediaCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Starts a download with Nothing as user state, by delegating to the overload below.
    ''' </summary>
    Public Overloads Sub DownloadMediaAsync(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.MediaDetails)
        Me.DownloadMediaAsync(Details, Nothing)
    End Sub
    
    ''' <summary>
    ''' Event-based download that returns immediately. Every result or error is reported only
    ''' through DownloadMediaCompleted, never by an exception from this call.
    ''' </summary>
    Public Overloads Sub DownloadMediaAsync(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.MediaDetails, ByVal userState As Object)
        If (Me.onBeginDownloadMediaDelegate Is Nothing) Then
            Me.onBeginDownloadMediaDelegate = AddressOf Me.OnBeginDownloadMedia
        End If
        If (Me.onEndDownloadMediaDelegate Is Nothing) Then
            Me.onEndDownloadMediaDelegate = AddressOf Me.OnEndDownloadMedia
        End If
        If (Me.onDownloadMediaCompletedDelegate Is Nothing) Then
            Me.onDownloadMediaCompletedDelegate = AddressOf Me.OnDownloadMediaCompleted
        End If
        ' Order matters: the begin, end and completion delegates are all assigned above before
        ' InvokeAsync receives them.
        MyBase.InvokeAsync(Me.onBeginDownloadMediaDelegate, New Object() {Details}, Me.onEndDownloadMediaDelegate, Me.onDownloadMediaCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking call that sends an item template to the service and returns that operation's result
    ''' object. The same template type is also taken by ItemTemplateFunctions.
    ''' </summary>
    Public Function MetadataTemplateRecall(ByVal template As FormsManagerServiceConnector.FormsManagerSvc.ItemTemplateClass) As FormsManagerServiceConnector.FormsManagerSvc.ItemTemplateResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.MetadataTemplateRecall
        Return MyBase.Channel.MetadataTemplateRecall(template)
    End Function
    
    ''' <summary>
    ''' Starts MetadataTemplateRecall on the channel and returns its IAsyncResult. The given
    ''' callback runs when the reply is ready, and it should call EndMetadataTemplateRecall.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginMetadataTemplateRecall(ByVal template As FormsManagerServiceConnector.FormsManagerSvc.ItemTemplateClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginMetadataTemplateRecall
        Return MyBase.Channel.BeginMetadataTemplateRecall(template, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Pairs with BeginMetadataTemplateRecall. Calling it with an IAsyncResult from another
    ''' operation's Begin is not a valid pairing for the channel.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndMetadataTemplateRecall(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.ItemTemplateResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndMetadataTemplateRecall
        Return MyBase.Channel.EndMetadataTemplateRecall(result)
    End Function
    
    ''' <summary>
    ''' Unpacks the template from the InvokeAsync argument array, where MetadataTemplateRecallAsync
    ''' always puts it at index 0.
    ''' </summary>
    Private Function OnBeginMetadataTemplateRecall(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim template As FormsManagerServiceConnector.FormsManagerSvc.ItemTemplateClass = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.ItemTemplateClass)
        Return Me.BeginMetadataTemplateRecall(template, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the End result in a one-element array so the completion step can read it from Results.
    ''' </summary>
    Private Function OnEndMetadataTemplateRecall(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.ItemTemplateResult = Me.EndMetadataTemplateRecall(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises MetadataTemplateRecallCompleted with the wrapped result, or with the captured error,
    ''' only when a handler is attached.
    ''' </summary>
    Private Sub OnMetadataTemplateRecallCompleted(ByVal state As Object)
        If (Not (Me.MetadataTemplateRecallCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent MetadataTemplateRecallCompleted(Me, New MetadataTemplateRecallCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' No-state form of MetadataTemplateRecallAsync that passes Nothing as the user state.
    ''' </summary>
    Public Overloads Sub MetadataTemplateRecallAsync(ByVal template As FormsManagerServiceConnector.FormsManagerSvc.ItemTemplateClass)
        Me.MetadataTemplateRecallAsync(template, Nothing)
    End Sub
    
    ''' <summary>
    ''' Event-based form of MetadataTemplateRecall. Its delegate fields are separate from those of
    ''' the other operations, so filling them here does not affect other calls.
    ''' </summary>
    Public Overloads Sub MetadataTemplateRecallAsync(ByVal template As FormsManagerServiceConnector.FormsManagerSvc.ItemTemplateClass, ByVal userState As Object)
        If (Me.onBeginMetadataTemplateRecallDelegate Is Nothing) Then
            Me.onBeginMetadataTemplateRecallDelegate = AddressOf Me.OnBeginMetadataTemplateRecall
        End If
        If (Me.onEndMetadataTemplateRecallDelegate Is Nothing) Then
            Me.onEndMetadataTemplateRecallDelegate = AddressOf Me.OnEndMetadataTemplateRecall
        End If
        If (Me.onMetadataTemplateRecallCompletedDelegate Is Nothing) Then
            Me.onMetadataTemplateRecallCompletedDelegate = AddressOf Me.OnMetadataTemplateRecallCompleted
        End If
        ' The template is the only value carried through InvokeAsync, as element 0. The userState
        ' given here is returned unchanged to the completion handler.
        MyBase.InvokeAsync(Me.onBeginMetadataTemplateRecallDelegate, New Object() {template}, Me.onEndMetadataTemplateRecallDelegate, Me.onMetadataTemplateRecallCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking request for metadata allocations. It returns the same result type that
    ''' MetaDataAllocationsSet returns, so callers can handle both replies alike.
    ''' </summary>
    Public Function MetaDataAllocationsRecall(ByVal request As FormsManagerServiceConnector.FormsManagerSvc.MetaDataAllocationsRequest) As FormsManagerServiceConnector.FormsManagerSvc.MetaDataAllocationsResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.MetaDataAllocationsRecall
        Return MyBase.Channel.MetaDataAllocationsRecall(request)
    End Function
    
    ''' <summary>
    ''' Asynchronous start of MetaDataAllocationsRecall on the channel. The request is sent as
    ''' given, without checks in this client.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginMetaDataAllocationsRecall(ByVal request As FormsManagerServiceConnector.FormsManagerSvc.MetaDataAllocationsRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginMetaDataAllocationsRecall
        Return MyBase.Channel.BeginMetaDataAllocationsRecall(request, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Finishes MetaDataAllocationsRecall and returns the allocations result, rethrowing any fault
    ''' raised during the exchange.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndMetaDataAllocationsRecall(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.MetaDataAllocationsResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndMetaDataAllocationsRecall
        Return MyBase.Channel.EndMetaDataAllocationsRecall(result)
    End Function
    
    ''' <summary>
    ''' Casts element 0 back to the allocations request that MetaDataAllocationsRecallAsync packed,
    ''' then starts the channel call.
    ''' </summary>
    Private Function OnBeginMetaDataAllocationsRecall(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim request As FormsManagerServiceConnector.FormsManagerSvc.MetaDataAllocationsRequest = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.MetaDataAllocationsRequest)
        Return Me.BeginMetaDataAllocationsRecall(request, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Result packing for the allocations recall. Element 0 of the returned array is the only slot
    ''' the completion step receives.
    ''' </summary>
    Private Function OnEndMetaDataAllocationsRecall(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.MetaDataAllocationsResult = Me.EndMetaDataAllocationsRecall(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Converts the InvokeAsync outcome into MetaDataAllocationsRecallCompleted arguments, passing
    ''' on error, cancellation flag and user state as they are.
    ''' </summary>
    Private Sub OnMetaDataAllocationsRecallCompleted(ByVal state As Object)
        If (Not (Me.MetaDataAllocationsRecallCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent MetaDataAllocationsRecallCompleted(Me, New MetaDataAllocationsRecallCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Starts an allocations recall with no user state.
    ''' </summary>
    Public Overloads Sub MetaDataAllocationsRecallAsync(ByVal request As FormsManagerServiceConnector.FormsManagerSvc.MetaDataAllocationsRequest)
        Me.MetaDataAllocationsRecallAsync(request, Nothing)
    End Sub
    
    ''' <summary>
    ''' Event-based allocations recall, with lazily cached delegates as in the other Async methods.
    ''' </summary>
    Public Overloads Sub MetaDataAllocationsRecallAsync(ByVal request As FormsManagerServiceConnector.FormsManagerSvc.MetaDataAllocationsRequest, ByVal userState As Object)
        If (Me.onBeginMetaDataAllocationsRecallDelegate Is Nothing) Then
            Me.onBeginMetaDataAllocationsRecallDelegate = AddressOf Me.OnBeginMetaDataAllocationsRecall
        End If
        If (Me.onEndMetaDataAllocationsRecallDelegate Is Nothing) Then
            Me.onEndMetaDataAllocationsRecallDelegate = AddressOf Me.OnEndMetaDataAllocationsRecall
        End If
        If (Me.onMetaDataAllocationsRecallCompletedDelegate Is Nothing) Then
            Me.onMetaDataAllocationsRecallCompletedDelegate = AddressOf Me.OnMetaDataAllocationsRecallCompleted
        End If
        ' Hands the request to InvokeAsync, and the call returns before any network reply.
        MyBase.InvokeAsync(Me.onBeginMetaDataAllocationsRecallDelegate, New Object() {request}, Me.onEndMetaDataAllocationsRecallDelegate, Me.onMetaDataAllocationsRecallCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking call that sends an allocations set request. Its reply has the same type as a recall
    ''' reply.
    ''' </summary>
    Public Function MetaDataAllocationsSet(ByVal request As FormsManagerServiceConnector.FormsManagerSvc.MetaDataAllocationsSetRequest) As FormsManagerServiceConnector.FormsManagerSvc.MetaDataAllocationsResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.MetaDataAllocationsSet
        Return MyBase.Channel.MetaDataAllocationsSet(request)
    End Function
    
    ''' <summary>
    ''' Begins the allocations set on the channel. The callback and asyncState go to the channel
    ''' unchanged.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginMetaDataAllocationsSet(ByVal request As FormsManagerServiceConnector.FormsManagerSvc.MetaDataAllocationsSetRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginMetaDataAllocationsSet
        Return MyBase.Channel.BeginMetaDataAllocationsSet(request, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Completes an allocations set started by BeginMetaDataAllocationsSet and returns the
    ''' resulting allocations.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndMetaDataAllocationsSet(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.MetaDataAllocationsResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndMetaDataAllocationsSet
        Return MyBase.Channel.EndMetaDataAllocationsSet(result)
    End Function
    
    ''' <summary>
    ''' Begin step for MetaDataAllocationsSetAsync. It reads the set request from index 0 of the
    ''' argument array.
    ''' </summary>
    Private Function OnBeginMetaDataAllocationsSet(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim request As FormsManagerServiceConnector.FormsManagerSvc.MetaDataAllocationsSetRequest = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.MetaDataAllocationsSetRequest)
        Return Me.BeginMetaDataAllocationsSet(request, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' End step for the allocations set. The reply, which may be Nothing, is stored as element 0 so
    ''' the completion step can find it.
    ''' </summary>
    Private Function OnEndMetaDataAllocationsSet(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.MetaDataAllocationsResult = Me.EndMetaDataAllocationsSet(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises MetaDataAllocationsSetCompleted when at least one handler is attached, carrying the
    ''' outcome captured by InvokeAsync.
    ''' </summary>
    Private Sub OnMetaDataAllocationsSetCompleted(ByVal state As Object)
        If (Not (Me.MetaDataAllocationsSetCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent MetaDataAllocationsSetCompleted(Me, New MetaDataAllocationsSetCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Starts an allocations set with no user state.
    ''' </summary>
    Public Overloads Sub MetaDataAllocationsSetAsync(ByVal request As FormsManagerServiceConnector.FormsManagerSvc.MetaDataAllocationsSetRequest)
        Me.MetaDataAllocationsSetAsync(request, Nothing)
    End Sub
    
    ''' <summary>
    ''' Event-based allocations set. It shares no delegate fields with
    ''' MetaDataAllocationsRecallAsync, although both return the same result type.
    ''' </summary>
    Public Overloads Sub MetaDataAllocationsSetAsync(ByVal request As FormsManagerServiceConnector.FormsManagerSvc.MetaDataAllocationsSetRequest, ByVal userState As Object)
        If (Me.onBeginMetaDataAllocationsSetDelegate Is Nothing) Then
            Me.onBeginMetaDataAllocationsSetDelegate = AddressOf Me.OnBeginMetaDataAllocationsSet
        End If
        If (Me.onEndMetaDataAllocationsSetDelegate Is Nothing) Then
            Me.onEndMetaDataAllocationsSetDelegate = AddressOf Me.OnEndMetaDataAllocationsSet
        End If
        If (Me.onMetaDataAllocationsSetCompletedDelegate Is Nothing) Then
            Me.onMetaDataAllocationsSetCompletedDelegate = AddressOf Me.OnMetaDataAllocationsSetCompleted
        End If
        ' Packs the set request as element 0, the index OnBeginMetaDataAllocationsSet expects.
        MyBase.InvokeAsync(Me.onBeginMetaDataAllocationsSetDelegate, New Object() {request}, Me.onEndMetaDataAllocationsSetDelegate, Me.onMetaDataAllocationsSetCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking call that sends an item template and returns that operation's result. It takes and
    ''' returns the same types as MetadataTemplateRecall but calls a different channel operation.
    ''' </summary>
    Public Function ItemTemplateFunctions(ByVal Template As FormsManagerServiceConnector.FormsManagerSvc.ItemTemplateClass) As FormsManagerServiceConnector.FormsManagerSvc.ItemTemplateResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.ItemTemplateFunctions
        Return MyBase.Channel.ItemTemplateFunctions(Template)
    End Function
    
    ''' <summary>
    ''' Begins ItemTemplateFunctions on the channel, to be finished with EndItemTemplateFunctions.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginItemTemplateFunctions(ByVal Template As FormsManagerServiceConnector.FormsManagerSvc.ItemTemplateClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginItemTemplateFunctions
        Return MyBase.Channel.BeginItemTemplateFunctions(Template, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Ends ItemTemplateFunctions, blocking until the reply is available if it is not already.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndItemTemplateFunctions(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.ItemTemplateResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndItemTemplateFunctions
        Return MyBase.Channel.EndItemTemplateFunctions(result)
    End Function
    
    ''' <summary>
    ''' Unpacks the template placed at index 0 by ItemTemplateFunctionsAsync and begins the channel
    ''' call with it.
    ''' </summary>
    Private Function OnBeginItemTemplateFunctions(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Template As FormsManagerServiceConnector.FormsManagerSvc.ItemTemplateClass = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.ItemTemplateClass)
        Return Me.BeginItemTemplateFunctions(Template, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the item template result for transport back through InvokeAsync.
    ''' </summary>
    Private Function OnEndItemTemplateFunctions(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.ItemTemplateResult = Me.EndItemTemplateFunctions(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Completion step that raises ItemTemplateFunctionsCompleted with the typed event arguments.
    ''' </summary>
    Private Sub OnItemTemplateFunctionsCompleted(ByVal state As Object)
        If (Not (Me.ItemTemplateFunctionsCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent ItemTemplateFunctionsCompleted(Me, New ItemTemplateFunctionsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Starts ItemTemplateFunctions with Nothing as user state.
    ''' </summary>
    Public Overloads Sub ItemTemplateFunctionsAsync(ByVal Template As FormsManagerServiceConnector.FormsManagerSvc.ItemTemplateClass)
        Me.ItemTemplateFunctionsAsync(Template, Nothing)
    End Sub
    
    ''' <summary>
    ''' Event-based ItemTemplateFunctions. Results, and any error from the channel, arrive only
    ''' through its completed event.
    ''' </summary>
    Public Overloads Sub ItemTemplateFunctionsAsync(ByVal Template As FormsManagerServiceConnector.FormsManagerSvc.ItemTemplateClass, ByVal userState As Object)
        If (Me.onBeginItemTemplateFunctionsDelegate Is Nothing) Then
            Me.onBeginItemTemplateFunctionsDelegate = AddressOf Me.OnBeginItemTemplateFunctions
        End If
        If (Me.onEndItemTemplateFunctionsDelegate Is Nothing) Then
            Me.onEndItemTemplateFunctionsDelegate = AddressOf Me.OnEndItemTemplateFunctions
        End If
        If (Me.onItemTemplateFunctionsCompletedDelegate Is Nothing) Then
            Me.onItemTemplateFunctionsCompletedDelegate = AddressOf Me.OnItemTemplateFunctionsCompleted
        End If
        ' Starts the operation through InvokeAsync using this operation's own three delegates.
        MyBase.InvokeAsync(Me.onBeginItemTemplateFunctionsDelegate, New Object() {Template}, Me.onEndItemTemplateFunctionsDelegate, Me.onItemTemplateFunctionsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking call that sends filled-form status details and returns a single status result.
    ''' FilledFormStatusSelect takes the same input but returns a collection.
    ''' </summary>
    Public Function FilledFormsStatus(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.FilledFormStatus) As FormsManagerServiceConnector.FormsManagerSvc.FilledFormStatusResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.FilledFormsStatus
        Return MyBase.Channel.FilledFormsStatus(Details)
    End Function
    
    ''' <summary>
    ''' Begins FilledFormsStatus on the channel and returns the handle for EndFilledFormsStatus.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginFilledFormsStatus(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.FilledFormStatus, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginFilledFormsStatus
        Return MyBase.Channel.BeginFilledFormsStatus(Details, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Ends FilledFormsStatus and returns its single status result.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndFilledFormsStatus(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.FilledFormStatusResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndFilledFormsStatus
        Return MyBase.Channel.EndFilledFormsStatus(result)
    End Function
    
    ''' <summary>
    ''' Begin step for FilledFormsStatusAsync. It recovers the status details from index 0.
    ''' </summary>
    Private Function OnBeginFilledFormsStatus(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Details As FormsManagerServiceConnector.FormsManagerSvc.FilledFormStatus = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.FilledFormStatus)
        Return Me.BeginFilledFormsStatus(Details, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Puts the single status result into a one-element array for InvokeAsync.
    ''' </summary>
    Private Function OnEndFilledFormsStatus(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.FilledFormStatusResult = Me.EndFilledFormsStatus(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises FilledFormsStatusCompleted only when subscribed, with error and cancellation flags
    ''' copied from InvokeAsync.
    ''' </summary>
    Private Sub OnFilledFormsStatusCompleted(ByVal state As Object)
        If (Not (Me.FilledFormsStatusCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent FilledFormsStatusCompleted(Me, New FilledFormsStatusCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Starts a filled-form status query with no user state.
    ''' </summary>
    Public Overloads Sub FilledFormsStatusAsync(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.FilledFormStatus)
        Me.FilledFormsStatusAsync(Details, Nothing)
    End Sub
    
    ''' <summary>
    ''' Event-based filled-form status query, whose delegates are cached in their own fields on the
    ''' first call.
    ''' </summary>
    Public Overloads Sub FilledFormsStatusAsync(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.FilledFormStatus, ByVal userState As Object)
        If (Me.onBeginFilledFormsStatusDelegate Is Nothing) Then
            Me.onBeginFilledFormsStatusDelegate = AddressOf Me.OnBeginFilledFormsStatus
        End If
        If (Me.onEndFilledFormsStatusDelegate Is Nothing) Then
            Me.onEndFilledFormsStatusDelegate = AddressOf Me.OnEndFilledFormsStatus
        End If
        If (Me.onFilledFormsStatusCompletedDelegate Is Nothing) Then
            Me.onFilledFormsStatusCompletedDelegate = AddressOf Me.OnFilledFormsStatusCompleted
        End If
        ' The details object becomes the sole element of the argument array handed to InvokeAsync.
        MyBase.InvokeAsync(Me.onBeginFilledFormsStatusDelegate, New Object() {Details}, Me.onEndFilledFormsStatusDelegate, Me.onFilledFormsStatusCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking instance status query that returns one result object. InstanceStatusSelect takes
    ''' the same input type but returns a collection.
    ''' </summary>
    Public Function InstanceFormsStatus(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceFormStatus) As FormsManagerServiceConnector.FormsManagerSvc.InstanceFormStatusResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.InstanceFormsStatus
        Return MyBase.Channel.InstanceFormsStatus(Details)
    End Function
    
    ''' <summary>
    ''' Begins InstanceFormsStatus on the channel.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginInstanceFormsStatus(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceFormStatus, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginInstanceFormsStatus
        Return MyBase.Channel.BeginInstanceFormsStatus(Details, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Completes InstanceFormsStatus, rethrowing any exchange error to the caller.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndInstanceFormsStatus(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.InstanceFormStatusResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndInstanceFormsStatus
        Return MyBase.Channel.EndInstanceFormsStatus(result)
    End Function
    
    ''' <summary>
    ''' Begin step for InstanceFormsStatusAsync. It casts index 0 back to the instance status
    ''' details.
    ''' </summary>
    Private Function OnBeginInstanceFormsStatus(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceFormStatus = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.InstanceFormStatus)
        Return Me.BeginInstanceFormsStatus(Details, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the instance status result as element 0 for the completion step.
    ''' </summary>
    Private Function OnEndInstanceFormsStatus(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.InstanceFormStatusResult = Me.EndInstanceFormsStatus(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Turns the InvokeAsync outcome into InstanceFormsStatusCompleted arguments when a handler
    ''' exists.
    ''' </summary>
    Private Sub OnInstanceFormsStatusCompleted(ByVal state As Object)
        If (Not (Me.InstanceFormsStatusCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent InstanceFormsStatusCompleted(Me, New InstanceFormsStatusCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Starts an instance status query with Nothing as user state.
    ''' </summary>
    Public Overloads Sub InstanceFormsStatusAsync(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceFormStatus)
        Me.InstanceFormsStatusAsync(Details, Nothing)
    End Sub
    
    ''' <summary>
    ''' Event-based instance status query, following the same lazy delegate setup as the other
    ''' operations.
    ''' </summary>
    Public Overloads Sub InstanceFormsStatusAsync(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceFormStatus, ByVal userState As Object)
        If (Me.onBeginInstanceFormsStatusDelegate Is Nothing) Then
            Me.onBeginInstanceFormsStatusDelegate = AddressOf Me.OnBeginInstanceFormsStatus
        End If
        If (Me.onEndInstanceFormsStatusDelegate Is Nothing) Then
            Me.onEndInstanceFormsStatusDelegate = AddressOf Me.OnEndInstanceFormsStatus
        End If
        If (Me.onInstanceFormsStatusCompletedDelegate Is Nothing) Then
            Me.onInstanceFormsStatusCompletedDelegate = AddressOf Me.OnInstanceFormsStatusCompleted
        End If
        ' Starts the call through InvokeAsync, which later runs OnEndInstanceFormsStatus and then
        ' OnInstanceFormsStatusCompleted.
        MyBase.InvokeAsync(Me.onBeginInstanceFormsStatusDelegate, New Object() {Details}, Me.onEndInstanceFormsStatusDelegate, Me.onInstanceFormsStatusCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking query returning an ObservableCollection of instance status results, so one request
    ''' can yield zero, one or many entries.
    ''' </summary>
    Public Function InstanceStatusSelect(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceFormStatus) As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.InstanceFormStatusResult) Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.InstanceStatusSelect
        Return MyBase.Channel.InstanceStatusSelect(Details)
    End Function
    
    ''' <summary>
    ''' Begins InstanceStatusSelect on the channel. The eventual result is a collection rather than
    ''' a single object.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginInstanceStatusSelect(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceFormStatus, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginInstanceStatusSelect
        Return MyBase.Channel.BeginInstanceStatusSelect(Details, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Ends InstanceStatusSelect and returns the collection the channel produced from the reply.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndInstanceStatusSelect(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.InstanceFormStatusResult) Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndInstanceStatusSelect
        Return MyBase.Channel.EndInstanceStatusSelect(result)
    End Function
    
    ''' <summary>
    ''' Begin step for InstanceStatusSelectAsync. It reads the details from index 0, as in the
    ''' single-result status query.
    ''' </summary>
    Private Function OnBeginInstanceStatusSelect(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceFormStatus = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.InstanceFormStatus)
        Return Me.BeginInstanceStatusSelect(Details, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' The whole collection is stored as one element, so Results has length 1 whatever the number
    ''' of entries. For example, three status entries still give Results(0) holding the collection
    ''' of three.
    ''' </summary>
    Private Function OnEndInstanceStatusSelect(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.InstanceFormStatusResult) = Me.EndInstanceStatusSelect(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises InstanceStatusSelectCompleted with the wrapped collection, or with the error when the
    ''' call failed.
    ''' </summary>
    Private Sub OnInstanceStatusSelectCompleted(ByVal state As Object)
        If (Not (Me.InstanceStatusSelectCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent InstanceStatusSelectCompleted(Me, New InstanceStatusSelectCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Starts the instance status selection with no user state.
    ''' </summary>
    Public Overloads Sub InstanceStatusSelectAsync(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceFormStatus)
        Me.InstanceStatusSelectAsync(Details, Nothing)
    End Sub
    
    ''' <summary>
    ''' Event-based form of InstanceStatusSelect, whose collection result arrives through its
    ''' completed event.
    ''' </summary>
    Public Overloads Sub InstanceStatusSelectAsync(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceFormStatus, ByVal userState As Object)
        If (Me.onBeginInstanceStatusSelectDelegate Is Nothing) Then
            Me.onBeginInstanceStatusSelectDelegate = AddressOf Me.OnBeginInstanceStatusSelect
        End If
        If (Me.onEndInstanceStatusSelectDelegate Is Nothing) Then
            Me.onEndInstanceStatusSelectDelegate = AddressOf Me.OnEndInstanceStatusSelect
        End If
        If (Me.onInstanceStatusSelectCompletedDelegate Is Nothing) Then
            Me.onInstanceStatusSelectCompletedDelegate = AddressOf Me.OnInstanceStatusSelectCompleted
        End If
        ' Sends the details through InvokeAsync as element 0 of the argument array.
        MyBase.InvokeAsync(Me.onBeginInstanceStatusSelectDelegate, New Object() {Details}, Me.onEndInstanceStatusSelectDelegate, Me.onInstanceStatusSelectCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking query returning an ObservableCollection of filled-form status results for the given
    ''' details.
    ''' </summary>
    Public Function FilledFormStatusSelect(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.FilledFormStatus) As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FilledFormStatusResult) Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.FilledFormStatusSelect
        Return MyBase.Channel.FilledFormStatusSelect(Details)
    End Function
    
    ''' <summary>
    ''' Begins FilledFormStatusSelect on the channel, to be ended with EndFilledFormStatusSelect.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginFilledFormStatusSelect(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.FilledFormStatus, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginFilledFormStatusSelect
        Return MyBase.Channel.BeginFilledFormStatusSelect(Details, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Ends FilledFormStatusSelect and returns the collection of results.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndFilledFormStatusSelect(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FilledFormStatusResult) Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndFilledFormStatusSelect
        Return MyBase.Channel.EndFilledFormStatusSelect(result)
    End Function
    
    ''' <summary>
    ''' Begin step for the filled-form selection. It unpacks the details placed at index 0.
    ''' </summary>
    Private Function OnBeginFilledFormStatusSelect(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Details As FormsManagerServiceConnector.FormsManagerSvc.FilledFormStatus = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.FilledFormStatus)
        Return Me.BeginFilledFormStatusSelect(Details, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the collection as a single element, as done for InstanceStatusSelect, so the
    ''' completion step finds it at index 0.
    ''' </summary>
    Private Function OnEndFilledFormStatusSelect(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FilledFormStatusResult) = Me.EndFilledFormStatusSelect(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises FilledFormStatusSelectCompleted when subscribed, passing on error, cancellation and
    ''' user state.
    ''' </summary>
    Private Sub OnFilledFormStatusSelectCompleted(ByVal state As Object)
        If (Not (Me.FilledFormStatusSelectCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent FilledFormStatusSelectCompleted(Me, New FilledFormStatusSelectCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Starts the filled-form status selection with Nothing as user state by calling the
    ''' two-argument overload.
    ''' </summary>
    Public Overloads Sub FilledFormStatusSelectAsync(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.FilledFormStatus)
        Me.FilledFormStatusSelectAsync(Details, Nothing)
    End Sub
    
End Class
