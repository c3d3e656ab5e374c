' Forwards calls for status defaults, saving a form for a tracker, currency data, status
' conditions and flat-table form lists to a WCF service channel, in up to three styles per
' operation. The blocking and Begin/End forms pass straight through to MyBase.Channel. The
' event-based Async form works differently: it packs its arguments into an object array and hands
' that to ClientBase.InvokeAsync together with three private adapters. The OnBegin adapter unpacks
' the array and calls Begin, and the OnEnd adapter calls End and wraps the reply in a one-element
' array. The OnCompleted adapter repackages the outcome and raises the operation's Completed
' event.
Option Strict On
Option Explicit On



Partial Public Class FormsCreationServiceClient
    Inherits System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService)
    Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService
    
    ''' <summary>
    ''' Blocking call that waits until the service replies or the call fails. A service fault or a
    ''' communication error reaches the caller as an exception, not as a null result.
    ''' </summary>
    Public Function DefaltStatus(ByVal Forms As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass) As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.DefaltStatus
        ' ClientBase creates the Channel proxy on first use and opens it on the first call, so the
        ' first request through this client pays the setup cost.
        Return MyBase.Channel.DefaltStatus(Forms)
    End Function
    
    ''' <summary>
    ''' Starts the call in the Begin/End pattern and returns at once. The caller must pass the
    ''' returned IAsyncResult to EndDefaltStatus to get the reply or the error. The Advanced
    ''' attribute only hides the method from default IntelliSense lists; it stays callable.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginDefaltStatus(ByVal Forms As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginDefaltStatus
        Return MyBase.Channel.BeginDefaltStatus(Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Blocks until the call started by BeginDefaltStatus has finished. An exception raised while
    ''' the call ran is thrown here, so this is where callers of the Begin/End pair must catch
    ''' failures.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndDefaltStatus(ByVal result As System.IAsyncResult) As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndDefaltStatus
        Return MyBase.Channel.EndDefaltStatus(result)
    End Function
    
    ''' <summary>
    ''' Adapter that InvokeAsync calls with the packed argument array. The index it reads must match
    ''' the position at which DefaltStatusAsync placed the value.
    ''' </summary>
    Private Function OnBeginDefaltStatus(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' If the element has another type, CType throws InvalidCastException. A Nothing element
        ' passes through as Nothing and reaches the service as a null form structure.
        Dim Forms As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        Return Me.BeginDefaltStatus(Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' InvokeAsync expects the end adapter to return an object array. The single reply therefore
    ''' goes into slot 0, and the completed event args read it from Results(0).
    ''' </summary>
    Private Function OnEndDefaltStatus(ByVal result As System.IAsyncResult) As Object()
        ' If EndDefaltStatus throws here, ClientBase catches the exception and delivers it as the
        ' Error of the completion args instead of letting it escape on a worker thread.
        Dim retVal As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass = Me.EndDefaltStatus(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Runs through the AsyncOperation that InvokeAsync created, so it is posted to the
    ''' synchronization context that was current when DefaltStatusAsync was called, for example a UI
    ''' thread.
    ''' </summary>
    Private Sub OnDefaltStatusCompleted(ByVal state As Object)
        ' Tests the event's hidden backing field. When no handler is attached, nothing is built or
        ' raised, and the finished reply is dropped.
        If (Not (Me.DefaltStatusCompletedEvent) Is Nothing) Then
            ' The state object is the InvokeAsyncCompletedEventArgs that ClientBase built after
            ' running OnEndDefaltStatus, so this cast matches what InvokeAsync passes in.
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            ' Results, Error, Cancelled and UserState are passed on unchanged. When Error is set,
            ' Results holds no reply, so handlers should check Error first.
            RaiseEvent DefaltStatusCompleted(Me, New FormsCreatorServiceConnector.FormsCreatorSvc.DefaltStatusCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Convenience overload that passes Nothing as the user state. Use it when a handler does not
    ''' need to tell overlapping calls apart.
    ''' </summary>
    Public Overloads Sub DefaltStatusAsync(ByVal Forms As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        Me.DefaltStatusAsync(Forms, Nothing)
    End Sub
    
    ''' <summary>
    ''' The three adapter delegates are created on the first call and kept in fields, so later calls
    ''' reuse the same instances instead of allocating new ones.
    ''' </summary>
    Public Overloads Sub DefaltStatusAsync(ByVal Forms As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal userState As Object)
        If (Me.onBeginDefaltStatusDelegate Is Nothing) Then
            Me.onBeginDefaltStatusDelegate = AddressOf Me.OnBeginDefaltStatus
        End If
        If (Me.onEndDefaltStatusDelegate Is Nothing) Then
            Me.onEndDefaltStatusDelegate = AddressOf Me.OnEndDefaltStatus
        End If
        If (Me.onDefaltStatusCompletedDelegate Is Nothing) Then
            Me.onDefaltStatusCompletedDelegate = AddressOf Me.OnDefaltStatusCompleted
        End If
        ' The array built here is the only way the argument reaches OnBeginDefaltStatus. Its
        ' element order forms a contract with that adapter's index reads. userState travels
        ' separately and returns as UserState in the completion args.
        Me.InvokeAsync(Me.onBeginDefaltStatusDelegate, New Object() {Forms}, Me.onEndDefaltStatusDelegate, Me.onDefaltStatusCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Takes the form structure plus an integer company id and returns the same result type as
    ''' DefaltStatus. Both values go to the service as they are, with no check here.
    ''' </summary>
    Public Function SaveAsFunctionForTracker(ByVal FormsDetails As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal newCompanyId As Integer) As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.SaveAsFunctionForTracker
        ' Sends both arguments in declaration order. A fault from the service is thrown to the
        ' caller of this method.
        Return MyBase.Channel.SaveAsFunctionForTracker(FormsDetails, newCompanyId)
    End Function
    
    ''' <summary>
    ''' Begin half of the two-argument operation. The callback and asyncState go to the channel
    ''' untouched and return through the IAsyncResult.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginSaveAsFunctionForTracker(ByVal FormsDetails As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal newCompanyId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginSaveAsFunctionForTracker
        Return MyBase.Channel.BeginSaveAsFunctionForTracker(FormsDetails, newCompanyId, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Must receive the IAsyncResult from BeginSaveAsFunctionForTracker on this same client. It
    ''' blocks until that call finishes and rethrows its failure.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndSaveAsFunctionForTracker(ByVal result As System.IAsyncResult) As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndSaveAsFunctionForTracker
        Return MyBase.Channel.EndSaveAsFunctionForTracker(result)
    End Function
    
    ''' <summary>
    ''' Unpacks two values. Slot 0 holds the form details and slot 1 the company id, exactly as
    ''' SaveAsFunctionForTrackerAsync packed them.
    ''' </summary>
    Private Function OnBeginSaveAsFunctionForTracker(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim FormsDetails As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        ' The integer arrives boxed as Object, and CType unboxes it. If the array order were
        ' swapped, this cast and the one above would fail with InvalidCastException.
        Dim newCompanyId As Integer = CType(inValues(1),Integer)
        Return Me.BeginSaveAsFunctionForTracker(FormsDetails, newCompanyId, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the single reply so that ClientBase can expose it as Results(0) to the event args.
    ''' </summary>
    Private Function OnEndSaveAsFunctionForTracker(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass = Me.EndSaveAsFunctionForTracker(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raised on the captured synchronization context. If no handler is attached, the outcome is
    ''' dropped, and so is any error.
    ''' </summary>
    Private Sub OnSaveAsFunctionForTrackerCompleted(ByVal state As Object)
        If (Not (Me.SaveAsFunctionForTrackerCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent SaveAsFunctionForTrackerCompleted(Me, New FormsCreatorServiceConnector.FormsCreatorSvc.SaveAsFunctionForTrackerCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Passes Nothing as the user state. With several calls in flight, the handler then cannot tell
    ''' from UserState which call finished.
    ''' </summary>
    Public Overloads Sub SaveAsFunctionForTrackerAsync(ByVal FormsDetails As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal newCompanyId As Integer)
        Me.SaveAsFunctionForTrackerAsync(FormsDetails, newCompanyId, Nothing)
    End Sub
    
    ''' <summary>
    ''' Builds the adapter delegates only once per client instance and then queues the call through
    ''' InvokeAsync. The method returns before the service replies.
    ''' </summary>
    Public Overloads Sub SaveAsFunctionForTrackerAsync(ByVal FormsDetails As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal newCompanyId As Integer, ByVal userState As Object)
        If (Me.onBeginSaveAsFunctionForTrackerDelegate Is Nothing) Then
            Me.onBeginSaveAsFunctionForTrackerDelegate = AddressOf Me.OnBeginSaveAsFunctionForTracker
        End If
        If (Me.onEndSaveAsFunctionForTrackerDelegate Is Nothing) Then
            Me.onEndSaveAsFunctionForTrackerDelegate = AddressOf Me.OnEndSaveAsFunctionForTracker
        End If
        If (Me.onSaveAsFunctionForTrackerCompletedDelegate Is Nothing) Then
            Me.onSaveAsFunctionForTrackerCompletedDelegate = AddressOf Me.OnSaveAsFunctionForTrackerCompleted
        End If
        ' newCompanyId is boxed into the array next to the form details. For example, a company id
        ' of 7 becomes an Object in slot 1 and is unboxed back to 7 in
        ' OnBeginSaveAsFunctionForTracker.
        Me.InvokeAsync(Me.onBeginSaveAsFunctionForTrackerDelegate, New Object() {FormsDetails, newCompanyId}, Me.onEndSaveAsFunctionForTrackerDelegate, Me.onSaveAsFunctionForTrackerCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Sends one CurrencyDetails and returns a CurrencyResult. ListCurrencyDetails uses the same
    ''' input and output types, so at this level only the operation name tells the two apart.
    ''' </summary>
    Public Function CurrencyFunction(ByVal Currency As FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyDetails) As FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.CurrencyFunction
        ' Blocking pass-through to the channel. Any reply content or validation comes from the
        ' service, not from this client.
        Return MyBase.Channel.CurrencyFunction(Currency)
    End Function
    
    ''' <summary>
    ''' Starts the currency operation in the Begin/End pattern. The channel supplies the
    ''' IAsyncResult that EndCurrencyFunction later consumes.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginCurrencyFunction(ByVal Currency As FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyDetails, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginCurrencyFunction
        Return MyBase.Channel.BeginCurrencyFunction(Currency, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Finishes the call begun by BeginCurrencyFunction. Calling it before completion blocks the
    ''' calling thread until the reply or the error arrives.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndCurrencyFunction(ByVal result As System.IAsyncResult) As FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndCurrencyFunction
        Return MyBase.Channel.EndCurrencyFunction(result)
    End Function
    
    ''' <summary>
    ''' Reads the single currency argument from slot 0 of the array that CurrencyFunctionAsync
    ''' built.
    ''' </summary>
    Private Function OnBeginCurrencyFunction(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Currency As FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyDetails = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyDetails)
        Return Me.BeginCurrencyFunction(Currency, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Ends the call and places the CurrencyResult in a one-element array for the completion args.
    ''' </summary>
    Private Function OnEndCurrencyFunction(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyResult = Me.EndCurrencyFunction(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Turns the ClientBase completion state into the typed CurrencyFunction event args, but only
    ''' when a handler is attached.
    ''' </summary>
    Private Sub OnCurrencyFunctionCompleted(ByVal state As Object)
        If (Not (Me.CurrencyFunctionCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            ' The typed args copy the four completion values. A cancelled or failed call still
            ' raises the event, so handlers must look at Cancelled and Error.
            RaiseEvent CurrencyFunctionCompleted(Me, New FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyFunctionCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Starts the currency call without user state.
    ''' </summary>
    Public Overloads Sub CurrencyFunctionAsync(ByVal Currency As FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyDetails)
        Me.CurrencyFunctionAsync(Currency, Nothing)
    End Sub
    
    ''' <summary>
    ''' Lazily binds the three adapters and queues the call through InvokeAsync. The event fires
    ''' later through OnCurrencyFunctionCompleted.
    ''' </summary>
    Public Overloads Sub CurrencyFunctionAsync(ByVal Currency As FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyDetails, ByVal userState As Object)
        If (Me.onBeginCurrencyFunctionDelegate Is Nothing) Then
            Me.onBeginCurrencyFunctionDelegate = AddressOf Me.OnBeginCurrencyFunction
        End If
        If (Me.onEndCurrencyFunctionDelegate Is Nothing) Then
            Me.onEndCurrencyFunctionDelegate = AddressOf Me.OnEndCurrencyFunction
        End If
        If (Me.onCurrencyFunctionCompletedDelegate Is Nothing) Then
            Me.onCurrencyFunctionCompletedDelegate = AddressOf Me.OnCurrencyFunctionCompleted
        End If
        ' A single-element argument array. Its layout must stay in step with the index read in
        ' OnBeginCurrencyFunction.
        Me.InvokeAsync(Me.onBeginCurrencyFunctionDelegate, New Object() {Currency}, Me.onEndCurrencyFunctionDelegate, Me.onCurrencyFunctionCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Listing call with the same request and result types as CurrencyFunction. It blocks until the
    ''' service replies.
    ''' </summary>
    Public Function ListCurrencyDetails(ByVal Currency As FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyDetails) As FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.ListCurrencyDetails
        Return MyBase.Channel.ListCurrencyDetails(Currency)
    End Function
    
    ''' <summary>
    ''' Begin half of the listing call. It runs on the shared channel like every other operation of
    ''' this client.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginListCurrencyDetails(ByVal Currency As FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyDetails, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginListCurrencyDetails
        Return MyBase.Channel.BeginListCurrencyDetails(Currency, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Ends the listing call. If the service faulted, the exception surfaces here instead of as a
    ''' result.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndListCurrencyDetails(ByVal result As System.IAsyncResult) As FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndListCurrencyDetails
        Return MyBase.Channel.EndListCurrencyDetails(result)
    End Function
    
    ''' <summary>
    ''' Unpacks the CurrencyDetails that ListCurrencyDetailsAsync put in slot 0.
    ''' </summary>
    Private Function OnBeginListCurrencyDetails(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Currency As FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyDetails = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyDetails)
        Return Me.BeginListCurrencyDetails(Currency, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Produces the one-element array that becomes Results in the ClientBase completion args.
    ''' </summary>
    Private Function OnEndListCurrencyDetails(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyResult = Me.EndListCurrencyDetails(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Runs on the context captured by InvokeAsync and does nothing when the
    ''' ListCurrencyDetailsCompleted event has no subscribers.
    ''' </summary>
    Private Sub OnListCurrencyDetailsCompleted(ByVal state As Object)
        If (Not (Me.ListCurrencyDetailsCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent ListCurrencyDetailsCompleted(Me, New FormsCreatorServiceConnector.FormsCreatorSvc.ListCurrencyDetailsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Overload without user state. It forwards to the two-argument form with Nothing.
    ''' </summary>
    Public Overloads Sub ListCurrencyDetailsAsync(ByVal Currency As FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyDetails)
        Me.ListCurrencyDetailsAsync(Currency, Nothing)
    End Sub
    
    ''' <summary>
    ''' Same lazy delegate setup as the other Async methods. These fields belong to this operation
    ''' only, so they do not interfere with the currency-function delegates.
    ''' </summary>
    Public Overloads Sub ListCurrencyDetailsAsync(ByVal Currency As FormsCreatorServiceConnector.FormsCreatorSvc.CurrencyDetails, ByVal userState As Object)
        If (Me.onBeginListCurrencyDetailsDelegate Is Nothing) Then
            Me.onBeginListCurrencyDetailsDelegate = AddressOf Me.OnBeginListCurrencyDetails
        End If
        If (Me.onEndListCurrencyDetailsDelegate Is Nothing) Then
            Me.onEndListCurrencyDetailsDelegate = AddressOf Me.OnEndListCurrencyDetails
        End If
        If (Me.onListCurrencyDetailsCompletedDelegate Is Nothing) Then
            Me.onListCurrencyDetailsCompletedDelegate = AddressOf Me.OnListCurrencyDetailsCompleted
        End If
        ' Queues the listing call. userState comes back unchanged in the completion args and lets
        ' a handler match replies to requests.
        Me.InvokeAsync(Me.onBeginListCurrencyDetailsDelegate, New Object() {Currency}, Me.onEndListCurrencyDetailsDelegate, Me.onListCurrencyDetailsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Sends one StatusConditionDetails and returns a StatusConditionsResult. GetStatusConditions
    ''' and both Multi operations below share these types, so a request built for one has the right
    ''' shape for the others.
    ''' </summary>
    Public Function SaveStatusConditions(ByVal statusCondition As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionDetails) As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionsResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.SaveStatusConditions
        ' Blocking call on the channel. Exceptions reach the caller directly.
        Return MyBase.Channel.SaveStatusConditions(statusCondition)
    End Function
    
    ''' <summary>
    ''' Begin/End form of saving status conditions. Pair every Begin with exactly one End on the
    ''' returned IAsyncResult.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginSaveStatusConditions(ByVal statusCondition As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionDetails, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginSaveStatusConditions
        Return MyBase.Channel.BeginSaveStatusConditions(statusCondition, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Blocks until the save finishes and then returns the service's result or rethrows its
    ''' failure.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndSaveStatusConditions(ByVal result As System.IAsyncResult) As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionsResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndSaveStatusConditions
        Return MyBase.Channel.EndSaveStatusConditions(result)
    End Function
    
    ''' <summary>
    ''' Adapter for InvokeAsync that takes the status condition from slot 0.
    ''' </summary>
    Private Function OnBeginSaveStatusConditions(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim statusCondition As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionDetails = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionDetails)
        Return Me.BeginSaveStatusConditions(statusCondition, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the save result for the completion args. An exception from the End call becomes the
    ''' args' Error.
    ''' </summary>
    Private Function OnEndSaveStatusConditions(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionsResult = Me.EndSaveStatusConditions(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises SaveStatusConditionsCompleted with typed args when at least one handler is attached.
    ''' </summary>
    Private Sub OnSaveStatusConditionsCompleted(ByVal state As Object)
        If (Not (Me.SaveStatusConditionsCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent SaveStatusConditionsCompleted(Me, New FormsCreatorServiceConnector.FormsCreatorSvc.SaveStatusConditionsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Forwards with Nothing as the user state.
    ''' </summary>
    Public Overloads Sub SaveStatusConditionsAsync(ByVal statusCondition As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionDetails)
        Me.SaveStatusConditionsAsync(statusCondition, Nothing)
    End Sub
    
    ''' <summary>
    ''' Binds the adapters on first use and queues the save. The method returns before the service
    ''' has stored anything.
    ''' </summary>
    Public Overloads Sub SaveStatusConditionsAsync(ByVal statusCondition As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionDetails, ByVal userState As Object)
        If (Me.onBeginSaveStatusConditionsDelegate Is Nothing) Then
            Me.onBeginSaveStatusConditionsDelegate = AddressOf Me.OnBeginSaveStatusConditions
        End If
        If (Me.onEndSaveStatusConditionsDelegate Is Nothing) Then
            Me.onEndSaveStatusConditionsDelegate = AddressOf Me.OnEndSaveStatusConditions
        End If
        If (Me.onSaveStatusConditionsCompletedDelegate Is Nothing) Then
            Me.onSaveStatusConditionsCompletedDelegate = AddressOf Me.OnSaveStatusConditionsCompleted
        End If
        ' The argument array holds only the status condition. Its position must agree with
        ' OnBeginSaveStatusConditions.
        Me.InvokeAsync(Me.onBeginSaveStatusConditionsDelegate, New Object() {statusCondition}, Me.onEndSaveStatusConditionsDelegate, Me.onSaveStatusConditionsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Read counterpart of SaveStatusConditions. It takes the same details type as the request and
    ''' blocks for the reply.
    ''' </summary>
    Public Function GetStatusConditions(ByVal statusCondition As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionDetails) As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionsResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.GetStatusConditions
        ' Pass-through to the channel, with no caching in this client, so every call makes a
        ' service round trip.
        Return MyBase.Channel.GetStatusConditions(statusCondition)
    End Function
    
    ''' <summary>
    ''' Starts the read asynchronously in the Begin/End pattern.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginGetStatusConditions(ByVal statusCondition As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionDetails, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginGetStatusConditions
        Return MyBase.Channel.BeginGetStatusConditions(statusCondition, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Completes the read begun by BeginGetStatusConditions and rethrows any failure.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndGetStatusConditions(ByVal result As System.IAsyncResult) As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionsResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndGetStatusConditions
        Return MyBase.Channel.EndGetStatusConditions(result)
    End Function
    
    ''' <summary>
    ''' Reads the single request object from slot 0 of the InvokeAsync array.
    ''' </summary>
    Private Function OnBeginGetStatusConditions(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim statusCondition As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionDetails = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionDetails)
        Return Me.BeginGetStatusConditions(statusCondition, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Places the StatusConditionsResult at index 0, where GetStatusConditionsCompletedEventArgs
    ''' reads it.
    ''' </summary>
    Private Function OnEndGetStatusConditions(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionsResult = Me.EndGetStatusConditions(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raised on the synchronization context captured when GetStatusConditionsAsync was called. It
    ''' is skipped when no handler exists.
    ''' </summary>
    Private Sub OnGetStatusConditionsCompleted(ByVal state As Object)
        If (Not (Me.GetStatusConditionsCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent GetStatusConditionsCompleted(Me, New FormsCreatorServiceConnector.FormsCreatorSvc.GetStatusConditionsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Starts the read with no user state.
    ''' </summary>
    Public Overloads Sub GetStatusConditionsAsync(ByVal statusCondition As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionDetails)
        Me.GetStatusConditionsAsync(statusCondition, Nothing)
    End Sub
    
    ''' <summary>
    ''' Each operation keeps its own three delegate fields, so starting this read leaves the save
    ''' operation's adapters untouched.
    ''' </summary>
    Public Overloads Sub GetStatusConditionsAsync(ByVal statusCondition As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionDetails, ByVal userState As Object)
        If (Me.onBeginGetStatusConditionsDelegate Is Nothing) Then
            Me.onBeginGetStatusConditionsDelegate = AddressOf Me.OnBeginGetStatusConditions
        End If
        If (Me.onEndGetStatusConditionsDelegate Is Nothing) Then
            Me.onEndGetStatusConditionsDelegate = AddressOf Me.OnEndGetStatusConditions
        End If
        If (Me.onGetStatusConditionsCompletedDelegate Is Nothing) Then
            Me.onGetStatusConditionsCompletedDelegate = AddressOf Me.OnGetStatusConditionsCompleted
        End If
        ' Queues the read through ClientBase. The reply reaches the caller only through the
        ' GetStatusConditionsCompleted event.
        Me.InvokeAsync(Me.onBeginGetStatusConditionsDelegate, New Object() {statusCondition}, Me.onEndGetStatusConditionsDelegate, Me.onGetStatusConditionsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Multi variant of the save. It has the same request and result types as SaveStatusConditions,
    ''' and the service decides how the two differ.
    ''' </summary>
    Public Function SaveStatusConditionsMulti(ByVal statusCondition As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionDetails) As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionsResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.SaveStatusConditionsMulti
        ' Blocking pass-through. A fault comes back as an exception from this call.
        Return MyBase.Channel.SaveStatusConditionsMulti(statusCondition)
    End Function
    
    ''' <summary>
    ''' Begin half of the Multi save. The callback runs when the channel completes the call.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginSaveStatusConditionsMulti(ByVal statusCondition As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionDetails, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginSaveStatusConditionsMulti
        Return MyBase.Channel.BeginSaveStatusConditionsMulti(statusCondition, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' End half of the Multi save. It must receive the IAsyncResult from
    ''' BeginSaveStatusConditionsMulti.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndSaveStatusConditionsMulti(ByVal result As System.IAsyncResult) As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionsResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndSaveStatusConditionsMulti
        Return MyBase.Channel.EndSaveStatusConditionsMulti(result)
    End Function
    
    ''' <summary>
    ''' Unpacks slot 0 as the status condition. A mismatched type throws here, inside the
    ''' asynchronous start.
    ''' </summary>
    Private Function OnBeginSaveStatusConditionsMulti(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim statusCondition As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionDetails = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionDetails)
        Return Me.BeginSaveStatusConditionsMulti(statusCondition, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the Multi save result into the one-element array that InvokeAsync expects.
    ''' </summary>
    Private Function OnEndSaveStatusConditionsMulti(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionsResult = Me.EndSaveStatusConditionsMulti(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Builds the typed Multi-save args from the ClientBase state and raises the event when
    ''' subscribed.
    ''' </summary>
    Private Sub OnSaveStatusConditionsMultiCompleted(ByVal state As Object)
        If (Not (Me.SaveStatusConditionsMultiCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent SaveStatusConditionsMultiCompleted(Me, New FormsCreatorServiceConnector.FormsCreatorSvc.SaveStatusConditionsMultiCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Overload without user state.
    ''' </summary>
    Public Overloads Sub SaveStatusConditionsMultiAsync(ByVal statusCondition As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionDetails)
        Me.SaveStatusConditionsMultiAsync(statusCondition, Nothing)
    End Sub
    
    ''' <summary>
    ''' Lazily creates the adapters, which are reused by later Multi-save calls on this instance.
    ''' </summary>
    Public Overloads Sub SaveStatusConditionsMultiAsync(ByVal statusCondition As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionDetails, ByVal userState As Object)
        If (Me.onBeginSaveStatusConditionsMultiDelegate Is Nothing) Then
            Me.onBeginSaveStatusConditionsMultiDelegate = AddressOf Me.OnBeginSaveStatusConditionsMulti
        End If
        If (Me.onEndSaveStatusConditionsMultiDelegate Is Nothing) Then
            Me.onEndSaveStatusConditionsMultiDelegate = AddressOf Me.OnEndSaveStatusConditionsMulti
        End If
        If (Me.onSaveStatusConditionsMultiCompletedDelegate Is Nothing) Then
            Me.onSaveStatusConditionsMultiCompletedDelegate = AddressOf Me.OnSaveStatusConditionsMultiCompleted
        End If
        ' Queues the Multi save. Argument order matches the index read in
        ' OnBeginSaveStatusConditionsMulti.
        Me.InvokeAsync(Me.onBeginSaveStatusConditionsMultiDelegate, New Object() {statusCondition}, Me.onEndSaveStatusConditionsMultiDelegate, Me.onSaveStatusConditionsMultiCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Multi variant of the status-condition read. It blocks until the service returns a
    ''' StatusConditionsResult.
    ''' </summary>
    Public Function GetStatusConditionsMulti(ByVal statusCondition As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionDetails) As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionsResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.GetStatusConditionsMulti
        ' Direct channel call with no transformation of request or reply.
        Return MyBase.Channel.GetStatusConditionsMulti(statusCondition)
    End Function
    
    ''' <summary>
    ''' Starts the Multi read in the Begin/End pattern.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginGetStatusConditionsMulti(ByVal statusCondition As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionDetails, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginGetStatusConditionsMulti
        Return MyBase.Channel.BeginGetStatusConditionsMulti(statusCondition, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Ends the Multi read and rethrows a failure raised while it ran.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndGetStatusConditionsMulti(ByVal result As System.IAsyncResult) As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionsResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndGetStatusConditionsMulti
        Return MyBase.Channel.EndGetStatusConditionsMulti(result)
    End Function
    
    ''' <summary>
    ''' Takes the status condition from slot 0, as GetStatusConditionsMultiAsync packed it.
    ''' </summary>
    Private Function OnBeginGetStatusConditionsMulti(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim statusCondition As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionDetails = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionDetails)
        Return Me.BeginGetStatusConditionsMulti(statusCondition, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Returns the Multi read's result in a one-element array.
    ''' </summary>
    Private Function OnEndGetStatusConditionsMulti(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionsResult = Me.EndGetStatusConditionsMulti(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises GetStatusConditionsMultiCompleted on the captured context when a handler exists,
    ''' passing error and cancellation through unchanged.
    ''' </summary>
    Private Sub OnGetStatusConditionsMultiCompleted(ByVal state As Object)
        If (Not (Me.GetStatusConditionsMultiCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent GetStatusConditionsMultiCompleted(Me, New FormsCreatorServiceConnector.FormsCreatorSvc.GetStatusConditionsMultiCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Starts the Multi read without user state.
    ''' </summary>
    Public Overloads Sub GetStatusConditionsMultiAsync(ByVal statusCondition As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionDetails)
        Me.GetStatusConditionsMultiAsync(statusCondition, Nothing)
    End Sub
    
    ''' <summary>
    ''' Binds the three Multi-read adapters once per client and then queues the call.
    ''' </summary>
    Public Overloads Sub GetStatusConditionsMultiAsync(ByVal statusCondition As FormsCreatorServiceConnector.FormsCreatorSvc.StatusConditionDetails, ByVal userState As Object)
        If (Me.onBeginGetStatusConditionsMultiDelegate Is Nothing) Then
            Me.onBeginGetStatusConditionsMultiDelegate = AddressOf Me.OnBeginGetStatusConditionsMulti
        End If
        If (Me.onEndGetStatusConditionsMultiDelegate Is Nothing) Then
            Me.onEndGetStatusConditionsMultiDelegate = AddressOf Me.OnEndGetStatusConditionsMulti
        End If
        If (Me.onGetStatusConditionsMultiCompletedDelegate Is Nothing) Then
            Me.onGetStatusConditionsMultiCompletedDelegate = AddressOf Me.OnGetStatusConditionsMultiCompleted
        End If
        ' Queues the Multi read. Its result is only available through the completion event.
        Me.InvokeAsync(Me.onBeginGetStatusConditionsMultiDelegate, New Object() {statusCondition}, Me.onEndGetStatusConditionsMultiDelegate, Me.onGetStatusConditionsMultiCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Sends an AssignFlatFormList and returns an ObservableCollection of flat results, which can
    ''' be bound directly to observable UI lists.
    ''' </summary>
    Public Function FlattableForms(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.AssignFlatFormList) As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.AssignFormsFlatResult) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.FlattableForms
        ' Blocking call. The channel deserializes the reply into the collection type declared by
        ' the service contract.
        Return MyBase.Channel.FlattableForms(FormsClass)
    End Function
    
    ''' <summary>
    ''' Begin half of the flat-table request.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginFlattableForms(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.AssignFlatFormList, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginFlattableForms
        Return MyBase.Channel.BeginFlattableForms(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Ends the flat-table request and returns the collection or rethrows the failure.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndFlattableForms(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.AssignFormsFlatResult) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndFlattableForms
        Return MyBase.Channel.EndFlattableForms(result)
    End Function
    
    ''' <summary>
    ''' Unpacks slot 0 as an AssignFlatFormList. This is a different request type from
    ''' DisplayFlatTableForms, which takes a form structure.
    ''' </summary>
    Private Function OnBeginFlattableForms(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.AssignFlatFormList = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.AssignFlatFormList)
        Return Me.BeginFlattableForms(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Stores the whole collection as a single object in slot 0, so Results(0) is the collection
    ''' itself and not its first item.
    ''' </summary>
    Private Function OnEndFlattableForms(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.AssignFormsFlatResult) = Me.EndFlattableForms(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises FlattableFormsCompleted with typed args when a handler is attached, on the context
    ''' captured by FlattableFormsAsync.
    ''' </summary>
    Private Sub OnFlattableFormsCompleted(ByVal state As Object)
        If (Not (Me.FlattableFormsCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent FlattableFormsCompleted(Me, New FormsCreatorServiceConnector.FormsCreatorSvc.FlattableFormsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Overload without user state.
    ''' </summary>
    Public Overloads Sub FlattableFormsAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.AssignFlatFormList)
        Me.FlattableFormsAsync(FormsClass, Nothing)
    End Sub
    
    ''' <summary>
    ''' Lazily binds the flat-table adapters and then queues the call through InvokeAsync.
    ''' </summary>
    Public Overloads Sub FlattableFormsAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.AssignFlatFormList, ByVal userState As Object)
        If (Me.onBeginFlattableFormsDelegate Is Nothing) Then
            Me.onBeginFlattableFormsDelegate = AddressOf Me.OnBeginFlattableForms
        End If
        If (Me.onEndFlattableFormsDelegate Is Nothing) Then
            Me.onEndFlattableFormsDelegate = AddressOf Me.OnEndFlattableForms
        End If
        If (Me.onFlattableFormsCompletedDelegate Is Nothing) Then
            Me.onFlattableFormsCompletedDelegate = AddressOf Me.OnFlattableFormsCompleted
        End If
        ' Only FormsClass goes into the array, and OnBeginFlattableForms reads it back from index
        ' 0.
        Me.InvokeAsync(Me.onBeginFlattableFormsDelegate, New Object() {FormsClass}, Me.onEndFlattableFormsDelegate, Me.onFlattableFormsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Takes a FormStructureClass instead of an AssignFlatFormList, yet returns the same collection
    ''' type as FlattableForms.
    ''' </summary>
    Public Function DisplayFlatTableForms(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass) As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.AssignFormsFlatResult) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.DisplayFlatTableForms
        ' Blocking pass-through on the shared channel.
        Return MyBase.Channel.DisplayFlatTableForms(FormsClass)
    End Function
    
    ''' <summary>
    ''' Begin half of the display request. Complete it with EndDisplayFlatTableForms.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginDisplayFlatTableForms(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginDisplayFlatTableForms
        Return MyBase.Channel.BeginDisplayFlatTableForms(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Blocks until the display request finishes, then returns its collection or rethrows its
    ''' failure.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndDisplayFlatTableForms(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.AssignFormsFlatResult) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndDisplayFlatTableForms
        Return MyBase.Channel.EndDisplayFlatTableForms(result)
    End Function
    
    ''' <summary>
    ''' Adapter that expects a FormStructureClass in slot 0 of an InvokeAsync argument array.
    ''' </summary>
    Private Function OnBeginDisplayFlatTableForms(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        Return Me.BeginDisplayFlatTableForms(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the returned collection as a single element, the layout InvokeAsync expects from an
    ''' end adapter.
    ''' </summary>
    Private Function OnEndDisplayFlatTableForms(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.AssignFormsFlatResult) = Me.EndDisplayFlatTableForms(result)
        ' The returned array has exactly one element, so a completion handler would find the
        ' collection at Results(0).
        Return New Object() {retVal}
    End Function
    
End Class
