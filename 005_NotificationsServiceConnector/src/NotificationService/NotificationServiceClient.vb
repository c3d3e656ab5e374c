' Wraps a remote notification service behind the INotificationService contract and exposes each of
' its seven operations in three ways: a blocking call, a Begin/End pair, and an event-based Async
' call. The blocking and Begin/End members forward straight to the base class channel. The
' event-based path threads through four members per operation. The public Async method caches
' three delegates in this instance's fields and hands them to ClientBase.InvokeAsync. InvokeAsync
' calls the private OnBegin method, which unpacks the argument array into typed values, then the
' private OnEnd method, which wraps the typed result in a one-element array. Finally the private
' On…Completed method turns the base class completion arguments into the operation's own Completed
' event.
Imports System.ComponentModel
Imports System.ServiceModel

Namespace NotificationService
    
    ''' <summary>
    ''' Because the class both inherits ClientBase over the contract and implements the contract, an
    ''' instance can be passed anywhere an INotificationService is expected. DebuggerStepThrough
    ''' makes the debugger step over this class's members instead of into them.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class NotificationServiceClient
        Inherits System.ServiceModel.ClientBase(Of NotificationsServiceConnector.NotificationService.INotificationService)
        Implements NotificationsServiceConnector.NotificationService.INotificationService
        
        ''' <summary>
        ''' Each operation owns a trio of delegate fields: begin, end and completion. They stay
        ''' Nothing until the first Async call for that operation. After that they are reused, so
        ''' later calls pass the same delegate instances to InvokeAsync.
        ''' </summary>
        Private onBeginNotificationTemplatesMethodsDelegate As BeginOperationDelegate
        
        ''' <summary>
        ''' Target of this field turns the IAsyncResult from the channel into the object array that
        ''' InvokeAsync reports as Results.
        ''' </summary>
        Private onEndNotificationTemplatesMethodsDelegate As EndOperationDelegate
        
        ''' <summary>
        ''' SendOrPostCallback is the shape InvokeAsync uses to post the completion back, carrying
        ''' an InvokeAsyncCompletedEventArgs as its state.
        ''' </summary>
        Private onNotificationTemplatesMethodsCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginAssignNotificationsDelegate As BeginOperationDelegate
        
        Private onEndAssignNotificationsDelegate As EndOperationDelegate
        
        Private onAssignNotificationsCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginGetUserNotificationsDelegate As BeginOperationDelegate
        
        Private onEndGetUserNotificationsDelegate As EndOperationDelegate
        
        Private onGetUserNotificationsCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginUpdateUserNotificationFunctionDelegate As BeginOperationDelegate
        
        Private onEndUpdateUserNotificationFunctionDelegate As EndOperationDelegate
        
        Private onUpdateUserNotificationFunctionCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginGetNotificationSentListDelegate As BeginOperationDelegate
        
        Private onEndGetNotificationSentListDelegate As EndOperationDelegate
        
        Private onGetNotificationSentListCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginGetNotificationUserListDelegate As BeginOperationDelegate
        
        Private onEndGetNotificationUserListDelegate As EndOperationDelegate
        
        Private onGetNotificationUserListCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Same trio pattern as the other operations, although the begin target for this operation
        ''' receives no input values.
        ''' </summary>
        Private onBeginServiceActivationDelegate As BeginOperationDelegate
        
        Private onEndServiceActivationDelegate As EndOperationDelegate
        
        Private onServiceActivationCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Takes binding and address from the application's endpoint configuration for this
        ''' contract.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects a named endpoint element from configuration when more than one is configured for
        ''' the contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Uses the named endpoint's binding but overrides its address with the given string.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string overload, but the override address is already an EndpointAddress,
        ''' which can carry identity and headers as well as the URI.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration at all: the caller supplies both the binding and the address in
        ''' code.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Each Completed event is raised only through the matching On…Completed method, after
        ''' InvokeAsync finishes the call. Handlers read the outcome, error, cancel flag and user
        ''' state from the event arguments.
        ''' </summary>
        Public Event NotificationTemplatesMethodsCompleted As System.EventHandler(Of NotificationTemplatesMethodsCompletedEventArgs)
        
        Public Event AssignNotificationsCompleted As System.EventHandler(Of AssignNotificationsCompletedEventArgs)
        
        Public Event GetUserNotificationsCompleted As System.EventHandler(Of GetUserNotificationsCompletedEventArgs)
        
        Public Event UpdateUserNotificationFunctionCompleted As System.EventHandler(Of UpdateUserNotificationFunctionCompletedEventArgs)
        
        Public Event GetNotificationSentListCompleted As System.EventHandler(Of GetNotificationSentListCompletedEventArgs)
        
        Public Event GetNotificationUserListCompleted As System.EventHandler(Of GetNotificationUserListCompletedEventArgs)
        
        ''' <summary>
        ''' ServiceActivation has no inputs, so only the user state tells its concurrent calls
        ''' apart.
        ''' </summary>
        Public Event ServiceActivationCompleted As System.EventHandler(Of ServiceActivationCompletedEventArgs)
        
        ''' <summary>
        ''' Blocks until the service replies. Any exception from the channel reaches the caller
        ''' directly, which differs from the Async path where errors arrive in the event arguments.
        ''' </summary>
        Public Function NotificationTemplatesMethods(ByVal NotificationTemplateDetails As NotificationTemplateRequest, ByVal Security As SecurityClass) As NotificationResult Implements INotificationService.NotificationTemplatesMethods
            Return MyBase.Channel.NotificationTemplatesMethods(NotificationTemplateDetails, Security)
        End Function
        
        ''' <summary>
        ''' EditorBrowsable Advanced hides the Begin/End pair from default IntelliSense listings.
        ''' The pair starts the call and returns at once; the callback fires when the reply is
        ''' ready.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginNotificationTemplatesMethods(ByVal NotificationTemplateDetails As NotificationTemplateRequest, ByVal Security As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements INotificationService.BeginNotificationTemplatesMethods
            Return MyBase.Channel.BeginNotificationTemplatesMethods(NotificationTemplateDetails, Security, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Must receive the IAsyncResult returned by the matching Begin call. It blocks if the
        ''' reply has not arrived yet and rethrows any error from the call.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndNotificationTemplatesMethods(ByVal result As System.IAsyncResult) As NotificationResult Implements INotificationService.EndNotificationTemplatesMethods
            Return MyBase.Channel.EndNotificationTemplatesMethods(result)
        End Function
        
        ''' <summary>
        ''' Unpacks the array built in NotificationTemplatesMethodsAsync by position. Index 0 is the
        ''' request and index 1 the security object, so the order here and the packing order must
        ''' stay in step. CType fails if either slot holds a different type.
        ''' </summary>
        Private Function OnBeginNotificationTemplatesMethods(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim NotificationTemplateDetails As NotificationTemplateRequest = CType(inValues(0),NotificationTemplateRequest)
            Dim Security As SecurityClass = CType(inValues(1),SecurityClass)
            Return Me.BeginNotificationTemplatesMethods(NotificationTemplateDetails, Security, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' InvokeAsync expects an object array; the single typed result becomes element 0 of
        ''' e.Results in the completion handler.
        ''' </summary>
        Private Function OnEndNotificationTemplatesMethods(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As NotificationResult = Me.EndNotificationTemplatesMethods(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Runs when InvokeAsync posts the completion, on the synchronization context captured when
        ''' the Async call started (for example a UI thread).
        ''' </summary>
        Private Sub OnNotificationTemplatesMethodsCompleted(ByVal state As Object)
            ' NotificationTemplatesMethodsCompletedEvent is the hidden backing field VB creates
            ' for the event. When no handler is attached it is Nothing, and the cast and the new
            ' event arguments are skipped.
            If (Not (Me.NotificationTemplatesMethodsCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of INotificationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of INotificationService).InvokeAsyncCompletedEventArgs)
                ' Passes Results, Error, Cancelled and UserState through unchanged; if the call
                ' failed, Error is set and Results carries no reply.
                RaiseEvent NotificationTemplatesMethodsCompleted(Me, New NotificationTemplatesMethodsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as user state, so handlers cannot tell
        ''' overlapping calls of this operation apart by state.
        ''' </summary>
        Public Sub NotificationTemplatesMethodsAsync(ByVal NotificationTemplateDetails As NotificationTemplateRequest, ByVal Security As SecurityClass)
            Me.NotificationTemplatesMethodsAsync(NotificationTemplateDetails, Security, Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns before the service replies; the outcome arrives only through
        ''' NotificationTemplatesMethodsCompleted, so attach a handler before calling.
        ''' </summary>
        Public Sub NotificationTemplatesMethodsAsync(ByVal NotificationTemplateDetails As NotificationTemplateRequest, ByVal Security As SecurityClass, ByVal userState As Object)
            ' Lazy creation: the first call fills each of the three fields and later calls skip
            ' these branches.
            If (Me.onBeginNotificationTemplatesMethodsDelegate Is Nothing) Then
                Me.onBeginNotificationTemplatesMethodsDelegate = AddressOf Me.OnBeginNotificationTemplatesMethods
            End If
            If (Me.onEndNotificationTemplatesMethodsDelegate Is Nothing) Then
                Me.onEndNotificationTemplatesMethodsDelegate = AddressOf Me.OnEndNotificationTemplatesMethods
            End If
            If (Me.onNotificationTemplatesMethodsCompletedDelegate Is Nothing) Then
                Me.onNotificationTemplatesMethodsCompletedDelegate = AddressOf Me.OnNotificationTemplatesMethodsCompleted
            End If
            ' The two arguments go in as an object array in the exact order
            ' OnBeginNotificationTemplatesMethods reads them back. userState travels untouched to
            ' e.UserState.
            MyBase.InvokeAsync(Me.onBeginNotificationTemplatesMethodsDelegate, New Object() {NotificationTemplateDetails, Security}, Me.onEndNotificationTemplatesMethodsDelegate, Me.onNotificationTemplatesMethodsCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Blocking call: the request and security object are sent as is, and the service's
        ''' AssignNotificationsResult is returned.
        ''' </summary>
        Public Function AssignNotifications(ByVal Details As AssignNotificationsRequest, ByVal Security As SecurityClass) As AssignNotificationsResult Implements INotificationService.AssignNotifications
            Return MyBase.Channel.AssignNotifications(Details, Security)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginAssignNotifications(ByVal Details As AssignNotificationsRequest, ByVal Security As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements INotificationService.BeginAssignNotifications
            Return MyBase.Channel.BeginAssignNotifications(Details, Security, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndAssignNotifications(ByVal result As System.IAsyncResult) As AssignNotificationsResult Implements INotificationService.EndAssignNotifications
            Return MyBase.Channel.EndAssignNotifications(result)
        End Function
        
        ''' <summary>
        ''' Reads Details from index 0 and Security from index 1, matching the array built in
        ''' AssignNotificationsAsync.
        ''' </summary>
        Private Function OnBeginAssignNotifications(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim Details As AssignNotificationsRequest = CType(inValues(0),AssignNotificationsRequest)
            Dim Security As SecurityClass = CType(inValues(1),SecurityClass)
            Return Me.BeginAssignNotifications(Details, Security, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the result so it becomes element 0 of Results in the completion arguments.
        ''' </summary>
        Private Function OnEndAssignNotifications(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As AssignNotificationsResult = Me.EndAssignNotifications(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Builds the event arguments only when a handler is attached, checked through the event's
        ''' backing field.
        ''' </summary>
        Private Sub OnAssignNotificationsCompleted(ByVal state As Object)
            If (Not (Me.AssignNotificationsCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of INotificationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of INotificationService).InvokeAsyncCompletedEventArgs)
                RaiseEvent AssignNotificationsCompleted(Me, New AssignNotificationsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Sub AssignNotificationsAsync(ByVal Details As AssignNotificationsRequest, ByVal Security As SecurityClass)
            Me.AssignNotificationsAsync(Details, Security, Nothing)
        End Sub
        
        ''' <summary>
        ''' Result and any error arrive through AssignNotificationsCompleted, not as a return value
        ''' or thrown exception.
        ''' </summary>
        Public Sub AssignNotificationsAsync(ByVal Details As AssignNotificationsRequest, ByVal Security As SecurityClass, ByVal userState As Object)
            If (Me.onBeginAssignNotificationsDelegate Is Nothing) Then
                Me.onBeginAssignNotificationsDelegate = AddressOf Me.OnBeginAssignNotifications
            End If
            If (Me.onEndAssignNotificationsDelegate Is Nothing) Then
                Me.onEndAssignNotificationsDelegate = AddressOf Me.OnEndAssignNotifications
            End If
            If (Me.onAssignNotificationsCompletedDelegate Is Nothing) Then
                Me.onAssignNotificationsCompletedDelegate = AddressOf Me.OnAssignNotificationsCompleted
            End If
            ' Order in the array, Details then Security, is the order OnBeginAssignNotifications
            ' relies on.
            MyBase.InvokeAsync(Me.onBeginAssignNotificationsDelegate, New Object() {Details, Security}, Me.onEndAssignNotificationsDelegate, Me.onAssignNotificationsCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' The user is identified by an Integer, which travels as a plain value here but is boxed
        ''' on the Async path.
        ''' </summary>
        Public Function GetUserNotifications(ByVal UserID As Integer, ByVal Security As SecurityClass) As UserAssignedNotificationListResult Implements INotificationService.GetUserNotifications
            Return MyBase.Channel.GetUserNotifications(UserID, Security)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginGetUserNotifications(ByVal UserID As Integer, ByVal Security As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements INotificationService.BeginGetUserNotifications
            Return MyBase.Channel.BeginGetUserNotifications(UserID, Security, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndGetUserNotifications(ByVal result As System.IAsyncResult) As UserAssignedNotificationListResult Implements INotificationService.EndGetUserNotifications
            Return MyBase.Channel.EndGetUserNotifications(result)
        End Function
        
        ''' <summary>
        ''' Example: GetUserNotificationsAsync(42, sec) packs {42, sec}. Here inValues(0) unboxes
        ''' back to 42 and inValues(1) casts back to sec before BeginGetUserNotifications runs.
        ''' </summary>
        Private Function OnBeginGetUserNotifications(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim UserID As Integer = CType(inValues(0),Integer)
            Dim Security As SecurityClass = CType(inValues(1),SecurityClass)
            Return Me.BeginGetUserNotifications(UserID, Security, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' UserAssignedNotificationListResult ends up as element 0 of the completion Results.
        ''' </summary>
        Private Function OnEndGetUserNotifications(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As UserAssignedNotificationListResult = Me.EndGetUserNotifications(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Skips building event arguments when no handler is listening.
        ''' </summary>
        Private Sub OnGetUserNotificationsCompleted(ByVal state As Object)
            If (Not (Me.GetUserNotificationsCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of INotificationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of INotificationService).InvokeAsyncCompletedEventArgs)
                RaiseEvent GetUserNotificationsCompleted(Me, New GetUserNotificationsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Sub GetUserNotificationsAsync(ByVal UserID As Integer, ByVal Security As SecurityClass)
            Me.GetUserNotificationsAsync(UserID, Security, Nothing)
        End Sub
        
        ''' <summary>
        ''' Delegates are cached on the first call, so repeated calls allocate only the argument
        ''' array.
        ''' </summary>
        Public Sub GetUserNotificationsAsync(ByVal UserID As Integer, ByVal Security As SecurityClass, ByVal userState As Object)
            If (Me.onBeginGetUserNotificationsDelegate Is Nothing) Then
                Me.onBeginGetUserNotificationsDelegate = AddressOf Me.OnBeginGetUserNotifications
            End If
            If (Me.onEndGetUserNotificationsDelegate Is Nothing) Then
                Me.onEndGetUserNotificationsDelegate = AddressOf Me.OnEndGetUserNotifications
            End If
            If (Me.onGetUserNotificationsCompletedDelegate Is Nothing) Then
                Me.onGetUserNotificationsCompletedDelegate = AddressOf Me.OnGetUserNotificationsCompleted
            End If
            ' UserID is boxed as it goes into the Object array and is unboxed in
            ' OnBeginGetUserNotifications.
            MyBase.InvokeAsync(Me.onBeginGetUserNotificationsDelegate, New Object() {UserID, Security}, Me.onEndGetUserNotificationsDelegate, Me.onGetUserNotificationsCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Returns the same result type as AssignNotifications, so callers can inspect both
        ''' outcomes the same way.
        ''' </summary>
        Public Function UpdateUserNotificationFunction(ByVal Details As UpdateNotificationClass, ByVal Security As SecurityClass) As AssignNotificationsResult Implements INotificationService.UpdateUserNotificationFunction
            Return MyBase.Channel.UpdateUserNotificationFunction(Details, Security)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginUpdateUserNotificationFunction(ByVal Details As UpdateNotificationClass, ByVal Security As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements INotificationService.BeginUpdateUserNotificationFunction
            Return MyBase.Channel.BeginUpdateUserNotificationFunction(Details, Security, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndUpdateUserNotificationFunction(ByVal result As System.IAsyncResult) As AssignNotificationsResult Implements INotificationService.EndUpdateUserNotificationFunction
            Return MyBase.Channel.EndUpdateUserNotificationFunction(result)
        End Function
        
        ''' <summary>
        ''' Index 0 holds the UpdateNotificationClass details and index 1 the security object,
        ''' matching the packing in UpdateUserNotificationFunctionAsync.
        ''' </summary>
        Private Function OnBeginUpdateUserNotificationFunction(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim Details As UpdateNotificationClass = CType(inValues(0),UpdateNotificationClass)
            Dim Security As SecurityClass = CType(inValues(1),SecurityClass)
            Return Me.BeginUpdateUserNotificationFunction(Details, Security, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the AssignNotificationsResult as the single Results element.
        ''' </summary>
        Private Function OnEndUpdateUserNotificationFunction(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As AssignNotificationsResult = Me.EndUpdateUserNotificationFunction(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Does nothing when no handler is attached to UpdateUserNotificationFunctionCompleted.
        ''' </summary>
        Private Sub OnUpdateUserNotificationFunctionCompleted(ByVal state As Object)
            If (Not (Me.UpdateUserNotificationFunctionCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of INotificationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of INotificationService).InvokeAsyncCompletedEventArgs)
                RaiseEvent UpdateUserNotificationFunctionCompleted(Me, New UpdateUserNotificationFunctionCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Sub UpdateUserNotificationFunctionAsync(ByVal Details As UpdateNotificationClass, ByVal Security As SecurityClass)
            Me.UpdateUserNotificationFunctionAsync(Details, Security, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy delegate setup as the other operations, keyed to this operation's own three
        ''' fields.
        ''' </summary>
        Public Sub UpdateUserNotificationFunctionAsync(ByVal Details As UpdateNotificationClass, ByVal Security As SecurityClass, ByVal userState As Object)
            If (Me.onBeginUpdateUserNotificationFunctionDelegate Is Nothing) Then
                Me.onBeginUpdateUserNotificationFunctionDelegate = AddressOf Me.OnBeginUpdateUserNotificationFunction
            End If
            If (Me.onEndUpdateUserNotificationFunctionDelegate Is Nothing) Then
                Me.onEndUpdateUserNotificationFunctionDelegate = AddressOf Me.OnEndUpdateUserNotificationFunction
            End If
            If (Me.onUpdateUserNotificationFunctionCompletedDelegate Is Nothing) Then
                Me.onUpdateUserNotificationFunctionCompletedDelegate = AddressOf Me.OnUpdateUserNotificationFunctionCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginUpdateUserNotificationFunctionDelegate, New Object() {Details, Security}, Me.onEndUpdateUserNotificationFunctionDelegate, Me.onUpdateUserNotificationFunctionCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Takes a company ID rather than a user ID but returns the same
        ''' UserAssignedNotificationListResult type as GetUserNotifications.
        ''' </summary>
        Public Function GetNotificationSentList(ByVal companyID As Integer, ByVal Security As SecurityClass) As UserAssignedNotificationListResult Implements INotificationService.GetNotificationSentList
            Return MyBase.Channel.GetNotificationSentList(companyID, Security)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginGetNotificationSentList(ByVal companyID As Integer, ByVal Security As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements INotificationService.BeginGetNotificationSentList
            Return MyBase.Channel.BeginGetNotificationSentList(companyID, Security, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndGetNotificationSentList(ByVal result As System.IAsyncResult) As UserAssignedNotificationListResult Implements INotificationService.EndGetNotificationSentList
            Return MyBase.Channel.EndGetNotificationSentList(result)
        End Function
        
        ''' <summary>
        ''' companyID was boxed into slot 0 by GetNotificationSentListAsync and is unboxed here;
        ''' slot 1 is the security object.
        ''' </summary>
        Private Function OnBeginGetNotificationSentList(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim companyID As Integer = CType(inValues(0),Integer)
            Dim Security As SecurityClass = CType(inValues(1),SecurityClass)
            Return Me.BeginGetNotificationSentList(companyID, Security, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' One-element array, so the result is Results(0) in the completion arguments.
        ''' </summary>
        Private Function OnEndGetNotificationSentList(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As UserAssignedNotificationListResult = Me.EndGetNotificationSentList(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises GetNotificationSentListCompleted only if something is subscribed.
        ''' </summary>
        Private Sub OnGetNotificationSentListCompleted(ByVal state As Object)
            If (Not (Me.GetNotificationSentListCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of INotificationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of INotificationService).InvokeAsyncCompletedEventArgs)
                RaiseEvent GetNotificationSentListCompleted(Me, New GetNotificationSentListCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Sub GetNotificationSentListAsync(ByVal companyID As Integer, ByVal Security As SecurityClass)
            Me.GetNotificationSentListAsync(companyID, Security, Nothing)
        End Sub
        
        ''' <summary>
        ''' Without a handler on GetNotificationSentListCompleted, the call still goes out but its
        ''' result is dropped.
        ''' </summary>
        Public Sub GetNotificationSentListAsync(ByVal companyID As Integer, ByVal Security As SecurityClass, ByVal userState As Object)
            If (Me.onBeginGetNotificationSentListDelegate Is Nothing) Then
                Me.onBeginGetNotificationSentListDelegate = AddressOf Me.OnBeginGetNotificationSentList
            End If
            If (Me.onEndGetNotificationSentListDelegate Is Nothing) Then
                Me.onEndGetNotificationSentListDelegate = AddressOf Me.OnEndGetNotificationSentList
            End If
            If (Me.onGetNotificationSentListCompletedDelegate Is Nothing) Then
                Me.onGetNotificationSentListCompletedDelegate = AddressOf Me.OnGetNotificationSentListCompleted
            End If
            ' Argument order companyID, Security must match the reads in
            ' OnBeginGetNotificationSentList.
            MyBase.InvokeAsync(Me.onBeginGetNotificationSentListDelegate, New Object() {companyID, Security}, Me.onEndGetNotificationSentListDelegate, Me.onGetNotificationSentListCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Looks up by notification ID and returns a NotificationUsersResult, the only operation
        ''' here with that result type.
        ''' </summary>
        Public Function GetNotificationUserList(ByVal NotificationID As Integer, ByVal Security As SecurityClass) As NotificationUsersResult Implements INotificationService.GetNotificationUserList
            Return MyBase.Channel.GetNotificationUserList(NotificationID, Security)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginGetNotificationUserList(ByVal NotificationID As Integer, ByVal Security As SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements INotificationService.BeginGetNotificationUserList
            Return MyBase.Channel.BeginGetNotificationUserList(NotificationID, Security, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndGetNotificationUserList(ByVal result As System.IAsyncResult) As NotificationUsersResult Implements INotificationService.EndGetNotificationUserList
            Return MyBase.Channel.EndGetNotificationUserList(result)
        End Function
        
        ''' <summary>
        ''' Slot 0 is the boxed NotificationID and slot 1 the security object, as packed by
        ''' GetNotificationUserListAsync.
        ''' </summary>
        Private Function OnBeginGetNotificationUserList(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim NotificationID As Integer = CType(inValues(0),Integer)
            Dim Security As SecurityClass = CType(inValues(1),SecurityClass)
            Return Me.BeginGetNotificationUserList(NotificationID, Security, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The NotificationUsersResult becomes Results(0) for the completion handler.
        ''' </summary>
        Private Function OnEndGetNotificationUserList(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As NotificationUsersResult = Me.EndGetNotificationUserList(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Event arguments are built only when a handler exists.
        ''' </summary>
        Private Sub OnGetNotificationUserListCompleted(ByVal state As Object)
            If (Not (Me.GetNotificationUserListCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of INotificationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of INotificationService).InvokeAsyncCompletedEventArgs)
                RaiseEvent GetNotificationUserListCompleted(Me, New GetNotificationUserListCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Sub GetNotificationUserListAsync(ByVal NotificationID As Integer, ByVal Security As SecurityClass)
            Me.GetNotificationUserListAsync(NotificationID, Security, Nothing)
        End Sub
        
        ''' <summary>
        ''' The outcome comes back only through GetNotificationUserListCompleted, with userState
        ''' echoed in its arguments.
        ''' </summary>
        Public Sub GetNotificationUserListAsync(ByVal NotificationID As Integer, ByVal Security As SecurityClass, ByVal userState As Object)
            If (Me.onBeginGetNotificationUserListDelegate Is Nothing) Then
                Me.onBeginGetNotificationUserListDelegate = AddressOf Me.OnBeginGetNotificationUserList
            End If
            If (Me.onEndGetNotificationUserListDelegate Is Nothing) Then
                Me.onEndGetNotificationUserListDelegate = AddressOf Me.OnEndGetNotificationUserList
            End If
            If (Me.onGetNotificationUserListCompletedDelegate Is Nothing) Then
                Me.onGetNotificationUserListCompletedDelegate = AddressOf Me.OnGetNotificationUserListCompleted
            End If
            ' The array order NotificationID, Security is the contract with
            ' OnBeginGetNotificationUserList.
            MyBase.InvokeAsync(Me.onBeginGetNotificationUserListDelegate, New Object() {NotificationID, Security}, Me.onEndGetNotificationUserListDelegate, Me.onGetNotificationUserListCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Takes no request or security object; returns the Boolean from the service unchanged.
        ''' </summary>
        Public Function ServiceActivation() As Boolean Implements INotificationService.ServiceActivation
            Return MyBase.Channel.ServiceActivation()
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginServiceActivation(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements INotificationService.BeginServiceActivation
            Return MyBase.Channel.BeginServiceActivation(callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndServiceActivation(ByVal result As System.IAsyncResult) As Boolean Implements INotificationService.EndServiceActivation
            Return MyBase.Channel.EndServiceActivation(result)
        End Function
        
        ''' <summary>
        ''' inValues is Nothing for this operation, as ServiceActivationAsync passes no argument
        ''' array, so it is not read.
        ''' </summary>
        Private Function OnBeginServiceActivation(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginServiceActivation(callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The Boolean is boxed into the single array slot; a False reply still arrives as
        ''' Results(0), distinct from a failed call where Error is set.
        ''' </summary>
        Private Function OnEndServiceActivation(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As Boolean = Me.EndServiceActivation(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises ServiceActivationCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnServiceActivationCompleted(ByVal state As Object)
            If (Not (Me.ServiceActivationCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of INotificationService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of INotificationService).InvokeAsyncCompletedEventArgs)
                RaiseEvent ServiceActivationCompleted(Me, New ServiceActivationCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Passes Nothing as user state.
        ''' </summary>
        Public Sub ServiceActivationAsync()
            Me.ServiceActivationAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Follows the same cached-delegate pattern as the other six Async methods.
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
            ' Nothing stands in for the argument array because the operation has no inputs;
            ' OnBeginServiceActivation ignores it.
            MyBase.InvokeAsync(Me.onBeginServiceActivationDelegate, Nothing, Me.onEndServiceActivationDelegate, Me.onServiceActivationCompletedDelegate, userState)
        End Sub
    End Class
End Namespace
