
' Exposes each operation of the forms manager contract in up to three calling styles over the
' channel that ClientBase manages: a blocking call, a Begin/End pair that forwards straight to the
' channel, and an event-based Async method. The Async path runs through ClientBase.InvokeAsync. A
' private OnBegin adapter unpacks the argument array and starts the Begin call, an OnEnd adapter
' packs the typed reply into an object array, and an OnCompleted handler raises the typed
' Completed event. The delegates that InvokeAsync needs are created on first use and kept in
' instance fields, so later calls reuse them. Each Async method must build its argument array in
' the order its OnBegin adapter reads it by index.
Partial Public Class FormsManagerServiceClient
    Inherits System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService)
    Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService
    
    ''' <summary>
    ''' Starts the date-range listing without blocking, following the same event-based pattern as
    ''' the other Async methods here. The three delegate fields are filled only when still Nothing,
    ''' so the first call on a client instance binds them and every later call reuses the same
    ''' delegates. The userState object is handed back unchanged in the completion event arguments,
    ''' which lets a handler tell apart several overlapping requests made on one client.
    ''' </summary>
    Public Sub ListInstanceDateRangeAsync(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceDetails, ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal userState As Object)
        If (Me.onBeginListInstanceDateRangeDelegate Is Nothing) Then
            Me.onBeginListInstanceDateRangeDelegate = AddressOf Me.OnBeginListInstanceDateRange
        End If
        If (Me.onEndListInstanceDateRangeDelegate Is Nothing) Then
            Me.onEndListInstanceDateRangeDelegate = AddressOf Me.OnEndListInstanceDateRange
        End If
        If (Me.onListInstanceDateRangeCompletedDelegate Is Nothing) Then
            Me.onListInstanceDateRangeCompletedDelegate = AddressOf Me.OnListInstanceDateRangeCompleted
        End If
        ' InvokeAsync calls the begin delegate with the array, then the end delegate once the
        ' reply arrives. It then posts the completed delegate through the synchronization context
        ' captured at call time, so the event is raised on the calling UI thread where one exists.
        ' Details must stay at index 0 and Forms at index 1, because the begin adapter casts the
        ' array elements by position.
        MyBase.InvokeAsync(Me.onBeginListInstanceDateRangeDelegate, New Object() {Details, Forms}, Me.onEndListInstanceDateRangeDelegate, Me.onListInstanceDateRangeCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking form of the data-table listing. It sends the request over the client's channel and
    ''' waits for the reply on the calling thread. The first use of Channel opens the client if it
    ''' is not yet open. A service fault or communication failure surfaces as an exception thrown to
    ''' the caller, not as a Nothing result.
    ''' </summary>
    Public Function ListInstanceByDataTable(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceDetails, ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass) As FormsManagerServiceConnector.FormsManagerSvc.ListInstanceResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.ListInstanceByDataTable
        Return MyBase.Channel.ListInstanceByDataTable(Details, Forms)
    End Function
    
    ''' <summary>
    ''' Starts the request and returns at once with an IAsyncResult. The caller must later pass that
    ''' same IAsyncResult to EndListInstanceByDataTable to collect the result or observe a failure.
    ''' The callback, if given, runs when the reply or the failure is ready, and asyncState is
    ''' exposed through the IAsyncResult.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginListInstanceByDataTable(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceDetails, ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginListInstanceByDataTable
        Return MyBase.Channel.BeginListInstanceByDataTable(Details, Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Completes a call begun with BeginListInstanceByDataTable and blocks if the reply has not
    ''' arrived yet. Any fault from the service is thrown here rather than at the Begin call, so
    ''' callers of the Begin/End pair handle errors around this method.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndListInstanceByDataTable(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.ListInstanceResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndListInstanceByDataTable
        Return MyBase.Channel.EndListInstanceByDataTable(result)
    End Function
    
    ''' <summary>
    ''' Adapter in the shape InvokeAsync expects: it receives the values the Async method packed and
    ''' turns them back into typed arguments. With the array {Details, Forms}, inValues(0) becomes
    ''' Details and inValues(1) becomes Forms. If the two were packed in the other order, the casts
    ''' would throw an InvalidCastException.
    ''' </summary>
    Private Function OnBeginListInstanceByDataTable(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceDetails = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.InstanceDetails)
        Dim Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass = CType(inValues(1),FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Return Me.BeginListInstanceByDataTable(Details, Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Called by InvokeAsync once the operation finishes. It collects the typed reply and wraps it
    ''' in a one-element array, which InvokeAsync exposes as Results, so the reply sits at index 0.
    ''' If EndListInstanceByDataTable throws, InvokeAsync records the exception as the completion
    ''' error instead of returning a result.
    ''' </summary>
    Private Function OnEndListInstanceByDataTable(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.ListInstanceResult = Me.EndListInstanceByDataTable(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Runs through the captured synchronization context after the call ends, whether it succeeded
    ''' or failed. ListInstanceByDataTableCompletedEvent is the hidden backing field Visual Basic
    ''' creates for the event, and it is Nothing while no handler is attached. In that case the
    ''' reply and any error are silently dropped.
    ''' </summary>
    Private Sub OnListInstanceByDataTableCompleted(ByVal state As Object)
        If (Not (Me.ListInstanceByDataTableCompletedEvent) Is Nothing) Then
            ' The state passed in is the InvokeAsyncCompletedEventArgs that InvokeAsync built. Its
            ' Results, Error, Cancelled and UserState are copied into the operation-specific event
            ' arguments, so handlers should check Error before using the result.
            Dim e As System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent ListInstanceByDataTableCompleted(Me, New ListInstanceByDataTableCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Convenience overload that passes Nothing as userState. Handlers then cannot tell overlapping
    ''' requests on the same client apart by their state.
    ''' </summary>
    Public Sub ListInstanceByDataTableAsync(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceDetails, ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Me.ListInstanceByDataTableAsync(Details, Forms, Nothing)
    End Sub
    
    Public Sub ListInstanceByDataTableAsync(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceDetails, ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal userState As Object)
        If (Me.onBeginListInstanceByDataTableDelegate Is Nothing) Then
            Me.onBeginListInstanceByDataTableDelegate = AddressOf Me.OnBeginListInstanceByDataTable
        End If
        If (Me.onEndListInstanceByDataTableDelegate Is Nothing) Then
            Me.onEndListInstanceByDataTableDelegate = AddressOf Me.OnEndListInstanceByDataTable
        End If
        If (Me.onListInstanceByDataTableCompletedDelegate Is Nothing) Then
            Me.onListInstanceByDataTableCompletedDelegate = AddressOf Me.OnListInstanceByDataTableCompleted
        End If
        ' Two values are packed here, Details then Forms, matching the two positional reads in
        ' OnBeginListInstanceByDataTable.
        MyBase.InvokeAsync(Me.onBeginListInstanceByDataTableDelegate, New Object() {Details, Forms}, Me.onEndListInstanceByDataTableDelegate, Me.onListInstanceByDataTableCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking call that sends only the Forms object and returns the service's FormManagerResult.
    ''' Exceptions from the channel propagate to the caller unchanged.
    ''' </summary>
    Public Function MetaDataFunctions(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass) As FormsManagerServiceConnector.FormsManagerSvc.FormManagerResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.MetaDataFunctions
        Return MyBase.Channel.MetaDataFunctions(Forms)
    End Function
    
    ''' <summary>
    ''' Forwards straight to the channel. The returned IAsyncResult must be passed to
    ''' EndMetaDataFunctions exactly once to obtain the result.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginMetaDataFunctions(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginMetaDataFunctions
        Return MyBase.Channel.BeginMetaDataFunctions(Forms, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndMetaDataFunctions(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.FormManagerResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndMetaDataFunctions
        Return MyBase.Channel.EndMetaDataFunctions(result)
    End Function
    
    ''' <summary>
    ''' The argument array for this operation has a single element, so only inValues(0) is read and
    ''' cast to the forms type.
    ''' </summary>
    Private Function OnBeginMetaDataFunctions(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Return Me.BeginMetaDataFunctions(Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the FormManagerResult as element 0 of the Results array that InvokeAsync hands to the
    ''' completion step.
    ''' </summary>
    Private Function OnEndMetaDataFunctions(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.FormManagerResult = Me.EndMetaDataFunctions(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises MetaDataFunctionsCompleted only when at least one handler is attached, checked
    ''' through the event's hidden backing field. Without a handler, the reply and any error are
    ''' discarded.
    ''' </summary>
    Private Sub OnMetaDataFunctionsCompleted(ByVal state As Object)
        If (Not (Me.MetaDataFunctionsCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent MetaDataFunctionsCompleted(Me, New MetaDataFunctionsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Sub MetaDataFunctionsAsync(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Me.MetaDataFunctionsAsync(Forms, Nothing)
    End Sub
    
    ''' <summary>
    ''' Same lazy delegate binding as the other Async methods. The delegates for this operation are
    ''' bound on the first call and shared by every later call on this client.
    ''' </summary>
    Public Sub MetaDataFunctionsAsync(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal userState As Object)
        If (Me.onBeginMetaDataFunctionsDelegate Is Nothing) Then
            Me.onBeginMetaDataFunctionsDelegate = AddressOf Me.OnBeginMetaDataFunctions
        End If
        If (Me.onEndMetaDataFunctionsDelegate Is Nothing) Then
            Me.onEndMetaDataFunctionsDelegate = AddressOf Me.OnEndMetaDataFunctions
        End If
        If (Me.onMetaDataFunctionsCompletedDelegate Is Nothing) Then
            Me.onMetaDataFunctionsCompletedDelegate = AddressOf Me.OnMetaDataFunctionsCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginMetaDataFunctionsDelegate, New Object() {Forms}, Me.onEndMetaDataFunctionsDelegate, Me.onMetaDataFunctionsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking call that sends the Forms object and returns a FormManagerResult. The result type
    ''' is the same as MetaDataFunctions and Save, but it is reached through a separate contract
    ''' operation.
    ''' </summary>
    Public Function InstanceFunction(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass) As FormsManagerServiceConnector.FormsManagerSvc.FormManagerResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.InstanceFunction
        Return MyBase.Channel.InstanceFunction(Forms)
    End Function
    
    ''' <summary>
    ''' Starts the request on the channel without waiting. The caller must keep the IAsyncResult to
    ''' pass to EndInstanceFunction.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginInstanceFunction(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginInstanceFunction
        Return MyBase.Channel.BeginInstanceFunction(Forms, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndInstanceFunction(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.FormManagerResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndInstanceFunction
        Return MyBase.Channel.EndInstanceFunction(result)
    End Function
    
    ''' <summary>
    ''' Unpacks the one-element array built by InstanceFunctionAsync. Index 0 must hold the forms
    ''' object.
    ''' </summary>
    Private Function OnBeginInstanceFunction(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Return Me.BeginInstanceFunction(Forms, callback, asyncState)
    End Function
    
    Private Function OnEndInstanceFunction(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.FormManagerResult = Me.EndInstanceFunction(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Converts the generic completion state into InstanceFunctionCompletedEventArgs and raises the
    ''' event. Nothing happens when no handler is subscribed.
    ''' </summary>
    Private Sub OnInstanceFunctionCompleted(ByVal state As Object)
        If (Not (Me.InstanceFunctionCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent InstanceFunctionCompleted(Me, New InstanceFunctionCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Sub InstanceFunctionAsync(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Me.InstanceFunctionAsync(Forms, Nothing)
    End Sub
    
    ''' <summary>
    ''' The single Forms value goes into a one-element array. userState travels unchanged through
    ''' InvokeAsync to the event arguments.
    ''' </summary>
    Public Sub InstanceFunctionAsync(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal userState As Object)
        If (Me.onBeginInstanceFunctionDelegate Is Nothing) Then
            Me.onBeginInstanceFunctionDelegate = AddressOf Me.OnBeginInstanceFunction
        End If
        If (Me.onEndInstanceFunctionDelegate Is Nothing) Then
            Me.onEndInstanceFunctionDelegate = AddressOf Me.OnEndInstanceFunction
        End If
        If (Me.onInstanceFunctionCompletedDelegate Is Nothing) Then
            Me.onInstanceFunctionCompletedDelegate = AddressOf Me.OnInstanceFunctionCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginInstanceFunctionDelegate, New Object() {Forms}, Me.onEndInstanceFunctionDelegate, Me.onInstanceFunctionCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking call whose reply is a FilledFormReturn, the same type returned by both history
    ''' selects below. Faults propagate as exceptions.
    ''' </summary>
    Public Function ListFilledFormsByInstanceID(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass) As FormsManagerServiceConnector.FormsManagerSvc.FilledFormReturn Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.ListFilledFormsByInstanceID
        Return MyBase.Channel.ListFilledFormsByInstanceID(Forms)
    End Function
    
    ''' <summary>
    ''' Forwards to the channel. Pair it with EndListFilledFormsByInstanceID using the returned
    ''' IAsyncResult.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginListFilledFormsByInstanceID(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginListFilledFormsByInstanceID
        Return MyBase.Channel.BeginListFilledFormsByInstanceID(Forms, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndListFilledFormsByInstanceID(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.FilledFormReturn Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndListFilledFormsByInstanceID
        Return MyBase.Channel.EndListFilledFormsByInstanceID(result)
    End Function
    
    ''' <summary>
    ''' Reads inValues(0) only, because ListFilledFormsByInstanceIDAsync packs exactly one value.
    ''' </summary>
    Private Function OnBeginListFilledFormsByInstanceID(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Return Me.BeginListFilledFormsByInstanceID(Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Places the FilledFormReturn at index 0 of the array that InvokeAsync exposes as Results.
    ''' </summary>
    Private Function OnEndListFilledFormsByInstanceID(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.FilledFormReturn = Me.EndListFilledFormsByInstanceID(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Typed completion for the filled-forms listing. It is skipped entirely when the hidden
    ''' ListFilledFormsByInstanceIDCompletedEvent field is Nothing.
    ''' </summary>
    Private Sub OnListFilledFormsByInstanceIDCompleted(ByVal state As Object)
        If (Not (Me.ListFilledFormsByInstanceIDCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent ListFilledFormsByInstanceIDCompleted(Me, New ListFilledFormsByInstanceIDCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Sub ListFilledFormsByInstanceIDAsync(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Me.ListFilledFormsByInstanceIDAsync(Forms, Nothing)
    End Sub
    
    ''' <summary>
    ''' First call binds the three delegates for this operation. Later calls only rebuild the
    ''' argument array and start a new InvokeAsync.
    ''' </summary>
    Public Sub ListFilledFormsByInstanceIDAsync(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal userState As Object)
        If (Me.onBeginListFilledFormsByInstanceIDDelegate Is Nothing) Then
            Me.onBeginListFilledFormsByInstanceIDDelegate = AddressOf Me.OnBeginListFilledFormsByInstanceID
        End If
        If (Me.onEndListFilledFormsByInstanceIDDelegate Is Nothing) Then
            Me.onEndListFilledFormsByInstanceIDDelegate = AddressOf Me.OnEndListFilledFormsByInstanceID
        End If
        If (Me.onListFilledFormsByInstanceIDCompletedDelegate Is Nothing) Then
            Me.onListFilledFormsByInstanceIDCompletedDelegate = AddressOf Me.OnListFilledFormsByInstanceIDCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginListFilledFormsByInstanceIDDelegate, New Object() {Forms}, Me.onEndListFilledFormsByInstanceIDDelegate, Me.onListFilledFormsByInstanceIDCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking save that sends the Forms object and waits for a FormManagerResult. A channel
    ''' failure throws here, so nothing in the reply can be relied on after an exception.
    ''' </summary>
    Public Function Save(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass) As FormsManagerServiceConnector.FormsManagerSvc.FormManagerResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.Save
        Return MyBase.Channel.Save(Forms)
    End Function
    
    ''' <summary>
    ''' Starts the save without blocking. Any failure is not reported here but when EndSave is
    ''' called with the returned IAsyncResult.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginSave(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginSave
        Return MyBase.Channel.BeginSave(Forms, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndSave(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.FormManagerResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndSave
        Return MyBase.Channel.EndSave(result)
    End Function
    
    ''' <summary>
    ''' The single Forms value at index 0 is cast back and passed on to BeginSave.
    ''' </summary>
    Private Function OnBeginSave(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Return Me.BeginSave(Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the save result as element 0 so it reaches the completion step inside Results.
    ''' </summary>
    Private Function OnEndSave(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.FormManagerResult = Me.EndSave(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises SaveCompleted with the reply or the error. Callers using SaveAsync should handle this
    ''' event, because a save failure is otherwise discarded silently.
    ''' </summary>
    Private Sub OnSaveCompleted(ByVal state As Object)
        If (Not (Me.SaveCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent SaveCompleted(Me, New SaveCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Sub SaveAsync(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Me.SaveAsync(Forms, Nothing)
    End Sub
    
    ''' <summary>
    ''' Event-based save. Passing a distinct userState per call, for example the record being saved,
    ''' lets one SaveCompleted handler match each reply to its request.
    ''' </summary>
    Public Sub SaveAsync(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal userState As Object)
        If (Me.onBeginSaveDelegate Is Nothing) Then
            Me.onBeginSaveDelegate = AddressOf Me.OnBeginSave
        End If
        If (Me.onEndSaveDelegate Is Nothing) Then
            Me.onEndSaveDelegate = AddressOf Me.OnEndSave
        End If
        If (Me.onSaveCompletedDelegate Is Nothing) Then
            Me.onSaveCompletedDelegate = AddressOf Me.OnSaveCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginSaveDelegate, New Object() {Forms}, Me.onEndSaveDelegate, Me.onSaveCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking call that returns a FormStructureReturn for the given Forms object. Exceptions from
    ''' the channel reach the caller.
    ''' </summary>
    Public Function ViewStructureData(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass) As FormsManagerServiceConnector.FormsManagerSvc.FormStructureReturn Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.ViewStructureData
        Return MyBase.Channel.ViewStructureData(Forms)
    End Function
    
    ''' <summary>
    ''' Forwards to the channel. The returned IAsyncResult must later go to EndViewStructureData.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginViewStructureData(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginViewStructureData
        Return MyBase.Channel.BeginViewStructureData(Forms, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndViewStructureData(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.FormStructureReturn Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndViewStructureData
        Return MyBase.Channel.EndViewStructureData(result)
    End Function
    
    ''' <summary>
    ''' Positional unpacking of the one-element array. Index 0 is the forms object.
    ''' </summary>
    Private Function OnBeginViewStructureData(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Return Me.BeginViewStructureData(Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' The FormStructureReturn becomes element 0 of the Results array.
    ''' </summary>
    Private Function OnEndViewStructureData(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.FormStructureReturn = Me.EndViewStructureData(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Builds ViewStructureDataCompletedEventArgs from the generic completion state. Nothing is
    ''' raised when no handler is subscribed.
    ''' </summary>
    Private Sub OnViewStructureDataCompleted(ByVal state As Object)
        If (Not (Me.ViewStructureDataCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent ViewStructureDataCompleted(Me, New ViewStructureDataCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Sub ViewStructureDataAsync(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Me.ViewStructureDataAsync(Forms, Nothing)
    End Sub
    
    ''' <summary>
    ''' Lazily binds the delegates, then starts the call with a single-element argument array.
    ''' </summary>
    Public Sub ViewStructureDataAsync(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal userState As Object)
        If (Me.onBeginViewStructureDataDelegate Is Nothing) Then
            Me.onBeginViewStructureDataDelegate = AddressOf Me.OnBeginViewStructureData
        End If
        If (Me.onEndViewStructureDataDelegate Is Nothing) Then
            Me.onEndViewStructureDataDelegate = AddressOf Me.OnEndViewStructureData
        End If
        If (Me.onViewStructureDataCompletedDelegate Is Nothing) Then
            Me.onViewStructureDataCompletedDelegate = AddressOf Me.OnViewStructureDataCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginViewStructureDataDelegate, New Object() {Forms}, Me.onEndViewStructureDataDelegate, Me.onViewStructureDataCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking history query that returns a FilledFormReturn. It shares its request and reply
    ''' types with FilledFormHistory10Select, which is a separate contract operation.
    ''' </summary>
    Public Function FilledFormHistorySelect(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass) As FormsManagerServiceConnector.FormsManagerSvc.FilledFormReturn Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.FilledFormHistorySelect
        Return MyBase.Channel.FilledFormHistorySelect(Forms)
    End Function
    
    ''' <summary>
    ''' Starts the history query. Pair it with EndFilledFormHistorySelect to collect the result or
    ''' the fault.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginFilledFormHistorySelect(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginFilledFormHistorySelect
        Return MyBase.Channel.BeginFilledFormHistorySelect(Forms, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndFilledFormHistorySelect(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.FilledFormReturn Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndFilledFormHistorySelect
        Return MyBase.Channel.EndFilledFormHistorySelect(result)
    End Function
    
    ''' <summary>
    ''' Index 0 of the array packed by FilledFormHistorySelectAsync holds the forms object.
    ''' </summary>
    Private Function OnBeginFilledFormHistorySelect(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Return Me.BeginFilledFormHistorySelect(Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' The reply is boxed into a one-element array for InvokeAsync.
    ''' </summary>
    Private Function OnEndFilledFormHistorySelect(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.FilledFormReturn = Me.EndFilledFormHistorySelect(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises FilledFormHistorySelectCompleted only when a handler exists. The error, if any,
    ''' travels in the event arguments rather than being thrown.
    ''' </summary>
    Private Sub OnFilledFormHistorySelectCompleted(ByVal state As Object)
        If (Not (Me.FilledFormHistorySelectCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent FilledFormHistorySelectCompleted(Me, New FilledFormHistorySelectCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Sub FilledFormHistorySelectAsync(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Me.FilledFormHistorySelectAsync(Forms, Nothing)
    End Sub
    
    ''' <summary>
    ''' Same pattern as the other single-argument Async methods: bind once, pack Forms, then call
    ''' InvokeAsync.
    ''' </summary>
    Public Sub FilledFormHistorySelectAsync(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal userState As Object)
        If (Me.onBeginFilledFormHistorySelectDelegate Is Nothing) Then
            Me.onBeginFilledFormHistorySelectDelegate = AddressOf Me.OnBeginFilledFormHistorySelect
        End If
        If (Me.onEndFilledFormHistorySelectDelegate Is Nothing) Then
            Me.onEndFilledFormHistorySelectDelegate = AddressOf Me.OnEndFilledFormHistorySelect
        End If
        If (Me.onFilledFormHistorySelectCompletedDelegate Is Nothing) Then
            Me.onFilledFormHistorySelectCompletedDelegate = AddressOf Me.OnFilledFormHistorySelectCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginFilledFormHistorySelectDelegate, New Object() {Forms}, Me.onEndFilledFormHistorySelectDelegate, Me.onFilledFormHistorySelectCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking call to the contract's FilledFormHistory10Select operation, with the same argument
    ''' and return types as FilledFormHistorySelect.
    ''' </summary>
    Public Function FilledFormHistory10Select(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass) As FormsManagerServiceConnector.FormsManagerSvc.FilledFormReturn Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.FilledFormHistory10Select
        Return MyBase.Channel.FilledFormHistory10Select(Forms)
    End Function
    
    ''' <summary>
    ''' Forwards straight to the channel. The IAsyncResult must be handed to
    ''' EndFilledFormHistory10Select.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginFilledFormHistory10Select(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginFilledFormHistory10Select
        Return MyBase.Channel.BeginFilledFormHistory10Select(Forms, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndFilledFormHistory10Select(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.FilledFormReturn Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndFilledFormHistory10Select
        Return MyBase.Channel.EndFilledFormHistory10Select(result)
    End Function
    
    ''' <summary>
    ''' Reads the forms object from index 0 and starts the Begin call.
    ''' </summary>
    Private Function OnBeginFilledFormHistory10Select(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Return Me.BeginFilledFormHistory10Select(Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the FilledFormReturn as the sole element of Results.
    ''' </summary>
    Private Function OnEndFilledFormHistory10Select(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.FilledFormReturn = Me.EndFilledFormHistory10Select(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Typed completion for this history query. It is skipped when the hidden event field is
    ''' Nothing.
    ''' </summary>
    Private Sub OnFilledFormHistory10SelectCompleted(ByVal state As Object)
        If (Not (Me.FilledFormHistory10SelectCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent FilledFormHistory10SelectCompleted(Me, New FilledFormHistory10SelectCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Sub FilledFormHistory10SelectAsync(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Me.FilledFormHistory10SelectAsync(Forms, Nothing)
    End Sub
    
    ''' <summary>
    ''' Binds the three delegates for this operation on the first call, then starts the asynchronous
    ''' call.
    ''' </summary>
    Public Sub FilledFormHistory10SelectAsync(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal userState As Object)
        If (Me.onBeginFilledFormHistory10SelectDelegate Is Nothing) Then
            Me.onBeginFilledFormHistory10SelectDelegate = AddressOf Me.OnBeginFilledFormHistory10Select
        End If
        If (Me.onEndFilledFormHistory10SelectDelegate Is Nothing) Then
            Me.onEndFilledFormHistory10SelectDelegate = AddressOf Me.OnEndFilledFormHistory10Select
        End If
        If (Me.onFilledFormHistory10SelectCompletedDelegate Is Nothing) Then
            Me.onFilledFormHistory10SelectCompletedDelegate = AddressOf Me.OnFilledFormHistory10SelectCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginFilledFormHistory10SelectDelegate, New Object() {Forms}, Me.onEndFilledFormHistory10SelectDelegate, Me.onFilledFormHistory10SelectCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking search that returns an ObservableCollection of InstanceDetailsResult items
    ''' directly, rather than a wrapper result type like the other operations here.
    ''' </summary>
    Public Function MetadataSearch(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass) As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.InstanceDetailsResult) Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.MetadataSearch
        Return MyBase.Channel.MetadataSearch(Forms)
    End Function
    
    ''' <summary>
    ''' Starts the search. The collection arrives only through EndMetadataSearch.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginMetadataSearch(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginMetadataSearch
        Return MyBase.Channel.BeginMetadataSearch(Forms, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndMetadataSearch(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.InstanceDetailsResult) Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndMetadataSearch
        Return MyBase.Channel.EndMetadataSearch(result)
    End Function
    
    ''' <summary>
    ''' Unpacks the forms object at index 0 for the search.
    ''' </summary>
    Private Function OnBeginMetadataSearch(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Return Me.BeginMetadataSearch(Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Places the whole collection as a single element at index 0. Results therefore holds one
    ''' item, the collection, not one entry per search hit.
    ''' </summary>
    Private Function OnEndMetadataSearch(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.InstanceDetailsResult) = Me.EndMetadataSearch(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises MetadataSearchCompleted with the collection or the error. Handlers should check Error
    ''' first, since Results may not hold a collection after a failure.
    ''' </summary>
    Private Sub OnMetadataSearchCompleted(ByVal state As Object)
        If (Not (Me.MetadataSearchCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent MetadataSearchCompleted(Me, New MetadataSearchCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Sub MetadataSearchAsync(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Me.MetadataSearchAsync(Forms, Nothing)
    End Sub
    
    ''' <summary>
    ''' Lazily binds the delegates and starts the search with a one-element argument array.
    ''' </summary>
    Public Sub MetadataSearchAsync(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal userState As Object)
        If (Me.onBeginMetadataSearchDelegate Is Nothing) Then
            Me.onBeginMetadataSearchDelegate = AddressOf Me.OnBeginMetadataSearch
        End If
        If (Me.onEndMetadataSearchDelegate Is Nothing) Then
            Me.onEndMetadataSearchDelegate = AddressOf Me.OnEndMetadataSearch
        End If
        If (Me.onMetadataSearchCompletedDelegate Is Nothing) Then
            Me.onMetadataSearchCompletedDelegate = AddressOf Me.OnMetadataSearchCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginMetadataSearchDelegate, New Object() {Forms}, Me.onEndMetadataSearchDelegate, Me.onMetadataSearchCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking upload that sends a MediaDetails object and returns a MediaDetailsResult. Unlike
    ''' the other operations in this class, its argument is the media details and not the forms
    ''' object.
    ''' </summary>
    Public Function UpLoadMedia(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.MediaDetails) As FormsManagerServiceConnector.FormsManagerSvc.MediaDetailsResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.UpLoadMedia
        Return MyBase.Channel.UpLoadMedia(Details)
    End Function
    
    ''' <summary>
    ''' Starts the upload on the channel. The caller must keep the IAsyncResult for EndUpLoadMedia.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginUpLoadMedia(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.MediaDetails, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginUpLoadMedia
        Return MyBase.Channel.BeginUpLoadMedia(Details, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Completes the upload. It blocks until the reply arrives and throws any fault the service
    ''' returned.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndUpLoadMedia(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.MediaDetailsResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndUpLoadMedia
        Return MyBase.Channel.EndUpLoadMedia(result)
    End Function
    
    ''' <summary>
    ''' Adapter for InvokeAsync that casts index 0 to MediaDetails. A caller that packs a forms
    ''' object in that position would get an InvalidCastException here.
    ''' </summary>
    Private Function OnBeginUpLoadMedia(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Details As FormsManagerServiceConnector.FormsManagerSvc.MediaDetails = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.MediaDetails)
        Return Me.BeginUpLoadMedia(Details, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the MediaDetailsResult as element 0 of the array that InvokeAsync exposes as Results.
    ''' </summary>
    Private Function OnEndUpLoadMedia(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.MediaDetailsResult = Me.EndUpLoadMedia(result)
        Return New Object() {retVal}
    End Function
    
End Class
