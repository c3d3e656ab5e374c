' Client-side proxy operations for a forms-manager service: viewing filled forms, metadata and
' form data, and listing instances, either directly or within a date range. Each operation has up
' to three call styles. The synchronous method and the Begin/End pair forward straight to the
' channel held by ClientBase. The event-based Async method goes through ClientBase.InvokeAsync,
' which calls a private OnBegin adapter, then an OnEnd adapter, then an OnCompleted handler that
' raises the matching Completed event. The argument array built in each Async method must list
' values in the same order the OnBegin adapter reads them by index.
Option Strict On
Option Explicit On

Imports System
Imports System.Collections.ObjectModel
Imports System.ServiceModel


Partial Public Class FormsManagerServiceClient
    Inherits System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService)
    Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService
    
    ''' <summary>
    ''' Blocking call: the caller's thread waits on the channel until the service replies, and any
    ''' communication or fault exception reaches the caller directly.
    ''' </summary>
    Public Function FilledFormsFunctions(ByVal FormsDetails As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass) As FormsManagerServiceConnector.FormsManagerSvc.FormManagerResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.FilledFormsFunctions
        Return MyBase.Channel.FilledFormsFunctions(FormsDetails)
    End Function
    
    ''' <summary>
    ''' Begin/End follow the IAsyncResult pattern. Hiding them from ordinary IntelliSense pushes
    ''' everyday callers toward the Async method and its Completed event.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginFilledFormsFunctions(ByVal FormsDetails As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginFilledFormsFunctions
        Return MyBase.Channel.BeginFilledFormsFunctions(FormsDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Must receive the IAsyncResult returned by BeginFilledFormsFunctions. Errors from the remote
    ''' call surface here rather than in Begin.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndFilledFormsFunctions(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.FormManagerResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndFilledFormsFunctions
        Return MyBase.Channel.EndFilledFormsFunctions(result)
    End Function
    
    ''' <summary>
    ''' Adapter with the untyped signature that InvokeAsync expects. It unpacks the argument array
    ''' built in FilledFormsFunctionsAsync and starts the typed Begin call.
    ''' </summary>
    Private Function OnBeginFilledFormsFunctions(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' Index 0 holds the only argument. Under Option Strict, a value of another type in that
        ' slot would make CType throw InvalidCastException.
        Dim FormsDetails As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Return Me.BeginFilledFormsFunctions(FormsDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Runs when the remote call finishes. It converts the typed result into the object array that
    ''' InvokeAsync carries to the completion handler as e.Results.
    ''' </summary>
    Private Function OnEndFilledFormsFunctions(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.FormManagerResult = Me.EndFilledFormsFunctions(result)
        ' The one-element array keeps the FormManagerResult at index 0, so the event args receive
        ' it in that position.
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Completion handler that InvokeAsync posts back through the synchronization context captured
    ''' when the call started. In a UI application, handlers therefore run on the thread that called
    ''' FilledFormsFunctionsAsync.
    ''' </summary>
    Private Sub OnFilledFormsFunctionsCompleted(ByVal state As Object)
        ' The hidden backing field of the FilledFormsFunctionsCompleted event is Nothing when no
        ' handler is attached. In that case the args object is never built and the result is
        ' dropped.
        If (Not (Me.FilledFormsFunctionsCompletedEvent) Is Nothing) Then
            ' The state is the InvokeAsyncCompletedEventArgs that ClientBase assembled. If
            ' EndFilledFormsFunctions threw, its Error holds the exception and Results holds no
            ' usable value.
            Dim e As System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs)
            ' Results, Error, Cancelled and UserState are copied unchanged into the
            ' operation-specific args type, so handlers should check Error before reading the
            ' result.
            RaiseEvent FilledFormsFunctionsCompleted(Me, New FilledFormsFunctionsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Convenience overload that passes Nothing as userState. The completed event then cannot tell
    ''' overlapping calls apart by state.
    ''' </summary>
    Public Sub FilledFormsFunctionsAsync(ByVal FormsDetails As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Me.FilledFormsFunctionsAsync(FormsDetails, Nothing)
    End Sub
    
    ''' <summary>
    ''' The delegates are created on first use and cached in fields, so later calls on the same
    ''' client reuse the same three delegate instances instead of allocating new ones.
    ''' </summary>
    Public Sub FilledFormsFunctionsAsync(ByVal FormsDetails As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal userState As Object)
        If (Me.onBeginFilledFormsFunctionsDelegate Is Nothing) Then
            Me.onBeginFilledFormsFunctionsDelegate = AddressOf Me.OnBeginFilledFormsFunctions
        End If
        If (Me.onEndFilledFormsFunctionsDelegate Is Nothing) Then
            Me.onEndFilledFormsFunctionsDelegate = AddressOf Me.OnEndFilledFormsFunctions
        End If
        If (Me.onFilledFormsFunctionsCompletedDelegate Is Nothing) Then
            Me.onFilledFormsFunctionsCompletedDelegate = AddressOf Me.OnFilledFormsFunctionsCompleted
        End If
        ' Starts the operation and returns at once. The argument array order must match what
        ' OnBeginFilledFormsFunctions reads, and userState comes back as e.UserState.
        MyBase.InvokeAsync(Me.onBeginFilledFormsFunctionsDelegate, New Object() {FormsDetails}, Me.onEndFilledFormsFunctionsDelegate, Me.onFilledFormsFunctionsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Returns a FormManagerResult, the same result type as FilledFormsFunctions, though it calls a
    ''' separate service operation.
    ''' </summary>
    Public Function ViewMetadata(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass) As FormsManagerServiceConnector.FormsManagerSvc.FormManagerResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.ViewMetadata
        Return MyBase.Channel.ViewMetadata(Forms)
    End Function
    
    ''' <summary>
    ''' The asyncState given here is handed back on the IAsyncResult, and the callback fires when
    ''' the channel finishes.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginViewMetadata(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginViewMetadata
        Return MyBase.Channel.BeginViewMetadata(Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Calling End before the operation completes blocks until it does, because the call is
    ''' delegated to the channel's End method.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndViewMetadata(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.FormManagerResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndViewMetadata
        Return MyBase.Channel.EndViewMetadata(result)
    End Function
    
    ''' <summary>
    ''' Reads the single Forms argument from slot 0 of the array that ViewMetadataAsync built.
    ''' </summary>
    Private Function OnBeginViewMetadata(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Return Me.BeginViewMetadata(Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the FormManagerResult in a one-element array so that it can travel through
    ''' InvokeAsync's untyped results.
    ''' </summary>
    Private Function OnEndViewMetadata(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.FormManagerResult = Me.EndViewMetadata(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Handler for ViewMetadata results. It is skipped entirely when nothing is subscribed to
    ''' ViewMetadataCompleted.
    ''' </summary>
    Private Sub OnViewMetadataCompleted(ByVal state As Object)
        If (Not (Me.ViewMetadataCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent ViewMetadataCompleted(Me, New ViewMetadataCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Starts ViewMetadata with a Nothing userState. The result arrives only through the
    ''' ViewMetadataCompleted event.
    ''' </summary>
    Public Sub ViewMetadataAsync(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Me.ViewMetadataAsync(Forms, Nothing)
    End Sub
    
    ''' <summary>
    ''' The same lazy delegate caching as the other Async methods, here keyed to the three
    ''' ViewMetadata adapter fields.
    ''' </summary>
    Public Sub ViewMetadataAsync(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal userState As Object)
        If (Me.onBeginViewMetadataDelegate Is Nothing) Then
            Me.onBeginViewMetadataDelegate = AddressOf Me.OnBeginViewMetadata
        End If
        If (Me.onEndViewMetadataDelegate Is Nothing) Then
            Me.onEndViewMetadataDelegate = AddressOf Me.OnEndViewMetadata
        End If
        If (Me.onViewMetadataCompletedDelegate Is Nothing) Then
            Me.onViewMetadataCompletedDelegate = AddressOf Me.OnViewMetadataCompleted
        End If
        ' The call takes a single argument, so the array holds only Forms at index 0.
        MyBase.InvokeAsync(Me.onBeginViewMetadataDelegate, New Object() {Forms}, Me.onEndViewMetadataDelegate, Me.onViewMetadataCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Unlike the metadata calls, this returns a FormsReturn. Its async path therefore carries a
    ''' FormsReturn in e.Results.
    ''' </summary>
    Public Function ViewFormsData(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass) As FormsManagerServiceConnector.FormsManagerSvc.FormsReturn Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.ViewFormsData
        Return MyBase.Channel.ViewFormsData(Forms)
    End Function
    
    ''' <summary>
    ''' Starts ViewFormsData without blocking and hands back the channel's IAsyncResult.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginViewFormsData(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginViewFormsData
        Return MyBase.Channel.BeginViewFormsData(Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Ends ViewFormsData and returns the FormsReturn from the channel, or rethrows the failure of
    ''' the remote call.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndViewFormsData(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.FormsReturn Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndViewFormsData
        Return MyBase.Channel.EndViewFormsData(result)
    End Function
    
    ''' <summary>
    ''' Casts slot 0 back to FormManagerClass before calling the typed Begin method.
    ''' </summary>
    Private Function OnBeginViewFormsData(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Return Me.BeginViewFormsData(Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Boxes the FormsReturn into a one-element array for InvokeAsync.
    ''' </summary>
    Private Function OnEndViewFormsData(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.FormsReturn = Me.EndViewFormsData(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises ViewFormsDataCompleted only when a handler is attached, converting the generic
    ''' completion state into ViewFormsDataCompletedEventArgs.
    ''' </summary>
    Private Sub OnViewFormsDataCompleted(ByVal state As Object)
        If (Not (Me.ViewFormsDataCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent ViewFormsDataCompleted(Me, New ViewFormsDataCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Single-argument overload that delegates with a Nothing userState.
    ''' </summary>
    Public Sub ViewFormsDataAsync(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Me.ViewFormsDataAsync(Forms, Nothing)
    End Sub
    
    ''' <summary>
    ''' Caches the ViewFormsData adapters on first use and then starts the call.
    ''' </summary>
    Public Sub ViewFormsDataAsync(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal userState As Object)
        If (Me.onBeginViewFormsDataDelegate Is Nothing) Then
            Me.onBeginViewFormsDataDelegate = AddressOf Me.OnBeginViewFormsData
        End If
        If (Me.onEndViewFormsDataDelegate Is Nothing) Then
            Me.onEndViewFormsDataDelegate = AddressOf Me.OnEndViewFormsData
        End If
        If (Me.onViewFormsDataCompletedDelegate Is Nothing) Then
            Me.onViewFormsDataCompletedDelegate = AddressOf Me.OnViewFormsDataCompleted
        End If
        ' Forms travels at index 0, matching the read in OnBeginViewFormsData.
        MyBase.InvokeAsync(Me.onBeginViewFormsDataDelegate, New Object() {Forms}, Me.onEndViewFormsDataDelegate, Me.onViewFormsDataCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Shares the FormManagerClass input and FormsReturn output with ViewFormsData but invokes a
    ''' distinct service operation, ViewFormsDataForms.
    ''' </summary>
    Public Function ViewFormsDataForms(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass) As FormsManagerServiceConnector.FormsManagerSvc.FormsReturn Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.ViewFormsDataForms
        Return MyBase.Channel.ViewFormsDataForms(Forms)
    End Function
    
    ''' <summary>
    ''' Begins ViewFormsDataForms on the channel. The callback and asyncState pass through
    ''' untouched.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginViewFormsDataForms(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginViewFormsDataForms
        Return MyBase.Channel.BeginViewFormsDataForms(Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Ends ViewFormsDataForms, yielding the FormsReturn or the exception raised by the call.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndViewFormsDataForms(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.FormsReturn Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndViewFormsDataForms
        Return MyBase.Channel.EndViewFormsDataForms(result)
    End Function
    
    ''' <summary>
    ''' Unpacks Forms from slot 0 of the array built in ViewFormsDataFormsAsync.
    ''' </summary>
    Private Function OnBeginViewFormsDataForms(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Return Me.BeginViewFormsDataForms(Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Packages the FormsReturn as element 0 of the results array.
    ''' </summary>
    Private Function OnEndViewFormsDataForms(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.FormsReturn = Me.EndViewFormsDataForms(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises ViewFormsDataFormsCompleted with results or error, provided a handler exists.
    ''' </summary>
    Private Sub OnViewFormsDataFormsCompleted(ByVal state As Object)
        If (Not (Me.ViewFormsDataFormsCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent ViewFormsDataFormsCompleted(Me, New ViewFormsDataFormsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Overload without userState. It forwards Nothing to the full overload.
    ''' </summary>
    Public Sub ViewFormsDataFormsAsync(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Me.ViewFormsDataFormsAsync(Forms, Nothing)
    End Sub
    
    ''' <summary>
    ''' The lazy setup guarantees the three ViewFormsDataForms delegates exist before InvokeAsync
    ''' needs them.
    ''' </summary>
    Public Sub ViewFormsDataFormsAsync(ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal userState As Object)
        If (Me.onBeginViewFormsDataFormsDelegate Is Nothing) Then
            Me.onBeginViewFormsDataFormsDelegate = AddressOf Me.OnBeginViewFormsDataForms
        End If
        If (Me.onEndViewFormsDataFormsDelegate Is Nothing) Then
            Me.onEndViewFormsDataFormsDelegate = AddressOf Me.OnEndViewFormsDataForms
        End If
        If (Me.onViewFormsDataFormsCompletedDelegate Is Nothing) Then
            Me.onViewFormsDataFormsCompletedDelegate = AddressOf Me.OnViewFormsDataFormsCompleted
        End If
        ' Only one input value exists, so the array has a single slot.
        MyBase.InvokeAsync(Me.onBeginViewFormsDataFormsDelegate, New Object() {Forms}, Me.onEndViewFormsDataFormsDelegate, Me.onViewFormsDataFormsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Takes two inputs and returns an ObservableCollection of InstanceDetailsResult. A bound UI
    ''' list can observe later changes to that collection.
    ''' </summary>
    Public Function ListInstance(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceDetails, ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass) As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.InstanceDetailsResult) Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.ListInstance
        Return MyBase.Channel.ListInstance(Details, Forms)
    End Function
    
    ''' <summary>
    ''' Begin variant with both inputs, followed by the callback and the state.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginListInstance(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceDetails, ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginListInstance
        Return MyBase.Channel.BeginListInstance(Details, Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Returns the collection produced by the finished ListInstance call.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndListInstance(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.InstanceDetailsResult) Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndListInstance
        Return MyBase.Channel.EndListInstance(result)
    End Function
    
    ''' <summary>
    ''' Two inputs are read by position. For example, ListInstanceAsync(d, f) builds {d, f}, so
    ''' index 0 gives Details d and index 1 gives Forms f.
    ''' </summary>
    Private Function OnBeginListInstance(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' Slot 0 must hold the InstanceDetails value. Swapping the array order in
        ' ListInstanceAsync would make this CType throw InvalidCastException.
        Dim Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceDetails = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.InstanceDetails)
        ' Slot 1 must hold the FormManagerClass value.
        Dim Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass = CType(inValues(1),FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Return Me.BeginListInstance(Details, Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' The whole collection becomes element 0 of the results array, not one element per item.
    ''' </summary>
    Private Function OnEndListInstance(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.InstanceDetailsResult) = Me.EndListInstance(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Delivers the ListInstance outcome to subscribers. With no subscriber, the collection is
    ''' discarded.
    ''' </summary>
    Private Sub OnListInstanceCompleted(ByVal state As Object)
        If (Not (Me.ListInstanceCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent ListInstanceCompleted(Me, New ListInstanceCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Starts ListInstance with a Nothing userState.
    ''' </summary>
    Public Sub ListInstanceAsync(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceDetails, ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Me.ListInstanceAsync(Details, Forms, Nothing)
    End Sub
    
    ''' <summary>
    ''' Caches the ListInstance adapters and starts the call with both inputs.
    ''' </summary>
    Public Sub ListInstanceAsync(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceDetails, ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal userState As Object)
        If (Me.onBeginListInstanceDelegate Is Nothing) Then
            Me.onBeginListInstanceDelegate = AddressOf Me.OnBeginListInstance
        End If
        If (Me.onEndListInstanceDelegate Is Nothing) Then
            Me.onEndListInstanceDelegate = AddressOf Me.OnEndListInstance
        End If
        If (Me.onListInstanceCompletedDelegate Is Nothing) Then
            Me.onListInstanceCompletedDelegate = AddressOf Me.OnListInstanceCompleted
        End If
        ' The order {Details, Forms} here is the contract that OnBeginListInstance relies on when
        ' indexing.
        MyBase.InvokeAsync(Me.onBeginListInstanceDelegate, New Object() {Details, Forms}, Me.onEndListInstanceDelegate, Me.onListInstanceCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Same inputs and output types as ListInstance, but it targets the service's
    ''' ListInstanceDateRange operation.
    ''' </summary>
    Public Function ListInstanceDateRange(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceDetails, ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass) As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.InstanceDetailsResult) Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.ListInstanceDateRange
        Return MyBase.Channel.ListInstanceDateRange(Details, Forms)
    End Function
    
    ''' <summary>
    ''' Begins ListInstanceDateRange with Details first and Forms second, mirroring the synchronous
    ''' signature.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginListInstanceDateRange(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceDetails, ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginListInstanceDateRange
        Return MyBase.Channel.BeginListInstanceDateRange(Details, Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Completes ListInstanceDateRange and returns its InstanceDetailsResult collection.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndListInstanceDateRange(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.InstanceDetailsResult) Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndListInstanceDateRange
        Return MyBase.Channel.EndListInstanceDateRange(result)
    End Function
    
    ''' <summary>
    ''' Index 0 must be InstanceDetails and index 1 FormManagerClass, the same layout ListInstance
    ''' uses.
    ''' </summary>
    Private Function OnBeginListInstanceDateRange(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' A wrongly typed value in slot 0 fails this cast under Option Strict.
        Dim Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceDetails = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.InstanceDetails)
        Dim Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass = CType(inValues(1),FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Return Me.BeginListInstanceDateRange(Details, Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the date-range collection as the single element of the results array.
    ''' </summary>
    Private Function OnEndListInstanceDateRange(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.InstanceDetailsResult) = Me.EndListInstanceDateRange(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises ListInstanceDateRangeCompleted when subscribed, carrying the collection or the error.
    ''' </summary>
    Private Sub OnListInstanceDateRangeCompleted(ByVal state As Object)
        If (Not (Me.ListInstanceDateRangeCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent ListInstanceDateRangeCompleted(Me, New ListInstanceDateRangeCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Overload that supplies Nothing as userState to the three-argument
    ''' ListInstanceDateRangeAsync.
    ''' </summary>
    Public Sub ListInstanceDateRangeAsync(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceDetails, ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Me.ListInstanceDateRangeAsync(Details, Forms, Nothing)
    End Sub
    
End Class
