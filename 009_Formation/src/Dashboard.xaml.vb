Imports System.ComponentModel

''' <summary>
''' Raising the change notification after storing the value lets any binding to MyName pick up the
''' new text.
''' </summary>
Public Class Dashboard
    Implements INotifyPropertyChanged

    Private _myName As String = "Dashboard"
    Public Property MyName() As String
        Get
            Return _myName
        End Get
        Set(ByVal value As String)
            _myName = value
            RaisePropertyChanged("MyName")
        End Set
    End Property

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Shadows Event PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Setting DataContext to the control itself after InitializeComponent makes its XAML bindings
    ''' resolve against its own properties, such as MyName.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.DataContext = Me
    End Sub
End Class
