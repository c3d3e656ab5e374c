' Carries the outcome of each asynchronous service call to the handler of its matching completed
' event. Each class wraps the object array produced when a call finishes. The base
' AsyncCompletedEventArgs keeps the call's error, its cancellation flag and the caller's user
' state. A handler reads Result, which first rethrows a stored failure or cancellation and only
' then casts the first array element to the call's return type. The ten classes differ only in
' that return type, so a change to one usually applies to all of them.
Option Strict On
Option Explicit On


Namespace UserManagementSvc

    ''' <summary>
    ''' The debugger steps over these members, and the generated-code attribute marks the class as
    ''' output of the System.ServiceModel tooling.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class UserDetailCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Holds the call's return values as untyped objects, and only index zero is ever read. The
        ''' constructor keeps the array reference it is given rather than a copy, so later changes
        ''' to that array show through Result.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' The exception, cancelled flag and user state go to the base class, which exposes them as
        ''' Error, Cancelled and UserState. The results array is not checked here, so an empty or
        ''' Nothing array fails only later, when Result indexes it.
        ''' </summary>
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As UserDetailsResult
            Get
                ' This call must run before the index below. If Error is set, it throws a
                ' TargetInvocationException wrapping that error, and if Cancelled is true, it
                ' throws InvalidOperationException, so a failed or cancelled call never reaches
                ' the cast.
                Me.RaiseExceptionIfNecessary
                ' Option Strict On forbids implicit narrowing from Object, which is why the
                ' conversion uses an explicit CType. A first element of another reference type
                ' throws InvalidCastException, while a Nothing element yields Nothing.
                Return CType(Me.results(0),UserDetailsResult)
            End Get
        End Property
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class MobileUserLoginCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' This is the same UserResult type used by the forgot-password, reset-password and
        ''' group-permission results, so code that reads it can be shared across those four events.
        ''' </summary>
        Public ReadOnly Property Result() As UserResult
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),UserResult)
            End Get
        End Property
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class MobileForgotPasswordCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' The forgot-password call follows the same pattern as login: any stored error or
        ''' cancellation is rethrown before element zero is cast to UserResult.
        ''' </summary>
        Public ReadOnly Property Result() As UserResult
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),UserResult)
            End Get
        End Property
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class MobileReSetPasswordCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As UserResult
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),UserResult)
            End Get
        End Property
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class GetGroupPermissionsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Group permissions also come back typed as UserResult rather than as a type of their own.
        ''' </summary>
        Public ReadOnly Property Result() As UserResult
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),UserResult)
            End Get
        End Property
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class CheckForOtherAdminsInCompanyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Both admin-check calls return AdminCheckResult, matching the class below.
        ''' </summary>
        Public ReadOnly Property Result() As AdminCheckResult
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),AdminCheckResult)
            End Get
        End Property
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class CheckIfUserIsCompanyAdminCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As AdminCheckResult
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),AdminCheckResult)
            End Get
        End Property
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class ServiceActivationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Boolean is a value type, so this conversion unboxes a boxed Boolean directly. A
                ' Nothing element converts to False rather than throwing, so a missing value reads
                ' the same as a real False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class UsersDetailsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' The plural UsersDetailsResult is a different type from the single-user UserDetailsResult
        ''' read by UserDetailCompletedEventArgs, so the two casts are not interchangeable.
        ''' </summary>
        Public ReadOnly Property Result() As UsersDetailsResult
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),UsersDetailsResult)
            End Get
        End Property
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class UserLogsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' As in every class here, reading Result on a failed or cancelled call throws instead of
        ''' returning a value, so handlers should check Error and Cancelled first if they must not
        ''' throw.
        ''' </summary>
        Public ReadOnly Property Result() As UsersLogResult
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),UsersLogResult)
            End Get
        End Property
    End Class

End Namespace
