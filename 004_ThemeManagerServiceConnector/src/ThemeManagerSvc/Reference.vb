' Defines the client-side data and event-argument types for calls to a theme management WCF
' service. ThemeColour is a data contract carrying a colour's name, id and red, green and blue
' components. Its setters raise PropertyChanged only when the stored value actually changes.
' Through IExtensibleDataObject it keeps elements the contract does not know, so they survive a
' read and a later write. Each of the five CompletedEventArgs classes holds the results array it
' is given, and its Result property first rethrows any failure or cancellation before casting
' element zero to the expected result type.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Runtime.Serialization
Imports System.ServiceModel

Namespace ThemeManagerSvc
    
    ''' <summary>
    ''' The contract name and namespace, not the class name, decide which XML elements map to this
    ''' type, so they must stay in step with the service.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ThemeColour", [Namespace]:="http://schemas.datacontract.org/2004/07/ThemeManagerService.Classes"),  _
     System.SerializableAttribute()>  _
    Public Class ThemeColour
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized keeps extension data out of formatter-based serialization, while
        ''' DataContractSerializer fills and reads it through the ExtensionData property.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets older serialized data that lacks this field still deserialize,
        ''' leaving it at its default of Nothing or zero.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameField As String
        
        ''' <summary>
        ''' Colour channels are plain Integers with no range check, so a value such as 300 or -1 is
        ''' stored and sent as given.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private blueField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private greenField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private idField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private redField As Integer
        
        ''' <summary>
        ''' Hidden from property grids because it holds opaque serializer data, not something to
        ''' edit.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(False)>  _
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
                ' Compares references, not text, so a new string instance with equal text still
                ' counts as a change and raises the event, while assigning Nothing over Nothing
                ' does not.
                If (Object.ReferenceEquals(Me.NameField, value) <> True) Then
                    Me.NameField = value
                    ' The name passed must match the property name exactly, including the
                    ' lowercase colour names below, because bindings look it up by that text.
                    Me.RaisePropertyChanged("Name")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property blue() As Integer
            Get
                Return Me.blueField
            End Get
            Set
                ' Value comparison, so setting blue from 0 to 0 raises nothing, while setting it
                ' from 0 to 255 stores 255 and raises "blue".
                If (Me.blueField.Equals(value) <> True) Then
                    Me.blueField = value
                    Me.RaisePropertyChanged("blue")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property green() As Integer
            Get
                Return Me.greenField
            End Get
            Set
                If (Me.greenField.Equals(value) <> True) Then
                    Me.greenField = value
                    Me.RaisePropertyChanged("green")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                If (Me.idField.Equals(value) <> True) Then
                    Me.idField = value
                    Me.RaisePropertyChanged("id")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property red() As Integer
            Get
                Return Me.redField
            End Get
            Set
                If (Me.redField.Equals(value) <> True) Then
                    Me.redField = value
                    Me.RaisePropertyChanged("red")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Shared by every setter so that notification happens in one place, after the new value
        ''' has been stored.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' PropertyChangedEvent is the backing delegate Visual Basic generates for the event,
            ' and copying it locally means a handler removed after the check cannot leave a null
            ' call.
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class GetThemeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Kept exactly as supplied, and only element zero is ever read.
        ''' </summary>
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class stores the error, the cancellation flag and the caller's state
            ' object, which RaiseExceptionIfNecessary checks later.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ThemeManagerServiceConnector.ThemeManagerSvc.ReturnResult
            Get
                ' Throws a TargetInvocationException that wraps Error when the call failed, or an
                ' InvalidOperationException when it was cancelled, so a failed call never yields a
                ' result.
                Me.RaiseExceptionIfNecessary
                ' An empty array throws IndexOutOfRangeException here, and a Nothing element comes
                ' back as Nothing, because CType to a class type accepts it.
                Return CType(Me.results(0),ThemeManagerServiceConnector.ThemeManagerSvc.ReturnResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern as GetThemeCompletedEventArgs, with the result also typed as ReturnResult.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class CreateThemeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ThemeManagerServiceConnector.ThemeManagerSvc.ReturnResult
            Get
                Me.RaiseExceptionIfNecessary
                ' Reached only after the check above passes, so element zero is assumed to hold a
                ' ReturnResult or Nothing.
                Return CType(Me.results(0),ThemeManagerServiceConnector.ThemeManagerSvc.ReturnResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Differs from the other event arguments only in typing its result as UploadImageResult.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class UploadImageForThemeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ThemeManagerServiceConnector.ThemeManagerSvc.UploadImageResult
            Get
                Me.RaiseExceptionIfNecessary
                ' A result of any other type in element zero makes this cast throw
                ' InvalidCastException.
                Return CType(Me.results(0),ThemeManagerServiceConnector.ThemeManagerSvc.UploadImageResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Follows the same check-then-cast order as the classes above, returning a ReturnResult.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class UploadThemeColoursCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ThemeManagerServiceConnector.ThemeManagerSvc.ReturnResult
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ThemeManagerServiceConnector.ThemeManagerSvc.ReturnResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Also returns ReturnResult, so any colour data must be read from that object rather than from
    ''' this class.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class GetAllThemeColoursCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ThemeManagerServiceConnector.ThemeManagerSvc.ReturnResult
            Get
                ' Must run before the cast, because the results array is not inspected when the
                ' call failed.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ThemeManagerServiceConnector.ThemeManagerSvc.ReturnResult)
            End Get
        End Property
    End Class
End Namespace
