' Defines the data contracts exchanged with a remote service for media records, item templates and
' metadata allocation requests. Each one is a property bag that the DataContractSerializer reads
' and writes through its DataMember properties. MediaDetailsResult wraps one MediaDetails, and
' ItemTemplateResult wraps a collection of ItemTemplateClass objects, each holding
' ItemTemplateDetails rows; both results add a Success flag and an Errors collection. Every class
' keeps unrecognised incoming members in ExtensionData, so a received object can be sent back
' without losing them. Each setter other than ExtensionData's stores a value and raises
' PropertyChanged only when it differs from the stored one, so bindings refresh without redundant
' notifications.
Option Strict On
Option Explicit On



''' <summary>
''' Media record contract. The Name given here, together with the Namespace beside it, must match
''' the service's contract exactly, or the serializer will not recognise incoming elements and will
''' reject the message. Serializable also lets formatter-based serialization handle the type; that
''' path honours the NonSerialized and OptionalField markers on the fields. DebuggerStepThrough
''' makes the debugger step over these members.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="MediaDetails", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Public Class MediaDetails
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Excluded from formatter-based serialization. The DataContractSerializer fills and reads this
    ''' field through the IExtensibleDataObject.ExtensionData property instead.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets a formatter deserialize a stream that lacks this field, leaving it at its
    ''' default (False here) instead of failing. Every OptionalField below behaves the same way,
    ''' with defaults of 0, False or Nothing according to type.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIDField As Integer
    
    ''' <summary>
    ''' Holds the array by reference. The getter returns that same array, so a caller who changes
    ''' its bytes changes this object's content without any notification.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DataField() As Byte
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DeletedField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DocumentLocationField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FileExtensionField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FilledFormIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FrmStrucIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private LocationIDField As Integer
    
    ''' <summary>
    ''' MediaTypeMedia's definition is not part of this code; the setter compares values of this
    ''' type through their Equals method.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MediaTypeField As MediaTypeMedia
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SecurityDetailsField As SecurityClass
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UpdateCompleteField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UserIDField As Integer
    
    ''' <summary>
    ''' Holds members that arrived in the message but have no matching property here, and writes
    ''' them back on the next serialization. Unlike the other setters, this one raises no
    ''' PropertyChanged. Browsable(false) hides it from property grids and designers.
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
    ''' The Boolean, Integer and Date setters compare by value. For example, setting Active to True
    ''' when it is already True neither stores nor notifies; setting it to False stores False and
    ''' raises PropertyChanged("Active"). During deserialization the serializer calls these setters
    ''' too, but no handler can be attached to the new object yet.
    ''' </summary>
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
    
    ''' <summary>
    ''' Compares by reference, not by content. Assigning a new array with the same bytes raises
    ''' PropertyChanged("Data"). Assigning the array already held raises nothing, even if its bytes
    ''' were edited in place since the last assignment.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Data() As Byte()
        Get
            Return Me.DataField
        End Get
        Set
            If (Object.ReferenceEquals(Me.DataField, value) <> true) Then
                Me.DataField = value
                Me.RaisePropertyChanged("Data")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Deleted() As Boolean
        Get
            Return Me.DeletedField
        End Get
        Set
            If (Me.DeletedField.Equals(value) <> true) Then
                Me.DeletedField = value
                Me.RaisePropertyChanged("Deleted")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' String setters also use ReferenceEquals. A different string instance with equal text, such
    ''' as one freshly read from input, still counts as a change and raises the event. Assigning
    ''' Nothing while the field is already Nothing raises nothing.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DocumentLocation() As String
        Get
            Return Me.DocumentLocationField
        End Get
        Set
            If (Object.ReferenceEquals(Me.DocumentLocationField, value) <> true) Then
                Me.DocumentLocationField = value
                Me.RaisePropertyChanged("DocumentLocation")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FileExtension() As String
        Get
            Return Me.FileExtensionField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FileExtensionField, value) <> true) Then
                Me.FileExtensionField = value
                Me.RaisePropertyChanged("FileExtension")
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
    
    ''' <summary>
    ''' The contract member name comes from the property name because DataMember sets no Name, so
    ''' FrmStrucID must stay spelled exactly like this to match the service.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FrmStrucID() As Integer
        Get
            Return Me.FrmStrucIDField
        End Get
        Set
            If (Me.FrmStrucIDField.Equals(value) <> true) Then
                Me.FrmStrucIDField = value
                Me.RaisePropertyChanged("FrmStrucID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property LocationID() As Integer
        Get
            Return Me.LocationIDField
        End Get
        Set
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
            If (Me.MediaTypeField.Equals(value) <> true) Then
                Me.MediaTypeField = value
                Me.RaisePropertyChanged("MediaType")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Replacing the SecurityClass instance raises the event. Changing members of the instance
    ''' already held does not raise this object's PropertyChanged.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SecurityDetails() As SecurityClass
        Get
            Return Me.SecurityDetailsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.SecurityDetailsField, value) <> true) Then
                Me.SecurityDetailsField = value
                Me.RaisePropertyChanged("SecurityDetails")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UpdateComplete() As Boolean
        Get
            Return Me.UpdateCompleteField
        End Get
        Set
            If (Me.UpdateCompleteField.Equals(value) <> true) Then
                Me.UpdateCompleteField = value
                Me.RaisePropertyChanged("UpdateComplete")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' XML element names are case-sensitive, so this UserID member does not match the UserId member
    ''' of MetaDataAllocationsRequest on the wire.
    ''' </summary>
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
    
    ''' <summary>
    ''' Raised by RaisePropertyChanged from every setter except ExtensionData's. Handlers receive
    ''' this object as sender and the property name in the event arguments.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' RaiseEvent does nothing when no handler is attached. The name passed in must match the
    ''' property name exactly, or bound controls will not refresh. Protected, so a subclass can
    ''' raise notifications for its own members.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Response wrapper for a single media record. Nothing here ties Success to whether Errors has
''' entries or whether Media is set; callers must read all three.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="MediaDetailsResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Public Class MediaDetailsResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Holds the collection by reference. Default Nothing when the element is absent, so callers
    ''' must check for Nothing before enumerating.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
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
    
    ''' <summary>
    ''' Only replacing the whole collection raises PropertyChanged("Errors"). Adding or removing
    ''' entries raises just the collection's own CollectionChanged event, so bindings that need
    ''' item-level updates must listen to the collection itself.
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
    
    ''' <summary>
    ''' Replacing the MediaDetails instance notifies here. Edits to the held instance raise that
    ''' instance's own PropertyChanged and nothing on this wrapper.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Media() As MediaDetails
        Get
            Return Me.MediaField
        End Get
        Set
            If (Object.ReferenceEquals(Me.MediaField, value) <> true) Then
                Me.MediaField = value
                Me.RaisePropertyChanged("Media")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Defaults to False when the response omits this element, because DataMember leaves IsRequired
    ''' false and missing members keep their defaults.
    ''' </summary>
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
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Template contract. Its own fields describe the template, and Detail holds the per-item rows. As
''' with every class here, members without an Order are serialized in ordinal alphabetical order of
''' their names.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="ItemTemplateClass", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Public Class ItemTemplateClass
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIDField As Integer
    
    ''' <summary>
    ''' Default value is Date.MinValue when the incoming message omits the element.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CreatedOnField As Date
    
    ''' <summary>
    ''' Collection of child rows held by reference. It may be Nothing when the element is absent.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DetailField As System.Collections.ObjectModel.ObservableCollection(Of ItemTemplateDetails)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private NameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SecurityDetailsField As SecurityClass
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TypeField As MetaDataDataType
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UserIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private templateIdField As Integer
    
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
    
    ''' <summary>
    ''' Date.Equals compares ticks and ignores Kind. For example, assigning a value with the same
    ''' ticks but Local instead of Utc is treated as no change: the field keeps its old Kind and no
    ''' event is raised.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CreatedOn() As Date
        Get
            Return Me.CreatedOnField
        End Get
        Set
            If (Me.CreatedOnField.Equals(value) <> true) Then
                Me.CreatedOnField = value
                Me.RaisePropertyChanged("CreatedOn")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Replacing the list raises PropertyChanged("Detail"). Adding, removing or editing rows inside
    ''' it does not raise anything on this object.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Detail() As System.Collections.ObjectModel.ObservableCollection(Of ItemTemplateDetails)
        Get
            Return Me.DetailField
        End Get
        Set
            If (Object.ReferenceEquals(Me.DetailField, value) <> true) Then
                Me.DetailField = value
                Me.RaisePropertyChanged("Detail")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Name() As String
        Get
            Return Me.NameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.NameField, value) <> true) Then
                Me.NameField = value
                Me.RaisePropertyChanged("Name")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SecurityDetails() As SecurityClass
        Get
            Return Me.SecurityDetailsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.SecurityDetailsField, value) <> true) Then
                Me.SecurityDetailsField = value
                Me.RaisePropertyChanged("SecurityDetails")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' MetaDataDataType's definition is not part of this code; changes are detected through its
    ''' Equals method, the same as in ItemTemplateDetails.Type.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Type() As MetaDataDataType
        Get
            Return Me.TypeField
        End Get
        Set
            If (Me.TypeField.Equals(value) <> true) Then
                Me.TypeField = value
                Me.RaisePropertyChanged("Type")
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
    
    ''' <summary>
    ''' The wire name is templateId with a lowercase t. Under ordinal ordering 't' sorts after 'U',
    ''' so this member is written after UserID. Renaming it, or changing its case, breaks the match
    ''' with the service contract.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property templateId() As Integer
        Get
            Return Me.templateIdField
        End Get
        Set
            If (Me.templateIdField.Equals(value) <> true) Then
                Me.templateIdField = value
                Me.RaisePropertyChanged("templateId")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' One row of a template, carrying a single Value and a list of Values. Nothing in this class keeps
''' the two consistent or decides which one applies.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="ItemTemplateDetails", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Public Class ItemTemplateDetails
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ItemIDField As Integer
    
    ''' <summary>
    ''' Text field with default Nothing when absent. The ReferenceEquals setter rule applies, so
    ''' assigning equal text from a new instance still notifies.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TextNameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TypeField As MetaDataDataType
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ValueField As String
    
    ''' <summary>
    ''' Held by reference and may be Nothing. Adding or removing strings raises only the
    ''' collection's CollectionChanged, never this object's PropertyChanged.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ValuesField As System.Collections.ObjectModel.ObservableCollection(Of String)
    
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
    
    ''' <summary>
    ''' ItemID is compared by value. Setting 5 when the field already holds 5 leaves it unchanged
    ''' and silent; setting 6 stores 6 and raises PropertyChanged("ItemID").
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ItemID() As Integer
        Get
            Return Me.ItemIDField
        End Get
        Set
            If (Me.ItemIDField.Equals(value) <> true) Then
                Me.ItemIDField = value
                Me.RaisePropertyChanged("ItemID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property TextName() As String
        Get
            Return Me.TextNameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.TextNameField, value) <> true) Then
                Me.TextNameField = value
                Me.RaisePropertyChanged("TextName")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Type() As MetaDataDataType
        Get
            Return Me.TypeField
        End Get
        Set
            If (Me.TypeField.Equals(value) <> true) Then
                Me.TypeField = value
                Me.RaisePropertyChanged("Type")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Single-value slot compared by reference. Setting Value to an empty string when it holds
    ''' Nothing counts as a change, because the two references differ.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Value() As String
        Get
            Return Me.ValueField
        End Get
        Set
            If (Object.ReferenceEquals(Me.ValueField, value) <> true) Then
                Me.ValueField = value
                Me.RaisePropertyChanged("Value")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Replacing the list notifies here. Mutating it through the reference returned by the getter
    ''' is visible to every holder of that reference.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Values() As System.Collections.ObjectModel.ObservableCollection(Of String)
        Get
            Return Me.ValuesField
        End Get
        Set
            If (Object.ReferenceEquals(Me.ValuesField, value) <> true) Then
                Me.ValuesField = value
                Me.RaisePropertyChanged("Values")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Same pattern as the other classes: each class declares its own event and raiser, since all
    ''' of them inherit directly from Object and share no base class.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Response wrapper for a set of templates. Its Errors, Success and Templates members mirror
''' MediaDetailsResult, with Templates in place of Media.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="ItemTemplateResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Public Class ItemTemplateResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SuccessField As Boolean
    
    ''' <summary>
    ''' List of templates held by reference. Default Nothing when the response omits it, which
    ''' callers must tell apart from an empty list.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TemplatesField As System.Collections.ObjectModel.ObservableCollection(Of ItemTemplateClass)
    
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
    
    ''' <summary>
    ''' Compared by value. Reading a response whose Success element is missing yields False, with no
    ''' event raised.
    ''' </summary>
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
    
    ''' <summary>
    ''' Replacing the list raises PropertyChanged("Templates"). Changes to the list's items, or to
    ''' the templates inside it, raise nothing on this wrapper.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Templates() As System.Collections.ObjectModel.ObservableCollection(Of ItemTemplateClass)
        Get
            Return Me.TemplatesField
        End Get
        Set
            If (Object.ReferenceEquals(Me.TemplatesField, value) <> true) Then
                Me.TemplatesField = value
                Me.RaisePropertyChanged("Templates")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Request contract carrying only a SecurityClass and a user number. Its member order on the wire
''' is SecurityDetails, then UserId, following ordinal alphabetical order.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="MetaDataAllocationsRequest", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Public Class MetaDataAllocationsRequest
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SecurityDetailsField As SecurityClass
    
    ''' <summary>
    ''' Integer with default 0 when the element is absent. Note the spelling UserId, not UserID.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UserIdField As Integer
    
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
    ''' Reference comparison: the same SecurityClass instance assigned again raises nothing, while a
    ''' new instance with identical contents raises the event.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SecurityDetails() As SecurityClass
        Get
            Return Me.SecurityDetailsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.SecurityDetailsField, value) <> true) Then
                Me.SecurityDetailsField = value
                Me.RaisePropertyChanged("SecurityDetails")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Spelled UserId, unlike the UserID members of MediaDetails and ItemTemplateClass. Because
    ''' contract names are case-sensitive, code copying between them must map the two explicitly.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UserId() As Integer
        Get
            Return Me.UserIdField
        End Get
        Set
            If (Me.UserIdField.Equals(value) <> true) Then
                Me.UserIdField = value
                Me.RaisePropertyChanged("UserId")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Sends the property name exactly as each setter passes it, for example "UserId", so a
    ''' listener filtering on "UserID" will never match.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class
