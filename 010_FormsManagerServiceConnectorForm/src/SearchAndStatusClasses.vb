' Defines data contract types exchanged with a forms service: an advanced search request made of
' per-form search criteria, a form instance status record, and two result envelopes that pair a
' payload with a success flag and an error list. Each class keeps values in private backing fields
' and exposes them through DataMember properties whose setters raise PropertyChanged only when the
' value actually changes. Value types are compared with Equals, while objects, collections and
' strings are compared by reference. ExtensionData lets members the client does not know survive a
' read-then-write round trip. No call order is required, and collection and object members stay
' Nothing until a caller or the serializer assigns them.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Runtime.Serialization

''' <summary>
''' The DataContract Name and Namespace are what the serializer writes and matches on the wire, so
''' changing either stops this type from lining up with the service's messages. DebuggerStepThrough
''' makes the debugger skip over these accessors when stepping.
''' </summary>
<Serializable>
<DebuggerStepThrough>
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
<DataContract(Name:="AdvancedSearchClass", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService")>
Public Class AdvancedSearchClass
    Implements IExtensibleDataObject, INotifyPropertyChanged

    ''' <summary>
    ''' NonSerialized keeps the extension data out of the Serializable (binary) path only; the data
    ''' contract serializer still fills and writes it through IExtensibleDataObject.
    ''' </summary>
    <NonSerialized>
    Private extensionDataField As ExtensionDataObject

    ''' <summary>
    ''' Unlike the other properties, this setter raises no PropertyChanged, because the serializer
    ''' rather than the UI is expected to assign it.
    ''' </summary>
    Public Property ExtensionData As ExtensionDataObject Implements IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set(value As ExtensionDataObject)
            Me.extensionDataField = value
        End Set
    End Property

    ''' <summary>
    ''' OptionalField lets binary deserialization accept a stream that lacks this field, leaving the
    ''' default value (0 here) instead of failing.
    ''' </summary>
    <OptionalField>
    Private CompanyIdField As Integer

    <OptionalField>
    Private FormSearchesField As ObservableCollection(Of FormSearch)

    <OptionalField>
    Private SecurityField As SecurityClass

    <OptionalField>
    Private UserIdField As Integer

    ''' <summary>
    ''' The setter raises only on a real change: setting CompanyId from 5 to 5 raises nothing, while
    ''' 5 to 7 sets the field and raises "CompanyId". No range check is made, so zero or negative
    ''' ids pass through unchanged.
    ''' </summary>
    <DataMember()>
    Public Property CompanyId As Integer
        Get
            Return Me.CompanyIdField
        End Get
        Set(value As Integer)
            If (Me.CompanyIdField.Equals(value) <> True) Then
                Me.CompanyIdField = value
                Me.RaisePropertyChanged("CompanyId")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning a different collection instance raises the event even when the items are
    ''' identical. Adding or removing items in the current collection does not raise PropertyChanged
    ''' here; only the collection's own CollectionChanged reports that.
    ''' </summary>
    <DataMember()>
    Public Property FormSearches As ObservableCollection(Of FormSearch)
        Get
            Return Me.FormSearchesField
        End Get
        Set(value As ObservableCollection(Of FormSearch))
            If (Object.ReferenceEquals(Me.FormSearchesField, value) <> True) Then
                Me.FormSearchesField = value
                Me.RaisePropertyChanged("FormSearches")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The comparison is by reference, so assigning a separately built SecurityClass with the same
    ''' contents still counts as a change and raises "Security".
    ''' </summary>
    <DataMember()>
    Public Property Security As SecurityClass
        Get
            Return Me.SecurityField
        End Get
        Set(value As SecurityClass)
            If (Object.ReferenceEquals(Me.SecurityField, value) <> True) Then
                Me.SecurityField = value
                Me.RaisePropertyChanged("Security")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property UserId As Integer
        Get
            Return Me.UserIdField
        End Get
        Set(value As Integer)
            If (Me.UserIdField.Equals(value) <> True) Then
                Me.UserIdField = value
                Me.RaisePropertyChanged("UserId")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raised synchronously on whichever thread runs the setter. With no subscribers, RaiseEvent
    ''' does nothing.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The name string passed by each setter must match its property name exactly, or bound
    ''' listeners will not refresh; renaming a property means editing that string too.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' A single search criterion: the Type selects the kind of search, the two collections carry the
''' inputs or properties to match, and PageNumber and PageSize choose the slice of results.
''' </summary>
<Serializable>
<DebuggerStepThrough>
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
<DataContract(Name:="FormSearch", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService")>
Public Class FormSearch
    Implements IExtensibleDataObject, INotifyPropertyChanged

    <NonSerialized>
    Private extensionDataField As ExtensionDataObject

    Public Property ExtensionData As ExtensionDataObject Implements IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set(value As ExtensionDataObject)
            Me.extensionDataField = value
        End Set
    End Property

    <OptionalField>
    Private FormInputsField As ObservableCollection(Of FormInputs)

    <OptionalField>
    Private FormPropertiesField As ObservableCollection(Of FormProperties)

    <OptionalField>
    Private IdField As Integer

    <OptionalField>
    Private PageNumberField As Integer

    <OptionalField>
    Private PageSizeField As Integer

    <OptionalField>
    Private TabIdField As Integer

    ''' <summary>
    ''' When Type is never set, this field keeps the enum's default of 0, which is FormInput.
    ''' </summary>
    <OptionalField>
    Private TypeField As FormSearch.SearchType

    ''' <summary>
    ''' Both FormInputs and FormProperties can be filled whatever Type says; this class does not
    ''' check that they agree.
    ''' </summary>
    <DataMember()>
    Public Property FormInputs As ObservableCollection(Of FormInputs)
        Get
            Return Me.FormInputsField
        End Get
        Set(value As ObservableCollection(Of FormInputs))
            If (Object.ReferenceEquals(Me.FormInputsField, value) <> True) Then
                Me.FormInputsField = value
                Me.RaisePropertyChanged("FormInputs")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property FormProperties As ObservableCollection(Of FormProperties)
        Get
            Return Me.FormPropertiesField
        End Get
        Set(value As ObservableCollection(Of FormProperties))
            If (Object.ReferenceEquals(Me.FormPropertiesField, value) <> True) Then
                Me.FormPropertiesField = value
                Me.RaisePropertyChanged("FormProperties")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property Id As Integer
        Get
            Return Me.IdField
        End Get
        Set(value As Integer)
            If (Me.IdField.Equals(value) <> True) Then
                Me.IdField = value
                Me.RaisePropertyChanged("Id")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Neither PageNumber nor PageSize is range-checked, and both default to 0 when unset.
    ''' </summary>
    <DataMember()>
    Public Property PageNumber As Integer
        Get
            Return Me.PageNumberField
        End Get
        Set(value As Integer)
            If (Me.PageNumberField.Equals(value) <> True) Then
                Me.PageNumberField = value
                Me.RaisePropertyChanged("PageNumber")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property PageSize As Integer
        Get
            Return Me.PageSizeField
        End Get
        Set(value As Integer)
            If (Me.PageSizeField.Equals(value) <> True) Then
                Me.PageSizeField = value
                Me.RaisePropertyChanged("PageSize")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property TabId As Integer
        Get
            Return Me.TabIdField
        End Get
        Set(value As Integer)
            If (Me.TabIdField.Equals(value) <> True) Then
                Me.TabIdField = value
                Me.RaisePropertyChanged("TabId")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The brackets are needed because Type is a Visual Basic keyword. The change notification
    ''' still uses the plain name "Type".
    ''' </summary>
    <DataMember()>
    Public Property [Type] As FormSearch.SearchType
        Get
            Return Me.TypeField
        End Get
        Set(value As FormSearch.SearchType)
            ' Equals on the enum compares the underlying integers, so switching from FormInput (0)
            ' to FormProperty (1) raises the event.
            If (Me.TypeField.Equals(value) <> True) Then
                Me.TypeField = value
                Me.RaisePropertyChanged("Type")
            End If
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The contract name "FormSearch.SearchType" ties this nested enum to its wire name. Only the
    ''' two members marked EnumMember are part of the contract, and their explicit numbers fix the
    ''' values the code uses.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
    <DataContract([Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService", Name:="FormSearch.SearchType")>
    Public Enum SearchType As Integer
        <EnumMember>
        FormInput = 0
        <EnumMember>
        FormProperty = 1
    End Enum
End Class

''' <summary>
''' A status definition for form instances, holding an active flag, two period flags, a display name
''' and color, and the security details sent along with it.
''' </summary>
<Serializable>
<DebuggerStepThrough>
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
<DataContract(Name:="InstanceFormStatus", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService")>
Public Class InstanceFormStatus
    Implements IExtensibleDataObject, INotifyPropertyChanged

    <NonSerialized>
    Private extensionDataField As ExtensionDataObject

    Public Property ExtensionData As ExtensionDataObject Implements IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set(value As ExtensionDataObject)
            Me.extensionDataField = value
        End Set
    End Property

    ''' <summary>
    ''' A Boolean left unset, or missing from a binary stream, reads as False.
    ''' </summary>
    <OptionalField>
    Private ActiveField As Boolean

    <OptionalField>
    Private CompanyIDField As Integer

    <OptionalField>
    Private FrmInstanceStatusIDField As Integer

    <OptionalField>
    Private PeriodCompleteStatusField As Boolean

    <OptionalField>
    Private PeriodEndStatusField As Boolean

    <OptionalField>
    Private SecurityDetailsField As SecurityClass

    ''' <summary>
    ''' StatusColor is compared by reference, so assigning an equivalent but separate FormationColor
    ''' object still raises "StatusColor".
    ''' </summary>
    <OptionalField>
    Private StatusColorField As FormationColor

    <OptionalField>
    Private StatusNameField As String

    <DataMember()>
    Public Property Active As Boolean
        Get
            Return Me.ActiveField
        End Get
        Set(value As Boolean)
            If (Me.ActiveField.Equals(value) <> True) Then
                Me.ActiveField = value
                Me.RaisePropertyChanged("Active")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property CompanyID As Integer
        Get
            Return Me.CompanyIDField
        End Get
        Set(value As Integer)
            If (Me.CompanyIDField.Equals(value) <> True) Then
                Me.CompanyIDField = value
                Me.RaisePropertyChanged("CompanyID")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property FrmInstanceStatusID As Integer
        Get
            Return Me.FrmInstanceStatusIDField
        End Get
        Set(value As Integer)
            If (Me.FrmInstanceStatusIDField.Equals(value) <> True) Then
                Me.FrmInstanceStatusIDField = value
                Me.RaisePropertyChanged("FrmInstanceStatusID")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property PeriodCompleteStatus As Boolean
        Get
            Return Me.PeriodCompleteStatusField
        End Get
        Set(value As Boolean)
            If (Me.PeriodCompleteStatusField.Equals(value) <> True) Then
                Me.PeriodCompleteStatusField = value
                Me.RaisePropertyChanged("PeriodCompleteStatus")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property PeriodEndStatus As Boolean
        Get
            Return Me.PeriodEndStatusField
        End Get
        Set(value As Boolean)
            If (Me.PeriodEndStatusField.Equals(value) <> True) Then
                Me.PeriodEndStatusField = value
                Me.RaisePropertyChanged("PeriodEndStatus")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property SecurityDetails As SecurityClass
        Get
            Return Me.SecurityDetailsField
        End Get
        Set(value As SecurityClass)
            If (Object.ReferenceEquals(Me.SecurityDetailsField, value) <> True) Then
                Me.SecurityDetailsField = value
                Me.RaisePropertyChanged("SecurityDetails")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property StatusColor As FormationColor
        Get
            Return Me.StatusColorField
        End Get
        Set(value As FormationColor)
            If (Object.ReferenceEquals(Me.StatusColorField, value) <> True) Then
                Me.StatusColorField = value
                Me.RaisePropertyChanged("StatusColor")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property StatusName As String
        Get
            Return Me.StatusNameField
        End Get
        Set(value As String)
            ' Strings are compared by reference here, not by content. Two equal strings built at
            ' run time are usually distinct objects, so assigning "Open" over an existing "Open"
            ' can still raise "StatusName".
            If (Object.ReferenceEquals(Me.StatusNameField, value) <> True) Then
                Me.StatusNameField = value
                Me.RaisePropertyChanged("StatusName")
            End If
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' The envelope for a single status operation. Callers are expected to read Success, then either
''' InstanceFormStatusDetails or Errors.
''' </summary>
<Serializable>
<DebuggerStepThrough>
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
<DataContract(Name:="InstanceFormStatusResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService")>
Public Class InstanceFormStatusResult
    Implements IExtensibleDataObject, INotifyPropertyChanged

    <NonSerialized>
    Private extensionDataField As ExtensionDataObject

    Public Property ExtensionData As ExtensionDataObject Implements IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set(value As ExtensionDataObject)
            Me.extensionDataField = value
        End Set
    End Property

    ''' <summary>
    ''' Errors can be Nothing rather than an empty collection if the message did not include it, so
    ''' check for Nothing before enumerating.
    ''' </summary>
    <OptionalField>
    Private ErrorsField As ObservableCollection(Of Errors)

    <OptionalField>
    Private InstanceFormStatusDetailsField As InstanceFormStatus

    <OptionalField>
    Private SuccessField As Boolean

    <DataMember()>
    Public Property Errors As ObservableCollection(Of Errors)
        Get
            Return Me.ErrorsField
        End Get
        Set(value As ObservableCollection(Of Errors))
            If (Object.ReferenceEquals(Me.ErrorsField, value) <> True) Then
                Me.ErrorsField = value
                Me.RaisePropertyChanged("Errors")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This holds the same InstanceFormStatus object that was assigned, not a copy, so changes made
    ''' through one reference show up through the other.
    ''' </summary>
    <DataMember()>
    Public Property InstanceFormStatusDetails As InstanceFormStatus
        Get
            Return Me.InstanceFormStatusDetailsField
        End Get
        Set(value As InstanceFormStatus)
            If (Object.ReferenceEquals(Me.InstanceFormStatusDetailsField, value) <> True) Then
                Me.InstanceFormStatusDetailsField = value
                Me.RaisePropertyChanged("InstanceFormStatusDetails")
            End If
        End Set
    End Property

    ''' <summary>
    ''' If the member is absent, Success stays False, so a missing flag reads the same as a failure.
    ''' </summary>
    <DataMember()>
    Public Property Success As Boolean
        Get
            Return Me.SuccessField
        End Get
        Set(value As Boolean)
            If (Me.SuccessField.Equals(value) <> True) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
            End If
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Same envelope shape as InstanceFormStatusResult, but the payload is an IntegrationClass.
''' </summary>
<Serializable>
<DebuggerStepThrough>
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
<DataContract(Name:="IntegrationResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService")>
Public Class IntegrationResult
    Implements IExtensibleDataObject, INotifyPropertyChanged

    <NonSerialized>
    Private extensionDataField As ExtensionDataObject

    Public Property ExtensionData As ExtensionDataObject Implements IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set(value As ExtensionDataObject)
            Me.extensionDataField = value
        End Set
    End Property

    <OptionalField>
    Private ErrorsField As ObservableCollection(Of Errors)

    <OptionalField>
    Private IntegrationField As IntegrationClass

    <OptionalField>
    Private SuccessField As Boolean

    <DataMember()>
    Public Property Errors As ObservableCollection(Of Errors)
        Get
            Return Me.ErrorsField
        End Get
        Set(value As ObservableCollection(Of Errors))
            If (Object.ReferenceEquals(Me.ErrorsField, value) <> True) Then
                Me.ErrorsField = value
                Me.RaisePropertyChanged("Errors")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The comparison is by reference, matching the other object-typed members, so only assigning a
    ''' different instance raises "Integration".
    ''' </summary>
    <DataMember()>
    Public Property Integration As IntegrationClass
        Get
            Return Me.IntegrationField
        End Get
        Set(value As IntegrationClass)
            If (Object.ReferenceEquals(Me.IntegrationField, value) <> True) Then
                Me.IntegrationField = value
                Me.RaisePropertyChanged("Integration")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property Success As Boolean
        Get
            Return Me.SuccessField
        End Get
        Set(value As Boolean)
            If (Me.SuccessField.Equals(value) <> True) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each class declares its own event and raiser rather than sharing a base class, so a listener
    ''' must subscribe to every object whose changes it tracks.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
End Class
