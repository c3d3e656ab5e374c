Imports System.ComponentModel
Imports System.Windows.Controls
Imports Telerik.Windows.Controls

Public Class ConditionalLogicSelectionItem
    Implements INotifyPropertyChanged

    Public Property Id As Double             'Matching Id of what is it connected to, example it is item id i.e., MyConditionalLogic.Item.MYID


    Public ReadOnly Property Label() As String
        Get
            ' Read live from the TextBlock; changing its text raises no notification for Label.
            Return Me.HoldingTextBox.Text
        End Get
    End Property
    Public Property HoldingTextBox As New TextBlock             'TextBlock of the item to show user


    Public Property SelectionList As New List(Of String)        'String list for selection (string for saving the item in a document and also in future item creation handling)

    Public ReadOnly Property CounterValue() As Integer
        Get
            ' An empty input has no value and throws here. CInt rounds half to even: 2.5 gives 2,
            ' 3.5 gives 4.
            Return CInt(HoldingCounter.Value.Value)
        End Get
    End Property
    Public Property HoldingCounter As New RadMaskedNumericInput
    Private Property _compareItems As New List(Of ConditionalLogicCompareItem)
    Public Property CompareItems() As List(Of ConditionalLogicCompareItem)
        Get
            Return _compareItems
        End Get
        Set(value As List(Of ConditionalLogicCompareItem))
            ' Only assigning a new list notifies the screen; adding to or removing from the
            ' current list does not.
            _compareItems = value
            RaisePropertyChanged("CompareItems")
        End Set
    End Property


    Public Enum Type
        [Check]
        [Radio]
        [Selection]
        [Text]
        [Numeric]
        [Currency]
        [NumberSummary]
        [TextSummary]
        [MultiSelect]
        [Counter]
    End Enum

    Public Property MyType As Type

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
End Class
