' Defines the message classes exchanged with a remote integration service, whose members the data
' contract serializer writes to and reads from the wire. Every class follows one pattern: a
' private backing field per member, and a public property whose setter writes the field only when
' the new value differs, then raises PropertyChanged through the class's own RaisePropertyChanged.
' Each class also has an ExtensionData slot that keeps members it does not declare, so they
' survive a read-then-write round trip. Results nest other types from this file, as
' MediaDetailsResult holds a MediaDetails. No member depends on another being set first, and a
' member left unset keeps its type default.
Option Strict On
Option Explicit On



''' <summary>
''' The contract Name and Namespace fix the element name and XML namespace the serializer matches,
''' so the class can be renamed without changing the wire format, but editing either value stops it
''' matching the service's messages. DebuggerStepThrough makes the debugger step over these members,
''' and Serializable lets binary serializers persist the private fields as well.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="DataResult", [Namespace]:="http://schemas.datacontract.org/2004/07/IntegrationService"),  _
 System.SerializableAttribute()>  _
Public Class DataResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Holds members that arrive in a message but are not declared here; the data contract
    ''' serializer fills and reads it through ExtensionData, and NonSerialized means binary
    ''' serialization writes only the declared fields.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets binary deserialization accept a stream that lacks this field, which then
    ''' stays Nothing.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DataField As String
    
    ''' <summary>
    ''' Stays Nothing, not an empty collection, when the message omits it, so callers must check for
    ''' Nothing before enumerating.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
    ''' <summary>
    ''' A value type, so an omitted member reads as 0 and cannot be told apart from an explicit
    ''' zero.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private IntegrationIDField As Integer
    
    ''' <summary>
    ''' Defaults to False, so a message without this member reads the same as an explicit False.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SuccessField As Boolean
    
    ''' <summary>
    ''' Browsable(false) hides this from property grids, and unlike the data members its setter
    ''' raises no change notification.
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
    ''' With no Name given, the wire name is the property name, so renaming the property changes the
    ''' message; members without Order are written alphabetically, which matches how they are
    ''' declared here.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Data() As String
        Get
            Return Me.DataField
        End Get
        Set
            ' Strings are compared by reference, not by content: assigning "ok" while the field
            ' holds a separately built "ok" still raises Data, and only the very same instance
            ' raises nothing.
            If (Object.ReferenceEquals(Me.DataField, value) <> true) Then
                Me.DataField = value
                Me.RaisePropertyChanged("Data")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Replacing the collection raises Errors, but adding or removing items does not; those changes
    ''' surface only through the collection's own CollectionChanged event.
    ''' </summary>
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
    Public Property IntegrationID() As Integer
        Get
            Return Me.IntegrationIDField
        End Get
        Set
            ' Integer Equals compares values, so on a new object setting 0 matches the default and
            ' raises nothing, while setting 7 twice raises only once.
            If (Me.IntegrationIDField.Equals(value) <> true) Then
                Me.IntegrationIDField = value
                Me.RaisePropertyChanged("IntegrationID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Success() As Boolean
        Get
            Return Me.SuccessField
        End Get
        Set
            ' Same value test: assigning False to a fresh instance raises no event, because False
            ' is already the default.
            If (Me.SuccessField.Equals(value) <> true) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' VB backs this event with the hidden field PropertyChangedEvent, which RaisePropertyChanged
    ''' reads directly.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Each data member setter calls this after writing its field, so handlers that read the
    ''' property see the new value.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' Copying the delegate into a local means a handler detached on another thread between the
        ' check and the call cannot turn the invocation into a call on Nothing.
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        ' With no subscribers the delegate is Nothing and nothing is raised, which is the case
        ' while the serializer sets members on a newly created object.
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Request message with the same contract attributes as DataResult; its wire name is fixed by Name,
''' independent of the class name.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="SendRequest", [Namespace]:="http://schemas.datacontract.org/2004/07/IntegrationService"),  _
 System.SerializableAttribute()>  _
Public Class SendRequest
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Kept per instance, so copying the declared values into a new SendRequest drops any unknown
    ''' members the old one carried.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Reads as 0 when the message omits it.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private IntegrationReferenceField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ResponseReferenceField As String
    
    ''' <summary>
    ''' Holds a reference to the assigned SecurityClass object rather than its own copy of the
    ''' values.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SecurityField As SecurityClass
    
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
    Public Property IntegrationReference() As Integer
        Get
            Return Me.IntegrationReferenceField
        End Get
        Set
            ' Value comparison: repeating the current number raises nothing.
            If (Me.IntegrationReferenceField.Equals(value) <> true) Then
                Me.IntegrationReferenceField = value
                Me.RaisePropertyChanged("IntegrationReference")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ResponseReference() As String
        Get
            Return Me.ResponseReferenceField
        End Get
        Set
            ' Reference test as in DataResult.Data: an equal but separately built string still
            ' raises ResponseReference.
            If (Object.ReferenceEquals(Me.ResponseReferenceField, value) <> true) Then
                Me.ResponseReferenceField = value
                Me.RaisePropertyChanged("ResponseReference")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Security() As SecurityClass
        Get
            Return Me.SecurityField
        End Get
        Set
            ' Assigning the same SecurityClass object again raises nothing, and changing members
            ' inside that object raises nothing here either; a different object with identical
            ' contents does raise Security.
            If (Object.ReferenceEquals(Me.SecurityField, value) <> true) Then
                Me.SecurityField = value
                Me.RaisePropertyChanged("Security")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' Local copy guards against a handler being detached between the check and the call.
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Reply shape that carries only the success flag and the errors collection, each behaving as in
''' DataResult.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="SendResponse", [Namespace]:="http://schemas.datacontract.org/2004/07/IntegrationService"),  _
 System.SerializableAttribute()>  _
Public Class SendResponse
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Nothing, not empty, when the reply omits it.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
    ''' <summary>
    ''' An omitted member reads the same as an explicit False.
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
    Public Property Errors() As System.Collections.ObjectModel.ObservableCollection(Of Errors)
        Get
            Return Me.ErrorsField
        End Get
        Set
            ' Only replacing the whole collection raises Errors; item changes go through
            ' CollectionChanged.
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
            ' False on a fresh instance matches the default and raises nothing.
            If (Me.SuccessField.Equals(value) <> true) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' Same null-safe local copy as in the other classes.
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Carries a media payload with descriptive strings and IDs; the serializer writes the Byte()
''' member as base64 text in the XML.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="MediaDetails", [Namespace]:="http://schemas.datacontract.org/2004/07/IntegrationService"),  _
 System.SerializableAttribute()>  _
Public Class MediaDetails
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Held by reference: the getter returns this same array, so writing into it changes this
    ''' object's content without any notification.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DataField As Byte()
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FileExtensionField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FileLinkField As String
    
    ''' <summary>
    ''' Reads as 0 when omitted.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private LocationIDField As Integer
    
    ''' <summary>
    ''' Compared with Equals in the setter, unlike the reference types in this class.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MediaTypeField As MediaTypeMedia
    
    ''' <summary>
    ''' Holds the assigned SecurityClass object by reference, as SendRequest.Security does.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SecurityDetailsField As SecurityClass
    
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
    Public Property Data() As Byte()
        Get
            Return Me.DataField
        End Get
        Set
            ' Arrays are compared by reference only, so assigning a new array with the same bytes
            ' {1, 2, 3} still raises Data, and editing the held array raises nothing.
            If (Object.ReferenceEquals(Me.DataField, value) <> true) Then
                Me.DataField = value
                Me.RaisePropertyChanged("Data")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FileExtension() As String
        Get
            Return Me.FileExtensionField
        End Get
        Set
            ' Reference test: an equal but separately built string still raises FileExtension.
            If (Object.ReferenceEquals(Me.FileExtensionField, value) <> true) Then
                Me.FileExtensionField = value
                Me.RaisePropertyChanged("FileExtension")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FileLink() As String
        Get
            Return Me.FileLinkField
        End Get
        Set
            ' Same reference rule as FileExtension.
            If (Object.ReferenceEquals(Me.FileLinkField, value) <> true) Then
                Me.FileLinkField = value
                Me.RaisePropertyChanged("FileLink")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property LocationID() As Integer
        Get
            Return Me.LocationIDField
        End Get
        Set
            ' Integer value test: setting the current number again raises nothing.
            If (Me.LocationIDField.Equals(value) <> true) Then
                Me.LocationIDField = value
                Me.RaisePropertyChanged("LocationID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property MediaType() As MediaTypeMedia
        Get
            Return Me.MediaTypeField
        End Get
        Set
            ' Equals-based test: assigning the current value raises nothing.
            If (Me.MediaTypeField.Equals(value) <> true) Then
                Me.MediaTypeField = value
                Me.RaisePropertyChanged("MediaType")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SecurityDetails() As SecurityClass
        Get
            Return Me.SecurityDetailsField
        End Get
        Set
            ' The same object raises nothing; a different object raises SecurityDetails even with
            ' identical contents.
            If (Object.ReferenceEquals(Me.SecurityDetailsField, value) <> true) Then
                Me.SecurityDetailsField = value
                Me.RaisePropertyChanged("SecurityDetails")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' Local copy keeps the null check and the call on the same delegate.
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Wraps one MediaDetails together with the success flag and errors; the nested object is
''' deserialized as a separate contract.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="MediaDetailsResult", [Namespace]:="http://schemas.datacontract.org/2004/07/IntegrationService"),  _
 System.SerializableAttribute()>  _
Public Class MediaDetailsResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
    ''' <summary>
    ''' Nothing when the reply omits the media element; callers must check before reading its
    ''' members.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MediaField As MediaDetails
    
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
    Public Property Media() As MediaDetails
        Get
            Return Me.MediaField
        End Get
        Set
            ' Change events raised by the nested MediaDetails are not forwarded here; only
            ' swapping in a different object raises Media.
            If (Object.ReferenceEquals(Me.MediaField, value) <> true) Then
                Me.MediaField = value
                Me.RaisePropertyChanged("Media")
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
                ' False on a fresh instance raises nothing.
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' With no subscribers, nothing is raised.
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Reply that describes one form structure, with the same success flag and errors members as the
''' other results.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="StructureResult", [Namespace]:="http://schemas.datacontract.org/2004/07/IntegrationService"),  _
 System.SerializableAttribute()>  _
Public Class StructureResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
    ''' <summary>
    ''' A string, so it stays Nothing when omitted and uses the reference test in its setter.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormDataField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormNameField As String
    
    ''' <summary>
    ''' An omitted member reads as 0.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormStructureIDField As Integer
    
    ''' <summary>
    ''' An omitted member reads as 0, so a 0 here cannot be told apart from an explicit zero.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ParentIDField As Integer
    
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
    Public Property FormData() As String
        Get
            Return Me.FormDataField
        End Get
        Set
            ' Reference test: an equal but separately built string still raises FormData.
            If (Object.ReferenceEquals(Me.FormDataField, value) <> true) Then
                Me.FormDataField = value
                Me.RaisePropertyChanged("FormData")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormName() As String
        Get
            Return Me.FormNameField
        End Get
        Set
            ' Same reference rule as FormData.
            If (Object.ReferenceEquals(Me.FormNameField, value) <> true) Then
                Me.FormNameField = value
                Me.RaisePropertyChanged("FormName")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormStructureID() As Integer
        Get
            Return Me.FormStructureIDField
        End Get
        Set
            ' Value comparison: setting the current number again raises nothing.
            If (Me.FormStructureIDField.Equals(value) <> true) Then
                Me.FormStructureIDField = value
                Me.RaisePropertyChanged("FormStructureID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ParentID() As Integer
        Get
            Return Me.ParentIDField
        End Get
        Set
            ' Value comparison; on a fresh instance, 0 matches the default and raises nothing.
            If (Me.ParentIDField.Equals(value) <> true) Then
                Me.ParentIDField = value
                Me.RaisePropertyChanged("ParentID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Success() As Boolean
        Get
            Return Me.SuccessField
        End Get
        Set
            ' Same Boolean rule as the other Success setters.
            If (Me.SuccessField.Equals(value) <> true) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' Reads the event's hidden backing field into a local before testing it.
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            ' Passes the member name as a string, so renaming a property without updating this
            ' argument leaves handlers listening for the old name.
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
