Option Strict On
Option Explicit On

' Data contracts and completion arguments of the integration service that no file held,
' written from what the client and its callers use.

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="SecurityClass", [Namespace]:="http://schemas.datacontract.org/2004/07/IntegrationService"),  _
 System.SerializableAttribute()>  _
Partial Public Class SecurityClass
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Holds any members the service sends that this class does not declare, so they can be sent
    ''' back unchanged; NonSerialized only keeps the field out of binary serialization.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    ''' <summary>
    ''' OptionalField lets binary deserialization accept data that lacks this field, which leaves it
    ''' Nothing.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EncryptionField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private PasswordField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TransactionField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UserNameField As String

    ''' <summary>
    ''' This property is hidden from property grids; the data contract serializer fills it and reads
    ''' it back through IExtensibleDataObject.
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
    ''' DataMember sets no name here, so the property name Encryption becomes the member's wire name
    ''' inside the contract namespace declared on the class.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Encryption() As String
        Get
            Return Me.EncryptionField
        End Get
        Set
            ' The comparison is by reference: assigning the very same string instance raises
            ' nothing, but an equal string held in another instance still raises PropertyChanged,
            ' and so does assigning Nothing over a value.
            If (Object.ReferenceEquals(Me.EncryptionField, value) <> true) Then
                Me.EncryptionField = value
                Me.RaisePropertyChanged("Encryption")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Password() As String
        Get
            Return Me.PasswordField
        End Get
        Set
            ' This uses the same reference test as Encryption, so an equal password string from a
            ' fresh source still counts as a change and raises the event.
            If (Object.ReferenceEquals(Me.PasswordField, value) <> true) Then
                Me.PasswordField = value
                Me.RaisePropertyChanged("Password")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Transaction() As String
        Get
            Return Me.TransactionField
        End Get
        Set
            If (Object.ReferenceEquals(Me.TransactionField, value) <> true) Then
                Me.TransactionField = value
                Me.RaisePropertyChanged("Transaction")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UserName() As String
        Get
            Return Me.UserNameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.UserNameField, value) <> true) Then
                Me.UserNameField = value
                Me.RaisePropertyChanged("UserName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raised with the property's name after a change passes the reference test, so a data-bound
    ''' view that subscribes here refreshes that single property.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Copying the event's hidden backing field PropertyChangedEvent into a local first means a
    ''' handler removed between the test and the call cannot leave a Nothing delegate to invoke.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        ' Not binds more loosely than Is, so this reads as Not (propertyChanged Is Nothing), and
        ' the handlers run only when at least one is attached.
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="Errors", [Namespace]:="http://schemas.datacontract.org/2004/07/IntegrationService"),  _
 System.SerializableAttribute()>  _
Partial Public Class Errors
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Errors carries a numeric code, a text and a section name; like SecurityClass, it keeps
    ''' unknown incoming members in ExtensionData so they survive a deserialize-then-serialize round
    ''' trip.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    ''' <summary>
    ''' This is an Integer field, so a missing ErrorCode reads as 0 rather than Nothing.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorCodeField As Integer

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorTextField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SectionField As String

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
    Public Property ErrorCode() As Integer
        Get
            Return Me.ErrorCodeField
        End Get
        Set
            ' Integer uses value equality here, unlike the string properties, so setting the same
            ' code twice raises PropertyChanged only once.
            If (Me.ErrorCodeField.Equals(value) <> true) Then
                Me.ErrorCodeField = value
                Me.RaisePropertyChanged("ErrorCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ErrorText and Section use the reference test, so they behave like the SecurityClass strings.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ErrorText() As String
        Get
            Return Me.ErrorTextField
        End Get
        Set
            If (Object.ReferenceEquals(Me.ErrorTextField, value) <> true) Then
                Me.ErrorTextField = value
                Me.RaisePropertyChanged("ErrorText")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Section() As String
        Get
            Return Me.SectionField
        End Get
        Set
            If (Object.ReferenceEquals(Me.SectionField, value) <> true) Then
                Me.SectionField = value
                Me.RaisePropertyChanged("Section")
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

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="DataRequest", [Namespace]:="http://schemas.datacontract.org/2004/07/IntegrationService"),  _
 System.SerializableAttribute()>  _
Partial Public Class DataRequest
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' DataRequest declares no data members, so on the way in every member of its serialized form
    ''' lands in ExtensionData, and on the way out it is written back from there.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    <Global.System.ComponentModel.BrowsableAttribute(false)>  _
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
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

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="ListResult", [Namespace]:="http://schemas.datacontract.org/2004/07/IntegrationService"),  _
 System.SerializableAttribute()>  _
Partial Public Class ListResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' ListResult also declares no members; ShowListCompletedEventArgs hands out a collection of
    ''' these, and their content sits wholly in ExtensionData.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    <Global.System.ComponentModel.BrowsableAttribute(false)>  _
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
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

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="AllMediaResult", [Namespace]:="http://schemas.datacontract.org/2004/07/IntegrationService"),  _
 System.SerializableAttribute()>  _
Partial Public Class AllMediaResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' AllMediaResult has the same shape as ListResult and likewise holds its content only in
    ''' ExtensionData; DownloadAllMediaCompletedEventArgs returns one of these.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    <Global.System.ComponentModel.BrowsableAttribute(false)>  _
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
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

''' <summary>
''' These are the completion arguments for ShowList: the base class keeps the error, the cancelled
''' flag and the user state, while this class keeps the whole results array and reads the call's
''' return value from its first slot.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class ShowListCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' The return value sits at index 0; the constructor assigns the array itself, so later changes
    ''' to the caller's array show through Result.
    ''' </summary>
    Private results() As Object

    ''' <summary>
    ''' The exception passed in is what Error returns, and userState is whatever object the caller
    ''' passed along with the asynchronous call.
    ''' </summary>
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of ListResult)
        Get
            ' RaiseExceptionIfNecessary throws InvalidOperationException when the call was
            ' cancelled and a TargetInvocationException wrapping Error when it failed, so check
            ' Error and Cancelled before reading Result.
            Me.RaiseExceptionIfNecessary
            ' Under Option Strict, a Nothing in slot 0 yields Nothing, while an object of another
            ' type throws InvalidCastException.
            Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of ListResult))
        End Get
    End Property
End Class

''' <summary>
''' For GetData, Result is a single DataResult rather than a collection, and it is read from slot 0
''' the same way.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class GetDataCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <summary>
    ''' A failed or cancelled call throws from this getter instead of returning Nothing, so a
    ''' handler cannot detect failure by testing Result for Nothing alone.
    ''' </summary>
    Public ReadOnly Property Result() As DataResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),DataResult)
        End Get
    End Property
End Class

''' <summary>
''' For Send, Result gives the SendResponse, under the same rule of checking Error before reading
''' it.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class SendCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As SendResponse
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),SendResponse)
        End Get
    End Property
End Class

''' <summary>
''' Unlike GetDataCompletedEventArgs, Result here is an ObservableCollection of DataResult instead
''' of a single one.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class GetBatchDataCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <summary>
    ''' Because the result is an ObservableCollection, a list view bound to it shows later additions
    ''' and removals without rebinding.
    ''' </summary>
    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of DataResult)
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of DataResult))
        End Get
    End Property
End Class

''' <summary>
''' For DownloadMedia, Result is a MediaDetailsResult taken from slot 0.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class DownloadMediaCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    ''' <summary>
    ''' Every completion class here stores results the same way and differs only in the type read
    ''' from slot 0; a results array with no elements makes Result throw IndexOutOfRangeException.
    ''' </summary>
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
''' For GetStructure, Result is a collection of StructureResult, and an empty collection is passed
''' through as it is.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class GetStructureCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of StructureResult)
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of StructureResult))
        End Get
    End Property
End Class

''' <summary>
''' For Save, Result is a FormManagerResult.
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
''' For test, Result converts slot 0 to a string and gives Nothing when that slot is Nothing.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class testCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <summary>
''' For DownloadAllMedia, Result is an AllMediaResult, whose content is reached only through its
''' ExtensionData.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class DownloadAllMediaCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As AllMediaResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),AllMediaResult)
        End Get
    End Property
End Class

