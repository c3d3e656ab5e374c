' Exposes the service's operations for assigned users, departments and data sets, the company and
' structure integration links, and integration submissions in three calling styles on one WCF
' client proxy: blocking calls that forward straight to the channel, Begin/End pairs that pass
' through the channel's IAsyncResult pattern, and event-based *Async methods. Each *Async method
' boxes its arguments into an Object array in a fixed order and hands ClientBase.InvokeAsync three
' delegates it keeps in fields. InvokeAsync first runs the OnBegin* delegate, which unpacks the
' array by index and calls Begin*, then the OnEnd* delegate, which calls End* and wraps the result
' in a one-element array, and finally the On*Completed delegate, which raises the operation's own
' event. The order used to build each array must match the indexes read back in its OnBegin*
' method, and each delegate field is filled on the first *Async call of its operation and reused
' afterwards.
Option Strict On
Option Explicit On



Partial Public Class FormsManagerServiceClient
    Inherits System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService)
    Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService
    
    ''' <summary>
    ''' Begin delegate for GetAssignedUsersAsync. InvokeAsync passes in the argument array together
    ''' with its own callback and state, and later hands the IAsyncResult returned here to
    ''' OnEndGetAssignedUsers.
    ''' </summary>
    Private Function OnBeginGetAssignedUsers(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' Index 0 is dataID, 1 is isDataSet and 2 is securityData, the order used when
        ' GetAssignedUsersAsync builds the array. For example, GetAssignedUsersAsync(42, True,
        ' sec) produces {42, True, sec}, and these lines recover 42, True and sec. Changing the
        ' order on one side only would break the casts or swap the values.
        Dim dataID As Integer = CType(inValues(0),Integer)
        Dim isDataSet As Boolean = CType(inValues(1),Boolean)
        Dim securityData As SecurityClass = CType(inValues(2),SecurityClass)
        ' The callback and asyncState passed on here belong to InvokeAsync, not to the caller. The
        ' caller's userState travels separately and reaches the completed event as e.UserState.
        Return Me.BeginGetAssignedUsers(dataID, isDataSet, securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' End delegate, called by InvokeAsync once the channel operation finishes. If the service call
    ''' faulted, EndGetAssignedUsers throws here, and InvokeAsync catches the exception and reports
    ''' it as the event's Error instead of Results.
    ''' </summary>
    Private Function OnEndGetAssignedUsers(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As DataTableListResults = Me.EndGetAssignedUsers(result)
        ' InvokeAsync expects results as an Object array, so the single DataTableListResults is
        ' placed at index 0.
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Completion delegate. InvokeAsync posts it with an InvokeAsyncCompletedEventArgs as state,
    ''' through the AsyncOperation it created for the call, so it runs on the synchronization
    ''' context that was current when GetAssignedUsersAsync was called.
    ''' </summary>
    Private Sub OnGetAssignedUsersCompleted(ByVal state As Object)
        ' GetAssignedUsersCompletedEvent is the backing delegate that VB generates for the event.
        ' When no handler is attached, the cast and the new event args are skipped and the
        ' finished result is simply dropped.
        If (Not (Me.GetAssignedUsersCompletedEvent) Is Nothing) Then
            ' Option Strict On requires this explicit narrowing from Object to the ClientBase
            ' event-args type supplied by InvokeAsync.
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            ' Error, Cancelled and UserState are copied unchanged. Results is the array from
            ' OnEndGetAssignedUsers, or Nothing when End threw, so handlers must check Error
            ' before reading the result.
            RaiseEvent GetAssignedUsersCompleted(Me, New GetAssignedUsersCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Passes Nothing as userState, so handlers receive e.UserState as Nothing and cannot use it to
    ''' tell overlapping calls apart.
    ''' </summary>
    Public Overloads Sub GetAssignedUsersAsync(ByVal dataID As Integer, ByVal isDataSet As Boolean, ByVal securityData As SecurityClass)
        Me.GetAssignedUsersAsync(dataID, isDataSet, securityData, Nothing)
    End Sub
    
    ''' <summary>
    ''' Returns at once without waiting; the result arrives only through GetAssignedUsersCompleted,
    ''' and userState is handed back unchanged in the event args.
    ''' </summary>
    Public Overloads Sub GetAssignedUsersAsync(ByVal dataID As Integer, ByVal isDataSet As Boolean, ByVal securityData As SecurityClass, ByVal userState As Object)
        ' Each of the three delegates is created only while its field is still Nothing and is then
        ' reused by every later call of this operation.
        If (Me.onBeginGetAssignedUsersDelegate Is Nothing) Then
            Me.onBeginGetAssignedUsersDelegate = AddressOf Me.OnBeginGetAssignedUsers
        End If
        If (Me.onEndGetAssignedUsersDelegate Is Nothing) Then
            Me.onEndGetAssignedUsersDelegate = AddressOf Me.OnEndGetAssignedUsers
        End If
        If (Me.onGetAssignedUsersCompletedDelegate Is Nothing) Then
            Me.onGetAssignedUsersCompletedDelegate = AddressOf Me.OnGetAssignedUsersCompleted
        End If
        ' The array order {dataID, isDataSet, securityData} is the contract with
        ' OnBeginGetAssignedUsers. The Integer and Boolean arguments are boxed into it.
        MyBase.InvokeAsync(Me.onBeginGetAssignedUsersDelegate, New Object() {dataID, isDataSet, securityData}, Me.onEndGetAssignedUsersDelegate, Me.onGetAssignedUsersCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking call that waits on the channel and returns the DataTableListResults directly. A
    ''' service fault reaches the caller as an exception here rather than through an event.
    ''' </summary>
    Public Function GetAssignedDepartments(ByVal dataID As Integer, ByVal isDataSet As Boolean, ByVal securityData As SecurityClass) As DataTableListResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.GetAssignedDepartments
        Return MyBase.Channel.GetAssignedDepartments(dataID, isDataSet, securityData)
    End Function
    
    ''' <summary>
    ''' Begin half of the IAsyncResult pattern, forwarded to the channel. EditorBrowsable Advanced
    ''' hides it from default IntelliSense lists. The IAsyncResult returned must be passed to
    ''' EndGetAssignedDepartments to obtain the result or the fault.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginGetAssignedDepartments(ByVal dataID As Integer, ByVal isDataSet As Boolean, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginGetAssignedDepartments
        Return MyBase.Channel.BeginGetAssignedDepartments(dataID, isDataSet, securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Waits until the operation started by BeginGetAssignedDepartments completes, then returns its
    ''' result or throws its fault.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndGetAssignedDepartments(ByVal result As System.IAsyncResult) As DataTableListResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndGetAssignedDepartments
        Return MyBase.Channel.EndGetAssignedDepartments(result)
    End Function
    
    ''' <summary>
    ''' Unpacks the array the same way as for assigned users: index 0 is dataID, 1 is isDataSet and
    ''' 2 is securityData, matching GetAssignedDepartmentsAsync.
    ''' </summary>
    Private Function OnBeginGetAssignedDepartments(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim dataID As Integer = CType(inValues(0),Integer)
        Dim isDataSet As Boolean = CType(inValues(1),Boolean)
        Dim securityData As SecurityClass = CType(inValues(2),SecurityClass)
        Return Me.BeginGetAssignedDepartments(dataID, isDataSet, securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the DataTableListResults at index 0 for InvokeAsync. An exception from
    ''' EndGetAssignedDepartments surfaces as e.Error in the completed event.
    ''' </summary>
    Private Function OnEndGetAssignedDepartments(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As DataTableListResults = Me.EndGetAssignedDepartments(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises GetAssignedDepartmentsCompleted only when a handler is attached; otherwise the result
    ''' is discarded.
    ''' </summary>
    Private Sub OnGetAssignedDepartmentsCompleted(ByVal state As Object)
        If (Not (Me.GetAssignedDepartmentsCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent GetAssignedDepartmentsCompleted(Me, New GetAssignedDepartmentsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Shortcut overload that passes Nothing as userState.
    ''' </summary>
    Public Overloads Sub GetAssignedDepartmentsAsync(ByVal dataID As Integer, ByVal isDataSet As Boolean, ByVal securityData As SecurityClass)
        Me.GetAssignedDepartmentsAsync(dataID, isDataSet, securityData, Nothing)
    End Sub
    
    ''' <summary>
    ''' This operation has its own three delegate fields, separate from those of assigned users. The
    ''' operations share the client's channel and nothing else in this code.
    ''' </summary>
    Public Overloads Sub GetAssignedDepartmentsAsync(ByVal dataID As Integer, ByVal isDataSet As Boolean, ByVal securityData As SecurityClass, ByVal userState As Object)
        If (Me.onBeginGetAssignedDepartmentsDelegate Is Nothing) Then
            Me.onBeginGetAssignedDepartmentsDelegate = AddressOf Me.OnBeginGetAssignedDepartments
        End If
        If (Me.onEndGetAssignedDepartmentsDelegate Is Nothing) Then
            Me.onEndGetAssignedDepartmentsDelegate = AddressOf Me.OnEndGetAssignedDepartments
        End If
        If (Me.onGetAssignedDepartmentsCompletedDelegate Is Nothing) Then
            Me.onGetAssignedDepartmentsCompletedDelegate = AddressOf Me.OnGetAssignedDepartmentsCompleted
        End If
        ' For example, GetAssignedDepartmentsAsync(7, False, sec) sends {7, False, sec}, which
        ' OnBeginGetAssignedDepartments reads back by position.
        MyBase.InvokeAsync(Me.onBeginGetAssignedDepartmentsDelegate, New Object() {dataID, isDataSet, securityData}, Me.onEndGetAssignedDepartmentsDelegate, Me.onGetAssignedDepartmentsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Takes only securityData and no identifier, so the DataSetListResults returned depends solely
    ''' on how the service treats securityData. Faults are thrown to the caller.
    ''' </summary>
    Public Function GetAssignedDataSets(ByVal securityData As SecurityClass) As DataSetListResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.GetAssignedDataSets
        Return MyBase.Channel.GetAssignedDataSets(securityData)
    End Function
    
    ''' <summary>
    ''' Begin half of the data-sets call, hidden from default IntelliSense. It must be paired with
    ''' EndGetAssignedDataSets using the returned IAsyncResult.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginGetAssignedDataSets(ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginGetAssignedDataSets
        Return MyBase.Channel.BeginGetAssignedDataSets(securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Blocks until the matching BeginGetAssignedDataSets finishes and returns its
    ''' DataSetListResults or throws its fault.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndGetAssignedDataSets(ByVal result As System.IAsyncResult) As DataSetListResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndGetAssignedDataSets
        Return MyBase.Channel.EndGetAssignedDataSets(result)
    End Function
    
    ''' <summary>
    ''' Single-argument operation: the array has exactly one element, securityData at index 0. A
    ''' Nothing element casts to Nothing and is passed on as is.
    ''' </summary>
    Private Function OnBeginGetAssignedDataSets(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim securityData As SecurityClass = CType(inValues(0),SecurityClass)
        Return Me.BeginGetAssignedDataSets(securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Places the DataSetListResults at index 0 of the array that InvokeAsync exposes as e.Results.
    ''' </summary>
    Private Function OnEndGetAssignedDataSets(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As DataSetListResults = Me.EndGetAssignedDataSets(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Skips building event args when GetAssignedDataSetsCompleted has no handler.
    ''' </summary>
    Private Sub OnGetAssignedDataSetsCompleted(ByVal state As Object)
        If (Not (Me.GetAssignedDataSetsCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent GetAssignedDataSetsCompleted(Me, New GetAssignedDataSetsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Forwards with Nothing as userState.
    ''' </summary>
    Public Overloads Sub GetAssignedDataSetsAsync(ByVal securityData As SecurityClass)
        Me.GetAssignedDataSetsAsync(securityData, Nothing)
    End Sub
    
    ''' <summary>
    ''' Same lazy delegate setup as the other operations, using the data-sets fields.
    ''' </summary>
    Public Overloads Sub GetAssignedDataSetsAsync(ByVal securityData As SecurityClass, ByVal userState As Object)
        If (Me.onBeginGetAssignedDataSetsDelegate Is Nothing) Then
            Me.onBeginGetAssignedDataSetsDelegate = AddressOf Me.OnBeginGetAssignedDataSets
        End If
        If (Me.onEndGetAssignedDataSetsDelegate Is Nothing) Then
            Me.onEndGetAssignedDataSetsDelegate = AddressOf Me.OnEndGetAssignedDataSets
        End If
        If (Me.onGetAssignedDataSetsCompletedDelegate Is Nothing) Then
            Me.onGetAssignedDataSetsCompletedDelegate = AddressOf Me.OnGetAssignedDataSetsCompleted
        End If
        ' Builds a one-element array {securityData}, read back at index 0 by
        ' OnBeginGetAssignedDataSets.
        MyBase.InvokeAsync(Me.onBeginGetAssignedDataSetsDelegate, New Object() {securityData}, Me.onEndGetAssignedDataSetsDelegate, Me.onGetAssignedDataSetsCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking read of the company integration link. It returns the DBIntegrationLinkResult from
    ''' the channel or throws the service fault.
    ''' </summary>
    Public Function GetIntegrationCompanyLink(ByVal securityData As SecurityClass) As DBIntegrationLinkResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.GetIntegrationCompanyLink
        Return MyBase.Channel.GetIntegrationCompanyLink(securityData)
    End Function
    
    ''' <summary>
    ''' Begin half of the company-link read, hidden from default IntelliSense. Pair it with
    ''' EndGetIntegrationCompanyLink.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginGetIntegrationCompanyLink(ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginGetIntegrationCompanyLink
        Return MyBase.Channel.BeginGetIntegrationCompanyLink(securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Returns the DBIntegrationLinkResult for the IAsyncResult from
    ''' BeginGetIntegrationCompanyLink, blocking if the call is still running.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndGetIntegrationCompanyLink(ByVal result As System.IAsyncResult) As DBIntegrationLinkResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndGetIntegrationCompanyLink
        Return MyBase.Channel.EndGetIntegrationCompanyLink(result)
    End Function
    
    ''' <summary>
    ''' Index 0 holds securityData, the only argument GetIntegrationCompanyLinkAsync puts in the
    ''' array.
    ''' </summary>
    Private Function OnBeginGetIntegrationCompanyLink(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim securityData As SecurityClass = CType(inValues(0),SecurityClass)
        Return Me.BeginGetIntegrationCompanyLink(securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the DBIntegrationLinkResult as element 0 for InvokeAsync. If End throws, the exception
    ''' becomes e.Error instead.
    ''' </summary>
    Private Function OnEndGetIntegrationCompanyLink(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As DBIntegrationLinkResult = Me.EndGetIntegrationCompanyLink(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises GetIntegrationCompanyLinkCompleted on the context captured at the Async call, and
    ''' only when a handler is attached.
    ''' </summary>
    Private Sub OnGetIntegrationCompanyLinkCompleted(ByVal state As Object)
        If (Not (Me.GetIntegrationCompanyLinkCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent GetIntegrationCompanyLinkCompleted(Me, New GetIntegrationCompanyLinkCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Forwards with Nothing as userState.
    ''' </summary>
    Public Overloads Sub GetIntegrationCompanyLinkAsync(ByVal securityData As SecurityClass)
        Me.GetIntegrationCompanyLinkAsync(securityData, Nothing)
    End Sub
    
    ''' <summary>
    ''' Creates and caches the company-link delegates on first use.
    ''' </summary>
    Public Overloads Sub GetIntegrationCompanyLinkAsync(ByVal securityData As SecurityClass, ByVal userState As Object)
        If (Me.onBeginGetIntegrationCompanyLinkDelegate Is Nothing) Then
            Me.onBeginGetIntegrationCompanyLinkDelegate = AddressOf Me.OnBeginGetIntegrationCompanyLink
        End If
        If (Me.onEndGetIntegrationCompanyLinkDelegate Is Nothing) Then
            Me.onEndGetIntegrationCompanyLinkDelegate = AddressOf Me.OnEndGetIntegrationCompanyLink
        End If
        If (Me.onGetIntegrationCompanyLinkCompletedDelegate Is Nothing) Then
            Me.onGetIntegrationCompanyLinkCompletedDelegate = AddressOf Me.OnGetIntegrationCompanyLinkCompleted
        End If
        ' One-element array {securityData}, matching OnBeginGetIntegrationCompanyLink.
        MyBase.InvokeAsync(Me.onBeginGetIntegrationCompanyLinkDelegate, New Object() {securityData}, Me.onEndGetIntegrationCompanyLinkDelegate, Me.onGetIntegrationCompanyLinkCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking update that sends the link data first and securityData second, and returns the
    ''' service's BaseResults.
    ''' </summary>
    Public Function UpdateIntegrationCompanyLink(ByVal DBInetegrationCompanyData As DBIntegrationCompanyLink, ByVal securityData As SecurityClass) As BaseResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.UpdateIntegrationCompanyLink
        Return MyBase.Channel.UpdateIntegrationCompanyLink(DBInetegrationCompanyData, securityData)
    End Function
    
    ''' <summary>
    ''' Begin half of the company-link update, hidden from default IntelliSense. Argument order is
    ''' link data, then securityData, then callback and state.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginUpdateIntegrationCompanyLink(ByVal DBInetegrationCompanyData As DBIntegrationCompanyLink, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginUpdateIntegrationCompanyLink
        Return MyBase.Channel.BeginUpdateIntegrationCompanyLink(DBInetegrationCompanyData, securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Completes the update started by BeginUpdateIntegrationCompanyLink and returns its
    ''' BaseResults or throws its fault.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndUpdateIntegrationCompanyLink(ByVal result As System.IAsyncResult) As BaseResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndUpdateIntegrationCompanyLink
        Return MyBase.Channel.EndUpdateIntegrationCompanyLink(result)
    End Function
    
    ''' <summary>
    ''' Two-argument unpack: index 0 is the DBIntegrationCompanyLink and index 1 is securityData,
    ''' the order used by UpdateIntegrationCompanyLinkAsync.
    ''' </summary>
    Private Function OnBeginUpdateIntegrationCompanyLink(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim DBInetegrationCompanyData As DBIntegrationCompanyLink = CType(inValues(0),DBIntegrationCompanyLink)
        Dim securityData As SecurityClass = CType(inValues(1),SecurityClass)
        Return Me.BeginUpdateIntegrationCompanyLink(DBInetegrationCompanyData, securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the BaseResults at index 0 for InvokeAsync.
    ''' </summary>
    Private Function OnEndUpdateIntegrationCompanyLink(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As BaseResults = Me.EndUpdateIntegrationCompanyLink(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises UpdateIntegrationCompanyLinkCompleted only when a handler is attached, so an update
    ''' with no listener still runs on the service but its outcome is not reported.
    ''' </summary>
    Private Sub OnUpdateIntegrationCompanyLinkCompleted(ByVal state As Object)
        If (Not (Me.UpdateIntegrationCompanyLinkCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent UpdateIntegrationCompanyLinkCompleted(Me, New UpdateIntegrationCompanyLinkCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Forwards with Nothing as userState.
    ''' </summary>
    Public Overloads Sub UpdateIntegrationCompanyLinkAsync(ByVal DBInetegrationCompanyData As DBIntegrationCompanyLink, ByVal securityData As SecurityClass)
        Me.UpdateIntegrationCompanyLinkAsync(DBInetegrationCompanyData, securityData, Nothing)
    End Sub
    
    ''' <summary>
    ''' Caches the three company-link update delegates on first use.
    ''' </summary>
    Public Overloads Sub UpdateIntegrationCompanyLinkAsync(ByVal DBInetegrationCompanyData As DBIntegrationCompanyLink, ByVal securityData As SecurityClass, ByVal userState As Object)
        If (Me.onBeginUpdateIntegrationCompanyLinkDelegate Is Nothing) Then
            Me.onBeginUpdateIntegrationCompanyLinkDelegate = AddressOf Me.OnBeginUpdateIntegrationCompanyLink
        End If
        If (Me.onEndUpdateIntegrationCompanyLinkDelegate Is Nothing) Then
            Me.onEndUpdateIntegrationCompanyLinkDelegate = AddressOf Me.OnEndUpdateIntegrationCompanyLink
        End If
        If (Me.onUpdateIntegrationCompanyLinkCompletedDelegate Is Nothing) Then
            Me.onUpdateIntegrationCompanyLinkCompletedDelegate = AddressOf Me.OnUpdateIntegrationCompanyLinkCompleted
        End If
        ' Array {DBInetegrationCompanyData, securityData}; swapping these positions would make the
        ' casts in OnBeginUpdateIntegrationCompanyLink fail.
        MyBase.InvokeAsync(Me.onBeginUpdateIntegrationCompanyLinkDelegate, New Object() {DBInetegrationCompanyData, securityData}, Me.onEndUpdateIntegrationCompanyLinkDelegate, Me.onUpdateIntegrationCompanyLinkCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking check for a form structure, identified by formStructureID, returning BaseResults or
    ''' throwing the service fault.
    ''' </summary>
    Public Function CheckDBIntegrationStructureLink(ByVal formStructureID As Integer, ByVal securityData As SecurityClass) As BaseResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.CheckDBIntegrationStructureLink
        Return MyBase.Channel.CheckDBIntegrationStructureLink(formStructureID, securityData)
    End Function
    
    ''' <summary>
    ''' Begin half of the structure-link check, hidden from default IntelliSense. Pair it with
    ''' EndCheckDBIntegrationStructureLink.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginCheckDBIntegrationStructureLink(ByVal formStructureID As Integer, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginCheckDBIntegrationStructureLink
        Return MyBase.Channel.BeginCheckDBIntegrationStructureLink(formStructureID, securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Returns the BaseResults of the check started by BeginCheckDBIntegrationStructureLink,
    ''' blocking until it is done.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndCheckDBIntegrationStructureLink(ByVal result As System.IAsyncResult) As BaseResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndCheckDBIntegrationStructureLink
        Return MyBase.Channel.EndCheckDBIntegrationStructureLink(result)
    End Function
    
    ''' <summary>
    ''' Index 0 is the boxed formStructureID and index 1 is securityData. For example,
    ''' CheckDBIntegrationStructureLinkAsync(15, sec) gives {15, sec}, and these lines recover 15
    ''' and sec.
    ''' </summary>
    Private Function OnBeginCheckDBIntegrationStructureLink(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim formStructureID As Integer = CType(inValues(0),Integer)
        Dim securityData As SecurityClass = CType(inValues(1),SecurityClass)
        Return Me.BeginCheckDBIntegrationStructureLink(formStructureID, securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the check's BaseResults at index 0.
    ''' </summary>
    Private Function OnEndCheckDBIntegrationStructureLink(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As BaseResults = Me.EndCheckDBIntegrationStructureLink(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises CheckDBIntegrationStructureLinkCompleted only when a handler is attached.
    ''' </summary>
    Private Sub OnCheckDBIntegrationStructureLinkCompleted(ByVal state As Object)
        If (Not (Me.CheckDBIntegrationStructureLinkCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent CheckDBIntegrationStructureLinkCompleted(Me, New CheckDBIntegrationStructureLinkCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Forwards with Nothing as userState.
    ''' </summary>
    Public Overloads Sub CheckDBIntegrationStructureLinkAsync(ByVal formStructureID As Integer, ByVal securityData As SecurityClass)
        Me.CheckDBIntegrationStructureLinkAsync(formStructureID, securityData, Nothing)
    End Sub
    
    ''' <summary>
    ''' Caches the structure-link check delegates on first use.
    ''' </summary>
    Public Overloads Sub CheckDBIntegrationStructureLinkAsync(ByVal formStructureID As Integer, ByVal securityData As SecurityClass, ByVal userState As Object)
        If (Me.onBeginCheckDBIntegrationStructureLinkDelegate Is Nothing) Then
            Me.onBeginCheckDBIntegrationStructureLinkDelegate = AddressOf Me.OnBeginCheckDBIntegrationStructureLink
        End If
        If (Me.onEndCheckDBIntegrationStructureLinkDelegate Is Nothing) Then
            Me.onEndCheckDBIntegrationStructureLinkDelegate = AddressOf Me.OnEndCheckDBIntegrationStructureLink
        End If
        If (Me.onCheckDBIntegrationStructureLinkCompletedDelegate Is Nothing) Then
            Me.onCheckDBIntegrationStructureLinkCompletedDelegate = AddressOf Me.OnCheckDBIntegrationStructureLinkCompleted
        End If
        ' Array {formStructureID, securityData}, with the Integer boxed at index 0 to match
        ' OnBeginCheckDBIntegrationStructureLink.
        MyBase.InvokeAsync(Me.onBeginCheckDBIntegrationStructureLinkDelegate, New Object() {formStructureID, securityData}, Me.onEndCheckDBIntegrationStructureLinkDelegate, Me.onCheckDBIntegrationStructureLinkCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking update that sends the structure map first and securityData second, and returns
    ''' BaseResults.
    ''' </summary>
    Public Function UpdateIntegrationStructureLink(ByVal DBInegrationStructureData As DBIntegrationStructureMap, ByVal securityData As SecurityClass) As BaseResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.UpdateIntegrationStructureLink
        Return MyBase.Channel.UpdateIntegrationStructureLink(DBInegrationStructureData, securityData)
    End Function
    
    ''' <summary>
    ''' Begin half of the structure-link update, hidden from default IntelliSense. Pair it with
    ''' EndUpdateIntegrationStructureLink.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginUpdateIntegrationStructureLink(ByVal DBInegrationStructureData As DBIntegrationStructureMap, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginUpdateIntegrationStructureLink
        Return MyBase.Channel.BeginUpdateIntegrationStructureLink(DBInegrationStructureData, securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Completes the structure-link update and returns its BaseResults or throws its fault.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndUpdateIntegrationStructureLink(ByVal result As System.IAsyncResult) As BaseResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndUpdateIntegrationStructureLink
        Return MyBase.Channel.EndUpdateIntegrationStructureLink(result)
    End Function
    
    ''' <summary>
    ''' Index 0 is the DBIntegrationStructureMap and index 1 is securityData, as built by
    ''' UpdateIntegrationStructureLinkAsync.
    ''' </summary>
    Private Function OnBeginUpdateIntegrationStructureLink(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim DBInegrationStructureData As DBIntegrationStructureMap = CType(inValues(0),DBIntegrationStructureMap)
        Dim securityData As SecurityClass = CType(inValues(1),SecurityClass)
        Return Me.BeginUpdateIntegrationStructureLink(DBInegrationStructureData, securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the BaseResults at index 0 for InvokeAsync.
    ''' </summary>
    Private Function OnEndUpdateIntegrationStructureLink(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As BaseResults = Me.EndUpdateIntegrationStructureLink(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises UpdateIntegrationStructureLinkCompleted only when a handler is attached.
    ''' </summary>
    Private Sub OnUpdateIntegrationStructureLinkCompleted(ByVal state As Object)
        If (Not (Me.UpdateIntegrationStructureLinkCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent UpdateIntegrationStructureLinkCompleted(Me, New UpdateIntegrationStructureLinkCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Forwards with Nothing as userState.
    ''' </summary>
    Public Overloads Sub UpdateIntegrationStructureLinkAsync(ByVal DBInegrationStructureData As DBIntegrationStructureMap, ByVal securityData As SecurityClass)
        Me.UpdateIntegrationStructureLinkAsync(DBInegrationStructureData, securityData, Nothing)
    End Sub
    
    ''' <summary>
    ''' Caches the structure-link update delegates on first use.
    ''' </summary>
    Public Overloads Sub UpdateIntegrationStructureLinkAsync(ByVal DBInegrationStructureData As DBIntegrationStructureMap, ByVal securityData As SecurityClass, ByVal userState As Object)
        If (Me.onBeginUpdateIntegrationStructureLinkDelegate Is Nothing) Then
            Me.onBeginUpdateIntegrationStructureLinkDelegate = AddressOf Me.OnBeginUpdateIntegrationStructureLink
        End If
        If (Me.onEndUpdateIntegrationStructureLinkDelegate Is Nothing) Then
            Me.onEndUpdateIntegrationStructureLinkDelegate = AddressOf Me.OnEndUpdateIntegrationStructureLink
        End If
        If (Me.onUpdateIntegrationStructureLinkCompletedDelegate Is Nothing) Then
            Me.onUpdateIntegrationStructureLinkCompletedDelegate = AddressOf Me.OnUpdateIntegrationStructureLinkCompleted
        End If
        ' Array {DBInegrationStructureData, securityData}, matching the indexes in
        ' OnBeginUpdateIntegrationStructureLink.
        MyBase.InvokeAsync(Me.onBeginUpdateIntegrationStructureLinkDelegate, New Object() {DBInegrationStructureData, securityData}, Me.onEndUpdateIntegrationStructureLinkDelegate, Me.onUpdateIntegrationStructureLinkCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking update of an integration submission, sending the submission first and securityData
    ''' second, and returning BaseResults.
    ''' </summary>
    Public Function UpdateIntegrationSubmission(ByVal DBIntegrationSubmissionData As DBIntegrationSubmission, ByVal securityData As SecurityClass) As BaseResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.UpdateIntegrationSubmission
        Return MyBase.Channel.UpdateIntegrationSubmission(DBIntegrationSubmissionData, securityData)
    End Function
    
    ''' <summary>
    ''' Begin half of the submission update, hidden from default IntelliSense. Pair it with
    ''' EndUpdateIntegrationSubmission.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginUpdateIntegrationSubmission(ByVal DBIntegrationSubmissionData As DBIntegrationSubmission, ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginUpdateIntegrationSubmission
        Return MyBase.Channel.BeginUpdateIntegrationSubmission(DBIntegrationSubmissionData, securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Returns the BaseResults of the submission update, or throws its fault.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndUpdateIntegrationSubmission(ByVal result As System.IAsyncResult) As BaseResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndUpdateIntegrationSubmission
        Return MyBase.Channel.EndUpdateIntegrationSubmission(result)
    End Function
    
    ''' <summary>
    ''' Index 0 is the DBIntegrationSubmission and index 1 is securityData, as built by
    ''' UpdateIntegrationSubmissionAsync.
    ''' </summary>
    Private Function OnBeginUpdateIntegrationSubmission(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim DBIntegrationSubmissionData As DBIntegrationSubmission = CType(inValues(0),DBIntegrationSubmission)
        Dim securityData As SecurityClass = CType(inValues(1),SecurityClass)
        Return Me.BeginUpdateIntegrationSubmission(DBIntegrationSubmissionData, securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the BaseResults at index 0.
    ''' </summary>
    Private Function OnEndUpdateIntegrationSubmission(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As BaseResults = Me.EndUpdateIntegrationSubmission(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises UpdateIntegrationSubmissionCompleted only when a handler is attached.
    ''' </summary>
    Private Sub OnUpdateIntegrationSubmissionCompleted(ByVal state As Object)
        If (Not (Me.UpdateIntegrationSubmissionCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent UpdateIntegrationSubmissionCompleted(Me, New UpdateIntegrationSubmissionCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Forwards with Nothing as userState.
    ''' </summary>
    Public Overloads Sub UpdateIntegrationSubmissionAsync(ByVal DBIntegrationSubmissionData As DBIntegrationSubmission, ByVal securityData As SecurityClass)
        Me.UpdateIntegrationSubmissionAsync(DBIntegrationSubmissionData, securityData, Nothing)
    End Sub
    
    ''' <summary>
    ''' Caches the submission-update delegates on first use.
    ''' </summary>
    Public Overloads Sub UpdateIntegrationSubmissionAsync(ByVal DBIntegrationSubmissionData As DBIntegrationSubmission, ByVal securityData As SecurityClass, ByVal userState As Object)
        If (Me.onBeginUpdateIntegrationSubmissionDelegate Is Nothing) Then
            Me.onBeginUpdateIntegrationSubmissionDelegate = AddressOf Me.OnBeginUpdateIntegrationSubmission
        End If
        If (Me.onEndUpdateIntegrationSubmissionDelegate Is Nothing) Then
            Me.onEndUpdateIntegrationSubmissionDelegate = AddressOf Me.OnEndUpdateIntegrationSubmission
        End If
        If (Me.onUpdateIntegrationSubmissionCompletedDelegate Is Nothing) Then
            Me.onUpdateIntegrationSubmissionCompletedDelegate = AddressOf Me.OnUpdateIntegrationSubmissionCompleted
        End If
        ' Array {DBIntegrationSubmissionData, securityData}, read back by position in
        ' OnBeginUpdateIntegrationSubmission.
        MyBase.InvokeAsync(Me.onBeginUpdateIntegrationSubmissionDelegate, New Object() {DBIntegrationSubmissionData, securityData}, Me.onEndUpdateIntegrationSubmissionDelegate, Me.onUpdateIntegrationSubmissionCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking read of the company's integration submissions. It takes only securityData and
    ''' returns DBIntegrationSubmissionsResults or throws the fault.
    ''' </summary>
    Public Function GetCompanyIntegrationSubmissions(ByVal securityData As SecurityClass) As DBIntegrationSubmissionsResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.GetCompanyIntegrationSubmissions
        Return MyBase.Channel.GetCompanyIntegrationSubmissions(securityData)
    End Function
    
    ''' <summary>
    ''' Begin half of the submissions read, hidden from default IntelliSense. Pair it with
    ''' EndGetCompanyIntegrationSubmissions.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginGetCompanyIntegrationSubmissions(ByVal securityData As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginGetCompanyIntegrationSubmissions
        Return MyBase.Channel.BeginGetCompanyIntegrationSubmissions(securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Returns the DBIntegrationSubmissionsResults for the matching Begin call, blocking until it
    ''' finishes.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndGetCompanyIntegrationSubmissions(ByVal result As System.IAsyncResult) As DBIntegrationSubmissionsResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndGetCompanyIntegrationSubmissions
        Return MyBase.Channel.EndGetCompanyIntegrationSubmissions(result)
    End Function
    
    ''' <summary>
    ''' One-element array: securityData at index 0.
    ''' </summary>
    Private Function OnBeginGetCompanyIntegrationSubmissions(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim securityData As SecurityClass = CType(inValues(0),SecurityClass)
        Return Me.BeginGetCompanyIntegrationSubmissions(securityData, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the DBIntegrationSubmissionsResults at index 0, which becomes e.Results unless End
    ''' threw.
    ''' </summary>
    Private Function OnEndGetCompanyIntegrationSubmissions(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As DBIntegrationSubmissionsResults = Me.EndGetCompanyIntegrationSubmissions(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises GetCompanyIntegrationSubmissionsCompleted only when a handler is attached.
    ''' </summary>
    Private Sub OnGetCompanyIntegrationSubmissionsCompleted(ByVal state As Object)
        If (Not (Me.GetCompanyIntegrationSubmissionsCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent GetCompanyIntegrationSubmissionsCompleted(Me, New GetCompanyIntegrationSubmissionsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Event-based read of the company's submissions. The result arrives only through
    ''' GetCompanyIntegrationSubmissionsCompleted.
    ''' </summary>
    Public Overloads Sub GetCompanyIntegrationSubmissionsAsync(ByVal securityData As SecurityClass)
        ' Calls the two-argument overload with Nothing as userState, so e.UserState will be
        ' Nothing in the completed event.
        Me.GetCompanyIntegrationSubmissionsAsync(securityData, Nothing)
    End Sub
    
End Class
