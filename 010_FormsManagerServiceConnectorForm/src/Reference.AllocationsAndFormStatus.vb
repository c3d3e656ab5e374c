' Defines the data-contract types that carry allocation and filled-form-status data to and from
' the FormsManagerService endpoint: result envelopes that pair a Success flag and an Errors
' collection with a payload, a set request that pairs allocations with security details, and a
' status record with an RGB colour. Every class keeps incoming elements it does not recognise in
' ExtensionData, so they survive being read and sent back. Every property setter raises
' PropertyChanged only when the stored value actually changes, so bound views refresh without
' extra events. Option Strict blocks implicit narrowing and late binding in these types, and
' Option Explicit requires every variable to be declared.
Option Strict On
Option Explicit On



''' <summary>
''' The contract Name and Namespace are the identity the serializer matches on the wire. The class
''' can be renamed in code without breaking the service as long as Name stays the same. Changing
''' either string makes the service's elements stop mapping onto this type.
''' </summary>
<System.Runtime.Serialization.DataContractAttribute(Name:="MetaDataAllocationsResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
Public Class MetaDataAllocationsResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' NonSerialized keeps unknown-member data out of formatter-based serialization of this
    ''' Serializable class. Only the data-contract path fills and reads it, through
    ''' IExtensibleDataObject.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets formatter-based deserialization accept payloads that lack this field and
    ''' leave it at its default. For Errors that default is Nothing, so callers must check for
    ''' Nothing before enumerating it.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MetaDataAllocationsField As System.Collections.ObjectModel.ObservableCollection(Of MetaDataAllocation)
    
    ''' <summary>
    ''' A reply with no Success element deserializes as False, which is the same value an explicit
    ''' failure produces.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SuccessField As Boolean
    
    ''' <summary>
    ''' The serializer writes here any elements it could not map to a DataMember, and reads them
    ''' back when this object is serialized again. Browsable(false) keeps it out of property grids.
    ''' Its setter raises no PropertyChanged because it is not display data.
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
            ' Change detection is by reference. Assigning a different collection instance raises
            ' "Errors" even if it holds the same items. Adding or removing items in the current
            ' collection raises nothing here; only the collection's own CollectionChanged event
            ' fires.
            If (Object.ReferenceEquals(Me.ErrorsField, value) <> true) Then
                Me.ErrorsField = value
                Me.RaisePropertyChanged("Errors")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property MetaDataAllocations() As System.Collections.ObjectModel.ObservableCollection(Of MetaDataAllocation)
        Get
            Return Me.MetaDataAllocationsField
        End Get
        Set
            ' Same rule as Errors. A view bound to this property sees a new list only when a new
            ' collection instance is assigned. Item edits inside the existing collection surface
            ' only through that collection's events.
            If (Object.ReferenceEquals(Me.MetaDataAllocationsField, value) <> true) Then
                Me.MetaDataAllocationsField = value
                Me.RaisePropertyChanged("MetaDataAllocations")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Success() As Boolean
        Get
            Return Me.SuccessField
        End Get
        Set
            ' Booleans compare by value. Setting False on a field that already holds False returns
            ' without raising, so repeated identical replies cause no refresh.
            If (Me.SuccessField.Equals(value) <> true) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Visual Basic backs this event with the hidden field PropertyChangedEvent, which
    ''' RaisePropertyChanged reads directly.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' All property setters in this class funnel through here with their own property name as a
    ''' literal. Renaming a property without updating its string leaves listeners watching a name
    ''' that never arrives.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' The delegate is copied to a local first, so the null check and the call below use the
        ' same delegate even if a handler is removed in between.
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        ' With no subscribers the field is Nothing and the change passes silently.
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' One allocation row carries Active, Id, MetaDataId and UserId as plain values. No member of this
''' class refers to another object.
''' </summary>
<System.Runtime.Serialization.DataContractAttribute(Name:="MetaDataAllocation", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
Public Class MetaDataAllocation
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean
    
    ''' <summary>
    ''' An absent Id element leaves 0, so a zero Id here can also mean the element was missing from
    ''' the payload.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private IdField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MetaDataIdField As Integer
    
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
    ''' With no Order set on its DataMembers, the serializer writes this class's members
    ''' alphabetically: Active, Id, MetaDataId, UserId. Their declaration order does not affect the
    ''' wire format.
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
    Public Property Id() As Integer
        Get
            Return Me.IdField
        End Get
        Set
            ' Integer comparison is by value. Setting Id from 5 to 5 raises nothing, while 5 to 6
            ' raises "Id" once.
            If (Me.IdField.Equals(value) <> true) Then
                Me.IdField = value
                Me.RaisePropertyChanged("Id")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property MetaDataId() As Integer
        Get
            Return Me.MetaDataIdField
        End Get
        Set
            If (Me.MetaDataIdField.Equals(value) <> true) Then
                Me.MetaDataIdField = value
                Me.RaisePropertyChanged("MetaDataId")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' UserId follows the same value-compare rule. Any Integer, including negative numbers, is
    ''' stored unchanged, because no range check runs in the setter.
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
    ''' This is a separate copy of the notifier. Events raised here carry this MetaDataAllocation as
    ''' sender, not the result or request that holds it in its collection.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' The outgoing request pairs the allocation rows to store with a SecurityClass instance. Both
''' default to Nothing until assigned, and nothing in this class checks that either has been set
''' before sending.
''' </summary>
<System.Runtime.Serialization.DataContractAttribute(Name:="MetaDataAllocationsSetRequest", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
Public Class MetaDataAllocationsSetRequest
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MetaDataAllocationsField As System.Collections.ObjectModel.ObservableCollection(Of MetaDataAllocation)
    
    ''' <summary>
    ''' Only the reference is held. Changes made later to the same SecurityClass instance travel
    ''' with the request if it is sent afterwards.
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
    Public Property MetaDataAllocations() As System.Collections.ObjectModel.ObservableCollection(Of MetaDataAllocation)
        Get
            Return Me.MetaDataAllocationsField
        End Get
        Set
            ' Reference comparison as in the result class. Reassigning the same collection
            ' instance raises nothing.
            If (Object.ReferenceEquals(Me.MetaDataAllocationsField, value) <> true) Then
                Me.MetaDataAllocationsField = value
                Me.RaisePropertyChanged("MetaDataAllocations")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SecurityDetails() As SecurityClass
        Get
            Return Me.SecurityDetailsField
        End Get
        Set
            ' Assigning a different SecurityClass object raises "SecurityDetails" even if it holds
            ' identical values, because only object identity is compared.
            If (Object.ReferenceEquals(Me.SecurityDetailsField, value) <> true) Then
                Me.SecurityDetailsField = value
                Me.RaisePropertyChanged("SecurityDetails")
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

''' <summary>
''' A status record for a filled form. It combines identifiers, two Boolean flags, a display name
''' and a FormationColor, and carries its own SecurityDetails so it can be sent back to the service
''' as well as received.
''' </summary>
<System.Runtime.Serialization.DataContractAttribute(Name:="FilledFormStatus", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
Public Class FilledFormStatus
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Active and PeriodCompleteStatus are independent Booleans. Nothing in this class ties one to
    ''' the other or to FrmFilledStatusID.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FrmFilledStatusIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private PeriodCompleteStatusField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SecurityDetailsField As SecurityClass
    
    ''' <summary>
    ''' The colour is a separate object. An absent StatusColor element leaves Nothing, so readers of
    ''' Red, Green or Blue must check for Nothing first.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private StatusColorField As FormationColor
    
    ''' <summary>
    ''' Missing names deserialize as Nothing, not as an empty string.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private StatusNameField As String
    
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
    Public Property FrmFilledStatusID() As Integer
        Get
            Return Me.FrmFilledStatusIDField
        End Get
        Set
            If (Me.FrmFilledStatusIDField.Equals(value) <> true) Then
                Me.FrmFilledStatusIDField = value
                Me.RaisePropertyChanged("FrmFilledStatusID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property PeriodCompleteStatus() As Boolean
        Get
            Return Me.PeriodCompleteStatusField
        End Get
        Set
            If (Me.PeriodCompleteStatusField.Equals(value) <> true) Then
                Me.PeriodCompleteStatusField = value
                Me.RaisePropertyChanged("PeriodCompleteStatus")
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
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property StatusColor() As FormationColor
        Get
            Return Me.StatusColorField
        End Get
        Set
            ' Comparison is by reference. Assigning a new FormationColor with the same Red, Green
            ' and Blue still raises "StatusColor". Changing Red on the existing colour raises only
            ' the colour's own event, not this one.
            If (Object.ReferenceEquals(Me.StatusColorField, value) <> true) Then
                Me.StatusColorField = value
                Me.RaisePropertyChanged("StatusColor")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property StatusName() As String
        Get
            Return Me.StatusNameField
        End Get
        Set
            ' Strings are also compared by reference here. Assigning "Open" built at run time over
            ' a stored "Open" from another instance can still raise "StatusName", while assigning
            ' the identical instance does not.
            If (Object.ReferenceEquals(Me.StatusNameField, value) <> true) Then
                Me.StatusNameField = value
                Me.RaisePropertyChanged("StatusName")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Events raised here name FilledFormStatus properties only. Listeners on a
    ''' FilledFormStatusResult see a change only when its FilledFormStatusDetails reference is
    ''' replaced.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Three Integer channels describe a colour on the wire. Converting them to a drawable colour is
''' left to the consumer.
''' </summary>
<System.Runtime.Serialization.DataContractAttribute(Name:="FormationColor", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
Public Class FormationColor
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' The setters store any Integer, so a value such as 300 or -1 is kept as received. Code that
    ''' builds a colour from these values must handle values outside 0 to 255 itself.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private BlueField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private GreenField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private RedField As Integer
    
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
    Public Property Blue() As Integer
        Get
            Return Me.BlueField
        End Get
        Set
            ' Value comparison means setting Blue to its current number raises nothing. A change
            ' raises exactly one "Blue" event.
            If (Me.BlueField.Equals(value) <> true) Then
                Me.BlueField = value
                Me.RaisePropertyChanged("Blue")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Green() As Integer
        Get
            Return Me.GreenField
        End Get
        Set
            If (Me.GreenField.Equals(value) <> true) Then
                Me.GreenField = value
                Me.RaisePropertyChanged("Green")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Red() As Integer
        Get
            Return Me.RedField
        End Get
        Set
            If (Me.RedField.Equals(value) <> true) Then
                Me.RedField = value
                Me.RaisePropertyChanged("Red")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Each channel raises its own event, so changing all three channels produces three separate
    ''' PropertyChanged calls with the names "Red", "Green" and "Blue".
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' A reply envelope for a single status record. Callers read Success, then Errors, then
''' FilledFormStatusDetails, which may be Nothing when the element was absent.
''' </summary>
<System.Runtime.Serialization.DataContractAttribute(Name:="FilledFormStatusResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
Public Class FilledFormStatusResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
    ''' <summary>
    ''' A single record, not a collection. An absent element leaves Nothing rather than an empty
    ''' FilledFormStatus.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FilledFormStatusDetailsField As FilledFormStatus
    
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
            ' The Errors collection type matches the one in MetaDataAllocationsResult, so code
            ' that reports errors can handle both result kinds the same way.
            If (Object.ReferenceEquals(Me.ErrorsField, value) <> true) Then
                Me.ErrorsField = value
                Me.RaisePropertyChanged("Errors")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FilledFormStatusDetails() As FilledFormStatus
        Get
            Return Me.FilledFormStatusDetailsField
        End Get
        Set
            ' Replacing the details object raises "FilledFormStatusDetails". Edits to fields of
            ' the current details object raise only on that object.
            If (Object.ReferenceEquals(Me.FilledFormStatusDetailsField, value) <> true) Then
                Me.FilledFormStatusDetailsField = value
                Me.RaisePropertyChanged("FilledFormStatusDetails")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Success() As Boolean
        Get
            Return Me.SuccessField
        End Get
        Set
            ' As in the allocations result, a missing Success element reads as False.
            If (Me.SuccessField.Equals(value) <> true) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' This copy mirrors the other notifiers. It reads the hidden event field once and calls it
    ''' only when at least one handler is attached.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
