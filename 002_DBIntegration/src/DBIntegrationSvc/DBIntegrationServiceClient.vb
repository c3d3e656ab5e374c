' Exposes every operation of the database-integration service contract to client code in three
' styles, all carried over the channel that ClientBase opens for the chosen endpoint. The
' synchronous methods block until the reply arrives. The Begin/End pairs start a call and collect
' its result through an IAsyncResult. The XxxAsync methods run the call through
' ClientBase.InvokeAsync and report the outcome through an XxxCompleted event. For that event path
' each operation has a private trio: an OnBeginXxx adapter that unpacks an Object() array into
' typed arguments, an OnEndXxx adapter that packs the result back into an array, and an
' OnXxxCompleted callback that raises the event; the delegates pointing at this trio are cached in
' fields on first use.
Namespace DBIntegrationSvc
    
    ''' <summary>
    ''' Implements the contract interface through the synchronous and Begin/End members and adds an
    ''' event-based layer of Async methods and Completed events that the interface does not declare.
    ''' DebuggerStepThrough makes the debugger step over these members rather than into them, so
    ''' stepping from caller code lands straight back in the caller. One instance owns one channel,
    ''' and every call style here shares it.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class DBIntegrationServiceClient
        Inherits System.ServiceModel.ClientBase(Of DBIntegration.DBIntegrationSvc.DBIntegrationService)
        Implements DBIntegration.DBIntegrationSvc.DBIntegrationService
        
        ''' <summary>
        ''' For each operation, three fields hold the begin adapter, the end adapter and the
        ''' completion callback that InvokeAsync needs. They start as Nothing and are filled on the
        ''' first XxxAsync call for that operation, then reused by every later call on the same
        ''' instance. An instance therefore allocates at most one delegate per field, and operations
        ''' that are never called asynchronously allocate none.
        ''' </summary>
        Private onBeginSetupServiceDelegate As BeginOperationDelegate
        
        ''' <summary>
        ''' The end adapter's delegate type returns Object(), so every operation's result, whatever
        ''' its type, reaches InvokeAsync as an untyped array.
        ''' </summary>
        Private onEndSetupServiceDelegate As EndOperationDelegate
        
        ''' <summary>
        ''' SendOrPostCallback is the delegate type that a SynchronizationContext posts, and that
        ''' posting is how the completion callback reaches the context that started the call.
        ''' </summary>
        Private onSetupServiceCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The same begin/end/completed trio repeats for every operation. Adding an operation
        ''' requires all three fields, the three matching On methods and the Async overloads; if any
        ''' field is left out, the Async method has nothing to hand to InvokeAsync.
        ''' </summary>
        Private onBeginGetConnectionStringsDelegate As BeginOperationDelegate
        
        Private onEndGetConnectionStringsDelegate As EndOperationDelegate
        
        Private onGetConnectionStringsCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginSetConnectionStringDelegate As BeginOperationDelegate
        
        Private onEndSetConnectionStringDelegate As EndOperationDelegate
        
        Private onSetConnectionStringCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginGetTablesDelegate As BeginOperationDelegate
        
        Private onEndGetTablesDelegate As EndOperationDelegate
        
        Private onGetTablesCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginGetTableFieldsDelegate As BeginOperationDelegate
        
        Private onEndGetTableFieldsDelegate As EndOperationDelegate
        
        Private onGetTableFieldsCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginGetMappingsDelegate As BeginOperationDelegate
        
        Private onEndGetMappingsDelegate As EndOperationDelegate
        
        Private onGetMappingsCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginSetMappingsDelegate As BeginOperationDelegate
        
        Private onEndSetMappingsDelegate As EndOperationDelegate
        
        Private onSetMappingsCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginGetDataSetListDelegate As BeginOperationDelegate
        
        Private onEndGetDataSetListDelegate As EndOperationDelegate
        
        Private onGetDataSetListCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginGetDataSetDelegate As BeginOperationDelegate
        
        Private onEndGetDataSetDelegate As EndOperationDelegate
        
        Private onGetDataSetCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginSetDataSetDelegate As BeginOperationDelegate
        
        Private onEndSetDataSetDelegate As EndOperationDelegate
        
        Private onSetDataSetCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginGetDataSetDataDelegate As BeginOperationDelegate
        
        Private onEndGetDataSetDataDelegate As EndOperationDelegate
        
        Private onGetDataSetDataCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginSaveFormDataDelegate As BeginOperationDelegate
        
        Private onEndSaveFormDataDelegate As EndOperationDelegate
        
        Private onSaveFormDataCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Ping follows the same lazy pattern. It is the only operation whose arguments carry no
        ''' security data.
        ''' </summary>
        Private onBeginPingDelegate As BeginOperationDelegate
        
        Private onEndPingDelegate As EndOperationDelegate
        
        Private onPingCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Takes the endpoint from the application configuration. With no name given, ClientBase
        ''' looks for the client endpoint configured for this contract and throws if it finds none,
        ''' or more than one.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects a configured client endpoint by its name and keeps that entry's binding,
        ''' behaviours and address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Keeps the named endpoint's binding and behaviours but replaces its address with
        ''' remoteAddress, given as a string that is parsed as a URI.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Overrides the address in the same way, but takes a ready EndpointAddress. Such an
        ''' address can also carry an identity and headers, which a plain string cannot.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Builds the endpoint entirely in code from the given binding and address, so no
        ''' configuration entry for the contract is read.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Raised once per SetupServiceAsync call, when that call finishes, fails or is cancelled.
        ''' The args carry the result array, any error, the cancelled flag and the userState that
        ''' was passed in. Subscribe before calling SetupServiceAsync, because
        ''' OnSetupServiceCompleted checks for handlers only at completion time.
        ''' </summary>
        Public Event SetupServiceCompleted As System.EventHandler(Of SetupServiceCompletedEventArgs)
        
        ''' <summary>
        ''' Like the other Completed events, this one fires only for calls started through its own
        ''' Async method. It never fires for calls made with the synchronous method or with the
        ''' Begin/End pair.
        ''' </summary>
        Public Event GetConnectionStringsCompleted As System.EventHandler(Of GetConnectionStringsCompletedEventArgs)
        
        Public Event SetConnectionStringCompleted As System.EventHandler(Of SetConnectionStringCompletedEventArgs)
        
        Public Event GetTablesCompleted As System.EventHandler(Of GetTablesCompletedEventArgs)
        
        Public Event GetTableFieldsCompleted As System.EventHandler(Of GetTableFieldsCompletedEventArgs)
        
        Public Event GetMappingsCompleted As System.EventHandler(Of GetMappingsCompletedEventArgs)
        
        Public Event SetMappingsCompleted As System.EventHandler(Of SetMappingsCompletedEventArgs)
        
        Public Event GetDataSetListCompleted As System.EventHandler(Of GetDataSetListCompletedEventArgs)
        
        Public Event GetDataSetCompleted As System.EventHandler(Of GetDataSetCompletedEventArgs)
        
        Public Event SetDataSetCompleted As System.EventHandler(Of SetDataSetCompletedEventArgs)
        
        Public Event GetDataSetDataCompleted As System.EventHandler(Of GetDataSetDataCompletedEventArgs)
        
        Public Event SaveFormDataCompleted As System.EventHandler(Of SaveFormDataCompletedEventArgs)
        
        ''' <summary>
        ''' Handlers of every Completed event run on the SynchronizationContext that was current
        ''' when the Async method was called, such as the UI thread of a forms application. When no
        ''' context was current, they run on a thread-pool thread, and touching UI controls from
        ''' there is not allowed.
        ''' </summary>
        Public Event PingCompleted As System.EventHandler(Of PingCompletedEventArgs)
        
        ''' <summary>
        ''' Blocks the calling thread until the service replies. A fault or a communication error is
        ''' thrown from this call rather than returned inside the ReturnResult.
        ''' </summary>
        Public Function SetupService(ByVal uniquePass As String, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass) As DBIntegration.DBIntegrationSvc.ReturnResult Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.SetupService
            Return MyBase.Channel.SetupService(uniquePass, securityData)
        End Function
        
        ''' <summary>
        ''' Starts the call without blocking and returns the IAsyncResult that EndSetupService
        ''' needs. The callback runs when the reply arrives, and asyncState comes back through
        ''' IAsyncResult.AsyncState. EditorBrowsable Advanced hides the Begin/End pair from
        ''' IntelliSense under default settings.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginSetupService(ByVal uniquePass As String, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.BeginSetupService
            Return MyBase.Channel.BeginSetupService(uniquePass, securityData, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Must be given the IAsyncResult that BeginSetupService returned on this same client. It
        ''' blocks if the call has not yet finished, and it rethrows any error the call produced.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndSetupService(ByVal result As System.IAsyncResult) As DBIntegration.DBIntegrationSvc.ReturnResult Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.EndSetupService
            Return MyBase.Channel.EndSetupService(result)
        End Function
        
        ''' <summary>
        ''' This is the begin adapter that InvokeAsync calls. It unpacks the Object() built in
        ''' SetupServiceAsync by position, so index 0 must be uniquePass and index 1 must be
        ''' securityData. Reordering only one side would throw InvalidCastException from CType,
        ''' because a String cannot be cast to SecurityClass.
        ''' </summary>
        Private Function OnBeginSetupService(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim uniquePass As String = CType(inValues(0),String)
            Dim securityData As DBIntegration.DBIntegrationSvc.SecurityClass = CType(inValues(1),DBIntegration.DBIntegrationSvc.SecurityClass)
            Return Me.BeginSetupService(uniquePass, securityData, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the single ReturnResult in a one-element array, which InvokeAsync passes on
        ''' unchanged as e.Results. If EndSetupService throws, the exception goes to InvokeAsync
        ''' instead, which reports it as e.Error with no results.
        ''' </summary>
        Private Function OnEndSetupService(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As DBIntegration.DBIntegrationSvc.ReturnResult = Me.EndSetupService(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' InvokeAsync posts this callback with an InvokeAsyncCompletedEventArgs as its state.
        ''' Checking SetupServiceCompletedEvent, the event's backing field, skips the cast and the
        ''' allocation of new args when nobody has subscribed, and in that case the outcome of the
        ''' call is simply dropped.
        ''' </summary>
        Private Sub OnSetupServiceCompleted(ByVal state As Object)
            If (Not (Me.SetupServiceCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of DBIntegration.DBIntegrationSvc.DBIntegrationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of DBIntegration.DBIntegrationSvc.DBIntegrationService).InvokeAsyncCompletedEventArgs)
                ' Copies Results, Error, Cancelled and UserState into the typed args without
                ' change. A handler should check Error and Cancelled before it uses the results.
                RaiseEvent SetupServiceCompleted(Me, New SetupServiceCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This overload passes Nothing as userState. Handlers then cannot use UserState to tell
        ''' apart concurrent SetupService calls on this client.
        ''' </summary>
        Public Overloads Sub SetupServiceAsync(ByVal uniquePass As String, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass)
            Me.SetupServiceAsync(uniquePass, securityData, Nothing)
        End Sub
        
        ''' <summary>
        ''' Fills the three cached delegates on first use, then passes them with the packed
        ''' arguments to InvokeAsync. InvokeAsync returns at once, and the outcome arrives only
        ''' through SetupServiceCompleted.
        ''' </summary>
        Public Overloads Sub SetupServiceAsync(ByVal uniquePass As String, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass, ByVal userState As Object)
            If (Me.onBeginSetupServiceDelegate Is Nothing) Then
                Me.onBeginSetupServiceDelegate = AddressOf Me.OnBeginSetupService
            End If
            If (Me.onEndSetupServiceDelegate Is Nothing) Then
                Me.onEndSetupServiceDelegate = AddressOf Me.OnEndSetupService
            End If
            If (Me.onSetupServiceCompletedDelegate Is Nothing) Then
                Me.onSetupServiceCompletedDelegate = AddressOf Me.OnSetupServiceCompleted
            End If
            ' The array order {uniquePass, securityData} is the contract with OnBeginSetupService.
            ' userState reaches e.UserState untouched, so passing a request number such as 7 lets
            ' the handler tell which request has finished.
            MyBase.InvokeAsync(Me.onBeginSetupServiceDelegate, New Object() {uniquePass, securityData}, Me.onEndSetupServiceDelegate, Me.onSetupServiceCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Sends only the security data and returns a ReturnResult_ConnectionList. Like every
        ''' synchronous member here, it adds no checks of its own, so any validation of a Nothing
        ''' argument is left to the channel and the service.
        ''' </summary>
        Public Function GetConnectionStrings(ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass) As DBIntegration.DBIntegrationSvc.ReturnResult_ConnectionList Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.GetConnectionStrings
            Return MyBase.Channel.GetConnectionStrings(securityData)
        End Function
        
        ''' <summary>
        ''' The Begin/End pair for this operation follows the same rules as every other pair: one
        ''' End call for each Begin, using the IAsyncResult that Begin returned.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginGetConnectionStrings(ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.BeginGetConnectionStrings
            Return MyBase.Channel.BeginGetConnectionStrings(securityData, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndGetConnectionStrings(ByVal result As System.IAsyncResult) As DBIntegration.DBIntegrationSvc.ReturnResult_ConnectionList Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.EndGetConnectionStrings
            Return MyBase.Channel.EndGetConnectionStrings(result)
        End Function
        
        ''' <summary>
        ''' This operation packs a single argument, so the array has exactly one element and index 0
        ''' holds securityData.
        ''' </summary>
        Private Function OnBeginGetConnectionStrings(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim securityData As DBIntegration.DBIntegrationSvc.SecurityClass = CType(inValues(0),DBIntegration.DBIntegrationSvc.SecurityClass)
            Return Me.BeginGetConnectionStrings(securityData, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The caller never sees this array directly. It becomes e.Results in
        ''' OnGetConnectionStringsCompleted.
        ''' </summary>
        Private Function OnEndGetConnectionStrings(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As DBIntegration.DBIntegrationSvc.ReturnResult_ConnectionList = Me.EndGetConnectionStrings(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Fresh GetConnectionStringsCompletedEventArgs are built for each completion, and they
        ''' receive the one-element array from OnEndGetConnectionStrings.
        ''' </summary>
        Private Sub OnGetConnectionStringsCompleted(ByVal state As Object)
            If (Not (Me.GetConnectionStringsCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of DBIntegration.DBIntegrationSvc.DBIntegrationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of DBIntegration.DBIntegrationSvc.DBIntegrationService).InvokeAsyncCompletedEventArgs)
                RaiseEvent GetConnectionStringsCompleted(Me, New GetConnectionStringsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub GetConnectionStringsAsync(ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass)
            Me.GetConnectionStringsAsync(securityData, Nothing)
        End Sub
        
        ''' <summary>
        ''' Each call starts an independent request. Calling this twice before the first reply
        ''' arrives raises GetConnectionStringsCompleted twice, in the order the replies finish
        ''' rather than the order the calls were made, so userState is the only way to match a reply
        ''' to its request.
        ''' </summary>
        Public Overloads Sub GetConnectionStringsAsync(ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass, ByVal userState As Object)
            If (Me.onBeginGetConnectionStringsDelegate Is Nothing) Then
                Me.onBeginGetConnectionStringsDelegate = AddressOf Me.OnBeginGetConnectionStrings
            End If
            If (Me.onEndGetConnectionStringsDelegate Is Nothing) Then
                Me.onEndGetConnectionStringsDelegate = AddressOf Me.OnEndGetConnectionStrings
            End If
            If (Me.onGetConnectionStringsCompletedDelegate Is Nothing) Then
                Me.onGetConnectionStringsCompletedDelegate = AddressOf Me.OnGetConnectionStringsCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginGetConnectionStringsDelegate, New Object() {securityData}, Me.onEndGetConnectionStringsDelegate, Me.onGetConnectionStringsCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Sends a ConnectionStrings object with the security data and returns a plain
        ''' ReturnResult. SetMappings, SetDataSet, SaveFormData and SetupService return the same
        ''' type.
        ''' </summary>
        Public Function SetConnectionString(ByVal connectionString As DBIntegration.DBIntegrationSvc.ConnectionStrings, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass) As DBIntegration.DBIntegrationSvc.ReturnResult Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.SetConnectionString
            Return MyBase.Channel.SetConnectionString(connectionString, securityData)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginSetConnectionString(ByVal connectionString As DBIntegration.DBIntegrationSvc.ConnectionStrings, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.BeginSetConnectionString
            Return MyBase.Channel.BeginSetConnectionString(connectionString, securityData, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndSetConnectionString(ByVal result As System.IAsyncResult) As DBIntegration.DBIntegrationSvc.ReturnResult Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.EndSetConnectionString
            Return MyBase.Channel.EndSetConnectionString(result)
        End Function
        
        ''' <summary>
        ''' Index 0 holds the ConnectionStrings object and index 1 the security data, matching the
        ''' array in SetConnectionStringAsync. Both casts are reference casts, so a Nothing in
        ''' either slot passes through as Nothing without throwing.
        ''' </summary>
        Private Function OnBeginSetConnectionString(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim connectionString As DBIntegration.DBIntegrationSvc.ConnectionStrings = CType(inValues(0),DBIntegration.DBIntegrationSvc.ConnectionStrings)
            Dim securityData As DBIntegration.DBIntegrationSvc.SecurityClass = CType(inValues(1),DBIntegration.DBIntegrationSvc.SecurityClass)
            Return Me.BeginSetConnectionString(connectionString, securityData, callback, asyncState)
        End Function
        
        Private Function OnEndSetConnectionString(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As DBIntegration.DBIntegrationSvc.ReturnResult = Me.EndSetConnectionString(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' The check for subscribers happens on the posted context at completion time, not at the
        ''' moment SetConnectionStringAsync was called.
        ''' </summary>
        Private Sub OnSetConnectionStringCompleted(ByVal state As Object)
            If (Not (Me.SetConnectionStringCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of DBIntegration.DBIntegrationSvc.DBIntegrationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of DBIntegration.DBIntegrationSvc.DBIntegrationService).InvokeAsyncCompletedEventArgs)
                RaiseEvent SetConnectionStringCompleted(Me, New SetConnectionStringCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub SetConnectionStringAsync(ByVal connectionString As DBIntegration.DBIntegrationSvc.ConnectionStrings, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass)
            Me.SetConnectionStringAsync(connectionString, securityData, Nothing)
        End Sub
        
        ''' <summary>
        ''' The delegates cached here stay valid for the client's lifetime, because they point at
        ''' instance methods of this same object.
        ''' </summary>
        Public Overloads Sub SetConnectionStringAsync(ByVal connectionString As DBIntegration.DBIntegrationSvc.ConnectionStrings, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass, ByVal userState As Object)
            If (Me.onBeginSetConnectionStringDelegate Is Nothing) Then
                Me.onBeginSetConnectionStringDelegate = AddressOf Me.OnBeginSetConnectionString
            End If
            If (Me.onEndSetConnectionStringDelegate Is Nothing) Then
                Me.onEndSetConnectionStringDelegate = AddressOf Me.OnEndSetConnectionString
            End If
            If (Me.onSetConnectionStringCompletedDelegate Is Nothing) Then
                Me.onSetConnectionStringCompletedDelegate = AddressOf Me.OnSetConnectionStringCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginSetConnectionStringDelegate, New Object() {connectionString, securityData}, Me.onEndSetConnectionStringDelegate, Me.onSetConnectionStringCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' connectionID is passed through unchecked, so 0 or a negative value reaches the service
        ''' as it is. The reply is a ReturnResult_StringList.
        ''' </summary>
        Public Function GetTables(ByVal connectionID As Integer, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass) As DBIntegration.DBIntegrationSvc.ReturnResult_StringList Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.GetTables
            Return MyBase.Channel.GetTables(connectionID, securityData)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginGetTables(ByVal connectionID As Integer, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.BeginGetTables
            Return MyBase.Channel.BeginGetTables(connectionID, securityData, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndGetTables(ByVal result As System.IAsyncResult) As DBIntegration.DBIntegrationSvc.ReturnResult_StringList Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.EndGetTables
            Return MyBase.Channel.EndGetTables(result)
        End Function
        
        ''' <summary>
        ''' GetTablesAsync boxed connectionID when it built the Object() array, and VB's CType turns
        ''' it back into an Integer here. A boxed 5 gives 5. A boxed Long or numeric String would be
        ''' converted instead, and CType throws OverflowException or InvalidCastException when it
        ''' cannot convert.
        ''' </summary>
        Private Function OnBeginGetTables(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim connectionID As Integer = CType(inValues(0),Integer)
            Dim securityData As DBIntegration.DBIntegrationSvc.SecurityClass = CType(inValues(1),DBIntegration.DBIntegrationSvc.SecurityClass)
            Return Me.BeginGetTables(connectionID, securityData, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The end adapter has the same shape as all the others: one value in, one-element array
        ''' out.
        ''' </summary>
        Private Function OnEndGetTables(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As DBIntegration.DBIntegrationSvc.ReturnResult_StringList = Me.EndGetTables(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' As elsewhere, a handler added after the reply has already been posted never sees this
        ''' completion.
        ''' </summary>
        Private Sub OnGetTablesCompleted(ByVal state As Object)
            If (Not (Me.GetTablesCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of DBIntegration.DBIntegrationSvc.DBIntegrationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of DBIntegration.DBIntegrationSvc.DBIntegrationService).InvokeAsyncCompletedEventArgs)
                RaiseEvent GetTablesCompleted(Me, New GetTablesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub GetTablesAsync(ByVal connectionID As Integer, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass)
            Me.GetTablesAsync(connectionID, securityData, Nothing)
        End Sub
        
        ''' <summary>
        ''' The Integer connectionID is boxed into the Object() array built below, which is the
        ''' value that OnBeginGetTables later unboxes.
        ''' </summary>
        Public Overloads Sub GetTablesAsync(ByVal connectionID As Integer, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass, ByVal userState As Object)
            If (Me.onBeginGetTablesDelegate Is Nothing) Then
                Me.onBeginGetTablesDelegate = AddressOf Me.OnBeginGetTables
            End If
            If (Me.onEndGetTablesDelegate Is Nothing) Then
                Me.onEndGetTablesDelegate = AddressOf Me.OnEndGetTables
            End If
            If (Me.onGetTablesCompletedDelegate Is Nothing) Then
                Me.onGetTablesCompletedDelegate = AddressOf Me.OnGetTablesCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginGetTablesDelegate, New Object() {connectionID, securityData}, Me.onEndGetTablesDelegate, Me.onGetTablesCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Takes three inputs, the connection ID, a table name and the security data, and returns a
        ''' ReturnResult_DataTable. The table name is sent without any checks.
        ''' </summary>
        Public Function GetTableFields(ByVal connectionID As Integer, ByVal tableName As String, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass) As DBIntegration.DBIntegrationSvc.ReturnResult_DataTable Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.GetTableFields
            Return MyBase.Channel.GetTableFields(connectionID, tableName, securityData)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginGetTableFields(ByVal connectionID As Integer, ByVal tableName As String, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.BeginGetTableFields
            Return MyBase.Channel.BeginGetTableFields(connectionID, tableName, securityData, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndGetTableFields(ByVal result As System.IAsyncResult) As DBIntegration.DBIntegrationSvc.ReturnResult_DataTable Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.EndGetTableFields
            Return MyBase.Channel.EndGetTableFields(result)
        End Function
        
        ''' <summary>
        ''' Worked example: GetTableFieldsAsync(3, "Customers", sec) builds {3, "Customers", sec}.
        ''' Index 0 gives connectionID 3, index 1 gives tableName "Customers", and index 2 gives
        ''' securityData sec. Putting the string at index 0 would make CType try to read "Customers"
        ''' as an Integer and throw.
        ''' </summary>
        Private Function OnBeginGetTableFields(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim connectionID As Integer = CType(inValues(0),Integer)
            Dim tableName As String = CType(inValues(1),String)
            Dim securityData As DBIntegration.DBIntegrationSvc.SecurityClass = CType(inValues(2),DBIntegration.DBIntegrationSvc.SecurityClass)
            Return Me.BeginGetTableFields(connectionID, tableName, securityData, callback, asyncState)
        End Function
        
        Private Function OnEndGetTableFields(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As DBIntegration.DBIntegrationSvc.ReturnResult_DataTable = Me.EndGetTableFields(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' The args passed to handlers carry the ReturnResult_DataTable inside the one-element
        ''' Results array from OnEndGetTableFields.
        ''' </summary>
        Private Sub OnGetTableFieldsCompleted(ByVal state As Object)
            If (Not (Me.GetTableFieldsCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of DBIntegration.DBIntegrationSvc.DBIntegrationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of DBIntegration.DBIntegrationSvc.DBIntegrationService).InvokeAsyncCompletedEventArgs)
                RaiseEvent GetTableFieldsCompleted(Me, New GetTableFieldsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub GetTableFieldsAsync(ByVal connectionID As Integer, ByVal tableName As String, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass)
            Me.GetTableFieldsAsync(connectionID, tableName, securityData, Nothing)
        End Sub
        
        ''' <summary>
        ''' The array built below must keep three elements in the order connectionID, tableName,
        ''' securityData, because OnBeginGetTableFields reads exactly indices 0 to 2.
        ''' </summary>
        Public Overloads Sub GetTableFieldsAsync(ByVal connectionID As Integer, ByVal tableName As String, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass, ByVal userState As Object)
            If (Me.onBeginGetTableFieldsDelegate Is Nothing) Then
                Me.onBeginGetTableFieldsDelegate = AddressOf Me.OnBeginGetTableFields
            End If
            If (Me.onEndGetTableFieldsDelegate Is Nothing) Then
                Me.onEndGetTableFieldsDelegate = AddressOf Me.OnEndGetTableFields
            End If
            If (Me.onGetTableFieldsCompletedDelegate Is Nothing) Then
                Me.onGetTableFieldsCompletedDelegate = AddressOf Me.OnGetTableFieldsCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginGetTableFieldsDelegate, New Object() {connectionID, tableName, securityData}, Me.onEndGetTableFieldsDelegate, Me.onGetTableFieldsCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Keyed by formStructureID, the same kind of Integer that SaveFormData takes as its third
        ''' argument. The reply is a ReturnResult_StructureMap.
        ''' </summary>
        Public Function GetMappings(ByVal formStructureID As Integer, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass) As DBIntegration.DBIntegrationSvc.ReturnResult_StructureMap Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.GetMappings
            Return MyBase.Channel.GetMappings(formStructureID, securityData)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginGetMappings(ByVal formStructureID As Integer, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.BeginGetMappings
            Return MyBase.Channel.BeginGetMappings(formStructureID, securityData, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndGetMappings(ByVal result As System.IAsyncResult) As DBIntegration.DBIntegrationSvc.ReturnResult_StructureMap Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.EndGetMappings
            Return MyBase.Channel.EndGetMappings(result)
        End Function
        
        ''' <summary>
        ''' Index 0 is unboxed as formStructureID and index 1 is cast to SecurityClass, matching the
        ''' two-element array from GetMappingsAsync.
        ''' </summary>
        Private Function OnBeginGetMappings(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim formStructureID As Integer = CType(inValues(0),Integer)
            Dim securityData As DBIntegration.DBIntegrationSvc.SecurityClass = CType(inValues(1),DBIntegration.DBIntegrationSvc.SecurityClass)
            Return Me.BeginGetMappings(formStructureID, securityData, callback, asyncState)
        End Function
        
        Private Function OnEndGetMappings(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As DBIntegration.DBIntegrationSvc.ReturnResult_StructureMap = Me.EndGetMappings(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Only code that handles GetMappingsCompleted ever learns whether an asynchronous
        ''' GetMappings call succeeded or failed.
        ''' </summary>
        Private Sub OnGetMappingsCompleted(ByVal state As Object)
            If (Not (Me.GetMappingsCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of DBIntegration.DBIntegrationSvc.DBIntegrationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of DBIntegration.DBIntegrationSvc.DBIntegrationService).InvokeAsyncCompletedEventArgs)
                RaiseEvent GetMappingsCompleted(Me, New GetMappingsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub GetMappingsAsync(ByVal formStructureID As Integer, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass)
            Me.GetMappingsAsync(formStructureID, securityData, Nothing)
        End Sub
        
        ''' <summary>
        ''' Calling this with a Nothing securityData still starts the request. The outcome,
        ''' including any error, arrives only through GetMappingsCompleted.
        ''' </summary>
        Public Overloads Sub GetMappingsAsync(ByVal formStructureID As Integer, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass, ByVal userState As Object)
            If (Me.onBeginGetMappingsDelegate Is Nothing) Then
                Me.onBeginGetMappingsDelegate = AddressOf Me.OnBeginGetMappings
            End If
            If (Me.onEndGetMappingsDelegate Is Nothing) Then
                Me.onEndGetMappingsDelegate = AddressOf Me.OnEndGetMappings
            End If
            If (Me.onGetMappingsCompletedDelegate Is Nothing) Then
                Me.onGetMappingsCompletedDelegate = AddressOf Me.OnGetMappingsCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginGetMappingsDelegate, New Object() {formStructureID, securityData}, Me.onEndGetMappingsDelegate, Me.onGetMappingsCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Sends a whole StructureMap together with the security data and returns a plain
        ''' ReturnResult.
        ''' </summary>
        Public Function SetMappings(ByVal structureMap As DBIntegration.DBIntegrationSvc.StructureMap, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass) As DBIntegration.DBIntegrationSvc.ReturnResult Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.SetMappings
            Return MyBase.Channel.SetMappings(structureMap, securityData)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginSetMappings(ByVal structureMap As DBIntegration.DBIntegrationSvc.StructureMap, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.BeginSetMappings
            Return MyBase.Channel.BeginSetMappings(structureMap, securityData, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndSetMappings(ByVal result As System.IAsyncResult) As DBIntegration.DBIntegrationSvc.ReturnResult Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.EndSetMappings
            Return MyBase.Channel.EndSetMappings(result)
        End Function
        
        ''' <summary>
        ''' Index 0 is cast to StructureMap and index 1 to SecurityClass. Both are reference casts,
        ''' so a wrong object type in either slot throws InvalidCastException here, before anything
        ''' is sent.
        ''' </summary>
        Private Function OnBeginSetMappings(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim structureMap As DBIntegration.DBIntegrationSvc.StructureMap = CType(inValues(0),DBIntegration.DBIntegrationSvc.StructureMap)
            Dim securityData As DBIntegration.DBIntegrationSvc.SecurityClass = CType(inValues(1),DBIntegration.DBIntegrationSvc.SecurityClass)
            Return Me.BeginSetMappings(structureMap, securityData, callback, asyncState)
        End Function
        
        Private Function OnEndSetMappings(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As DBIntegration.DBIntegrationSvc.ReturnResult = Me.EndSetMappings(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Completion for SetMappings carries no data beyond the ReturnResult in the one-element
        ''' Results array.
        ''' </summary>
        Private Sub OnSetMappingsCompleted(ByVal state As Object)
            If (Not (Me.SetMappingsCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of DBIntegration.DBIntegrationSvc.DBIntegrationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of DBIntegration.DBIntegrationSvc.DBIntegrationService).InvokeAsyncCompletedEventArgs)
                RaiseEvent SetMappingsCompleted(Me, New SetMappingsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub SetMappingsAsync(ByVal structureMap As DBIntegration.DBIntegrationSvc.StructureMap, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass)
            Me.SetMappingsAsync(structureMap, securityData, Nothing)
        End Sub
        
        Public Overloads Sub SetMappingsAsync(ByVal structureMap As DBIntegration.DBIntegrationSvc.StructureMap, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass, ByVal userState As Object)
            If (Me.onBeginSetMappingsDelegate Is Nothing) Then
                Me.onBeginSetMappingsDelegate = AddressOf Me.OnBeginSetMappings
            End If
            If (Me.onEndSetMappingsDelegate Is Nothing) Then
                Me.onEndSetMappingsDelegate = AddressOf Me.OnEndSetMappings
            End If
            If (Me.onSetMappingsCompletedDelegate Is Nothing) Then
                Me.onSetMappingsCompletedDelegate = AddressOf Me.OnSetMappingsCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginSetMappingsDelegate, New Object() {structureMap, securityData}, Me.onEndSetMappingsDelegate, Me.onSetMappingsCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' showDeleted is a Boolean flag that is sent unchanged. The reply is a
        ''' ReturnResult_StringList, the same result type that GetTables returns.
        ''' </summary>
        Public Function GetDataSetList(ByVal showDeleted As Boolean, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass) As DBIntegration.DBIntegrationSvc.ReturnResult_StringList Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.GetDataSetList
            Return MyBase.Channel.GetDataSetList(showDeleted, securityData)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginGetDataSetList(ByVal showDeleted As Boolean, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.BeginGetDataSetList
            Return MyBase.Channel.BeginGetDataSetList(showDeleted, securityData, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndGetDataSetList(ByVal result As System.IAsyncResult) As DBIntegration.DBIntegrationSvc.ReturnResult_StringList Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.EndGetDataSetList
            Return MyBase.Channel.EndGetDataSetList(result)
        End Function
        
        ''' <summary>
        ''' CType converts the boxed flag at index 0. VB would also accept a boxed number, turning 0
        ''' into False and any other value, such as 1, into True, instead of throwing.
        ''' </summary>
        Private Function OnBeginGetDataSetList(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim showDeleted As Boolean = CType(inValues(0),Boolean)
            Dim securityData As DBIntegration.DBIntegrationSvc.SecurityClass = CType(inValues(1),DBIntegration.DBIntegrationSvc.SecurityClass)
            Return Me.BeginGetDataSetList(showDeleted, securityData, callback, asyncState)
        End Function
        
        Private Function OnEndGetDataSetList(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As DBIntegration.DBIntegrationSvc.ReturnResult_StringList = Me.EndGetDataSetList(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Fires for each GetDataSetListAsync call, including calls that fail, and in that case
        ''' e.Error is set.
        ''' </summary>
        Private Sub OnGetDataSetListCompleted(ByVal state As Object)
            If (Not (Me.GetDataSetListCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of DBIntegration.DBIntegrationSvc.DBIntegrationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of DBIntegration.DBIntegrationSvc.DBIntegrationService).InvokeAsyncCompletedEventArgs)
                RaiseEvent GetDataSetListCompleted(Me, New GetDataSetListCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub GetDataSetListAsync(ByVal showDeleted As Boolean, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass)
            Me.GetDataSetListAsync(showDeleted, securityData, Nothing)
        End Sub
        
        Public Overloads Sub GetDataSetListAsync(ByVal showDeleted As Boolean, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass, ByVal userState As Object)
            If (Me.onBeginGetDataSetListDelegate Is Nothing) Then
                Me.onBeginGetDataSetListDelegate = AddressOf Me.OnBeginGetDataSetList
            End If
            If (Me.onEndGetDataSetListDelegate Is Nothing) Then
                Me.onEndGetDataSetListDelegate = AddressOf Me.OnEndGetDataSetList
            End If
            If (Me.onGetDataSetListCompletedDelegate Is Nothing) Then
                Me.onGetDataSetListCompletedDelegate = AddressOf Me.OnGetDataSetListCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginGetDataSetListDelegate, New Object() {showDeleted, securityData}, Me.onEndGetDataSetListDelegate, Me.onGetDataSetListCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Takes a dataSetReference string. GetDataSetData takes the same kind of reference; this
        ''' method returns a ReturnResult_DatasetStructure, while GetDataSetData returns a
        ''' ReturnResult_DataTable.
        ''' </summary>
        Public Function GetDataSet(ByVal dataSetReference As String, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass) As DBIntegration.DBIntegrationSvc.ReturnResult_DatasetStructure Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.GetDataSet
            Return MyBase.Channel.GetDataSet(dataSetReference, securityData)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginGetDataSet(ByVal dataSetReference As String, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.BeginGetDataSet
            Return MyBase.Channel.BeginGetDataSet(dataSetReference, securityData, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndGetDataSet(ByVal result As System.IAsyncResult) As DBIntegration.DBIntegrationSvc.ReturnResult_DatasetStructure Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.EndGetDataSet
            Return MyBase.Channel.EndGetDataSet(result)
        End Function
        
        ''' <summary>
        ''' Index 0 is the reference string and index 1 the security data. A Nothing reference
        ''' passes through both the cast and the call unchanged.
        ''' </summary>
        Private Function OnBeginGetDataSet(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim dataSetReference As String = CType(inValues(0),String)
            Dim securityData As DBIntegration.DBIntegrationSvc.SecurityClass = CType(inValues(1),DBIntegration.DBIntegrationSvc.SecurityClass)
            Return Me.BeginGetDataSet(dataSetReference, securityData, callback, asyncState)
        End Function
        
        Private Function OnEndGetDataSet(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As DBIntegration.DBIntegrationSvc.ReturnResult_DatasetStructure = Me.EndGetDataSet(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' The typed args built here receive the ReturnResult_DatasetStructure inside the Results
        ''' array.
        ''' </summary>
        Private Sub OnGetDataSetCompleted(ByVal state As Object)
            If (Not (Me.GetDataSetCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of DBIntegration.DBIntegrationSvc.DBIntegrationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of DBIntegration.DBIntegrationSvc.DBIntegrationService).InvokeAsyncCompletedEventArgs)
                RaiseEvent GetDataSetCompleted(Me, New GetDataSetCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub GetDataSetAsync(ByVal dataSetReference As String, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass)
            Me.GetDataSetAsync(dataSetReference, securityData, Nothing)
        End Sub
        
        ''' <summary>
        ''' Requests for different data set references can run at the same time on this client. Each
        ''' one raises GetDataSetCompleted separately, and only userState identifies which reference
        ''' a reply belongs to.
        ''' </summary>
        Public Overloads Sub GetDataSetAsync(ByVal dataSetReference As String, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass, ByVal userState As Object)
            If (Me.onBeginGetDataSetDelegate Is Nothing) Then
                Me.onBeginGetDataSetDelegate = AddressOf Me.OnBeginGetDataSet
            End If
            If (Me.onEndGetDataSetDelegate Is Nothing) Then
                Me.onEndGetDataSetDelegate = AddressOf Me.OnEndGetDataSet
            End If
            If (Me.onGetDataSetCompletedDelegate Is Nothing) Then
                Me.onGetDataSetCompletedDelegate = AddressOf Me.OnGetDataSetCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginGetDataSetDelegate, New Object() {dataSetReference, securityData}, Me.onEndGetDataSetDelegate, Me.onGetDataSetCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Sends a CustomDataset with the security data and returns a plain ReturnResult. The data
        ''' set is the first argument in every call style.
        ''' </summary>
        Public Function SetDataSet(ByVal dataSetData As DBIntegration.DBIntegrationSvc.CustomDataset, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass) As DBIntegration.DBIntegrationSvc.ReturnResult Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.SetDataSet
            Return MyBase.Channel.SetDataSet(dataSetData, securityData)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginSetDataSet(ByVal dataSetData As DBIntegration.DBIntegrationSvc.CustomDataset, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.BeginSetDataSet
            Return MyBase.Channel.BeginSetDataSet(dataSetData, securityData, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndSetDataSet(ByVal result As System.IAsyncResult) As DBIntegration.DBIntegrationSvc.ReturnResult Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.EndSetDataSet
            Return MyBase.Channel.EndSetDataSet(result)
        End Function
        
        ''' <summary>
        ''' Index 0 is cast to CustomDataset and index 1 to SecurityClass, matching the array built
        ''' in SetDataSetAsync.
        ''' </summary>
        Private Function OnBeginSetDataSet(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim dataSetData As DBIntegration.DBIntegrationSvc.CustomDataset = CType(inValues(0),DBIntegration.DBIntegrationSvc.CustomDataset)
            Dim securityData As DBIntegration.DBIntegrationSvc.SecurityClass = CType(inValues(1),DBIntegration.DBIntegrationSvc.SecurityClass)
            Return Me.BeginSetDataSet(dataSetData, securityData, callback, asyncState)
        End Function
        
        Private Function OnEndSetDataSet(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As DBIntegration.DBIntegrationSvc.ReturnResult = Me.EndSetDataSet(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Once the dataset has been sent, e.Error or the ReturnResult inside the results is the
        ''' only feedback a handler gets about this call.
        ''' </summary>
        Private Sub OnSetDataSetCompleted(ByVal state As Object)
            If (Not (Me.SetDataSetCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of DBIntegration.DBIntegrationSvc.DBIntegrationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of DBIntegration.DBIntegrationSvc.DBIntegrationService).InvokeAsyncCompletedEventArgs)
                RaiseEvent SetDataSetCompleted(Me, New SetDataSetCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub SetDataSetAsync(ByVal dataSetData As DBIntegration.DBIntegrationSvc.CustomDataset, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass)
            Me.SetDataSetAsync(dataSetData, securityData, Nothing)
        End Sub
        
        Public Overloads Sub SetDataSetAsync(ByVal dataSetData As DBIntegration.DBIntegrationSvc.CustomDataset, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass, ByVal userState As Object)
            If (Me.onBeginSetDataSetDelegate Is Nothing) Then
                Me.onBeginSetDataSetDelegate = AddressOf Me.OnBeginSetDataSet
            End If
            If (Me.onEndSetDataSetDelegate Is Nothing) Then
                Me.onEndSetDataSetDelegate = AddressOf Me.OnEndSetDataSet
            End If
            If (Me.onSetDataSetCompletedDelegate Is Nothing) Then
                Me.onSetDataSetCompletedDelegate = AddressOf Me.OnSetDataSetCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginSetDataSetDelegate, New Object() {dataSetData, securityData}, Me.onEndSetDataSetDelegate, Me.onSetDataSetCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Uses the same dataSetReference string as GetDataSet but returns the data as a
        ''' ReturnResult_DataTable.
        ''' </summary>
        Public Function GetDataSetData(ByVal dataSetReference As String, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass) As DBIntegration.DBIntegrationSvc.ReturnResult_DataTable Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.GetDataSetData
            Return MyBase.Channel.GetDataSetData(dataSetReference, securityData)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginGetDataSetData(ByVal dataSetReference As String, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.BeginGetDataSetData
            Return MyBase.Channel.BeginGetDataSetData(dataSetReference, securityData, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndGetDataSetData(ByVal result As System.IAsyncResult) As DBIntegration.DBIntegrationSvc.ReturnResult_DataTable Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.EndGetDataSetData
            Return MyBase.Channel.EndGetDataSetData(result)
        End Function
        
        ''' <summary>
        ''' The two-element layout {reference, securityData} is the same as OnBeginGetDataSet's, but
        ''' the two adapters are separate and must stay paired with their own Async methods.
        ''' </summary>
        Private Function OnBeginGetDataSetData(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim dataSetReference As String = CType(inValues(0),String)
            Dim securityData As DBIntegration.DBIntegrationSvc.SecurityClass = CType(inValues(1),DBIntegration.DBIntegrationSvc.SecurityClass)
            Return Me.BeginGetDataSetData(dataSetReference, securityData, callback, asyncState)
        End Function
        
        Private Function OnEndGetDataSetData(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As DBIntegration.DBIntegrationSvc.ReturnResult_DataTable = Me.EndGetDataSetData(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises GetDataSetDataCompleted, not GetDataSetCompleted, even though the two operations
        ''' share the same argument types.
        ''' </summary>
        Private Sub OnGetDataSetDataCompleted(ByVal state As Object)
            If (Not (Me.GetDataSetDataCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of DBIntegration.DBIntegrationSvc.DBIntegrationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of DBIntegration.DBIntegrationSvc.DBIntegrationService).InvokeAsyncCompletedEventArgs)
                RaiseEvent GetDataSetDataCompleted(Me, New GetDataSetDataCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub GetDataSetDataAsync(ByVal dataSetReference As String, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass)
            Me.GetDataSetDataAsync(dataSetReference, securityData, Nothing)
        End Sub
        
        Public Overloads Sub GetDataSetDataAsync(ByVal dataSetReference As String, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass, ByVal userState As Object)
            If (Me.onBeginGetDataSetDataDelegate Is Nothing) Then
                Me.onBeginGetDataSetDataDelegate = AddressOf Me.OnBeginGetDataSetData
            End If
            If (Me.onEndGetDataSetDataDelegate Is Nothing) Then
                Me.onEndGetDataSetDataDelegate = AddressOf Me.OnEndGetDataSetData
            End If
            If (Me.onGetDataSetDataCompletedDelegate Is Nothing) Then
                Me.onGetDataSetDataCompletedDelegate = AddressOf Me.OnGetDataSetDataCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginGetDataSetDataDelegate, New Object() {dataSetReference, securityData}, Me.onEndGetDataSetDataDelegate, Me.onGetDataSetDataCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Takes four inputs: the form data as a String, formID, formStructureID and the security
        ''' data. The reply is a plain ReturnResult.
        ''' </summary>
        Public Function SaveFormData(ByVal formData As String, ByVal formID As Integer, ByVal formStructureID As Integer, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass) As DBIntegration.DBIntegrationSvc.ReturnResult Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.SaveFormData
            Return MyBase.Channel.SaveFormData(formData, formID, formStructureID, securityData)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginSaveFormData(ByVal formData As String, ByVal formID As Integer, ByVal formStructureID As Integer, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.BeginSaveFormData
            Return MyBase.Channel.BeginSaveFormData(formData, formID, formStructureID, securityData, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndSaveFormData(ByVal result As System.IAsyncResult) As DBIntegration.DBIntegrationSvc.ReturnResult Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.EndSaveFormData
            Return MyBase.Channel.EndSaveFormData(result)
        End Function
        
        ''' <summary>
        ''' Worked example: SaveFormDataAsync("text", 12, 4, sec) builds {"text", 12, 4, sec}. Index
        ''' 1 gives formID 12 and index 2 gives formStructureID 4. Swapping those two slots would
        ''' not throw, since both hold Integers; it would silently send 4 as the form ID and 12 as
        ''' the structure ID.
        ''' </summary>
        Private Function OnBeginSaveFormData(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim formData As String = CType(inValues(0),String)
            Dim formID As Integer = CType(inValues(1),Integer)
            Dim formStructureID As Integer = CType(inValues(2),Integer)
            Dim securityData As DBIntegration.DBIntegrationSvc.SecurityClass = CType(inValues(3),DBIntegration.DBIntegrationSvc.SecurityClass)
            Return Me.BeginSaveFormData(formData, formID, formStructureID, securityData, callback, asyncState)
        End Function
        
        Private Function OnEndSaveFormData(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As DBIntegration.DBIntegrationSvc.ReturnResult = Me.EndSaveFormData(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' The only output a handler sees for a form save is e.Error, e.Cancelled and the
        ''' ReturnResult inside e.Results.
        ''' </summary>
        Private Sub OnSaveFormDataCompleted(ByVal state As Object)
            If (Not (Me.SaveFormDataCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of DBIntegration.DBIntegrationSvc.DBIntegrationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of DBIntegration.DBIntegrationSvc.DBIntegrationService).InvokeAsyncCompletedEventArgs)
                RaiseEvent SaveFormDataCompleted(Me, New SaveFormDataCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub SaveFormDataAsync(ByVal formData As String, ByVal formID As Integer, ByVal formStructureID As Integer, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass)
            Me.SaveFormDataAsync(formData, formID, formStructureID, securityData, Nothing)
        End Sub
        
        ''' <summary>
        ''' The array below has four elements in the fixed order formData, formID, formStructureID,
        ''' securityData, which is the order OnBeginSaveFormData reads them.
        ''' </summary>
        Public Overloads Sub SaveFormDataAsync(ByVal formData As String, ByVal formID As Integer, ByVal formStructureID As Integer, ByVal securityData As DBIntegration.DBIntegrationSvc.SecurityClass, ByVal userState As Object)
            If (Me.onBeginSaveFormDataDelegate Is Nothing) Then
                Me.onBeginSaveFormDataDelegate = AddressOf Me.OnBeginSaveFormData
            End If
            If (Me.onEndSaveFormDataDelegate Is Nothing) Then
                Me.onEndSaveFormDataDelegate = AddressOf Me.OnEndSaveFormData
            End If
            If (Me.onSaveFormDataCompletedDelegate Is Nothing) Then
                Me.onSaveFormDataCompletedDelegate = AddressOf Me.OnSaveFormDataCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginSaveFormDataDelegate, New Object() {formData, formID, formStructureID, securityData}, Me.onEndSaveFormDataDelegate, Me.onSaveFormDataCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' The only operation that takes no security data. It sends a Date and receives a Pong.
        ''' </summary>
        Public Function Ping(ByVal callTime As Date) As DBIntegration.DBIntegrationSvc.Pong Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.Ping
            Return MyBase.Channel.Ping(callTime)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginPing(ByVal callTime As Date, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.BeginPing
            Return MyBase.Channel.BeginPing(callTime, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndPing(ByVal result As System.IAsyncResult) As DBIntegration.DBIntegrationSvc.Pong Implements DBIntegration.DBIntegrationSvc.DBIntegrationService.EndPing
            Return MyBase.Channel.EndPing(result)
        End Function
        
        ''' <summary>
        ''' CType unboxes the Date at index 0. PingAsync always boxes a Date there, so the
        ''' conversion cannot fail on arrays built by this class.
        ''' </summary>
        Private Function OnBeginPing(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim callTime As Date = CType(inValues(0),Date)
            Return Me.BeginPing(callTime, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the Pong in a one-element array for e.Results, just as every other end adapter
        ''' does with its own result type.
        ''' </summary>
        Private Function OnEndPing(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As DBIntegration.DBIntegrationSvc.Pong = Me.EndPing(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raised for every PingAsync call. When a call fails, e.Error holds the exception and no
        ''' Pong is available.
        ''' </summary>
        Private Sub OnPingCompleted(ByVal state As Object)
            If (Not (Me.PingCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of DBIntegration.DBIntegrationSvc.DBIntegrationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of DBIntegration.DBIntegrationSvc.DBIntegrationService).InvokeAsyncCompletedEventArgs)
                RaiseEvent PingCompleted(Me, New PingCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub PingAsync(ByVal callTime As Date)
            Me.PingAsync(callTime, Nothing)
        End Sub
        
        ''' <summary>
        ''' Ping packs a single argument, so the array below has exactly one element: {callTime}.
        ''' </summary>
        Public Overloads Sub PingAsync(ByVal callTime As Date, ByVal userState As Object)
            If (Me.onBeginPingDelegate Is Nothing) Then
                Me.onBeginPingDelegate = AddressOf Me.OnBeginPing
            End If
            If (Me.onEndPingDelegate Is Nothing) Then
                Me.onEndPingDelegate = AddressOf Me.OnEndPing
            End If
            If (Me.onPingCompletedDelegate Is Nothing) Then
                Me.onPingCompletedDelegate = AddressOf Me.OnPingCompleted
            End If
            ' userState goes through InvokeAsync untouched, so a caller can pass its own object
            ' and read it back as e.UserState in PingCompleted.
            MyBase.InvokeAsync(Me.onBeginPingDelegate, New Object() {callTime}, Me.onEndPingDelegate, Me.onPingCompletedDelegate, userState)
        End Sub
    End Class
End Namespace
