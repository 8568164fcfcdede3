Imports WindowsApplication1

' Routines of Module1 that the buttons rest on, called directly at n digit 3. They share Module1's
' globals with BigNumberTests, so the two classes do not run at the same time.
<Collection("Module1")>
Public Class ArrayMathTests

    Public Sub New()
        Dim f As New Form1
        f.Show()
        f.Tdigl.Text = "3"
    End Sub

    <Fact>
    Sub SingleDigitDivisionGivesQuotientRemainderAndSigns()
        For Each c In {({"7", "3", "2 1"}), ({"-1000003", "7", "-142857 -4"}), ({"999999", "7", "142857 0"}), ({"2", "7", "0 2"})}
            Dim la, lq As Integer, r As Long = 99
            Dim a = L(c(0), la), q(100) As Long
            Div_C_Int_array(a, la, CLng(c(1)), q, lq, r)
            Assert.Equal(c(2), S(q, lq) & " " & r)
            Assert.Equal(c(0), S(a, la))
        Next
        Dim ls, lq2, lr As Integer
        Dim small = L("5", ls), big = L("123456", lq2), q2 = L("77", lq2), r2(100) As Long
        Div_int_array_old(small, ls, big, 2, q2, lq2, r2, lr)
        Assert.Equal("0 5", S(q2, lq2) & " " & S(r2, lr))
    End Sub

    ' 2000 halves to 1000, whose low block is 0 at n digit 3.
    <Fact>
    Sub PowersWithAZeroLowExponentBlockAndSquaresOfNegatives()
        PowersAndSquaresAtNDigit3()
    End Sub

    ' Doubling meets blocks of 500, half the base, on the way to 2^5000.
    <Fact>
    Sub ExponentSearchCarriesABlockOfHalfTheBase()
        amax = 10000
        Dim lx As Object = 0, ln As Object = 0, la As Object = 0
        Dim x = O("91278", lx), n = O("1000003", ln), a(100) As Object
        Geta_mod2_Int_Array(x, lx, a, la, n, ln)
        Assert.Equal(5000, CInt(a(1)))
    End Sub

    ' One below a square, the root estimates alternate between two values.
    <Fact>
    Sub RootsOfZeroAndOfOneBelowASquare()
        Dim lz As Object = 0, lr As Object = 0, lrest As Object = 0
        Dim z = O("0", lz), r = O("777", lr), rest(100) As Object
        Sqr_array(z, lz, r, lr, rest, lrest)
        Assert.Equal("0", S(r, lr))
        Dim n = O("181895384267786400", lz)
        Sqr_array(n, lz, r, lr, rest, lrest)
        Assert.Equal("426491950 852983900", S(r, lr) & " " & S(rest, lrest))
        Dim ln, lroot, lrem As Integer
        Dim ni = L("181895384267786400", ln), root(100) As Long, remi(100) As Long
        Sqr_Int_array(ni, ln, root, lroot, remi, lrem)
        Assert.Equal("426491950 852983900", S(root, lroot) & " " & S(remi, lrem))
    End Sub

    <Fact>
    Sub ConversionsAndFormatting()
        Dim a(100) As Long, la As Integer
        Convert_FP_Int_Array(1000.0, a, la)
        Assert.Equal("1000", S(a, la))
        Dim oa(100) As Object, ola As Object = 0
        Convert_FP_Array(1000.0, oa, ola)
        Assert.Equal("1000", S(oa, ola))
        Dim t = ""
        USINGX(12345678900123.0, "####", t)
        Assert.Equal(" 12345678900123", t)
        USINGX(-1.5, "##.##", t)
        Assert.Equal("-1.50", t)
        USINGX(0.29, "#.##", t)
        Assert.Equal(" 0.29", t)
    End Sub
End Class
