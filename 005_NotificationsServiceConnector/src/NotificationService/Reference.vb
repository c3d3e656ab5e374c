' Defines the message classes that WCF's data-contract serializer exchanges with a notification
' service. One class is a request holding notification fields and a Users list of integer IDs.
' Another pairs NotificationID and UserID with a response. Three are result envelopes that combine
' a Success flag and an Errors collection, two of them also carrying a list of records. Every
' class follows one pattern: private backing fields hold the state, public DataMember properties
' expose it to the serializer and to callers, and each setter raises PropertyChanged only when the
' stored value changes, so instances can be bound to UI directly. ExtensionData on each type keeps
' members that arrive in a message but are not declared here. No state is shared between
' instances, and the only order the code needs is that collection properties are assigned before
' they are used.
Option Strict On
Option Explicit On


Namespace NotificationService
    
    ''' <summary>
    ''' The DataContract Name and Namespace, not the VB class name, fix the XML element name and
    ''' namespace the serializer reads and writes. Renaming the class leaves the wire format
    ''' unchanged, but editing either argument stops messages from matching the other side.
    ''' Serializable also lets formatter-based serializers handle the type, and DebuggerStepThrough
    ''' makes the debugger step over these accessors.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AssignNotificationsRequest", [Namespace]:="http://schemas.datacontract.org/2004/07/Notification"),  _
     System.SerializableAttribute()>  _
    Public Class AssignNotificationsRequest
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized keeps this field out of formatter-based serialization. The data-contract
        ''' serializer fills it through ExtensionData with any incoming members not declared here
        ''' and writes them out again on the next send, which is how unknown data survives a round
        ''' trip.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets formatter-based deserialization accept streams that lack this field.
        ''' The field is then left at its default, here False, just as an omitted data member would
        ''' leave it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ActiveField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CompanyIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FilledFormIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InstantIDField As Integer
        
        ''' <summary>
        ''' The spelling stands as it is because the property's name, not the field's, becomes the
        ''' wire member name. Correcting the property spelling would change the XML element and
        ''' break matching.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NotificationTempaletIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NotificationTextField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NotificationTitleField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NotificationTypeField As TemplateTypeNotificationTemplates
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UsersField As System.Collections.ObjectModel.ObservableCollection(Of Integer)
        
        ''' <summary>
        ''' Browsable(False) hides this member from property grids. It carries no declared data,
        ''' only whatever undeclared members arrived during deserialization.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                ' Unlike the data members, this setter stores whatever it receives, Nothing
                ' included, with no change check and no notification.
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' With no Name argument the member is written under the property name. With no Order
        ''' argument the serializer emits members alphabetically, so renaming a property changes
        ''' both its element name and its position.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Active() As Boolean
            Get
                Return Me.ActiveField
            End Get
            Set
                ' Value-type setters compare with Equals, so assigning the current value does
                ' nothing. With Active already False, setting False raises nothing, while setting
                ' True stores it and raises one "Active" notification.
                If (Me.ActiveField.Equals(value) <> true) Then
                    Me.ActiveField = value
                    ' The string must equal the property name exactly, because bindings look the
                    ' property up by this text. A mismatch leaves bound views showing the old
                    ' value.
                    Me.RaisePropertyChanged("Active")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CompanyID() As Integer
            Get
                Return Me.CompanyIDField
            End Get
            Set
                If (Me.CompanyIDField.Equals(value) <> true) Then
                    Me.CompanyIDField = value
                    Me.RaisePropertyChanged("CompanyID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FilledFormID() As Integer
            Get
                Return Me.FilledFormIDField
            End Get
            Set
                If (Me.FilledFormIDField.Equals(value) <> true) Then
                    Me.FilledFormIDField = value
                    Me.RaisePropertyChanged("FilledFormID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property InstantID() As Integer
            Get
                Return Me.InstantIDField
            End Get
            Set
                If (Me.InstantIDField.Equals(value) <> true) Then
                    Me.InstantIDField = value
                    Me.RaisePropertyChanged("InstantID")
                End If
            End Set
        End Property
        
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
                ' Strings are compared by reference, not by content. Assigning a different string
                ' instance with the same text, such as one built at run time, still stores it and
                ' raises "NotificationText". Only the same instance, or Nothing over Nothing, is
                ' skipped.
                If (Object.ReferenceEquals(Me.NotificationTextField, value) <> true) Then
                    ' The value is stored before the event is raised, so a handler that reads
                    ' NotificationText inside the event already sees the new value.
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
                ' Enum values compare by their underlying value through Equals, so reassigning the
                ' same template type raises nothing.
                If (Me.NotificationTypeField.Equals(value) <> true) Then
                    Me.NotificationTypeField = value
                    Me.RaisePropertyChanged("NotificationType")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Users() As System.Collections.ObjectModel.ObservableCollection(Of Integer)
            Get
                ' Returns the stored collection itself, not a copy, so IDs a caller adds through
                ' it change this request directly.
                Return Me.UsersField
            End Get
            Set
                ' Only replacing the whole collection raises "Users". Adding or removing IDs
                ' inside the existing collection leaves this object silent and is reported only by
                ' the collection's own CollectionChanged event.
                If (Object.ReferenceEquals(Me.UsersField, value) <> true) Then
                    Me.UsersField = value
                    Me.RaisePropertyChanged("Users")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Declared to satisfy INotifyPropertyChanged. With no handlers attached, RaiseEvent does
        ''' nothing, so setters cost little when nobody listens.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected, so only this class and subclasses can signal changes. Each call passes Me as
        ''' the sender and the given name in a new PropertyChangedEventArgs.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Envelope holding a Success flag and an Errors collection. This class sets neither; both are
    ''' filled by deserializing the service's message.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AssignNotificationsResult", [Namespace]:="http://schemas.datacontract.org/2004/07/Notification"),  _
     System.SerializableAttribute()>  _
    Public Class AssignNotificationsResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Stays Nothing unless the message carries an Errors member, so callers must check for
        ''' Nothing before enumerating it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SuccessField As Boolean
        
        ''' <summary>
        ''' Lets a result that is serialized again keep any members the service added beyond Errors
        ''' and Success.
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
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Errors() As System.Collections.ObjectModel.ObservableCollection(Of Errors)
            Get
                Return Me.ErrorsField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ErrorsField, value) <> true) Then
                    Me.ErrorsField = value
                    Me.RaisePropertyChanged("Errors")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Success() As Boolean
            Get
                Return Me.SuccessField
            End Get
            Set
                ' Success defaults to False, so a message that omits the member reads as a
                ' failure.
                If (Me.SuccessField.Equals(value) <> true) Then
                    Me.SuccessField = value
                    Me.RaisePropertyChanged("Success")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Same Success and Errors envelope as AssignNotificationsResult, plus a list of
    ''' AssignedNotificationList records. The three members are set independently, so callers should
    ''' check Success and Errors rather than infer the outcome from whether list is empty or
    ''' Nothing.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="UserAssignedNotificationListResult", [Namespace]:="http://schemas.datacontract.org/2004/07/Notification"),  _
     System.SerializableAttribute()>  _
    Public Class UserAssignedNotificationListResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SuccessField As Boolean
        
        ''' <summary>
        ''' The lower-case name matters because the wire name comes from the property, and XML names
        ''' are case-sensitive. Renaming the property to List would stop this member from
        ''' deserializing and leave it Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private listField As System.Collections.ObjectModel.ObservableCollection(Of AssignedNotificationList)
        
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
        Public Property Errors() As System.Collections.ObjectModel.ObservableCollection(Of Errors)
            Get
                Return Me.ErrorsField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ErrorsField, value) <> true) Then
                    Me.ErrorsField = value
                    Me.RaisePropertyChanged("Errors")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Success() As Boolean
            Get
                Return Me.SuccessField
            End Get
            Set
                If (Me.SuccessField.Equals(value) <> true) Then
                    Me.SuccessField = value
                    Me.RaisePropertyChanged("Success")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property list() As System.Collections.ObjectModel.ObservableCollection(Of AssignedNotificationList)
            Get
                Return Me.listField
            End Get
            Set
                If (Object.ReferenceEquals(Me.listField, value) <> true) Then
                    Me.listField = value
                    Me.RaisePropertyChanged("list")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Record type held in UserAssignedNotificationListResult.list. It repeats the request's
    ''' notification fields and adds NotificationID, DateCreated, FormStructField, InstantName and
    ''' Responded. The serializer fills instances through these property setters, but no handler can
    ''' be attached at that point, so deserialization raises no observed notifications.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AssignedNotificationList", [Namespace]:="http://schemas.datacontract.org/2004/07/Notification"),  _
     System.SerializableAttribute()>  _
    Public Class AssignedNotificationList
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ActiveField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CompanyIDField As Integer
        
        ''' <summary>
        ''' Date is a value type, so an absent member leaves this field at Date.MinValue rather than
        ''' Nothing. Test against that value to detect a missing creation time.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DateCreatedField As Date
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FilledFormIDField As Integer
        
        ''' <summary>
        ''' The double Field suffix follows from the property being named FormStructField. The
        ''' backing field name plays no part on the wire.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FormStructFieldField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InstantIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InstantNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NotificationIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NotificationTempaletIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NotificationTextField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NotificationTitleField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NotificationTypeField As TemplateTypeNotificationTemplates
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RespondedField As Boolean
        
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
        Public Property CompanyID() As Integer
            Get
                Return Me.CompanyIDField
            End Get
            Set
                If (Me.CompanyIDField.Equals(value) <> true) Then
                    Me.CompanyIDField = value
                    Me.RaisePropertyChanged("CompanyID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DateCreated() As Date
            Get
                Return Me.DateCreatedField
            End Get
            Set
                ' DateTime.Equals compares ticks only and ignores Kind. Assigning the same instant
                ' marked Utc instead of Local therefore raises no "DateCreated" notification and
                ' keeps the old Kind.
                If (Me.DateCreatedField.Equals(value) <> true) Then
                    Me.DateCreatedField = value
                    Me.RaisePropertyChanged("DateCreated")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FilledFormID() As Integer
            Get
                Return Me.FilledFormIDField
            End Get
            Set
                If (Me.FilledFormIDField.Equals(value) <> true) Then
                    Me.FilledFormIDField = value
                    Me.RaisePropertyChanged("FilledFormID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FormStructField() As String
            Get
                Return Me.FormStructFieldField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FormStructFieldField, value) <> true) Then
                    Me.FormStructFieldField = value
                    Me.RaisePropertyChanged("FormStructField")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property InstantID() As Integer
            Get
                Return Me.InstantIDField
            End Get
            Set
                If (Me.InstantIDField.Equals(value) <> true) Then
                    Me.InstantIDField = value
                    Me.RaisePropertyChanged("InstantID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property InstantName() As String
            Get
                Return Me.InstantNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.InstantNameField, value) <> true) Then
                    Me.InstantNameField = value
                    Me.RaisePropertyChanged("InstantName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NotificationID() As Integer
            Get
                Return Me.NotificationIDField
            End Get
            Set
                If (Me.NotificationIDField.Equals(value) <> true) Then
                    Me.NotificationIDField = value
                    Me.RaisePropertyChanged("NotificationID")
                End If
            End Set
        End Property
        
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
                If (Me.NotificationTypeField.Equals(value) <> true) Then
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
                ' Responded starts False, so a record whose message omits the member reads as not
                ' responded.
                If (Me.RespondedField.Equals(value) <> true) Then
                    Me.RespondedField = value
                    Me.RaisePropertyChanged("Responded")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Pairs the NotificationID and UserID integers with a Responded flag and a ResponseText
    ''' string, all sent as one message.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="UpdateNotificationClass", [Namespace]:="http://schemas.datacontract.org/2004/07/Notification"),  _
     System.SerializableAttribute()>  _
    Public Class UpdateNotificationClass
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' NotificationIDField and UserIDField both default to 0. With default serializer settings
        ''' a 0 is still written out rather than omitted, so a caller must set both explicitly.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NotificationIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RespondedField As Boolean
        
        ''' <summary>
        ''' ResponseText may stay Nothing, in which case it goes out as a nil element rather than an
        ''' empty string.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResponseTextField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserIDField As Integer
        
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
        Public Property NotificationID() As Integer
            Get
                Return Me.NotificationIDField
            End Get
            Set
                If (Me.NotificationIDField.Equals(value) <> true) Then
                    Me.NotificationIDField = value
                    Me.RaisePropertyChanged("NotificationID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Responded() As Boolean
            Get
                Return Me.RespondedField
            End Get
            Set
                If (Me.RespondedField.Equals(value) <> true) Then
                    Me.RespondedField = value
                    Me.RaisePropertyChanged("Responded")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ResponseText() As String
            Get
                Return Me.ResponseTextField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ResponseTextField, value) <> true) Then
                    Me.ResponseTextField = value
                    Me.RaisePropertyChanged("ResponseText")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UserID() As Integer
            Get
                Return Me.UserIDField
            End Get
            Set
                If (Me.UserIDField.Equals(value) <> true) Then
                    Me.UserIDField = value
                    Me.RaisePropertyChanged("UserID")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Same envelope shape as UserAssignedNotificationListResult, but its list holds
    ''' NotificationUsers items. The two are separate contracts, so a change to one does not carry
    ''' over to the other.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="NotificationUsersResult", [Namespace]:="http://schemas.datacontract.org/2004/07/Notification"),  _
     System.SerializableAttribute()>  _
    Public Class NotificationUsersResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' As in the other result types, this field stays Nothing when the message has no Errors
        ''' member.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SuccessField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private listField As System.Collections.ObjectModel.ObservableCollection(Of NotificationUsers)
        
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
        Public Property Errors() As System.Collections.ObjectModel.ObservableCollection(Of Errors)
            Get
                Return Me.ErrorsField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ErrorsField, value) <> true) Then
                    Me.ErrorsField = value
                    Me.RaisePropertyChanged("Errors")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Success() As Boolean
            Get
                Return Me.SuccessField
            End Get
            Set
                If (Me.SuccessField.Equals(value) <> true) Then
                    Me.SuccessField = value
                    Me.RaisePropertyChanged("Success")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property list() As System.Collections.ObjectModel.ObservableCollection(Of NotificationUsers)
            Get
                Return Me.listField
            End Get
            Set
                ' Assigning a new collection raises "list", but filling the existing one does not,
                ' as with Users on the request.
                If (Object.ReferenceEquals(Me.listField, value) <> true) Then
                    Me.listField = value
                    Me.RaisePropertyChanged("list")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
