' Wraps remote forms-service operations on one WCF client in three calling styles. The first is a
' blocking call that goes straight to the base channel. The second is a Begin/End pair that
' forwards the asynchronous pattern to that channel. The third is an XAsync method that reports
' back through an XCompleted event. In that event style, XAsync packs its arguments into an Object
' array and hands it to ClientBase.InvokeAsync together with three cached delegates: OnBeginX
' unpacks the array, OnEndX boxes the reply, and OnXCompleted raises the typed event. The order of
' arguments in each packed array must match the indices that the matching OnBeginX reads back.
Option Strict On
Option Explicit On



Partial Public Class FormsCreationServiceClient
    Inherits System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService)
    Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService
    
    ''' <summary>
    ''' Starts the list-online-forms call without blocking. The caller learns the outcome only
    ''' through the completion delegate bound below. userState comes back unchanged on the
    ''' completion arguments, so several outstanding calls can be told apart.
    ''' </summary>
    Public Overloads Sub ListOnlineFormsAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal userState As Object)
        ' Binding is lazy. Each delegate field is filled on the first call and reused on every
        ' later call, so each handler delegate is created once per client instance rather than
        ' once per request.
        If (Me.onBeginListOnlineFormsDelegate Is Nothing) Then
            Me.onBeginListOnlineFormsDelegate = AddressOf Me.OnBeginListOnlineForms
        End If
        If (Me.onEndListOnlineFormsDelegate Is Nothing) Then
            Me.onEndListOnlineFormsDelegate = AddressOf Me.OnEndListOnlineForms
        End If
        If (Me.onListOnlineFormsCompletedDelegate Is Nothing) Then
            Me.onListOnlineFormsCompletedDelegate = AddressOf Me.OnListOnlineFormsCompleted
        End If
        ' InvokeAsync calls the begin delegate with the one-element array {FormsClass}, so the
        ' begin handler has to read its request from index 0. The end delegate collects the reply,
        ' and the completed delegate receives it wrapped in the base class's
        ' InvokeAsyncCompletedEventArgs.
        MyBase.InvokeAsync(Me.onBeginListOnlineFormsDelegate, New Object() {FormsClass}, Me.onEndListOnlineFormsDelegate, Me.onListOnlineFormsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocks the calling thread until the service replies, calling through the base class's
    ''' Channel proxy. A fault or communication failure surfaces here as an exception rather than
    ''' through any event.
    ''' </summary>
    Public Function AssignFormsOnline(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.AssignOnlineFormList) As FormsCreatorServiceConnector.FormsCreatorSvc.AssignFormsOnlineResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.AssignFormsOnline
        Return MyBase.Channel.AssignFormsOnline(FormsClass)
    End Function
    
    ''' <summary>
    ''' EditorBrowsable Advanced keeps this member out of the default IntelliSense list. It starts
    ''' the call on the channel and returns the IAsyncResult that must later be passed to
    ''' EndAssignFormsOnline. The callback is invoked once the reply is available.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginAssignFormsOnline(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.AssignOnlineFormList, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginAssignFormsOnline
        Return MyBase.Channel.BeginAssignFormsOnline(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Must receive the IAsyncResult returned by BeginAssignFormsOnline on this same client. A
    ''' fault from the service is thrown at this End step, not at Begin.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndAssignFormsOnline(ByVal result As System.IAsyncResult) As FormsCreatorServiceConnector.FormsCreatorSvc.AssignFormsOnlineResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndAssignFormsOnline
        Return MyBase.Channel.EndAssignFormsOnline(result)
    End Function
    
    ''' <summary>
    ''' Adapter with the shape InvokeAsync expects. It takes the request back out of the packed
    ''' array at index 0, which matches the one-element array built in AssignFormsOnlineAsync, then
    ''' defers to the public Begin method. A value of another type at that index makes the CType
    ''' throw InvalidCastException.
    ''' </summary>
    Private Function OnBeginAssignFormsOnline(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.AssignOnlineFormList = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.AssignOnlineFormList)
        Return Me.BeginAssignFormsOnline(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Calls End to collect the typed reply and boxes it as the single element of an Object array.
    ''' The base class carries this array into the completion arguments, so the reply sits at
    ''' position 0 of e.Results in the completed handler.
    ''' </summary>
    Private Function OnEndAssignFormsOnline(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsCreatorServiceConnector.FormsCreatorSvc.AssignFormsOnlineResult = Me.EndAssignFormsOnline(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Runs once the base class has finished the invocation. state is the
    ''' InvokeAsyncCompletedEventArgs built by the base class, which carries Results, Error,
    ''' Cancelled and UserState.
    ''' </summary>
    Private Sub OnAssignFormsOnlineCompleted(ByVal state As Object)
        ' The hidden event field is Nothing while no handler is attached. In that case the body is
        ' skipped entirely, so the outcome of a call with no subscriber, including any error, is
        ' not reported anywhere.
        If (Not (Me.AssignFormsOnlineCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            ' Copies all four values from the base arguments into the operation-specific event
            ' arguments. When e.Error is set, the reply in Results cannot be relied on, so
            ' handlers need to check Error first.
            RaiseEvent AssignFormsOnlineCompleted(Me, New FormsCreatorServiceConnector.FormsCreatorSvc.AssignFormsOnlineCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Convenience overload that passes Nothing as userState. Completions of calls started this way
    ''' all carry Nothing in UserState and cannot be told apart by it.
    ''' </summary>
    Public Sub AssignFormsOnlineAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.AssignOnlineFormList)
        Me.AssignFormsOnlineAsync(FormsClass, Nothing)
    End Sub
    
    ''' <summary>
    ''' Event-based entry point that returns at once; AssignFormsOnlineCompleted is raised later.
    ''' ClientBase captures the current synchronization context when the call starts, so a call
    ''' started on a UI thread gets its event raised back on that thread.
    ''' </summary>
    Public Sub AssignFormsOnlineAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.AssignOnlineFormList, ByVal userState As Object)
        ' Each of the three fields is tested for Nothing separately. Each handler is therefore
        ' bound on first use, and the same instances are passed to every later InvokeAsync call
        ' for this operation.
        If (Me.onBeginAssignFormsOnlineDelegate Is Nothing) Then
            Me.onBeginAssignFormsOnlineDelegate = AddressOf Me.OnBeginAssignFormsOnline
        End If
        If (Me.onEndAssignFormsOnlineDelegate Is Nothing) Then
            Me.onEndAssignFormsOnlineDelegate = AddressOf Me.OnEndAssignFormsOnline
        End If
        If (Me.onAssignFormsOnlineCompletedDelegate Is Nothing) Then
            Me.onAssignFormsOnlineCompletedDelegate = AddressOf Me.OnAssignFormsOnlineCompleted
        End If
        ' FormsClass is the only packed argument. Any added parameter has to be appended to this
        ' array and read back at the same index in OnBeginAssignFormsOnline.
        MyBase.InvokeAsync(Me.onBeginAssignFormsOnlineDelegate, New Object() {FormsClass}, Me.onEndAssignFormsOnlineDelegate, Me.onAssignFormsOnlineCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Takes the same request type as AssignFormsOnline but returns an ObservableCollection of the
    ''' result type that AssignFormsOnline returns singly. The call blocks until the whole
    ''' collection has arrived.
    ''' </summary>
    Public Function AssignIntegratedForms(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.AssignOnlineFormList) As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.AssignFormsOnlineResult) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.AssignIntegratedForms
        Return MyBase.Channel.AssignIntegratedForms(FormsClass)
    End Function
    
    ''' <summary>
    ''' Starts the call on the channel. The IAsyncResult returned here is the handle
    ''' EndAssignIntegratedForms needs to obtain the collection.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginAssignIntegratedForms(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.AssignOnlineFormList, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginAssignIntegratedForms
        Return MyBase.Channel.BeginAssignIntegratedForms(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Any fault from the remote call is thrown here, when the collection is collected, rather than
    ''' at Begin.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndAssignIntegratedForms(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.AssignFormsOnlineResult) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndAssignIntegratedForms
        Return MyBase.Channel.EndAssignIntegratedForms(result)
    End Function
    
    ''' <summary>
    ''' Reads index 0 because AssignIntegratedFormsAsync packs exactly one element, the request
    ''' list.
    ''' </summary>
    Private Function OnBeginAssignIntegratedForms(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.AssignOnlineFormList = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.AssignOnlineFormList)
        Return Me.BeginAssignIntegratedForms(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' The collection itself, not its items, becomes the single array element. If the service
    ''' returns three results, e.Results still has length one, and its element 0 is a collection of
    ''' three.
    ''' </summary>
    Private Function OnEndAssignIntegratedForms(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.AssignFormsOnlineResult) = Me.EndAssignIntegratedForms(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises AssignIntegratedFormsCompleted only when a handler is attached. The cast to
    ''' InvokeAsyncCompletedEventArgs relies on state being the argument object the base class
    ''' passes to the completion delegate.
    ''' </summary>
    Private Sub OnAssignIntegratedFormsCompleted(ByVal state As Object)
        If (Not (Me.AssignIntegratedFormsCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent AssignIntegratedFormsCompleted(Me, New FormsCreatorServiceConnector.FormsCreatorSvc.AssignIntegratedFormsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Passes Nothing as userState, so handlers see UserState as Nothing for calls started through
    ''' this overload.
    ''' </summary>
    Public Sub AssignIntegratedFormsAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.AssignOnlineFormList)
        Me.AssignIntegratedFormsAsync(FormsClass, Nothing)
    End Sub
    
    ''' <summary>
    ''' Same lazy binding as the other XAsync methods. The three fields used here belong to this
    ''' operation only, so binding them does not affect any other operation's handlers.
    ''' </summary>
    Public Sub AssignIntegratedFormsAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.AssignOnlineFormList, ByVal userState As Object)
        If (Me.onBeginAssignIntegratedFormsDelegate Is Nothing) Then
            Me.onBeginAssignIntegratedFormsDelegate = AddressOf Me.OnBeginAssignIntegratedForms
        End If
        If (Me.onEndAssignIntegratedFormsDelegate Is Nothing) Then
            Me.onEndAssignIntegratedFormsDelegate = AddressOf Me.OnEndAssignIntegratedForms
        End If
        If (Me.onAssignIntegratedFormsCompletedDelegate Is Nothing) Then
            Me.onAssignIntegratedFormsCompletedDelegate = AddressOf Me.OnAssignIntegratedFormsCompleted
        End If
        ' The one-element array {FormsClass} is what OnBeginAssignIntegratedForms unpacks at index
        ' 0, and userState is handed through untouched to the completion arguments.
        MyBase.InvokeAsync(Me.onBeginAssignIntegratedFormsDelegate, New Object() {FormsClass}, Me.onEndAssignIntegratedFormsDelegate, Me.onAssignIntegratedFormsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Sends the FormStructureClass request type, the same type ListOnlineFormsAsync sends, and
    ''' blocks until a collection of AssignFormsOnlineResult items comes back.
    ''' </summary>
    Public Function ListIntegratedForms(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass) As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.AssignFormsOnlineResult) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.ListIntegratedForms
        Return MyBase.Channel.ListIntegratedForms(FormsClass)
    End Function
    
    ''' <summary>
    ''' Begin half of the asynchronous pattern. The returned IAsyncResult must be passed to
    ''' EndListIntegratedForms on this client.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginListIntegratedForms(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginListIntegratedForms
        Return MyBase.Channel.BeginListIntegratedForms(FormsClass, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndListIntegratedForms(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.AssignFormsOnlineResult) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndListIntegratedForms
        Return MyBase.Channel.EndListIntegratedForms(result)
    End Function
    
    ''' <summary>
    ''' The cast target is FormStructureClass, not the AssignOnlineFormList used by the assign
    ''' operations. A packed value of the other request type fails the CType with
    ''' InvalidCastException.
    ''' </summary>
    Private Function OnBeginListIntegratedForms(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        Return Me.BeginListIntegratedForms(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Boxes the returned collection as element 0 of a one-element array for the base class's
    ''' completion arguments.
    ''' </summary>
    Private Function OnEndListIntegratedForms(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.AssignFormsOnlineResult) = Me.EndListIntegratedForms(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Builds ListIntegratedFormsCompletedEventArgs from the base arguments only when a handler is
    ''' attached. Without a subscriber the reply and any error are dropped.
    ''' </summary>
    Private Sub OnListIntegratedFormsCompleted(ByVal state As Object)
        If (Not (Me.ListIntegratedFormsCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent ListIntegratedFormsCompleted(Me, New FormsCreatorServiceConnector.FormsCreatorSvc.ListIntegratedFormsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Forwards with Nothing as userState.
    ''' </summary>
    Public Sub ListIntegratedFormsAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        Me.ListIntegratedFormsAsync(FormsClass, Nothing)
    End Sub
    
    ''' <summary>
    ''' Binds the three ListIntegratedForms handlers on first use and then starts the call. The
    ''' method returns before the service has replied.
    ''' </summary>
    Public Sub ListIntegratedFormsAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal userState As Object)
        If (Me.onBeginListIntegratedFormsDelegate Is Nothing) Then
            Me.onBeginListIntegratedFormsDelegate = AddressOf Me.OnBeginListIntegratedForms
        End If
        If (Me.onEndListIntegratedFormsDelegate Is Nothing) Then
            Me.onEndListIntegratedFormsDelegate = AddressOf Me.OnEndListIntegratedForms
        End If
        If (Me.onListIntegratedFormsCompletedDelegate Is Nothing) Then
            Me.onListIntegratedFormsCompletedDelegate = AddressOf Me.OnListIntegratedFormsCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginListIntegratedFormsDelegate, New Object() {FormsClass}, Me.onEndListIntegratedFormsDelegate, Me.onListIntegratedFormsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' The only operation in this file with two parameters. Both are sent as given, with no check
    ''' on this side for an empty or malformed guid string or a Nothing security object.
    ''' </summary>
    Public Function GetFormFromGuid(ByVal guid As String, ByVal security As FormsCreatorServiceConnector.FormsCreatorSvc.SecurityClass) As FormsCreatorServiceConnector.FormsCreatorSvc.GetFormFromGuidResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.GetFormFromGuid
        Return MyBase.Channel.GetFormFromGuid(guid, security)
    End Function
    
    ''' <summary>
    ''' Passes both request values plus the callback and state to the channel's Begin method in the
    ''' same order as the synchronous call.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginGetFormFromGuid(ByVal guid As String, ByVal security As FormsCreatorServiceConnector.FormsCreatorSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginGetFormFromGuid
        Return MyBase.Channel.BeginGetFormFromGuid(guid, security, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndGetFormFromGuid(ByVal result As System.IAsyncResult) As FormsCreatorServiceConnector.FormsCreatorSvc.GetFormFromGuidResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndGetFormFromGuid
        Return MyBase.Channel.EndGetFormFromGuid(result)
    End Function
    
    Private Function OnBeginGetFormFromGuid(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' The index order is the contract with GetFormFromGuidAsync: guid at 0, security at 1. If
        ' the array were built the other way round, index 0 would hold a SecurityClass and the
        ' conversion to String would throw InvalidCastException.
        Dim guid As String = CType(inValues(0),String)
        ' A Nothing security value survives this CType as Nothing and is forwarded unchanged to
        ' the Begin call.
        Dim security As FormsCreatorServiceConnector.FormsCreatorSvc.SecurityClass = CType(inValues(1),FormsCreatorServiceConnector.FormsCreatorSvc.SecurityClass)
        Return Me.BeginGetFormFromGuid(guid, security, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the single GetFormFromGuidResult as element 0 of the results array.
    ''' </summary>
    Private Function OnEndGetFormFromGuid(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsCreatorServiceConnector.FormsCreatorSvc.GetFormFromGuidResult = Me.EndGetFormFromGuid(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises GetFormFromGuidCompleted with the reply, error, cancellation flag and caller state,
    ''' but only if at least one handler is attached.
    ''' </summary>
    Private Sub OnGetFormFromGuidCompleted(ByVal state As Object)
        If (Not (Me.GetFormFromGuidCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent GetFormFromGuidCompleted(Me, New FormsCreatorServiceConnector.FormsCreatorSvc.GetFormFromGuidCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Overload without userState. It forwards both request values and Nothing to the
    ''' three-argument version.
    ''' </summary>
    Public Sub GetFormFromGuidAsync(ByVal guid As String, ByVal security As FormsCreatorServiceConnector.FormsCreatorSvc.SecurityClass)
        Me.GetFormFromGuidAsync(guid, security, Nothing)
    End Sub
    
    ''' <summary>
    ''' Each of the three delegate fields is filled only once, so repeated calls reuse the same
    ''' handlers and differ only in the packed arguments and userState.
    ''' </summary>
    Public Sub GetFormFromGuidAsync(ByVal guid As String, ByVal security As FormsCreatorServiceConnector.FormsCreatorSvc.SecurityClass, ByVal userState As Object)
        If (Me.onBeginGetFormFromGuidDelegate Is Nothing) Then
            Me.onBeginGetFormFromGuidDelegate = AddressOf Me.OnBeginGetFormFromGuid
        End If
        If (Me.onEndGetFormFromGuidDelegate Is Nothing) Then
            Me.onEndGetFormFromGuidDelegate = AddressOf Me.OnEndGetFormFromGuid
        End If
        If (Me.onGetFormFromGuidCompletedDelegate Is Nothing) Then
            Me.onGetFormFromGuidCompletedDelegate = AddressOf Me.OnGetFormFromGuidCompleted
        End If
        ' Builds the two-element array {guid, security}. Its order must stay aligned with
        ' inValues(0) and inValues(1) in OnBeginGetFormFromGuid.
        MyBase.InvokeAsync(Me.onBeginGetFormFromGuidDelegate, New Object() {guid, security}, Me.onEndGetFormFromGuidDelegate, Me.onGetFormFromGuidCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' The request type FilledFomsMultipleUser and the result type FilledFomrsMultipleUserResult
    ''' are used exactly as declared. ListAssignToMultipleUser takes and returns the same two types,
    ''' so only the remote operation invoked distinguishes the two methods.
    ''' </summary>
    Public Function AssignMultipleForms(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FilledFomsMultipleUser) As FormsCreatorServiceConnector.FormsCreatorSvc.FilledFomrsMultipleUserResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.AssignMultipleForms
        Return MyBase.Channel.AssignMultipleForms(FormsClass)
    End Function
    
    ''' <summary>
    ''' Starts the call on the channel and hands back the IAsyncResult that EndAssignMultipleForms
    ''' expects.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginAssignMultipleForms(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FilledFomsMultipleUser, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginAssignMultipleForms
        Return MyBase.Channel.BeginAssignMultipleForms(FormsClass, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndAssignMultipleForms(ByVal result As System.IAsyncResult) As FormsCreatorServiceConnector.FormsCreatorSvc.FilledFomrsMultipleUserResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndAssignMultipleForms
        Return MyBase.Channel.EndAssignMultipleForms(result)
    End Function
    
    ''' <summary>
    ''' Reads the single packed request from index 0, matching the array built in
    ''' AssignMultipleFormsAsync.
    ''' </summary>
    Private Function OnBeginAssignMultipleForms(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FilledFomsMultipleUser = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.FilledFomsMultipleUser)
        Return Me.BeginAssignMultipleForms(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Boxes the reply as the only element of the results array that the completed handler
    ''' receives.
    ''' </summary>
    Private Function OnEndAssignMultipleForms(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsCreatorServiceConnector.FormsCreatorSvc.FilledFomrsMultipleUserResult = Me.EndAssignMultipleForms(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Skips building AssignMultipleFormsCompletedEventArgs when no handler is attached. Otherwise
    ''' it passes the base arguments through field by field.
    ''' </summary>
    Private Sub OnAssignMultipleFormsCompleted(ByVal state As Object)
        If (Not (Me.AssignMultipleFormsCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent AssignMultipleFormsCompleted(Me, New FormsCreatorServiceConnector.FormsCreatorSvc.AssignMultipleFormsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Sub AssignMultipleFormsAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FilledFomsMultipleUser)
        Me.AssignMultipleFormsAsync(FormsClass, Nothing)
    End Sub
    
    ''' <summary>
    ''' Binds this operation's handlers on first use and queues the call through InvokeAsync.
    ''' Completion arrives later through AssignMultipleFormsCompleted.
    ''' </summary>
    Public Sub AssignMultipleFormsAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FilledFomsMultipleUser, ByVal userState As Object)
        If (Me.onBeginAssignMultipleFormsDelegate Is Nothing) Then
            Me.onBeginAssignMultipleFormsDelegate = AddressOf Me.OnBeginAssignMultipleForms
        End If
        If (Me.onEndAssignMultipleFormsDelegate Is Nothing) Then
            Me.onEndAssignMultipleFormsDelegate = AddressOf Me.OnEndAssignMultipleForms
        End If
        If (Me.onAssignMultipleFormsCompletedDelegate Is Nothing) Then
            Me.onAssignMultipleFormsCompletedDelegate = AddressOf Me.OnAssignMultipleFormsCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginAssignMultipleFormsDelegate, New Object() {FormsClass}, Me.onEndAssignMultipleFormsDelegate, Me.onAssignMultipleFormsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Has the same signature as AssignMultipleForms. Calling one in place of the other still
    ''' compiles, because the method name is the only thing that selects the remote operation.
    ''' </summary>
    Public Function ListAssignToMultipleUser(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FilledFomsMultipleUser) As FormsCreatorServiceConnector.FormsCreatorSvc.FilledFomrsMultipleUserResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.ListAssignToMultipleUser
        Return MyBase.Channel.ListAssignToMultipleUser(FormsClass)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginListAssignToMultipleUser(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FilledFomsMultipleUser, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginListAssignToMultipleUser
        Return MyBase.Channel.BeginListAssignToMultipleUser(FormsClass, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndListAssignToMultipleUser(ByVal result As System.IAsyncResult) As FormsCreatorServiceConnector.FormsCreatorSvc.FilledFomrsMultipleUserResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndListAssignToMultipleUser
        Return MyBase.Channel.EndListAssignToMultipleUser(result)
    End Function
    
    ''' <summary>
    ''' Like its assign counterpart, this handler expects a FilledFomsMultipleUser at index 0 of the
    ''' packed array.
    ''' </summary>
    Private Function OnBeginListAssignToMultipleUser(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FilledFomsMultipleUser = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.FilledFomsMultipleUser)
        Return Me.BeginListAssignToMultipleUser(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Collects the reply through EndListAssignToMultipleUser and wraps it as element 0.
    ''' </summary>
    Private Function OnEndListAssignToMultipleUser(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsCreatorServiceConnector.FormsCreatorSvc.FilledFomrsMultipleUserResult = Me.EndListAssignToMultipleUser(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises ListAssignToMultipleUserCompleted. Reading e.Results in a handler only makes sense
    ''' after e.Error has been found to be Nothing.
    ''' </summary>
    Private Sub OnListAssignToMultipleUserCompleted(ByVal state As Object)
        If (Not (Me.ListAssignToMultipleUserCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent ListAssignToMultipleUserCompleted(Me, New FormsCreatorServiceConnector.FormsCreatorSvc.ListAssignToMultipleUserCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Sub ListAssignToMultipleUserAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FilledFomsMultipleUser)
        Me.ListAssignToMultipleUserAsync(FormsClass, Nothing)
    End Sub
    
    ''' <summary>
    ''' Packs the request into a one-element array for InvokeAsync after binding the three handlers
    ''' once.
    ''' </summary>
    Public Sub ListAssignToMultipleUserAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FilledFomsMultipleUser, ByVal userState As Object)
        If (Me.onBeginListAssignToMultipleUserDelegate Is Nothing) Then
            Me.onBeginListAssignToMultipleUserDelegate = AddressOf Me.OnBeginListAssignToMultipleUser
        End If
        If (Me.onEndListAssignToMultipleUserDelegate Is Nothing) Then
            Me.onEndListAssignToMultipleUserDelegate = AddressOf Me.OnEndListAssignToMultipleUser
        End If
        If (Me.onListAssignToMultipleUserCompletedDelegate Is Nothing) Then
            Me.onListAssignToMultipleUserCompletedDelegate = AddressOf Me.OnListAssignToMultipleUserCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginListAssignToMultipleUserDelegate, New Object() {FormsClass}, Me.onEndListAssignToMultipleUserDelegate, Me.onListAssignToMultipleUserCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Sends an EmailAlertClass and blocks until an EmailAlertReturnClass comes back.
    ''' ListEmailAlert uses the same pair of types.
    ''' </summary>
    Public Function EmailAlertFunction(ByVal Forms As FormsCreatorServiceConnector.FormsCreatorSvc.EmailAlertClass) As FormsCreatorServiceConnector.FormsCreatorSvc.EmailAlertReturnClass Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EmailAlertFunction
        Return MyBase.Channel.EmailAlertFunction(Forms)
    End Function
    
    ''' <summary>
    ''' Begin half for the email alert operation. The IAsyncResult must go to EndEmailAlertFunction
    ''' on this client.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginEmailAlertFunction(ByVal Forms As FormsCreatorServiceConnector.FormsCreatorSvc.EmailAlertClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginEmailAlertFunction
        Return MyBase.Channel.BeginEmailAlertFunction(Forms, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndEmailAlertFunction(ByVal result As System.IAsyncResult) As FormsCreatorServiceConnector.FormsCreatorSvc.EmailAlertReturnClass Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndEmailAlertFunction
        Return MyBase.Channel.EndEmailAlertFunction(result)
    End Function
    
    ''' <summary>
    ''' The parameter here is named Forms, but the unpacking rule is unchanged: the single request
    ''' sits at index 0 of the array built in EmailAlertFunctionAsync.
    ''' </summary>
    Private Function OnBeginEmailAlertFunction(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Forms As FormsCreatorServiceConnector.FormsCreatorSvc.EmailAlertClass = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.EmailAlertClass)
        Return Me.BeginEmailAlertFunction(Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the EmailAlertReturnClass reply as element 0 for the completion arguments.
    ''' </summary>
    Private Function OnEndEmailAlertFunction(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsCreatorServiceConnector.FormsCreatorSvc.EmailAlertReturnClass = Me.EndEmailAlertFunction(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises EmailAlertFunctionCompleted only when a handler is attached. The error, cancellation
    ''' flag and user state are carried along with the reply.
    ''' </summary>
    Private Sub OnEmailAlertFunctionCompleted(ByVal state As Object)
        If (Not (Me.EmailAlertFunctionCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent EmailAlertFunctionCompleted(Me, New FormsCreatorServiceConnector.FormsCreatorSvc.EmailAlertFunctionCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Forwards with Nothing as userState to the two-argument overload.
    ''' </summary>
    Public Sub EmailAlertFunctionAsync(ByVal Forms As FormsCreatorServiceConnector.FormsCreatorSvc.EmailAlertClass)
        Me.EmailAlertFunctionAsync(Forms, Nothing)
    End Sub
    
    ''' <summary>
    ''' Binds this operation's three handlers on first use, then starts the call and returns
    ''' immediately.
    ''' </summary>
    Public Sub EmailAlertFunctionAsync(ByVal Forms As FormsCreatorServiceConnector.FormsCreatorSvc.EmailAlertClass, ByVal userState As Object)
        If (Me.onBeginEmailAlertFunctionDelegate Is Nothing) Then
            Me.onBeginEmailAlertFunctionDelegate = AddressOf Me.OnBeginEmailAlertFunction
        End If
        If (Me.onEndEmailAlertFunctionDelegate Is Nothing) Then
            Me.onEndEmailAlertFunctionDelegate = AddressOf Me.OnEndEmailAlertFunction
        End If
        If (Me.onEmailAlertFunctionCompletedDelegate Is Nothing) Then
            Me.onEmailAlertFunctionCompletedDelegate = AddressOf Me.OnEmailAlertFunctionCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginEmailAlertFunctionDelegate, New Object() {Forms}, Me.onEndEmailAlertFunctionDelegate, Me.onEmailAlertFunctionCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Same request and reply types as EmailAlertFunction, but it invokes the list operation on the
    ''' channel. It blocks until the reply arrives.
    ''' </summary>
    Public Function ListEmailAlert(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.EmailAlertClass) As FormsCreatorServiceConnector.FormsCreatorSvc.EmailAlertReturnClass Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.ListEmailAlert
        Return MyBase.Channel.ListEmailAlert(FormsClass)
    End Function
    
    ''' <summary>
    ''' Starts the list call on the channel. The returned IAsyncResult must be passed to
    ''' EndListEmailAlert.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginListEmailAlert(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.EmailAlertClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginListEmailAlert
        Return MyBase.Channel.BeginListEmailAlert(FormsClass, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndListEmailAlert(ByVal result As System.IAsyncResult) As FormsCreatorServiceConnector.FormsCreatorSvc.EmailAlertReturnClass Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndListEmailAlert
        Return MyBase.Channel.EndListEmailAlert(result)
    End Function
    
    ''' <summary>
    ''' Casts index 0 back to EmailAlertClass, the type ListEmailAlertAsync packs.
    ''' </summary>
    Private Function OnBeginListEmailAlert(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.EmailAlertClass = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.EmailAlertClass)
        Return Me.BeginListEmailAlert(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Puts the single reply into a one-element Object array for the base class.
    ''' </summary>
    Private Function OnEndListEmailAlert(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsCreatorServiceConnector.FormsCreatorSvc.EmailAlertReturnClass = Me.EndListEmailAlert(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Translates the base completion arguments into ListEmailAlertCompletedEventArgs, provided a
    ''' handler is attached.
    ''' </summary>
    Private Sub OnListEmailAlertCompleted(ByVal state As Object)
        If (Not (Me.ListEmailAlertCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent ListEmailAlertCompleted(Me, New FormsCreatorServiceConnector.FormsCreatorSvc.ListEmailAlertCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Sub ListEmailAlertAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.EmailAlertClass)
        Me.ListEmailAlertAsync(FormsClass, Nothing)
    End Sub
    
    ''' <summary>
    ''' Reuses the cached delegates after the first call. The request is the only packed argument.
    ''' </summary>
    Public Sub ListEmailAlertAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.EmailAlertClass, ByVal userState As Object)
        If (Me.onBeginListEmailAlertDelegate Is Nothing) Then
            Me.onBeginListEmailAlertDelegate = AddressOf Me.OnBeginListEmailAlert
        End If
        If (Me.onEndListEmailAlertDelegate Is Nothing) Then
            Me.onEndListEmailAlertDelegate = AddressOf Me.OnEndListEmailAlert
        End If
        If (Me.onListEmailAlertCompletedDelegate Is Nothing) Then
            Me.onListEmailAlertCompletedDelegate = AddressOf Me.OnListEmailAlertCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginListEmailAlertDelegate, New Object() {FormsClass}, Me.onEndListEmailAlertDelegate, Me.onListEmailAlertCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Takes the same FormStructureClass request as ListIntegratedForms but returns a collection of
    ''' FormGroupsResult rather than AssignFormsOnlineResult, so handlers must cast to that
    ''' collection type.
    ''' </summary>
    Public Function ListUserAssignedFormsForMobile(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass) As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormGroupsResult) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.ListUserAssignedFormsForMobile
        Return MyBase.Channel.ListUserAssignedFormsForMobile(FormsClass)
    End Function
    
    ''' <summary>
    ''' Begin half of the mobile list call. The IAsyncResult it returns must go to
    ''' EndListUserAssignedFormsForMobile.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginListUserAssignedFormsForMobile(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginListUserAssignedFormsForMobile
        Return MyBase.Channel.BeginListUserAssignedFormsForMobile(FormsClass, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndListUserAssignedFormsForMobile(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormGroupsResult) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndListUserAssignedFormsForMobile
        Return MyBase.Channel.EndListUserAssignedFormsForMobile(result)
    End Function
    
    ''' <summary>
    ''' Expects a FormStructureClass at index 0 of the array built in
    ''' ListUserAssignedFormsForMobileAsync.
    ''' </summary>
    Private Function OnBeginListUserAssignedFormsForMobile(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        Return Me.BeginListUserAssignedFormsForMobile(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' The whole FormGroupsResult collection becomes the single element of the results array,
    ''' however many groups it holds.
    ''' </summary>
    Private Function OnEndListUserAssignedFormsForMobile(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormGroupsResult) = Me.EndListUserAssignedFormsForMobile(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises ListUserAssignedFormsForMobileCompleted with the copied results, error, cancellation
    ''' flag and user state when a handler is attached.
    ''' </summary>
    Private Sub OnListUserAssignedFormsForMobileCompleted(ByVal state As Object)
        If (Not (Me.ListUserAssignedFormsForMobileCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent ListUserAssignedFormsForMobileCompleted(Me, New FormsCreatorServiceConnector.FormsCreatorSvc.ListUserAssignedFormsForMobileCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Passes Nothing as userState to the two-argument overload.
    ''' </summary>
    Public Sub ListUserAssignedFormsForMobileAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        Me.ListUserAssignedFormsForMobileAsync(FormsClass, Nothing)
    End Sub
    
    ''' <summary>
    ''' Binds this operation's begin, end and completed handlers on the first call. Every later call
    ''' through this client reuses them.
    ''' </summary>
    Public Sub ListUserAssignedFormsForMobileAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal userState As Object)
        If (Me.onBeginListUserAssignedFormsForMobileDelegate Is Nothing) Then
            Me.onBeginListUserAssignedFormsForMobileDelegate = AddressOf Me.OnBeginListUserAssignedFormsForMobile
        End If
        If (Me.onEndListUserAssignedFormsForMobileDelegate Is Nothing) Then
            Me.onEndListUserAssignedFormsForMobileDelegate = AddressOf Me.OnEndListUserAssignedFormsForMobile
        End If
        If (Me.onListUserAssignedFormsForMobileCompletedDelegate Is Nothing) Then
            Me.onListUserAssignedFormsForMobileCompletedDelegate = AddressOf Me.OnListUserAssignedFormsForMobileCompleted
        End If
        ' Starts the call with the one-element request array. The outcome is reported only through
        ' ListUserAssignedFormsForMobileCompleted, so a caller with no handler attached never sees
        ' the reply or any error.
        MyBase.InvokeAsync(Me.onBeginListUserAssignedFormsForMobileDelegate, New Object() {FormsClass}, Me.onEndListUserAssignedFormsForMobileDelegate, Me.onListUserAssignedFormsForMobileCompletedDelegate, userState)
    End Sub
    
End Class
