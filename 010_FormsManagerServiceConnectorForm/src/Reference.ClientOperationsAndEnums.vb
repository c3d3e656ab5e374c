' Exposes the remote forms-manager service operations to the client in three calling styles, on
' top of the WCF ClientBase proxy. The first style is a blocking call that forwards straight to
' the channel. The second is a Begin/End pair that forwards to the channel's asynchronous methods.
' The third is an event-based XxxAsync method: it packs the arguments into an object array and
' hands them to InvokeAsync with three cached delegates, one to unpack and begin, one to end and
' wrap the result, and one to raise the completion event. Two data-contract enums at the end
' define values exchanged with the service by member name.
Option Strict On
Option Explicit On



Partial Public Class FormsManagerServiceClient
    Inherits System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService)
    Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService
    
    ''' <summary>
    ''' Each operation owns a trio of delegate fields (begin, end, completed). They stay Nothing
    ''' until the first XxxAsync call for that operation fills them, and later calls reuse the same
    ''' instances instead of allocating new delegates.
    ''' </summary>
    Private onBeginReSendEmailDelegate As BeginOperationDelegate
    
    Private onEndReSendEmailDelegate As EndOperationDelegate
    
    Private onReSendEmailCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginDeleteMetaItemTemplateDelegate As BeginOperationDelegate
    
    Private onEndDeleteMetaItemTemplateDelegate As EndOperationDelegate
    
    Private onDeleteMetaItemTemplateCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginCheckForMetaDataUpdatesDelegate As BeginOperationDelegate
    
    Private onEndCheckForMetaDataUpdatesDelegate As EndOperationDelegate
    
    Private onCheckForMetaDataUpdatesCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginListInstanceByInstantNameDelegate As BeginOperationDelegate
    
    Private onEndListInstanceByInstantNameDelegate As EndOperationDelegate
    
    Private onListInstanceByInstantNameCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Raised once per XxxAsync call when the operation finishes, fails or is cancelled. Handlers
    ''' get the wrapped result together with the error, the cancelled flag and the userState passed
    ''' to the call.
    ''' </summary>
    Public Event ReSendEmailCompleted As System.EventHandler(Of ReSendEmailCompletedEventArgs)
    
    Public Event DeleteMetaItemTemplateCompleted As System.EventHandler(Of DeleteMetaItemTemplateCompletedEventArgs)
    
    Public Event CheckForMetaDataUpdatesCompleted As System.EventHandler(Of CheckForMetaDataUpdatesCompletedEventArgs)
    
    Public Event ListInstanceByInstantNameCompleted As System.EventHandler(Of ListInstanceByInstantNameCompletedEventArgs)
    
    ''' <summary>
    ''' InvokeAsync carries results as an object array, so the single BaseResults value is placed at
    ''' index 0. The completed event args are built from that array. If EndReSendEmail throws, no
    ''' array is returned and the exception becomes the event's Error instead.
    ''' </summary>
    Private Function OnEndReSendEmail(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.BaseResults = Me.EndReSendEmail(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' ReSendEmailCompletedEvent is the backing field Visual Basic generates for the event, so the
    ''' check skips building args when nobody has subscribed. State is the
    ''' InvokeAsyncCompletedEventArgs that ClientBase produced from the end delegate's output or
    ''' exception.
    ''' </summary>
    Private Sub OnReSendEmailCompleted(ByVal state As Object)
        If (Not (Me.ReSendEmailCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent ReSendEmailCompleted(Me, New ReSendEmailCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Convenience overload with no user state. Casting Nothing to Object selects the four-argument
    ''' overload rather than recursing into this one.
    ''' </summary>
    Public Overloads Sub ReSendEmailAsync(ByVal filledFormID As Integer, ByVal instanceID As Integer, ByVal securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Me.ReSendEmailAsync(filledFormID, instanceID, securityDetails, CType(Nothing,Object))
    End Sub
    
    ''' <summary>
    ''' The argument order in the array, {filledFormID, instanceID, securityDetails}, must match the
    ''' indexes OnBeginReSendEmail reads. InvokeAsync starts the begin delegate, runs the end
    ''' delegate on completion, and posts the completed callback through the synchronization context
    ''' captured at the start. On a UI thread the event handlers therefore run on that thread.
    ''' </summary>
    Public Overloads Sub ReSendEmailAsync(ByVal filledFormID As Integer, ByVal instanceID As Integer, ByVal securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal userState As Object)
        If (Me.onBeginReSendEmailDelegate Is Nothing) Then
            Me.onBeginReSendEmailDelegate = AddressOf Me.OnBeginReSendEmail
        End If
        If (Me.onEndReSendEmailDelegate Is Nothing) Then
            Me.onEndReSendEmailDelegate = AddressOf Me.OnEndReSendEmail
        End If
        If (Me.onReSendEmailCompletedDelegate Is Nothing) Then
            Me.onReSendEmailCompletedDelegate = AddressOf Me.OnReSendEmailCompleted
        End If
        Me.InvokeAsync(Me.onBeginReSendEmailDelegate, New Object() {filledFormID, instanceID, securityDetails}, Me.onEndReSendEmailDelegate, Me.onReSendEmailCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Blocking call that waits for the service reply. Accessing Channel lets ClientBase create and
    ''' open the channel if needed. Service faults and communication failures surface here as
    ''' exceptions.
    ''' </summary>
    Public Function DeleteMetaItemTemplate(ByVal itemTemplateId As Integer, ByVal securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass) As FormsManagerServiceConnector.FormsManagerSvc.BaseResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.DeleteMetaItemTemplate
        Return MyBase.Channel.DeleteMetaItemTemplate(itemTemplateId, securityDetails)
    End Function
    
    ''' <summary>
    ''' Begin half of the asynchronous pattern. The returned IAsyncResult must later be passed to
    ''' EndDeleteMetaItemTemplate to obtain the result or the exception. The attribute only hides
    ''' the member from basic editor listings.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginDeleteMetaItemTemplate(ByVal itemTemplateId As Integer, ByVal securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginDeleteMetaItemTemplate
        Return MyBase.Channel.BeginDeleteMetaItemTemplate(itemTemplateId, securityDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' If the operation has not finished yet, this waits for it. An error raised during the call is
    ''' thrown from here, not from the Begin call.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndDeleteMetaItemTemplate(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.BaseResults Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndDeleteMetaItemTemplate
        Return MyBase.Channel.EndDeleteMetaItemTemplate(result)
    End Function
    
    ''' <summary>
    ''' Unpacks the array built by DeleteMetaItemTemplateAsync by position: slot 0 is the id and
    ''' slot 1 the security details. For example, DeleteMetaItemTemplateAsync(42, sec) builds {42,
    ''' sec}, and inValues(0) unboxes to 42. Option Strict requires these explicit CType
    ''' conversions, and a wrongly typed slot throws here.
    ''' </summary>
    Private Function OnBeginDeleteMetaItemTemplate(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim itemTemplateId As Integer = CType(inValues(0),Integer)
        Dim securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass = CType(inValues(1),FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Return Me.BeginDeleteMetaItemTemplate(itemTemplateId, securityDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the BaseResults value as a one-element array, so the completed event args find it at
    ''' index 0.
    ''' </summary>
    Private Function OnEndDeleteMetaItemTemplate(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.BaseResults = Me.EndDeleteMetaItemTemplate(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Runs via the posted callback after the end delegate finishes. It rebuilds the generic
    ''' ClientBase completion args into the operation-specific event args type without changing any
    ''' of their four values.
    ''' </summary>
    Private Sub OnDeleteMetaItemTemplateCompleted(ByVal state As Object)
        If (Not (Me.DeleteMetaItemTemplateCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent DeleteMetaItemTemplateCompleted(Me, New DeleteMetaItemTemplateCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Starts the call with a Nothing user state. Callers that start several deletes at once need
    ''' the other overload to tell the completions apart.
    ''' </summary>
    Public Overloads Sub DeleteMetaItemTemplateAsync(ByVal itemTemplateId As Integer, ByVal securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Me.DeleteMetaItemTemplateAsync(itemTemplateId, securityDetails, CType(Nothing,Object))
    End Sub
    
    ''' <summary>
    ''' The array order {itemTemplateId, securityDetails} is the contract with
    ''' OnBeginDeleteMetaItemTemplate. Changing one side without the other breaks the index-based
    ''' casts.
    ''' </summary>
    Public Overloads Sub DeleteMetaItemTemplateAsync(ByVal itemTemplateId As Integer, ByVal securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal userState As Object)
        If (Me.onBeginDeleteMetaItemTemplateDelegate Is Nothing) Then
            Me.onBeginDeleteMetaItemTemplateDelegate = AddressOf Me.OnBeginDeleteMetaItemTemplate
        End If
        If (Me.onEndDeleteMetaItemTemplateDelegate Is Nothing) Then
            Me.onEndDeleteMetaItemTemplateDelegate = AddressOf Me.OnEndDeleteMetaItemTemplate
        End If
        If (Me.onDeleteMetaItemTemplateCompletedDelegate Is Nothing) Then
            Me.onDeleteMetaItemTemplateCompletedDelegate = AddressOf Me.OnDeleteMetaItemTemplateCompleted
        End If
        Me.InvokeAsync(Me.onBeginDeleteMetaItemTemplateDelegate, New Object() {itemTemplateId, securityDetails}, Me.onEndDeleteMetaItemTemplateDelegate, Me.onDeleteMetaItemTemplateCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Sends the query and security details and blocks until the MetaDataUpdates reply arrives. It
    ''' returns whatever the channel deserializes, which may be Nothing if the service sends none.
    ''' </summary>
    Public Function CheckForMetaDataUpdates(ByVal metaDataUpdateQuery As FormsManagerServiceConnector.FormsManagerSvc.MetaDataUpdateQuery, ByVal securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass) As FormsManagerServiceConnector.FormsManagerSvc.MetaDataUpdates Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.CheckForMetaDataUpdates
        Return MyBase.Channel.CheckForMetaDataUpdates(metaDataUpdateQuery, securityDetails)
    End Function
    
    ''' <summary>
    ''' Starts the update check without blocking. The callback and asyncState are passed to the
    ''' channel unchanged, so the callback runs on whatever thread completes the channel operation.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginCheckForMetaDataUpdates(ByVal metaDataUpdateQuery As FormsManagerServiceConnector.FormsManagerSvc.MetaDataUpdateQuery, ByVal securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginCheckForMetaDataUpdates
        Return MyBase.Channel.BeginCheckForMetaDataUpdates(metaDataUpdateQuery, securityDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Completes a call started by BeginCheckForMetaDataUpdates and returns its MetaDataUpdates,
    ''' waiting if the reply has not arrived.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndCheckForMetaDataUpdates(ByVal result As System.IAsyncResult) As FormsManagerServiceConnector.FormsManagerSvc.MetaDataUpdates Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndCheckForMetaDataUpdates
        Return MyBase.Channel.EndCheckForMetaDataUpdates(result)
    End Function
    
    ''' <summary>
    ''' Slot 0 holds the MetaDataUpdateQuery and slot 1 the SecurityClass, matching the array built
    ''' in CheckForMetaDataUpdatesAsync. CType on a reference slot holding Nothing yields Nothing
    ''' rather than throwing.
    ''' </summary>
    Private Function OnBeginCheckForMetaDataUpdates(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim metaDataUpdateQuery As FormsManagerServiceConnector.FormsManagerSvc.MetaDataUpdateQuery = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.MetaDataUpdateQuery)
        Dim securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass = CType(inValues(1),FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Return Me.BeginCheckForMetaDataUpdates(metaDataUpdateQuery, securityDetails, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Wraps the reply as a one-element array so ClientBase can hand it to the completed event args
    ''' as their results.
    ''' </summary>
    Private Function OnEndCheckForMetaDataUpdates(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As FormsManagerServiceConnector.FormsManagerSvc.MetaDataUpdates = Me.EndCheckForMetaDataUpdates(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Same dispatch as the other completion handlers: it does nothing when the event has no
    ''' subscribers and otherwise copies results, error, cancelled flag and user state into the
    ''' typed args.
    ''' </summary>
    Private Sub OnCheckForMetaDataUpdatesCompleted(ByVal state As Object)
        If (Not (Me.CheckForMetaDataUpdatesCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent CheckForMetaDataUpdatesCompleted(Me, New CheckForMetaDataUpdatesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Starts the update check with no user state by delegating to the three-argument overload.
    ''' </summary>
    Public Overloads Sub CheckForMetaDataUpdatesAsync(ByVal metaDataUpdateQuery As FormsManagerServiceConnector.FormsManagerSvc.MetaDataUpdateQuery, ByVal securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass)
        Me.CheckForMetaDataUpdatesAsync(metaDataUpdateQuery, securityDetails, CType(Nothing,Object))
    End Sub
    
    ''' <summary>
    ''' Fills any missing delegate fields, then queues the call with the arguments in the order
    ''' {metaDataUpdateQuery, securityDetails}.
    ''' </summary>
    Public Overloads Sub CheckForMetaDataUpdatesAsync(ByVal metaDataUpdateQuery As FormsManagerServiceConnector.FormsManagerSvc.MetaDataUpdateQuery, ByVal securityDetails As FormsManagerServiceConnector.FormsManagerSvc.SecurityClass, ByVal userState As Object)
        If (Me.onBeginCheckForMetaDataUpdatesDelegate Is Nothing) Then
            Me.onBeginCheckForMetaDataUpdatesDelegate = AddressOf Me.OnBeginCheckForMetaDataUpdates
        End If
        If (Me.onEndCheckForMetaDataUpdatesDelegate Is Nothing) Then
            Me.onEndCheckForMetaDataUpdatesDelegate = AddressOf Me.OnEndCheckForMetaDataUpdates
        End If
        If (Me.onCheckForMetaDataUpdatesCompletedDelegate Is Nothing) Then
            Me.onCheckForMetaDataUpdatesCompletedDelegate = AddressOf Me.OnCheckForMetaDataUpdatesCompleted
        End If
        Me.InvokeAsync(Me.onBeginCheckForMetaDataUpdatesDelegate, New Object() {metaDataUpdateQuery, securityDetails}, Me.onEndCheckForMetaDataUpdatesDelegate, Me.onCheckForMetaDataUpdatesCompletedDelegate, userState)
    End Sub
    
    ''' <summary>
    ''' Unlike the other operations here, the second argument is a FormManagerClass, not a
    ''' SecurityClass. The reply is an ObservableCollection, so a binding UI can observe later
    ''' changes to the returned list.
    ''' </summary>
    Public Function ListInstanceByInstantName(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceDetails, ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass) As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.InstanceDetailsResult) Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.ListInstanceByInstantName
        Return MyBase.Channel.ListInstanceByInstantName(Details, Forms)
    End Function
    
    ''' <summary>
    ''' Begins the listing call on the channel, passing Details and Forms through unchanged together
    ''' with the caller's callback and state.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function BeginListInstanceByInstantName(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceDetails, ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.BeginListInstanceByInstantName
        Return MyBase.Channel.BeginListInstanceByInstantName(Details, Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Returns the collection for a call started by BeginListInstanceByInstantName and rethrows any
    ''' failure from that call.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function EndListInstanceByInstantName(ByVal result As System.IAsyncResult) As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.InstanceDetailsResult) Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService.EndListInstanceByInstantName
        Return MyBase.Channel.EndListInstanceByInstantName(result)
    End Function
    
    ''' <summary>
    ''' Reads Details from slot 0 and Forms from slot 1. This depends on
    ''' ListInstanceByInstantNameAsync building {Details, Forms} in that order.
    ''' </summary>
    Private Function OnBeginListInstanceByInstantName(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceDetails = CType(inValues(0),FormsManagerServiceConnector.FormsManagerSvc.InstanceDetails)
        Dim Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass = CType(inValues(1),FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Return Me.BeginListInstanceByInstantName(Details, Forms, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' The whole collection becomes element 0 of the result array; it is not spread into separate
    ''' elements.
    ''' </summary>
    Private Function OnEndListInstanceByInstantName(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.InstanceDetailsResult) = Me.EndListInstanceByInstantName(result)
        Return New Object() {retVal}
    End Function
    
    ''' <summary>
    ''' Raises ListInstanceByInstantNameCompleted only when a handler is attached. The state cast
    ''' assumes InvokeAsync supplied its own completion args type.
    ''' </summary>
    Private Sub OnListInstanceByInstantNameCompleted(ByVal state As Object)
        If (Not (Me.ListInstanceByInstantNameCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService).InvokeAsyncCompletedEventArgs)
            RaiseEvent ListInstanceByInstantNameCompleted(Me, New ListInstanceByInstantNameCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Overload for callers that do not need to correlate completions, so the user state is
    ''' Nothing.
    ''' </summary>
    Public Overloads Sub ListInstanceByInstantNameAsync(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceDetails, ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass)
        Me.ListInstanceByInstantNameAsync(Details, Forms, CType(Nothing,Object))
    End Sub
    
    ''' <summary>
    ''' Creates the three delegates on first use, then queues the listing. A cancellation or error
    ''' reaches handlers through the event args, not as an exception from this method.
    ''' </summary>
    Public Overloads Sub ListInstanceByInstantNameAsync(ByVal Details As FormsManagerServiceConnector.FormsManagerSvc.InstanceDetails, ByVal Forms As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, ByVal userState As Object)
        If (Me.onBeginListInstanceByInstantNameDelegate Is Nothing) Then
            Me.onBeginListInstanceByInstantNameDelegate = AddressOf Me.OnBeginListInstanceByInstantName
        End If
        If (Me.onEndListInstanceByInstantNameDelegate Is Nothing) Then
            Me.onEndListInstanceByInstantNameDelegate = AddressOf Me.OnEndListInstanceByInstantName
        End If
        If (Me.onListInstanceByInstantNameCompletedDelegate Is Nothing) Then
            Me.onListInstanceByInstantNameCompletedDelegate = AddressOf Me.OnListInstanceByInstantNameCompleted
        End If
        Me.InvokeAsync(Me.onBeginListInstanceByInstantNameDelegate, New Object() {Details, Forms}, Me.onEndListInstanceByInstantNameDelegate, Me.onListInstanceByInstantNameCompletedDelegate, userState)
    End Sub
End Class

''' <summary>
''' The data-contract Name and Namespace identify this enum on the wire. EnumMember without a Value
''' serializes each member by its name, so renaming a member changes what is sent even if its number
''' stays the same.
''' </summary>
<System.Runtime.Serialization.DataContractAttribute(Name:="ColumnTypes", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
Public Enum ColumnTypes
    
    ''' <summary>
    ''' With the value 0, varChar is what an unset ColumnTypes field holds by default.
    ''' </summary>
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    varChar = 0
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    numeric = 1
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    bit = 2
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    datetime = 3
End Enum

''' <summary>
''' Every member carries EnumMember without a Value, so the exact spellings, including the
''' upper-case DELETEINSTANCE and SAVEINSTANCE, are what gets exchanged. Those spellings must be
''' kept as written for values to deserialize.
''' </summary>
<System.Runtime.Serialization.DataContractAttribute(Name:="FormMethodForm", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
Public Enum FormMethodForm
    
    ''' <summary>
    ''' Zero makes None the default for any FormMethodForm field that was never assigned.
    ''' </summary>
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    None = 0
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Insert = 1
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Update = 2
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Deactivate = 3
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Activate = 4
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    ViewData = 5
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Form = 6
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    ChangeInstance = 7
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    DELETEINSTANCE = 8
    
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    SAVEINSTANCE = 9
    
    ''' <summary>
    ''' Save is the highest value, 10. Any new member needs its own EnumMember attribute to be
    ''' serialized.
    ''' </summary>
    <System.Runtime.Serialization.EnumMemberAttribute()>  _
    Save = 10
End Enum
