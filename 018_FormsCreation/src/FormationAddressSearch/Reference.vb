' Defines the data shapes exchanged with an address lookup service, plus the event arguments that
' carry its asynchronous search results. A search goes out as an AddressRequest, which holds a
' SecurityClass with two string values. A reply comes back as an AddressResult: a success flag, a
' message and a collection of AddressDetails records. Every data class stores each value in a
' private backing field and raises PropertyChanged from the property setter when the value
' changes, so UI bindings can follow updates. The two completed-event classes hold the raw result
' array and expose the reply only after checking for an error or cancellation.
Option Strict On
Option Explicit On

Imports System
Imports System.Runtime.Serialization

Namespace FormationAddressSearch
    
    ''' <summary>
    ''' The request sent to the address search. Its only payload is the nested Security object, so a
    ''' caller builds a SecurityClass first and assigns it here before sending.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AddressRequest", [Namespace]:="http://schemas.datacontract.org/2004/07/FormationAddressSearch"),  _
     System.SerializableAttribute()>  _
    Public Class AddressRequest
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Keeps members of the incoming data contract that this class does not declare, so they
        ''' survive a read-then-write round trip. NonSerialized keeps the field out of binary
        ''' serialization, which only the data-contract serializer uses it for.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets binary deserialization succeed when the stream has no value for this
        ''' field; it then stays Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SecurityField As SecurityClass
        
        ''' <summary>
        ''' Filled and read by the data-contract serializer through IExtensibleDataObject.
        ''' Browsable(False) hides it from property grids, and the setter raises no change
        ''' notification.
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
        Public Property Security() As SecurityClass
            Get
                Return Me.SecurityField
            End Get
            Set
                ' Compares by reference, so assigning the same instance again raises no event,
                ' while assigning a different instance raises PropertyChanged even if its contents
                ' are equal.
                If (Object.ReferenceEquals(Me.SecurityField, value) <> true) Then
                    Me.SecurityField = value
                    Me.RaisePropertyChanged("Security")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Raised by every tracked setter, always with the property's name as the argument.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Raising the event with no subscribers does nothing, so setters may call this whether or
        ''' not anything is bound.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Credentials attached to an AddressRequest. Both values are plain strings, and either may be
    ''' Nothing after deserialization if the sender left it out.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="SecurityClass", [Namespace]:="http://schemas.datacontract.org/2004/07/FormationAddressSearch"),  _
     System.SerializableAttribute()>  _
    Public Class SecurityClass
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Stored and sent exactly as given; nothing in this class checks or transforms the value.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EncryptionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TransactionField As String
        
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
        Public Property Encryption() As String
            Get
                Return Me.EncryptionField
            End Get
            Set
                ' String comparison here is by reference, not by content. For example, two
                ' separately built strings holding the same text count as different, so the setter
                ' stores the new one and raises PropertyChanged.
                If (Object.ReferenceEquals(Me.EncryptionField, value) <> true) Then
                    Me.EncryptionField = value
                    Me.RaisePropertyChanged("Encryption")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Transaction() As String
            Get
                Return Me.TransactionField
            End Get
            Set
                ' The same reference check as Encryption. Setting Nothing over an existing value
                ' counts as a change and raises the event.
                If (Object.ReferenceEquals(Me.TransactionField, value) <> true) Then
                    Me.TransactionField = value
                    Me.RaisePropertyChanged("Transaction")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' The reply to a search. A caller should read Success and Msg before relying on Address,
    ''' because the collection may be Nothing when the service returns no list.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AddressResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormationAddressSearch"),  _
     System.SerializableAttribute()>  _
    Public Class AddressResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' An ObservableCollection, so bound lists see items being added or removed. Replacing the
        ''' whole collection through the setter raises PropertyChanged("Address") as well.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AddressField As System.Collections.ObjectModel.ObservableCollection(Of AddressDetails)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MsgField As String
        
        ''' <summary>
        ''' A Boolean defaults to False. A reply missing this member therefore reads as
        ''' unsuccessful.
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
        Public Property Address() As System.Collections.ObjectModel.ObservableCollection(Of AddressDetails)
            Get
                Return Me.AddressField
            End Get
            Set
                ' Mutating the existing collection does not go through this setter; only a new
                ' collection instance raises the property event.
                If (Object.ReferenceEquals(Me.AddressField, value) <> true) Then
                    Me.AddressField = value
                    Me.RaisePropertyChanged("Address")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Msg() As String
            Get
                Return Me.MsgField
            End Get
            Set
                ' The message text is shown by reference check only; an identical but newly built
                ' string still raises the event.
                If (Object.ReferenceEquals(Me.MsgField, value) <> true) Then
                    Me.MsgField = value
                    Me.RaisePropertyChanged("Msg")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Success() As Boolean
            Get
                Return Me.SuccessField
            End Get
            Set
                ' A value type, so the check uses Equals instead of reference identity. Setting
                ' True when it is already True raises nothing.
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
    ''' One address record in a search reply. It mixes free-text lines, a summary, administrative
    ''' areas, a postcode and an identifier. Country is the only numeric member, so it defaults to 0
    ''' when absent, while every string member defaults to Nothing.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AddressDetails", [Namespace]:="http://schemas.datacontract.org/2004/07/FormationAddressSearch"),  _
     System.SerializableAttribute()>  _
    Public Class AddressDetails
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Each address part below is kept as an independent optional string; no member is derived
        ''' from another, so AddressSummary is not built from the line fields here.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AddressLine1Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AddressLine2Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AddressLine3Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AddressLine4Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AddressSummaryField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CityField As String
        
        ''' <summary>
        ''' Held as an Integer code rather than a name. How the number maps to a country is not
        ''' defined in this class.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CountryField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CountyField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DistrictField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PostCodeField As String
        
        ''' <summary>
        ''' Kept as a String, so leading zeros or non-numeric characters pass through unchanged.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UPRNField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private WardField As String
        
        ''' <summary>
        ''' A normal data member like the others. It is serialized and change-notified in the same
        ''' way.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private temporaryField As String
        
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
        Public Property AddressLine1() As String
            Get
                Return Me.AddressLine1Field
            End Get
            Set
                ' The same reference-identity rule applies to every string setter in this class: a
                ' different instance with the same text still raises PropertyChanged.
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
        Public Property AddressSummary() As String
            Get
                Return Me.AddressSummaryField
            End Get
            Set
                If (Object.ReferenceEquals(Me.AddressSummaryField, value) <> true) Then
                    Me.AddressSummaryField = value
                    Me.RaisePropertyChanged("AddressSummary")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property City() As String
            Get
                Return Me.CityField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CityField, value) <> true) Then
                    Me.CityField = value
                    Me.RaisePropertyChanged("City")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Country() As Integer
            Get
                Return Me.CountryField
            End Get
            Set
                ' Uses Equals because Country is a value type. For example, changing it from 0 to
                ' 0 raises nothing, while 0 to 1 stores the new value and raises
                ' PropertyChanged("Country").
                If (Me.CountryField.Equals(value) <> true) Then
                    Me.CountryField = value
                    Me.RaisePropertyChanged("Country")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property County() As String
            Get
                Return Me.CountyField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CountyField, value) <> true) Then
                    Me.CountyField = value
                    Me.RaisePropertyChanged("County")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property District() As String
            Get
                Return Me.DistrictField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DistrictField, value) <> true) Then
                    Me.DistrictField = value
                    Me.RaisePropertyChanged("District")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PostCode() As String
            Get
                Return Me.PostCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PostCodeField, value) <> true) Then
                    Me.PostCodeField = value
                    Me.RaisePropertyChanged("PostCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UPRN() As String
            Get
                Return Me.UPRNField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UPRNField, value) <> true) Then
                    Me.UPRNField = value
                    Me.RaisePropertyChanged("UPRN")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Ward() As String
            Get
                Return Me.WardField
            End Get
            Set
                If (Object.ReferenceEquals(Me.WardField, value) <> true) Then
                    Me.WardField = value
                    Me.RaisePropertyChanged("Ward")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property temporary() As String
            Get
                Return Me.temporaryField
            End Get
            Set
                If (Object.ReferenceEquals(Me.temporaryField, value) <> true) Then
                    Me.temporaryField = value
                    ' The name passed to the event matches the property name exactly, including
                    ' the lower-case first letter, and bindings depend on that.
                    Me.RaisePropertyChanged("temporary")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Delivered to the completed handler of an asynchronous short-address search. It carries
    ''' either the reply or the error or cancellation reported by the base class.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class SearchByShortAddressCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The raw results of the call, in which the reply is expected at index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The error, cancellation flag and caller state go to the AsyncCompletedEventArgs base.
        ''' The array is kept as given, without copying or checking it.
        ''' </summary>
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Reading this is the only way to reach the reply. It throws instead of returning when the
        ''' operation failed or was cancelled.
        ''' </summary>
        Public ReadOnly Property Result() As AddressResult
            Get
                ' The base-class check throws a TargetInvocationException wrapping the error if
                ' one was recorded, or an InvalidOperationException if the operation was
                ' cancelled. Otherwise it returns, and the cast below runs.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element casts to Nothing. An element of another type throws
                ' InvalidCastException. A Nothing or empty array fails on the index before the
                ' cast.
                Return CType(Me.results(0),AddressResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Identical in behaviour to the short-address version, but delivered for the long-address
    ''' search operation.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class SearchByLongAddressCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As AddressResult
            Get
                ' The same order applies: the error and cancellation check runs first, and only
                ' then is results(0) read and cast to AddressResult.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),AddressResult)
            End Get
        End Property
    End Class
End Namespace
