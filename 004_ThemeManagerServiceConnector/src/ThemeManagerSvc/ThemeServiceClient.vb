' Wraps a WCF channel for the theme service and offers each of its five operations in three
' calling styles. These are a blocking call, a Begin/End pair over the same channel, and an
' event-based Async method. The Async methods hand ClientBase.InvokeAsync three delegates. One
' unpacks the argument array and calls Begin, one calls End and packs the result into an array,
' and one raises the matching Completed event. The delegates are created on first use and kept in
' per-operation fields, and results and errors reach callers through typed event args built from
' ClientBase's InvokeAsyncCompletedEventArgs.
Imports System.ServiceModel

Namespace ThemeManagerSvc

''' <summary>
''' Every operation takes a SecurityDetails as its first argument and passes it through unchanged.
''' Beyond the cached delegates and the event handlers, the class keeps no state of its own.
''' </summary>
<System.Diagnostics.DebuggerStepThrough(), System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>
Public Class ThemeServiceClient
    Inherits System.ServiceModel.ClientBase(Of IThemeService)
    Implements IThemeService

    ''' <summary>
    ''' This is the cached begin delegate for GetTheme, and it is filled in on the first
    ''' GetThemeAsync call. The same three-field set (begin, end, completed) repeats below for each
    ''' of the other four operations.
    ''' </summary>
    Private onBeginGetThemeDelegate As BeginOperationDelegate

    Private onEndGetThemeDelegate As EndOperationDelegate

    ''' <summary>
    ''' ClientBase invokes this callback through the synchronization context captured when
    ''' InvokeAsync was called, so in a UI application the Completed handlers run on the thread that
    ''' started the call.
    ''' </summary>
    Private onGetThemeCompletedDelegate As System.Threading.SendOrPostCallback

    Private onBeginCreateThemeDelegate As BeginOperationDelegate

    Private onEndCreateThemeDelegate As EndOperationDelegate

    Private onCreateThemeCompletedDelegate As System.Threading.SendOrPostCallback

    Private onBeginUploadImageForThemeDelegate As BeginOperationDelegate

    Private onEndUploadImageForThemeDelegate As EndOperationDelegate

    Private onUploadImageForThemeCompletedDelegate As System.Threading.SendOrPostCallback

    Private onBeginUploadThemeColoursDelegate As BeginOperationDelegate

    Private onEndUploadThemeColoursDelegate As EndOperationDelegate

    Private onUploadThemeColoursCompletedDelegate As System.Threading.SendOrPostCallback

    Private onBeginGetAllThemeColoursDelegate As BeginOperationDelegate

    Private onEndGetAllThemeColoursDelegate As EndOperationDelegate

    Private onGetAllThemeColoursCompletedDelegate As System.Threading.SendOrPostCallback

    ''' <summary>
    ''' The parameterless and name-based constructors read the binding and address from the
    ''' application's configuration file.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal endpointConfigurationName As String)
        MyBase.New(endpointConfigurationName)
    End Sub

    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub

    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub

    ''' <summary>
    ''' ThemeManagerServiceInstance.GetNewInstance uses this overload and builds the binding and
    ''' address in code, so that path needs no client section in the configuration file.
    ''' </summary>
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub

    ''' <summary>
    ''' These events are raised only by the event-based Async methods. A handler should look at
    ''' Error and Cancelled before using the results it carries.
    ''' </summary>
    Public Event GetThemeCompleted As System.EventHandler(Of GetThemeCompletedEventArgs)

    Public Event CreateThemeCompleted As System.EventHandler(Of CreateThemeCompletedEventArgs)

    Public Event UploadImageForThemeCompleted As System.EventHandler(Of UploadImageForThemeCompletedEventArgs)

    Public Event UploadThemeColoursCompleted As System.EventHandler(Of UploadThemeColoursCompletedEventArgs)

    Public Event GetAllThemeColoursCompleted As System.EventHandler(Of GetAllThemeColoursCompletedEventArgs)

    ''' <summary>
    ''' This blocking call forwards straight to the channel, so any communication or fault exception
    ''' surfaces here in the caller.
    ''' </summary>
    Public Function GetTheme(ByVal security As SecurityDetails) As ReturnResult Implements IThemeService.GetTheme
        Return MyBase.Channel.GetTheme(security)
    End Function

    ''' <summary>
    ''' Use this with EndGetTheme when the caller manages the IAsyncResult itself. The IAsyncResult
    ''' returned here must be passed to EndGetTheme, which collects the reply.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
    Public Function BeginGetTheme(ByVal security As SecurityDetails, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IThemeService.BeginGetTheme
        Return MyBase.Channel.BeginGetTheme(security, callback, asyncState)
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
    Public Function EndGetTheme(ByVal result As System.IAsyncResult) As ReturnResult Implements IThemeService.EndGetTheme
        Return MyBase.Channel.EndGetTheme(result)
    End Function

    ''' <summary>
    ''' InvokeAsync passes arguments as an object array. Index 0 is the SecurityDetails packed by
    ''' GetThemeAsync, so this index must match the order of that array.
    ''' </summary>
    Private Function OnBeginGetTheme(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim security As SecurityDetails = CType(inValues(0), SecurityDetails)
        Return Me.BeginGetTheme(security, callback, asyncState)
    End Function

    ''' <summary>
    ''' The single reply is wrapped in a one-element array because InvokeAsync carries results as
    ''' Object(). That array then reaches GetThemeCompletedEventArgs as e.Results.
    ''' </summary>
    Private Function OnEndGetTheme(ByVal result As System.IAsyncResult) As Object()
        Dim retVal As ReturnResult = Me.EndGetTheme(result)
        Return New Object() {retVal}
    End Function

    ''' <summary>
    ''' The state is the InvokeAsyncCompletedEventArgs that ClientBase built for this call. With no
    ''' handler attached, nothing is raised, and the reply and any error go nowhere.
    ''' </summary>
    Private Sub OnGetThemeCompleted(ByVal state As Object)
        If (Not (Me.GetThemeCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of IThemeService).InvokeAsyncCompletedEventArgs = CType(state, System.ServiceModel.ClientBase(Of IThemeService).InvokeAsyncCompletedEventArgs)
            RaiseEvent GetThemeCompleted(Me, New GetThemeCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub

    ''' <summary>
    ''' The handler then receives Nothing as UserState, so overlapping calls made through this
    ''' overload cannot be told apart by that value.
    ''' </summary>
    Public Sub GetThemeAsync(ByVal security As SecurityDetails)
        Me.GetThemeAsync(security, Nothing)
    End Sub

    ''' <summary>
    ''' Whatever is passed as userState comes back unchanged as UserState in the Completed event
    ''' args. This lets a caller match overlapping calls to their completions.
    ''' </summary>
    Public Sub GetThemeAsync(ByVal security As SecurityDetails, ByVal userState As Object)
        ' The three delegates are created once per client instance and reused on every later call.
        If (Me.onBeginGetThemeDelegate Is Nothing) Then
            Me.onBeginGetThemeDelegate = AddressOf Me.OnBeginGetTheme
        End If
        If (Me.onEndGetThemeDelegate Is Nothing) Then
            Me.onEndGetThemeDelegate = AddressOf Me.OnEndGetTheme
        End If
        If (Me.onGetThemeCompletedDelegate Is Nothing) Then
            Me.onGetThemeCompletedDelegate = AddressOf Me.OnGetThemeCompleted
        End If
        ' This returns at once. The request runs through OnBeginGetTheme and OnEndGetTheme, and
        ' the outcome arrives through OnGetThemeCompleted.
        MyBase.InvokeAsync(Me.onBeginGetThemeDelegate, New Object() {security}, Me.onEndGetThemeDelegate, Me.onGetThemeCompletedDelegate, userState)
    End Sub

    ''' <summary>
    ''' themeJson is sent as an opaque string; nothing in this class parses or checks it.
    ''' </summary>
    Public Function CreateTheme(ByVal security As SecurityDetails, ByVal themeJson As String) As ReturnResult Implements IThemeService.CreateTheme
        Return MyBase.Channel.CreateTheme(security, themeJson)
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
    Public Function BeginCreateTheme(ByVal security As SecurityDetails, ByVal themeJson As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IThemeService.BeginCreateTheme
        Return MyBase.Channel.BeginCreateTheme(security, themeJson, callback, asyncState)
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
    Public Function EndCreateTheme(ByVal result As System.IAsyncResult) As ReturnResult Implements IThemeService.EndCreateTheme
        Return MyBase.Channel.EndCreateTheme(result)
    End Function

    ''' <summary>
    ''' The indexes follow the array {security, themeJson} built in CreateThemeAsync. Swapping the
    ''' order there would make these casts fail with an InvalidCastException.
    ''' </summary>
    Private Function OnBeginCreateTheme(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim security As SecurityDetails = CType(inValues(0), SecurityDetails)
        Dim themeJson As String = CType(inValues(1), String)
        Return Me.BeginCreateTheme(security, themeJson, callback, asyncState)
    End Function

    Private Function OnEndCreateTheme(ByVal result As System.IAsyncResult) As Object()
        ' One reply becomes a one-element array, which CreateThemeCompletedEventArgs receives as
        ' e.Results.
        Dim retVal As ReturnResult = Me.EndCreateTheme(result)
        Return New Object() {retVal}
    End Function

    ''' <summary>
    ''' This raises CreateThemeCompleted only when a handler is attached; otherwise the outcome is
    ''' dropped.
    ''' </summary>
    Private Sub OnCreateThemeCompleted(ByVal state As Object)
        If (Not (Me.CreateThemeCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of IThemeService).InvokeAsyncCompletedEventArgs = CType(state, System.ServiceModel.ClientBase(Of IThemeService).InvokeAsyncCompletedEventArgs)
            RaiseEvent CreateThemeCompleted(Me, New CreateThemeCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub

    Public Sub CreateThemeAsync(ByVal security As SecurityDetails, ByVal themeJson As String)
        Me.CreateThemeAsync(security, themeJson, Nothing)
    End Sub

    Public Sub CreateThemeAsync(ByVal security As SecurityDetails, ByVal themeJson As String, ByVal userState As Object)
        If (Me.onBeginCreateThemeDelegate Is Nothing) Then
            Me.onBeginCreateThemeDelegate = AddressOf Me.OnBeginCreateTheme
        End If
        If (Me.onEndCreateThemeDelegate Is Nothing) Then
            Me.onEndCreateThemeDelegate = AddressOf Me.OnEndCreateTheme
        End If
        If (Me.onCreateThemeCompletedDelegate Is Nothing) Then
            Me.onCreateThemeCompletedDelegate = AddressOf Me.OnCreateThemeCompleted
        End If
        ' Both arguments are packed in the order that OnBeginCreateTheme reads them back.
        MyBase.InvokeAsync(Me.onBeginCreateThemeDelegate, New Object() {security, themeJson}, Me.onEndCreateThemeDelegate, Me.onCreateThemeCompletedDelegate, userState)
    End Sub

    ''' <summary>
    ''' Unlike the other operations, this one returns UploadImageResult rather than ReturnResult.
    ''' When the client comes from ThemeManagerServiceInstance, the request travels under that
    ''' binding's raised size limits.
    ''' </summary>
    Public Function UploadImageForTheme(ByVal security As SecurityDetails, ByVal uploadRequest As UploadImageRequest) As UploadImageResult Implements IThemeService.UploadImageForTheme
        Return MyBase.Channel.UploadImageForTheme(security, uploadRequest)
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
    Public Function BeginUploadImageForTheme(ByVal security As SecurityDetails, ByVal uploadRequest As UploadImageRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IThemeService.BeginUploadImageForTheme
        Return MyBase.Channel.BeginUploadImageForTheme(security, uploadRequest, callback, asyncState)
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
    Public Function EndUploadImageForTheme(ByVal result As System.IAsyncResult) As UploadImageResult Implements IThemeService.EndUploadImageForTheme
        Return MyBase.Channel.EndUploadImageForTheme(result)
    End Function

    ''' <summary>
    ''' Index 0 holds the SecurityDetails and index 1 holds the UploadImageRequest, which is the
    ''' order used in UploadImageForThemeAsync.
    ''' </summary>
    Private Function OnBeginUploadImageForTheme(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim security As SecurityDetails = CType(inValues(0), SecurityDetails)
        Dim uploadRequest As UploadImageRequest = CType(inValues(1), UploadImageRequest)
        Return Me.BeginUploadImageForTheme(security, uploadRequest, callback, asyncState)
    End Function

    Private Function OnEndUploadImageForTheme(ByVal result As System.IAsyncResult) As Object()
        ' The typed UploadImageResult is boxed into a one-element array here, and
        ' UploadImageForThemeCompletedEventArgs receives it back as e.Results.
        Dim retVal As UploadImageResult = Me.EndUploadImageForTheme(result)
        Return New Object() {retVal}
    End Function

    ''' <summary>
    ''' The event args are built from the same four values (results, error, cancelled flag, user
    ''' state) as every other Completed callback in this class.
    ''' </summary>
    Private Sub OnUploadImageForThemeCompleted(ByVal state As Object)
        If (Not (Me.UploadImageForThemeCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of IThemeService).InvokeAsyncCompletedEventArgs = CType(state, System.ServiceModel.ClientBase(Of IThemeService).InvokeAsyncCompletedEventArgs)
            RaiseEvent UploadImageForThemeCompleted(Me, New UploadImageForThemeCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub

    Public Sub UploadImageForThemeAsync(ByVal security As SecurityDetails, ByVal uploadRequest As UploadImageRequest)
        Me.UploadImageForThemeAsync(security, uploadRequest, Nothing)
    End Sub

    Public Sub UploadImageForThemeAsync(ByVal security As SecurityDetails, ByVal uploadRequest As UploadImageRequest, ByVal userState As Object)
        If (Me.onBeginUploadImageForThemeDelegate Is Nothing) Then
            Me.onBeginUploadImageForThemeDelegate = AddressOf Me.OnBeginUploadImageForTheme
        End If
        If (Me.onEndUploadImageForThemeDelegate Is Nothing) Then
            Me.onEndUploadImageForThemeDelegate = AddressOf Me.OnEndUploadImageForTheme
        End If
        If (Me.onUploadImageForThemeCompletedDelegate Is Nothing) Then
            Me.onUploadImageForThemeCompletedDelegate = AddressOf Me.OnUploadImageForThemeCompleted
        End If
        ' The request object is placed after security in the array, matching the order that
        ' OnBeginUploadImageForTheme reads.
        MyBase.InvokeAsync(Me.onBeginUploadImageForThemeDelegate, New Object() {security, uploadRequest}, Me.onEndUploadImageForThemeDelegate, Me.onUploadImageForThemeCompletedDelegate, userState)
    End Sub

    ''' <summary>
    ''' The collection is forwarded as given, whether it is Nothing or empty; no check is made here.
    ''' </summary>
    Public Function UploadThemeColours(ByVal security As SecurityDetails, ByVal ThemeColours As System.Collections.ObjectModel.ObservableCollection(Of ThemeColour)) As ReturnResult Implements IThemeService.UploadThemeColours
        Return MyBase.Channel.UploadThemeColours(security, ThemeColours)
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
    Public Function BeginUploadThemeColours(ByVal security As SecurityDetails, ByVal ThemeColours As System.Collections.ObjectModel.ObservableCollection(Of ThemeColour), ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IThemeService.BeginUploadThemeColours
        Return MyBase.Channel.BeginUploadThemeColours(security, ThemeColours, callback, asyncState)
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
    Public Function EndUploadThemeColours(ByVal result As System.IAsyncResult) As ReturnResult Implements IThemeService.EndUploadThemeColours
        Return MyBase.Channel.EndUploadThemeColours(result)
    End Function

    Private Function OnBeginUploadThemeColours(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Dim security As SecurityDetails = CType(inValues(0), SecurityDetails)
        ' The cast must name the exact ObservableCollection(Of ThemeColour) type. A different
        ' collection type placed at index 1 would fail here with an InvalidCastException.
        Dim ThemeColours As System.Collections.ObjectModel.ObservableCollection(Of ThemeColour) = CType(inValues(1), System.Collections.ObjectModel.ObservableCollection(Of ThemeColour))
        Return Me.BeginUploadThemeColours(security, ThemeColours, callback, asyncState)
    End Function

    Private Function OnEndUploadThemeColours(ByVal result As System.IAsyncResult) As Object()
        ' Like GetTheme and CreateTheme, this operation replies with a ReturnResult, and that
        ' reply is wrapped into a one-element array.
        Dim retVal As ReturnResult = Me.EndUploadThemeColours(result)
        Return New Object() {retVal}
    End Function

    ''' <summary>
    ''' This raises UploadThemeColoursCompleted when a handler is attached and does nothing
    ''' otherwise.
    ''' </summary>
    Private Sub OnUploadThemeColoursCompleted(ByVal state As Object)
        If (Not (Me.UploadThemeColoursCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of IThemeService).InvokeAsyncCompletedEventArgs = CType(state, System.ServiceModel.ClientBase(Of IThemeService).InvokeAsyncCompletedEventArgs)
            RaiseEvent UploadThemeColoursCompleted(Me, New UploadThemeColoursCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub

    Public Sub UploadThemeColoursAsync(ByVal security As SecurityDetails, ByVal ThemeColours As System.Collections.ObjectModel.ObservableCollection(Of ThemeColour))
        Me.UploadThemeColoursAsync(security, ThemeColours, Nothing)
    End Sub

    Public Sub UploadThemeColoursAsync(ByVal security As SecurityDetails, ByVal ThemeColours As System.Collections.ObjectModel.ObservableCollection(Of ThemeColour), ByVal userState As Object)
        If (Me.onBeginUploadThemeColoursDelegate Is Nothing) Then
            Me.onBeginUploadThemeColoursDelegate = AddressOf Me.OnBeginUploadThemeColours
        End If
        If (Me.onEndUploadThemeColoursDelegate Is Nothing) Then
            Me.onEndUploadThemeColoursDelegate = AddressOf Me.OnEndUploadThemeColours
        End If
        If (Me.onUploadThemeColoursCompletedDelegate Is Nothing) Then
            Me.onUploadThemeColoursCompletedDelegate = AddressOf Me.OnUploadThemeColoursCompleted
        End If
        ' The collection reference is stored in the argument array, so the instance the caller
        ' passed is the one that OnBeginUploadThemeColours hands to Begin.
        MyBase.InvokeAsync(Me.onBeginUploadThemeColoursDelegate, New Object() {security, ThemeColours}, Me.onEndUploadThemeColoursDelegate, Me.onUploadThemeColoursCompletedDelegate, userState)
    End Sub

    ''' <summary>
    ''' This takes only the SecurityDetails and returns the general ReturnResult type, the same as
    ''' GetTheme.
    ''' </summary>
    Public Function GetAllThemeColours(ByVal security As SecurityDetails) As ReturnResult Implements IThemeService.GetAllThemeColours
        Return MyBase.Channel.GetAllThemeColours(security)
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
    Public Function BeginGetAllThemeColours(ByVal security As SecurityDetails, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IThemeService.BeginGetAllThemeColours
        Return MyBase.Channel.BeginGetAllThemeColours(security, callback, asyncState)
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
    Public Function EndGetAllThemeColours(ByVal result As System.IAsyncResult) As ReturnResult Implements IThemeService.EndGetAllThemeColours
        Return MyBase.Channel.EndGetAllThemeColours(result)
    End Function

    Private Function OnBeginGetAllThemeColours(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' Index 0 is the only element in the array, because GetAllThemeColoursAsync packs just the
        ' SecurityDetails.
        Dim security As SecurityDetails = CType(inValues(0), SecurityDetails)
        Return Me.BeginGetAllThemeColours(security, callback, asyncState)
    End Function

    Private Function OnEndGetAllThemeColours(ByVal result As System.IAsyncResult) As Object()
        ' The single reply becomes e.Results for GetAllThemeColoursCompletedEventArgs.
        Dim retVal As ReturnResult = Me.EndGetAllThemeColours(result)
        Return New Object() {retVal}
    End Function

    ''' <summary>
    ''' This follows the same rule as the other Completed callbacks: no attached handler means no
    ''' event and a discarded outcome.
    ''' </summary>
    Private Sub OnGetAllThemeColoursCompleted(ByVal state As Object)
        If (Not (Me.GetAllThemeColoursCompletedEvent) Is Nothing) Then
            Dim e As System.ServiceModel.ClientBase(Of IThemeService).InvokeAsyncCompletedEventArgs = CType(state, System.ServiceModel.ClientBase(Of IThemeService).InvokeAsyncCompletedEventArgs)
            RaiseEvent GetAllThemeColoursCompleted(Me, New GetAllThemeColoursCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End If
    End Sub

    Public Sub GetAllThemeColoursAsync(ByVal security As SecurityDetails)
        Me.GetAllThemeColoursAsync(security, Nothing)
    End Sub

    ''' <summary>
    ''' As in the other Async methods, the delegates are cached on first use, and userState travels
    ''' through to the Completed event.
    ''' </summary>
    Public Sub GetAllThemeColoursAsync(ByVal security As SecurityDetails, ByVal userState As Object)
        If (Me.onBeginGetAllThemeColoursDelegate Is Nothing) Then
            Me.onBeginGetAllThemeColoursDelegate = AddressOf Me.OnBeginGetAllThemeColours
        End If
        If (Me.onEndGetAllThemeColoursDelegate Is Nothing) Then
            Me.onEndGetAllThemeColoursDelegate = AddressOf Me.OnEndGetAllThemeColours
        End If
        If (Me.onGetAllThemeColoursCompletedDelegate Is Nothing) Then
            Me.onGetAllThemeColoursCompletedDelegate = AddressOf Me.OnGetAllThemeColoursCompleted
        End If
        ' This returns before the service replies; the result arrives only through the
        ' GetAllThemeColoursCompleted event.
        MyBase.InvokeAsync(Me.onBeginGetAllThemeColoursDelegate, New Object() {security}, Me.onEndGetAllThemeColoursDelegate, Me.onGetAllThemeColoursCompletedDelegate, userState)
    End Sub

End Class

End Namespace
