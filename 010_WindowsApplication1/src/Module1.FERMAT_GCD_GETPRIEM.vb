' Routines for integer arithmetic on two kinds of values: plain numbers and multi-digit numbers
' held in arrays whose digits are in base pow. In these arrays, index 1 is the least significant
' digit, and a companion length argument gives the top digit. They cover halving, Fermat
' factorisation, Euclid's GCD, a search for the exponent e with 2^e mod n equal to a target, and a
' search for the next prime. The array versions build each step from the module's Sqr_, Mul_,
' Add_, Sub_ and Test_ routines. They rely on module-level state: pow, Lcd, one/ione, lone, amax
' and Geta_mod2_Int_array_test. Local work buffers hold 101 digits, so inputs must fit in that
' size.
Partial Module Module1


    Sub Div_2_Int_array(ByVal in1() As Long, ByVal lin1 As Integer, ByVal out1() As Long, ByRef lout1 As Integer, ByVal out2() As Long, ByRef lout2 As Integer)
        Dim b As Long
        Dim a As Long
        Dim a1() As Long
        Dim ln1 As Long
        Dim nn As Integer
        Dim psign As Integer
        ReDim a1(100)

        nn = 0
        ' Lcd is module-level and, after the call, holds the number of digit steps taken by the
        ' long division.
        Lcd = 0
        If nn = 1 Then
            Print_Int_array("Div_2_Int_array Start " & Str(Lcd) & " in1 ", in1, lin1)
        End If

        'test if in1 is negative
        psign = 1
        ' The original top digit is kept because the caller's array is negated in place below and
        ' must be restored afterwards.
        a = in1(lin1)
        If a < 0 Then
            psign = -1
            ' Only the top digit carries the sign, so negating it gives the magnitude used for the
            ' division.
            in1(lin1) = -in1(lin1)
        End If

        If lin1 = 1 Then
            ln1 = in1(1)
            in1(1) = a
            ' The magnitude is non-negative, so Int gives floor(ln1/2). For -7, ln1 = 7, so out1 =
            ' -3 and out2 = -1.
            out1(1) = Int(ln1 / 2) * psign
            out2(1) = (ln1 Mod 2) * psign
            lout1 = 1
            lout2 = 1
            If nn = 1 Then
            End If
            Exit Sub
        End If
        'lin1>1
        b = 0
        ' Long division runs from the top digit down, passing the remainder b into the next digit.
        ' With pow = 10 and digits {1,3} (31): k=2 gives a1(2)=1 and b=1; k=1 gives ln1=11,
        ' a1(1)=5 and b=1, so the result is 15 remainder 1.
        For k = lin1 To 1 Step -1
            Lcd = Lcd + 1
            ln1 = b * pow + in1(k)
            a1(k) = Int(ln1 / 2)
            b = ln1 Mod 2
            If nn = 1 Then
            End If
        Next

        ' Restores the caller's top digit, which was negated for the division.
        in1(lin1) = a
        For k = 1 To lin1
            out1(k) = a1(k)
        Next

        lout1 = lin1
        ' Halving removes at most one digit, for example when the top digit is 1, so a single trim
        ' is enough.
        If out1(lout1) = 0 Then
            lout1 = lout1 - 1
            If lout1 = 0 Then lout1 = 1
        End If
        ' The sign goes back on the top digit only, and the remainder takes the same sign.
        out1(lout1) = psign * out1(lout1)
        out2(1) = psign * b
        lout2 = 1

        If nn = 1 Then
            Print_Int_array("Div_2_Int_array  rest " & Str(b) & " out1 ", out1, lout1)
        End If
    End Sub
    ''' <summary>
    ''' Fermat factorisation: it looks for a with a*a - n a perfect square b*b, which gives n =
    ''' (a-b)(a+b). For n=15, a=4 gives c=1 and b=1, so n1=3, n2=5 and lc=1.
    ''' </summary>
    Sub FERMAT(ByVal n, ByRef lc, ByRef n1, ByRef n2)
        Dim a As Object
        Dim b As Object
        Dim c As Object

        ' The first a tried is floor(sqrt n)+1, so for n=9 the result is 1 and 9, reached at a=5
        ' with b=4.
        a = Int(Math.Sqrt(n))
        lc = 0
        Do
            a = a + 1
            c = a * a - n
            b = Int(Math.Sqrt(c))
            lc = lc + 1
        Loop While Not (b * b = c Or a + b > n)
        If b * b = c Then
            n1 = a - b
            n2 = a + b
        Else
            ' n1 = 0 signals that no split was found, and n is returned unchanged in n2.
            n1 = 0
            n2 = n
        End If

    End Sub
    ''' <summary>
    ''' The same Fermat search as FERMAT, done on digit arrays. If no square is found, out1, out2,
    ''' lout1 and lout2 are left as they were passed in.
    ''' </summary>
    Sub FERMAT_array(ByVal in1() As Object, ByVal lin1 As Object, ByVal out1() As Object, ByRef lout1 As Object, ByVal out2() As Object, ByRef lout2 As Object, ByRef lc As Object)
        Dim s() As Object
        Dim s1() As Object
        Dim n() As Object
        Dim t() As Object
        Dim rm() As Object

        Dim a As Integer
        Dim b As Integer
        Dim c As Integer
        Dim ls As Integer
        Dim ls1 As Integer
        Dim t1 As String
        Dim t2 As String
        Dim lt As Integer
        Dim nn As Integer

        ReDim s(100)
        ReDim n(100)
        ReDim s1(100)
        ReDim t(100)
        ReDim rm(100)
        t1 = ""
        t2 = ""
        nn = 0
        'creates a^2 > n

        Call Sqr_array(in1, lin1, s, a, rm, c)
        lc = 0

        If nn = 1 Then
            Print_array("lc" & Str(lc) & " nn", s, a)
        End If
        ' one/lone form the module-level array constant 1 used to step s.
        one(1) = 1
        lone = 1


        Do
            ' Each pass computes s += 1, s1 = s*s - in1 and t = isqrt(s1), then checks t*t against
            ' s1.
            Add_array(s, a, one, lone, s, a)
            Call Mul_array(s, a, s, a, s1, ls1)
            Call Sub_array(s1, ls1, in1, lin1, s1, ls1)
            Call Sqr_array(s1, ls1, t, lt, rm, c)
            lc = lc + 1
            If nn = 1 Then
                Print_array("lc" & Str(lc) & " nn", s, a)
                Print_array("s", s1, ls1)
                Print_array("s1", t, lt)
            End If
            Call Mul_array(t, lt, t, lt, n, b)
            ' A result of 0 means t*t equals s1, so s*s - in1 is a perfect square.
            ls = Test_Simple_array(n, b, s1, ls1)
            ' Past s + t > in1 no split is left to find, as for twice an odd number.
            Call Add_array(s, a, t, lt, rm, c)
        Loop Until ls = 0 Or Test_Simple_array(rm, c, in1, lin1) > 0
        If ls = 0 Then
            ' The two factors of in1 are s - t and s + t.
            Call Sub_array(s, a, t, lt, out1, lout1)
            Call Add_array(s, a, t, lt, out2, lout2)

            If nn = 1 Then
                Array_Asci(out1, lout1, t1)
                Array_Asci(out2, lout2, t2)
            End If
        End If

    End Sub
    ''' <summary>
    ''' The same search as FERMAT_array on Long digit arrays, using the Int_ routines and the
    ''' module-level ione.
    ''' </summary>
    Sub FERMAT_Int_array(ByVal in1() As Long, ByVal lin1 As Integer, ByRef out1() As Long, ByRef lout1 As Integer, ByRef out2() As Long, ByRef lout2 As Integer, ByRef lc As Integer)
        Dim s() As Long
        Dim s1() As Long
        Dim n() As Long
        Dim t() As Long
        Dim rm() As Long

        Dim a As Integer
        Dim b As Integer
        Dim c As Integer
        Dim ls As Integer
        Dim ls1 As Integer
        Dim t1 As String
        Dim t2 As String
        Dim lt As Integer
        Dim nn As Integer

        ReDim s(100)
        ReDim n(100)
        ReDim s1(100)
        ReDim t(100)
        ReDim rm(100)
        t1 = ""
        t2 = ""
        nn = 0

        'creates a^2 > n

        Call Sqr_Int_array(in1, lin1, s, a, rm, c)
        lc = 0

        If nn = 1 Then
            Print_Int_array("lc" & Str(lc) & " nn", s, a)
        End If
        ione(1) = 1
        lone = 1


        Do
            Add_Int_array(s, a, ione, lone, s, a)
            Call Mul_Int_array(s, a, s, a, s1, ls1)
            Call Sub_Int_array(s1, ls1, in1, lin1, s1, ls1)
            Call Sqr_Int_array(s1, ls1, t, lt, rm, c)
            lc = lc + 1
            If nn = 1 Then
                Print_Int_array("lc" & Str(lc) & " nn", s, a)
                Print_Int_array("s", s1, ls1)
                Print_Int_array("s1", t, lt)
            End If
            Call Mul_Int_array(t, lt, t, lt, n, b)
            ' A result of 0 means s*s - in1 is the square t*t, which ends the loop with factors s
            ' - t and s + t.
            ls = Test_Int_Simple_array(n, b, s1, ls1)
            ' Past s + t > in1 no split is left to find, as for twice an odd number.
            Add_Int_array(s, a, t, lt, rm, c)
        Loop Until ls = 0 Or Test_Int_Simple_array(rm, c, in1, lin1) > 0

        If ls = 0 Then
            Sub_Int_array(s, a, t, lt, out1, lout1)
            Add_Int_array(s, a, t, lt, out2, lout2)

            If nn = 1 Then
                Array_Int_Asci(out1, lout1, t1)
                Array_Int_Asci(out2, lout2, t2)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Returns the greatest common divisor of a1 and b1. lc and ierr are ByVal, so their updates
    ''' stay inside the function.
    ''' </summary>
    Function GCD(ByVal a1, ByVal b1, ByVal lc, ByVal ierr)
        Dim a
        Dim b
        Dim t
        Dim h
        Dim istep
        Dim it
        Dim q

        istep = 1
        ierr = 0

        ' istep is set to 1 just above, so the Euclid branch runs.
        If istep = 1 Then

            'greater to smaller

            a = a1
            b = b1
            If b > a Then
                t = a
                a = b
                b = t
            End If

            ' Euclid's algorithm: for 12 and 18, (18,12) becomes (12,6), then (6,0), so the result
            ' is 6.
            Do
                If (b = 0) Then
                    GCD = a
                    Exit Function
                End If
                lc = lc + 1
                q = Int(a / b)
                t = a - q * b
                a = b
                b = t
                t = 0
            Loop While lc <= 1000
            ierr = 1
            GCD = 0
            Exit Function
        Else
            a = a1
            b = b1

            it = 1
            q = 0
            ' Trial division: each it that divides a is tried, together with its cofactor t; q
            ' takes a value that also divides b, and the loop stops at the first such it.
            Do
                it = it + 1
                t = a / it
                If Int(t) * it = a Then
                    h = b / it
                    If Int(h) * it = b Then q = it
                    h = b / t
                    If Int(h) * t = b Then q = t

                End If
                If it > 1000 Then
                    ierr = 2
                    GCD = 0
                    Exit Function
                End If
            Loop While q <= 0 And (it * it <= a Or it * it <= b)
            GCD = q

        End If
    End Function

    ''' <summary>
    ''' Finds the smallest exponent ip of at least 2 with 2^ip mod n equal to xval. For n=11 and
    ''' xval=4 it returns 2; for xval=2 it returns 11, because 2^1 is never compared.
    ''' </summary>
    Sub Geta_mod2_Array(ByVal xval() As Object, ByVal lxval As Object, ByVal aa() As Object, ByRef laa As Object, ByVal n() As Object, ByVal ln As Object)
        Dim itest As Object
        Dim ip As Object
        Dim ip2 As Object
        Dim i_n2() As Object
        Dim iv2 As Object
        Dim lv2 As Object

        ReDim i_n2(100)
        iv2 = 0
        itest = 1
        ' itest is fixed at 1, so the inputs are always printed, and so is each power once ip
        ' passes amax-10.
        If itest = 1 Then
            Call Print_array("Geta_mod2_array Start " & Str(iv2) & " xval ", xval, lxval)
        End If
        If itest = 1 Then
            Call Print_array("Geta_mod2_array Start " & Str(iv2) & " n ", n, ln)
        End If

        ' i_n2 holds 2^ip mod n, starting at 2^1.
        i_n2(1) = 2
        lv2 = 1
        ip = 1
        Do
            ip = ip + 1
            Call Mul_2_array(i_n2, lv2, i_n2, lv2)
            If itest = 1 And ip > amax - 10 Then
                Call Print_array("Geta_mod2_array " & Str(ip) & " xn ", i_n2, lv2)
            End If
            ' The value before doubling was below n, so the doubled value is below 2n and one
            ' subtraction reduces it.
            If lv2 = ln Then
                ip2 = Test_array(i_n2, lv2, n, ln)
                If (ip2 > 0) Then
                    Call Sub_array(i_n2, lv2, n, ln, i_n2, lv2)
                End If
            ElseIf lv2 > ln Then
                Call Sub_array(i_n2, lv2, n, ln, i_n2, lv2)
            End If
            ip2 = Test_array(i_n2, lv2, xval, lxval)
        Loop Until ip2 = 0 Or ip > amax + 1

        If ip > amax + 5 Then
            End
        End If

        ' If there is no match, the loop ends with ip = amax+2, and that is what is returned.
        aa(1) = ip
        laa = 1
    End Sub

    ''' <summary>
    ''' The same exponent search as Geta_mod2_Array, with inline base-pow doubling and borrowing on
    ''' Long copies. The whole search repeats Geta_mod2_Int_array_test times so it can be timed.
    ''' </summary>
    Sub Geta_mod2_Int_Array(ByVal xval() As Object, ByVal lxval As Object, ByVal aa() As Object, ByRef laa As Object, ByVal n() As Object, ByVal ln As Object)
        Dim i_n2() As Long
        Dim i_n2z() As Long
        Dim ilc0 As Object
        Dim ilc1 As Integer
        Dim i_xval() As Long
        Dim i_n() As Long
        Dim ip As Integer
        Dim ip1 As Object
        Dim ip2 As Object
        Dim ipar As Object
        Dim ilast As Object
        Dim iv2 As Object
        Dim a1
        Dim t1 As String
        Dim ilc3
        Dim ilc4, ilc5
        Dim a As Object
        Dim itest As Integer


        ReDim i_xval(100)
        ReDim i_n2(100)
        ReDim i_n2z(100)
        ReDim i_n(100)
        a = 0
        t1 = ""
        ilc3 = Timer

        itest = Geta_mod2_Int_array_test
        If itest = 0 Then itest = 1

        For ja = 1 To itest
            ' The copies include index 0 as well as the digits.
            For ilc0 = 0 To lxval
                i_xval(ilc0) = xval(ilc0)
            Next
            For ilc0 = 0 To ln
                i_n(ilc0) = n(ilc0)
            Next


            ilc5 = 0
            iv2 = 0

            If ilc5 = 1 Then
                Call Print_array("Geta_mod2_Int_array Start " & Str(iv2) & " xval ", xval, lxval)
                Call Print_array("Geta_mod2_Int_array Start " & Str(iv2) & " n ", n, ln)
            End If
            '
            i_n2(1) = 2
            ip = 1

            ' The parity of xval's lowest digit is used below to skip powers that cannot match.
            ipar = xval(1) Mod 2
            ' a is the exponent of the power currently held in i_n2, which starts at 2^1.
            a = 1

            Do
                a = a + 1

                ip1 = 0
                For ilc1 = 1 To ip
                    'i_n2(1:ip) = i_n2(1:ip) * 2
                    i_n2(ilc1) = ip1 + i_n2(ilc1) * 2
                    ip1 = 0
                    ' Carry into the next digit once a digit reaches pow.
                    If i_n2(ilc1) >= pow Then
                        i_n2(ilc1) = i_n2(ilc1) - pow
                        ip1 = 1
                    End If
                Next

                If ip1 = 1 Then
                    ip = ip + 1
                    i_n2(ip) = 1
                End If
                ip2 = Test_Int_Simple_array(i_n2, ip, i_n, ln)

                ' The power exceeds n, so n is subtracted digit by digit, borrowing from the next
                ' digit of i_n2.
                If (ip2 > 0) Then
                    For ilc1 = 1 To ip
                        If (i_n2(ilc1) >= i_n(ilc1)) Then
                            i_n2z(ilc1) = i_n2(ilc1) - i_n(ilc1)
                        Else
                            i_n2(ilc1 + 1) = i_n2(ilc1 + 1) - 1
                            i_n2z(ilc1) = pow + i_n2(ilc1) - i_n(ilc1)
                        End If
                    Next


                    ilast = 0

                    ' The new length is the highest nonzero digit of the difference.
                    For ilc1 = ip To 1 Step -1
                        If i_n2z(ilc1) > 0 And ilast = 0 Then
                            ilast = ilc1
                        End If
                        i_n2(ilc1) = i_n2z(ilc1)
                    Next
                    ip = ilast

                    ' A power whose lowest digit differs in parity from xval's cannot equal xval,
                    ' so doubling continues, with reduction and a counted, without comparing.
                    Do While i_n2(1) Mod 2 <> ipar
                        a = a + 1
                        ip1 = 0
                        For ilc1 = 1 To ip
                            i_n2(ilc1) = ip1 + i_n2(ilc1) * 2
                            'i_n2(1:ip) = i_n2(1:ip) * 2
                            ip1 = 0
                            If i_n2(ilc1) >= pow Then
                                i_n2(ilc1) = i_n2(ilc1) - pow
                                ip1 = 1
                            End If
                        Next

                        If ip1 = 1 Then
                            ip = ip + 1
                            i_n2(ip) = 1
                        End If


                        ip2 = Test_Int_Simple_array(i_n2, ip, i_n, ln)

                        If (ip2 > 0) Then
                            For ilc1 = 1 To ip
                                If (i_n2(ilc1) >= i_n(ilc1)) Then
                                    i_n2z(ilc1) = i_n2(ilc1) - i_n(ilc1)
                                Else
                                    i_n2(ilc1 + 1) = i_n2(ilc1 + 1) - 1
                                    i_n2z(ilc1) = pow + i_n2(ilc1) - i_n(ilc1)
                                End If
                            Next


                            ilast = 0

                            For ilc1 = ip To 1 Step -1
                                If i_n2z(ilc1) > 0 And ilast = 0 Then
                                    ilast = ilc1
                                End If
                                i_n2(ilc1) = i_n2z(ilc1)
                            Next
                            ip = ilast
                        End If
                    Loop

                End If

                ip2 = Test_Int_Simple_array(i_n2, ip, i_xval, lxval)

                If ilc5 = 1 Then Call Array_Int_Asci(i_n2, ip, t1)

            Loop Until ip2 = 0 Or a > amax + 1
            ' When no match is found, aa is left untouched and the timing step is skipped.
            If a > amax + 1 Then
                Exit Sub
            End If
            aa(1) = a
            laa = 1

        Next
        If Geta_mod2_Int_array_test > 0 Then

            ' Timer gives seconds, so a1 is the average number of milliseconds per repetition; End
            ' then stops the application.
            ilc4 = Timer
            a1 = (ilc4 - ilc3) * 1000 / itest
            End
        End If
    End Sub

    ''' <summary>
    ''' Searches upward from a1 in steps of 2 for a number with no odd divisor up to its square
    ''' root; a2 gets that number. Only odd divisors are tried, so odd a1 of at least 3 gives the
    ''' next prime. For 25 it tests 25 and 27, then returns 29, with n = 7.
    ''' </summary>
    Sub GETPRIEM(ByVal a1, ByRef a2, ByRef n)
        Dim a
        Dim b

        a = a1
        n = 1
        a2 = 0
        Do
            n = 1
            Do
                ' Trial divisors are 3, 5, 7 and so on; b is the floored quotient, so n*b = a
                ' means n divides a.
                n = n + 2
                b = Int(a / n)
            Loop Until n * b = a Or n * n > a
            ' The square test is checked first, so a=3 counts as prime even though 3 divides it;
            ' for a=9, 9 > 9 fails and the search moves on.
            If (n * n > a) Then
                a2 = a
                Exit Do
            End If
            ' Stepping by 2 keeps the parity of a1.
            a = a + 2
        Loop

    End Sub

End Module
