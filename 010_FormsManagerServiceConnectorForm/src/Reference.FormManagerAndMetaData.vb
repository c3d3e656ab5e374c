Option Strict On
Option Explicit On

' Data contracts of the forms manager service that no file held. FormManagerClass, MDCompany, MDPerson, MDProperty and Instance take the shape they have in the integration connector's Reference.FormManagerAndMetaData.vb/Reference.FormsAndResults.vb (same service contract), with the further members their callers set.

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="SecurityClass", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Partial Public Class SecurityClass
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' The data contract serializer does not honour NonSerializedAttribute. It still fills this
    ''' field through ExtensionData when a message carries elements that SecurityClass does not
    ''' declare. The attribute only keeps the field out of the formatters driven by
    ''' SerializableAttribute, so a binary copy of this object comes back with this field as Nothing
    ''' and loses those elements.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    ''' <summary>
    ''' OptionalFieldAttribute matters only to the SerializableAttribute formatters. If an older
    ''' stream lacks this field, it is left as Nothing and reading does not fail. The data contract
    ''' serializer ignores it and goes by the DataMemberAttribute on the matching property.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EncryptionField As String

    ''' <summary>
    ''' The class holds this as an ordinary string and writes it as a Password element beside the
    ''' other members. Nothing in the class transforms the value before it is stored or sent,
    ''' whatever Encryption holds.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private PasswordField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TransactionField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UserNameField As String

    ''' <summary>
    ''' ExtensionData is not a data member itself. The serializer reaches it through
    ''' IExtensibleDataObject, storing unknown elements on read and writing them back on write.
    ''' Assigning Nothing or another object here drops whatever the last received message carried
    ''' beyond the declared members.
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
    ''' No member sets Order, so the serializer writes members in ordinal name order. SecurityClass
    ''' therefore sends Encryption, Password, Transaction and UserName in that sequence, which
    ''' happens to match the field order here.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Encryption() As String
        Get
            Return Me.EncryptionField
        End Get
        Set
            ' Strings are compared by reference. An equal string held in another instance still
            ' counts as a change and raises Encryption. Storing Nothing over Nothing raises
            ' nothing, because both references are Nothing.
            If (Object.ReferenceEquals(Me.EncryptionField, value) <> true) Then
                Me.EncryptionField = value
                Me.RaisePropertyChanged("Encryption")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each setter stores the value before it raises the event. The event args carry only the name
    ''' "Password", so a handler reads the new value back through this getter.
    ''' </summary>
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

    ''' <summary>
    ''' SecurityClass and FormManagerClass each declare their own UserName and Password. These are
    ''' separate fields, and setting them on one object leaves the other object's copies unchanged.
    ''' </summary>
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
    ''' For this event VB declares a hidden delegate field named PropertyChangedEvent.
    ''' RaisePropertyChanged reads that field directly instead of using RaiseEvent.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The event is raised synchronously on the thread that set the property. Every setter calls
    ''' this only after the equality check finds a real change, so assigning the current value
    ''' raises nothing.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' The delegate is copied into a local before the test. If another thread removes the last
        ' handler between the test and the call, the call still uses the copied delegate and never
        ' invokes Nothing.
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        ' With no subscribers the field is Nothing, and the method returns without creating event
        ' args.
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="FormManagerClass", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Partial Public Class FormManagerClass
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Each nested contract keeps its own unknown elements at its own level. Unknown elements
    ''' inside Security, InstanceDetails, Company, person or Building are held by those objects, not
    ''' in this field.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    ''' <summary>
    ''' The wire name here is ACTIVE in capitals, while Instance, MDCompany, MDPerson and MDProperty
    ''' use Active. Element names are case sensitive, so the two spellings are distinct members, and
    ''' neither may be changed to match the other.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ACTIVEField As Boolean

    ''' <summary>
    ''' The element name comes from the property, Building, while its content is written as an
    ''' MDProperty contract. Renaming either the property or the contract type changes what the
    ''' service receives.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private BuildingField As MDProperty

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyField As MDCompany

    ''' <summary>
    ''' CompanyId is a plain Integer kept beside the Company object. The class keeps no link between
    ''' them, so setting one does not update the other.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIdField As Integer

    ''' <summary>
    ''' CreatedOn is not nullable. Until it is set it holds DateTime.MinValue, and the serializer
    ''' still writes that value, so the service cannot tell "unset" from a real minimum date.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CreatedOnField As Date

    ''' <summary>
    ''' EndDate and StartDate are nullable, unlike CreatedOn. Nothing is written as a nil element,
    ''' so the service can tell an absent date from DateTime.MinValue.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EndDateField As System.Nullable(Of Date)

    ''' <summary>
    ''' No constructor creates these collections, so they start as Nothing. Callers must assign an
    ''' instance before adding items. A Nothing collection is sent as a nil element and an empty one
    ''' as an empty element, which the service may treat differently.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormDetailsField As System.Collections.ObjectModel.ObservableCollection(Of FormClass)

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormStructListField As System.Collections.ObjectModel.ObservableCollection(Of FormStructureDetails)

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormStructureField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private InstanceDetailsField As Instance

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ItemField As System.Collections.ObjectModel.ObservableCollection(Of MDItem)

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MetaDataDetailIDField As Integer

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MetaDataTypeField As MetaDataTypes

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MethodField As FormMethodForm

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private PasswordField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SearchStrField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SecurityField As SecurityClass

    ''' <summary>
    ''' StartDate, EndDate and UseDateRange are independent fields. Nothing in this class checks
    ''' that StartDate precedes EndDate, or ties either date to UseDateRange.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private StartDateField As System.Nullable(Of Date)

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private StatusField As Integer

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UseDateRangeField As Boolean

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UserIDField As Integer

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UserNameField As String

    ''' <summary>
    ''' This is the only member of FormManagerClass whose name starts with a lower-case letter.
    ''' Ordinal ordering puts "p" after every upper-case initial, so person is written last, after
    ''' UserName. Sorting without regard to case would place it between Password and SearchStr.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private personField As MDPerson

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
    ''' Booleans are compared by value. On a new object the field already holds False, so setting
    ''' ACTIVE to False raises nothing, while setting True raises ACTIVE once.
    ''' </summary>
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

    ''' <summary>
    ''' Building is compared by reference. Editing the current MDProperty raises that object's own
    ''' PropertyChanged, not Building here. Only assigning another instance, or Nothing, raises
    ''' Building.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Building() As MDProperty
        Get
            Return Me.BuildingField
        End Get
        Set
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

    ''' <summary>
    ''' DateTime.Equals compares ticks only. If a new value has the same ticks but a different Kind,
    ''' Equals returns True, the field keeps the old Kind, and nothing is raised.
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
    ''' Nullable Equals works case by case. If the field and the value are both Nothing, it returns
    ''' True and nothing is raised. If the field is Nothing and the value is a date, it returns
    ''' False, so the date is stored and EndDate is raised. If both hold dates, it compares ticks as
    ''' for CreatedOn.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property EndDate() As System.Nullable(Of Date)
        Get
            Return Me.EndDateField
        End Get
        Set
            If (Me.EndDateField.Equals(value) <> true) Then
                Me.EndDateField = value
                Me.RaisePropertyChanged("EndDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only replacing the whole collection raises FormDetails. Adding or removing items raises just
    ''' the ObservableCollection's CollectionChanged, and editing an item inside raises nothing on
    ''' this object.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormDetails() As System.Collections.ObjectModel.ObservableCollection(Of FormClass)
        Get
            Return Me.FormDetailsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FormDetailsField, value) <> true) Then
                Me.FormDetailsField = value
                Me.RaisePropertyChanged("FormDetails")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormStructList() As System.Collections.ObjectModel.ObservableCollection(Of FormStructureDetails)
        Get
            Return Me.FormStructListField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FormStructListField, value) <> true) Then
                Me.FormStructListField = value
                Me.RaisePropertyChanged("FormStructList")
            End If
        End Set
    End Property

    ''' <summary>
    ''' FormStructure is a single string, while FormStructList is a collection. They are separate
    ''' members, and no code here keeps them in step.
    ''' </summary>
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

    ''' <summary>
    ''' This property takes no parameters and is not marked Default, so VB does not treat it as a
    ''' default property. It is reached only as .Item, and its wire name is Item.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Item() As System.Collections.ObjectModel.ObservableCollection(Of MDItem)
        Get
            Return Me.ItemField
        End Get
        Set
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

    ''' <summary>
    ''' The check uses the Equals of the MetaDataTypes value, so assigning a value equal to the
    ''' current one raises nothing.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property MetaDataType() As MetaDataTypes
        Get
            Return Me.MetaDataTypeField
        End Get
        Set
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

    ''' <summary>
    ''' Nothing and an empty string differ on the wire: Nothing is sent as a nil element and an
    ''' empty string as an empty element. Switching between the two raises SearchStr, because the
    ''' references differ.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SearchStr() As String
        Get
            Return Me.SearchStrField
        End Get
        Set
            If (Object.ReferenceEquals(Me.SearchStrField, value) <> true) Then
                Me.SearchStrField = value
                Me.RaisePropertyChanged("SearchStr")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Security is written as a child element inside FormManagerClass. Changes made to the current
    ''' SecurityClass notify only through its own PropertyChanged. Security is raised here only when
    ''' a different object, or Nothing, is assigned.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Security() As SecurityClass
        Get
            Return Me.SecurityField
        End Get
        Set
            If (Object.ReferenceEquals(Me.SecurityField, value) <> true) Then
                Me.SecurityField = value
                Me.RaisePropertyChanged("Security")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property StartDate() As System.Nullable(Of Date)
        Get
            Return Me.StartDateField
        End Get
        Set
            If (Me.StartDateField.Equals(value) <> true) Then
                Me.StartDateField = value
                Me.RaisePropertyChanged("StartDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Status is an Integer whose unset value is 0. A Status of 0 is written like any other number
    ''' and cannot be told apart from a Status that was never assigned.
    ''' </summary>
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

    ''' <summary>
    ''' Like ACTIVE, UseDateRange starts as False. On a new object only setting True raises a
    ''' notification.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UseDateRange() As Boolean
        Get
            Return Me.UseDateRangeField
        End Get
        Set
            If (Me.UseDateRangeField.Equals(value) <> true) Then
                Me.UseDateRangeField = value
                Me.RaisePropertyChanged("UseDateRange")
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
    ''' The wire name is person in lower case, because the DataMemberAttribute gives no Name.
    ''' Renaming the property to Person would change the element the service receives.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property person() As MDPerson
        Get
            Return Me.personField
        End Get
        Set
            If (Object.ReferenceEquals(Me.personField, value) <> true) Then
                Me.personField = value
                Me.RaisePropertyChanged("person")
            End If
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The local delegate copy works as in SecurityClass: the invocation list is read once, so a
    ''' handler removed concurrently cannot make the call fail on Nothing.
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
 System.Runtime.Serialization.DataContractAttribute(Name:="Instance", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Partial Public Class Instance
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Unknown elements inside an Instance, including one sent as FormManagerClass.InstanceDetails,
    ''' are kept here and written back when the object is sent again.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private InstanceIDField As Integer

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private NameField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private NotesField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private StatusField As Integer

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
    ''' The wire name here is Active in mixed case. It stays distinct from the ACTIVE member of
    ''' FormManagerClass because the two belong to different contracts and element names are case
    ''' sensitive.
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

    ''' <summary>
    ''' InstanceID starts at 0 and is still sent as 0 if never set. Setting it to 0 on a new object
    ''' raises nothing.
    ''' </summary>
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

    ''' <summary>
    ''' This Status is independent of FormManagerClass.Status. Setting one never changes the other,
    ''' even when an Instance sits in InstanceDetails.
    ''' </summary>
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
 System.Runtime.Serialization.DataContractAttribute(Name:="MDCompany", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Partial Public Class MDCompany
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean

    ''' <summary>
    ''' The three address lines are separate string members. Nothing here joins, trims or validates
    ''' them, and each may be Nothing on its own.
    ''' </summary>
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
    Private RegNoField As String

    ''' <summary>
    ''' The telephone number is held as a string, so leading zeros, spaces and plus signs pass
    ''' through unchanged and no numeric range applies.
    ''' </summary>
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
    ''' Under ordinal ordering MDCompany writes Active, AddressLine1, AddressLine2, AddressLine3,
    ''' City, Email, Name, Postcode, RegNo and Telephone in that order, matching the property order
    ''' in this class.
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

    ''' <summary>
    ''' RegNo is a string, so letters and leading zeros are kept as given. It sorts before
    ''' Telephone, because "R" comes before "T" in ordinal order.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property RegNo() As String
        Get
            Return Me.RegNoField
        End Get
        Set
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

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' With no subscribers this returns at once. With subscribers, handlers run in order of
    ''' subscription on the setter's thread, before the setter returns.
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
 System.Runtime.Serialization.DataContractAttribute(Name:="MDPerson", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Partial Public Class MDPerson
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EmailField As String

    ''' <summary>
    ''' EmployeeNo is a string, not a number, so any format the service sends is kept exactly and no
    ''' overflow can occur on read.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EmployeeNoField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FirstNameField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private LastNameField As String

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
    ''' A new MDPerson starts with Active as False, and that False is sent whether or not a caller
    ''' set it.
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

    ''' <summary>
    ''' FirstName and LastName are separate members. Nothing in this class combines them into a
    ''' display name or checks that either is present.
    ''' </summary>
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

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The null check on the copied delegate is what lets these setters run safely on objects that
    ''' nobody has subscribed to.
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
 System.Runtime.Serialization.DataContractAttribute(Name:="MDProperty", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Partial Public Class MDProperty
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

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

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TelephoneField As String

    ''' <summary>
    ''' UPRN is held as a string, so leading zeros survive and no numeric range applies.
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
    ''' "U" sorts after "T" in ordinal order, so UPRN is the last element MDProperty writes, after
    ''' Telephone. The property order here already matches that sequence.
    ''' </summary>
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

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Same raising pattern as the other contracts: the delegate is read once, tested, and then
    ''' invoked synchronously.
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
 System.Runtime.Serialization.DataContractAttribute(Name:="EmailDetails", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Partial Public Class EmailDetails
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DetailsField As String

    ''' <summary>
    ''' Each EmailAttachment in the collection is a contract of its own and is written as a child
    ''' element. Like the collections on FormManagerClass, this one starts as Nothing.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EmailAttachmentsField As System.Collections.ObjectModel.ObservableCollection(Of EmailAttachment)

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EmailIDField As Integer

    ''' <summary>
    ''' The wire name is Emailstatus with a lower-case "s", and it must stay that way to match the
    ''' service. In ordinal order "EmailA" sorts before "EmailI", which sorts before "Emails", so
    ''' the members go out as EmailAttachments, EmailID, then Emailstatus.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EmailstatusField As Integer

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FilledFormIDField As Integer

    ''' <summary>
    ''' The Integer identifiers here, EmailID, FilledFormID and FormInstanceID, all default to 0.
    ''' They are sent as 0 when never set, so 0 cannot mark a missing link.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormInstanceIDField As Integer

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
    Public Property Details() As String
        Get
            Return Me.DetailsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.DetailsField, value) <> true) Then
                Me.DetailsField = value
                Me.RaisePropertyChanged("Details")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only assigning a different collection raises EmailAttachments. Adding an attachment to the
    ''' current collection raises only CollectionChanged.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property EmailAttachments() As System.Collections.ObjectModel.ObservableCollection(Of EmailAttachment)
        Get
            Return Me.EmailAttachmentsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.EmailAttachmentsField, value) <> true) Then
                Me.EmailAttachmentsField = value
                Me.RaisePropertyChanged("EmailAttachments")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property EmailID() As Integer
        Get
            Return Me.EmailIDField
        End Get
        Set
            If (Me.EmailIDField.Equals(value) <> true) Then
                Me.EmailIDField = value
                Me.RaisePropertyChanged("EmailID")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Emailstatus() As Integer
        Get
            Return Me.EmailstatusField
        End Get
        Set
            If (Me.EmailstatusField.Equals(value) <> true) Then
                Me.EmailstatusField = value
                Me.RaisePropertyChanged("Emailstatus")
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
    Public Property FormInstanceID() As Integer
        Get
            Return Me.FormInstanceIDField
        End Get
        Set
            If (Me.FormInstanceIDField.Equals(value) <> true) Then
                Me.FormInstanceIDField = value
                Me.RaisePropertyChanged("FormInstanceID")
            End If
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Every EmailDetails setter routes through this method, so each effective change produces
    ''' exactly one PropertyChanged, named after the property.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

