Imports WindowsApplication1

<Collection("Module1")>
Public Class BigNumberTests

    Private ReadOnly f As Form1

    Public Sub New()
        f = New Form1
        f.Show()
    End Sub

    ' Runs a job in Long (1) and Object (0) mode and returns each mode's results.
    Private Function BothModes(ByVal button As Button, ByVal ParamArray results() As TextBox) As String()
        ' Indexed by the mode value, so shown(1) holds the Long run and shown(0) the Object run.
        Dim shown(1) As String
        ' Long mode runs first, then Object mode on the same form, so the second run starts from
        ' whatever the first left in the boxes.
        For mode = 1 To 0 Step -1
            f.Tint.Text = mode
            button.PerformClick()
            ' The boxes are joined with single spaces, so an empty box shows as two spaces in a
            ' row, as in "30  11".
            shown(mode) = String.Join(" ", Array.ConvertAll(results, Function(t) t.Text))
        Next
        Return shown
    End Function

    Private Sub AssertBoth(ByVal expected As String, ByVal shown() As String)
        Assert.Equal(expected, shown(1))
        Assert.Equal(expected, shown(0))
    End Sub

    ' Divides in both modes and checks the quotient and remainder shown.
    Private Sub AssertDiv(ByVal expected As String, ByVal dividend As String, ByVal divisor As String)
        ' Tn3 is the dividend and Tn2 the divisor; the quotient is read from Tn4 and the remainder
        ' from Tn5.
        f.Tn3.Text = dividend
        f.Tn2.Text = divisor
        AssertBoth(expected, BothModes(f.DivButton, f.Tn4, f.Tn5))
    End Sub

    <Fact>
    Sub MulOfTheDefaults()
        f.Tmulpar1.Text = "3"
        ' The expected product is 12345678901234567890 squared.
        AssertBoth("152415787532388367501905199875019052100", BothModes(f.MulButton, f.Tn3))
        ' Only that the run filled these two boxes is checked, not their values.
        Assert.NotEqual("", f.Tmulpar2.Text)
        Assert.NotEqual("", f.Tmulpar21.Text)
    End Sub

    <Fact>
    Sub DivGivesQuotientAndRemainder()
        f.Tdivpar1.Text = "2"
        ' 12345 * 81004 = 999994380, plus 5627 gives 1000000007; the negative dividend flips both
        ' quotient and remainder.
        AssertDiv("81004 5627", "1000000007", "12345")
        AssertDiv("-81004 -5627", "-1000000007", "12345")
    End Sub

    <Fact>
    Sub DivByTwoAndTheSelfCheck()
        f.Tdivpar1.Text = "2"
        ' 2 * 500000000000000000003 + 1 = 1000000000000000000007.
        AssertDiv("500000000000000000003 1", "1000000000000000000007", "2")
        f.TFB.Text = "0"
        ' The click turns "0" into "1" and sets the module global frontback_test, which the next
        ' division runs under.
        Raise(f.TFB, "OnClick", EventArgs.Empty)
        Assert.Equal("1", f.TFB.Text)
        Assert.Equal(1, frontback_test)
        AssertDiv("81004 5627", "1000000007", "12345")
    End Sub

    <Fact>
    Sub DivRemainderTakesTheDividendsSign()
        f.Tdivpar1.Text = "1"
        ' 10 = -3 * -3 + 1: the quotient takes the sign of the operands' product, and the
        ' remainder keeps the dividend's positive sign.
        AssertDiv("-3 1", "10", "-3")
    End Sub

    ' A failed self-check ends the program, and with it the test run.
    <Fact>
    Sub SelfCheckPassesNegativeOperands()
        f.Tdivpar1.Text = "1"
        Raise(f.TFB, "OnClick", EventArgs.Empty)
        ' 7 * 12345678901234567 = 86419752308641969, and 5 more gives the dividend; with -7 only
        ' the quotient's sign changes and the remainder stays -5.
        AssertDiv("-12345678901234567 -5", "-86419752308641974", "7")
        AssertDiv("12345678901234567 -5", "-86419752308641974", "-7")
        ' A zero quotient times a longer divisor is a zero of length 1.
        AssertDiv("0 -570", "-570", "-293651180")
    End Sub

    <Fact>
    Sub DivOfEqualLengthsAtNineDigits()
        f.Tdivpar1.Text = "1"
        ' Nine digits per element means base 10^9, so each 20-digit operand spans three elements
        ' and the lengths are equal.
        f.Tdigl.Text = "9"
        AssertDiv("1 0", "98765432109876543210", "98765432109876543210")
    End Sub

    <Fact>
    Sub DivCorrectsItsDigitEstimates()
        f.Tdivpar1.Text = "1"
        f.Tdigl.Text = "3"
        ' At base 1000 these cases give remainders just below the divisor (371765 against 371800)
        ' or quotient blocks of 999 and 000, where a digit estimated from the leading blocks can
        ' miss by one.
        AssertDiv("9999 9999", "99999999", "10000")
        AssertDiv("212949025 371765", "79174447866765", "371800")
        AssertDiv("999999500 0", "1000000498999500500", "1000000999")
        AssertDiv("4999997 1000000998", "5000002994998001", "1000000999")
        AssertDiv("8600 0", "40490012600", "4708141")
        AssertDiv("146000018050 0", "1298827548574207900", "8896078")
    End Sub

    <Fact>
    Sub SqrRootOfTheProduct()
        f.Tsqrpar1.Text = "2"
        f.Tn1.Text = "12345"
        f.Tn2.Text = "12346"
        ' 12345 * 12346 = 152411370; its root is 12345 and the remainder is 152411370 - 12345^2 =
        ' 12345.
        AssertBoth("152411370 12345 12345", BothModes(f.SqrButton, f.Tn3, f.Tn4, f.Tn5))
    End Sub

    <Fact>
    Sub ModExpOfTwo()
        f.TModExppar1.Text = "1"
        f.Tn6.Text = "3001"
        f.Tn7.Text = "5003"
        ' Tn3 holds 3001 * 5003 = 15014003.
        AssertBoth("15014003 7503128 2657818", BothModes(f.ModExpButton, f.Tn3, f.Tn4, f.Tn5))
    End Sub

    <Fact>
    Sub GPrimeFindsTheNextPrime()
        f.Tgprimepar1.Text = "1"
        f.Tn6.Text = "24"
        f.Tn7.Text = "10000001"
        AssertBoth("29 10000019", BothModes(f.GprimeButton, f.Tn4, f.Tn5))
        f.Tn6.Text = "99999990"
        f.Tn7.Text = "12"
        ' 99999990 has eight digits but the next prime 100000007 has nine, so the result is one
        ' digit longer than the start.
        AssertBoth("100000007 13", BothModes(f.GprimeButton, f.Tn4, f.Tn5))
    End Sub

    <Fact>
    Sub FermatFactorsTheDefaultProduct()
        f.Tfermatpar1.Text = "1"
        ' 3347831 * 3674609 = 12301969923079, the product shown in Tn3.
        AssertBoth("12301969923079 3347831 3674609 1 1", BothModes(f.FermatButton, f.Tn3, f.Tn4, f.Tn5, f.Tnn4, f.Tnn5))
    End Sub

    ' Twice an odd number has no split; the search ends once s + t passes n.
    <Fact>
    Sub FermatStopsWhenNoSplitIsLeft()
        f.Tfermatpar1.Text = "1"
        f.Tn6.Text = "2"
        f.Tn7.Text = "15"
        ' 2 * 15 = 30 is shown in Tn3, Tn4 stays empty, and TLc5 shows 11.
        AssertBoth("30  11", BothModes(f.FermatButton, f.Tn3, f.TLc5))
    End Sub

    <Fact>
    Sub AddAndSubWithSignsAndCarries()
        f.Taddpar1.Text = "2"
        f.Tsubpar1.Text = "2"
        ' The cases cover a carry into a new digit, mixed signs, a borrow across a long run of
        ' zeros, equal operands and a zero sum.
        For Each c In {({"9999999", "1", "10000000", "9999998"}),
                       ({"-5", "3", "-2", "-8"}),
                       ({"10000000000000", "-1", "9999999999999", "10000000000001"}),
                       ({"12345678901234567890", "12345678901234567890", "24691357802469135780", "0"}),
                       ({"3", "-3", "0", "6"})}
            f.Tn1.Text = c(0)
            f.Tn2.Text = c(1)
            AssertBoth(c(2), BothModes(f.AddButton, f.Tn3))
            AssertBoth(c(3), BothModes(f.SubButton, f.Tn3))
        Next
    End Sub

    <Fact>
    Sub ModeTogglesAndPresets()
        f.Tint.Text = "1"
        f.Tdigl.Text = "5"
        ' Each click on Tint flips the mode; going to Object mode also changes Tdigl from 5 to 7.
        Raise(f.Tint, "OnClick", EventArgs.Empty)
        Assert.Equal("0", f.Tint.Text)
        Assert.Equal("7", f.Tdigl.Text)
        Raise(f.Tint, "OnClick", EventArgs.Empty)
        Assert.Equal("1", f.Tint.Text)
        ' Setting the text alone is enough: the value is held at 9 and pow becomes 10^9.
        f.Tdigl.Text = "12"
        Assert.Equal("9", f.Tdigl.Text)
        Assert.Equal(1000000000.0, pow)
        f.Tgprimepar1.Text = "-1"
        ' The click fills Tn6 and Tn7 and sets the parameter back to 1.
        Raise(f.Tgprimepar1, "OnClick", EventArgs.Empty)
        Assert.Equal("334780717 367460449 1", String.Join(" ", f.Tn6.Text, f.Tn7.Text, f.Tgprimepar1.Text))
        ' Only setting the text, without a click, fills Tn1 and sets Tmulpar1 to "1".
        f.Tsqrpar1.Text = "-1"
        Assert.StartsWith("33478071698956898786", f.Tn1.Text)
        Assert.Equal("1", f.Tmulpar1.Text)
    End Sub
End Class
