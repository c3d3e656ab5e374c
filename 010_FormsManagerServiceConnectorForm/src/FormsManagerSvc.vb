' Defines the data contracts for a forms manager service, under the XML namespace given on each
' class: DBIntegrationSubmission, DBIntegrationSubmissionData, InstanceData, FilledFormsData and
' StructureData. DBIntegrationSubmission nests one DBIntegrationSubmissionData, and InstanceData
' holds a collection of FilledFormsData. Every class keeps its values in private fields exposed
' through DataMember properties. Each setter raises PropertyChanged only when the stored value
' really changes. Each class also keeps unrecognised XML in ExtensionData, so members this
' contract does not declare survive being read in and written back out. Option Strict forbids
' implicit narrowing conversions and late binding, and Option Explicit requires every variable to
' be declared.
Option Strict On
Option Explicit On


''' <summary>
''' The contract name and namespace given here, together with the property names, decide the XML the
''' DataContractSerializer reads and writes, so renaming a property or changing these strings
''' changes the wire format. No DataMember sets Order, so members go on the wire in ordinal name
''' order: CompanyID comes before SubmissionData.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),
 System.Runtime.Serialization.DataContractAttribute(Name:="DBIntegrationSubmission", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),
 System.SerializableAttribute()>
Public Class DBIntegrationSubmission
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Holds elements that arrived in the XML but match no DataMember here; they are written back
    ''' on the next serialization. NonSerialized keeps this field out of the formatters that honour
    ''' SerializableAttribute.
    ''' </summary>
    <System.NonSerializedAttribute()>
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    ''' <summary>
    ''' OptionalField lets a serialization stream that lacks this field still load; the field then
    ''' keeps its default, which is 0 for an Integer.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>
    Private CompanyIDField As Integer

    <System.Runtime.Serialization.OptionalFieldAttribute()>
    Private SubmissionDataField As DBIntegrationSubmissionData

    ''' <summary>
    ''' Browsable(False) and EditorBrowsable(Advanced) keep this member out of property grids and
    ''' out of the default IntelliSense list, because it exists for the serializer rather than for
    ''' callers.
    ''' </summary>
    <Global.System.ComponentModel.BrowsableAttribute(false),Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Public Property ExtensionData As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property CompanyID As Integer
        Get
            Return Me.CompanyIDField
        End Get
        Set
            ' Value types are compared with Equals, so setting CompanyID to 5 when it already
            ' holds 5 stores nothing and raises no event. Setting it to 6 stores 6 and raises
            ' PropertyChanged("CompanyID").
            If (Me.CompanyIDField.Equals(value) <> True) Then
                Me.CompanyIDField = value
                ' The string passed must match the property name exactly, or bound listeners will
                ' refresh the wrong member or none; renaming the property means changing this
                ' literal too.
                Me.RaisePropertyChanged("CompanyID")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property SubmissionData As DBIntegrationSubmissionData
        Get
            Return Me.SubmissionDataField
        End Get
        Set
            ' Reference types are compared by identity rather than by content. Assigning the same
            ' DBIntegrationSubmissionData instance again raises nothing, while assigning a
            ' different instance with identical values still raises PropertyChanged. Assigning
            ' Nothing over a non-Nothing value also counts as a change.
            If (Object.ReferenceEquals(Me.SubmissionDataField, value) <> True) Then
                Me.SubmissionDataField = value
                Me.RaisePropertyChanged("SubmissionData")
            End If
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Every setter in the class funnels through here, so all change notifications carry the sender
    ''' Me and a single property name.
    ''' </summary>
    Protected Sub RaisePropertyChanged(propertyName As String)
        ' PropertyChangedEvent is the hidden backing field Visual Basic creates for the
        ' PropertyChanged event. Copying it into a local first means a handler removed on another
        ' thread between the check and the call cannot turn the call into a
        ' NullReferenceException.
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        ' With no subscribers the delegate is Nothing and no notification happens. When the
        ' deserializer sets properties on a new object, no one can have subscribed yet, so nothing
        ' is raised then.
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' The payload carried inside DBIntegrationSubmission.SubmissionData. Because member order is
''' ordinal, the wire order is CreatedDate, Details, FName, FilledFormID, FormStructureID,
''' FormStructureName, InstanceName, Status, UpdatedDate. FName comes before FilledFormID because
''' "N" sorts before "i" in ordinal comparison.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),
 System.Runtime.Serialization.DataContractAttribute(Name:="DBIntegrationSubmissionData", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),
 System.SerializableAttribute()>
Public Class DBIntegrationSubmissionData
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    <System.NonSerializedAttribute()>
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    ''' <summary>
    ''' An unset Date holds Date.MinValue, 1/1/0001 00:00, and that is the value serialized if
    ''' nothing is assigned.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>
    Private CreatedDateField As Date

    ''' <summary>
    ''' String fields start as Nothing. A DataMember left at Nothing is still written, as an element
    ''' marked nil, because EmitDefaultValue is not turned off.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>
    Private DetailsField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()>
    Private FNameField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()>
    Private FilledFormIDField As Integer

    <System.Runtime.Serialization.OptionalFieldAttribute()>
    Private FormStructureIDField As Integer

    <System.Runtime.Serialization.OptionalFieldAttribute()>
    Private FormStructureNameField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()>
    Private InstanceNameField As String

    ''' <summary>
    ''' SubmissionStatus is an enumeration value, so like the Integer fields it defaults to its zero
    ''' value when unset or absent from the stream.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>
    Private StatusField As SubmissionStatus

    <System.Runtime.Serialization.OptionalFieldAttribute()>
    Private UpdatedDateField As Date

    <Global.System.ComponentModel.BrowsableAttribute(false),Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Public Property ExtensionData As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property CreatedDate As Date
        Get
            Return Me.CreatedDateField
        End Get
        Set
            ' Date.Equals compares the underlying ticks, so two dates with the same instant but
            ' different Kind count as equal and raise no event.
            If (Me.CreatedDateField.Equals(value) <> True) Then
                Me.CreatedDateField = value
                Me.RaisePropertyChanged("CreatedDate")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property Details As String
        Get
            Return Me.DetailsField
        End Get
        Set
            ' Two separately built strings with the same text, such as "abc" read twice from
            ' input, are different references. Assigning the second therefore raises
            ' PropertyChanged("Details") even though the text is unchanged.
            If (Object.ReferenceEquals(Me.DetailsField, value) <> True) Then
                Me.DetailsField = value
                Me.RaisePropertyChanged("Details")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property FName As String
        Get
            Return Me.FNameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FNameField, value) <> True) Then
                Me.FNameField = value
                Me.RaisePropertyChanged("FName")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property FilledFormID As Integer
        Get
            Return Me.FilledFormIDField
        End Get
        Set
            If (Me.FilledFormIDField.Equals(value) <> True) Then
                Me.FilledFormIDField = value
                Me.RaisePropertyChanged("FilledFormID")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property FormStructureID As Integer
        Get
            Return Me.FormStructureIDField
        End Get
        Set
            If (Me.FormStructureIDField.Equals(value) <> True) Then
                Me.FormStructureIDField = value
                Me.RaisePropertyChanged("FormStructureID")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property FormStructureName As String
        Get
            Return Me.FormStructureNameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FormStructureNameField, value) <> True) Then
                Me.FormStructureNameField = value
                Me.RaisePropertyChanged("FormStructureName")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property InstanceName As String
        Get
            Return Me.InstanceNameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.InstanceNameField, value) <> True) Then
                Me.InstanceNameField = value
                Me.RaisePropertyChanged("InstanceName")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property Status As SubmissionStatus
        Get
            Return Me.StatusField
        End Get
        Set
            ' Status takes the Equals path used for value types, so assigning the value it already
            ' holds raises nothing.
            If (Me.StatusField.Equals(value) <> True) Then
                Me.StatusField = value
                Me.RaisePropertyChanged("Status")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property UpdatedDate As Date
        Get
            Return Me.UpdatedDateField
        End Get
        Set
            If (Me.UpdatedDateField.Equals(value) <> True) Then
                Me.UpdatedDateField = value
                Me.RaisePropertyChanged("UpdatedDate")
            End If
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Unlike the two submission classes, this contract uses lower-case member names such as
''' createdDate, id and name. XML element matching is case-sensitive, so the casing here must be
''' kept as it is. Ordinal ordering puts them on the wire as createdDate, filledFormsList, id, name.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),
 System.Runtime.Serialization.DataContractAttribute(Name:="InstanceData", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),
 System.SerializableAttribute()>
Public Class InstanceData
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    <System.NonSerializedAttribute()>
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    <System.Runtime.Serialization.OptionalFieldAttribute()>
    Private createdDateField As Date

    ''' <summary>
    ''' Starts as Nothing, not as an empty collection, so code reading filledFormsList must allow
    ''' for Nothing both on a new object and after a message that omits the element.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>
    Private filledFormsListField As System.Collections.ObjectModel.ObservableCollection(Of FilledFormsData)

    <System.Runtime.Serialization.OptionalFieldAttribute()>
    Private idField As Integer

    <System.Runtime.Serialization.OptionalFieldAttribute()>
    Private nameField As String

    <Global.System.ComponentModel.BrowsableAttribute(false),Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Public Property ExtensionData As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property createdDate As Date
        Get
            Return Me.createdDateField
        End Get
        Set
            If (Me.createdDateField.Equals(value) <> True) Then
                Me.createdDateField = value
                Me.RaisePropertyChanged("createdDate")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property filledFormsList As System.Collections.ObjectModel.ObservableCollection(Of FilledFormsData)
        Get
            Return Me.filledFormsListField
        End Get
        Set
            ' Only replacing the whole collection raises PropertyChanged here. Adding or removing
            ' FilledFormsData items raises CollectionChanged on the ObservableCollection itself,
            ' so listeners that need item changes must subscribe to the collection.
            If (Object.ReferenceEquals(Me.filledFormsListField, value) <> True) Then
                Me.filledFormsListField = value
                Me.RaisePropertyChanged("filledFormsList")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property id As Integer
        Get
            Return Me.idField
        End Get
        Set
            ' id uses the Equals path, so reassigning 0 to a new object, whose id is already 0,
            ' raises no event.
            If (Me.idField.Equals(value) <> True) Then
                Me.idField = value
                Me.RaisePropertyChanged("id")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property name As String
        Get
            Return Me.nameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.nameField, value) <> True) Then
                Me.nameField = value
                Me.RaisePropertyChanged("name")
            End If
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Describes one filled form, with its checksum, creation and update dates, its own id and a
''' structureId. Members go on the wire in ordinal order: checkSum, createdDate, id, structureId,
''' updatedDate.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),
 System.Runtime.Serialization.DataContractAttribute(Name:="FilledFormsData", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),
 System.SerializableAttribute()>
Public Class FilledFormsData
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    <System.NonSerializedAttribute()>
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    ''' <summary>
    ''' checkSum is a String and takes the reference comparison in its setter. A freshly read
    ''' checksum with the same text as the stored one still raises PropertyChanged.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>
    Private checkSumField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()>
    Private createdDateField As Date

    <System.Runtime.Serialization.OptionalFieldAttribute()>
    Private idField As Integer

    <System.Runtime.Serialization.OptionalFieldAttribute()>
    Private structureIdField As Integer

    ''' <summary>
    ''' Like createdDateField, this is Date.MinValue until it is assigned or read from a message
    ''' that contains it.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>
    Private updatedDateField As Date

    <Global.System.ComponentModel.BrowsableAttribute(false),Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Public Property ExtensionData As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property checkSum As String
        Get
            Return Me.checkSumField
        End Get
        Set
            If (Object.ReferenceEquals(Me.checkSumField, value) <> True) Then
                Me.checkSumField = value
                Me.RaisePropertyChanged("checkSum")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property createdDate As Date
        Get
            Return Me.createdDateField
        End Get
        Set
            If (Me.createdDateField.Equals(value) <> True) Then
                Me.createdDateField = value
                Me.RaisePropertyChanged("createdDate")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property id As Integer
        Get
            Return Me.idField
        End Get
        Set
            If (Me.idField.Equals(value) <> True) Then
                Me.idField = value
                Me.RaisePropertyChanged("id")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property structureId As Integer
        Get
            Return Me.structureIdField
        End Get
        Set
            If (Me.structureIdField.Equals(value) <> True) Then
                Me.structureIdField = value
                Me.RaisePropertyChanged("structureId")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property updatedDate As Date
        Get
            Return Me.updatedDateField
        End Get
        Set
            If (Me.updatedDateField.Equals(value) <> True) Then
                Me.updatedDateField = value
                Me.RaisePropertyChanged("updatedDate")
            End If
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Takes the same local-copy step as the other classes before invoking, so a concurrent
    ''' unsubscribe cannot leave a Nothing delegate to be called.
    ''' </summary>
    Protected Sub RaisePropertyChanged(propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Carries an active flag, a checksum, a group id and an id, and nests no other contract type. Its
''' members serialize in ordinal order as active, checkSum, groupID, id.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),
 System.Runtime.Serialization.DataContractAttribute(Name:="StructureData", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),
 System.SerializableAttribute()>
Public Class StructureData
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    <System.NonSerializedAttribute()>
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    ''' <summary>
    ''' A Boolean defaults to False, so a message without the active element reads as inactive.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>
    Private activeField As Boolean

    <System.Runtime.Serialization.OptionalFieldAttribute()>
    Private checkSumField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()>
    Private groupIDField As Integer

    <System.Runtime.Serialization.OptionalFieldAttribute()>
    Private idField As Integer

    <Global.System.ComponentModel.BrowsableAttribute(false),Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Public Property ExtensionData As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property active As Boolean
        Get
            Return Me.activeField
        End Get
        Set
            ' Boolean.Equals makes setting False on a new object a no-op that raises nothing,
            ' because False is already the stored default.
            If (Me.activeField.Equals(value) <> True) Then
                Me.activeField = value
                Me.RaisePropertyChanged("active")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property checkSum As String
        Get
            Return Me.checkSumField
        End Get
        Set
            ' Reference comparison again: only a different String instance, or a switch between
            ' Nothing and a value, counts as a change.
            If (Object.ReferenceEquals(Me.checkSumField, value) <> True) Then
                Me.checkSumField = value
                Me.RaisePropertyChanged("checkSum")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property groupID As Integer
        Get
            Return Me.groupIDField
        End Get
        Set
            If (Me.groupIDField.Equals(value) <> True) Then
                Me.groupIDField = value
                Me.RaisePropertyChanged("groupID")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property id As Integer
        Get
            Return Me.idField
        End Get
        Set
            If (Me.idField.Equals(value) <> True) Then
                Me.idField = value
                Me.RaisePropertyChanged("id")
            End If
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' PropertyChanged is raised synchronously on the thread that ran the setter. Handlers that
    ''' touch UI elements must therefore run on, or marshal to, the UI thread when a property is set
    ''' elsewhere.
    ''' </summary>
    Protected Sub RaisePropertyChanged(propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
