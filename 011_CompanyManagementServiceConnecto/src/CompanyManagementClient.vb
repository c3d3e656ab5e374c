' Client for ICompanyManagement, built like the other connectors' generated clients: a blocking call and a
' Begin/End pair for every operation, and XxxAsync with an XxxCompleted event for those the callers use.
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Partial Public Class CompanyManagementClient
    Inherits System.ServiceModel.ClientBase(Of ICompanyManagement)
    Implements ICompanyManagement
    
    ''' <summary>
    ''' Holds the adapter that unpacks the argument array and starts CreateCompany. It stays Nothing
    ''' until the first CreateCompanyAsync call assigns it, and that one instance is then reused by
    ''' every later CreateCompanyAsync call on this client.
    ''' </summary>
    Private onBeginCreateCompanyDelegate As BeginOperationDelegate
    
    ''' <summary>
    ''' Holds the adapter that finishes CreateCompany and wraps its single CompanyReturn in a
    ''' one-element array. InvokeAsync later hands that array back as Results in the completion
    ''' state.
    ''' </summary>
    Private onEndCreateCompanyDelegate As EndOperationDelegate
    
    ''' <summary>
    ''' Holds the callback that InvokeAsync posts once the CreateCompany call has ended, with or
    ''' without an error. It turns the base class's completion state into the CreateCompanyCompleted
    ''' event.
    ''' </summary>
    Private onCreateCompanyCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' This is the same begin, end and completed trio as the CreateCompany fields, here for
    ''' UpdateCompany. UpdateCompanyAsync fills all three lazily.
    ''' </summary>
    Private onBeginUpdateCompanyDelegate As BeginOperationDelegate
    
    Private onEndUpdateCompanyDelegate As EndOperationDelegate
    
    Private onUpdateCompanyCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' This is the trio for SearchCompany. Its end adapter wraps a whole ObservableCollection as
    ''' one array element, not its individual items.
    ''' </summary>
    Private onBeginSearchCompanyDelegate As BeginOperationDelegate
    
    Private onEndSearchCompanyDelegate As EndOperationDelegate
    
    Private onSearchCompanyCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' This is the trio for CompanyLogo. CompanyStatus and RenewLicence have no such fields because
    ''' they offer no XxxAsync method.
    ''' </summary>
    Private onBeginCompanyLogoDelegate As BeginOperationDelegate
    
    Private onEndCompanyLogoDelegate As EndOperationDelegate
    
    Private onCompanyLogoCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' This is the trio for DefaltStatus, filled lazily by DefaltStatusAsync.
    ''' </summary>
    Private onBeginDefaltStatusDelegate As BeginOperationDelegate
    
    Private onEndDefaltStatusDelegate As EndOperationDelegate
    
    Private onDefaltStatusCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' This is the trio for Listlanguages, filled lazily by ListlanguagesAsync.
    ''' </summary>
    Private onBeginListlanguagesDelegate As BeginOperationDelegate
    
    Private onEndListlanguagesDelegate As EndOperationDelegate
    
    Private onListlanguagesCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' This is the trio for Companylanguages, whose result type is CompanyReturn, unlike
    ''' Listlanguages.
    ''' </summary>
    Private onBeginCompanylanguagesDelegate As BeginOperationDelegate
    
    Private onEndCompanylanguagesDelegate As EndOperationDelegate
    
    Private onCompanylanguagesCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' This is the trio for SetIntegratedStatus, filled lazily by SetIntegratedStatusAsync.
    ''' </summary>
    Private onBeginSetIntegratedStatusDelegate As BeginOperationDelegate
    
    Private onEndSetIntegratedStatusDelegate As EndOperationDelegate
    
    Private onSetIntegratedStatusCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' This is the trio for SelectIntegratedStatus, the last operation with event-based async
    ''' support. The contractor and region operations have no fields here.
    ''' </summary>
    Private onBeginSelectIntegratedStatusDelegate As BeginOperationDelegate
    
    Private onEndSelectIntegratedStatusDelegate As EndOperationDelegate
    
    Private onSelectIntegratedStatusCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Takes the client endpoint for ICompanyManagement from the application configuration.
    ''' ClientBase needs that choice to be unambiguous, so configuration must hold exactly one
    ''' endpoint for this contract, or the constructor throws.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Selects a named endpoint element from configuration. This is useful when several endpoints
    ''' exist for the contract and the default constructor cannot choose one.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String)
        MyBase.New(endpointConfigurationName)
    End Sub
    
    ''' <summary>
    ''' Uses the named configured endpoint for binding and behaviours but replaces its address with
    ''' this string. The string must be a valid absolute URI.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Works like the string-address overload, but an EndpointAddress can also carry identity and
    ''' address headers along with the URI.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Reads nothing from configuration. Binding and address are supplied entirely by the caller,
    ''' so the code alone decides how the service is reached.
    ''' </summary>
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Raised once for each CreateCompanyAsync call. It fires on the synchronization context that
    ''' was current when that call was made, for example the UI thread, not on the thread that
    ''' received the reply.
    ''' </summary>
    Public Event CreateCompanyCompleted As System.EventHandler(Of CreateCompanyCompletedEventArgs)
    
    ''' <summary>
    ''' Raised for each UpdateCompanyAsync call, on the context captured at that call.
    ''' </summary>
    Public Event UpdateCompanyCompleted As System.EventHandler(Of UpdateCompanyCompletedEventArgs)
    
    ''' <summary>
    ''' Raised for each SearchCompanyAsync call. Its result is the collection returned by
    ''' EndSearchCompany.
    ''' </summary>
    Public Event SearchCompanyCompleted As System.EventHandler(Of SearchCompanyCompletedEventArgs)
    
    ''' <summary>
    ''' Raised for each CompanyLogoAsync call. There are nine such events in all, one for each
    ''' operation that has an XxxAsync method.
    ''' </summary>
    Public Event CompanyLogoCompleted As System.EventHandler(Of CompanyLogoCompletedEventArgs)
    
    ''' <summary>
    ''' Raised for each DefaltStatusAsync call.
    ''' </summary>
    Public Event DefaltStatusCompleted As System.EventHandler(Of DefaltStatusCompletedEventArgs)
    
    ''' <summary>
    ''' Raised for each ListlanguagesAsync call.
    ''' </summary>
    Public Event ListlanguagesCompleted As System.EventHandler(Of ListlanguagesCompletedEventArgs)
    
    ''' <summary>
    ''' Raised for each CompanylanguagesAsync call.
    ''' </summary>
    Public Event CompanylanguagesCompleted As System.EventHandler(Of CompanylanguagesCompletedEventArgs)
    
    ''' <summary>
    ''' Raised for each SetIntegratedStatusAsync call.
    ''' </summary>
    Public Event SetIntegratedStatusCompleted As System.EventHandler(Of SetIntegratedStatusCompletedEventArgs)
    
    ''' <summary>
    ''' Raised for each SelectIntegratedStatusAsync call. No event exists for CompanyStatus,
    ''' RenewLicence or any contractor or region operation.
    ''' </summary>
    Public Event SelectIntegratedStatusCompleted As System.EventHandler(Of SelectIntegratedStatusCompletedEventArgs)
    
    ''' <summary>
    ''' Forwards to the channel that ClientBase creates and opens on first use, then blocks the
    ''' calling thread until the reply arrives or the binding's timeout expires. Faults and
    ''' communication failures surface here as exceptions. After such a failure the underlying
    ''' channel can be left faulted, and the client then has to be replaced rather than reused.
    ''' </summary>
    Public Function CreateCompany(ByVal CompanyDetails As CompanyClass) As CompanyReturn Implements ICompanyManagement.CreateCompany
        Return MyBase.Channel.CreateCompany(CompanyDetails)
    End Function
    
    ''' <summary>
    ''' Starts the call and returns at once. The callback runs on whatever thread completes the I/O,
    ''' not on the caller's synchronization context, and asyncState comes back as the AsyncState of
    ''' the returned IAsyncResult.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginCreateCompany(ByVal CompanyDetails As CompanyClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ICompanyManagement.BeginCreateCompany
        Return MyBase.Channel.BeginCreateCompany(CompanyDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Must receive the IAsyncResult returned by BeginCreateCompany on this same client. It blocks
    ''' if the call has not finished yet, and any failure of the call is thrown here rather than
    ''' from the Begin method.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndCreateCompany(ByVal result As System.IAsyncResult) As CompanyReturn Implements ICompanyManagement.EndCreateCompany
        Return MyBase.Channel.EndCreateCompany(result)
    End Function
    
    ''' <summary>
    ''' Has the shape of BeginOperationDelegate, which InvokeAsync calls to start the request. Index
    ''' 0 of inValues is CompanyDetails because CreateCompanyAsync builds the array with that single
    ''' element. If a parameter is ever added, the array and these casts must keep the same order. A
    ''' Nothing element passes through the cast unchanged.
    ''' </summary>
    Private Function OnBeginCreateCompany(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim CompanyDetails As CompanyClass = CType(inValues(0),CompanyClass)
        Return Me.BeginCreateCompany(CompanyDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' InvokeAsync calls this from its own completion callback. If EndCreateCompany throws, the
    ''' base class catches the exception and reports it as Error in the completion state instead of
    ''' letting it escape to the caller.
    ''' </summary>
    Private Function OnEndCreateCompany(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As CompanyReturn = Me.EndCreateCompany(result)
        ' Wrapping the result as the only element puts the CompanyReturn at Results(0), which is
        ' where the completed event arguments receive it.
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Runs through the SendOrPostCallback that InvokeAsync posts to the captured context. Its
    ''' state argument is always the base class's InvokeAsyncCompletedEventArgs.
    ''' </summary>
    Private Sub OnCreateCompanyCompleted(ByVal state As Object)
        ' CreateCompanyCompletedEvent is the backing field that Visual Basic declares for the
        ' event, and it is Nothing while no handler is attached. In that case no arguments are
        ' built, and the outcome, including any Error, is dropped without notice.
        If (Not (Me.CreateCompanyCompletedEvent) Is Nothing) Then
            Dim e As InvokeAsyncCompletedEventArgs = CType(state,InvokeAsyncCompletedEventArgs)
            ' Passes Results, Error, Cancelled and UserState through unchanged, so a handler sees
            ' exactly what the base class recorded for this one call.
            RaiseEvent CreateCompanyCompleted(Me, New CreateCompanyCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Passes Nothing as userState. With several CreateCompany calls in flight at once, handlers
    ''' then cannot tell them apart.
    ''' </summary>
    Public Overloads Sub CreateCompanyAsync(ByVal CompanyDetails As CompanyClass)
        Me.CreateCompanyAsync(CompanyDetails, Nothing)
    End Sub
    
    ''' <summary>
    ''' Returns at once, without waiting for the service. For example, a call with details D and
    ''' state "A" runs as follows. InvokeAsync calls OnBeginCreateCompany with {D}, which calls
    ''' BeginCreateCompany. When the reply arrives, OnEndCreateCompany yields {CompanyReturn}.
    ''' OnCreateCompanyCompleted then raises the event with that array as Results, Error Nothing and
    ''' UserState "A".
    ''' </summary>
    Public Overloads Sub CreateCompanyAsync(ByVal CompanyDetails As CompanyClass, ByVal userState As Object)
        ' Each delegate is created only when still Nothing, so repeated calls reuse the same three
        ' instances instead of allocating new ones every time.
        If (Me.onBeginCreateCompanyDelegate Is Nothing) Then
            Me.onBeginCreateCompanyDelegate = AddressOf Me.OnBeginCreateCompany
        End If
        If (Me.onEndCreateCompanyDelegate Is Nothing) Then
            Me.onEndCreateCompanyDelegate = AddressOf Me.OnEndCreateCompany
        End If
        If (Me.onCreateCompanyCompletedDelegate Is Nothing) Then
            Me.onCreateCompanyCompletedDelegate = AddressOf Me.OnCreateCompanyCompleted
        End If
        ' The synchronization context current at this point is the one the event later fires on.
        ' Call from the UI thread to get the event there. The array order must match the index
        ' read in OnBeginCreateCompany.
        MyBase.InvokeAsync(Me.onBeginCreateCompanyDelegate, New Object() {CompanyDetails}, Me.onEndCreateCompanyDelegate, Me.onCreateCompanyCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Takes the same CompanyClass and returns the same CompanyReturn as CreateCompany. The client
    ''' only forwards the call; how the service treats an update is decided on the service side.
    ''' </summary>
    Public Function UpdateCompany(ByVal CompanyDetails As CompanyClass) As CompanyReturn Implements ICompanyManagement.UpdateCompany
        Return MyBase.Channel.UpdateCompany(CompanyDetails)
    End Function
    
    ''' <summary>
    ''' Starts UpdateCompany without blocking. The callback runs on an I/O thread, and asyncState
    ''' returns on the IAsyncResult.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginUpdateCompany(ByVal CompanyDetails As CompanyClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ICompanyManagement.BeginUpdateCompany
        Return MyBase.Channel.BeginUpdateCompany(CompanyDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Must be given the result of BeginUpdateCompany from this client. It blocks until completion
    ''' and rethrows any failure of the call.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndUpdateCompany(ByVal result As System.IAsyncResult) As CompanyReturn Implements ICompanyManagement.EndUpdateCompany
        Return MyBase.Channel.EndUpdateCompany(result)
    End Function
    
    ''' <summary>
    ''' Reads CompanyDetails from index 0 of the array built in UpdateCompanyAsync.
    ''' </summary>
    Private Function OnBeginUpdateCompany(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim CompanyDetails As CompanyClass = CType(inValues(0),CompanyClass)
        Return Me.BeginUpdateCompany(CompanyDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Any exception from EndUpdateCompany becomes the Error of the completion state. The single
    ''' CompanyReturn ends up at Results(0).
    ''' </summary>
    Private Function OnEndUpdateCompany(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As CompanyReturn = Me.EndUpdateCompany(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Skips building arguments when no handler is attached to UpdateCompanyCompleted, so the
    ''' result is then discarded.
    ''' </summary>
    Private Sub OnUpdateCompanyCompleted(ByVal state As Object)
        If (Not (Me.UpdateCompanyCompletedEvent) Is Nothing) Then
            Dim e As InvokeAsyncCompletedEventArgs = CType(state,InvokeAsyncCompletedEventArgs)
            RaiseEvent UpdateCompanyCompleted(Me, New UpdateCompanyCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Passes Nothing as userState, so concurrent calls share an indistinguishable state.
    ''' </summary>
    Public Overloads Sub UpdateCompanyAsync(ByVal CompanyDetails As CompanyClass)
        Me.UpdateCompanyAsync(CompanyDetails, Nothing)
    End Sub
    
    ''' <summary>
    ''' Creates the three UpdateCompany adapters on first use, then starts the call through
    ''' InvokeAsync, which captures the current synchronization context for the event.
    ''' </summary>
    Public Overloads Sub UpdateCompanyAsync(ByVal CompanyDetails As CompanyClass, ByVal userState As Object)
        If (Me.onBeginUpdateCompanyDelegate Is Nothing) Then
            Me.onBeginUpdateCompanyDelegate = AddressOf Me.OnBeginUpdateCompany
        End If
        If (Me.onEndUpdateCompanyDelegate Is Nothing) Then
            Me.onEndUpdateCompanyDelegate = AddressOf Me.OnEndUpdateCompany
        End If
        If (Me.onUpdateCompanyCompletedDelegate Is Nothing) Then
            Me.onUpdateCompanyCompletedDelegate = AddressOf Me.OnUpdateCompanyCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginUpdateCompanyDelegate, New Object() {CompanyDetails}, Me.onEndUpdateCompanyDelegate, Me.onUpdateCompanyCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Uses CompanyClass as the search input and returns an ObservableCollection, so the results
    ''' can be bound directly and raise change notifications when the caller adds or removes items.
    ''' </summary>
    Public Function SearchCompany(ByVal CompanyDetails As CompanyClass) As System.Collections.ObjectModel.ObservableCollection(Of CompanyResult) Implements ICompanyManagement.SearchCompany
        Return MyBase.Channel.SearchCompany(CompanyDetails)
    End Function
    
    ''' <summary>
    ''' Starts SearchCompany asynchronously. The collection becomes available only through
    ''' EndSearchCompany.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginSearchCompany(ByVal CompanyDetails As CompanyClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ICompanyManagement.BeginSearchCompany
        Return MyBase.Channel.BeginSearchCompany(CompanyDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Must receive the IAsyncResult from BeginSearchCompany on this client. It blocks until the
    ''' reply arrives and rethrows any failure.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndSearchCompany(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of CompanyResult) Implements ICompanyManagement.EndSearchCompany
        Return MyBase.Channel.EndSearchCompany(result)
    End Function
    
    ''' <summary>
    ''' Index 0 of inValues holds CompanyDetails, as placed there by SearchCompanyAsync.
    ''' </summary>
    Private Function OnBeginSearchCompany(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim CompanyDetails As CompanyClass = CType(inValues(0),CompanyClass)
        Return Me.BeginSearchCompany(CompanyDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' The whole collection becomes one element of the array, so Results(0) is the collection
    ''' itself, not its first item.
    ''' </summary>
    Private Function OnEndSearchCompany(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of CompanyResult) = Me.EndSearchCompany(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises SearchCompanyCompleted only when a handler is attached. Otherwise the collection and
    ''' any error are discarded.
    ''' </summary>
    Private Sub OnSearchCompanyCompleted(ByVal state As Object)
        If (Not (Me.SearchCompanyCompletedEvent) Is Nothing) Then
            Dim e As InvokeAsyncCompletedEventArgs = CType(state,InvokeAsyncCompletedEventArgs)
            RaiseEvent SearchCompanyCompleted(Me, New SearchCompanyCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Passes Nothing as userState.
    ''' </summary>
    Public Overloads Sub SearchCompanyAsync(ByVal CompanyDetails As CompanyClass)
        Me.SearchCompanyAsync(CompanyDetails, Nothing)
    End Sub
    
    ''' <summary>
    ''' Each call starts an independent request, and replies can arrive in any order. A distinct
    ''' userState per call is the way to match each collection to the search that produced it.
    ''' </summary>
    Public Overloads Sub SearchCompanyAsync(ByVal CompanyDetails As CompanyClass, ByVal userState As Object)
        If (Me.onBeginSearchCompanyDelegate Is Nothing) Then
            Me.onBeginSearchCompanyDelegate = AddressOf Me.OnBeginSearchCompany
        End If
        If (Me.onEndSearchCompanyDelegate Is Nothing) Then
            Me.onEndSearchCompanyDelegate = AddressOf Me.OnEndSearchCompany
        End If
        If (Me.onSearchCompanyCompletedDelegate Is Nothing) Then
            Me.onSearchCompanyCompletedDelegate = AddressOf Me.OnSearchCompanyCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginSearchCompanyDelegate, New Object() {CompanyDetails}, Me.onEndSearchCompanyDelegate, Me.onSearchCompanyCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Offers only the blocking form and the Begin/End pair, with no CompanyStatusAsync or event.
    ''' Async callers must pair the two methods themselves and move the result back to the UI thread
    ''' on their own.
    ''' </summary>
    Public Function CompanyStatus(ByVal CompanyDetails As CompanyClass) As CompanyReturn Implements ICompanyManagement.CompanyStatus
        Return MyBase.Channel.CompanyStatus(CompanyDetails)
    End Function
    
    ''' <summary>
    ''' Its callback runs on an I/O thread, because no synchronization context is involved in the
    ''' Begin/End pattern.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginCompanyStatus(ByVal CompanyDetails As CompanyClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ICompanyManagement.BeginCompanyStatus
        Return MyBase.Channel.BeginCompanyStatus(CompanyDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Must receive the result of BeginCompanyStatus and rethrows any failure. The result type is
    ''' CompanyReturn.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndCompanyStatus(ByVal result As System.IAsyncResult) As CompanyReturn Implements ICompanyManagement.EndCompanyStatus
        Return MyBase.Channel.EndCompanyStatus(result)
    End Function
    
    ''' <summary>
    ''' Returns CompanyResult rather than CompanyReturn. Like CompanyStatus, it has no event-based
    ''' async form.
    ''' </summary>
    Public Function RenewLicence(ByVal CompanyDetails As CompanyClass) As CompanyResult Implements ICompanyManagement.RenewLicence
        Return MyBase.Channel.RenewLicence(CompanyDetails)
    End Function
    
    ''' <summary>
    ''' Starts RenewLicence. Completion is observed only through the callback or by calling
    ''' EndRenewLicence.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginRenewLicence(ByVal CompanyDetails As CompanyClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ICompanyManagement.BeginRenewLicence
        Return MyBase.Channel.BeginRenewLicence(CompanyDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Blocks until the RenewLicence call finishes, then returns its CompanyResult or throws its
    ''' failure.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndRenewLicence(ByVal result As System.IAsyncResult) As CompanyResult Implements ICompanyManagement.EndRenewLicence
        Return MyBase.Channel.EndRenewLicence(result)
    End Function
    
    ''' <summary>
    ''' Blocking call that returns a CompanyResult for the supplied company details.
    ''' </summary>
    Public Function CompanyLogo(ByVal CompanyDetails As CompanyClass) As CompanyResult Implements ICompanyManagement.CompanyLogo
        Return MyBase.Channel.CompanyLogo(CompanyDetails)
    End Function
    
    ''' <summary>
    ''' Starts CompanyLogo without blocking. CompanyLogoAsync builds on this method through
    ''' OnBeginCompanyLogo.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginCompanyLogo(ByVal CompanyDetails As CompanyClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ICompanyManagement.BeginCompanyLogo
        Return MyBase.Channel.BeginCompanyLogo(CompanyDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Used both by direct callers and by OnEndCompanyLogo. An exception raised here reaches the
    ''' CompanyLogoCompleted handler as Error.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndCompanyLogo(ByVal result As System.IAsyncResult) As CompanyResult Implements ICompanyManagement.EndCompanyLogo
        Return MyBase.Channel.EndCompanyLogo(result)
    End Function
    
    ''' <summary>
    ''' Takes CompanyDetails from index 0 of the array built in CompanyLogoAsync.
    ''' </summary>
    Private Function OnBeginCompanyLogo(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim CompanyDetails As CompanyClass = CType(inValues(0),CompanyClass)
        Return Me.BeginCompanyLogo(CompanyDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Places the CompanyResult at Results(0) for the completed event arguments.
    ''' </summary>
    Private Function OnEndCompanyLogo(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As CompanyResult = Me.EndCompanyLogo(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Does nothing when no handler is attached to CompanyLogoCompleted.
    ''' </summary>
    Private Sub OnCompanyLogoCompleted(ByVal state As Object)
        If (Not (Me.CompanyLogoCompletedEvent) Is Nothing) Then
            Dim e As InvokeAsyncCompletedEventArgs = CType(state,InvokeAsyncCompletedEventArgs)
            RaiseEvent CompanyLogoCompleted(Me, New CompanyLogoCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Passes Nothing as userState.
    ''' </summary>
    Public Overloads Sub CompanyLogoAsync(ByVal CompanyDetails As CompanyClass)
        Me.CompanyLogoAsync(CompanyDetails, Nothing)
    End Sub
    
    ''' <summary>
    ''' Lazily creates the CompanyLogo adapters and starts the call. The event fires on the context
    ''' captured here.
    ''' </summary>
    Public Overloads Sub CompanyLogoAsync(ByVal CompanyDetails As CompanyClass, ByVal userState As Object)
        If (Me.onBeginCompanyLogoDelegate Is Nothing) Then
            Me.onBeginCompanyLogoDelegate = AddressOf Me.OnBeginCompanyLogo
        End If
        If (Me.onEndCompanyLogoDelegate Is Nothing) Then
            Me.onEndCompanyLogoDelegate = AddressOf Me.OnEndCompanyLogo
        End If
        If (Me.onCompanyLogoCompletedDelegate Is Nothing) Then
            Me.onCompanyLogoCompletedDelegate = AddressOf Me.OnCompanyLogoCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginCompanyLogoDelegate, New Object() {CompanyDetails}, Me.onEndCompanyLogoDelegate, Me.onCompanyLogoCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking call that returns a CompanyResult. It takes the same CompanyClass input as the
    ''' other company operations.
    ''' </summary>
    Public Function DefaltStatus(ByVal CompanyDetails As CompanyClass) As CompanyResult Implements ICompanyManagement.DefaltStatus
        Return MyBase.Channel.DefaltStatus(CompanyDetails)
    End Function
    
    ''' <summary>
    ''' Starts DefaltStatus asynchronously. The callback runs on an I/O thread.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginDefaltStatus(ByVal CompanyDetails As CompanyClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ICompanyManagement.BeginDefaltStatus
        Return MyBase.Channel.BeginDefaltStatus(CompanyDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Must receive the result of BeginDefaltStatus. It rethrows any failure of the call.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndDefaltStatus(ByVal result As System.IAsyncResult) As CompanyResult Implements ICompanyManagement.EndDefaltStatus
        Return MyBase.Channel.EndDefaltStatus(result)
    End Function
    
    ''' <summary>
    ''' Index 0 holds CompanyDetails, as built in DefaltStatusAsync.
    ''' </summary>
    Private Function OnBeginDefaltStatus(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim CompanyDetails As CompanyClass = CType(inValues(0),CompanyClass)
        Return Me.BeginDefaltStatus(CompanyDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the CompanyResult as the single element of Results.
    ''' </summary>
    Private Function OnEndDefaltStatus(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As CompanyResult = Me.EndDefaltStatus(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises DefaltStatusCompleted only when a handler is attached.
    ''' </summary>
    Private Sub OnDefaltStatusCompleted(ByVal state As Object)
        If (Not (Me.DefaltStatusCompletedEvent) Is Nothing) Then
            Dim e As InvokeAsyncCompletedEventArgs = CType(state,InvokeAsyncCompletedEventArgs)
            RaiseEvent DefaltStatusCompleted(Me, New DefaltStatusCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Passes Nothing as userState.
    ''' </summary>
    Public Overloads Sub DefaltStatusAsync(ByVal CompanyDetails As CompanyClass)
        Me.DefaltStatusAsync(CompanyDetails, Nothing)
    End Sub
    
    ''' <summary>
    ''' Lazily creates the DefaltStatus adapters and hands them to InvokeAsync with the argument
    ''' array.
    ''' </summary>
    Public Overloads Sub DefaltStatusAsync(ByVal CompanyDetails As CompanyClass, ByVal userState As Object)
        If (Me.onBeginDefaltStatusDelegate Is Nothing) Then
            Me.onBeginDefaltStatusDelegate = AddressOf Me.OnBeginDefaltStatus
        End If
        If (Me.onEndDefaltStatusDelegate Is Nothing) Then
            Me.onEndDefaltStatusDelegate = AddressOf Me.OnEndDefaltStatus
        End If
        If (Me.onDefaltStatusCompletedDelegate Is Nothing) Then
            Me.onDefaltStatusCompletedDelegate = AddressOf Me.OnDefaltStatusCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginDefaltStatusDelegate, New Object() {CompanyDetails}, Me.onEndDefaltStatusDelegate, Me.onDefaltStatusCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Takes CompanyDetails even though the name suggests a plain listing, and returns a
    ''' CompanyResult. Its sibling Companylanguages returns a CompanyReturn instead.
    ''' </summary>
    Public Function Listlanguages(ByVal CompanyDetails As CompanyClass) As CompanyResult Implements ICompanyManagement.Listlanguages
        Return MyBase.Channel.Listlanguages(CompanyDetails)
    End Function
    
    ''' <summary>
    ''' Starts Listlanguages without blocking.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginListlanguages(ByVal CompanyDetails As CompanyClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ICompanyManagement.BeginListlanguages
        Return MyBase.Channel.BeginListlanguages(CompanyDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Blocks until Listlanguages finishes and returns its CompanyResult or throws its failure.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndListlanguages(ByVal result As System.IAsyncResult) As CompanyResult Implements ICompanyManagement.EndListlanguages
        Return MyBase.Channel.EndListlanguages(result)
    End Function
    
    ''' <summary>
    ''' Reads CompanyDetails from index 0.
    ''' </summary>
    Private Function OnBeginListlanguages(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim CompanyDetails As CompanyClass = CType(inValues(0),CompanyClass)
        Return Me.BeginListlanguages(CompanyDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Places the CompanyResult at Results(0).
    ''' </summary>
    Private Function OnEndListlanguages(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As CompanyResult = Me.EndListlanguages(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises ListlanguagesCompleted only when a handler is attached.
    ''' </summary>
    Private Sub OnListlanguagesCompleted(ByVal state As Object)
        If (Not (Me.ListlanguagesCompletedEvent) Is Nothing) Then
            Dim e As InvokeAsyncCompletedEventArgs = CType(state,InvokeAsyncCompletedEventArgs)
            RaiseEvent ListlanguagesCompleted(Me, New ListlanguagesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Passes Nothing as userState.
    ''' </summary>
    Public Overloads Sub ListlanguagesAsync(ByVal CompanyDetails As CompanyClass)
        Me.ListlanguagesAsync(CompanyDetails, Nothing)
    End Sub
    
    ''' <summary>
    ''' Lazily creates the Listlanguages adapters and starts the call on the context current here.
    ''' </summary>
    Public Overloads Sub ListlanguagesAsync(ByVal CompanyDetails As CompanyClass, ByVal userState As Object)
        If (Me.onBeginListlanguagesDelegate Is Nothing) Then
            Me.onBeginListlanguagesDelegate = AddressOf Me.OnBeginListlanguages
        End If
        If (Me.onEndListlanguagesDelegate Is Nothing) Then
            Me.onEndListlanguagesDelegate = AddressOf Me.OnEndListlanguages
        End If
        If (Me.onListlanguagesCompletedDelegate Is Nothing) Then
            Me.onListlanguagesCompletedDelegate = AddressOf Me.OnListlanguagesCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginListlanguagesDelegate, New Object() {CompanyDetails}, Me.onEndListlanguagesDelegate, Me.onListlanguagesCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Returns a CompanyReturn, unlike Listlanguages. Handlers of the two completed events
    ''' therefore receive different result types.
    ''' </summary>
    Public Function Companylanguages(ByVal CompanyDetails As CompanyClass) As CompanyReturn Implements ICompanyManagement.Companylanguages
        Return MyBase.Channel.Companylanguages(CompanyDetails)
    End Function
    
    ''' <summary>
    ''' Starts Companylanguages without blocking.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginCompanylanguages(ByVal CompanyDetails As CompanyClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ICompanyManagement.BeginCompanylanguages
        Return MyBase.Channel.BeginCompanylanguages(CompanyDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Must receive the result of BeginCompanylanguages and rethrows any failure.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndCompanylanguages(ByVal result As System.IAsyncResult) As CompanyReturn Implements ICompanyManagement.EndCompanylanguages
        Return MyBase.Channel.EndCompanylanguages(result)
    End Function
    
    ''' <summary>
    ''' Reads CompanyDetails from index 0.
    ''' </summary>
    Private Function OnBeginCompanylanguages(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim CompanyDetails As CompanyClass = CType(inValues(0),CompanyClass)
        Return Me.BeginCompanylanguages(CompanyDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Places the CompanyReturn at Results(0).
    ''' </summary>
    Private Function OnEndCompanylanguages(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As CompanyReturn = Me.EndCompanylanguages(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises CompanylanguagesCompleted only when a handler is attached.
    ''' </summary>
    Private Sub OnCompanylanguagesCompleted(ByVal state As Object)
        If (Not (Me.CompanylanguagesCompletedEvent) Is Nothing) Then
            Dim e As InvokeAsyncCompletedEventArgs = CType(state,InvokeAsyncCompletedEventArgs)
            RaiseEvent CompanylanguagesCompleted(Me, New CompanylanguagesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Passes Nothing as userState.
    ''' </summary>
    Public Overloads Sub CompanylanguagesAsync(ByVal CompanyDetails As CompanyClass)
        Me.CompanylanguagesAsync(CompanyDetails, Nothing)
    End Sub
    
    ''' <summary>
    ''' Lazily creates the Companylanguages adapters and starts the call.
    ''' </summary>
    Public Overloads Sub CompanylanguagesAsync(ByVal CompanyDetails As CompanyClass, ByVal userState As Object)
        If (Me.onBeginCompanylanguagesDelegate Is Nothing) Then
            Me.onBeginCompanylanguagesDelegate = AddressOf Me.OnBeginCompanylanguages
        End If
        If (Me.onEndCompanylanguagesDelegate Is Nothing) Then
            Me.onEndCompanylanguagesDelegate = AddressOf Me.OnEndCompanylanguages
        End If
        If (Me.onCompanylanguagesCompletedDelegate Is Nothing) Then
            Me.onCompanylanguagesCompletedDelegate = AddressOf Me.OnCompanylanguagesCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginCompanylanguagesDelegate, New Object() {CompanyDetails}, Me.onEndCompanylanguagesDelegate, Me.onCompanylanguagesCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Returns a CompanyReturn, whereas its counterpart SelectIntegratedStatus returns a
    ''' CompanyResult.
    ''' </summary>
    Public Function SetIntegratedStatus(ByVal CompanyDetails As CompanyClass) As CompanyReturn Implements ICompanyManagement.SetIntegratedStatus
        Return MyBase.Channel.SetIntegratedStatus(CompanyDetails)
    End Function
    
    ''' <summary>
    ''' Starts SetIntegratedStatus without blocking.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginSetIntegratedStatus(ByVal CompanyDetails As CompanyClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ICompanyManagement.BeginSetIntegratedStatus
        Return MyBase.Channel.BeginSetIntegratedStatus(CompanyDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Must receive the result of BeginSetIntegratedStatus and rethrows any failure.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndSetIntegratedStatus(ByVal result As System.IAsyncResult) As CompanyReturn Implements ICompanyManagement.EndSetIntegratedStatus
        Return MyBase.Channel.EndSetIntegratedStatus(result)
    End Function
    
    ''' <summary>
    ''' Reads CompanyDetails from index 0.
    ''' </summary>
    Private Function OnBeginSetIntegratedStatus(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim CompanyDetails As CompanyClass = CType(inValues(0),CompanyClass)
        Return Me.BeginSetIntegratedStatus(CompanyDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Places the CompanyReturn at Results(0).
    ''' </summary>
    Private Function OnEndSetIntegratedStatus(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As CompanyReturn = Me.EndSetIntegratedStatus(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises SetIntegratedStatusCompleted only when a handler is attached.
    ''' </summary>
    Private Sub OnSetIntegratedStatusCompleted(ByVal state As Object)
        If (Not (Me.SetIntegratedStatusCompletedEvent) Is Nothing) Then
            Dim e As InvokeAsyncCompletedEventArgs = CType(state,InvokeAsyncCompletedEventArgs)
            RaiseEvent SetIntegratedStatusCompleted(Me, New SetIntegratedStatusCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Passes Nothing as userState.
    ''' </summary>
    Public Overloads Sub SetIntegratedStatusAsync(ByVal CompanyDetails As CompanyClass)
        Me.SetIntegratedStatusAsync(CompanyDetails, Nothing)
    End Sub
    
    ''' <summary>
    ''' Lazily creates the SetIntegratedStatus adapters and starts the call.
    ''' </summary>
    Public Overloads Sub SetIntegratedStatusAsync(ByVal CompanyDetails As CompanyClass, ByVal userState As Object)
        If (Me.onBeginSetIntegratedStatusDelegate Is Nothing) Then
            Me.onBeginSetIntegratedStatusDelegate = AddressOf Me.OnBeginSetIntegratedStatus
        End If
        If (Me.onEndSetIntegratedStatusDelegate Is Nothing) Then
            Me.onEndSetIntegratedStatusDelegate = AddressOf Me.OnEndSetIntegratedStatus
        End If
        If (Me.onSetIntegratedStatusCompletedDelegate Is Nothing) Then
            Me.onSetIntegratedStatusCompletedDelegate = AddressOf Me.OnSetIntegratedStatusCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginSetIntegratedStatusDelegate, New Object() {CompanyDetails}, Me.onEndSetIntegratedStatusDelegate, Me.onSetIntegratedStatusCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Its parameter is named Company rather than CompanyDetails. Arguments are passed by position,
    ''' so the name has no effect on the call.
    ''' </summary>
    Public Function SelectIntegratedStatus(ByVal Company As CompanyClass) As CompanyResult Implements ICompanyManagement.SelectIntegratedStatus
        Return MyBase.Channel.SelectIntegratedStatus(Company)
    End Function
    
    ''' <summary>
    ''' Starts SelectIntegratedStatus without blocking.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginSelectIntegratedStatus(ByVal Company As CompanyClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ICompanyManagement.BeginSelectIntegratedStatus
        Return MyBase.Channel.BeginSelectIntegratedStatus(Company, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Blocks until SelectIntegratedStatus finishes and returns its CompanyResult or throws its
    ''' failure.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndSelectIntegratedStatus(ByVal result As System.IAsyncResult) As CompanyResult Implements ICompanyManagement.EndSelectIntegratedStatus
        Return MyBase.Channel.EndSelectIntegratedStatus(result)
    End Function
    
    ''' <summary>
    ''' Reads Company from index 0 of the array built in SelectIntegratedStatusAsync.
    ''' </summary>
    Private Function OnBeginSelectIntegratedStatus(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Company As CompanyClass = CType(inValues(0),CompanyClass)
        Return Me.BeginSelectIntegratedStatus(Company, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Places the CompanyResult at Results(0).
    ''' </summary>
    Private Function OnEndSelectIntegratedStatus(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As CompanyResult = Me.EndSelectIntegratedStatus(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises SelectIntegratedStatusCompleted only when a handler is attached.
    ''' </summary>
    Private Sub OnSelectIntegratedStatusCompleted(ByVal state As Object)
        If (Not (Me.SelectIntegratedStatusCompletedEvent) Is Nothing) Then
            Dim e As InvokeAsyncCompletedEventArgs = CType(state,InvokeAsyncCompletedEventArgs)
            RaiseEvent SelectIntegratedStatusCompleted(Me, New SelectIntegratedStatusCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Passes Nothing as userState.
    ''' </summary>
    Public Overloads Sub SelectIntegratedStatusAsync(ByVal Company As CompanyClass)
        Me.SelectIntegratedStatusAsync(Company, Nothing)
    End Sub
    
    ''' <summary>
    ''' Lazily creates the SelectIntegratedStatus adapters and starts the call. The event fires on
    ''' the context captured here.
    ''' </summary>
    Public Overloads Sub SelectIntegratedStatusAsync(ByVal Company As CompanyClass, ByVal userState As Object)
        If (Me.onBeginSelectIntegratedStatusDelegate Is Nothing) Then
            Me.onBeginSelectIntegratedStatusDelegate = AddressOf Me.OnBeginSelectIntegratedStatus
        End If
        If (Me.onEndSelectIntegratedStatusDelegate Is Nothing) Then
            Me.onEndSelectIntegratedStatusDelegate = AddressOf Me.OnEndSelectIntegratedStatus
        End If
        If (Me.onSelectIntegratedStatusCompletedDelegate Is Nothing) Then
            Me.onSelectIntegratedStatusCompletedDelegate = AddressOf Me.OnSelectIntegratedStatusCompleted
        End If
        ' The single-element array {Company} must stay in step with the index 0 read in
        ' OnBeginSelectIntegratedStatus.
        MyBase.InvokeAsync(Me.onBeginSelectIntegratedStatusDelegate, New Object() {Company}, Me.onEndSelectIntegratedStatusDelegate, Me.onSelectIntegratedStatusCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Takes no input and returns a ContractorResult. Like all contractor and region operations, it
    ''' has only the blocking form and the Begin/End pair.
    ''' </summary>
    Public Function ListContractors() As ContractorResult Implements ICompanyManagement.ListContractors
        Return MyBase.Channel.ListContractors()
    End Function
    
    ''' <summary>
    ''' With no operation arguments, the Begin method takes only the callback and state.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginListContractors(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ICompanyManagement.BeginListContractors
        Return MyBase.Channel.BeginListContractors(callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Must receive the result of BeginListContractors and rethrows any failure.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndListContractors(ByVal result As System.IAsyncResult) As ContractorResult Implements ICompanyManagement.EndListContractors
        Return MyBase.Channel.EndListContractors(result)
    End Function
    
    ''' <summary>
    ''' Sends one ContractorClass and returns a ContractorResult. Whether the service creates or
    ''' updates the contractor is decided on the service side.
    ''' </summary>
    Public Function SaveContractor(ByVal Contractor As ContractorClass) As ContractorResult Implements ICompanyManagement.SaveContractor
        Return MyBase.Channel.SaveContractor(Contractor)
    End Function
    
    ''' <summary>
    ''' Starts SaveContractor without blocking. The callback runs on an I/O thread.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginSaveContractor(ByVal Contractor As ContractorClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ICompanyManagement.BeginSaveContractor
        Return MyBase.Channel.BeginSaveContractor(Contractor, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Must receive the result of BeginSaveContractor and rethrows any failure.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndSaveContractor(ByVal result As System.IAsyncResult) As ContractorResult Implements ICompanyManagement.EndSaveContractor
        Return MyBase.Channel.EndSaveContractor(result)
    End Function
    
    ''' <summary>
    ''' Identifies the contractor only by its Code string, which is passed to the service unchanged.
    ''' </summary>
    Public Function DeleteContractor(ByVal Code As String) As ContractorResult Implements ICompanyManagement.DeleteContractor
        Return MyBase.Channel.DeleteContractor(Code)
    End Function
    
    ''' <summary>
    ''' Starts DeleteContractor for the given Code without blocking.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginDeleteContractor(ByVal Code As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ICompanyManagement.BeginDeleteContractor
        Return MyBase.Channel.BeginDeleteContractor(Code, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Blocks until DeleteContractor finishes and returns its ContractorResult or throws its
    ''' failure.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndDeleteContractor(ByVal result As System.IAsyncResult) As ContractorResult Implements ICompanyManagement.EndDeleteContractor
        Return MyBase.Channel.EndDeleteContractor(result)
    End Function
    
    ''' <summary>
    ''' Takes no input and returns a RegionResult.
    ''' </summary>
    Public Function ListRegions() As RegionResult Implements ICompanyManagement.ListRegions
        Return MyBase.Channel.ListRegions()
    End Function
    
    ''' <summary>
    ''' Takes only the callback and state, because ListRegions has no arguments.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginListRegions(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ICompanyManagement.BeginListRegions
        Return MyBase.Channel.BeginListRegions(callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Must receive the result of BeginListRegions and rethrows any failure.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndListRegions(ByVal result As System.IAsyncResult) As RegionResult Implements ICompanyManagement.EndListRegions
        Return MyBase.Channel.EndListRegions(result)
    End Function
    
    ''' <summary>
    ''' Sends one RegionClass and returns a RegionResult.
    ''' </summary>
    Public Function SaveRegion(ByVal Region As RegionClass) As RegionResult Implements ICompanyManagement.SaveRegion
        Return MyBase.Channel.SaveRegion(Region)
    End Function
    
    ''' <summary>
    ''' Starts SaveRegion without blocking.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginSaveRegion(ByVal Region As RegionClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ICompanyManagement.BeginSaveRegion
        Return MyBase.Channel.BeginSaveRegion(Region, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Must receive the result of BeginSaveRegion and rethrows any failure.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndSaveRegion(ByVal result As System.IAsyncResult) As RegionResult Implements ICompanyManagement.EndSaveRegion
        Return MyBase.Channel.EndSaveRegion(result)
    End Function
    
    ''' <summary>
    ''' Identifies the region only by its Code string, passed to the service unchanged.
    ''' </summary>
    Public Function DeleteRegion(ByVal Code As String) As RegionResult Implements ICompanyManagement.DeleteRegion
        Return MyBase.Channel.DeleteRegion(Code)
    End Function
    
    ''' <summary>
    ''' Starts DeleteRegion for the given Code without blocking.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginDeleteRegion(ByVal Code As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ICompanyManagement.BeginDeleteRegion
        Return MyBase.Channel.BeginDeleteRegion(Code, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Blocks until DeleteRegion finishes and returns its RegionResult or throws its failure.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndDeleteRegion(ByVal result As System.IAsyncResult) As RegionResult Implements ICompanyManagement.EndDeleteRegion
        Return MyBase.Channel.EndDeleteRegion(result)
    End Function
    
End Class
