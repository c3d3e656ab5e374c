Namespace DBIntegrationSvc
    
    ''' <summary>
    ''' Carries the reply of the asynchronous GetDataSet call to its completed handler. The base
    ''' class holds the error, the cancel flag and the user state.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class GetDataSetCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply values as the client proxy passes them. The return value is the first
        ''' element.
        ''' </summary>
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnResult_DatasetStructure
            Get
                ' Throws when the call failed or was cancelled. Handlers should check Error and
                ' Cancelled before reading Result.
                Me.RaiseExceptionIfNecessary
                ' Casts the first reply value to the operation's return type. A Nothing reply
                ' comes back as Nothing.
                Return CType(Me.results(0),ReturnResult_DatasetStructure)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Has the same shape as the class above, but for GetDataSetData, whose reply is a
    ''' ReturnResult_DataTable.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class GetDataSetDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnResult_DataTable
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnResult_DataTable)
            End Get
        End Property
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class PingCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Ping's reply is a Pong, read the same way once the error and cancel check has passed.
        ''' </summary>
        Public ReadOnly Property Result() As Pong
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Pong)
            End Get
        End Property
    End Class
End Namespace
