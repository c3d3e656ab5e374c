' Defines the data contracts exchanged with a forms service: result objects for fetching a form by
' identifier, for a filled form shared with several users and for email alerts, plus the payload
' objects they carry. Every class follows one pattern: private backing fields, public properties
' that the data contract serializer reads and writes, an ExtensionData slot for unrecognized
' incoming members, and a PropertyChanged event raised from each setter when the stored value
' changes. The result classes pair a Success flag and an Errors collection with a payload.
' GetFormFromGuidResult holds FormStructureObject items, FilledFomrsMultipleUserResult holds one
' FilledFomsMultipleUser, and EmailAlertReturnClass holds one EmailAlertClass. No call order is
' required, because instances are plain containers filled by the serializer or by callers.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization


''' <summary>
''' Flat result for a form lookup: the outcome (Success, Errors), the form identifier and its
''' structure list, and user and company details side by side. The serializer matches incoming XML
''' against the DataContract Name and Namespace, not the class name. The class can therefore be
''' renamed in code only if those two arguments keep their current text; otherwise incoming messages
''' no longer bind to this type.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="GetFormFromGuidResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class GetFormFromGuidResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' NonSerialized keeps formatters that honor the Serializable attribute from writing it; only
    ''' the data contract serializer fills it, through the ExtensionData property.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets Serializable-based formatters accept a stream that lacks this field
    ''' instead of failing. The field then keeps its default: 0 for the integers here, Nothing for
    ''' strings and collections, and False for Boolean.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIdField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EmailField As String
    
    ''' <summary>
    ''' Nothing when the response omits the member, so test for Nothing before looping; an absent
    ''' collection and an empty one are different states.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FirstNameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormIdField As Integer
    
    ''' <summary>
    ''' Replacing the whole collection raises PropertyChanged for FormsStructure; adding or removing
    ''' items raises only the collection's own CollectionChanged, not this object's event.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormsStructureField As System.Collections.ObjectModel.ObservableCollection(Of FormStructureObject)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private LastNameField As String
    
    ''' <summary>
    ''' Password and SaltValue are stored exactly as received or assigned; nothing in this class
    ''' transforms, compares or clears them.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private PasswordField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SaltValueField As String
    
    ''' <summary>
    ''' Defaults to False when the member is missing, so an absent Success reads the same as an
    ''' explicit failure.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SuccessField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TelephoneField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TitleField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UserIdField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UserNameField As String
    
    ''' <summary>
    ''' Browsable(false) hides it from property grids. On read, the data contract serializer puts
    ''' members it does not recognize here, and on write it emits them again. An instance passed
    ''' through unchanged therefore keeps fields this class does not declare. The setter stores
    ''' without a change check and raises no event.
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
    ''' DataMember sits on the property, not the field, so the serializer reads through Get and
    ''' writes through Set; deserializing therefore runs the change check and may raise
    ''' PropertyChanged. No member is IsRequired, so a missing element leaves the default, and with
    ''' no Order given members are written alphabetically.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CompanyId() As Integer
        Get
            Return Me.CompanyIdField
        End Get
        Set
            ' Integer comparison by value: with CompanyId at 5, assigning 5 changes nothing and
            ' raises nothing, while assigning 7 stores 7 and then raises PropertyChanged with
            ' "CompanyId". The store happens before the raise, so handlers read the new value.
            If (Me.CompanyIdField.Equals(value) <> true) Then
                Me.CompanyIdField = value
                Me.RaisePropertyChanged("CompanyId")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Email() As String
        Get
            Return Me.EmailField
        End Get
        Set
            ' Strings compare by reference, not content. If Email holds "a" and a separately built
            ' string with the same text is assigned, ReferenceEquals is false, so the field is
            ' replaced and the event still fires. Assigning Nothing while the field is Nothing
            ' compares equal and raises nothing.
            If (Object.ReferenceEquals(Me.EmailField, value) <> true) Then
                Me.EmailField = value
                Me.RaisePropertyChanged("Email")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Errors() As System.Collections.ObjectModel.ObservableCollection(Of Errors)
        Get
            Return Me.ErrorsField
        End Get
        Set
            ' Assigning the same collection instance again raises nothing, even if its items
            ' changed in between.
            If (Object.ReferenceEquals(Me.ErrorsField, value) <> true) Then
                Me.ErrorsField = value
                Me.RaisePropertyChanged("Errors")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FirstName() As String
        Get
            Return Me.FirstNameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FirstNameField, value) <> true) Then
                Me.FirstNameField = value
                Me.RaisePropertyChanged("FirstName")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormId() As Integer
        Get
            Return Me.FormIdField
        End Get
        Set
            ' FormId uses the same value check as CompanyId; 0 is both the default and a settable
            ' value, so an absent FormId cannot be told from an explicit 0.
            If (Me.FormIdField.Equals(value) <> true) Then
                Me.FormIdField = value
                Me.RaisePropertyChanged("FormId")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormsStructure() As System.Collections.ObjectModel.ObservableCollection(Of FormStructureObject)
        Get
            Return Me.FormsStructureField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FormsStructureField, value) <> true) Then
                Me.FormsStructureField = value
                Me.RaisePropertyChanged("FormsStructure")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property LastName() As String
        Get
            Return Me.LastNameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.LastNameField, value) <> true) Then
                Me.LastNameField = value
                Me.RaisePropertyChanged("LastName")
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
    Public Property SaltValue() As String
        Get
            Return Me.SaltValueField
        End Get
        Set
            If (Object.ReferenceEquals(Me.SaltValueField, value) <> true) Then
                Me.SaltValueField = value
                Me.RaisePropertyChanged("SaltValue")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Success() As Boolean
        Get
            Return Me.SuccessField
        End Get
        Set
            ' Boolean Equals check: setting False on a fresh instance, whose field already holds
            ' False, raises nothing; only a flip to True or back raises "Success".
            If (Me.SuccessField.Equals(value) <> true) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Telephone() As String
        Get
            Return Me.TelephoneField
        End Get
        Set
            If (Object.ReferenceEquals(Me.TelephoneField, value) <> true) Then
                Me.TelephoneField = value
                Me.RaisePropertyChanged("Telephone")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Title() As String
        Get
            Return Me.TitleField
        End Get
        Set
            If (Object.ReferenceEquals(Me.TitleField, value) <> true) Then
                Me.TitleField = value
                Me.RaisePropertyChanged("Title")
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
    ''' Raised synchronously on the thread that runs the setter, after the new value is stored.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' RaiseEvent does nothing when no handler is attached, so setters work on objects nobody
    ''' watches. The name passed must match the property's exact spelling, since listeners compare
    ''' on it; note "CompanyId" here against "CompanyID" in the filled-form and alert classes.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' One entry of GetFormFromGuidResult.FormsStructure: a name, a text payload in FormData and two
''' integer identifiers. It follows the same serialization and change-notification pattern as the
''' result class, under its own contract Name.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="FormStructureObject", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class FormStructureObject
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Carried as an opaque string; nothing here parses or checks its format, and it is Nothing
    ''' when omitted.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormDataField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormNameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormStructureIdField As Integer
    
    ''' <summary>
    ''' ParentId and FormStructureId default to 0 when absent, so 0 in either cannot be told apart
    ''' from a missing value.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ParentIdField As Integer
    
    ''' <summary>
    ''' Same round-trip slot as on the result class; an instance built in code starts with Nothing
    ''' here and writes no extra members.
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
    Public Property FormData() As String
        Get
            Return Me.FormDataField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FormDataField, value) <> true) Then
                Me.FormDataField = value
                Me.RaisePropertyChanged("FormData")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormName() As String
        Get
            Return Me.FormNameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FormNameField, value) <> true) Then
                Me.FormNameField = value
                Me.RaisePropertyChanged("FormName")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormStructureId() As Integer
        Get
            Return Me.FormStructureIdField
        End Get
        Set
            If (Me.FormStructureIdField.Equals(value) <> true) Then
                Me.FormStructureIdField = value
                Me.RaisePropertyChanged("FormStructureId")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ParentId() As Integer
        Get
            Return Me.ParentIdField
        End Get
        Set
            ' Value check: moving ParentId from 0 to 12 raises "ParentId", and reassigning 12
            ' afterwards raises nothing.
            If (Me.ParentIdField.Equals(value) <> true) Then
                Me.ParentIdField = value
                Me.RaisePropertyChanged("ParentId")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Each class declares its own event and raiser rather than sharing a base. A handler attached
    ''' to a FormStructureObject hears only that object's changes, not those of the result holding
    ''' it.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Payload for a filled form shared with several users: UserID is a collection of integer user
''' identifiers. It sits next to company, filled-form and form-structure identifiers, an Active flag
''' and a SecurityClass object. The serializer matches on the contract Name text, so editing that
''' string changes which incoming elements bind here.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="FilledFomsMultipleUser", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class FilledFomsMultipleUser
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Defaults to False when absent, the same as an explicit False.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FilledFormIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FrmStrucIDField As Integer
    
    ''' <summary>
    ''' The setter compares with ReferenceEquals, so assigning a freshly built SecurityClass raises
    ''' "Security" even if its contents match the old one.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SecurityField As SecurityClass
    
    ''' <summary>
    ''' Holds many identifiers despite the singular name; Nothing when omitted, with order and any
    ''' duplicates kept as sent.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UserIDField As System.Collections.ObjectModel.ObservableCollection(Of Integer)
    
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
            ' Spelled with a capital ID here, so the event carries "CompanyID", not the
            ' "CompanyId" used by GetFormFromGuidResult; a handler keyed on one name misses the
            ' other.
            If (Me.CompanyIDField.Equals(value) <> true) Then
                Me.CompanyIDField = value
                Me.RaisePropertyChanged("CompanyID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FilledFormID() As Integer
        Get
            Return Me.FilledFormIDField
        End Get
        Set
            If (Me.FilledFormIDField.Equals(value) <> true) Then
                Me.FilledFormIDField = value
                Me.RaisePropertyChanged("FilledFormID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FrmStrucID() As Integer
        Get
            Return Me.FrmStrucIDField
        End Get
        Set
            If (Me.FrmStrucIDField.Equals(value) <> true) Then
                Me.FrmStrucIDField = value
                Me.RaisePropertyChanged("FrmStrucID")
            End If
        End Set
    End Property
    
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
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UserID() As System.Collections.ObjectModel.ObservableCollection(Of Integer)
        Get
            Return Me.UserIDField
        End Get
        Set
            ' Replacing the list raises "UserID"; adding an identifier to the existing list raises
            ' only its CollectionChanged.
            If (Object.ReferenceEquals(Me.UserIDField, value) <> true) Then
                Me.UserIDField = value
                Me.RaisePropertyChanged("UserID")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Result for the multi-user filled-form call: Success and Errors plus one FilledFomsMultipleUser
''' in FormReturn. Its contract Name is spelled differently from the nested type's. Each string
''' binds separately and must keep its current spelling for incoming messages to map.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="FilledFomrsMultipleUserResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class FilledFomrsMultipleUserResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
    ''' <summary>
    ''' Nothing when the response has no FormReturn element; check before reading its members.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormReturnField As FilledFomsMultipleUser
    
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
    ''' Errors and Success are independent members, so nothing here keeps them consistent with each
    ''' other.
    ''' </summary>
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
    Public Property FormReturn() As FilledFomsMultipleUser
        Get
            Return Me.FormReturnField
        End Get
        Set
            ' Fires only when the whole FilledFomsMultipleUser is swapped. Edits to the nested
            ' object raise that object's own PropertyChanged, with it as sender, so watchers of
            ' this result must also subscribe to the nested object.
            If (Object.ReferenceEquals(Me.FormReturnField, value) <> true) Then
                Me.FormReturnField = value
                Me.RaisePropertyChanged("FormReturn")
            End If
        End Set
    End Property
    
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
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Alert settings: a list of email address strings in Emails, the company and form-structure
''' identifiers, an Active flag and a SecurityClass object. The same type is returned inside
''' EmailAlertReturnClass.EmailReturn.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="EmailAlertClass", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class EmailAlertClass
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIDField As Integer
    
    ''' <summary>
    ''' Address strings are kept as given, with no format check, no trimming and duplicates
    ''' preserved; Nothing when the member is absent.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EmailsField As System.Collections.ObjectModel.ObservableCollection(Of String)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FrmStrucIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SecurityField As SecurityClass
    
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
    Public Property Emails() As System.Collections.ObjectModel.ObservableCollection(Of String)
        Get
            Return Me.EmailsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.EmailsField, value) <> true) Then
                Me.EmailsField = value
                Me.RaisePropertyChanged("Emails")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FrmStrucID() As Integer
        Get
            Return Me.FrmStrucIDField
        End Get
        Set
            ' Matched by value, so reassigning the same identifier raises nothing; defaults to 0
            ' when absent.
            If (Me.FrmStrucIDField.Equals(value) <> true) Then
                Me.FrmStrucIDField = value
                Me.RaisePropertyChanged("FrmStrucID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Security() As SecurityClass
        Get
            Return Me.SecurityField
        End Get
        Set
            ' Same reference check as FilledFomsMultipleUser.Security: clearing a set value to
            ' Nothing raises the event, and clearing it again does not.
            If (Object.ReferenceEquals(Me.SecurityField, value) <> true) Then
                Me.SecurityField = value
                Me.RaisePropertyChanged("Security")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Result for an email-alert call: Success and Errors plus one EmailAlertClass in EmailReturn,
''' following the same pattern as FilledFomrsMultipleUserResult.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="EmailAlertReturnClass", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class EmailAlertReturnClass
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Nothing when the response omits EmailReturn; check before reading Emails through it.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EmailReturnField As EmailAlertClass
    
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
    Public Property EmailReturn() As EmailAlertClass
        Get
            Return Me.EmailReturnField
        End Get
        Set
            ' Swapping the EmailAlertClass raises "EmailReturn". Adding an address to
            ' EmailReturn.Emails raises neither this event nor the alert's PropertyChanged, only
            ' the collection's CollectionChanged.
            If (Object.ReferenceEquals(Me.EmailReturnField, value) <> true) Then
                Me.EmailReturnField = value
                Me.RaisePropertyChanged("EmailReturn")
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
            ' Starting from the default False, setting True and then False raises "Success" twice;
            ' setting False first raises nothing.
            If (Me.SuccessField.Equals(value) <> true) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Protected, so a derived class can raise the event for properties it adds; the name is passed
    ''' through unchecked.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class
