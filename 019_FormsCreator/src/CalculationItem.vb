' Wraps one calculation entry: two date flags, a clickable button, and a numeric Index that yields
' a letter Id. Replacing the button raises PropertyChanged so bound views pick up the new
' instance.
Imports System.ComponentModel
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media

Public Class CalculationItem
    Implements INotifyPropertyChanged
    Public Property IsDate As Boolean

    Public Property IsDateTimeCalc As Boolean

    ''' <summary>
    ''' The default button has a blue border and a hand cursor. It is discarded when MyButton is
    ''' assigned.
    ''' </summary>
    Private WithEvents _myButton As New Button With {.BorderBrush = New SolidColorBrush(Color.FromRgb(37, 160, 218)), .Cursor = Cursors.Hand}

    Public Property MyButton As Button
        Set(value As Button)
            _myButton = value
            RaisePropertyChanged("MyButton")
        End Set
        Get
            Return _myButton
        End Get
    End Property


    Public Property Index As Integer

    Public ReadOnly Property Id As String
        Get
            ' Maps Index to an ASCII letter starting at "A": Index 0 gives "A" and Index 2 gives
            ' "C". Changing Index raises no notification for Id.
            Return Chr(Index + 65)
        End Get
    End Property

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
End Class
