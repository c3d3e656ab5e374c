' Defines the data contracts exchanged with a remote forms service for form groups, group-to-form
' assignments and online form lists, each class being a property bag that DataContractSerializer
' maps to and from message elements. FormGroupStructureResult nests collections of
' FormGroupsResult and AssignFormGroupsResult, and AssignFormsOnlineResult wraps one
' AssignOnlineFormList, which in turn holds one OnlineForm. Every class follows the same pattern:
' optional backing fields, an ExtensionData slot that keeps unrecognised incoming members, and
' setters that raise PropertyChanged only when the stored value actually changes. The classes call
' none of each other's methods and relate only through typed properties. Nothing validates values,
' so ids start at 0, flags at False and references at Nothing until set or deserialized.
Option Strict On
Option Explicit On

Imports System
Imports System.Runtime.Serialization


''' <summary>
''' The explicit Name and Namespace fix this contract's identity on the wire, so the VB class could
''' be renamed freely but these two strings must keep matching the service. Serializable also
''' enables formatter-based serialization, which is where the field-level OptionalField and
''' NonSerialized markers take effect. DebuggerStepThrough makes the debugger step over these
''' accessors.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="FormGroupsResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class FormGroupsResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Excluded from formatter serialization, so unknown members captured here survive only a data
    ''' contract round trip, not a Serializable one.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets formatter deserialization accept a stream that lacks this field; it then
    ''' keeps its default, False for this flag.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CHECKSUMField As String
    
    ''' <summary>
    ''' Stays Nothing until the service sends an Errors element or a caller assigns one, so readers
    ''' must check for Nothing before enumerating.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
    ''' <summary>
    ''' An Integer defaults to 0, so a missing FormID element cannot be told apart from one sent
    ''' with the value 0.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FromGrpIdField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private GroupNameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private GroupParentIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SuccessField As Boolean
    
    ''' <summary>
    ''' On read the serializer stores elements it has no member for here, and on write it emits them
    ''' again, so data from a newer contract is not lost when an instance is sent back.
    ''' Browsable(False) hides it from property grids, and unlike the other setters this one raises
    ''' no PropertyChanged.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>  _
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property
    
    ''' <summary>
    ''' DataMember without a Name uses the property name as the element name, so renaming any of
    ''' these properties changes the wire format. IsRequired defaults to false, so an absent element
    ''' just leaves the default; with no Order given, members are written in alphabetical order,
    ''' which the declarations here follow.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Active() As Boolean
        Get
            Return Me.ActiveField
        End Get
        Set
            ' Value types compare by Equals, so only a real change notifies: Active False set to
            ' False raises nothing, False set to True raises "Active" once.
            If (Me.ActiveField.Equals(value) <> true) Then
                Me.ActiveField = value
                Me.RaisePropertyChanged("Active")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CHECKSUM() As String
        Get
            Return Me.CHECKSUMField
        End Get
        Set
            ' Strings are compared by reference, not text, so assigning a different string
            ' instance holding the same characters still raises "CHECKSUM", while Nothing assigned
            ' over Nothing raises nothing.
            If (Object.ReferenceEquals(Me.CHECKSUMField, value) <> true) Then
                Me.CHECKSUMField = value
                Me.RaisePropertyChanged("CHECKSUM")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Errors() As System.Collections.ObjectModel.ObservableCollection(Of Errors)
        Get
            Return Me.ErrorsField
        End Get
        Set
            ' Reassigning the same collection instance raises nothing even if its items changed
            ' meanwhile; item changes surface only through the collection's own CollectionChanged
            ' event, not through this property.
            If (Object.ReferenceEquals(Me.ErrorsField, value) <> true) Then
                Me.ErrorsField = value
                Me.RaisePropertyChanged("Errors")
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
    
    ''' <summary>
    ''' The property name is the element name the service uses, so it has to stay spelled exactly as
    ''' written.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FromGrpId() As Integer
        Get
            Return Me.FromGrpIdField
        End Get
        Set
            If (Me.FromGrpIdField.Equals(value) <> true) Then
                Me.FromGrpIdField = value
                Me.RaisePropertyChanged("FromGrpId")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property GroupName() As String
        Get
            Return Me.GroupNameField
        End Get
        Set
            ' Same reference comparison as CHECKSUM: a new string with identical text still
            ' triggers "GroupName".
            If (Object.ReferenceEquals(Me.GroupNameField, value) <> true) Then
                Me.GroupNameField = value
                Me.RaisePropertyChanged("GroupName")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Defaults to 0 when the element is absent, which is indistinguishable from an explicit parent
    ''' id of 0.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property GroupParentID() As Integer
        Get
            Return Me.GroupParentIDField
        End Get
        Set
            If (Me.GroupParentIDField.Equals(value) <> true) Then
                Me.GroupParentIDField = value
                Me.RaisePropertyChanged("GroupParentID")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Success and Errors are independent members; nothing here keeps them consistent, so Success
    ''' True alongside a non-empty Errors collection is representable.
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
    
    ''' <summary>
    ''' Handlers run synchronously on whatever thread calls the setter, including the deserializer's
    ''' thread while a message is being read.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' RaiseEvent in VB does nothing when no handler is attached, so setters work before anyone
    ''' subscribes. The name passed in must match the property name exactly, or bound listeners will
    ''' not refresh that property.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Groups three collections in one response: group-to-form assignments, company form groups and
''' company forms, plus the shared Success and Errors status pair.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="FormGroupStructureResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class FormGroupStructureResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private AssignGroups_FormsField As System.Collections.ObjectModel.ObservableCollection(Of AssignFormGroupsResult)
    
    ''' <summary>
    ''' Field and property keep the spelling ComapnyFormGroups because the property name is the
    ''' element name the contract expects.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ComapnyFormGroupsField As System.Collections.ObjectModel.ObservableCollection(Of FormGroupsResult)
    
    ''' <summary>
    ''' Holds FormStructureReturnClass items, a contract type not defined in this file; this class
    ''' only stores the collection.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyFormField As System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SuccessField As Boolean
    
    <System.ComponentModel.Browsable(False)>  _
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property
    
    ''' <summary>
    ''' The underscore is part of the element name, so AssignGroups_Forms must keep it to bind
    ''' during deserialization.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property AssignGroups_Forms() As System.Collections.ObjectModel.ObservableCollection(Of AssignFormGroupsResult)
        Get
            Return Me.AssignGroups_FormsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.AssignGroups_FormsField, value) <> true) Then
                Me.AssignGroups_FormsField = value
                Me.RaisePropertyChanged("AssignGroups_Forms")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Changing this spelling would make the serializer stop filling this collection, leaving it
    ''' Nothing after every read.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ComapnyFormGroups() As System.Collections.ObjectModel.ObservableCollection(Of FormGroupsResult)
        Get
            Return Me.ComapnyFormGroupsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.ComapnyFormGroupsField, value) <> true) Then
                Me.ComapnyFormGroupsField = value
                Me.RaisePropertyChanged("ComapnyFormGroups")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Reference comparison applies: replacing the list with a new but equal-looking collection
    ''' still raises "CompanyForm".
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CompanyForm() As System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass)
        Get
            Return Me.CompanyFormField
        End Get
        Set
            If (Object.ReferenceEquals(Me.CompanyFormField, value) <> true) Then
                Me.CompanyFormField = value
                Me.RaisePropertyChanged("CompanyForm")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Errors() As System.Collections.ObjectModel.ObservableCollection(Of Errors)
        Get
            Return Me.ErrorsField
        End Get
        Set
            ' Each of these classes keeps its own Errors member; the collection is not shared with
            ' the nested results, which carry their own.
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
            ' Assigning True over True raises nothing; only a flip from False to True or back
            ' notifies "Success".
            If (Me.SuccessField.Equals(value) <> true) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Each contract class declares its own copy of this helper and event, since they share no base
    ''' class beyond Object.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Carries one assignment of a form to a group for a company, pairing FormID with FromGrpId, plus
''' the same Active flag and Success and Errors status as FormGroupsResult.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="AssignFormGroupsResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class AssignFormGroupsResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean
    
    ''' <summary>
    ''' Defaults to 0 when the element is missing.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FromGrpIdField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SuccessField As Boolean
    
    <System.ComponentModel.Browsable(False)>  _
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
            ' For example CompanyID 5 set to 5 raises nothing, while 5 set to 7 raises "CompanyID"
            ' once.
            If (Me.CompanyIDField.Equals(value) <> true) Then
                Me.CompanyIDField = value
                Me.RaisePropertyChanged("CompanyID")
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
    
    ''' <summary>
    ''' Same element name as FromGrpId in FormGroupsResult, so the two contracts line up on this
    ''' member.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FromGrpId() As Integer
        Get
            Return Me.FromGrpIdField
        End Get
        Set
            If (Me.FromGrpIdField.Equals(value) <> true) Then
                Me.FromGrpIdField = value
                Me.RaisePropertyChanged("FromGrpId")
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
''' Wraps a single AssignOnlineFormList rather than a collection, alongside the usual Success and
''' Errors status.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="AssignFormsOnlineResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class AssignFormsOnlineResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
    ''' <summary>
    ''' Nothing until the service returns a FormsReturn element or a caller assigns one, so readers
    ''' must check it before drilling into its members.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormsReturnField As AssignOnlineFormList
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SuccessField As Boolean
    
    <System.ComponentModel.Browsable(False)>  _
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
    Public Property FormsReturn() As AssignOnlineFormList
        Get
            Return Me.FormsReturnField
        End Get
        Set
            ' Replacing FormsReturn with another instance raises "FormsReturn" here, but edits
            ' made inside the existing instance raise only that instance's own PropertyChanged, so
            ' a listener that needs both must subscribe to both objects.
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
''' Describes the online forms assigned to a company and user: parallel-looking lists of form ids
''' and names, one OnlineForm, a Security object and an Active flag.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="AssignOnlineFormList", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class AssignOnlineFormList
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIDField As Integer
    
    ''' <summary>
    ''' Unlike the single Integer FormID in the other contracts, this one is a collection of
    ''' Integers; each contract resolves its own members, so the shared name causes no clash.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormIDField As System.Collections.ObjectModel.ObservableCollection(Of Integer)
    
    ''' <summary>
    ''' Kept separately from FormID; nothing in this class ties the two collections' lengths or
    ''' positions together, so callers must not assume index i in one matches index i in the other.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormNameField As System.Collections.ObjectModel.ObservableCollection(Of String)
    
    ''' <summary>
    ''' Holds at most one OnlineForm, even though FormID and FormName can list several.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private OnlineFormField As OnlineForm
    
    ''' <summary>
    ''' Typed as SecurityClass, a contract defined outside this file; this class only stores and
    ''' forwards the reference.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SecurityField As SecurityClass
    
    ''' <summary>
    ''' Defaults to 0 when the element is absent, the same as an explicit user id of 0.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UserIDField As Integer
    
    <System.ComponentModel.Browsable(False)>  _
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
    Public Property FormID() As System.Collections.ObjectModel.ObservableCollection(Of Integer)
        Get
            Return Me.FormIDField
        End Get
        Set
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
            ' Like FormID, reassigning the same collection instance after adding names raises no
            ' "FormName" notification.
            If (Object.ReferenceEquals(Me.FormNameField, value) <> true) Then
                Me.FormNameField = value
                Me.RaisePropertyChanged("FormName")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property OnlineForm() As OnlineForm
        Get
            Return Me.OnlineFormField
        End Get
        Set
            If (Object.ReferenceEquals(Me.OnlineFormField, value) <> true) Then
                Me.OnlineFormField = value
                Me.RaisePropertyChanged("OnlineForm")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Security() As SecurityClass
        Get
            Return Me.SecurityField
        End Get
        Set
            ' Reference comparison: assigning the same SecurityClass instance again raises nothing
            ' even if its contents changed.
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
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Describes one online form by id, name, address and an identifier string; it is the only class
''' here without the Success and Errors status pair.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="OnlineForm", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class OnlineForm
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormIDField As Integer
    
    ''' <summary>
    ''' Nothing until the service supplies a name or a caller assigns one.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormNameField As String
    
    ''' <summary>
    ''' Stored as plain text and never parsed or checked here, so any string, including Nothing, is
    ''' accepted as the address.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormURLField As String
    
    ''' <summary>
    ''' Held as a String rather than System.Guid, so any text deserializes without a format check
    ''' and comparisons are by reference in the setter, not by parsed value.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private GUIDField As String
    
    <System.ComponentModel.Browsable(False)>  _
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormID() As Integer
        Get
            Return Me.FormIDField
        End Get
        Set
            ' A FormID of 0 set to 0 raises nothing; only a different integer notifies "FormID".
            If (Me.FormIDField.Equals(value) <> true) Then
                Me.FormIDField = value
                Me.RaisePropertyChanged("FormID")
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
    Public Property FormURL() As String
        Get
            Return Me.FormURLField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FormURLField, value) <> true) Then
                Me.FormURLField = value
                Me.RaisePropertyChanged("FormURL")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property GUID() As String
        Get
            Return Me.GUIDField
        End Get
        Set
            If (Object.ReferenceEquals(Me.GUIDField, value) <> true) Then
                Me.GUIDField = value
                Me.RaisePropertyChanged("GUID")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Same notify helper as the other contracts; it passes Me as the sender so a listener attached
    ''' to several OnlineForm instances can tell which one changed.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class
