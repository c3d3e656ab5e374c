' Defines the data contracts and asynchronous-completion argument types used by a service client
' in the DBIntegrationSvc namespace. CustomDataset describes a dataset through a connection ID,
' table name, field list, query string, deleted flag, last-changed date and a list of nested
' Params name/value pairs; Pong carries a ReturnTime and an UploadPing. Each contract keeps
' incoming members it does not recognize in ExtensionData so they are written back when the object
' is serialized again. Each contract raises PropertyChanged only when a setter receives a value
' that differs from the stored one. Each CompletedEventArgs class wraps the object array from an
' asynchronous call together with the error, cancellation flag and user state. Reading its Result
' first rethrows any stored error or cancellation, then casts element 0 to that operation's return
' type.
Option Strict On
Option Explicit On


Namespace DBIntegrationSvc
    
    ''' <summary>
    ''' The Name in DataContract fixes the wire name as CustomDataset, so renaming the class does
    ''' not change the contract. Serializable also allows runtime serialization, which is why the
    ''' fields below carry NonSerialized and OptionalField.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CustomDataset", [Namespace]:="http://schemas.datacontract.org/2004/07/DBIntegration")>  _
    Public Class CustomDataset
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Kept out of runtime serialization. It only holds unknown data-contract members captured
        ''' by the serializer.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets a serialized stream without this field still deserialize, leaving the
        ''' default of 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ConnectionIDField As Integer
        
        ''' <summary>
        ''' Stays Nothing until a caller or the deserializer assigns a list, because the class never
        ''' creates one itself.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DBFieldsField As System.Collections.Generic.List(Of String)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DBTableNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DatasetRefField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DeletedField As Boolean
        
        ''' <summary>
        ''' If the member is absent, this keeps the Date default, Date.MinValue.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LastChangedDateField As Date
        
        ''' <summary>
        ''' Holds the nested Params objects. Changes inside those objects are not reported through
        ''' this class's PropertyChanged.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ParamsListField As System.Collections.Generic.List(Of CustomDataset.Params)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private QueryStringField As String
        
        ''' <summary>
        ''' Browsable(false) hides this from property grids. The serializer fills it with members it
        ''' does not recognize and writes them back out on the next serialization.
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
        Public Property ConnectionID() As Integer
            Get
                Return Me.ConnectionIDField
            End Get
            Set
                ' Value-type setters compare with Equals, so repeating a value stays silent. For
                ' example, setting ConnectionID from 5 to 5 raises nothing, while 5 to 7 stores 7
                ' and raises "ConnectionID".
                If (Me.ConnectionIDField.Equals(value) <> true) Then
                    Me.ConnectionIDField = value
                    Me.RaisePropertyChanged("ConnectionID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DBFields() As System.Collections.Generic.List(Of String)
            Get
                Return Me.DBFieldsField
            End Get
            Set
                ' This compares references, not contents. A new List with the same items still
                ' raises "DBFields". Calling Add on the current list raises nothing, because the
                ' reference is unchanged.
                If (Object.ReferenceEquals(Me.DBFieldsField, value) <> true) Then
                    Me.DBFieldsField = value
                    Me.RaisePropertyChanged("DBFields")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DBTableName() As String
            Get
                Return Me.DBTableNameField
            End Get
            Set
                ' Strings are also compared by reference, so an equal string held in a different
                ' instance still raises the event. Assigning Nothing when the field is already
                ' Nothing does not raise it.
                If (Object.ReferenceEquals(Me.DBTableNameField, value) <> true) Then
                    Me.DBTableNameField = value
                    Me.RaisePropertyChanged("DBTableName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DatasetRef() As String
            Get
                Return Me.DatasetRefField
            End Get
            Set
                ' Same reference rule as DBTableName: only a different string instance, or a
                ' switch to or from Nothing, stores the value and notifies.
                If (Object.ReferenceEquals(Me.DatasetRefField, value) <> true) Then
                    Me.DatasetRefField = value
                    Me.RaisePropertyChanged("DatasetRef")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Deleted() As Boolean
            Get
                Return Me.DeletedField
            End Get
            Set
                ' Raises "Deleted" only when the flag actually flips, such as False to True.
                If (Me.DeletedField.Equals(value) <> true) Then
                    Me.DeletedField = value
                    Me.RaisePropertyChanged("Deleted")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LastChangedDate() As Date
            Get
                Return Me.LastChangedDateField
            End Get
            Set
                ' Date.Equals compares ticks only and ignores Kind. A new value with the same
                ' ticks but a different Kind is treated as unchanged, so it is not stored and no
                ' event is raised.
                If (Me.LastChangedDateField.Equals(value) <> true) Then
                    Me.LastChangedDateField = value
                    Me.RaisePropertyChanged("LastChangedDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ParamsList() As System.Collections.Generic.List(Of CustomDataset.Params)
            Get
                Return Me.ParamsListField
            End Get
            Set
                ' Replacing the list with another instance notifies. Adding or removing Params in
                ' the current list does not.
                If (Object.ReferenceEquals(Me.ParamsListField, value) <> true) Then
                    Me.ParamsListField = value
                    Me.RaisePropertyChanged("ParamsList")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property QueryString() As String
            Get
                Return Me.QueryStringField
            End Get
            Set
                ' Same reference rule as the other string properties.
                If (Object.ReferenceEquals(Me.QueryStringField, value) <> true) Then
                    Me.QueryStringField = value
                    Me.RaisePropertyChanged("QueryString")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Visual Basic backs this event with the hidden PropertyChangedEvent field, which
        ''' RaisePropertyChanged reads.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Called only by the setters, after the field has changed, so handlers that read the
        ''' property see the new value.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Copies the delegate into a local first. A handler removed on another thread between
            ' the check and the call then cannot leave a Nothing delegate to invoke.
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' Not binds looser than Is, so this reads as "handler is not Nothing". It is true when
            ' at least one handler is attached.
            If (Not (propertyChangedHandler) Is Nothing) Then
                ' The sender is this instance, and the string passed must match the property's
                ' name exactly for bindings to refresh.
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
        
        ''' <summary>
        ''' Nested inside CustomDataset, with the contract name "CustomDataset.Params" matching that
        ''' nesting. Instances travel in CustomDataset.ParamsList.
        ''' </summary>
        <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
         System.SerializableAttribute(),  _
         System.Diagnostics.DebuggerStepThroughAttribute(),  _
         System.Runtime.Serialization.DataContractAttribute(Name:="CustomDataset.Params", [Namespace]:="http://schemas.datacontract.org/2004/07/DBIntegration")>  _
        Public Class Params
            Inherits Object
            Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
            
            ''' <summary>
            ''' Same as the outer class: kept out of runtime serialization and filled only with
            ''' unknown contract members.
            ''' </summary>
            <System.NonSerializedAttribute()>  _
            Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
            
            ''' <summary>
            ''' Absent in a serialized stream leaves Nothing.
            ''' </summary>
            <System.Runtime.Serialization.OptionalFieldAttribute()>  _
            Private ParamNameField As String
            
            <System.Runtime.Serialization.OptionalFieldAttribute()>  _
            Private ParamValueField As String
            
            ''' <summary>
            ''' Keeps unrecognized members of each parameter entry so they survive a round trip.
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
            Public Property ParamName() As String
                Get
                    Return Me.ParamNameField
                End Get
                Set
                    ' Reference comparison: a different string instance raises "ParamName" even
                    ' when the text is equal.
                    If (Object.ReferenceEquals(Me.ParamNameField, value) <> true) Then
                        Me.ParamNameField = value
                        Me.RaisePropertyChanged("ParamName")
                    End If
                End Set
            End Property
            
            <System.Runtime.Serialization.DataMemberAttribute()>  _
            Public Property ParamValue() As String
                Get
                    Return Me.ParamValueField
                End Get
                Set
                    ' Values are carried as strings whatever their meaning. Change detection uses
                    ' the same reference rule as ParamName.
                    If (Object.ReferenceEquals(Me.ParamValueField, value) <> true) Then
                        Me.ParamValueField = value
                        Me.RaisePropertyChanged("ParamValue")
                    End If
                End Set
            End Property
            
            ''' <summary>
            ''' Separate from CustomDataset.PropertyChanged, so a listener on the parent does not
            ''' hear changes made here.
            ''' </summary>
            Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
            
            ''' <summary>
            ''' Same snapshot-then-invoke pattern as the outer class, with this Params instance as
            ''' the sender.
            ''' </summary>
            Protected Sub RaisePropertyChanged(ByVal propertyName As String)
                Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
                If (Not (propertyChangedHandler) Is Nothing) Then
                    propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
                End If
            End Sub
        End Class
    End Class
    
    ''' <summary>
    ''' A second contract under the same namespace, with two optional members, ReturnTime and
    ''' UploadPing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Pong", [Namespace]:="http://schemas.datacontract.org/2004/07/DBIntegration")>  _
    Public Class Pong
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Excluded from runtime serialization, as in the other contracts.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Defaults to Date.MinValue when the member is missing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReturnTimeField As Date
        
        ''' <summary>
        ''' A 64-bit value that defaults to 0 when the member is missing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UploadPingField As Long
        
        ''' <summary>
        ''' Hidden from designers and filled by the serializer with unknown members.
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
        Public Property ReturnTime() As Date
            Get
                Return Me.ReturnTimeField
            End Get
            Set
                ' Ticks-only Date comparison. A value differing only in Kind is ignored.
                If (Me.ReturnTimeField.Equals(value) <> true) Then
                    Me.ReturnTimeField = value
                    Me.RaisePropertyChanged("ReturnTime")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UploadPing() As Long
            Get
                Return Me.UploadPingField
            End Get
            Set
                ' Raises "UploadPing" only when the number changes, such as 0 to 120.
                If (Me.UploadPingField.Equals(value) <> true) Then
                    Me.UploadPingField = value
                    Me.RaisePropertyChanged("UploadPing")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Backed by the hidden PropertyChangedEvent field read below.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Same snapshot-then-invoke pattern as the other contracts.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChangedHandler) Is Nothing) Then
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' The base AsyncCompletedEventArgs stores the error, cancellation flag and user state. This
    ''' class adds only the result array.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class SetupServiceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only element 0 is ever read, by Result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Stores the caller's array reference directly rather than a copy, so later writes to that
        ''' array are visible through Result.
        ''' </summary>
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<summary>
        '''Questa operazione è supportata esclusivamente per il tipo restituito non primitivo. Il tipo è incapsulato nella classe risultato restituita.
        '''</summary>
        Public ReadOnly Property Result() As ReturnResult
            Get
                ' RaiseExceptionIfNecessary throws a TargetInvocationException wrapping Error if
                ' the call failed, or an InvalidOperationException if it was cancelled. Result
                ' therefore never returns a value from a failed call.
                Me.RaiseExceptionIfNecessary
                ' Option Strict requires the explicit CType. A Nothing or empty array fails here,
                ' an element of another type throws InvalidCastException, and a Nothing element
                ' comes back as Nothing.
                Return CType(Me.results(0),ReturnResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments whose Result is a ReturnResult_ConnectionList.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class GetConnectionStringsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Keeps the results array as passed, without copying it.
        ''' </summary>
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<summary>
        '''Questa operazione è supportata esclusivamente per il tipo restituito non primitivo. Il tipo è incapsulato nella classe risultato restituita.
        '''</summary>
        Public ReadOnly Property Result() As ReturnResult_ConnectionList
            Get
                ' Throws on a failed or cancelled call before any cast is attempted.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0, so the array must hold at least one element when Result is
                ' read.
                Return CType(Me.results(0),ReturnResult_ConnectionList)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments whose Result is a plain ReturnResult.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class SetConnectionStringCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<summary>
        '''Questa operazione è supportata esclusivamente per il tipo restituito non primitivo. Il tipo è incapsulato nella classe risultato restituita.
        '''</summary>
        Public ReadOnly Property Result() As ReturnResult
            Get
                ' Checks for an error or cancellation before casting, as in the other argument
                ' classes.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments whose Result is a ReturnResult_StringList.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class GetTablesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<summary>
        '''Questa operazione è supportata esclusivamente per il tipo restituito non primitivo. Il tipo è incapsulato nella classe risultato restituita.
        '''</summary>
        Public ReadOnly Property Result() As ReturnResult_StringList
            Get
                ' Throws if the call failed or was cancelled.
                Me.RaiseExceptionIfNecessary
                ' Reads only element 0; any further elements are ignored.
                Return CType(Me.results(0),ReturnResult_StringList)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments whose Result is a ReturnResult_DataTable.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class GetTableFieldsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<summary>
        '''Questa operazione è supportata esclusivamente per il tipo restituito non primitivo. Il tipo è incapsulato nella classe risultato restituita.
        '''</summary>
        Public ReadOnly Property Result() As ReturnResult_DataTable
            Get
                ' The error or cancellation check comes first, so the cast below only runs after a
                ' successful call.
                Me.RaiseExceptionIfNecessary
                ' An element of another type throws InvalidCastException here.
                Return CType(Me.results(0),ReturnResult_DataTable)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments whose Result is a ReturnResult_StructureMap.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class GetMappingsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<summary>
        '''Questa operazione è supportata esclusivamente per il tipo restituito non primitivo. Il tipo è incapsulato nella classe risultato restituita.
        '''</summary>
        Public ReadOnly Property Result() As ReturnResult_StructureMap
            Get
                ' Throws if the call failed or was cancelled.
                Me.RaiseExceptionIfNecessary
                ' Element 0 must be a ReturnResult_StructureMap or Nothing.
                Return CType(Me.results(0),ReturnResult_StructureMap)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments whose Result is a plain ReturnResult.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class SetMappingsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<summary>
        '''Questa operazione è supportata esclusivamente per il tipo restituito non primitivo. Il tipo è incapsulato nella classe risultato restituita.
        '''</summary>
        Public ReadOnly Property Result() As ReturnResult
            Get
                ' Throws if the call failed or was cancelled.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments whose Result is a ReturnResult_StringList, the same shape as
    ''' GetTablesCompletedEventArgs.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class GetDataSetListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<summary>
        '''Questa operazione è supportata esclusivamente per il tipo restituito non primitivo. Il tipo è incapsulato nella classe risultato restituita.
        '''</summary>
        Public ReadOnly Property Result() As ReturnResult_StringList
            Get
                ' Throws if the call failed or was cancelled.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to ReturnResult_StringList.
                Return CType(Me.results(0),ReturnResult_StringList)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments whose Result is a plain ReturnResult.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class SetDataSetCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<summary>
        '''Questa operazione è supportata esclusivamente per il tipo restituito non primitivo. Il tipo è incapsulato nella classe risultato restituita.
        '''</summary>
        Public ReadOnly Property Result() As ReturnResult
            Get
                ' Throws if the call failed or was cancelled.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments whose Result is a plain ReturnResult.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class SaveFormDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Keeps the results array as passed, without copying it.
        ''' </summary>
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<summary>
        '''Questa operazione è supportata esclusivamente per il tipo restituito non primitivo. Il tipo è incapsulato nella classe risultato restituita.
        '''</summary>
        Public ReadOnly Property Result() As ReturnResult
            Get
                ' Throws if the call failed or was cancelled, before element 0 is read.
                Me.RaiseExceptionIfNecessary
                ' Element 0 must be a ReturnResult or Nothing; any other type throws
                ' InvalidCastException.
                Return CType(Me.results(0),ReturnResult)
            End Get
        End Property
    End Class
End Namespace
