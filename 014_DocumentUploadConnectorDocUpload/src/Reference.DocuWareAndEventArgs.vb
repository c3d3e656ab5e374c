' Declares the WCF data contracts and async completion arguments for a document upload service
' client, with strict typing and explicit declaration enforced. DocuWareClass holds connection and
' storage settings, and Pong holds a ping reply. Both keep unknown XML members in ExtensionData
' and raise PropertyChanged only when a setter sees a different value. Each CompletedEventArgs
' class keeps the results array handed to its constructor. Reading its Result first rethrows any
' error or cancellation, then casts element 0 to the operation's return type, so the array must
' hold that reply at index 0.
Option Strict On
Option Explicit On



''' <summary>
''' The explicit Name and Namespace set the XML element and namespace the DataContractSerializer
''' writes and expects. The class can be renamed without changing the wire format, but editing
''' either string makes payloads from the service stop matching. Serializable also lets classic
''' formatters persist an instance.
''' </summary>
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="DocuWareClass", [Namespace]:="http://schemas.datacontract.org/2004/07/FormationDocumentUpload")>  _
Public Class DocuWareClass
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' NonSerialized keeps extension data out of classic formatter output; the
    ''' DataContractSerializer fills and writes it through IExtensibleDataObject instead.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets a classic formatter read an older stream that lacks this field without
    ''' failing. The field then keeps its default: Nothing for strings, 0 for integers.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyNameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DocuWareIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private PasswordField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private StorageNameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private StorageTypeIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private URLField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UsernameField As String
    
    ''' <summary>
    ''' Receives any members in incoming XML that this contract does not declare, and writes them
    ''' back on the next serialization. A read, modify and resend round trip therefore keeps fields
    ''' this client does not know about.
    ''' </summary>
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CompanyName() As String
        Get
            Return Me.CompanyNameField
        End Get
        Set
            ' String setters compare references, not text. Assigning a new String instance with
            ' the same characters still stores it and raises PropertyChanged. Assigning the same
            ' instance, or Nothing over Nothing, changes nothing and raises no event.
            If (Object.ReferenceEquals(Me.CompanyNameField, value) <> true) Then
                Me.CompanyNameField = value
                Me.RaisePropertyChanged("CompanyName")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DocuWareID() As Integer
        Get
            Return Me.DocuWareIDField
        End Get
        Set
            ' Integer properties use value equality, so setting DocuWareID to 7 when it already
            ' holds 7 raises no event. Any other number is stored and announced.
            If (Me.DocuWareIDField.Equals(value) <> true) Then
                Me.DocuWareIDField = value
                Me.RaisePropertyChanged("DocuWareID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Password() As String
        Get
            Return Me.PasswordField
        End Get
        Set
            ' Password uses the same reference check as the other strings and is stored and
            ' returned exactly as given, with no transformation in this class.
            If (Object.ReferenceEquals(Me.PasswordField, value) <> true) Then
                Me.PasswordField = value
                Me.RaisePropertyChanged("Password")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property StorageName() As String
        Get
            Return Me.StorageNameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.StorageNameField, value) <> true) Then
                Me.StorageNameField = value
                Me.RaisePropertyChanged("StorageName")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property StorageTypeID() As Integer
        Get
            Return Me.StorageTypeIDField
        End Get
        Set
            ' StorageTypeID is compared by value like DocuWareID; both default to 0 when the
            ' incoming data omits them.
            If (Me.StorageTypeIDField.Equals(value) <> true) Then
                Me.StorageTypeIDField = value
                Me.RaisePropertyChanged("StorageTypeID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property URL() As String
        Get
            Return Me.URLField
        End Get
        Set
            If (Object.ReferenceEquals(Me.URLField, value) <> true) Then
                Me.URLField = value
                Me.RaisePropertyChanged("URL")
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
    ''' Raised by every property setter after the field is updated, so a handler reading the
    ''' property already sees the new value.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' The name passed must match the property name exactly, because binding code matches on it.
    ''' RaiseEvent does nothing when no handler is attached, and handlers run synchronously on the
    ''' thread that called the setter.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Holds the reply of the Ping operation and shares the contract namespace with DocuWareClass, so
''' both must change together if the service namespace changes.
''' </summary>
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="Pong", [Namespace]:="http://schemas.datacontract.org/2004/07/FormationDocumentUpload")>  _
Public Class Pong
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' If the reply omits ReturnTime, the field keeps the Date type's default value rather than
    ''' Nothing, because Date is a value type.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ReturnTimeField As Date
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UploadPingField As Long
    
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
            ' DateTime.Equals compares ticks only and ignores Kind. A UTC value and a local value
            ' with equal ticks count as equal, so assigning one over the other stores nothing and
            ' raises no event.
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
            ' Long comparison is by value; the default of 0 is indistinguishable from a reply that
            ' actually sent 0.
            If (Me.UploadPingField.Equals(value) <> true) Then
                Me.UploadPingField = value
                Me.RaisePropertyChanged("UploadPing")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Carries the outcome of the asynchronous GetDetails call: the reply in the results array, plus
''' the error, cancellation flag and caller state kept by the AsyncCompletedEventArgs base.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class GetDetailsCompletedEventArgs
    Inherits Global.System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Keeps the caller's array by reference, not a copy, so the caller can still change what
    ''' Result later returns by changing that array.
    ''' </summary>
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ReturnResult_UploadDetails
        Get
            ' RaiseExceptionIfNecessary throws InvalidOperationException when the call was
            ' cancelled, or a TargetInvocationException wrapping Error when it failed. Result
            ' therefore never hands back a value from a failed call. Check Error and Cancelled
            ' first to avoid the exception.
            Me.RaiseExceptionIfNecessary
            ' Only element 0 is read. An empty or Nothing array throws here, a stored Nothing
            ' comes back as Nothing, and an object of another type throws InvalidCastException.
            Return CType(Me.results(0),ReturnResult_UploadDetails)
        End Get
    End Property
End Class

''' <summary>
''' Outcome of SetDetails. As with the other write-style operations here, the reply is the shared
''' BaseResults type rather than an operation-specific result.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class SetDetailsCompletedEventArgs
    Inherits Global.System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' Rethrows the stored error or cancellation before casting element 0, so a failed SetDetails
    ''' never yields a BaseResults.
    ''' </summary>
    Public ReadOnly Property Result() As BaseResults
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),BaseResults)
        End Get
    End Property
End Class

''' <summary>
''' Outcome of GetCustomDetails; its Result is typed ReturnResult_FileDetails, unlike GetDetails,
''' which returns ReturnResult_UploadDetails.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class GetCustomDetailsCompletedEventArgs
    Inherits Global.System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' Same guard then cast as the other Result properties; a mismatched element 0 surfaces as
    ''' InvalidCastException.
    ''' </summary>
    Public ReadOnly Property Result() As ReturnResult_FileDetails
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),ReturnResult_FileDetails)
        End Get
    End Property
End Class

''' <summary>
''' Outcome of SetCustomDetails, reported through the shared BaseResults reply type.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class SetCustomDetailsCompletedEventArgs
    Inherits Global.System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As BaseResults
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),BaseResults)
        End Get
    End Property
End Class

''' <summary>
''' Outcome of CreateSubmission, whose reply is a ReturnResult_Identifier rather than BaseResults.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class CreateSubmissionCompletedEventArgs
    Inherits Global.System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' The identifier reply is readable only after the error and cancellation checks pass.
    ''' </summary>
    Public ReadOnly Property Result() As ReturnResult_Identifier
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),ReturnResult_Identifier)
        End Get
    End Property
End Class

''' <summary>
''' Outcome of GetSubmissions; shares the ReturnResult_SubmissionItems reply type with
''' GetUnsentSubmissions, so both can be handled by the same code.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class GetSubmissionsCompletedEventArgs
    Inherits Global.System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ReturnResult_SubmissionItems
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),ReturnResult_SubmissionItems)
        End Get
    End Property
End Class

''' <summary>
''' Outcome of GetUnsentSubmissions, typed identically to GetSubmissions.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class GetUnsentSubmissionsCompletedEventArgs
    Inherits Global.System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ReturnResult_SubmissionItems
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),ReturnResult_SubmissionItems)
        End Get
    End Property
End Class

''' <summary>
''' Outcome of UpdateSubmission, reported as BaseResults.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class UpdateSubmissionCompletedEventArgs
    Inherits Global.System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As BaseResults
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),BaseResults)
        End Get
    End Property
End Class

''' <summary>
''' Outcome of GetSubmissionData, whose reply is a ReturnResult_FileList.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class GetSubmissionDataCompletedEventArgs
    Inherits Global.System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' A cancelled or failed GetSubmissionData throws here instead of returning a list.
    ''' </summary>
    Public ReadOnly Property Result() As ReturnResult_FileList
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),ReturnResult_FileList)
        End Get
    End Property
End Class

''' <summary>
''' Outcome of GetFileData, whose reply is a ReturnResult_FileData.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class GetFileDataCompletedEventArgs
    Inherits Global.System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ReturnResult_FileData
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),ReturnResult_FileData)
        End Get
    End Property
End Class

''' <summary>
''' Outcome of SendSubmission, reported as BaseResults.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class SendSubmissionCompletedEventArgs
    Inherits Global.System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As BaseResults
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),BaseResults)
        End Get
    End Property
End Class

''' <summary>
''' Outcome of CompleteForm, reported as BaseResults.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class CompleteFormCompletedEventArgs
    Inherits Global.System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As BaseResults
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),BaseResults)
        End Get
    End Property
End Class

''' <summary>
''' Outcome of GetEnums, whose reply is a ReturnResult_Enums.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class GetEnumsCompletedEventArgs
    Inherits Global.System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ReturnResult_Enums
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),ReturnResult_Enums)
        End Get
    End Property
End Class

''' <summary>
''' Outcome of Ping; its Result is the Pong data contract declared above, carrying ReturnTime and
''' UploadPing.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class PingCompletedEventArgs
    Inherits Global.System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As Pong
        Get
            ' As in every completion class here, the check must come before the cast, so a failed
            ' ping throws rather than returning a default Pong.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),Pong)
        End Get
    End Property
End Class
