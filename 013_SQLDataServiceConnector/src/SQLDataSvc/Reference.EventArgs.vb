Namespace SQLDataSvc
    
    ''' <summary>
    ''' Reply carrier for WriteTotable. Every class below follows the same pattern: it holds the
    ''' service's return values in results and exposes only the first one as Result.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class WriteTotableCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only element 0 is ever read. If the error and cancel checks pass and the array is empty,
        ''' Result throws IndexOutOfRangeException.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' userState comes back unchanged as UserState, so a handler can match this reply to the
        ''' call that started it when several calls are outstanding.
        ''' </summary>
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base constructor has to run first. It stores exception, cancelled and userState
            ' in the Error, Cancelled and UserState properties, which RaiseExceptionIfNecessary
            ' inspects later.
            MyBase.New(exception, cancelled, userState)
            ' The array is kept by reference, so later changes the caller makes to it show through
            ' Result.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Result
            Get
                ' This must stay ahead of the read. It throws InvalidOperationException when the
                ' call was cancelled, and TargetInvocationException wrapping Error when it failed;
                ' in both cases results may be Nothing or incomplete.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element gives back Nothing. An element of any other type throws
                ' InvalidCastException.
                Return CType(Me.results(0),Result)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class CheckForSQLFormCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' This field holds whatever the CheckForSQLForm reply carried. If it is Nothing rather
        ''' than an empty array, reading Result after the checks pass throws NullReferenceException
        ''' instead of IndexOutOfRangeException.
        ''' </summary>
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Nothing is checked at construction. The array's length and the element's type are
            ' only checked when Result is read, and again on every read.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' If both an error and a cancellation are set, the error takes precedence and
                ' TargetInvocationException is raised. After this check, the conversion from
                ' Object uses Visual Basic's runtime Boolean conversion. A boxed 0 gives False,
                ' any other number gives True, the string "True" gives True, and a string such as
                ' "yes" throws InvalidCastException.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element converts to False, so a missing value reads the same as a real
                ' False from the service.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class CheckForAllSQLFormsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of Integer)
            Get
                ' This is a reference cast, not a conversion. An element that is a List(Of
                ' Integer) or an Integer() holding the same numbers still throws
                ' InvalidCastException. A Nothing element comes back as Nothing, so a handler that
                ' loops over Result with For Each must test for Nothing first or it gets
                ' NullReferenceException.
                Me.RaiseExceptionIfNecessary
                ' Every read returns the same collection instance, so changes made by one handler
                ' are seen by every other reader of this event.
                Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of Integer))
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class ZENLAVIO_UpdateCPIHistoryFormsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As PeriodResult
            Get
                ' A handler can avoid the exceptions raised here by testing e.Error and
                ' e.Cancelled itself and skipping the read. Within this class, reading Result is
                ' the only member that throws.
                Me.RaiseExceptionIfNecessary
                ' Each read repeats the check and the cast, and nothing is cached. On a failed
                ' call, every read throws again.
                Return CType(Me.results(0),PeriodResult)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class ZENLAVIO_GetAreasAndRegionsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As AreaRegionReturn
            Get
                Me.RaiseExceptionIfNecessary
                ' The areas-and-regions reply arrives as a single AreaRegionReturn in element 0.
                ' Any further elements in the array are never looked at.
                Return CType(Me.results(0),AreaRegionReturn)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class ZENLAVIO_AddNewShopCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Result
            Get
                Me.RaiseExceptionIfNecessary
                ' WriteTotable, ZENLAVIO_AddNewShop, ZENLAVIO_EditShop, ShopStatusDeactivation,
                ' CreateNewUser, AssignCPIUserToShop, CreateNewcategory and CategoryStatus all
                ' reply with the same Result type. Shared handling code therefore cannot tell
                ' these operations apart by the value; only the event class or UserState
                ' identifies which call finished.
                Return CType(Me.results(0),Result)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class ZENLAVIO_EditShopCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Result
            Get
                Me.RaiseExceptionIfNecessary
                ' When the edit failed, the exception thrown here is a TargetInvocationException.
                ' The service's own exception is its InnerException, so catch code that needs the
                ' real cause must look there.
                Return CType(Me.results(0),Result)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class ShopItemCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ShopItemLinkResult
            Get
                Me.RaiseExceptionIfNecessary
                ' The shop-item call replies with a ShopItemLinkResult rather than Result. Code
                ' written for the Result-typed replies above cannot be reused for it as it stands.
                Return CType(Me.results(0),ShopItemLinkResult)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class ShopStatusDeactivationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Result
            Get
                Me.RaiseExceptionIfNecessary
                ' The class holds no lock. Its stored values are set once in the constructor, and
                ' the class itself never changes them afterwards.
                Return CType(Me.results(0),Result)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class CreateNewUserCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Result
            Get
                Me.RaiseExceptionIfNecessary
                ' For a failed user creation, every read of Result rethrows, each time wrapping
                ' the same Error. Reading Result once in the handler and keeping the value avoids
                ' repeated exceptions.
                Return CType(Me.results(0),Result)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class AssignCPIUserToShopCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The DebuggerStepThrough attribute makes the debugger step over these members. An
        ''' exception from Result therefore shows up at the handler line that reads it.
        ''' </summary>
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Result
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Result)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class CreateNewcategoryCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Result
            Get
                Me.RaiseExceptionIfNecessary
                ' An empty results array passes the error and cancel checks and then fails here
                ' with IndexOutOfRangeException. That exception is not wrapped in
                ' TargetInvocationException the way service failures are, so catch blocks written
                ' only for the wrapped case miss it.
                Return CType(Me.results(0),Result)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class CategoryStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' A non-Nothing exception argument is what marks the call as failed. The cancelled flag is
        ''' separate from it, and the results array may be Nothing in either case.
        ''' </summary>
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Result
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Result)
            End Get
        End Property
    End Class
End Namespace
