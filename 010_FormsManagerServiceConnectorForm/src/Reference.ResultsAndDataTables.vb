' Defines the data contracts a client uses to receive result messages from the forms manager
' service: eleven result classes that derive from BaseResults and each add one or two payload
' members, plus DataTableDetailsClass and RowClass, which carry a table's metadata, headers and
' rows. DataContractSerializer matches each class to the service's schema by the Name and
' Namespace in its DataContract attribute, and fills it through the DataMember properties, so the
' setter of each member present in a message runs during deserialization. Each DataMember setter
' stores the new value and raises PropertyChanged only when it differs from the stored one, so
' these objects can be bound directly to UI. A table travels as DataTableResults.DataTableDetails,
' whose DataTableData rows each hold a ColumnData collection of ColumnClass items.
Option Strict On
Option Explicit On

Imports System


''' <summary>
''' Result for a single table request, adding DataTableDetails to whatever BaseResults carries. The
''' contract Name and Namespace must stay identical to the service's DataTableResults type; changing
''' either breaks the mapping between the message and this class. DebuggerStepThrough makes the
''' debugger step over these accessors.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="DataTableResults", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Public Class DataTableResults
    Inherits FormsManagerServiceConnector.FormsManagerSvc.BaseResults
    
    ''' <summary>
    ''' OptionalField lets binary deserialization of a stream that lacks this field succeed, leaving
    ''' the field Nothing instead of throwing.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DataTableDetailsField As FormsManagerServiceConnector.FormsManagerSvc.DataTableDetailsClass
    
    ''' <summary>
    ''' With no Name given, the element name is the property name, DataTableDetails; with no
    ''' IsRequired, a message that omits it leaves the property Nothing, so callers must check for
    ''' Nothing before reading the table.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DataTableDetails() As FormsManagerServiceConnector.FormsManagerSvc.DataTableDetailsClass
        Get
            Return Me.DataTableDetailsField
        End Get
        Set
            ' Compares references, not contents: assigning the instance already held is a no-op,
            ' while any other instance, even an identical copy, replaces the field and notifies.
            ' RaisePropertyChanged is inherited from BaseResults.
            If (Object.ReferenceEquals(Me.DataTableDetailsField, value) <> True) Then
                Me.DataTableDetailsField = value
                Me.RaisePropertyChanged("DataTableDetails")
            End If
        End Set
    End Property
End Class

''' <summary>
''' Carries a collection of DataSetDetailsClass items as its only payload beyond BaseResults.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="DataSetListResults", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Public Class DataSetListResults
    Inherits FormsManagerServiceConnector.FormsManagerSvc.BaseResults
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DataSetListField As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.DataSetDetailsClass)
    
    ''' <summary>
    ''' An empty list element in the message yields an empty collection, while an absent element
    ''' leaves the property Nothing, so callers can tell the two cases apart and must handle both.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DataSetList() As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.DataSetDetailsClass)
        Get
            Return Me.DataSetListField
        End Get
        Set
            ' Adding or removing items in the existing collection does not pass through this
            ' setter, so no DataSetList notification fires then; listeners must watch the
            ' ObservableCollection's own CollectionChanged for that.
            If (Object.ReferenceEquals(Me.DataSetListField, value) <> True) Then
                Me.DataSetListField = value
                Me.RaisePropertyChanged("DataSetList")
            End If
        End Set
    End Property
End Class

''' <summary>
''' Returns its list as plain Integer values rather than detail objects, unlike DataSetListResults.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="DataTableListResults", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Public Class DataTableListResults
    Inherits FormsManagerServiceConnector.FormsManagerSvc.BaseResults
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DataTablesListField As System.Collections.ObjectModel.ObservableCollection(Of Integer)
    
    ''' <summary>
    ''' The element name comes from the property name DataTablesList; renaming the property renames
    ''' the element and breaks the mapping unless a Name is given in the attribute.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DataTablesList() As System.Collections.ObjectModel.ObservableCollection(Of Integer)
        Get
            Return Me.DataTablesListField
        End Get
        Set
            If (Object.ReferenceEquals(Me.DataTablesListField, value) <> True) Then
                Me.DataTablesListField = value
                Me.RaisePropertyChanged("DataTablesList")
            End If
        End Set
    End Property
End Class

''' <summary>
''' Wraps a single DBIntegrationCompanyLink; the contract name ends in Result, not Results, and must
''' match the service exactly.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="DBIntegrationLinkResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Public Class DBIntegrationLinkResult
    Inherits FormsManagerServiceConnector.FormsManagerSvc.BaseResults
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DBIntegrationDataField As FormsManagerServiceConnector.FormsManagerSvc.DBIntegrationCompanyLink
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DBIntegrationData() As FormsManagerServiceConnector.FormsManagerSvc.DBIntegrationCompanyLink
        Get
            Return Me.DBIntegrationDataField
        End Get
        Set
            ' Same reference check as the other setters, so only a different instance, or a change
            ' to or from Nothing, raises DBIntegrationData.
            If (Object.ReferenceEquals(Me.DBIntegrationDataField, value) <> True) Then
                Me.DBIntegrationDataField = value
                Me.RaisePropertyChanged("DBIntegrationData")
            End If
        End Set
    End Property
End Class

''' <summary>
''' Carries a collection of DBIntegrationSubmissionData items in SubmissionList.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="DBIntegrationSubmissionsResults", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Public Class DBIntegrationSubmissionsResults
    Inherits FormsManagerServiceConnector.FormsManagerSvc.BaseResults
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SubmissionListField As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.DBIntegrationSubmissionData)
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SubmissionList() As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.DBIntegrationSubmissionData)
        Get
            Return Me.SubmissionListField
        End Get
        Set
            ' Replacing the whole list notifies; editing the current list in place does not.
            If (Object.ReferenceEquals(Me.SubmissionListField, value) <> True) Then
                Me.SubmissionListField = value
                Me.RaisePropertyChanged("SubmissionList")
            End If
        End Set
    End Property
End Class

''' <summary>
''' Pairs a String DataResult with an Integer InstanceId; the two members are independent and each
''' setter raises its own notification.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="DataStringResults", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Public Class DataStringResults
    Inherits FormsManagerServiceConnector.FormsManagerSvc.BaseResults
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DataResultField As String
    
    ''' <summary>
    ''' Being a value type, InstanceId reads 0 when the message omits it, which cannot be told apart
    ''' from a transmitted 0.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private InstanceIdField As Integer
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DataResult() As String
        Get
            Return Me.DataResultField
        End Get
        Set
            ' For strings, ReferenceEquals compares object identity: assigning a newly built
            ' string whose text equals the stored one still replaces it and raises DataResult,
            ' whereas the same instance, or Nothing over Nothing, does nothing.
            If (Object.ReferenceEquals(Me.DataResultField, value) <> True) Then
                Me.DataResultField = value
                Me.RaisePropertyChanged("DataResult")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property InstanceId() As Integer
        Get
            Return Me.InstanceIdField
        End Get
        Set
            ' Integer.Equals compares values: setting 5 when 5 is stored is a no-op, setting 6
            ' stores it and raises InstanceId.
            If (Me.InstanceIdField.Equals(value) <> True) Then
                Me.InstanceIdField = value
                Me.RaisePropertyChanged("InstanceId")
            End If
        End Set
    End Property
End Class

''' <summary>
''' Same shape as DataStringResults except that DataResult is an Integer, so one member name carries
''' different types under different contracts; code reading DataResult must know which result class
''' it holds.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="DataIntegerResults", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Public Class DataIntegerResults
    Inherits FormsManagerServiceConnector.FormsManagerSvc.BaseResults
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DataResultField As Integer
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DataResult() As Integer
        Get
            Return Me.DataResultField
        End Get
        Set
            ' Value comparison: writing the stored number again raises nothing; any other number,
            ' including 0 over a non-zero value, notifies.
            If (Me.DataResultField.Equals(value) <> True) Then
                Me.DataResultField = value
                Me.RaisePropertyChanged("DataResult")
            End If
        End Set
    End Property
End Class

''' <summary>
''' Carries two independent collections, instances and structures; their element names are lowercase
''' because they come straight from the lowercase property names, and the contract name has no
''' Results suffix.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="InstanceServiceData", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Public Class InstanceServiceData
    Inherits FormsManagerServiceConnector.FormsManagerSvc.BaseResults
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private instancesField As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.InstanceData)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private structuresField As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.StructureData)
    
    ''' <summary>
    ''' With no Order set, members are written in alphabetical order, so instances precedes
    ''' structures in the message.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property instances() As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.InstanceData)
        Get
            Return Me.instancesField
        End Get
        Set
            If (Object.ReferenceEquals(Me.instancesField, value) <> True) Then
                Me.instancesField = value
                Me.RaisePropertyChanged("instances")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property structures() As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.StructureData)
        Get
            Return Me.structuresField
        End Get
        Set
            If (Object.ReferenceEquals(Me.structuresField, value) <> True) Then
                Me.structuresField = value
                Me.RaisePropertyChanged("structures")
            End If
        End Set
    End Property
End Class

''' <summary>
''' Returns a collection of EmailDetails in EmailList.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="SentEmailsResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Public Class SentEmailsResult
    Inherits FormsManagerServiceConnector.FormsManagerSvc.BaseResults
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EmailListField As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.EmailDetails)
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property EmailList() As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.EmailDetails)
        Get
            Return Me.EmailListField
        End Get
        Set
            If (Object.ReferenceEquals(Me.EmailListField, value) <> True) Then
                Me.EmailListField = value
                Me.RaisePropertyChanged("EmailList")
            End If
        End Set
    End Property
End Class

''' <summary>
''' Returns one EmailDetails where SentEmailsResult returns a list of the same item type.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="SentEmailDetailsResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Public Class SentEmailDetailsResult
    Inherits FormsManagerServiceConnector.FormsManagerSvc.BaseResults
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EmailDetailField As FormsManagerServiceConnector.FormsManagerSvc.EmailDetails
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property EmailDetail() As FormsManagerServiceConnector.FormsManagerSvc.EmailDetails
        Get
            Return Me.EmailDetailField
        End Get
        Set
            ' Notifies only on a new instance; changing fields inside the held EmailDetails does
            ' not raise EmailDetail here.
            If (Object.ReferenceEquals(Me.EmailDetailField, value) <> True) Then
                Me.EmailDetailField = value
                Me.RaisePropertyChanged("EmailDetail")
            End If
        End Set
    End Property
End Class

''' <summary>
''' Carries a collection of FormManagerResult items in UpdateList.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="MetaDataUpdates", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Public Class MetaDataUpdates
    Inherits FormsManagerServiceConnector.FormsManagerSvc.BaseResults
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UpdateListField As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FormManagerResult)
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UpdateList() As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FormManagerResult)
        Get
            Return Me.UpdateListField
        End Get
        Set
            If (Object.ReferenceEquals(Me.UpdateListField, value) <> True) Then
                Me.UpdateListField = value
                Me.RaisePropertyChanged("UpdateList")
            End If
        End Set
    End Property
End Class

''' <summary>
''' Describes one table: creation author and date, ID, name, deletion and read-only flags, update
''' date, column headers and rows. It does not derive from BaseResults, so it implements
''' IExtensibleDataObject and INotifyPropertyChanged itself and declares its own
''' RaisePropertyChanged.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="DataTableDetailsClass", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Public Class DataTableDetailsClass
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' NonSerialized keeps the extension data out of binary serialization; only
    ''' DataContractSerializer fills it.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CreatedByField As String
    
    ''' <summary>
    ''' When the message omits it, a Date field stays at Date.MinValue rather than Nothing, and so
    ''' do CreatedDate and UpdatedDate alike.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CreatedDateField As Date
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DataTableDataField As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.RowClass)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DataTableHeadersField As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.ColumnHeaderClass)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DataTableIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DataTableNameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private IsDeletedField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private IsReadOnlyField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UpdatedDateField As Date
    
    ''' <summary>
    ''' DataContractSerializer stores elements it does not recognise here on read and writes them
    ''' back on write, so members the service adds survive a round trip through this client. The
    ''' setter has no change check and raises no notification.
    ''' </summary>
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property
    
    ''' <summary>
    ''' With no Order set, members are expected in ordinal alphabetical order: CreatedBy,
    ''' CreatedDate, DataTableData, DataTableHeaders, DataTableID, DataTableName, IsDeleted,
    ''' IsReadOnly, UpdatedDate. An element arriving out of that sequence is not bound to its
    ''' property.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CreatedBy() As String
        Get
            Return Me.CreatedByField
        End Get
        Set
            If (Object.ReferenceEquals(Me.CreatedByField, value) <> True) Then
                Me.CreatedByField = value
                Me.RaisePropertyChanged("CreatedBy")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CreatedDate() As Date
        Get
            Return Me.CreatedDateField
        End Get
        Set
            ' DateTime.Equals compares ticks only, so a value with the same ticks but a different
            ' Kind, Local versus Utc, counts as unchanged and is not stored.
            If (Me.CreatedDateField.Equals(value) <> True) Then
                Me.CreatedDateField = value
                Me.RaisePropertyChanged("CreatedDate")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Rows and headers are separate collections; nothing here checks that each row's ColumnData
    ''' has as many entries as DataTableHeaders, so any pairing by position is up to the caller.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DataTableData() As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.RowClass)
        Get
            Return Me.DataTableDataField
        End Get
        Set
            If (Object.ReferenceEquals(Me.DataTableDataField, value) <> True) Then
                Me.DataTableDataField = value
                Me.RaisePropertyChanged("DataTableData")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DataTableHeaders() As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.ColumnHeaderClass)
        Get
            Return Me.DataTableHeadersField
        End Get
        Set
            If (Object.ReferenceEquals(Me.DataTableHeadersField, value) <> True) Then
                Me.DataTableHeadersField = value
                Me.RaisePropertyChanged("DataTableHeaders")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DataTableID() As Integer
        Get
            Return Me.DataTableIDField
        End Get
        Set
            ' Setting 12 when 12 is stored does nothing; setting 13 stores it and raises
            ' DataTableID. An omitted ID reads 0.
            If (Me.DataTableIDField.Equals(value) <> True) Then
                Me.DataTableIDField = value
                Me.RaisePropertyChanged("DataTableID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DataTableName() As String
        Get
            Return Me.DataTableNameField
        End Get
        Set
            ' Reference check on a string: an equal but distinct string instance still counts as a
            ' change and notifies.
            If (Object.ReferenceEquals(Me.DataTableNameField, value) <> True) Then
                Me.DataTableNameField = value
                Me.RaisePropertyChanged("DataTableName")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Boolean flags default to False when absent, so a message without IsDeleted reads as not
    ''' deleted, and likewise for IsReadOnly.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property IsDeleted() As Boolean
        Get
            Return Me.IsDeletedField
        End Get
        Set
            If (Me.IsDeletedField.Equals(value) <> True) Then
                Me.IsDeletedField = value
                Me.RaisePropertyChanged("IsDeleted")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property IsReadOnly() As Boolean
        Get
            Return Me.IsReadOnlyField
        End Get
        Set
            If (Me.IsReadOnlyField.Equals(value) <> True) Then
                Me.IsReadOnlyField = value
                Me.RaisePropertyChanged("IsReadOnly")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UpdatedDate() As Date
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
    
    ''' <summary>
    ''' Raised synchronously on whatever thread runs the setter; handlers that touch UI must marshal
    ''' themselves when properties are set off the UI thread.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' RaiseEvent does nothing when no handler is attached, so setters run by the serializer on a
    ''' new instance, before anyone subscribes, have no side effect. The name passed must match a
    ''' property name exactly for bindings to refresh.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' One row of a DataTableDetailsClass: its RowID, an IsInserted flag and a ColumnData collection of
''' ColumnClass items. Like DataTableDetailsClass it stands alone rather than deriving from
''' BaseResults.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="RowClass", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Public Class RowClass
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Excluded from binary serialization; filled only by DataContractSerializer with unrecognised
    ''' row elements.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ColumnDataField As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.ColumnClass)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private IsInsertedField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private RowIDField As Integer
    
    ''' <summary>
    ''' Holds unknown members of this row across a read and write, the same mechanism as in
    ''' DataTableDetailsClass.
    ''' </summary>
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Members are expected in alphabetical order: ColumnData, IsInserted, RowID.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ColumnData() As System.Collections.ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.ColumnClass)
        Get
            Return Me.ColumnDataField
        End Get
        Set
            ' Replacing the cell collection notifies; editing a cell inside it does not raise
            ' ColumnData.
            If (Object.ReferenceEquals(Me.ColumnDataField, value) <> True) Then
                Me.ColumnDataField = value
                Me.RaisePropertyChanged("ColumnData")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' IsInserted reads False when the message omits it.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property IsInserted() As Boolean
        Get
            Return Me.IsInsertedField
        End Get
        Set
            If (Me.IsInsertedField.Equals(value) <> True) Then
                Me.IsInsertedField = value
                Me.RaisePropertyChanged("IsInserted")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' RowID reads 0 when omitted; with value comparison, writing the same RowID again raises
    ''' nothing.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property RowID() As Integer
        Get
            Return Me.RowIDField
        End Get
        Set
            If (Me.RowIDField.Equals(value) <> True) Then
                Me.RowIDField = value
                Me.RaisePropertyChanged("RowID")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Each standalone class holds its own event and helper, so a subscriber to a row hears nothing
    ''' about changes to the table that owns it, and a subscriber to the table hears nothing about
    ''' its rows.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class
