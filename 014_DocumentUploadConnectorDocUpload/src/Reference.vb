' Data contracts that carry one document upload configuration between this program and a remote
' service through the DataContractSerializer. A ReturnResult_UploadDetails response wraps one
' UploadDetailsClass. That class holds a FileDetailsClass, a DataEnum selecting the upload method,
' and an untyped method-details object. FileDetailsClass in turn holds collections of
' DocuWareDetails and DataEnum, and each DocuWareDetails holds index values and clipped media.
' Each data member setter stores the value and makes its notification call only when the new value
' differs from the stored one: by identity for objects and strings, by value for Integer and
' Boolean. The types share no state and need no call order, so a graph can be built by setting
' properties in any sequence.
Option Strict On
Option Explicit On



''' <summary>
''' Response type that adds one UploadDetails member to whatever BaseResults supplies. The wire name
''' and namespace are fixed by the DataContract attribute, so renaming the class leaves the message
''' format unchanged, while changing Name or Namespace stops it matching the service's contract.
''' DebuggerStepThrough makes the debugger step over these accessors rather than into them.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="ReturnResult_UploadDetails", [Namespace]:="http://schemas.datacontract.org/2004/07/FormationDocumentUpload"),  _
 System.SerializableAttribute()>  _
Public Class ReturnResult_UploadDetails
    Inherits BaseResults
    
    ''' <summary>
    ''' OptionalField lets the formatter-based path enabled by Serializable read payloads that lack
    ''' this field instead of failing; the field then stays Nothing.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UploadDetailsField As UploadDetailsClass
    
    ''' <summary>
    ''' DataMember without IsRequired means a message that omits UploadDetails still deserializes,
    ''' with the property left Nothing, so readers must check for Nothing before reaching
    ''' FileDetails or UploadMethod.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UploadDetails() As UploadDetailsClass
        Get
            Return Me.UploadDetailsField
        End Get
        Set
            ' Identity comparison: assigning the same instance again does nothing, but assigning a
            ' new UploadDetailsClass with identical contents counts as a change.
            If (Object.ReferenceEquals(Me.UploadDetailsField, value) <> true) Then
                Me.UploadDetailsField = value
                ' RaisePropertyChanged is inherited from BaseResults and is reached only after the
                ' field is written, so anything it triggers sees the new value.
                Me.RaisePropertyChanged("UploadDetails")
            End If
        End Set
    End Property
End Class

''' <summary>
''' The KnownType list exists because UploadMethodDetails is typed Object. The
''' DataContractSerializer can write or read a runtime type there only if it appears in this list,
''' and an instance of any other type fails with a SerializationException. A new method-details
''' class therefore has to be added here before it can travel. The list also names the enums nested
''' in FTPClass, the typed ObservableCollection types and the other result types.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="UploadDetailsClass", [Namespace]:="http://schemas.datacontract.org/2004/07/FormationDocumentUpload"),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DocUploadSvc.FTPClass)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DocUploadSvc.FTPClass.LoginTypes)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DocUploadSvc.FTPClass.ProtocolTypes)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DocUploadSvc.FTPClass.TransferModeTypes)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DocUploadSvc.WCFClass)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DocUploadSvc.DocuWareClass)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DocUploadSvc.SecurityClass)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DocUploadSvc.ReturnResult_UploadDetails)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DocUploadSvc.BaseResults)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DocUploadSvc.FileDetailsClass)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of DocUploadSvc.DocuWareDetails))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DocUploadSvc.DocuWareDetails)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of DocUploadSvc.DataEnum))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DocUploadSvc.DataEnum)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of DocUploadSvc.IndexValues))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DocUploadSvc.IndexValues)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DocUploadSvc.ReturnResult_FileDetails)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DocUploadSvc.ReturnResult_Identifier)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DocUploadSvc.ReturnResult_SubmissionItems)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of DocUploadSvc.SubmissionItem))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DocUploadSvc.SubmissionItem)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DocUploadSvc.ReturnResult_FileList)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(System.Collections.ObjectModel.ObservableCollection(Of DocUploadSvc.DataFile))),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DocUploadSvc.DataFile)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DocUploadSvc.ReturnResult_FileData)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DocUploadSvc.ReturnResult_Enums)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DocUploadSvc.Pong)),  _
 System.SerializableAttribute()>  _
Public Class UploadDetailsClass
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Holds members that an incoming message had but this contract lacks, so they survive a read,
    ''' modify and send round trip. NonSerialized keeps the formatter-based path from writing it;
    ''' the DataContractSerializer reaches it through IExtensibleDataObject instead.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FileDetailsField As FileDetailsClass
    
    ''' <summary>
    ''' DataEnum is a class, so an omitted UploadMethod deserializes as Nothing, not as an empty
    ''' entry.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UploadMethodField As DataEnum
    
    ''' <summary>
    ''' Typed Object, so its runtime type is resolved against the KnownType list on the class both
    ''' when writing and when reading.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UploadMethodDetailsField As Object
    
    ''' <summary>
    ''' Not a DataMember, and its setter raises no notification; the serializer fills it while
    ''' reading and writes its contents back out when sending.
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
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UploadMethod() As DataEnum
        Get
            Return Me.UploadMethodField
        End Get
        Set
            ' ReferenceEquals on a DataEnum: two separate DataEnum objects with the same ValueID
            ' are still different, so assigning a freshly deserialized copy always raises
            ' UploadMethod.
            If (Object.ReferenceEquals(Me.UploadMethodField, value) <> true) Then
                Me.UploadMethodField = value
                Me.RaisePropertyChanged("UploadMethod")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UploadMethodDetails() As Object
        Get
            Return Me.UploadMethodDetailsField
        End Get
        Set
            ' If a value type such as an Integer is ever assigned, each assignment boxes a new
            ' object. ReferenceEquals is then always False, so the notification fires every time,
            ' even for the same number.
            If (Object.ReferenceEquals(Me.UploadMethodDetailsField, value) <> true) Then
                Me.UploadMethodDetailsField = value
                Me.RaisePropertyChanged("UploadMethodDetails")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The class derives directly from Object, so it declares its own event to satisfy
    ''' INotifyPropertyChanged for bindings that follow the setters.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' In Visual Basic, RaiseEvent does nothing when no handler is attached, so no Nothing
        ' check is needed. Handlers run synchronously on the setter's thread before the setter
        ' returns.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Groups the settings for one upload as plain flags and IDs, DataEnum selections, two name strings
''' and three collections. No setter checks one member against another. For example,
''' IncludeMediaFiles can be False while MediaFiles is populated, so the consumer has to resolve
''' such pairings.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="FileDetailsClass", [Namespace]:="http://schemas.datacontract.org/2004/07/FormationDocumentUpload"),  _
 System.SerializableAttribute()>  _
Public Class FileDetailsClass
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DocuWareField As System.Collections.ObjectModel.ObservableCollection(Of DocuWareDetails)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DocumentOutputsField As System.Collections.ObjectModel.ObservableCollection(Of DataEnum)
    
    ''' <summary>
    ''' Integer members default to 0 when the message omits them, so 0 cannot be told apart from an
    ''' absent value.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FileDetailsIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FileStructureField As DataEnum
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FilenamePrefixField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FilenameSuffixField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormDataTypeField As DataEnum
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormStatusTriggerField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormStructureIDField As Integer
    
    ''' <summary>
    ''' Boolean members default to False when absent, so an omitted IncludeFormData reads the same
    ''' as an explicit False.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private IncludeFormDataField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private IncludeMediaFilesField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private IncludeOutputDocumentField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private IsEnabledField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MediaFilesField As System.Collections.ObjectModel.ObservableCollection(Of DataEnum)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private OutputDocumentTypeField As DataEnum
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UseDefaultField As Boolean
    
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Replacing the whole collection raises DocuWare. Adding or removing items raises only the
    ''' collection's own CollectionChanged, not PropertyChanged on this object.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DocuWare() As System.Collections.ObjectModel.ObservableCollection(Of DocuWareDetails)
        Get
            Return Me.DocuWareField
        End Get
        Set
            If (Object.ReferenceEquals(Me.DocuWareField, value) <> true) Then
                Me.DocuWareField = value
                Me.RaisePropertyChanged("DocuWare")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DocumentOutputs() As System.Collections.ObjectModel.ObservableCollection(Of DataEnum)
        Get
            Return Me.DocumentOutputsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.DocumentOutputsField, value) <> true) Then
                Me.DocumentOutputsField = value
                Me.RaisePropertyChanged("DocumentOutputs")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FileDetailsID() As Integer
        Get
            Return Me.FileDetailsIDField
        End Get
        Set
            ' Value comparison: setting FileDetailsID from 5 to 5 raises nothing, while 5 to 6
            ' raises FileDetailsID once.
            If (Me.FileDetailsIDField.Equals(value) <> true) Then
                Me.FileDetailsIDField = value
                Me.RaisePropertyChanged("FileDetailsID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FileStructure() As DataEnum
        Get
            Return Me.FileStructureField
        End Get
        Set
            ' DataEnum is compared by identity here as well, so an equal but distinct DataEnum
            ' still raises FileStructure.
            If (Object.ReferenceEquals(Me.FileStructureField, value) <> true) Then
                Me.FileStructureField = value
                Me.RaisePropertyChanged("FileStructure")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FilenamePrefix() As String
        Get
            Return Me.FilenamePrefixField
        End Get
        Set
            ' Strings are compared by reference, not content. Assigning a string built at runtime
            ' with the same characters as the stored one still raises FilenamePrefix; only the
            ' identical instance is skipped.
            If (Object.ReferenceEquals(Me.FilenamePrefixField, value) <> true) Then
                Me.FilenamePrefixField = value
                Me.RaisePropertyChanged("FilenamePrefix")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FilenameSuffix() As String
        Get
            Return Me.FilenameSuffixField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FilenameSuffixField, value) <> true) Then
                Me.FilenameSuffixField = value
                Me.RaisePropertyChanged("FilenameSuffix")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormDataType() As DataEnum
        Get
            Return Me.FormDataTypeField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FormDataTypeField, value) <> true) Then
                Me.FormDataTypeField = value
                Me.RaisePropertyChanged("FormDataType")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormStatusTrigger() As Integer
        Get
            Return Me.FormStatusTriggerField
        End Get
        Set
            ' No range check is made; any Integer, including negatives, is stored and announced as
            ' given.
            If (Me.FormStatusTriggerField.Equals(value) <> true) Then
                Me.FormStatusTriggerField = value
                Me.RaisePropertyChanged("FormStatusTrigger")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormStructureID() As Integer
        Get
            Return Me.FormStructureIDField
        End Get
        Set
            If (Me.FormStructureIDField.Equals(value) <> true) Then
                Me.FormStructureIDField = value
                Me.RaisePropertyChanged("FormStructureID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property IncludeFormData() As Boolean
        Get
            Return Me.IncludeFormDataField
        End Get
        Set
            If (Me.IncludeFormDataField.Equals(value) <> true) Then
                Me.IncludeFormDataField = value
                Me.RaisePropertyChanged("IncludeFormData")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property IncludeMediaFiles() As Boolean
        Get
            Return Me.IncludeMediaFilesField
        End Get
        Set
            If (Me.IncludeMediaFilesField.Equals(value) <> true) Then
                Me.IncludeMediaFilesField = value
                Me.RaisePropertyChanged("IncludeMediaFiles")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property IncludeOutputDocument() As Boolean
        Get
            Return Me.IncludeOutputDocumentField
        End Get
        Set
            If (Me.IncludeOutputDocumentField.Equals(value) <> true) Then
                Me.IncludeOutputDocumentField = value
                Me.RaisePropertyChanged("IncludeOutputDocument")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property IsEnabled() As Boolean
        Get
            Return Me.IsEnabledField
        End Get
        Set
            If (Me.IsEnabledField.Equals(value) <> true) Then
                Me.IsEnabledField = value
                Me.RaisePropertyChanged("IsEnabled")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property MediaFiles() As System.Collections.ObjectModel.ObservableCollection(Of DataEnum)
        Get
            Return Me.MediaFilesField
        End Get
        Set
            ' Like DocuWare, only a replacement of the whole collection is announced; an omitted
            ' MediaFiles stays Nothing rather than an empty collection.
            If (Object.ReferenceEquals(Me.MediaFilesField, value) <> true) Then
                Me.MediaFilesField = value
                Me.RaisePropertyChanged("MediaFiles")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property OutputDocumentType() As DataEnum
        Get
            Return Me.OutputDocumentTypeField
        End Get
        Set
            If (Object.ReferenceEquals(Me.OutputDocumentTypeField, value) <> true) Then
                Me.OutputDocumentTypeField = value
                Me.RaisePropertyChanged("OutputDocumentType")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UseDefault() As Boolean
        Get
            Return Me.UseDefaultField
        End Get
        Set
            ' Changing UseDefault leaves every other member untouched; nothing here resets or
            ' ignores the other settings when it is True.
            If (Me.UseDefaultField.Equals(value) <> true) Then
                Me.UseDefaultField = value
                Me.RaisePropertyChanged("UseDefault")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Value-and-name pair used for every selection in these contracts, whether as a single member or
''' inside a collection. It carries an integer ID, a string ID, a name and a deleted flag, and it
''' keeps no link between the integer and string IDs.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="DataEnum", [Namespace]:="http://schemas.datacontract.org/2004/07/FormationDocumentUpload"),  _
 System.SerializableAttribute()>  _
Public Class DataEnum
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Only carried, never checked here; an entry with ValueDeleted True stays in any collection
    ''' that holds it.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ValueDeletedField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ValueIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ValueID_StrField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ValueNameField As String
    
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ValueDeleted() As Boolean
        Get
            Return Me.ValueDeletedField
        End Get
        Set
            If (Me.ValueDeletedField.Equals(value) <> true) Then
                Me.ValueDeletedField = value
                Me.RaisePropertyChanged("ValueDeleted")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ValueID() As Integer
        Get
            Return Me.ValueIDField
        End Get
        Set
            ' Value comparison on the Integer: reassigning 7 to a ValueID already at 7 raises
            ' nothing.
            If (Me.ValueIDField.Equals(value) <> true) Then
                Me.ValueIDField = value
                Me.RaisePropertyChanged("ValueID")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Kept separate from ValueID with no conversion between them, so setting ValueID to 7 leaves
    ''' ValueID_Str as it was, possibly Nothing.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ValueID_Str() As String
        Get
            Return Me.ValueID_StrField
        End Get
        Set
            If (Object.ReferenceEquals(Me.ValueID_StrField, value) <> true) Then
                Me.ValueID_StrField = value
                Me.RaisePropertyChanged("ValueID_Str")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ValueName() As String
        Get
            Return Me.ValueNameField
        End Get
        Set
            ' Compared by reference like the other strings, so an equal name held in a different
            ' string instance still raises ValueName.
            If (Object.ReferenceEquals(Me.ValueNameField, value) <> true) Then
                Me.ValueNameField = value
                Me.RaisePropertyChanged("ValueName")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Protected, so a derived class can raise notifications for members it adds.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' One entry in FileDetailsClass.DocuWare. It carries a form document ID, a storage name, a dialog
''' name and a type ID, a collection of IndexValues, and an optional list of clipped media switched
''' by ClipMedia. Nothing in the code ties ClipMedia to ClippedMedia, so ClippedMedia may be filled
''' while ClipMedia is False.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="DocuWareDetails", [Namespace]:="http://schemas.datacontract.org/2004/07/FormationDocumentUpload"),  _
 System.SerializableAttribute()>  _
Public Class DocuWareDetails
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ClipMediaField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ClippedMediaField As System.Collections.ObjectModel.ObservableCollection(Of DataEnum)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormDocumentIDField As Integer
    
    ''' <summary>
    ''' Stays Nothing, not an empty collection, when the message omits it, so code must check for
    ''' Nothing before iterating the entries.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private IndexDataField As System.Collections.ObjectModel.ObservableCollection(Of IndexValues)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private StorageDialogNameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private StorageNameField As String
    
    ''' <summary>
    ''' Plain Integer with no range check; any value, including negatives, is stored as given, and 0
    ''' also stands for an absent member.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private StorageTypeIDField As Integer
    
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ClipMedia() As Boolean
        Get
            Return Me.ClipMediaField
        End Get
        Set
            ' Going from False to True raises ClipMedia once; setting True again raises nothing.
            If (Me.ClipMediaField.Equals(value) <> true) Then
                Me.ClipMediaField = value
                Me.RaisePropertyChanged("ClipMedia")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ClippedMedia() As System.Collections.ObjectModel.ObservableCollection(Of DataEnum)
        Get
            Return Me.ClippedMediaField
        End Get
        Set
            ' Identity comparison: replacing the list with a new collection that holds the same
            ' entries still raises ClippedMedia.
            If (Object.ReferenceEquals(Me.ClippedMediaField, value) <> true) Then
                Me.ClippedMediaField = value
                Me.RaisePropertyChanged("ClippedMedia")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormDocumentID() As Integer
        Get
            Return Me.FormDocumentIDField
        End Get
        Set
            ' Value comparison, so only a different number raises FormDocumentID.
            If (Me.FormDocumentIDField.Equals(value) <> true) Then
                Me.FormDocumentIDField = value
                Me.RaisePropertyChanged("FormDocumentID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property IndexData() As System.Collections.ObjectModel.ObservableCollection(Of IndexValues)
        Get
            Return Me.IndexDataField
        End Get
        Set
            If (Object.ReferenceEquals(Me.IndexDataField, value) <> true) Then
                Me.IndexDataField = value
                Me.RaisePropertyChanged("IndexData")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property StorageDialogName() As String
        Get
            Return Me.StorageDialogNameField
        End Get
        Set
            ' Reference comparison, so the same text held in a new string instance still raises
            ' StorageDialogName.
            If (Object.ReferenceEquals(Me.StorageDialogNameField, value) <> true) Then
                Me.StorageDialogNameField = value
                Me.RaisePropertyChanged("StorageDialogName")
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
            ' Value comparison, so reassigning the stored number raises nothing.
            If (Me.StorageTypeIDField.Equals(value) <> true) Then
                Me.StorageTypeIDField = value
                Me.RaisePropertyChanged("StorageTypeID")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Declared here because the class derives directly from Object; bindings subscribe to follow
    ''' the setters above.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' RaiseEvent with no subscribers does nothing, so setters are cheap when nothing is bound,
        ' and handlers run before the setter returns.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class
