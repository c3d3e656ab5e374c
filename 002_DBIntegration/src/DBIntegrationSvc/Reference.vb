' Defines the data contracts exchanged with a database integration service: a pair of
' encryption-related strings, a base result carrying a success flag and detail text, five result
' subclasses that each add one payload, and a record describing one database connection. Each
' class keeps its values in private backing fields. Each property setter writes its field and
' raises PropertyChanged only when the new value differs from the stored one, so bound views
' refresh only on real changes. ReturnResult lists its five subclasses as known types, so a member
' declared as ReturnResult can carry any of them and be read back as the concrete subclass. Every
' root class also holds an ExtensionDataObject so that members the receiver does not recognize
' survive a read-then-write round trip.
Option Strict On
Option Explicit On


Namespace DBIntegrationSvc
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="SecurityClass", [Namespace]:="http://schemas.datacontract.org/2004/07/DBIntegration"),  _
     System.SerializableAttribute()>  _
    Partial Public Class SecurityClass
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Excluded from SerializableAttribute-based formatting; the data contract serializer
        ''' reaches this storage only through the ExtensionData property below.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets a SerializableAttribute-based stream that lacks this field still
        ''' deserialize, leaving the string as Nothing instead of failing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EncryptField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EncryptKeyField As String
        
        ''' <summary>
        ''' Hidden from property grids because callers never edit it; the serializer fills it with
        ''' unrecognized elements on read and writes them back out on write, which is how unknown
        ''' members round-trip.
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
        ''' DataMember is on the property, so the contract member is named Encrypt and
        ''' deserialization goes through this setter.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Encrypt() As String
            Get
                Return Me.EncryptField
            End Get
            Set
                ' ReferenceEquals compares string identity, not text. Assigning a different
                ' instance holding the same characters still stores it and raises the event, while
                ' assigning Nothing over Nothing, or the same instance again, raises nothing.
                If (Object.ReferenceEquals(Me.EncryptField, value) <> true) Then
                    Me.EncryptField = value
                    Me.RaisePropertyChanged("Encrypt")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EncryptKey() As String
            Get
                Return Me.EncryptKeyField
            End Get
            Set
                ' Same identity test as Encrypt, so setting EncryptKey from a freshly built string
                ' with unchanged text still notifies listeners.
                If (Object.ReferenceEquals(Me.EncryptKeyField, value) <> true) Then
                    Me.EncryptKeyField = value
                    Me.RaisePropertyChanged("EncryptKey")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Visual Basic backs this event with a hidden field named PropertyChangedEvent, which
        ''' RaisePropertyChanged reads directly.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Copies the handler into a local before the Nothing test, so a subscriber removed on
        ''' another thread between the test and the call cannot turn the invocation into a
        ''' NullReferenceException.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' The sender is the instance itself and the argument is the contract member name,
                ' matching the strings passed by each setter.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(ReturnResult_ConnectionList)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(ReturnResult_StringList)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(ReturnResult_DataTable)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(ReturnResult_StructureMap)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(ReturnResult_DatasetStructure)),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ReturnResult", [Namespace]:="http://schemas.datacontract.org/2004/07/DBIntegration"),  _
     System.SerializableAttribute()>  _
    Partial Public Class ReturnResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds unrecognized members for this base class; because subclasses inherit it, a
        ''' ReturnResult_DataTable shares this same storage rather than having its own.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Free text accompanying the outcome; it stays Nothing if the incoming data omits it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultDetailsField As String
        
        ''' <summary>
        ''' A Boolean defaults to False, so a result whose Success member is missing reads as a
        ''' failure.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SuccessField As Boolean
        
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
        ''' Inherited by all five result subclasses, so every reply carries ResultDetails next to
        ''' its payload.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ResultDetails() As String
            Get
                Return Me.ResultDetailsField
            End Get
            Set
                ' Identity comparison, as in the other string setters: equal text in a new
                ' instance still raises the event.
                If (Object.ReferenceEquals(Me.ResultDetailsField, value) <> true) Then
                    Me.ResultDetailsField = value
                    Me.RaisePropertyChanged("ResultDetails")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Callers can test Success on any reply before casting to the concrete subclass to read
        ''' its payload.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Success() As Boolean
            Get
                Return Me.SuccessField
            End Get
            Set
                ' Value comparison through Boolean.Equals. On a new object, setting False raises
                ' nothing because the default is already False, and setting True twice raises the
                ' event once.
                If (Me.SuccessField.Equals(value) <> true) Then
                    Me.SuccessField = value
                    Me.RaisePropertyChanged("Success")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so the result subclasses, which declare no event of their own, notify through
        ''' this inherited method and the same PropertyChanged event.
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
     System.Runtime.Serialization.DataContractAttribute(Name:="ReturnResult_ConnectionList", [Namespace]:="http://schemas.datacontract.org/2004/07/DBIntegration"),  _
     System.SerializableAttribute()>  _
    Partial Public Class ReturnResult_ConnectionList
        Inherits ReturnResult
        
        ''' <summary>
        ''' The list holds ConnectionStrings records; it stays Nothing if the reply omits the
        ''' member, so readers must check for Nothing before enumerating.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultConnectionListField As System.Collections.Generic.List(Of ConnectionStrings)
        
        ''' <summary>
        ''' Replacing the whole list notifies listeners; calling Add or Remove on the existing list
        ''' changes its contents without any event.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ResultConnectionList() As System.Collections.Generic.List(Of ConnectionStrings)
            Get
                Return Me.ResultConnectionListField
            End Get
            Set
                ' Reference test only: assigning the same list object after modifying it raises
                ' nothing.
                If (Object.ReferenceEquals(Me.ResultConnectionListField, value) <> true) Then
                    Me.ResultConnectionListField = value
                    Me.RaisePropertyChanged("ResultConnectionList")
                End If
            End Set
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ReturnResult_StringList", [Namespace]:="http://schemas.datacontract.org/2004/07/DBIntegration"),  _
     System.SerializableAttribute()>  _
    Partial Public Class ReturnResult_StringList
        Inherits ReturnResult
        
        ''' <summary>
        ''' Plain list of strings; Nothing and an empty list are distinct states after
        ''' deserialization.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultListField As System.Collections.Generic.List(Of String)
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ResultList() As System.Collections.Generic.List(Of String)
            Get
                Return Me.ResultListField
            End Get
            Set
                ' As with the connection list, only assigning a different list instance raises
                ' ResultList; in-place edits do not.
                If (Object.ReferenceEquals(Me.ResultListField, value) <> true) Then
                    Me.ResultListField = value
                    Me.RaisePropertyChanged("ResultList")
                End If
            End Set
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ReturnResult_DataTable", [Namespace]:="http://schemas.datacontract.org/2004/07/DBIntegration"),  _
     System.SerializableAttribute()>  _
    Partial Public Class ReturnResult_DataTable
        Inherits ReturnResult
        
        ''' <summary>
        ''' The member is named ResultDataset but holds a single DataTable; the name differs from
        ''' the type.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultDatasetField As System.Data.DataTable
        
        ''' <summary>
        ''' Editing rows or columns inside the assigned table does not pass through this setter, so
        ''' no PropertyChanged is raised for it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ResultDataset() As System.Data.DataTable
            Get
                Return Me.ResultDatasetField
            End Get
            Set
                ' Notifies only when a different DataTable object is assigned, not when an equal
                ' one is.
                If (Object.ReferenceEquals(Me.ResultDatasetField, value) <> true) Then
                    Me.ResultDatasetField = value
                    Me.RaisePropertyChanged("ResultDataset")
                End If
            End Set
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ReturnResult_StructureMap", [Namespace]:="http://schemas.datacontract.org/2004/07/DBIntegration"),  _
     System.SerializableAttribute()>  _
    Partial Public Class ReturnResult_StructureMap
        Inherits ReturnResult
        
        ''' <summary>
        ''' Payload of type StructureMap; it stays Nothing if the reply omits it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultMapField As StructureMap
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ResultMap() As StructureMap
            Get
                Return Me.ResultMapField
            End Get
            Set
                ' Reference comparison, so assigning the same StructureMap object after changing
                ' its members raises no event.
                If (Object.ReferenceEquals(Me.ResultMapField, value) <> true) Then
                    Me.ResultMapField = value
                    Me.RaisePropertyChanged("ResultMap")
                End If
            End Set
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ReturnResult_DatasetStructure", [Namespace]:="http://schemas.datacontract.org/2004/07/DBIntegration"),  _
     System.SerializableAttribute()>  _
    Partial Public Class ReturnResult_DatasetStructure
        Inherits ReturnResult
        
        ''' <summary>
        ''' Shares the name ResultDataset with ReturnResult_DataTable but has type CustomDataset, so
        ''' code reading ResultDataset must know which subclass it received.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultDatasetField As CustomDataset
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ResultDataset() As CustomDataset
            Get
                Return Me.ResultDatasetField
            End Get
            Set
                ' Same identity rule as the other object-valued setters: only a new CustomDataset
                ' instance raises ResultDataset.
                If (Object.ReferenceEquals(Me.ResultDatasetField, value) <> true) Then
                    Me.ResultDatasetField = value
                    Me.RaisePropertyChanged("ResultDataset")
                End If
            End Set
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ConnectionStrings", [Namespace]:="http://schemas.datacontract.org/2004/07/DBIntegration"),  _
     System.SerializableAttribute()>  _
    Partial Public Class ConnectionStrings
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Unrecognized members of a connection record are kept here and written back when the
        ''' record is sent again.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' An Integer defaults to 0, so a record with no ConnectionID member reads as ID 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ConnectionIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ConnectionReferenceField As String
        
        ''' <summary>
        ''' An enum field defaults to the member whose underlying value is 0 when the contract
        ''' member is absent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DBConnectionTypeField As EnumsDBConnectionTypes
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DBLocationIPField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DBNameField As String
        
        ''' <summary>
        ''' Defaults to False, so a record missing this member is treated as not deleted.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DeletedField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PasswordField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TestResultsField As String
        
        ''' <summary>
        ''' Read together with Password, DBLocationIP and DBName to describe one connection; each
        ''' defaults to Nothing when omitted.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UsernameField As String
        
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
                ' Integer.Equals compares values: setting 5 on a record that already holds 5
                ' raises nothing, and changing 5 to 6 raises one event.
                If (Me.ConnectionIDField.Equals(value) <> true) Then
                    Me.ConnectionIDField = value
                    Me.RaisePropertyChanged("ConnectionID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ConnectionReference() As String
            Get
                Return Me.ConnectionReferenceField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ConnectionReferenceField, value) <> true) Then
                    Me.ConnectionReferenceField = value
                    Me.RaisePropertyChanged("ConnectionReference")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DBConnectionType() As EnumsDBConnectionTypes
            Get
                Return Me.DBConnectionTypeField
            End Get
            Set
                ' Enum.Equals compares both the enum type and the underlying value, so reassigning
                ' the current member raises no event.
                If (Me.DBConnectionTypeField.Equals(value) <> true) Then
                    Me.DBConnectionTypeField = value
                    Me.RaisePropertyChanged("DBConnectionType")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DBLocationIP() As String
            Get
                Return Me.DBLocationIPField
            End Get
            Set
                ' Identity comparison, as in the other string setters; the same address text in a
                ' new string instance still notifies.
                If (Object.ReferenceEquals(Me.DBLocationIPField, value) <> true) Then
                    Me.DBLocationIPField = value
                    Me.RaisePropertyChanged("DBLocationIP")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DBName() As String
            Get
                Return Me.DBNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DBNameField, value) <> true) Then
                    Me.DBNameField = value
                    Me.RaisePropertyChanged("DBName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Deleted() As Boolean
            Get
                Return Me.DeletedField
            End Get
            Set
                ' Setting Deleted to False on a new record raises nothing because False is already
                ' the default.
                If (Me.DeletedField.Equals(value) <> true) Then
                    Me.DeletedField = value
                    Me.RaisePropertyChanged("Deleted")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Password() As String
            Get
                Return Me.PasswordField
            End Get
            Set
                ' Same identity rule: a new string with unchanged text still raises the Password
                ' notification.
                If (Object.ReferenceEquals(Me.PasswordField, value) <> true) Then
                    Me.PasswordField = value
                    Me.RaisePropertyChanged("Password")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TestResults() As String
            Get
                Return Me.TestResultsField
            End Get
            Set
                ' TestResults is one string; assigning a new instance replaces the whole value and
                ' raises the event.
                If (Object.ReferenceEquals(Me.TestResultsField, value) <> true) Then
                    Me.TestResultsField = value
                    Me.RaisePropertyChanged("TestResults")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Username() As String
            Get
                Return Me.UsernameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UsernameField, value) <> true) Then
                    Me.UsernameField = value
                    Me.RaisePropertyChanged("Username")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Backed by the hidden PropertyChangedEvent field that RaisePropertyChanged reads below.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Copies the handler to a local first, so a subscriber detached on another thread between
        ''' the check and the call does not cause a NullReferenceException.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
End Namespace
