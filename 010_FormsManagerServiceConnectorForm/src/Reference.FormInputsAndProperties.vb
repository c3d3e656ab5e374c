' Defines two data contracts, FormInputs and FormProperties, that move form field definitions and
' form property or search values between this client and a service through WCF data contract
' serialization. Each class keeps its values in private backing fields and exposes them through
' DataMember properties. The setters write the field and raise PropertyChanged only when the new
' value is not treated as equal to the old one, so bound UI sees a notification only for an actual
' assignment change. Each class also holds an ExtensionDataObject, so members the other side sends
' but this contract does not declare are kept and sent back on a round trip. FormProperties nests
' a MetaDataSearch name/value pair and a PropertyType enum, and FormInputs nests a Type enum that
' labels the kind of input.
Option Strict On
Option Explicit On



''' <summary>
''' FormInputs describes one input on a form: its label, kind, condition, owning form, optional
''' selection list and search text. The DataContract name and namespace must match what the service
''' uses, or the serializer will not map incoming XML onto this class. Serializable also lets
''' formatter-based serializers handle it. DebuggerStepThrough makes the debugger step over these
''' trivial accessors.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="FormInputs", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Public Class FormInputs
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Excluded from formatter serialization by NonSerialized. It is filled only by the data
    ''' contract serializer with members it does not recognise, which it writes back out when this
    ''' object is serialized again.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets formatter deserialization accept a stream that lacks this field. The
    ''' field then keeps its default, which is Nothing for strings and 0 for integers and enums.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ConditionField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private IdField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private LabelField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MyTypeField As FormInputs.Type
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private RefField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SearchItField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SelectionListField As System.Collections.ObjectModel.ObservableCollection(Of String)
    
    <Global.System.ComponentModel.BrowsableAttribute(false)>  _
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            ' Assigning ExtensionData raises no PropertyChanged. Browsable(false) hides the
            ' property from property grids, because it is plumbing for the serializer rather than
            ' form data.
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Condition() As String
        Get
            Return Me.ConditionField
        End Get
        Set
            ' Strings are compared by reference, not by text. Assigning a different instance with
            ' the same characters, for example a freshly built "Total" over an existing "Total",
            ' still raises PropertyChanged. Assigning Nothing when the field is already Nothing
            ' raises nothing.
            If (Object.ReferenceEquals(Me.ConditionField, value) <> true) Then
                Me.ConditionField = value
                Me.RaisePropertyChanged("Condition")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormID() As Integer
        Get
            Return Me.FormIDField
        End Get
        Set
            ' Integer.Equals compares by value, so setting FormID to 5 when it already holds 5
            ' skips both the write and the notification.
            If (Me.FormIDField.Equals(value) <> true) Then
                Me.FormIDField = value
                Me.RaisePropertyChanged("FormID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Id() As Integer
        Get
            Return Me.IdField
        End Get
        Set
            ' Same value check as FormID. Id and FormID are independent fields, and nothing here
            ' ties one to the other.
            If (Me.IdField.Equals(value) <> true) Then
                Me.IdField = value
                Me.RaisePropertyChanged("Id")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Label() As String
        Get
            Return Me.LabelField
        End Get
        Set
            If (Object.ReferenceEquals(Me.LabelField, value) <> true) Then
                Me.LabelField = value
                Me.RaisePropertyChanged("Label")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property MyType() As FormInputs.Type
        Get
            Return Me.MyTypeField
        End Get
        Set
            ' Enum Equals compares the underlying values. Setting MyType to Check on a new
            ' instance, where the field defaults to Check, raises no event.
            If (Me.MyTypeField.Equals(value) <> true) Then
                Me.MyTypeField = value
                Me.RaisePropertyChanged("MyType")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Ref() As String
        Get
            Return Me.RefField
        End Get
        Set
            If (Object.ReferenceEquals(Me.RefField, value) <> true) Then
                Me.RefField = value
                Me.RaisePropertyChanged("Ref")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SearchIt() As String
        Get
            Return Me.SearchItField
        End Get
        Set
            If (Object.ReferenceEquals(Me.SearchItField, value) <> true) Then
                Me.SearchItField = value
                Me.RaisePropertyChanged("SearchIt")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SelectionList() As System.Collections.ObjectModel.ObservableCollection(Of String)
        Get
            Return Me.SelectionListField
        End Get
        Set
            ' Only a different collection instance counts as a change. Re-assigning the same
            ' collection after editing its items raises nothing here.
            If (Object.ReferenceEquals(Me.SelectionListField, value) <> true) Then
                Me.SelectionListField = value
                Me.RaisePropertyChanged("SelectionList")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' RaiseEvent is a no-op when no handler is attached, so setters are cheap when nothing is
    ''' bound. Handlers run synchronously on the thread that called the setter, before the setter
    ''' returns.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="FormInputs.Type", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService")>  _
    Public Enum Type
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Check = 0
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Radio = 1
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Selection = 2
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Text = 3
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Numeric = 4
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Currency = 5
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        NumberSummary = 6
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        multiSelect = 7
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        YesNo = 8
        
        ''' <summary>
        ''' Lower-case member names like float and multiSelect are serialized exactly as written, so
        ''' their casing is part of the contract.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        float = 9
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        profile = 10
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        signature = 11
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        table = 12
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Number = 13
    End Enum
End Class

''' <summary>
''' FormProperties carries one property or filter about a form. That is a condition text, a
''' start/end date pair, filled form, form set, status and user identifiers, a metadata name/value
''' item, and a PropertyType saying which kind of property it is. It uses the same contract,
''' notification and extension data scheme as FormInputs.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="FormProperties", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Public Class FormProperties
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ConditionField As String
    
    ''' <summary>
    ''' When not supplied, DateEnd and DateStart stay at DateTime.MinValue rather than being empty,
    ''' so code reading them cannot tell "not sent" from that value.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DateEndField As System.DateTime
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DateStartField As System.DateTime
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FilledFormIDField As Integer
    
    ''' <summary>
    ''' FormSetID is a string here, while the other identifiers in this class are integers.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormSetIDField As String
    
    ''' <summary>
    ''' MetaDataItem holds a reference to a nested object. It stays Nothing unless one is assigned
    ''' or deserialized.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MetaDataItemField As FormProperties.MetaDataSearch
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private StatusIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TypeField As FormProperties.PropertyType
    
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
    Public Property Condition() As String
        Get
            Return Me.ConditionField
        End Get
        Set
            If (Object.ReferenceEquals(Me.ConditionField, value) <> true) Then
                Me.ConditionField = value
                Me.RaisePropertyChanged("Condition")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DateEnd() As Date
        Get
            Return Me.DateEndField
        End Get
        Set
            ' DateTime.Equals compares only the tick count and ignores Kind. Replacing a Local
            ' time with the same ticks marked Utc raises no DateEnd notification.
            If (Me.DateEndField.Equals(value) <> true) Then
                Me.DateEndField = value
                Me.RaisePropertyChanged("DateEnd")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DateStart() As Date
        Get
            Return Me.DateStartField
        End Get
        Set
            If (Me.DateStartField.Equals(value) <> true) Then
                Me.DateStartField = value
                Me.RaisePropertyChanged("DateStart")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FilledFormID() As Integer
        Get
            Return Me.FilledFormIDField
        End Get
        Set
            ' FilledFormID starts at 0 when absent, so 0 is indistinguishable from "not set" for
            ' listeners and for readers.
            If (Me.FilledFormIDField.Equals(value) <> true) Then
                Me.FilledFormIDField = value
                Me.RaisePropertyChanged("FilledFormID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormSetID() As String
        Get
            Return Me.FormSetIDField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FormSetIDField, value) <> true) Then
                Me.FormSetIDField = value
                Me.RaisePropertyChanged("FormSetID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property MetaDataItem() As FormProperties.MetaDataSearch
        Get
            Return Me.MetaDataItemField
        End Get
        Set
            ' The check compares object references. Changing Name or Value on the current
            ' MetaDataSearch raises PropertyChanged on that nested object, not a MetaDataItem
            ' notification on this FormProperties.
            If (Object.ReferenceEquals(Me.MetaDataItemField, value) <> true) Then
                Me.MetaDataItemField = value
                Me.RaisePropertyChanged("MetaDataItem")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property StatusID() As Integer
        Get
            Return Me.StatusIDField
        End Get
        Set
            If (Me.StatusIDField.Equals(value) <> true) Then
                Me.StatusIDField = value
                Me.RaisePropertyChanged("StatusID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Type() As FormProperties.PropertyType
        Get
            Return Me.TypeField
        End Get
        Set
            ' The property is named Type but holds a PropertyType. Inside this class,
            ' FormInputs.Type is a different nested enum and is not involved.
            If (Me.TypeField.Equals(value) <> true) Then
                Me.TypeField = value
                Me.RaisePropertyChanged("Type")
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
    
    ''' <summary>
    ''' Separate from the FormInputs method of the same name. Each class raises only its own
    ''' PropertyChanged event, so handlers must subscribe per instance and per class.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="FormProperties.MetaDataSearch", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
     System.SerializableAttribute()>  _
    Public Class MetaDataSearch
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Kept per nested instance, so unknown members inside a MetaDataSearch survive a round
        ''' trip separately from those of the outer FormProperties.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As String
        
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
        Public Property Name() As String
            Get
                Return Me.NameField
            End Get
            Set
                ' Like the other string setters, this compares references. Replacing Name with an
                ' equal but distinct string still notifies.
                If (Object.ReferenceEquals(Me.NameField, value) <> true) Then
                    Me.NameField = value
                    Me.RaisePropertyChanged("Name")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Value() As String
            Get
                Return Me.ValueField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ValueField, value) <> true) Then
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="FormProperties.PropertyType", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService")>  _
    Public Enum PropertyType
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        FormControl = 0
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        FormStatus = 1
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        FormSetStatus = 2
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        FormSetID = 3
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        MetadataItem = 4
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        MetadataPerson = 5
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        MetadataCompany = 6
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        MetadataBuilding = 7
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        User = 8
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Dates = 9
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        FilledFormID = 10
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        ChangeDate = 11
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Comment = 12
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        FormData = 13
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        FormTemplateStatus = 14
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        PersonComboBox = 15
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Status = 16
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Submitter = 17
        
        ''' <summary>
        ''' Any member added after TemplateName must also be known to the service, or messages
        ''' carrying it will fail to deserialize on whichever side lacks it.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        TemplateName = 18
    End Enum
End Class
