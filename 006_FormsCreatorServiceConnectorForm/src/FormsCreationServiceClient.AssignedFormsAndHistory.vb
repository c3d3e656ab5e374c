' Exposes the remote form-assignment, history, mobile form-structure and online-link operations to
' client code. Most operations are offered in three forms: a blocking call on the WCF channel, a
' Begin/End pair that forwards to the channel's asynchronous pattern, and an event-based Async
' method. The event-based path runs through ClientBase.InvokeAsync, which calls a private begin
' adapter that unpacks the request from an object array. When the exchange finishes, it calls an
' end adapter that wraps the reply back into an object array. Last, it calls a completed handler
' that raises a typed completed event. The adapter delegates are kept in per-operation fields,
' created on the first Async call and reused afterward. The order in which each Async method packs
' the request array must match the index its begin adapter reads.
Option Strict On
Option Explicit On



Partial Public Class FormsCreationServiceClient
    Inherits System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService)
    Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService
    
    ''' <summary>
    ''' Starts FormsData with no caller token, so the completed event args carry Nothing as
    ''' UserState. Overlapping calls made this way cannot be told apart by that token.
    ''' </summary>
    Public Overloads Sub FormsDataAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        Me.FormsDataAsync(FormsClass, Nothing)
    End Sub
    
    ''' <summary>
    ''' Returns at once without waiting for the service. The outcome arrives later through the
    ''' FormsData completed callback, and userState is handed back unchanged so a caller can match
    ''' each reply to its request.
    ''' </summary>
    Public Overloads Sub FormsDataAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal userState As Object)
        ' Each of the three delegate fields is filled only while it is still Nothing, so repeated
        ' calls reuse the same delegate instances instead of allocating new ones. A second
        ' assignment would only store an equivalent delegate.
        If (Me.onBeginFormsDataDelegate Is Nothing) Then
            Me.onBeginFormsDataDelegate = AddressOf Me.OnBeginFormsData
        End If
        If (Me.onEndFormsDataDelegate Is Nothing) Then
            Me.onEndFormsDataDelegate = AddressOf Me.OnEndFormsData
        End If
        If (Me.onFormsDataCompletedDelegate Is Nothing) Then
            Me.onFormsDataCompletedDelegate = AddressOf Me.OnFormsDataCompleted
        End If
        ' The single argument travels as a one-element object array, and the begin adapter casts
        ' index 0 back to its type. InvokeAsync runs the begin delegate, then the end delegate
        ' once the channel completes, and then the completed delegate through an AsyncOperation
        ' tied to the caller's synchronization context.
        Me.InvokeAsync(Me.onBeginFormsDataDelegate, New Object() {FormsClass}, Me.onEndFormsDataDelegate, Me.onFormsDataCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocks the calling thread until the service replies with the collection. Communication
    ''' failures and service faults are thrown from here as exceptions; they are not reported
    ''' through any completed event.
    ''' </summary>
    Public Function ListUserAssignedForms(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass) As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormGroupsResult) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.ListUserAssignedForms
        ' MyBase.Channel is the proxy that ClientBase builds for the service contract. A call
        ' through it on a client that has not been opened opens it implicitly.
        Return MyBase.Channel.ListUserAssignedForms(FormsClass)
    End Function
    
    ''' <summary>
    ''' EditorBrowsable Advanced hides this from default IntelliSense lists. The callback fires when
    ''' the channel finishes, and asyncState comes back on the returned IAsyncResult for the
    ''' callback to use.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginListUserAssignedForms(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginListUserAssignedForms
        Return MyBase.Channel.BeginListUserAssignedForms(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Must receive the IAsyncResult that BeginListUserAssignedForms returned. It completes the
    ''' exchange and either returns the collection or throws the failure that happened during the
    ''' call.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndListUserAssignedForms(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormGroupsResult) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndListUserAssignedForms
        Return MyBase.Channel.EndListUserAssignedForms(result)
    End Function
    
    ''' <summary>
    ''' Has the signature InvokeAsync requires for its begin delegate. It recovers the typed request
    ''' from the object array and routes through the public Begin method, so the event-based and
    ''' Begin/End paths share one channel call.
    ''' </summary>
    Private Function OnBeginListUserAssignedForms(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' Option Strict makes this narrowing cast explicit. If index 0 holds anything other than a
        ' FormStructureClass, InvalidCastException is thrown here; a Nothing element passes
        ' through as Nothing.
        Dim FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        Return Me.BeginListUserAssignedForms(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' InvokeAsync calls this with the IAsyncResult produced by the begin adapter. The array it
    ''' returns becomes e.Results in the completed handler.
    ''' </summary>
    Private Function OnEndListUserAssignedForms(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormGroupsResult) = Me.EndListUserAssignedForms(result)
        ' Wrapping the reply in an array lets InvokeAsync handle every operation's reply the same
        ' way, whatever its type. For example, a returned collection of three groups becomes an
        ' array of length 1 whose only element is that collection.
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Runs after the exchange ends, whether it succeeded, failed or was cancelled. The state
    ''' argument is the InvokeAsyncCompletedEventArgs that InvokeAsync built.
    ''' </summary>
    Private Sub OnListUserAssignedFormsCompleted(ByVal state As Object)
        ' ListUserAssignedFormsCompletedEvent is the hidden backing field VB creates for the event
        ' and stays Nothing while no handler is attached. The test skips building event args that
        ' nobody would receive.
        If (Not (Me.ListUserAssignedFormsCompletedEvent) Is Nothing) Then
            ' A state of any type other than InvokeAsyncCompletedEventArgs would make this cast
            ' throw InvalidCastException.
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            ' Error and Cancelled are passed along with Results, so a failed call still raises the
            ' event. Handlers need to inspect Error before relying on the reply.
            RaiseEvent ListUserAssignedFormsCompleted(Me, New FormsCreatorServiceConnector.FormsCreatorSvc.ListUserAssignedFormsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Same as calling the two-argument overload with Nothing as userState.
    ''' </summary>
    Public Overloads Sub ListUserAssignedFormsAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        Me.ListUserAssignedFormsAsync(FormsClass, Nothing)
    End Sub
    
    ''' <summary>
    ''' Fires the request in the background and reports through ListUserAssignedFormsCompleted.
    ''' Nothing is returned here, so exceptions from the exchange reach the caller only through the
    ''' event args.
    ''' </summary>
    Public Overloads Sub ListUserAssignedFormsAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal userState As Object)
        ' The delegate fields are created on first use and reused. Replacing one with a different
        ' method would redirect every later call of this operation.
        If (Me.onBeginListUserAssignedFormsDelegate Is Nothing) Then
            Me.onBeginListUserAssignedFormsDelegate = AddressOf Me.OnBeginListUserAssignedForms
        End If
        If (Me.onEndListUserAssignedFormsDelegate Is Nothing) Then
            Me.onEndListUserAssignedFormsDelegate = AddressOf Me.OnEndListUserAssignedForms
        End If
        If (Me.onListUserAssignedFormsCompletedDelegate Is Nothing) Then
            Me.onListUserAssignedFormsCompletedDelegate = AddressOf Me.OnListUserAssignedFormsCompleted
        End If
        ' The element order in this array must stay in step with the inValues(0) read in
        ' OnBeginListUserAssignedForms.
        Me.InvokeAsync(Me.onBeginListUserAssignedFormsDelegate, New Object() {FormsClass}, Me.onEndListUserAssignedFormsDelegate, Me.onListUserAssignedFormsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Unlike ListUserAssignedForms, which takes the same request type, this returns a single
    ''' FormGroupStructureResult object rather than a collection. The call blocks until the reply or
    ''' an exception arrives.
    ''' </summary>
    Public Function ListGroupsAndAssignedForms(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass) As FormsCreatorServiceConnector.FormsCreatorSvc.FormGroupStructureResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.ListGroupsAndAssignedForms
        Return MyBase.Channel.ListGroupsAndAssignedForms(FormsClass)
    End Function
    
    ''' <summary>
    ''' Raw asynchronous-pattern entry that is hidden from default IntelliSense. It must be paired
    ''' with EndListGroupsAndAssignedForms on the IAsyncResult it returns.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginListGroupsAndAssignedForms(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginListGroupsAndAssignedForms
        Return MyBase.Channel.BeginListGroupsAndAssignedForms(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Completes the call started by BeginListGroupsAndAssignedForms. It returns the structure
    ''' result or throws the failure from the exchange.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndListGroupsAndAssignedForms(ByVal result As System.IAsyncResult) As FormsCreatorServiceConnector.FormsCreatorSvc.FormGroupStructureResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndListGroupsAndAssignedForms
        Return MyBase.Channel.EndListGroupsAndAssignedForms(result)
    End Function
    
    ''' <summary>
    ''' Begin adapter for InvokeAsync. It unpacks the FormStructureClass placed at index 0 by
    ''' ListGroupsAndAssignedFormsAsync and forwards to the public Begin method.
    ''' </summary>
    Private Function OnBeginListGroupsAndAssignedForms(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        Return Me.BeginListGroupsAndAssignedForms(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' End adapter that places the single FormGroupStructureResult in a one-element array, which
    ''' the completed handler receives as e.Results.
    ''' </summary>
    Private Function OnEndListGroupsAndAssignedForms(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsCreatorServiceConnector.FormsCreatorSvc.FormGroupStructureResult = Me.EndListGroupsAndAssignedForms(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnListGroupsAndAssignedFormsCompleted(ByVal state As Object)
        ' Event args are built only when at least one handler is attached to
        ' ListGroupsAndAssignedFormsCompleted.
        If (Not (Me.ListGroupsAndAssignedFormsCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            ' Copies the reply array, error, cancellation flag and caller token into the
            ' operation's typed args, so handlers see the same outcome InvokeAsync recorded.
            RaiseEvent ListGroupsAndAssignedFormsCompleted(Me, New FormsCreatorServiceConnector.FormsCreatorSvc.ListGroupsAndAssignedFormsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Forwards with Nothing as userState.
    ''' </summary>
    Public Overloads Sub ListGroupsAndAssignedFormsAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        Me.ListGroupsAndAssignedFormsAsync(FormsClass, Nothing)
    End Sub
    
    ''' <summary>
    ''' Builds the three adapter delegates once, then hands them and the packed request to
    ''' InvokeAsync. The call returns before the service answers.
    ''' </summary>
    Public Overloads Sub ListGroupsAndAssignedFormsAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal userState As Object)
        If (Me.onBeginListGroupsAndAssignedFormsDelegate Is Nothing) Then
            Me.onBeginListGroupsAndAssignedFormsDelegate = AddressOf Me.OnBeginListGroupsAndAssignedForms
        End If
        If (Me.onEndListGroupsAndAssignedFormsDelegate Is Nothing) Then
            Me.onEndListGroupsAndAssignedFormsDelegate = AddressOf Me.OnEndListGroupsAndAssignedForms
        End If
        If (Me.onListGroupsAndAssignedFormsCompletedDelegate Is Nothing) Then
            Me.onListGroupsAndAssignedFormsCompletedDelegate = AddressOf Me.OnListGroupsAndAssignedFormsCompleted
        End If
        ' Index 0 of this array is the position OnBeginListGroupsAndAssignedForms reads.
        Me.InvokeAsync(Me.onBeginListGroupsAndAssignedFormsDelegate, New Object() {FormsClass}, Me.onEndListGroupsAndAssignedFormsDelegate, Me.onListGroupsAndAssignedFormsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Takes an AssignUserFormList instead of FormStructureClass and returns a collection of
    ''' AssignUserFormListResult. It waits on the channel until the service answers or an exception
    ''' is thrown.
    ''' </summary>
    Public Function ListuersAssignedByFormID(ByVal FormsDetails As FormsCreatorServiceConnector.FormsCreatorSvc.AssignUserFormList) As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.AssignUserFormListResult) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.ListuersAssignedByFormID
        Return MyBase.Channel.ListuersAssignedByFormID(FormsDetails)
    End Function
    
    ''' <summary>
    ''' Hidden from default IntelliSense. The callback and asyncState are passed straight to the
    ''' channel's asynchronous pattern.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginListuersAssignedByFormID(ByVal FormsDetails As FormsCreatorServiceConnector.FormsCreatorSvc.AssignUserFormList, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginListuersAssignedByFormID
        Return MyBase.Channel.BeginListuersAssignedByFormID(FormsDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Must be given the IAsyncResult from BeginListuersAssignedByFormID. Calling it ends that
    ''' exchange and yields the collection.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndListuersAssignedByFormID(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.AssignUserFormListResult) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndListuersAssignedByFormID
        Return MyBase.Channel.EndListuersAssignedByFormID(result)
    End Function
    
    ''' <summary>
    ''' Begin adapter for this operation. It differs from the form-structure adapters only in the
    ''' request type it expects.
    ''' </summary>
    Private Function OnBeginListuersAssignedByFormID(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' The array built by ListuersAssignedByFormIDAsync must hold an AssignUserFormList at
        ' index 0. A FormStructureClass there would fail this cast.
        Dim FormsDetails As FormsCreatorServiceConnector.FormsCreatorSvc.AssignUserFormList = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.AssignUserFormList)
        Return Me.BeginListuersAssignedByFormID(FormsDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the reply collection for InvokeAsync, which passes the array to the completed handler
    ''' as e.Results.
    ''' </summary>
    Private Function OnEndListuersAssignedByFormID(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.AssignUserFormListResult) = Me.EndListuersAssignedByFormID(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnListuersAssignedByFormIDCompleted(ByVal state As Object)
        ' Skips work when ListuersAssignedByFormIDCompleted has no handlers.
        If (Not (Me.ListuersAssignedByFormIDCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent ListuersAssignedByFormIDCompleted(Me, New FormsCreatorServiceConnector.FormsCreatorSvc.ListuersAssignedByFormIDCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Forwards with Nothing as userState.
    ''' </summary>
    Public Overloads Sub ListuersAssignedByFormIDAsync(ByVal FormsDetails As FormsCreatorServiceConnector.FormsCreatorSvc.AssignUserFormList)
        Me.ListuersAssignedByFormIDAsync(FormsDetails, Nothing)
    End Sub
    
    ''' <summary>
    ''' Uses its own three delegate fields, separate from the other operations, so several
    ''' operations can be in flight on this client without sharing adapters.
    ''' </summary>
    Public Overloads Sub ListuersAssignedByFormIDAsync(ByVal FormsDetails As FormsCreatorServiceConnector.FormsCreatorSvc.AssignUserFormList, ByVal userState As Object)
        If (Me.onBeginListuersAssignedByFormIDDelegate Is Nothing) Then
            Me.onBeginListuersAssignedByFormIDDelegate = AddressOf Me.OnBeginListuersAssignedByFormID
        End If
        If (Me.onEndListuersAssignedByFormIDDelegate Is Nothing) Then
            Me.onEndListuersAssignedByFormIDDelegate = AddressOf Me.OnEndListuersAssignedByFormID
        End If
        If (Me.onListuersAssignedByFormIDCompletedDelegate Is Nothing) Then
            Me.onListuersAssignedByFormIDCompletedDelegate = AddressOf Me.OnListuersAssignedByFormIDCompleted
        End If
        ' FormsDetails is packed at index 0 to match the cast in OnBeginListuersAssignedByFormID.
        Me.InvokeAsync(Me.onBeginListuersAssignedByFormIDDelegate, New Object() {FormsDetails}, Me.onEndListuersAssignedByFormIDDelegate, Me.onListuersAssignedByFormIDCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Takes the same AssignUserFormList request as ListuersAssignedByFormID but returns one
    ''' AssignDepartmentFormListResult object rather than a collection.
    ''' </summary>
    Public Function ListDepartmentsAssignedByFormID(ByVal FormsDetails As FormsCreatorServiceConnector.FormsCreatorSvc.AssignUserFormList) As FormsCreatorServiceConnector.FormsCreatorSvc.AssignDepartmentFormListResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.ListDepartmentsAssignedByFormID
        Return MyBase.Channel.ListDepartmentsAssignedByFormID(FormsDetails)
    End Function
    
    ''' <summary>
    ''' Raw asynchronous entry hidden from default IntelliSense. It must be completed with
    ''' EndListDepartmentsAssignedByFormID.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginListDepartmentsAssignedByFormID(ByVal FormsDetails As FormsCreatorServiceConnector.FormsCreatorSvc.AssignUserFormList, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginListDepartmentsAssignedByFormID
        Return MyBase.Channel.BeginListDepartmentsAssignedByFormID(FormsDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Returns the department result or throws what went wrong during the exchange begun by the
    ''' matching Begin call.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndListDepartmentsAssignedByFormID(ByVal result As System.IAsyncResult) As FormsCreatorServiceConnector.FormsCreatorSvc.AssignDepartmentFormListResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndListDepartmentsAssignedByFormID
        Return MyBase.Channel.EndListDepartmentsAssignedByFormID(result)
    End Function
    
    Private Function OnBeginListDepartmentsAssignedByFormID(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' Casts index 0 back to AssignUserFormList. This relies on
        ' ListDepartmentsAssignedByFormIDAsync packing exactly that object first.
        Dim FormsDetails As FormsCreatorServiceConnector.FormsCreatorSvc.AssignUserFormList = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.AssignUserFormList)
        Return Me.BeginListDepartmentsAssignedByFormID(FormsDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' The single result object goes into a one-element array so InvokeAsync can treat it like any
    ''' other reply.
    ''' </summary>
    Private Function OnEndListDepartmentsAssignedByFormID(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsCreatorServiceConnector.FormsCreatorSvc.AssignDepartmentFormListResult = Me.EndListDepartmentsAssignedByFormID(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnListDepartmentsAssignedByFormIDCompleted(ByVal state As Object)
        ' The backing field for ListDepartmentsAssignedByFormIDCompleted is Nothing until a
        ' handler is added. In that case nothing is raised.
        If (Not (Me.ListDepartmentsAssignedByFormIDCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent ListDepartmentsAssignedByFormIDCompleted(Me, New FormsCreatorServiceConnector.FormsCreatorSvc.ListDepartmentsAssignedByFormIDCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Forwards with Nothing as userState.
    ''' </summary>
    Public Overloads Sub ListDepartmentsAssignedByFormIDAsync(ByVal FormsDetails As FormsCreatorServiceConnector.FormsCreatorSvc.AssignUserFormList)
        Me.ListDepartmentsAssignedByFormIDAsync(FormsDetails, Nothing)
    End Sub
    
    ''' <summary>
    ''' Lazily creates the begin, end and completed delegates for this operation, then starts it
    ''' through InvokeAsync and returns immediately.
    ''' </summary>
    Public Overloads Sub ListDepartmentsAssignedByFormIDAsync(ByVal FormsDetails As FormsCreatorServiceConnector.FormsCreatorSvc.AssignUserFormList, ByVal userState As Object)
        If (Me.onBeginListDepartmentsAssignedByFormIDDelegate Is Nothing) Then
            Me.onBeginListDepartmentsAssignedByFormIDDelegate = AddressOf Me.OnBeginListDepartmentsAssignedByFormID
        End If
        If (Me.onEndListDepartmentsAssignedByFormIDDelegate Is Nothing) Then
            Me.onEndListDepartmentsAssignedByFormIDDelegate = AddressOf Me.OnEndListDepartmentsAssignedByFormID
        End If
        If (Me.onListDepartmentsAssignedByFormIDCompletedDelegate Is Nothing) Then
            Me.onListDepartmentsAssignedByFormIDCompletedDelegate = AddressOf Me.OnListDepartmentsAssignedByFormIDCompleted
        End If
        Me.InvokeAsync(Me.onBeginListDepartmentsAssignedByFormIDDelegate, New Object() {FormsDetails}, Me.onEndListDepartmentsAssignedByFormIDDelegate, Me.onListDepartmentsAssignedByFormIDCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' ShowHistory10 and ShowHistory have identical parameter and return types. A call sent to the
    ''' wrong one compiles without complaint, so the method name is the only thing that picks the
    ''' remote operation.
    ''' </summary>
    Public Function ShowHistory10(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass) As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.ShowHistory10
        Return MyBase.Channel.ShowHistory10(FormsClass)
    End Function
    
    ''' <summary>
    ''' Forwards to the channel's BeginShowHistory10. The IAsyncResult it returns is the token
    ''' EndShowHistory10 needs.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginShowHistory10(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginShowHistory10
        Return MyBase.Channel.BeginShowHistory10(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Ends the ShowHistory10 exchange and returns its FormStructureReturnClass collection, or
    ''' throws the exchange's failure.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndShowHistory10(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndShowHistory10
        Return MyBase.Channel.EndShowHistory10(result)
    End Function
    
    ''' <summary>
    ''' Begin adapter that reads the FormStructureClass packed by ShowHistory10Async.
    ''' </summary>
    Private Function OnBeginShowHistory10(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        Return Me.BeginShowHistory10(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the history collection for InvokeAsync. The completed handler receives it as
    ''' e.Results.
    ''' </summary>
    Private Function OnEndShowHistory10(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass) = Me.EndShowHistory10(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnShowHistory10Completed(ByVal state As Object)
        ' The test on the ShowHistory10Completed backing field avoids building event args when no
        ' handler is attached.
        If (Not (Me.ShowHistory10CompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent ShowHistory10Completed(Me, New FormsCreatorServiceConnector.FormsCreatorSvc.ShowHistory10CompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Forwards with Nothing as userState.
    ''' </summary>
    Public Overloads Sub ShowHistory10Async(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        Me.ShowHistory10Async(FormsClass, Nothing)
    End Sub
    
    ''' <summary>
    ''' Same lazy delegate setup as the other operations, using the ShowHistory10 fields so its
    ''' adapters stay separate from ShowHistory.
    ''' </summary>
    Public Overloads Sub ShowHistory10Async(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal userState As Object)
        If (Me.onBeginShowHistory10Delegate Is Nothing) Then
            Me.onBeginShowHistory10Delegate = AddressOf Me.OnBeginShowHistory10
        End If
        If (Me.onEndShowHistory10Delegate Is Nothing) Then
            Me.onEndShowHistory10Delegate = AddressOf Me.OnEndShowHistory10
        End If
        If (Me.onShowHistory10CompletedDelegate Is Nothing) Then
            Me.onShowHistory10CompletedDelegate = AddressOf Me.OnShowHistory10Completed
        End If
        ' The request sits at index 0 to match OnBeginShowHistory10.
        Me.InvokeAsync(Me.onBeginShowHistory10Delegate, New Object() {FormsClass}, Me.onEndShowHistory10Delegate, Me.onShowHistory10CompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking history call. It has the same signature as ShowHistory10 but goes to the
    ''' ShowHistory operation on the channel.
    ''' </summary>
    Public Function ShowHistory(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass) As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.ShowHistory
        Return MyBase.Channel.ShowHistory(FormsClass)
    End Function
    
    ''' <summary>
    ''' Hidden from default IntelliSense. The callback and asyncState pass through to the channel
    ''' unchanged.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginShowHistory(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginShowHistory
        Return MyBase.Channel.BeginShowHistory(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Must be paired with the IAsyncResult from BeginShowHistory. It returns the collection or
    ''' throws the failure.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndShowHistory(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndShowHistory
        Return MyBase.Channel.EndShowHistory(result)
    End Function
    
    ''' <summary>
    ''' Recovers the FormStructureClass that ShowHistoryAsync packed at index 0 and starts the
    ''' channel call.
    ''' </summary>
    Private Function OnBeginShowHistory(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        Return Me.BeginShowHistory(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' The reply collection is boxed into a one-element array, which becomes e.Results for the
    ''' completed handler.
    ''' </summary>
    Private Function OnEndShowHistory(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass) = Me.EndShowHistory(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnShowHistoryCompleted(ByVal state As Object)
        ' Raises ShowHistoryCompleted only when at least one handler exists, so no args object is
        ' built otherwise.
        If (Not (Me.ShowHistoryCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent ShowHistoryCompleted(Me, New FormsCreatorServiceConnector.FormsCreatorSvc.ShowHistoryCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Forwards with Nothing as userState.
    ''' </summary>
    Public Overloads Sub ShowHistoryAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        Me.ShowHistoryAsync(FormsClass, Nothing)
    End Sub
    
    ''' <summary>
    ''' Creates the ShowHistory adapter delegates on first use, then hands the packed request to
    ''' InvokeAsync and returns immediately.
    ''' </summary>
    Public Overloads Sub ShowHistoryAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal userState As Object)
        If (Me.onBeginShowHistoryDelegate Is Nothing) Then
            Me.onBeginShowHistoryDelegate = AddressOf Me.OnBeginShowHistory
        End If
        If (Me.onEndShowHistoryDelegate Is Nothing) Then
            Me.onEndShowHistoryDelegate = AddressOf Me.OnEndShowHistory
        End If
        If (Me.onShowHistoryCompletedDelegate Is Nothing) Then
            Me.onShowHistoryCompletedDelegate = AddressOf Me.OnShowHistoryCompleted
        End If
        Me.InvokeAsync(Me.onBeginShowHistoryDelegate, New Object() {FormsClass}, Me.onEndShowHistoryDelegate, Me.onShowHistoryCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' The request parameter here is named Forms, but its type and the returned
    ''' FormStructureReturnClass collection match the history calls. Only the method name selects
    ''' this remote operation.
    ''' </summary>
    Public Function FrmStrucDataSelectMobile(ByVal Forms As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass) As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.FrmStrucDataSelectMobile
        Return MyBase.Channel.FrmStrucDataSelectMobile(Forms)
    End Function
    
    ''' <summary>
    ''' Raw asynchronous entry hidden from default IntelliSense. It must be completed with
    ''' EndFrmStrucDataSelectMobile.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginFrmStrucDataSelectMobile(ByVal Forms As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginFrmStrucDataSelectMobile
        Return MyBase.Channel.BeginFrmStrucDataSelectMobile(Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Ends the exchange and yields the collection, or throws whatever failed during the call.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndFrmStrucDataSelectMobile(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndFrmStrucDataSelectMobile
        Return MyBase.Channel.EndFrmStrucDataSelectMobile(result)
    End Function
    
    ''' <summary>
    ''' Begin adapter. The local variable keeps the Forms name used by the public methods.
    ''' </summary>
    Private Function OnBeginFrmStrucDataSelectMobile(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Forms As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        Return Me.BeginFrmStrucDataSelectMobile(Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the reply so InvokeAsync can deliver it to the completed handler as e.Results.
    ''' </summary>
    Private Function OnEndFrmStrucDataSelectMobile(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass) = Me.EndFrmStrucDataSelectMobile(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnFrmStrucDataSelectMobileCompleted(ByVal state As Object)
        ' The FrmStrucDataSelectMobileCompleted backing field is Nothing until a handler is
        ' attached; in that case no event is raised.
        If (Not (Me.FrmStrucDataSelectMobileCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent FrmStrucDataSelectMobileCompleted(Me, New FormsCreatorServiceConnector.FormsCreatorSvc.FrmStrucDataSelectMobileCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Forwards with Nothing as userState.
    ''' </summary>
    Public Overloads Sub FrmStrucDataSelectMobileAsync(ByVal Forms As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        Me.FrmStrucDataSelectMobileAsync(Forms, Nothing)
    End Sub
    
    ''' <summary>
    ''' Starts the mobile form-structure request in the background. The outcome arrives through
    ''' FrmStrucDataSelectMobileCompleted together with the given userState.
    ''' </summary>
    Public Overloads Sub FrmStrucDataSelectMobileAsync(ByVal Forms As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal userState As Object)
        If (Me.onBeginFrmStrucDataSelectMobileDelegate Is Nothing) Then
            Me.onBeginFrmStrucDataSelectMobileDelegate = AddressOf Me.OnBeginFrmStrucDataSelectMobile
        End If
        If (Me.onEndFrmStrucDataSelectMobileDelegate Is Nothing) Then
            Me.onEndFrmStrucDataSelectMobileDelegate = AddressOf Me.OnEndFrmStrucDataSelectMobile
        End If
        If (Me.onFrmStrucDataSelectMobileCompletedDelegate Is Nothing) Then
            Me.onFrmStrucDataSelectMobileCompletedDelegate = AddressOf Me.OnFrmStrucDataSelectMobileCompleted
        End If
        ' Forms goes at index 0, where OnBeginFrmStrucDataSelectMobile expects it.
        Me.InvokeAsync(Me.onBeginFrmStrucDataSelectMobileDelegate, New Object() {Forms}, Me.onEndFrmStrucDataSelectMobileDelegate, Me.onFrmStrucDataSelectMobileCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' ResetOnlineLink and ListOnlineForms share the same request type and both return an
    ''' AssignFormsOnlineResult. This one blocks until the reply arrives or an exception is thrown.
    ''' </summary>
    Public Function ResetOnlineLink(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass) As FormsCreatorServiceConnector.FormsCreatorSvc.AssignFormsOnlineResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.ResetOnlineLink
        Return MyBase.Channel.ResetOnlineLink(FormsClass)
    End Function
    
    ''' <summary>
    ''' Hidden from default IntelliSense. Its IAsyncResult must later be passed to
    ''' EndResetOnlineLink.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginResetOnlineLink(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginResetOnlineLink
        Return MyBase.Channel.BeginResetOnlineLink(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Completes the reset exchange and returns the AssignFormsOnlineResult, or throws the failure.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndResetOnlineLink(ByVal result As System.IAsyncResult) As FormsCreatorServiceConnector.FormsCreatorSvc.AssignFormsOnlineResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndResetOnlineLink
        Return MyBase.Channel.EndResetOnlineLink(result)
    End Function
    
    ''' <summary>
    ''' Begin adapter that unpacks the FormStructureClass placed by ResetOnlineLinkAsync.
    ''' </summary>
    Private Function OnBeginResetOnlineLink(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        Return Me.BeginResetOnlineLink(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' The single result object becomes the only element of the array that InvokeAsync passes on.
    ''' </summary>
    Private Function OnEndResetOnlineLink(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsCreatorServiceConnector.FormsCreatorSvc.AssignFormsOnlineResult = Me.EndResetOnlineLink(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnResetOnlineLinkCompleted(ByVal state As Object)
        ' The event args are built only when ResetOnlineLinkCompleted has a handler.
        If (Not (Me.ResetOnlineLinkCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent ResetOnlineLinkCompleted(Me, New FormsCreatorServiceConnector.FormsCreatorSvc.ResetOnlineLinkCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Forwards with Nothing as userState.
    ''' </summary>
    Public Overloads Sub ResetOnlineLinkAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        Me.ResetOnlineLinkAsync(FormsClass, Nothing)
    End Sub
    
    ''' <summary>
    ''' Creates the ResetOnlineLink adapter delegates once, then starts the call and returns before
    ''' the service answers.
    ''' </summary>
    Public Overloads Sub ResetOnlineLinkAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal userState As Object)
        If (Me.onBeginResetOnlineLinkDelegate Is Nothing) Then
            Me.onBeginResetOnlineLinkDelegate = AddressOf Me.OnBeginResetOnlineLink
        End If
        If (Me.onEndResetOnlineLinkDelegate Is Nothing) Then
            Me.onEndResetOnlineLinkDelegate = AddressOf Me.OnEndResetOnlineLink
        End If
        If (Me.onResetOnlineLinkCompletedDelegate Is Nothing) Then
            Me.onResetOnlineLinkCompletedDelegate = AddressOf Me.OnResetOnlineLinkCompleted
        End If
        ' Index 0 of the packed array must match the read in OnBeginResetOnlineLink.
        Me.InvokeAsync(Me.onBeginResetOnlineLinkDelegate, New Object() {FormsClass}, Me.onEndResetOnlineLinkDelegate, Me.onResetOnlineLinkCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking call with the same shape as ResetOnlineLink. The method name alone decides which
    ''' remote operation runs.
    ''' </summary>
    Public Function ListOnlineForms(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass) As FormsCreatorServiceConnector.FormsCreatorSvc.AssignFormsOnlineResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.ListOnlineForms
        Return MyBase.Channel.ListOnlineForms(FormsClass)
    End Function
    
    ''' <summary>
    ''' Raw asynchronous entry hidden from default IntelliSense. It must be completed with
    ''' EndListOnlineForms.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginListOnlineForms(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginListOnlineForms
        Return MyBase.Channel.BeginListOnlineForms(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Returns the AssignFormsOnlineResult for the exchange started by BeginListOnlineForms, or
    ''' throws its failure.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndListOnlineForms(ByVal result As System.IAsyncResult) As FormsCreatorServiceConnector.FormsCreatorSvc.AssignFormsOnlineResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndListOnlineForms
        Return MyBase.Channel.EndListOnlineForms(result)
    End Function
    
    ''' <summary>
    ''' Begin adapter for the event-based path. It reads the request from index 0 of the array.
    ''' </summary>
    Private Function OnBeginListOnlineForms(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        Return Me.BeginListOnlineForms(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Boxes the single result so InvokeAsync can deliver it as e.Results.
    ''' </summary>
    Private Function OnEndListOnlineForms(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsCreatorServiceConnector.FormsCreatorSvc.AssignFormsOnlineResult = Me.EndListOnlineForms(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnListOnlineFormsCompleted(ByVal state As Object)
        ' The ListOnlineFormsCompleted event is raised only when a handler is attached.
        If (Not (Me.ListOnlineFormsCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            ' The error and cancellation flag are passed along with the result, so handlers learn
            ' about failures through these args rather than through an exception.
            RaiseEvent ListOnlineFormsCompleted(Me, New FormsCreatorServiceConnector.FormsCreatorSvc.ListOnlineFormsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Starts ListOnlineForms with no caller token.
    ''' </summary>
    Public Overloads Sub ListOnlineFormsAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        ' Forwards with Nothing as userState, so completed args for this call carry no way to tell
        ' it apart from other pending ListOnlineForms calls.
        Me.ListOnlineFormsAsync(FormsClass, Nothing)
    End Sub
    
End Class
