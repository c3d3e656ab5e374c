' Defines the serializable data-contract types used to exchange log entries, form data and
' operation results with a forms manager service. Each class stores every member in a private
' backing field, exposes it as a DataMember property, and keeps an ExtensionData bag so that
' elements it does not know about survive a read-and-write round trip. Property setters compare
' the incoming value with the stored one and call RaisePropertyChanged only on a change, so bound
' UI refreshes per real update. The result classes nest: FormManagerResult carries a
' LogEntryResult, FormsReturn carries a FilledFormReturn, and all of them report failures through
' collections of Errors. No call order is required beyond setting properties.
Option Strict On
Option Explicit On

Imports System
Imports System.Runtime.Serialization


<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="LogEntry", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Partial Public Class LogEntry
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' LogEntry holds one recorded value for a form control together with the user and the time.
    ''' Because this field is NonSerialized, any extension data is dropped by formatters that honour
    ''' SerializableAttribute and is kept only by the data contract serializer.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets SerializableAttribute-based formatters read older streams that lack this
    ''' field without throwing; the field then keeps its default, Nothing for strings.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private controlIDField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private controlLabelField As String
    
    ''' <summary>
    ''' Until it is set, this Date holds Date.MinValue, which the datetime getter returns as is.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private datetimeField As Date
    
    ''' <summary>
    ''' Defaults to 0, so a LogEntry that never received a user ID reports 0 rather than an empty
    ''' value.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private userIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private userNameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private valueField As String
    
    ''' <summary>
    ''' Browsable(False) hides this bag from property grids; its setter raises no PropertyChanged,
    ''' so changes to extension data are never announced to bindings.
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
    ''' DataMember without a Name uses the property name, so the element on the wire is exactly
    ''' "controlID"; renaming the property changes the contract.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property controlID() As String
        Get
            Return Me.controlIDField
        End Get
        Set
            ' Strings are compared by reference, not content: assigning a new String instance
            ' equal to "A1" when the field already holds a different "A1" instance still raises
            ' PropertyChanged, while assigning Nothing over Nothing raises nothing.
            If (Object.ReferenceEquals(Me.controlIDField, value) <> true) Then
                Me.controlIDField = value
                Me.RaisePropertyChanged("controlID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property controlLabel() As String
        Get
            Return Me.controlLabelField
        End Get
        Set
            If (Object.ReferenceEquals(Me.controlLabelField, value) <> true) Then
                Me.controlLabelField = value
                Me.RaisePropertyChanged("controlLabel")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property datetime() As Date
        Get
            Return Me.datetimeField
        End Get
        Set
            ' Date.Equals compares ticks only, so assigning a value with the same ticks but a
            ' different Kind counts as unchanged; the field keeps its old Kind and no event fires.
            If (Me.datetimeField.Equals(value) <> true) Then
                Me.datetimeField = value
                Me.RaisePropertyChanged("datetime")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property userID() As Integer
        Get
            Return Me.userIDField
        End Get
        Set
            ' Integer.Equals compares by value: setting 42 over 42 is skipped, while setting 0
            ' over 42 updates the field and raises "userID".
            If (Me.userIDField.Equals(value) <> true) Then
                Me.userIDField = value
                Me.RaisePropertyChanged("userID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property userName() As String
        Get
            Return Me.userNameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.userNameField, value) <> true) Then
                Me.userNameField = value
                Me.RaisePropertyChanged("userName")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' This property is named value, the same word VB uses for a setter's implicit parameter.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property value() As String
        Get
            Return Me.valueField
        End Get
        Set
            ' Inside this setter a bare value names the setter parameter, not the property, so the
            ' comparison reads the incoming string and the property is reached only through Me or
            ' the backing field.
            If (Object.ReferenceEquals(Me.valueField, value) <> true) Then
                Me.valueField = value
                ' The name passed here must match the property name exactly, including case, or
                ' bindings listening for "value" will not refresh.
                Me.RaisePropertyChanged("value")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' RaiseEvent does nothing when no handler is attached, so setters may call this before any
    ''' binding exists. Handlers run synchronously on the setter's thread after the field has been
    ''' assigned, so an exception from a handler escapes the setter while leaving the new value
    ''' stored.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="FormManagerResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Partial Public Class FormManagerResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' FormManagerResult bundles the outcome of a forms manager call: a success flag, any errors,
    ''' the filled forms, the log outcome and a checksum string.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CheckSumField As String
    
    ''' <summary>
    ''' Errors is a collection rather than a single item, so one result can report several problems
    ''' at once; it stays Nothing until assigned.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
    ''' <summary>
    ''' FilledForms holds a single FormManagerClass instance, not a collection.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FilledFormsField As FormManagerClass
    
    ''' <summary>
    ''' LogResult nests a LogEntryResult, which in turn carries its own Success flag and Errors list
    ''' independent of this result's.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private LogResultField As LogEntryResult
    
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
    Public Property CheckSum() As String
        Get
            Return Me.CheckSumField
        End Get
        Set
            ' CheckSum is replaced and announced only when the new string is a different
            ' reference, as with every string setter in these classes.
            If (Object.ReferenceEquals(Me.CheckSumField, value) <> true) Then
                Me.CheckSumField = value
                Me.RaisePropertyChanged("CheckSum")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Errors() As System.Collections.ObjectModel.ObservableCollection(Of Errors)
        Get
            Return Me.ErrorsField
        End Get
        Set
            ' Only replacing the whole collection raises "Errors"; adding or removing items on the
            ' existing ObservableCollection raises that collection's own CollectionChanged and
            ' leaves this object's PropertyChanged silent.
            If (Object.ReferenceEquals(Me.ErrorsField, value) <> true) Then
                Me.ErrorsField = value
                Me.RaisePropertyChanged("Errors")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FilledForms() As FormManagerClass
        Get
            Return Me.FilledFormsField
        End Get
        Set
            ' Assigning a different FilledForms object raises PropertyChanged for the property,
            ' but changes made inside the existing object are not relayed through this class.
            If (Object.ReferenceEquals(Me.FilledFormsField, value) <> true) Then
                Me.FilledFormsField = value
                Me.RaisePropertyChanged("FilledForms")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property LogResult() As LogEntryResult
        Get
            Return Me.LogResultField
        End Get
        Set
            If (Object.ReferenceEquals(Me.LogResultField, value) <> true) Then
                Me.LogResultField = value
                Me.RaisePropertyChanged("LogResult")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Success defaults to False, so a freshly created or partially read result reads as
    ''' unsuccessful until a True arrives.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Success() As Boolean
        Get
            Return Me.SuccessField
        End Get
        Set
            ' Because a new instance already holds False, setting Success to False on it raises
            ' nothing; only a switch to True, or back, fires "Success".
            If (Me.SuccessField.Equals(value) <> true) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Identical in shape to LogEntry's helper; each class declares its own event, so subscribers
    ''' must attach to every nested object they want to watch.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="LogEntryResult", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Partial Public Class LogEntryResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' LogEntryResult reports the outcome of recording a submission: the submission ID, the stored
    ''' SubmissionEntry, a success flag and any errors.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
    ''' <summary>
    ''' An unset SubmissionID reads as 0, which callers cannot tell apart from an ID of 0 returned
    ''' by the service.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SubmissionIDField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SubmissionResultField As SubmissionEntry
    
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
            ' Like FormManagerResult.Errors, this setter compares references, so reassigning the
            ' same collection instance raises nothing even if its contents changed.
            If (Object.ReferenceEquals(Me.ErrorsField, value) <> true) Then
                Me.ErrorsField = value
                Me.RaisePropertyChanged("Errors")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SubmissionID() As Integer
        Get
            Return Me.SubmissionIDField
        End Get
        Set
            ' Setting the ID triggers "SubmissionID" only when the integer value differs from the
            ' stored one.
            If (Me.SubmissionIDField.Equals(value) <> true) Then
                Me.SubmissionIDField = value
                Me.RaisePropertyChanged("SubmissionID")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' SubmissionResult is typed as SubmissionEntry, an object whose own members are not tracked by
    ''' this class's PropertyChanged.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SubmissionResult() As SubmissionEntry
        Get
            Return Me.SubmissionResultField
        End Get
        Set
            ' Clearing this property to Nothing raises PropertyChanged when an entry was held,
            ' since Nothing is a different reference.
            If (Object.ReferenceEquals(Me.SubmissionResultField, value) <> true) Then
                Me.SubmissionResultField = value
                Me.RaisePropertyChanged("SubmissionResult")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Success() As Boolean
        Get
            Return Me.SuccessField
        End Get
        Set
            ' Success here is independent of any enclosing FormManagerResult.Success; the two
            ' flags can disagree.
            If (Me.SuccessField.Equals(value) <> true) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Each instance has its own subscriber list; handlers attached to one LogEntryResult hear
    ''' nothing from another.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="Errors", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Partial Public Class Errors
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Errors describes one failure: a numeric code, a message and the section it applies to.
    ''' Despite its plural name, each instance is a single entry, and the result classes gather
    ''' instances into collections.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' errorCode defaults to 0 when the element is absent from the incoming data.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private errorCodeField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private errorTextField As String
    
    ''' <summary>
    ''' section is free text kept as received; this class does not check it against any list of
    ''' sections.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private sectionField As String
    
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
    Public Property errorCode() As Integer
        Get
            Return Me.errorCodeField
        End Get
        Set
            ' A repeated error code is skipped without notification, while a change from 0 to any
            ' other code raises "errorCode".
            If (Me.errorCodeField.Equals(value) <> true) Then
                Me.errorCodeField = value
                Me.RaisePropertyChanged("errorCode")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property errorText() As String
        Get
            Return Me.errorTextField
        End Get
        Set
            ' Replacing errorText with Nothing raises PropertyChanged if text was present, so
            ' bindings must cope with a null message.
            If (Object.ReferenceEquals(Me.errorTextField, value) <> true) Then
                Me.errorTextField = value
                Me.RaisePropertyChanged("errorText")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property section() As String
        Get
            Return Me.sectionField
        End Get
        Set
            If (Object.ReferenceEquals(Me.sectionField, value) <> true) Then
                Me.sectionField = value
                Me.RaisePropertyChanged("section")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' The helper is Protected, so partial declarations and subclasses can raise change notices for
    ''' members of their own.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="FormsReturn", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Partial Public Class FormsReturn
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' FormsReturn answers requests for form content: it may carry a filled form, a form structure,
    ''' or both, plus a success flag and errors.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FilledFormField As FilledFormReturn
    
    ''' <summary>
    ''' FormStructure and FilledForm are independent fields; either may be Nothing while the other
    ''' is set, and callers must check each before use.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormStructureField As FormStructureReturn
    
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
            ' As elsewhere, the Errors property is announced only when a different collection
            ' object is assigned.
            If (Object.ReferenceEquals(Me.ErrorsField, value) <> true) Then
                Me.ErrorsField = value
                Me.RaisePropertyChanged("Errors")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FilledForm() As FilledFormReturn
        Get
            Return Me.FilledFormField
        End Get
        Set
            ' Replacing the FilledFormReturn raises "FilledForm"; changes to that object's own
            ' properties raise events on that object instead.
            If (Object.ReferenceEquals(Me.FilledFormField, value) <> true) Then
                Me.FilledFormField = value
                Me.RaisePropertyChanged("FilledForm")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FormStructure() As FormStructureReturn
        Get
            Return Me.FormStructureField
        End Get
        Set
            ' Assigning the same FormStructureReturn instance again is ignored and raises no
            ' event.
            If (Object.ReferenceEquals(Me.FormStructureField, value) <> true) Then
                Me.FormStructureField = value
                Me.RaisePropertyChanged("FormStructure")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Success() As Boolean
        Get
            Return Me.SuccessField
        End Get
        Set
            ' This flag sits beside the nested FilledForm.Success, and the class does not keep the
            ' two in step.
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

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="FilledFormReturn", [Namespace]:="http://schemas.datacontract.org/2004/07/FormsManagerService"),  _
 System.SerializableAttribute()>  _
Partial Public Class FilledFormReturn
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' FilledFormReturn wraps the data of one filled form as a collection of FilledFormData items,
    ''' with its own success flag and error list.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ErrorsField As System.Collections.ObjectModel.ObservableCollection(Of Errors)
    
    ''' <summary>
    ''' FormData is an ObservableCollection, so bound lists refresh on item additions and removals
    ''' through CollectionChanged, separate from this class's PropertyChanged.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FormDataField As System.Collections.ObjectModel.ObservableCollection(Of FilledFormData)
    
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
    Public Property FormData() As System.Collections.ObjectModel.ObservableCollection(Of FilledFormData)
        Get
            Return Me.FormDataField
        End Get
        Set
            ' Swapping in a new FormData collection raises "FormData" so bindings can drop the old
            ' collection and attach to the new one.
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
            ' As with the other results, a new instance starts at False and raises "Success" only
            ' when the flag actually flips.
            If (Me.SuccessField.Equals(value) <> true) Then
                Me.SuccessField = value
                Me.RaisePropertyChanged("Success")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Raises the event with this object as sender, so a shared handler can tell which
    ''' FilledFormReturn changed.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class
