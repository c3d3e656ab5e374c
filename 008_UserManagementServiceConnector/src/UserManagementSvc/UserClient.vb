' Wraps the remote user-management contract IUser in a WCF ClientBase proxy and offers each of the
' sixteen operations exposed here in three forms: a blocking call, a Begin/End pair and an
' event-based Async method. Blocking calls and Begin/End pairs forward directly to the base class
' Channel. Each Async method caches three delegates per operation, packs its arguments into an
' Object array and passes them to ClientBase.InvokeAsync. InvokeAsync then calls the matching
' OnBegin method to unpack the arguments, the OnEnd method to wrap the reply in a one-element
' array, and the OnCompleted method to raise that operation's Completed event. Results of Async
' calls reach callers only through those events, so handlers have to be attached before anything
' can be seen. Option Strict is on, so every argument taken back out of the Object array needs an
' explicit CType.
Option Strict On
Option Explicit On


Namespace UserManagementSvc
    
    ''' <summary>
    ''' Proxy over the IUser contract: it inherits channel creation, opening and closing from
    ''' ClientBase and implements IUser by forwarding every member to that channel.
    ''' DebuggerStepThrough makes the debugger step over its members instead of into them. One
    ''' instance holds one channel. After a communication failure that channel is faulted and cannot
    ''' carry further calls, so callers create a new client rather than retrying on the old one.
    ''' Close or Abort the instance when it is no longer needed.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class UserClient
        Inherits System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser)
        Implements UserManagementServiceConnector.UserManagementSvc.IUser
        
        ''' <summary>
        ''' Start delegate that InvokeAsync calls for UserFunctions. It stays Nothing until the
        ''' first UserFunctionsAsync call, which fills it. It is then reused, so repeated calls do
        ''' not allocate a new delegate each time.
        ''' </summary>
        Private onBeginUserFunctionsDelegate As BeginOperationDelegate
        
        ''' <summary>
        ''' Turns a finished UserFunctions call into the Object array that InvokeAsync passes on to
        ''' the completion step; it is filled lazily together with its two siblings.
        ''' </summary>
        Private onEndUserFunctionsDelegate As EndOperationDelegate
        
        ''' <summary>
        ''' Posted back through the synchronization context captured when UserFunctionsAsync was
        ''' called, so UserFunctionsCompleted handlers run on that context, for example on the UI
        ''' thread that started the call.
        ''' </summary>
        Private onUserFunctionsCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The same lazy begin/end/completed trio for Departments; the three fields are Nothing
        ''' until DepartmentsAsync first runs and are never cleared afterwards.
        ''' </summary>
        Private onBeginDepartmentsDelegate As BeginOperationDelegate
        
        Private onEndDepartmentsDelegate As EndOperationDelegate
        
        Private onDepartmentsCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate trio for CompanyDepartmentsListGetbyCompanyId, created on the first call of its
        ''' Async method and kept for the lifetime of the client.
        ''' </summary>
        Private onBeginCompanyDepartmentsListGetbyCompanyIdDelegate As BeginOperationDelegate
        
        Private onEndCompanyDepartmentsListGetbyCompanyIdDelegate As EndOperationDelegate
        
        Private onCompanyDepartmentsListGetbyCompanyIdCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate trio for ListUsers, filled on the first ListUsersAsync call and shared by every
        ''' later call, including calls still in flight.
        ''' </summary>
        Private onBeginListUsersDelegate As BeginOperationDelegate
        
        Private onEndListUsersDelegate As EndOperationDelegate
        
        Private onListUsersCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate trio for GetFormOwnerIdForForm; the delegates hold no per-call data, so one set
        ''' serves any number of overlapping calls.
        ''' </summary>
        Private onBeginGetFormOwnerIdForFormDelegate As BeginOperationDelegate
        
        Private onEndGetFormOwnerIdForFormDelegate As EndOperationDelegate
        
        Private onGetFormOwnerIdForFormCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate trio for UsersDetail, the collection-returning operation; not to be confused
        ''' with the UsersDetails trio further down.
        ''' </summary>
        Private onBeginUsersDetailDelegate As BeginOperationDelegate
        
        Private onEndUsersDetailDelegate As EndOperationDelegate
        
        Private onUsersDetailCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate trio for UserDetail, the single-record counterpart of UsersDetail.
        ''' </summary>
        Private onBeginUserDetailDelegate As BeginOperationDelegate
        
        Private onEndUserDetailDelegate As EndOperationDelegate
        
        Private onUserDetailCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate trio for MobileUserLogin, assigned lazily like the rest.
        ''' </summary>
        Private onBeginMobileUserLoginDelegate As BeginOperationDelegate
        
        Private onEndMobileUserLoginDelegate As EndOperationDelegate
        
        Private onMobileUserLoginCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate trio for MobileForgotPassword, assigned on first use of
        ''' MobileForgotPasswordAsync.
        ''' </summary>
        Private onBeginMobileForgotPasswordDelegate As BeginOperationDelegate
        
        Private onEndMobileForgotPasswordDelegate As EndOperationDelegate
        
        Private onMobileForgotPasswordCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate trio for MobileReSetPassword, assigned on first use of
        ''' MobileReSetPasswordAsync.
        ''' </summary>
        Private onBeginMobileReSetPasswordDelegate As BeginOperationDelegate
        
        Private onEndMobileReSetPasswordDelegate As EndOperationDelegate
        
        Private onMobileReSetPasswordCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate trio for GetGroupPermissions, assigned on first use of
        ''' GetGroupPermissionsAsync.
        ''' </summary>
        Private onBeginGetGroupPermissionsDelegate As BeginOperationDelegate
        
        Private onEndGetGroupPermissionsDelegate As EndOperationDelegate
        
        Private onGetGroupPermissionsCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate trio for CheckForOtherAdminsInCompany; it shares the AdminCheckResult reply
        ''' type with the next trio but keeps separate delegates and events.
        ''' </summary>
        Private onBeginCheckForOtherAdminsInCompanyDelegate As BeginOperationDelegate
        
        Private onEndCheckForOtherAdminsInCompanyDelegate As EndOperationDelegate
        
        Private onCheckForOtherAdminsInCompanyCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate trio for CheckIfUserIsCompanyAdmin, assigned on first use of its Async method.
        ''' </summary>
        Private onBeginCheckIfUserIsCompanyAdminDelegate As BeginOperationDelegate
        
        Private onEndCheckIfUserIsCompanyAdminDelegate As EndOperationDelegate
        
        Private onCheckIfUserIsCompanyAdminCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate trio for ServiceActivation, the only operation here that takes no arguments;
        ''' its begin delegate still has the InvokeAsync signature and simply ignores the argument
        ''' array.
        ''' </summary>
        Private onBeginServiceActivationDelegate As BeginOperationDelegate
        
        Private onEndServiceActivationDelegate As EndOperationDelegate
        
        Private onServiceActivationCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate trio for UsersDetails, which returns a single UsersDetailsResult rather than a
        ''' collection.
        ''' </summary>
        Private onBeginUsersDetailsDelegate As BeginOperationDelegate
        
        Private onEndUsersDetailsDelegate As EndOperationDelegate
        
        Private onUsersDetailsCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate trio for UserLogs, the last operation; it follows the same lazy pattern as all
        ''' the others.
        ''' </summary>
        Private onBeginUserLogsDelegate As BeginOperationDelegate
        
        Private onEndUserLogsDelegate As EndOperationDelegate
        
        Private onUserLogsCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Uses the single client endpoint configured for IUser in the application configuration.
        ''' ClientBase throws if there is no such endpoint, or if there are several and it cannot
        ''' choose one.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects the configured client endpoint whose name equals endpointConfigurationName, and
        ''' takes the binding, address and behaviours from configuration; ClientBase throws for an
        ''' unknown name.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Like the named-endpoint constructor, except that the configured address is replaced by
        ''' remoteAddress. The string must form a valid URI; binding and behaviours still come from
        ''' configuration.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string-address overload, but takes a ready EndpointAddress, which can also
        ''' carry identity and address headers.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Builds the endpoint entirely in code and reads no configuration. The binding and address
        ''' must match what the service exposes, otherwise opening the channel or the first call
        ''' fails.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Raised by OnUserFunctionsCompleted once a UserFunctionsAsync call has finished, whether
        ''' it succeeded or failed, so handlers check the error in the args before using the reply.
        ''' Attach handlers before calling the Async method, because a completion that finds no
        ''' handler is dropped.
        ''' </summary>
        Public Event UserFunctionsCompleted As System.EventHandler(Of UserFunctionsCompletedEventArgs)
        
        ''' <summary>
        ''' Reports DepartmentsAsync outcomes. When several calls are outstanding, the UserState in
        ''' the args is the only thing that identifies which call finished.
        ''' </summary>
        Public Event DepartmentsCompleted As System.EventHandler(Of DepartmentsCompletedEventArgs)
        
        ''' <summary>
        ''' Carries the CompanyDepartmentsListGetbyCompanyId collection, or the error, back to the
        ''' context that started the call.
        ''' </summary>
        Public Event CompanyDepartmentsListGetbyCompanyIdCompleted As System.EventHandler(Of CompanyDepartmentsListGetbyCompanyIdCompletedEventArgs)
        
        ''' <summary>
        ''' Raised for each finished ListUsersAsync call, exactly as often as the operation
        ''' completes; there is no batching of results.
        ''' </summary>
        Public Event ListUsersCompleted As System.EventHandler(Of ListUsersCompletedEventArgs)
        
        Public Event GetFormOwnerIdForFormCompleted As System.EventHandler(Of GetFormOwnerIdForFormCompletedEventArgs)
        
        Public Event UsersDetailCompleted As System.EventHandler(Of UsersDetailCompletedEventArgs)
        
        Public Event UserDetailCompleted As System.EventHandler(Of UserDetailCompletedEventArgs)
        
        ''' <summary>
        ''' Delivers MobileUserLogin outcomes. A transport failure shows up as the error in the
        ''' args, not as an exception from MobileUserLoginAsync.
        ''' </summary>
        Public Event MobileUserLoginCompleted As System.EventHandler(Of MobileUserLoginCompletedEventArgs)
        
        Public Event MobileForgotPasswordCompleted As System.EventHandler(Of MobileForgotPasswordCompletedEventArgs)
        
        Public Event MobileReSetPasswordCompleted As System.EventHandler(Of MobileReSetPasswordCompletedEventArgs)
        
        Public Event GetGroupPermissionsCompleted As System.EventHandler(Of GetGroupPermissionsCompletedEventArgs)
        
        Public Event CheckForOtherAdminsInCompanyCompleted As System.EventHandler(Of CheckForOtherAdminsInCompanyCompletedEventArgs)
        
        Public Event CheckIfUserIsCompanyAdminCompleted As System.EventHandler(Of CheckIfUserIsCompanyAdminCompletedEventArgs)
        
        ''' <summary>
        ''' Raised when ServiceActivationAsync finishes; the reply inside the args is a boxed
        ''' Boolean rather than a data object.
        ''' </summary>
        Public Event ServiceActivationCompleted As System.EventHandler(Of ServiceActivationCompletedEventArgs)
        
        Public Event UsersDetailsCompleted As System.EventHandler(Of UsersDetailsCompletedEventArgs)
        
        ''' <summary>
        ''' Last completion event. It follows the same pattern as the others: raised on the captured
        ''' context with results, error, cancelled flag and user state.
        ''' </summary>
        Public Event UserLogsCompleted As System.EventHandler(Of UserLogsCompletedEventArgs)
        
        ''' <summary>
        ''' Blocking call: sends UserDetails through the channel and waits for the UserResult reply.
        ''' The first use of Channel creates the channel and opens it if needed. Service faults and
        ''' communication errors surface here as exceptions, and communication errors leave the
        ''' channel faulted.
        ''' </summary>
        Public Function UserFunctions(ByVal UserDetails As UserManagementServiceConnector.UserManagementSvc.UserClass) As UserManagementServiceConnector.UserManagementSvc.UserResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.UserFunctions
            Return MyBase.Channel.UserFunctions(UserDetails)
        End Function
        
        ''' <summary>
        ''' Starts UserFunctions without blocking. The callback runs when the reply arrives, usually
        ''' on an I/O thread, and asyncState comes back as the AsyncState of the result.
        ''' EditorBrowsable Advanced hides this pair from default IntelliSense lists in favour of
        ''' UserFunctionsAsync.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginUserFunctions(ByVal UserDetails As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.BeginUserFunctions
            Return MyBase.Channel.BeginUserFunctions(UserDetails, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Must receive the IAsyncResult returned by the matching BeginUserFunctions, and only
        ''' once. It blocks if the call is still running and rethrows any error the call produced.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndUserFunctions(ByVal result As System.IAsyncResult) As UserManagementServiceConnector.UserManagementSvc.UserResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.EndUserFunctions
            Return MyBase.Channel.EndUserFunctions(result)
        End Function
        
        ''' <summary>
        ''' Begin step for InvokeAsync. inValues is the array built in UserFunctionsAsync, so index
        ''' 0 always holds the UserDetails argument. The explicit CType is what Option Strict
        ''' requires to take it back out of Object.
        ''' </summary>
        Private Function OnBeginUserFunctions(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim UserDetails As UserManagementServiceConnector.UserManagementSvc.UserClass = CType(inValues(0),UserManagementServiceConnector.UserManagementSvc.UserClass)
            Return Me.BeginUserFunctions(UserDetails, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the single UserResult in a one-element array, the shape InvokeAsync keeps as
        ''' Results; that array is handed unchanged to UserFunctionsCompletedEventArgs.
        ''' </summary>
        Private Function OnEndUserFunctions(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As UserManagementServiceConnector.UserManagementSvc.UserResult = Me.EndUserFunctions(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Runs the posted completion; state is the InvokeAsyncCompletedEventArgs built by
        ''' ClientBase. Checking the hidden UserFunctionsCompletedEvent field skips the cast and
        ''' allocation when no handler is attached, and in that case the outcome, including any
        ''' error, is discarded.
        ''' </summary>
        Private Sub OnUserFunctionsCompleted(ByVal state As Object)
            If (Not (Me.UserFunctionsCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs)
                RaiseEvent UserFunctionsCompleted(Me, New UserFunctionsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState, so handlers get no token to tell
        ''' concurrent UserFunctions calls apart.
        ''' </summary>
        Public Overloads Sub UserFunctionsAsync(ByVal UserDetails As UserManagementServiceConnector.UserManagementSvc.UserClass)
            Me.UserFunctionsAsync(UserDetails, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based entry point: it returns at once, and the outcome arrives later only through
        ''' UserFunctionsCompleted. The three delegates are created on first use and kept in fields.
        ''' The Nothing checks are not locked, but racing threads would each assign delegates to the
        ''' same methods, so the behaviour does not change.
        ''' </summary>
        Public Overloads Sub UserFunctionsAsync(ByVal UserDetails As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal userState As Object)
            If (Me.onBeginUserFunctionsDelegate Is Nothing) Then
                Me.onBeginUserFunctionsDelegate = AddressOf Me.OnBeginUserFunctions
            End If
            If (Me.onEndUserFunctionsDelegate Is Nothing) Then
                Me.onEndUserFunctionsDelegate = AddressOf Me.OnEndUserFunctions
            End If
            If (Me.onUserFunctionsCompletedDelegate Is Nothing) Then
                Me.onUserFunctionsCompletedDelegate = AddressOf Me.OnUserFunctionsCompleted
            End If
            ' Arguments travel as an Object array whose order must match the indexes read in
            ' OnBeginUserFunctions. ClientBase captures the current synchronization context here,
            ' and the completed event is later raised on it.
            MyBase.InvokeAsync(Me.onBeginUserFunctionsDelegate, New Object() {UserDetails}, Me.onEndUserFunctionsDelegate, Me.onUserFunctionsCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' The only operation here with two arguments: it sends the department and the user
        ''' together and blocks until one CompanyDepartmentResult comes back.
        ''' </summary>
        Public Function Departments(ByVal Department As UserManagementServiceConnector.UserManagementSvc.UserDepartment, ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass) As UserManagementServiceConnector.UserManagementSvc.CompanyDepartmentResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.Departments
            Return MyBase.Channel.Departments(Department, User)
        End Function
        
        ''' <summary>
        ''' Asynchronous start of Departments; both data arguments come before callback and
        ''' asyncState, matching the contract method's signature.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginDepartments(ByVal Department As UserManagementServiceConnector.UserManagementSvc.UserDepartment, ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.BeginDepartments
            Return MyBase.Channel.BeginDepartments(Department, User, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes Departments for the IAsyncResult from BeginDepartments, blocking if needed and
        ''' rethrowing failures from the call.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndDepartments(ByVal result As System.IAsyncResult) As UserManagementServiceConnector.UserManagementSvc.CompanyDepartmentResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.EndDepartments
            Return MyBase.Channel.EndDepartments(result)
        End Function
        
        ''' <summary>
        ''' Unpacks by position: DepartmentsAsync builds {Department, User}, so index 0 is cast to
        ''' UserDepartment and index 1 to UserClass. If the order changes in one place but not the
        ''' other, CType throws InvalidCastException for non-Nothing values, and ClientBase reports
        ''' that through DepartmentsCompleted instead of to the caller. A Nothing element converts
        ''' to Nothing and is passed on.
        ''' </summary>
        Private Function OnBeginDepartments(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim Department As UserManagementServiceConnector.UserManagementSvc.UserDepartment = CType(inValues(0),UserManagementServiceConnector.UserManagementSvc.UserDepartment)
            Dim User As UserManagementServiceConnector.UserManagementSvc.UserClass = CType(inValues(1),UserManagementServiceConnector.UserManagementSvc.UserClass)
            Return Me.BeginDepartments(Department, User, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Puts the CompanyDepartmentResult into a one-slot array; that slot is the whole of
        ''' e.Results that DepartmentsCompletedEventArgs later receives.
        ''' </summary>
        Private Function OnEndDepartments(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As UserManagementServiceConnector.UserManagementSvc.CompanyDepartmentResult = Me.EndDepartments(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Converts the ClientBase completion args into DepartmentsCompletedEventArgs, copying
        ''' results, error, cancelled flag and user state one to one.
        ''' </summary>
        Private Sub OnDepartmentsCompleted(ByVal state As Object)
            If (Not (Me.DepartmentsCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs)
                RaiseEvent DepartmentsCompleted(Me, New DepartmentsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two-argument form; it forwards with userState Nothing.
        ''' </summary>
        Public Overloads Sub DepartmentsAsync(ByVal Department As UserManagementServiceConnector.UserManagementSvc.UserDepartment, ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass)
            Me.DepartmentsAsync(Department, User, Nothing)
        End Sub
        
        ''' <summary>
        ''' Example: DepartmentsAsync(dept, usr, 7) sends the array {dept, usr}, and once the reply
        ''' is back it raises DepartmentsCompleted with UserState 7 on the context that made the
        ''' call.
        ''' </summary>
        Public Overloads Sub DepartmentsAsync(ByVal Department As UserManagementServiceConnector.UserManagementSvc.UserDepartment, ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal userState As Object)
            If (Me.onBeginDepartmentsDelegate Is Nothing) Then
                Me.onBeginDepartmentsDelegate = AddressOf Me.OnBeginDepartments
            End If
            If (Me.onEndDepartmentsDelegate Is Nothing) Then
                Me.onEndDepartmentsDelegate = AddressOf Me.OnEndDepartments
            End If
            If (Me.onDepartmentsCompletedDelegate Is Nothing) Then
                Me.onDepartmentsCompletedDelegate = AddressOf Me.OnDepartmentsCompleted
            End If
            ' The array length of two must match the two indexes read in OnBeginDepartments; a
            ' shorter array would make the begin step fail with IndexOutOfRangeException.
            MyBase.InvokeAsync(Me.onBeginDepartmentsDelegate, New Object() {Department, User}, Me.onEndDepartmentsDelegate, Me.onDepartmentsCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Returns every department record as an ObservableCollection of CompanyDepartmentResult
        ''' rather than an array, so the result can be bound directly to list controls that watch
        ''' for changes.
        ''' </summary>
        Public Function CompanyDepartmentsListGetbyCompanyId(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass) As System.Collections.ObjectModel.ObservableCollection(Of UserManagementServiceConnector.UserManagementSvc.CompanyDepartmentResult) Implements UserManagementServiceConnector.UserManagementSvc.IUser.CompanyDepartmentsListGetbyCompanyId
            Return MyBase.Channel.CompanyDepartmentsListGetbyCompanyId(User)
        End Function
        
        ''' <summary>
        ''' Starts the list request; the collection only becomes available through
        ''' EndCompanyDepartmentsListGetbyCompanyId.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginCompanyDepartmentsListGetbyCompanyId(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.BeginCompanyDepartmentsListGetbyCompanyId
            Return MyBase.Channel.BeginCompanyDepartmentsListGetbyCompanyId(User, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Yields the ObservableCollection for a call started by the matching Begin method; passing
        ''' an IAsyncResult from any other operation makes the channel reject it.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndCompanyDepartmentsListGetbyCompanyId(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of UserManagementServiceConnector.UserManagementSvc.CompanyDepartmentResult) Implements UserManagementServiceConnector.UserManagementSvc.IUser.EndCompanyDepartmentsListGetbyCompanyId
            Return MyBase.Channel.EndCompanyDepartmentsListGetbyCompanyId(result)
        End Function
        
        ''' <summary>
        ''' Index 0 is the UserClass that CompanyDepartmentsListGetbyCompanyIdAsync packed; it is
        ''' the only element.
        ''' </summary>
        Private Function OnBeginCompanyDepartmentsListGetbyCompanyId(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim User As UserManagementServiceConnector.UserManagementSvc.UserClass = CType(inValues(0),UserManagementServiceConnector.UserManagementSvc.UserClass)
            Return Me.BeginCompanyDepartmentsListGetbyCompanyId(User, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The whole collection becomes the single element of the array, not one element per
        ''' record; for example, ten departments still give an array of length one.
        ''' </summary>
        Private Function OnEndCompanyDepartmentsListGetbyCompanyId(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of UserManagementServiceConnector.UserManagementSvc.CompanyDepartmentResult) = Me.EndCompanyDepartmentsListGetbyCompanyId(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises CompanyDepartmentsListGetbyCompanyIdCompleted only when handlers exist; the
        ''' collection travels inside e.Results.
        ''' </summary>
        Private Sub OnCompanyDepartmentsListGetbyCompanyIdCompleted(ByVal state As Object)
            If (Not (Me.CompanyDepartmentsListGetbyCompanyIdCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs)
                RaiseEvent CompanyDepartmentsListGetbyCompanyIdCompleted(Me, New CompanyDepartmentsListGetbyCompanyIdCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub CompanyDepartmentsListGetbyCompanyIdAsync(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass)
            Me.CompanyDepartmentsListGetbyCompanyIdAsync(User, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy delegate setup as the other operations. Each Async call starts an independent
        ''' request even when an earlier one has not finished yet.
        ''' </summary>
        Public Overloads Sub CompanyDepartmentsListGetbyCompanyIdAsync(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal userState As Object)
            If (Me.onBeginCompanyDepartmentsListGetbyCompanyIdDelegate Is Nothing) Then
                Me.onBeginCompanyDepartmentsListGetbyCompanyIdDelegate = AddressOf Me.OnBeginCompanyDepartmentsListGetbyCompanyId
            End If
            If (Me.onEndCompanyDepartmentsListGetbyCompanyIdDelegate Is Nothing) Then
                Me.onEndCompanyDepartmentsListGetbyCompanyIdDelegate = AddressOf Me.OnEndCompanyDepartmentsListGetbyCompanyId
            End If
            If (Me.onCompanyDepartmentsListGetbyCompanyIdCompletedDelegate Is Nothing) Then
                Me.onCompanyDepartmentsListGetbyCompanyIdCompletedDelegate = AddressOf Me.OnCompanyDepartmentsListGetbyCompanyIdCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginCompanyDepartmentsListGetbyCompanyIdDelegate, New Object() {User}, Me.onEndCompanyDepartmentsListGetbyCompanyIdDelegate, Me.onCompanyDepartmentsListGetbyCompanyIdCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Blocking request for a list of users, returned as an ObservableCollection of UserResult.
        ''' </summary>
        Public Function ListUsers(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass) As System.Collections.ObjectModel.ObservableCollection(Of UserManagementServiceConnector.UserManagementSvc.UserResult) Implements UserManagementServiceConnector.UserManagementSvc.IUser.ListUsers
            Return MyBase.Channel.ListUsers(User)
        End Function
        
        ''' <summary>
        ''' Non-blocking start of ListUsers; pair it with EndListUsers on the same client instance.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginListUsers(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.BeginListUsers
            Return MyBase.Channel.BeginListUsers(User, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Finishes ListUsers; calling it before the operation completes blocks the calling thread
        ''' until it does.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndListUsers(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of UserManagementServiceConnector.UserManagementSvc.UserResult) Implements UserManagementServiceConnector.UserManagementSvc.IUser.EndListUsers
            Return MyBase.Channel.EndListUsers(result)
        End Function
        
        ''' <summary>
        ''' Takes the UserClass from index 0 of the array that ListUsersAsync built.
        ''' </summary>
        Private Function OnBeginListUsers(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim User As UserManagementServiceConnector.UserManagementSvc.UserClass = CType(inValues(0),UserManagementServiceConnector.UserManagementSvc.UserClass)
            Return Me.BeginListUsers(User, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Boxes the user collection as the single Results element.
        ''' </summary>
        Private Function OnEndListUsers(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of UserManagementServiceConnector.UserManagementSvc.UserResult) = Me.EndListUsers(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises ListUsersCompleted on the captured context; no handler means the fetched list is
        ''' thrown away.
        ''' </summary>
        Private Sub OnListUsersCompleted(ByVal state As Object)
            If (Not (Me.ListUsersCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs)
                RaiseEvent ListUsersCompleted(Me, New ListUsersCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub ListUsersAsync(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass)
            Me.ListUsersAsync(User, Nothing)
        End Sub
        
        ''' <summary>
        ''' Entry point for the event-based list call; results are delivered only through
        ''' ListUsersCompleted.
        ''' </summary>
        Public Overloads Sub ListUsersAsync(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal userState As Object)
            If (Me.onBeginListUsersDelegate Is Nothing) Then
                Me.onBeginListUsersDelegate = AddressOf Me.OnBeginListUsers
            End If
            If (Me.onEndListUsersDelegate Is Nothing) Then
                Me.onEndListUsersDelegate = AddressOf Me.OnEndListUsers
            End If
            If (Me.onListUsersCompletedDelegate Is Nothing) Then
                Me.onListUsersCompletedDelegate = AddressOf Me.OnListUsersCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginListUsersDelegate, New Object() {User}, Me.onEndListUsersDelegate, Me.onListUsersCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Blocking call that sends a UserClass and returns one FormOwnerDetailsResult.
        ''' </summary>
        Public Function GetFormOwnerIdForForm(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass) As UserManagementServiceConnector.UserManagementSvc.FormOwnerDetailsResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.GetFormOwnerIdForForm
            Return MyBase.Channel.GetFormOwnerIdForForm(User)
        End Function
        
        ''' <summary>
        ''' Starts GetFormOwnerIdForForm asynchronously; the reply is read by
        ''' EndGetFormOwnerIdForForm.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginGetFormOwnerIdForForm(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.BeginGetFormOwnerIdForForm
            Return MyBase.Channel.BeginGetFormOwnerIdForForm(User, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes GetFormOwnerIdForForm and returns its FormOwnerDetailsResult or rethrows the
        ''' failure.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndGetFormOwnerIdForForm(ByVal result As System.IAsyncResult) As UserManagementServiceConnector.UserManagementSvc.FormOwnerDetailsResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.EndGetFormOwnerIdForForm
            Return MyBase.Channel.EndGetFormOwnerIdForForm(result)
        End Function
        
        ''' <summary>
        ''' Recovers the single UserClass argument from index 0.
        ''' </summary>
        Private Function OnBeginGetFormOwnerIdForForm(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim User As UserManagementServiceConnector.UserManagementSvc.UserClass = CType(inValues(0),UserManagementServiceConnector.UserManagementSvc.UserClass)
            Return Me.BeginGetFormOwnerIdForForm(User, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the FormOwnerDetailsResult for InvokeAsync.
        ''' </summary>
        Private Function OnEndGetFormOwnerIdForForm(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As UserManagementServiceConnector.UserManagementSvc.FormOwnerDetailsResult = Me.EndGetFormOwnerIdForForm(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Forwards the completion to GetFormOwnerIdForFormCompleted handlers, if any are attached.
        ''' </summary>
        Private Sub OnGetFormOwnerIdForFormCompleted(ByVal state As Object)
            If (Not (Me.GetFormOwnerIdForFormCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs)
                RaiseEvent GetFormOwnerIdForFormCompleted(Me, New GetFormOwnerIdForFormCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub GetFormOwnerIdForFormAsync(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass)
            Me.GetFormOwnerIdForFormAsync(User, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues GetFormOwnerIdForForm through InvokeAsync with the array {User}.
        ''' </summary>
        Public Overloads Sub GetFormOwnerIdForFormAsync(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal userState As Object)
            If (Me.onBeginGetFormOwnerIdForFormDelegate Is Nothing) Then
                Me.onBeginGetFormOwnerIdForFormDelegate = AddressOf Me.OnBeginGetFormOwnerIdForForm
            End If
            If (Me.onEndGetFormOwnerIdForFormDelegate Is Nothing) Then
                Me.onEndGetFormOwnerIdForFormDelegate = AddressOf Me.OnEndGetFormOwnerIdForForm
            End If
            If (Me.onGetFormOwnerIdForFormCompletedDelegate Is Nothing) Then
                Me.onGetFormOwnerIdForFormCompletedDelegate = AddressOf Me.OnGetFormOwnerIdForFormCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginGetFormOwnerIdForFormDelegate, New Object() {User}, Me.onEndGetFormOwnerIdForFormDelegate, Me.onGetFormOwnerIdForFormCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Returns a collection of UserDetailsResult, whereas UserDetail returns a single
        ''' UserDetailsResult and UsersDetails returns a UsersDetailsResult; the three names differ
        ''' by one letter, so check the return type when choosing.
        ''' </summary>
        Public Function UsersDetail(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass) As System.Collections.ObjectModel.ObservableCollection(Of UserManagementServiceConnector.UserManagementSvc.UserDetailsResult) Implements UserManagementServiceConnector.UserManagementSvc.IUser.UsersDetail
            Return MyBase.Channel.UsersDetail(User)
        End Function
        
        ''' <summary>
        ''' Begins the UsersDetail collection request without blocking.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginUsersDetail(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.BeginUsersDetail
            Return MyBase.Channel.BeginUsersDetail(User, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Ends UsersDetail and returns the collection of UserDetailsResult.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndUsersDetail(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of UserManagementServiceConnector.UserManagementSvc.UserDetailsResult) Implements UserManagementServiceConnector.UserManagementSvc.IUser.EndUsersDetail
            Return MyBase.Channel.EndUsersDetail(result)
        End Function
        
        ''' <summary>
        ''' Index 0 holds the UserClass that UsersDetailAsync packed.
        ''' </summary>
        Private Function OnBeginUsersDetail(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim User As UserManagementServiceConnector.UserManagementSvc.UserClass = CType(inValues(0),UserManagementServiceConnector.UserManagementSvc.UserClass)
            Return Me.BeginUsersDetail(User, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The collection goes into a one-element array, as with the other list operations.
        ''' </summary>
        Private Function OnEndUsersDetail(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of UserManagementServiceConnector.UserManagementSvc.UserDetailsResult) = Me.EndUsersDetail(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises UsersDetailCompleted, which is a different event from UsersDetailsCompleted.
        ''' </summary>
        Private Sub OnUsersDetailCompleted(ByVal state As Object)
            If (Not (Me.UsersDetailCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs)
                RaiseEvent UsersDetailCompleted(Me, New UsersDetailCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub UsersDetailAsync(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass)
            Me.UsersDetailAsync(User, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily wires the UsersDetail delegates and starts the call; its completion raises
        ''' UsersDetailCompleted.
        ''' </summary>
        Public Overloads Sub UsersDetailAsync(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal userState As Object)
            If (Me.onBeginUsersDetailDelegate Is Nothing) Then
                Me.onBeginUsersDetailDelegate = AddressOf Me.OnBeginUsersDetail
            End If
            If (Me.onEndUsersDetailDelegate Is Nothing) Then
                Me.onEndUsersDetailDelegate = AddressOf Me.OnEndUsersDetail
            End If
            If (Me.onUsersDetailCompletedDelegate Is Nothing) Then
                Me.onUsersDetailCompletedDelegate = AddressOf Me.OnUsersDetailCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginUsersDetailDelegate, New Object() {User}, Me.onEndUsersDetailDelegate, Me.onUsersDetailCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Blocking lookup that returns a single UserDetailsResult for the supplied UserClass.
        ''' </summary>
        Public Function UserDetail(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass) As UserManagementServiceConnector.UserManagementSvc.UserDetailsResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.UserDetail
            Return MyBase.Channel.UserDetail(User)
        End Function
        
        ''' <summary>
        ''' Asynchronous start of UserDetail.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginUserDetail(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.BeginUserDetail
            Return MyBase.Channel.BeginUserDetail(User, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the UserDetailsResult of a finished UserDetail call.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndUserDetail(ByVal result As System.IAsyncResult) As UserManagementServiceConnector.UserManagementSvc.UserDetailsResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.EndUserDetail
            Return MyBase.Channel.EndUserDetail(result)
        End Function
        
        ''' <summary>
        ''' Unpacks the UserClass from the one-element array built by UserDetailAsync.
        ''' </summary>
        Private Function OnBeginUserDetail(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim User As UserManagementServiceConnector.UserManagementSvc.UserClass = CType(inValues(0),UserManagementServiceConnector.UserManagementSvc.UserClass)
            Return Me.BeginUserDetail(User, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the single record for the completion step.
        ''' </summary>
        Private Function OnEndUserDetail(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As UserManagementServiceConnector.UserManagementSvc.UserDetailsResult = Me.EndUserDetail(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises UserDetailCompleted for attached handlers only.
        ''' </summary>
        Private Sub OnUserDetailCompleted(ByVal state As Object)
            If (Not (Me.UserDetailCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs)
                RaiseEvent UserDetailCompleted(Me, New UserDetailCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub UserDetailAsync(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass)
            Me.UserDetailAsync(User, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts UserDetail through InvokeAsync; the outcome comes back through
        ''' UserDetailCompleted.
        ''' </summary>
        Public Overloads Sub UserDetailAsync(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal userState As Object)
            If (Me.onBeginUserDetailDelegate Is Nothing) Then
                Me.onBeginUserDetailDelegate = AddressOf Me.OnBeginUserDetail
            End If
            If (Me.onEndUserDetailDelegate Is Nothing) Then
                Me.onEndUserDetailDelegate = AddressOf Me.OnEndUserDetail
            End If
            If (Me.onUserDetailCompletedDelegate Is Nothing) Then
                Me.onUserDetailCompletedDelegate = AddressOf Me.OnUserDetailCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginUserDetailDelegate, New Object() {User}, Me.onEndUserDetailDelegate, Me.onUserDetailCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Sends the UserClass to MobileUserLogin and returns a UserResult; the UserClass is
        ''' serialized as a whole, so every field set on it travels over the binding.
        ''' </summary>
        Public Function MobileUserLogin(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass) As UserManagementServiceConnector.UserManagementSvc.UserResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.MobileUserLogin
            Return MyBase.Channel.MobileUserLogin(User)
        End Function
        
        ''' <summary>
        ''' Starts MobileUserLogin asynchronously.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginMobileUserLogin(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.BeginMobileUserLogin
            Return MyBase.Channel.BeginMobileUserLogin(User, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the UserResult of a finished MobileUserLogin call, or rethrows its error.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndMobileUserLogin(ByVal result As System.IAsyncResult) As UserManagementServiceConnector.UserManagementSvc.UserResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.EndMobileUserLogin
            Return MyBase.Channel.EndMobileUserLogin(result)
        End Function
        
        ''' <summary>
        ''' Index 0 carries the UserClass packed by MobileUserLoginAsync.
        ''' </summary>
        Private Function OnBeginMobileUserLogin(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim User As UserManagementServiceConnector.UserManagementSvc.UserClass = CType(inValues(0),UserManagementServiceConnector.UserManagementSvc.UserClass)
            Return Me.BeginMobileUserLogin(User, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the UserResult for InvokeAsync.
        ''' </summary>
        Private Function OnEndMobileUserLogin(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As UserManagementServiceConnector.UserManagementSvc.UserResult = Me.EndMobileUserLogin(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Delivers the login outcome to MobileUserLoginCompleted handlers.
        ''' </summary>
        Private Sub OnMobileUserLoginCompleted(ByVal state As Object)
            If (Not (Me.MobileUserLoginCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs)
                RaiseEvent MobileUserLoginCompleted(Me, New MobileUserLoginCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub MobileUserLoginAsync(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass)
            Me.MobileUserLoginAsync(User, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues MobileUserLogin and returns immediately; callers learn the result only from
        ''' MobileUserLoginCompleted.
        ''' </summary>
        Public Overloads Sub MobileUserLoginAsync(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal userState As Object)
            If (Me.onBeginMobileUserLoginDelegate Is Nothing) Then
                Me.onBeginMobileUserLoginDelegate = AddressOf Me.OnBeginMobileUserLogin
            End If
            If (Me.onEndMobileUserLoginDelegate Is Nothing) Then
                Me.onEndMobileUserLoginDelegate = AddressOf Me.OnEndMobileUserLogin
            End If
            If (Me.onMobileUserLoginCompletedDelegate Is Nothing) Then
                Me.onMobileUserLoginCompletedDelegate = AddressOf Me.OnMobileUserLoginCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginMobileUserLoginDelegate, New Object() {User}, Me.onEndMobileUserLoginDelegate, Me.onMobileUserLoginCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Blocking MobileForgotPassword call; it uses the same UserClass-in, UserResult-out shape
        ''' as MobileUserLogin.
        ''' </summary>
        Public Function MobileForgotPassword(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass) As UserManagementServiceConnector.UserManagementSvc.UserResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.MobileForgotPassword
            Return MyBase.Channel.MobileForgotPassword(User)
        End Function
        
        ''' <summary>
        ''' Asynchronous start of MobileForgotPassword.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginMobileForgotPassword(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.BeginMobileForgotPassword
            Return MyBase.Channel.BeginMobileForgotPassword(User, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes MobileForgotPassword and returns its UserResult.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndMobileForgotPassword(ByVal result As System.IAsyncResult) As UserManagementServiceConnector.UserManagementSvc.UserResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.EndMobileForgotPassword
            Return MyBase.Channel.EndMobileForgotPassword(result)
        End Function
        
        ''' <summary>
        ''' Takes the UserClass back out of index 0.
        ''' </summary>
        Private Function OnBeginMobileForgotPassword(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim User As UserManagementServiceConnector.UserManagementSvc.UserClass = CType(inValues(0),UserManagementServiceConnector.UserManagementSvc.UserClass)
            Return Me.BeginMobileForgotPassword(User, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the UserResult for the completion step.
        ''' </summary>
        Private Function OnEndMobileForgotPassword(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As UserManagementServiceConnector.UserManagementSvc.UserResult = Me.EndMobileForgotPassword(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises MobileForgotPasswordCompleted if any handler is attached.
        ''' </summary>
        Private Sub OnMobileForgotPasswordCompleted(ByVal state As Object)
            If (Not (Me.MobileForgotPasswordCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs)
                RaiseEvent MobileForgotPasswordCompleted(Me, New MobileForgotPasswordCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub MobileForgotPasswordAsync(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass)
            Me.MobileForgotPasswordAsync(User, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues MobileForgotPassword with the array {User}.
        ''' </summary>
        Public Overloads Sub MobileForgotPasswordAsync(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal userState As Object)
            If (Me.onBeginMobileForgotPasswordDelegate Is Nothing) Then
                Me.onBeginMobileForgotPasswordDelegate = AddressOf Me.OnBeginMobileForgotPassword
            End If
            If (Me.onEndMobileForgotPasswordDelegate Is Nothing) Then
                Me.onEndMobileForgotPasswordDelegate = AddressOf Me.OnEndMobileForgotPassword
            End If
            If (Me.onMobileForgotPasswordCompletedDelegate Is Nothing) Then
                Me.onMobileForgotPasswordCompletedDelegate = AddressOf Me.OnMobileForgotPasswordCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginMobileForgotPasswordDelegate, New Object() {User}, Me.onEndMobileForgotPasswordDelegate, Me.onMobileForgotPasswordCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Blocking MobileReSetPassword call, returning a UserResult.
        ''' </summary>
        Public Function MobileReSetPassword(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass) As UserManagementServiceConnector.UserManagementSvc.UserResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.MobileReSetPassword
            Return MyBase.Channel.MobileReSetPassword(User)
        End Function
        
        ''' <summary>
        ''' Asynchronous start of MobileReSetPassword.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginMobileReSetPassword(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.BeginMobileReSetPassword
            Return MyBase.Channel.BeginMobileReSetPassword(User, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes MobileReSetPassword and returns its UserResult or rethrows its error.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndMobileReSetPassword(ByVal result As System.IAsyncResult) As UserManagementServiceConnector.UserManagementSvc.UserResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.EndMobileReSetPassword
            Return MyBase.Channel.EndMobileReSetPassword(result)
        End Function
        
        ''' <summary>
        ''' Unpacks the UserClass from index 0.
        ''' </summary>
        Private Function OnBeginMobileReSetPassword(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim User As UserManagementServiceConnector.UserManagementSvc.UserClass = CType(inValues(0),UserManagementServiceConnector.UserManagementSvc.UserClass)
            Return Me.BeginMobileReSetPassword(User, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the UserResult for InvokeAsync.
        ''' </summary>
        Private Function OnEndMobileReSetPassword(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As UserManagementServiceConnector.UserManagementSvc.UserResult = Me.EndMobileReSetPassword(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises MobileReSetPasswordCompleted for attached handlers.
        ''' </summary>
        Private Sub OnMobileReSetPasswordCompleted(ByVal state As Object)
            If (Not (Me.MobileReSetPasswordCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs)
                RaiseEvent MobileReSetPasswordCompleted(Me, New MobileReSetPasswordCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub MobileReSetPasswordAsync(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass)
            Me.MobileReSetPasswordAsync(User, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues MobileReSetPassword; the completion is reported through
        ''' MobileReSetPasswordCompleted.
        ''' </summary>
        Public Overloads Sub MobileReSetPasswordAsync(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal userState As Object)
            If (Me.onBeginMobileReSetPasswordDelegate Is Nothing) Then
                Me.onBeginMobileReSetPasswordDelegate = AddressOf Me.OnBeginMobileReSetPassword
            End If
            If (Me.onEndMobileReSetPasswordDelegate Is Nothing) Then
                Me.onEndMobileReSetPasswordDelegate = AddressOf Me.OnEndMobileReSetPassword
            End If
            If (Me.onMobileReSetPasswordCompletedDelegate Is Nothing) Then
                Me.onMobileReSetPasswordCompletedDelegate = AddressOf Me.OnMobileReSetPasswordCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginMobileReSetPasswordDelegate, New Object() {User}, Me.onEndMobileReSetPasswordDelegate, Me.onMobileReSetPasswordCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Blocking request for group permissions; the reply type is UserResult, the same type used
        ''' by the login and password operations.
        ''' </summary>
        Public Function GetGroupPermissions(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass) As UserManagementServiceConnector.UserManagementSvc.UserResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.GetGroupPermissions
            Return MyBase.Channel.GetGroupPermissions(User)
        End Function
        
        ''' <summary>
        ''' Asynchronous start of GetGroupPermissions.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginGetGroupPermissions(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.BeginGetGroupPermissions
            Return MyBase.Channel.BeginGetGroupPermissions(User, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the UserResult of a finished GetGroupPermissions call.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndGetGroupPermissions(ByVal result As System.IAsyncResult) As UserManagementServiceConnector.UserManagementSvc.UserResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.EndGetGroupPermissions
            Return MyBase.Channel.EndGetGroupPermissions(result)
        End Function
        
        ''' <summary>
        ''' Index 0 is the UserClass from GetGroupPermissionsAsync.
        ''' </summary>
        Private Function OnBeginGetGroupPermissions(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim User As UserManagementServiceConnector.UserManagementSvc.UserClass = CType(inValues(0),UserManagementServiceConnector.UserManagementSvc.UserClass)
            Return Me.BeginGetGroupPermissions(User, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the UserResult for the completion step.
        ''' </summary>
        Private Function OnEndGetGroupPermissions(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As UserManagementServiceConnector.UserManagementSvc.UserResult = Me.EndGetGroupPermissions(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises GetGroupPermissionsCompleted if handlers exist.
        ''' </summary>
        Private Sub OnGetGroupPermissionsCompleted(ByVal state As Object)
            If (Not (Me.GetGroupPermissionsCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs)
                RaiseEvent GetGroupPermissionsCompleted(Me, New GetGroupPermissionsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub GetGroupPermissionsAsync(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass)
            Me.GetGroupPermissionsAsync(User, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues GetGroupPermissions through InvokeAsync with the array {User}.
        ''' </summary>
        Public Overloads Sub GetGroupPermissionsAsync(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal userState As Object)
            If (Me.onBeginGetGroupPermissionsDelegate Is Nothing) Then
                Me.onBeginGetGroupPermissionsDelegate = AddressOf Me.OnBeginGetGroupPermissions
            End If
            If (Me.onEndGetGroupPermissionsDelegate Is Nothing) Then
                Me.onEndGetGroupPermissionsDelegate = AddressOf Me.OnEndGetGroupPermissions
            End If
            If (Me.onGetGroupPermissionsCompletedDelegate Is Nothing) Then
                Me.onGetGroupPermissionsCompletedDelegate = AddressOf Me.OnGetGroupPermissionsCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginGetGroupPermissionsDelegate, New Object() {User}, Me.onEndGetGroupPermissionsDelegate, Me.onGetGroupPermissionsCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Blocking check that returns an AdminCheckResult for the supplied UserClass.
        ''' </summary>
        Public Function CheckForOtherAdminsInCompany(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass) As UserManagementServiceConnector.UserManagementSvc.AdminCheckResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.CheckForOtherAdminsInCompany
            Return MyBase.Channel.CheckForOtherAdminsInCompany(User)
        End Function
        
        ''' <summary>
        ''' Asynchronous start of CheckForOtherAdminsInCompany.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginCheckForOtherAdminsInCompany(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.BeginCheckForOtherAdminsInCompany
            Return MyBase.Channel.BeginCheckForOtherAdminsInCompany(User, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes CheckForOtherAdminsInCompany and returns its AdminCheckResult.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndCheckForOtherAdminsInCompany(ByVal result As System.IAsyncResult) As UserManagementServiceConnector.UserManagementSvc.AdminCheckResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.EndCheckForOtherAdminsInCompany
            Return MyBase.Channel.EndCheckForOtherAdminsInCompany(result)
        End Function
        
        ''' <summary>
        ''' Unpacks the single UserClass argument from index 0.
        ''' </summary>
        Private Function OnBeginCheckForOtherAdminsInCompany(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim User As UserManagementServiceConnector.UserManagementSvc.UserClass = CType(inValues(0),UserManagementServiceConnector.UserManagementSvc.UserClass)
            Return Me.BeginCheckForOtherAdminsInCompany(User, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the AdminCheckResult for InvokeAsync.
        ''' </summary>
        Private Function OnEndCheckForOtherAdminsInCompany(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As UserManagementServiceConnector.UserManagementSvc.AdminCheckResult = Me.EndCheckForOtherAdminsInCompany(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises CheckForOtherAdminsInCompanyCompleted for attached handlers.
        ''' </summary>
        Private Sub OnCheckForOtherAdminsInCompanyCompleted(ByVal state As Object)
            If (Not (Me.CheckForOtherAdminsInCompanyCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs)
                RaiseEvent CheckForOtherAdminsInCompanyCompleted(Me, New CheckForOtherAdminsInCompanyCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub CheckForOtherAdminsInCompanyAsync(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass)
            Me.CheckForOtherAdminsInCompanyAsync(User, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues CheckForOtherAdminsInCompany; it has its own delegates and event even though its
        ''' reply type matches CheckIfUserIsCompanyAdmin.
        ''' </summary>
        Public Overloads Sub CheckForOtherAdminsInCompanyAsync(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal userState As Object)
            If (Me.onBeginCheckForOtherAdminsInCompanyDelegate Is Nothing) Then
                Me.onBeginCheckForOtherAdminsInCompanyDelegate = AddressOf Me.OnBeginCheckForOtherAdminsInCompany
            End If
            If (Me.onEndCheckForOtherAdminsInCompanyDelegate Is Nothing) Then
                Me.onEndCheckForOtherAdminsInCompanyDelegate = AddressOf Me.OnEndCheckForOtherAdminsInCompany
            End If
            If (Me.onCheckForOtherAdminsInCompanyCompletedDelegate Is Nothing) Then
                Me.onCheckForOtherAdminsInCompanyCompletedDelegate = AddressOf Me.OnCheckForOtherAdminsInCompanyCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginCheckForOtherAdminsInCompanyDelegate, New Object() {User}, Me.onEndCheckForOtherAdminsInCompanyDelegate, Me.onCheckForOtherAdminsInCompanyCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Blocking check that also returns an AdminCheckResult; handlers for the two admin checks
        ''' must subscribe to their own events.
        ''' </summary>
        Public Function CheckIfUserIsCompanyAdmin(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass) As UserManagementServiceConnector.UserManagementSvc.AdminCheckResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.CheckIfUserIsCompanyAdmin
            Return MyBase.Channel.CheckIfUserIsCompanyAdmin(User)
        End Function
        
        ''' <summary>
        ''' Asynchronous start of CheckIfUserIsCompanyAdmin.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginCheckIfUserIsCompanyAdmin(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.BeginCheckIfUserIsCompanyAdmin
            Return MyBase.Channel.BeginCheckIfUserIsCompanyAdmin(User, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the AdminCheckResult of a finished CheckIfUserIsCompanyAdmin call.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndCheckIfUserIsCompanyAdmin(ByVal result As System.IAsyncResult) As UserManagementServiceConnector.UserManagementSvc.AdminCheckResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.EndCheckIfUserIsCompanyAdmin
            Return MyBase.Channel.EndCheckIfUserIsCompanyAdmin(result)
        End Function
        
        ''' <summary>
        ''' Index 0 is the UserClass packed by CheckIfUserIsCompanyAdminAsync.
        ''' </summary>
        Private Function OnBeginCheckIfUserIsCompanyAdmin(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim User As UserManagementServiceConnector.UserManagementSvc.UserClass = CType(inValues(0),UserManagementServiceConnector.UserManagementSvc.UserClass)
            Return Me.BeginCheckIfUserIsCompanyAdmin(User, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the AdminCheckResult for the completion step.
        ''' </summary>
        Private Function OnEndCheckIfUserIsCompanyAdmin(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As UserManagementServiceConnector.UserManagementSvc.AdminCheckResult = Me.EndCheckIfUserIsCompanyAdmin(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises CheckIfUserIsCompanyAdminCompleted if any handler is attached.
        ''' </summary>
        Private Sub OnCheckIfUserIsCompanyAdminCompleted(ByVal state As Object)
            If (Not (Me.CheckIfUserIsCompanyAdminCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs)
                RaiseEvent CheckIfUserIsCompanyAdminCompleted(Me, New CheckIfUserIsCompanyAdminCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub CheckIfUserIsCompanyAdminAsync(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass)
            Me.CheckIfUserIsCompanyAdminAsync(User, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues CheckIfUserIsCompanyAdmin with the array {User}.
        ''' </summary>
        Public Overloads Sub CheckIfUserIsCompanyAdminAsync(ByVal User As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal userState As Object)
            If (Me.onBeginCheckIfUserIsCompanyAdminDelegate Is Nothing) Then
                Me.onBeginCheckIfUserIsCompanyAdminDelegate = AddressOf Me.OnBeginCheckIfUserIsCompanyAdmin
            End If
            If (Me.onEndCheckIfUserIsCompanyAdminDelegate Is Nothing) Then
                Me.onEndCheckIfUserIsCompanyAdminDelegate = AddressOf Me.OnEndCheckIfUserIsCompanyAdmin
            End If
            If (Me.onCheckIfUserIsCompanyAdminCompletedDelegate Is Nothing) Then
                Me.onCheckIfUserIsCompanyAdminCompletedDelegate = AddressOf Me.OnCheckIfUserIsCompanyAdminCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginCheckIfUserIsCompanyAdminDelegate, New Object() {User}, Me.onEndCheckIfUserIsCompanyAdminDelegate, Me.onCheckIfUserIsCompanyAdminCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Parameterless blocking call returning a Boolean. Like every operation, it opens the
        ''' channel on first use, so it can be the first call made on a fresh client.
        ''' </summary>
        Public Function ServiceActivation() As Boolean Implements UserManagementServiceConnector.UserManagementSvc.IUser.ServiceActivation
            Return MyBase.Channel.ServiceActivation
        End Function
        
        ''' <summary>
        ''' Begin takes only callback and asyncState, because the operation has no data arguments.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginServiceActivation(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.BeginServiceActivation
            Return MyBase.Channel.BeginServiceActivation(callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the Boolean result of a finished ServiceActivation call.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndServiceActivation(ByVal result As System.IAsyncResult) As Boolean Implements UserManagementServiceConnector.UserManagementSvc.IUser.EndServiceActivation
            Return MyBase.Channel.EndServiceActivation(result)
        End Function
        
        ''' <summary>
        ''' Ignores inValues entirely: ServiceActivationAsync passes Nothing for it, so reading any
        ''' index here would throw NullReferenceException.
        ''' </summary>
        Private Function OnBeginServiceActivation(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginServiceActivation(callback, asyncState)
        End Function
        
        Private Function OnEndServiceActivation(ByVal result As System.IAsyncResult) As Object()
            ' The Boolean is boxed into the one-element array; for a True reply, e.Results holds a
            ' single boxed True.
            Dim retVal As Boolean = Me.EndServiceActivation(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises ServiceActivationCompleted when handlers exist.
        ''' </summary>
        Private Sub OnServiceActivationCompleted(ByVal state As Object)
            If (Not (Me.ServiceActivationCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs)
                RaiseEvent ServiceActivationCompleted(Me, New ServiceActivationCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub ServiceActivationAsync()
            Me.ServiceActivationAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues ServiceActivation; the argument array is Nothing rather than an empty array,
        ''' which is acceptable only because OnBeginServiceActivation never touches it.
        ''' </summary>
        Public Overloads Sub ServiceActivationAsync(ByVal userState As Object)
            If (Me.onBeginServiceActivationDelegate Is Nothing) Then
                Me.onBeginServiceActivationDelegate = AddressOf Me.OnBeginServiceActivation
            End If
            If (Me.onEndServiceActivationDelegate Is Nothing) Then
                Me.onEndServiceActivationDelegate = AddressOf Me.OnEndServiceActivation
            End If
            If (Me.onServiceActivationCompletedDelegate Is Nothing) Then
                Me.onServiceActivationCompletedDelegate = AddressOf Me.OnServiceActivationCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginServiceActivationDelegate, Nothing, Me.onEndServiceActivationDelegate, Me.onServiceActivationCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Blocking call returning one UsersDetailsResult. It is distinct from UsersDetail, which
        ''' returns a collection of UserDetailsResult.
        ''' </summary>
        Public Function UsersDetails(ByVal user As UserManagementServiceConnector.UserManagementSvc.UserClass) As UserManagementServiceConnector.UserManagementSvc.UsersDetailsResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.UsersDetails
            Return MyBase.Channel.UsersDetails(user)
        End Function
        
        ''' <summary>
        ''' Asynchronous start of UsersDetails.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginUsersDetails(ByVal user As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.BeginUsersDetails
            Return MyBase.Channel.BeginUsersDetails(user, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes UsersDetails and returns its UsersDetailsResult.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndUsersDetails(ByVal result As System.IAsyncResult) As UserManagementServiceConnector.UserManagementSvc.UsersDetailsResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.EndUsersDetails
            Return MyBase.Channel.EndUsersDetails(result)
        End Function
        
        ''' <summary>
        ''' Unpacks the UserClass from index 0 of the array built by UsersDetailsAsync.
        ''' </summary>
        Private Function OnBeginUsersDetails(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim user As UserManagementServiceConnector.UserManagementSvc.UserClass = CType(inValues(0),UserManagementServiceConnector.UserManagementSvc.UserClass)
            Return Me.BeginUsersDetails(user, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the UsersDetailsResult for InvokeAsync.
        ''' </summary>
        Private Function OnEndUsersDetails(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As UserManagementServiceConnector.UserManagementSvc.UsersDetailsResult = Me.EndUsersDetails(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises UsersDetailsCompleted, not UsersDetailCompleted.
        ''' </summary>
        Private Sub OnUsersDetailsCompleted(ByVal state As Object)
            If (Not (Me.UsersDetailsCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs)
                RaiseEvent UsersDetailsCompleted(Me, New UsersDetailsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub UsersDetailsAsync(ByVal user As UserManagementServiceConnector.UserManagementSvc.UserClass)
            Me.UsersDetailsAsync(user, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues UsersDetails with the array {user}; its completion goes to UsersDetailsCompleted.
        ''' </summary>
        Public Overloads Sub UsersDetailsAsync(ByVal user As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal userState As Object)
            If (Me.onBeginUsersDetailsDelegate Is Nothing) Then
                Me.onBeginUsersDetailsDelegate = AddressOf Me.OnBeginUsersDetails
            End If
            If (Me.onEndUsersDetailsDelegate Is Nothing) Then
                Me.onEndUsersDetailsDelegate = AddressOf Me.OnEndUsersDetails
            End If
            If (Me.onUsersDetailsCompletedDelegate Is Nothing) Then
                Me.onUsersDetailsCompletedDelegate = AddressOf Me.OnUsersDetailsCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginUsersDetailsDelegate, New Object() {user}, Me.onEndUsersDetailsDelegate, Me.onUsersDetailsCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Blocking request that returns one UsersLogResult for the supplied UserClass.
        ''' </summary>
        Public Function UserLogs(ByVal user As UserManagementServiceConnector.UserManagementSvc.UserClass) As UserManagementServiceConnector.UserManagementSvc.UsersLogResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.UserLogs
            Return MyBase.Channel.UserLogs(user)
        End Function
        
        ''' <summary>
        ''' Asynchronous start of UserLogs.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginUserLogs(ByVal user As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.BeginUserLogs
            Return MyBase.Channel.BeginUserLogs(user, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the UsersLogResult of a finished UserLogs call, or rethrows its error.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndUserLogs(ByVal result As System.IAsyncResult) As UserManagementServiceConnector.UserManagementSvc.UsersLogResult Implements UserManagementServiceConnector.UserManagementSvc.IUser.EndUserLogs
            Return MyBase.Channel.EndUserLogs(result)
        End Function
        
        ''' <summary>
        ''' Takes the UserClass back out of index 0.
        ''' </summary>
        Private Function OnBeginUserLogs(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim user As UserManagementServiceConnector.UserManagementSvc.UserClass = CType(inValues(0),UserManagementServiceConnector.UserManagementSvc.UserClass)
            Return Me.BeginUserLogs(user, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the UsersLogResult for the completion step.
        ''' </summary>
        Private Function OnEndUserLogs(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As UserManagementServiceConnector.UserManagementSvc.UsersLogResult = Me.EndUserLogs(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises UserLogsCompleted for attached handlers; without any, the log result is dropped.
        ''' </summary>
        Private Sub OnUserLogsCompleted(ByVal state As Object)
            If (Not (Me.UserLogsCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of UserManagementServiceConnector.UserManagementSvc.IUser).InvokeAsyncCompletedEventArgs)
                RaiseEvent UserLogsCompleted(Me, New UserLogsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub UserLogsAsync(ByVal user As UserManagementServiceConnector.UserManagementSvc.UserClass)
            Me.UserLogsAsync(user, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues UserLogs through InvokeAsync; the result arrives only through UserLogsCompleted.
        ''' </summary>
        Public Overloads Sub UserLogsAsync(ByVal user As UserManagementServiceConnector.UserManagementSvc.UserClass, ByVal userState As Object)
            If (Me.onBeginUserLogsDelegate Is Nothing) Then
                Me.onBeginUserLogsDelegate = AddressOf Me.OnBeginUserLogs
            End If
            If (Me.onEndUserLogsDelegate Is Nothing) Then
                Me.onEndUserLogsDelegate = AddressOf Me.OnEndUserLogs
            End If
            If (Me.onUserLogsCompletedDelegate Is Nothing) Then
                Me.onUserLogsCompletedDelegate = AddressOf Me.OnUserLogsCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginUserLogsDelegate, New Object() {user}, Me.onEndUserLogsDelegate, Me.onUserLogsCompletedDelegate, userState)
        End Sub
    End Class
    
End Namespace
