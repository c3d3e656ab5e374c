' Builds a summary's displayed value by putting the values of referenced fields into the Summary
' template. For Numeric summaries, Output puts each reference's numeric value into the template,
' stores the result in SummaryValues and evaluates it as a formula, returning "0" on failure or
' overflow. For Text summaries, it only puts in the raw values. Refs must be filled before Output
' is read, and reading Output is what updates SummaryValues.
Imports Themes

Public Class Summary

    Public Sub New()
        ' Refs starts empty rather than Nothing, so Output can loop over it without a check.
        Refs = New List(Of References)()
    End Sub

    Public Property Id As Integer
    Public Property Summary As String
    Public Property Refs As List(Of References)
    ''' <summary>Ref of the SummaryNumber/SummaryText field that shows this summary.</summary>
    Public Property ControlRef As String

    Public Class References
        Public Sub New()

            ' Value defaults to empty; in the numeric branch Val turns an empty value into 0.
            Value = ""
        End Sub

        Public Property Ref As String
        Public Property Value As String
        Public Property SubId As Integer
        Public Property Id As Integer
        Public Property SubformItem As Boolean
        Public Property FormTag As String
    End Class

    Public Property MyType As Type


    ReadOnly Property Output As String
        Get

            If MyType = Type.Numeric Then

                Dim s As String = Summary

                Dim c = New StringToFormula.CalcResult()

                ' Two-character refs are replaced before one-character ones so that a short ref
                ' cannot rewrite part of a longer one: with refs A and AB, replacing A first would
                ' turn AB into 5B.
                For Each item In Refs
                    If Not item.Ref Is Nothing Then
                        If item.Ref.Length = 2 Then
                            s = s.Replace(item.Ref, Val(item.Value))
                        End If
                    Else
                        ' Refs with no Ref name match {FormTag[Id]} placeholders, or {Id}
                        ' placeholders when FormTag is empty.
                        If Not item.FormTag.Equals("") Then
                            s = s.Replace("{" & item.FormTag & "[" & item.Id & "]}", Val(item.Value))
                        Else
                            s = s.Replace("{" & item.Id & "}", Val(item.Value))
                        End If

                    End If
                Next

                For Each item In Refs

                    If Not item.Ref Is Nothing Then
                        If item.Ref.Length = 1 Then
                            s = s.Replace(item.Ref, Val(item.Value))
                        End If
                        If item.Ref.Contains("_") Then
                            s = s.Replace(item.Ref, Val(item.Value))
                        End If
                    End If
                Next

                SummaryValues = s

                ' Formulas without ^ are evaluated by NCalc, and those with ^ go to
                ' StringToFormula instead.
                If Not s.Contains("^") Then
                    Dim e As Global.NCalc.Expression = New Global.NCalc.Expression(s)
                    Try
                        c.Result = e.Evaluate()
                        c.Success = True
                    Catch ex As Exception

                        c.ErrorString = ex.Message
                    End Try
                Else
                    Dim evl As New StringToFormula

                    If Not String.IsNullOrEmpty(s) Then
                        ' A leading minus sign (character code 45) gets a 0 put in front of it, so
                        ' -3^2 becomes 0-3^2 before evaluation.
                        If Asc(s.First) = 45 Then
                            s = "0" & s
                        End If
                    End If
                    Try
                        c = evl.Eval(s)
                    Catch ex As Exception
                        c.ErrorString = ex.Message
                    End Try

                End If

                If c.Success Then
                    ' Results above 1e15 return "0". The toast is shown only for finite values, so
                    ' an infinite result returns "0" without a message.
                    If c.Result > 1.0E+15 Then
                        If Not Double.IsInfinity(c.Result) Then
                            ToastMessage.ShowErrorToast("Error During Calculation", "Value too large for calculation...")
                        End If

                        Return "0"
                    End If
                    Return c.Result.ToString()
                Else
                    ToastMessage.ShowErrorToast("Error During Calculation", c.ErrorString)

                    Return "0"
                End If
            Else

                Dim s As String = Summary

                For Each item In Refs

                    If Not item.Ref Is Nothing Then
                        ' Text summaries match named refs in brackets, so ref X replaces [X] with
                        ' its value unchanged.
                        s = s.Replace("[" & item.Ref & "]", item.Value)
                    Else
                        If Not item.FormTag.Equals("") Then
                            s = s.Replace("{" & item.FormTag & "[" & item.Id & "]}", item.Value)
                        Else
                            s = s.Replace("{" & item.Id & "}", item.Value)
                        End If

                    End If
                Next

                Return s
            End If
        End Get
    End Property


    Public Enum Type
        Numeric
        Text
    End Enum

    Public Property SummaryValues As String
End Class
