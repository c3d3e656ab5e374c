' Defines a per-user notification record exchanged with the notification service, plus the
' completion-argument classes returned when asynchronous service calls finish. NotificationUsers
' keeps its state in private fields that the data contract serializer reads and writes through the
' DataMember properties. Each DataMember setter stores a value only when it differs from the
' current one and then raises PropertyChanged, so listeners hear only about real changes. Each
' CompletedEventArgs class keeps the raw results array together with the error, cancellation flag
' and user state; reading Result first rethrows any stored failure, then casts the first array
' element to that operation's return type.
Option Strict On
Option Explicit On


Namespace NotificationService
    
    ''' <summary>
    ''' The serializer matches incoming and outgoing XML against this contract name and namespace,
    ''' so changing either one stops the members from mapping to the service's messages.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="NotificationUsers", [Namespace]:="http://schemas.datacontract.org/2004/07/Notification"),  _
     System.SerializableAttribute()>  _
    Public Class NotificationUsers
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized keeps the extension data out of binary serialization under the
        ''' Serializable attribute, so unknown members survive only through the data contract path.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' OptionalField lets binary deserialization accept a stream that lacks this field, which
        ''' then keeps its default value; for this Boolean that is False.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DeliveredField As Boolean

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FirstNameField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LastNameField As String

        ''' <summary>
        ''' The meaning of each integer value is not defined in this class; any mapping to named
        ''' kinds must come from the callers.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NotificationTypeField As Integer

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RespondedField As Boolean

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResponseField As String

        ''' <summary>
        ''' Date is a value type, so a record with no response time reads as Date.MinValue rather
        ''' than Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResponseDateTimeField As Date

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserIDField As Integer

        ''' <summary>
        ''' Holds members from a received message that have no matching property here, so they are
        ''' written back out if the same object is sent to the service again.
        ''' </summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set(value As System.Runtime.Serialization.ExtensionDataObject)
                Me.extensionDataField = value
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Delivered() As Boolean
            Get
                Return Me.DeliveredField
            End Get
            Set
                ' Value types are compared with Equals, so assigning the current value again
                ' leaves the field alone and raises no event; for example, setting True when the
                ' field is already True does nothing.
                If (Me.DeliveredField.Equals(value) <> True) Then
                    Me.DeliveredField = value
                    Me.RaisePropertyChanged("Delivered")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FirstName() As String
            Get
                Return Me.FirstNameField
            End Get
            Set
                ' Strings are compared by reference, not by content, so assigning an equal string
                ' held in a separate instance still raises PropertyChanged. Assigning the same
                ' instance, or Nothing over Nothing, raises nothing.
                If (Object.ReferenceEquals(Me.FirstNameField, value) <> True) Then
                    Me.FirstNameField = value
                    Me.RaisePropertyChanged("FirstName")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LastName() As String
            Get
                Return Me.LastNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.LastNameField, value) <> True) Then
                    Me.LastNameField = value
                    Me.RaisePropertyChanged("LastName")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NotificationType() As Integer
            Get
                Return Me.NotificationTypeField
            End Get
            Set
                If (Me.NotificationTypeField.Equals(value) <> True) Then
                    Me.NotificationTypeField = value
                    Me.RaisePropertyChanged("NotificationType")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Responded() As Boolean
            Get
                Return Me.RespondedField
            End Get
            Set
                If (Me.RespondedField.Equals(value) <> True) Then
                    Me.RespondedField = value
                    Me.RaisePropertyChanged("Responded")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Response() As String
            Get
                Return Me.ResponseField
            End Get
            Set
                ' As with the name properties, a reference comparison decides whether to notify;
                ' an equal but distinct Response string counts as a change.
                If (Object.ReferenceEquals(Me.ResponseField, value) <> True) Then
                    Me.ResponseField = value
                    Me.RaisePropertyChanged("Response")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ResponseDateTime() As Date
            Get
                Return Me.ResponseDateTimeField
            End Get
            Set
                ' Date.Equals compares tick values and ignores Kind, so a value with the same
                ' ticks but a different Kind is treated as unchanged and is not stored.
                If (Me.ResponseDateTimeField.Equals(value) <> True) Then
                    Me.ResponseDateTimeField = value
                    Me.RaisePropertyChanged("ResponseDateTime")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UserID() As Integer
            Get
                Return Me.UserIDField
            End Get
            Set
                If (Me.UserIDField.Equals(value) <> True) Then
                    Me.UserIDField = value
                    Me.RaisePropertyChanged("UserID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Only the DataMember setters raise this event, once for each value that actually changes;
        ''' setting ExtensionData raises nothing.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The handler is copied to a local before the test, so a handler removed on another
            ' thread between the check and the call cannot cause a null invocation.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If

        End Sub

    End Class

    ''' <summary>
    ''' Returned when a NotificationTemplatesMethods call completes; Result is typed as
    ''' NotificationResult.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class NotificationTemplatesMethodsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the values returned by the service call; only element 0 is ever read.
        ''' </summary>
        Private results() As Object

        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps the error, cancellation flag and user state, and
            ' RaiseExceptionIfNecessary checks them later.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As NotificationResult
            Get
                ' Throws before the cast: a TargetInvocationException wrapping the stored error,
                ' or an InvalidOperationException if the call was cancelled. Callers should
                ' therefore check Error or Cancelled first, or catch these exceptions.
                Me.RaiseExceptionIfNecessary
                ' The narrowing cast throws InvalidCastException if element 0 holds another type.
                ' A Nothing element comes back as Nothing.
                Return CType(Me.results(0),NotificationResult)
            End Get
        End Property

    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class AssignNotificationsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object

        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stores the array reference without copying it; changes the caller makes to the array
            ' later are visible through Result.
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As AssignNotificationsResult
            Get
                ' Same guard as the other Result properties: a failed or cancelled call throws
                ' here instead of returning a value.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),AssignNotificationsResult)
            End Get
        End Property

    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetUserNotificationsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object

        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As UserAssignedNotificationListResult
            Get
                Me.RaiseExceptionIfNecessary
                ' Both user-notification list operations return
                ' UserAssignedNotificationListResult, so one handler type can process either
                ' completion.
                Return CType(Me.results(0),UserAssignedNotificationListResult)
            End Get
        End Property

    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class UpdateUserNotificationFunctionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object

        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As AssignNotificationsResult
            Get
                Me.RaiseExceptionIfNecessary
                ' Shares AssignNotificationsResult with AssignNotifications, so code that reads an
                ' assignment outcome can read this result too.
                Return CType(Me.results(0),AssignNotificationsResult)
            End Get
        End Property

    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetNotificationSentListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object

        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As UserAssignedNotificationListResult
            Get
                Me.RaiseExceptionIfNecessary
                ' Reads the first element as the sent-notification list; if the array is empty,
                ' the index throws IndexOutOfRangeException.
                Return CType(Me.results(0),UserAssignedNotificationListResult)
            End Get
        End Property

    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetNotificationUserListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object

        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As NotificationUsersResult
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the NotificationUsersResult that wraps the user list for a notification.
                Return CType(Me.results(0),NotificationUsersResult)
            End Get
        End Property

    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ServiceActivationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object

        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Converting Nothing to Boolean with CType yields False, so a missing result reads
                ' as False instead of throwing. A stored error or cancellation is still rethrown
                ' on the line before.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property

    End Class

End Namespace
