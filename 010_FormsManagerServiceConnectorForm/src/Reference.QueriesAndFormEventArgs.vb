' Defines data contracts and asynchronous-completion argument classes for a client of a
' forms-management service. EmailAttachment, MetaDataUpdateQuery and its nested
' MetaDataUpdateQueryItem serialize under one shared contract namespace. They keep members they do
' not recognise through ExtensionData, and each setter raises PropertyChanged only when it
' actually stores a different value. Each completion class holds the object array from a finished
' asynchronous call, along with the call's error, cancellation flag and caller state. Reading
' Result lets the base class rethrow any failure or cancellation first, then converts element 0 to
' the operation's return type. So Result should be read only after checking Error and Cancelled,
' or where an exception can be handled.
Option Strict On
Option Explicit On



''' <summary>
''' The contract name and namespace must match the service's contract exactly, or the serializer
''' will not pair this type with the service's. Serializable also allows binary serialization, which
''' works on the fields rather than on the DataMember properties.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="EmailAttachment", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService")>  _
Public Class EmailAttachment
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Holds incoming XML members that this contract does not declare, so they are written back
    ''' unchanged when the object is sent again. NonSerialized keeps binary serialization from
    ''' trying to store it.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets binary deserialization succeed on a stream that lacks this field, leaving
    ''' the name as Nothing.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private AttachmentNameField As String
    
    ''' <summary>
    ''' When a binary stream lacks this field, the size stays at the Double default of 0.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private AttachmentSizeField As Double
    
    ''' <summary>
    ''' Browsable(false) hides this from property grids; the serializer reaches it through
    ''' IExtensibleDataObject, not as a data member.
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
    Public Property AttachmentName() As String
        Get
            Return Me.AttachmentNameField
        End Get
        Set
            ' Compares references, not text. Assigning a different String instance with the same
            ' characters counts as a change and raises PropertyChanged. Assigning the same
            ' instance, or Nothing over Nothing, does nothing.
            If (Object.ReferenceEquals(Me.AttachmentNameField, value) <> true) Then
                Me.AttachmentNameField = value
                ' Raised after the field is updated, so a handler that reads AttachmentName sees
                ' the new value.
                Me.RaisePropertyChanged("AttachmentName")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property AttachmentSize() As Double
        Get
            Return Me.AttachmentSizeField
        End Get
        Set
            ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0. Assigning
            ' Double.NaN twice therefore raises the event once, and assigning -0.0 over 0.0
            ' neither stores the new value nor raises.
            If (Me.AttachmentSizeField.Equals(value) <> true) Then
                Me.AttachmentSizeField = value
                Me.RaisePropertyChanged("AttachmentSize")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The event's delegate lives in the hidden field PropertyChangedEvent, which
    ''' RaisePropertyChanged reads directly.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Passes the name exactly as each setter gives it, so those strings must match the property
    ''' names for bound controls to refresh the right value.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' Copies the delegate to a local first, so a handler removed on another thread between the
        ' check and the call cannot cause a null invocation.
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        ' With no subscribers, the setter still stores the value but no event arguments are
        ' created.
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Update request carrying a company, a user and a list of instance entries. Like EmailAttachment,
''' it is matched with the service by contract name and namespace.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="MetaDataUpdateQuery", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService")>  _
Public Class MetaDataUpdateQuery
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Integer fields default to 0, and DataMember emits default values here. A request built
    ''' without setting CompanyId or UserId therefore sends 0 rather than omitting the element.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIdField As Integer
    
    ''' <summary>
    ''' Starts as Nothing and nothing in this class creates it, so a caller must assign a collection
    ''' before adding entries.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MetaDataUpdateQueryListField As System.Collections.ObjectModel.ObservableCollection(Of MetaDataUpdateQuery.MetaDataUpdateQueryItem)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UserIdField As Integer
    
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
    ''' A DataMember with no explicit Name is written under the property name, and members without
    ''' Order are written alphabetically. Renaming a property changes the element the service
    ''' expects.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CompanyId() As Integer
        Get
            Return Me.CompanyIdField
        End Get
        Set
            ' Plain value equality: assigning 5 when CompanyId is already 5 raises nothing, and
            ' assigning 6 stores it and raises once.
            If (Me.CompanyIdField.Equals(value) <> true) Then
                Me.CompanyIdField = value
                Me.RaisePropertyChanged("CompanyId")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property MetaDataUpdateQueryList() As System.Collections.ObjectModel.ObservableCollection(Of MetaDataUpdateQuery.MetaDataUpdateQueryItem)
        Get
            Return Me.MetaDataUpdateQueryListField
        End Get
        Set
            ' Only replacing the whole collection raises PropertyChanged here. Adding or removing
            ' entries in the same instance raises that collection's own CollectionChanged, and
            ' editing an entry raises that entry's PropertyChanged instead.
            If (Object.ReferenceEquals(Me.MetaDataUpdateQueryListField, value) <> true) Then
                Me.MetaDataUpdateQueryListField = value
                Me.RaisePropertyChanged("MetaDataUpdateQueryList")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UserId() As Integer
        Get
            Return Me.UserIdField
        End Get
        Set
            If (Me.UserIdField.Equals(value) <> true) Then
                Me.UserIdField = value
                Me.RaisePropertyChanged("UserId")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Each class needs its own copy of this helper, because the event's backing field is private
    ''' to the class that declares the event.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
    
    ''' <summary>
    ''' The contract name includes the outer class name and a dot, which is how the nested type must
    ''' be named on the wire for the service to match it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="MetaDataUpdateQuery.MetaDataUpdateQueryItem", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService")>  _
    Public Class MetaDataUpdateQueryItem
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InstanceIdField As Integer
        
        ''' <summary>
        ''' Defaults to DateTime.MinValue when never assigned or when missing from a binary stream.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LastModifiedField As Date
        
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
        ''' Serialized under the element name InstanceId, so renaming this property changes the data
        ''' the service receives.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property InstanceId() As Integer
            Get
                Return Me.InstanceIdField
            End Get
            Set
                If (Me.InstanceIdField.Equals(value) <> true) Then
                    Me.InstanceIdField = value
                    Me.RaisePropertyChanged("InstanceId")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LastModified() As Date
            Get
                Return Me.LastModifiedField
            End Get
            Set
                ' DateTime.Equals compares ticks only and ignores Kind. A Utc value with the same
                ' ticks as the stored Local value counts as no change, and the stored Kind is
                ' kept.
                If (Me.LastModifiedField.Equals(value) <> true) Then
                    Me.LastModifiedField = value
                    Me.RaisePropertyChanged("LastModified")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
End Class

''' <summary>
''' Outcome of an asynchronous operation whose return value is a FormManagerResult. Every completion
''' class below has this same shape and differs only in the type Result converts to.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class FilledFormsFunctionsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Return values of the finished call in order; Result reads only index 0.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' The base constructor keeps the error, cancellation flag and caller state. Only the array
    ''' reference is stored, so later changes the caller makes to that array show through Result.
    ''' </summary>
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As FormManagerResult
        Get
            ' Throws before any cast: a TargetInvocationException wrapping Error if the call
            ' failed, or an InvalidOperationException if it was cancelled.
            Me.RaiseExceptionIfNecessary
            ' An empty array throws IndexOutOfRangeException, an element of another type throws
            ' InvalidCastException, and a Nothing element is returned as Nothing.
            Return CType(Me.results(0),FormManagerResult)
        End Get
    End Property
End Class

''' <summary>
''' Same FormManagerResult result as the class above, but a distinct type, so a handler written for
''' one cannot take the other.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class ViewMetadataCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As FormManagerResult
        Get
            ' Reading Result inside a completed handler without first checking Error or Cancelled
            ' lets this call throw inside the handler.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),FormManagerResult)
        End Get
    End Property
End Class

''' <summary>
''' Result converts to FormsReturn rather than FormManagerResult.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class ViewFormsDataCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As FormsReturn
        Get
            Me.RaiseExceptionIfNecessary
            ' When element 0 is Nothing, Result returns Nothing without error, so callers must
            ' test it before use.
            Return CType(Me.results(0),FormsReturn)
        End Get
    End Property
End Class

''' <summary>
''' Identical to the previous class, including its FormsReturn result, yet a separate type.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class ViewFormsDataFormsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As FormsReturn
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),FormsReturn)
        End Get
    End Property
End Class

''' <summary>
''' Result is a whole collection of InstanceDetailsResult, so one completion delivers every returned
''' entry at once.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class ListInstanceCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of InstanceDetailsResult)
        Get
            Me.RaiseExceptionIfNecessary
            ' The cast checks only the collection type. An empty collection comes back as it is,
            ' so callers should allow for a Count of 0.
            Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of InstanceDetailsResult))
        End Get
    End Property
End Class

''' <summary>
''' Shares the InstanceDetailsResult collection result with the class above and with
''' MetadataSearchCompletedEventArgs further down.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class ListInstanceDateRangeCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of InstanceDetailsResult)
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of InstanceDetailsResult))
        End Get
    End Property
End Class

''' <summary>
''' Unlike the two classes above, Result is a single ListInstanceResult object rather than a
''' collection.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class ListInstanceByDataTableCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ListInstanceResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),ListInstanceResult)
        End Get
    End Property
End Class

''' <summary>
''' Another FormManagerResult completion; only its type name tells its event apart from the others
''' with this result.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class MetaDataFunctionsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As FormManagerResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),FormManagerResult)
        End Get
    End Property
End Class

''' <summary>
''' FormManagerResult completion with the same error, cancellation and cast behaviour as the first
''' class.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class InstanceFunctionCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As FormManagerResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),FormManagerResult)
        End Get
    End Property
End Class

''' <summary>
''' Result converts to FilledFormReturn; the two history classes further down use the same type.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class ListFilledFormsByInstanceIDCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As FilledFormReturn
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),FilledFormReturn)
        End Get
    End Property
End Class

''' <summary>
''' FormManagerResult completion; a cancelled call throws from Result instead of returning a value.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class SaveCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As FormManagerResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),FormManagerResult)
        End Get
    End Property
End Class

''' <summary>
''' Result converts to FormStructureReturn, the only class here that uses that type.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class ViewStructureDataCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As FormStructureReturn
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),FormStructureReturn)
        End Get
    End Property
End Class

''' <summary>
''' FilledFormReturn completion, the same result type as
''' ListFilledFormsByInstanceIDCompletedEventArgs above.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class FilledFormHistorySelectCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As FilledFormReturn
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),FilledFormReturn)
        End Get
    End Property
End Class

''' <summary>
''' Same shape and FilledFormReturn result as the class above, but a distinct type.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class FilledFormHistory10SelectCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As FilledFormReturn
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),FilledFormReturn)
        End Get
    End Property
End Class

''' <summary>
''' Returns the same InstanceDetailsResult collection type as the two list classes above.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class MetadataSearchCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of InstanceDetailsResult)
        Get
            Me.RaiseExceptionIfNecessary
            ' A Nothing element gives Nothing here, which is not the same as an empty collection;
            ' callers may need to handle both.
            Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of InstanceDetailsResult))
        End Get
    End Property
End Class

''' <summary>
''' Result converts to MediaDetailsResult, shared with the download class that follows.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class UpLoadMediaCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As MediaDetailsResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),MediaDetailsResult)
        End Get
    End Property
End Class

''' <summary>
''' Same MediaDetailsResult result as the upload class above.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class DownloadMediaCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As MediaDetailsResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),MediaDetailsResult)
        End Get
    End Property
End Class

''' <summary>
''' Result converts to ItemTemplateResult, the same type used by
''' ItemTemplateFunctionsCompletedEventArgs.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class MetadataTemplateRecallCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ItemTemplateResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),ItemTemplateResult)
        End Get
    End Property
End Class

''' <summary>
''' Result converts to MetaDataAllocationsResult; the set class below returns the same type.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class MetaDataAllocationsRecallCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As MetaDataAllocationsResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),MetaDataAllocationsResult)
        End Get
    End Property
End Class

''' <summary>
''' Shares MetaDataAllocationsResult with the recall class above.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class MetaDataAllocationsSetCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As MetaDataAllocationsResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),MetaDataAllocationsResult)
        End Get
    End Property
End Class

''' <summary>
''' ItemTemplateResult completion, like MetadataTemplateRecallCompletedEventArgs.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class ItemTemplateFunctionsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ItemTemplateResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),ItemTemplateResult)
        End Get
    End Property
End Class

''' <summary>
''' Result converts to a single FilledFormStatusResult; FilledFormStatusSelectCompletedEventArgs
''' returns a collection of the same type.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class FilledFormsStatusCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As FilledFormStatusResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),FilledFormStatusResult)
        End Get
    End Property
End Class

''' <summary>
''' Single InstanceFormStatusResult; the class that follows returns a collection of them.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class InstanceFormsStatusCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As InstanceFormStatusResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),InstanceFormStatusResult)
        End Get
    End Property
End Class

''' <summary>
''' Collection form of InstanceFormStatusResult.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class InstanceStatusSelectCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of InstanceFormStatusResult)
        Get
            Me.RaiseExceptionIfNecessary
            ' The cast checks only the collection's type, not the entries inside it.
            Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of InstanceFormStatusResult))
        End Get
    End Property
End Class

''' <summary>
''' Collection form of FilledFormStatusResult.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class FilledFormStatusSelectCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of FilledFormStatusResult)
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of FilledFormStatusResult))
        End Get
    End Property
End Class

''' <summary>
''' FormManagerResult completion, like several classes above.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class FilledFormsUpdateByStatusIDCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As FormManagerResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),FormManagerResult)
        End Get
    End Property
End Class

''' <summary>
''' Result converts to IntegrationResult, used only here.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class ResetIntegrationFlagCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As IntegrationResult
        Get
            Me.RaiseExceptionIfNecessary
            ' As in every class above, Error or cancellation is raised by the preceding call
            ' before this cast is attempted.
            Return CType(Me.results(0),IntegrationResult)
        End Get
    End Property
End Class
