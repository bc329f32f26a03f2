''' <summary>
''' The rules that those tasks rest on: the catalogue, formulas, copies, keys, conditions and names.
''' </summary>
Public Class RuleTests

    ''' <summary>
    ''' Builds a parameter with only Name, Value and IsPrivate set; the other properties keep their
    ''' defaults.
    ''' </summary>
    Private Shared Function Param(ByVal Name As String, ByVal Value As String, Optional ByVal IsPrivate As Boolean = False) As IndicatorParameter
        Return New IndicatorParameter With {.Name = Name, .Value = Value, .IsPrivate = IsPrivate}
    End Function

    <Fact>
    Public Sub Catalogue_LoadsIndicatorsWithParametersAndSubIndicators()
        ' A new MQLInterpreter loads the whole catalogue into AllIndicators.
        Dim all As IndicatorsCollection = New MQLInterpreter().AllIndicators
        Dim ma As IIndicator = all("Moving Average")
        Assert.Equal("MA", ma.ShortName)
        Assert.Equal("Period", ma.Parameters("Period").Description)
        ' The Mode value range comes back as an array of its four options.
        Assert.Equal({"MODE_SMA", "MODE_EMA", "MODE_SMMA", "MODE_LWMA"}, ma.Parameters("Mode").ValueRange)
        Assert.True(ma.Parameters("Shift").IsPrivate)
        ' Previous uses the default Period 14 with a shift of 1.
        Assert.Equal("iMA(14,MODE_SMA,1)", ma.SubIndicators("Previous").ToFormula())
        Assert.Equal("iMACD(12,26,9,MODE_SIGNAL,0)", all("MACD").SubIndicators("Signal Current").ToFormula())
        ' Close Price has no parameters, which is why the form adds it without a dialog.
        Assert.Equal(0, all("Close Price").Parameters.Count)
        ' every sub indicator fills its whole template
        For Each ind As IIndicator In all.Values
            For Each subInd As ISubIndicator In ind.SubIndicators.Values
                Assert.Same(ind, subInd.ParentIndicator)
                ' No "@@" placeholder may remain in any sub indicator's formula.
                Assert.DoesNotContain("@@", subInd.ToFormula())
            Next
        Next
    End Sub

    <Fact>
    Public Sub ToFormula_PriorParametersFirstPrivateNotFilledByOwnValue()
        ' The constructor arguments are ID, name, short name and formula template.
        Dim ind As New MainIndicator(3, "Moving Average", "MA", "iMA(@@Period,@@Mode,@@Shift)")
        ind.Parameters.Add(Param("Period", "14"))
        ind.Parameters.Add(Param("Mode", "MODE_SMA"))
        ind.Parameters.Add(Param("Shift", "5", True))
        ' With no prior parameters, the private Shift is not filled from its own value of 5, so
        ' "@@Shift" stays in the text.
        Assert.Equal("iMA(14,MODE_SMA,@@Shift)", ind.ToFormula(Nothing))

        Dim subInd As New MainSubIndicator(ind, "Current")
        ' A sub indicator with no prior parameters gives Nothing.
        Assert.Null(subInd.ToFormula())
        subInd.PriorParameters.Add(Param("Shift", "1", True))
        subInd.PriorParameters.Add(Param("Mode", "MODE_EMA"))
        ' Prior parameters are applied first: Mode EMA replaces the indicator's SMA, and the
        ' private Shift is filled with 1.
        Assert.Equal("iMA(14,MODE_EMA,1)", subInd.ToFormula())

        ' An indicator built with only an ID gives Nothing, even when parameters are passed in.
        Assert.Null(New MainIndicator(1).ToFormula(subInd.PriorParameters))
    End Sub

    <Fact>
    Public Sub Clone_IsIndependentWithReparentedSubIndicators()
        Dim source As IIndicator = New MQLInterpreter().AllIndicators("Moving Average")
        Dim copy As IIndicator = CType(CType(source, ICloneable).Clone(), IIndicator)
        copy.Parameters("Period").Value = "50"
        Assert.Equal("14", source.Parameters("Period").Value)
        ' The clone's sub indicators point to the copy rather than the source, so their formulas
        ' read the copy's parameters.
        Assert.Same(copy, copy.SubIndicators("Current").ParentIndicator)
        Assert.Equal("iMA(50,MODE_SMA,0)", copy.SubIndicators("Current").ToFormula())
        ' The source still yields Period 14 after the copy was changed to 50.
        Assert.Equal("iMA(14,MODE_SMA,0)", source.SubIndicators("Current").ToFormula())
    End Sub

    <Fact>
    Public Sub Collections_KeyByShortNameIdOrNameAndRefuseDuplicates()
        Dim ma As New MainIndicator(3, "Moving Average", "MA", "")
        Dim coll As New IndicatorsCollection()
        ' Add(ma, True) keys the indicator as "MA (3)" by short name and ID; Add(ma) keys it as
        ' "Moving Average" by name.
        coll.Add(ma, True)
        coll.Add(ma)
        Assert.Same(ma, coll("MA (3)"))
        Assert.Same(ma, coll("Moving Average"))
        Assert.Equal("Moving Average (3)", ma.GetNameID())
        ' Adding under an existing key throws ArgumentException.
        Assert.Throws(Of ArgumentException)(Sub() coll.Add(ma, True))

        Dim subs As New SubIndicatorsCollection()
        subs.Add(New MainSubIndicator(ma, "Current"))
        ' Sub indicators are keyed by name, so a second "Current" is refused.
        Assert.Throws(Of ArgumentException)(Sub() subs.Add(New MainSubIndicator(ma, "Current")))

        Dim params As New ParametersCollection()
        ' Nothing is ignored rather than stored.
        params.Add(Nothing)
        Assert.Equal(0, params.Count)
    End Sub

    <Fact>
    Public Sub CompareMethods_MapBothWaysAndUnknownTextGivesZero()
        For Each m As LogicCompareMethodEnum In [Enum].GetValues(GetType(LogicCompareMethodEnum))
            ' Every enum value survives the round trip to text and back.
            Assert.Equal(m, InterpreterInterface.StringToCompareMethod(InterpreterInterface.CompareMethodToString(m)))
        Next
        For Each s As String In {"", "==", "=<", "<>="}
            ' Text that is not a known comparison maps to 0.
            Assert.Equal(0, CInt(InterpreterInterface.StringToCompareMethod(s)))
        Next
        Dim interp As New MQLInterpreter()
        ' The interpreter's own mapping pads with spaces and uses the MQL spellings "==" and "!=".
        Assert.Equal(" == ", interp.CompareMethodToString(LogicCompareMethodEnum.Equal))
        Assert.Equal(" != ", interp.CompareMethodToString(LogicCompareMethodEnum.NotEqual))
    End Sub

    <Fact>
    Public Sub ParseLogics_JoinsWithOperatorsAfterTheFirstOrGivesFalse()
        Dim interp As New MQLInterpreter()
        ' Both Nothing and an empty array give the literal "False".
        Assert.Equal("False", interp.ParseLogics(Nothing))
        Assert.Equal("False", interp.ParseLogics(New BooleanLogic() {}))
        Dim a As New BooleanLogic With {.LogicalOperator = LogicalOperatorEnum.Or, .StatementA = "a", .CompareMethod = LogicCompareMethodEnum.Greater, .StatementB = "1"}
        Dim b As New BooleanLogic With {.LogicalOperator = LogicalOperatorEnum.Or, .StatementA = "b", .CompareMethod = LogicCompareMethodEnum.LessOrEqual, .StatementB = "2"}
        Dim c As New BooleanLogic With {.LogicalOperator = LogicalOperatorEnum.And, .StatementA = "c", .CompareMethod = LogicCompareMethodEnum.Equal, .StatementB = "3"}
        ' The first logic's Or is dropped. Each later logic starts a new line with its own
        ' operator in lowercase, and every comparison is wrapped in parentheses.
        Assert.Equal("(a > 1)" & vbCrLf & " or (b <= 2)" & vbCrLf & " and (c == 3)", interp.ParseLogics({a, b, c}))
    End Sub

    <Fact>
    Public Sub ParseStatement_TurnsScreenNamesIntoVariableNames()
        Dim interp As New MQLInterpreter()
        Dim macd As IIndicator = CType(CType(interp.AllIndicators("MACD"), ICloneable).Clone(), IIndicator)
        macd.ID = 12
        interp.RequiredIndicators.Add(macd, True)
        ' "MACD (12) Signal Previous" becomes macd12signal_1, with Previous giving shift 1. "MA
        ' (1) Current" stays unchanged because MA (1) is not among the required indicators.
        Assert.Equal("macd12main_0 > macd12signal_1 + MA (1) Current", interp.ParseStatement("MACD (12) Main Current > MACD (12) Signal Previous + MA (1) Current"))
    End Sub

    <Fact>
    Public Sub NumberBoxes_TakeDigitsAndLotsAlsoAPeriod()
        ' The characters tried are a digit, a period, a letter and backspace.
        For Each ch As Char In "5.a" & ChrW(8)
            Dim number As New KeyPressEventArgs(ch), digit As New KeyPressEventArgs(ch)
            ShareLibrary.NumberOnly_KeyPress(Nothing, number)
            ShareLibrary.DigitOnly_KeyPress(Nothing, digit)
            ' NumberOnly rejects the period and the letter; DigitOnly rejects only the letter.
            ' Both accept the digit and backspace.
            Assert.Equal(ch = "."c OrElse ch = "a"c, number.Handled)
            Assert.Equal(ch = "a"c, digit.Handled)
        Next
    End Sub
End Class
