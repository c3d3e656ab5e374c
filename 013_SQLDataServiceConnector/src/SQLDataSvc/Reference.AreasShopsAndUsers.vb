' Client-side data contracts for a WCF service, plus the completion arguments for an asynchronous
' Createtable call. Each contract class keeps its values in private fields and exposes them as
' DataMember properties. A setter raises PropertyChanged only when it detects a change, so bound
' views refresh without redundant notifications. The DataContractSerializer reads and writes these
' properties by name under one shared contract namespace, and ExtensionData keeps any member the
' service sends that a class does not declare, so a round trip does not drop it. At the end of an
' asynchronous call, the caller passes the reply as an object array; reading Result either
' rethrows the call's failure or converts the first element.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.ServiceModel

Namespace SQLDataSvc
    
    ''' <summary>
    ''' Serialized under the contract name given in the Name argument, not the class name, so the
    ''' class can be renamed freely, but Name and the namespace must match what the service
    ''' publishes. DebuggerStepThrough makes the debugger step over these accessors. Serializable
    ''' also lets the binary and SOAP formatters process the type.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="WorkAllocation", [Namespace]:="http://schemas.datacontract.org/2004/07/SQLDataService"),  _
     System.SerializableAttribute()>  _
    Public Class WorkAllocation
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized makes the Serializable formatters skip this bag of unknown members; only
        ''' the DataContractSerializer fills it and writes it back through ExtensionData.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets the binary formatter read a stream that lacks this field without
        ''' failing; the field then keeps its default, which is Nothing for strings and 0 or False
        ''' for value types.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AllocationIDField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AllocationTextField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PricerIDField As Integer
        
        ''' <summary>
        ''' Holds members received from the service that this class does not declare, so serializing
        ''' the same instance back sends them again unchanged. Browsable(False) hides it from
        ''' property grids, and unlike the data properties its setter raises no PropertyChanged.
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
        ''' With no Name argument, the wire member is named after the property, case included, so
        ''' renaming the property changes the contract. With no Order either, members are written in
        ''' ordinal alphabetical order: AllocationID, AllocationText, PricerID.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AllocationID() As String
            Get
                Return Me.AllocationIDField
            End Get
            Set
                ' Compares by reference, not by content. Assigning the very same string instance
                ' does nothing, but an equal string held in a different instance still counts as a
                ' change: it is stored and PropertyChanged is raised. Assigning Nothing over
                ' Nothing raises nothing.
                If (Object.ReferenceEquals(Me.AllocationIDField, value) <> true) Then
                    Me.AllocationIDField = value
                    Me.RaisePropertyChanged("AllocationID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AllocationText() As String
            Get
                Return Me.AllocationTextField
            End Get
            Set
                If (Object.ReferenceEquals(Me.AllocationTextField, value) <> true) Then
                    Me.AllocationTextField = value
                    Me.RaisePropertyChanged("AllocationText")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PricerID() As Integer
            Get
                Return Me.PricerIDField
            End Get
            Set
                ' Integers compare by value. Setting 5 over 5 raises no event, while 5 to 6 stores
                ' 6 and then raises PropertyChanged with "PricerID".
                If (Me.PricerIDField.Equals(value) <> true) Then
                    Me.PricerIDField = value
                    Me.RaisePropertyChanged("PricerID")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Each notification carries only the changed property's name; handlers run synchronously
        ''' on the thread that called the setter, before the setter returns.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so setters call this
        ''' unconditionally. Setters call it after storing the field, so a handler that reads the
        ''' property sees the new value. The name passed must match the property exactly, or binding
        ''' listeners will not refresh it.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Same storage and notification pattern as WorkAllocation with two members, AreaID and
    ''' AreaName. Deserialization does not run a constructor, so a reply missing a member leaves
    ''' AreaID at 0 or AreaName at Nothing.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AreaClass", [Namespace]:="http://schemas.datacontract.org/2004/07/SQLDataService"),  _
     System.SerializableAttribute()>  _
    Public Class AreaClass
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Value-type field, so a missing member reads as 0 rather than Nothing; callers cannot
        ''' tell an absent ID from an explicit 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AreaIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AreaNameField As String
        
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
        ''' Written before AreaName because ordinal order puts "AreaI" ahead of "AreaN".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AreaID() As Integer
            Get
                Return Me.AreaIDField
            End Get
            Set
                ' Only a different integer stores and notifies; re-assigning the current value is
                ' silent.
                If (Me.AreaIDField.Equals(value) <> true) Then
                    Me.AreaIDField = value
                    Me.RaisePropertyChanged("AreaID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AreaName() As String
            Get
                Return Me.AreaNameField
            End Get
            Set
                ' An equal but separate string instance still notifies; the same instance does
                ' not.
                If (Object.ReferenceEquals(Me.AreaNameField, value) <> true) Then
                    Me.AreaNameField = value
                    Me.RaisePropertyChanged("AreaName")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Declared per class rather than inherited, so every contract type repeats this event and
        ''' its raiser.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' The contract name contains a dot while the class name drops it, so the serializer matches on
    ''' the Name string; changing that string breaks matching with the service. The thirteen data
    ''' members are written in ordinal order, from Active through ShopAddress, ShopComments, ShopID,
    ''' ShopLocation, ShopName, ShopRegion, UsefulContact and finally UserID.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CPIShop.ShopClass", [Namespace]:="http://schemas.datacontract.org/2004/07/SQLDataService"),  _
     System.SerializableAttribute()>  _
    Public Class CPIShopShopClass
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' A missing or unset flag reads as False.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ActiveField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AllocationIDField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LocationIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RegionIDField As Integer
        
        ''' <summary>
        ''' Holds a nested contract object whose own members are written inside this shop element;
        ''' when the field is Nothing, the serializer writes a nil element instead.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SecurityField As SecurityClass
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ShopAddressField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ShopCommentsField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ShopIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ShopLocationField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ShopNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ShopRegionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UsefulContactField As String
        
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
        
        ''' <summary>
        ''' Booleans compare by value: flipping False to True raises "Active" once, and setting True
        ''' again raises nothing.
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
        ''' Same member name as WorkAllocation.AllocationID, but here it belongs to the shop
        ''' contract and is notified only on this instance.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AllocationID() As String
            Get
                Return Me.AllocationIDField
            End Get
            Set
                If (Object.ReferenceEquals(Me.AllocationIDField, value) <> true) Then
                    Me.AllocationIDField = value
                    Me.RaisePropertyChanged("AllocationID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LocationID() As Integer
            Get
                Return Me.LocationIDField
            End Get
            Set
                If (Me.LocationIDField.Equals(value) <> true) Then
                    Me.LocationIDField = value
                    Me.RaisePropertyChanged("LocationID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property RegionID() As Integer
            Get
                Return Me.RegionIDField
            End Get
            Set
                If (Me.RegionIDField.Equals(value) <> true) Then
                    Me.RegionIDField = value
                    Me.RaisePropertyChanged("RegionID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Security() As SecurityClass
            Get
                Return Me.SecurityField
            End Get
            Set
                ' Compares the nested object by reference, so changes made inside the existing
                ' SecurityClass instance raise nothing here. Only assigning a different instance,
                ' or Nothing, raises "Security".
                If (Object.ReferenceEquals(Me.SecurityField, value) <> true) Then
                    Me.SecurityField = value
                    Me.RaisePropertyChanged("Security")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ShopAddress() As String
            Get
                Return Me.ShopAddressField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ShopAddressField, value) <> true) Then
                    Me.ShopAddressField = value
                    Me.RaisePropertyChanged("ShopAddress")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ShopComments() As String
            Get
                Return Me.ShopCommentsField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ShopCommentsField, value) <> true) Then
                    Me.ShopCommentsField = value
                    Me.RaisePropertyChanged("ShopComments")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Sorted after ShopComments and before ShopLocation on the wire, because 'I' falls between
        ''' 'C' and 'L'.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ShopID() As Integer
            Get
                Return Me.ShopIDField
            End Get
            Set
                If (Me.ShopIDField.Equals(value) <> true) Then
                    Me.ShopIDField = value
                    Me.RaisePropertyChanged("ShopID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ShopLocation() As String
            Get
                Return Me.ShopLocationField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ShopLocationField, value) <> true) Then
                    Me.ShopLocationField = value
                    Me.RaisePropertyChanged("ShopLocation")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ShopName() As String
            Get
                Return Me.ShopNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ShopNameField, value) <> true) Then
                    Me.ShopNameField = value
                    Me.RaisePropertyChanged("ShopName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ShopRegion() As String
            Get
                Return Me.ShopRegionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ShopRegionField, value) <> true) Then
                    Me.ShopRegionField = value
                    Me.RaisePropertyChanged("ShopRegion")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UsefulContact() As String
            Get
                Return Me.UsefulContactField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UsefulContactField, value) <> true) Then
                    Me.UsefulContactField = value
                    Me.RaisePropertyChanged("UsefulContact")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' UserID sorts after UsefulContact, since 'r' follows 'f' at the fourth character.
        ''' </summary>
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
        ''' Listeners attached to one shop hear only that shop's changes; nothing here relays
        ''' changes from the nested Security object.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply shape for a link operation: a Success flag plus a collection of Errors. A reply
    ''' missing these members deserializes as Success False with Errors Nothing, so callers should
    ''' check Errors for Nothing before iterating.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ShopItemLinkResult", [Namespace]:="http://schemas.datacontract.org/2004/07/SQLDataService"),  _
     System.SerializableAttribute()>  _
    Public Class ShopItemLinkResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Element type and property share the name Errors; inside this class the unqualified name
        ''' in the type argument still refers to the type.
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
        
        ''' <summary>
        ''' Ordinal order writes Errors before Success.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Errors() As System.Collections.ObjectModel.ObservableCollection(Of Errors)
            Get
                Return Me.ErrorsField
            End Get
            Set
                ' Only replacing the whole collection raises "Errors". Adding or removing items in
                ' the current collection is reported by the collection's own CollectionChanged
                ' event, not by this class.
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
                ' Value comparison; a True reply after a False one raises "Success" once.
                If (Me.SuccessField.Equals(value) <> true) Then
                    Me.SuccessField = value
                    Me.RaisePropertyChanged("Success")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Used by bindings that observe the result object itself, separately from the item
        ''' notifications of the Errors collection.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Ordinal sorting puts upper-case initials before lower-case ones, so the wire order is
    ''' Active, AddressLine1 to AddressLine4, Email, Name, Security, then phoneNumber, phoneNumber2,
    ''' userID and username.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CPIUser.UserClass", [Namespace]:="http://schemas.datacontract.org/2004/07/SQLDataService"),  _
     System.SerializableAttribute()>  _
    Public Class CPIUserUserClass
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Missing or unset reads as False, like the Active flags on the shop and category
        ''' contracts.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ActiveField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AddressLine1Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AddressLine2Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AddressLine3Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AddressLine4Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EmailField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameField As String
        
        ''' <summary>
        ''' References the same SecurityClass contract type as the shop and category classes;
        ''' whether instances are shared between them depends on the caller.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SecurityField As SecurityClass
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private phoneNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private phoneNumber2Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private userIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private usernameField As String
        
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
        Public Property AddressLine1() As String
            Get
                Return Me.AddressLine1Field
            End Get
            Set
                If (Object.ReferenceEquals(Me.AddressLine1Field, value) <> true) Then
                    Me.AddressLine1Field = value
                    Me.RaisePropertyChanged("AddressLine1")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AddressLine2() As String
            Get
                Return Me.AddressLine2Field
            End Get
            Set
                If (Object.ReferenceEquals(Me.AddressLine2Field, value) <> true) Then
                    Me.AddressLine2Field = value
                    Me.RaisePropertyChanged("AddressLine2")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AddressLine3() As String
            Get
                Return Me.AddressLine3Field
            End Get
            Set
                If (Object.ReferenceEquals(Me.AddressLine3Field, value) <> true) Then
                    Me.AddressLine3Field = value
                    Me.RaisePropertyChanged("AddressLine3")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AddressLine4() As String
            Get
                Return Me.AddressLine4Field
            End Get
            Set
                If (Object.ReferenceEquals(Me.AddressLine4Field, value) <> true) Then
                    Me.AddressLine4Field = value
                    Me.RaisePropertyChanged("AddressLine4")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Email() As String
            Get
                Return Me.EmailField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EmailField, value) <> true) Then
                    Me.EmailField = value
                    Me.RaisePropertyChanged("Email")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Distinct from username below; the two serialize as separate members.
        ''' </summary>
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
        ''' Lower-case member names are part of the contract as written. Capitalizing the property
        ''' would rename the wire member, so the service's value would land in ExtensionData and
        ''' this property would stay Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property phoneNumber() As String
            Get
                Return Me.phoneNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.phoneNumberField, value) <> true) Then
                    Me.phoneNumberField = value
                    Me.RaisePropertyChanged("phoneNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property phoneNumber2() As String
            Get
                Return Me.phoneNumber2Field
            End Get
            Set
                If (Object.ReferenceEquals(Me.phoneNumber2Field, value) <> true) Then
                    Me.phoneNumber2Field = value
                    Me.RaisePropertyChanged("phoneNumber2")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property userID() As Integer
            Get
                Return Me.userIDField
            End Get
            Set
                ' Compared by value. Note the event name "userID" differs in case from the shop
                ' contract's "UserID", so a listener matching names exactly must use this
                ' spelling.
                If (Me.userIDField.Equals(value) <> true) Then
                    Me.userIDField = value
                    Me.RaisePropertyChanged("userID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property username() As String
            Get
                Return Me.usernameField
            End Get
            Set
                ' "userID" sorts before "username" because 'I' has a lower code than 'n'.
                If (Object.ReferenceEquals(Me.usernameField, value) <> true) Then
                    Me.usernameField = value
                    Me.RaisePropertyChanged("username")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Raised from the setters above only; ExtensionData changes are never announced.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Three members, Active, Name and Security, serialized under a dotted contract name that
    ''' differs from the class name.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CPICategory.Category", [Namespace]:="http://schemas.datacontract.org/2004/07/SQLDataService"),  _
     System.SerializableAttribute()>  _
    Public Class CPICategoryCategory
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ActiveField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SecurityField As SecurityClass
        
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
        ''' Booleans compare by value, so only a real flip notifies.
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
        
        ''' <summary>
        ''' Written last because 'S' follows 'N' and 'A'.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Security() As SecurityClass
            Get
                Return Me.SecurityField
            End Get
            Set
                ' Reference comparison, as on the other contracts; edits inside the current
                ' SecurityClass instance go unannounced here.
                If (Object.ReferenceEquals(Me.SecurityField, value) <> true) Then
                    Me.SecurityField = value
                    Me.RaisePropertyChanged("Security")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Arguments handed to the completion handler of the asynchronous Createtable call. They add
    ''' the reply to the error, cancellation and user-state data that AsyncCompletedEventArgs
    ''' already carries.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class CreatetableCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw reply values in the order the call produced them; only index 0 is ever read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Error, cancellation flag and user state go to the base class, and the array is kept for
        ''' Result. A failed or cancelled call may pass an array that Result never reads.
        ''' </summary>
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Reading Result is the only way to reach the reply, and it validates the call's outcome
        ''' first. Handlers should check Error or Cancelled before reading it, or be ready to catch.
        ''' </summary>
        Public ReadOnly Property Result() As Result
            Get
                ' If the call was cancelled this throws InvalidOperationException, and if it
                ' failed it throws TargetInvocationException wrapping the original error, so the
                ' array is never touched in either case.
                Me.RaiseExceptionIfNecessary
                ' Option Strict requires this explicit conversion. A Nothing element yields
                ' Nothing, an element of another type throws InvalidCastException, and an empty or
                ' Nothing array fails before any conversion.
                Return CType(Me.results(0),Result)
            End Get
        End Property
    End Class
End Namespace
