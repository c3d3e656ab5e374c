' Forwards the service operations for assigning data tables and data sets to users or departments,
' linking data tables to a form structure, and reading or updating data table and data set
' contents, all through the WCF channel held by ClientBase. An operation appears in up to three
' shapes: a blocking call, a Begin/End pair handed straight to the channel's asynchronous
' contract, and an event-based XxxAsync method. The event-based path runs through
' ClientBase.InvokeAsync. It packs the arguments into an Object array and calls a private
' OnBeginXxx, which unpacks them by position and calls BeginXxx. It then calls OnEndXxx, which
' wraps the typed result in a one-element array, and finally OnXxxCompleted, which raises
' XxxCompleted. The three delegates for each operation are instance fields created on first use,
' so the argument order in the packed array must match the indices read back in OnBeginXxx.
Imports System
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.ServiceModel


Partial Public Class FormsManagerServiceClient
    Inherits System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService)
    Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService
    
    ''' <summary>
    ''' Starts the event-based call. InvokeAsync hands the two-element array {Details, Forms} to the
    ''' begin delegate as inValues, so the element order here fixes what each index means there.
    ''' userState is not read by this class; it travels into the completed event's UserState, which
    ''' lets a caller running several calls at once tell their completions apart.
    ''' </summary>
    Public Overloads Sub ListInstanceByUserIDAsync(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceDetails, ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal userState As Object)
        ' Each of the three delegates is built only on the first call and kept in an instance
        ' field, so later calls on this client reuse the same delegate instead of allocating a new
        ' one every time.
        If (Me.onBeginListInstanceByUserIDDelegate Is Nothing) Then
            Me.onBeginListInstanceByUserIDDelegate = AddressOf Me.OnBeginListInstanceByUserID
        End If
        If (Me.onEndListInstanceByUserIDDelegate Is Nothing) Then
            Me.onEndListInstanceByUserIDDelegate = AddressOf Me.OnEndListInstanceByUserID
        End If
        If (Me.onListInstanceByUserIDCompletedDelegate Is Nothing) Then
            Me.onListInstanceByUserIDCompletedDelegate = AddressOf Me.OnListInstanceByUserIDCompleted
        End If
        ' InvokeAsync returns without waiting for the reply. The begin delegate runs now, the end
        ' delegate runs when the channel signals completion, and the completed delegate is posted
        ' through an AsyncOperation created for userState, so in a UI application it runs back on
        ' the thread that started the call. An exception thrown while starting or finishing the
        ' call is caught by InvokeAsync and delivered to the completed delegate as the error
        ' instead of being thrown here.
        MyBase.InvokeAsync(Me.onBeginListInstanceByUserIDDelegate, New Object() {Details, Forms}, Me.onEndListInstanceByUserIDDelegate, Me.onListInstanceByUserIDCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking form: returns only when the service replies. Nothing here catches exceptions, so
    ''' any communication or fault exception from the channel reaches the caller unchanged.
    ''' </summary>
    Public Function AssignToUser(ByVal dataTableID As Integer, ByVal isDataset As Boolean, ByVal userList As System.Collections.ObjectModel.ObservableCollection(Of System.Int32), ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass) As FormsManagerServiceConnector.FormsManagerSvc.BaseResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.AssignToUser
        ' MyBase.Channel is the proxy that ClientBase creates for this client's endpoint, and
        ' every operation in this class goes through it.
        Return MyBase.Channel.AssignToUser(dataTableID, isDataset, userList, securityData)
    End Function
    
    ''' <summary>
    ''' EditorBrowsable Advanced hides this Begin/End pair from IntelliSense under default editor
    ''' settings, which steers callers toward AssignToUser or AssignToUserAsync; the pair still
    ''' satisfies the service interface and serves as the route for OnBeginAssignToUser.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginAssignToUser(ByVal dataTableID As Integer, ByVal isDataset As Boolean, ByVal userList As System.Collections.ObjectModel.ObservableCollection(Of System.Int32), ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginAssignToUser
        ' callback and asyncState are forwarded untouched. The IAsyncResult returned here is the
        ' one EndAssignToUser needs, and asyncState comes back as its AsyncState property.
        Return MyBase.Channel.BeginAssignToUser(dataTableID, isDataset, userList, securityData, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndAssignToUser(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.BaseResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndAssignToUser
        ' Takes the IAsyncResult from BeginAssignToUser. Following the Begin/End pattern, it waits
        ' if the call has not finished yet, and a failure during the call surfaces as an exception
        ' from this method.
        Return MyBase.Channel.EndAssignToUser(result)
    End Function
    
    ''' <summary>
    ''' Begin delegate for InvokeAsync: it receives the array built in AssignToUserAsync and casts
    ''' each slot back to its declared type by position. Example: AssignToUserAsync(7, True, ids,
    ''' sec) builds {7, True, ids, sec}, so inValues(0) unboxes to 7, inValues(1) to True,
    ''' inValues(2) is ids and inValues(3) is sec.
    ''' </summary>
    Private Function OnBeginAssignToUser(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' CType unboxes the boxed Integer. If the packing order changed so that slot 0 held the
        ' collection, this cast would throw InvalidCastException, which InvokeAsync would report
        ' to the completed handler as the error.
        Dim dataTableID As Integer = CType(inValues(0),Integer)
        Dim isDataset As Boolean = CType(inValues(1),Boolean)
        ' Reference-type slots come back as the same objects that were packed, and a Nothing list
        ' stays Nothing. No check is made here, so an empty or missing list reaches the service as
        ' the caller gave it.
        Dim userList As System.Collections.ObjectModel.ObservableCollection(Of System.Int32) = CType(inValues(2),System.Collections.ObjectModel.ObservableCollection(Of System.Int32))
        Dim securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass = CType(inValues(3),FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        ' Goes through the public Begin method rather than MyBase.Channel directly, so the
        ' Begin/End path and the event-based path share one route to the channel.
        Return Me.BeginAssignToUser(dataTableID, isDataset, userList, securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' End delegate: InvokeAsync expects an Object array, so the single BaseResults is wrapped at
    ''' index 0. That array becomes e.Results in OnAssignToUserCompleted.
    ''' </summary>
    Private Function OnEndAssignToUser(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.BaseResults = Me.EndAssignToUser(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Completed delegate. InvokeAsync passes its InvokeAsyncCompletedEventArgs typed as Object;
    ''' this method casts it back and rebuilds it as the operation-specific event args, carrying
    ''' over results, error, cancellation flag and the caller's userState.
    ''' </summary>
    Private Sub OnAssignToUserCompleted(ByVal state As Object)
        ' AssignToUserCompletedEvent is the hidden backing field that Visual Basic creates for the
        ' AssignToUserCompleted event. When no handler is attached, the outcome, including any
        ' error, goes unobserved.
        If (Not (Me.AssignToUserCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            ' e.Results is the one-element array from OnEndAssignToUser. When the call failed,
            ' e.Error holds the exception and no End call produced results, so the results can be
            ' Nothing.
            RaiseEvent AssignToUserCompleted(Me, New AssignToUserCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Overload without userState: it forwards Nothing, so handlers see UserState as Nothing and
    ''' cannot use it to tell overlapping AssignToUser calls apart.
    ''' </summary>
    Public Overloads Sub AssignToUserAsync(ByVal dataTableID As Integer, ByVal isDataset As Boolean, ByVal userList As System.Collections.ObjectModel.ObservableCollection(Of System.Int32), ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Me.AssignToUserAsync(dataTableID, isDataset, userList, securityData, Nothing)
    End Sub
    
    ''' <summary>
    ''' Same flow as ListInstanceByUserIDAsync. The four arguments are packed as dataTableID,
    ''' isDataset, userList, securityData, which is the order OnBeginAssignToUser reads at indices 0
    ''' to 3.
    ''' </summary>
    Public Overloads Sub AssignToUserAsync(ByVal dataTableID As Integer, ByVal isDataset As Boolean, ByVal userList As System.Collections.ObjectModel.ObservableCollection(Of System.Int32), ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal userState As Object)
        ' Lazy creation keeps one begin delegate for AssignToUser for the client's lifetime. A
        ' repeated assignment would only store an equivalent delegate pointing at the same method.
        If (Me.onBeginAssignToUserDelegate Is Nothing) Then
            Me.onBeginAssignToUserDelegate = AddressOf Me.OnBeginAssignToUser
        End If
        If (Me.onEndAssignToUserDelegate Is Nothing) Then
            Me.onEndAssignToUserDelegate = AddressOf Me.OnEndAssignToUser
        End If
        If (Me.onAssignToUserCompletedDelegate Is Nothing) Then
            Me.onAssignToUserCompletedDelegate = AddressOf Me.OnAssignToUserCompleted
        End If
        ' dataTableID and isDataset are boxed into the array here and unboxed in
        ' OnBeginAssignToUser. The method returns before the service replies, and the outcome
        ' arrives only through AssignToUserCompleted.
        MyBase.InvokeAsync(Me.onBeginAssignToUserDelegate, New Object() {dataTableID, isDataset, userList, securityData}, Me.onEndAssignToUserDelegate, Me.onAssignToUserCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking call with the same parameter list as AssignToUser but its own service operation.
    ''' The collection keeps the parameter name userList and is passed on unchanged.
    ''' </summary>
    Public Function AssignToDepartments(ByVal dataTableID As Integer, ByVal isDataset As Boolean, ByVal userList As System.Collections.ObjectModel.ObservableCollection(Of System.Int32), ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass) As FormsManagerServiceConnector.FormsManagerSvc.BaseResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.AssignToDepartments
        Return MyBase.Channel.AssignToDepartments(dataTableID, isDataset, userList, securityData)
    End Function
    
    ''' <summary>
    ''' Hidden from default IntelliSense like the other Begin/End members; callback and asyncState
    ''' are forwarded untouched to the channel.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginAssignToDepartments(ByVal dataTableID As Integer, ByVal isDataset As Boolean, ByVal userList As System.Collections.ObjectModel.ObservableCollection(Of System.Int32), ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginAssignToDepartments
        Return MyBase.Channel.BeginAssignToDepartments(dataTableID, isDataset, userList, securityData, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndAssignToDepartments(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.BaseResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndAssignToDepartments
        ' Completes the call started by BeginAssignToDepartments, using that call's IAsyncResult,
        ' and returns its BaseResults. Failures during the call surface here as exceptions.
        Return MyBase.Channel.EndAssignToDepartments(result)
    End Function
    
    ''' <summary>
    ''' Unpacks the four-slot array from AssignToDepartmentsAsync. The slot layout matches
    ''' OnBeginAssignToUser, but each operation has its own delegate and its own array, so the two
    ''' never share inValues.
    ''' </summary>
    Private Function OnBeginAssignToDepartments(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim dataTableID As Integer = CType(inValues(0),Integer)
        Dim isDataset As Boolean = CType(inValues(1),Boolean)
        Dim userList As System.Collections.ObjectModel.ObservableCollection(Of System.Int32) = CType(inValues(2),System.Collections.ObjectModel.ObservableCollection(Of System.Int32))
        ' The SecurityClass instance at index 3 is the same object the caller packed; it is cast
        ' and forwarded without inspection.
        Dim securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass = CType(inValues(3),FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Return Me.BeginAssignToDepartments(dataTableID, isDataset, userList, securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the BaseResults at index 0 so InvokeAsync can place it in e.Results for
    ''' OnAssignToDepartmentsCompleted.
    ''' </summary>
    Private Function OnEndAssignToDepartments(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.BaseResults = Me.EndAssignToDepartments(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Rebuilds the completion arguments as AssignToDepartmentsCompletedEventArgs, carrying over
    ''' results, error, cancellation flag and userState.
    ''' </summary>
    Private Sub OnAssignToDepartmentsCompleted(ByVal state As Object)
        ' Raises AssignToDepartmentsCompleted only when a handler is attached; otherwise the
        ' result and any error are dropped.
        If (Not (Me.AssignToDepartmentsCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent AssignToDepartmentsCompleted(Me, New AssignToDepartmentsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Convenience overload: forwards with userState set to Nothing.
    ''' </summary>
    Public Overloads Sub AssignToDepartmentsAsync(ByVal dataTableID As Integer, ByVal isDataset As Boolean, ByVal userList As System.Collections.ObjectModel.ObservableCollection(Of System.Int32), ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Me.AssignToDepartmentsAsync(dataTableID, isDataset, userList, securityData, Nothing)
    End Sub
    
    ''' <summary>
    ''' Packs {dataTableID, isDataset, userList, securityData}. For example,
    ''' AssignToDepartmentsAsync(12, False, depts, sec) gives inValues(0) = 12 and inValues(2) =
    ''' depts in OnBeginAssignToDepartments.
    ''' </summary>
    Public Overloads Sub AssignToDepartmentsAsync(ByVal dataTableID As Integer, ByVal isDataset As Boolean, ByVal userList As System.Collections.ObjectModel.ObservableCollection(Of System.Int32), ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal userState As Object)
        ' The three delegate fields for this operation are filled on the first call and reused
        ' afterwards.
        If (Me.onBeginAssignToDepartmentsDelegate Is Nothing) Then
            Me.onBeginAssignToDepartmentsDelegate = AddressOf Me.OnBeginAssignToDepartments
        End If
        If (Me.onEndAssignToDepartmentsDelegate Is Nothing) Then
            Me.onEndAssignToDepartmentsDelegate = AddressOf Me.OnEndAssignToDepartments
        End If
        If (Me.onAssignToDepartmentsCompletedDelegate Is Nothing) Then
            Me.onAssignToDepartmentsCompletedDelegate = AddressOf Me.OnAssignToDepartmentsCompleted
        End If
        ' Returns at once. The reply, or the error from starting or ending the call, arrives
        ' through AssignToDepartmentsCompleted.
        MyBase.InvokeAsync(Me.onBeginAssignToDepartmentsDelegate, New Object() {dataTableID, isDataset, userList, securityData}, Me.onEndAssignToDepartmentsDelegate, Me.onAssignToDepartmentsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Here dataTableID is a collection of Int32 and formStructureID is a single Integer, the
    ''' reverse of the assignment methods. One request carries several data table IDs together with
    ''' one form structure ID.
    ''' </summary>
    Public Function LinkDataTableToFormStructure(ByVal dataTableID As System.Collections.ObjectModel.ObservableCollection(Of System.Int32), ByVal formStructureID As Integer, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass) As FormsManagerServiceConnector.FormsManagerSvc.BaseResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.LinkDataTableToFormStructure
        Return MyBase.Channel.LinkDataTableToFormStructure(dataTableID, formStructureID, securityData)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginLinkDataTableToFormStructure(ByVal dataTableID As System.Collections.ObjectModel.ObservableCollection(Of System.Int32), ByVal formStructureID As Integer, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginLinkDataTableToFormStructure
        ' Forwards the collection, the form structure ID and security data, plus callback and
        ' state, to the channel's asynchronous operation.
        Return MyBase.Channel.BeginLinkDataTableToFormStructure(dataTableID, formStructureID, securityData, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndLinkDataTableToFormStructure(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.BaseResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndLinkDataTableToFormStructure
        ' Takes the IAsyncResult from BeginLinkDataTableToFormStructure and returns its
        ' BaseResults, waiting if the call is still running.
        Return MyBase.Channel.EndLinkDataTableToFormStructure(result)
    End Function
    
    ''' <summary>
    ''' Only three slots here: the collection at index 0, the Integer at 1 and security data at 2.
    ''' Example: LinkDataTableToFormStructureAsync(ids, 4, sec) builds {ids, 4, sec}, so inValues(1)
    ''' unboxes to 4; swapping the first two slots would make both casts fail.
    ''' </summary>
    Private Function OnBeginLinkDataTableToFormStructure(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim dataTableID As System.Collections.ObjectModel.ObservableCollection(Of System.Int32) = CType(inValues(0),System.Collections.ObjectModel.ObservableCollection(Of System.Int32))
        Dim formStructureID As Integer = CType(inValues(1),Integer)
        Dim securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass = CType(inValues(2),FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Return Me.BeginLinkDataTableToFormStructure(dataTableID, formStructureID, securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the BaseResults at index 0 for e.Results.
    ''' </summary>
    Private Function OnEndLinkDataTableToFormStructure(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.BaseResults = Me.EndLinkDataTableToFormStructure(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Cast and rebuild of the completion arguments, as in the other completed delegates; the event
    ''' fires only when a handler is attached.
    ''' </summary>
    Private Sub OnLinkDataTableToFormStructureCompleted(ByVal state As Object)
        If (Not (Me.LinkDataTableToFormStructureCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent LinkDataTableToFormStructureCompleted(Me, New LinkDataTableToFormStructureCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Convenience overload: forwards with userState set to Nothing.
    ''' </summary>
    Public Overloads Sub LinkDataTableToFormStructureAsync(ByVal dataTableID As System.Collections.ObjectModel.ObservableCollection(Of System.Int32), ByVal formStructureID As Integer, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Me.LinkDataTableToFormStructureAsync(dataTableID, formStructureID, securityData, Nothing)
    End Sub
    
    ''' <summary>
    ''' Packs {dataTableID, formStructureID, securityData} in the order
    ''' OnBeginLinkDataTableToFormStructure reads them, then lets InvokeAsync drive begin, end and
    ''' completion.
    ''' </summary>
    Public Overloads Sub LinkDataTableToFormStructureAsync(ByVal dataTableID As System.Collections.ObjectModel.ObservableCollection(Of System.Int32), ByVal formStructureID As Integer, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal userState As Object)
        If (Me.onBeginLinkDataTableToFormStructureDelegate Is Nothing) Then
            Me.onBeginLinkDataTableToFormStructureDelegate = AddressOf Me.OnBeginLinkDataTableToFormStructure
        End If
        If (Me.onEndLinkDataTableToFormStructureDelegate Is Nothing) Then
            Me.onEndLinkDataTableToFormStructureDelegate = AddressOf Me.OnEndLinkDataTableToFormStructure
        End If
        If (Me.onLinkDataTableToFormStructureCompletedDelegate Is Nothing) Then
            Me.onLinkDataTableToFormStructureCompletedDelegate = AddressOf Me.OnLinkDataTableToFormStructureCompleted
        End If
        ' The collection is placed in the array by reference, so changes the caller makes to it
        ' before the begin delegate runs would be seen by the request.
        MyBase.InvokeAsync(Me.onBeginLinkDataTableToFormStructureDelegate, New Object() {dataTableID, formStructureID, securityData}, Me.onEndLinkDataTableToFormStructureDelegate, Me.onLinkDataTableToFormStructureCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' lastUpdateDate is a Date, a value type, so it can never be Nothing; a Visual Basic caller
    ''' passing Nothing sends Date.MinValue. This client applies neither lastUpdateDate nor
    ''' getDeleted itself; both are sent as given.
    ''' </summary>
    Public Function GetDataTableData(ByVal dataTableID As Integer, ByVal lastUpdateDate As Date, ByVal getDeleted As Boolean, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass) As FormsManagerServiceConnector.FormsManagerSvc.DataTableResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.GetDataTableData
        ' The result type here is DataTableResults rather than the BaseResults returned by the
        ' write operations.
        Return MyBase.Channel.GetDataTableData(dataTableID, lastUpdateDate, getDeleted, securityData)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginGetDataTableData(ByVal dataTableID As Integer, ByVal lastUpdateDate As Date, ByVal getDeleted As Boolean, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginGetDataTableData
        ' Forwards all four arguments plus callback and asyncState to the channel unchanged.
        Return MyBase.Channel.BeginGetDataTableData(dataTableID, lastUpdateDate, getDeleted, securityData, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndGetDataTableData(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.DataTableResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndGetDataTableData
        ' Returns the DataTableResults for the call started by BeginGetDataTableData; it waits if
        ' the reply has not arrived.
        Return MyBase.Channel.EndGetDataTableData(result)
    End Function
    
    ''' <summary>
    ''' Unpacks four slots: Integer, Date, Boolean and security data. Example:
    ''' GetDataTableDataAsync(3, d, True, sec) builds {3, d, True, sec}, so inValues(2) unboxes to
    ''' True.
    ''' </summary>
    Private Function OnBeginGetDataTableData(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim dataTableID As Integer = CType(inValues(0),Integer)
        ' The Date was boxed on packing and unboxes to the same value, including its Kind.
        Dim lastUpdateDate As Date = CType(inValues(1),Date)
        Dim getDeleted As Boolean = CType(inValues(2),Boolean)
        Dim securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass = CType(inValues(3),FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Return Me.BeginGetDataTableData(dataTableID, lastUpdateDate, getDeleted, securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' The array element is a DataTableResults, so e.Results(0) in OnGetDataTableDataCompleted
    ''' holds that type, not BaseResults.
    ''' </summary>
    Private Function OnEndGetDataTableData(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.DataTableResults = Me.EndGetDataTableData(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Rebuilds the completion arguments as GetDataTableDataCompletedEventArgs, carrying over
    ''' results, error, cancellation flag and userState.
    ''' </summary>
    Private Sub OnGetDataTableDataCompleted(ByVal state As Object)
        ' Without a handler on GetDataTableDataCompleted, the fetched data is discarded.
        If (Not (Me.GetDataTableDataCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent GetDataTableDataCompleted(Me, New GetDataTableDataCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Convenience overload: forwards with userState set to Nothing.
    ''' </summary>
    Public Overloads Sub GetDataTableDataAsync(ByVal dataTableID As Integer, ByVal lastUpdateDate As Date, ByVal getDeleted As Boolean, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Me.GetDataTableDataAsync(dataTableID, lastUpdateDate, getDeleted, securityData, Nothing)
    End Sub
    
    ''' <summary>
    ''' Packs {dataTableID, lastUpdateDate, getDeleted, securityData}; that order must match the
    ''' indices OnBeginGetDataTableData reads.
    ''' </summary>
    Public Overloads Sub GetDataTableDataAsync(ByVal dataTableID As Integer, ByVal lastUpdateDate As Date, ByVal getDeleted As Boolean, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal userState As Object)
        If (Me.onBeginGetDataTableDataDelegate Is Nothing) Then
            Me.onBeginGetDataTableDataDelegate = AddressOf Me.OnBeginGetDataTableData
        End If
        If (Me.onEndGetDataTableDataDelegate Is Nothing) Then
            Me.onEndGetDataTableDataDelegate = AddressOf Me.OnEndGetDataTableData
        End If
        If (Me.onGetDataTableDataCompletedDelegate Is Nothing) Then
            Me.onGetDataTableDataCompletedDelegate = AddressOf Me.OnGetDataTableDataCompleted
        End If
        ' Returns before the data arrives; callers read the result in the
        ' GetDataTableDataCompleted handler.
        MyBase.InvokeAsync(Me.onBeginGetDataTableDataDelegate, New Object() {dataTableID, lastUpdateDate, getDeleted, securityData}, Me.onEndGetDataTableDataDelegate, Me.onGetDataTableDataCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' The first argument is named dataSetID here, where the read methods use dataTableID; it is
    ''' passed through unchanged, together with one DataTableDetailsClass and the security data.
    ''' </summary>
    Public Function UpdateDataTableData(ByVal dataSetID As Integer, ByVal dataTableData As FormsManagerServiceConnector.FormsManagerSvc.DataTableDetailsClass, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass) As FormsManagerServiceConnector.FormsManagerSvc.BaseResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.UpdateDataTableData
        Return MyBase.Channel.UpdateDataTableData(dataSetID, dataTableData, securityData)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginUpdateDataTableData(ByVal dataSetID As Integer, ByVal dataTableData As FormsManagerServiceConnector.FormsManagerSvc.DataTableDetailsClass, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginUpdateDataTableData
        ' Forwards the three arguments plus callback and state to the channel's asynchronous
        ' operation.
        Return MyBase.Channel.BeginUpdateDataTableData(dataSetID, dataTableData, securityData, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndUpdateDataTableData(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.BaseResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndUpdateDataTableData
        ' Returns the BaseResults for the call started by BeginUpdateDataTableData.
        Return MyBase.Channel.EndUpdateDataTableData(result)
    End Function
    
    ''' <summary>
    ''' Three slots: Integer at 0, the details object at 1 and security data at 2. Example:
    ''' UpdateDataTableDataAsync(9, details, sec) builds {9, details, sec}.
    ''' </summary>
    Private Function OnBeginUpdateDataTableData(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim dataSetID As Integer = CType(inValues(0),Integer)
        ' The details object is the caller's own instance, cast back without copying or
        ' validation.
        Dim dataTableData As FormsManagerServiceConnector.FormsManagerSvc.DataTableDetailsClass = CType(inValues(1),FormsManagerServiceConnector.FormsManagerSvc.DataTableDetailsClass)
        Dim securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass = CType(inValues(2),FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Return Me.BeginUpdateDataTableData(dataSetID, dataTableData, securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the BaseResults at index 0 for e.Results.
    ''' </summary>
    Private Function OnEndUpdateDataTableData(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.BaseResults = Me.EndUpdateDataTableData(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Rebuilds the completion arguments as UpdateDataTableDataCompletedEventArgs and raises the
    ''' event only when a handler is attached.
    ''' </summary>
    Private Sub OnUpdateDataTableDataCompleted(ByVal state As Object)
        If (Not (Me.UpdateDataTableDataCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent UpdateDataTableDataCompleted(Me, New UpdateDataTableDataCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Convenience overload: forwards with userState set to Nothing.
    ''' </summary>
    Public Overloads Sub UpdateDataTableDataAsync(ByVal dataSetID As Integer, ByVal dataTableData As FormsManagerServiceConnector.FormsManagerSvc.DataTableDetailsClass, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Me.UpdateDataTableDataAsync(dataSetID, dataTableData, securityData, Nothing)
    End Sub
    
    ''' <summary>
    ''' Packs {dataSetID, dataTableData, securityData} and starts the call through InvokeAsync; the
    ''' outcome arrives through UpdateDataTableDataCompleted.
    ''' </summary>
    Public Overloads Sub UpdateDataTableDataAsync(ByVal dataSetID As Integer, ByVal dataTableData As FormsManagerServiceConnector.FormsManagerSvc.DataTableDetailsClass, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal userState As Object)
        If (Me.onBeginUpdateDataTableDataDelegate Is Nothing) Then
            Me.onBeginUpdateDataTableDataDelegate = AddressOf Me.OnBeginUpdateDataTableData
        End If
        If (Me.onEndUpdateDataTableDataDelegate Is Nothing) Then
            Me.onEndUpdateDataTableDataDelegate = AddressOf Me.OnEndUpdateDataTableData
        End If
        If (Me.onUpdateDataTableDataCompletedDelegate Is Nothing) Then
            Me.onUpdateDataTableDataCompletedDelegate = AddressOf Me.OnUpdateDataTableDataCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginUpdateDataTableDataDelegate, New Object() {dataSetID, dataTableData, securityData}, Me.onEndUpdateDataTableDataDelegate, Me.onUpdateDataTableDataCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Two-argument write: only the DataSetDetailsClass and security data are sent, with no
    ''' separate ID parameter.
    ''' </summary>
    Public Function UpdateDataSet(ByVal dataSetData As FormsManagerServiceConnector.FormsManagerSvc.DataSetDetailsClass, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass) As FormsManagerServiceConnector.FormsManagerSvc.BaseResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.UpdateDataSet
        Return MyBase.Channel.UpdateDataSet(dataSetData, securityData)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginUpdateDataSet(ByVal dataSetData As FormsManagerServiceConnector.FormsManagerSvc.DataSetDetailsClass, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginUpdateDataSet
        ' Forwards both arguments plus callback and state to the channel.
        Return MyBase.Channel.BeginUpdateDataSet(dataSetData, securityData, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndUpdateDataSet(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.BaseResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndUpdateDataSet
        ' Returns the BaseResults for the call started by BeginUpdateDataSet.
        Return MyBase.Channel.EndUpdateDataSet(result)
    End Function
    
    ''' <summary>
    ''' Two slots: the details object at index 0 and security data at index 1.
    ''' </summary>
    Private Function OnBeginUpdateDataSet(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim dataSetData As FormsManagerServiceConnector.FormsManagerSvc.DataSetDetailsClass = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.DataSetDetailsClass)
        Dim securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass = CType(inValues(1),FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Return Me.BeginUpdateDataSet(dataSetData, securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the BaseResults at index 0 for e.Results.
    ''' </summary>
    Private Function OnEndUpdateDataSet(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.BaseResults = Me.EndUpdateDataSet(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Rebuilds the completion arguments as UpdateDataSetCompletedEventArgs and raises the event
    ''' only when a handler is attached.
    ''' </summary>
    Private Sub OnUpdateDataSetCompleted(ByVal state As Object)
        If (Not (Me.UpdateDataSetCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent UpdateDataSetCompleted(Me, New UpdateDataSetCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Convenience overload: forwards with userState set to Nothing.
    ''' </summary>
    Public Overloads Sub UpdateDataSetAsync(ByVal dataSetData As FormsManagerServiceConnector.FormsManagerSvc.DataSetDetailsClass, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Me.UpdateDataSetAsync(dataSetData, securityData, Nothing)
    End Sub
    
    ''' <summary>
    ''' Packs {dataSetData, securityData}, the two-slot layout OnBeginUpdateDataSet expects.
    ''' </summary>
    Public Overloads Sub UpdateDataSetAsync(ByVal dataSetData As FormsManagerServiceConnector.FormsManagerSvc.DataSetDetailsClass, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal userState As Object)
        If (Me.onBeginUpdateDataSetDelegate Is Nothing) Then
            Me.onBeginUpdateDataSetDelegate = AddressOf Me.OnBeginUpdateDataSet
        End If
        If (Me.onEndUpdateDataSetDelegate Is Nothing) Then
            Me.onEndUpdateDataSetDelegate = AddressOf Me.OnEndUpdateDataSet
        End If
        If (Me.onUpdateDataSetCompletedDelegate Is Nothing) Then
            Me.onUpdateDataSetCompletedDelegate = AddressOf Me.OnUpdateDataSetCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginUpdateDataSetDelegate, New Object() {dataSetData, securityData}, Me.onEndUpdateDataSetDelegate, Me.onUpdateDataSetCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Read call returning DataSetListResults. getDeleted is the only argument sent besides the
    ''' security data.
    ''' </summary>
    Public Function GetDataSetList(ByVal getDeleted As Boolean, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass) As FormsManagerServiceConnector.FormsManagerSvc.DataSetListResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.GetDataSetList
        Return MyBase.Channel.GetDataSetList(getDeleted, securityData)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginGetDataSetList(ByVal getDeleted As Boolean, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginGetDataSetList
        ' Forwards getDeleted and securityData plus callback and state to the channel.
        Return MyBase.Channel.BeginGetDataSetList(getDeleted, securityData, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndGetDataSetList(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.DataSetListResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndGetDataSetList
        ' Returns the DataSetListResults for the call started by BeginGetDataSetList.
        Return MyBase.Channel.EndGetDataSetList(result)
    End Function
    
    ''' <summary>
    ''' Two slots: the Boolean at index 0 and security data at index 1. Example:
    ''' GetDataSetListAsync(False, sec) builds {False, sec}.
    ''' </summary>
    Private Function OnBeginGetDataSetList(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim getDeleted As Boolean = CType(inValues(0),Boolean)
        Dim securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass = CType(inValues(1),FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Return Me.BeginGetDataSetList(getDeleted, securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' e.Results(0) will hold a DataSetListResults for this operation.
    ''' </summary>
    Private Function OnEndGetDataSetList(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.DataSetListResults = Me.EndGetDataSetList(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Rebuilds the completion arguments as GetDataSetListCompletedEventArgs; without a handler the
    ''' list is discarded.
    ''' </summary>
    Private Sub OnGetDataSetListCompleted(ByVal state As Object)
        If (Not (Me.GetDataSetListCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent GetDataSetListCompleted(Me, New GetDataSetListCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Convenience overload: forwards with userState set to Nothing.
    ''' </summary>
    Public Overloads Sub GetDataSetListAsync(ByVal getDeleted As Boolean, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Me.GetDataSetListAsync(getDeleted, securityData, Nothing)
    End Sub
    
    ''' <summary>
    ''' Packs {getDeleted, securityData} and starts the call; the list arrives through
    ''' GetDataSetListCompleted.
    ''' </summary>
    Public Overloads Sub GetDataSetListAsync(ByVal getDeleted As Boolean, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal userState As Object)
        If (Me.onBeginGetDataSetListDelegate Is Nothing) Then
            Me.onBeginGetDataSetListDelegate = AddressOf Me.OnBeginGetDataSetList
        End If
        If (Me.onEndGetDataSetListDelegate Is Nothing) Then
            Me.onEndGetDataSetListDelegate = AddressOf Me.OnEndGetDataSetList
        End If
        If (Me.onGetDataSetListCompletedDelegate Is Nothing) Then
            Me.onGetDataSetListCompletedDelegate = AddressOf Me.OnGetDataSetListCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginGetDataSetListDelegate, New Object() {getDeleted, securityData}, Me.onEndGetDataSetListDelegate, Me.onGetDataSetListCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Same argument shape as GetDataSetList but a different operation, returning
    ''' DataTableListResults. Both async paths pack {getDeleted, securityData}, so only the
    ''' delegates decide which service operation runs.
    ''' </summary>
    Public Function GetUserDataTables(ByVal getDeleted As Boolean, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass) As FormsManagerServiceConnector.FormsManagerSvc.DataTableListResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.GetUserDataTables
        Return MyBase.Channel.GetUserDataTables(getDeleted, securityData)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginGetUserDataTables(ByVal getDeleted As Boolean, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginGetUserDataTables
        ' Forwards getDeleted and securityData plus callback and state to the channel.
        Return MyBase.Channel.BeginGetUserDataTables(getDeleted, securityData, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndGetUserDataTables(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.DataTableListResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndGetUserDataTables
        ' Returns the DataTableListResults for the call started by BeginGetUserDataTables.
        Return MyBase.Channel.EndGetUserDataTables(result)
    End Function
    
    ''' <summary>
    ''' Two slots, read in the same order as in OnBeginGetDataSetList.
    ''' </summary>
    Private Function OnBeginGetUserDataTables(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim getDeleted As Boolean = CType(inValues(0),Boolean)
        Dim securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass = CType(inValues(1),FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Return Me.BeginGetUserDataTables(getDeleted, securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the DataTableListResults at index 0 for e.Results.
    ''' </summary>
    Private Function OnEndGetUserDataTables(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.DataTableListResults = Me.EndGetUserDataTables(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Rebuilds the completion arguments as GetUserDataTablesCompletedEventArgs and raises the
    ''' event only when a handler is attached.
    ''' </summary>
    Private Sub OnGetUserDataTablesCompleted(ByVal state As Object)
        If (Not (Me.GetUserDataTablesCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent GetUserDataTablesCompleted(Me, New GetUserDataTablesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Convenience overload: forwards with userState set to Nothing.
    ''' </summary>
    Public Overloads Sub GetUserDataTablesAsync(ByVal getDeleted As Boolean, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Me.GetUserDataTablesAsync(getDeleted, securityData, Nothing)
    End Sub
    
    ''' <summary>
    ''' Packs {getDeleted, securityData} and starts the call through InvokeAsync with this
    ''' operation's own three delegates.
    ''' </summary>
    Public Overloads Sub GetUserDataTablesAsync(ByVal getDeleted As Boolean, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal userState As Object)
        If (Me.onBeginGetUserDataTablesDelegate Is Nothing) Then
            Me.onBeginGetUserDataTablesDelegate = AddressOf Me.OnBeginGetUserDataTables
        End If
        If (Me.onEndGetUserDataTablesDelegate Is Nothing) Then
            Me.onEndGetUserDataTablesDelegate = AddressOf Me.OnEndGetUserDataTables
        End If
        If (Me.onGetUserDataTablesCompletedDelegate Is Nothing) Then
            Me.onGetUserDataTablesCompletedDelegate = AddressOf Me.OnGetUserDataTablesCompleted
        End If
        MyBase.InvokeAsync(Me.onBeginGetUserDataTablesDelegate, New Object() {getDeleted, securityData}, Me.onEndGetUserDataTablesDelegate, Me.onGetUserDataTablesCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking call that sends an ID and an isDataSet flag with the security data and returns
    ''' DataTableListResults; exceptions from the channel reach the caller unchanged.
    ''' </summary>
    Public Function GetAssignedUsers(ByVal dataID As Integer, ByVal isDataSet As Boolean, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass) As FormsManagerServiceConnector.FormsManagerSvc.DataTableListResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.GetAssignedUsers
        Return MyBase.Channel.GetAssignedUsers(dataID, isDataSet, securityData)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginGetAssignedUsers(ByVal dataID As Integer, ByVal isDataSet As Boolean, ByVal securityData As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginGetAssignedUsers
        ' Forwards dataID, isDataSet and securityData plus callback and state to the channel's
        ' asynchronous operation.
        Return MyBase.Channel.BeginGetAssignedUsers(dataID, isDataSet, securityData, callback, asyncState)
    End Function
    
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndGetAssignedUsers(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.DataTableListResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndGetAssignedUsers
        ' Returns the DataTableListResults for the call started by BeginGetAssignedUsers, waiting
        ' if it is still running; a failure during the call surfaces here.
        Return MyBase.Channel.EndGetAssignedUsers(result)
    End Function
    
End Class
