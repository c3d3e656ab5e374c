' Data contracts of the notification service that the service reference lacks, with the members their callers use.
Option Strict On
Option Explicit On

Namespace NotificationService
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="SecurityClass", [Namespace]:="http://schemas.datacontract.org/2004/07/Notification"),  _
     System.SerializableAttribute()>  _
    Partial Public Class SecurityClass
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds any data-contract members the service sends that this class does not declare.
        ''' DataContractSerializer fills it on read and writes it back on send, so those members
        ''' survive a round trip. NonSerialized leaves it out of [Serializable] binary
        ''' serialization.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets a binary-serialized payload that lacks this field deserialize without
        ''' error. The field is then left as Nothing, as are the other three string fields.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EncryptionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PasswordField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TransactionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserNameField As String
        
        ''' <summary>
        ''' The data-contract serializer reads and writes this through IExtensibleDataObject.
        ''' Browsable(false) hides it from property grids. The setter raises no PropertyChanged,
        ''' unlike the data members below.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataMember without a Name means the property name, Encryption, is the element name on
        ''' the wire. Renaming the property changes the contract that the service must match.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Encryption() As String
            Get
                Return Me.EncryptionField
            End Get
            Set
                ' The comparison is by reference, not by string content. Assigning a different
                ' String instance with the same text still stores it and raises PropertyChanged.
                ' Assigning Nothing over Nothing, or the same instance, raises nothing.
                If (Object.ReferenceEquals(Me.EncryptionField, value) <> true) Then
                    Me.EncryptionField = value
                    Me.RaisePropertyChanged("Encryption")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Password() As String
            Get
                Return Me.PasswordField
            End Get
            Set
                ' Same reference test as Encryption. Password is sent as a plain data member of
                ' the contract, so any protection of its value depends on the binding in use.
                If (Object.ReferenceEquals(Me.PasswordField, value) <> true) Then
                    Me.PasswordField = value
                    Me.RaisePropertyChanged("Password")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Transaction() As String
            Get
                Return Me.TransactionField
            End Get
            Set
                ' Like the other string setters, the event fires after the field is updated, so a
                ' handler that reads Transaction sees the new value.
                If (Object.ReferenceEquals(Me.TransactionField, value) <> true) Then
                    Me.TransactionField = value
                    Me.RaisePropertyChanged("Transaction")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UserName() As String
            Get
                Return Me.UserNameField
            End Get
            Set
                ' UserName travels with Password in every call that takes a SecurityClass. The
                ' change check is by reference, as in the other string setters.
                If (Object.ReferenceEquals(Me.UserNameField, value) <> true) Then
                    Me.UserNameField = value
                    Me.RaisePropertyChanged("UserName")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' VB backs this event with a hidden field named PropertyChangedEvent, which
        ''' RaisePropertyChanged reads directly.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Only the setters call this, and only when the stored value actually changed. It is
        ''' Protected so that a partial or derived part of the class can raise the event for its own
        ''' members.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Copies the handler list into a local before the Nothing test. A handler removed on
            ' another thread between the test and the call then cannot leave a Nothing delegate to
            ' invoke.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Errors", [Namespace]:="http://schemas.datacontract.org/2004/07/Notification"),  _
     System.SerializableAttribute()>  _
    Partial Public Class Errors
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Errors declares no data members of its own. Everything the service sends inside an
        ''' Errors element is kept only in this extension data.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="NotificationTemplateRequest", [Namespace]:="http://schemas.datacontract.org/2004/07/Notification"),  _
     System.SerializableAttribute()>  _
    Partial Public Class NotificationTemplateRequest
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' The field starts at 0, which is Create. A request whose ActionType is never set, or a
        ''' payload that omits it, therefore reads as Create.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ActionTypeField As TemplateTypeMethod
        
        ''' <summary>
        ''' CompanyID is 0 until set. An omitted value on the wire also deserializes to 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CompanyIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DetailsField As System.Collections.ObjectModel.ObservableCollection(Of ListNotificationTemplateRequest)
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ActionType() As TemplateTypeMethod
            Get
                Return Me.ActionTypeField
            End Get
            Set
                ' Equals on the enum compares values. Setting the current action again raises no
                ' event.
                If (Me.ActionTypeField.Equals(value) <> true) Then
                    Me.ActionTypeField = value
                    Me.RaisePropertyChanged("ActionType")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CompanyID() As Integer
            Get
                Return Me.CompanyIDField
            End Get
            Set
                ' Integer value comparison: for example, setting 5 when the field already holds 5
                ' leaves the object unchanged and silent.
                If (Me.CompanyIDField.Equals(value) <> true) Then
                    Me.CompanyIDField = value
                    Me.RaisePropertyChanged("CompanyID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Details() As System.Collections.ObjectModel.ObservableCollection(Of ListNotificationTemplateRequest)
            Get
                Return Me.DetailsField
            End Get
            Set
                ' Only replacing the collection object raises PropertyChanged here. Adding or
                ' removing items in the existing collection raises that collection's own
                ' CollectionChanged, not this event.
                If (Object.ReferenceEquals(Me.DetailsField, value) <> true) Then
                    Me.DetailsField = value
                    Me.RaisePropertyChanged("Details")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ListNotificationTemplateRequest", [Namespace]:="http://schemas.datacontract.org/2004/07/Notification"),  _
     System.SerializableAttribute()>  _
    Partial Public Class ListNotificationTemplateRequest
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' False by default, so an entry that never sets Active, or a payload that omits it, reads
        ''' as inactive.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ActiveField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FormFieldField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FormStructIDField As Integer
        
        ''' <summary>
        ''' The spelling NotificationTempaletID is also the wire name of the data member. It must
        ''' stay exactly as it is to match the service.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NotificationTempaletIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NotificationTextField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NotificationTitleField As String
        
        ''' <summary>
        ''' Defaults to 0, which is Information, when not set or not sent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NotificationTypeField As TemplateTypeNotificationTemplates
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Active() As Boolean
            Get
                Return Me.ActiveField
            End Get
            Set
                If (Me.ActiveField.Equals(value) <> true) Then
                    Me.ActiveField = value
                    Me.RaisePropertyChanged("Active")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FormField() As String
            Get
                Return Me.FormFieldField
            End Get
            Set
                ' The string setters in this class share the same reference test. Equal text in a
                ' new String instance still counts as a change.
                If (Object.ReferenceEquals(Me.FormFieldField, value) <> true) Then
                    Me.FormFieldField = value
                    Me.RaisePropertyChanged("FormField")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FormStructID() As Integer
            Get
                Return Me.FormStructIDField
            End Get
            Set
                If (Me.FormStructIDField.Equals(value) <> true) Then
                    Me.FormStructIDField = value
                    Me.RaisePropertyChanged("FormStructID")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' DataMember takes the property name as its element name, so renaming this property breaks
        ''' deserialization of the value from the service.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NotificationTempaletID() As Integer
            Get
                Return Me.NotificationTempaletIDField
            End Get
            Set
                If (Me.NotificationTempaletIDField.Equals(value) <> true) Then
                    Me.NotificationTempaletIDField = value
                    Me.RaisePropertyChanged("NotificationTempaletID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NotificationText() As String
            Get
                Return Me.NotificationTextField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NotificationTextField, value) <> true) Then
                    Me.NotificationTextField = value
                    Me.RaisePropertyChanged("NotificationText")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NotificationTitle() As String
            Get
                Return Me.NotificationTitleField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NotificationTitleField, value) <> true) Then
                    Me.NotificationTitleField = value
                    Me.RaisePropertyChanged("NotificationTitle")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NotificationType() As TemplateTypeNotificationTemplates
            Get
                Return Me.NotificationTypeField
            End Get
            Set
                ' Value comparison of the enum. Switching, for example, from Form (3) to MetaData
                ' (4) stores the value and raises NotificationType.
                If (Me.NotificationTypeField.Equals(value) <> true) Then
                    Me.NotificationTypeField = value
                    Me.RaisePropertyChanged("NotificationType")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="NotificationResult", [Namespace]:="http://schemas.datacontract.org/2004/07/Notification"),  _
     System.SerializableAttribute()>  _
    Partial Public Class NotificationResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' The reply reuses ListNotificationTemplateRequest for its entries, the same type the
        ''' request carries in Details.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NotificationDetailsField As System.Collections.ObjectModel.ObservableCollection(Of ListNotificationTemplateRequest)
        
        ''' <summary>
        ''' Starts as False. A reply that omits Success therefore reads the same as an explicit
        ''' failure.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SuccessField As Boolean
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NotificationDetails() As System.Collections.ObjectModel.ObservableCollection(Of ListNotificationTemplateRequest)
            Get
                Return Me.NotificationDetailsField
            End Get
            Set
                ' Reference test only. Items changed inside the current collection raise no
                ' PropertyChanged on the result.
                If (Object.ReferenceEquals(Me.NotificationDetailsField, value) <> true) Then
                    Me.NotificationDetailsField = value
                    Me.RaisePropertyChanged("NotificationDetails")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Success() As Boolean
            Get
                Return Me.SuccessField
            End Get
            Set
                ' Boolean value comparison. Setting False when the field is already False raises
                ' nothing.
                If (Me.SuccessField.Equals(value) <> true) Then
                    Me.SuccessField = value
                    Me.RaisePropertyChanged("Success")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
