Imports Themes

<TestFixture>
Public Class StringToFormulaTests

    ''' <summary>
    ''' These cases pin down the precedence rules. "10-4-3" gives 3 and "12/3*2" gives 8, so minus,
    ''' multiply and divide associate left. "2^3^2" gives 2^9 = 512, not 64, so ^ associates right.
    ''' "0-3^2" gives -9, so powers bind before subtraction. "2^-1" gives 0.5, so a unary minus is
    ''' read in the exponent. In "1E+2" the "+" is part of the number 100, and 100/4 gives 25.
    ''' </summary>
    <TestCase("2+3*4", 14.0)>
    <TestCase("10-4-3", 3.0)>
    <TestCase("12/3*2", 8.0)>
    <TestCase("2*3^2", 18.0)>
    <TestCase("2^3^2", 512.0)>
    <TestCase("0-3^2", -9.0)>
    <TestCase("2^-1", 0.5)>
    <TestCase("(2+3)*4", 20.0)>
    <TestCase("((1+1)*(2+3))^2", 100.0)>
    <TestCase("1E+2/4", 25.0)>
    Public Sub EvaluatesByPrecedenceAndBrackets(formula As String, expected As Double)
        ' Eval reports through Success and ErrorString instead of throwing. The error text is
        ' passed as the assertion message so a failure shows why.
        Dim result = New StringToFormula().Eval(formula)
        Assert.That(result.Success, [Is].True, result.ErrorString)
        ' The tolerance absorbs floating-point rounding from division and powers.
        Assert.That(result.Result, [Is].EqualTo(expected).Within(0.000000001))
    End Sub

    ''' <summary>
    ''' The cases cover a doubled operator, an unclosed bracket, an unopened bracket, an unknown
    ''' identifier and empty input. Each must come back as Success False with a non-empty
    ''' ErrorString rather than an exception.
    ''' </summary>
    <TestCase("2+*3")>
    <TestCase("(2+3")>
    <TestCase("2+3)")>
    <TestCase("2+x")>
    <TestCase("")>
    Public Sub ReportsMalformedFormulaWithoutThrowing(formula As String)
        Dim result = New StringToFormula().Eval(formula)
        Assert.That(result.Success, [Is].False)
        Assert.That(result.ErrorString, [Is].Not.Empty)
    End Sub

End Class

<TestFixture>
Public Class PasswordGenerationTests

    <Test>
    Public Sub EncryptionIsAOneWayDeterministicHash()
        ' The same input must give the same output and a different input a different output, with
        ' the plain text not visible in the result.
        Dim hash = PasswordGeneration.Encrypt.Encryption("Secret1")
        Assert.That(PasswordGeneration.Encrypt.Encryption("Secret1"), [Is].EqualTo(hash))
        Assert.That(PasswordGeneration.Encrypt.Encryption("Secret2"), [Is].Not.EqualTo(hash))
        Assert.That(hash, Does.Not.Contain("Secret1"))
    End Sub

    <Test>
    Public Sub RandomPasswordHasTheAskedLength()
        ' Generate(n) gives exactly n characters. Generate(min, max) is sampled 20 times to check
        ' lengths stay within the inclusive range 8 to 10.
        Assert.That(PasswordGeneration.RandomPassword.Generate(9).Length, [Is].EqualTo(9))
        For i As Integer = 1 To 20
            Assert.That(PasswordGeneration.RandomPassword.Generate(8, 10).Length, [Is].InRange(8, 10))
        Next
        Assert.That(PasswordGeneration.RandomPassword.Generate(9), [Is].Not.EqualTo(PasswordGeneration.RandomPassword.Generate(9)))
    End Sub

End Class

<TestFixture>
Public Class FormStructureDataTests

    <Test>
    Public Sub FindItemTypeByNameFallsBackToOther()
        ' A known name returns its entry with its tag and mapping flag.
        Dim subform = FormStructureData.FindItemTypeByName("subform")
        Assert.That(subform.TypeTag, [Is].EqualTo(FormStructureData.TagItemType.Subform))
        Assert.That(subform.CanMap, [Is].True)
        ' An unknown name returns the "other" entry, whose CanMap is False, instead of Nothing.
        Dim unknown = FormStructureData.FindItemTypeByName("no such type")
        Assert.That(unknown.TypeName, [Is].EqualTo("other"))
        Assert.That(unknown.CanMap, [Is].False)
    End Sub

End Class
