' Data contracts of the theme service that the service reference lacks, with the members their callers use.
Option Strict On
Option Explicit On

Namespace ThemeManagerSvc
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="SecurityDetails", [Namespace]:="http://schemas.datacontract.org/2004/07/ThemeManagerService.Classes"),  _
     System.SerializableAttribute()>  _
    Partial Public Class SecurityDetails
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds members the service sends that this class does not declare, so they are kept when
        ''' the object goes back to the service. It is left out of binary serialization.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets binary deserialization accept data that lacks this field. CompanyID
        ''' is never set by CreateSecurity in Globals, so unless a caller sets it, it stays 0 and is
        ''' sent as 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CompanyIDField As Integer
        
        ''' <summary>
        ''' CreateSecurity fills this with the lower-case MD5 hex of the shared text joined with the
        ''' transaction ID. It stays Nothing until that runs.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EncryptionField As String
        
        ''' <summary>
        ''' Username and Password come straight from CreateSecurity's arguments. This class does no
        ''' checking of either value.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PasswordField As String
        
        ''' <summary>
        ''' CreateSecurity sets this to the same transaction ID it hashes into Encryption. Changing
        ''' one without the other leaves the two out of step.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TransactionIDField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UsernameField As String
        
        ''' <summary>
        ''' Hidden from property grids. The serializer reaches it through IExtensibleDataObject, not
        ''' as a DataMember.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                ' No change notification on this property. Replacing the extension data raises
                ' nothing.
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A DataMember with no Name means the wire name is the property name, in the contract
        ''' namespace given on the class.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CompanyID() As Integer
            Get
                Return Me.CompanyIDField
            End Get
            Set
                ' Value types compare with Equals, so setting the same number again raises no
                ' PropertyChanged.
                If (Me.CompanyIDField.Equals(value) <> true) Then
                    Me.CompanyIDField = value
                    Me.RaisePropertyChanged("CompanyID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Encryption() As String
            Get
                Return Me.EncryptionField
            End Get
            Set
                ' Strings compare by reference. Assigning an equal string from another instance
                ' still counts as a change and raises the event; assigning the very same instance
                ' does not.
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
                ' Follows the same reference rule as Encryption. Setting Nothing over Nothing
                ' raises nothing.
                If (Object.ReferenceEquals(Me.PasswordField, value) <> true) Then
                    Me.PasswordField = value
                    Me.RaisePropertyChanged("Password")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TransactionID() As String
            Get
                Return Me.TransactionIDField
            End Get
            Set
                ' Follows the same reference rule, so repeated CreateSecurity calls can raise this
                ' event even though the text never changes.
                If (Object.ReferenceEquals(Me.TransactionIDField, value) <> true) Then
                    Me.TransactionIDField = value
                    Me.RaisePropertyChanged("TransactionID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Username() As String
            Get
                Return Me.UsernameField
            End Get
            Set
                ' Follows the same reference rule as the other string members.
                If (Object.ReferenceEquals(Me.UsernameField, value) <> true) Then
                    Me.UsernameField = value
                    Me.RaisePropertyChanged("Username")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Raised only from the setters after a change they detect.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' PropertyChangedEvent is the hidden field VB keeps for the event. Copying it first
            ' means a handler removed between the check and the call cannot make the call fail on
            ' Nothing.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' The sender is the object itself and the argument carries the property's wire
                ' name, so bindings by that name refresh.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ReturnResult", [Namespace]:="http://schemas.datacontract.org/2004/07/ThemeManagerService.Classes"),  _
     System.SerializableAttribute()>  _
    Partial Public Class ReturnResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Keeps undeclared reply members, as in SecurityDetails.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' The service's reply payload as text. How it is read depends on the operation that
        ''' returned it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReturnObjectField As String
        
        ''' <summary>
        ''' False by default, so a reply that omits Success reads as a failure.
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
        Public Property ReturnObject() As String
            Get
                Return Me.ReturnObjectField
            End Get
            Set
                ' Compares by reference, as with the string members of SecurityDetails.
                If (Object.ReferenceEquals(Me.ReturnObjectField, value) <> true) Then
                    Me.ReturnObjectField = value
                    Me.RaisePropertyChanged("ReturnObject")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Success() As Boolean
            Get
                Return Me.SuccessField
            End Get
            Set
                ' Compared with Equals, so only a flip from False to True or back raises the
                ' event.
                If (Me.SuccessField.Equals(value) <> true) Then
                    Me.SuccessField = value
                    Me.RaisePropertyChanged("Success")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Uses the same copy-then-invoke step as SecurityDetails.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="UploadImageRequest", [Namespace]:="http://schemas.datacontract.org/2004/07/ThemeManagerService.Classes"),  _
     System.SerializableAttribute()>  _
    Partial Public Class UploadImageRequest
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' The byte array is stored as given, not copied, so changing the array after assignment
        ''' changes what is sent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ImageDataField As Byte()
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ImageNameField As String
        
        ''' <summary>
        ''' Typed by the service's ImageType. The property of the same name below exposes it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ImageTypeField As ImageType
        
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
        Public Property ImageData() As Byte()
            Get
                Return Me.ImageDataField
            End Get
            Set
                ' Arrays compare by reference. A new array with identical bytes raises
                ' PropertyChanged, while editing the stored array in place raises nothing.
                If (Object.ReferenceEquals(Me.ImageDataField, value) <> true) Then
                    Me.ImageDataField = value
                    Me.RaisePropertyChanged("ImageData")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ImageName() As String
            Get
                Return Me.ImageNameField
            End Get
            Set
                ' Compared by reference, so a name built afresh with the same text still raises
                ' the event.
                If (Object.ReferenceEquals(Me.ImageNameField, value) <> true) Then
                    Me.ImageNameField = value
                    Me.RaisePropertyChanged("ImageName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ImageType() As ImageType
            Get
                Return Me.ImageTypeField
            End Get
            Set
                ' Compared with Equals, so reassigning the current type raises no event.
                If (Me.ImageTypeField.Equals(value) <> true) Then
                    Me.ImageTypeField = value
                    Me.RaisePropertyChanged("ImageType")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Uses the same copy-then-invoke step as SecurityDetails.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="UploadImageResult", [Namespace]:="http://schemas.datacontract.org/2004/07/ThemeManagerService.Classes"),  _
     System.SerializableAttribute()>  _
    Partial Public Class UploadImageResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' The only reply member. It stays False when the service does not send it.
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
        Public Property Success() As Boolean
            Get
                Return Me.SuccessField
            End Get
            Set
                ' Compared with Equals, so the event fires only when the flag actually flips.
                If (Me.SuccessField.Equals(value) <> true) Then
                    Me.SuccessField = value
                    Me.RaisePropertyChanged("Success")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Uses the same copy-then-invoke step as SecurityDetails.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
