' Sends requests to a remote service contract, IDatabaseService, through WCF's ClientBase and
' offers each of its fourteen operations in three forms: a blocking call, a Begin/End pair and an
' Async method that reports back through a Completed event. The blocking and Begin/End members
' pass their arguments straight to the base class's Channel. Each Async method creates its
' operation's three delegates on first use and caches them in fields. It then hands them to
' ClientBase.InvokeAsync together with its arguments packed in an object array. InvokeAsync calls
' the OnBegin delegate, which unpacks the array and starts the Begin call; then the OnEnd
' delegate, which wraps the reply in a one-element array; and last the On...Completed callback,
' which raises the event. The order in which an Async method fills its array must match the
' indices its OnBegin method reads.
Option Strict On
Option Explicit On


Namespace SQLDataSvc
    
    ''' <summary>
    ''' Inheriting ClientBase gives the class its Channel, its endpoint set-up and the InvokeAsync
    ''' machinery, and implementing IDatabaseService lets it stand wherever the contract is
    ''' expected. The DebuggerStepThrough attribute makes the debugger step over these members
    ''' rather than into them.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class DatabaseServiceClient
        Inherits System.ServiceModel.ClientBase(Of SQLDataServiceConnector.SQLDataSvc.IDatabaseService)
        Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService
        
        ''' <summary>
        ''' Each operation keeps three cached delegates for its Async path: begin, end and
        ''' completed. All start as Nothing and are set by the first call to that operation's Async
        ''' method, so later calls on the same client instance reuse the same delegate objects
        ''' rather than allocating new ones.
        ''' </summary>
        Private onBeginCreatetableDelegate As BeginOperationDelegate
        
        ''' <summary>
        ''' InvokeAsync calls this delegate to finish the Createtable exchange and to turn its
        ''' Result into the object array that reaches the completed callback.
        ''' </summary>
        Private onEndCreatetableDelegate As EndOperationDelegate
        
        ''' <summary>
        ''' Typed as SendOrPostCallback because InvokeAsync reports completion by posting to the
        ''' synchronization context that was current when CreatetableAsync was called. A handler
        ''' started from a UI thread therefore runs back on that thread.
        ''' </summary>
        Private onCreatetableCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginWriteTotableDelegate As BeginOperationDelegate
        
        Private onEndWriteTotableDelegate As EndOperationDelegate
        
        Private onWriteTotableCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' CheckForSQLForm's begin delegate reads two slots, an Integer and a SecurityClass, while
        ''' most operations here read only one.
        ''' </summary>
        Private onBeginCheckForSQLFormDelegate As BeginOperationDelegate
        
        Private onEndCheckForSQLFormDelegate As EndOperationDelegate
        
        ''' <summary>
        ''' This callback receives the Boolean reply boxed as the only element of the results array.
        ''' </summary>
        Private onCheckForSQLFormCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginCheckForAllSQLFormsDelegate As BeginOperationDelegate
        
        Private onEndCheckForAllSQLFormsDelegate As EndOperationDelegate
        
        Private onCheckForAllSQLFormsCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginZENLAVIO_UpdateCPIHistoryFormsDelegate As BeginOperationDelegate
        
        Private onEndZENLAVIO_UpdateCPIHistoryFormsDelegate As EndOperationDelegate
        
        Private onZENLAVIO_UpdateCPIHistoryFormsCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginZENLAVIO_GetAreasAndRegionsDelegate As BeginOperationDelegate
        
        Private onEndZENLAVIO_GetAreasAndRegionsDelegate As EndOperationDelegate
        
        Private onZENLAVIO_GetAreasAndRegionsCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' AddNewShop, ShopStatusDeactivation and AssignCPIUserToShop take the same shop type but
        ''' each keeps its own triplet. Because every field is assigned only while it is Nothing, a
        ''' field shared by two operations would keep the first delegate stored in it and send the
        ''' other operation's calls to the wrong service method.
        ''' </summary>
        Private onBeginZENLAVIO_AddNewShopDelegate As BeginOperationDelegate
        
        Private onEndZENLAVIO_AddNewShopDelegate As EndOperationDelegate
        
        Private onZENLAVIO_AddNewShopCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' EditShop's begin delegate reads two slots, the shop and then the existing name string.
        ''' </summary>
        Private onBeginZENLAVIO_EditShopDelegate As BeginOperationDelegate
        
        Private onEndZENLAVIO_EditShopDelegate As EndOperationDelegate
        
        Private onZENLAVIO_EditShopCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ShopItem's begin delegate reads a whole collection of links from slot 0, so one call
        ''' carries every link together.
        ''' </summary>
        Private onBeginShopItemDelegate As BeginOperationDelegate
        
        Private onEndShopItemDelegate As EndOperationDelegate
        
        Private onShopItemCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginShopStatusDeactivationDelegate As BeginOperationDelegate
        
        Private onEndShopStatusDeactivationDelegate As EndOperationDelegate
        
        Private onShopStatusDeactivationCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginCreateNewUserDelegate As BeginOperationDelegate
        
        Private onEndCreateNewUserDelegate As EndOperationDelegate
        
        Private onCreateNewUserCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginAssignCPIUserToShopDelegate As BeginOperationDelegate
        
        Private onEndAssignCPIUserToShopDelegate As EndOperationDelegate
        
        Private onAssignCPIUserToShopCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginCreateNewcategoryDelegate As BeginOperationDelegate
        
        Private onEndCreateNewcategoryDelegate As EndOperationDelegate
        
        Private onCreateNewcategoryCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' CategoryStatus takes the same category type as CreateNewcategory but has its own
        ''' delegates, so the two operations never share a begin callback.
        ''' </summary>
        Private onBeginCategoryStatusDelegate As BeginOperationDelegate
        
        Private onEndCategoryStatusDelegate As EndOperationDelegate
        
        Private onCategoryStatusCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Reads the client endpoint for IDatabaseService from the application configuration. If
        ''' that configuration has no endpoint for the contract, or has more than one, the base
        ''' class cannot choose an endpoint and the client cannot be set up.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects the client endpoint element with this name from configuration. The element must
        ''' exist and must be for this contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Takes the binding and settings of the named endpoint but sends to remoteAddress, given
        ''' as a URI string, in place of the configured address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Works like the string overload but takes a ready-made EndpointAddress, which can also
        ''' carry identity and header settings.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Builds the client entirely in code from a binding and an address, so no configuration
        ''' entry is needed.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Handlers run from OnCreatetableCompleted, which checks for subscribers only when the
        ''' reply comes back. A handler attached after CreatetableAsync was called, but before
        ''' completion, still fires.
        ''' </summary>
        Public Event CreatetableCompleted As System.EventHandler(Of CreatetableCompletedEventArgs)
        
        ''' <summary>
        ''' Carries the Result of a WriteTotableAsync call, or the error that ended it, together
        ''' with the cancelled flag and the caller's user state.
        ''' </summary>
        Public Event WriteTotableCompleted As System.EventHandler(Of WriteTotableCompletedEventArgs)
        
        ''' <summary>
        ''' For CheckForSQLFormAsync the reply passed to these arguments is the Boolean the service
        ''' returned, boxed inside the results array.
        ''' </summary>
        Public Event CheckForSQLFormCompleted As System.EventHandler(Of CheckForSQLFormCompletedEventArgs)
        
        ''' <summary>
        ''' Fires once for each CheckForAllSQLFormsAsync call, with the collection of integers as
        ''' its only result.
        ''' </summary>
        Public Event CheckForAllSQLFormsCompleted As System.EventHandler(Of CheckForAllSQLFormsCompletedEventArgs)
        
        ''' <summary>
        ''' Fires with the PeriodResult of a ZENLAVIO_UpdateCPIHistoryFormsAsync call, or with the
        ''' error that ended it.
        ''' </summary>
        Public Event ZENLAVIO_UpdateCPIHistoryFormsCompleted As System.EventHandler(Of ZENLAVIO_UpdateCPIHistoryFormsCompletedEventArgs)
        
        ''' <summary>
        ''' Fires with the AreaRegionReturn of a ZENLAVIO_GetAreasAndRegionsAsync call. If it has no
        ''' handler, that data is lost.
        ''' </summary>
        Public Event ZENLAVIO_GetAreasAndRegionsCompleted As System.EventHandler(Of ZENLAVIO_GetAreasAndRegionsCompletedEventArgs)
        
        Public Event ZENLAVIO_AddNewShopCompleted As System.EventHandler(Of ZENLAVIO_AddNewShopCompletedEventArgs)
        
        Public Event ZENLAVIO_EditShopCompleted As System.EventHandler(Of ZENLAVIO_EditShopCompletedEventArgs)
        
        ''' <summary>
        ''' Fires with the ShopItemLinkResult of a ShopItemAsync call, a reply type distinct from
        ''' the plain Result.
        ''' </summary>
        Public Event ShopItemCompleted As System.EventHandler(Of ShopItemCompletedEventArgs)
        
        Public Event ShopStatusDeactivationCompleted As System.EventHandler(Of ShopStatusDeactivationCompletedEventArgs)
        
        Public Event CreateNewUserCompleted As System.EventHandler(Of CreateNewUserCompletedEventArgs)
        
        Public Event AssignCPIUserToShopCompleted As System.EventHandler(Of AssignCPIUserToShopCompletedEventArgs)
        
        Public Event CreateNewcategoryCompleted As System.EventHandler(Of CreateNewcategoryCompletedEventArgs)
        
        Public Event CategoryStatusCompleted As System.EventHandler(Of CategoryStatusCompletedEventArgs)
        
        ''' <summary>
        ''' Blocking call: sends the StructureRequest over the channel and waits for the Result.
        ''' Service faults and communication failures are thrown here as exceptions, while
        ''' CreatetableAsync reports them through the event.
        ''' </summary>
        Public Function Createtable(ByVal Request As SQLDataServiceConnector.SQLDataSvc.StructureRequest) As SQLDataServiceConnector.SQLDataSvc.Result Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.Createtable
            Return MyBase.Channel.Createtable(Request)
        End Function
        
        ''' <summary>
        ''' Starts Createtable without blocking and returns at once. The callback runs when the
        ''' reply arrives, and asyncState comes back on the returned IAsyncResult. The
        ''' EditorBrowsable setting hides it from default IntelliSense lists.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginCreatetable(ByVal Request As SQLDataServiceConnector.SQLDataSvc.StructureRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.BeginCreatetable
            Return MyBase.Channel.BeginCreatetable(Request, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Must receive the IAsyncResult that BeginCreatetable returned. If the call has not
        ''' finished yet, this blocks until it does, and any fault from the service is thrown from
        ''' here.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndCreatetable(ByVal result As System.IAsyncResult) As SQLDataServiceConnector.SQLDataSvc.Result Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.EndCreatetable
            Return MyBase.Channel.EndCreatetable(result)
        End Function
        
        ''' <summary>
        ''' Begin delegate for InvokeAsync. inValues is the array built in CreatetableAsync, so
        ''' index 0 holds the StructureRequest; a value of any other type there makes CType throw
        ''' InvalidCastException.
        ''' </summary>
        Private Function OnBeginCreatetable(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim Request As StructureRequest = CType(inValues(0),StructureRequest)
            Return Me.BeginCreatetable(Request, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' InvokeAsync expects the outputs as an object array, so the single Result is wrapped as
        ''' one element, which the completed callback later finds at e.Results(0).
        ''' </summary>
        Private Function OnEndCreatetable(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As Result = Me.EndCreatetable(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' CreatetableCompletedEvent is the hidden backing field Visual Basic creates for the
        ''' event. When it is Nothing nobody has subscribed, and the outcome, any error included, is
        ''' dropped without notice.
        ''' </summary>
        Private Sub OnCreatetableCompleted(ByVal state As Object)
            If (Not (Me.CreatetableCompletedEvent) Is Nothing) Then
                ' state is the InvokeAsyncCompletedEventArgs that InvokeAsync posts, holding the
                ' results array, the error, the cancelled flag and the caller's user state.
                Dim e As System.ServiceModel.ClientBase(Of IDatabaseService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IDatabaseService).InvokeAsyncCompletedEventArgs)
                ' Copies the four base values into Createtable's own arguments type, so handlers
                ' get a type specific to this operation.
                RaiseEvent CreatetableCompleted(Me, New CreatetableCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Starts the call with no user state, so handlers see Nothing in the user state they
        ''' receive.
        ''' </summary>
        Public Overloads Sub CreatetableAsync(ByVal Request As StructureRequest)
            Me.CreatetableAsync(Request, Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns at once; the outcome arrives only through CreatetableCompleted. userState is
        ''' handed back unchanged with the result, which lets a caller with several calls in flight
        ''' tell them apart.
        ''' </summary>
        Public Overloads Sub CreatetableAsync(ByVal Request As StructureRequest, ByVal userState As Object)
            ' The three delegates are created on first use and kept in fields, so later calls skip
            ' these assignments.
            If (Me.onBeginCreatetableDelegate Is Nothing) Then
                Me.onBeginCreatetableDelegate = AddressOf Me.OnBeginCreatetable
            End If
            If (Me.onEndCreatetableDelegate Is Nothing) Then
                Me.onEndCreatetableDelegate = AddressOf Me.OnEndCreatetable
            End If
            If (Me.onCreatetableCompletedDelegate Is Nothing) Then
                Me.onCreatetableCompletedDelegate = AddressOf Me.OnCreatetableCompleted
            End If
            ' InvokeAsync calls the begin delegate with this array, then the end delegate once the
            ' reply is in, and last posts the completed delegate with the packed results. This
            ' order is why the three delegates must be set before this line.
            MyBase.InvokeAsync(Me.onBeginCreatetableDelegate, New Object() {Request}, Me.onEndCreatetableDelegate, Me.onCreatetableCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Blocking counterpart of WriteTotableAsync. It takes a FilledDataRequest in place of
        ''' Createtable's StructureRequest but returns the same Result type.
        ''' </summary>
        Public Function WriteTotable(ByVal Request As SQLDataServiceConnector.SQLDataSvc.FilledDataRequest) As SQLDataServiceConnector.SQLDataSvc.Result Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.WriteTotable
            Return MyBase.Channel.WriteTotable(Request)
        End Function
        
        ''' <summary>
        ''' Starts WriteTotable under the Begin/End pattern. Each call should be paired with one
        ''' EndWriteTotable that receives the IAsyncResult returned here.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginWriteTotable(ByVal Request As SQLDataServiceConnector.SQLDataSvc.FilledDataRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.BeginWriteTotable
            Return MyBase.Channel.BeginWriteTotable(Request, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Finishes a WriteTotable begun by BeginWriteTotable, blocking if needed and throwing any
        ''' failure reported for the call.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndWriteTotable(ByVal result As System.IAsyncResult) As SQLDataServiceConnector.SQLDataSvc.Result Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.EndWriteTotable
            Return MyBase.Channel.EndWriteTotable(result)
        End Function
        
        ''' <summary>
        ''' Slot 0 is the FilledDataRequest that WriteTotableAsync packed. Because the array has
        ''' exactly one element, no other index is read.
        ''' </summary>
        Private Function OnBeginWriteTotable(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim Request As FilledDataRequest = CType(inValues(0),FilledDataRequest)
            Return Me.BeginWriteTotable(Request, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the Result so that InvokeAsync can pass it on as the first and only results
        ''' element.
        ''' </summary>
        Private Function OnEndWriteTotable(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As Result = Me.EndWriteTotable(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' If no handler is attached to WriteTotableCompleted when the reply comes back, this
        ''' callback does nothing and the Result is not kept.
        ''' </summary>
        Private Sub OnWriteTotableCompleted(ByVal state As Object)
            If (Not (Me.WriteTotableCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IDatabaseService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IDatabaseService).InvokeAsyncCompletedEventArgs)
                RaiseEvent WriteTotableCompleted(Me, New WriteTotableCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Passes Nothing as the user state to the full overload.
        ''' </summary>
        Public Overloads Sub WriteTotableAsync(ByVal Request As FilledDataRequest)
            Me.WriteTotableAsync(Request, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking. The Result is delivered through WriteTotableCompleted on the
        ''' synchronization context that was current at this call.
        ''' </summary>
        Public Overloads Sub WriteTotableAsync(ByVal Request As FilledDataRequest, ByVal userState As Object)
            If (Me.onBeginWriteTotableDelegate Is Nothing) Then
                Me.onBeginWriteTotableDelegate = AddressOf Me.OnBeginWriteTotable
            End If
            If (Me.onEndWriteTotableDelegate Is Nothing) Then
                Me.onEndWriteTotableDelegate = AddressOf Me.OnEndWriteTotable
            End If
            If (Me.onWriteTotableCompletedDelegate Is Nothing) Then
                Me.onWriteTotableCompletedDelegate = AddressOf Me.OnWriteTotableCompleted
            End If
            ' Packs the single request so that OnBeginWriteTotable can read it back at index 0.
            MyBase.InvokeAsync(Me.onBeginWriteTotableDelegate, New Object() {Request}, Me.onEndWriteTotableDelegate, Me.onWriteTotableCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Blocking check for one form structure ID. The SecurityClass travels alongside the ID,
        ''' and the Boolean answer comes straight from the service.
        ''' </summary>
        Public Function CheckForSQLForm(ByVal formStructureID As Integer, ByVal security As SQLDataServiceConnector.SQLDataSvc.SecurityClass) As Boolean Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.CheckForSQLForm
            Return MyBase.Channel.CheckForSQLForm(formStructureID, security)
        End Function
        
        ''' <summary>
        ''' Starts the same check without blocking. Both arguments go into the one request.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginCheckForSQLForm(ByVal formStructureID As Integer, ByVal security As SQLDataServiceConnector.SQLDataSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.BeginCheckForSQLForm
            Return MyBase.Channel.BeginCheckForSQLForm(formStructureID, security, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the Boolean of the finished check, blocking until it is done.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndCheckForSQLForm(ByVal result As System.IAsyncResult) As Boolean Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.EndCheckForSQLForm
            Return MyBase.Channel.EndCheckForSQLForm(result)
        End Function
        
        ''' <summary>
        ''' Reads two slots in the order CheckForSQLFormAsync writes them: index 0 is the Integer ID
        ''' and index 1 is the SecurityClass.
        ''' </summary>
        Private Function OnBeginCheckForSQLForm(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The ID was boxed when the object array was built. Option Strict On demands this
            ' explicit CType to turn it back into an Integer.
            Dim formStructureID As Integer = CType(inValues(0),Integer)
            Dim security As SecurityClass = CType(inValues(1),SecurityClass)
            Return Me.BeginCheckForSQLForm(formStructureID, security, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The Boolean is boxed as the only element of the results array handed to the completed
        ''' callback.
        ''' </summary>
        Private Function OnEndCheckForSQLForm(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As Boolean = Me.EndCheckForSQLForm(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises CheckForSQLFormCompleted only when a handler exists; otherwise the answer is
        ''' discarded.
        ''' </summary>
        Private Sub OnCheckForSQLFormCompleted(ByVal state As Object)
            If (Not (Me.CheckForSQLFormCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IDatabaseService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IDatabaseService).InvokeAsyncCompletedEventArgs)
                RaiseEvent CheckForSQLFormCompleted(Me, New CheckForSQLFormCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards both values with Nothing as the user state.
        ''' </summary>
        Public Overloads Sub CheckForSQLFormAsync(ByVal formStructureID As Integer, ByVal security As SecurityClass)
            Me.CheckForSQLFormAsync(formStructureID, security, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the check and returns. The Boolean arrives later through
        ''' CheckForSQLFormCompleted.
        ''' </summary>
        Public Overloads Sub CheckForSQLFormAsync(ByVal formStructureID As Integer, ByVal security As SecurityClass, ByVal userState As Object)
            If (Me.onBeginCheckForSQLFormDelegate Is Nothing) Then
                Me.onBeginCheckForSQLFormDelegate = AddressOf Me.OnBeginCheckForSQLForm
            End If
            If (Me.onEndCheckForSQLFormDelegate Is Nothing) Then
                Me.onEndCheckForSQLFormDelegate = AddressOf Me.OnEndCheckForSQLForm
            End If
            If (Me.onCheckForSQLFormCompletedDelegate Is Nothing) Then
                Me.onCheckForSQLFormCompletedDelegate = AddressOf Me.OnCheckForSQLFormCompleted
            End If
            ' The array holds the ID first and the security object second. Swapping them would
            ' make the casts in OnBeginCheckForSQLForm throw InvalidCastException, because neither
            ' value converts to the other's type.
            MyBase.InvokeAsync(Me.onBeginCheckForSQLFormDelegate, New Object() {formStructureID, security}, Me.onEndCheckForSQLFormDelegate, Me.onCheckForSQLFormCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Blocking call that sends only the security object and returns the service's list of
        ''' integers, deserialized into an ObservableCollection.
        ''' </summary>
        Public Function CheckForAllSQLForms(ByVal security As SQLDataServiceConnector.SQLDataSvc.SecurityClass) As System.Collections.ObjectModel.ObservableCollection(Of Integer) Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.CheckForAllSQLForms
            Return MyBase.Channel.CheckForAllSQLForms(security)
        End Function
        
        ''' <summary>
        ''' Begin half of CheckForAllSQLForms; the security object is the only input sent.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginCheckForAllSQLForms(ByVal security As SQLDataServiceConnector.SQLDataSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.BeginCheckForAllSQLForms
            Return MyBase.Channel.BeginCheckForAllSQLForms(security, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Collects the integer collection once the call has finished, blocking until then.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndCheckForAllSQLForms(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of Integer) Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.EndCheckForAllSQLForms
            Return MyBase.Channel.EndCheckForAllSQLForms(result)
        End Function
        
        ''' <summary>
        ''' Slot 0 holds the SecurityClass, the only input this operation takes.
        ''' </summary>
        Private Function OnBeginCheckForAllSQLForms(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim security As SecurityClass = CType(inValues(0),SecurityClass)
            Return Me.BeginCheckForAllSQLForms(security, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The whole collection becomes the single results element; it is not split into one
        ''' element per integer.
        ''' </summary>
        Private Function OnEndCheckForAllSQLForms(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of Integer) = Me.EndCheckForAllSQLForms(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' With no CheckForAllSQLFormsCompleted handler, the collection is not delivered anywhere.
        ''' </summary>
        Private Sub OnCheckForAllSQLFormsCompleted(ByVal state As Object)
            If (Not (Me.CheckForAllSQLFormsCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IDatabaseService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IDatabaseService).InvokeAsyncCompletedEventArgs)
                RaiseEvent CheckForAllSQLFormsCompleted(Me, New CheckForAllSQLFormsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub CheckForAllSQLFormsAsync(ByVal security As SecurityClass)
            Me.CheckForAllSQLFormsAsync(security, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking form; the collection arrives in CheckForAllSQLFormsCompleted along with
        ''' userState.
        ''' </summary>
        Public Overloads Sub CheckForAllSQLFormsAsync(ByVal security As SecurityClass, ByVal userState As Object)
            If (Me.onBeginCheckForAllSQLFormsDelegate Is Nothing) Then
                Me.onBeginCheckForAllSQLFormsDelegate = AddressOf Me.OnBeginCheckForAllSQLForms
            End If
            If (Me.onEndCheckForAllSQLFormsDelegate Is Nothing) Then
                Me.onEndCheckForAllSQLFormsDelegate = AddressOf Me.OnEndCheckForAllSQLForms
            End If
            If (Me.onCheckForAllSQLFormsCompletedDelegate Is Nothing) Then
                Me.onCheckForAllSQLFormsCompletedDelegate = AddressOf Me.OnCheckForAllSQLFormsCompleted
            End If
            ' A one-element array holding the security object, matching the index read in
            ' OnBeginCheckForAllSQLForms.
            MyBase.InvokeAsync(Me.onBeginCheckForAllSQLFormsDelegate, New Object() {security}, Me.onEndCheckForAllSQLFormsDelegate, Me.onCheckForAllSQLFormsCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Blocking call that sends a PeriodClass and gets back a PeriodResult, a reply type
        ''' distinct from the Result most operations here return.
        ''' </summary>
        Public Function ZENLAVIO_UpdateCPIHistoryForms(ByVal Forms As SQLDataServiceConnector.SQLDataSvc.PeriodClass) As SQLDataServiceConnector.SQLDataSvc.PeriodResult Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.ZENLAVIO_UpdateCPIHistoryForms
            Return MyBase.Channel.ZENLAVIO_UpdateCPIHistoryForms(Forms)
        End Function
        
        ''' <summary>
        ''' Starts the PeriodClass update without waiting for its PeriodResult.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginZENLAVIO_UpdateCPIHistoryForms(ByVal Forms As SQLDataServiceConnector.SQLDataSvc.PeriodClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.BeginZENLAVIO_UpdateCPIHistoryForms
            Return MyBase.Channel.BeginZENLAVIO_UpdateCPIHistoryForms(Forms, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Must receive the IAsyncResult from BeginZENLAVIO_UpdateCPIHistoryForms. It returns the
        ''' PeriodResult, or throws the failure reported for the call.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndZENLAVIO_UpdateCPIHistoryForms(ByVal result As System.IAsyncResult) As SQLDataServiceConnector.SQLDataSvc.PeriodResult Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.EndZENLAVIO_UpdateCPIHistoryForms
            Return MyBase.Channel.EndZENLAVIO_UpdateCPIHistoryForms(result)
        End Function
        
        Private Function OnBeginZENLAVIO_UpdateCPIHistoryForms(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Index 0 is the PeriodClass placed by ZENLAVIO_UpdateCPIHistoryFormsAsync.
            Dim Forms As PeriodClass = CType(inValues(0),PeriodClass)
            Return Me.BeginZENLAVIO_UpdateCPIHistoryForms(Forms, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the PeriodResult so that the completed callback finds it at results index 0.
        ''' </summary>
        Private Function OnEndZENLAVIO_UpdateCPIHistoryForms(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As PeriodResult = Me.EndZENLAVIO_UpdateCPIHistoryForms(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Passes the outcome on only when a handler is attached to
        ''' ZENLAVIO_UpdateCPIHistoryFormsCompleted.
        ''' </summary>
        Private Sub OnZENLAVIO_UpdateCPIHistoryFormsCompleted(ByVal state As Object)
            If (Not (Me.ZENLAVIO_UpdateCPIHistoryFormsCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IDatabaseService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IDatabaseService).InvokeAsyncCompletedEventArgs)
                RaiseEvent ZENLAVIO_UpdateCPIHistoryFormsCompleted(Me, New ZENLAVIO_UpdateCPIHistoryFormsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub ZENLAVIO_UpdateCPIHistoryFormsAsync(ByVal Forms As PeriodClass)
            Me.ZENLAVIO_UpdateCPIHistoryFormsAsync(Forms, Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns at once. The PeriodResult comes back through the event together with this
        ''' userState.
        ''' </summary>
        Public Overloads Sub ZENLAVIO_UpdateCPIHistoryFormsAsync(ByVal Forms As PeriodClass, ByVal userState As Object)
            If (Me.onBeginZENLAVIO_UpdateCPIHistoryFormsDelegate Is Nothing) Then
                Me.onBeginZENLAVIO_UpdateCPIHistoryFormsDelegate = AddressOf Me.OnBeginZENLAVIO_UpdateCPIHistoryForms
            End If
            If (Me.onEndZENLAVIO_UpdateCPIHistoryFormsDelegate Is Nothing) Then
                Me.onEndZENLAVIO_UpdateCPIHistoryFormsDelegate = AddressOf Me.OnEndZENLAVIO_UpdateCPIHistoryForms
            End If
            If (Me.onZENLAVIO_UpdateCPIHistoryFormsCompletedDelegate Is Nothing) Then
                Me.onZENLAVIO_UpdateCPIHistoryFormsCompletedDelegate = AddressOf Me.OnZENLAVIO_UpdateCPIHistoryFormsCompleted
            End If
            ' A one-element array holding the PeriodClass, matching the single index
            ' OnBeginZENLAVIO_UpdateCPIHistoryForms reads.
            MyBase.InvokeAsync(Me.onBeginZENLAVIO_UpdateCPIHistoryFormsDelegate, New Object() {Forms}, Me.onEndZENLAVIO_UpdateCPIHistoryFormsDelegate, Me.onZENLAVIO_UpdateCPIHistoryFormsCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Blocking call that sends only the security object and returns an AreaRegionReturn.
        ''' </summary>
        Public Function ZENLAVIO_GetAreasAndRegions(ByVal security As SQLDataServiceConnector.SQLDataSvc.SecurityClass) As SQLDataServiceConnector.SQLDataSvc.AreaRegionReturn Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.ZENLAVIO_GetAreasAndRegions
            Return MyBase.Channel.ZENLAVIO_GetAreasAndRegions(security)
        End Function
        
        ''' <summary>
        ''' Begin half of the area and region query; only the security object is sent.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginZENLAVIO_GetAreasAndRegions(ByVal security As SQLDataServiceConnector.SQLDataSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.BeginZENLAVIO_GetAreasAndRegions
            Return MyBase.Channel.BeginZENLAVIO_GetAreasAndRegions(security, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the AreaRegionReturn once the query has finished, blocking until then.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndZENLAVIO_GetAreasAndRegions(ByVal result As System.IAsyncResult) As SQLDataServiceConnector.SQLDataSvc.AreaRegionReturn Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.EndZENLAVIO_GetAreasAndRegions
            Return MyBase.Channel.EndZENLAVIO_GetAreasAndRegions(result)
        End Function
        
        Private Function OnBeginZENLAVIO_GetAreasAndRegions(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Index 0 is the SecurityClass placed by ZENLAVIO_GetAreasAndRegionsAsync.
            Dim security As SecurityClass = CType(inValues(0),SecurityClass)
            Return Me.BeginZENLAVIO_GetAreasAndRegions(security, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the AreaRegionReturn as the only results element.
        ''' </summary>
        Private Function OnEndZENLAVIO_GetAreasAndRegions(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As AreaRegionReturn = Me.EndZENLAVIO_GetAreasAndRegions(result)
            Return New Object() {retVal}
        End Function
        
        Private Sub OnZENLAVIO_GetAreasAndRegionsCompleted(ByVal state As Object)
            ' When nobody handles ZENLAVIO_GetAreasAndRegionsCompleted, the areas and regions
            ' returned are discarded.
            If (Not (Me.ZENLAVIO_GetAreasAndRegionsCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IDatabaseService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IDatabaseService).InvokeAsyncCompletedEventArgs)
                RaiseEvent ZENLAVIO_GetAreasAndRegionsCompleted(Me, New ZENLAVIO_GetAreasAndRegionsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub ZENLAVIO_GetAreasAndRegionsAsync(ByVal security As SecurityClass)
            Me.ZENLAVIO_GetAreasAndRegionsAsync(security, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the query and returns; the reply reaches callers only through
        ''' ZENLAVIO_GetAreasAndRegionsCompleted.
        ''' </summary>
        Public Overloads Sub ZENLAVIO_GetAreasAndRegionsAsync(ByVal security As SecurityClass, ByVal userState As Object)
            If (Me.onBeginZENLAVIO_GetAreasAndRegionsDelegate Is Nothing) Then
                Me.onBeginZENLAVIO_GetAreasAndRegionsDelegate = AddressOf Me.OnBeginZENLAVIO_GetAreasAndRegions
            End If
            If (Me.onEndZENLAVIO_GetAreasAndRegionsDelegate Is Nothing) Then
                Me.onEndZENLAVIO_GetAreasAndRegionsDelegate = AddressOf Me.OnEndZENLAVIO_GetAreasAndRegions
            End If
            If (Me.onZENLAVIO_GetAreasAndRegionsCompletedDelegate Is Nothing) Then
                Me.onZENLAVIO_GetAreasAndRegionsCompletedDelegate = AddressOf Me.OnZENLAVIO_GetAreasAndRegionsCompleted
            End If
            ' Packs the security object as the one slot read by
            ' OnBeginZENLAVIO_GetAreasAndRegions.
            MyBase.InvokeAsync(Me.onBeginZENLAVIO_GetAreasAndRegionsDelegate, New Object() {security}, Me.onEndZENLAVIO_GetAreasAndRegionsDelegate, Me.onZENLAVIO_GetAreasAndRegionsCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' ZENLAVIO_AddNewShop, ShopStatusDeactivation and AssignCPIUserToShop all take one
        ''' CPIShopShopClass. Only the method called decides which service operation runs.
        ''' </summary>
        Public Function ZENLAVIO_AddNewShop(ByVal shop As SQLDataServiceConnector.SQLDataSvc.CPIShopShopClass) As SQLDataServiceConnector.SQLDataSvc.Result Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.ZENLAVIO_AddNewShop
            ' Blocks until the service returns its Result for the shop sent.
            Return MyBase.Channel.ZENLAVIO_AddNewShop(shop)
        End Function
        
        ''' <summary>
        ''' Begin half of the add. It must be followed by EndZENLAVIO_AddNewShop with the
        ''' IAsyncResult returned here.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginZENLAVIO_AddNewShop(ByVal shop As SQLDataServiceConnector.SQLDataSvc.CPIShopShopClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.BeginZENLAVIO_AddNewShop
            Return MyBase.Channel.BeginZENLAVIO_AddNewShop(shop, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the Result of the add or throws its failure, blocking if the call is still
        ''' running.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndZENLAVIO_AddNewShop(ByVal result As System.IAsyncResult) As SQLDataServiceConnector.SQLDataSvc.Result Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.EndZENLAVIO_AddNewShop
            Return MyBase.Channel.EndZENLAVIO_AddNewShop(result)
        End Function
        
        Private Function OnBeginZENLAVIO_AddNewShop(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Index 0 is the shop placed by ZENLAVIO_AddNewShopAsync.
            Dim shop As CPIShopShopClass = CType(inValues(0),CPIShopShopClass)
            Return Me.BeginZENLAVIO_AddNewShop(shop, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the Result so that InvokeAsync can hand it to the completed callback at index 0.
        ''' </summary>
        Private Function OnEndZENLAVIO_AddNewShop(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As Result = Me.EndZENLAVIO_AddNewShop(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Without a handler for ZENLAVIO_AddNewShopCompleted the Result, including any error, is
        ''' dropped.
        ''' </summary>
        Private Sub OnZENLAVIO_AddNewShopCompleted(ByVal state As Object)
            If (Not (Me.ZENLAVIO_AddNewShopCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IDatabaseService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IDatabaseService).InvokeAsyncCompletedEventArgs)
                RaiseEvent ZENLAVIO_AddNewShopCompleted(Me, New ZENLAVIO_AddNewShopCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub ZENLAVIO_AddNewShopAsync(ByVal shop As CPIShopShopClass)
            Me.ZENLAVIO_AddNewShopAsync(shop, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking add; the Result arrives through ZENLAVIO_AddNewShopCompleted.
        ''' </summary>
        Public Overloads Sub ZENLAVIO_AddNewShopAsync(ByVal shop As CPIShopShopClass, ByVal userState As Object)
            If (Me.onBeginZENLAVIO_AddNewShopDelegate Is Nothing) Then
                Me.onBeginZENLAVIO_AddNewShopDelegate = AddressOf Me.OnBeginZENLAVIO_AddNewShop
            End If
            If (Me.onEndZENLAVIO_AddNewShopDelegate Is Nothing) Then
                Me.onEndZENLAVIO_AddNewShopDelegate = AddressOf Me.OnEndZENLAVIO_AddNewShop
            End If
            If (Me.onZENLAVIO_AddNewShopCompletedDelegate Is Nothing) Then
                Me.onZENLAVIO_AddNewShopCompletedDelegate = AddressOf Me.OnZENLAVIO_AddNewShopCompleted
            End If
            ' A one-element array holding the shop, matching the index read in
            ' OnBeginZENLAVIO_AddNewShop.
            MyBase.InvokeAsync(Me.onBeginZENLAVIO_AddNewShopDelegate, New Object() {shop}, Me.onEndZENLAVIO_AddNewShopDelegate, Me.onZENLAVIO_AddNewShopCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Blocking edit call. The shop carries the data to send, and existingShopName goes with it
        ''' as a second, separate argument.
        ''' </summary>
        Public Function ZENLAVIO_EditShop(ByVal shop As SQLDataServiceConnector.SQLDataSvc.CPIShopShopClass, ByVal existingShopName As String) As SQLDataServiceConnector.SQLDataSvc.Result Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.ZENLAVIO_EditShop
            Return MyBase.Channel.ZENLAVIO_EditShop(shop, existingShopName)
        End Function
        
        ''' <summary>
        ''' The Begin half takes both values in front of the callback and state arguments.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginZENLAVIO_EditShop(ByVal shop As SQLDataServiceConnector.SQLDataSvc.CPIShopShopClass, ByVal existingShopName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.BeginZENLAVIO_EditShop
            Return MyBase.Channel.BeginZENLAVIO_EditShop(shop, existingShopName, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the Result of the edit, blocking until the call has finished and throwing any
        ''' failure.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndZENLAVIO_EditShop(ByVal result As System.IAsyncResult) As SQLDataServiceConnector.SQLDataSvc.Result Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.EndZENLAVIO_EditShop
            Return MyBase.Channel.EndZENLAVIO_EditShop(result)
        End Function
        
        ''' <summary>
        ''' Reads two items, so the array built in ZENLAVIO_EditShopAsync must hold exactly these
        ''' two in this order.
        ''' </summary>
        Private Function OnBeginZENLAVIO_EditShop(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim shop As CPIShopShopClass = CType(inValues(0),CPIShopShopClass)
            ' Index 1 is existingShopName, the second item placed in the array by
            ' ZENLAVIO_EditShopAsync.
            Dim existingShopName As String = CType(inValues(1),String)
            Return Me.BeginZENLAVIO_EditShop(shop, existingShopName, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the Result as the only results element.
        ''' </summary>
        Private Function OnEndZENLAVIO_EditShop(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As Result = Me.EndZENLAVIO_EditShop(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises ZENLAVIO_EditShopCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnZENLAVIO_EditShopCompleted(ByVal state As Object)
            If (Not (Me.ZENLAVIO_EditShopCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IDatabaseService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IDatabaseService).InvokeAsyncCompletedEventArgs)
                RaiseEvent ZENLAVIO_EditShopCompleted(Me, New ZENLAVIO_EditShopCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards both values unchanged, with Nothing as the user state.
        ''' </summary>
        Public Overloads Sub ZENLAVIO_EditShopAsync(ByVal shop As CPIShopShopClass, ByVal existingShopName As String)
            Me.ZENLAVIO_EditShopAsync(shop, existingShopName, Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns at once; the Result arrives through ZENLAVIO_EditShopCompleted.
        ''' </summary>
        Public Overloads Sub ZENLAVIO_EditShopAsync(ByVal shop As CPIShopShopClass, ByVal existingShopName As String, ByVal userState As Object)
            If (Me.onBeginZENLAVIO_EditShopDelegate Is Nothing) Then
                Me.onBeginZENLAVIO_EditShopDelegate = AddressOf Me.OnBeginZENLAVIO_EditShop
            End If
            If (Me.onEndZENLAVIO_EditShopDelegate Is Nothing) Then
                Me.onEndZENLAVIO_EditShopDelegate = AddressOf Me.OnEndZENLAVIO_EditShop
            End If
            If (Me.onZENLAVIO_EditShopCompletedDelegate Is Nothing) Then
                Me.onZENLAVIO_EditShopCompletedDelegate = AddressOf Me.OnZENLAVIO_EditShopCompleted
            End If
            ' The order {shop, existingShopName} must match the indices read in
            ' OnBeginZENLAVIO_EditShop. Both values are sent together in one call.
            MyBase.InvokeAsync(Me.onBeginZENLAVIO_EditShopDelegate, New Object() {shop, existingShopName}, Me.onEndZENLAVIO_EditShopDelegate, Me.onZENLAVIO_EditShopCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Blocking call that sends a whole ObservableCollection of ShopItemLink entries in one
        ''' request and returns a ShopItemLinkResult rather than a plain Result.
        ''' </summary>
        Public Function ShopItem(ByVal ShopItemDetails As System.Collections.ObjectModel.ObservableCollection(Of SQLDataServiceConnector.SQLDataSvc.ShopItemLink)) As SQLDataServiceConnector.SQLDataSvc.ShopItemLinkResult Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.ShopItem
            Return MyBase.Channel.ShopItem(ShopItemDetails)
        End Function
        
        ''' <summary>
        ''' Begin half; the full collection is passed in a single argument.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginShopItem(ByVal ShopItemDetails As System.Collections.ObjectModel.ObservableCollection(Of SQLDataServiceConnector.SQLDataSvc.ShopItemLink), ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.BeginShopItem
            Return MyBase.Channel.BeginShopItem(ShopItemDetails, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the ShopItemLinkResult once the call is done, blocking until then.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndShopItem(ByVal result As System.IAsyncResult) As SQLDataServiceConnector.SQLDataSvc.ShopItemLinkResult Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.EndShopItem
            Return MyBase.Channel.EndShopItem(result)
        End Function
        
        ''' <summary>
        ''' The collection itself, not a single link, sits at index 0. It is cast back to the same
        ''' generic collection type that ShopItemAsync received.
        ''' </summary>
        Private Function OnBeginShopItem(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim ShopItemDetails As System.Collections.ObjectModel.ObservableCollection(Of ShopItemLink) = CType(inValues(0),System.Collections.ObjectModel.ObservableCollection(Of ShopItemLink))
            Return Me.BeginShopItem(ShopItemDetails, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the ShopItemLinkResult as the only results element.
        ''' </summary>
        Private Function OnEndShopItem(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As ShopItemLinkResult = Me.EndShopItem(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Without a ShopItemCompleted handler, the ShopItemLinkResult is discarded.
        ''' </summary>
        Private Sub OnShopItemCompleted(ByVal state As Object)
            If (Not (Me.ShopItemCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IDatabaseService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IDatabaseService).InvokeAsyncCompletedEventArgs)
                RaiseEvent ShopItemCompleted(Me, New ShopItemCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub ShopItemAsync(ByVal ShopItemDetails As System.Collections.ObjectModel.ObservableCollection(Of ShopItemLink))
            Me.ShopItemAsync(ShopItemDetails, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking; the result comes back through ShopItemCompleted together with userState.
        ''' </summary>
        Public Overloads Sub ShopItemAsync(ByVal ShopItemDetails As System.Collections.ObjectModel.ObservableCollection(Of ShopItemLink), ByVal userState As Object)
            If (Me.onBeginShopItemDelegate Is Nothing) Then
                Me.onBeginShopItemDelegate = AddressOf Me.OnBeginShopItem
            End If
            If (Me.onEndShopItemDelegate Is Nothing) Then
                Me.onEndShopItemDelegate = AddressOf Me.OnEndShopItem
            End If
            If (Me.onShopItemCompletedDelegate Is Nothing) Then
                Me.onShopItemCompletedDelegate = AddressOf Me.OnShopItemCompleted
            End If
            ' The collection fills the only slot, so the array has length one however many links
            ' the collection holds.
            MyBase.InvokeAsync(Me.onBeginShopItemDelegate, New Object() {ShopItemDetails}, Me.onEndShopItemDelegate, Me.onShopItemCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Takes the same CPIShopShopClass as ZENLAVIO_AddNewShop but calls a different service
        ''' operation.
        ''' </summary>
        Public Function ShopStatusDeactivation(ByVal shop As SQLDataServiceConnector.SQLDataSvc.CPIShopShopClass) As SQLDataServiceConnector.SQLDataSvc.Result Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.ShopStatusDeactivation
            ' Blocks until the service returns the Result of the deactivation request.
            Return MyBase.Channel.ShopStatusDeactivation(shop)
        End Function
        
        ''' <summary>
        ''' Begin half of the deactivation; pair it with EndShopStatusDeactivation.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginShopStatusDeactivation(ByVal shop As SQLDataServiceConnector.SQLDataSvc.CPIShopShopClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.BeginShopStatusDeactivation
            Return MyBase.Channel.BeginShopStatusDeactivation(shop, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the deactivation Result, or throws the failure reported for the call.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndShopStatusDeactivation(ByVal result As System.IAsyncResult) As SQLDataServiceConnector.SQLDataSvc.Result Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.EndShopStatusDeactivation
            Return MyBase.Channel.EndShopStatusDeactivation(result)
        End Function
        
        ''' <summary>
        ''' Slot 0 holds the shop packed by ShopStatusDeactivationAsync.
        ''' </summary>
        Private Function OnBeginShopStatusDeactivation(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim shop As CPIShopShopClass = CType(inValues(0),CPIShopShopClass)
            Return Me.BeginShopStatusDeactivation(shop, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the Result so that it reaches the completed callback at index 0.
        ''' </summary>
        Private Function OnEndShopStatusDeactivation(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As Result = Me.EndShopStatusDeactivation(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises ShopStatusDeactivationCompleted only when a handler exists.
        ''' </summary>
        Private Sub OnShopStatusDeactivationCompleted(ByVal state As Object)
            If (Not (Me.ShopStatusDeactivationCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IDatabaseService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IDatabaseService).InvokeAsyncCompletedEventArgs)
                RaiseEvent ShopStatusDeactivationCompleted(Me, New ShopStatusDeactivationCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub ShopStatusDeactivationAsync(ByVal shop As CPIShopShopClass)
            Me.ShopStatusDeactivationAsync(shop, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the deactivation and returns; its Result arrives through
        ''' ShopStatusDeactivationCompleted.
        ''' </summary>
        Public Overloads Sub ShopStatusDeactivationAsync(ByVal shop As CPIShopShopClass, ByVal userState As Object)
            If (Me.onBeginShopStatusDeactivationDelegate Is Nothing) Then
                Me.onBeginShopStatusDeactivationDelegate = AddressOf Me.OnBeginShopStatusDeactivation
            End If
            If (Me.onEndShopStatusDeactivationDelegate Is Nothing) Then
                Me.onEndShopStatusDeactivationDelegate = AddressOf Me.OnEndShopStatusDeactivation
            End If
            If (Me.onShopStatusDeactivationCompletedDelegate Is Nothing) Then
                Me.onShopStatusDeactivationCompletedDelegate = AddressOf Me.OnShopStatusDeactivationCompleted
            End If
            ' A one-element array holding the shop, read back at index 0.
            MyBase.InvokeAsync(Me.onBeginShopStatusDeactivationDelegate, New Object() {shop}, Me.onEndShopStatusDeactivationDelegate, Me.onShopStatusDeactivationCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Blocking call that sends a CPIUserUserClass and returns the service's Result.
        ''' </summary>
        Public Function CreateNewUser(ByVal UserDetails As SQLDataServiceConnector.SQLDataSvc.CPIUserUserClass) As SQLDataServiceConnector.SQLDataSvc.Result Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.CreateNewUser
            Return MyBase.Channel.CreateNewUser(UserDetails)
        End Function
        
        ''' <summary>
        ''' Begin half of CreateNewUser; the user details are the only input.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginCreateNewUser(ByVal UserDetails As SQLDataServiceConnector.SQLDataSvc.CPIUserUserClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.BeginCreateNewUser
            Return MyBase.Channel.BeginCreateNewUser(UserDetails, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the Result once the call has finished, blocking until then and throwing any
        ''' failure.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndCreateNewUser(ByVal result As System.IAsyncResult) As SQLDataServiceConnector.SQLDataSvc.Result Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.EndCreateNewUser
            Return MyBase.Channel.EndCreateNewUser(result)
        End Function
        
        ''' <summary>
        ''' Slot 0 holds the user details packed by CreateNewUserAsync.
        ''' </summary>
        Private Function OnBeginCreateNewUser(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim UserDetails As CPIUserUserClass = CType(inValues(0),CPIUserUserClass)
            Return Me.BeginCreateNewUser(UserDetails, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the Result as the only results element.
        ''' </summary>
        Private Function OnEndCreateNewUser(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As Result = Me.EndCreateNewUser(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Without a CreateNewUserCompleted handler, the outcome is dropped.
        ''' </summary>
        Private Sub OnCreateNewUserCompleted(ByVal state As Object)
            If (Not (Me.CreateNewUserCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IDatabaseService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IDatabaseService).InvokeAsyncCompletedEventArgs)
                RaiseEvent CreateNewUserCompleted(Me, New CreateNewUserCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub CreateNewUserAsync(ByVal UserDetails As CPIUserUserClass)
            Me.CreateNewUserAsync(UserDetails, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking; the Result comes back through CreateNewUserCompleted together with
        ''' userState.
        ''' </summary>
        Public Overloads Sub CreateNewUserAsync(ByVal UserDetails As CPIUserUserClass, ByVal userState As Object)
            If (Me.onBeginCreateNewUserDelegate Is Nothing) Then
                Me.onBeginCreateNewUserDelegate = AddressOf Me.OnBeginCreateNewUser
            End If
            If (Me.onEndCreateNewUserDelegate Is Nothing) Then
                Me.onEndCreateNewUserDelegate = AddressOf Me.OnEndCreateNewUser
            End If
            If (Me.onCreateNewUserCompletedDelegate Is Nothing) Then
                Me.onCreateNewUserCompletedDelegate = AddressOf Me.OnCreateNewUserCompleted
            End If
            ' A one-element array holding the user details, matching the index
            ' OnBeginCreateNewUser reads.
            MyBase.InvokeAsync(Me.onBeginCreateNewUserDelegate, New Object() {UserDetails}, Me.onEndCreateNewUserDelegate, Me.onCreateNewUserCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Blocking call that sends a shop of the same type AddNewShop takes and returns the Result
        ''' of this separate operation.
        ''' </summary>
        Public Function AssignCPIUserToShop(ByVal shop As SQLDataServiceConnector.SQLDataSvc.CPIShopShopClass) As SQLDataServiceConnector.SQLDataSvc.Result Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.AssignCPIUserToShop
            Return MyBase.Channel.AssignCPIUserToShop(shop)
        End Function
        
        ''' <summary>
        ''' Begin half of AssignCPIUserToShop; pair it with EndAssignCPIUserToShop.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginAssignCPIUserToShop(ByVal shop As SQLDataServiceConnector.SQLDataSvc.CPIShopShopClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.BeginAssignCPIUserToShop
            Return MyBase.Channel.BeginAssignCPIUserToShop(shop, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the Result, or throws the failure, blocking until the call is done.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndAssignCPIUserToShop(ByVal result As System.IAsyncResult) As SQLDataServiceConnector.SQLDataSvc.Result Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.EndAssignCPIUserToShop
            Return MyBase.Channel.EndAssignCPIUserToShop(result)
        End Function
        
        ''' <summary>
        ''' Slot 0 holds the shop packed by AssignCPIUserToShopAsync.
        ''' </summary>
        Private Function OnBeginAssignCPIUserToShop(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim shop As CPIShopShopClass = CType(inValues(0),CPIShopShopClass)
            Return Me.BeginAssignCPIUserToShop(shop, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the Result so that the completed callback finds it at index 0.
        ''' </summary>
        Private Function OnEndAssignCPIUserToShop(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As Result = Me.EndAssignCPIUserToShop(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises AssignCPIUserToShopCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnAssignCPIUserToShopCompleted(ByVal state As Object)
            If (Not (Me.AssignCPIUserToShopCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IDatabaseService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IDatabaseService).InvokeAsyncCompletedEventArgs)
                RaiseEvent AssignCPIUserToShopCompleted(Me, New AssignCPIUserToShopCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub AssignCPIUserToShopAsync(ByVal shop As CPIShopShopClass)
            Me.AssignCPIUserToShopAsync(shop, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the assignment and returns; its Result arrives through
        ''' AssignCPIUserToShopCompleted.
        ''' </summary>
        Public Overloads Sub AssignCPIUserToShopAsync(ByVal shop As CPIShopShopClass, ByVal userState As Object)
            If (Me.onBeginAssignCPIUserToShopDelegate Is Nothing) Then
                Me.onBeginAssignCPIUserToShopDelegate = AddressOf Me.OnBeginAssignCPIUserToShop
            End If
            If (Me.onEndAssignCPIUserToShopDelegate Is Nothing) Then
                Me.onEndAssignCPIUserToShopDelegate = AddressOf Me.OnEndAssignCPIUserToShop
            End If
            If (Me.onAssignCPIUserToShopCompletedDelegate Is Nothing) Then
                Me.onAssignCPIUserToShopCompletedDelegate = AddressOf Me.OnAssignCPIUserToShopCompleted
            End If
            ' A one-element array holding the shop, matching the index read in
            ' OnBeginAssignCPIUserToShop.
            MyBase.InvokeAsync(Me.onBeginAssignCPIUserToShopDelegate, New Object() {shop}, Me.onEndAssignCPIUserToShopDelegate, Me.onAssignCPIUserToShopCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Blocking call that sends a CPICategoryCategory and returns the service's Result.
        ''' </summary>
        Public Function CreateNewcategory(ByVal Cat As SQLDataServiceConnector.SQLDataSvc.CPICategoryCategory) As SQLDataServiceConnector.SQLDataSvc.Result Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.CreateNewcategory
            Return MyBase.Channel.CreateNewcategory(Cat)
        End Function
        
        ''' <summary>
        ''' Begin half of CreateNewcategory; the category is the only input.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginCreateNewcategory(ByVal Cat As SQLDataServiceConnector.SQLDataSvc.CPICategoryCategory, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.BeginCreateNewcategory
            Return MyBase.Channel.BeginCreateNewcategory(Cat, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the Result once finished, blocking until then and throwing any failure.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndCreateNewcategory(ByVal result As System.IAsyncResult) As SQLDataServiceConnector.SQLDataSvc.Result Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.EndCreateNewcategory
            Return MyBase.Channel.EndCreateNewcategory(result)
        End Function
        
        ''' <summary>
        ''' Slot 0 holds the category packed by CreateNewcategoryAsync.
        ''' </summary>
        Private Function OnBeginCreateNewcategory(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim Cat As CPICategoryCategory = CType(inValues(0),CPICategoryCategory)
            Return Me.BeginCreateNewcategory(Cat, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the Result as the only results element.
        ''' </summary>
        Private Function OnEndCreateNewcategory(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As Result = Me.EndCreateNewcategory(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Without a CreateNewcategoryCompleted handler, the outcome is not delivered.
        ''' </summary>
        Private Sub OnCreateNewcategoryCompleted(ByVal state As Object)
            If (Not (Me.CreateNewcategoryCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IDatabaseService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IDatabaseService).InvokeAsyncCompletedEventArgs)
                RaiseEvent CreateNewcategoryCompleted(Me, New CreateNewcategoryCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub CreateNewcategoryAsync(ByVal Cat As CPICategoryCategory)
            Me.CreateNewcategoryAsync(Cat, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking; the Result comes back through CreateNewcategoryCompleted.
        ''' </summary>
        Public Overloads Sub CreateNewcategoryAsync(ByVal Cat As CPICategoryCategory, ByVal userState As Object)
            If (Me.onBeginCreateNewcategoryDelegate Is Nothing) Then
                Me.onBeginCreateNewcategoryDelegate = AddressOf Me.OnBeginCreateNewcategory
            End If
            If (Me.onEndCreateNewcategoryDelegate Is Nothing) Then
                Me.onEndCreateNewcategoryDelegate = AddressOf Me.OnEndCreateNewcategory
            End If
            If (Me.onCreateNewcategoryCompletedDelegate Is Nothing) Then
                Me.onCreateNewcategoryCompletedDelegate = AddressOf Me.OnCreateNewcategoryCompleted
            End If
            ' A one-element array holding the category, read back at index 0.
            MyBase.InvokeAsync(Me.onBeginCreateNewcategoryDelegate, New Object() {Cat}, Me.onEndCreateNewcategoryDelegate, Me.onCreateNewcategoryCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Blocking call that takes the same category type as CreateNewcategory but runs the
        ''' CategoryStatus operation and returns its Result.
        ''' </summary>
        Public Function CategoryStatus(ByVal Cat As SQLDataServiceConnector.SQLDataSvc.CPICategoryCategory) As SQLDataServiceConnector.SQLDataSvc.Result Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.CategoryStatus
            Return MyBase.Channel.CategoryStatus(Cat)
        End Function
        
        ''' <summary>
        ''' Begin half of CategoryStatus; pair it with EndCategoryStatus.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginCategoryStatus(ByVal Cat As SQLDataServiceConnector.SQLDataSvc.CPICategoryCategory, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.BeginCategoryStatus
            Return MyBase.Channel.BeginCategoryStatus(Cat, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the Result of CategoryStatus, blocking until the call is done and throwing any
        ''' failure.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndCategoryStatus(ByVal result As System.IAsyncResult) As SQLDataServiceConnector.SQLDataSvc.Result Implements SQLDataServiceConnector.SQLDataSvc.IDatabaseService.EndCategoryStatus
            Return MyBase.Channel.EndCategoryStatus(result)
        End Function
        
        ''' <summary>
        ''' Slot 0 holds the category packed by CategoryStatusAsync.
        ''' </summary>
        Private Function OnBeginCategoryStatus(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim Cat As CPICategoryCategory = CType(inValues(0),CPICategoryCategory)
            Return Me.BeginCategoryStatus(Cat, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the Result so that the completed callback finds it at index 0.
        ''' </summary>
        Private Function OnEndCategoryStatus(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As Result = Me.EndCategoryStatus(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises CategoryStatusCompleted only when a handler is attached; otherwise the Result is
        ''' dropped.
        ''' </summary>
        Private Sub OnCategoryStatusCompleted(ByVal state As Object)
            If (Not (Me.CategoryStatusCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IDatabaseService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IDatabaseService).InvokeAsyncCompletedEventArgs)
                RaiseEvent CategoryStatusCompleted(Me, New CategoryStatusCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards the category with Nothing as the user state.
        ''' </summary>
        Public Overloads Sub CategoryStatusAsync(ByVal Cat As CPICategoryCategory)
            Me.CategoryStatusAsync(Cat, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts CategoryStatus and returns; the Result arrives through CategoryStatusCompleted on
        ''' the synchronization context current at this call.
        ''' </summary>
        Public Overloads Sub CategoryStatusAsync(ByVal Cat As CPICategoryCategory, ByVal userState As Object)
            If (Me.onBeginCategoryStatusDelegate Is Nothing) Then
                Me.onBeginCategoryStatusDelegate = AddressOf Me.OnBeginCategoryStatus
            End If
            If (Me.onEndCategoryStatusDelegate Is Nothing) Then
                Me.onEndCategoryStatusDelegate = AddressOf Me.OnEndCategoryStatus
            End If
            If (Me.onCategoryStatusCompletedDelegate Is Nothing) Then
                Me.onCategoryStatusCompletedDelegate = AddressOf Me.OnCategoryStatusCompleted
            End If
            ' A one-element array holding the category, matching the single index
            ' OnBeginCategoryStatus reads.
            MyBase.InvokeAsync(Me.onBeginCategoryStatusDelegate, New Object() {Cat}, Me.onEndCategoryStatusDelegate, Me.onCategoryStatusCompletedDelegate, userState)
        End Sub
    End Class
    
End Namespace
