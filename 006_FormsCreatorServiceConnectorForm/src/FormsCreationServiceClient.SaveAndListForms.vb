' Wraps the remote forms-creation service contract so callers can use its operations in three
' styles. The plain method blocks and forwards straight to the WCF channel that ClientBase holds.
' The Begin/End pair lets a caller drive its own callback. The Async method raises a typed
' Completed event. On the Async path, the arguments are packed into an Object array and passed to
' ClientBase.InvokeAsync. InvokeAsync hands the array to the OnBegin helper, passes the
' IAsyncResult to the OnEnd helper, and then calls the OnCompleted helper with an
' InvokeAsyncCompletedEventArgs holding results, error, cancellation flag and user state. The
' helper delegates are bound on first use and reused afterwards.
Option Strict On
Option Explicit On



Partial Public Class FormsCreationServiceClient
    Inherits System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService)
    Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService
    
    Public Event FormTemplateStatusSaveCompleted As System.EventHandler(Of FormTemplateStatusSaveCompletedEventArgs)
    
    Public Event FormTemplateStatusRetrieveCompleted As System.EventHandler(Of FormTemplateStatusRetrieveCompletedEventArgs)
    
    Public Event ServiceActivationCompleted As System.EventHandler(Of ServiceActivationCompletedEventArgs)
    
    ''' <summary>
    ''' Blocking call that sends the form structure and the target company id, then waits for the
    ''' reply on the calling thread. Service faults and communication errors surface here as
    ''' exceptions. They are not returned in the result object.
    ''' </summary>
    Public Function SaveAsFunction(ByVal FormsDetails As FormStructureClass, ByVal newCompanyId As Integer) As FormStructureReturnClass Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.SaveAsFunction
        Return MyBase.Channel.SaveAsFunction(FormsDetails, newCompanyId)
    End Function
    
    ''' <summary>
    ''' Starts the same call without blocking. The callback runs when the reply arrives, and
    ''' asyncState is returned through IAsyncResult.AsyncState. EditorBrowsableState.Advanced keeps
    ''' it out of default IntelliSense listings, which favour the Async overloads.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginSaveAsFunction(ByVal FormsDetails As FormStructureClass, ByVal newCompanyId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginSaveAsFunction
        Return MyBase.Channel.BeginSaveAsFunction(FormsDetails, newCompanyId, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Takes the IAsyncResult returned by BeginSaveAsFunction and should be called once per Begin.
    ''' If the reply has not arrived, it blocks until it does. Any failure of the call is thrown
    ''' from here rather than from Begin.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndSaveAsFunction(ByVal result As System.IAsyncResult) As FormStructureReturnClass Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndSaveAsFunction
        Return MyBase.Channel.EndSaveAsFunction(result)
    End Function
    
    ''' <summary>
    ''' Adapter that InvokeAsync calls with the array built in SaveAsFunctionAsync. The array is
    ''' read by position: index 0 must be the form structure and index 1 the company id. Swapping
    ''' them there would make these CType casts throw InvalidCastException.
    ''' </summary>
    Private Function OnBeginSaveAsFunction(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim FormsDetails As FormStructureClass = CType(inValues(0),FormStructureClass)
        ' The company id arrives boxed as Object, so CType unboxes it back to Integer. A Nothing
        ' in this slot would unbox to 0 rather than fail.
        Dim newCompanyId As Integer = CType(inValues(1),Integer)
        Return Me.BeginSaveAsFunction(FormsDetails, newCompanyId, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the typed reply in a one-element array because InvokeAsync carries results as
    ''' Object(). OnSaveAsFunctionCompleted therefore finds the reply at index 0 of e.Results. If
    ''' EndSaveAsFunction throws, ClientBase records the exception as the completion's Error instead
    ''' of filling Results.
    ''' </summary>
    Private Function OnEndSaveAsFunction(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormStructureReturnClass = Me.EndSaveAsFunction(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Completion step that InvokeAsync posts back to the context captured when SaveAsFunctionAsync
    ''' was called. SaveAsFunctionCompletedEvent is the delegate field VB keeps behind the
    ''' SaveAsFunctionCompleted event. Checking it for Nothing skips building event args when no
    ''' handler is attached.
    ''' </summary>
    Private Sub OnSaveAsFunctionCompleted(ByVal state As Object)
        If (Not (Me.SaveAsFunctionCompletedEvent) Is Nothing) Then
            ' ClientBase passes an InvokeAsyncCompletedEventArgs as the state of the completion
            ' callback, which is what makes this downcast hold on this path.
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            ' Copies results, error, cancellation flag and user state into the typed args.
            ' Handlers should test Error before touching the result, because a failed call leaves
            ' no reply to read.
            RaiseEvent SaveAsFunctionCompleted(Me, New SaveAsFunctionCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Convenience overload that passes Nothing as user state. When several calls run at once,
    ''' their handlers cannot tell them apart by UserState.
    ''' </summary>
    Public Overloads Sub SaveAsFunctionAsync(ByVal FormsDetails As FormStructureClass, ByVal newCompanyId As Integer)
        Me.SaveAsFunctionAsync(FormsDetails, newCompanyId, CType(Nothing,Object))
    End Sub
    
    ''' <summary>
    ''' Binds the three helper delegates only when their fields are still Nothing. Later calls on
    ''' the same client then reuse the same delegate objects instead of creating new ones.
    ''' </summary>
    Public Overloads Sub SaveAsFunctionAsync(ByVal FormsDetails As FormStructureClass, ByVal newCompanyId As Integer, ByVal userState As Object)
        If (Me.onBeginSaveAsFunctionDelegate Is Nothing) Then
            Me.onBeginSaveAsFunctionDelegate = AddressOf Me.OnBeginSaveAsFunction
        End If
        If (Me.onEndSaveAsFunctionDelegate Is Nothing) Then
            Me.onEndSaveAsFunctionDelegate = AddressOf Me.OnEndSaveAsFunction
        End If
        If (Me.onSaveAsFunctionCompletedDelegate Is Nothing) Then
            Me.onSaveAsFunctionCompletedDelegate = AddressOf Me.OnSaveAsFunctionCompleted
        End If
        ' The Object array must keep the order that OnBeginSaveAsFunction reads: form structure
        ' first, company id second. InvokeAsync returns at once, and the reply or error comes back
        ' only through OnSaveAsFunctionCompleted.
        MyBase.InvokeAsync(Me.onBeginSaveAsFunctionDelegate, New Object() {FormsDetails, newCompanyId}, Me.onEndSaveAsFunctionDelegate, Me.onSaveAsFunctionCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking forward like SaveAsFunction, but only the form structure is sent; no company id
    ''' goes with it. The reply is the same FormStructureReturnClass type.
    ''' </summary>
    Public Function FormsFunctions(ByVal FormsDetails As FormStructureClass) As FormStructureReturnClass Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.FormsFunctions
        Return MyBase.Channel.FormsFunctions(FormsDetails)
    End Function
    
    ''' <summary>
    ''' Non-blocking start of FormsFunctions. The callback and state behave as in
    ''' BeginSaveAsFunction, and the IAsyncResult must later be handed to EndFormsFunctions.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginFormsFunctions(ByVal FormsDetails As FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginFormsFunctions
        Return MyBase.Channel.BeginFormsFunctions(FormsDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Completes a FormsFunctions call started by BeginFormsFunctions. It blocks if the reply is
    ''' still pending and rethrows any failure of the call.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndFormsFunctions(ByVal result As System.IAsyncResult) As FormStructureReturnClass Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndFormsFunctions
        Return MyBase.Channel.EndFormsFunctions(result)
    End Function
    
    ''' <summary>
    ''' Reads the single argument that FormsFunctionsAsync packs at index 0. Any other layout would
    ''' make the cast fail.
    ''' </summary>
    Private Function OnBeginFormsFunctions(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim FormsDetails As FormStructureClass = CType(inValues(0),FormStructureClass)
        Return Me.BeginFormsFunctions(FormsDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Boxes the reply into a one-element array. OnFormsFunctionsCompleted then finds it as the
    ''' first entry of e.Results.
    ''' </summary>
    Private Function OnEndFormsFunctions(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormStructureReturnClass = Me.EndFormsFunctions(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Builds and raises FormsFunctionsCompleted only when a handler is attached, using the event's
    ''' VB delegate field as the test.
    ''' </summary>
    Private Sub OnFormsFunctionsCompleted(ByVal state As Object)
        If (Not (Me.FormsFunctionsCompletedEvent) Is Nothing) Then
            ' The state object is the InvokeAsyncCompletedEventArgs that ClientBase supplies to
            ' the completion callback.
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            ' Error, Cancelled and UserState travel unchanged into the typed args, so handlers see
            ' the same values ClientBase recorded.
            RaiseEvent FormsFunctionsCompleted(Me, New FormsFunctionsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Forwards with Nothing as user state. Handlers then have no per-call tag to match a result to
    ''' its request.
    ''' </summary>
    Public Overloads Sub FormsFunctionsAsync(ByVal FormsDetails As FormStructureClass)
        Me.FormsFunctionsAsync(FormsDetails, CType(Nothing,Object))
    End Sub
    
    ''' <summary>
    ''' Binds the helper delegates on first use and reuses them on every later FormsFunctionsAsync
    ''' call on this instance.
    ''' </summary>
    Public Overloads Sub FormsFunctionsAsync(ByVal FormsDetails As FormStructureClass, ByVal userState As Object)
        If (Me.onBeginFormsFunctionsDelegate Is Nothing) Then
            Me.onBeginFormsFunctionsDelegate = AddressOf Me.OnBeginFormsFunctions
        End If
        If (Me.onEndFormsFunctionsDelegate Is Nothing) Then
            Me.onEndFormsFunctionsDelegate = AddressOf Me.OnEndFormsFunctions
        End If
        If (Me.onFormsFunctionsCompletedDelegate Is Nothing) Then
            Me.onFormsFunctionsCompletedDelegate = AddressOf Me.OnFormsFunctionsCompleted
        End If
        ' Packs the form structure as a one-element array for OnBeginFormsFunctions. The result is
        ' delivered only through the FormsFunctionsCompleted event.
        MyBase.InvokeAsync(Me.onBeginFormsFunctionsDelegate, New Object() {FormsDetails}, Me.onEndFormsFunctionsDelegate, Me.onFormsFunctionsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Returns the deserialized reply as an ObservableCollection, so it can be bound directly to UI
    ''' that listens for collection changes. An empty reply gives a collection with no items.
    ''' </summary>
    Public Function ListFormsFunctions(ByVal FormsDetails As AssignFormList) As System.Collections.ObjectModel.ObservableCollection(Of AssignFormListResult) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.ListFormsFunctions
        Return MyBase.Channel.ListFormsFunctions(FormsDetails)
    End Function
    
    ''' <summary>
    ''' Non-blocking start of ListFormsFunctions, paired with EndListFormsFunctions.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginListFormsFunctions(ByVal FormsDetails As AssignFormList, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginListFormsFunctions
        Return MyBase.Channel.BeginListFormsFunctions(FormsDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Completes the call started by BeginListFormsFunctions. It blocks until the reply arrives and
    ''' rethrows any error.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndListFormsFunctions(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of AssignFormListResult) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndListFormsFunctions
        Return MyBase.Channel.EndListFormsFunctions(result)
    End Function
    
    ''' <summary>
    ''' Unpacks the AssignFormList request from index 0 of the array built in
    ''' ListFormsFunctionsAsync.
    ''' </summary>
    Private Function OnBeginListFormsFunctions(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim FormsDetails As AssignFormList = CType(inValues(0),AssignFormList)
        Return Me.BeginListFormsFunctions(FormsDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Stores the whole collection as the single Results entry. The collection is not spread into
    ''' separate array slots.
    ''' </summary>
    Private Function OnEndListFormsFunctions(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of AssignFormListResult) = Me.EndListFormsFunctions(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises ListFormsFunctionsCompleted only when a handler is attached. The typed args are built
    ''' from the ClientBase completion state.
    ''' </summary>
    Private Sub OnListFormsFunctionsCompleted(ByVal state As Object)
        If (Not (Me.ListFormsFunctionsCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent ListFormsFunctionsCompleted(Me, New ListFormsFunctionsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Overload that leaves user state as Nothing.
    ''' </summary>
    Public Overloads Sub ListFormsFunctionsAsync(ByVal FormsDetails As AssignFormList)
        Me.ListFormsFunctionsAsync(FormsDetails, CType(Nothing,Object))
    End Sub
    
    ''' <summary>
    ''' Reuses the helper delegates after the first call. Each check only assigns when its field is
    ''' still Nothing.
    ''' </summary>
    Public Overloads Sub ListFormsFunctionsAsync(ByVal FormsDetails As AssignFormList, ByVal userState As Object)
        If (Me.onBeginListFormsFunctionsDelegate Is Nothing) Then
            Me.onBeginListFormsFunctionsDelegate = AddressOf Me.OnBeginListFormsFunctions
        End If
        If (Me.onEndListFormsFunctionsDelegate Is Nothing) Then
            Me.onEndListFormsFunctionsDelegate = AddressOf Me.OnEndListFormsFunctions
        End If
        If (Me.onListFormsFunctionsCompletedDelegate Is Nothing) Then
            Me.onListFormsFunctionsCompletedDelegate = AddressOf Me.OnListFormsFunctionsCompleted
        End If
        ' Sends the request as a one-element array. Completion comes back through
        ' OnListFormsFunctionsCompleted on the context captured at this call.
        MyBase.InvokeAsync(Me.onBeginListFormsFunctionsDelegate, New Object() {FormsDetails}, Me.onEndListFormsFunctionsDelegate, Me.onListFormsFunctionsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Sends an AssignUserFormList request and blocks until the service returns a collection of
    ''' AssignUserFormListResult entries.
    ''' </summary>
    Public Function ListuersByFormID(ByVal FormsDetails As AssignUserFormList) As System.Collections.ObjectModel.ObservableCollection(Of AssignUserFormListResult) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.ListuersByFormID
        Return MyBase.Channel.ListuersByFormID(FormsDetails)
    End Function
    
    ''' <summary>
    ''' Non-blocking start of ListuersByFormID, paired with EndListuersByFormID.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginListuersByFormID(ByVal FormsDetails As AssignUserFormList, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginListuersByFormID
        Return MyBase.Channel.BeginListuersByFormID(FormsDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Completes a ListuersByFormID call. It blocks while the reply is pending and rethrows any
    ''' failure.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndListuersByFormID(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of AssignUserFormListResult) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndListuersByFormID
        Return MyBase.Channel.EndListuersByFormID(result)
    End Function
    
    ''' <summary>
    ''' Reads the AssignUserFormList request from index 0, matching the layout used in
    ''' ListuersByFormIDAsync.
    ''' </summary>
    Private Function OnBeginListuersByFormID(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim FormsDetails As AssignUserFormList = CType(inValues(0),AssignUserFormList)
        Return Me.BeginListuersByFormID(FormsDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Places the returned collection at index 0 of the results array that InvokeAsync carries.
    ''' </summary>
    Private Function OnEndListuersByFormID(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of AssignUserFormListResult) = Me.EndListuersByFormID(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Builds the typed args and raises ListuersByFormIDCompleted only when a handler is attached.
    ''' </summary>
    Private Sub OnListuersByFormIDCompleted(ByVal state As Object)
        If (Not (Me.ListuersByFormIDCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent ListuersByFormIDCompleted(Me, New ListuersByFormIDCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Overload without user state; it passes Nothing through.
    ''' </summary>
    Public Overloads Sub ListuersByFormIDAsync(ByVal FormsDetails As AssignUserFormList)
        Me.ListuersByFormIDAsync(FormsDetails, CType(Nothing,Object))
    End Sub
    
    ''' <summary>
    ''' Binds the helper delegates once and reuses them for later calls on this client.
    ''' </summary>
    Public Overloads Sub ListuersByFormIDAsync(ByVal FormsDetails As AssignUserFormList, ByVal userState As Object)
        If (Me.onBeginListuersByFormIDDelegate Is Nothing) Then
            Me.onBeginListuersByFormIDDelegate = AddressOf Me.OnBeginListuersByFormID
        End If
        If (Me.onEndListuersByFormIDDelegate Is Nothing) Then
            Me.onEndListuersByFormIDDelegate = AddressOf Me.OnEndListuersByFormID
        End If
        If (Me.onListuersByFormIDCompletedDelegate Is Nothing) Then
            Me.onListuersByFormIDCompletedDelegate = AddressOf Me.OnListuersByFormIDCompleted
        End If
        ' Hands the single request to InvokeAsync and returns immediately. The result arrives
        ' through the ListuersByFormIDCompleted event.
        MyBase.InvokeAsync(Me.onBeginListuersByFormIDDelegate, New Object() {FormsDetails}, Me.onEndListuersByFormIDDelegate, Me.onListuersByFormIDCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Unlike the list operations here, this returns a single AssignDepartmentFormListResult rather
    ''' than a collection. It blocks until the service replies.
    ''' </summary>
    Public Function UpdateDepartmentsByFormId(ByVal FormsDetails As AssignDepartmentFormList) As AssignDepartmentFormListResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.UpdateDepartmentsByFormId
        Return MyBase.Channel.UpdateDepartmentsByFormId(FormsDetails)
    End Function
    
    ''' <summary>
    ''' Non-blocking start of UpdateDepartmentsByFormId, paired with EndUpdateDepartmentsByFormId.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginUpdateDepartmentsByFormId(ByVal FormsDetails As AssignDepartmentFormList, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginUpdateDepartmentsByFormId
        Return MyBase.Channel.BeginUpdateDepartmentsByFormId(FormsDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Completes the update started by BeginUpdateDepartmentsByFormId. It blocks if needed and
    ''' rethrows any failure of the call.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndUpdateDepartmentsByFormId(ByVal result As System.IAsyncResult) As AssignDepartmentFormListResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndUpdateDepartmentsByFormId
        Return MyBase.Channel.EndUpdateDepartmentsByFormId(result)
    End Function
    
    ''' <summary>
    ''' Unpacks the AssignDepartmentFormList request from index 0 of the array built in
    ''' UpdateDepartmentsByFormIdAsync.
    ''' </summary>
    Private Function OnBeginUpdateDepartmentsByFormId(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim FormsDetails As AssignDepartmentFormList = CType(inValues(0),AssignDepartmentFormList)
        Return Me.BeginUpdateDepartmentsByFormId(FormsDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the single result object in a one-element array for InvokeAsync.
    ''' </summary>
    Private Function OnEndUpdateDepartmentsByFormId(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As AssignDepartmentFormListResult = Me.EndUpdateDepartmentsByFormId(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises UpdateDepartmentsByFormIdCompleted only when a handler is attached. It is skipped
    ''' entirely otherwise.
    ''' </summary>
    Private Sub OnUpdateDepartmentsByFormIdCompleted(ByVal state As Object)
        If (Not (Me.UpdateDepartmentsByFormIdCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent UpdateDepartmentsByFormIdCompleted(Me, New UpdateDepartmentsByFormIdCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Overload that passes Nothing as user state.
    ''' </summary>
    Public Overloads Sub UpdateDepartmentsByFormIdAsync(ByVal FormsDetails As AssignDepartmentFormList)
        Me.UpdateDepartmentsByFormIdAsync(FormsDetails, CType(Nothing,Object))
    End Sub
    
    ''' <summary>
    ''' Binds the helper delegates on the first call and keeps them for reuse.
    ''' </summary>
    Public Overloads Sub UpdateDepartmentsByFormIdAsync(ByVal FormsDetails As AssignDepartmentFormList, ByVal userState As Object)
        If (Me.onBeginUpdateDepartmentsByFormIdDelegate Is Nothing) Then
            Me.onBeginUpdateDepartmentsByFormIdDelegate = AddressOf Me.OnBeginUpdateDepartmentsByFormId
        End If
        If (Me.onEndUpdateDepartmentsByFormIdDelegate Is Nothing) Then
            Me.onEndUpdateDepartmentsByFormIdDelegate = AddressOf Me.OnEndUpdateDepartmentsByFormId
        End If
        If (Me.onUpdateDepartmentsByFormIdCompletedDelegate Is Nothing) Then
            Me.onUpdateDepartmentsByFormIdCompletedDelegate = AddressOf Me.OnUpdateDepartmentsByFormIdCompleted
        End If
        ' Starts the update through InvokeAsync. Success or failure is reported only through the
        ' completion event.
        MyBase.InvokeAsync(Me.onBeginUpdateDepartmentsByFormIdDelegate, New Object() {FormsDetails}, Me.onEndUpdateDepartmentsByFormIdDelegate, Me.onUpdateDepartmentsByFormIdCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Takes the same FormStructureClass request type as SaveAsFunction and FormsFunctions, but
    ''' blocks for a collection of FormGroupsResult instead of a single result.
    ''' </summary>
    Public Function FormsGroupListGetbyCompanyId(ByVal FormsClass As FormStructureClass) As System.Collections.ObjectModel.ObservableCollection(Of FormGroupsResult) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.FormsGroupListGetbyCompanyId
        Return MyBase.Channel.FormsGroupListGetbyCompanyId(FormsClass)
    End Function
    
    ''' <summary>
    ''' Non-blocking start of FormsGroupListGetbyCompanyId, paired with
    ''' EndFormsGroupListGetbyCompanyId.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginFormsGroupListGetbyCompanyId(ByVal FormsClass As FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginFormsGroupListGetbyCompanyId
        Return MyBase.Channel.BeginFormsGroupListGetbyCompanyId(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Completes the call, blocking until the reply is in and rethrowing any error.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndFormsGroupListGetbyCompanyId(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormGroupsResult) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndFormsGroupListGetbyCompanyId
        Return MyBase.Channel.EndFormsGroupListGetbyCompanyId(result)
    End Function
    
    ''' <summary>
    ''' Reads the FormStructureClass request from index 0, as packed by
    ''' FormsGroupListGetbyCompanyIdAsync.
    ''' </summary>
    Private Function OnBeginFormsGroupListGetbyCompanyId(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim FormsClass As FormStructureClass = CType(inValues(0),FormStructureClass)
        Return Me.BeginFormsGroupListGetbyCompanyId(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Places the FormGroupsResult collection as the single Results entry.
    ''' </summary>
    Private Function OnEndFormsGroupListGetbyCompanyId(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of FormGroupsResult) = Me.EndFormsGroupListGetbyCompanyId(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Builds typed args from the ClientBase state and raises FormsGroupListGetbyCompanyIdCompleted
    ''' only when a handler is attached.
    ''' </summary>
    Private Sub OnFormsGroupListGetbyCompanyIdCompleted(ByVal state As Object)
        If (Not (Me.FormsGroupListGetbyCompanyIdCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent FormsGroupListGetbyCompanyIdCompleted(Me, New FormsGroupListGetbyCompanyIdCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Overload with no user state.
    ''' </summary>
    Public Overloads Sub FormsGroupListGetbyCompanyIdAsync(ByVal FormsClass As FormStructureClass)
        Me.FormsGroupListGetbyCompanyIdAsync(FormsClass, CType(Nothing,Object))
    End Sub
    
    ''' <summary>
    ''' Binds the helper delegates once per instance and reuses them afterwards.
    ''' </summary>
    Public Overloads Sub FormsGroupListGetbyCompanyIdAsync(ByVal FormsClass As FormStructureClass, ByVal userState As Object)
        If (Me.onBeginFormsGroupListGetbyCompanyIdDelegate Is Nothing) Then
            Me.onBeginFormsGroupListGetbyCompanyIdDelegate = AddressOf Me.OnBeginFormsGroupListGetbyCompanyId
        End If
        If (Me.onEndFormsGroupListGetbyCompanyIdDelegate Is Nothing) Then
            Me.onEndFormsGroupListGetbyCompanyIdDelegate = AddressOf Me.OnEndFormsGroupListGetbyCompanyId
        End If
        If (Me.onFormsGroupListGetbyCompanyIdCompletedDelegate Is Nothing) Then
            Me.onFormsGroupListGetbyCompanyIdCompletedDelegate = AddressOf Me.OnFormsGroupListGetbyCompanyIdCompleted
        End If
        ' Queues the call through InvokeAsync. The collection reaches callers only via
        ' FormsGroupListGetbyCompanyIdCompleted.
        MyBase.InvokeAsync(Me.onBeginFormsGroupListGetbyCompanyIdDelegate, New Object() {FormsClass}, Me.onEndFormsGroupListGetbyCompanyIdDelegate, Me.onFormsGroupListGetbyCompanyIdCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking call that returns a collection of FormStructureReturnClass, the same element type
    ''' SaveAsFunction returns singly.
    ''' </summary>
    Public Function ListFormsByCompanyID(ByVal FormsClass As FormStructureClass) As System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.ListFormsByCompanyID
        Return MyBase.Channel.ListFormsByCompanyID(FormsClass)
    End Function
    
    ''' <summary>
    ''' Non-blocking start of ListFormsByCompanyID, paired with EndListFormsByCompanyID.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginListFormsByCompanyID(ByVal FormsClass As FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginListFormsByCompanyID
        Return MyBase.Channel.BeginListFormsByCompanyID(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Completes ListFormsByCompanyID. It blocks while pending and rethrows any failure.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndListFormsByCompanyID(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndListFormsByCompanyID
        Return MyBase.Channel.EndListFormsByCompanyID(result)
    End Function
    
    ''' <summary>
    ''' Unpacks the request from index 0 of the array built in ListFormsByCompanyIDAsync.
    ''' </summary>
    Private Function OnBeginListFormsByCompanyID(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim FormsClass As FormStructureClass = CType(inValues(0),FormStructureClass)
        Return Me.BeginListFormsByCompanyID(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Stores the returned collection at index 0 of the Object array carried by InvokeAsync.
    ''' </summary>
    Private Function OnEndListFormsByCompanyID(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass) = Me.EndListFormsByCompanyID(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises ListFormsByCompanyIDCompleted only when a handler is attached, using typed args built
    ''' from the completion state.
    ''' </summary>
    Private Sub OnListFormsByCompanyIDCompleted(ByVal state As Object)
        If (Not (Me.ListFormsByCompanyIDCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent ListFormsByCompanyIDCompleted(Me, New ListFormsByCompanyIDCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Overload that sends Nothing as user state.
    ''' </summary>
    Public Overloads Sub ListFormsByCompanyIDAsync(ByVal FormsClass As FormStructureClass)
        Me.ListFormsByCompanyIDAsync(FormsClass, CType(Nothing,Object))
    End Sub
    
    ''' <summary>
    ''' Binds the helper delegates on the first call and reuses them for later calls.
    ''' </summary>
    Public Overloads Sub ListFormsByCompanyIDAsync(ByVal FormsClass As FormStructureClass, ByVal userState As Object)
        If (Me.onBeginListFormsByCompanyIDDelegate Is Nothing) Then
            Me.onBeginListFormsByCompanyIDDelegate = AddressOf Me.OnBeginListFormsByCompanyID
        End If
        If (Me.onEndListFormsByCompanyIDDelegate Is Nothing) Then
            Me.onEndListFormsByCompanyIDDelegate = AddressOf Me.OnEndListFormsByCompanyID
        End If
        If (Me.onListFormsByCompanyIDCompletedDelegate Is Nothing) Then
            Me.onListFormsByCompanyIDCompletedDelegate = AddressOf Me.OnListFormsByCompanyIDCompleted
        End If
        ' Queues the call through InvokeAsync. The result and any error come back only through the
        ' completion event.
        MyBase.InvokeAsync(Me.onBeginListFormsByCompanyIDDelegate, New Object() {FormsClass}, Me.onEndListFormsByCompanyIDDelegate, Me.onListFormsByCompanyIDCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Shares its request and reply types with ListFormsByCompanyID. The two differ only in which
    ''' service operation the channel invokes, so swapping one call for the other still compiles.
    ''' </summary>
    Public Function FormsData(ByVal FormsClass As FormStructureClass) As System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.FormsData
        Return MyBase.Channel.FormsData(FormsClass)
    End Function
    
    ''' <summary>
    ''' Non-blocking start of FormsData, paired with EndFormsData.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginFormsData(ByVal FormsClass As FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginFormsData
        Return MyBase.Channel.BeginFormsData(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Completes a FormsData call. It blocks until the reply arrives and rethrows any failure.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndFormsData(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndFormsData
        Return MyBase.Channel.EndFormsData(result)
    End Function
    
    ''' <summary>
    ''' InvokeAsync adapter that reads the FormStructureClass request from index 0 of its argument
    ''' array.
    ''' </summary>
    Private Function OnBeginFormsData(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim FormsClass As FormStructureClass = CType(inValues(0),FormStructureClass)
        Return Me.BeginFormsData(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the returned collection in a one-element array. OnFormsDataCompleted then finds it at
    ''' index 0 of e.Results.
    ''' </summary>
    Private Function OnEndFormsData(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass) = Me.EndFormsData(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Same completion shape as the other helpers here: the typed args are built from the
    ''' ClientBase state only when FormsDataCompleted has a handler.
    ''' </summary>
    Private Sub OnFormsDataCompleted(ByVal state As Object)
        If (Not (Me.FormsDataCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent FormsDataCompleted(Me, New FormsDataCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
End Class
