Option Strict On
Option Explicit On

' Data contracts of the forms creator service that no file held, written from what their callers use.

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="FormStructureClass", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Partial Public Class FormStructureClass
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Holds any data members the service sends that this class does not declare, so an object that
    ''' is read and sent back keeps them. NonSerialized keeps this field out of binary serialization
    ''' only; the DataContractSerializer handles it through IExtensibleDataObject.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    ''' <summary>
    ''' The DataContractSerializer reads and writes these fields through the DataMember properties
    ''' below, so the wire names are the property names inside the contract namespace. OptionalField
    ''' matters only for binary serialization, where a missing field is left at its default.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CheckSumField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIDField As Integer

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CreatedByField As Integer

    ''' <summary>
    ''' An unset Date holds Date.MinValue and is still serialized, so a request that never assigns
    ''' CreatedOn sends that value rather than leaving it out.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CreatedOnField As Date

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DefaultStatusField As Integer

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DispatchOnlyField As Boolean

    ''' <summary>
    ''' Nothing until a caller or the deserializer assigns a collection, so code reading Documents
    ''' must handle Nothing as well as an empty list.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DocumentsField As System.Collections.ObjectModel.ObservableCollection(Of DesignOutput)

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormDataField As String

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormIDField As Integer

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormNameField As String

    ''' <summary>
    ''' Nothing until assigned. It carries one FormGroups object, not a list.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private GroupsField As FormGroups

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MetaDataLinkField As Integer

    ''' <summary>
    ''' An unset Method is FormMethodForm.None, the enum's zero member, and is serialized as None.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MethodField As FormMethodForm

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private OutputDocumentsField As System.Collections.ObjectModel.ObservableCollection(Of AssignedOutput)

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ParentFormIDField As Integer

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SQLTriggerStatusField As Integer

    ''' <summary>
    ''' Nothing until assigned. An unset value is serialized as a nil element, so the request then
    ''' carries no security details.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SecurityField As SecurityClass

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TemplateField As Boolean

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UserIDField As Integer

    ''' <summary>
    ''' Browsable(False) hides this from property grids. Unlike the other setters, it has no change
    ''' check and raises no PropertyChanged.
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
    ''' Value-typed setters compare with Equals, so assigning the current value, such as True to an
    ''' Active that is already True, stores nothing and raises no event.
    ''' </summary>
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

    ''' <summary>
    ''' Strings are compared by reference, not by content. Assigning a run-time built "ab" over an
    ''' equal but separate "ab" still stores it and raises PropertyChanged, while assigning the same
    ''' instance does not.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CheckSum() As String
        Get
            Return Me.CheckSumField
        End Get
        Set
            If (Object.ReferenceEquals(Me.CheckSumField, value) <> true) Then
                Me.CheckSumField = value
                Me.RaisePropertyChanged("CheckSum")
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
    Public Property CreatedBy() As Integer
        Get
            Return Me.CreatedByField
        End Get
        Set
            If (Me.CreatedByField.Equals(value) <> true) Then
                Me.CreatedByField = value
                Me.RaisePropertyChanged("CreatedBy")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date.Equals compares only ticks, so assigning the same instant with a different DateTimeKind
    ''' raises nothing and the stored Kind stays the old one.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CreatedOn() As Date
        Get
            Return Me.CreatedOnField
        End Get
        Set
            If (Me.CreatedOnField.Equals(value) <> true) Then
                Me.CreatedOnField = value
                Me.RaisePropertyChanged("CreatedOn")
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
    Public Property DispatchOnly() As Boolean
        Get
            Return Me.DispatchOnlyField
        End Get
        Set
            If (Me.DispatchOnlyField.Equals(value) <> true) Then
                Me.DispatchOnlyField = value
                Me.RaisePropertyChanged("DispatchOnly")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only replacing the collection raises PropertyChanged("Documents"). Adding or removing items
    ''' in the current collection is reported only by that collection's own CollectionChanged event.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Documents() As System.Collections.ObjectModel.ObservableCollection(Of DesignOutput)
        Get
            Return Me.DocumentsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.DocumentsField, value) <> true) Then
                Me.DocumentsField = value
                Me.RaisePropertyChanged("Documents")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Going from Nothing to "" counts as a change and raises the event, while assigning Nothing
    ''' over Nothing does not.
    ''' </summary>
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

    ''' <summary>
    ''' An unset FormID is 0 and is still serialized as 0, because these members keep the default of
    ''' emitting default values.
    ''' </summary>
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

    ''' <summary>
    ''' Changes made inside the FormGroups object raise PropertyChanged on that object only.
    ''' Handlers on this class hear about Groups only when a different instance is assigned.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Groups() As FormGroups
        Get
            Return Me.GroupsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.GroupsField, value) <> true) Then
                Me.GroupsField = value
                Me.RaisePropertyChanged("Groups")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property MetaDataLink() As Integer
        Get
            Return Me.MetaDataLinkField
        End Get
        Set
            If (Me.MetaDataLinkField.Equals(value) <> true) Then
                Me.MetaDataLinkField = value
                Me.RaisePropertyChanged("MetaDataLink")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The enum value is boxed for Equals, which compares the numbers, so setting Update (3) twice
    ''' in a row raises one event.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Method() As FormMethodForm
        Get
            Return Me.MethodField
        End Get
        Set
            If (Me.MethodField.Equals(value) <> true) Then
                Me.MethodField = value
                Me.RaisePropertyChanged("Method")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same rule as Documents: the event fires when the collection is replaced, not when its items
    ''' change.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property OutputDocuments() As System.Collections.ObjectModel.ObservableCollection(Of AssignedOutput)
        Get
            Return Me.OutputDocumentsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.OutputDocumentsField, value) <> true) Then
                Me.OutputDocumentsField = value
                Me.RaisePropertyChanged("OutputDocuments")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like FormID, an unset ParentFormID is sent as 0.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ParentFormID() As Integer
        Get
            Return Me.ParentFormIDField
        End Get
        Set
            If (Me.ParentFormIDField.Equals(value) <> true) Then
                Me.ParentFormIDField = value
                Me.RaisePropertyChanged("ParentFormID")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SQLTriggerStatus() As Integer
        Get
            Return Me.SQLTriggerStatusField
        End Get
        Set
            If (Me.SQLTriggerStatusField.Equals(value) <> true) Then
                Me.SQLTriggerStatusField = value
                Me.RaisePropertyChanged("SQLTriggerStatus")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Compared by reference like the other object members, so filling in fields of the current
    ''' SecurityClass raises nothing here.
    ''' </summary>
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
    Public Property Template() As Boolean
        Get
            Return Me.TemplateField
        End Get
        Set
            If (Me.TemplateField.Equals(value) <> true) Then
                Me.TemplateField = value
                Me.RaisePropertyChanged("Template")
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
    ''' VB declares a hidden PropertyChangedEvent field for this event, and RaisePropertyChanged
    ''' reads that field directly.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Every change-checking setter calls this with its own property name. The name must match the
    ''' property exactly for bound handlers to refresh the right value.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' Copying the delegate to a local first means that a handler removed on another thread
        ' between the check and the call cannot leave Nothing to invoke.
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            ' Handlers run synchronously on the thread running the setter, before the setter
            ' returns. During deserialization the setters run before any handler can be attached,
            ' so no events reach callers then.
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="FormGroups", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Partial Public Class FormGroups
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Same role as in FormStructureClass: keeps unknown members from the service so that a round
    ''' trip sends them back.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    ''' <summary>
    ''' As above, OptionalField applies only to binary serialization; the wire names come from the
    ''' DataMember properties.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CreatedByField As Integer

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CreatedOnField As Date

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DescriptionField As String

    ''' <summary>
    ''' An unset parent ID is 0 and is sent as 0.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormGrpParentIDField As Integer

    ''' <summary>
    ''' The field and its property keep the spelling FromGrpId, unlike FormGrpParentID. The wire
    ''' name is taken from the property name, so renaming the property would stop it matching the
    ''' service.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FromGrpIdField As Integer

    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private GroupNameField As String

    ''' <summary>
    ''' Hidden from property grids and set without a change check or event.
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
    Public Property CreatedBy() As Integer
        Get
            Return Me.CreatedByField
        End Get
        Set
            If (Me.CreatedByField.Equals(value) <> true) Then
                Me.CreatedByField = value
                Me.RaisePropertyChanged("CreatedBy")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CreatedOn() As Date
        Get
            Return Me.CreatedOnField
        End Get
        Set
            ' As in FormStructureClass, Date.Equals ignores DateTimeKind, so the same instant with
            ' another Kind is not stored.
            If (Me.CreatedOnField.Equals(value) <> true) Then
                Me.CreatedOnField = value
                Me.RaisePropertyChanged("CreatedOn")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Description() As String
        Get
            Return Me.DescriptionField
        End Get
        Set
            ' Reference comparison: an equal but separate string still counts as a change and
            ' raises the event.
            If (Object.ReferenceEquals(Me.DescriptionField, value) <> true) Then
                Me.DescriptionField = value
                Me.RaisePropertyChanged("Description")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormGrpParentID() As Integer
        Get
            Return Me.FormGrpParentIDField
        End Get
        Set
            If (Me.FormGrpParentIDField.Equals(value) <> true) Then
                Me.FormGrpParentIDField = value
                Me.RaisePropertyChanged("FormGrpParentID")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FromGrpId() As Integer
        Get
            Return Me.FromGrpIdField
        End Get
        Set
            ' Equals on Integer: assigning 7 when FromGrpId is already 7 raises nothing.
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
            ' GroupName follows the same reference rule, and Nothing and "" count as different
            ' values here.
            If (Object.ReferenceEquals(Me.GroupNameField, value) <> true) Then
                Me.GroupNameField = value
                Me.RaisePropertyChanged("GroupName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of the event on FormStructureClass, so subscribe to each object whose changes
    ''' matter.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' Same local copy as in FormStructureClass, so a handler removed on another thread between
        ' the check and the call causes no NullReferenceException.
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

