' Data contracts of the company management service that the service reference lacks, with the members their callers use.
Option Strict On
Option Explicit On

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="CompanyClass", [Namespace]:="http://schemas.datacontract.org/2004/07/CompanyManagementService"),  _
 System.SerializableAttribute()>  _
Partial Public Class CompanyClass
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Holds any data members in an incoming message that this class does not declare, so sending
    ''' the same object back to the service returns them unchanged; NonSerialized keeps it out of
    ''' binary serialization, where only the declared fields travel.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets a binary-serialized stream that lacks this field still load, leaving the
    ''' field at its default; the same holds for every field below.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private AccountField As CompanyAccount
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CanCustomiseTablesField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanySecurityField As SecurityClass
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CreatedbyField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DateCreatedField As Date
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DefaultStatusField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private IntegratedField As PackageIntegratedType
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private IntegratedStatusField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private LanguagesField As System.Collections.ObjectModel.ObservableCollection(Of LanguageDetail)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private LogoField As Byte()
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private NameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ParentCompanyIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private PrefixField As String
    
    <Global.System.ComponentModel.BrowsableAttribute(false)>  _
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            ' Unlike the data properties, this setter raises no PropertyChanged, so bound
            ' listeners never see extension data change.
            Me.extensionDataField = value
        End Set
    End Property
    
    ''' <summary>
    ''' With no Name on DataMember, the element name is the property name, so renaming Account would
    ''' stop the serializer from matching the service's element and leave the field Nothing; the
    ''' same holds for each data property below.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Account() As CompanyAccount
        Get
            Return Me.AccountField
        End Get
        Set
            ' Compares references only: assigning the current CompanyAccount again raises nothing,
            ' a different instance with equal contents raises "Account", and edits made inside the
            ' current account never raise this event here.
            If (Object.ReferenceEquals(Me.AccountField, value) <> true) Then
                Me.AccountField = value
                Me.RaisePropertyChanged("Account")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Active() As Boolean
        Get
            Return Me.ActiveField
        End Get
        Set
            ' Value comparison: setting Active to True when it is already True neither stores nor
            ' raises anything.
            If (Me.ActiveField.Equals(value) <> true) Then
                Me.ActiveField = value
                Me.RaisePropertyChanged("Active")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CanCustomiseTables() As Boolean
        Get
            Return Me.CanCustomiseTablesField
        End Get
        Set
            If (Me.CanCustomiseTablesField.Equals(value) <> true) Then
                Me.CanCustomiseTablesField = value
                Me.RaisePropertyChanged("CanCustomiseTables")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CompanyID() As Integer
        Get
            Return Me.CompanyIDField
        End Get
        Set
            ' DataMember leaves IsRequired at False, so a message without CompanyID deserializes
            ' with 0 here, which cannot be told apart from a real ID of 0.
            If (Me.CompanyIDField.Equals(value) <> true) Then
                Me.CompanyIDField = value
                Me.RaisePropertyChanged("CompanyID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CompanySecurity() As SecurityClass
        Get
            Return Me.CompanySecurityField
        End Get
        Set
            ' Stores the reference it is given; if that is Globals.SecurityData, a later
            ' CreateSecurity call changes what this company carries without raising
            ' "CompanySecurity".
            If (Object.ReferenceEquals(Me.CompanySecurityField, value) <> true) Then
                Me.CompanySecurityField = value
                Me.RaisePropertyChanged("CompanySecurity")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Createdby() As Integer
        Get
            Return Me.CreatedbyField
        End Get
        Set
            If (Me.CreatedbyField.Equals(value) <> true) Then
                Me.CreatedbyField = value
                Me.RaisePropertyChanged("Createdby")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DateCreated() As Date
        Get
            Return Me.DateCreatedField
        End Get
        Set
            ' Date.Equals compares ticks only, so assigning the same moment with a different
            ' DateTimeKind raises nothing and the old Kind is kept.
            If (Me.DateCreatedField.Equals(value) <> true) Then
                Me.DateCreatedField = value
                Me.RaisePropertyChanged("DateCreated")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DefaultStatus() As Integer
        Get
            Return Me.DefaultStatusField
        End Get
        Set
            If (Me.DefaultStatusField.Equals(value) <> true) Then
                Me.DefaultStatusField = value
                Me.RaisePropertyChanged("DefaultStatus")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Integrated() As PackageIntegratedType
        Get
            Return Me.IntegratedField
        End Get
        Set
            ' Whether a new value counts as a change is decided by the Equals of
            ' PackageIntegratedType.
            If (Me.IntegratedField.Equals(value) <> true) Then
                Me.IntegratedField = value
                Me.RaisePropertyChanged("Integrated")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property IntegratedStatus() As Integer
        Get
            Return Me.IntegratedStatusField
        End Get
        Set
            If (Me.IntegratedStatusField.Equals(value) <> true) Then
                Me.IntegratedStatusField = value
                Me.RaisePropertyChanged("IntegratedStatus")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Languages() As System.Collections.ObjectModel.ObservableCollection(Of LanguageDetail)
        Get
            Return Me.LanguagesField
        End Get
        Set
            ' Replacing the whole collection raises "Languages", but adding or removing items in
            ' the current collection does not; listeners that need those changes must also watch
            ' the collection's own CollectionChanged.
            If (Object.ReferenceEquals(Me.LanguagesField, value) <> true) Then
                Me.LanguagesField = value
                Me.RaisePropertyChanged("Languages")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Logo() As Byte()
        Get
            Return Me.LogoField
        End Get
        Set
            ' Byte arrays are compared by reference: editing bytes of the current logo in place
            ' raises nothing, while assigning a new array holding identical bytes still raises
            ' "Logo".
            If (Object.ReferenceEquals(Me.LogoField, value) <> true) Then
                Me.LogoField = value
                Me.RaisePropertyChanged("Logo")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Name() As String
        Get
            Return Me.NameField
        End Get
        Set
            ' Strings are compared by reference, not by text: assigning a separately built "abc"
            ' over an existing "abc" raises "Name" although nothing changed, while two uses of the
            ' same literal share one instance and raise nothing.
            If (Object.ReferenceEquals(Me.NameField, value) <> true) Then
                Me.NameField = value
                Me.RaisePropertyChanged("Name")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ParentCompanyID() As Integer
        Get
            Return Me.ParentCompanyIDField
        End Get
        Set
            ' As with CompanyID, a ParentCompanyID missing from the message and one that is really
            ' 0 both read as 0.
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
    
    ''' <summary>
    ''' Raised only through RaisePropertyChanged from the data property setters, and only when their
    ''' comparison finds the new value differs.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' PropertyChangedEvent is the delegate field Visual Basic declares for the event; copying
        ' it to a local first means a handler removed on another thread between the check and the
        ' call cannot leave a null delegate to invoke.
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            ' The name passed must match the property name exactly, since listeners and bindings
            ' select on this string.
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="CompanyAccount", [Namespace]:="http://schemas.datacontract.org/2004/07/CompanyManagementService"),  _
 System.SerializableAttribute()>  _
Partial Public Class CompanyAccount
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' As in CompanyClass, undeclared members of an incoming account are kept here and sent back
    ''' when the account is serialized again.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ExpiryDateField As Date
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private PackageField As PackagePackageType
    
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
    Public Property ExpiryDate() As Date
        Get
            Return Me.ExpiryDateField
        End Get
        Set
            ' Same ticks-only Date comparison as DateCreated: a change of DateTimeKind alone is
            ' not seen.
            If (Me.ExpiryDateField.Equals(value) <> true) Then
                Me.ExpiryDateField = value
                Me.RaisePropertyChanged("ExpiryDate")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Package() As PackagePackageType
        Get
            Return Me.PackageField
        End Get
        Set
            ' Change detection depends on the Equals of PackagePackageType.
            If (Me.PackageField.Equals(value) <> true) Then
                Me.PackageField = value
                Me.RaisePropertyChanged("Package")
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

