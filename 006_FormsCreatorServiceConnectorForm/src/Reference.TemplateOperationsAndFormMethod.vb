' Client-side proxy operations for a WCF form service: each public operation forwards to the
' Channel of the ClientBase base class and is offered three ways, as a blocking call, as a
' Begin/End pair on the IAsyncResult pattern, and as an event-based XxxAsync method. The event
' path runs through four members per operation. XxxAsync caches three delegates and hands them
' with an argument array to InvokeAsync. OnBeginXxx unpacks the array and calls BeginXxx, OnEndXxx
' calls EndXxx and boxes the return value into a one-element array, and OnXxxCompleted wraps the
' base class's completion arguments in typed EventArgs and raises XxxCompleted. The enum
' FormMethodForm is a data contract whose members are exchanged by name.
Option Strict On
Option Explicit On



Partial Public Class FormsCreationServiceClient
    Inherits System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService)
    Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService
    
    ''' <summary>
    ''' Completion callback for the DisplayFlatTableForms event path. InvokeAsync runs it after the
    ''' End delegate finishes. The state argument is the base class's InvokeAsyncCompletedEventArgs,
    ''' which holds Results, Error, Cancelled and the userState that was given to
    ''' DisplayFlatTableFormsAsync.
    ''' </summary>
    Private Sub OnDisplayFlatTableFormsCompleted(ByVal state As Object)
        ' DisplayFlatTableFormsCompletedEvent is the hidden backing delegate that VB creates for
        ' the event. Testing it first avoids building EventArgs when nobody listens; in that case
        ' the outcome of the call, including any error, is dropped.
        If (Not (Me.DisplayFlatTableFormsCompletedEvent) Is Nothing) Then
            ' The cast is written out because Option Strict On forbids implicit narrowing from
            ' Object. It succeeds because InvokeAsync passes its own completion args as the
            ' callback state.
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            ' Results, Error, Cancelled and UserState are copied across unchanged, so a handler
            ' must check Error and Cancelled before trusting the result carried in the typed args.
            RaiseEvent DisplayFlatTableFormsCompleted(Me, New DisplayFlatTableFormsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Overload without user state. It passes Nothing, so handlers see UserState = Nothing and
    ''' cannot use it to tell overlapping calls apart.
    ''' </summary>
    Public Sub DisplayFlatTableFormsAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        Me.DisplayFlatTableFormsAsync(FormsClass, Nothing)
    End Sub
    
    ''' <summary>
    ''' Returns at once and reports later through DisplayFlatTableFormsCompleted. userState is not
    ''' sent to the service; it comes back untouched in the completed args, so callers can match
    ''' replies to requests.
    ''' </summary>
    Public Sub DisplayFlatTableFormsAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal userState As Object)
        ' The three delegates are created lazily on the first call and kept in fields, so every
        ' later call on this client instance reuses the same delegate objects.
        If (Me.onBeginDisplayFlatTableFormsDelegate Is Nothing) Then
            Me.onBeginDisplayFlatTableFormsDelegate = AddressOf Me.OnBeginDisplayFlatTableForms
        End If
        If (Me.onEndDisplayFlatTableFormsDelegate Is Nothing) Then
            Me.onEndDisplayFlatTableFormsDelegate = AddressOf Me.OnEndDisplayFlatTableForms
        End If
        If (Me.onDisplayFlatTableFormsCompletedDelegate Is Nothing) Then
            Me.onDisplayFlatTableFormsCompletedDelegate = AddressOf Me.OnDisplayFlatTableFormsCompleted
        End If
        ' InvokeAsync calls the Begin delegate with the argument array, calls the End delegate
        ' once the channel completes, then posts the completed delegate on the synchronization
        ' context that was current here. The single-element array must match the index the Begin
        ' delegate reads back.
        MyBase.InvokeAsync(Me.onBeginDisplayFlatTableFormsDelegate, New Object() {FormsClass}, Me.onEndDisplayFlatTableFormsDelegate, Me.onDisplayFlatTableFormsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking call: the calling thread waits on the channel until the reply arrives, or until the
    ''' binding's timeout or a fault raises an exception. No Completed event is raised on this path.
    ''' </summary>
    Public Function ListDraftFormsByCompanyID(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass) As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.ListDraftFormsByCompanyID
        Return MyBase.Channel.ListDraftFormsByCompanyID(FormsClass)
    End Function
    
    ''' <summary>
    ''' EditorBrowsableState.Advanced only hides this method from editor completion lists unless
    ''' advanced members are shown; it stays public and callable.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginListDraftFormsByCompanyID(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginListDraftFormsByCompanyID
        ' Starts the service call and returns at once. The callback fires when the reply is in,
        ' and asyncState rides along on the IAsyncResult. Each Begin needs one matching
        ' EndListDraftFormsByCompanyID on the same IAsyncResult to collect the result or the
        ' error.
        Return MyBase.Channel.BeginListDraftFormsByCompanyID(FormsClass, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndListDraftFormsByCompanyID(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass) Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndListDraftFormsByCompanyID
        ' Blocks if the call is still running, then returns the deserialized collection or
        ' rethrows whatever fault or communication error ended the call.
        Return MyBase.Channel.EndListDraftFormsByCompanyID(result)
    End Function
    
    ''' <summary>
    ''' Begin delegate handed to InvokeAsync. It turns the untyped argument array back into the
    ''' typed request and returns the channel's IAsyncResult, which InvokeAsync uses to know when to
    ''' run the End delegate.
    ''' </summary>
    Private Function OnBeginListDraftFormsByCompanyID(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' inValues(0) is the FormsClass that ListDraftFormsByCompanyIDAsync packed as New Object()
        ' {FormsClass}. Index and type must stay in step with that array, or CType throws
        ' InvalidCastException. A Nothing element passes through as Nothing.
        Dim FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        Return Me.BeginListDraftFormsByCompanyID(FormsClass, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' End delegate: finishes the channel call and wraps the reply in the Object() that InvokeAsync
    ''' later exposes as Results.
    ''' </summary>
    Private Function OnEndListDraftFormsByCompanyID(ByVal result As System.IAsyncResult) As Object()
        ' If EndListDraftFormsByCompanyID throws, no array is returned, and InvokeAsync carries
        ' the exception in the completed args' Error instead.
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass) = Me.EndListDraftFormsByCompanyID(result)
        ' Example: a reply holding three drafts gives an array of length 1 whose element 0 is the
        ' three-item collection, not an array of three elements.
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Final step of ListDraftFormsByCompanyIDAsync. It converts the base class's completion args
    ''' into ListDraftFormsByCompanyIDCompletedEventArgs and raises the event on the context
    ''' captured when the call began.
    ''' </summary>
    Private Sub OnListDraftFormsByCompanyIDCompleted(ByVal state As Object)
        ' With no subscribers this does nothing, so the result of an unobserved call is discarded
        ' silently.
        If (Not (Me.ListDraftFormsByCompanyIDCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            ' e.Results is the array from OnEndListDraftFormsByCompanyID, or Nothing when the End
            ' call failed and Error is set instead.
            RaiseEvent ListDraftFormsByCompanyIDCompleted(Me, New ListDraftFormsByCompanyIDCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Convenience overload; userState becomes Nothing.
    ''' </summary>
    Public Sub ListDraftFormsByCompanyIDAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        Me.ListDraftFormsByCompanyIDAsync(FormsClass, Nothing)
    End Sub
    
    ''' <summary>
    ''' Example: ListDraftFormsByCompanyIDAsync(fc, 7) sends fc as inValues(0). The later
    ''' ListDraftFormsByCompanyIDCompleted handler then sees UserState = 7, with the returned
    ''' collection in the typed result, or Error set if the call failed.
    ''' </summary>
    Public Sub ListDraftFormsByCompanyIDAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal userState As Object)
        If (Me.onBeginListDraftFormsByCompanyIDDelegate Is Nothing) Then
            Me.onBeginListDraftFormsByCompanyIDDelegate = AddressOf Me.OnBeginListDraftFormsByCompanyID
        End If
        If (Me.onEndListDraftFormsByCompanyIDDelegate Is Nothing) Then
            Me.onEndListDraftFormsByCompanyIDDelegate = AddressOf Me.OnEndListDraftFormsByCompanyID
        End If
        If (Me.onListDraftFormsByCompanyIDCompletedDelegate Is Nothing) Then
            Me.onListDraftFormsByCompanyIDCompletedDelegate = AddressOf Me.OnListDraftFormsByCompanyIDCompleted
        End If
        ' The argument order fixes the call sequence: the Begin delegate runs first, the End
        ' delegate only after the channel signals completion, and the completed delegate last.
        MyBase.InvokeAsync(Me.onBeginListDraftFormsByCompanyIDDelegate, New Object() {FormsClass}, Me.onEndListDraftFormsByCompanyIDDelegate, Me.onListDraftFormsByCompanyIDCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Unlike the draft listing, this returns a single FormGroupStructureResult object rather than
    ''' a collection. The calling thread blocks until the reply or an exception.
    ''' </summary>
    Public Function ListGroupsAndAssignedFormsWithEmailTemplates(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass) As FormsCreatorServiceConnector.FormsCreatorSvc.FormGroupStructureResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.ListGroupsAndAssignedFormsWithEmailTemplates
        Return MyBase.Channel.ListGroupsAndAssignedFormsWithEmailTemplates(FormsClass)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginListGroupsAndAssignedFormsWithEmailTemplates(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginListGroupsAndAssignedFormsWithEmailTemplates
        ' Same Begin/End contract as the other operations, with FormGroupStructureResult as the
        ' type handed back by the matching End call.
        Return MyBase.Channel.BeginListGroupsAndAssignedFormsWithEmailTemplates(FormsClass, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndListGroupsAndAssignedFormsWithEmailTemplates(ByVal result As System.IAsyncResult) As FormsCreatorServiceConnector.FormsCreatorSvc.FormGroupStructureResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndListGroupsAndAssignedFormsWithEmailTemplates
        ' Rethrows any error from the call, because the pending IAsyncResult is completed here.
        Return MyBase.Channel.EndListGroupsAndAssignedFormsWithEmailTemplates(result)
    End Function
    
    Private Function OnBeginListGroupsAndAssignedFormsWithEmailTemplates(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' The array is built in ListGroupsAndAssignedFormsWithEmailTemplatesAsync, and this cast
        ' is the only type check between packing and use.
        Dim FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        Return Me.BeginListGroupsAndAssignedFormsWithEmailTemplates(FormsClass, callback, asyncState)
    End Function
    
    Private Function OnEndListGroupsAndAssignedFormsWithEmailTemplates(ByVal result As System.IAsyncResult) As Object()
        ' If the service replies with no object, Results(0) is Nothing while Error stays Nothing,
        ' which differs from a failed call.
        Dim retVal As FormsCreatorServiceConnector.FormsCreatorSvc.FormGroupStructureResult = Me.EndListGroupsAndAssignedFormsWithEmailTemplates(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnListGroupsAndAssignedFormsWithEmailTemplatesCompleted(ByVal state As Object)
        ' Skips all work when no handler is attached to
        ' ListGroupsAndAssignedFormsWithEmailTemplatesCompleted.
        If (Not (Me.ListGroupsAndAssignedFormsWithEmailTemplatesCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            ' Each operation has its own EventArgs type, so a handler attached here never receives
            ' results from another operation.
            RaiseEvent ListGroupsAndAssignedFormsWithEmailTemplatesCompleted(Me, New ListGroupsAndAssignedFormsWithEmailTemplatesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Sub ListGroupsAndAssignedFormsWithEmailTemplatesAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)
        Me.ListGroupsAndAssignedFormsWithEmailTemplatesAsync(FormsClass, Nothing)
    End Sub
    
    ''' <summary>
    ''' Lazily builds and caches this operation's delegates, then starts the call without blocking.
    ''' userState returns in the completed event.
    ''' </summary>
    Public Sub ListGroupsAndAssignedFormsWithEmailTemplatesAsync(ByVal FormsClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, ByVal userState As Object)
        If (Me.onBeginListGroupsAndAssignedFormsWithEmailTemplatesDelegate Is Nothing) Then
            Me.onBeginListGroupsAndAssignedFormsWithEmailTemplatesDelegate = AddressOf Me.OnBeginListGroupsAndAssignedFormsWithEmailTemplates
        End If
        If (Me.onEndListGroupsAndAssignedFormsWithEmailTemplatesDelegate Is Nothing) Then
            Me.onEndListGroupsAndAssignedFormsWithEmailTemplatesDelegate = AddressOf Me.OnEndListGroupsAndAssignedFormsWithEmailTemplates
        End If
        If (Me.onListGroupsAndAssignedFormsWithEmailTemplatesCompletedDelegate Is Nothing) Then
            Me.onListGroupsAndAssignedFormsWithEmailTemplatesCompletedDelegate = AddressOf Me.OnListGroupsAndAssignedFormsWithEmailTemplatesCompleted
        End If
        ' The request travels as element 0 of a fresh one-element array, and only the matching
        ' Begin delegate reads that slot.
        MyBase.InvokeAsync(Me.onBeginListGroupsAndAssignedFormsWithEmailTemplatesDelegate, New Object() {FormsClass}, Me.onEndListGroupsAndAssignedFormsWithEmailTemplatesDelegate, Me.onListGroupsAndAssignedFormsWithEmailTemplatesCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Takes a StatusFormEmails request and returns a StatusFormEmailsResult, the same types
    ''' ViewEmailTemplatesAndStatusAssociation uses. The two differ only in which channel operation
    ''' is invoked.
    ''' </summary>
    Public Function EmailTemplateStatus(ByVal statusFormTemplate As FormsCreatorServiceConnector.FormsCreatorSvc.StatusFormEmails) As FormsCreatorServiceConnector.FormsCreatorSvc.StatusFormEmailsResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EmailTemplateStatus
        Return MyBase.Channel.EmailTemplateStatus(statusFormTemplate)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginEmailTemplateStatus(ByVal statusFormTemplate As FormsCreatorServiceConnector.FormsCreatorSvc.StatusFormEmails, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginEmailTemplateStatus
        ' Returns immediately; the reply is collected by EndEmailTemplateStatus with this
        ' IAsyncResult.
        Return MyBase.Channel.BeginEmailTemplateStatus(statusFormTemplate, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndEmailTemplateStatus(ByVal result As System.IAsyncResult) As FormsCreatorServiceConnector.FormsCreatorSvc.StatusFormEmailsResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndEmailTemplateStatus
        Return MyBase.Channel.EndEmailTemplateStatus(result)
    End Function
    
    Private Function OnBeginEmailTemplateStatus(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' Reads back the statusFormTemplate packed by EmailTemplateStatusAsync; under Option
        ' Strict On the cast from Object must be explicit.
        Dim statusFormTemplate As FormsCreatorServiceConnector.FormsCreatorSvc.StatusFormEmails = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.StatusFormEmails)
        Return Me.BeginEmailTemplateStatus(statusFormTemplate, callback, asyncState)
    End Function
    
    Private Function OnEndEmailTemplateStatus(ByVal result As System.IAsyncResult) As Object()
        ' Boxes the StatusFormEmailsResult into a one-element array for InvokeAsync.
        Dim retVal As FormsCreatorServiceConnector.FormsCreatorSvc.StatusFormEmailsResult = Me.EndEmailTemplateStatus(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnEmailTemplateStatusCompleted(ByVal state As Object)
        ' Unobserved completions are dropped, including their errors.
        If (Not (Me.EmailTemplateStatusCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent EmailTemplateStatusCompleted(Me, New EmailTemplateStatusCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Sub EmailTemplateStatusAsync(ByVal statusFormTemplate As FormsCreatorServiceConnector.FormsCreatorSvc.StatusFormEmails)
        Me.EmailTemplateStatusAsync(statusFormTemplate, Nothing)
    End Sub
    
    ''' <summary>
    ''' Event-based form of EmailTemplateStatus; the result arrives through
    ''' EmailTemplateStatusCompleted on the context that made this call.
    ''' </summary>
    Public Sub EmailTemplateStatusAsync(ByVal statusFormTemplate As FormsCreatorServiceConnector.FormsCreatorSvc.StatusFormEmails, ByVal userState As Object)
        If (Me.onBeginEmailTemplateStatusDelegate Is Nothing) Then
            Me.onBeginEmailTemplateStatusDelegate = AddressOf Me.OnBeginEmailTemplateStatus
        End If
        If (Me.onEndEmailTemplateStatusDelegate Is Nothing) Then
            Me.onEndEmailTemplateStatusDelegate = AddressOf Me.OnEndEmailTemplateStatus
        End If
        If (Me.onEmailTemplateStatusCompletedDelegate Is Nothing) Then
            Me.onEmailTemplateStatusCompletedDelegate = AddressOf Me.OnEmailTemplateStatusCompleted
        End If
        ' The delegates passed here were cached above, so repeated calls share them.
        MyBase.InvokeAsync(Me.onBeginEmailTemplateStatusDelegate, New Object() {statusFormTemplate}, Me.onEndEmailTemplateStatusDelegate, Me.onEmailTemplateStatusCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' The parameter sfe carries the same StatusFormEmails type as EmailTemplateStatus, and the
    ''' result type is also shared. The call blocks until the reply or an exception.
    ''' </summary>
    Public Function ViewEmailTemplatesAndStatusAssociation(ByVal sfe As FormsCreatorServiceConnector.FormsCreatorSvc.StatusFormEmails) As FormsCreatorServiceConnector.FormsCreatorSvc.StatusFormEmailsResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.ViewEmailTemplatesAndStatusAssociation
        Return MyBase.Channel.ViewEmailTemplatesAndStatusAssociation(sfe)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginViewEmailTemplatesAndStatusAssociation(ByVal sfe As FormsCreatorServiceConnector.FormsCreatorSvc.StatusFormEmails, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginViewEmailTemplatesAndStatusAssociation
        Return MyBase.Channel.BeginViewEmailTemplatesAndStatusAssociation(sfe, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndViewEmailTemplatesAndStatusAssociation(ByVal result As System.IAsyncResult) As FormsCreatorServiceConnector.FormsCreatorSvc.StatusFormEmailsResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndViewEmailTemplatesAndStatusAssociation
        Return MyBase.Channel.EndViewEmailTemplatesAndStatusAssociation(result)
    End Function
    
    Private Function OnBeginViewEmailTemplatesAndStatusAssociation(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' sfe is element 0 of the array built in ViewEmailTemplatesAndStatusAssociationAsync.
        Dim sfe As FormsCreatorServiceConnector.FormsCreatorSvc.StatusFormEmails = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.StatusFormEmails)
        Return Me.BeginViewEmailTemplatesAndStatusAssociation(sfe, callback, asyncState)
    End Function
    
    Private Function OnEndViewEmailTemplatesAndStatusAssociation(ByVal result As System.IAsyncResult) As Object()
        ' A thrown End call becomes Error in the completed args instead of a result array.
        Dim retVal As FormsCreatorServiceConnector.FormsCreatorSvc.StatusFormEmailsResult = Me.EndViewEmailTemplatesAndStatusAssociation(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnViewEmailTemplatesAndStatusAssociationCompleted(ByVal state As Object)
        If (Not (Me.ViewEmailTemplatesAndStatusAssociationCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            ' The typed args take the result array, error, cancel flag and user state exactly as
            ' InvokeAsync produced them.
            RaiseEvent ViewEmailTemplatesAndStatusAssociationCompleted(Me, New ViewEmailTemplatesAndStatusAssociationCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Sub ViewEmailTemplatesAndStatusAssociationAsync(ByVal sfe As FormsCreatorServiceConnector.FormsCreatorSvc.StatusFormEmails)
        Me.ViewEmailTemplatesAndStatusAssociationAsync(sfe, Nothing)
    End Sub
    
    ''' <summary>
    ''' Non-blocking form; the outcome is reported only through
    ''' ViewEmailTemplatesAndStatusAssociationCompleted.
    ''' </summary>
    Public Sub ViewEmailTemplatesAndStatusAssociationAsync(ByVal sfe As FormsCreatorServiceConnector.FormsCreatorSvc.StatusFormEmails, ByVal userState As Object)
        If (Me.onBeginViewEmailTemplatesAndStatusAssociationDelegate Is Nothing) Then
            Me.onBeginViewEmailTemplatesAndStatusAssociationDelegate = AddressOf Me.OnBeginViewEmailTemplatesAndStatusAssociation
        End If
        If (Me.onEndViewEmailTemplatesAndStatusAssociationDelegate Is Nothing) Then
            Me.onEndViewEmailTemplatesAndStatusAssociationDelegate = AddressOf Me.OnEndViewEmailTemplatesAndStatusAssociation
        End If
        If (Me.onViewEmailTemplatesAndStatusAssociationCompletedDelegate Is Nothing) Then
            Me.onViewEmailTemplatesAndStatusAssociationCompletedDelegate = AddressOf Me.OnViewEmailTemplatesAndStatusAssociationCompleted
        End If
        ' The argument order is Begin delegate, arguments, End delegate, completed callback, user
        ' state, and the same pattern holds for every operation here.
        MyBase.InvokeAsync(Me.onBeginViewEmailTemplatesAndStatusAssociationDelegate, New Object() {sfe}, Me.onEndViewEmailTemplatesAndStatusAssociationDelegate, Me.onViewEmailTemplatesAndStatusAssociationCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Sends a FormTemplateStatusSaving request and returns a FormTemplateStatusSavingResult. The
    ''' thread blocks until the service answers or an exception is raised.
    ''' </summary>
    Public Function FormTemplateStatusSave(ByVal formTemplateStatus As FormsCreatorServiceConnector.FormsCreatorSvc.FormTemplateStatusSaving) As FormsCreatorServiceConnector.FormsCreatorSvc.FormTemplateStatusSavingResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.FormTemplateStatusSave
        Return MyBase.Channel.FormTemplateStatusSave(formTemplateStatus)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginFormTemplateStatusSave(ByVal formTemplateStatus As FormsCreatorServiceConnector.FormsCreatorSvc.FormTemplateStatusSaving, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginFormTemplateStatusSave
        ' The result comes back only through EndFormTemplateStatusSave with the IAsyncResult
        ' returned here.
        Return MyBase.Channel.BeginFormTemplateStatusSave(formTemplateStatus, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndFormTemplateStatusSave(ByVal result As System.IAsyncResult) As FormsCreatorServiceConnector.FormsCreatorSvc.FormTemplateStatusSavingResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndFormTemplateStatusSave
        Return MyBase.Channel.EndFormTemplateStatusSave(result)
    End Function
    
    Private Function OnBeginFormTemplateStatusSave(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' The cast must name FormTemplateStatusSaving, matching the object packed by
        ' FormTemplateStatusSaveAsync.
        Dim formTemplateStatus As FormsCreatorServiceConnector.FormsCreatorSvc.FormTemplateStatusSaving = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.FormTemplateStatusSaving)
        Return Me.BeginFormTemplateStatusSave(formTemplateStatus, callback, asyncState)
    End Function
    
    Private Function OnEndFormTemplateStatusSave(ByVal result As System.IAsyncResult) As Object()
        ' Wraps the save result for InvokeAsync; element 0 is the only slot.
        Dim retVal As FormsCreatorServiceConnector.FormsCreatorSvc.FormTemplateStatusSavingResult = Me.EndFormTemplateStatusSave(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnFormTemplateStatusSaveCompleted(ByVal state As Object)
        If (Not (Me.FormTemplateStatusSaveCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            ' Handlers should inspect Error before reading the save result.
            RaiseEvent FormTemplateStatusSaveCompleted(Me, New FormTemplateStatusSaveCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Sub FormTemplateStatusSaveAsync(ByVal formTemplateStatus As FormsCreatorServiceConnector.FormsCreatorSvc.FormTemplateStatusSaving)
        Me.FormTemplateStatusSaveAsync(formTemplateStatus, Nothing)
    End Sub
    
    ''' <summary>
    ''' Starts the save without blocking; completion arrives through
    ''' FormTemplateStatusSaveCompleted.
    ''' </summary>
    Public Sub FormTemplateStatusSaveAsync(ByVal formTemplateStatus As FormsCreatorServiceConnector.FormsCreatorSvc.FormTemplateStatusSaving, ByVal userState As Object)
        If (Me.onBeginFormTemplateStatusSaveDelegate Is Nothing) Then
            Me.onBeginFormTemplateStatusSaveDelegate = AddressOf Me.OnBeginFormTemplateStatusSave
        End If
        If (Me.onEndFormTemplateStatusSaveDelegate Is Nothing) Then
            Me.onEndFormTemplateStatusSaveDelegate = AddressOf Me.OnEndFormTemplateStatusSave
        End If
        If (Me.onFormTemplateStatusSaveCompletedDelegate Is Nothing) Then
            Me.onFormTemplateStatusSaveCompletedDelegate = AddressOf Me.OnFormTemplateStatusSaveCompleted
        End If
        ' The one-element array must line up with the index read in OnBeginFormTemplateStatusSave.
        MyBase.InvokeAsync(Me.onBeginFormTemplateStatusSaveDelegate, New Object() {formTemplateStatus}, Me.onEndFormTemplateStatusSaveDelegate, Me.onFormTemplateStatusSaveCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Uses the same FormTemplateStatusSaving request type as FormTemplateStatusSave but returns
    ''' FormTemplateStatusRetrieveResult, so the two operations cannot be told apart by their
    ''' argument type alone.
    ''' </summary>
    Public Function FormTemplateStatusRetrieve(ByVal formTemplateStatus As FormsCreatorServiceConnector.FormsCreatorSvc.FormTemplateStatusSaving) As FormsCreatorServiceConnector.FormsCreatorSvc.FormTemplateStatusRetrieveResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.FormTemplateStatusRetrieve
        Return MyBase.Channel.FormTemplateStatusRetrieve(formTemplateStatus)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginFormTemplateStatusRetrieve(ByVal formTemplateStatus As FormsCreatorServiceConnector.FormsCreatorSvc.FormTemplateStatusSaving, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginFormTemplateStatusRetrieve
        ' Pairs with EndFormTemplateStatusRetrieve on the returned IAsyncResult.
        Return MyBase.Channel.BeginFormTemplateStatusRetrieve(formTemplateStatus, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndFormTemplateStatusRetrieve(ByVal result As System.IAsyncResult) As FormsCreatorServiceConnector.FormsCreatorSvc.FormTemplateStatusRetrieveResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndFormTemplateStatusRetrieve
        Return MyBase.Channel.EndFormTemplateStatusRetrieve(result)
    End Function
    
    Private Function OnBeginFormTemplateStatusRetrieve(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' Reads element 0 as FormTemplateStatusSaving, the request type this retrieve operation
        ' shares with the save.
        Dim formTemplateStatus As FormsCreatorServiceConnector.FormsCreatorSvc.FormTemplateStatusSaving = CType(inValues(0),FormsCreatorServiceConnector.FormsCreatorSvc.FormTemplateStatusSaving)
        Return Me.BeginFormTemplateStatusRetrieve(formTemplateStatus, callback, asyncState)
    End Function
    
    Private Function OnEndFormTemplateStatusRetrieve(ByVal result As System.IAsyncResult) As Object()
        ' Boxes the FormTemplateStatusRetrieveResult into the single-element results array.
        Dim retVal As FormsCreatorServiceConnector.FormsCreatorSvc.FormTemplateStatusRetrieveResult = Me.EndFormTemplateStatusRetrieve(result)
        Return New Object() {retVal}
    End Function
    
    Private Sub OnFormTemplateStatusRetrieveCompleted(ByVal state As Object)
        If (Not (Me.FormTemplateStatusRetrieveCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            ' Raised on the synchronization context captured when FormTemplateStatusRetrieveAsync
            ' was called.
            RaiseEvent FormTemplateStatusRetrieveCompleted(Me, New FormTemplateStatusRetrieveCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Sub FormTemplateStatusRetrieveAsync(ByVal formTemplateStatus As FormsCreatorServiceConnector.FormsCreatorSvc.FormTemplateStatusSaving)
        Me.FormTemplateStatusRetrieveAsync(formTemplateStatus, Nothing)
    End Sub
    
    ''' <summary>
    ''' Non-blocking retrieve; userState is returned unchanged in the completed args.
    ''' </summary>
    Public Sub FormTemplateStatusRetrieveAsync(ByVal formTemplateStatus As FormsCreatorServiceConnector.FormsCreatorSvc.FormTemplateStatusSaving, ByVal userState As Object)
        If (Me.onBeginFormTemplateStatusRetrieveDelegate Is Nothing) Then
            Me.onBeginFormTemplateStatusRetrieveDelegate = AddressOf Me.OnBeginFormTemplateStatusRetrieve
        End If
        If (Me.onEndFormTemplateStatusRetrieveDelegate Is Nothing) Then
            Me.onEndFormTemplateStatusRetrieveDelegate = AddressOf Me.OnEndFormTemplateStatusRetrieve
        End If
        If (Me.onFormTemplateStatusRetrieveCompletedDelegate Is Nothing) Then
            Me.onFormTemplateStatusRetrieveCompletedDelegate = AddressOf Me.OnFormTemplateStatusRetrieveCompleted
        End If
        ' Packs the request as element 0 for the Begin delegate.
        MyBase.InvokeAsync(Me.onBeginFormTemplateStatusRetrieveDelegate, New Object() {formTemplateStatus}, Me.onEndFormTemplateStatusRetrieveDelegate, Me.onFormTemplateStatusRetrieveCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Takes no arguments and returns the channel's Boolean reply. A communication failure surfaces
    ''' as an exception here, not as False.
    ''' </summary>
    Public Function ServiceActivation() As Boolean Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.ServiceActivation
        Return MyBase.Channel.ServiceActivation()
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginServiceActivation(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.BeginServiceActivation
        ' No request object exists, so only callback and asyncState are forwarded.
        Return MyBase.Channel.BeginServiceActivation(callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndServiceActivation(ByVal result As System.IAsyncResult) As Boolean Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService.EndServiceActivation
        ' Unboxes the Boolean reply, or rethrows the call's error.
        Return MyBase.Channel.EndServiceActivation(result)
    End Function
    
    ''' <summary>
    ''' The operation has no input, so inValues is Nothing (ServiceActivationAsync passes Nothing)
    ''' and is not read here. Indexing it would throw NullReferenceException.
    ''' </summary>
    Private Function OnBeginServiceActivation(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginServiceActivation(callback, asyncState)
    End Function
    
    Private Function OnEndServiceActivation(ByVal result As System.IAsyncResult) As Object()
        ' A False reply and a failure are distinct: False arrives as Results(0) = False with Error
        ' = Nothing, while a failed End call leaves Results Nothing and Error set.
        Dim retVal As Boolean = Me.EndServiceActivation(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises ServiceActivationCompleted only when a handler is attached.
    ''' </summary>
    Private Sub OnServiceActivationCompleted(ByVal state As Object)
        If (Not (Me.ServiceActivationCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService).InvokeAsyncCompletedEventArgs)
            RaiseEvent ServiceActivationCompleted(Me, New ServiceActivationCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    Public Sub ServiceActivationAsync()
        Me.ServiceActivationAsync(Nothing)
    End Sub
    
    ''' <summary>
    ''' Same lazy delegate caching as the other operations, but nothing is packed because there are
    ''' no parameters.
    ''' </summary>
    Public Sub ServiceActivationAsync(ByVal userState As Object)
        If (Me.onBeginServiceActivationDelegate Is Nothing) Then
            Me.onBeginServiceActivationDelegate = AddressOf Me.OnBeginServiceActivation
        End If
        If (Me.onEndServiceActivationDelegate Is Nothing) Then
            Me.onEndServiceActivationDelegate = AddressOf Me.OnEndServiceActivation
        End If
        If (Me.onServiceActivationCompletedDelegate Is Nothing) Then
            Me.onServiceActivationCompletedDelegate = AddressOf Me.OnServiceActivationCompleted
        End If
        ' Nothing stands in for the argument array here, and OnBeginServiceActivation never reads
        ' it.
        MyBase.InvokeAsync(Me.onBeginServiceActivationDelegate, Nothing, Me.onEndServiceActivationDelegate, Me.onServiceActivationCompletedDelegate, userState)
    End Sub
End Class

'''<summary>
'''Contains the Form end point methods
'''</summary>
<System.Runtime.Serialization.DataContractAttribute(Name:="FormMethod.Form", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
Public Enum FormMethodForm As Integer
    
    ''' <summary>
    ''' Every member is marked EnumMember without a Value, so the serializer exchanges the member
    ''' name under the contract name FormMethod.Form. Renaming a member changes what travels, while
    ''' the integer values matter only inside this program. None = 0 is also what an unset field of
    ''' this type holds.
    ''' </summary>
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    None = 0
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Create = 1
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    CreateDraft = 2
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Update = 3
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    UpdateDraft = 4
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Deactivate = 5
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    DeactivateDraft = 6
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Activate = 7
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    CreateGroup = 8
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    UpdateGroup = 9
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    DeactivateGroup = 10
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    AssignUser = 11
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    DeleteAssignedUser = 12
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    AssignFormGroup = 13
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    DeleteAssignedFormGroup = 14
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    ViewData = 15
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    ViewDraftData = 16
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    ViewDocumentData = 17
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    DocumentDesign = 18
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Add_UpdateDocment = 19
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    AssignOnlineForms = 20
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    DeleteAssignedOnlineForms = 21
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    History10 = 22
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    HistoryAll = 23
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Add_UpdateEmailTemplate = 24
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    ViewEmailTemplateData = 25
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    ViewAllEmailTemplateData = 26
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Add_new_form_from_template = 27
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    AssignFormsByNonScreen = 28
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    AssignFormsByScreen = 29
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    CreateSubGroup = 30
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    DeleteDraft = 31
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    DeleteFormGroup = 32
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    FormDesignList_Specific = 33
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    FormOutput = 34
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    FormStructure = 35
    
    ''' <summary>
    ''' Numbering jumps from 35 to 38, so 36 and 37 are not members. An integer cast to one of them
    ''' yields a value the data contract serializer refuses to send.
    ''' </summary>
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    GetEmailDesign = 38
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    GetForm = 39
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    GetFormDocumentList = 40
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    GetRegistrationTemplate = 41
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    GetSubform = 42
    
    ''' <summary>
    ''' The name is spelled ListDraftFormsbyCompanyID, with a lower-case b, unlike the operation
    ''' ListDraftFormsByCompanyID. Because members are exchanged by name, this exact spelling is
    ''' part of the contract.
    ''' </summary>
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    ListDraftFormsbyCompanyID = 43
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    LoadContactDetails = 44
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    LoadForm = 45
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    LoadFormData = 46
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    LoadTemplatesForForm = 47
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    RESTORE = 48
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    SaveDraft = 49
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    UpdateFormGroupParent = 50
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    UploadFormOutput = 51
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    UploadRegistrationTemplate = 52
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    OutputDesign = 53
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    DeleteFormDesign = 54
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    DeleteFormDraftDesign = 55
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    FetchForm = 56
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    FetchOutputDesigns = 57
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    FillItemsByFormId_LatestForm = 58
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    InsertForm = 59
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    ReadFormDesign = 60
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    ReadFormDraftDesign = 61
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    ReadFormStatus = 62
    
    ''' <summary>
    ''' Highest value is 63; values 0 through 35 and 38 through 63 run without gaps.
    ''' </summary>
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    UploadedOutput = 63
End Enum
