' Define the serializable data contracts, in the SQLDataService contract namespace, for company,
' person and metadata-item records, plus a period that holds instances, which in turn hold
' collections of forms and items. Each class pairs private backing fields with DataMember
' properties. The DataContractSerializer reads and writes through the property accessors, while
' binary serialization under Serializable works on the fields. Every setter compares the incoming
' value with the stored one, and only on a difference assigns it and raises PropertyChanged, so
' bound views refresh without spurious notifications. Elements the receiving side does not
' recognise are kept in ExtensionData so they survive a read-modify-send round trip.
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports SQLDataServiceConnector.SQLDataSvc

Namespace SQLDataSvc


''' <summary>
''' Company record. The DataContract name and namespace, not the VB class name, fix the element name
''' and namespace written and expected on the wire, so renaming the class changes nothing there but
''' editing either attribute argument does. DebuggerStepThrough makes the debugger step over these
''' accessors instead of into them.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
 System.Runtime.Serialization.DataContractAttribute(Name:="MDCompany", [Namespace]:="http://schemas.datacontract.org/2004/07/SQLDataService"), _
 System.SerializableAttribute()> _
Public Class MDCompany
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Holds elements the DataContractSerializer met during deserialization but could not map to a
    ''' member. NonSerialized keeps it out of binary serialization, so a binary copy of the object
    ''' drops those captured extras.
    ''' </summary>
    <System.NonSerializedAttribute()> _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    ''' <summary>
    ''' OptionalField lets binary deserialization accept a stream that lacks this field, leaving it
    ''' at its default, which is False here.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ActiveField As Boolean

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AddressLine1Field As String

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AddressLine2Field As String

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AddressLine3Field As String

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private CityField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private EmailField As String

    ''' <summary>
    ''' The same integer member name appears on MDPerson and MetaDataItem; the code only stores it.
    ''' When absent from incoming data it stays 0, which cannot be told apart from a real zero.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private MetaDataHeaderIDField As Integer

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private NameField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private PostcodeField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private RegNoField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private TelephoneField As String

    ''' <summary>
    ''' Browsable(False) hides this from property grids and designers. The serializer fills it on
    ''' read and writes it back on the next send, so callers should leave it untouched to preserve
    ''' what it captured.
    ''' </summary>
    <Global.System.ComponentModel.BrowsableAttribute(false)>  _
    Public Property ExtensionData As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property

    ''' <summary>
    ''' Because DataMember sits on the property, the serializer goes through this setter too, and a
    ''' freshly deserialized object runs it. No handler can be attached yet at that point, so
    ''' nothing observes those events.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Active As Boolean
        Get
            Return Me.ActiveField
        End Get
        Set
            ' Boolean.Equals compares values, so assigning True twice in a row raises
            ' PropertyChanged only once.
            If (Me.ActiveField.Equals(value) <> true) Then
                Me.ActiveField = value
                ' The event is raised after the assignment, so a handler that reads Active already
                ' sees the new value.
                Me.RaisePropertyChanged("Active")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property AddressLine1 As String
        Get
            Return Me.AddressLine1Field
        End Get
        Set
            ' Strings are compared by reference, not by content. Example: if AddressLine1 holds
            ' "A" and a separately built String with the same characters is assigned,
            ' ReferenceEquals returns False, the field is replaced and PropertyChanged fires
            ' although the text did not change. Assigning Nothing over Nothing compares equal and
            ' does nothing.
            If (Object.ReferenceEquals(Me.AddressLine1Field, value) <> True) Then
                Me.AddressLine1Field = value
                Me.RaisePropertyChanged("AddressLine1")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property AddressLine2 As String
        Get
            Return Me.AddressLine2Field
        End Get
        Set
            If (Object.ReferenceEquals(Me.AddressLine2Field, value) <> True) Then
                Me.AddressLine2Field = value
                Me.RaisePropertyChanged("AddressLine2")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property AddressLine3 As String
        Get
            Return Me.AddressLine3Field
        End Get
        Set
            If (Object.ReferenceEquals(Me.AddressLine3Field, value) <> True) Then
                Me.AddressLine3Field = value
                Me.RaisePropertyChanged("AddressLine3")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property City As String
        Get
            Return Me.CityField
        End Get
        Set
            If (Object.ReferenceEquals(Me.CityField, value) <> True) Then
                Me.CityField = value
                Me.RaisePropertyChanged("City")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Email As String
        Get
            Return Me.EmailField
        End Get
        Set
            If (Object.ReferenceEquals(Me.EmailField, value) <> True) Then
                Me.EmailField = value
                Me.RaisePropertyChanged("Email")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property MetaDataHeaderID As Integer
        Get
            Return Me.MetaDataHeaderIDField
        End Get
        Set
            ' Integer.Equals compares values, so re-assigning the current ID is a no-op with no
            ' event.
            If (Me.MetaDataHeaderIDField.Equals(value) <> true) Then
                Me.MetaDataHeaderIDField = value
                Me.RaisePropertyChanged("MetaDataHeaderID")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Name As String
        Get
            Return Me.NameField
        End Get
        Set
            ' Name follows the same reference comparison as the address lines; an equal but
            ' distinct string still triggers a notification.
            If (Object.ReferenceEquals(Me.NameField, value) <> True) Then
                Me.NameField = value
                Me.RaisePropertyChanged("Name")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Postcode As String
        Get
            Return Me.PostcodeField
        End Get
        Set
            If (Object.ReferenceEquals(Me.PostcodeField, value) <> True) Then
                Me.PostcodeField = value
                Me.RaisePropertyChanged("Postcode")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property RegNo As String
        Get
            Return Me.RegNoField
        End Get
        Set
            If (Object.ReferenceEquals(Me.RegNoField, value) <> True) Then
                Me.RegNoField = value
                Me.RaisePropertyChanged("RegNo")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Telephone As String
        Get
            Return Me.TelephoneField
        End Get
        Set
            If (Object.ReferenceEquals(Me.TelephoneField, value) <> True) Then
                Me.TelephoneField = value
                Me.RaisePropertyChanged("Telephone")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each contract declares its own event rather than inheriting one, so subscribers attach per
    ''' object and per class.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raises synchronously on the caller's thread. RaiseEvent with no subscribers does nothing, so
    ''' no null check is needed. The name passed must match the property name exactly, because
    ''' binding looks the property up by that string.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class


''' <summary>
''' Single metadata entry with a creation time, description, integer type code and string value,
''' carrying the same MetaDataHeaderID member as the company and person contracts.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
 System.Runtime.Serialization.DataContractAttribute(Name:="MetaDataItem", [Namespace]:="http://schemas.datacontract.org/2004/07/SQLDataService"), _
 System.SerializableAttribute()> _
Public Class MetaDataItem
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    <System.NonSerializedAttribute()> _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    ''' <summary>
    ''' When this member is absent from incoming data the field keeps the default DateTime,
    ''' DateTime.MinValue.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private CreatedOnField As System.DateTime

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private DescriptionField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private MetaDataHeaderIDField As Integer

    ''' <summary>
    ''' Plain integer code; nothing in this class gives its values a meaning or limits their range.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private TypeField As Integer

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ValueField As String

    <Global.System.ComponentModel.BrowsableAttribute(false)>  _
    Public Property ExtensionData As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property CreatedOn As System.DateTime
        Get
            Return Me.CreatedOnField
        End Get
        Set
            ' DateTime.Equals compares ticks only and ignores Kind. Assigning the same tick count
            ' with a different Kind, for example Utc instead of Unspecified, counts as no change:
            ' the field keeps its old Kind and no event fires.
            If (Me.CreatedOnField.Equals(value) <> true) Then
                Me.CreatedOnField = value
                Me.RaisePropertyChanged("CreatedOn")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Description As String
        Get
            Return Me.DescriptionField
        End Get
        Set
            If (Object.ReferenceEquals(Me.DescriptionField, value) <> True) Then
                Me.DescriptionField = value
                Me.RaisePropertyChanged("Description")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property MetaDataHeaderID As Integer
        Get
            Return Me.MetaDataHeaderIDField
        End Get
        Set
            ' Value comparison, so only a different integer replaces the field and notifies.
            If (Me.MetaDataHeaderIDField.Equals(value) <> true) Then
                Me.MetaDataHeaderIDField = value
                Me.RaisePropertyChanged("MetaDataHeaderID")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property [Type] As Integer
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

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Value As String
        Get
            Return Me.ValueField
        End Get
        Set
            ' VB is case-insensitive, so inside this setter value resolves to the incoming
            ' parameter and not to the Value property. Comparison is by reference as with the
            ' other string members.
            If (Object.ReferenceEquals(Me.ValueField, value) <> True) Then
                Me.ValueField = value
                Me.RaisePropertyChanged("Value")
            End If
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Identical raiser to the other contracts; change the notification pattern in every class
    ''' together.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class


''' <summary>
''' Person record with employee number, first and last names, contact details and an active flag,
''' carrying the same MetaDataHeaderID member as the company and item contracts.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
 System.Runtime.Serialization.DataContractAttribute(Name:="MDPerson", [Namespace]:="http://schemas.datacontract.org/2004/07/SQLDataService"), _
 System.SerializableAttribute()> _
Public Class MDPerson
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    <System.NonSerializedAttribute()> _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ActiveField As Boolean

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private EmailField As String

    ''' <summary>
    ''' EmployeeNo is stored as text, so leading zeros or letters are kept exactly as given.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private EmployeeNoField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private FirstNameField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private LastNameField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private MetaDataHeaderIDField As Integer

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private TelephoneField As String

    <Global.System.ComponentModel.BrowsableAttribute(false)>  _
    Public Property ExtensionData As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Active As Boolean
        Get
            Return Me.ActiveField
        End Get
        Set
            ' Same value comparison as MDCompany.Active: repeated assignment of the current flag
            ' raises nothing.
            If (Me.ActiveField.Equals(value) <> true) Then
                Me.ActiveField = value
                Me.RaisePropertyChanged("Active")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Email As String
        Get
            Return Me.EmailField
        End Get
        Set
            If (Object.ReferenceEquals(Me.EmailField, value) <> True) Then
                Me.EmailField = value
                Me.RaisePropertyChanged("Email")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property EmployeeNo As String
        Get
            Return Me.EmployeeNoField
        End Get
        Set
            If (Object.ReferenceEquals(Me.EmployeeNoField, value) <> True) Then
                Me.EmployeeNoField = value
                Me.RaisePropertyChanged("EmployeeNo")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property FirstName As String
        Get
            Return Me.FirstNameField
        End Get
        Set
            ' FirstName and LastName notify separately. A handler that builds a full name from
            ' both runs twice when both change and sees the first change on its own.
            If (Object.ReferenceEquals(Me.FirstNameField, value) <> True) Then
                Me.FirstNameField = value
                Me.RaisePropertyChanged("FirstName")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property LastName As String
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

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property MetaDataHeaderID As Integer
        Get
            Return Me.MetaDataHeaderIDField
        End Get
        Set
            ' The ID notifies only when the integer actually changes.
            If (Me.MetaDataHeaderIDField.Equals(value) <> true) Then
                Me.MetaDataHeaderIDField = value
                Me.RaisePropertyChanged("MetaDataHeaderID")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Telephone As String
        Get
            Return Me.TelephoneField
        End Get
        Set
            If (Object.ReferenceEquals(Me.TelephoneField, value) <> True) Then
                Me.TelephoneField = value
                Me.RaisePropertyChanged("Telephone")
            End If
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class


''' <summary>
''' Period contract: a company and user ID, a PeriodName with a separate NewPeriodName, a
''' SecurityClass value and a collection of Instance objects.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
 System.Runtime.Serialization.DataContractAttribute(Name:="PeriodClass", [Namespace]:="http://schemas.datacontract.org/2004/07/SQLDataService"), _
 System.SerializableAttribute()> _
Public Class PeriodClass
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    <System.NonSerializedAttribute()> _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private CompanyIDField As Integer

    ''' <summary>
    ''' No constructor fills this field, so it stays Nothing until assigned or deserialized, and
    ''' callers must check before adding items.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private InstancesField As System.Collections.ObjectModel.ObservableCollection(Of Instance)

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private NewPeriodNameField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private PeriodNameField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private SecurityField As SecurityClass

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private UserIDField As Integer

    <Global.System.ComponentModel.BrowsableAttribute(false)>  _
    Public Property ExtensionData As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property CompanyID As Integer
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

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Instances As System.Collections.ObjectModel.ObservableCollection(Of Instance)
        Get
            Return Me.InstancesField
        End Get
        Set
            ' Only replacing the collection object raises PropertyChanged here. Adding or removing
            ' items raises the existing collection's own CollectionChanged instead, so a view that
            ' must track both needs to listen to both.
            If (Object.ReferenceEquals(Me.InstancesField, value) <> True) Then
                Me.InstancesField = value
                Me.RaisePropertyChanged("Instances")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property NewPeriodName As String
        Get
            Return Me.NewPeriodNameField
        End Get
        Set
            ' NewPeriodName and PeriodName are independent fields; setting one never touches or
            ' checks the other.
            If (Object.ReferenceEquals(Me.NewPeriodNameField, value) <> True) Then
                Me.NewPeriodNameField = value
                Me.RaisePropertyChanged("NewPeriodName")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property PeriodName As String
        Get
            Return Me.PeriodNameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.PeriodNameField, value) <> True) Then
                Me.PeriodNameField = value
                Me.RaisePropertyChanged("PeriodName")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Security As SecurityClass
        Get
            Return Me.SecurityField
        End Get
        Set
            ' Compared by reference: changing members of the current SecurityClass object raises
            ' nothing here, and only assigning a different instance notifies.
            If (Object.ReferenceEquals(Me.SecurityField, value) <> True) Then
                Me.SecurityField = value
                Me.RaisePropertyChanged("Security")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property UserID As Integer
        Get
            Return Me.UserIDField
        End Get
        Set
            ' UserID notifies only on a changed integer, matching CompanyID.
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
''' One instance: active flag, name, integer status, UserID and instanceID, plus three collections
''' for filled forms, form details and items.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
 System.Runtime.Serialization.DataContractAttribute(Name:="Instance", [Namespace]:="http://schemas.datacontract.org/2004/07/SQLDataService"), _
 System.SerializableAttribute()> _
Public Class Instance
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    <System.NonSerializedAttribute()> _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ActiveField As Boolean

    ''' <summary>
    ''' Like every collection field here, this starts as Nothing until it is assigned or
    ''' deserialized.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private FilledFormsField As System.Collections.ObjectModel.ObservableCollection(Of FilledDataRequest)

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private FormDetailsField As System.Collections.ObjectModel.ObservableCollection(Of FormClass)

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ItemField As System.Collections.ObjectModel.ObservableCollection(Of MDItem)

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private NameField As String

    ''' <summary>
    ''' Integer status; the class attaches no meaning to particular values.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private StatusField As Integer

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private UserIDField As Integer

    ''' <summary>
    ''' The lower-case name is used exactly as written for the serialized member and for the
    ''' PropertyChanged name, so bindings must spell it instanceID.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private instanceIDField As Integer

    <Global.System.ComponentModel.BrowsableAttribute(false)>  _
    Public Property ExtensionData As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Active As Boolean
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

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property FilledForms As System.Collections.ObjectModel.ObservableCollection(Of FilledDataRequest)
        Get
            Return Me.FilledFormsField
        End Get
        Set
            ' Reference comparison: assigning the same collection object again is ignored, while a
            ' new collection with identical contents still notifies.
            If (Object.ReferenceEquals(Me.FilledFormsField, value) <> True) Then
                Me.FilledFormsField = value
                Me.RaisePropertyChanged("FilledForms")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property FormDetails As System.Collections.ObjectModel.ObservableCollection(Of FormClass)
        Get
            Return Me.FormDetailsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FormDetailsField, value) <> True) Then
                Me.FormDetailsField = value
                Me.RaisePropertyChanged("FormDetails")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Item is an ordinary, non-default property holding the whole MDItem collection, not an
    ''' indexer.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Item As System.Collections.ObjectModel.ObservableCollection(Of MDItem)
        Get
            Return Me.ItemField
        End Get
        Set
            ' As with the other collections, only a new collection reference fires
            ' PropertyChanged; changes inside it do not.
            If (Object.ReferenceEquals(Me.ItemField, value) <> True) Then
                Me.ItemField = value
                Me.RaisePropertyChanged("Item")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Name As String
        Get
            Return Me.NameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.NameField, value) <> True) Then
                Me.NameField = value
                Me.RaisePropertyChanged("Name")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Status As Integer
        Get
            Return Me.StatusField
        End Get
        Set
            ' Value comparison on the status code, so setting the current status again does not
            ' notify.
            If (Me.StatusField.Equals(value) <> true) Then
                Me.StatusField = value
                Me.RaisePropertyChanged("Status")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property UserID As Integer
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

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property instanceID As Integer
        Get
            Return Me.instanceIDField
        End Get
        Set
            ' instanceID notifies only when the number changes; the event string keeps the same
            ' lower-case spelling as the property.
            If (Me.instanceIDField.Equals(value) <> true) Then
                Me.instanceIDField = value
                Me.RaisePropertyChanged("instanceID")
            End If
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Same synchronous raiser as the other contracts; subscribers run before the setter returns to
    ''' the caller.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

End Namespace
