''' <summary>
''' Checks a formula string made of letters, braces, brackets and arithmetic operators, and
''' evaluates it with StringToFormula when no rule is broken. Validate first removes underscore
''' suffixes. It then runs independent text checks for operator pairs, bracket balance and
''' placement, leading or trailing operators, and adjacent letters. Each failed check sets IsValid
''' to False and appends a message to the shared ValidationReturn, without stopping the other
''' checks. Only when every check passes does it replace braced groups and capital letters with 10,
''' then evaluate the result, whose text becomes the only entry in Errors.
''' </summary>
Public Class CalculationValidation

    Public Shared Function Validate(equation As String) As ValidationReturn
        Dim re As New ValidationReturn
        re.IsValid = True

        ' Each underscore and the one character after it are dropped: "A_1+B" splits into "A" and
        ' "1+B" and rebuilds as "A+B", while a part of length 1, as in "A_1", adds nothing. An
        ' equation of Nothing throws here.
        If equation.Contains("_") Then
            Dim splitParts As List(Of String) = equation.Split("_").ToList
            equation = splitParts.First

            splitParts.Remove(splitParts.First)

            For Each s As String In splitParts
                If s.Length > 1 Then
                    equation = equation & s.Substring(1, s.Length - 1)
                End If

            Next

        End If

        ' Each pair below is rejected wherever it occurs, such as two operators in a row, "("
        ' followed by an operator or ")", or an operator before ")". Every pair found adds its own
        ' message.
        Dim words As List(Of String) = New List(Of String)
        words.Add("//")
        words.Add("/*")
        words.Add("/-")
        words.Add("/+")
        words.Add("/)")
        words.Add("/^")
        words.Add("/.")

        words.Add("*/")
        words.Add("**")
        words.Add("*-")
        words.Add("*+")
        words.Add("*)")
        words.Add("*^")
        words.Add("*.")

        words.Add("-/")
        words.Add("-*")
        words.Add("--")
        words.Add("-+")
        words.Add("-)")
        words.Add("-^")
        words.Add("-.")

        words.Add("+/")
        words.Add("+*")
        words.Add("+-")
        words.Add("++")
        words.Add("+)")
        words.Add("+^")
        words.Add("+.")

        words.Add("(/")
        words.Add("(*")
        words.Add("(-")
        words.Add("(+")
        words.Add("()")
        words.Add("(^")
        words.Add("(.")

        words.Add("^/")
        words.Add("^*")
        words.Add("^-")
        words.Add("^+")
        words.Add("^)")
        words.Add("^^")
        words.Add("^.")

        words.Add("{/")
        words.Add("{*")
        words.Add("{-")
        words.Add("{+")
        words.Add("{)")
        words.Add("{^")
        words.Add("{.")
        words.Add("{}")

        words.Add("}{")

        For Each word As String In words
            If equation.Contains(word) Then
                re.IsValid = False
                re.Errors.Add("Combination of " & word)
            End If
        Next


        ' Splitting gives one more part than there are separators, so equal part counts mean equal
        ' numbers of "(" and ")". The order of the brackets is checked later by the running count.
        If equation.Split("(").Count <> equation.Split(")").Count Then
            re.IsValid = False
            re.Errors.Add("Unmatching open and closed brackets")
        End If

        ' Every part except the last ends just before a "(". Empty parts, from a leading "(" or
        ' from "((", are skipped, so "2*(3)" and "((A))" pass while "2(3)" reports '2'.
        Dim bsplit As List(Of String) = equation.Split("(").ToList

        If bsplit.Count > 1 Then

            For i As Integer = 0 To bsplit.Count - 2

                If bsplit(i).Length > 0 Then

                    Select Case bsplit(i).Last

                        Case "+", "-", "*", "/", "^"

                        Case Else
                            re.IsValid = False
                            re.Errors.Add("Invalid before opening bracket '" & bsplit(i).Last & "'")

                    End Select

                End If

            Next
        End If

        ' Every part after the first starts right after a ")", which must be followed by an
        ' operator, another ")" or the end.
        bsplit = equation.Split(")").ToList

        If bsplit.Count > 1 Then

            For i As Integer = 1 To bsplit.Count - 1

                If bsplit(i).Length > 0 Then

                    Select Case bsplit(i).First

                        Case "+", "-", "*", "/", "^"

                        Case Else
                            re.IsValid = False
                            re.Errors.Add("Invalid after closing bracket '" & bsplit(i).First & "'")

                    End Select

                End If

            Next
        End If

        ' "," and "." are listed but accepted, like any other character that is not an operator.
        If equation.Length > 0 Then

            Select Case equation.First

                Case "+", "-", "*", "/", "^"
                    re.IsValid = False
                    re.Errors.Add("Cannot start with '" & equation.First & "'")

                Case ","
                Case "."
            End Select

            Select Case equation.Last

                Case "+", "-", "*", "/", "^"
                    re.IsValid = False
                    re.Errors.Add("Cannot end with '" & equation.Last & "'")

                Case ","
                Case "."
            End Select

        End If

        'Test for combination of measurements
        For i As Integer = 0 To equation.Length - 3

            ' Codes 65 to 91 cover "A" to "Z" plus "[", so three such characters in a row, as in
            ' "ABC", are rejected, while "AB" passes here. Strings shorter than three characters
            ' skip the loop.
            If Asc(equation.Substring(i, 1)) >= 65 And Asc(equation.Substring(i, 1)) <= 91 And Asc(equation.Substring(i + 1, 1)) >= 65 And Asc(equation.Substring(i + 1, 1)) <= 91 And Asc(equation.Substring(i + 2, 1)) >= 65 And Asc(equation.Substring(i + 2, 1)) <= 91 Then
                re.IsValid = False
                re.Errors.Add("Cannot have 2 elements together '" & equation.Substring(i, 1) & equation.Substring(i + 1, 1) & "'")

            End If

        Next


        'Test for bracket problems
        Dim count As Integer = 0

        ' count holds the "(" seen minus the ")" seen; it drops below zero when a ")" comes before
        ' its "(", as in ")A(". This loop stops at its first failure.
        For i As Integer = 0 To equation.Count - 1

            If equation.Substring(i, 1).Equals(")") Then

                count -= 1

            End If

            If equation.Substring(i, 1).Equals("(") Then

                count += 1

            End If

            If count < 0 Then
                re.IsValid = False
                re.Errors.Add("Error with ')' brackets")
                Exit For
            End If

            ' Only interior positions are tested, so that i - 1 and i + 1 stay inside the string.
            If i = 0 Then

            Else

                If i = equation.Count - 1 Then

                Else

                    Dim reg As New System.Text.RegularExpressions.Regex("[a-zA-Z]")

                    ' A letter right after "}" or right before "{" is rejected, as in "{x}A" or
                    ' "A{x}".
                    If reg.IsMatch(equation(i)) Then
                        If equation.Substring(i - 1, 1).Equals("}") Or equation.Substring(i + 1, 1).Equals("{") Then


                            re.IsValid = False
                            re.Errors.Add("Cannot have 2 elements together")
                            Exit For

                        End If
                    End If

                End If

            End If


        Next

        'Remove Brackets 
        Try

            ' Each pass replaces the text from the first "{" to the first "}", and every identical
            ' copy of it, with 10, so "{ab}*{ab}+2" becomes "10*10+2". If a "}" comes before the
            ' first "{", Substring throws and the empty Catch leaves the rest as it is.
            While equation.Contains("{") And equation.Contains("}")

                Dim start As Integer = equation.IndexOf("{")
                Dim ends As Integer = equation.IndexOf("}")
                Dim replace As String = equation.Substring(start, ends + 1 - start)
                equation = equation.Replace(replace, "10")

            End While

        Catch ex As Exception

        End Try


        ' Every message is added together with IsValid = False, so reaching here means Errors is
        ' still empty.
        If re.IsValid = True Then

            ' Each capital letter becomes 10 on its own, so "AB" becomes "1010". Lowercase letters
            ' are left unchanged.
            equation = equation.Replace("A", "10")
            equation = equation.Replace("B", "10")
            equation = equation.Replace("C", "10")
            equation = equation.Replace("D", "10")
            equation = equation.Replace("E", "10")
            equation = equation.Replace("F", "10")
            equation = equation.Replace("G", "10")
            equation = equation.Replace("H", "10")
            equation = equation.Replace("I", "10")
            equation = equation.Replace("J", "10")
            equation = equation.Replace("K", "10")
            equation = equation.Replace("L", "10")
            equation = equation.Replace("M", "10")
            equation = equation.Replace("N", "10")
            equation = equation.Replace("O", "10")
            equation = equation.Replace("P", "10")
            equation = equation.Replace("Q", "10")
            equation = equation.Replace("R", "10")
            equation = equation.Replace("S", "10")
            equation = equation.Replace("T", "10")
            equation = equation.Replace("U", "10")
            equation = equation.Replace("V", "10")
            equation = equation.Replace("W", "10")
            equation = equation.Replace("X", "10")
            equation = equation.Replace("Y", "10")
            equation = equation.Replace("Z", "10")

            equation = equation.Replace("{", "")
            equation = equation.Replace("[", "")
            equation = equation.Replace("}", "")
            equation = equation.Replace("]", "")

            Try

                Dim formula As New StringToFormula
                ' On success the evaluated value, as text, is the only entry in Errors, and
                ' IsValid stays True.
                re.Errors.Add(formula.Eval(equation).ToString)

            Catch ex As Exception
                re.Errors.Add("Calculation Error")
                re.IsValid = False
            End Try
        End If

        Return re

    End Function

End Class


''' <summary>
''' IsValid defaults to False, and Validate sets it to True before its checks. Errors is created
''' with each instance, so messages can be added at once.
''' </summary>
Public Class ValidationReturn

    Public Property IsValid As Boolean

    Public Property Errors As List(Of String) = New List(Of String)

End Class
