' Supplies the My.Application, My.Computer, My.User, My.Log and My.Windows shortcuts for this WPF
' program. Computer, User, Log and Windows each come from a ThreadSafeObjectProvider, so each
' thread gets its own lazily made instance. My.Windows keeps one default instance per window type:
' through MyGroupCollection, Visual Basic adds a property per Window-derived type that calls
' Create__Instance__ when read while empty and Dispose__Instance__ when set to Nothing.
Namespace My
    <HideModuleName()>
    Friend Module MyWpfExtension
        Private s_Computer As New ThreadSafeObjectProvider(Of Microsoft.VisualBasic.Devices.Computer)
        Private s_User As New ThreadSafeObjectProvider(Of Microsoft.VisualBasic.ApplicationServices.User)
        Private s_Windows As New ThreadSafeObjectProvider(Of MyWindows)
        Private s_Log As New ThreadSafeObjectProvider(Of Microsoft.VisualBasic.Logging.Log)

        Friend ReadOnly Property Application() As Formation.Application
            Get
                ' Gives Nothing when no WPF Application exists yet.
                Return CType(System.Windows.Application.Current, Formation.Application)
            End Get
        End Property

        Friend ReadOnly Property Computer() As Microsoft.VisualBasic.Devices.Computer
            Get
                Return s_Computer.GetInstance()
            End Get
        End Property

        Friend ReadOnly Property User() As Microsoft.VisualBasic.ApplicationServices.User
            Get
                Return s_User.GetInstance()
            End Get
        End Property

        Friend ReadOnly Property Log() As Microsoft.VisualBasic.Logging.Log
            Get
                Return s_Log.GetInstance()
            End Get
        End Property

        Friend ReadOnly Property Windows() As MyWindows
            <DebuggerHidden()>
            Get
                Return s_Windows.GetInstance()
            End Get
        End Property

        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never),
         MyGroupCollection("System.Windows.Window", "Create__Instance__", "Dispose__Instance__", "My.MyWpfExtenstionModule.Windows")>
        Friend NotInheritable Class MyWindows
            ''' <summary>
            ''' ThreadStatic gives each thread its own table of window types under construction. It
            ''' starts as Nothing on every thread and is made on first use.
            ''' </summary>
            <System.ThreadStatic()>
            Private Shared s_WindowBeingCreated As Hashtable

            <DebuggerHidden()>
            Private Shared Function Create__Instance__(Of T As {New, System.Windows.Window})(ByVal Instance As T) As T
                If Instance Is Nothing Then
                    If s_WindowBeingCreated IsNot Nothing Then
                        ' If Window1's constructor reads My.Windows.Window1, that property is
                        ' still empty, so this method is re-entered with Window1 already in the
                        ' table. It throws here rather than recursing without end.
                        If s_WindowBeingCreated.ContainsKey(GetType(T)) Then
                            Throw New InvalidOperationException("The window cannot be accessed via My.Windows from the Window constructor.")
                        End If
                    Else
                        s_WindowBeingCreated = New Hashtable()
                    End If
                    ' Add cannot hit a duplicate key, because the check above has already thrown
                    ' for one.
                    s_WindowBeingCreated.Add(GetType(T), Nothing)
                    Try
                        Return New T()
                    Finally
                        ' Finally removes the type even when the constructor throws, so a later
                        ' attempt is not taken for re-entry.
                        s_WindowBeingCreated.Remove(GetType(T))
                    End Try
                Else
                    ' An existing window comes back unchanged, so every read gives the same
                    ' instance.
                    Return Instance
                End If
            End Function

            <DebuggerHidden()>
            Private Sub Dispose__Instance__(Of T As System.Windows.Window)(ByRef instance As T)
                ' Clears only the caller's field; the window itself is not closed.
                instance = Nothing
            End Sub

            <DebuggerHidden(),
             System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
            Public Sub New()
            End Sub

            ''' <summary>
            ''' These overrides only hide Object's members from IntelliSense and pass straight
            ''' through.
            ''' </summary>
            <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
            Public Overrides Function Equals(ByVal o As Object) As Boolean
                Return MyBase.Equals(o)
            End Function

            <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
            Public Overrides Function GetHashCode() As Integer
                Return MyBase.GetHashCode()
            End Function

            <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
            Friend Overloads Function [GetType]() As Type
                Return GetType(MyWindows)
            End Function

            <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
            Public Overrides Function ToString() As String
                Return MyBase.ToString()
            End Function
        End Class
    End Module
End Namespace
