' Data-contract classes carry the replies of a forms-management service: an advanced search
' result, a filled-form permission list, and a common base result. On receipt, the data-contract
' serializer fills each object through the properties marked as data members and passes each value
' through that property's setter. Any element the contract does not declare is kept in
' ExtensionData, so it is written back out when the object is sent again. Every setter compares
' the new value with the stored one and raises PropertyChanged only on a real change, so bound
' views refresh once per change. Option Strict forbids implicit narrowing and late binding in all
' of these accessors.
Option Strict On
Option Explicit On



''' <summary>
''' Search reply: CompanyId, a Success flag, any Errors, and a list of InstanceDetailData pages. It
''' does not inherit BaseResults, so code written against BaseResults cannot accept it even though
''' it also has Errors and Success. Its wire identity comes from the Name and Namespace in the
''' DataContract attribute, not from the VB class name. Renaming the class is harmless, but editing
''' either attribute value stops it from matching the service's messages.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService", Name:="AdvancedSearchResult")>  _
Public Class AdvancedSearchResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' NonSerialized keeps the extension data out of the field-based [Serializable] formatter path.
    ''' The data-contract serializer reaches this data through the ExtensionData property instead.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets the field-based formatter read a stream that lacks this field, leaving it
    ''' at its default. When the reply omits CompanyId, the value is 0.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CompanyIdField As Integer
    
    ''' <summary>
    ''' When the reply carries no Errors element, this stays Nothing rather than an empty
    ''' collection, so check for Nothing before iterating.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
    ''' <summary>
    ''' Each element is one InstanceDetailData page of search output. The field is Nothing when the
    ''' reply omits the list.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ListInsDetailDataObjectField As System.Collections.ObjectModel.ObservableCollection(Of AdvancedSearchResult.InstanceDetailData)
    
    ''' <summary>
    ''' Defaults to False, so a reply that omits Success reads the same as an explicit failure.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SuccessField As Boolean
    
    ''' <summary>
    ''' Browsable(False) hides this member from property grids and designers. The serializer still
    ''' fills it with any incoming members that the contract does not name.
    ''' </summary>
    <Global.System.ComponentModel.BrowsableAttribute(false)>  _
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            ' Unlike the data members, this setter does no comparison and raises no
            ' PropertyChanged event.
            Me.extensionDataField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CompanyId() As Integer
        Get
            Return Me.CompanyIdField
        End Get
        Set
            ' Integer.Equals compares values, so setting 5 when 5 is stored raises nothing, while
            ' changing 5 to 7 raises "CompanyId" once.
            If (Me.CompanyIdField.Equals(value) <> true) Then
                Me.CompanyIdField = value
                ' The literal must match the property name exactly. Bindings that listen for
                ' "CompanyId" go stale if the property is renamed and this string is not.
                Me.RaisePropertyChanged("CompanyId")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Errors() As System.Collections.ObjectModel.ObservableCollection(Of Errors)
        Get
            Return Me.ErrorsField
        End Get
        Set
            ' Collections are compared by reference, so assigning a different instance raises
            ' "Errors" even if its contents are equal. Adding items to the current collection
            ' raises nothing here; ObservableCollection reports that through its own
            ' CollectionChanged event.
            If (Object.ReferenceEquals(Me.ErrorsField, value) <> true) Then
                Me.ErrorsField = value
                Me.RaisePropertyChanged("Errors")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ListInsDetailDataObject() As System.Collections.ObjectModel.ObservableCollection(Of AdvancedSearchResult.InstanceDetailData)
        Get
            Return Me.ListInsDetailDataObjectField
        End Get
        Set
            ' Reassigning the same collection instance is a no-op and raises no event. Subscribers
            ' see a change only when a new collection object is stored.
            If (Object.ReferenceEquals(Me.ListInsDetailDataObjectField, value) <> true) Then
                Me.ListInsDetailDataObjectField = value
                Me.RaisePropertyChanged("ListInsDetailDataObject")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Success() As Boolean
        Get
            Return Me.SuccessField
        End Get
        Set
            ' Boolean.Equals means only a True/False flip raises "Success". Assigning the current
            ' value again is silent.
            If (Me.SuccessField.Equals(value) <> true) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' VB backs this event with a hidden field named PropertyChangedEvent, which
    ''' RaisePropertyChanged reads directly.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' The handler is copied to a local first, so a subscriber removed on another thread
        ' between the Nothing check and the call cannot leave a null delegate to invoke.
        Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChangedHandler) Is Nothing) Then
            ' Handlers run synchronously on the thread that called the setter, before the setter
            ' returns. A WPF or WinForms binding therefore expects that setter to run on the UI
            ' thread.
            propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
    
    ''' <summary>
    ''' One page of search output nested under AdvancedSearchResult. Its contract name includes the
    ''' outer type as "AdvancedSearchResult.InstanceDetailData", and that dotted form is what must
    ''' match on the wire. It keeps its own PropertyChanged event, separate from the outer object's.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService", Name:="AdvancedSearchResult.InstanceDetailData")>  _
    Public Class InstanceDetailData
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Holds the page's records as a JSON string that is passed through unparsed. It is Nothing
        ''' when the element is absent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private JSonDataField As String
        
        ''' <summary>
        ''' PageSize, TabId and TotalRecordsFound all fall back to 0 when absent, so a reply that
        ''' omits them cannot be told apart from one that sends zero.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PageSizeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TabIdField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TotalRecordsFoundField As Integer
        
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
        Public Property JSonData() As String
            Get
                Return Me.JSonDataField
            End Get
            Set
                ' Strings are compared by reference, not by text. Assigning a new string equal in
                ' characters to the stored one, such as text built at run time, still raises
                ' "JSonData".
                If (Object.ReferenceEquals(Me.JSonDataField, value) <> true) Then
                    Me.JSonDataField = value
                    Me.RaisePropertyChanged("JSonData")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PageSize() As Integer
            Get
                Return Me.PageSizeField
            End Get
            Set
                ' Value comparison: a PageSize of 20 set to 20 again raises nothing, while 20 to
                ' 50 raises "PageSize".
                If (Me.PageSizeField.Equals(value) <> true) Then
                    Me.PageSizeField = value
                    Me.RaisePropertyChanged("PageSize")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TabId() As Integer
            Get
                Return Me.TabIdField
            End Get
            Set
                If (Me.TabIdField.Equals(value) <> true) Then
                    Me.TabIdField = value
                    Me.RaisePropertyChanged("TabId")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TotalRecordsFound() As Integer
            Get
                Return Me.TotalRecordsFoundField
            End Get
            Set
                ' TotalRecordsFound is stored exactly as received. Nothing here checks it against
                ' PageSize or the length of JSonData.
                If (Me.TotalRecordsFoundField.Equals(value) <> true) Then
                    Me.TotalRecordsFoundField = value
                    Me.RaisePropertyChanged("TotalRecordsFound")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Identical in shape to the outer class's method but raises only this object's event.
        ''' Listeners on an AdvancedSearchResult hear nothing when a nested page changes.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChangedHandler) Is Nothing) Then
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Per-instance detail nested under AdvancedSearchResult, with the wire name
    ''' "AdvancedSearchResult.InstanceDetail". It carries related MDProperty, MDCompany and MDPerson
    ''' objects, the matched FormClass entries, and MDItem entries. No member of the outer class is
    ''' typed as InstanceDetail; it serves only as a contract reachable by that name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService", Name:="AdvancedSearchResult.InstanceDetail")>  _
    Public Class InstanceDetail
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' The MD-prefixed objects are held by reference, so changes made inside them do not raise
        ''' this object's PropertyChanged.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BuildingField As MDProperty
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CompanyField As MDCompany
        
        ''' <summary>
        ''' Nothing when the reply has no FoundForms element, as with every collection member here.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FoundFormsField As System.Collections.ObjectModel.ObservableCollection(Of FormClass)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InstanceIdField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InstanceNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ItemField As System.Collections.ObjectModel.ObservableCollection(Of MDItem)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MetaDataDetailIdField As Integer
        
        ''' <summary>
        ''' When absent, this holds the enum's zero value, whether or not MetaDataTypes defines a
        ''' member for 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MetaDataTypeField As MetaDataTypes
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PersonField As MDPerson
        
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
        Public Property Building() As MDProperty
            Get
                Return Me.BuildingField
            End Get
            Set
                ' Replacing Building with a different object raises "Building" even if both
                ' describe the same property record. Only identity is compared.
                If (Object.ReferenceEquals(Me.BuildingField, value) <> true) Then
                    Me.BuildingField = value
                    Me.RaisePropertyChanged("Building")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Company() As MDCompany
            Get
                Return Me.CompanyField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CompanyField, value) <> true) Then
                    Me.CompanyField = value
                    Me.RaisePropertyChanged("Company")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FoundForms() As System.Collections.ObjectModel.ObservableCollection(Of FormClass)
            Get
                Return Me.FoundFormsField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FoundFormsField, value) <> true) Then
                    Me.FoundFormsField = value
                    Me.RaisePropertyChanged("FoundForms")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property InstanceId() As Integer
            Get
                Return Me.InstanceIdField
            End Get
            Set
                If (Me.InstanceIdField.Equals(value) <> true) Then
                    Me.InstanceIdField = value
                    Me.RaisePropertyChanged("InstanceId")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property InstanceName() As String
            Get
                Return Me.InstanceNameField
            End Get
            Set
                ' Reference comparison again: assigning Nothing over a stored name raises
                ' "InstanceName", and assigning Nothing over Nothing raises nothing.
                If (Object.ReferenceEquals(Me.InstanceNameField, value) <> true) Then
                    Me.InstanceNameField = value
                    Me.RaisePropertyChanged("InstanceName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Item() As System.Collections.ObjectModel.ObservableCollection(Of MDItem)
            Get
                Return Me.ItemField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ItemField, value) <> true) Then
                    Me.ItemField = value
                    Me.RaisePropertyChanged("Item")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MetaDataDetailId() As Integer
            Get
                Return Me.MetaDataDetailIdField
            End Get
            Set
                If (Me.MetaDataDetailIdField.Equals(value) <> true) Then
                    Me.MetaDataDetailIdField = value
                    Me.RaisePropertyChanged("MetaDataDetailId")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MetaDataType() As MetaDataTypes
            Get
                Return Me.MetaDataTypeField
            End Get
            Set
                ' Enum Equals compares the underlying numeric values, so assigning the stored
                ' MetaDataTypes value again raises nothing.
                If (Me.MetaDataTypeField.Equals(value) <> true) Then
                    Me.MetaDataTypeField = value
                    Me.RaisePropertyChanged("MetaDataType")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Person() As MDPerson
            Get
                Return Me.PersonField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PersonField, value) <> true) Then
                    Me.PersonField = value
                    Me.RaisePropertyChanged("Person")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Raises only this nested object's own event. Neither the outer AdvancedSearchResult nor
        ''' the InstanceDetailData pages hear these changes.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChangedHandler) Is Nothing) Then
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
End Class

''' <summary>
''' Reply listing filled forms with their user permissions, plus Errors and Success. Like
''' AdvancedSearchResult, it inherits Object rather than BaseResults. Its class name and contract
''' Name are spelled identically, and the contract Name must stay exactly as written to match the
''' service.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService", Name:="UserFilledFormsPermisisonReturn")>  _
Public Class UserFilledFormsPermisisonReturn
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
    ''' <summary>
    ''' One FilledFormUserPermissions entry per filled form. The list is Nothing when the element is
    ''' absent.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormDataField As System.Collections.ObjectModel.ObservableCollection(Of FilledFormUserPermissions)
    
    ''' <summary>
    ''' False unless the reply sets it, so absence reads as failure.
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
    Public Property FormData() As System.Collections.ObjectModel.ObservableCollection(Of FilledFormUserPermissions)
        Get
            Return Me.FormDataField
        End Get
        Set
            ' Swapping in a new collection raises "FormData". Adding or removing entries in the
            ' existing collection is reported only by the collection itself.
            If (Object.ReferenceEquals(Me.FormDataField, value) <> true) Then
                Me.FormDataField = value
                Me.RaisePropertyChanged("FormData")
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
    
    ''' <summary>
    ''' Uses the same local-copy pattern as the other classes, so a concurrent unsubscribe cannot
    ''' cause a null invocation.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChangedHandler) Is Nothing) Then
            propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' The contract Name is split across two source lines with &amp; and line continuation. The pieces
''' join into one constant, "FilledFormUserPermissions", which is the name that must match on the
''' wire.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService", Name:="FilledFormUserPermi"& _ 
    "ssions")>  _
Public Class FilledFormUserPermissions
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Defaults to Date.MinValue when the reply omits CreatedOn, so a missing value shows as the
    ''' earliest representable date rather than Nothing.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CreatedOnField As Date
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FilledFormIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FilledFormNameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormFilledDataField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormNameField As String
    
    ''' <summary>
    ''' FormStrucId, InstanceID, ParentID and UserID are plain Integers that default to 0 when
    ''' absent. No relation between them is checked here.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormStrucIdField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private InstanceIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ParentIDField As Integer
    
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
    Public Property CreatedOn() As Date
        Get
            Return Me.CreatedOnField
        End Get
        Set
            ' Date.Equals compares only ticks. A value that differs from the stored one only in
            ' Kind (local, UTC or unspecified) counts as unchanged and raises no event.
            If (Me.CreatedOnField.Equals(value) <> true) Then
                Me.CreatedOnField = value
                Me.RaisePropertyChanged("CreatedOn")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FilledFormID() As Integer
        Get
            Return Me.FilledFormIDField
        End Get
        Set
            If (Me.FilledFormIDField.Equals(value) <> true) Then
                Me.FilledFormIDField = value
                Me.RaisePropertyChanged("FilledFormID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FilledFormName() As String
        Get
            Return Me.FilledFormNameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FilledFormNameField, value) <> true) Then
                Me.FilledFormNameField = value
                Me.RaisePropertyChanged("FilledFormName")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormFilledData() As String
        Get
            Return Me.FormFilledDataField
        End Get
        Set
            ' FormFilledData is treated as an opaque string, compared by reference like the other
            ' strings.
            If (Object.ReferenceEquals(Me.FormFilledDataField, value) <> true) Then
                Me.FormFilledDataField = value
                Me.RaisePropertyChanged("FormFilledData")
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
    Public Property FormStrucId() As Integer
        Get
            Return Me.FormStrucIdField
        End Get
        Set
            If (Me.FormStrucIdField.Equals(value) <> true) Then
                Me.FormStrucIdField = value
                Me.RaisePropertyChanged("FormStrucId")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property InstanceID() As Integer
        Get
            Return Me.InstanceIDField
        End Get
        Set
            ' InstanceID here is a separate property from InstanceDetail.InstanceId, with
            ' different casing and no link between them in this code.
            If (Me.InstanceIDField.Equals(value) <> true) Then
                Me.InstanceIDField = value
                Me.RaisePropertyChanged("InstanceID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ParentID() As Integer
        Get
            Return Me.ParentIDField
        End Get
        Set
            If (Me.ParentIDField.Equals(value) <> true) Then
                Me.ParentIDField = value
                Me.RaisePropertyChanged("ParentID")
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
    ''' Raises change notifications for one permission entry only. The owning
    ''' UserFilledFormsPermisisonReturn is not notified.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChangedHandler) Is Nothing) Then
            propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Common reply shape holding Errors and Success. Each KnownType entry lets the serializer accept
''' that listed type wherever BaseResults is declared. A reply naming a type missing from this list
''' fails to deserialize, so a new result type sent in place of BaseResults needs its own KnownType
''' line here.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService", Name:="BaseResults"),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DataTableResults)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DataSetListResults)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DataTableListResults)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DBIntegrationLinkResult)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DBIntegrationSubmissionsResults)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DataStringResults)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(DataIntegerResults)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(InstanceServiceData)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(SentEmailsResult)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(SentEmailDetailsResult)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(MetaDataUpdates))>  _
Public Class BaseResults
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Derived result types get Errors through this field, and it stays Nothing when the reply
    ''' omits it.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
    ''' <summary>
    ''' Any listed result type read from a reply without Success reports False.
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
    Public Property Errors() As System.Collections.ObjectModel.ObservableCollection(Of Errors)
        Get
            Return Me.ErrorsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.ErrorsField, value) <> true) Then
                Me.ErrorsField = value
                ' Raised under the base class's own event, so subscribers to any listed result
                ' type receive "Errors" from here.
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
            If (Me.SuccessField.Equals(value) <> true) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Protected, so derived result types can raise their own property names through this method.
    ''' It invokes the single PropertyChanged event declared in this class.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChangedHandler) Is Nothing) Then
            propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
