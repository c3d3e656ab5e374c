' Holds the id, name and status of one filled form chosen by the user. Through
' INotifyPropertyChanged, a bound view can be told when a value changes. OriginalName is kept
' apart from FormName.
Imports System.ComponentModel

Public Class SelectedForm
    Implements INotifyPropertyChanged


    ''' <summary>
    ''' Builds the event arguments from the given property name; this does nothing if no handler is
    ''' attached.
    ''' </summary>
    Protected Sub RaisePropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub


    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    Dim _filledFormId As Integer
    Public Property FilledFormId As Integer
        Get
            Return _filledFormId
        End Get
        Set(value As Integer)
            _filledFormId = value
        End Set
    End Property

    Dim _formName As String
    Public Property FormName As String
        Get
            Return _formName
        End Get
        Set(value As String)
            _formName = value
        End Set
    End Property

    Dim _formStatus As String
    Public Property FormStatus As String
        Get
            Return _formStatus
        End Get
        Set(value As String)
            _formStatus = value
        End Set
    End Property

    ''' <summary>
    ''' Auto-implemented property, with no backing field declared here.
    ''' </summary>
    Public Property OriginalName As String

End Class
