Imports WindowsApplication1

' Shared by the tests of 009 and 010, whose Module1 parse and print digit arrays the same way:
' text to a Long (L) or Object (O) array and its length, and an array back to text (S). Checks that
' both programs' routines pass alike stand here once too.
Module DigitArrays

    Function L(ByVal s As String, Optional ByRef length As Integer = 0) As Long()
        Dim a(100) As Long, e As Integer
        Asci_Int_array(s, 0, a, length, e)
        Return a
    End Function

    Function O(ByVal s As String, Optional ByRef length As Object = 0) As Object()
        Dim a(100) As Object, e As Object = 0
        For i = 0 To 100 : a(i) = 0 : Next
        Asci_array(s, 0, a, length, e)
        Return a
    End Function

    Function S(ByVal a() As Long, ByVal length As Integer) As String
        Dim t = ""
        Array_Int_Asci(a, length, t)
        Return t.Trim()
    End Function

    Function S(ByVal a() As Object, ByVal length As Object) As String
        Dim t As Object = ""
        Array_Asci(a, length, t)
        Return CStr(t).Trim()
    End Function

    ' At n digit 3: 3^2000 and 2^2000 mod 1000003, where the exponent halves to 1000, whose low
    ' digit is 0, and the square of a negative number, in the Long and the Object forms.
    Sub PowersAndSquaresAtNDigit3()
        Dim lb, le, ln, lr, lc, h As Integer
        Dim b = L("3", lb), ex = L("2000", le), n = L("1000003", ln), r(100) As Long
        Modular_exp_Int_array(b, lb, ex, le, n, ln, r, lr, lc, h)
        Assert.Equal("566576", S(r, lr))
        Modular_2_exp_Int_array(ex, le, n, ln, r, lr, lc, h)
        Assert.Equal("555042", S(r, lr))
        Dim mb As Object = 0, mex As Object = 0, mn As Object = 0, mr As Object = 0, mc As Object = 0, mh As Object = 0
        Dim ob = O("3", mb), oex = O("2000", mex), onn = O("1000003", mn), orr(100) As Object
        Modular_exp_array(ob, mb, oex, mex, onn, mn, orr, mr, mc, mh)
        Assert.Equal("566576", S(orr, mr))
        Modular_2_exp_array(oex, mex, onn, mn, orr, mr, mc, mh)
        Assert.Equal("555042", S(orr, mr))
        Dim lm As Integer, m = L("-1234567", lm), p(100) As Long, lp As Integer
        Mul_Int_array(m, lm, m, lm, p, lp)
        Assert.Equal("1524155677489", S(p, lp))
        Dim om As Object = 0, omm = O("-1234567", om), op(100) As Object, olp As Object = 0
        Mul_array(omm, om, omm, om, op, olp)
        Assert.Equal("1524155677489", S(op, olp))
    End Sub
End Module
