' Defines the data contract types that describe how form data is mapped into destination database
' tables, exchanged through DataContractSerializer and also marked for classic .NET serialization.
' StructureMap sits at the root and holds two lists, one of Mappings and one of Dependencies. Each
' Mappings item holds its own lists of Fields and Relationships. Every type follows the same
' pattern: a private backing field, a public DataMember property whose setter stores the value and
' raises PropertyChanged only when it differs, and an ExtensionData slot that keeps unknown
' members across a read-modify-write round trip. No type validates input, sorts lists or resolves
' the string references between items.
Namespace DBIntegrationSvc
    
    ''' <summary>
    ''' The contract Name and Namespace are fixed in the attribute, so renaming the VB class does
    ''' not change the wire name. Changing either attribute value breaks compatibility with any peer
    ''' that still uses the old contract.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="StructureMap", [Namespace]:="http://schemas.datacontract.org/2004/07/DBIntegration"),  _
     System.SerializableAttribute()>  _
    Public Class StructureMap
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized keeps this field out of classic formatter output. DataContractSerializer
        ''' fills and writes it through the ExtensionData property, so data sent by a newer peer
        ''' survives being read and written again here.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets classic deserialization accept a stream that lacks this member; the
        ''' field then keeps its default, False.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DeletedField As Boolean
        
        ''' <summary>
        ''' The list is Nothing unless something assigns it, either a caller or deserialization of a
        ''' message that contains the member. Callers must check it for Nothing before iterating.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DependenciesListField As System.Collections.Generic.List(Of StructureMap.Dependencies)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FormStructureIDField As Integer
        
        ''' <summary>
        ''' The default Date value is 1 January 0001, so an unset value reads as that date rather
        ''' than as Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LastChangedDateField As Date
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MappingsListField As System.Collections.Generic.List(Of StructureMap.Mappings)
        
        ''' <summary>
        ''' Nothing until it is assigned; no code here checks it for uniqueness or format.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StructureMapRefField As String
        
        ''' <summary>
        ''' Browsable(False) hides this member from property grids. The serializer reads and writes
        ''' it directly, and clearing it drops any unknown members that came in with the message.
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
        Public Property Deleted() As Boolean
            Get
                Return Me.DeletedField
            End Get
            Set
                ' Value types are compared with Equals. For example, with DeletedField = False,
                ' setting True makes Equals return False, so the value is stored and "Deleted" is
                ' raised; setting True a second time raises nothing.
                If (Me.DeletedField.Equals(value) <> true) Then
                    Me.DeletedField = value
                    ' The string passed to RaisePropertyChanged must match the property name
                    ' exactly, or data bindings listening for "Deleted" never update.
                    Me.RaisePropertyChanged("Deleted")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DependenciesList() As System.Collections.Generic.List(Of StructureMap.Dependencies)
            Get
                Return Me.DependenciesListField
            End Get
            Set
                ' Lists are compared by reference only. Assigning the same list instance again
                ' raises nothing, even if its contents were changed in between, and Add or Remove
                ' on the list never raises PropertyChanged on this object.
                If (Object.ReferenceEquals(Me.DependenciesListField, value) <> true) Then
                    Me.DependenciesListField = value
                    Me.RaisePropertyChanged("DependenciesList")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FormStructureID() As Integer
            Get
                Return Me.FormStructureIDField
            End Get
            Set
                ' With FormStructureIDField = 0, assigning 0 raises nothing, while assigning 5
                ' stores 5 and raises "FormStructureID".
                If (Me.FormStructureIDField.Equals(value) <> true) Then
                    Me.FormStructureIDField = value
                    Me.RaisePropertyChanged("FormStructureID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LastChangedDate() As Date
            Get
                Return Me.LastChangedDateField
            End Get
            Set
                ' Date.Equals compares ticks only and ignores Kind. A value with the same ticks
                ' but a different Kind is therefore treated as unchanged and is not stored.
                If (Me.LastChangedDateField.Equals(value) <> true) Then
                    Me.LastChangedDateField = value
                    Me.RaisePropertyChanged("LastChangedDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MappingsList() As System.Collections.Generic.List(Of StructureMap.Mappings)
            Get
                Return Me.MappingsListField
            End Get
            Set
                ' As with DependenciesList, a new list instance is stored and announced, but
                ' changes made inside the current list are not.
                If (Object.ReferenceEquals(Me.MappingsListField, value) <> true) Then
                    Me.MappingsListField = value
                    Me.RaisePropertyChanged("MappingsList")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property StructureMapRef() As String
            Get
                Return Me.StructureMapRefField
            End Get
            Set
                ' Strings are also compared by reference, not by content. Two separately built
                ' strings that both read "A" count as different, so the second assignment stores
                ' and raises; assigning the same instance again does not.
                If (Object.ReferenceEquals(Me.StructureMapRefField, value) <> true) Then
                    Me.StructureMapRefField = value
                    Me.RaisePropertyChanged("StructureMapRef")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers receive this object as the sender and the property name in the event arguments.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so setters can call this without
        ''' checking for subscribers.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
        
        ''' <summary>
        ''' The dotted contract name "StructureMap.Dependencies" ties this nested type to its parent
        ''' on the wire; a peer must use the same name to deserialize items of DependenciesList.
        ''' </summary>
        <System.Diagnostics.DebuggerStepThroughAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
         System.Runtime.Serialization.DataContractAttribute(Name:="StructureMap.Dependencies", [Namespace]:="http://schemas.datacontract.org/2004/07/DBIntegration"),  _
         System.SerializableAttribute()>  _
        Public Class Dependencies
            Inherits Object
            Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
            
            <System.NonSerializedAttribute()>  _
            Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
            
            ''' <summary>
            ''' Plain string references; nothing in this type checks that they match the MappingRef
            ''' of any item in MappingsList.
            ''' </summary>
            <System.Runtime.Serialization.OptionalFieldAttribute()>  _
            Private DependencyMappingRefField As String
            
            <System.Runtime.Serialization.OptionalFieldAttribute()>  _
            Private DependentMappingRefField As String
            
            ''' <summary>
            ''' Unset enum fields hold the value of the enum's underlying zero, whichever member
            ''' that is.
            ''' </summary>
            <System.Runtime.Serialization.OptionalFieldAttribute()>  _
            Private OnDependencyErrorActionField As EnumsErrorAction
            
            <System.Runtime.Serialization.OptionalFieldAttribute()>  _
            Private OnDependentErrorActionField As EnumsErrorAction
            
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
            Public Property DependencyMappingRef() As String
                Get
                    Return Me.DependencyMappingRefField
                End Get
                Set
                    ' Reference comparison as in StructureMap: a new string with equal text still
                    ' counts as a change and raises "DependencyMappingRef".
                    If (Object.ReferenceEquals(Me.DependencyMappingRefField, value) <> true) Then
                        Me.DependencyMappingRefField = value
                        Me.RaisePropertyChanged("DependencyMappingRef")
                    End If
                End Set
            End Property
            
            <System.Runtime.Serialization.DataMemberAttribute()>  _
            Public Property DependentMappingRef() As String
                Get
                    Return Me.DependentMappingRefField
                End Get
                Set
                    ' Same reference rule; assigning Nothing when the field is already Nothing
                    ' raises nothing.
                    If (Object.ReferenceEquals(Me.DependentMappingRefField, value) <> true) Then
                        Me.DependentMappingRefField = value
                        Me.RaisePropertyChanged("DependentMappingRef")
                    End If
                End Set
            End Property
            
            <System.Runtime.Serialization.DataMemberAttribute()>  _
            Public Property OnDependencyErrorAction() As EnumsErrorAction
                Get
                    Return Me.OnDependencyErrorActionField
                End Get
                Set
                    ' Enum values compare by value, so assigning the current member again stores
                    ' nothing and raises nothing.
                    If (Me.OnDependencyErrorActionField.Equals(value) <> true) Then
                        Me.OnDependencyErrorActionField = value
                        Me.RaisePropertyChanged("OnDependencyErrorAction")
                    End If
                End Set
            End Property
            
            <System.Runtime.Serialization.DataMemberAttribute()>  _
            Public Property OnDependentErrorAction() As EnumsErrorAction
                Get
                    Return Me.OnDependentErrorActionField
                End Get
                Set
                    ' Each error-action property raises its own name, so a handler can tell the
                    ' two actions apart.
                    If (Me.OnDependentErrorActionField.Equals(value) <> true) Then
                        Me.OnDependentErrorActionField = value
                        Me.RaisePropertyChanged("OnDependentErrorAction")
                    End If
                End Set
            End Property
            
            Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
            
            ''' <summary>
            ''' Each nested class has its own event and raiser; a change inside a Dependencies item
            ''' is not forwarded to the owning StructureMap.
            ''' </summary>
            Protected Sub RaisePropertyChanged(ByVal propertyName As String)
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End Sub
        End Class
        
        '''<summary>
        '''    This class defines by its member variables all field or any other
        '''    element that is needed to map data in the destination database table
        '''</summary>
        <System.Diagnostics.DebuggerStepThroughAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
         System.Runtime.Serialization.DataContractAttribute(Name:="StructureMap.Mappings", [Namespace]:="http://schemas.datacontract.org/2004/07/DBIntegration"),  _
         System.SerializableAttribute()>  _
        Public Class Mappings
            Inherits Object
            Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
            
            ''' <summary>
            ''' As in the parent class, unknown members of a Mappings item are kept here rather than
            ''' in StructureMap's own ExtensionData.
            ''' </summary>
            <System.NonSerializedAttribute()>  _
            Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
            
            ''' <summary>
            ''' Integer ID with default 0 when unset; nothing here checks that it refers to any
            ''' existing connection.
            ''' </summary>
            <System.Runtime.Serialization.OptionalFieldAttribute()>  _
            Private ConnectionIDField As Integer
            
            <System.Runtime.Serialization.OptionalFieldAttribute()>  _
            Private DBTableNameField As String
            
            <System.Runtime.Serialization.OptionalFieldAttribute()>  _
            Private ErrorActionField As EnumsErrorAction
            
            ''' <summary>
            ''' Nothing until assigned; callers must check it before iterating the field pairs.
            ''' </summary>
            <System.Runtime.Serialization.OptionalFieldAttribute()>  _
            Private FieldsListField As System.Collections.Generic.List(Of StructureMap.Mappings.Fields)
            
            <System.Runtime.Serialization.OptionalFieldAttribute()>  _
            Private LastChangedDateField As Date
            
            <System.Runtime.Serialization.OptionalFieldAttribute()>  _
            Private MappingRefField As String
            
            ''' <summary>
            ''' Like FieldsList, this list defaults to Nothing and its contents are not observed for
            ''' changes.
            ''' </summary>
            <System.Runtime.Serialization.OptionalFieldAttribute()>  _
            Private RelationshipsListField As System.Collections.Generic.List(Of StructureMap.Mappings.Relationships)
            
            <System.Runtime.Serialization.OptionalFieldAttribute()>  _
            Private ResultFieldNameField As String
            
            ''' <summary>
            ''' Default False when the member is missing from a classic stream or never set.
            ''' </summary>
            <System.Runtime.Serialization.OptionalFieldAttribute()>  _
            Private RollbackIsErrorField As Boolean
            
            ''' <summary>
            ''' Stored as a plain integer; this type neither sorts MappingsList by it nor rejects
            ''' duplicate or negative values.
            ''' </summary>
            <System.Runtime.Serialization.OptionalFieldAttribute()>  _
            Private SaveOrderField As Integer
            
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
            Public Property ConnectionID() As Integer
                Get
                    Return Me.ConnectionIDField
                End Get
                Set
                    ' With ConnectionIDField = 3, assigning 3 raises nothing; assigning 4 stores 4
                    ' and raises "ConnectionID".
                    If (Me.ConnectionIDField.Equals(value) <> true) Then
                        Me.ConnectionIDField = value
                        Me.RaisePropertyChanged("ConnectionID")
                    End If
                End Set
            End Property
            
            <System.Runtime.Serialization.DataMemberAttribute()>  _
            Public Property DBTableName() As String
                Get
                    Return Me.DBTableNameField
                End Get
                Set
                    ' Reference comparison, so a table name rebuilt from pieces raises a change
                    ' even when the text is the same.
                    If (Object.ReferenceEquals(Me.DBTableNameField, value) <> true) Then
                        Me.DBTableNameField = value
                        Me.RaisePropertyChanged("DBTableName")
                    End If
                End Set
            End Property
            
            <System.Runtime.Serialization.DataMemberAttribute()>  _
            Public Property ErrorAction() As EnumsErrorAction
                Get
                    Return Me.ErrorActionField
                End Get
                Set
                    ' Enum comparison by value, as in Dependencies.
                    If (Me.ErrorActionField.Equals(value) <> true) Then
                        Me.ErrorActionField = value
                        Me.RaisePropertyChanged("ErrorAction")
                    End If
                End Set
            End Property
            
            <System.Runtime.Serialization.DataMemberAttribute()>  _
            Public Property FieldsList() As System.Collections.Generic.List(Of StructureMap.Mappings.Fields)
                Get
                    Return Me.FieldsListField
                End Get
                Set
                    ' Replacing the list raises "FieldsList"; adding a Fields item to the existing
                    ' list does not.
                    If (Object.ReferenceEquals(Me.FieldsListField, value) <> true) Then
                        Me.FieldsListField = value
                        Me.RaisePropertyChanged("FieldsList")
                    End If
                End Set
            End Property
            
            <System.Runtime.Serialization.DataMemberAttribute()>  _
            Public Property LastChangedDate() As Date
                Get
                    Return Me.LastChangedDateField
                End Get
                Set
                    ' Same Kind-blind Date comparison as StructureMap.LastChangedDate; each of the
                    ' two classes tracks its own date.
                    If (Me.LastChangedDateField.Equals(value) <> true) Then
                        Me.LastChangedDateField = value
                        Me.RaisePropertyChanged("LastChangedDate")
                    End If
                End Set
            End Property
            
            <System.Runtime.Serialization.DataMemberAttribute()>  _
            Public Property MappingRef() As String
                Get
                    Return Me.MappingRefField
                End Get
                Set
                    ' MappingRef is a free string; nothing here enforces uniqueness across
                    ' MappingsList.
                    If (Object.ReferenceEquals(Me.MappingRefField, value) <> true) Then
                        Me.MappingRefField = value
                        Me.RaisePropertyChanged("MappingRef")
                    End If
                End Set
            End Property
            
            <System.Runtime.Serialization.DataMemberAttribute()>  _
            Public Property RelationshipsList() As System.Collections.Generic.List(Of StructureMap.Mappings.Relationships)
                Get
                    Return Me.RelationshipsListField
                End Get
                Set
                    ' A new list instance is announced; edits inside the current list are not.
                    If (Object.ReferenceEquals(Me.RelationshipsListField, value) <> true) Then
                        Me.RelationshipsListField = value
                        Me.RaisePropertyChanged("RelationshipsList")
                    End If
                End Set
            End Property
            
            <System.Runtime.Serialization.DataMemberAttribute()>  _
            Public Property ResultFieldName() As String
                Get
                    Return Me.ResultFieldNameField
                End Get
                Set
                    ' Reference comparison applies here as well; Nothing to Nothing raises
                    ' nothing.
                    If (Object.ReferenceEquals(Me.ResultFieldNameField, value) <> true) Then
                        Me.ResultFieldNameField = value
                        Me.RaisePropertyChanged("ResultFieldName")
                    End If
                End Set
            End Property
            
            <System.Runtime.Serialization.DataMemberAttribute()>  _
            Public Property RollbackIsError() As Boolean
                Get
                    Return Me.RollbackIsErrorField
                End Get
                Set
                    ' Assigning True when the field is already True raises nothing.
                    If (Me.RollbackIsErrorField.Equals(value) <> true) Then
                        Me.RollbackIsErrorField = value
                        Me.RaisePropertyChanged("RollbackIsError")
                    End If
                End Set
            End Property
            
            <System.Runtime.Serialization.DataMemberAttribute()>  _
            Public Property SaveOrder() As Integer
                Get
                    Return Me.SaveOrderField
                End Get
                Set
                    ' With SaveOrderField = 2, assigning 1 stores 1 and raises "SaveOrder"; the
                    ' position in MappingsList is unchanged.
                    If (Me.SaveOrderField.Equals(value) <> true) Then
                        Me.SaveOrderField = value
                        Me.RaisePropertyChanged("SaveOrder")
                    End If
                End Set
            End Property
            
            ''' <summary>
            ''' Changes to items inside FieldsList or RelationshipsList raise only on those items,
            ''' never on this event.
            ''' </summary>
            Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
            
            ''' <summary>
            ''' Called by every setter in this class once a changed value has been stored.
            ''' </summary>
            Protected Sub RaisePropertyChanged(ByVal propertyName As String)
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End Sub
            
            '''<summary>
            '''    This class contains the elements of the source table field and 
            '''    the destination table field
            '''</summary>
            <System.Diagnostics.DebuggerStepThroughAttribute(),  _
             System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
             System.Runtime.Serialization.DataContractAttribute(Name:="StructureMap.Mappings.Fields", [Namespace]:="http://schemas.datacontract.org/2004/07/DBIntegration"),  _
             System.SerializableAttribute()>  _
            Public Class Fields
                Inherits Object
                Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
                
                ''' <summary>
                ''' Holds unknown members of a single field pair, kept separately for each item in
                ''' FieldsList.
                ''' </summary>
                <System.NonSerializedAttribute()>  _
                Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
                
                ''' <summary>
                ''' Both members are strings that default to Nothing; nothing here checks that
                ''' either is present.
                ''' </summary>
                <System.Runtime.Serialization.OptionalFieldAttribute()>  _
                Private DBFieldNameField As String
                
                ''' <summary>
                ''' FormFieldID is a String here, while StructureMap.FormStructureID is an Integer.
                ''' </summary>
                <System.Runtime.Serialization.OptionalFieldAttribute()>  _
                Private FormFieldIDField As String
                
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
                Public Property DBFieldName() As String
                    Get
                        Return Me.DBFieldNameField
                    End Get
                    Set
                        ' Reference comparison: a new string instance with the same text raises
                        ' "DBFieldName".
                        If (Object.ReferenceEquals(Me.DBFieldNameField, value) <> true) Then
                            Me.DBFieldNameField = value
                            Me.RaisePropertyChanged("DBFieldName")
                        End If
                    End Set
                End Property
                
                <System.Runtime.Serialization.DataMemberAttribute()>  _
                Public Property FormFieldID() As String
                    Get
                        Return Me.FormFieldIDField
                    End Get
                    Set
                        ' Same rule for FormFieldID; repeating the same instance is silent.
                        If (Object.ReferenceEquals(Me.FormFieldIDField, value) <> true) Then
                            Me.FormFieldIDField = value
                            Me.RaisePropertyChanged("FormFieldID")
                        End If
                    End Set
                End Property
                
                Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
                
                ''' <summary>
                ''' Listeners must attach to each Fields item; the owning Mappings does not relay
                ''' these events.
                ''' </summary>
                Protected Sub RaisePropertyChanged(ByVal propertyName As String)
                    RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
                End Sub
            End Class
            
            ''' <summary>
            ''' The contract name "StructureMap.Mappings.Relationships" carries the full nesting
            ''' path, so moving this class would not change the wire name as long as the attribute
            ''' stays the same.
            ''' </summary>
            <System.Diagnostics.DebuggerStepThroughAttribute(),  _
             System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
             System.Runtime.Serialization.DataContractAttribute(Name:="StructureMap.Mappings.Relationships", [Namespace]:="http://schemas.datacontract.org/2004/07/DBIntegration"),  _
             System.SerializableAttribute()>  _
            Public Class Relationships
                Inherits Object
                Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
                
                <System.NonSerializedAttribute()>  _
                Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
                
                ''' <summary>
                ''' This DBFieldName belongs to the Relationships contract and is serialized
                ''' independently of Fields.DBFieldName.
                ''' </summary>
                <System.Runtime.Serialization.OptionalFieldAttribute()>  _
                Private DBFieldNameField As String
                
                ''' <summary>
                ''' A string reference; nothing here resolves it against a Mappings.MappingRef or
                ''' checks that the target exists.
                ''' </summary>
                <System.Runtime.Serialization.OptionalFieldAttribute()>  _
                Private MappingRefField As String
                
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
                Public Property DBFieldName() As String
                    Get
                        Return Me.DBFieldNameField
                    End Get
                    Set
                        ' Reference comparison as elsewhere; the setter stores Nothing as readily
                        ' as a name.
                        If (Object.ReferenceEquals(Me.DBFieldNameField, value) <> true) Then
                            Me.DBFieldNameField = value
                            Me.RaisePropertyChanged("DBFieldName")
                        End If
                    End Set
                End Property
                
                <System.Runtime.Serialization.DataMemberAttribute()>  _
                Public Property MappingRef() As String
                    Get
                        Return Me.MappingRefField
                    End Get
                    Set
                        ' Same reference rule; a new instance with equal text still raises
                        ' "MappingRef".
                        If (Object.ReferenceEquals(Me.MappingRefField, value) <> true) Then
                            Me.MappingRefField = value
                            Me.RaisePropertyChanged("MappingRef")
                        End If
                    End Set
                End Property
                
                Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
                
                ''' <summary>
                ''' Raises on this item only; Relationships changes are not forwarded to the owning
                ''' Mappings or StructureMap.
                ''' </summary>
                Protected Sub RaisePropertyChanged(ByVal propertyName As String)
                    RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
                End Sub
            End Class
        End Class
    End Class
End Namespace
