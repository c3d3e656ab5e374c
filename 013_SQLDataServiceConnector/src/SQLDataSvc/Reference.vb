' Defines the serializable records exchanged under the SQLDataService data-contract namespace.
' FilledDataRequest carries a filled form's identifiers, its JSON text and structure, a nested
' MetaDataHeader, ShopItemLink and SecurityClass object, and observable collections of MDProperty,
' MDCompany, MDPerson and MetaDataItem records. Each of the four classes stores its state in
' private backing fields and exposes them through properties. Each setter stores a value and
' raises PropertyChanged only when its equality test sees a change. Each class also keeps
' unrecognized incoming members in ExtensionData, so a value read from the service and sent back
' does not lose members this side does not know.
Option Strict On
Option Explicit On


Namespace SQLDataSvc
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="FilledDataRequest", [Namespace]:="http://schemas.datacontract.org/2004/07/SQLDataService"),  _
     System.SerializableAttribute()>  _
    Partial Public Class FilledDataRequest
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Marked NonSerialized, so formatters driven by the Serializable attribute skip it; the
        ''' data-contract serializer reaches it through the ExtensionData property instead, which is
        ''' how unknown members are held between a read and a later write.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets a Serializable-style stream without this field still deserialize,
        ''' leaving the default; the same holds for every field below. Here the default is False, so
        ''' a missing Active reads as inactive.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ActiveField As Boolean
        
        ''' <summary>
        ''' Defaults to 0 when the member is absent, so a received 0 cannot be told apart from a
        ''' CompanyID that was never sent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CompanyIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FilledFormIDField As Integer
        
        ''' <summary>
        ''' Holds the filled form content as raw text; nothing here parses or checks it as JSON, and
        ''' it stays Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FilledJsonField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FormIDField As Integer
        
        ''' <summary>
        ''' Kept as text like FilledJson; the two strings are stored and compared independently, so
        ''' nothing here ties the structure to the filled content.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FormStructureField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InstanceIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InstanceNameField As String
        
        ''' <summary>
        ''' No constructor creates this collection, so it stays Nothing until it is assigned or
        ''' deserialized; callers must create it before adding MDProperty items.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MetaBuildingField As System.Collections.ObjectModel.ObservableCollection(Of MDProperty)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MetaCompanyField As System.Collections.ObjectModel.ObservableCollection(Of MDCompany)
        
        ''' <summary>
        ''' Holds a MetaDataHeader object, the class defined below; it is Nothing unless assigned or
        ''' present in the payload.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MetaHeaderField As MetaDataHeader
        
        ''' <summary>
        ''' Like the other collection fields, this starts as Nothing, so reading MetaItem before it
        ''' is set gives Nothing rather than an empty list.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MetaItemField As System.Collections.ObjectModel.ObservableCollection(Of MetaDataItem)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MetaPersonField As System.Collections.ObjectModel.ObservableCollection(Of MDPerson)
        
        ''' <summary>
        ''' Holds a SecurityClass reference; its setter, like those of the other object fields,
        ''' compares by reference only.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SecurityField As SecurityClass
        
        ''' <summary>
        ''' Holds one ShopItemLink object, defined below, which has its own UserID independent of
        ''' this request's UserID.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ShopItemDetailsField As ShopItemLink
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserIDField As Integer
        
        ''' <summary>
        ''' Browsable(False) hides the property from designer property grids. The setter assigns
        ''' without any equality check and raises no PropertyChanged, unlike the data-member
        ''' properties.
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
        ''' DataMember without a Name uses the property name, so the wire member is called Active;
        ''' renaming the property changes the contract.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Active() As Boolean
            Get
                Return Me.ActiveField
            End Get
            Set
                ' Boolean Equals decides the change: setting False while already False raises
                ' nothing; setting True from False stores it and raises one PropertyChanged named
                ' Active.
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
                ' For example, a CompanyID of 5 set to 5 leaves everything as is; set to 7 it
                ' stores 7 and raises CompanyID once.
                If (Me.CompanyIDField.Equals(value) <> true) Then
                    Me.CompanyIDField = value
                    Me.RaisePropertyChanged("CompanyID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FilledFormID() As Integer
            Get
                Return Me.FilledFormIDField
            End Get
            Set
                ' Integer comparison, so only a different numeric value notifies listeners.
                If (Me.FilledFormIDField.Equals(value) <> true) Then
                    Me.FilledFormIDField = value
                    Me.RaisePropertyChanged("FilledFormID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FilledJson() As String
            Get
                Return Me.FilledJsonField
            End Get
            Set
                ' ReferenceEquals tests identity, not text: a new string holding the same
                ' characters as the current one still counts as a change and raises FilledJson,
                ' while setting Nothing twice raises only the first time.
                If (Object.ReferenceEquals(Me.FilledJsonField, value) <> true) Then
                    Me.FilledJsonField = value
                    Me.RaisePropertyChanged("FilledJson")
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
        Public Property FormStructure() As String
            Get
                Return Me.FormStructureField
            End Get
            Set
                ' Same identity rule as FilledJson: equal text in a distinct string instance still
                ' raises FormStructure.
                If (Object.ReferenceEquals(Me.FormStructureField, value) <> true) Then
                    Me.FormStructureField = value
                    Me.RaisePropertyChanged("FormStructure")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property InstanceID() As Integer
            Get
                Return Me.InstanceIDField
            End Get
            Set
                If (Me.InstanceIDField.Equals(value) <> true) Then
                    Me.InstanceIDField = value
                    Me.RaisePropertyChanged("InstanceID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property InstanceName() As String
            Get
                Return Me.InstanceNameField
            End Get
            Set
                ' Identity comparison again; assigning the very same string object is the only way
                ' a non-null value raises nothing.
                If (Object.ReferenceEquals(Me.InstanceNameField, value) <> true) Then
                    Me.InstanceNameField = value
                    Me.RaisePropertyChanged("InstanceName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MetaBuilding() As System.Collections.ObjectModel.ObservableCollection(Of MDProperty)
            Get
                Return Me.MetaBuildingField
            End Get
            Set
                ' Only replacing the whole collection passes through this setter and raises
                ' MetaBuilding; adding or removing MDProperty items changes the existing
                ' collection, which reports through its own CollectionChanged event instead.
                If (Object.ReferenceEquals(Me.MetaBuildingField, value) <> true) Then
                    Me.MetaBuildingField = value
                    Me.RaisePropertyChanged("MetaBuilding")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MetaCompany() As System.Collections.ObjectModel.ObservableCollection(Of MDCompany)
            Get
                Return Me.MetaCompanyField
            End Get
            Set
                ' Same as MetaBuilding: item edits inside the MDCompany collection do not raise
                ' MetaCompany here.
                If (Object.ReferenceEquals(Me.MetaCompanyField, value) <> true) Then
                    Me.MetaCompanyField = value
                    Me.RaisePropertyChanged("MetaCompany")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MetaHeader() As MetaDataHeader
            Get
                Return Me.MetaHeaderField
            End Get
            Set
                ' Raises MetaHeader only when a different header object is assigned; changing a
                ' property on the held header raises PropertyChanged on that header, not on this
                ' request.
                If (Object.ReferenceEquals(Me.MetaHeaderField, value) <> true) Then
                    Me.MetaHeaderField = value
                    Me.RaisePropertyChanged("MetaHeader")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MetaItem() As System.Collections.ObjectModel.ObservableCollection(Of MetaDataItem)
            Get
                Return Me.MetaItemField
            End Get
            Set
                ' Replacing the MetaDataItem collection notifies; setting the same collection
                ' instance again does not.
                If (Object.ReferenceEquals(Me.MetaItemField, value) <> true) Then
                    Me.MetaItemField = value
                    Me.RaisePropertyChanged("MetaItem")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MetaPerson() As System.Collections.ObjectModel.ObservableCollection(Of MDPerson)
            Get
                Return Me.MetaPersonField
            End Get
            Set
                ' Same rule for the MDPerson collection: one notification per distinct collection
                ' reference assigned.
                If (Object.ReferenceEquals(Me.MetaPersonField, value) <> true) Then
                    Me.MetaPersonField = value
                    Me.RaisePropertyChanged("MetaPerson")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Security() As SecurityClass
            Get
                Return Me.SecurityField
            End Get
            Set
                ' Reference comparison, so reassigning the same SecurityClass object raises
                ' nothing even if its contents were changed meanwhile.
                If (Object.ReferenceEquals(Me.SecurityField, value) <> true) Then
                    Me.SecurityField = value
                    Me.RaisePropertyChanged("Security")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ShopItemDetails() As ShopItemLink
            Get
                Return Me.ShopItemDetailsField
            End Get
            Set
                ' Assigning a new ShopItemLink raises ShopItemDetails; edits to the existing link
                ' raise only on the link itself.
                If (Object.ReferenceEquals(Me.ShopItemDetailsField, value) <> true) Then
                    Me.ShopItemDetailsField = value
                    Me.RaisePropertyChanged("ShopItemDetails")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UserID() As Integer
            Get
                Return Me.UserIDField
            End Get
            Set
                ' Integer test like CompanyID; the request's UserID is stored separately from
                ' ShopItemDetails.UserID and nothing here keeps them equal.
                If (Me.UserIDField.Equals(value) <> true) Then
                    Me.UserIDField = value
                    Me.RaisePropertyChanged("UserID")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers receive this object as sender and the property name that changed; binding code
        ''' keys on those name strings.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so setters can call this
        ''' unconditionally. Each setter passes a string literal, so renaming a property also
        ''' requires changing its literal or listeners will watch the wrong name. Protected lets
        ''' derived classes raise the same event.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="MetaDataHeader", [Namespace]:="http://schemas.datacontract.org/2004/07/SQLDataService"),  _
     System.SerializableAttribute()>  _
    Partial Public Class MetaDataHeader
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Skipped by Serializable-style formatters; the data-contract serializer uses
        ''' ExtensionData to carry members this class does not declare.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Active is an Integer here, unlike the Boolean Active of the other classes, so callers
        ''' set and compare numbers; the default is 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ActiveField As Integer
        
        ''' <summary>
        ''' Defaults to the zero Date value when the member is absent, so a missing CreatedOn reads
        ''' as that minimum date rather than Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CreatedOnField As Date
        
        ''' <summary>
        ''' Also appears as MDProperty.MetaDataHeaderID; both are plain integers and nothing in
        ''' these classes checks that they match.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MetaDataHeaderIDField As Integer
        
        ''' <summary>
        ''' An integer code with no meaning defined in this class; the default is 0 when absent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MetaTypeField As Integer
        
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
        Public Property Active() As Integer
            Get
                Return Me.ActiveField
            End Get
            Set
                ' Integer Equals: 0 set to 1 stores 1 and raises Active; 1 set to 1 raises
                ' nothing.
                If (Me.ActiveField.Equals(value) <> true) Then
                    Me.ActiveField = value
                    Me.RaisePropertyChanged("Active")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CreatedOn() As Date
            Get
                Return Me.CreatedOnField
            End Get
            Set
                ' Date Equals compares ticks only, so a value with the same ticks but a different
                ' Kind counts as equal: nothing is stored, no event fires, and the old Kind stays.
                If (Me.CreatedOnField.Equals(value) <> true) Then
                    Me.CreatedOnField = value
                    Me.RaisePropertyChanged("CreatedOn")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MetaDataHeaderID() As Integer
            Get
                Return Me.MetaDataHeaderIDField
            End Get
            Set
                If (Me.MetaDataHeaderIDField.Equals(value) <> true) Then
                    Me.MetaDataHeaderIDField = value
                    Me.RaisePropertyChanged("MetaDataHeaderID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MetaType() As Integer
            Get
                Return Me.MetaTypeField
            End Get
            Set
                ' Notifies only when the numeric MetaType code actually changes.
                If (Me.MetaTypeField.Equals(value) <> true) Then
                    Me.MetaTypeField = value
                    Me.RaisePropertyChanged("MetaType")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Same event pattern as FilledDataRequest, raised on the header itself, so listeners to
        ''' the request must also subscribe here to see header edits.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' A no-op without handlers; callers pass property names as literals that must track the
        ''' property names.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ShopItemLink", [Namespace]:="http://schemas.datacontract.org/2004/07/SQLDataService"),  _
     System.SerializableAttribute()>  _
    Partial Public Class ShopItemLink
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Carries unknown incoming members for a round trip; excluded from Serializable-style
        ''' formatting.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Boolean flag defaulting to False when the member is missing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ActiveField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ItemIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ItemNameField As String
        
        ''' <summary>
        ''' The property is ShopId while its neighbours use ID; data-contract names are
        ''' case-sensitive and taken from the property names, so this casing is part of the wire
        ''' format.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ShopIdField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ShopNameField As String
        
        ''' <summary>
        ''' Separate from FilledDataRequest.UserID; nothing here keeps the two equal.
        ''' </summary>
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
        Public Property ItemID() As Integer
            Get
                Return Me.ItemIDField
            End Get
            Set
                If (Me.ItemIDField.Equals(value) <> true) Then
                    Me.ItemIDField = value
                    Me.RaisePropertyChanged("ItemID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ItemName() As String
            Get
                Return Me.ItemNameField
            End Get
            Set
                ' Identity comparison, so a fresh string with the same item name still raises
                ' ItemName.
                If (Object.ReferenceEquals(Me.ItemNameField, value) <> true) Then
                    Me.ItemNameField = value
                    Me.RaisePropertyChanged("ItemName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ShopId() As Integer
            Get
                Return Me.ShopIdField
            End Get
            Set
                ' Integer test: 3 set to 3 is silent, 3 set to 4 raises ShopId.
                If (Me.ShopIdField.Equals(value) <> true) Then
                    Me.ShopIdField = value
                    Me.RaisePropertyChanged("ShopId")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ShopName() As String
            Get
                Return Me.ShopNameField
            End Get
            Set
                ' Same reference rule as ItemName for the shop name text.
                If (Object.ReferenceEquals(Me.ShopNameField, value) <> true) Then
                    Me.ShopNameField = value
                    Me.RaisePropertyChanged("ShopName")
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
        ''' Raised for this link's own properties; FilledDataRequest raises ShopItemDetails only
        ''' when the whole link object is replaced.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Does nothing when no handler is attached; the name passed must equal the property name
        ''' for listeners to match it.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="MDProperty", [Namespace]:="http://schemas.datacontract.org/2004/07/SQLDataService"),  _
     System.SerializableAttribute()>  _
    Partial Public Class MDProperty
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds unrecognized members for a round trip, as in the other classes.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Defaults to False when absent in the payload.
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
        Private CityField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EmailField As String
        
        ''' <summary>
        ''' Integer link value that no code here checks against any MetaDataHeader.MetaDataHeaderID.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MetaDataHeaderIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PostcodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TelephoneField As String
        
        ''' <summary>
        ''' Held as a String, so no numeric parsing or range check happens in this class.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UPRNField As String
        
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
                ' Each address and contact setter below uses the same identity test, so assigning
                ' equal text in a new string instance raises that property's event.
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
        Public Property City() As String
            Get
                Return Me.CityField
            End Get
            Set
                ' Same identity rule; setting City to Nothing when it is already Nothing raises
                ' nothing.
                If (Object.ReferenceEquals(Me.CityField, value) <> true) Then
                    Me.CityField = value
                    Me.RaisePropertyChanged("City")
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
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MetaDataHeaderID() As Integer
            Get
                Return Me.MetaDataHeaderIDField
            End Get
            Set
                ' Integer test like the header's own identifier: only a different number raises
                ' MetaDataHeaderID.
                If (Me.MetaDataHeaderIDField.Equals(value) <> true) Then
                    Me.MetaDataHeaderIDField = value
                    Me.RaisePropertyChanged("MetaDataHeaderID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Name() As String
            Get
                Return Me.NameField
            End Get
            Set
                ' Wire name is Name, taken directly from the property.
                If (Object.ReferenceEquals(Me.NameField, value) <> true) Then
                    Me.NameField = value
                    Me.RaisePropertyChanged("Name")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Postcode() As String
            Get
                Return Me.PostcodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PostcodeField, value) <> true) Then
                    Me.PostcodeField = value
                    Me.RaisePropertyChanged("Postcode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Telephone() As String
            Get
                Return Me.TelephoneField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TelephoneField, value) <> true) Then
                    Me.TelephoneField = value
                    Me.RaisePropertyChanged("Telephone")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UPRN() As String
            Get
                Return Me.UPRNField
            End Get
            Set
                ' UPRN is compared by reference, not by value, so equal text in a different string
                ' still notifies.
                If (Object.ReferenceEquals(Me.UPRNField, value) <> true) Then
                    Me.UPRNField = value
                    Me.RaisePropertyChanged("UPRN")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Raised on this record only; adding it to FilledDataRequest.MetaBuilding does not forward
        ''' its property changes to the request.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Skips nothing itself: every call creates new event arguments and raises; with no
        ''' handlers RaiseEvent is a no-op.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
