' Defines five serializable data contracts (IndexValues, SubmissionItem, DataFile, FTPClass and
' WCFClass), whose values DataContractSerializer reads and writes, plus three enums nested in
' FTPClass. Every class uses the same pattern: a private backing field for each value, a public
' property marked as a data member, and a setter that stores the value and raises PropertyChanged
' only when it differs from the stored one. Each class also keeps an ExtensionData object, so
' elements the contract does not know survive a read-then-write round trip. The classes share no
' state, and FTPClass refers only to its own nested enums. No call order is required, except that
' a PropertyChanged handler must be attached before the changes it should observe.
Option Strict On
Option Explicit On



''' <summary>
''' Holds three strings (IndexMappedField, IndexName, IndexValue) and the IsMeta flag. The explicit
''' Name in DataContractAttribute fixes the wire name, so renaming the VB class leaves the XML
''' unchanged. Renaming a property does change its element name, because these DataMemberAttributes
''' carry no Name. DebuggerStepThrough makes the debugger step over these members. Serializable,
''' together with the field attributes below, also allows binary serialization of the fields
''' themselves.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="IndexValues", [Namespace]:="http://schemas.datacontract.org/2004/07/FormationDocumentUpload"),  _
 System.SerializableAttribute()>  _
Public Class IndexValues
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' NonSerialized keeps binary serialization away from this field. It is only filled through the
    ''' ExtensionData property and stays Nothing until something assigns it.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets binary deserialization accept data that lacks this field, leaving it at
    ''' its type default. The same holds for every field marked this way in the file.
    ''' DataContractSerializer ignores these fields and works through the properties instead.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private IndexMappedFieldField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private IndexNameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private IndexValueField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private IsMetaField As Boolean
    
    ''' <summary>
    ''' Holds elements that arrived for this contract but match no data member, and writes them back
    ''' on the next serialization. The setter assigns without the change check and raises no
    ''' PropertyChanged. Browsable(false) keeps the property out of property grids.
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
    Public Property IndexMappedField() As String
        Get
            Return Me.IndexMappedFieldField
        End Get
        Set
            ' Strings are compared by reference, not by content. Assigning Nothing when the field
            ' is already Nothing raises nothing. Assigning a separately built string with the same
            ' text as the stored one still replaces it and raises the event.
            If (Object.ReferenceEquals(Me.IndexMappedFieldField, value) <> true) Then
                Me.IndexMappedFieldField = value
                Me.RaisePropertyChanged("IndexMappedField")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property IndexName() As String
        Get
            Return Me.IndexNameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.IndexNameField, value) <> true) Then
                Me.IndexNameField = value
                Me.RaisePropertyChanged("IndexName")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property IndexValue() As String
        Get
            Return Me.IndexValueField
        End Get
        Set
            If (Object.ReferenceEquals(Me.IndexValueField, value) <> true) Then
                Me.IndexValueField = value
                Me.RaisePropertyChanged("IndexValue")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property IsMeta() As Boolean
        Get
            Return Me.IsMetaField
        End Get
        Set
            ' Value types are compared with Equals, so setting IsMeta to its current value does
            ' nothing. From the default False, setting True raises one event, and setting True
            ' again raises none.
            If (Me.IsMetaField.Equals(value) <> true) Then
                Me.IsMetaField = value
                Me.RaisePropertyChanged("IsMeta")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' This event implements INotifyPropertyChanged, so handlers attached through the interface and
    ''' through the class land in the same delegate list.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Called by every setter in this class. The name passed must match the property name exactly,
    ''' because listeners look the property up by that string.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' PropertyChangedEvent is the hidden delegate field VB creates for the event. Copying it
        ' to a local before the test means a handler removed on another thread between the test
        ' and the call cannot leave a null delegate to invoke.
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        ' With no subscribers the delegate is Nothing, so the new value is stored without any
        ' notification.
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Holds a submission's integer identifiers (SubmissionID, FormInstanceID, FormStructureID), an
''' integer Status, a FormName string, a Details string, and created and updated dates. Its members
''' are not marked required, so elements missing from incoming data leave them at their defaults: 0
''' for the integers, Nothing for the strings and Date.MinValue for the dates.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="SubmissionItem", [Namespace]:="http://schemas.datacontract.org/2004/07/FormationDocumentUpload"),  _
 System.SerializableAttribute()>  _
Public Class SubmissionItem
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' DataContractSerializer writes members that have no Order in alphabetical order. That matches
    ''' the order of these fields, so the XML runs DateCreated, DateUpdated, Details,
    ''' FormInstanceID, FormName, FormStructureID, Status, SubmissionID.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DateCreatedField As Date
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DateUpdatedField As Date
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DetailsField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormInstanceIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormNameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormStructureIDField As Integer
    
    ''' <summary>
    ''' Status is a plain Integer, so any number is stored and serialized as given; nothing in this
    ''' class limits its range.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private StatusField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SubmissionIDField As Integer
    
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
    Public Property DateCreated() As Date
        Get
            Return Me.DateCreatedField
        End Get
        Set
            ' Date.Equals compares ticks only, not Kind. Storing a Utc date over a Local one with
            ' the same ticks therefore raises no event and keeps the old Kind in the field.
            If (Me.DateCreatedField.Equals(value) <> true) Then
                Me.DateCreatedField = value
                Me.RaisePropertyChanged("DateCreated")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DateUpdated() As Date
        Get
            Return Me.DateUpdatedField
        End Get
        Set
            ' Follows the same tick comparison as DateCreated. The two dates are independent, and
            ' neither setter touches the other.
            If (Me.DateUpdatedField.Equals(value) <> true) Then
                Me.DateUpdatedField = value
                Me.RaisePropertyChanged("DateUpdated")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Details() As String
        Get
            Return Me.DetailsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.DetailsField, value) <> true) Then
                Me.DetailsField = value
                Me.RaisePropertyChanged("Details")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormInstanceID() As Integer
        Get
            Return Me.FormInstanceIDField
        End Get
        Set
            If (Me.FormInstanceIDField.Equals(value) <> true) Then
                Me.FormInstanceIDField = value
                Me.RaisePropertyChanged("FormInstanceID")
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
    Public Property Status() As Integer
        Get
            Return Me.StatusField
        End Get
        Set
            If (Me.StatusField.Equals(value) <> true) Then
                Me.StatusField = value
                Me.RaisePropertyChanged("Status")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SubmissionID() As Integer
        Get
            Return Me.SubmissionIDField
        End Get
        Set
            ' SubmissionItem and DataFile each carry a SubmissionID, but nothing in this file
            ' links the two values or checks that they agree.
            If (Me.SubmissionIDField.Equals(value) <> true) Then
                Me.SubmissionIDField = value
                Me.RaisePropertyChanged("SubmissionID")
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
''' Describes one file: its integer DataFileID and Status, the SubmissionID it carries, Filename,
''' FileLocation, FileIdentity and Details strings, a DownloadDate and a ToDelete flag. Every
''' property uses the same compare-then-notify setter as IndexValues, so the string properties
''' notify on any new reference and the value types notify only on a changed value.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="DataFile", [Namespace]:="http://schemas.datacontract.org/2004/07/FormationDocumentUpload"),  _
 System.SerializableAttribute()>  _
Public Class DataFile
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DataFileIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DetailsField As String
    
    ''' <summary>
    ''' DownloadDate is Date.MinValue until it is set or read from incoming data. A zero-tick date
    ''' is that value, and assigning it over the default raises no event.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DownloadDateField As Date
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FileIdentityField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FileLocationField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FilenameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private StatusField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SubmissionIDField As Integer
    
    ''' <summary>
    ''' ToDelete starts as False. Only a real change, such as False to True, raises PropertyChanged
    ''' for it.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ToDeleteField As Boolean
    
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
    Public Property DataFileID() As Integer
        Get
            Return Me.DataFileIDField
        End Get
        Set
            If (Me.DataFileIDField.Equals(value) <> true) Then
                Me.DataFileIDField = value
                Me.RaisePropertyChanged("DataFileID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Details() As String
        Get
            Return Me.DetailsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.DetailsField, value) <> true) Then
                Me.DetailsField = value
                Me.RaisePropertyChanged("Details")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DownloadDate() As Date
        Get
            Return Me.DownloadDateField
        End Get
        Set
            ' Like the other Date setters, this compares ticks and ignores Kind, so a re-assigned
            ' date that differs only in Kind is not stored.
            If (Me.DownloadDateField.Equals(value) <> true) Then
                Me.DownloadDateField = value
                Me.RaisePropertyChanged("DownloadDate")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FileIdentity() As String
        Get
            Return Me.FileIdentityField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FileIdentityField, value) <> true) Then
                Me.FileIdentityField = value
                Me.RaisePropertyChanged("FileIdentity")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FileLocation() As String
        Get
            Return Me.FileLocationField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FileLocationField, value) <> true) Then
                Me.FileLocationField = value
                Me.RaisePropertyChanged("FileLocation")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Filename() As String
        Get
            Return Me.FilenameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FilenameField, value) <> true) Then
                Me.FilenameField = value
                Me.RaisePropertyChanged("Filename")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Status() As Integer
        Get
            Return Me.StatusField
        End Get
        Set
            If (Me.StatusField.Equals(value) <> true) Then
                Me.StatusField = value
                Me.RaisePropertyChanged("Status")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SubmissionID() As Integer
        Get
            Return Me.SubmissionIDField
        End Get
        Set
            If (Me.SubmissionIDField.Equals(value) <> true) Then
                Me.SubmissionIDField = value
                Me.RaisePropertyChanged("SubmissionID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ToDelete() As Boolean
        Get
            Return Me.ToDeleteField
        End Get
        Set
            If (Me.ToDeleteField.Equals(value) <> true) Then
                Me.ToDeleteField = value
                Me.RaisePropertyChanged("ToDelete")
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
''' Holds connection settings: Host, Port, Username, Password and Keyfile strings, an integer FTPID,
''' and three choices typed by the enums nested below. Port is kept as a String, so no numeric check
''' happens here, and an empty or non-numeric value is stored and serialized as given.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="FTPClass", [Namespace]:="http://schemas.datacontract.org/2004/07/FormationDocumentUpload"),  _
 System.SerializableAttribute()>  _
Public Class FTPClass
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FTPIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private HostField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private KeyfileField As String
    
    ''' <summary>
    ''' Enum fields default to the member numbered 0. A new instance, or one deserialized without
    ''' these elements, therefore has LoginType AnnonyMouse, Protocol FTP and TransferMode Active.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private LoginTypeField As LoginTypes
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private PasswordField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private PortField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ProtocolField As ProtocolTypes
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TransferModeField As TransferModeTypes
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UsernameField As String
    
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
    Public Property FTPID() As Integer
        Get
            Return Me.FTPIDField
        End Get
        Set
            If (Me.FTPIDField.Equals(value) <> true) Then
                Me.FTPIDField = value
                Me.RaisePropertyChanged("FTPID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Host() As String
        Get
            Return Me.HostField
        End Get
        Set
            If (Object.ReferenceEquals(Me.HostField, value) <> true) Then
                Me.HostField = value
                Me.RaisePropertyChanged("Host")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Keyfile() As String
        Get
            Return Me.KeyfileField
        End Get
        Set
            If (Object.ReferenceEquals(Me.KeyfileField, value) <> true) Then
                Me.KeyfileField = value
                Me.RaisePropertyChanged("Keyfile")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property LoginType() As LoginTypes
        Get
            Return Me.LoginTypeField
        End Get
        Set
            ' Equals on an enum compares the underlying numbers. Setting Normal over Normal raises
            ' nothing, while switching from AnnonyMouse (0) to Normal (1) raises one event.
            If (Me.LoginTypeField.Equals(value) <> true) Then
                Me.LoginTypeField = value
                Me.RaisePropertyChanged("LoginType")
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
    Public Property Port() As String
        Get
            Return Me.PortField
        End Get
        Set
            If (Object.ReferenceEquals(Me.PortField, value) <> true) Then
                Me.PortField = value
                Me.RaisePropertyChanged("Port")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Protocol() As ProtocolTypes
        Get
            Return Me.ProtocolField
        End Get
        Set
            If (Me.ProtocolField.Equals(value) <> true) Then
                Me.ProtocolField = value
                Me.RaisePropertyChanged("Protocol")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property TransferMode() As TransferModeTypes
        Get
            Return Me.TransferModeField
        End Get
        Set
            If (Me.TransferModeField.Equals(value) <> true) Then
                Me.TransferModeField = value
                Me.RaisePropertyChanged("TransferMode")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Username() As String
        Get
            Return Me.UsernameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.UsernameField, value) <> true) Then
                Me.UsernameField = value
                Me.RaisePropertyChanged("Username")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Same copy-then-invoke pattern as in the other classes. A handler may run on whatever thread
    ''' the setter was called from.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
    
    ''' <summary>
    ''' Each nested enum has its own contract name, the outer class name and the enum name joined by
    ''' a dot, so the wire type name stays fixed if the VB enum is renamed.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="FTPClass.LoginTypes", [Namespace]:="http://schemas.datacontract.org/2004/07/FormationDocumentUpload")>  _
    Public Enum LoginTypes
        
        ''' <summary>
        ''' EnumMember without a Value serializes the member's name as text, so renaming AnnonyMouse
        ''' or Normal changes the XML, while VB code compares the numbers 0 and 1.
        ''' DataContractSerializer rejects a number with no named member, such as CType(2,
        ''' LoginTypes), when serializing.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        AnnonyMouse = 0
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Normal = 1
    End Enum
    
    ''' <summary>
    ''' Two protocol choices. FTP is 0, so it is the default for any FTPClass whose Protocol was
    ''' never set.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="FTPClass.ProtocolTypes", [Namespace]:="http://schemas.datacontract.org/2004/07/FormationDocumentUpload")>  _
    Public Enum ProtocolTypes
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        FTP = 0
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        FTPS = 1
    End Enum
    
    ''' <summary>
    ''' Two transfer modes. Active is 0, so it is the default, and only an explicit Passive (1)
    ''' changes it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="FTPClass.TransferModeTypes", [Namespace]:="http://schemas.datacontract.org/2004/07/FormationDocumentUpload")>  _
    Public Enum TransferModeTypes
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Active = 0
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Passive = 1
    End Enum
End Class

''' <summary>
''' Holds URL, Path and Password strings and an integer WCFID. It uses the same setter pattern as
''' the other classes, so the three strings notify on any new reference and WCFID notifies only on a
''' changed number.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="WCFClass", [Namespace]:="http://schemas.datacontract.org/2004/07/FormationDocumentUpload"),  _
 System.SerializableAttribute()>  _
Public Class WCFClass
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' As in the other classes, only the ExtensionData property reads or writes this field, and
    ''' binary serialization skips it.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private PasswordField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private PathField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private URLField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private WCFIDField As Integer
    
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
    Public Property Password() As String
        Get
            Return Me.PasswordField
        End Get
        Set
            ' Reference comparison again: assigning the same string instance twice raises one
            ' event, and assigning Nothing over a non-empty value raises one.
            If (Object.ReferenceEquals(Me.PasswordField, value) <> true) Then
                Me.PasswordField = value
                Me.RaisePropertyChanged("Password")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Path() As String
        Get
            Return Me.PathField
        End Get
        Set
            If (Object.ReferenceEquals(Me.PathField, value) <> true) Then
                Me.PathField = value
                Me.RaisePropertyChanged("Path")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property URL() As String
        Get
            Return Me.URLField
        End Get
        Set
            If (Object.ReferenceEquals(Me.URLField, value) <> true) Then
                Me.URLField = value
                Me.RaisePropertyChanged("URL")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property WCFID() As Integer
        Get
            Return Me.WCFIDField
        End Get
        Set
            ' From the default 0, assigning 0 raises nothing, while assigning 5 stores it and
            ' raises one PropertyChanged for WCFID.
            If (Me.WCFIDField.Equals(value) <> true) Then
                Me.WCFIDField = value
                Me.RaisePropertyChanged("WCFID")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' A new PropertyChangedEventArgs is created for each notification, and none is allocated when
    ''' no handler is attached.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
