' Defines four serializable data contracts in the FormsManagerService contract namespace: a named
' column value, a data set description with its list of tables, a company-level integration link
' and a company-to-form-structure map. Each class keeps private backing fields and exposes them
' through properties marked as data members. Each setter writes the field and raises
' PropertyChanged only when the new value differs from the stored one. Each class also carries an
' ExtensionData bag so unrecognized elements survive a deserialize-then-serialize round trip. No
' call order is required; properties can be set in any sequence, and unset ones keep their type
' defaults.
Option Strict On
Option Explicit On

Imports System
Imports System.Runtime.Serialization


''' <summary>
''' ColumnValue is typed As Object, so the data contract serializer cannot infer its runtime type
''' from the declaration. This KnownType list names every contract and collection type it will
''' accept in that slot. A value whose type is not listed here, or registered through some other
''' known-type route, cannot be resolved when ColumnValue is written or read. Because Option Strict
''' is on, callers reading ColumnValue must convert it explicitly (for example CInt or DirectCast)
''' to the type they expect.
''' </summary>
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="ColumnClass", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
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
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of ColumnHeaderClass))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(ColumnHeaderClass)),  _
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
Public Class ColumnClass
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Marked NonSerialized so the formatter path enabled by the Serializable attribute skips it.
    ''' It is filled only through IExtensibleDataObject by the data contract serializer, which parks
    ''' elements it does not recognize here.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets formatter deserialization accept a stream that lacks this field, leaving
    ''' it Nothing instead of failing.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ColumnNameField As String
    
    ''' <summary>
    ''' Holds any object; what may be serialized here is governed by the KnownType list on the
    ''' class.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ColumnValueField As Object
    
    ''' <summary>
    ''' Hidden from property grids by Browsable(False). The serializer stores unrecognized incoming
    ''' members here and writes them back out on the next serialization, so a payload from a newer
    ''' contract keeps its extra members. Unlike the data properties, the setter raises no
    ''' PropertyChanged.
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
    Public Property ColumnName() As String
        Get
            Return Me.ColumnNameField
        End Get
        Set
            ' The comparison is by reference, not by string content. Assigning Nothing when the
            ' field is already Nothing, or the very same string instance, raises nothing.
            ' Assigning an equal string built separately (for example "Col" & "1" when the field
            ' already holds a different "Col1" instance) is treated as a change and raises the
            ' event.
            If (Object.ReferenceEquals(Me.ColumnNameField, value) <> true) Then
                Me.ColumnNameField = value
                Me.RaisePropertyChanged("ColumnName")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ColumnValue() As Object
        Get
            Return Me.ColumnValueField
        End Get
        Set
            ' Value types assigned here are boxed on each assignment, so two separate assignments
            ' of the integer 5 produce two distinct boxes. ReferenceEquals then returns False and
            ' PropertyChanged fires even though the number did not change. Only re-assigning the
            ' same object reference, or Nothing over Nothing, is suppressed.
            If (Object.ReferenceEquals(Me.ColumnValueField, value) <> true) Then
                Me.ColumnValueField = value
                Me.RaisePropertyChanged("ColumnValue")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Listeners such as bound UI controls subscribe here to learn which data member changed; the
    ''' event carries the property name string used in each setter.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Protected so a derived class can raise notifications for its own members. The name passed
    ''' must match the property name exactly, because binding code matches on that string.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' Handlers run synchronously on the thread that called the setter, before the setter
        ' returns. When no handler is attached, RaiseEvent does nothing.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Describes one data set and its tables. Unlike ColumnClass it declares no KnownType list, because
''' none of its members are typed As Object; the nested table type is resolved from the declared
''' collection element type.
''' </summary>
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="DataSetDetailsClass", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService")>  _
Public Class DataSetDetailsClass
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Excluded from formatter serialization; only the data contract serializer fills it with
    ''' members this class does not declare.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' An Integer left at 0 when absent from an incoming payload, so 0 cannot be told apart from
    ''' "not sent".
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DataSetIDField As Integer
    
    ''' <summary>
    ''' Left Nothing when not supplied by the payload or a caller.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DataSetNameField As String
    
    ''' <summary>
    ''' Holds a reference to an observable collection. The DataTablesList setter raises
    ''' PropertyChanged only when a different collection instance is assigned. Adding or removing
    ''' tables inside the existing collection raises that collection's own CollectionChanged
    ''' instead, so a listener needing both kinds of change must subscribe to both.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DataTablesListField As System.Collections.ObjectModel.ObservableCollection(Of DataTableDetailsClass)
    
    ''' <summary>
    ''' Defaults to 0 when missing, like DataSetIDField.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DocumentIDField As Integer
    
    ''' <summary>
    ''' Defaults to False when the payload omits it.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private IsDeletedField As Boolean
    
    ''' <summary>
    ''' Defaults to False when the payload omits it.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private IsReadOnlyField As Boolean
    
    ''' <summary>
    ''' Same round-trip bag as in ColumnClass; setting it raises no change notification.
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
    Public Property DataSetID() As Integer
        Get
            Return Me.DataSetIDField
        End Get
        Set
            ' Integer.Equals compares values, so this check suppresses repeats exactly. If the ID
            ' is 7 and 7 is assigned again, nothing is raised; assigning 8 stores it and raises
            ' PropertyChanged once.
            If (Me.DataSetIDField.Equals(value) <> true) Then
                Me.DataSetIDField = value
                Me.RaisePropertyChanged("DataSetID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DataSetName() As String
        Get
            Return Me.DataSetNameField
        End Get
        Set
            ' Reference comparison again: an equal name held in a different string instance still
            ' counts as a change.
            If (Object.ReferenceEquals(Me.DataSetNameField, value) <> true) Then
                Me.DataSetNameField = value
                Me.RaisePropertyChanged("DataSetName")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DataTablesList() As System.Collections.ObjectModel.ObservableCollection(Of DataTableDetailsClass)
        Get
            Return Me.DataTablesListField
        End Get
        Set
            ' Replacing the list with the same instance raises nothing. Assigning Nothing over an
            ' existing list raises the event, and readers must then cope with a Nothing list.
            If (Object.ReferenceEquals(Me.DataTablesListField, value) <> true) Then
                Me.DataTablesListField = value
                Me.RaisePropertyChanged("DataTablesList")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DocumentID() As Integer
        Get
            Return Me.DocumentIDField
        End Get
        Set
            ' Value comparison on Integer, so re-assigning the current DocumentID is silent.
            If (Me.DocumentIDField.Equals(value) <> true) Then
                Me.DocumentIDField = value
                Me.RaisePropertyChanged("DocumentID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property IsDeleted() As Boolean
        Get
            Return Me.IsDeletedField
        End Get
        Set
            ' Boolean.Equals compares values: setting True twice raises PropertyChanged only on
            ' the first assignment that moves the field from False to True.
            If (Me.IsDeletedField.Equals(value) <> true) Then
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
            ' Same value check; toggling raises the event once per actual change. The class
            ' enforces nothing else based on this flag.
            If (Me.IsReadOnlyField.Equals(value) <> true) Then
                Me.IsReadOnlyField = value
                Me.RaisePropertyChanged("IsReadOnly")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Subscribers attached after deserialization see only later changes, not the values the
    ''' serializer already assigned.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Same helper as in the other classes: it wraps the name in PropertyChangedEventArgs and
    ''' raises the event to all current handlers.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Holds one company's integration link settings: an active flag, the company ID, an error e-mail
''' string, a local-only flag, a URL and a UniquePass string. The setters store values as given;
''' none of them validates the URL or e-mail format or ties CompanyID to any other member.
''' </summary>
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="DBIntegrationCompanyLink", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService")>  _
Public Class DBIntegrationCompanyLink
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Excluded from formatter serialization; populated only by the data contract serializer with
    ''' unknown members.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Defaults to False when absent from the payload.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean
    
    ''' <summary>
    ''' Defaults to 0 when absent, which the class does not distinguish from an explicit 0.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIDField As Integer
    
    ''' <summary>
    ''' Stored as an arbitrary string; the setter does not check its format.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EmailErrorField As String
    
    ''' <summary>
    ''' Defaults to False when absent.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private LocalOnlyField As Boolean
    
    ''' <summary>
    ''' Kept as a plain string, not a Uri, so malformed text is accepted and passed through
    ''' unchanged.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private URLField As String
    
    ''' <summary>
    ''' Held and serialized exactly like the other string members; this class applies no
    ''' transformation to the value.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UniquePassField As String
    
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
            ' Value comparison on Boolean: assigning the current state raises nothing.
            If (Me.ActiveField.Equals(value) <> true) Then
                Me.ActiveField = value
                Me.RaisePropertyChanged("Active")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CompanyID() As Integer
        Get
            Return Me.CompanyIDField
        End Get
        Set
            ' Integer value comparison, so only a real change of company ID notifies listeners.
            If (Me.CompanyIDField.Equals(value) <> true) Then
                Me.CompanyIDField = value
                Me.RaisePropertyChanged("CompanyID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property EmailError() As String
        Get
            Return Me.EmailErrorField
        End Get
        Set
            ' Reference comparison: setting Nothing over Nothing is silent, while an equal but
            ' separately built string still raises the event.
            If (Object.ReferenceEquals(Me.EmailErrorField, value) <> true) Then
                Me.EmailErrorField = value
                Me.RaisePropertyChanged("EmailError")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property LocalOnly() As Boolean
        Get
            Return Me.LocalOnlyField
        End Get
        Set
            ' Value comparison; only a flip between True and False raises PropertyChanged.
            If (Me.LocalOnlyField.Equals(value) <> true) Then
                Me.LocalOnlyField = value
                Me.RaisePropertyChanged("LocalOnly")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property URL() As String
        Get
            Return Me.URLField
        End Get
        Set
            ' The URL is stored as given; an empty string and Nothing are different references and
            ' each counts as a change from the other.
            If (Object.ReferenceEquals(Me.URLField, value) <> true) Then
                Me.URLField = value
                Me.RaisePropertyChanged("URL")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UniquePass() As String
        Get
            Return Me.UniquePassField
        End Get
        Set
            ' Same reference check as the other strings: assigning a different instance with
            ' identical text still raises PropertyChanged("UniquePass").
            If (Object.ReferenceEquals(Me.UniquePassField, value) <> true) Then
                Me.UniquePassField = value
                Me.RaisePropertyChanged("UniquePass")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Pairs a company ID with a form structure ID under an active flag. All three members are value
''' types, so an omitted member deserializes to 0 or False rather than Nothing.
''' </summary>
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="DBIntegrationStructureMap", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService")>  _
Public Class DBIntegrationStructureMap
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Excluded from formatter serialization; filled only through IExtensibleDataObject.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Defaults to False, so a map received without this member reads as inactive.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean
    
    ''' <summary>
    ''' Defaults to 0 when absent.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIDField As Integer
    
    ''' <summary>
    ''' Defaults to 0 when absent; the class does not check that it refers to any existing
    ''' structure.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormStructureIDField As Integer
    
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
            ' Boolean value comparison: re-assigning the current flag is silent.
            If (Me.ActiveField.Equals(value) <> true) Then
                Me.ActiveField = value
                Me.RaisePropertyChanged("Active")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CompanyID() As Integer
        Get
            Return Me.CompanyIDField
        End Get
        Set
            ' Integer value comparison suppresses repeats; changing from 3 to 4 raises
            ' PropertyChanged("CompanyID") once.
            If (Me.CompanyIDField.Equals(value) <> true) Then
                Me.CompanyIDField = value
                Me.RaisePropertyChanged("CompanyID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormStructureID() As Integer
        Get
            Return Me.FormStructureIDField
        End Get
        Set
            ' Same value check; each actual change of the structure ID raises exactly one
            ' notification.
            If (Me.FormStructureIDField.Equals(value) <> true) Then
                Me.FormStructureIDField = value
                Me.RaisePropertyChanged("FormStructureID")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Raises synchronously to any attached handlers; with none attached the call has no effect.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class
