Option Strict On
Option Explicit On

' Data contracts of the document upload service that no file held, written from what their callers use.

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="SecurityClass", [Namespace]:="http://schemas.datacontract.org/2004/07/FormationDocumentUpload"),  _
 System.SerializableAttribute()>  _
Partial Public Class SecurityClass
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Carries any members the service sends that this class does not declare, so they survive
    ''' being read and sent back. These classes sit outside any Namespace block. Their identity on
    ''' the wire comes only from the Name and Namespace in the DataContract attribute, which must
    ''' match the service's for members to bind.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    ''' <summary>
    ''' OptionalField lets the [Serializable] formatter accept payloads without this field and
    ''' leaves it Nothing. The same applies to the three fields below.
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
    ''' The DataContractSerializer sets and reads this value. Browsable(False) keeps it out of
    ''' designer property grids.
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
    ''' No Order is given, so members go on the wire in the serializer's default alphabetical order:
    ''' Encryption, Password, Transaction, UserName.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Encryption() As String
        Get
            Return Me.EncryptionField
        End Get
        Set
            ' ReferenceEquals checks identity rather than text. An equal string in a different
            ' instance is still stored and announced, while the same instance is ignored.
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

    ''' <summary>
    ''' Globals.CreateSecurity sets this from its fixed transaction ID and derives Encryption from
    ''' that same value.
    ''' </summary>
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

    ''' <summary>
    ''' Globals.CreateSecurity assigns the given user name here, and the same shared instance is
    ''' reused for every later call.
    ''' </summary>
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
    ''' Each of the four data-member setters raises this after it replaces the stored value.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' The delegate is copied before the check. A handler removed on another thread between the
        ' test and the call then cannot turn the call into a null invocation.
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="BaseResults", [Namespace]:="http://schemas.datacontract.org/2004/07/FormationDocumentUpload"),  _
 System.SerializableAttribute()>  _
Partial Public Class BaseResults
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Base of every ReturnResult_ class in this file, each of which inherits Success,
    ''' ResultDetails and change notification from it. The serializer writes these base members
    ''' before a derived class's own members.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    ''' <summary>
    ''' Left Nothing when the response omits it.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ResultDetailsField As String

    ''' <summary>
    ''' A response that omits Success leaves this at the Boolean default, False, so a missing flag
    ''' reads as failure.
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
    ''' ResultDetails and Success are present on every response type below, so a caller can check
    ''' them before it reads the type-specific list or object.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ResultDetails() As String
        Get
            Return Me.ResultDetailsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.ResultDetailsField, value) <> true) Then
                Me.ResultDetailsField = value
                Me.RaisePropertyChanged("ResultDetails")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Success() As Boolean
        Get
            Return Me.SuccessField
        End Get
        Set
            ' The Boolean is compared by value with Equals, unlike the reference test on the
            ' string members. Setting the same value again raises nothing.
            If (Me.SuccessField.Equals(value) <> true) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Declared only here. The derived result classes have no event of their own and report their
    ''' changes through this one.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Protected so that derived setters can reach it. A handler attached to any ReturnResult_
    ''' object sees changes to both base and derived members.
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
 System.Runtime.Serialization.DataContractAttribute(Name:="ReturnResult_Enums", [Namespace]:="http://schemas.datacontract.org/2004/07/FormationDocumentUpload"),  _
 System.SerializableAttribute()>  _
Partial Public Class ReturnResult_Enums
    Inherits BaseResults

    ''' <summary>
    ''' Each of the four lists is Nothing when the response omits it, not an empty collection, so a
    ''' caller must test for Nothing before iterating.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FileStructure_TypesField As System.Collections.ObjectModel.ObservableCollection(Of DataEnum)

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormData_TypesField As System.Collections.ObjectModel.ObservableCollection(Of DataEnum)

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private OutputDocument_TypesField As System.Collections.ObjectModel.ObservableCollection(Of DataEnum)

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UploadMethod_TypesField As System.Collections.ObjectModel.ObservableCollection(Of DataEnum)

    ''' <summary>
    ''' The setter raises PropertyChanged only when the whole collection is replaced. Items added or
    ''' removed inside it are reported by the ObservableCollection's own CollectionChanged event,
    ''' not here.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FileStructure_Types() As System.Collections.ObjectModel.ObservableCollection(Of DataEnum)
        Get
            Return Me.FileStructure_TypesField
        End Get
        Set
            ' Because of the reference test, assigning the same collection instance again is
            ' ignored even if its items have changed.
            If (Object.ReferenceEquals(Me.FileStructure_TypesField, value) <> true) Then
                Me.FileStructure_TypesField = value
                Me.RaisePropertyChanged("FileStructure_Types")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormData_Types() As System.Collections.ObjectModel.ObservableCollection(Of DataEnum)
        Get
            Return Me.FormData_TypesField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FormData_TypesField, value) <> true) Then
                Me.FormData_TypesField = value
                Me.RaisePropertyChanged("FormData_Types")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property OutputDocument_Types() As System.Collections.ObjectModel.ObservableCollection(Of DataEnum)
        Get
            Return Me.OutputDocument_TypesField
        End Get
        Set
            If (Object.ReferenceEquals(Me.OutputDocument_TypesField, value) <> true) Then
                Me.OutputDocument_TypesField = value
                Me.RaisePropertyChanged("OutputDocument_Types")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UploadMethod_Types() As System.Collections.ObjectModel.ObservableCollection(Of DataEnum)
        Get
            Return Me.UploadMethod_TypesField
        End Get
        Set
            If (Object.ReferenceEquals(Me.UploadMethod_TypesField, value) <> true) Then
                Me.UploadMethod_TypesField = value
                Me.RaisePropertyChanged("UploadMethod_Types")
            End If
        End Set
    End Property

End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="ReturnResult_FileDetails", [Namespace]:="http://schemas.datacontract.org/2004/07/FormationDocumentUpload"),  _
 System.SerializableAttribute()>  _
Partial Public Class ReturnResult_FileDetails
    Inherits BaseResults

    ''' <summary>
    ''' Nothing unless the response includes a FileDetails element.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FileDetailsField As FileDetailsClass

    ''' <summary>
    ''' Assigning a different FileDetailsClass instance raises the change. Edits made inside the
    ''' existing instance are not reported here.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FileDetails() As FileDetailsClass
        Get
            Return Me.FileDetailsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FileDetailsField, value) <> true) Then
                Me.FileDetailsField = value
                Me.RaisePropertyChanged("FileDetails")
            End If
        End Set
    End Property

End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="ReturnResult_SubmissionItems", [Namespace]:="http://schemas.datacontract.org/2004/07/FormationDocumentUpload"),  _
 System.SerializableAttribute()>  _
Partial Public Class ReturnResult_SubmissionItems
    Inherits BaseResults

    ''' <summary>
    ''' The serializer builds this list directly as an ObservableCollection, so a bound view can
    ''' follow later additions. It is Nothing if the element is omitted.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SubmissionItemsField As System.Collections.ObjectModel.ObservableCollection(Of SubmissionItem)

    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SubmissionItems() As System.Collections.ObjectModel.ObservableCollection(Of SubmissionItem)
        Get
            Return Me.SubmissionItemsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.SubmissionItemsField, value) <> true) Then
                Me.SubmissionItemsField = value
                Me.RaisePropertyChanged("SubmissionItems")
            End If
        End Set
    End Property

End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="ReturnResult_FileList", [Namespace]:="http://schemas.datacontract.org/2004/07/FormationDocumentUpload"),  _
 System.SerializableAttribute()>  _
Partial Public Class ReturnResult_FileList
    Inherits BaseResults

    ''' <summary>
    ''' Like the other list results, this is Nothing when the response has no FileList element and
    ''' an empty collection when that element is empty.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FileListField As System.Collections.ObjectModel.ObservableCollection(Of DataFile)

    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FileList() As System.Collections.ObjectModel.ObservableCollection(Of DataFile)
        Get
            Return Me.FileListField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FileListField, value) <> true) Then
                Me.FileListField = value
                Me.RaisePropertyChanged("FileList")
            End If
        End Set
    End Property

End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="ReturnResult_Identifier", [Namespace]:="http://schemas.datacontract.org/2004/07/FormationDocumentUpload"),  _
 System.SerializableAttribute()>  _
Partial Public Class ReturnResult_Identifier
    Inherits BaseResults

End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="ReturnResult_FileData", [Namespace]:="http://schemas.datacontract.org/2004/07/FormationDocumentUpload"),  _
 System.SerializableAttribute()>  _
Partial Public Class ReturnResult_FileData
    Inherits BaseResults

End Class

