
''' <summary>
''' Data contracts exchanged between this client and a service: currency settings and their list
''' entries, status-condition records, and reply envelopes that wrap them with a success flag and an
''' error list. Each class pairs a private backing field with a public property marked as a data
''' member, so the data contract serializer reads and writes through the properties. Because no
''' Order is given, members go on the wire in alphabetical order. Every setter compares the incoming
''' value with the stored one and raises PropertyChanged only when they differ, which lets bound
''' views refresh. Members the service sends that these classes do not declare are kept in
''' ExtensionData and written back on the next send.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="CurrencyDetails", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class CurrencyDetails
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Holds members received from the service that this contract does not declare. NonSerialized
    ''' keeps it out of the binary and SOAP formatting that SerializableAttribute allows, while the
    ''' data contract serializer reaches it through IExtensibleDataObject instead.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets a binary-formatted stream that lacks this field deserialize without
    ''' error. The field then stays at its default, 0 here, which cannot be told apart from a real
    ''' zero.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CurrencyListField As System.Collections.ObjectModel.ObservableCollection(Of CurrencyListDetails)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SecurityField As SecurityClass
    
    ''' <summary>
    ''' Browsable(false) hides it from property grids. Unlike the data members, the setter raises no
    ''' PropertyChanged. Clearing or replacing this object before sending back a received instance
    ''' loses any members the service added that this class does not know.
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
    ''' The wire name is taken from the property name, so renaming the property changes the element
    ''' name and stops it matching the service unless DataMember is given a Name.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CompanyID() As Integer
        Get
            Return Me.CompanyIDField
        End Get
        Set
            ' Value comparison for the Integer: setting 5 when 5 is stored raises nothing, while
            ' setting 6 stores it and raises one event.
            If (Me.CompanyIDField.Equals(value) <> true) Then
                Me.CompanyIDField = value
                ' Raised after the store, so a handler that reads CompanyID sees the new value.
                Me.RaisePropertyChanged("CompanyID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CurrencyList() As System.Collections.ObjectModel.ObservableCollection(Of CurrencyListDetails)
        Get
            Return Me.CurrencyListField
        End Get
        Set
            ' Reference comparison, not content comparison. Assigning a different collection with
            ' the same items still raises the event, and assigning the same instance again raises
            ' nothing. Adding or removing items in the current collection raises nothing here
            ' either, so listeners must watch the collection's own CollectionChanged for that.
            If (Object.ReferenceEquals(Me.CurrencyListField, value) <> true) Then
                Me.CurrencyListField = value
                Me.RaisePropertyChanged("CurrencyList")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' SecurityClass is also compared by reference, so changing a member of the current instance
    ''' does not notify through this property.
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
    
    ''' <summary>
    ''' Declared through the interface so bindings can subscribe to it. Right after deserialization
    ''' no handlers are attached, so the setters the serializer runs raise events that nobody hears.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' RaiseEvent does nothing when no handler is attached, so no null check is needed. The name
    ''' passed must match the property name exactly for bindings to refresh the right value.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' One entry in a currency list, shared by CurrencyDetails.CurrencyList and
''' CurrencyResult.Currency. Active, Code, DateAdded, Description and Rate travel as independent
''' members, and nothing here checks them against each other or validates their content.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="CurrencyListDetails", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class CurrencyListDetails
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CodeField As String
    
    ''' <summary>
    ''' Date is a value type, so when the member is absent the field holds Date.MinValue rather than
    ''' Nothing.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DateAddedField As Date
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DescriptionField As String
    
    ''' <summary>
    ''' Kept as text: this class does no numeric parsing, so callers that need arithmetic must
    ''' convert it themselves and handle text that does not parse.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private RateField As String
    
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
    Public Property Code() As String
        Get
            Return Me.CodeField
        End Get
        Set
            ' The string is compared by reference, so assigning an equal string held in another
            ' instance still stores it and raises the event. Assigning Nothing when Nothing is
            ' stored raises nothing.
            If (Object.ReferenceEquals(Me.CodeField, value) <> true) Then
                Me.CodeField = value
                Me.RaisePropertyChanged("Code")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DateAdded() As Date
        Get
            Return Me.DateAddedField
        End Get
        Set
            ' Date.Equals compares tick values only, so two dates with the same ticks but a
            ' different Kind count as equal and raise nothing.
            If (Me.DateAddedField.Equals(value) <> true) Then
                Me.DateAddedField = value
                Me.RaisePropertyChanged("DateAdded")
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
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Rate() As String
        Get
            Return Me.RateField
        End Get
        Set
            If (Object.ReferenceEquals(Me.RateField, value) <> true) Then
                Me.RateField = value
                Me.RaisePropertyChanged("Rate")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Reply envelope for currency requests: Success and Errors report the outcome while Currency
''' carries the entries. Nothing here ties Success to the contents of Errors or Currency, and both
''' collections stay Nothing when the reply omits them.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="CurrencyResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class CurrencyResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CurrencyField As System.Collections.ObjectModel.ObservableCollection(Of CurrencyListDetails)
    
    ''' <summary>
    ''' Stays Nothing when the reply carries no Errors member, so readers must allow for that as
    ''' well as for an empty collection.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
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
    Public Property Currency() As System.Collections.ObjectModel.ObservableCollection(Of CurrencyListDetails)
        Get
            Return Me.CurrencyField
        End Get
        Set
            If (Object.ReferenceEquals(Me.CurrencyField, value) <> true) Then
                Me.CurrencyField = value
                Me.RaisePropertyChanged("Currency")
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
    
    ''' <summary>
    ''' False by default, so a reply that omits Success reads as a failure.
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
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' A status-condition record tied to a form structure, holding status IDs, user-assignment
''' settings, a priority and free-text ConditionData. It can hold child records of the same type in
''' StatusConditions, which forms a tree. No member is checked against another, and each Else
''' variant is stored independently of its counterpart.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="StatusConditionDetails", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class StatusConditionDetails
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActiveField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ConditionDataField As String
    
    ''' <summary>
    ''' Integer IDs default to 0 when the member is absent, and nothing here checks that they refer
    ''' to existing records.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormStrucIDField As Integer
    
    ''' <summary>
    ''' Paired with FrmFilledStatusID below. The two are separate members, and neither is derived
    ''' from or checked against the other.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FrmFilledElseStatusIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FrmFilledStatusIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private NameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private PriorityField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SecurityField As SecurityClass
    
    ''' <summary>
    ''' A collection of this same type: each child may carry its own StatusConditions, so a tree of
    ''' any depth can travel. Without reference preservation the serializer writes the graph as a
    ''' tree. A condition reachable through two paths is written twice, and an instance that
    ''' contains itself cannot be serialized.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private StatusConditionsField As System.Collections.ObjectModel.ObservableCollection(Of StatusConditionDetails)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UpdateStatusIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UseListField As Boolean
    
    ''' <summary>
    ''' UserAssign and UserAssignElse are plain flags stored apart from UserAssignId and
    ''' UserAssignIdElse. Setting a flag neither clears nor requires the matching ID.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UserAssignField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UserAssignElseField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UserAssignIdField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UserAssignIdElseField As Integer
    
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
    Public Property ConditionData() As String
        Get
            Return Me.ConditionDataField
        End Get
        Set
            If (Object.ReferenceEquals(Me.ConditionDataField, value) <> true) Then
                Me.ConditionDataField = value
                Me.RaisePropertyChanged("ConditionData")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormStrucID() As Integer
        Get
            Return Me.FormStrucIDField
        End Get
        Set
            ' FormStrucID carries only a number; no object reference travels with it.
            If (Me.FormStrucIDField.Equals(value) <> true) Then
                Me.FormStrucIDField = value
                Me.RaisePropertyChanged("FormStrucID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FrmFilledElseStatusID() As Integer
        Get
            Return Me.FrmFilledElseStatusIDField
        End Get
        Set
            If (Me.FrmFilledElseStatusIDField.Equals(value) <> true) Then
                Me.FrmFilledElseStatusIDField = value
                Me.RaisePropertyChanged("FrmFilledElseStatusID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FrmFilledStatusID() As Integer
        Get
            Return Me.FrmFilledStatusIDField
        End Get
        Set
            If (Me.FrmFilledStatusIDField.Equals(value) <> true) Then
                Me.FrmFilledStatusIDField = value
                Me.RaisePropertyChanged("FrmFilledStatusID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Name() As String
        Get
            Return Me.NameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.NameField, value) <> true) Then
                Me.NameField = value
                Me.RaisePropertyChanged("Name")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Priority() As Integer
        Get
            Return Me.PriorityField
        End Get
        Set
            ' Priority is stored as given. The class does not sort StatusConditions by it or keep
            ' the values unique.
            If (Me.PriorityField.Equals(value) <> true) Then
                Me.PriorityField = value
                Me.RaisePropertyChanged("Priority")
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
    Public Property StatusConditions() As System.Collections.ObjectModel.ObservableCollection(Of StatusConditionDetails)
        Get
            Return Me.StatusConditionsField
        End Get
        Set
            ' Replacing the child collection raises one event on this object only. The children's
            ' own PropertyChanged events do not bubble up to the parent.
            If (Object.ReferenceEquals(Me.StatusConditionsField, value) <> true) Then
                Me.StatusConditionsField = value
                Me.RaisePropertyChanged("StatusConditions")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UpdateStatusID() As Integer
        Get
            Return Me.UpdateStatusIDField
        End Get
        Set
            If (Me.UpdateStatusIDField.Equals(value) <> true) Then
                Me.UpdateStatusIDField = value
                Me.RaisePropertyChanged("UpdateStatusID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UseList() As Boolean
        Get
            Return Me.UseListField
        End Get
        Set
            If (Me.UseListField.Equals(value) <> true) Then
                Me.UseListField = value
                Me.RaisePropertyChanged("UseList")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UserAssign() As Boolean
        Get
            Return Me.UserAssignField
        End Get
        Set
            If (Me.UserAssignField.Equals(value) <> true) Then
                Me.UserAssignField = value
                Me.RaisePropertyChanged("UserAssign")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UserAssignElse() As Boolean
        Get
            Return Me.UserAssignElseField
        End Get
        Set
            If (Me.UserAssignElseField.Equals(value) <> true) Then
                Me.UserAssignElseField = value
                Me.RaisePropertyChanged("UserAssignElse")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UserAssignId() As Integer
        Get
            Return Me.UserAssignIdField
        End Get
        Set
            If (Me.UserAssignIdField.Equals(value) <> true) Then
                Me.UserAssignIdField = value
                Me.RaisePropertyChanged("UserAssignId")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UserAssignIdElse() As Integer
        Get
            Return Me.UserAssignIdElseField
        End Get
        Set
            If (Me.UserAssignIdElseField.Equals(value) <> true) Then
                Me.UserAssignIdElseField = value
                Me.RaisePropertyChanged("UserAssignIdElse")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Reply envelope for a single status condition: Condition holds the record, possibly with its
''' child tree, while Success and Errors report the outcome independently of it.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="StatusConditionsResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsCreatorServiceNew"),  _
 System.SerializableAttribute()>  _
Public Class StatusConditionsResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Stays Nothing when the reply omits it, and this class does not require a successful reply to
    ''' include one.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ConditionField As StatusConditionDetails
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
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
    Public Property Condition() As StatusConditionDetails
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
    
    ''' <summary>
    ''' Compared by reference like the other collections, so items added to the current Errors
    ''' collection raise nothing on this object.
    ''' </summary>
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
    ''' Compared by value: setting False on a fresh instance raises nothing, since False is already
    ''' the default.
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
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Each class declares its own event and raiser, so a handler on one object never receives
    ''' changes from the objects it contains.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class
