' Defines six serializable message shapes, arranged as three request/result pairs, that the data
' contract serializer reads and writes under the contract names given in each
' DataContractAttribute. AssignFormList carries one company, one user and many form IDs.
' AssignUserFormList carries one form and many user IDs, and AssignDepartmentFormList carries one
' form and many department IDs. Each matching Result class pairs an Errors collection and a
' Success flag with a FormsReturn of its request type. In every class, each property setter
' compares the incoming value with the stored one first and raises PropertyChanged only on a real
' change, through a shared RaisePropertyChanged pattern.
Option Strict On
Option Explicit On



''' <summary>
''' Request shape for one company and one user with a list of form IDs. Properties rather than
''' fields carry DataMemberAttribute, so the serializer goes through the setters and raises
''' PropertyChanged while reading a message. SerializableAttribute lets the same type also pass
''' through the classic formatters, which work on the private fields instead.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="AssignFormList", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class AssignFormList
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Holds elements from an incoming message that match no property here, so they are written
    ''' back out if the object is sent again. NonSerialized keeps this field out of the classic
    ''' formatter path, where that data would have no meaning.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets a classic formatter stream that lacks this field still deserialize,
    ''' leaving the value at 0.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIDField As Integer
    
    ''' <summary>
    ''' Stays Nothing until a collection is assigned or a message supplies one, so check it before
    ''' calling Add.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormIDField As System.Collections.ObjectModel.ObservableCollection(Of Integer)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SecurityField As SecurityClass
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UserIDField As Integer
    
    ''' <summary>
    ''' Browsable(false) hides this from designer property grids. Unlike the other setters, this one
    ''' raises no change event and stores whatever it is given.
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
    ''' With no Name argument, the serialized element is named exactly "CompanyID". Element names
    ''' are case-sensitive, so renaming the property breaks matching with the service's messages.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CompanyID() As Integer
        Get
            Return Me.CompanyIDField
        End Get
        Set
            ' Value comparison, for example: stored 5, set 5, so Equals is true and nothing
            ' happens; set 7, so the field becomes 7 and one "CompanyID" notification fires.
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
            ' Identity comparison only: adding an item to the existing collection, or assigning
            ' that same instance again, raises no "FormID" notification. Listeners who need item
            ' changes must subscribe to the collection's own CollectionChanged event.
            If (Object.ReferenceEquals(Me.FormIDField, value) <> true) Then
                Me.FormIDField = value
                Me.RaisePropertyChanged("FormID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Security() As SecurityClass
        Get
            Return Me.SecurityField
        End Get
        Set
            ' Assigning a different SecurityClass instance raises "Security" even when its
            ' contents equal the old one; assigning Nothing over Nothing raises nothing.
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
            If (Me.UserIDField.Equals(value) <> true) Then
                Me.UserIDField = value
                Me.RaisePropertyChanged("UserID")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Visual Basic creates a hidden PropertyChangedEvent field for this event, and
    ''' RaisePropertyChanged reads that field directly.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' Copying the delegate to a local first means a handler removed on another thread between
        ' the Nothing check and the call cannot turn the invocation into a null call.
        Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChangedHandler) Is Nothing) Then
            propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Response shape for the AssignFormList request. It pairs an Errors collection and a Success flag
''' with FormsReturn, which reuses the request type, so a reply can hold a full
''' company/user/form-list value.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="AssignFormListResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class AssignFormListResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Holds items of type Errors; it is Nothing when the message has no such element, so guard
    ''' before enumerating it.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
    ''' <summary>
    ''' Typed as AssignFormList, so any changes made to that class's members also change what this
    ''' result can carry.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormsReturnField As AssignFormList
    
    ''' <summary>
    ''' Defaults to False when absent from the message, so a reply missing this element reads the
    ''' same as an explicit False.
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
    Public Property Errors() As System.Collections.ObjectModel.ObservableCollection(Of Errors)
        Get
            Return Me.ErrorsField
        End Get
        Set
            ' A new collection instance raises "Errors"; items added to the current instance do
            ' not.
            If (Object.ReferenceEquals(Me.ErrorsField, value) <> true) Then
                Me.ErrorsField = value
                Me.RaisePropertyChanged("Errors")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormsReturn() As AssignFormList
        Get
            Return Me.FormsReturnField
        End Get
        Set
            ' Replacing the nested AssignFormList raises "FormsReturn", but changes to that
            ' object's own properties raise events only on the nested object, not here.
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
            ' For example, False to True assigns and raises "Success"; True to True does nothing.
            If (Me.SuccessField.Equals(value) <> true) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Protected, so a subclass can raise notifications for its own added properties with the same
    ''' race-free pattern.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChangedHandler) Is Nothing) Then
            propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Mirror of AssignFormList: here FormID is a single Integer and UserID is a collection. The
''' element names are the same but the types differ, so values of the two classes cannot be swapped
''' or copied member for member.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="AssignUserFormList", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class AssignUserFormList
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIDField As Integer
    
    ''' <summary>
    ''' A single form ID, the scalar counterpart of AssignFormList's FormID list.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SecurityField As SecurityClass
    
    ''' <summary>
    ''' Nothing until assigned or deserialized, and changing its items in place raises no
    ''' notification on this object.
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
    Public Property CompanyID() As Integer
        Get
            Return Me.CompanyIDField
        End Get
        Set
            ' Integer comparison, so setting the current company again causes no "CompanyID"
            ' notification.
            If (Me.CompanyIDField.Equals(value) <> true) Then
                Me.CompanyIDField = value
                Me.RaisePropertyChanged("CompanyID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormID() As Integer
        Get
            Return Me.FormIDField
        End Get
        Set
            ' Example: stored 0 (the default), set 12, so the field becomes 12 and "FormID" is
            ' raised; a second set to 12 is ignored.
            If (Me.FormIDField.Equals(value) <> true) Then
                Me.FormIDField = value
                Me.RaisePropertyChanged("FormID")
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
            ' Reference check: a freshly built collection holding the same user IDs still counts
            ' as a change and raises "UserID".
            If (Object.ReferenceEquals(Me.UserIDField, value) <> true) Then
                Me.UserIDField = value
                Me.RaisePropertyChanged("UserID")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChangedHandler) Is Nothing) Then
            propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Response shape for AssignUserFormList, built the same way as AssignFormListResult but with
''' FormsReturn typed to the user-list request.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="AssignUserFormListResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class AssignUserFormListResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
    ''' <summary>
    ''' Carries an AssignUserFormList, so its UserID is a collection and its FormID a single value.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormsReturnField As AssignUserFormList
    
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
            ' Only replacing the Errors collection instance is reported; the same instance set
            ' again is ignored.
            If (Object.ReferenceEquals(Me.ErrorsField, value) <> true) Then
                Me.ErrorsField = value
                Me.RaisePropertyChanged("Errors")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormsReturn() As AssignUserFormList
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
            ' A Boolean that is absent from the message stays False, and no notification fires
            ' because the field never changes.
            If (Me.SuccessField.Equals(value) <> true) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' The notification argument is the literal property name, so renaming a property without
    ''' updating its string leaves listeners bound to the old name.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChangedHandler) Is Nothing) Then
            propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Request shape for one form assigned to many departments. Its members use "Id" casing (CompanyId,
''' FormId, DepartmentId), unlike the "ID" casing in the other two request classes, and the
''' serialized names follow that casing exactly.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="AssignDepartmentFormList", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class AssignDepartmentFormList
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Serialized as "CompanyId"; a message using "CompanyID" will not fill it and lands in
    ''' ExtensionData instead, leaving this at 0.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIdField As Integer
    
    ''' <summary>
    ''' The one collection member in this class; Nothing until supplied.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DepartmentIdField As System.Collections.ObjectModel.ObservableCollection(Of Integer)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormIdField As Integer
    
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
    Public Property CompanyId() As Integer
        Get
            Return Me.CompanyIdField
        End Get
        Set
            ' Value comparison, so only a different company number raises "CompanyId".
            If (Me.CompanyIdField.Equals(value) <> true) Then
                Me.CompanyIdField = value
                Me.RaisePropertyChanged("CompanyId")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DepartmentId() As System.Collections.ObjectModel.ObservableCollection(Of Integer)
        Get
            Return Me.DepartmentIdField
        End Get
        Set
            ' Identity check: department IDs added to the current collection raise no
            ' "DepartmentId" notification.
            If (Object.ReferenceEquals(Me.DepartmentIdField, value) <> true) Then
                Me.DepartmentIdField = value
                Me.RaisePropertyChanged("DepartmentId")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormId() As Integer
        Get
            Return Me.FormIdField
        End Get
        Set
            ' For example, stored 3 and set 4: the field becomes 4 and "FormId" (with this casing)
            ' is raised.
            If (Me.FormIdField.Equals(value) <> true) Then
                Me.FormIdField = value
                Me.RaisePropertyChanged("FormId")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Security() As SecurityClass
        Get
            Return Me.SecurityField
        End Get
        Set
            ' Any new reference, including Nothing replacing an instance, raises "Security".
            If (Object.ReferenceEquals(Me.SecurityField, value) <> true) Then
                Me.SecurityField = value
                Me.RaisePropertyChanged("Security")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChangedHandler) Is Nothing) Then
            propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Response shape for AssignDepartmentFormList, built with the same Errors/FormsReturn/Success
''' layout as the other two result classes.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="AssignDepartmentFormListResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class AssignDepartmentFormListResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
    ''' <summary>
    ''' Typed to the department request, so its members use the "Id" casing.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormsReturnField As AssignDepartmentFormList
    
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
            ' Setting Nothing when the field already holds Nothing is treated as no change.
            If (Object.ReferenceEquals(Me.ErrorsField, value) <> true) Then
                Me.ErrorsField = value
                Me.RaisePropertyChanged("Errors")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormsReturn() As AssignDepartmentFormList
        Get
            Return Me.FormsReturnField
        End Get
        Set
            ' Replacing the nested request object raises "FormsReturn" once; edits inside it
            ' notify only that object's own listeners.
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
            ' Example: default False, set True, so "Success" is raised; set True again and nothing
            ' happens.
            If (Me.SuccessField.Equals(value) <> true) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' Reads the hidden event field into a local so the check and the invocation use the same
        ' delegate.
        Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChangedHandler) Is Nothing) Then
            propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
