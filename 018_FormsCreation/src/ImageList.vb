' Holds an image's URL, online id and extension, and exposes a PropertyChanged event that derived
' classes raise through RaisePropertyChanged with a property name.
Imports System.ComponentModel

Public Class ImageList
    Implements INotifyPropertyChanged

    Public Property ImageUrl As String
    Public Property OnlineId As Integer
    Public Property Ext As String

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

End Class
