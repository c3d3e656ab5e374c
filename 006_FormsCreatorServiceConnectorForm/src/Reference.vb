' Defines the data contracts that this client and a service exchange: login-style strings in
' SecurityClass, an output configuration in DesignOutput with its AssignedOutput and
' EmailRecipient lists, and a result in FormStructureReturnClass with its Errors list. Each class
' stores one private field per member and exposes it through a DataMember property. A setter
' stores a value and raises PropertyChanged only when the new value differs from the stored one,
' so bound views follow edits. Members that arrive in a message but have no property here are kept
' in ExtensionData, so they are written back out when the same object is sent again.
Option Strict On
Option Explicit On



''' <summary>
''' Holds UserName, Password, Encryption and Transaction as plain strings, and the class neither
''' checks nor transforms them, so whatever a caller assigns is exactly what gets serialized. The
''' contract Name and Namespace must match the service's, or the serializer will not map the
''' incoming XML onto this type. DebuggerStepThrough makes the debugger step over these accessors,
''' and Serializable also lets field-based formatters handle the class.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="SecurityClass", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class SecurityClass
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Kept out of field-based Serializable formatting; the data contract serializer reads and
    ''' fills it through IExtensibleDataObject.ExtensionData instead.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets a field-based formatter accept a stream that lacks this field and leave
    ''' it Nothing. On the data contract path every member is optional anyway, because no DataMember
    ''' sets IsRequired.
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
    ''' Holds whatever the serializer read but could not match to a property here. Keeping it on the
    ''' object and writing it back is what preserves unknown members across a receive, edit and send
    ''' cycle. The setter raises no PropertyChanged, and Browsable(false) hides it from property
    ''' grids and designers.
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
    ''' With no Name or Order given, the wire element is named after the property and members go out
    ''' in alphabetical order, which is the order the fields are declared in. Renaming a property
    ''' therefore changes both the element name and its position.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Encryption() As String
        Get
            Return Me.EncryptionField
        End Get
        Set
            ' Strings are compared by reference, not by text. Assigning a different String
            ' instance with the same characters still raises PropertyChanged, while assigning
            ' Nothing over Nothing raises nothing.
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
            ' Same check as Encryption: the event fires only when the instance changes, and the
            ' value is stored as given.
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
            ' The field is updated before the notification is raised, so a handler that reads
            ' Transaction sees the new value.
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
            ' If a caller assigns the identical String object that is already stored, the field
            ' and listeners are left alone.
            If (Object.ReferenceEquals(Me.UserNameField, value) <> true) Then
                Me.UserNameField = value
                Me.RaisePropertyChanged("UserName")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Visual Basic backs this event with the hidden PropertyChangedEvent delegate field, which
    ''' RaisePropertyChanged reads directly.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Every setter calls this only after storing the new field value. It is Protected, so a
    ''' derived class can raise notifications for its own members.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' Copying the delegate to a local before testing it means a handler removed on another
        ' thread between the test and the call cannot turn the call into a null invocation.
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        ' With no subscribers the delegate is Nothing, and a setter then just stores the value.
        ' When there are subscribers, they run synchronously on the setter's thread.
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Describes one output setup: the Active, DeleteImages and SendToUser flags, document identifiers
''' and names, and two child lists. Both lists are Nothing until a caller assigns them or a received
''' message supplies them, so code reading them must allow for Nothing.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="DesignOutput", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class DesignOutput
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean
    
    ''' <summary>
    ''' Because this is an ObservableCollection, a bound list sees added and removed items through
    ''' the collection's own CollectionChanged event. The owner's PropertyChanged fires only when
    ''' the whole collection is replaced.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private AssignedOutputsField As System.Collections.ObjectModel.ObservableCollection(Of AssignedOutput)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DeleteImagesField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DescriptionField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DocumentNameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DocumentOutputField As String
    
    ''' <summary>
    ''' Left at 0 when a received message omits the element, so 0 cannot be told apart from a
    ''' missing value.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormDocIdField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormStructIdField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private RecipientsField As System.Collections.ObjectModel.ObservableCollection(Of EmailRecipient)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SendToUserField As Boolean
    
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
            ' Value types are compared with Equals, so setting Active to its current value raises
            ' nothing. For example, Active = False followed by Active = False produces no event,
            ' while a later True stores the value and raises "Active".
            If (Me.ActiveField.Equals(value) <> true) Then
                Me.ActiveField = value
                Me.RaisePropertyChanged("Active")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property AssignedOutputs() As System.Collections.ObjectModel.ObservableCollection(Of AssignedOutput)
        Get
            Return Me.AssignedOutputsField
        End Get
        Set
            ' Only swapping in a different collection object counts as a change. Adding to or
            ' removing from the existing collection never passes through this setter.
            If (Object.ReferenceEquals(Me.AssignedOutputsField, value) <> true) Then
                Me.AssignedOutputsField = value
                Me.RaisePropertyChanged("AssignedOutputs")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DeleteImages() As Boolean
        Get
            Return Me.DeleteImagesField
        End Get
        Set
            If (Me.DeleteImagesField.Equals(value) <> true) Then
                Me.DeleteImagesField = value
                Me.RaisePropertyChanged("DeleteImages")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Description() As String
        Get
            Return Me.DescriptionField
        End Get
        Set
            ' Reference comparison, as in SecurityClass: equal text held in a new String instance
            ' still counts as a change.
            If (Object.ReferenceEquals(Me.DescriptionField, value) <> true) Then
                Me.DescriptionField = value
                Me.RaisePropertyChanged("Description")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DocumentName() As String
        Get
            Return Me.DocumentNameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.DocumentNameField, value) <> true) Then
                Me.DocumentNameField = value
                Me.RaisePropertyChanged("DocumentName")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DocumentOutput() As String
        Get
            Return Me.DocumentOutputField
        End Get
        Set
            If (Object.ReferenceEquals(Me.DocumentOutputField, value) <> true) Then
                Me.DocumentOutputField = value
                Me.RaisePropertyChanged("DocumentOutput")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormDocId() As Integer
        Get
            Return Me.FormDocIdField
        End Get
        Set
            ' For example, if FormDocId is 5, assigning 5 does nothing. Assigning 6 stores 6 first
            ' and then raises "FormDocId".
            If (Me.FormDocIdField.Equals(value) <> true) Then
                Me.FormDocIdField = value
                Me.RaisePropertyChanged("FormDocId")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormStructId() As Integer
        Get
            Return Me.FormStructIdField
        End Get
        Set
            ' FormStructId is a separate integer from FormDocId, and nothing here keeps the two
            ' consistent with each other.
            If (Me.FormStructIdField.Equals(value) <> true) Then
                Me.FormStructIdField = value
                Me.RaisePropertyChanged("FormStructId")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Recipients() As System.Collections.ObjectModel.ObservableCollection(Of EmailRecipient)
        Get
            Return Me.RecipientsField
        End Get
        Set
            ' Replacing Recipients with Nothing counts as a change whenever a list was set, and
            ' listeners receive "Recipients".
            If (Object.ReferenceEquals(Me.RecipientsField, value) <> true) Then
                Me.RecipientsField = value
                Me.RaisePropertyChanged("Recipients")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SendToUser() As Boolean
        Get
            Return Me.SendToUserField
        End Get
        Set
            ' Same value comparison as Active; a repeated True or False raises no event.
            If (Me.SendToUserField.Equals(value) <> true) Then
                Me.SendToUserField = value
                Me.RaisePropertyChanged("SendToUser")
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

''' <summary>
''' Pairs a FormDocId and DocumentName with a FileType value, and DesignOutput holds a list of these
''' in AssignedOutputs. The member set and change rules are the same as in the other contracts.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="AssignedOutput", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class AssignedOutput
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DocumentNameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormDocIdField As Integer
    
    ''' <summary>
    ''' Defaults to 0, which is PleaseSelect, both for a newly created object and when a received
    ''' message leaves this member out.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TypeField As AssignedOutput.FileType
    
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
    Public Property DocumentName() As String
        Get
            Return Me.DocumentNameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.DocumentNameField, value) <> true) Then
                Me.DocumentNameField = value
                Me.RaisePropertyChanged("DocumentName")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormDocId() As Integer
        Get
            Return Me.FormDocIdField
        End Get
        Set
            If (Me.FormDocIdField.Equals(value) <> true) Then
                Me.FormDocIdField = value
                Me.RaisePropertyChanged("FormDocId")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' A property named Type is legal here as a member name; callers reach it as instance.Type,
    ''' which does not clash with System.Type.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Type() As AssignedOutput.FileType
        Get
            Return Me.TypeField
        End Get
        Set
            ' The enum value is compared by its underlying number. Setting PDF over PDF raises
            ' nothing, while Docx over PDF stores 2 and raises "Type".
            If (Me.TypeField.Equals(value) <> true) Then
                Me.TypeField = value
                Me.RaisePropertyChanged("Type")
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
    
    ''' <summary>
    ''' The contract name includes the outer class, which keeps it distinct from any other FileType
    ''' contract in the same namespace. Because the members carry EnumMember, they are written as
    ''' their names, such as PDF, rather than as numbers. Renaming a member therefore changes the
    ''' wire text, and a number cast to FileType that matches no member cannot be serialized.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AssignedOutput.FileType", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew")>  _
    Public Enum FileType
        
        ''' <summary>
        ''' Being 0, this is the value any unset FileType field holds.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        PleaseSelect = 0
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        PDF = 1
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Docx = 2
    End Enum
End Class

''' <summary>
''' One email address entry, tied by integer ids to a company, a form and a template. Active here is
''' an Integer, not a Boolean as in DesignOutput, so code moving that flag between the two types has
''' to convert it explicitly under Option Strict.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="EmailRecipient", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class EmailRecipient
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' The Integer type means any number can arrive here, not only two states; the class puts no
    ''' limit on the range.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EmailAddressField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EmailIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TemplateIDField As Integer
    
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
    Public Property Active() As Integer
        Get
            Return Me.ActiveField
        End Get
        Set
            If (Me.ActiveField.Equals(value) <> true) Then
                Me.ActiveField = value
                Me.RaisePropertyChanged("Active")
            End If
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
    Public Property EmailAddress() As String
        Get
            Return Me.EmailAddressField
        End Get
        Set
            ' EmailAddress is stored exactly as assigned, with no format check.
            If (Object.ReferenceEquals(Me.EmailAddressField, value) <> true) Then
                Me.EmailAddressField = value
                Me.RaisePropertyChanged("EmailAddress")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property EmailID() As Integer
        Get
            Return Me.EmailIDField
        End Get
        Set
            ' Like the other integer ids, EmailID reads 0 when the element is absent from the
            ' message.
            If (Me.EmailIDField.Equals(value) <> true) Then
                Me.EmailIDField = value
                Me.RaisePropertyChanged("EmailID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormID() As Integer
        Get
            Return Me.FormIDField
        End Get
        Set
            ' FormID is independent of DesignOutput.FormDocId, and no code here links the two.
            If (Me.FormIDField.Equals(value) <> true) Then
                Me.FormIDField = value
                Me.RaisePropertyChanged("FormID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property TemplateID() As Integer
        Get
            Return Me.TemplateIDField
        End Get
        Set
            If (Me.TemplateIDField.Equals(value) <> true) Then
                Me.TemplateIDField = value
                Me.RaisePropertyChanged("TemplateID")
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

''' <summary>
''' Wraps a service result: a Success flag, a list of Errors and one Forms value. The class enforces
''' no link between them, so Success can be True while Errors has entries, and Forms can be Nothing.
''' A caller should check each of them on its own.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="FormStructureReturnClass", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class FormStructureReturnClass
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Each entry is an Errors object, and the list is Nothing if the message carried no element
    ''' for it.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
    ''' <summary>
    ''' Holds a single FormStructureClass instance, not a collection, despite the plural member
    ''' name.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormsField As FormStructureClass
    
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
    Public Property Errors() As System.Collections.ObjectModel.ObservableCollection(Of Errors)
        Get
            Return Me.ErrorsField
        End Get
        Set
            ' Reference comparison, as elsewhere: replacing the list raises "Errors", but adding
            ' entries to the existing list does not.
            If (Object.ReferenceEquals(Me.ErrorsField, value) <> true) Then
                Me.ErrorsField = value
                Me.RaisePropertyChanged("Errors")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Forms() As FormStructureClass
        Get
            Return Me.FormsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FormsField, value) <> true) Then
                Me.FormsField = value
                Me.RaisePropertyChanged("Forms")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Defaults to False when the element is missing, so a message that omits Success reads as a
    ''' failure.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Success() As Boolean
        Get
            Return Me.SuccessField
        End Get
        Set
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

''' <summary>
''' A single error entry made of a numeric ErrorCode, an ErrorText and a Section string. Despite the
''' plural name, each instance holds one error; the list of them is FormStructureReturnClass.Errors.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="Errors", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class Errors
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Reads 0 when the element is absent, so a zero code cannot be told apart from a missing one.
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
            ' Section is stored as received, with no check against any known set of values.
            If (Object.ReferenceEquals(Me.SectionField, value) <> true) Then
                Me.SectionField = value
                Me.RaisePropertyChanged("Section")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Works like the other RaisePropertyChanged methods in these contracts: the copied delegate is
    ''' tested for Nothing and then invoked with this instance and the property name.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
