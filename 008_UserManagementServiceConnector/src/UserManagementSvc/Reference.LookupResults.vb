' Defines the data-contract result objects that a user management service returns for department,
' form-owner, user, admin-check and multi-user lookups, so that WCF's DataContractSerializer can
' read them from responses and write them to requests. Each class has the same shape: private
' backing fields marked optional, public DataMember properties whose setters store a value and
' announce the change only when it differs, and a RaisePropertyChanged helper that fires
' INotifyPropertyChanged for UI binding. Unknown elements sent by a newer service are kept in
' ExtensionData, so reading and resending an object does not drop them.
Option Strict On
Option Explicit On


Namespace UserManagementSvc
    
    ''' <summary>
    ''' Result of a department lookup: the department's identifiers, name, description and
    ''' permissions, plus a Success flag and an Errors collection. The contract Name and Namespace
    ''' set the XML element name and namespace on the wire, so they must match what the service
    ''' sends or deserialization silently leaves every member at its default. With no Order given,
    ''' DataContractSerializer writes members alphabetically, which is the order the properties
    ''' appear here.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CompanyDepartmentResult", [Namespace]:="http://schemas.datacontract.org/2004/07/UserManagementService"),  _
     System.SerializableAttribute()>  _
    Public Class CompanyDepartmentResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds elements from the incoming message that match no DataMember, so they can be
        ''' written back out unchanged. It is marked NonSerialized because the binary formatter path
        ''' under SerializableAttribute has no use for it; only the data contract serializer fills
        ''' it, through IExtensibleDataObject.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets the Serializable formatter path accept a stream that lacks this field
        ''' without throwing. A missing value stays at its type default: 0 for Integer, False for
        ''' Boolean, Nothing for String and object references.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ActiveField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CompanyIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DepartParentIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DepartmentIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DepartmentNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DepartmentPermissionsField As PermissionsClass
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DescriptionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SuccessField As Boolean
        
        ''' <summary>
        ''' Hidden from property grids by BrowsableAttribute(False), because it is serializer
        ''' plumbing rather than data to show or edit.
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
        ''' DataMember without IsRequired means the element may be absent from the message; if it
        ''' is, Active keeps 0 rather than causing an error.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Active() As Integer
            Get
                Return Me.ActiveField
            End Get
            Set
                ' Value types are compared by Equals, so setting the current value again changes
                ' nothing and raises no event. Example: with Active at 1, assigning 1 is a no-op;
                ' assigning 0 stores 0 and raises PropertyChanged with "Active".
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
        Public Property DepartParentID() As Integer
            Get
                Return Me.DepartParentIDField
            End Get
            Set
                If (Me.DepartParentIDField.Equals(value) <> true) Then
                    Me.DepartParentIDField = value
                    Me.RaisePropertyChanged("DepartParentID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DepartmentID() As Integer
            Get
                Return Me.DepartmentIDField
            End Get
            Set
                If (Me.DepartmentIDField.Equals(value) <> true) Then
                    Me.DepartmentIDField = value
                    Me.RaisePropertyChanged("DepartmentID")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The string passed to RaisePropertyChanged must match the property name exactly, because
        ''' bindings look up the property by that text; renaming one without the other stops updates
        ''' reaching the UI.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DepartmentName() As String
            Get
                Return Me.DepartmentNameField
            End Get
            Set
                ' Strings are compared by reference, not by text. A new String holding the same
                ' characters as the current one counts as a change, so the field is replaced and
                ' the event still fires; only assigning the very same instance, or Nothing over
                ' Nothing, is skipped.
                If (Object.ReferenceEquals(Me.DepartmentNameField, value) <> true) Then
                    Me.DepartmentNameField = value
                    Me.RaisePropertyChanged("DepartmentName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DepartmentPermissions() As PermissionsClass
            Get
                Return Me.DepartmentPermissionsField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DepartmentPermissionsField, value) <> true) Then
                    Me.DepartmentPermissionsField = value
                    Me.RaisePropertyChanged("DepartmentPermissions")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Description() As String
            Get
                Return Me.DescriptionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DescriptionField, value) <> true) Then
                    Me.DescriptionField = value
                    Me.RaisePropertyChanged("Description")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Replacing the whole collection raises PropertyChanged for "Errors", but adding to or
        ''' removing from the existing collection does not; listeners that need item changes must
        ''' subscribe to the collection's own CollectionChanged event.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Errors() As System.Collections.ObjectModel.ObservableCollection(Of Errors)
            Get
                Return Me.ErrorsField
            End Get
            Set
                ' Assigning Nothing when a collection is present counts as a change and raises the
                ' event, leaving Errors as Nothing for later readers.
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
                If (Me.SuccessField.Equals(value) <> true) Then
                    Me.SuccessField = value
                    Me.RaisePropertyChanged("Success")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' VB creates a hidden backing field named PropertyChangedEvent for this event, which
        ''' RaisePropertyChanged reads directly to see whether anyone has subscribed.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Called by every property setter after the field has been updated, so handlers that read
        ''' the property see the new value.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Copying the delegate to a local first means a subscriber removed on another thread
            ' between the test and the call cannot leave a Nothing delegate to invoke.
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers, which is the case while the serializer fills a new object, the
            ' call is skipped and setting a property costs only the field write.
            If (Not (propertyChangedHandler) Is Nothing) Then
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Result of a form-owner lookup: one owner identifier together with the same Success flag and
    ''' Errors collection used by the other results here. It follows the same change-notification
    ''' and extension-data pattern as the department result.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="FormOwnerDetailsResult", [Namespace]:="http://schemas.datacontract.org/2004/07/UserManagementService"),  _
     System.SerializableAttribute()>  _
    Public Class FormOwnerDetailsResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FormOwnerIDField As Integer
        
        ''' <summary>
        ''' A response that omits Success leaves it False, so callers reading a partial message see
        ''' a failed result rather than a successful one.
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
                If (Object.ReferenceEquals(Me.ErrorsField, value) <> true) Then
                    Me.ErrorsField = value
                    Me.RaisePropertyChanged("Errors")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Holds 0 when the service sends no owner identifier, so 0 cannot be told apart from an
        ''' absent value by this class alone.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FormOwnerID() As Integer
            Get
                Return Me.FormOwnerIDField
            End Get
            Set
                ' Same guard as the other Integer setters: an equal value is ignored, a different
                ' one is stored and announced as "FormOwnerID".
                If (Me.FormOwnerIDField.Equals(value) <> true) Then
                    Me.FormOwnerIDField = value
                    Me.RaisePropertyChanged("FormOwnerID")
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
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChangedHandler) Is Nothing) Then
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Result of a single-user lookup, pairing the user record with the departments that user
    ''' belongs to, plus Success and Errors. Both the user and the department list are held by
    ''' reference, so changes made through them do not pass through this object's setters.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="UserDetailsResult", [Namespace]:="http://schemas.datacontract.org/2004/07/UserManagementService"),  _
     System.SerializableAttribute()>  _
    Public Class UserDetailsResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Declared element type is UserDepartmentResult; the list arrives already built from the
        ''' message and is stored as given.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DepartmentsField As System.Collections.ObjectModel.ObservableCollection(Of UserDepartmentResult)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SuccessField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UsersField As UserClass
        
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
        ''' Members are written in alphabetical order by default, so Departments precedes Errors,
        ''' Success and Users on the wire.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Departments() As System.Collections.ObjectModel.ObservableCollection(Of UserDepartmentResult)
            Get
                Return Me.DepartmentsField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DepartmentsField, value) <> true) Then
                    Me.DepartmentsField = value
                    Me.RaisePropertyChanged("Departments")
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
                If (Me.SuccessField.Equals(value) <> true) Then
                    Me.SuccessField = value
                    Me.RaisePropertyChanged("Success")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Holds a single object despite the plural name; the setter fires only when a different
        ''' instance, or Nothing, is assigned.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Users() As UserClass
            Get
                Return Me.UsersField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UsersField, value) <> true) Then
                    Me.UsersField = value
                    Me.RaisePropertyChanged("Users")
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
    ''' Result of an admin check for one user: whether the user is an admin and a count held in
    ''' NumAlterateAdmins, with the usual Success flag and Errors collection.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AdminCheckResult", [Namespace]:="http://schemas.datacontract.org/2004/07/UserManagementService"),  _
     System.SerializableAttribute()>  _
    Public Class AdminCheckResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
        
        ''' <summary>
        ''' Defaults to False when absent from the message, so a missing flag reads the same as a
        ''' non-admin answer.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsUserAdminField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumAlterateAdminsField As Integer
        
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
                If (Object.ReferenceEquals(Me.ErrorsField, value) <> true) Then
                    Me.ErrorsField = value
                    Me.RaisePropertyChanged("Errors")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsUserAdmin() As Boolean
            Get
                Return Me.IsUserAdminField
            End Get
            Set
                If (Me.IsUserAdminField.Equals(value) <> true) Then
                    Me.IsUserAdminField = value
                    Me.RaisePropertyChanged("IsUserAdmin")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Integer count; an absent element leaves 0. Setting the same number again raises nothing,
        ''' while changing it raises "NumAlterateAdmins".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NumAlterateAdmins() As Integer
            Get
                Return Me.NumAlterateAdminsField
            End Get
            Set
                If (Me.NumAlterateAdminsField.Equals(value) <> true) Then
                    Me.NumAlterateAdminsField = value
                    Me.RaisePropertyChanged("NumAlterateAdmins")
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
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChangedHandler) Is Nothing) Then
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Result of a lookup returning several users at once. Unlike the other results here, it
    ''' reports problems through a single ErrorMessage string instead of an Errors collection, so
    ''' callers handling both kinds must read different members.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="UsersDetailsResult", [Namespace]:="http://schemas.datacontract.org/2004/07/UserManagementService"),  _
     System.SerializableAttribute()>  _
    Public Class UsersDetailsResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' A single String takes the place of the Errors collection used by the other result
        ''' classes.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ErrorMessageField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SuccessField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserDetailsField As System.Collections.ObjectModel.ObservableCollection(Of UserDetails)
        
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
        ''' Reference comparison applies here as well: assigning an equal but separate String raises
        ''' "ErrorMessage" again.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ErrorMessage() As String
            Get
                Return Me.ErrorMessageField
            End Get
            Set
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
                If (Me.SuccessField.Equals(value) <> true) Then
                    Me.SuccessField = value
                    Me.RaisePropertyChanged("Success")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The element type is UserDetails, and the property is named the same as that type; in VB
        ''' the name inside this class resolves to the type in the declaration and to the property
        ''' in member access.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UserDetails() As System.Collections.ObjectModel.ObservableCollection(Of UserDetails)
            Get
                Return Me.UserDetailsField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UserDetailsField, value) <> true) Then
                    Me.UserDetailsField = value
                    Me.RaisePropertyChanged("UserDetails")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Same delegate-copy pattern as the other result classes; each class keeps its own helper
        ''' because it is Protected and tied to that class's own event field.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChangedHandler) Is Nothing) Then
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
End Namespace
