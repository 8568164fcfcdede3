Imports WindowsApplication1

' The digit-array routines that Start and IStart rest on, in both their Long and Object forms. They
' share Module1's globals with FindPrimTests, so the two classes do not run at the same time.
<Collection("Module1")>
Public Class ArrayMathTests

    Public Sub New()
        Dim forms = Global.WindowsApplication1.My.MyProject.Forms
        forms.Form1 = Nothing
        forms.Form1.Show()
        forms.Form1.Tdigl.Text = "3"
    End Sub

    <Fact>
    Sub DivisionKeepsTheDividendsSignAndCorrectsItsDigitEstimates()
        frontback_test = 1
        For Each c In {({"10", "-3", "-3 1"}), ({"-10", "3", "-3 -1"}), ({"99999999", "10000", "9999 9999"}), ({"79174447866765", "371800", "212949025 371765"}), ({"1000000498999500500", "1000000999", "999999500 0"}), ({"5000002994998001", "1000000999", "4999997 1000000998"}), ({"40490012600", "4708141", "8600 0"}), ({"1298827548574207900", "8896078", "146000018050 0"}), ({"-570", "-293651180", "0 -570"})}
            Dim la, lb, lq, lr As Integer
            Dim a = L(c(0), la), b = L(c(1), lb), q(100) As Long, r(100) As Long
            Div_int_array(a, la, b, lb, q, lq, r, lr)
            Assert.Equal(c(2), S(q, lq) & " " & S(r, lr))
            Dim ma As Object = 0, mb As Object = 0, mq As Object = 0, mr As Object = 0
            Dim oa = O(c(0), ma), ob = O(c(1), mb), oq(100) As Object, orr(100) As Object
            Div_array(oa, ma, ob, mb, oq, mq, orr, mr)
            Assert.Equal(c(2), S(oq, mq) & " " & S(orr, mr))
        Next
        ' Equal lengths at n digit 9 put the first digit at position 0 before it is moved up.
        Global.WindowsApplication1.My.MyProject.Forms.Form1.Tdigl.Text = "9"
        Dim m1 As Object = 0, m2 As Object = 0, m3 As Object = 0, m4 As Object = 0
        Dim n1 = O("99999999", m1), n2 = O("-99999999", m2), n3(100) As Object, n4(100) As Object
        Div_array(n1, m1, n2, m2, n3, m3, n4, m4)
        Assert.Equal("-1 0", S(n3, m3) & " " & S(n4, m4))
        frontback_test = 1
    End Sub

    ' 2000 halves to 1000, whose low limb is 0 at n digit 3.
    <Fact>
    Sub PowersWithAZeroLowExponentLimbAndSquaresOfNegatives()
        PowersAndSquaresAtNDigit3()
    End Sub

    ' Doubling meets limbs of 500, half the base, on the way to 2^5000.
    <Fact>
    Sub ExponentSearchCarriesALimbOfHalfTheBase()
        amax = 10000
        Dim lx, ln, la, h As Integer
        Dim x = L("91278", lx), n = L("1000003", ln), a(100) As Long
        Geta_mod2_Int_Array_Simple(x, lx, a, la, n, ln, h)
        Assert.Equal(5000, a(1))
        a(1) = 0
        Geta_mod2_Int_Array(x, lx, a, la, n, ln, h)
        Assert.Equal(5000, a(1))
    End Sub

    <Fact>
    Sub RootOfZeroIsZero()
        Dim lz, lr, lrest As Integer
        Dim z = L("0", lz), r = L("777", lr), rest(100) As Long
        Sqr_Int_array(z, lz, r, lr, rest, lrest)
        Assert.Equal("0", S(r, lr))
    End Sub

    <Fact>
    Sub ConversionsAndFormatting()
        Dim a(100) As Long, la As Integer
        Convert_FP_Int_Array(1000.0, a, la)
        Assert.Equal("1000", S(a, la))
        Dim oa(100) As Object, ola As Object = 0
        Convert_FP_Array(1000.0, oa, ola)
        Assert.Equal("1000", S(oa, ola))
        a = L("-1000", la)
        Add_C_Int_array(a, la, 1, a, la)
        Assert.Equal("-999", S(a, la))
        Dim t = ""
        USINGX(12345678900123.0, "####", t)
        Assert.Equal(" 12345678900123", t)
        USINGX(-1.5, "##.##", t)
        Assert.Equal("-1.50", t)
        USINGX(0.29, "#.##", t)
        Assert.Equal(" 0.29", t)
    End Sub
End Class
