' Defines the data contracts a client exchanges with a remote data service: form definitions with
' their filled data, metadata items, period results, and region and area lists. Each class is a
' property bag that the DataContractSerializer reads and writes through its DataMember properties.
' Every setter stores a new value only when it differs from the current one, then raises
' PropertyChanged with the property's name, so bound views refresh only on a real change. Each
' class also keeps unrecognized incoming members in ExtensionData so they can be sent back on a
' later call. PeriodResult nests FilledFormClass lists, AreaRegionReturn nests RegionClass lists,
' and RegionClass nests AreaClass lists in turn.
Namespace SQLDataSvc
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="FormClass", [Namespace]:="http://schemas.datacontract.org/2004/07/SQLDataService"),  _
     System.SerializableAttribute()>  _
    Partial Public Class FormClass
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' FormClass carries one form definition together with its filled-form data. The serializer
        ''' matches this type by the Name and Namespace given in its DataContract attribute, so
        ''' those must agree with the service's contract. extensionDataField is marked
        ''' NonSerialized, so the Serializable-style formatters skip it, and unknown members are
        ''' kept only on the data-contract path.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets the Serializable-style formatters read older payloads that lack this
        ''' field, leaving it at its default instead of failing. Every data field in these classes
        ''' carries it. For data contracts, a member missing from the message likewise leaves the
        ''' default: False, 0, Date.MinValue or Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ACTIVEField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CheckSumField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DateCreatedField As Date
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DefaultStatusField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FilledFormDataField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FilledFormIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FilledFormNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FormIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FormStructureField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StatusField As Integer
        
        ''' <summary>
        ''' The serializer fills this with members it finds in a message that this contract does not
        ''' declare, and writes them out again when the object is serialized. A round trip through
        ''' this client therefore keeps fields the service adds. Unlike the other setters, this one
        ''' assigns unconditionally and raises no PropertyChanged.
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
        ''' The data member name defaults to the property name, so this member travels as ACTIVE in
        ''' upper case while MDItem's travels as Active. Element names are case-sensitive, so
        ''' renaming either property changes what the service receives.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ACTIVE() As Boolean
            Get
                Return Me.ACTIVEField
            End Get
            Set
                ' Value-type members compare with Equals, so assigning the current value does
                ' nothing. With ACTIVE already True, setting True stores nothing and raises no
                ' event, while setting False stores it and raises PropertyChanged with "ACTIVE".
                If (Me.ACTIVEField.Equals(value) <> true) Then
                    Me.ACTIVEField = value
                    ' Bindings match on this literal, so it has to stay identical to the property
                    ' name whenever the property is renamed.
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
                ' String members compare by reference, not by content. Setting CheckSum to a
                ' different String instance holding the same text, such as one built by
                ' concatenation, still stores it and raises the event. Reassigning the same
                ' instance, or Nothing over Nothing, raises nothing.
                If (Object.ReferenceEquals(Me.CheckSumField, value) <> true) Then
                    Me.CheckSumField = value
                    Me.RaisePropertyChanged("CheckSum")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DateCreated() As Date
            Get
                Return Me.DateCreatedField
            End Get
            Set
                ' DateTime.Equals compares ticks only. A value that differs from the stored one
                ' only in its Kind therefore counts as equal and is not stored, and the field
                ' keeps its existing Kind.
                If (Me.DateCreatedField.Equals(value) <> true) Then
                    Me.DateCreatedField = value
                    Me.RaisePropertyChanged("DateCreated")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DefaultStatus() As Integer
            Get
                Return Me.DefaultStatusField
            End Get
            Set
                ' Example: DefaultStatus starts at 0 on a new object. Setting 2 stores 2 and
                ' raises "DefaultStatus" once, and setting 2 again leaves the field and listeners
                ' untouched.
                If (Me.DefaultStatusField.Equals(value) <> true) Then
                    Me.DefaultStatusField = value
                    Me.RaisePropertyChanged("DefaultStatus")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' FilledFormData and FilledFormID share names and types with the two members of
        ''' FilledFormClass, so values can be copied between the two types property by property.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FilledFormData() As String
            Get
                Return Me.FilledFormDataField
            End Get
            Set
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
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Status() As Integer
            Get
                Return Me.StatusField
            End Get
            Set
                ' Status and DefaultStatus are separate fields. Setting one never touches or
                ' notifies the other.
                If (Me.StatusField.Equals(value) <> true) Then
                    Me.StatusField = value
                    Me.RaisePropertyChanged("Status")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers run synchronously on whichever thread calls a setter. During deserialization
        ''' the setters run on a fresh object before anyone can attach a handler, so no listener
        ''' sees those assignments.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Every setter calls this only after storing the new value, so handlers that read the
        ''' property see the updated value. RaiseEvent does nothing when no handler is attached.
        ''' Being Protected, it is reachable from subclasses and from other partial parts of this
        ''' class.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="MDItem", [Namespace]:="http://schemas.datacontract.org/2004/07/SQLDataService"),  _
     System.SerializableAttribute()>  _
    Partial Public Class MDItem
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' MDItem describes one metadata entry: a Type, a single Value string and a Values list,
        ''' linked to a template through TemplateId. Value and Values are stored independently, and
        ''' nothing here keeps them in step.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ActiveField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DescriptionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TemplateIdField As Integer
        
        ''' <summary>
        ''' The setter compares this through Equals, so whether a reassignment raises an event
        ''' depends on how MetaDataDataType defines equality.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TypeField As MetaDataDataType
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As String
        
        ''' <summary>
        ''' ValuesField has no initializer, so Values is Nothing until a collection is assigned or
        ''' deserialized, and callers must assign one before adding items.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValuesField As System.Collections.ObjectModel.ObservableCollection(Of String)
        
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
                ' Inside this setter, value is the incoming argument, not the Value property. VB
                ' names are case-insensitive, and the implicit parameter takes precedence over the
                ' property name here.
                If (Object.ReferenceEquals(Me.ValueField, value) <> true) Then
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Values() As System.Collections.ObjectModel.ObservableCollection(Of String)
            Get
                Return Me.ValuesField
            End Get
            Set
                ' Only replacing the whole collection raises PropertyChanged for Values. Adding or
                ' removing strings in the existing collection raises that collection's own
                ' CollectionChanged instead, so listeners that need item changes must subscribe to
                ' the collection itself.
                If (Object.ReferenceEquals(Me.ValuesField, value) <> true) Then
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
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="PeriodResult", [Namespace]:="http://schemas.datacontract.org/2004/07/SQLDataService"),  _
     System.SerializableAttribute()>  _
    Partial Public Class PeriodResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' PeriodResult bundles a Success flag, a list of Errors and a list of FilledFormClass
        ''' items. Nothing in this class links Success to the contents of either list, so each
        ''' member has to be read on its own.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Both lists stay Nothing when the message omits them. Readers must check for Nothing
        ''' before iterating rather than assume an empty collection.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FilledFormsField As System.Collections.ObjectModel.ObservableCollection(Of FilledFormClass)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SuccessField As Boolean
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Errors() As System.Collections.ObjectModel.ObservableCollection(Of Errors)
            Get
                Return Me.ErrorsField
            End Get
            Set
                ' Reassigning Errors replaces the list reference and notifies once. Items added to
                ' the existing list do not raise PropertyChanged on this object.
                If (Object.ReferenceEquals(Me.ErrorsField, value) <> true) Then
                    Me.ErrorsField = value
                    Me.RaisePropertyChanged("Errors")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FilledForms() As System.Collections.ObjectModel.ObservableCollection(Of FilledFormClass)
            Get
                Return Me.FilledFormsField
            End Get
            Set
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
                ' Success defaults to False, so a response that omits the member reads the same as
                ' an explicit failure.
                If (Me.SuccessField.Equals(value) <> true) Then
                    Me.SuccessField = value
                    Me.RaisePropertyChanged("Success")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="FilledFormClass", [Namespace]:="http://schemas.datacontract.org/2004/07/SQLDataService"),  _
     System.SerializableAttribute()>  _
    Partial Public Class FilledFormClass
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' FilledFormClass is the lighter record held in PeriodResult.FilledForms. It carries only
        ''' a filled form's ID and its data string, without the definition, names, dates or status
        ''' fields that FormClass carries.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FilledFormDataField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FilledFormIDField As Integer
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FilledFormData() As String
            Get
                Return Me.FilledFormDataField
            End Get
            Set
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
                ' FilledFormID defaults to 0 when absent from the message, which cannot be told
                ' apart from an explicit 0.
                If (Me.FilledFormIDField.Equals(value) <> true) Then
                    Me.FilledFormIDField = value
                    Me.RaisePropertyChanged("FilledFormID")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AreaRegionReturn", [Namespace]:="http://schemas.datacontract.org/2004/07/SQLDataService"),  _
     System.SerializableAttribute()>  _
    Partial Public Class AreaRegionReturn
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' AreaRegionReturn is the top of a three-level tree. It holds RegionClass items in
        ''' Regions, and each of those holds AreaClass items in Areas. Beside that tree it keeps a
        ''' separate WorkAllocationIDs list, which holds WorkAllocation objects.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RegionsField As System.Collections.ObjectModel.ObservableCollection(Of RegionClass)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private WorkAllocationIDsField As System.Collections.ObjectModel.ObservableCollection(Of WorkAllocation)
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Regions() As System.Collections.ObjectModel.ObservableCollection(Of RegionClass)
            Get
                Return Me.RegionsField
            End Get
            Set
                ' Each level raises PropertyChanged only when its own list is reassigned. A change
                ' to a RegionClass inside Regions, or to an area inside one of those, does not
                ' reach this object's listeners.
                If (Object.ReferenceEquals(Me.RegionsField, value) <> true) Then
                    Me.RegionsField = value
                    Me.RaisePropertyChanged("Regions")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property WorkAllocationIDs() As System.Collections.ObjectModel.ObservableCollection(Of WorkAllocation)
            Get
                Return Me.WorkAllocationIDsField
            End Get
            Set
                If (Object.ReferenceEquals(Me.WorkAllocationIDsField, value) <> true) Then
                    Me.WorkAllocationIDsField = value
                    Me.RaisePropertyChanged("WorkAllocationIDs")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="RegionClass", [Namespace]:="http://schemas.datacontract.org/2004/07/SQLDataService"),  _
     System.SerializableAttribute()>  _
    Partial Public Class RegionClass
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' RegionClass pairs a RegionID and RegionName with the list of areas in that region.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' AreasField is Nothing until it is assigned or read from a message that includes it. A
        ''' message that carries an empty Areas element yields an empty collection instead.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AreasField As System.Collections.ObjectModel.ObservableCollection(Of AreaClass)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RegionIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RegionNameField As String
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Areas() As System.Collections.ObjectModel.ObservableCollection(Of AreaClass)
            Get
                Return Me.AreasField
            End Get
            Set
                If (Object.ReferenceEquals(Me.AreasField, value) <> true) Then
                    Me.AreasField = value
                    Me.RaisePropertyChanged("Areas")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property RegionID() As Integer
            Get
                Return Me.RegionIDField
            End Get
            Set
                ' Example: with RegionID at 5, setting 5 is ignored, while setting 7 stores 7 and
                ' raises "RegionID" once.
                If (Me.RegionIDField.Equals(value) <> true) Then
                    Me.RegionIDField = value
                    Me.RaisePropertyChanged("RegionID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property RegionName() As String
            Get
                Return Me.RegionNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.RegionNameField, value) <> true) Then
                    Me.RegionNameField = value
                    Me.RaisePropertyChanged("RegionName")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The sender is this RegionClass instance, so a handler shared across many regions can
            ' tell from its first argument which one changed.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
