' Defines the message shapes exchanged with a remote forms service over WCF, plus the argument
' objects handed to completion handlers when its operations finish asynchronously.
' FormTemplateStatusSaving carries a company, form, user, security object and a list of
' template/status pairs for a save request. FormTemplateStatusSavingResult and
' FormTemplateStatusRetrieveResult carry the reply: a success flag, an error text and, for
' retrieval, the stored pairs. Every contract raises PropertyChanged only when a setter receives a
' different value, so bound views refresh on real changes. Each completion-argument class stores
' the raw result array and exposes its first element through a typed Result property that rethrows
' any error or cancellation first.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Runtime.Serialization
Imports System.ServiceModel



<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="FormTemplateStatusSaving", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Partial Public Class FormTemplateStatusSaving
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Holds members that arrived in an incoming message but are not declared here, so they are
    ''' sent back unchanged if this object is serialized again. NonSerialized keeps it out of
    ''' classic binary serialization, which the Serializable attribute would otherwise apply.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets binary deserialization accept data without this member. A missing integer
    ''' stays at its default of 0, so 0 cannot be told apart from an absent value.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIdField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormIdField As Integer
    
    ''' <summary>
    ''' Stays Nothing until assigned, so anything that reads Security members must check for Nothing
    ''' first.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SecurityField As SecurityClass
    
    ''' <summary>
    ''' Stays Nothing until a collection is assigned. ObservableCollection raises CollectionChanged
    ''' on add and remove, separately from the PropertyChanged raised by the property setter.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TemplateStatusSavesField As System.Collections.ObjectModel.ObservableCollection(Of FormTemplateStatusSaving.TemplateStatusSave)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UserIdField As Integer
    
    ''' <summary>
    ''' Browsable(false) hides this member from property grids. The setter stores the value without
    ''' raising PropertyChanged, unlike the data members below.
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
    ''' The setter raises PropertyChanged only when the value actually differs. Setting 5 over 5
    ''' raises nothing, and setting 7 over 5 raises one event named "CompanyId".
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CompanyId() As Integer
        Get
            Return Me.CompanyIdField
        End Get
        Set
            ' Equals compares the two integers by value, so the skip happens only for an identical
            ' number.
            If (Me.CompanyIdField.Equals(value) <> true) Then
                Me.CompanyIdField = value
                Me.RaisePropertyChanged("CompanyId")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormId() As Integer
        Get
            Return Me.FormIdField
        End Get
        Set
            If (Me.FormIdField.Equals(value) <> true) Then
                Me.FormIdField = value
                Me.RaisePropertyChanged("FormId")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Uses reference comparison. Assigning a different instance with identical contents still
    ''' raises the event, while changing members of the current instance in place raises nothing at
    ''' this level.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Security() As SecurityClass
        Get
            Return Me.SecurityField
        End Get
        Set
            If (Object.ReferenceEquals(Me.SecurityField, value) <> true) Then
                Me.SecurityField = value
                Me.RaisePropertyChanged("Security")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Only replacing the whole collection raises "TemplateStatusSaves". Adding, removing or
    ''' editing pairs inside the current collection does not pass through this setter.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property TemplateStatusSaves() As System.Collections.ObjectModel.ObservableCollection(Of FormTemplateStatusSaving.TemplateStatusSave)
        Get
            Return Me.TemplateStatusSavesField
        End Get
        Set
            If (Object.ReferenceEquals(Me.TemplateStatusSavesField, value) <> true) Then
                Me.TemplateStatusSavesField = value
                Me.RaisePropertyChanged("TemplateStatusSaves")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Same value-based change check as CompanyId. Assigning the current user id again is silent.
    ''' </summary>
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
    
    ''' <summary>
    ''' VB stores the subscribers in a hidden field named PropertyChangedEvent, which
    ''' RaisePropertyChanged reads directly.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Copies the delegate to a local before testing it. A handler removed on another thread
    ''' between the test and the call therefore cannot cause a NullReferenceException. The name
    ''' passed must match the property name exactly, or bound listeners will not refresh that
    ''' property.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="FormTemplateStatusSaving.TemplateStatusSave", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
     System.SerializableAttribute()>  _
    Partial Public Class TemplateStatusSave
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Belongs to the nested TemplateStatusSave type, which pairs one template id with one
        ''' status id for the save request. It keeps its own unknown members for round-tripping,
        ''' exactly like the outer contract.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Both ids default to 0 when absent from the incoming data.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StatusIdField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TemplateIdField As Integer
        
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
        Public Property StatusId() As Integer
            Get
                Return Me.StatusIdField
            End Get
            Set
                ' A value-based check means reassigning the same status id raises nothing. A new
                ' id raises "StatusId" on the pair only, never on the outer request.
                If (Me.StatusIdField.Equals(value) <> true) Then
                    Me.StatusIdField = value
                    Me.RaisePropertyChanged("StatusId")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TemplateId() As Integer
            Get
                Return Me.TemplateIdField
            End Get
            Set
                ' Changing a pair's template id notifies listeners of that pair only. The owning
                ' collection does not raise CollectionChanged for edits to an item.
                If (Me.TemplateIdField.Equals(value) <> true) Then
                    Me.TemplateIdField = value
                    Me.RaisePropertyChanged("TemplateId")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Same snapshot-then-invoke pattern as the outer class. Each nested instance has its own
        ''' subscriber list.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="FormTemplateStatusSavingResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Partial Public Class FormTemplateStatusSavingResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Keeps undeclared reply members so they can be written back out unchanged.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIdField As Integer
    
    ''' <summary>
    ''' Nothing when the reply omits it, so callers should not assume a non-empty message on
    ''' failure.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorMessageField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormIdField As Integer
    
    ''' <summary>
    ''' Defaults to False. A reply without this member therefore reads as a failure, not a success.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SuccessField As Boolean
    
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
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CompanyId() As Integer
        Get
            Return Me.CompanyIdField
        End Get
        Set
            ' The reply echoes identifiers. Same value-based check, so the event fires only when
            ' the id differs.
            If (Me.CompanyIdField.Equals(value) <> true) Then
                Me.CompanyIdField = value
                Me.RaisePropertyChanged("CompanyId")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ErrorMessage() As String
        Get
            Return Me.ErrorMessageField
        End Get
        Set
            ' Strings are compared by reference here, not by content. Assigning a separate string
            ' with the same text still raises "ErrorMessage", and assigning Nothing over Nothing
            ' raises nothing.
            If (Object.ReferenceEquals(Me.ErrorMessageField, value) <> true) Then
                Me.ErrorMessageField = value
                Me.RaisePropertyChanged("ErrorMessage")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormId() As Integer
        Get
            Return Me.FormIdField
        End Get
        Set
            If (Me.FormIdField.Equals(value) <> true) Then
                Me.FormIdField = value
                Me.RaisePropertyChanged("FormId")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Success() As Boolean
        Get
            Return Me.SuccessField
        End Get
        Set
            ' Flipping False to True raises "Success" once. Assigning True again is silent.
            If (Me.SuccessField.Equals(value) <> true) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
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
    ''' Raises only for the setters of this result class. ExtensionData changes are never announced.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="FormTemplateStatusRetrieveResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Partial Public Class FormTemplateStatusRetrieveResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Undeclared members of the retrieval reply are kept here for round-tripping.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorMessageField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SuccessField As Boolean
    
    ''' <summary>
    ''' The element type is this class's own nested TemplateStatusSave, distinct from the saving
    ''' contract's pair type despite the identical shape. Moving pairs between a request and this
    ''' reply therefore means copying StatusId and TemplateId into new objects.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TemplateStatusSavesField As System.Collections.ObjectModel.ObservableCollection(Of FormTemplateStatusRetrieveResult.TemplateStatusSave)
    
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
    Public Property ErrorMessage() As String
        Get
            Return Me.ErrorMessageField
        End Get
        Set
            ' Reference comparison again. A new string instance with equal text triggers a
            ' notification.
            If (Object.ReferenceEquals(Me.ErrorMessageField, value) <> true) Then
                Me.ErrorMessageField = value
                Me.RaisePropertyChanged("ErrorMessage")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Success() As Boolean
        Get
            Return Me.SuccessField
        End Get
        Set
            ' Value comparison on the Boolean, so only a real change is announced.
            If (Me.SuccessField.Equals(value) <> true) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property TemplateStatusSaves() As System.Collections.ObjectModel.ObservableCollection(Of FormTemplateStatusRetrieveResult.TemplateStatusSave)
        Get
            Return Me.TemplateStatusSavesField
        End Get
        Set
            ' Replacing the list raises the event. Filling the existing list raises only
            ' CollectionChanged.
            If (Object.ReferenceEquals(Me.TemplateStatusSavesField, value) <> true) Then
                Me.TemplateStatusSavesField = value
                Me.RaisePropertyChanged("TemplateStatusSaves")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            ' Passes Me as the sender, so a shared handler can tell which reply changed.
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="FormTemplateStatusRetrieveResult.TemplateStatusSave", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
     System.SerializableAttribute()>  _
    Partial Public Class TemplateStatusSave
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Belongs to the retrieval pair type and keeps unknown members of each returned pair.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Defaults to 0 if the service omits a pair's status.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StatusIdField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TemplateIdField As Integer
        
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
        Public Property StatusId() As Integer
            Get
                Return Me.StatusIdField
            End Get
            Set
                ' Raises "StatusId" only when the stored value differs from the new one.
                If (Me.StatusIdField.Equals(value) <> true) Then
                    Me.StatusIdField = value
                    Me.RaisePropertyChanged("StatusId")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TemplateId() As Integer
            Get
                Return Me.TemplateIdField
            End Get
            Set
                ' Raises "TemplateId" only when the stored value differs from the new one.
                If (Me.TemplateIdField.Equals(value) <> true) Then
                    Me.TemplateIdField = value
                    Me.RaisePropertyChanged("TemplateId")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Each pair notifies independently of its parent result.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Partial Public Class SaveAsFunctionCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Holds the values returned by the finished call. Result reads only element 0, so the array
    ''' must have at least one element or an IndexOutOfRangeException follows.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' The base class keeps the error, the cancellation flag and the caller's user state. This
    ''' constructor adds only the result array.
    ''' </summary>
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As FormStructureReturnClass
        Get
            ' Throws before any result is read: an InvalidOperationException if the call was
            ' cancelled, or a TargetInvocationException wrapping Error if it failed. Handlers
            ' should check Error and Cancelled first.
            Me.RaiseExceptionIfNecessary
            ' Under Option Strict the CType is a checked cast. A Nothing element yields Nothing,
            ' and any object of another type throws InvalidCastException.
            Return CType(Me.results(0),FormStructureReturnClass)
        End Get
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Partial Public Class FormsFunctionsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Same single-slot results array. Only element 0 is consumed.
    ''' </summary>
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        ' The exception, cancellation flag and user state go to the base before the results are
        ' stored.
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As FormStructureReturnClass
        Get
            ' Reading Result after a failed or cancelled call throws rather than returning
            ' Nothing.
            Me.RaiseExceptionIfNecessary
            ' Casts to FormStructureReturnClass. Nothing passes through unchanged.
            Return CType(Me.results(0),FormStructureReturnClass)
        End Get
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Partial Public Class ListFormsFunctionsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' The results array for the form-list operation.
    ''' </summary>
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of AssignFormListResult)
        Get
            ' The error check comes first, so an empty or Nothing array is never touched when the
            ' call failed.
            Me.RaiseExceptionIfNecessary
            ' Returns the collection instance itself. Changes made to it are visible to every
            ' handler given the same arguments object.
            Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of AssignFormListResult))
        End Get
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Partial Public Class ListuersByFormIDCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Stores the user-list result array.
    ''' </summary>
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of AssignUserFormListResult)
        Get
            ' Throws for a cancelled or failed call before element 0 is read.
            Me.RaiseExceptionIfNecessary
            ' A Nothing collection comes back as Nothing, so handlers must check it before
            ' iterating.
            Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of AssignUserFormListResult))
        End Get
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Partial Public Class UpdateDepartmentsByFormIdCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Stores the department-update result array.
    ''' </summary>
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As AssignDepartmentFormListResult
        Get
            ' The error check guards the cast below. A failed update surfaces as a
            ' TargetInvocationException here.
            Me.RaiseExceptionIfNecessary
            ' Casts element 0 to AssignDepartmentFormListResult.
            Return CType(Me.results(0),AssignDepartmentFormListResult)
        End Get
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Partial Public Class FormsGroupListGetbyCompanyIdCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Stores the group-list result array.
    ''' </summary>
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of FormGroupsResult)
        Get
            ' Rethrows stored errors before any access to the result.
            Me.RaiseExceptionIfNecessary
            ' Element 0 must be an ObservableCollection of FormGroupsResult, or the cast throws.
            Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of FormGroupsResult))
        End Get
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Partial Public Class ListFormsByCompanyIDCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Stores the result array for listing forms by company.
    ''' </summary>
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass)
        Get
            ' The same guard applies: a cancelled call throws InvalidOperationException.
            Me.RaiseExceptionIfNecessary
            ' Yields the collection of FormStructureReturnClass from slot 0.
            Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass))
        End Get
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Partial Public Class FormsDataCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Stores the forms-data result array.
    ''' </summary>
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass)
        Get
            ' Error and cancellation are surfaced before the result is touched.
            Me.RaiseExceptionIfNecessary
            ' Same element type as the company listing, read from slot 0.
            Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass))
        End Get
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Partial Public Class ListUserAssignedFormsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Stores the assigned-forms result array.
    ''' </summary>
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of FormGroupsResult)
        Get
            ' The error check precedes the cast.
            Me.RaiseExceptionIfNecessary
            ' The result is a collection of FormGroupsResult, the same element type used by the
            ' group listing.
            Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of FormGroupsResult))
        End Get
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Partial Public Class ListGroupsAndAssignedFormsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Stores the result array for groups with their forms.
    ''' </summary>
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As FormGroupStructureResult
        Get
            ' Throws for a failed or cancelled call before returning anything.
            Me.RaiseExceptionIfNecessary
            ' A single FormGroupStructureResult object, not a collection, is read from slot 0.
            Return CType(Me.results(0),FormGroupStructureResult)
        End Get
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Partial Public Class ListuersAssignedByFormIDCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Stores the assigned-users result array.
    ''' </summary>
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of AssignUserFormListResult)
        Get
            ' Reading Result is the point where a stored service error becomes an exception.
            Me.RaiseExceptionIfNecessary
            ' Same element type as the plain user listing, cast from slot 0.
            Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of AssignUserFormListResult))
        End Get
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Partial Public Class ListDepartmentsAssignedByFormIDCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Stores the assigned-departments result array.
    ''' </summary>
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As AssignDepartmentFormListResult
        Get
            ' The cancellation and error checks run on every read, not just the first.
            Me.RaiseExceptionIfNecessary
            ' Returns the same AssignDepartmentFormListResult type that the department update
            ' produces.
            Return CType(Me.results(0),AssignDepartmentFormListResult)
        End Get
    End Property
End Class
