' Defines the data shapes exchanged with the forms manager service through DataContractSerializer.
' FormManagerClass is the top-level record: it links one MDProperty (Building), one MDCompany, one
' Instance, one SecurityClass1 and an MDPerson, and holds collections of FormClass and MDItem.
' Every class pairs a private backing field with a public data-member property, so the serializer
' reads and writes through the properties. Each setter stores a new value and raises
' PropertyChanged only when it differs from the old one, so bound views or other listeners can
' react to edits. No class validates input: nulls, zeros and empty strings pass through unchanged.
Option Strict On
Option Explicit On



<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="FormManagerClass", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Partial Public Class FormManagerClass
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' NonSerialized keeps this bag out of formatter-based serialization. DataContractSerializer
    ''' reaches it only through ExtensionData, storing there any incoming elements no declared
    ''' member matched and writing them back on the next serialization. This lets a record read from
    ''' a newer service contract be edited and sent back without losing the unknown members.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets a binary formatter stream that lacks this field still deserialize,
    ''' leaving it at the type default. Every field below carries the same attribute. Under
    ''' DataContractSerializer a missing element also leaves the default, so ACTIVE reads False when
    ''' the service omits it.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ACTIVEField As Boolean
    
    ''' <summary>
    ''' Holds the linked MDProperty by reference, so edits made through Building change this same
    ''' object. Those edits raise MDProperty's own PropertyChanged, not this class's Building
    ''' notification.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private BuildingField As MDProperty
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyField As MDCompany
    
    ''' <summary>
    ''' CompanyId is stored apart from Company, and nothing here keeps the two in step. A caller who
    ''' changes one must update the other if the service expects them to agree.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIdField As Integer
    
    ''' <summary>
    ''' Date defaults to Date.MinValue when the service omits this member. A missing timestamp
    ''' therefore can't be told apart from one deliberately set to that value.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CreatedOnField As Date
    
    ''' <summary>
    ''' Only replacing the whole collection goes through the FormDetails setter. Items added to or
    ''' removed from the existing ObservableCollection surface only through its CollectionChanged
    ''' event.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormDetailsField As System.Collections.ObjectModel.ObservableCollection(Of FormClass)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormStructureField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private InstanceDetailsField As Instance
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ItemField As System.Collections.ObjectModel.ObservableCollection(Of MDItem)
    
    ''' <summary>
    ''' Integer members default to 0 when absent from the message, so 0 doubles as "not sent" for
    ''' this ID and for CompanyId and UserID.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MetaDataDetailIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MetaDataTypeField As MetaDataTypes
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MethodField As FormMethodForm
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SearchStrField As String
    
    ''' <summary>
    ''' Points to the credential record described by SecurityClass1 and travels inside the same
    ''' message as the form data.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SecurityField As SecurityClass1
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UserIDField As Integer
    
    ''' <summary>
    ''' The lower-case field and property name sets the serialized element name "person". Because no
    ''' Order is given, DataContractSerializer writes members in ordinal name order, which places
    ''' this element after all the capitalised ones.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private personField As MDPerson
    
    ''' <summary>
    ''' Browsable(false) hides this member from property grids. Unlike the data properties, its
    ''' setter raises no PropertyChanged, so replacing the bag is silent.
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
    ''' With no Name on DataMember, the element name is the property name exactly, here "ACTIVE".
    ''' Renaming the property changes the wire name, and the service would no longer match it.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ACTIVE() As Boolean
        Get
            Return Me.ACTIVEField
        End Get
        Set
            ' Boolean.Equals compares values. Assigning False to a fresh instance raises nothing,
            ' because the field already holds the default False; assigning True raises "ACTIVE"
            ' once, and assigning True again is ignored.
            If (Me.ACTIVEField.Equals(value) <> true) Then
                Me.ACTIVEField = value
                Me.RaisePropertyChanged("ACTIVE")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Building() As MDProperty
        Get
            Return Me.BuildingField
        End Get
        Set
            ' Reference-typed members use ReferenceEquals rather than value equality. Assigning a
            ' different MDProperty whose fields all match the current one still counts as a change
            ' and raises "Building".
            If (Object.ReferenceEquals(Me.BuildingField, value) <> true) Then
                Me.BuildingField = value
                Me.RaisePropertyChanged("Building")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Company() As MDCompany
        Get
            Return Me.CompanyField
        End Get
        Set
            If (Object.ReferenceEquals(Me.CompanyField, value) <> true) Then
                ' The assignment precedes the notification, so handlers reading Company inside
                ' PropertyChanged already see the new object.
                Me.CompanyField = value
                Me.RaisePropertyChanged("Company")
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
            ' Date.Equals compares ticks only, not Kind. Assigning the same instant marked Utc
            ' over one marked Local fails this test, so the field keeps its old Kind and no event
            ' fires.
            If (Me.CreatedOnField.Equals(value) <> true) Then
                Me.CreatedOnField = value
                Me.RaisePropertyChanged("CreatedOn")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormDetails() As System.Collections.ObjectModel.ObservableCollection(Of FormClass)
        Get
            Return Me.FormDetailsField
        End Get
        Set
            ' Setting FormDetails to Nothing is accepted and raises the event; readers of
            ' FormDetails must handle a null collection.
            If (Object.ReferenceEquals(Me.FormDetailsField, value) <> true) Then
                Me.FormDetailsField = value
                Me.RaisePropertyChanged("FormDetails")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormStructure() As String
        Get
            Return Me.FormStructureField
        End Get
        Set
            ' Strings compare by reference here, not by content. For example, if the field holds a
            ' literal "ab" and the new value is built at run time as "a" & "b", the two instances
            ' differ, so the assignment goes through and raises FormStructure. Nothing replacing
            ' Nothing raises nothing, while "" replacing Nothing does.
            If (Object.ReferenceEquals(Me.FormStructureField, value) <> true) Then
                Me.FormStructureField = value
                Me.RaisePropertyChanged("FormStructure")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property InstanceDetails() As Instance
        Get
            Return Me.InstanceDetailsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.InstanceDetailsField, value) <> true) Then
                Me.InstanceDetailsField = value
                Me.RaisePropertyChanged("InstanceDetails")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Item() As System.Collections.ObjectModel.ObservableCollection(Of MDItem)
        Get
            Return Me.ItemField
        End Get
        Set
            ' Same rule as FormDetails: the setter sees only whole-collection replacement, not
            ' changes to items inside the collection.
            If (Object.ReferenceEquals(Me.ItemField, value) <> true) Then
                Me.ItemField = value
                Me.RaisePropertyChanged("Item")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property MetaDataDetailID() As Integer
        Get
            Return Me.MetaDataDetailIDField
        End Get
        Set
            If (Me.MetaDataDetailIDField.Equals(value) <> true) Then
                Me.MetaDataDetailIDField = value
                Me.RaisePropertyChanged("MetaDataDetailID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property MetaDataType() As MetaDataTypes
        Get
            Return Me.MetaDataTypeField
        End Get
        Set
            ' MetaDataType and Method compare through Equals on the field's own type rather than
            ' through ReferenceEquals, so the change test follows whatever equality that type
            ' defines.
            If (Me.MetaDataTypeField.Equals(value) <> true) Then
                Me.MetaDataTypeField = value
                Me.RaisePropertyChanged("MetaDataType")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Method() As FormMethodForm
        Get
            Return Me.MethodField
        End Get
        Set
            If (Me.MethodField.Equals(value) <> true) Then
                Me.MethodField = value
                Me.RaisePropertyChanged("Method")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SearchStr() As String
        Get
            Return Me.SearchStrField
        End Get
        Set
            ' Like every string member here, SearchStr is kept exactly as given; no trimming or
            ' case folding happens before storage or serialization.
            If (Object.ReferenceEquals(Me.SearchStrField, value) <> true) Then
                Me.SearchStrField = value
                Me.RaisePropertyChanged("SearchStr")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Security() As SecurityClass1
        Get
            Return Me.SecurityField
        End Get
        Set
            ' Assigning the same SecurityClass1 instance again raises nothing, even if its inner
            ' fields were edited in between.
            If (Object.ReferenceEquals(Me.SecurityField, value) <> true) Then
                Me.SecurityField = value
                Me.RaisePropertyChanged("Security")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UserID() As Integer
        Get
            Return Me.UserIDField
        End Get
        Set
            ' Assigning 0 to a fresh instance raises nothing, because 0 is already the field's
            ' default.
            If (Me.UserIDField.Equals(value) <> true) Then
                Me.UserIDField = value
                Me.RaisePropertyChanged("UserID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property person() As MDPerson
        Get
            Return Me.personField
        End Get
        Set
            ' The name passed to RaisePropertyChanged matches the property's lower-case spelling.
            ' Listeners that filter on PropertyName must use "person", not "Person".
            If (Object.ReferenceEquals(Me.personField, value) <> true) Then
                Me.personField = value
                Me.RaisePropertyChanged("person")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Handlers run synchronously on the thread that performed the assignment, before the setter
    ''' returns.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' RaiseEvent does nothing when no handler is attached, so a setter works on an unobserved
    ''' instance. The method is Protected, so other partial parts or subclasses can raise
    ''' notifications. The string passed in must match a property name exactly for name-based
    ''' binding to refresh.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="MDProperty", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Partial Public Class MDProperty
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Same extension-data role as in FormManagerClass: it keeps unrecognised address-record
    ''' elements across a round trip.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' MDProperty's fields follow the same optional, default-on-missing rule as FormManagerClass.
    ''' All members except Active are strings defaulting to Nothing.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private AddressLine1Field As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private AddressLine2Field As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private AddressLine3Field As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CityField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EmailField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private NameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private PostcodeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TelephoneField As String
    
    ''' <summary>
    ''' UPRN is held as a string, so any formatting or leading zeros the service sends are kept
    ''' verbatim, with no numeric parsing.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UPRNField As String
    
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
    ''' Because the element name comes from the property name, this serializes as "Active", not
    ''' FormManagerClass's "ACTIVE"; the two spellings are distinct on the wire.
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
    Public Property AddressLine1() As String
        Get
            Return Me.AddressLine1Field
        End Get
        Set
            ' Reference comparison applies: reassigning an equal but separately built address
            ' string raises "AddressLine1".
            If (Object.ReferenceEquals(Me.AddressLine1Field, value) <> true) Then
                Me.AddressLine1Field = value
                Me.RaisePropertyChanged("AddressLine1")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property AddressLine2() As String
        Get
            Return Me.AddressLine2Field
        End Get
        Set
            If (Object.ReferenceEquals(Me.AddressLine2Field, value) <> true) Then
                Me.AddressLine2Field = value
                Me.RaisePropertyChanged("AddressLine2")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property AddressLine3() As String
        Get
            Return Me.AddressLine3Field
        End Get
        Set
            If (Object.ReferenceEquals(Me.AddressLine3Field, value) <> true) Then
                Me.AddressLine3Field = value
                Me.RaisePropertyChanged("AddressLine3")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property City() As String
        Get
            Return Me.CityField
        End Get
        Set
            If (Object.ReferenceEquals(Me.CityField, value) <> true) Then
                Me.CityField = value
                Me.RaisePropertyChanged("City")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Email() As String
        Get
            Return Me.EmailField
        End Get
        Set
            If (Object.ReferenceEquals(Me.EmailField, value) <> true) Then
                Me.EmailField = value
                Me.RaisePropertyChanged("Email")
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
    Public Property Postcode() As String
        Get
            Return Me.PostcodeField
        End Get
        Set
            If (Object.ReferenceEquals(Me.PostcodeField, value) <> true) Then
                Me.PostcodeField = value
                Me.RaisePropertyChanged("Postcode")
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
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UPRN() As String
        Get
            Return Me.UPRNField
        End Get
        Set
            If (Object.ReferenceEquals(Me.UPRNField, value) <> true) Then
                Me.UPRNField = value
                Me.RaisePropertyChanged("UPRN")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Each class declares its own PropertyChanged. Subscribing to a FormManagerClass does not
    ''' deliver changes made inside its Building object.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Same pattern as FormManagerClass.RaisePropertyChanged. The name is passed after the field is
    ''' updated.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="MDCompany", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Partial Public Class MDCompany
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Keeps unrecognised company-record elements so they are re-sent unchanged when this object is
    ''' serialized back.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private AddressLine1Field As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private AddressLine2Field As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private AddressLine3Field As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CityField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EmailField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private NameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private PostcodeField As String
    
    ''' <summary>
    ''' RegNo is the one member that sets this shape apart from MDProperty, which has UPRN in its
    ''' place. All other members share the same names and types.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private RegNoField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TelephoneField As String
    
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
    ''' Active defaults to False when the service omits it, matching the Boolean rule used across
    ''' these classes.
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
    Public Property AddressLine1() As String
        Get
            Return Me.AddressLine1Field
        End Get
        Set
            If (Object.ReferenceEquals(Me.AddressLine1Field, value) <> true) Then
                Me.AddressLine1Field = value
                Me.RaisePropertyChanged("AddressLine1")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property AddressLine2() As String
        Get
            Return Me.AddressLine2Field
        End Get
        Set
            If (Object.ReferenceEquals(Me.AddressLine2Field, value) <> true) Then
                Me.AddressLine2Field = value
                Me.RaisePropertyChanged("AddressLine2")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property AddressLine3() As String
        Get
            Return Me.AddressLine3Field
        End Get
        Set
            If (Object.ReferenceEquals(Me.AddressLine3Field, value) <> true) Then
                Me.AddressLine3Field = value
                Me.RaisePropertyChanged("AddressLine3")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property City() As String
        Get
            Return Me.CityField
        End Get
        Set
            If (Object.ReferenceEquals(Me.CityField, value) <> true) Then
                Me.CityField = value
                Me.RaisePropertyChanged("City")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Email() As String
        Get
            Return Me.EmailField
        End Get
        Set
            If (Object.ReferenceEquals(Me.EmailField, value) <> true) Then
                Me.EmailField = value
                Me.RaisePropertyChanged("Email")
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
    Public Property Postcode() As String
        Get
            Return Me.PostcodeField
        End Get
        Set
            If (Object.ReferenceEquals(Me.PostcodeField, value) <> true) Then
                Me.PostcodeField = value
                Me.RaisePropertyChanged("Postcode")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property RegNo() As String
        Get
            Return Me.RegNoField
        End Get
        Set
            ' A null RegNo and an empty one are different references, so switching between them
            ' raises "RegNo".
            If (Object.ReferenceEquals(Me.RegNoField, value) <> true) Then
                Me.RegNoField = value
                Me.RaisePropertyChanged("RegNo")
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
    ''' Listeners must subscribe to this company object directly; FormManagerClass forwards nothing
    ''' from it.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="Instance", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Partial Public Class Instance
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Holds unmatched Instance elements between deserialization and the next serialization.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean
    
    ''' <summary>
    ''' InstanceID is 0 both when absent and when explicitly 0; the class has no flag to tell the
    ''' two apart.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private InstanceIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private NameField As String
    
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
    Public Property InstanceID() As Integer
        Get
            Return Me.InstanceIDField
        End Get
        Set
            ' Integer.Equals compares values, so assigning the current ID again is ignored and
            ' raises nothing.
            If (Me.InstanceIDField.Equals(value) <> true) Then
                Me.InstanceIDField = value
                Me.RaisePropertyChanged("InstanceID")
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
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Raises with the exact property name, for example "InstanceID", so bindings on that name
    ''' refresh.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="SecurityClass", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Partial Public Class SecurityClass1
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' DataContract Name "SecurityClass" differs from the class name SecurityClass1. The wire name
    ''' comes from the attribute, so the class can be renamed freely, but changing the attribute's
    ''' Name would stop incoming SecurityClass elements from mapping here.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EncryptionField As String
    
    ''' <summary>
    ''' Kept as a plain String and serialized like every other member; this class applies no
    ''' transformation to it.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private PasswordField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TransactionField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UserNameField As String
    
    ''' <summary>
    ''' Same extension-data pass-through as the other classes.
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
    Public Property Encryption() As String
        Get
            Return Me.EncryptionField
        End Get
        Set
            ' All four members of this class are strings compared by reference, so each follows
            ' the FormStructure rule for equal-content but distinct instances.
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
            If (Object.ReferenceEquals(Me.UserNameField, value) <> true) Then
                Me.UserNameField = value
                Me.RaisePropertyChanged("UserName")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Raised for Encryption, Password, Transaction and UserName, each under its exact property
    ''' name.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Identical to the other classes' helpers; nothing is raised when no handler is attached.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class
