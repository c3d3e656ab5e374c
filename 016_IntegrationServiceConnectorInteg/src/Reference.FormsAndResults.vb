' Defines serializable data contracts for a forms service: people, forms, metadata items, a
' form-manager result with its errors, and a media request. Every class follows one pattern:
' private backing fields, DataMember properties whose setters store a new value and raise
' PropertyChanged only when it differs, and an ExtensionData slot that keeps members the receiver
' does not know. Because DataMember sits on the properties, the data contract serializer reads and
' writes through these getters and setters, so setter logic also runs while a message is
' deserialized. FormManagerResult ties the other types together by holding a FormManagerClass
' payload and a collection of Errors1 entries, and AllMediaRequest pairs a filled form ID with a
' SecurityClass object.
Option Strict On
Option Explicit On



''' <summary>
''' Person record. Wire element names come from the property names, so renaming a property changes
''' the contract even if the code still compiles. DebuggerStepThrough makes the debugger step over
''' these accessors unless a breakpoint is set inside them.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="MDPerson", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Public Class MDPerson
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Holds contract members that arrived in a message but have no matching property, so a newer
    ''' sender's extra data survives a read-modify-send round trip. NonSerialized keeps it out of
    ''' binary serialization, which applies because the class is also marked Serializable.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets binary deserialization accept a stream that lacks this field, leaving
    ''' False, Nothing or 0 instead of failing.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EmailField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EmployeeNoField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FirstNameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private LastNameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TelephoneField As String
    
    ''' <summary>
    ''' Browsable(False) hides this plumbing property from property grids. The setter stores the
    ''' object as given with no change notification because it is not business data.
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
    Public Property Active() As Boolean
        Get
            Return Me.ActiveField
        End Get
        Set
            ' Value types compare by content, so assigning True twice raises PropertyChanged only
            ' on the first assignment that actually changes the stored value.
            If (Me.ActiveField.Equals(value) <> true) Then
                Me.ActiveField = value
                Me.RaisePropertyChanged("Active")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Email() As String
        Get
            Return Me.EmailField
        End Get
        Set
            ' Strings compare by reference, not by content. If Email holds "a" and a different
            ' String instance with the same text is assigned, for example one built at runtime,
            ' the event still fires. Assigning Nothing over Nothing raises nothing.
            If (Object.ReferenceEquals(Me.EmailField, value) <> true) Then
                Me.EmailField = value
                Me.RaisePropertyChanged("Email")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property EmployeeNo() As String
        Get
            Return Me.EmployeeNoField
        End Get
        Set
            If (Object.ReferenceEquals(Me.EmployeeNoField, value) <> true) Then
                Me.EmployeeNoField = value
                Me.RaisePropertyChanged("EmployeeNo")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FirstName() As String
        Get
            Return Me.FirstNameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FirstNameField, value) <> true) Then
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
            If (Object.ReferenceEquals(Me.LastNameField, value) <> true) Then
                Me.LastNameField = value
                Me.RaisePropertyChanged("LastName")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Telephone() As String
        Get
            Return Me.TelephoneField
        End Get
        Set
            If (Object.ReferenceEquals(Me.TelephoneField, value) <> true) Then
                Me.TelephoneField = value
                Me.RaisePropertyChanged("Telephone")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Bound UI and other listeners subscribe here to hear about property changes. VB stores the
    ''' delegate list in the hidden PropertyChangedEvent field that RaisePropertyChanged reads.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' Copying the delegate into a local before the test means a handler removed on another
        ' thread between the check and the call cannot cause a NullReferenceException on the
        ' invoke.
        Dim changedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        ' With no subscribers the delegate is Nothing and the method does nothing. This is the
        ' normal state during deserialization, before any handler is attached.
        If (Not (changedHandler) Is Nothing) Then
            changedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Form record that carries the form definition, the filled-in data and their identifiers together.
''' It shares the contract namespace of MDPerson, MDItem, FormManagerResult and Errors1.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="FormClass", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Public Class FormClass
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' The wire name is uppercase "ACTIVE" here, unlike "Active" on MDPerson and MDItem. XML
    ''' element names are case-sensitive, so the two are not interchangeable in messages.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ACTIVEField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CheckSumField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FilledFormDataField As String
    
    ''' <summary>
    ''' DataMember defaults to not required, so a message without FilledFormID leaves 0. The code
    ''' cannot tell an absent ID from an explicit 0.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FilledFormIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FilledFormNameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormStructureField As String
    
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
    Public Property ACTIVE() As Boolean
        Get
            Return Me.ACTIVEField
        End Get
        Set
            If (Me.ACTIVEField.Equals(value) <> true) Then
                Me.ACTIVEField = value
                Me.RaisePropertyChanged("ACTIVE")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CheckSum() As String
        Get
            Return Me.CheckSumField
        End Get
        Set
            ' CheckSum travels as an opaque string. Nothing here computes or checks it.
            If (Object.ReferenceEquals(Me.CheckSumField, value) <> true) Then
                Me.CheckSumField = value
                Me.RaisePropertyChanged("CheckSum")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FilledFormData() As String
        Get
            Return Me.FilledFormDataField
        End Get
        Set
            ' FilledFormData and FormStructure are plain strings. Any format inside them is not
            ' interpreted by this class.
            If (Object.ReferenceEquals(Me.FilledFormDataField, value) <> true) Then
                Me.FilledFormDataField = value
                Me.RaisePropertyChanged("FilledFormData")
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
    Public Property FormID() As Integer
        Get
            Return Me.FormIDField
        End Get
        Set
            ' Assigning the same integer again, for example 5 after 5, is a no-op with no event.
            If (Me.FormIDField.Equals(value) <> true) Then
                Me.FormIDField = value
                Me.RaisePropertyChanged("FormID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormStructure() As String
        Get
            Return Me.FormStructureField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FormStructureField, value) <> true) Then
                Me.FormStructureField = value
                Me.RaisePropertyChanged("FormStructure")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim changedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (changedHandler) Is Nothing) Then
            changedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Metadata item: a typed value with a description and an owning template ID.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="MDItem", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Public Class MDItem
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DescriptionField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TemplateIdField As Integer
    
    ''' <summary>
    ''' Typed as MetaDataDataType. The setter below compares it by value through Equals rather than
    ''' by reference.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TypeField As MetaDataDataType
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ValueField As String
    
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
    Public Property Description() As String
        Get
            Return Me.DescriptionField
        End Get
        Set
            If (Object.ReferenceEquals(Me.DescriptionField, value) <> true) Then
                Me.DescriptionField = value
                Me.RaisePropertyChanged("Description")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property TemplateId() As Integer
        Get
            Return Me.TemplateIdField
        End Get
        Set
            If (Me.TemplateIdField.Equals(value) <> true) Then
                Me.TemplateIdField = value
                Me.RaisePropertyChanged("TemplateId")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Type() As MetaDataDataType
        Get
            Return Me.TypeField
        End Get
        Set
            ' Equals is used here because Type goes through the value-type branch of the pattern.
            ' Assigning an equal value raises no event.
            If (Me.TypeField.Equals(value) <> true) Then
                Me.TypeField = value
                Me.RaisePropertyChanged("Type")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Value() As String
        Get
            Return Me.ValueField
        End Get
        Set
            ' Inside this setter the lowercase value names the implicit setter parameter, not the
            ' Value property, because VB names are case-insensitive. So the field receives the
            ' incoming string, compared by reference as for the other strings.
            If (Object.ReferenceEquals(Me.ValueField, value) <> true) Then
                Me.ValueField = value
                Me.RaisePropertyChanged("Value")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim changedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (changedHandler) Is Nothing) Then
            changedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Outcome returned by a form-manager call: a Success flag, an optional checksum, the filled forms
''' payload and a list of errors. Callers read Success and Errors together, since both are sent as
''' independent members.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="FormManagerResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Public Class FormManagerResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CheckSumField As String
    
    ''' <summary>
    ''' Errors is an ObservableCollection, so the serializer builds it as a list of Errors contract
    ''' items. When the member is absent from the message, the field stays Nothing rather than
    ''' holding an empty collection.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors1)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FilledFormsField As FormManagerClass
    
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
    Public Property CheckSum() As String
        Get
            Return Me.CheckSumField
        End Get
        Set
            If (Object.ReferenceEquals(Me.CheckSumField, value) <> true) Then
                Me.CheckSumField = value
                Me.RaisePropertyChanged("CheckSum")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Errors() As System.Collections.ObjectModel.ObservableCollection(Of Errors1)
        Get
            Return Me.ErrorsField
        End Get
        Set
            ' PropertyChanged fires only when the whole collection reference is replaced. Adding
            ' or removing items inside it raises nothing on this object; listeners that need those
            ' changes must subscribe to the collection's own CollectionChanged event.
            If (Object.ReferenceEquals(Me.ErrorsField, value) <> true) Then
                Me.ErrorsField = value
                Me.RaisePropertyChanged("Errors")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FilledForms() As FormManagerClass
        Get
            Return Me.FilledFormsField
        End Get
        Set
            ' Replacing the FormManagerClass instance raises "FilledForms". Changes made inside
            ' the existing instance are not reported from here.
            If (Object.ReferenceEquals(Me.FilledFormsField, value) <> true) Then
                Me.FilledFormsField = value
                Me.RaisePropertyChanged("FilledForms")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Success() As Boolean
        Get
            Return Me.SuccessField
        End Get
        Set
            ' Success defaults to False when the member is omitted. A missing flag therefore reads
            ' the same as a reported failure.
            If (Me.SuccessField.Equals(value) <> true) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Same pattern as in the other classes: a local copy, a null check, then a synchronous call on
    ''' the caller's thread. A handler that throws stops the setter after the field has already
    ''' changed.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim changedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (changedHandler) Is Nothing) Then
            changedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' The contract name is "Errors" while the class is Errors1. Messages match on the contract name,
''' so the class can be renamed safely only while Name:="Errors" stays.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="Errors", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Public Class Errors1
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Omitted codes arrive as 0, so 0 cannot be used to tell "no code sent" from a real code of 0.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorCodeField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorTextField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SectionField As String
    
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
    Public Property ErrorCode() As Integer
        Get
            Return Me.ErrorCodeField
        End Get
        Set
            If (Me.ErrorCodeField.Equals(value) <> true) Then
                Me.ErrorCodeField = value
                Me.RaisePropertyChanged("ErrorCode")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ErrorText() As String
        Get
            Return Me.ErrorTextField
        End Get
        Set
            If (Object.ReferenceEquals(Me.ErrorTextField, value) <> true) Then
                Me.ErrorTextField = value
                Me.RaisePropertyChanged("ErrorText")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Section() As String
        Get
            Return Me.SectionField
        End Get
        Set
            ' Section is kept as a free string next to ErrorText. Any link to a form section is up
            ' to the caller.
            If (Object.ReferenceEquals(Me.SectionField, value) <> true) Then
                Me.SectionField = value
                Me.RaisePropertyChanged("Section")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim changedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (changedHandler) Is Nothing) Then
            changedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Request object in a different contract namespace from the forms types above. Moving it to the
''' other namespace would break matching with peers that expect the current one, even though the
''' class shape is unchanged.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="AllMediaRequest", [Namespace]:="http://schemas.datacontract.org/2004/07/IntegrationService"),  _
 System.SerializableAttribute()>  _
Public Class AllMediaRequest
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' ID of the filled form whose media is requested. An unset value is sent as 0 because
    ''' DataMember emits default values.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FilledFormIDField As Integer
    
    ''' <summary>
    ''' SecurityDetails is carried as a nested SecurityClass object. When it is Nothing, the
    ''' serializer writes an explicit nil element.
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
    Public Property SecurityDetails() As SecurityClass
        Get
            Return Me.SecurityDetailsField
        End Get
        Set
            ' Assigning the same SecurityClass instance again raises no event, and changing
            ' members inside it is not reported here. Only swapping in a different instance,
            ' including Nothing, raises "SecurityDetails".
            If (Object.ReferenceEquals(Me.SecurityDetailsField, value) <> true) Then
                Me.SecurityDetailsField = value
                Me.RaisePropertyChanged("SecurityDetails")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Handlers receive this request as the sender and "FilledFormID" or "SecurityDetails" as the
    ''' property name. These names must match the property names exactly for data binding to
    ''' refresh.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim changedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (changedHandler) Is Nothing) Then
            changedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
