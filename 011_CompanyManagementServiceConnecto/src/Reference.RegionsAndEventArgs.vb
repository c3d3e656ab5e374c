Option Strict On
Option Explicit On

Imports System


''' <summary>
''' Carries the outcome of a region call: a success flag, an error collection, and either one
''' RegionClass or a list of them. DataContract Name pins the wire name, so renaming the class
''' leaves the XML unchanged. Serializable adds field-based formatting alongside it, which is why
''' the backing fields carry their own attributes. DebuggerStepThrough makes the debugger step over
''' these accessors.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="RegionResult", [Namespace]:="http://schemas.datacontract.org/2004/07/CompanyManagementService"),  _
 System.SerializableAttribute()>  _
Public Class RegionResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' NonSerialized leaves extension data out of SerializableAttribute-based formatting, so
    ''' only DataContractSerializer round trips carry it.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets a formatter read a stream that lacks this field without failing. The
    ''' field then keeps its default.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
    ''' <summary>
    ''' Stays Nothing when the stream lacks it, so callers must check it before reading Code, Name
    ''' or RegionID.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private RegionDetailsField As RegionClass
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private RegionListField As System.Collections.ObjectModel.ObservableCollection(Of RegionClass)
    
    ''' <summary>
    ''' A Boolean cannot be Nothing. When the member is absent it stays False, so a response without
    ''' it reads the same as a failure.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SuccessField As Boolean
    
    ''' <summary>
    ''' Members this client does not know are kept here and written back when the object is sent
    ''' again. Browsable(false) hides it from property grids, and its setter raises no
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
    
    ''' <summary>
    ''' With no Name given, the element name is the property name. With no Order given,
    ''' DataContractSerializer writes the members alphabetically: Errors, RegionDetails, RegionList,
    ''' Success. Adding a member changes where it falls in that sequence.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Errors() As System.Collections.ObjectModel.ObservableCollection(Of Errors)
        Get
            Return Me.ErrorsField
        End Get
        Set
            ' This compares references. Assigning a different collection with the same items
            ' still raises PropertyChanged. Adding or removing items in place raises nothing
            ' here, so listeners must watch the collection's CollectionChanged.
            If (Object.ReferenceEquals(Me.ErrorsField, value) <> true) Then
                ' The field is set before the event is raised, so a handler that reads Errors sees
                ' the new collection.
                Me.ErrorsField = value
                Me.RaisePropertyChanged("Errors")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Same reference rule as Errors. Assigning the same RegionClass again raises nothing, even if
    ''' its own fields changed. Those changes surface only through that object's PropertyChanged.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property RegionDetails() As RegionClass
        Get
            Return Me.RegionDetailsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.RegionDetailsField, value) <> true) Then
                Me.RegionDetailsField = value
                Me.RaisePropertyChanged("RegionDetails")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property RegionList() As System.Collections.ObjectModel.ObservableCollection(Of RegionClass)
        Get
            Return Me.RegionListField
        End Get
        Set
            ' Replacing the list raises RegionList. Edits made inside the existing list do not.
            If (Object.ReferenceEquals(Me.RegionListField, value) <> true) Then
                Me.RegionListField = value
                Me.RaisePropertyChanged("RegionList")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Success() As Boolean
        Get
            Return Me.SuccessField
        End Get
        Set
            ' Equals compares the value. ReferenceEquals would box the Boolean on each check
            ' and never match, so every assignment would raise PropertyChanged.
            If (Me.SuccessField.Equals(value) <> true) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Each class here declares its own event and raiser rather than sharing a base, so a change to
    ''' notification must be repeated in every class.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Protected lets a subclass raise the event for derived properties. The name passed in must
    ''' match the property name exactly, because binding matches on that string and a misspelt name
    ''' is silently ignored.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' RaiseEvent does nothing when there are no subscribers. Handlers run synchronously on
        ' the thread that called the setter.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' One region record with a code, a name and a numeric ID. It appears inside RegionResult as
''' RegionDetails or inside RegionList. It shares RegionResult's contract namespace, which both must
''' keep for the serializer to match elements.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="RegionClass", [Namespace]:="http://schemas.datacontract.org/2004/07/CompanyManagementService"),  _
 System.SerializableAttribute()>  _
Public Class RegionClass
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Kept out of field-based formatting for the same reason as in RegionResult.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Code and Name stay Nothing when missing, not empty, so string methods called on them need a
    ''' Nothing check first.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CodeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private NameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private RegionIDField As Integer
    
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
    ''' Code, Name and RegionID are written alphabetically as well, since no Order is given.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Code() As String
        Get
            Return Me.CodeField
        End Get
        Set
            ' Strings are compared by reference. An equal string held in a different instance
            ' still raises PropertyChanged.
            If (Object.ReferenceEquals(Me.CodeField, value) <> true) Then
                Me.CodeField = value
                Me.RaisePropertyChanged("Code")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Name() As String
        Get
            Return Me.NameField
        End Get
        Set
            ' Setting Nothing while the field is already Nothing is a reference match, so no event
            ' is raised.
            If (Object.ReferenceEquals(Me.NameField, value) <> true) Then
                Me.NameField = value
                Me.RaisePropertyChanged("Name")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property RegionID() As Integer
        Get
            Return Me.RegionIDField
        End Get
        Set
            ' Value comparison, as with Success. RegionID stays 0 when the response omits it.
            If (Me.RegionIDField.Equals(value) <> true) Then
                Me.RegionIDField = value
                Me.RaisePropertyChanged("RegionID")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Raised only from the setters after a real change, with the property's exact name.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Hands the outcome of an asynchronous CreateCompany call to its completed handler. Error,
''' Cancelled and UserState come from the base class. UserState lets a handler tell apart several
''' calls in flight at once.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class CreateCompanyCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' The operation's outputs, with the return value at index 0. No code here reads past that
    ''' slot.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' results is read only after the error and cancel checks pass, so it may be Nothing or
    ''' empty when exception is set or cancelled is True.
    ''' </summary>
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        ' The base class keeps exception, cancelled and userState. RaiseExceptionIfNecessary
        ' checks these before Result returns anything.
        MyBase.New(exception, cancelled, userState)
        ' Keeps the caller's array reference, so later writes to that array show through
        ' Result.
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As CompanyReturn
        Get
            ' RaiseExceptionIfNecessary runs before results is read. It throws a
            ' TargetInvocationException wrapping Error when the call failed, or an
            ' InvalidOperationException when it was cancelled. So Result never hands back a
            ' value for a failed or cancelled call. The same holds in every CompletedEventArgs
            ' class below.
            Me.RaiseExceptionIfNecessary
            ' Slot 0 holds the operation's return value. Nothing passes through the cast as
            ' Nothing. An object of another type throws InvalidCastException, so the declared
            ' Result type must match what the operation returns.
            Return CType(Me.results(0),CompanyReturn)
        End Get
    End Property
End Class

''' <summary>
''' Same shape as CreateCompanyCompletedEventArgs. Result is read the same way and has the same
''' CompanyReturn type.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class UpdateCompanyCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As CompanyReturn
        Get
            Me.RaiseExceptionIfNecessary
            ' If results is empty while there is neither an error nor a cancellation, reading
            ' index 0 throws IndexOutOfRangeException.
            Return CType(Me.results(0),CompanyReturn)
        End Get
    End Property
End Class

''' <summary>
''' Its Result is a collection rather than a single wrapper object, unlike the other company
''' operations here.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class SearchCompanyCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' Returns the collection itself rather than a wrapper, so it can be Nothing when the
    ''' service sends none.
    ''' </summary>
    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of CompanyResult)
        Get
            Me.RaiseExceptionIfNecessary
            ' The cast target must be the same ObservableCollection(Of CompanyResult) type the
            ' proxy built. An array or List in slot 0 would throw here.
            Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of CompanyResult))
        End Get
    End Property
End Class

''' <summary>
''' Another CompanyReturn result. A handler written for CreateCompanyCompletedEventArgs works here
''' once its parameter type is changed.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class CompanyStatusCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As CompanyReturn
        Get
            Me.RaiseExceptionIfNecessary
            ' Read errors and cancellation from the base properties first. Reading Result for a
            ' failed call throws instead of returning Nothing.
            Return CType(Me.results(0),CompanyReturn)
        End Get
    End Property
End Class

''' <summary>
''' Yields a CompanyResult, and the cast below must match that type.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class RenewLicenceCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' RenewLicence yields a CompanyResult, while Create, Update and CompanyStatus yield
    ''' CompanyReturn. Swapping them fails at the cast.
    ''' </summary>
    Public ReadOnly Property Result() As CompanyResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),CompanyResult)
        End Get
    End Property
End Class

''' <summary>
''' Same shape as RenewLicence, also yielding a CompanyResult.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class CompanyLogoCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As CompanyResult
        Get
            Me.RaiseExceptionIfNecessary
            ' The cast checks the runtime type only. Whatever the CompanyResult holds for a logo
            ' is left for the caller to read.
            Return CType(Me.results(0),CompanyResult)
        End Get
    End Property
End Class

''' <summary>
''' The class name is spelt as it appears, and handler and event names must match that spelling
''' exactly.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class DefaltStatusCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' Yields a CompanyResult, like the other status and lookup calls in this group.
    ''' </summary>
    Public ReadOnly Property Result() As CompanyResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),CompanyResult)
        End Get
    End Property
End Class

''' <summary>
''' A language listing that still returns one CompanyResult rather than a collection, so any list
''' has to be read from inside that object.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class ListlanguagesCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As CompanyResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),CompanyResult)
        End Get
    End Property
End Class

''' <summary>
''' Unlike Listlanguages, this one yields a CompanyReturn. The two look alike by name but cast to
''' different types.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class CompanylanguagesCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As CompanyReturn
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),CompanyReturn)
        End Get
    End Property
End Class

''' <summary>
''' Setting the integrated status yields a CompanyReturn. Reading it back through
''' SelectIntegratedStatus yields a CompanyResult.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class SetIntegratedStatusCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As CompanyReturn
        Get
            Me.RaiseExceptionIfNecessary
            ' Index 0 holds the return value even when the operation has other outputs, since only
            ' that slot is read.
            Return CType(Me.results(0),CompanyReturn)
        End Get
    End Property
End Class

''' <summary>
''' Its CompanyResult type differs from SetIntegratedStatus's CompanyReturn, so one handler cannot
''' take both without a type test.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class SelectIntegratedStatusCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As CompanyResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),CompanyResult)
        End Get
    End Property
End Class

''' <summary>
''' Carries the completion of a ListContractors call.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class ListContractorsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' List, Save and Delete for contractors all share ContractorResult, so callers tell them
    ''' apart by which event fired, not by type.
    ''' </summary>
    Public ReadOnly Property Result() As ContractorResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),ContractorResult)
        End Get
    End Property
End Class

''' <summary>
''' Save shares ContractorResult with List and Delete.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class SaveContractorCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ContractorResult
        Get
            Me.RaiseExceptionIfNecessary
            ' A ContractorResult can arrive with no error on the call itself. Any failure reported
            ' inside that object must be read from it after this property returns.
            Return CType(Me.results(0),ContractorResult)
        End Get
    End Property
End Class

''' <summary>
''' Delete completion, the last of the three contractor operations.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class DeleteContractorCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ContractorResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),ContractorResult)
        End Get
    End Property
End Class

''' <summary>
''' Carries the completion of a ListRegions call.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class ListRegionsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' List, Save and Delete for regions all return RegionResult, so one handler shape can
    ''' serve all three.
    ''' </summary>
    Public ReadOnly Property Result() As RegionResult
        Get
            Me.RaiseExceptionIfNecessary
            ' After the cast, the caller reads Success and Errors from the RegionResult. A call
            ' that completes without a transport error can still report failure there.
            Return CType(Me.results(0),RegionResult)
        End Get
    End Property
End Class

''' <summary>
''' Save completion for regions, which also returns RegionResult.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class SaveRegionCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As RegionResult
        Get
            Me.RaiseExceptionIfNecessary
            ' The region fields of the returned RegionResult may be Nothing, so check them before
            ' use.
            Return CType(Me.results(0),RegionResult)
        End Get
    End Property
End Class

''' <summary>
''' Delete completion, the last of the three region operations.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class DeleteRegionCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As RegionResult
        Get
            Me.RaiseExceptionIfNecessary
            ' Same path as ListRegions. RaiseExceptionIfNecessary runs first, then index 0 is cast
            ' to RegionResult.
            Return CType(Me.results(0),RegionResult)
        End Get
    End Property
End Class
