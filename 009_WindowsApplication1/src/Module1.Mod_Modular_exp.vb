' Works modular arithmetic on numbers too large for one value, holding them as digit arrays with a
' separate highest-index count. Modular_exp_array and Modular_exp_Int_array raise a base to an
' exponent modulo n by square-and-multiply, calling multiply, reduce, halve and add routines on
' each pass. Mod_Int_array gets a remainder from Div_int_array and throws the quotient away. MODDP
' and MODL work on single scalar values, and MODDP splits a product into pieces of 10000 when a
' Double could no longer hold it exactly. The module fields lone and ltwo are reset to 1 at the
' start of each exponentiation.
Partial Module Module1
    ''' <summary>
    ''' Top index copied from the input arrays, so every digit array passed to the exponentiation
    ''' routines must have at least 101 elements (indexes 0 to 100).
    ''' </summary>
    Public Const ardim As Integer = 100
    Public lone As Integer
    Public ltwo As Integer

    Public Sub Mod_Int_array(ByVal a1() As Long, ByVal dla1 As Integer, ByVal n2() As Long, ByVal dln2 As Integer, ByVal mod3() As Long, ByRef dlmod3 As Integer)
        '  p2=Int (p1/n2)
        '  mod3=p1 - p2*n2

        Dim dlp
        ' Scratch quotient buffer; only the remainder reaches the caller, written through the mod3
        ' array reference with its length returned in dlmod3.
        Dim p(0 To 100) As Long

        ' Kept at 0, so the trace prints below never run; set it to 1 to dump inputs and outputs.
        Dim divcount = 0

        If divcount = 1 Then Print_Int_array("Mod_Int_array a", a1, dla1)
        If divcount = 1 Then Print_Int_array("Mod_Int_array n", n2, dln2)

        dlp = 0
        Div_int_array(a1, dla1, n2, dln2, p, dlp, mod3, dlmod3)

        If divcount = 1 Then Print_Int_array("Mod_Int_array p", p, dlp)
        If divcount = 1 Then Print_Int_array("Mod_Int_array mod", mod3, dlmod3)

    End Sub

    Public Function MODDP(ByVal b1, ByVal b2, ByVal nn, ByVal ierr)

        ' returns b=b1*b2 (mod n)

        Dim ajdp, anp, bjdp, bnp, bjp, bjpp, bjppp, axx, bxx, cxx, mdpbase

        mdpbase = 0

        ' 2^52 is where a Double stops holding every integer exactly, so above it the product is
        ' built from parts. Each operand is split as high*10000 + low, e.g. 123456789 gives 12345
        ' and 6789, and the cross products are reduced modulo nn after each multiply by 10000 so
        ' intermediate values stay far below the full product.
        If b1 * b2 >= 4503599627370496.0 Then
            ' this needs more testing!!

            ' r2^52
            Dim r250 As Object = 10000
            ajdp = Int(b1 / r250)
            anp = b1 Mod r250
            bjdp = Int(b2 / r250)
            bnp = b2 Mod r250
            axx = ajdp * bjdp
            axx = MODL(axx, nn)
            axx = axx * r250
            axx = MODL(axx, nn)
            axx = axx * r250
            axx = MODL(axx, nn)

            bxx = ajdp * bnp
            bxx = MODL(bxx, nn)
            bxx = bxx * r250
            bxx = MODL(bxx, nn)

            cxx = anp * bjdp
            cxx = MODL(cxx, nn)
            cxx = cxx * r250
            cxx = MODL(cxx, nn)

            ' Adds the three reduced parts to the low*low product; the sum can still exceed nn, so
            ' the last MODL folds it back into range.
            axx = axx + bxx + cxx + anp * bnp
            If (mdpbase = 1) Then Debug.Print("MODDP axx " & axx & " nn " & nn)

            MODDP = MODL(axx, nn)
        Else
            ' Below 2^52 the product is exact, so a direct product and one MODL suffice.
            bjp = b1 * b2
            ' Dividing the product back must return b2; a mismatch means digits were lost and sets
            ' ierr to 1.
            If Int(bjp / b1) <> b2 Then
                ierr = 1
            End If
            bjpp = Int(bjp / nn)
            bjppp = MODL(bjp, nn)
            ' Checks that quotient and remainder agree with each other, setting ierr to 2
            ' otherwise.
            If (bjpp <> Int((bjp - bjppp) / nn)) Then
                ierr = 2
            End If
            MODDP = bjppp
        End If

    End Function
    ''' <summary>
    ''' Floored remainder: Int rounds toward minus infinity, so the result takes the sign of n, e.g.
    ''' MODL(-7, 3) = -7 - (-3)*3 = 2 rather than -1.
    ''' </summary>
    Public Function MODL(ByVal a, ByVal n)
        Dim p

        p = Int(a / n)
        MODL = a - p * n

    End Function

    ''' <summary>
    ''' Right-to-left square-and-multiply: each pass multiplies result by base when the low digit
    ''' expp1(1) is odd, halves the exponent, and squares the base, reducing every product modulo
    ''' n33 through Mod_array. For base 3, exponent 5 and n 7 in one digit, pass 1 gives result 3,
    ''' base 2, exponent 2; pass 2 base 4, exponent 1; pass 3 result 12 reduced to 5, exponent 0,
    ''' matching 243 mod 7.
    ''' </summary>
    Sub Modular_exp_array(ByVal baseo() As Object, ByVal lbaseo As Object, ByVal expo() As Object, ByVal lexpo As Object, ByVal n33() As Object, ByVal ln3 As Object, ByVal result() As Object, ByRef lresult As Object, ByRef lc As Object, ByRef ierr As Object)
        ' does CPD 101 modular exponentiation

        ' n33 is list of numbers n ie m types n33(1)=1 n33(2)=2 n33(3)=3
        ' expo is a base m long number
        ' lexpo is highest index number
        ' base is a base m long number
        ' x^a =base ^ expo mod n = result(lresult) 
        '       in reverse in postion of highest index number lresult

        ' ln3 is hightest index number

        Dim expp1(0 To 100), expp2(0 To 100), baset(0 To 100), temp3(0 To 100)
        Dim expp2t, baset2
        Dim r2t, t3 As Single

        Dim s1, s2 As String
        Dim r6 As Single

        ' r6 selects trace output: 0 silences it, while 1 and 2 print different steps.
        r6 = 0
        s1 = ""
        s2 = ""

        lone = 1
        ltwo = 1

        ' Works on copies because the loop halves the exponent and squares the base in place; the
        ' caller's arrays are references and would otherwise be overwritten.
        For i As Integer = 0 To ardim
            expp1(i) = expo(i)
            baset(i) = baseo(i)
        Next i

        expp2t = lexpo
        baset2 = lbaseo
        ' Starts the product at 1 with one digit; entries past index 1 are not cleared.
        result(1) = 1
        lresult = 1
        lc = 0
        If r6 = 2 Then Print_array("Modular_exp_array " & Str(lc) & " expo=a ", expo, lexpo)
        If r6 = 1 Then Print_array("Modular_exp_array " & Str(lc) & " base=x ", baset, baset2)
        If r6 = 1 Then Print_array("Modular_exp_array " & Str(lc) & " n ", n33, ln3)
        ierr = 0
        lc = 0
        ' Do...Loop While runs at least once, so an exponent of 0 still takes one pass and leaves
        ' result at 1.
        Do
            If (expp1(1) Mod 2 = 1) Then
                ' result = result * base
                If r6 = 2 Then Print_array("Modular_exp_array " & Str(lc) & " base ", baset, baset2)
                Mul_array(result, lresult, baset, baset2, temp3, r2t)
                If r6 = 2 Then Print_array("Modular_exp_array " & Str(lc) & " result*base ", temp3, r2t)
                If r6 = 2 Then Array_Asci(temp3, r2t, s1)
                If r6 = 2 Then Debug.Print("Modular_exp_array  r2t " & r2t)
                Mod_array(temp3, r2t, n33, ln3, result, lresult)
                If r6 = 1 Then Array_Asci(result, lresult, s2)
                If r6 = 1 Then Debug.Print("Modular_exp_array " & Str(lc) & "result " & s2)
                ' Clearing the odd bit makes the low digit even, so the halving that follows is
                ' exact.
                expp1(1) = expp1(1) - 1
            End If
            '  expp2 = expp1 / 2
            If r6 = 2 Then Print_array("Modular_exp_array " & Str(lc) & " expp1 ", expp1, expp2t)
            ' Halves the exponent in place, updating its length expp2t, which the loop condition
            ' reads.
            Div_2_array(expp1, expp2t, expp1, expp2t, expp2, t3)
            If r6 = 2 Then Print_array("Modular_exp_array " & Str(lc) & " expp2 ", expp1, expp2t)
            ' base = base * base
            Mul_array(baset, baset2, baset, baset2, temp3, r2t)
            Mod_array(temp3, r2t, n33, ln3, baset, baset2)
            If r6 = 1 Then Print_array("Modular_exp_array " & Str(lc) & " result ", result, lresult)
            If r6 = 1 Then Print_array("Modular_exp_array " & Str(lc) & " expp3 ", expp1, expp2t)
            ' lc counts passes and is returned to the caller; the loop stops once the exponent is
            ' a single zero digit (expp1(1) = 0 and length 1).
            lc = lc + 1
        Loop While (expp1(1) <> 0 Or expp2t > 1)
        If r6 = 1 Then Print_array("Modular_exp_array " & Str(lc) & " result ", result, lresult)
        If r6 = 1 Then Print_array("Modular_exp_array " & Str(lc) & " n ", n33, ln3)


        ' A negative top entry is lifted by adding the modulus n33; the step runs at most three
        ' times, so a value more than three moduli below zero stays negative.
        If (result(lresult) < 0) Then
            Add_array(result, lresult, n33, ln3, result, lresult)
            If r6 = 1 Then Print_array("Modular_exp_array " & Str(lc) & " result ", result, lresult)
        End If
        If (result(lresult) < 0) Then
            Add_array(result, lresult, n33, ln3, result, lresult)
            If r6 = 1 Then Print_array("Modular_exp_array " & Str(lc) & " result ", result, lresult)
        End If
        If (result(lresult) < 0) Then
            Add_array(result, lresult, n33, ln3, result, lresult)
            If r6 = 1 Then Print_array("Modular_exp_array " & Str(lc) & " result ", result, lresult)
        End If

    End Sub

    ''' <summary>
    ''' Same square-and-multiply as Modular_exp_array, on Long digit arrays with Integer lengths,
    ''' using the Int_array helpers for multiply, remainder, halving and add.
    ''' </summary>
    Public Sub Modular_exp_Int_array(ByVal baseo() As Long, ByVal lbaseo As Integer, ByVal expo() As Long, ByVal lexpo As Integer, ByVal n33() As Long, ByVal ln3 As Integer, ByVal result() As Long, ByRef lresult As Integer, ByRef lc As Integer, ByRef ierr As Integer)
        ' does CPD 101 modular exponentiation

        ' n33 is list of numbers n ie n33(1)=1 n33(2)=2 n33(3)=3
        ' expo is a long number

        ' x^a =base ^ expo mod n 

        Dim expp1(0 To 100), expp2(0 To 100), baset(0 To 100), temp3(0 To 100) As Long
        Dim expp2t, baset2
        Dim r2t, t3 As Single
        Dim r6 As Single

        r6 = 0
        Dim s1, s2 As String

        s1 = ""
        s2 = ""

        ' ione and itwo get the single-digit values 1 and 2, with their lengths lone and ltwo set
        ' to 1.
        ione(1) = 1
        lone = 1
        itwo(1) = 2
        ltwo = 1

        For i As Integer = 0 To ardim
            expp1(i) = expo(i)
            baset(i) = baseo(i)
        Next i

        expp2t = lexpo
        baset2 = lbaseo
        result(1) = 1
        lresult = 1
        lc = 0
        If r6 = 2 Then Print_Int_array("Modular_exp_Int_array " & Str(lc) & " expo=a ", expo, lexpo)
        If r6 = 1 Then Print_Int_array("Modular_exp_Int_array " & Str(lc) & " base=x ", baset, baset2)
        If r6 = 1 Then Print_Int_array("Modular_exp_Int_array " & Str(lc) & " n ", n33, ln3)
        ierr = 0
        lc = 0
        Do
            If (expp1(1) Mod 2 = 1) Then
                ' result = result * base
                If r6 = 2 Then Print_Int_array("Modular_exp_Int_array " & Str(lc) & " base ", baset, baset2)
                Mul_Int_array(result, lresult, baset, baset2, temp3, r2t)
                If r6 = 2 Then Print_Int_array("Modular_exp_Int_array " & Str(lc) & " result*base ", temp3, r2t)
                If r6 = 2 Then Array_Int_Asci(temp3, r2t, s1)
                If r6 = 2 Then Debug.Print("Modular_exp_Int_array  r2t " & r2t)
                Mod_Int_array(temp3, r2t, n33, ln3, result, lresult)
                If r6 = 1 Then Array_Int_Asci(result, lresult, s2)
                If r6 = 1 Then Debug.Print("Modular_exp_Int_array " & Str(lc) & "result " & s2)
                ' Clears the odd bit so the halving below is exact; the 1& literal keeps the
                ' arithmetic in Long.
                expp1(1) = expp1(1) - 1&
            End If
            '  expp2 = expp1 / 2
            If r6 = 1 Then Print_Int_array("Modular_exp_Int_array " & Str(lc) & " expp1 ", expp1, expp2t)
            Div_2_Int_array(expp1, expp2t, expp1, expp2t, expp2, t3)
            If r6 = 1 Then Print_Int_array("Modular_exp_Int_array " & Str(lc) & " expp2 ", expp1, expp2t)
            ' base = base * base
            Mul_Int_array(baset, baset2, baset, baset2, temp3, r2t)
            Mod_Int_array(temp3, r2t, n33, ln3, baset, baset2)
            If r6 = 1 Then Print_Int_array("Modular_exp_Int_array " & Str(lc) & " result ", result, lresult)
            If r6 = 1 Then Print_Int_array("Modular_exp_Int_array " & Str(lc) & " expp3 ", expp1, expp2t)
            lc = lc + 1
        Loop While (expp1(1) <> 0& Or expp2t > 1)
        If r6 = 1 Then Print_Int_array("Modular_exp_Int_array " & Str(lc) & " result ", result, lresult)
        If r6 = 1 Then Print_Int_array("Modular_exp_Int_array " & Str(lc) & " n ", n33, ln3)


        ' As in the Object version, up to three additions of n33 bring a negative top entry back
        ' up.
        If (result(lresult) < 0) Then
            Add_Int_array(result, lresult, n33, ln3, result, lresult)
            If r6 = 1 Then Print_Int_array("Modular_exp_Int_array " & Str(lc) & " result ", result, lresult)
        End If
        If (result(lresult) < 0) Then
            Add_Int_array(result, lresult, n33, ln3, result, lresult)
            If r6 = 1 Then Print_Int_array("Modular_exp_Int_array " & Str(lc) & " result ", result, lresult)
        End If
        If (result(lresult) < 0) Then
            Add_Int_array(result, lresult, n33, ln3, result, lresult)
            If r6 = 1 Then Print_Int_array("Modular_exp_Int_array " & Str(lc) & " result ", result, lresult)
        End If

    End Sub

End Module
