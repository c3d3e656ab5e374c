' Holds a label and a counter value as change-notifying properties, with the label text box bound
' two-way to MyLabel. Each setter stores the value and then raises PropertyChanged with the
' property's name, which is how the box and any other bindings refresh.
Imports System.ComponentModel


Public Class CounterProperties
    Implements INotifyPropertyChanged

    Public Sub New()
        InitializeComponent()
        ' The binding is set after InitializeComponent because LabelTextBox exists only from then.
        ' The PropertyChanged trigger writes each keystroke into MyLabel.
        LabelTextBox.SetBinding(TextBox.TextProperty, New Binding("MyLabel") With {.Source = Me, .Mode = BindingMode.TwoWay, .UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged})
    End Sub

    Private _myLabel As String
    Public Property MyLabel() As String
        Get
            Return _myLabel
        End Get
        Set(ByVal value As String)
            _myLabel = value
            ' The string must match the property name exactly, or bound targets won't update.
            RaisePropertyChanged("MyLabel")
        End Set
    End Property
    Private _counterValue As Integer
    Public Property CounterValue() As Integer
        Get
            Return _counterValue
        End Get
        Set(ByVal value As Integer)
            _counterValue = value
            RaisePropertyChanged("CounterValue")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Sub SetAsDefault()
        ' Disabling the control also disables its child controls, such as LabelTextBox.
        Me.IsEnabled = False
    End Sub

    Private Sub MyConditionalLogic_OnUnCheckHideControl(sender As Object, e As EventArgs)
    End Sub

    Private Sub MyConditionalLogic_OnCheckShowControl(sender As Object, e As EventArgs)
    End Sub
End Class
