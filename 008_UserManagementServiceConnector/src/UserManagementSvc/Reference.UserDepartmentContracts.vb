' Defines five data contract types: a department record, a user result, database integration
' settings, a per-department result and an error entry. Each class keeps its values in private
' fields and exposes them through DataMember properties that DataContractSerializer reads and
' writes. ExtensionData holds incoming elements the class does not recognise, so a read-then-write
' round trip keeps them. Every setter compares the new value with the stored one and calls the
' class's own RaisePropertyChanged only on a real change. UserResult nests the other types: one
' DBIntegrationClass, a collection of UserDepartmentResult and a collection of Errors.
Option Strict On
Option Explicit On


Namespace UserManagementSvc
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="UserDepartment", [Namespace]:="http://schemas.datacontract.org/2004/07/UserManagementService"),  _
     System.SerializableAttribute()>  _
    Partial Public Class UserDepartment
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Marked NonSerialized, so formatter-based serialization of the [Serializable] type skips
        ''' these unknown elements. Only DataContractSerializer fills and reads this field, through
        ''' the ExtensionData property.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets formatter-based deserialization accept a stream that lacks this
        ''' field, leaving it at its default of False. The same holds for the sibling fields below:
        ''' 0 for numbers and Nothing for references.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ActiveField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CompanyIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DepartIdField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DepartmentParentIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DepartmentPermissionsField As PermissionsClass
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DescriptionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MethodField As DepartmentTypeProcedure
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserIDField As Integer
        
        ''' <summary>
        ''' VB backs this event with a hidden PropertyChangedEvent delegate field, which
        ''' RaisePropertyChanged reads directly.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' The setter assigns without raising PropertyChanged. The serializer sets this during
        ''' deserialization and reads it back when writing, which is how unrecognised elements
        ''' survive a round trip.
        ''' </summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataMember has no Name or Order here, so the element name is the property name. Members
        ''' are written in alphabetical order: Active, CompanyID, DepartId, DepartmentParentID,
        ''' DepartmentPermissions, Description, Method, Name, UserID.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Active() As Boolean
            Get
                Return Me.ActiveField
            End Get
            Set
                ' Value comparison. If Active is True, setting True again does nothing. Setting
                ' False stores False first and then raises "Active", so a handler that reads
                ' Active already sees the new value.
                If (Me.ActiveField.Equals(value) <> True) Then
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
                ' Because an Integer can't be Nothing, a department that was never given a company
                ' reads as 0, not as absent.
                If (Me.CompanyIDField.Equals(value) <> True) Then
                    Me.CompanyIDField = value
                    Me.RaisePropertyChanged("CompanyID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DepartId() As Integer
            Get
                Return Me.DepartIdField
            End Get
            Set
                ' The element name comes from this property name, so the spelling DepartId, unlike
                ' DepartmentID in the result types, is what goes on the wire; renaming it changes
                ' the contract.
                If (Me.DepartIdField.Equals(value) <> True) Then
                    Me.DepartIdField = value
                    Me.RaisePropertyChanged("DepartId")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DepartmentParentID() As Integer
            Get
                Return Me.DepartmentParentIDField
            End Get
            Set
                ' DepartmentParentID is stored as a plain Integer, so "no parent" and parent 0
                ' look the same to this class.
                If (Me.DepartmentParentIDField.Equals(value) <> True) Then
                    Me.DepartmentParentIDField = value
                    Me.RaisePropertyChanged("DepartmentParentID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DepartmentPermissions() As PermissionsClass
            Get
                Return Me.DepartmentPermissionsField
            End Get
            Set
                ' Reference comparison: assigning the same PermissionsClass instance again raises
                ' nothing. Changes made inside that instance raise nothing on this object either;
                ' only swapping in a different instance does.
                If (Object.ReferenceEquals(Me.DepartmentPermissionsField, value) <> True) Then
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
                ' Strings are compared by reference, not by text. Replacing "Sales" with a
                ' different String instance that also reads "Sales" still raises "Description".
                ' Assigning Nothing when the field already holds Nothing does not.
                If (Object.ReferenceEquals(Me.DescriptionField, value) <> True) Then
                    Me.DescriptionField = value
                    Me.RaisePropertyChanged("Description")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Method() As DepartmentTypeProcedure
            Get
                Return Me.MethodField
            End Get
            Set
                ' Method is compared with Equals, like the value-typed members, rather than by
                ' reference identity like the other object-typed members.
                If (Me.MethodField.Equals(value) <> True) Then
                    Me.MethodField = value
                    Me.RaisePropertyChanged("Method")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Name() As String
            Get
                Return Me.NameField
            End Get
            Set
                ' Same reference-based test as Description: equal text held in a different
                ' instance counts as a change.
                If (Object.ReferenceEquals(Me.NameField, value) <> True) Then
                    Me.NameField = value
                    Me.RaisePropertyChanged("Name")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UserID() As Integer
            Get
                Return Me.UserIDField
            End Get
            Set
                ' UserID is a separate Integer from DepartId; setting one never touches the other.
                If (Me.UserIDField.Equals(value) <> True) Then
                    Me.UserIDField = value
                    Me.RaisePropertyChanged("UserID")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Copies the delegate to a local before the Nothing test. A handler removed on another
        ''' thread between the test and the call then cannot cause a NullReferenceException. With no
        ''' subscribers, nothing happens. The name passed in must match the property name exactly,
        ''' because listeners match on that string.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' Handlers run synchronously on the caller's thread, so the setter does not return
                ' until every handler has finished.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="UserResult", [Namespace]:="http://schemas.datacontract.org/2004/07/UserManagementService"),  _
     System.SerializableAttribute()>  _
    Partial Public Class UserResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same role as in UserDepartment: holds unrecognised elements for DataContractSerializer
        ''' only, and formatter-based serialization skips it.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' AccountType is a raw Integer, and this class attaches no named values to it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AccountTypeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AdminAccountField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CompanyIDField As Integer
        
        ''' <summary>
        ''' Holds a nested DBIntegrationClass; it stays Nothing when the incoming data has no such
        ''' element.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DBIntegrationDetailsField As DBIntegrationClass
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DepartmentField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DepartmentIDField As Integer
        
        ''' <summary>
        ''' The collection type is ObservableCollection, so consumers can watch item additions and
        ''' removals separately from replacement of the whole list.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DepartmentsField As System.Collections.ObjectModel.ObservableCollection(Of UserDepartmentResult)
        
        ''' <summary>
        ''' Stays Nothing, not an empty collection, when the incoming data carries no Errors
        ''' element, so callers must test for Nothing before iterating.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FirstNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LastNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LocationField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ParentUserIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PermissionField As PermissionsClass
        
        ''' <summary>
        ''' Defaults to False when the element is absent, which reads the same as an explicit False.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SuccessField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserIDField As Integer
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Elements use the property names and alphabetical order: AccountType, AdminAccount,
        ''' CompanyID, DBIntegrationDetails, Department, DepartmentID, Departments, Errors,
        ''' FirstName, LastName, Location, ParentUserID, Permission, Success, UserID.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AccountType() As Integer
            Get
                Return Me.AccountTypeField
            End Get
            Set
                If (Me.AccountTypeField.Equals(value) <> True) Then
                    Me.AccountTypeField = value
                    Me.RaisePropertyChanged("AccountType")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AdminAccount() As Boolean
            Get
                Return Me.AdminAccountField
            End Get
            Set
                If (Me.AdminAccountField.Equals(value) <> True) Then
                    Me.AdminAccountField = value
                    Me.RaisePropertyChanged("AdminAccount")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CompanyID() As Integer
            Get
                Return Me.CompanyIDField
            End Get
            Set
                If (Me.CompanyIDField.Equals(value) <> True) Then
                    Me.CompanyIDField = value
                    Me.RaisePropertyChanged("CompanyID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DBIntegrationDetails() As DBIntegrationClass
            Get
                Return Me.DBIntegrationDetailsField
            End Get
            Set
                ' Reference test: replacing the nested object with a different instance raises
                ' "DBIntegrationDetails", even if the new instance has identical contents.
                If (Object.ReferenceEquals(Me.DBIntegrationDetailsField, value) <> True) Then
                    Me.DBIntegrationDetailsField = value
                    Me.RaisePropertyChanged("DBIntegrationDetails")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Department() As String
            Get
                Return Me.DepartmentField
            End Get
            Set
                ' Department text and DepartmentID are kept independently; setting one leaves the
                ' other unchanged.
                If (Object.ReferenceEquals(Me.DepartmentField, value) <> True) Then
                    Me.DepartmentField = value
                    Me.RaisePropertyChanged("Department")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DepartmentID() As Integer
            Get
                Return Me.DepartmentIDField
            End Get
            Set
                If (Me.DepartmentIDField.Equals(value) <> True) Then
                    Me.DepartmentIDField = value
                    Me.RaisePropertyChanged("DepartmentID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Departments() As System.Collections.ObjectModel.ObservableCollection(Of UserDepartmentResult)
            Get
                Return Me.DepartmentsField
            End Get
            Set
                ' Only assigning a different collection raises "Departments". Add or Remove on the
                ' existing collection raises CollectionChanged on that collection, not
                ' PropertyChanged on this object.
                If (Object.ReferenceEquals(Me.DepartmentsField, value) <> True) Then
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
                ' Same rule as Departments: appending an error to the current collection does not
                ' raise "Errors" here.
                If (Object.ReferenceEquals(Me.ErrorsField, value) <> True) Then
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
                ' FirstName, LastName and Location each use the reference test, so reassigning
                ' equal text from a new string raises the event again.
                If (Object.ReferenceEquals(Me.FirstNameField, value) <> True) Then
                    Me.FirstNameField = value
                    Me.RaisePropertyChanged("FirstName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LastName() As String
            Get
                Return Me.LastNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.LastNameField, value) <> True) Then
                    Me.LastNameField = value
                    Me.RaisePropertyChanged("LastName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Location() As String
            Get
                Return Me.LocationField
            End Get
            Set
                If (Object.ReferenceEquals(Me.LocationField, value) <> True) Then
                    Me.LocationField = value
                    Me.RaisePropertyChanged("Location")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ParentUserID() As Integer
            Get
                Return Me.ParentUserIDField
            End Get
            Set
                ' ParentUserID is an Integer, so a user without a parent reads as 0.
                If (Me.ParentUserIDField.Equals(value) <> True) Then
                    Me.ParentUserIDField = value
                    Me.RaisePropertyChanged("ParentUserID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Permission() As PermissionsClass
            Get
                Return Me.PermissionField
            End Get
            Set
                ' Reference test on the PermissionsClass instance, as with DepartmentPermissions
                ' in UserDepartment.
                If (Object.ReferenceEquals(Me.PermissionField, value) <> True) Then
                    Me.PermissionField = value
                    Me.RaisePropertyChanged("Permission")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Success() As Boolean
            Get
                Return Me.SuccessField
            End Get
            Set
                ' Success and Errors are set separately, and this class doesn't derive either one
                ' from the other.
                If (Me.SuccessField.Equals(value) <> True) Then
                    Me.SuccessField = value
                    Me.RaisePropertyChanged("Success")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UserID() As Integer
            Get
                Return Me.UserIDField
            End Get
            Set
                ' UserID is value-compared: setting the same number twice raises the event at most
                ' once.
                If (Me.UserIDField.Equals(value) <> True) Then
                    Me.UserIDField = value
                    Me.RaisePropertyChanged("UserID")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Same pattern as the other classes: the delegate is copied to a local, and the event is
        ''' raised synchronously only when at least one handler is attached.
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
     System.Runtime.Serialization.DataContractAttribute(Name:="DBIntegrationClass", [Namespace]:="http://schemas.datacontract.org/2004/07/UserManagementService"),  _
     System.SerializableAttribute()>  _
    Partial Public Class DBIntegrationClass
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Unrecognised elements for DataContractSerializer; formatter-based serialization skips
        ''' them.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' IsEnabled and LocalOnly default to False when their elements are absent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsEnabledField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LocalOnlyField As Boolean
        
        ''' <summary>
        ''' URL is held as a plain String with no format check in this class; any text, or Nothing,
        ''' is accepted.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private URLField As String
        
        ''' <summary>
        ''' UniquePass is an ordinary String member: it is written out with the other DataMembers
        ''' and stored as given.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UniquePassField As String
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Element names follow the property names, with no explicit Order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsEnabled() As Boolean
            Get
                Return Me.IsEnabledField
            End Get
            Set
                ' Value comparison: toggling IsEnabled from False to True stores True and then
                ' raises "IsEnabled"; setting True again raises nothing.
                If (Me.IsEnabledField.Equals(value) <> True) Then
                    Me.IsEnabledField = value
                    Me.RaisePropertyChanged("IsEnabled")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LocalOnly() As Boolean
            Get
                Return Me.LocalOnlyField
            End Get
            Set
                If (Me.LocalOnlyField.Equals(value) <> True) Then
                    Me.LocalOnlyField = value
                    Me.RaisePropertyChanged("LocalOnly")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property URL() As String
            Get
                Return Me.URLField
            End Get
            Set
                ' Reference test: equal text in a different string instance still counts as a
                ' change.
                If (Object.ReferenceEquals(Me.URLField, value) <> True) Then
                    Me.URLField = value
                    Me.RaisePropertyChanged("URL")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UniquePass() As String
            Get
                Return Me.UniquePassField
            End Get
            Set
                ' Same reference-based change test as URL.
                If (Object.ReferenceEquals(Me.UniquePassField, value) <> True) Then
                    Me.UniquePassField = value
                    Me.RaisePropertyChanged("UniquePass")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Raises PropertyChanged through a local copy of the delegate, so a concurrent unsubscribe
        ''' cannot null it between the test and the call.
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
     System.Runtime.Serialization.DataContractAttribute(Name:="UserDepartmentResult", [Namespace]:="http://schemas.datacontract.org/2004/07/UserManagementService"),  _
     System.SerializableAttribute()>  _
    Partial Public Class UserDepartmentResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Unrecognised elements are kept for round trips; formatter-based serialization skips this
        ''' field.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Active is an Integer in this class but a Boolean in UserDepartment, so copying between
        ''' the two types needs an explicit conversion under Option Strict.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ActiveField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CompanyIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DepartmentIDField As Integer
        
        ''' <summary>
        ''' The department's name is carried as DepartmentName here rather than Name as in
        ''' UserDepartment, so it goes on the wire as a different element.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DepartmentNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DepartmentPermissionsField As PermissionsClass
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DescriptionField As String
        
        ''' <summary>
        ''' Stays Nothing when no errors element arrives, just as in UserResult.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SuccessField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserIDField As Integer
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Value comparison on the Integer: 1 replaced by 1 raises nothing, while 1 replaced by 0
        ''' raises "Active".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Active() As Integer
            Get
                Return Me.ActiveField
            End Get
            Set
                If (Me.ActiveField.Equals(value) <> True) Then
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
                ' CompanyID, DepartmentID and UserID all default to 0 when their elements are
                ' missing.
                If (Me.CompanyIDField.Equals(value) <> True) Then
                    Me.CompanyIDField = value
                    Me.RaisePropertyChanged("CompanyID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DepartmentID() As Integer
            Get
                Return Me.DepartmentIDField
            End Get
            Set
                If (Me.DepartmentIDField.Equals(value) <> True) Then
                    Me.DepartmentIDField = value
                    Me.RaisePropertyChanged("DepartmentID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DepartmentName() As String
            Get
                Return Me.DepartmentNameField
            End Get
            Set
                ' Reference test on the string, as in the other classes.
                If (Object.ReferenceEquals(Me.DepartmentNameField, value) <> True) Then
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
                ' Only a different PermissionsClass instance raises the event; edits inside the
                ' current one do not.
                If (Object.ReferenceEquals(Me.DepartmentPermissionsField, value) <> True) Then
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
                If (Object.ReferenceEquals(Me.DescriptionField, value) <> True) Then
                    Me.DescriptionField = value
                    Me.RaisePropertyChanged("Description")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Errors() As System.Collections.ObjectModel.ObservableCollection(Of Errors)
            Get
                Return Me.ErrorsField
            End Get
            Set
                ' Only replacing the whole collection raises "Errors"; changes to its items do
                ' not.
                If (Object.ReferenceEquals(Me.ErrorsField, value) <> True) Then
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
                ' Success defaults to False when absent, independent of whether Errors holds
                ' entries.
                If (Me.SuccessField.Equals(value) <> True) Then
                    Me.SuccessField = value
                    Me.RaisePropertyChanged("Success")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UserID() As Integer
            Get
                Return Me.UserIDField
            End Get
            Set
                If (Me.UserIDField.Equals(value) <> True) Then
                    Me.UserIDField = value
                    Me.RaisePropertyChanged("UserID")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Same copy-then-test-then-invoke sequence as the other classes; handlers run before the
        ''' setter returns.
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
     System.Runtime.Serialization.DataContractAttribute(Name:="Errors", [Namespace]:="http://schemas.datacontract.org/2004/07/UserManagementService"),  _
     System.SerializableAttribute()>  _
    Partial Public Class Errors
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Unrecognised elements of an error entry, kept only by DataContractSerializer.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' ErrorCode defaults to 0 when the element is absent, so 0 can't be told apart from a
        ''' missing code.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ErrorCodeField As Integer
        
        ''' <summary>
        ''' ErrorText and Section are free text and stay Nothing when not supplied.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ErrorTextField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SectionField As String
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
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
                ' Value comparison: assigning the same code again raises nothing.
                If (Me.ErrorCodeField.Equals(value) <> True) Then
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
                ' Reference test on the string, so equal text held in a new instance still raises
                ' "ErrorText".
                If (Object.ReferenceEquals(Me.ErrorTextField, value) <> True) Then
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
                ' Same reference-based change test as ErrorText.
                If (Object.ReferenceEquals(Me.SectionField, value) <> True) Then
                    Me.SectionField = value
                    Me.RaisePropertyChanged("Section")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Uses the same local-copy pattern, so an unsubscribe on another thread cannot leave a
        ''' null delegate at the call.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
