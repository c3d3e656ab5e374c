Imports FormsCreator
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

''' <summary>
''' Forms Creator (019): the rules under the designer's jobs that run without WPF — the formula
''' check of calculated grid columns, the flags the reader takes from a saved field, and the
''' conditional-logic JSON the save path writes and the reader takes back.
''' </summary>
<TestFixture>
Public Class FormsCreatorTests

    ' Calculated column formula (ConfigGridSimple.ValidateCalc, CalculatorProperties).
    <Test>
    Public Sub FormulaOverColumnsIsValidAndEvaluated()
        Dim result = CalculationValidation.Validate("(A+B)*C")
        Assert.That(result.IsValid, [Is].True)
        Assert.That(result.Errors, Has.Member("200"))
    End Sub

    <Test>
    Public Sub FormulaWithDoubledOperatorIsRejected()
        Dim result = CalculationValidation.Validate("A+*B")
        Assert.That(result.IsValid, [Is].False)
        Assert.That(result.Errors, Has.Member("Combination of +*"))
    End Sub

    <Test>
    Public Sub FormulaWithUnbalancedBracketsIsRejected()
        Assert.That(CalculationValidation.Validate("(A+B").Errors, Has.Member("Unmatching open and closed brackets"))
        Assert.That(CalculationValidation.Validate("A)+(B").IsValid, [Is].False)
    End Sub

    <Test>
    Public Sub FormulaCannotStartOrEndWithAnOperator()
        Assert.That(CalculationValidation.Validate("-A").Errors, Has.Member("Cannot start with '-'"))
        Assert.That(CalculationValidation.Validate("A*").Errors, Has.Member("Cannot end with '*'"))
    End Sub

    ' Field flags as the save path writes them ("true"/"false", "Hide"/"Show") and the reader reads them.
    <Test>
    Public Sub ReaderTakesTheFlagsTheSavePathWrites()
        Dim reader As New FormDesignReadJSON()
        Dim field = JObject.Parse("{""required"":""true"",""security"":""false"",""defaultVisibility"":""Hide""}")
        Assert.That(reader.GetRequiredValue(field("required")), [Is].True)
        Assert.That(reader.GetSecurityValue(field("security")), [Is].False)
        Assert.That(reader.GetDisplayValue(field("defaultVisibility")), [Is].False)
        Assert.That(reader.GetDisplayValue(New JValue("Show")), [Is].True)
    End Sub

    ' Condition groups: saved under "conditionGroups" and deserialized by ReadInConditional.
    <Test>
    Public Sub ConditionGroupWithNestedGroupSurvivesTheSavedJson()
        Dim nested As New ConditionGroup.Conditions With {.operator = ConditionGroup.Conditions.Opera.CondOr}
        nested.conditions.Add(New ConditionGroup.Conditions.Condition With {.conditionId = 2})
        Dim group As New ConditionGroup With {.ControlId = 4, .ConditionGroupdId = 0, .Action = "Show"}
        group.MyConditions.conditions.Add(New ConditionGroup.Conditions.Condition With {.conditionId = 1})
        group.MyConditions.conditions.Add(New ConditionGroup.Conditions.Condition With {.MyConditions = nested})

        Dim saved = New JObject(New JProperty("conditionGroup", JObject.FromObject(group))).ToString()
        Dim read = New JsonSerializer().Deserialize(Of ConditionGroup)(New JsonTextReader(New IO.StringReader(JObject.Parse(saved)("conditionGroup").ToString())))

        Assert.That(read.Action, [Is].EqualTo("Show"))
        Assert.That(read.ControlId, [Is].EqualTo(4))
        Assert.That(read.MyConditions.conditions(0).conditionId, [Is].EqualTo(1))
        Assert.That(read.MyConditions.conditions(1).MyConditions.operator, [Is].EqualTo(ConditionGroup.Conditions.Opera.CondOr))
        Assert.That(read.MyConditions.conditions(1).MyConditions.conditions(0).conditionId, [Is].EqualTo(2))
    End Sub

    ' A field's "Conditional" rules carry the keys ReadInConditional reads without checks.
    <Test>
    Public Sub ConditionalRuleCarriesTheKeysTheReaderNeeds()
        Dim rule As New Conditional.Conditions With {.controlId = 7, .action = "Hide", .defaultVisibility = "Show", .conditionGroupId = 0, .conditionId = 3}
        rule.condition.type = "EQUALS"
        rule.condition.state = 1
        rule.condition.controlA = "5"
        rule.condition.controlB = "6"
        rule.value.Add("x")
        Dim saved = JArray.FromObject({rule})(0)
        Assert.That(CDbl(saved("controlId")), [Is].EqualTo(7))
        Assert.That(CStr(saved("action")), [Is].EqualTo("Hide"))
        Assert.That(CInt(saved("condition")("state")), [Is].EqualTo(1))
        Assert.That(CStr(saved("condition")("type")), [Is].EqualTo("EQUALS"))
        Assert.That(CStr(saved("condition")("controlB")), [Is].EqualTo("6"))
        Assert.That(CInt(saved("conditionId")), [Is].EqualTo(3))
        Assert.That(saved("value").Select(Function(v) v.ToString()), [Is].EqualTo({"x"}))
    End Sub

    ' A translated setting whose field type was never set still gives its label (LanguageClass.Output).
    <Test>
    Public Sub TranslatedSettingWithoutTypeIsStillWritten()
        Dim language As New LanguageClass()
        language.LanguageSettings.Add(New LanguageClass.LangSetting With {.Id = 3, .Text = "Nom"})
        Assert.That(CStr(language.Output("3")("label")), [Is].EqualTo("Nom"))
    End Sub

End Class
