Imports WindowsApplication1

<Collection("Module1")>
Public Class FindPrimTests

    Private ReadOnly f1 As Form1

    ' The program's own default instances, made anew for each test.
    Public Sub New()
        Dim forms = Global.WindowsApplication1.My.MyProject.Forms
        ' Setting a default form to Nothing disposes it, and the next read through My.Forms builds
        ' a new one, so every test starts from fresh form state.
        forms.Form1 = Nothing
        forms.Form2 = Nothing
        f1 = forms.Form1
        f1.Show()
    End Sub

    ''' <summary>
    ''' Form2 is not kept in a field: each read goes through My.Forms, which creates a new Form2 on
    ''' the first read after the reset.
    ''' </summary>
    Private ReadOnly Property F2 As Form2
        Get
            Return Global.WindowsApplication1.My.MyProject.Forms.Form2
        End Get
    End Property

    Private Sub Primes(ByVal p As String, ByVal q As String, Optional ByVal search As String = "0")
        f1.Tpm1.Text = p
        f1.Tpm2.Text = q
        f1.Ttestpriem.Text = search
        ' Txmax is written last; the SmallControlsToggleAndClamp test shows that this box clamps
        ' its value to the range 2 to 7.
        f1.Txmax.Text = "3"
    End Sub

    Private Function Results() As String
        ' The eleven boxes are joined in a fixed order that matches the fields of Small. Its first
        ' field, 15014003, is the product 3001 * 5003.
        Return String.Join(" ", f1.Tnn.Text, f1.Tpm11.Text, f1.Tpm22.Text, f1.Tper.Text, F2.Tx.Text, F2.Tp.Text, F2.Tq.Text, F2.Tx2.Text, F2.Tp2.Text, F2.Tq2.Text, F2.Tper2.Text)
    End Function

    Private Const Small As String = "15014003 4002 3874 7503000 2 3001 5003 3 3001 5003 3751500"

    <Fact>
    Sub StartFindsThePeriodAndTheFactors()
        Primes("3001", "5003")
        f1.Tdigl.Text = "4"
        f1.Tncycli1.Text = ""
        f1.ButtonStart.PerformClick()
        Assert.Equal(Small, Results())
        ' Start leaves the digit length at 7, whatever was entered before.
        Assert.Equal("7", f1.Tdigl.Text)
        Assert.True(f1.ButtonStart.Visible)
    End Sub

    <Fact>
    Sub IStartGivesTheSameResultsWithItsOwnDigitLength()
        For Each digits In {"7", "4", "9"}
            Primes("3001", "5003")
            ' At xmax 7 and n digit 9 a row divides n by itself, lengths equal.
            f1.Txmax.Text = "7"
            f1.Tdigl.Text = digits
            f1.Tncycli1.Text = ""
            f1.ButtonIStart.PerformClick()
            Assert.Equal(Small, Results())
            ' IStart keeps the entered length instead: pow ends as 10 to that many digits, for
            ' example 10000 for "4".
            Assert.Equal(10 ^ Val(digits), pow)
        Next
    End Sub

    <Fact>
    Sub KnownFactorsGiveThePeriodDirectly()
        Primes("3001", "5003")
        f1.TMethod.Text = "2"
        f1.ButtonStart.PerformClick()
        ' Only the Tper field becomes "0". Form2's fields, including 3751500, stay the same.
        Assert.Equal(Small.Replace(" 7503000 ", " 0 "), Results())
    End Sub

    <Fact>
    Sub EachTimingModeFillsItsBoxes()
        Primes("3001", "5003")
        f1.Tncycli1.Text = "3"
        f1.Tncycli2.Text = "3"
        f1.Tncycli3.Text = "1"
        Dim boxes = {({f1.Tpar10, f1.Tpar20, f1.Tpar30, f1.Tpar40}), ({f1.Tpar11, f1.Tpar21, f1.Tpar31, f1.Tpar41}), ({f1.Tpar12, f1.Tpar22, f1.Tpar32, f1.Tpar42})}
        For mode = 1 To 3
            ' Each click advances Ttest from " 1" through " 3", and a fourth click wraps back to "
            ' 0", as the check after the loop shows.
            Raise(f1.Ttest, "OnClick", EventArgs.Empty)
            Assert.Equal(" " & mode, f1.Ttest.Text)
            f1.ButtonStart.PerformClick()
            f1.ButtonIStart.PerformClick()
            For Each box In boxes(mode - 1)
                Assert.NotEqual("0", box.Text)
            Next
        Next
        Raise(f1.Ttest, "OnClick", EventArgs.Empty)
        Assert.Equal(" 0", f1.Ttest.Text)
    End Sub

    <Fact>
    Sub LongLogicGivesOnlyTheNextPrimes()
        Primes("1000", "2000")
        f1.TArray_Logic.Text = "1"
        f1.ButtonStart.PerformClick()
        ' 1009 * 2003 = 2021027. Tper stays "0", so no period is searched under this logic.
        Assert.Equal("2021027 1009 2003 0", String.Join(" ", f1.Tnn.Text, f1.Tpm11.Text, f1.Tpm22.Text, f1.Tper.Text))
    End Sub

    <Fact>
    Sub NextPrimesOfTwoDigitGroupsSkipComposites()
        For Each start In {f1.ButtonStart, f1.ButtonIStart}
            Primes("10000000", "20000000", "1")
            f1.Tdirection.Text = "0"
            start.PerformClick()
            ' Tnn is printed without separators: 10000019 * 20000003 = 200000410000057.
            Assert.Equal("10000019 20000003 200000410000057", String.Join(" ", f1.Tpm1.Text, f1.Tpm2.Text, f1.Tnn.Text))
        Next
    End Sub

    <Fact>
    Sub EvenFactorsOfManyDigitsAreMadeOddExactly()
        For Each start In {f1.ButtonStart, f1.ButtonIStart}
            Primes("123456789012345678901234", "1000")
            f1.Tdirection.Text = "0"
            start.PerformClick()
            ' Each even input gains exactly one. 1001 = 7 * 11 * 13 is still accepted, so here the
            ' numbers are only made odd and no prime is searched for.
            Assert.Equal("123456789012345678901235 1001 123580245801358024580136235", String.Join(" ", f1.Tpm1.Text, f1.Tpm2.Text, f1.Tnn.Text))
        Next
    End Sub

    <Fact>
    Sub EditedPrimesAreRaisedToTheNextPrimeOnce()
        Primes("1000", "2000", "0")
        f1.Tpm1.Text = "1001"
        ' Editing Tpm1 sets the search flag by itself. After the run it reads "0" again, so the
        ' raise to the next prime happens once.
        Assert.Equal("1", f1.Ttestpriem.Text)
        f1.Tdirection.Text = "0"
        f1.ButtonStart.PerformClick()
        Assert.Equal("1009 2003 2021027 0", String.Join(" ", f1.Tpm1.Text, f1.Tpm2.Text, f1.Tnn.Text, f1.Ttestpriem.Text))
        Assert.Equal("0", f1.Tper.Text)
        ' Tper stays "0" and Form2's Tx stays empty, so no period search follows the prime step.
        Assert.Equal("", F2.Tx.Text)
    End Sub

    <Fact>
    Sub SmallControlsToggleAndClamp()
        Raise(f1.TArray_Logic, "OnClick", EventArgs.Empty)
        Assert.Equal("1", f1.TArray_Logic.Text)
        Raise(f1.TArray_Logic, "OnClick", EventArgs.Empty)
        Assert.Equal("2", f1.TArray_Logic.Text)
        Raise(f1.Tfrontback, "OnClick", EventArgs.Empty)
        Assert.Equal("1", f1.Tfrontback.Text)
        f1.Txmax.Text = "1"
        Assert.Equal("2", f1.Txmax.Text)
        f1.Txmax.Text = "9"
        Assert.Equal("7", f1.Txmax.Text)
        f1.Tdigl.Text = "5"
        ' Changing Tdigl updates pow at once to 10 to the number of digits.
        Assert.Equal(100000.0, pow)
    End Sub
End Class
