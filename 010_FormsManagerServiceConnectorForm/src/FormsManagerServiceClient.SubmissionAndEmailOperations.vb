' Exposes each remote forms-manager operation in this part of the client in up to three shapes: a
' blocking call, a Begin/End pair, and an event-based XAsync method paired with an XCompleted
' event. The blocking and Begin/End members forward straight to the channel held by ClientBase. On
' the event-based path, arguments are packed into an Object array and handed to
' ClientBase.InvokeAsync along with three cached delegates. OnBeginX unpacks the array by position
' and calls BeginX, OnEndX calls EndX and wraps the reply in a one-element array, and OnXCompleted
' raises XCompleted with the results, error, cancellation flag and caller state. The per-operation
' delegate fields are the only state these members share, each is filled on first use, and the
' array order built in XAsync must match the indexes OnBeginX reads.
Option Strict On
Option Explicit On



Partial Public Class FormsManagerServiceClient
    Inherits System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService)
    Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService
    
    ''' <summary>
    ''' Starts the event-based call for company integration submissions; the security object is the
    ''' only argument, so it travels as a one-element array. userState comes back unchanged in the
    ''' completed event args and lets a caller tell overlapping calls apart.
    ''' </summary>
    Public Overloads Sub GetCompanyIntegrationSubmissionsAsync(ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal userState As Object)
        ' Each delegate field starts as Nothing and is bound to its handler on the first call
        ' only, so later calls on the same client reuse the same delegate instance instead of
        ' allocating a new one.
        If (Me.onBeginGetCompanyIntegrationSubmissionsDelegate Is Nothing) Then
            Me.onBeginGetCompanyIntegrationSubmissionsDelegate = AddressOf Me.OnBeginGetCompanyIntegrationSubmissions
        End If
        ' All three delegates must be set before InvokeAsync runs, because it calls the begin
        ' delegate at once and keeps the end and completion delegates for when the reply arrives.
        If (Me.onEndGetCompanyIntegrationSubmissionsDelegate Is Nothing) Then
            Me.onEndGetCompanyIntegrationSubmissionsDelegate = AddressOf Me.OnEndGetCompanyIntegrationSubmissions
        End If
        If (Me.onGetCompanyIntegrationSubmissionsCompletedDelegate Is Nothing) Then
            Me.onGetCompanyIntegrationSubmissionsCompletedDelegate = AddressOf Me.OnGetCompanyIntegrationSubmissionsCompleted
        End If
        ' InvokeAsync creates an AsyncOperation for userState, calls the begin delegate, and when
        ' the channel completes runs the end delegate and posts the completion delegate through
        ' that operation, so the Completed event is raised on the synchronization context that was
        ' current here, such as a UI thread. Exceptions from the end delegate are caught and
        ' reported through the event's Error rather than thrown from this method.
        MyBase.InvokeAsync(Me.onBeginGetCompanyIntegrationSubmissionsDelegate, New Object() {securityData}, Me.onEndGetCompanyIntegrationSubmissionsDelegate, Me.onGetCompanyIntegrationSubmissionsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking submit: sends the submission and security objects over the channel and returns the
    ''' service's results object; the calling thread waits for the reply, and communication or fault
    ''' exceptions propagate to the caller.
    ''' </summary>
    Public Function DBIntegration_SubmitFormData(ByVal DBIntegrationSubmissionData As FormsManagerServiceConnector.FormsManagerSvc.DBIntegrationSubmission, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass) As FormsManagerServiceConnector.FormsManagerSvc.DBIntegrationSubmissionsResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.DBIntegration_SubmitFormData
        Return MyBase.Channel.DBIntegration_SubmitFormData(DBIntegrationSubmissionData, securityData)
    End Function
    
    ''' <summary>
    ''' First half of the callback-style submit; returns at once with an IAsyncResult, and callback
    ''' receives it when the reply is ready, with asyncState available as IAsyncResult.AsyncState.
    ''' The attribute hides the method from IntelliSense by default, steering callers to the
    ''' event-based form.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginDBIntegration_SubmitFormData(ByVal DBIntegrationSubmissionData As FormsManagerServiceConnector.FormsManagerSvc.DBIntegrationSubmission, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginDBIntegration_SubmitFormData
        Return MyBase.Channel.BeginDBIntegration_SubmitFormData(DBIntegrationSubmissionData, securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Completes a call started by BeginDBIntegration_SubmitFormData and returns its results; it
    ''' needs the IAsyncResult that Begin returned, and it blocks if the call has not finished yet.
    ''' Service errors surface here as exceptions.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndDBIntegration_SubmitFormData(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.DBIntegrationSubmissionsResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndDBIntegration_SubmitFormData
        Return MyBase.Channel.EndDBIntegration_SubmitFormData(result)
    End Function
    
    ''' <summary>
    ''' Begin handler given to InvokeAsync: inValues is the array built in
    ''' DBIntegration_SubmitFormDataAsync, so index 0 holds the submission and index 1 the security
    ''' object.
    ''' </summary>
    Private Function OnBeginDBIntegration_SubmitFormData(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' The explicit CType is required under Option Strict; a value of another type in this slot
        ' throws InvalidCastException, while Nothing passes through as Nothing.
        Dim DBIntegrationSubmissionData As FormsManagerServiceConnector.FormsManagerSvc.DBIntegrationSubmission = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.DBIntegrationSubmission)
        Dim securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass = CType(inValues(1),FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Return Me.BeginDBIntegration_SubmitFormData(DBIntegrationSubmissionData, securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' End handler: finishes the channel call and wraps the single result in an array because
    ''' InvokeAsync carries results as Object(); the reply sits at index 0 of the completed event's
    ''' Results.
    ''' </summary>
    Private Function OnEndDBIntegration_SubmitFormData(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.DBIntegrationSubmissionsResults = Me.EndDBIntegration_SubmitFormData(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Completion handler that InvokeAsync runs with an InvokeAsyncCompletedEventArgs passed in as
    ''' Object.
    ''' </summary>
    Private Sub OnDBIntegration_SubmitFormDataCompleted(ByVal state As Object)
        ' DBIntegration_SubmitFormDataCompletedEvent is the hidden field VB keeps for the event;
        ' it is Nothing when no handler is attached, and then the finished call is dropped without
        ' building event args.
        If (Not (Me.DBIntegration_SubmitFormDataCompletedEvent) Is Nothing) Then
            ' The cast back to InvokeAsyncCompletedEventArgs is needed because ClientBase hands
            ' the completion data over as a plain Object.
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            ' Results, Error, Cancelled and UserState are copied into operation-specific args so
            ' handlers get a typed result; when the call failed, Error holds the exception and the
            ' end handler never filled the Results array.
            RaiseEvent DBIntegration_SubmitFormDataCompleted(Me, New DBIntegration_SubmitFormDataCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Convenience overload that passes Nothing as userState; fine when only one submit is in
    ''' flight, since handlers then cannot tell calls apart by UserState.
    ''' </summary>
    Public Sub DBIntegration_SubmitFormDataAsync(ByVal DBIntegrationSubmissionData As FormsManagerServiceConnector.FormsManagerSvc.DBIntegrationSubmission, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Me.DBIntegration_SubmitFormDataAsync(DBIntegrationSubmissionData, securityData, Nothing)
    End Sub
    
    ''' <summary>
    ''' Event-based submit: returns at once and reports only through
    ''' DBIntegration_SubmitFormDataCompleted. The array order here, submission then security, must
    ''' match the indexes read in OnBeginDBIntegration_SubmitFormData.
    ''' </summary>
    Public Sub DBIntegration_SubmitFormDataAsync(ByVal DBIntegrationSubmissionData As FormsManagerServiceConnector.FormsManagerSvc.DBIntegrationSubmission, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal userState As Object)
        If (Me.onBeginDBIntegration_SubmitFormDataDelegate Is Nothing) Then
            Me.onBeginDBIntegration_SubmitFormDataDelegate = AddressOf Me.OnBeginDBIntegration_SubmitFormData
        End If
        If (Me.onEndDBIntegration_SubmitFormDataDelegate Is Nothing) Then
            Me.onEndDBIntegration_SubmitFormDataDelegate = AddressOf Me.OnEndDBIntegration_SubmitFormData
        End If
        If (Me.onDBIntegration_SubmitFormDataCompletedDelegate Is Nothing) Then
            Me.onDBIntegration_SubmitFormDataCompletedDelegate = AddressOf Me.OnDBIntegration_SubmitFormDataCompleted
        End If
        ' Example: DBIntegration_SubmitFormDataAsync(sub, sec, "save1") builds {sub, sec}; the
        ' begin handler reads sub from 0 and sec from 1, the end handler returns {results}, and
        ' the handler sees e.UserState = "save1".
        MyBase.InvokeAsync(Me.onBeginDBIntegration_SubmitFormDataDelegate, New Object() {DBIntegrationSubmissionData, securityData}, Me.onEndDBIntegration_SubmitFormDataDelegate, Me.onDBIntegration_SubmitFormDataCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking fetch of one filled form by its integer ID; the reply type is DataStringResults,
    ''' and the ID is sent as given with no range check on this side.
    ''' </summary>
    Public Function GetFilledForm_ByID(ByVal filledFormID As Integer, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass) As FormsManagerServiceConnector.FormsManagerSvc.DataStringResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.GetFilledForm_ByID
        Return MyBase.Channel.GetFilledForm_ByID(filledFormID, securityData)
    End Function
    
    ''' <summary>
    ''' Callback-style start of the filled-form fetch; the Integer ID and security object go
    ''' straight to the channel together with callback and asyncState.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginGetFilledForm_ByID(ByVal filledFormID As Integer, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginGetFilledForm_ByID
        Return MyBase.Channel.BeginGetFilledForm_ByID(filledFormID, securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Finishes the filled-form fetch; pass the IAsyncResult that BeginGetFilledForm_ByID returned
    ''' on this same client.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndGetFilledForm_ByID(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.DataStringResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndGetFilledForm_ByID
        Return MyBase.Channel.EndGetFilledForm_ByID(result)
    End Function
    
    ''' <summary>
    ''' Unpacks the two-slot array from GetFilledForm_ByIDAsync: index 0 is the filled-form ID,
    ''' index 1 the security object.
    ''' </summary>
    Private Function OnBeginGetFilledForm_ByID(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' The ID was boxed when stored in the Object array; CType unboxes it back to Integer, and
        ' a Nothing slot would become 0.
        Dim filledFormID As Integer = CType(inValues(0),Integer)
        Dim securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass = CType(inValues(1),FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Return Me.BeginGetFilledForm_ByID(filledFormID, securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the DataStringResults reply as element 0 of the results array that InvokeAsync carries
    ''' to the completion handler.
    ''' </summary>
    Private Function OnEndGetFilledForm_ByID(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.DataStringResults = Me.EndGetFilledForm_ByID(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises GetFilledForm_ByIDCompleted only when a handler is attached; otherwise the finished
    ''' call is ignored.
    ''' </summary>
    Private Sub OnGetFilledForm_ByIDCompleted(ByVal state As Object)
        If (Not (Me.GetFilledForm_ByIDCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent GetFilledForm_ByIDCompleted(Me, New GetFilledForm_ByIDCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Overload without userState; the event's UserState will be Nothing.
    ''' </summary>
    Public Sub GetFilledForm_ByIDAsync(ByVal filledFormID As Integer, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Me.GetFilledForm_ByIDAsync(filledFormID, securityData, Nothing)
    End Sub
    
    ''' <summary>
    ''' Starts the fetch without blocking; the three delegate fields for this operation are bound on
    ''' the first call and reused after.
    ''' </summary>
    Public Sub GetFilledForm_ByIDAsync(ByVal filledFormID As Integer, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal userState As Object)
        If (Me.onBeginGetFilledForm_ByIDDelegate Is Nothing) Then
            Me.onBeginGetFilledForm_ByIDDelegate = AddressOf Me.OnBeginGetFilledForm_ByID
        End If
        If (Me.onEndGetFilledForm_ByIDDelegate Is Nothing) Then
            Me.onEndGetFilledForm_ByIDDelegate = AddressOf Me.OnEndGetFilledForm_ByID
        End If
        If (Me.onGetFilledForm_ByIDCompletedDelegate Is Nothing) Then
            Me.onGetFilledForm_ByIDCompletedDelegate = AddressOf Me.OnGetFilledForm_ByIDCompleted
        End If
        ' The Integer ID is boxed into the array; for example ID 42 goes in as slot 0 and
        ' OnBeginGetFilledForm_ByID unboxes it to 42 before calling BeginGetFilledForm_ByID.
        MyBase.InvokeAsync(Me.onBeginGetFilledForm_ByIDDelegate, New Object() {filledFormID, securityData}, Me.onEndGetFilledForm_ByIDDelegate, Me.onGetFilledForm_ByIDCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking update that sends a form-structure ID and a status ID and returns BaseResults; both
    ''' are plain Integers, so swapped arguments still compile and are sent as given.
    ''' </summary>
    Public Function UpdateIntegrationTriggerLink(ByVal formStructureID As Integer, ByVal statusID As Integer, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass) As FormsManagerServiceConnector.FormsManagerSvc.BaseResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.UpdateIntegrationTriggerLink
        Return MyBase.Channel.UpdateIntegrationTriggerLink(formStructureID, statusID, securityData)
    End Function
    
    ''' <summary>
    ''' Callback-style start of the trigger-link update; argument order matches the blocking method.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginUpdateIntegrationTriggerLink(ByVal formStructureID As Integer, ByVal statusID As Integer, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginUpdateIntegrationTriggerLink
        Return MyBase.Channel.BeginUpdateIntegrationTriggerLink(formStructureID, statusID, securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Returns the BaseResults for an update begun with BeginUpdateIntegrationTriggerLink, blocking
    ''' until that call has finished.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndUpdateIntegrationTriggerLink(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.BaseResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndUpdateIntegrationTriggerLink
        Return MyBase.Channel.EndUpdateIntegrationTriggerLink(result)
    End Function
    
    ''' <summary>
    ''' Unpacks the three-slot array from UpdateIntegrationTriggerLinkAsync: 0 is formStructureID, 1
    ''' is statusID, 2 is the security object.
    ''' </summary>
    Private Function OnBeginUpdateIntegrationTriggerLink(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' Position is the only link between packing and unpacking; because slots 0 and 1 are both
        ' Integer, reordering either side would swap the IDs instead of failing a cast.
        Dim formStructureID As Integer = CType(inValues(0),Integer)
        Dim statusID As Integer = CType(inValues(1),Integer)
        Dim securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass = CType(inValues(2),FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        ' Passes the callback and asyncState from InvokeAsync through unchanged, so completion
        ' flows back into InvokeAsync's own handling.
        Return Me.BeginUpdateIntegrationTriggerLink(formStructureID, statusID, securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' The single BaseResults reply becomes index 0 of the completed event's Results.
    ''' </summary>
    Private Function OnEndUpdateIntegrationTriggerLink(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.BaseResults = Me.EndUpdateIntegrationTriggerLink(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Turns InvokeAsync's completion into UpdateIntegrationTriggerLinkCompleted, and does nothing
    ''' when no handler is attached.
    ''' </summary>
    Private Sub OnUpdateIntegrationTriggerLinkCompleted(ByVal state As Object)
        If (Not (Me.UpdateIntegrationTriggerLinkCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent UpdateIntegrationTriggerLinkCompleted(Me, New UpdateIntegrationTriggerLinkCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Same as the four-argument overload with userState set to Nothing.
    ''' </summary>
    Public Sub UpdateIntegrationTriggerLinkAsync(ByVal formStructureID As Integer, ByVal statusID As Integer, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Me.UpdateIntegrationTriggerLinkAsync(formStructureID, statusID, securityData, Nothing)
    End Sub
    
    ''' <summary>
    ''' Non-blocking update; the outcome, including any exception, arrives only through
    ''' UpdateIntegrationTriggerLinkCompleted.
    ''' </summary>
    Public Sub UpdateIntegrationTriggerLinkAsync(ByVal formStructureID As Integer, ByVal statusID As Integer, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal userState As Object)
        If (Me.onBeginUpdateIntegrationTriggerLinkDelegate Is Nothing) Then
            Me.onBeginUpdateIntegrationTriggerLinkDelegate = AddressOf Me.OnBeginUpdateIntegrationTriggerLink
        End If
        If (Me.onEndUpdateIntegrationTriggerLinkDelegate Is Nothing) Then
            Me.onEndUpdateIntegrationTriggerLinkDelegate = AddressOf Me.OnEndUpdateIntegrationTriggerLink
        End If
        If (Me.onUpdateIntegrationTriggerLinkCompletedDelegate Is Nothing) Then
            Me.onUpdateIntegrationTriggerLinkCompletedDelegate = AddressOf Me.OnUpdateIntegrationTriggerLinkCompleted
        End If
        ' Example: UpdateIntegrationTriggerLinkAsync(12, 3, sec) builds {12, 3, sec}; the begin
        ' handler reads formStructureID = 12 and statusID = 3 and the channel receives them in
        ' that order.
        MyBase.InvokeAsync(Me.onBeginUpdateIntegrationTriggerLinkDelegate, New Object() {formStructureID, statusID, securityData}, Me.onEndUpdateIntegrationTriggerLinkDelegate, Me.onUpdateIntegrationTriggerLinkCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking read of the trigger link for one form structure; the reply type is
    ''' DataIntegerResults.
    ''' </summary>
    Public Function GetIntegrationTriggerLink(ByVal formStructureID As Integer, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass) As FormsManagerServiceConnector.FormsManagerSvc.DataIntegerResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.GetIntegrationTriggerLink
        Return MyBase.Channel.GetIntegrationTriggerLink(formStructureID, securityData)
    End Function
    
    ''' <summary>
    ''' Callback-style start of the trigger-link read; callback fires when the reply arrives.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginGetIntegrationTriggerLink(ByVal formStructureID As Integer, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginGetIntegrationTriggerLink
        Return MyBase.Channel.BeginGetIntegrationTriggerLink(formStructureID, securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Finishes the trigger-link read and returns its DataIntegerResults; exceptions from the call
    ''' surface here.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndGetIntegrationTriggerLink(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.DataIntegerResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndGetIntegrationTriggerLink
        Return MyBase.Channel.EndGetIntegrationTriggerLink(result)
    End Function
    
    ''' <summary>
    ''' Reads formStructureID from index 0 and the security object from index 1, the order
    ''' GetIntegrationTriggerLinkAsync packs them.
    ''' </summary>
    Private Function OnBeginGetIntegrationTriggerLink(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim formStructureID As Integer = CType(inValues(0),Integer)
        Dim securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass = CType(inValues(1),FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Return Me.BeginGetIntegrationTriggerLink(formStructureID, securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' End handler: one reply, wrapped as a one-element array because InvokeAsync expects Object().
    ''' </summary>
    Private Function OnEndGetIntegrationTriggerLink(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.DataIntegerResults = Me.EndGetIntegrationTriggerLink(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises GetIntegrationTriggerLinkCompleted with typed args built from the generic completion
    ''' data.
    ''' </summary>
    Private Sub OnGetIntegrationTriggerLinkCompleted(ByVal state As Object)
        If (Not (Me.GetIntegrationTriggerLinkCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent GetIntegrationTriggerLinkCompleted(Me, New GetIntegrationTriggerLinkCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Overload that leaves userState as Nothing.
    ''' </summary>
    Public Sub GetIntegrationTriggerLinkAsync(ByVal formStructureID As Integer, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Me.GetIntegrationTriggerLinkAsync(formStructureID, securityData, Nothing)
    End Sub
    
    ''' <summary>
    ''' Event-based trigger-link read; with several reads in flight on one client, pass distinct
    ''' userState values to match replies to requests.
    ''' </summary>
    Public Sub GetIntegrationTriggerLinkAsync(ByVal formStructureID As Integer, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal userState As Object)
        If (Me.onBeginGetIntegrationTriggerLinkDelegate Is Nothing) Then
            Me.onBeginGetIntegrationTriggerLinkDelegate = AddressOf Me.OnBeginGetIntegrationTriggerLink
        End If
        If (Me.onEndGetIntegrationTriggerLinkDelegate Is Nothing) Then
            Me.onEndGetIntegrationTriggerLinkDelegate = AddressOf Me.OnEndGetIntegrationTriggerLink
        End If
        If (Me.onGetIntegrationTriggerLinkCompletedDelegate Is Nothing) Then
            Me.onGetIntegrationTriggerLinkCompletedDelegate = AddressOf Me.OnGetIntegrationTriggerLinkCompleted
        End If
        ' Two-slot array; for example formStructureID 7 is slot 0 and the security object slot 1.
        MyBase.InvokeAsync(Me.onBeginGetIntegrationTriggerLinkDelegate, New Object() {formStructureID, securityData}, Me.onEndGetIntegrationTriggerLinkDelegate, Me.onGetIntegrationTriggerLinkCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking call whose only argument is the security object; the reply is an
    ''' InstanceServiceData.
    ''' </summary>
    Public Function GetAllForms_ByUser(ByVal securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass) As FormsManagerServiceConnector.FormsManagerSvc.InstanceServiceData Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.GetAllForms_ByUser
        Return MyBase.Channel.GetAllForms_ByUser(securityDetails)
    End Function
    
    ''' <summary>
    ''' Callback-style start of GetAllForms_ByUser; only the security object is sent.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginGetAllForms_ByUser(ByVal securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginGetAllForms_ByUser
        Return MyBase.Channel.BeginGetAllForms_ByUser(securityDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Finishes GetAllForms_ByUser and returns the InstanceServiceData reply.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndGetAllForms_ByUser(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.InstanceServiceData Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndGetAllForms_ByUser
        Return MyBase.Channel.EndGetAllForms_ByUser(result)
    End Function
    
    ''' <summary>
    ''' The array from GetAllForms_ByUserAsync has one slot, read at index 0.
    ''' </summary>
    Private Function OnBeginGetAllForms_ByUser(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Return Me.BeginGetAllForms_ByUser(securityDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the InstanceServiceData reply as element 0 for the completion handler.
    ''' </summary>
    Private Function OnEndGetAllForms_ByUser(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.InstanceServiceData = Me.EndGetAllForms_ByUser(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Forwards completion to GetAllForms_ByUserCompleted; handlers receive this client as sender.
    ''' </summary>
    Private Sub OnGetAllForms_ByUserCompleted(ByVal state As Object)
        If (Not (Me.GetAllForms_ByUserCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent GetAllForms_ByUserCompleted(Me, New GetAllForms_ByUserCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Overload that sends Nothing as userState.
    ''' </summary>
    Public Sub GetAllForms_ByUserAsync(ByVal securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Me.GetAllForms_ByUserAsync(securityDetails, Nothing)
    End Sub
    
    ''' <summary>
    ''' Event-based call: binds the three delegate fields on first use, then defers to InvokeAsync.
    ''' </summary>
    Public Sub GetAllForms_ByUserAsync(ByVal securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal userState As Object)
        If (Me.onBeginGetAllForms_ByUserDelegate Is Nothing) Then
            Me.onBeginGetAllForms_ByUserDelegate = AddressOf Me.OnBeginGetAllForms_ByUser
        End If
        If (Me.onEndGetAllForms_ByUserDelegate Is Nothing) Then
            Me.onEndGetAllForms_ByUserDelegate = AddressOf Me.OnEndGetAllForms_ByUser
        End If
        If (Me.onGetAllForms_ByUserCompletedDelegate Is Nothing) Then
            Me.onGetAllForms_ByUserCompletedDelegate = AddressOf Me.OnGetAllForms_ByUserCompleted
        End If
        ' The single argument is packed in a one-element array to fit InvokeAsync's Object()
        ' parameter.
        MyBase.InvokeAsync(Me.onBeginGetAllForms_ByUserDelegate, New Object() {securityDetails}, Me.onEndGetAllForms_ByUserDelegate, Me.onGetAllForms_ByUserCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking confirmation call taking a filled-form ID and an instance ID, both Integer, plus
    ''' the security object; returns BaseResults.
    ''' </summary>
    Public Function SubmissionConfirmation(ByVal filledFormID As Integer, ByVal instanceID As Integer, ByVal securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass) As FormsManagerServiceConnector.FormsManagerSvc.BaseResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.SubmissionConfirmation
        Return MyBase.Channel.SubmissionConfirmation(filledFormID, instanceID, securityDetails)
    End Function
    
    ''' <summary>
    ''' Callback-style start of the submission confirmation.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginSubmissionConfirmation(ByVal filledFormID As Integer, ByVal instanceID As Integer, ByVal securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginSubmissionConfirmation
        Return MyBase.Channel.BeginSubmissionConfirmation(filledFormID, instanceID, securityDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Finishes the confirmation and returns BaseResults; service faults surface here as
    ''' exceptions.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndSubmissionConfirmation(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.BaseResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndSubmissionConfirmation
        Return MyBase.Channel.EndSubmissionConfirmation(result)
    End Function
    
    ''' <summary>
    ''' Slot 0 is filledFormID, slot 1 instanceID and slot 2 the security object, matching
    ''' SubmissionConfirmationAsync.
    ''' </summary>
    Private Function OnBeginSubmissionConfirmation(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim filledFormID As Integer = CType(inValues(0),Integer)
        Dim instanceID As Integer = CType(inValues(1),Integer)
        Dim securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass = CType(inValues(2),FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Return Me.BeginSubmissionConfirmation(filledFormID, instanceID, securityDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the BaseResults reply as element 0 of the results array.
    ''' </summary>
    Private Function OnEndSubmissionConfirmation(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.BaseResults = Me.EndSubmissionConfirmation(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises SubmissionConfirmationCompleted only when at least one handler is attached.
    ''' </summary>
    Private Sub OnSubmissionConfirmationCompleted(ByVal state As Object)
        If (Not (Me.SubmissionConfirmationCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent SubmissionConfirmationCompleted(Me, New SubmissionConfirmationCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Overload that sends Nothing as userState.
    ''' </summary>
    Public Sub SubmissionConfirmationAsync(ByVal filledFormID As Integer, ByVal instanceID As Integer, ByVal securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Me.SubmissionConfirmationAsync(filledFormID, instanceID, securityDetails, Nothing)
    End Sub
    
    ''' <summary>
    ''' Event-based confirmation: returns at once, with the outcome reported through
    ''' SubmissionConfirmationCompleted.
    ''' </summary>
    Public Sub SubmissionConfirmationAsync(ByVal filledFormID As Integer, ByVal instanceID As Integer, ByVal securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal userState As Object)
        If (Me.onBeginSubmissionConfirmationDelegate Is Nothing) Then
            Me.onBeginSubmissionConfirmationDelegate = AddressOf Me.OnBeginSubmissionConfirmation
        End If
        If (Me.onEndSubmissionConfirmationDelegate Is Nothing) Then
            Me.onEndSubmissionConfirmationDelegate = AddressOf Me.OnEndSubmissionConfirmation
        End If
        If (Me.onSubmissionConfirmationCompletedDelegate Is Nothing) Then
            Me.onSubmissionConfirmationCompletedDelegate = AddressOf Me.OnSubmissionConfirmationCompleted
        End If
        ' Example: SubmissionConfirmationAsync(100, 5, sec, tok) builds {100, 5, sec}; the begin
        ' handler reads filledFormID = 100 and instanceID = 5, and the handler later sees
        ' e.UserState = tok.
        MyBase.InvokeAsync(Me.onBeginSubmissionConfirmationDelegate, New Object() {filledFormID, instanceID, securityDetails}, Me.onEndSubmissionConfirmationDelegate, Me.onSubmissionConfirmationCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking read of sent emails; the only argument is the security object and the reply is a
    ''' SentEmailsResult.
    ''' </summary>
    Public Function GetSentEmails(ByVal securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass) As FormsManagerServiceConnector.FormsManagerSvc.SentEmailsResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.GetSentEmails
        Return MyBase.Channel.GetSentEmails(securityDetails)
    End Function
    
    ''' <summary>
    ''' Callback-style start of GetSentEmails.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginGetSentEmails(ByVal securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginGetSentEmails
        Return MyBase.Channel.BeginGetSentEmails(securityDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Finishes GetSentEmails and returns its SentEmailsResult.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndGetSentEmails(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.SentEmailsResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndGetSentEmails
        Return MyBase.Channel.EndGetSentEmails(result)
    End Function
    
    ''' <summary>
    ''' Reads the security object from the one-slot array built in GetSentEmailsAsync.
    ''' </summary>
    Private Function OnBeginGetSentEmails(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Return Me.BeginGetSentEmails(securityDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the SentEmailsResult as element 0 for the completion handler.
    ''' </summary>
    Private Function OnEndGetSentEmails(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.SentEmailsResult = Me.EndGetSentEmails(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises GetSentEmailsCompleted with typed args when a handler is attached.
    ''' </summary>
    Private Sub OnGetSentEmailsCompleted(ByVal state As Object)
        If (Not (Me.GetSentEmailsCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent GetSentEmailsCompleted(Me, New GetSentEmailsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Overload that sends Nothing as userState.
    ''' </summary>
    Public Sub GetSentEmailsAsync(ByVal securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Me.GetSentEmailsAsync(securityDetails, Nothing)
    End Sub
    
    ''' <summary>
    ''' Event-based read of sent emails; delegate fields are bound on first use and reused after.
    ''' </summary>
    Public Sub GetSentEmailsAsync(ByVal securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal userState As Object)
        If (Me.onBeginGetSentEmailsDelegate Is Nothing) Then
            Me.onBeginGetSentEmailsDelegate = AddressOf Me.OnBeginGetSentEmails
        End If
        If (Me.onEndGetSentEmailsDelegate Is Nothing) Then
            Me.onEndGetSentEmailsDelegate = AddressOf Me.OnEndGetSentEmails
        End If
        If (Me.onGetSentEmailsCompletedDelegate Is Nothing) Then
            Me.onGetSentEmailsCompletedDelegate = AddressOf Me.OnGetSentEmailsCompleted
        End If
        ' One-element array, read back at index 0 by OnBeginGetSentEmails.
        MyBase.InvokeAsync(Me.onBeginGetSentEmailsDelegate, New Object() {securityDetails}, Me.onEndGetSentEmailsDelegate, Me.onGetSentEmailsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking read of one sent email's details by integer emailID; the reply is a
    ''' SentEmailDetailsResult.
    ''' </summary>
    Public Function GetEmailDetails(ByVal emailID As Integer, ByVal securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass) As FormsManagerServiceConnector.FormsManagerSvc.SentEmailDetailsResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.GetEmailDetails
        Return MyBase.Channel.GetEmailDetails(emailID, securityDetails)
    End Function
    
    ''' <summary>
    ''' Callback-style start of GetEmailDetails; the ID and security object go straight to the
    ''' channel.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginGetEmailDetails(ByVal emailID As Integer, ByVal securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginGetEmailDetails
        Return MyBase.Channel.BeginGetEmailDetails(emailID, securityDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Finishes GetEmailDetails; pass the IAsyncResult from BeginGetEmailDetails.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndGetEmailDetails(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.SentEmailDetailsResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndGetEmailDetails
        Return MyBase.Channel.EndGetEmailDetails(result)
    End Function
    
    ''' <summary>
    ''' Index 0 is the email ID, index 1 the security object, matching GetEmailDetailsAsync.
    ''' </summary>
    Private Function OnBeginGetEmailDetails(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim emailID As Integer = CType(inValues(0),Integer)
        Dim securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass = CType(inValues(1),FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Return Me.BeginGetEmailDetails(emailID, securityDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the SentEmailDetailsResult as element 0 of the results array.
    ''' </summary>
    Private Function OnEndGetEmailDetails(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.SentEmailDetailsResult = Me.EndGetEmailDetails(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises GetEmailDetailsCompleted only when a handler is attached.
    ''' </summary>
    Private Sub OnGetEmailDetailsCompleted(ByVal state As Object)
        If (Not (Me.GetEmailDetailsCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent GetEmailDetailsCompleted(Me, New GetEmailDetailsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Overload that sends Nothing as userState.
    ''' </summary>
    Public Sub GetEmailDetailsAsync(ByVal emailID As Integer, ByVal securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Me.GetEmailDetailsAsync(emailID, securityDetails, Nothing)
    End Sub
    
    ''' <summary>
    ''' Event-based details read; the reply arrives through GetEmailDetailsCompleted on the caller's
    ''' synchronization context.
    ''' </summary>
    Public Sub GetEmailDetailsAsync(ByVal emailID As Integer, ByVal securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal userState As Object)
        If (Me.onBeginGetEmailDetailsDelegate Is Nothing) Then
            Me.onBeginGetEmailDetailsDelegate = AddressOf Me.OnBeginGetEmailDetails
        End If
        If (Me.onEndGetEmailDetailsDelegate Is Nothing) Then
            Me.onEndGetEmailDetailsDelegate = AddressOf Me.OnEndGetEmailDetails
        End If
        If (Me.onGetEmailDetailsCompletedDelegate Is Nothing) Then
            Me.onGetEmailDetailsCompletedDelegate = AddressOf Me.OnGetEmailDetailsCompleted
        End If
        ' For example emailID 9 becomes slot 0 and the security object slot 1.
        MyBase.InvokeAsync(Me.onBeginGetEmailDetailsDelegate, New Object() {emailID, securityDetails}, Me.onEndGetEmailDetailsDelegate, Me.onGetEmailDetailsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking resend taking a filled-form ID, an instance ID and the security object; the
    ''' argument list matches SubmissionConfirmation, so only the method name selects the operation.
    ''' </summary>
    Public Function ReSendEmail(ByVal filledFormID As Integer, ByVal instanceID As Integer, ByVal securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass) As FormsManagerServiceConnector.FormsManagerSvc.BaseResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.ReSendEmail
        Return MyBase.Channel.ReSendEmail(filledFormID, instanceID, securityDetails)
    End Function
    
    ''' <summary>
    ''' Callback-style start of the resend.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginReSendEmail(ByVal filledFormID As Integer, ByVal instanceID As Integer, ByVal securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginReSendEmail
        Return MyBase.Channel.BeginReSendEmail(filledFormID, instanceID, securityDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Finishes the resend and returns its BaseResults; exceptions from the call surface here.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndReSendEmail(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.BaseResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndReSendEmail
        Return MyBase.Channel.EndReSendEmail(result)
    End Function
    
    ''' <summary>
    ''' Unpacks a three-slot array: index 0 is filledFormID, 1 is instanceID and 2 the security
    ''' object, the same layout as OnBeginSubmissionConfirmation.
    ''' </summary>
    Private Function OnBeginReSendEmail(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim filledFormID As Integer = CType(inValues(0),Integer)
        Dim instanceID As Integer = CType(inValues(1),Integer)
        Dim securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass = CType(inValues(2),FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        ' Callback and asyncState pass through unchanged so InvokeAsync receives the completion of
        ' this channel call.
        Return Me.BeginReSendEmail(filledFormID, instanceID, securityDetails, callback, asyncState)
    End Function
    
End Class
