' Data contracts of the user management service that the service reference lacks, with the members their callers use.
Option Strict On
Option Explicit On

Namespace UserManagementSvc
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="UserClass", [Namespace]:="http://schemas.datacontract.org/2004/07/UserManagementService"),  _
     System.SerializableAttribute()>  _
    Partial Public Class UserClass
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds any members the service sends that this contract does not declare, so the data
        ''' contract serializer can send them back unchanged on the next call. NonSerialized keeps
        ''' the field out of the binary serialization that the Serializable attribute enables, so on
        ''' that path such members are dropped.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets binary deserialization accept an older stream that lacks this field,
        ''' leaving it at its default: Nothing for reference types, 0 for Integer, False for
        ''' Boolean. Every data field of both classes carries the same attribute.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AccessDetailsField As UserAcces
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CompanyIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ForgotPasswordStrField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FormIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MethodField As MethodTypeProcedure
        
        ''' <summary>
        ''' When the service omits ParentUserID the field reads 0, the same as an explicit 0, so
        ''' callers cannot tell a missing value from a sent zero.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ParentUserIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PermissionsField As PermissionsClass
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SoftwareTypeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SoftwareVersionField As String
        
        ''' <summary>
        ''' Because this is an ObservableCollection, adding or removing departments raises the
        ''' collection's own CollectionChanged. UserDepartmentGroup's PropertyChanged fires only
        ''' when a different collection instance is assigned through the setter.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserDepartmentGroupField As System.Collections.ObjectModel.ObservableCollection(Of UserDepartment)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserDetailField As PersonalDetails
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserSecurityField As SecurityClass
        
        ''' <summary>
        ''' Browsable(false) hides this member from property grids and designers. Unlike the data
        ''' members, its setter raises no PropertyChanged, because it carries serializer state and
        ''' not bound data.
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
        ''' DataMember with no Name sends this member under its property name, AccessDetails, in the
        ''' namespace given by the DataContract attribute. Renaming the property therefore changes
        ''' the wire name, and the service's value would no longer be read into it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AccessDetails() As UserAcces
            Get
                Return Me.AccessDetailsField
            End Get
            Set
                ' Reference types are compared by identity. Assigning the same UserAcces instance
                ' again is ignored, but a different instance, even one with equal values, replaces
                ' the field and raises the event.
                If (Object.ReferenceEquals(Me.AccessDetailsField, value) <> true) Then
                    Me.AccessDetailsField = value
                    Me.RaisePropertyChanged("AccessDetails")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CompanyID() As Integer
            Get
                Return Me.CompanyIDField
            End Get
            Set
                ' Values are compared by value. If CompanyID is already 12, setting 12 raises
                ' nothing, while setting 13 stores it and raises PropertyChanged("CompanyID")
                ' once.
                If (Me.CompanyIDField.Equals(value) <> true) Then
                    Me.CompanyIDField = value
                    ' The string passed must match the property name exactly, because WPF bindings
                    ' match the event to a property by name. A misspelled name leaves bound
                    ' controls showing the old value and reports no error.
                    Me.RaisePropertyChanged("CompanyID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ForgotPasswordStr() As String
            Get
                Return Me.ForgotPasswordStrField
            End Get
            Set
                ' For strings, ReferenceEquals tests identity and not text. Assigning a separately
                ' built "abc" over an existing "abc" still raises PropertyChanged; only the same
                ' string instance, or Nothing over Nothing, is skipped.
                If (Object.ReferenceEquals(Me.ForgotPasswordStrField, value) <> true) Then
                    Me.ForgotPasswordStrField = value
                    Me.RaisePropertyChanged("ForgotPasswordStr")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FormID() As Integer
            Get
                Return Me.FormIDField
            End Get
            Set
                If (Me.FormIDField.Equals(value) <> true) Then
                    Me.FormIDField = value
                    Me.RaisePropertyChanged("FormID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Method() As MethodTypeProcedure
            Get
                Return Me.MethodField
            End Get
            Set
                ' Method is compared with Equals, as the Integer and Boolean members are, rather
                ' than by reference as the class-typed members are.
                If (Me.MethodField.Equals(value) <> true) Then
                    Me.MethodField = value
                    Me.RaisePropertyChanged("Method")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ParentUserID() As Integer
            Get
                Return Me.ParentUserIDField
            End Get
            Set
                If (Me.ParentUserIDField.Equals(value) <> true) Then
                    Me.ParentUserIDField = value
                    Me.RaisePropertyChanged("ParentUserID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Permissions() As PermissionsClass
            Get
                Return Me.PermissionsField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PermissionsField, value) <> true) Then
                    Me.PermissionsField = value
                    Me.RaisePropertyChanged("Permissions")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SoftwareType() As String
            Get
                Return Me.SoftwareTypeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SoftwareTypeField, value) <> true) Then
                    Me.SoftwareTypeField = value
                    Me.RaisePropertyChanged("SoftwareType")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SoftwareVersion() As String
            Get
                Return Me.SoftwareVersionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SoftwareVersionField, value) <> true) Then
                    Me.SoftwareVersionField = value
                    Me.RaisePropertyChanged("SoftwareVersion")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UserDepartmentGroup() As System.Collections.ObjectModel.ObservableCollection(Of UserDepartment)
            Get
                Return Me.UserDepartmentGroupField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UserDepartmentGroupField, value) <> true) Then
                    Me.UserDepartmentGroupField = value
                    Me.RaisePropertyChanged("UserDepartmentGroup")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UserDetail() As PersonalDetails
            Get
                Return Me.UserDetailField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UserDetailField, value) <> true) Then
                    Me.UserDetailField = value
                    Me.RaisePropertyChanged("UserDetail")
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
        ''' UserSecurity is typed as SecurityClass, the same type that Globals fills in
        ''' CreateSecurity with the parent user name, password, transaction and hash.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UserSecurity() As SecurityClass
            Get
                Return Me.UserSecurityField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UserSecurityField, value) <> true) Then
                    Me.UserSecurityField = value
                    Me.RaisePropertyChanged("UserSecurity")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Visual Basic backs this event with a hidden PropertyChangedEvent field, which
        ''' RaisePropertyChanged reads directly instead of using RaiseEvent.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The handler delegate is copied into a local before the check. A handler removed on
            ' another thread between the test and the call then cannot turn the invocation into a
            ' null reference.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers the field is Nothing and the method returns without doing
            ' anything, so setters cost only the comparison until a binding attaches.
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="UserAcces", [Namespace]:="http://schemas.datacontract.org/2004/07/UserManagementService"),  _
     System.SerializableAttribute()>  _
    Partial Public Class UserAcces
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' UserAcces follows the same pattern as UserClass: an extension-data slot, optional
        ''' fields, and setters that raise PropertyChanged only on change. Its contract name keeps
        ''' the service's spelling, which serialization must match exactly.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AccountTypeField As AccountAccountType
        
        ''' <summary>
        ''' Boolean flags default to False when the service omits them. A missing Active therefore
        ''' reads as inactive, and a missing AdminAccount, Mobile or StudioManager reads as not set.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ActiveField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AdminAccountField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MobileField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PasswordField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StudioManagerField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserNameField As String
        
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
        Public Property AccountType() As AccountAccountType
            Get
                Return Me.AccountTypeField
            End Get
            Set
                ' AccountType is compared with Equals, so assigning the value it already holds
                ' raises no event, just as with the Integer members of UserClass.
                If (Me.AccountTypeField.Equals(value) <> true) Then
                    Me.AccountTypeField = value
                    Me.RaisePropertyChanged("AccountType")
                End If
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
        Public Property AdminAccount() As Boolean
            Get
                Return Me.AdminAccountField
            End Get
            Set
                If (Me.AdminAccountField.Equals(value) <> true) Then
                    Me.AdminAccountField = value
                    Me.RaisePropertyChanged("AdminAccount")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Mobile() As Boolean
            Get
                Return Me.MobileField
            End Get
            Set
                If (Me.MobileField.Equals(value) <> true) Then
                    Me.MobileField = value
                    Me.RaisePropertyChanged("Mobile")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Password() As String
            Get
                Return Me.PasswordField
            End Get
            Set
                ' The password follows the same identity rule as the other strings. The event
                ' raised carries only the name "Password", so listeners must read the property
                ' again to get the value.
                If (Object.ReferenceEquals(Me.PasswordField, value) <> true) Then
                    Me.PasswordField = value
                    Me.RaisePropertyChanged("Password")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property StudioManager() As Boolean
            Get
                Return Me.StudioManagerField
            End Get
            Set
                If (Me.StudioManagerField.Equals(value) <> true) Then
                    Me.StudioManagerField = value
                    Me.RaisePropertyChanged("StudioManager")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UserName() As String
            Get
                Return Me.UserNameField
            End Get
            Set
                ' UserName is compared by identity like every other string member here. A name
                ' rebuilt from the same text, for example by trimming input, still counts as a
                ' change and raises the event.
                If (Object.ReferenceEquals(Me.UserNameField, value) <> true) Then
                    Me.UserNameField = value
                    Me.RaisePropertyChanged("UserName")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' Each call allocates a new PropertyChangedEventArgs and passes Me as the sender,
                ' so one handler can serve several UserAcces instances and tell them apart by the
                ' sender.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
