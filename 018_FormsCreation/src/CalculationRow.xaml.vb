' Shows one labelled calculation on two inputs. The result box is recomputed whenever either input
' changes, using the operation chosen at construction, and listeners are then notified through
' CalcChanged.
Imports System.Windows
Imports System.Windows.Controls
Imports CalculationType = FormsCreation.CalculatorItem.CalculationType

Public Class CalculationRow
    Inherits UserControl

    Dim _myType As CalculationType
    Sub New(label As String, selectionJson As String, ID As Integer, mtype As CalculationType)
        ' This call is required by the designer.
        InitializeComponent()
        _myType = mtype
        Me.TxtTitle.Text = label
        ' Add any initialization after the InitializeComponent() call.
        Dim json = Newtonsoft.Json.Linq.JObject.Parse(selectionJson)
    End Sub

    Public Event CalcChanged()
    ''' <summary>
    ''' Val reads the leading number of each text and gives 0 for empty or non-numeric input, so
    ''' "12abc" counts as 12. The results are Doubles, so dividing by an empty second box gives
    ''' Infinity or NaN rather than an exception.
    ''' </summary>
    Private Sub TxtFirst_TextChanged(sender As Object, e As TextChangedEventArgs) Handles TxtSecond.TextChanged, TxtFirst.TextChanged
        Select Case _myType
            Case CalculationType.Plus
                TxtResult.Text = Val(TxtFirst.Text) + Val(TxtSecond.Text)
            Case CalculationType.Minus
                TxtResult.Text = Val(TxtFirst.Text) - Val(TxtSecond.Text)
            Case CalculationType.Times
                TxtResult.Text = Val(TxtFirst.Text) * Val(TxtSecond.Text)
            Case CalculationType.Divide
                TxtResult.Text = Val(TxtFirst.Text) / Val(TxtSecond.Text)
        End Select
        RaiseEvent CalcChanged()
    End Sub
End Class
