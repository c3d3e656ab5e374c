' Defines the data contracts the forms service exchanges for assigning forms and for linking email
' statuses to forms and templates. The DataContractSerializer reads and writes each class under
' the FormsCreatorServiceNew contract namespace. AssignFlatFormList and StatusFormEmails carry
' CompanyID, UserID and a SecurityClass next to their payload. The two Result classes wrap one of
' them with a Success flag and an Errors collection. Data nests downward:
' StatusFormEmailsResult.SFE holds a StatusFormEmails, whose Statuses hold EmailStatuses, whose
' FormsList holds EmailFormsAndTemplates. Every class raises PropertyChanged only when a setter
' receives a different value, and keeps unrecognised incoming members in ExtensionData so they
' survive a round trip.
Option Strict On
Option Explicit On


<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="AssignFlatFormList", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Partial Public Class AssignFlatFormList
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' NonSerialized keeps this field out of the binary formatter stream that SerializableAttribute
    ''' allows, so after such a round trip it comes back as Nothing; only the data contract path
    ''' carries extension data.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets the binary formatter accept a stream that lacks this field, leaving it
    ''' False. The same default applies when the Active element is missing from a data contract
    ''' message, because DataMember is not marked required.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean
    
    ''' <summary>
    ''' An absent CompanyID element leaves 0, so a zero cannot be told apart from a value that was
    ''' never sent.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIDField As Integer
    
    ''' <summary>
    ''' Nothing until assigned or received. Nothing in this class ties its count or order to
    ''' FormNameField, so any pairing of IDs with names has to be kept by the code that fills them.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormIDField As System.Collections.ObjectModel.ObservableCollection(Of Integer)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormNameField As System.Collections.ObjectModel.ObservableCollection(Of String)
    
    ''' <summary>
    ''' The setter stores whatever reference it is given, and Nothing is accepted without complaint.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SecurityField As FormsCreatorServiceConnector.FormsCreatorSvc.SecurityClass
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UserIDField As Integer
    
    ''' <summary>
    ''' The serializer fills this with any received elements that match no DataMember and writes
    ''' them out again on the next send, so reusing the same instance keeps members this contract
    ''' does not know. Browsable(false) hides it from property grids, and unlike the other setters
    ''' it raises no change notification.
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
    ''' DataMember has no Name here, so the wire element is named after the property; renaming the
    ''' property breaks matching with the service. With no Order given, the serializer emits members
    ''' alphabetically, which the declarations follow.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Active() As Boolean
        Get
            Return Me.ActiveField
        End Get
        Set
            ' Boolean Equals compares by value, so assigning the current value does nothing.
            ' Setting Active to True twice from False raises exactly one notification.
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
            ' Setting CompanyID from 5 to 5 raises nothing; from 5 to 7 it stores 7 and raises
            ' "CompanyID".
            If (Me.CompanyIDField.Equals(value) <> true) Then
                Me.CompanyIDField = value
                Me.RaisePropertyChanged("CompanyID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormID() As System.Collections.ObjectModel.ObservableCollection(Of Integer)
        Get
            Return Me.FormIDField
        End Get
        Set
            ' ReferenceEquals checks identity, not contents. Assigning a new collection with
            ' identical items still raises "FormID", while Add or Remove on the existing
            ' collection raises nothing here and shows only through the collection's own
            ' CollectionChanged event.
            If (Object.ReferenceEquals(Me.FormIDField, value) <> true) Then
                Me.FormIDField = value
                Me.RaisePropertyChanged("FormID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormName() As System.Collections.ObjectModel.ObservableCollection(Of String)
        Get
            Return Me.FormNameField
        End Get
        Set
            ' The same identity rule as FormID applies. Replacing one collection never validates
            ' the other, so the two can end up with different lengths.
            If (Object.ReferenceEquals(Me.FormNameField, value) <> true) Then
                Me.FormNameField = value
                Me.RaisePropertyChanged("FormName")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Security() As FormsCreatorServiceConnector.FormsCreatorSvc.SecurityClass
        Get
            Return Me.SecurityField
        End Get
        Set
            ' Assigning Nothing when the field is already Nothing counts as equal and raises
            ' nothing.
            If (Object.ReferenceEquals(Me.SecurityField, value) <> true) Then
                Me.SecurityField = value
                Me.RaisePropertyChanged("Security")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UserID() As Integer
        Get
            Return Me.UserIDField
        End Get
        Set
            ' The string passed must match the property name exactly, or bound listeners will not
            ' refresh this value.
            If (Me.UserIDField.Equals(value) <> true) Then
                Me.UserIDField = value
                Me.RaisePropertyChanged("UserID")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' VB stores this event's handlers in the hidden PropertyChangedEvent field, which
    ''' RaisePropertyChanged reads directly instead of using RaiseEvent.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Protected, so a derived class can raise notifications for members it adds; every setter here
    ''' funnels through it after storing the new value, so handlers already see the updated field.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' The delegate is copied to a local first, so a handler removed on another thread between
        ' the check and the call cannot leave Nothing to invoke.
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        ' With no subscribers the field is Nothing and the notification is skipped.
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="AssignFormsFlatResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Partial Public Class AssignFormsFlatResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' As in AssignFlatFormList, binary serialization drops this field, and only the data contract
    ''' path round-trips it.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Nothing when the reply carries no Errors element. Readers should test for Nothing before
    ''' enumerating, not only for an empty collection.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.Errors)
    
    ''' <summary>
    ''' The payload of this result is the same AssignFlatFormList type, so its CompanyID, UserID,
    ''' Security and form collections arrive with all the defaults described there.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormsReturnField As FormsCreatorServiceConnector.FormsCreatorSvc.AssignFlatFormList
    
    ''' <summary>
    ''' Defaults to False when absent. Nothing here keeps Success consistent with Errors, so a reply
    ''' can hold both True and error entries.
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
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Errors() As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.Errors)
        Get
            Return Me.ErrorsField
        End Get
        Set
            ' Replacing the list raises "Errors"; adding to the existing list does not.
            If (Object.ReferenceEquals(Me.ErrorsField, value) <> true) Then
                Me.ErrorsField = value
                Me.RaisePropertyChanged("Errors")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' May be Nothing, for example when Success is False, so check it before reading FormID or
    ''' FormName through it.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormsReturn() As FormsCreatorServiceConnector.FormsCreatorSvc.AssignFlatFormList
        Get
            Return Me.FormsReturnField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FormsReturnField, value) <> true) Then
                Me.FormsReturnField = value
                Me.RaisePropertyChanged("FormsReturn")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Success() As Boolean
        Get
            Return Me.SuccessField
        End Get
        Set
            ' False to False raises nothing; False to True raises "Success" once.
            If (Me.SuccessField.Equals(value) <> true) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' The same local copy guards against a handler being removed mid-call, as in the class
        ' above.
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="StatusFormEmails", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Partial Public Class StatusFormEmails
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' The binary formatter skips this field, so extension data survives only data contract
    ''' serialization.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Defaults to 0 when the element is missing.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIDField As Integer
    
    ''' <summary>
    ''' The same SecurityClass type that AssignFlatFormList carries, held by reference.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SecurityField As FormsCreatorServiceConnector.FormsCreatorSvc.SecurityClass
    
    ''' <summary>
    ''' Each entry groups one StatusID with its FormsList; nothing prevents two entries with the
    ''' same StatusID.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private StatusesField As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.EmailStatuses)
    
    ''' <summary>
    ''' Defaults to 0 when the element is missing, like CompanyIDField.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UserIDField As Integer
    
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
    Public Property Security() As FormsCreatorServiceConnector.FormsCreatorSvc.SecurityClass
        Get
            Return Me.SecurityField
        End Get
        Set
            ' Identity check, so re-assigning the same SecurityClass instance raises nothing even
            ' if its contents changed.
            If (Object.ReferenceEquals(Me.SecurityField, value) <> true) Then
                Me.SecurityField = value
                Me.RaisePropertyChanged("Security")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Statuses() As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.EmailStatuses)
        Get
            Return Me.StatusesField
        End Get
        Set
            ' Replacing Statuses notifies; changes to an EmailStatuses inside it notify only on
            ' that entry's own PropertyChanged.
            If (Object.ReferenceEquals(Me.StatusesField, value) <> true) Then
                Me.StatusesField = value
                Me.RaisePropertyChanged("Statuses")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UserID() As Integer
        Get
            Return Me.UserIDField
        End Get
        Set
            ' Value comparison on Integer, as for CompanyID.
            If (Me.UserIDField.Equals(value) <> true) Then
                Me.UserIDField = value
                Me.RaisePropertyChanged("UserID")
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
 System.Runtime.Serialization.DataContractAttribute(Name:="EmailStatuses", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Partial Public Class EmailStatuses
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Nothing until set or received; each element pairs a FormID with a TemplateID.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormsListField As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.EmailFormsAndTemplates)
    
    ''' <summary>
    ''' 0 when absent, and no range is checked here.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private StatusIDField As Integer
    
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
    Public Property FormsList() As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.EmailFormsAndTemplates)
        Get
            Return Me.FormsListField
        End Get
        Set
            ' A new collection instance raises "FormsList" even when its items match the old ones.
            If (Object.ReferenceEquals(Me.FormsListField, value) <> true) Then
                Me.FormsListField = value
                Me.RaisePropertyChanged("FormsList")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property StatusID() As Integer
        Get
            Return Me.StatusIDField
        End Get
        Set
            ' Setting StatusID from 2 to 3 raises "StatusID"; setting 3 again raises nothing.
            If (Me.StatusIDField.Equals(value) <> true) Then
                Me.StatusIDField = value
                Me.RaisePropertyChanged("StatusID")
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
 System.Runtime.Serialization.DataContractAttribute(Name:="EmailFormsAndTemplates", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Partial Public Class EmailFormsAndTemplates
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Active is an Integer here, unlike the Boolean Active of AssignFlatFormList. Under Option
    ''' Strict On, moving values between the two needs an explicit conversion.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Integer
    
    ''' <summary>
    ''' A single form ID, whereas AssignFlatFormList.FormID is a collection.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormIDField As Integer
    
    ''' <summary>
    ''' 0 when absent. Nothing in the class checks uniqueness across a FormsList.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private IDField As Integer
    
    ''' <summary>
    ''' 0 when the element is missing, indistinguishable from an explicit 0.
    ''' </summary>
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
            ' Any integer is stored as given; only a change from the current value raises
            ' "Active".
            If (Me.ActiveField.Equals(value) <> true) Then
                Me.ActiveField = value
                Me.RaisePropertyChanged("Active")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormID() As Integer
        Get
            Return Me.FormIDField
        End Get
        Set
            ' Value comparison, so re-setting the same FormID is silent.
            If (Me.FormIDField.Equals(value) <> true) Then
                Me.FormIDField = value
                Me.RaisePropertyChanged("FormID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ID() As Integer
        Get
            Return Me.IDField
        End Get
        Set
            ' A different ID replaces the stored one and raises "ID"; the same ID is ignored.
            If (Me.IDField.Equals(value) <> true) Then
                Me.IDField = value
                Me.RaisePropertyChanged("ID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property TemplateID() As Integer
        Get
            Return Me.TemplateIDField
        End Get
        Set
            ' A TemplateID equal to the stored one raises nothing.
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

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="StatusFormEmailsResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Partial Public Class StatusFormEmailsResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Nothing when no Errors element arrives, so test for Nothing before looping.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.Errors)
    
    ''' <summary>
    ''' The wire element is named SFE after the property. It holds the whole StatusFormEmails tree
    ''' down to each EmailFormsAndTemplates, and may be Nothing.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SFEField As FormsCreatorServiceConnector.FormsCreatorSvc.StatusFormEmails
    
    ''' <summary>
    ''' False when the element is missing. Like AssignFormsFlatResult, nothing enforces agreement
    ''' with Errors.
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
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Errors() As System.Collections.ObjectModel.ObservableCollection(Of FormsCreatorServiceConnector.FormsCreatorSvc.Errors)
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
    Public Property SFE() As FormsCreatorServiceConnector.FormsCreatorSvc.StatusFormEmails
        Get
            Return Me.SFEField
        End Get
        Set
            ' Assigning the same StatusFormEmails instance again raises nothing, whatever changed
            ' inside it.
            If (Object.ReferenceEquals(Me.SFEField, value) <> true) Then
                Me.SFEField = value
                Me.RaisePropertyChanged("SFE")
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
                ' Notification fires only on an actual change of the flag.
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' Copies the handler list locally before invoking, as every class in this set does.
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
