Imports System.Windows.Controls

Public Class ConditionalLogicCompareItem
    Public Property Id As Double             'Matching Id of what is it connected to, example it is item id i.e., MyConditionalLogic.Item.MYID


    Public ReadOnly Property CompareLabel() As String
        Get
            ' Read live from the TextBlock; nothing is stored separately.
            Return Me.HoldingTextBox.Text
        End Get
    End Property
    Public Property HoldingTextBox As New TextBlock             'TextBlock of the item to show user
    ''' <summary>
    ''' Distinct from ConditionalLogicSelectionItem.Type despite matching members; values need
    ''' converting between the two.
    ''' </summary>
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

End Class
