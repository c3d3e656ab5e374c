Imports System.Globalization

''' <summary>
''' Holds StringToFormula. Being a module, its class is reached both through Imports Themes and
''' through Imports Themes.AExtensions.
''' </summary>
Public Module AExtensions

    ''' <summary>
    ''' Evaluates an arithmetic formula given as text, e.g. "(2+3)*4^2". It knows numbers
    ''' (with a decimal point and an exponent such as 1E+15), + - * / ^ and round brackets, with
    ''' the usual precedence: ^ first (right to left, so 2^3^2 is 2^9), then a sign, then * and /,
    ''' then + and - (left to right). A malformed formula gives Success False and a message in
    ''' ErrorString; Eval does not throw for it. Division by zero follows Double arithmetic and
    ''' gives Infinity or NaN.
    ''' </summary>
    Public Class StringToFormula

        Public Class CalcResult
            Public Property Result As Double
            Public Property Success As Boolean
            Public Property ErrorString As String

            ''' <summary>The result on success, else the error message.</summary>
            Public Overrides Function ToString() As String
                If Success Then Return Result.ToString(CultureInfo.CurrentCulture)
                Return ErrorString
            End Function
        End Class

        Private _text As String
        Private _pos As Integer

        Public Function Eval(ByVal expr As String) As CalcResult
            Dim calc As New CalcResult
            Try
                _text = If(expr, "")
                _pos = 0
                SkipSpaces()
                If _pos >= _text.Length Then Throw New FormatException("The formula is empty")
                Dim value As Double = ParseSum()
                If _pos < _text.Length Then
                    If _text(_pos) = ")"c Then Throw New FormatException("Error with ')' brackets: no matching '('")
                    Throw New FormatException(String.Format("Unexpected '{0}' at position {1}", _text(_pos), _pos + 1))
                End If
                calc.Result = value
                calc.Success = True
            Catch ex As FormatException
                calc.Success = False
                calc.ErrorString = ex.Message
            End Try
            Return calc
        End Function

        ' sum := product (('+' | '-') product)*
        Private Function ParseSum() As Double
            Dim value As Double = ParseProduct()
            Do
                If Accept("+"c) Then
                    value += ParseProduct()
                ElseIf Accept("-"c) Then
                    value -= ParseProduct()
                Else
                    Return value
                End If
            Loop
        End Function

        ' product := signed (('*' | '/') signed)*
        Private Function ParseProduct() As Double
            Dim value As Double = ParseSigned()
            Do
                If Accept("*"c) Then
                    value *= ParseSigned()
                ElseIf Accept("/"c) Then
                    value /= ParseSigned()
                Else
                    Return value
                End If
            Loop
        End Function

        ' signed := ('+' | '-') signed | power
        Private Function ParseSigned() As Double
            If Accept("-"c) Then Return -ParseSigned()
            If Accept("+"c) Then Return ParseSigned()
            Return ParsePower()
        End Function

        ' power := operand ('^' signed)?
        Private Function ParsePower() As Double
            Dim value As Double = ParseOperand()
            If Accept("^"c) Then Return Math.Pow(value, ParseSigned())
            Return value
        End Function

        ' operand := number | '(' sum ')'
        Private Function ParseOperand() As Double
            If _pos >= _text.Length Then Throw New FormatException("The formula ends where a number is expected")
            If Accept("("c) Then
                Dim value As Double = ParseSum()
                If Not Accept(")"c) Then Throw New FormatException("Error with '(' brackets: missing ')'")
                Return value
            End If
            Return ParseNumber()
        End Function

        Private Function ParseNumber() As Double
            Dim start As Integer = _pos
            Dim separator As String = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
            While _pos < _text.Length AndAlso (Char.IsDigit(_text(_pos)) OrElse _text(_pos) = "."c OrElse _text.Substring(_pos).StartsWith(separator))
                _pos += If(_text(_pos) = "."c OrElse Char.IsDigit(_text(_pos)), 1, separator.Length)
            End While
            If _pos = start Then Throw New FormatException(String.Format("Unexpected '{0}' at position {1}", _text(_pos), _pos + 1))
            ' An exponent such as E+15, as Double.ToString writes large values.
            If _pos < _text.Length AndAlso Char.ToUpperInvariant(_text(_pos)) = "E"c Then
                Dim expEnd As Integer = _pos + 1
                If expEnd < _text.Length AndAlso (_text(expEnd) = "+"c OrElse _text(expEnd) = "-"c) Then expEnd += 1
                If expEnd < _text.Length AndAlso Char.IsDigit(_text(expEnd)) Then
                    While expEnd < _text.Length AndAlso Char.IsDigit(_text(expEnd))
                        expEnd += 1
                    End While
                    _pos = expEnd
                End If
            End If
            Dim token As String = _text.Substring(start, _pos - start)
            If separator <> "." Then token = token.Replace(separator, ".")
            Dim value As Double
            If Not Double.TryParse(token, NumberStyles.Float, CultureInfo.InvariantCulture, value) Then
                Throw New FormatException(String.Format("'{0}' is not a number", token))
            End If
            SkipSpaces()
            Return value
        End Function

        Private Function Accept(ByVal c As Char) As Boolean
            If _pos < _text.Length AndAlso _text(_pos) = c Then
                _pos += 1
                SkipSpaces()
                Return True
            End If
            Return False
        End Function

        Private Sub SkipSpaces()
            While _pos < _text.Length AndAlso Char.IsWhiteSpace(_text(_pos))
                _pos += 1
            End While
        End Sub

    End Class

End Module
