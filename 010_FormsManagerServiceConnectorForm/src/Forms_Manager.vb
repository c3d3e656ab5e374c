' Declares the serializable message types exchanged with the forms service and makes each one
' observable for data binding. FormClass is the largest, carrying a list of IntegrationClass
' records and a single SubmissionEntry, so serializing a form walks through those nested objects
' too. FormStructureDetails and MDItem stand alone with scalar fields and, for MDItem, a list of
' strings. Every class uses the same pattern: a private backing field holds the value, a
' DataMember property exposes it, and its setter raises PropertyChanged only when the stored value
' actually changes. Unknown members in an incoming message are kept in ExtensionData so that
' writing the object back out does not drop them.
Option Strict Off
Option Explicit On

Imports System.ServiceModel
Imports System.Timers
Imports System.Security.Cryptography


''' <summary>
''' The DataContract Name and Namespace set the XML element name and namespace the
''' DataContractSerializer reads and writes, so changing either string stops this type from matching
''' the messages it is paired with. DebuggerStepThrough makes the debugger step over these accessors
''' rather than into them.
''' </summary>
<System.Serializable(),
 System.Diagnostics.DebuggerStepThrough(),
 System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 System.Runtime.Serialization.DataContract(Name:="FormClass", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService")>
Public Class FormClass
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' The binary formatter skips this field because of NonSerialized, while the
    ''' DataContractSerializer reaches the data through the ExtensionData property instead. Unknown
    ''' elements therefore survive only a data-contract round trip, not a binary one.
    ''' </summary>
    <System.NonSerialized()>
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    ''' <summary>
    ''' OptionalField lets a binary stream that lacks this field still deserialize, leaving the
    ''' field at its default (False here) instead of throwing.
    ''' </summary>
    <System.Runtime.Serialization.OptionalField()>
    Private ACTIVEField As Boolean

    <System.Runtime.Serialization.OptionalField()>
    Private CheckSumField As String

    ''' <summary>
    ''' When the value is absent from a payload, this stays at Date's default, DateTime.MinValue,
    ''' not at a null value, so callers cannot tell "not sent" from "sent as MinValue".
    ''' </summary>
    <System.Runtime.Serialization.OptionalField()>
    Private DateCreatedField As Date

    <System.Runtime.Serialization.OptionalField()>
    Private DefaultStatusField As Integer

    <System.Runtime.Serialization.OptionalField()>
    Private FilledFormDataField As String

    <System.Runtime.Serialization.OptionalField()>
    Private FilledFormIDField As Integer

    <System.Runtime.Serialization.OptionalField()>
    Private FilledFormNameField As String

    <System.Runtime.Serialization.OptionalField()>
    Private FormIDField As Integer

    <System.Runtime.Serialization.OptionalField()>
    Private FormStructureField As String

    <System.Runtime.Serialization.OptionalField()>
    Private InnerErrorField As String

    ''' <summary>
    ''' Stays Nothing unless a message or caller supplies a collection; code that enumerates
    ''' Integration must check for Nothing first.
    ''' </summary>
    <System.Runtime.Serialization.OptionalField()>
    Private IntegrationField As System.Collections.ObjectModel.ObservableCollection(Of IntegrationClass)

    <System.Runtime.Serialization.OptionalField()>
    Private ManualStatusField As Boolean

    <System.Runtime.Serialization.OptionalField()>
    Private StatusField As Integer

    ''' <summary>
    ''' Holds one nested SubmissionEntry, so the serializer writes its GPSLoc, LogEntries and userID
    ''' members inside this form's element.
    ''' </summary>
    <System.Runtime.Serialization.OptionalField()>
    Private submissionLogField As SubmissionEntry

    ''' <summary>
    ''' Unlike the data properties, this setter has no change check and raises no event, because the
    ''' serializer, not the UI, is what reads and fills it.
    ''' </summary>
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set(ByVal value As System.Runtime.Serialization.ExtensionDataObject)
            Me.extensionDataField = value
        End Set
    End Property

    ''' <summary>
    ''' DataMember has no Name argument, so the wire name is the property name itself and renaming
    ''' the property changes the contract. With no Order given, the DataContractSerializer emits
    ''' members in ordinal alphabetical order, which matches the declaration order used throughout
    ''' this class.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()>
    Public Property ACTIVE() As Boolean
        Get
            Return Me.ACTIVEField
        End Get
        Set(ByVal value As Boolean)
            ' Boolean.Equals compares values, so setting ACTIVE to True twice raises
            ' PropertyChanged only the first time. On a new instance the field starts at False, so
            ' assigning False raises nothing.
            If Not Me.ACTIVEField.Equals(value) Then
                Me.ACTIVEField = value
                Me.RaisePropertyChanged("ACTIVE")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property CheckSum() As String
        Get
            Return Me.CheckSumField
        End Get
        Set(ByVal value As String)
            ' Strings are compared by reference, not content. Two different String instances that
            ' both hold the same characters are not the same reference, so such an assignment
            ' still stores the new instance and raises the event. Assigning the identical
            ' instance, or Nothing over Nothing, raises nothing.
            If Not Object.ReferenceEquals(Me.CheckSumField, value) Then
                Me.CheckSumField = value
                Me.RaisePropertyChanged("CheckSum")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property DateCreated() As Date
        Get
            Return Me.DateCreatedField
        End Get
        Set(ByVal value As Date)
            ' DateTime.Equals compares only the tick count and ignores Kind. A Utc value and a
            ' Local value with the same ticks count as equal, so changing only the Kind neither
            ' stores the new value nor raises the event.
            If Not Me.DateCreatedField.Equals(value) Then
                Me.DateCreatedField = value
                Me.RaisePropertyChanged("DateCreated")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property DefaultStatus() As Integer
        Get
            Return Me.DefaultStatusField
        End Get
        Set(ByVal value As Integer)
            ' Integer equality is by value. A new instance holds 0, so assigning 0 raises no event
            ' and assigning 3 raises one.
            If Not Me.DefaultStatusField.Equals(value) Then
                Me.DefaultStatusField = value
                Me.RaisePropertyChanged("DefaultStatus")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property FilledFormData() As String
        Get
            Return Me.FilledFormDataField
        End Get
        Set(ByVal value As String)
            ' Like the other string members, this uses reference comparison, so reloading
            ' identical text from a fresh message still notifies listeners.
            If Not Object.ReferenceEquals(Me.FilledFormDataField, value) Then
                Me.FilledFormDataField = value
                Me.RaisePropertyChanged("FilledFormData")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property FilledFormID() As Integer
        Get
            Return Me.FilledFormIDField
        End Get
        Set(ByVal value As Integer)
            ' Matches the FilledFormID member of IntegrationClass by name only; nothing here keeps
            ' the two values in step.
            If Not Me.FilledFormIDField.Equals(value) Then
                Me.FilledFormIDField = value
                Me.RaisePropertyChanged("FilledFormID")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property FilledFormName() As String
        Get
            Return Me.FilledFormNameField
        End Get
        Set(ByVal value As String)
            If Not Object.ReferenceEquals(Me.FilledFormNameField, value) Then
                Me.FilledFormNameField = value
                Me.RaisePropertyChanged("FilledFormName")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property FormID() As Integer
        Get
            Return Me.FormIDField
        End Get
        Set(ByVal value As Integer)
            If Not Me.FormIDField.Equals(value) Then
                Me.FormIDField = value
                Me.RaisePropertyChanged("FormID")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property FormStructure() As String
        Get
            Return Me.FormStructureField
        End Get
        Set(ByVal value As String)
            ' A new string instance always counts as a change here, even if its text equals the
            ' current structure.
            If Not Object.ReferenceEquals(Me.FormStructureField, value) Then
                Me.FormStructureField = value
                Me.RaisePropertyChanged("FormStructure")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property InnerError() As String
        Get
            Return Me.InnerErrorField
        End Get
        Set(ByVal value As String)
            If Not Object.ReferenceEquals(Me.InnerErrorField, value) Then
                Me.InnerErrorField = value
                Me.RaisePropertyChanged("InnerError")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property Integration() As System.Collections.ObjectModel.ObservableCollection(Of IntegrationClass)
        Get
            Return Me.IntegrationField
        End Get
        Set(ByVal value As System.Collections.ObjectModel.ObservableCollection(Of IntegrationClass))
            ' Only replacing the whole collection raises PropertyChanged. Adding or removing items
            ' in the existing ObservableCollection does not pass through this setter; those edits
            ' raise that collection's own CollectionChanged event instead.
            If Not Object.ReferenceEquals(Me.IntegrationField, value) Then
                Me.IntegrationField = value
                Me.RaisePropertyChanged("Integration")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property ManualStatus() As Boolean
        Get
            Return Me.ManualStatusField
        End Get
        Set(ByVal value As Boolean)
            ' Raises only when the flag flips, for example from False to True.
            If Not Me.ManualStatusField.Equals(value) Then
                Me.ManualStatusField = value
                Me.RaisePropertyChanged("ManualStatus")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property Status() As Integer
        Get
            Return Me.StatusField
        End Get
        Set(ByVal value As Integer)
            ' A separate Status member exists on IntegrationClass. Each holds its own value, so
            ' changing one does not affect the other.
            If Not Me.StatusField.Equals(value) Then
                Me.StatusField = value
                Me.RaisePropertyChanged("Status")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The lowercase first letter is part of the wire name "submissionLog". In ordinal ordering,
    ''' lowercase letters sort after all uppercase ones, which is why this member comes after
    ''' Status.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()>
    Public Property submissionLog() As SubmissionEntry
        Get
            Return Me.submissionLogField
        End Get
        Set(ByVal value As SubmissionEntry)
            ' Replacing the entry raises the event. Changing a property on the existing entry
            ' raises that entry's own PropertyChanged, not this class's.
            If Not Object.ReferenceEquals(Me.submissionLogField, value) Then
                Me.submissionLogField = value
                Me.RaisePropertyChanged("submissionLog")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Listeners receive the sender and the property name. No event is raised for ExtensionData or
    ''' for edits made inside nested collections or objects.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Each string passed in must match the property name exactly, because binding engines look up
    ''' the changed property by this text. Protected access lets derived classes raise the event for
    ''' properties they add.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' In Visual Basic, RaiseEvent does nothing when no handler is attached, so this needs no
        ' null check before firing.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' A standalone contract with no nested types, holding a name, a structure string and two integer
''' identifiers.
''' </summary>
<System.Serializable(),
 System.Diagnostics.DebuggerStepThrough(),
 System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 System.Runtime.Serialization.DataContract(Name:="FormStructureDetails", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService")>
Public Class FormStructureDetails
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' The same rule as the other classes applies here: this field is excluded from binary
    ''' serialization but still gathers unknown members during data-contract deserialization.
    ''' </summary>
    <System.NonSerialized()>
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    ''' <summary>
    ''' A null name stays Nothing after deserialization when the element is missing, because
    ''' OptionalField suppresses the error.
    ''' </summary>
    <System.Runtime.Serialization.OptionalField()>
    Private FormNameField As String

    <System.Runtime.Serialization.OptionalField()>
    Private FormStrucIdField As Integer

    <System.Runtime.Serialization.OptionalField()>
    Private FormStructureField As String

    <System.Runtime.Serialization.OptionalField()>
    Private ParentIDField As Integer

    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set(ByVal value As System.Runtime.Serialization.ExtensionDataObject)
            Me.extensionDataField = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property FormName() As String
        Get
            Return Me.FormNameField
        End Get
        Set(ByVal value As String)
            ' The event fires only when the reference changes, so assigning the same string
            ' instance again raises nothing.
            If Not Object.ReferenceEquals(Me.FormNameField, value) Then
                Me.FormNameField = value
                Me.RaisePropertyChanged("FormName")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property FormStrucId() As Integer
        Get
            Return Me.FormStrucIdField
        End Get
        Set(ByVal value As Integer)
            ' FormStrucId starts at 0 on a new or partially filled instance, so 0 cannot mark an
            ' assigned identifier unless the service never uses it.
            If Not Me.FormStrucIdField.Equals(value) Then
                Me.FormStrucIdField = value
                Me.RaisePropertyChanged("FormStrucId")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property FormStructure() As String
        Get
            Return Me.FormStructureField
        End Get
        Set(ByVal value As String)
            ' This has the same member name as FormClass.FormStructure but belongs to a different
            ' contract, so nothing connects the two values.
            If Not Object.ReferenceEquals(Me.FormStructureField, value) Then
                Me.FormStructureField = value
                Me.RaisePropertyChanged("FormStructure")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property ParentID() As Integer
        Get
            Return Me.ParentIDField
        End Get
        Set(ByVal value As Integer)
            ' ParentID is compared by value. Setting it from 5 to 5 raises nothing, while 5 to 7
            ' raises one event.
            If Not Me.ParentIDField.Equals(value) Then
                Me.ParentIDField = value
                Me.RaisePropertyChanged("ParentID")
            End If
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' MDItem pairs a single Value with a list of Values plus a Type member. The setters treat these
''' members independently, so nothing keeps Value and Values consistent with each other.
''' </summary>
<System.Serializable(),
 System.Diagnostics.DebuggerStepThrough(),
 System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 System.Runtime.Serialization.DataContract(Name:="MDItem", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService")>
Public Class MDItem
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    <System.NonSerialized()>
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    <System.Runtime.Serialization.OptionalField()>
    Private ActiveField As Boolean

    <System.Runtime.Serialization.OptionalField()>
    Private DescriptionField As String

    <System.Runtime.Serialization.OptionalField()>
    Private ItemIDField As Integer

    <System.Runtime.Serialization.OptionalField()>
    Private TemplateIdField As Integer

    ''' <summary>
    ''' Left at the default value of MetaDataDataType when the member is missing from a payload.
    ''' </summary>
    <System.Runtime.Serialization.OptionalField()>
    Private TypeField As MetaDataDataType

    <System.Runtime.Serialization.OptionalField()>
    Private ValueField As String

    ''' <summary>
    ''' Remains Nothing until a message or caller provides a list, so callers must check for Nothing
    ''' before enumerating.
    ''' </summary>
    <System.Runtime.Serialization.OptionalField()>
    Private ValuesField As System.Collections.ObjectModel.ObservableCollection(Of String)

    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set(ByVal value As System.Runtime.Serialization.ExtensionDataObject)
            Me.extensionDataField = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property Active() As Boolean
        Get
            Return Me.ActiveField
        End Get
        Set(ByVal value As Boolean)
            If Not Me.ActiveField.Equals(value) Then
                Me.ActiveField = value
                Me.RaisePropertyChanged("Active")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property Description() As String
        Get
            Return Me.DescriptionField
        End Get
        Set(ByVal value As String)
            If Not Object.ReferenceEquals(Me.DescriptionField, value) Then
                Me.DescriptionField = value
                Me.RaisePropertyChanged("Description")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property ItemID() As Integer
        Get
            Return Me.ItemIDField
        End Get
        Set(ByVal value As Integer)
            If Not Me.ItemIDField.Equals(value) Then
                Me.ItemIDField = value
                Me.RaisePropertyChanged("ItemID")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property TemplateId() As Integer
        Get
            Return Me.TemplateIdField
        End Get
        Set(ByVal value As Integer)
            If Not Me.TemplateIdField.Equals(value) Then
                Me.TemplateIdField = value
                Me.RaisePropertyChanged("TemplateId")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The brackets escape the keyword Type so it can serve as a property name. The wire member is
    ''' still named "Type", and the event argument below uses that same unbracketed text.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()>
    Public Property [Type]() As MetaDataDataType
        Get
            Return Me.TypeField
        End Get
        Set(ByVal value As MetaDataDataType)
            ' Compares with Equals, so the result depends on how MetaDataDataType defines
            ' equality.
            If Not Me.TypeField.Equals(value) Then
                Me.TypeField = value
                Me.RaisePropertyChanged("Type")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property Value() As String
        Get
            Return Me.ValueField
        End Get
        Set(ByVal value As String)
            ' The parameter shares its name with the property, but inside the setter "value"
            ' refers to the argument, so the comparison and assignment use the incoming string.
            If Not Object.ReferenceEquals(Me.ValueField, value) Then
                Me.ValueField = value
                Me.RaisePropertyChanged("Value")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property Values() As System.Collections.ObjectModel.ObservableCollection(Of String)
        Get
            Return Me.ValuesField
        End Get
        Set(ByVal value As System.Collections.ObjectModel.ObservableCollection(Of String))
            ' Only swapping in a different collection instance notifies listeners. Items edited
            ' inside the current list are reported by that list's own CollectionChanged event.
            If Not Object.ReferenceEquals(Me.ValuesField, value) Then
                Me.ValuesField = value
                Me.RaisePropertyChanged("Values")
            End If
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Carries one submission's location text, user number and log list, and is reached as the
''' submissionLog member of FormClass.
''' </summary>
<System.Serializable(),
 System.Diagnostics.DebuggerStepThrough(),
 System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 System.Runtime.Serialization.DataContract(Name:="SubmissionEntry", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService")>
Public Class SubmissionEntry
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    <System.NonSerialized()>
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    ''' <summary>
    ''' Stored exactly as the string received. Nothing here parses or validates its format.
    ''' </summary>
    <System.Runtime.Serialization.OptionalField()>
    Private GPSLocField As String

    ''' <summary>
    ''' Holds LogEntry items in an observable list. A missing element leaves this as Nothing rather
    ''' than as an empty list.
    ''' </summary>
    <System.Runtime.Serialization.OptionalField()>
    Private LogEntriesField As System.Collections.ObjectModel.ObservableCollection(Of LogEntry)

    <System.Runtime.Serialization.OptionalField()>
    Private userIDField As Integer

    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set(ByVal value As System.Runtime.Serialization.ExtensionDataObject)
            Me.extensionDataField = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property GPSLoc() As String
        Get
            Return Me.GPSLocField
        End Get
        Set(ByVal value As String)
            If Not Object.ReferenceEquals(Me.GPSLocField, value) Then
                Me.GPSLocField = value
                Me.RaisePropertyChanged("GPSLoc")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property LogEntries() As System.Collections.ObjectModel.ObservableCollection(Of LogEntry)
        Get
            Return Me.LogEntriesField
        End Get
        Set(ByVal value As System.Collections.ObjectModel.ObservableCollection(Of LogEntry))
            ' Replacing the list raises PropertyChanged. Appending a log entry to the current list
            ' does not.
            If Not Object.ReferenceEquals(Me.LogEntriesField, value) Then
                Me.LogEntriesField = value
                Me.RaisePropertyChanged("LogEntries")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The camel-case name is also the wire name "userID", and ordinal ordering places it after
    ''' LogEntries.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()>
    Public Property userID() As Integer
        Get
            Return Me.userIDField
        End Get
        Set(ByVal value As Integer)
            If Not Me.userIDField.Equals(value) Then
                Me.userIDField = value
                Me.RaisePropertyChanged("userID")
            End If
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Describes one integration record attached to a filled form, including two dates, a status code
''' and a nested SecurityClass. FormClass holds a list of these records.
''' </summary>
<System.Serializable(),
 System.Diagnostics.DebuggerStepThrough(),
 System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 System.Runtime.Serialization.DataContract(Name:="IntegrationClass", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService")>
Public Class IntegrationClass
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    <System.NonSerialized()>
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    <System.Runtime.Serialization.OptionalField()>
    Private CompanyIDField As Integer

    ''' <summary>
    ''' Both date fields default to DateTime.MinValue when absent, so a record that has not yet been
    ''' received shows MinValue here.
    ''' </summary>
    <System.Runtime.Serialization.OptionalField()>
    Private DateReceivedField As Date

    <System.Runtime.Serialization.OptionalField()>
    Private DateSentField As Date

    <System.Runtime.Serialization.OptionalField()>
    Private FilledFormIDField As Integer

    <System.Runtime.Serialization.OptionalField()>
    Private InstanceIDField As Integer

    <System.Runtime.Serialization.OptionalField()>
    Private IntegrationIDField As Integer

    <System.Runtime.Serialization.OptionalField()>
    Private ReferenceField As String

    ''' <summary>
    ''' Refers to a nested SecurityClass object that is serialized inside this record's element.
    ''' </summary>
    <System.Runtime.Serialization.OptionalField()>
    Private SecurityDetailsField As SecurityClass

    <System.Runtime.Serialization.OptionalField()>
    Private StatusField As Integer

    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set(ByVal value As System.Runtime.Serialization.ExtensionDataObject)
            Me.extensionDataField = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property CompanyID() As Integer
        Get
            Return Me.CompanyIDField
        End Get
        Set(ByVal value As Integer)
            If Not Me.CompanyIDField.Equals(value) Then
                Me.CompanyIDField = value
                Me.RaisePropertyChanged("CompanyID")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property DateReceived() As Date
        Get
            Return Me.DateReceivedField
        End Get
        Set(ByVal value As Date)
            ' Because equality is by ticks only, re-sending the same instant with a different Kind
            ' raises no event.
            If Not Me.DateReceivedField.Equals(value) Then
                Me.DateReceivedField = value
                Me.RaisePropertyChanged("DateReceived")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property DateSent() As Date
        Get
            Return Me.DateSentField
        End Get
        Set(ByVal value As Date)
            If Not Me.DateSentField.Equals(value) Then
                Me.DateSentField = value
                Me.RaisePropertyChanged("DateSent")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property FilledFormID() As Integer
        Get
            Return Me.FilledFormIDField
        End Get
        Set(ByVal value As Integer)
            ' Holds its own copy of the filled-form number. Nothing here ties it to the
            ' FilledFormID on the owning FormClass.
            If Not Me.FilledFormIDField.Equals(value) Then
                Me.FilledFormIDField = value
                Me.RaisePropertyChanged("FilledFormID")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property InstanceID() As Integer
        Get
            Return Me.InstanceIDField
        End Get
        Set(ByVal value As Integer)
            If Not Me.InstanceIDField.Equals(value) Then
                Me.InstanceIDField = value
                Me.RaisePropertyChanged("InstanceID")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property IntegrationID() As Integer
        Get
            Return Me.IntegrationIDField
        End Get
        Set(ByVal value As Integer)
            If Not Me.IntegrationIDField.Equals(value) Then
                Me.IntegrationIDField = value
                Me.RaisePropertyChanged("IntegrationID")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property Reference() As String
        Get
            Return Me.ReferenceField
        End Get
        Set(ByVal value As String)
            If Not Object.ReferenceEquals(Me.ReferenceField, value) Then
                Me.ReferenceField = value
                Me.RaisePropertyChanged("Reference")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property SecurityDetails() As SecurityClass
        Get
            Return Me.SecurityDetailsField
        End Get
        Set(ByVal value As SecurityClass)
            ' Reference comparison means a different SecurityClass object always raises the event,
            ' even if its contents match the current one.
            If Not Object.ReferenceEquals(Me.SecurityDetailsField, value) Then
                Me.SecurityDetailsField = value
                Me.RaisePropertyChanged("SecurityDetails")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property Status() As Integer
        Get
            Return Me.StatusField
        End Get
        Set(ByVal value As Integer)
            ' Integer comparison by value. Moving from 0 to 1 raises one event, and repeating 1
            ' raises nothing.
            If Not Me.StatusField.Equals(value) Then
                Me.StatusField = value
                Me.RaisePropertyChanged("Status")
            End If
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Shares the behavior of the other classes' helpers: a PropertyChangedEventArgs is created on
    ''' every call, and the call silently does nothing when no listener is attached.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class
