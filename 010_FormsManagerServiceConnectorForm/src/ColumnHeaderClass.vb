' Defines the serializable contract for one column header, carrying its default value, header
' text, numeric ID, length, column type, visibility and deleted flag between a client and a WCF
' service. Each public property is a data member backed by a private field, and each setter writes
' the field and raises PropertyChanged only when its comparison sees a change, so data-bound views
' refresh only on real edits. ExtensionData keeps any members the serializer does not recognise,
' so they can be written back out unchanged. The long KnownType list lets the serializer resolve
' concrete types sent where a member is typed Object.
Option Strict On
Option Explicit On

Imports System
Imports System.Runtime.Serialization
Imports System.ServiceModel



''' <summary>
''' The DataContract name fixes the wire name, so renaming the class does not change the contract
''' the service expects. The KnownType entries matter mainly for ColumnDefaultValue, which is typed
''' Object. When a payload declares a concrete type for that member, the serializer accepts only
''' types listed here or otherwise known to it, and any other type makes deserialization throw.
''' Adding a new type that may travel in such a member means adding it to this list.
''' </summary>
<System.Serializable(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="ColumnHeaderClass", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of String))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of Integer))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(AdvancedSearchResult.InstanceDetail)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(MDProperty)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(MDCompany)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of FormClass))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(FormClass)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of IntegrationClass))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(IntegrationClass)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(SecurityClass)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(SubmissionEntry)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of LogEntry))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(LogEntry)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of MDItem))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(MDItem)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(MetaDataDataType)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(MetaDataTypes)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(MDPerson)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(FormManagerClass)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of FormStructureDetails))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(FormStructureDetails)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(Instance)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(FormMethodForm)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(FormManagerResult)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of Errors))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(Errors)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(LogEntryResult)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(FormsReturn)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(FilledFormReturn)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of FilledFormData))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(FilledFormData)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(FormStructureReturn)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(InstanceDetails)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of InstanceDetailsResult))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(InstanceDetailsResult)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(ListInstanceResult)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(MediaDetails)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(MediaTypeMedia)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(MediaDetailsResult)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(ItemTemplateClass)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of ItemTemplateDetails))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(ItemTemplateDetails)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(ItemTemplateResult)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of ItemTemplateClass))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(MetaDataAllocationsRequest)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(MetaDataAllocationsResult)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of MetaDataAllocation))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(MetaDataAllocation)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(MetaDataAllocationsSetRequest)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(FilledFormStatus)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(FormationColor)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(FilledFormStatusResult)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(InstanceFormStatus)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(InstanceFormStatusResult)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of InstanceFormStatusResult))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of FilledFormStatusResult))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(IntegrationResult)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of IntegrationResult))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(AdvancedSearchClass)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of FormSearch))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(FormSearch)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of FormInputs))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(FormInputs)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(FormInputs.Type)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of FormProperties))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(FormProperties)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(FormProperties.MetaDataSearch)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(FormProperties.PropertyType)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(FormSearch.SearchType)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(AdvancedSearchResult)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of AdvancedSearchResult.InstanceDetailData))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(AdvancedSearchResult.InstanceDetailData)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(UserFilledFormsPermisisonReturn)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of FilledFormUserPermissions))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(FilledFormUserPermissions)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(BaseResults)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DataTableResults)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DataTableDetailsClass)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of RowClass))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(RowClass)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of ColumnClass))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(ColumnClass)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of ColumnHeaderClass))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(ColumnTypes)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DataSetDetailsClass)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of DataTableDetailsClass))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DataSetListResults)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of DataSetDetailsClass))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DataTableListResults)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DBIntegrationLinkResult)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DBIntegrationCompanyLink)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DBIntegrationStructureMap)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DBIntegrationSubmission)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DBIntegrationSubmissionData)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(SubmissionStatus)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DBIntegrationSubmissionsResults)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of DBIntegrationSubmissionData))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DataStringResults)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DataIntegerResults)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(InstanceServiceData)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of InstanceData))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(InstanceData)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of FilledFormsData))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(FilledFormsData)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of StructureData))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(StructureData)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(SentEmailsResult)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of EmailDetails))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(EmailDetails)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of EmailAttachment))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(EmailAttachment)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(SentEmailDetailsResult)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(MetaDataUpdateQuery)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of MetaDataUpdateQuery.MetaDataUpdateQueryItem))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(MetaDataUpdateQuery.MetaDataUpdateQueryItem)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(MetaDataUpdates)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of FormManagerResult)))>  _
Public Class ColumnHeaderClass
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Kept out of the Serializable formatter path because unknown-member data belongs to the data
    ''' contract path, which reaches this field only through the ExtensionData property.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets formatter streams that lack this field still deserialize, leaving it at
    ''' its default. For this Object field that default is Nothing, and the same rule applies to
    ''' every field below.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ColumnDefaultValueField As Object
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ColumnHeaderField As String
    
    ''' <summary>
    ''' A missing ColumnID deserializes as 0, which cannot be told apart from an ID that was really
    ''' sent as 0.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ColumnIDField As Integer
    
    ''' <summary>
    ''' The length is held as a string, and nothing in this class parses or checks it, so callers
    ''' must convert and validate it themselves.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ColumnLengthField As String
    
    ''' <summary>
    ''' When absent, this holds the enum's zero value, whichever ColumnTypes member that happens to
    ''' be.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ColumnTypeField As ColumnTypes
    
    ''' <summary>
    ''' A missing visibility or deleted flag reads as False, so an old payload shows the column as
    ''' hidden and not deleted.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ColumnVisibleField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private IsDeletedField As Boolean
    
    ''' <summary>
    ''' On read, the data contract serializer stores members it does not map here, and on write it
    ''' emits them again. A round trip through this class therefore keeps fields added on the other
    ''' side. The setter raises no PropertyChanged, since this is not bound data.
    ''' </summary>
    Public Property ExtensionData As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property
    
    ''' <summary>
    ''' DataMember on the property means the serializer calls this setter during deserialization. A
    ''' freshly created instance has no handlers yet, so nothing observes those events. With no
    ''' Order given, members are written in alphabetical order of their names.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ColumnDefaultValue As Object
        Get
            Return Me.ColumnDefaultValueField
        End Get
        Set
            ' ReferenceEquals compares identity, not value. Value-type contents are boxed anew on
            ' each assignment, so setting the Integer 5 twice gives two different boxes, and both
            ' calls store the value and raise the event. Setting Nothing over Nothing counts as no
            ' change and raises nothing.
            If (Object.ReferenceEquals(Me.ColumnDefaultValueField, value) <> true) Then
                Me.ColumnDefaultValueField = value
                ' The string must match the property name exactly, because binding clients look
                ' the property up by this name. Renaming the property without changing this
                ' literal silently breaks refresh.
                Me.RaisePropertyChanged("ColumnDefaultValue")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ColumnHeader As String
        Get
            Return Me.ColumnHeaderField
        End Get
        Set
            ' Strings are also compared by reference here, so an equal string built separately,
            ' for example by concatenation, still counts as a change and raises the event.
            ' Assigning the same string instance or interned literal does not.
            If (Object.ReferenceEquals(Me.ColumnHeaderField, value) <> true) Then
                Me.ColumnHeaderField = value
                Me.RaisePropertyChanged("ColumnHeader")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ColumnID As Integer
        Get
            Return Me.ColumnIDField
        End Get
        Set
            ' Integer.Equals compares values. Setting 7 when the field already holds 7 changes
            ' nothing and raises no event, unlike the reference checks used for the Object and
            ' String members.
            If (Me.ColumnIDField.Equals(value) <> true) Then
                Me.ColumnIDField = value
                Me.RaisePropertyChanged("ColumnID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ColumnLength As String
        Get
            Return Me.ColumnLengthField
        End Get
        Set
            ' Same reference rule as ColumnHeader. Assigning "10" twice from two separately built
            ' strings raises PropertyChanged twice, even though the text is identical.
            If (Object.ReferenceEquals(Me.ColumnLengthField, value) <> true) Then
                Me.ColumnLengthField = value
                Me.RaisePropertyChanged("ColumnLength")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ColumnType As ColumnTypes
        Get
            Return Me.ColumnTypeField
        End Get
        Set
            ' Enum Equals compares the underlying values, so assigning the current ColumnTypes
            ' member again raises nothing.
            If (Me.ColumnTypeField.Equals(value) <> true) Then
                Me.ColumnTypeField = value
                Me.RaisePropertyChanged("ColumnType")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ColumnVisible As Boolean
        Get
            Return Me.ColumnVisibleField
        End Get
        Set
            ' Boolean comparison by value, so only a real flip between True and False stores the
            ' value and raises the event.
            If (Me.ColumnVisibleField.Equals(value) <> true) Then
                Me.ColumnVisibleField = value
                Me.RaisePropertyChanged("ColumnVisible")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property IsDeleted As Boolean
        Get
            Return Me.IsDeletedField
        End Get
        Set
            ' This only sets a flag. The header stays in any collection that holds it, and readers
            ' must check IsDeleted themselves to skip such columns.
            If (Me.IsDeletedField.Equals(value) <> true) Then
                Me.IsDeletedField = value
                Me.RaisePropertyChanged("IsDeleted")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Handlers receive the sender and the property name. With no handlers attached, RaiseEvent in
    ''' Visual Basic does nothing, so setters work the same on unbound instances.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Protected so a derived class can raise notifications for its own members. Every setter above
    ''' routes through here after storing the new value, so a handler reading the property sees the
    ''' updated value.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' A new args object is created on each call, carrying only the name and not the old or new
        ' value. Handlers must read the property to learn its current value.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class
