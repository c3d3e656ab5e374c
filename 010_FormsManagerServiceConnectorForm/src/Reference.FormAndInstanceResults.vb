' Data contracts that carry form-service results across a DataContractSerializer boundary.
' FormStructureReturn and InstanceDetailsResult each pair a Success flag with an Errors collection
' and a payload. ListInstanceResult pairs Success with a single Errors object and a DataTable.
' FilledFormData and InstanceDetails are payload records, and InstanceDetails is nested inside
' InstanceDetailsResult. Every class follows one pattern: a private backing field per member, a
' public DataMember property whose setter stores a value only when it differs from the current one
' and then raises PropertyChanged with the property name, and an ExtensionData slot that holds
' unrecognised incoming members so they survive a later re-serialization. No class validates input
' or runs logic beyond change notification, so every member may arrive at its type's default.
Option Strict On
Option Explicit On



<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="FormStructureReturn", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Partial Public Class FormStructureReturn
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Holds members found in incoming XML that this contract does not declare. The data contract
    ''' serializer fills this field through ExtensionData and writes it back out. NonSerialized
    ''' keeps it out of formatter-based serialization driven by SerializableAttribute, so that path
    ''' does not carry these leftovers.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets formatter-based deserialization succeed when a stream lacks this field.
    ''' In that case the collection stays Nothing, so readers must check for Nothing before
    ''' enumerating Errors.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
    ''' <summary>
    ''' Follows the same rule as ErrorsField: an absent FormStructure deserializes as Nothing, not
    ''' as an empty collection.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormStructureField As System.Collections.ObjectModel.ObservableCollection(Of FormStructureDetails)
    
    ''' <summary>
    ''' An absent Success reads as False, so a reply that lacks the flag cannot be told apart from
    ''' an explicit False.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SuccessField As Boolean
    
    ''' <summary>
    ''' Browsable(false) hides this property from designer property grids. The setter has no
    ''' equality check and raises no PropertyChanged, because this slot is serializer bookkeeping
    ''' rather than a data member.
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
            ' Compares references, not contents. Assigning the instance already held does nothing,
            ' while assigning a different collection with identical items still raises the event.
            ' Adding or removing items inside the held collection bypasses this setter;
            ' ObservableCollection reports those changes through its own CollectionChanged event.
            If (Object.ReferenceEquals(Me.ErrorsField, value) <> true) Then
                Me.ErrorsField = value
                ' The string passed must match the property name exactly, because listeners use it
                ' to decide which member to re-read.
                Me.RaisePropertyChanged("Errors")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormStructure() As System.Collections.ObjectModel.ObservableCollection(Of FormStructureDetails)
        Get
            Return Me.FormStructureField
        End Get
        Set
            ' Replacing the list raises FormStructure once. Assigning that same list a second time
            ' raises nothing.
            If (Object.ReferenceEquals(Me.FormStructureField, value) <> true) Then
                Me.FormStructureField = value
                Me.RaisePropertyChanged("FormStructure")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Success() As Boolean
        Get
            Return Me.SuccessField
        End Get
        Set
            ' Boolean Equals compares by value, so setting True twice stores it once and notifies
            ' once. The first assignment of False to a fresh object raises nothing, because the
            ' field already defaults to False.
            If (Me.SuccessField.Equals(value) <> true) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Every data-member setter in this class uses this method to notify listeners, passing its own
    ''' property name. It fires synchronously on the calling thread, so handlers run before the
    ''' setter returns.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' PropertyChangedEvent is the hidden delegate field that Visual Basic declares for the
        ' PropertyChanged event. Copying it into a local first means that if another thread
        ' removes a handler between the test and the call, the invocation cannot hit a null
        ' reference.
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        ' With no subscribers the delegate is Nothing, and the new value is stored without
        ' notification.
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="FilledFormData", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Partial Public Class FilledFormData
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' FilledFormData is a flat record. Each member is a string, number, date, flag or integer
    ''' collection, and none is derived from another inside this class.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Carried as an opaque string; nothing in this class computes it or checks it against
    ''' FormFilledData.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CheckSumField As String
    
    ''' <summary>
    ''' Defaults to Date.MinValue when absent from the incoming data.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CreatedOnField As Date
    
    ''' <summary>
    ''' Integer members default to 0 when absent, so a zero ID cannot be told apart from a missing
    ''' one here.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FilledFormIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FilledFormNameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormFilledDataField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormNameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormStrucIdField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private Have_NotificationField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private InstantIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MetaTypeField As Integer
    
    ''' <summary>
    ''' The only collection in FilledFormData. It is Nothing, not empty, when the member is absent.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private NotificationTemplatesField As System.Collections.ObjectModel.ObservableCollection(Of Integer)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ParentIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private StatusField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UserIDField As Integer
    
    ''' <summary>
    ''' Works the same as in FormStructureReturn: no equality check and no notification.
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
    Public Property CheckSum() As String
        Get
            Return Me.CheckSumField
        End Get
        Set
            ' Strings are compared by reference, not by text. Assigning a separately built string
            ' equal to the current one, such as two results of concatenating the same parts, still
            ' counts as a change and raises CheckSum.
            If (Object.ReferenceEquals(Me.CheckSumField, value) <> true) Then
                Me.CheckSumField = value
                Me.RaisePropertyChanged("CheckSum")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CreatedOn() As Date
        Get
            Return Me.CreatedOnField
        End Get
        Set
            ' Date.Equals compares ticks only. A value that differs just in Kind, for example the
            ' same ticks marked Utc instead of Local, is treated as unchanged and is not stored.
            If (Me.CreatedOnField.Equals(value) <> true) Then
                Me.CreatedOnField = value
                Me.RaisePropertyChanged("CreatedOn")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FilledFormID() As Integer
        Get
            Return Me.FilledFormIDField
        End Get
        Set
            ' Integer Equals compares values. With 5 held, setting 5 raises nothing; setting 6
            ' stores it and raises FilledFormID.
            If (Me.FilledFormIDField.Equals(value) <> true) Then
                Me.FilledFormIDField = value
                Me.RaisePropertyChanged("FilledFormID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FilledFormName() As String
        Get
            Return Me.FilledFormNameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FilledFormNameField, value) <> true) Then
                Me.FilledFormNameField = value
                Me.RaisePropertyChanged("FilledFormName")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormFilledData() As String
        Get
            Return Me.FormFilledDataField
        End Get
        Set
            ' FormFilledData is held as one opaque string, and the same reference rule as CheckSum
            ' decides whether a change is raised.
            If (Object.ReferenceEquals(Me.FormFilledDataField, value) <> true) Then
                Me.FormFilledDataField = value
                Me.RaisePropertyChanged("FormFilledData")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormName() As String
        Get
            Return Me.FormNameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FormNameField, value) <> true) Then
                Me.FormNameField = value
                Me.RaisePropertyChanged("FormName")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormStrucId() As Integer
        Get
            Return Me.FormStrucIdField
        End Get
        Set
            If (Me.FormStrucIdField.Equals(value) <> true) Then
                Me.FormStrucIdField = value
                Me.RaisePropertyChanged("FormStrucId")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Have_Notification() As Boolean
        Get
            Return Me.Have_NotificationField
        End Get
        Set
            ' Have_Notification and NotificationTemplates are independent; setting one never
            ' changes or checks the other.
            If (Me.Have_NotificationField.Equals(value) <> true) Then
                Me.Have_NotificationField = value
                Me.RaisePropertyChanged("Have_Notification")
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
    Public Property MetaType() As Integer
        Get
            Return Me.MetaTypeField
        End Get
        Set
            If (Me.MetaTypeField.Equals(value) <> true) Then
                Me.MetaTypeField = value
                Me.RaisePropertyChanged("MetaType")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property NotificationTemplates() As System.Collections.ObjectModel.ObservableCollection(Of Integer)
        Get
            Return Me.NotificationTemplatesField
        End Get
        Set
            ' Swapping in a new list raises NotificationTemplates, but editing the held list does
            ' not. Listeners that need item-level changes must also subscribe to the collection's
            ' CollectionChanged event.
            If (Object.ReferenceEquals(Me.NotificationTemplatesField, value) <> true) Then
                Me.NotificationTemplatesField = value
                Me.RaisePropertyChanged("NotificationTemplates")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ParentID() As Integer
        Get
            Return Me.ParentIDField
        End Get
        Set
            If (Me.ParentIDField.Equals(value) <> true) Then
                Me.ParentIDField = value
                Me.RaisePropertyChanged("ParentID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Status() As Integer
        Get
            Return Me.StatusField
        End Get
        Set
            If (Me.StatusField.Equals(value) <> true) Then
                Me.StatusField = value
                Me.RaisePropertyChanged("Status")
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
    
    ''' <summary>
    ''' Serves all 14 data-member setters of FilledFormData through the same snapshot-then-invoke
    ''' steps.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="InstanceDetails", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Partial Public Class InstanceDetails
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' InstanceDetails is both a standalone record and the payload nested inside
    ''' InstanceDetailsResult.Instnace. As a result, this object can raise its own events while its
    ''' parent raises none.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIdField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CreatedOnField As Date
    
    ''' <summary>
    ''' Stored separately from FilledList. Nothing in this class derives one from the other or keeps
    ''' them in step, so this value can differ from FilledList.Count.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FilledFormCountField As Integer
    
    ''' <summary>
    ''' A list of FormClass objects; it is Nothing when absent from the incoming data.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FilledListField As System.Collections.ObjectModel.ObservableCollection(Of FormClass)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private InstanceIDField As Integer
    
    ''' <summary>
    ''' Typed as the MetaDataTypes enum. An absent value deserializes to the enum's zero value,
    ''' whether or not that value is a named member.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MetaDataTypeField As MetaDataTypes
    
    ''' <summary>
    ''' ModifiedDate and CreatedOn are independent; no ordering between them is enforced here.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ModifiedDateField As Date
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private NameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private NotesField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private StatusField As Integer
    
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
    Public Property CompanyId() As Integer
        Get
            Return Me.CompanyIdField
        End Get
        Set
            If (Me.CompanyIdField.Equals(value) <> true) Then
                Me.CompanyIdField = value
                Me.RaisePropertyChanged("CompanyId")
            End If
        End Set
    End Property
    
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
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FilledFormCount() As Integer
        Get
            Return Me.FilledFormCountField
        End Get
        Set
            ' Example: with FilledFormCount at 3, assigning 3 does nothing, and assigning 4 stores
            ' it and raises FilledFormCount, however many items FilledList holds.
            If (Me.FilledFormCountField.Equals(value) <> true) Then
                Me.FilledFormCountField = value
                Me.RaisePropertyChanged("FilledFormCount")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FilledList() As System.Collections.ObjectModel.ObservableCollection(Of FormClass)
        Get
            Return Me.FilledListField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FilledListField, value) <> true) Then
                Me.FilledListField = value
                Me.RaisePropertyChanged("FilledList")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property InstanceID() As Integer
        Get
            Return Me.InstanceIDField
        End Get
        Set
            If (Me.InstanceIDField.Equals(value) <> true) Then
                Me.InstanceIDField = value
                Me.RaisePropertyChanged("InstanceID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property MetaDataType() As MetaDataTypes
        Get
            Return Me.MetaDataTypeField
        End Get
        Set
            ' Enum Equals compares the underlying value, so only assigning a different value
            ' raises MetaDataType.
            If (Me.MetaDataTypeField.Equals(value) <> true) Then
                Me.MetaDataTypeField = value
                Me.RaisePropertyChanged("MetaDataType")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ModifiedDate() As Date
        Get
            Return Me.ModifiedDateField
        End Get
        Set
            If (Me.ModifiedDateField.Equals(value) <> true) Then
                Me.ModifiedDateField = value
                Me.RaisePropertyChanged("ModifiedDate")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Name() As String
        Get
            Return Me.NameField
        End Get
        Set
            ' Uses the reference comparison again: a Name with the same text but a new string
            ' instance still raises the event.
            If (Object.ReferenceEquals(Me.NameField, value) <> true) Then
                Me.NameField = value
                Me.RaisePropertyChanged("Name")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Notes() As String
        Get
            Return Me.NotesField
        End Get
        Set
            If (Object.ReferenceEquals(Me.NotesField, value) <> true) Then
                Me.NotesField = value
                Me.RaisePropertyChanged("Notes")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Status() As Integer
        Get
            Return Me.StatusField
        End Get
        Set
            If (Me.StatusField.Equals(value) <> true) Then
                Me.StatusField = value
                Me.RaisePropertyChanged("Status")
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
    
    ''' <summary>
    ''' Serves all twelve data-member setters of InstanceDetails. Events from this object are not
    ''' forwarded to any InstanceDetailsResult that holds it.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="InstanceDetailsResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Partial Public Class InstanceDetailsResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' InstanceDetailsResult wraps one InstanceDetails with the same Success-plus-Errors shape as
    ''' FormStructureReturn.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
    ''' <summary>
    ''' Holds a nested InstanceDetails. It is Nothing when absent, so reading its members needs a
    ''' Nothing check first.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private InstnaceField As InstanceDetails
    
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
            ' Reference comparison: handing back the same Errors collection raises nothing, and
            ' item changes surface only through CollectionChanged.
            If (Object.ReferenceEquals(Me.ErrorsField, value) <> true) Then
                Me.ErrorsField = value
                Me.RaisePropertyChanged("Errors")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Instnace() As InstanceDetails
        Get
            Return Me.InstnaceField
        End Get
        Set
            ' Only replacing the whole InstanceDetails raises Instnace. Edits to the nested
            ' object's members raise PropertyChanged on that object, so a listener attached only
            ' here misses them.
            If (Object.ReferenceEquals(Me.InstnaceField, value) <> true) Then
                Me.InstnaceField = value
                Me.RaisePropertyChanged("Instnace")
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
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Same notification path as in the other classes. Each class declares its own copy because
    ''' they share no base class beyond Object.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="ListInstanceResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Partial Public Class ListInstanceResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Unlike the other two result classes, Errors here is a single Errors object rather than a
    ''' collection. Code shared across result types therefore has to handle the two shapes
    ''' separately.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As Errors
    
    ''' <summary>
    ''' The DataTable travels through the serializer as XML together with its schema. The data
    ''' contract serializer rejects a table whose TableName is not set, so any code that fills this
    ''' member must name the table.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private InstanceField As System.Data.DataTable
    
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
    Public Property Errors() As Errors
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
    Public Property Instance() As System.Data.DataTable
        Get
            Return Me.InstanceField
        End Get
        Set
            ' Adding rows to the held table or editing it does not pass through this setter; only
            ' assigning a different table raises Instance.
            If (Object.ReferenceEquals(Me.InstanceField, value) <> true) Then
                Me.InstanceField = value
                Me.RaisePropertyChanged("Instance")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Success() As Boolean
        Get
            Return Me.SuccessField
        End Get
        Set
            ' An absent Success reads as False here as well.
            If (Me.SuccessField.Equals(value) <> true) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Runs the same snapshot-then-invoke steps for the three data-member setters of
    ''' ListInstanceResult.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
