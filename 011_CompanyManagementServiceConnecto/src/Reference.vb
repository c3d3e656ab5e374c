' Defines the data contracts a client exchanges with a company management service: a credentials
' record, a language record, a contractor record, error entries, and the result envelopes that
' wrap records with a Success flag and a list of Errors. Each class pairs private backing fields
' with public DataMember properties. DataContractSerializer reads and writes those properties
' under the contract Name and Namespace in the class attributes, and unknown incoming elements are
' kept in ExtensionData so they survive a round trip. Every setter compares the new value with the
' stored one, and only on a change stores it and calls RaisePropertyChanged, which fires
' INotifyPropertyChanged for any listener. CompanyReturn, CompanyResult and ContractorResult nest
' Errors collections, CompanyResult holds a CompanyClass, and ContractorResult holds one
' ContractorClass and a list of them. No class validates values or needs its properties set in any
' particular order.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization


<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="SecurityClass", [Namespace]:="http://schemas.datacontract.org/2004/07/CompanyManagementService"),  _
 System.SerializableAttribute()>  _
Partial Public Class SecurityClass
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Holds elements the serializer received but has no member for. NonSerialized keeps it out of
    ''' the field-based serialization that SerializableAttribute enables, so it moves only through
    ''' the ExtensionData property on the data contract path.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets field-based deserialization accept a stream that lacks this field,
    ''' leaving it Nothing instead of failing. The data contract wire name comes from the Encryption
    ''' property's DataMember, not from this field name.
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
    ''' The serializer fills this on read and writes its contents back on write, so elements from a
    ''' newer contract survive a read, modify and send cycle. The setter raises no change event, and
    ''' Browsable(false) hides it from property grids. Replacing or clearing it drops whatever was
    ''' preserved.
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
    ''' DataMember without a Name publishes the property under its own name, so renaming the
    ''' property changes the wire element and stops it matching the service's element. With no Order
    ''' given, members are written alphabetically, which is the order the fields are declared in.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Encryption() As String
        Get
            Return Me.EncryptionField
        End Get
        Set
            ' ReferenceEquals compares string instances, not text. Assigning Nothing over Nothing
            ' is skipped, but assigning "abc" over a different string instance that also holds
            ' "abc" stores it and still raises PropertyChanged.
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
    ''' VB keeps the subscriber list of this event in the hidden PropertyChangedEvent field, which
    ''' RaisePropertyChanged reads directly.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Every setter calls this after updating its field, so a handler that reads the property sees
    ''' the new value. The name is a string literal, so a property rename must change the literal
    ''' too, or listeners watching the new name are never told.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' The delegate is copied first so that a handler removed on another thread between the
        ' test and the call cannot leave Nothing to invoke.
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        ' With no subscribers the delegate is Nothing and the change passes without notice.
        If (Not (propertyChanged) Is Nothing) Then
            ' The event args carry only the property name, not old or new values, so listeners
            ' read the property again to learn the value.
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="LanguageDetail", [Namespace]:="http://schemas.datacontract.org/2004/07/CompanyManagementService"),  _
 System.SerializableAttribute()>  _
Partial Public Class LanguageDetail
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Boolean and Integer fields start at False and 0, so a message that omits Active or
    ''' LanguageId reads as inactive with id 0, the same as if those values had been sent.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CommentsField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private LanguageIdField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private LanguageNameField As String
    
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
            ' Value types are compared by value with Equals. Setting True while already True
            ' raises nothing, and setting False after True stores it and raises "Active" once.
            If (Me.ActiveField.Equals(value) <> true) Then
                Me.ActiveField = value
                Me.RaisePropertyChanged("Active")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Comments() As String
        Get
            Return Me.CommentsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.CommentsField, value) <> true) Then
                Me.CommentsField = value
                Me.RaisePropertyChanged("Comments")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property LanguageId() As Integer
        Get
            Return Me.LanguageIdField
        End Get
        Set
            ' Example: LanguageId at 0 set to 7 raises "LanguageId" once, and a second assignment
            ' of 7 finds Equals true and does nothing.
            If (Me.LanguageIdField.Equals(value) <> true) Then
                Me.LanguageIdField = value
                Me.RaisePropertyChanged("LanguageId")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property LanguageName() As String
        Get
            Return Me.LanguageNameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.LanguageNameField, value) <> true) Then
                Me.LanguageNameField = value
                Me.RaisePropertyChanged("LanguageName")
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
 System.Runtime.Serialization.DataContractAttribute(Name:="CompanyReturn", [Namespace]:="http://schemas.datacontract.org/2004/07/CompanyManagementService"),  _
 System.SerializableAttribute()>  _
Partial Public Class CompanyReturn
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIDField As Integer
    
    ''' <summary>
    ''' The collection is held by reference, not copied. Code holding the instance returned by
    ''' Errors sees later Add and Remove calls, and those raise CollectionChanged on the collection
    ''' rather than PropertyChanged on this object.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ParentCompanyIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private PrefixField As String
    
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
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CompanyID() As Integer
        Get
            Return Me.CompanyIDField
        End Get
        Set
            If (Me.CompanyIDField.Equals(value) <> true) Then
                Me.CompanyIDField = value
                Me.RaisePropertyChanged("CompanyID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Errors() As System.Collections.ObjectModel.ObservableCollection(Of Errors)
        Get
            Return Me.ErrorsField
        End Get
        Set
            ' Only assigning a different collection instance raises "Errors". Assigning the same
            ' instance back, even after its contents changed, raises nothing.
            If (Object.ReferenceEquals(Me.ErrorsField, value) <> true) Then
                Me.ErrorsField = value
                Me.RaisePropertyChanged("Errors")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ParentCompanyID() As Integer
        Get
            Return Me.ParentCompanyIDField
        End Get
        Set
            ' ParentCompanyID and CompanyID are plain integers, and no check in this class relates
            ' one to the other.
            If (Me.ParentCompanyIDField.Equals(value) <> true) Then
                Me.ParentCompanyIDField = value
                Me.RaisePropertyChanged("ParentCompanyID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Prefix() As String
        Get
            Return Me.PrefixField
        End Get
        Set
            If (Object.ReferenceEquals(Me.PrefixField, value) <> true) Then
                Me.PrefixField = value
                Me.RaisePropertyChanged("Prefix")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Success() As Boolean
        Get
            Return Me.SuccessField
        End Get
        Set
            ' Success starts False, so a reply without a Success element reads as failure. When
            ' the Errors element is absent, Errors stays Nothing rather than becoming an empty
            ' collection, so callers must test for Nothing before counting.
            If (Me.SuccessField.Equals(value) <> true) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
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
 System.Runtime.Serialization.DataContractAttribute(Name:="Errors", [Namespace]:="http://schemas.datacontract.org/2004/07/CompanyManagementService"),  _
 System.SerializableAttribute()>  _
Partial Public Class Errors
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' One instance is a single error entry. The plural name is the contract name, and lists of
    ''' these travel in the Errors properties of the result classes.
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
            ' On a new instance, setting ErrorCode to 0 raises nothing, because 0 is already the
            ' stored default.
            If (Me.ErrorCodeField.Equals(value) <> true) Then
                Me.ErrorCodeField = value
                Me.RaisePropertyChanged("ErrorCode")
            End If
        End Set
    End Property
    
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
            ' Section is free text; this class defines no fixed set of values for it.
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
 System.Runtime.Serialization.DataContractAttribute(Name:="CompanyResult", [Namespace]:="http://schemas.datacontract.org/2004/07/CompanyManagementService"),  _
 System.SerializableAttribute()>  _
Partial Public Class CompanyResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' CompanyDetails holds its object by reference, and this class does not subscribe to it, so
    ''' changes made inside that object never raise "CompanyDetails" here.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyDetailsField As CompanyClass
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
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
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CompanyDetails() As CompanyClass
        Get
            Return Me.CompanyDetailsField
        End Get
        Set
            ' Replacing CompanyDetails with Nothing raises the event once, and a second assignment
            ' of Nothing finds the references equal and is skipped.
            If (Object.ReferenceEquals(Me.CompanyDetailsField, value) <> true) Then
                Me.CompanyDetailsField = value
                Me.RaisePropertyChanged("CompanyDetails")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Errors() As System.Collections.ObjectModel.ObservableCollection(Of Errors)
        Get
            Return Me.ErrorsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.ErrorsField, value) <> true) Then
                Me.ErrorsField = value
                Me.RaisePropertyChanged("Errors")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Success() As Boolean
        Get
            Return Me.SuccessField
        End Get
        Set
            ' Success and Errors are set independently, and nothing here keeps them consistent
            ' with each other or with CompanyDetails.
            If (Me.SuccessField.Equals(value) <> true) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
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
 System.Runtime.Serialization.DataContractAttribute(Name:="ContractorResult", [Namespace]:="http://schemas.datacontract.org/2004/07/CompanyManagementService"),  _
 System.SerializableAttribute()>  _
Partial Public Class ContractorResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ContractorDetailsField As ContractorClass
    
    ''' <summary>
    ''' ContractorDetails and ContractorList are separate members. A reply may fill one, both or
    ''' neither, and nothing here requires the single record to appear in the list.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ContractorListField As System.Collections.ObjectModel.ObservableCollection(Of ContractorClass)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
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
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ContractorDetails() As ContractorClass
        Get
            Return Me.ContractorDetailsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.ContractorDetailsField, value) <> true) Then
                Me.ContractorDetailsField = value
                Me.RaisePropertyChanged("ContractorDetails")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ContractorList() As System.Collections.ObjectModel.ObservableCollection(Of ContractorClass)
        Get
            Return Me.ContractorListField
        End Get
        Set
            ' A new list instance raises "ContractorList", so a listener bound to the property can
            ' rebind; edits to the current list reach only listeners on the list itself.
            If (Object.ReferenceEquals(Me.ContractorListField, value) <> true) Then
                Me.ContractorListField = value
                Me.RaisePropertyChanged("ContractorList")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Errors() As System.Collections.ObjectModel.ObservableCollection(Of Errors)
        Get
            Return Me.ErrorsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.ErrorsField, value) <> true) Then
                Me.ErrorsField = value
                Me.RaisePropertyChanged("Errors")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Success() As Boolean
        Get
            Return Me.SuccessField
        End Get
        Set
            ' Example: a reply carrying Success True sets this from False to True and raises
            ' "Success" once during deserialization only if a listener is already attached, which
            ' is seldom the case before the object is returned.
            If (Me.SuccessField.Equals(value) <> true) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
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
 System.Runtime.Serialization.DataContractAttribute(Name:="ContractorClass", [Namespace]:="http://schemas.datacontract.org/2004/07/CompanyManagementService"),  _
 System.SerializableAttribute()>  _
Partial Public Class ContractorClass
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CodeField As String
    
    ''' <summary>
    ''' When the elements are absent, ContractorID reads 0 and Code and Name read Nothing, not empty
    ''' strings.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ContractorIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private NameField As String
    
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
    Public Property Code() As String
        Get
            Return Me.CodeField
        End Get
        Set
            If (Object.ReferenceEquals(Me.CodeField, value) <> true) Then
                Me.CodeField = value
                Me.RaisePropertyChanged("Code")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ContractorID() As Integer
        Get
            Return Me.ContractorIDField
        End Get
        Set
            ' Equals on Integer compares values, so reassigning the same ID from another source
            ' raises no event.
            If (Me.ContractorIDField.Equals(value) <> true) Then
                Me.ContractorIDField = value
                Me.RaisePropertyChanged("ContractorID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Name() As String
        Get
            Return Me.NameField
        End Get
        Set
            ' As with Code, a new string instance holding the same text still counts as a change
            ' and raises "Name".
            If (Object.ReferenceEquals(Me.NameField, value) <> true) Then
                Me.NameField = value
                Me.RaisePropertyChanged("Name")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Each class keeps its own copy of this helper. It is Protected so that a subclass or another
    ''' part of the partial class can raise notifications for members it adds.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
