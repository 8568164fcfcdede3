' Performs arithmetic on multi-digit integers held as arrays of base-pow digits, where element i
' carries weight pow^(i-1) and a separate length gives the top index, and also provides scalar
' Fermat factorization and a Euclid GCD. Long division estimates quotient digits in floating point
' from the leading digits, then refines them with the module's Mul_Int_array and Sub_Int_array
' until the remainder is not negative. Halving walks the digits from the top, carrying each
' remainder down into the next digit. The routines share module-level state: pow, the Lcd step
' counter that each division routine resets, the one-digit constant ione/lone, and the
' frontback_test flag that turns on result checking.
Imports System.Math


Partial Module Module1


    ''' <summary>
    ''' Divides in1 by div1 and writes the quotient digits to quot and the remainder digits to rest,
    ''' with their lengths. The dividend is copied to in2 before any work. Quotient digits are built
    ''' in out1, starting at the highest position n = lin1 - ldiv1 + 1 and moving down.
    ''' </summary>
    Sub Div_int_array_old(in1() As Int64, lin1 As Integer, div1() As Int64, ldiv1 As Integer, quot() As Int64, ByRef lquot As Integer, rest() As Int64, ByRef lrest As Integer)

        Dim kneg As Integer
        Dim llast As Integer
        Dim n As Integer

        Dim m1 As Object ' Can be -ve integer
        Dim q1 As Object ' Single Base pow Variable
        Dim q2 As Object ' Single Base pow Variable
        Dim q3 As Object ' Single Base pow Variable
        Dim m2 As Object
        Dim m As Integer ' Can be -ve integer



        Dim in2() As Int64
        Dim div2() As Int64
        Dim out1() As Int64
        Dim Dtest As Integer
        Dim itest As Integer
        Dim i As Integer
        Dim ktest As Integer


        Dim stest As Object

        '=================================================================
        ktest = 0                       ' test level
        Dtest = 0
        Lcd = 0
        itest = 0
        ' A negative top digit only switches on the debug prints; the division itself runs
        ' unchanged.
        If (in1(lin1) < 0) Then ' all numbers are +ve
            ktest = 1
            Dtest = 1
        End If
        ' initialize ione
        ione(1) = 1
        ' ione/lone form the one-digit value 1 that the negative-remainder correction below
        ' subtracts from the quotient.
        lone = 1
        ' The working copies hold elements 0 through 100, so the dividend, the quotient and the
        ' product must fit in that range.
        ReDim div2(100)
        ReDim out1(100)
        ReDim in2(100)
        For i = 0 To lin1
            in2(i) = in1(i)
        Next i
        llast = lin1
        ' n is the largest possible quotient length; for example, a 5-digit dividend over a
        ' 2-digit divisor gives n = 4. It stays the length passed to the multiply and returned in
        ' lquot, while m walks down through the positions.
        n = llast - ldiv1 + 1
        m = n
        If (ktest = 2) Then
            Print_Int_array("Div_Int_array Start " + Str(Lcd) + " p1 ", in2, llast)
        End If
        If (ktest = 2) Then
            Print_Int_array("Div_Int_array Start " + Str(Lcd) + " div1 ", div1, ldiv1)
        End If
        ' With checking enabled, a divisor whose top digit exceeds pow is printed and rejected by
        ' returning, which leaves quot and rest as they were.
        If (frontback_test = 1) Then ' the largest radix size for the front back test is off by one-test numbers being up to pow^2
            If (div1(1) > pow) Then
                Print_Int_array("Div_Int_array Err" + Str(Lcd) + " div1 ", div1, ldiv1)
                Return
            End If
        End If
        ' A dividend shorter than the divisor is copied to the remainder, and the quotient is 0.
        If (llast < ldiv1) Then
            For i = 1 To llast
                rest(i) = in2(i)
            Next i
            lrest = llast
            out1(1) = 0
            n = 1
            quot(1) = 0 : lquot = 1
            Return
        End If
        ' q1 approximates the dividend as a floating value from its leading digits, each scaled by
        ' its power of pow; q2 does the same for the divisor, so m1 = q1 / q2 estimates the whole
        ' quotient.
        If (llast = 1) Then
            q1 = in2(llast) * pow ^ (llast - 1) + in2(llast - 1) * pow ^ (llast - 2)
        Else
            q1 = in2(llast) * pow ^ (llast - 1) + in2(llast - 1) * pow ^ (llast - 2) + in2(llast - 2) * pow ^ (llast - 3)
        End If
        If (ldiv1 = 1) Then
            q2 = div1(ldiv1) * pow ^ (ldiv1 - 1) + div1(ldiv1 - 1) * pow ^ (ldiv1 - 2)
        Else
            q2 = div1(ldiv1) * pow ^ (ldiv1 - 1) + div1(ldiv1 - 1) * pow ^ (ldiv1 - 2) + div1(ldiv1 - 2) * pow ^ (ldiv1 - 3)
        End If
        m1 = q1 / q2
        If (m1 = 0) Then ' m attains a zero value when the second and third numbers in the series go negative. Zero is incorrect.
            out1(1) = 0
            n = 1
            rest(1) = 0
            lrest = 0
        End If
        If (m1 < 0) Then
            kneg = -1
        Else
            kneg = +1
        End If
        m1 = Abs(m1)
        ' Scaling by pow^(m-1) gives the leading quotient digit plus a fraction; with pow = 10, m
        ' = 3 and m1 = 102.8, q3 = 1.028, so out1(3) = 1, and m2 = 0.28 gives out1(2) = 0.
        q3 = m1 / pow ^ (m - 1)
        ' When q3 is below 1, the estimate has fewer digits than position m allows, so the leading
        ' digit moves down one position; this shift happens only while m > 2.
        If (q3 < 1 And m > 2) Then
            m = m - 1
            q3 = m1 / pow ^ (m - 1)
        End If
        m2 = (q3 - Int(q3)) * pow
        out1(m) = Int(q3)
        If (m <> 1) Then
            out1(m - 1) = Int(m2)
            If (ktest = 1) Then
            End If
            If (ktest = 1) Then
            End If
            ' Each pass multiplies the divisor by the quotient so far, subtracts the product from
            ' the dividend, estimates the remaining quotient and applies it at the next lower
            ' position. It stops once that correction is below one or the units position is
            ' reached.
            Lcd = 0
            Do
                Lcd = Lcd + 1
                If (ktest = 1) Then
                    Print_Int_array("Div_Int_array " + Str(Lcd) + " out1", out1, n)
                End If
                Mul_Int_array(div1, ldiv1, out1, n, div2, itest)
                If (ktest = 1) Then
                    Print_Int_array("Div_Int_array " + Str(Lcd) + " in1 ", in2, llast)
                End If
                If (ktest = 1) Then
                    Print_Int_array("Div_Int_array " + Str(Lcd) + " p5 ", div2, itest)
                End If
                Sub_Int_array(in2, llast, div2, itest, rest, lrest)
                If (ktest = 1) Then
                    Print_Int_array("Div_Int_array " + Str(Lcd) + " rest ", rest, lrest + 1)
                End If
                '========
                '
                q1 = rest(lrest) * pow ^ (lrest - 1) + rest(lrest - 1) * pow ^ (lrest - 2)
                m1 = q1 / q2

                'm is the position in the quotient.
                m = m - 1
                If (m1 < 0) Then
                    kneg = -1
                Else
                    kneg = +1
                End If
                m1 = Abs(m1) + 0.0000001  ' add small amount to avoid truncation error when /pow

                q3 = m1 / pow ^ (m - 1)
                m2 = (q3 - Int(q3)) * pow
                If (kneg = 1) Then
                    out1(m) = out1(m) + Int(q3)
                    If (m > 1) Then
                        ' The extra 0.001 keeps a digit such as 4.9999 from truncating to 4.
                        out1(m - 1) = Int(m2 + 0.001)
                    End If
                Else
                    ' A negative remainder means the quotient overshot, so the estimate is
                    ' subtracted with a borrow: with pow = 10 and q3 = 0.3, m2 = 3, out1(m-1)
                    ' becomes 7 and out1(m) drops by 1, a net change of -3 at position m-1.
                    If (m > 1) Then
                        out1(m - 1) = pow - Int(m2)
                    End If
                    out1(m) = out1(m) - Int(q3) - 1
                End If
                If (ktest = 1) Then
                End If
                If (ktest = 1) Then
                End If
            Loop Until (Abs(m1) < 1 Or m = 1)
        End If
        ' The product and remainder are recomputed from the final quotient, because the loop can
        ' exit right after changing out1.
        Mul_Int_array(div1, ldiv1, out1, n, div2, itest)
        Sub_Int_array(in2, llast, div2, itest, rest, lrest)

        ' A remainder that is still negative is fixed by decrementing the quotient by one and
        ' recomputing, up to 30 times; after the fourth decrement, debug printing is switched on
        ' for the rest of the call.
        If (rest(lrest) < 0) Then
            stest = 0 ' debug print number
101:
            If (ktest = 1) Then
                Print_Int_array("Div_Int_array " + Str(n) + " out1 ", out1, n)
            End If
            If (ktest = 1) Then
                Print_Int_array("Div_Int_array " + Str(lrest) + " rest ", rest, lrest)
            End If
            Sub_Int_array(out1, n, ione, lone, out1, n)
            Mul_Int_array(div1, ldiv1, out1, n, div2, itest)
            Sub_Int_array(in2, llast, div2, itest, rest, lrest)
            stest = stest + 1
            If (stest = 4) Then
                ktest = 1
            End If
            If (rest(lrest) >= 0 Or stest = 30) Then
            Else
                GoTo 101
            End If
        End If

        If (ktest = 1) Then
            Print_Int_array("Div_Int_array " + Str(n) + " out1 ", out1, n)
        End If
        If (ktest = 1) Then
            Print_Int_array("Div_Int_array " + Str(lrest) + " rest ", rest, lrest)
        End If

        ' next reduce rest //if front back test-check answer and replace with original or end app
        For i = 0 To n
            quot(i) = out1(i)
        Next i
        lquot = n
        ' The check rebuilds quotient times divisor plus remainder and compares it digit by digit
        ' with the dividend from index 0 to itest; any mismatch prints the operands and ends the
        ' whole application.
        If (frontback_test = 1) Then
            Mul_Int_array(out1, n, div1, ldiv1, div2, itest)
            If (ktest = 1) Then
                Print_Int_array("Div_Int_array FBT mul" + Str(itest) + " p5 ", div2, itest)
            End If
            '===== Changed 30/6/13
            '========================ADD TO REST FOR TEST ONLLY
            Add_Int_array(div2, itest, rest, lrest, div2, itest)
            If (ktest = 1) Then
                Print_Int_array("Div_Int_array FBT add" + Str(itest) + " p5 ", div2, itest)
            End If
            For i = 0 To itest
                If (in2(i) <> div2(i)) Then
                    Print_Int_array("Div_Int_array Err" + Str(Lcd) + " p1 ", in2, llast)
                    Print_Int_array("Div_Int_array Err" + Str(Lcd) + " div1 ", div1, ldiv1)
                    Print_Int_array("Div_Int_array Err" + Str(Lcd) + " p5 ", div2, itest)
                    Print_Int_array("Div_Int_array Err" + Str(Lcd) + " rest ", rest, lrest)
                    Print_Int_array("Div_Int_array Err" + Str(Lcd) + " rem ", out1, n)
                    End
                    Return
                End If
            Next i
            '=========================================================================
        End If
        '=== New Fix 14/7/13
        If (Dtest = 1) Then
        End If
    End Sub
    ''' <summary>
    ''' Halves the base-pow number in1, writing the quotient digits to out1 and the remainder, 0 or
    ''' 1, to out2(1). A negative number has a negative top digit, which is made positive for the
    ''' division and restored in in1 afterwards; the sign is then put back on the top quotient digit
    ''' and on the remainder.
    ''' </summary>
    Sub Div_2_array(in1() As Object, lin1 As Object, out1() As Object, ByRef lout1 As Object, out2() As Object, ByRef lout2 As Object)

        Dim kneg As Integer
        Dim tmp(100) As Object
        Dim c As Object
        Dim Ci As Object
        Dim Ns As Integer
        Dim Rs As Object

        Dim i As Object
        Dim i1 As Object
        Ns = 0

        Rs = 0
        Lcd = 0

        If (Ns = 1) Then
            Print_array("Div_2_array Start " + Str(Lcd) + " in1 ", in1, lin1)
        End If
        '=== Change 30/6/13
        kneg = 1
        Ci = in1(lin1)
        If (Ci < 0) Then ' all numbers are +ve initially
            kneg = -1
            in1(lin1) = -in1(lin1)
        End If

        ' For a single digit, c keeps the positive value while in1(1) gets its sign back.
        If (lin1 = 1) Then
            c = in1(1)
            in1(1) = Ci
            out1(1) = Int(c / 2) * kneg
            out2(1) = (c Mod 2) * kneg
            lout1 = 1
            lout2 = 1
            If (Ns = 1) Then
            End If
        Else
            Rs = 0
            ' Digits are taken from the top, and the running remainder is carried into the next
            ' digit as Rs * pow: with pow = 10, 37 gives c = 3, so tmp(2) = 1 and Rs = 1, then c =
            ' 17, so tmp(1) = 8 and Rs = 1, which is 18 remainder 1.
            For i = lin1 To 1 Step -1
                Lcd = Lcd + 1
                c = Rs * pow + in1(i)
                tmp(i) = Int(c / 2)
                Rs = c Mod 2
                If (Ns = 1) Then
                End If
            Next i
            in1(lin1) = Ci
            For i1 = 1 To lin1
                out1(i1) = tmp(i1)
            Next i1
            lout1 = lin1
            ' With a nonzero top digit, halving removes at most one digit, so one trim of a zero
            ' top digit is enough; a result of zero keeps length 1.
            If (out1(lout1) = 0) Then
                lout1 = lout1 - 1
                If (lout1 = 0) Then
                    lout1 = 1
                End If
            End If
            out1(lout1) = kneg * out1(lout1)
            out2(1) = kneg * Rs
            lout2 = 1
        End If
        If (Ns = 1) Then
            Print_array("Div_2_array  rest " + Str(Rs) + " out1 ", out1, lout1)
        End If
    End Sub
    ''' <summary>
    ''' Same halving as Div_2_array, using Int64 digits and Integer lengths.
    ''' </summary>
    Sub Div_2_Int_array(in1() As Int64, lin1 As Integer, out1() As Int64, ByRef lout1 As Integer, out2() As Int64, ByRef lout2 As Integer)

        Dim kneg As Integer
        Dim tmp(100) As Int64
        Dim c As Int64
        Dim Ci As Int64
        Dim Ns As Integer
        Dim Rs As Int64

        Dim i As Integer
        Dim i1 As Integer
        Ns = 0

        Lcd = 0

        If (Ns = 1) Then
            Print_Int_array("Div_2_Int_array Start " + Str(Lcd) + " in1 ", in1, lin1)
        End If

        kneg = 1
        Ci = in1(lin1)
        If (Ci < 0) Then ' all numbers are +ve initially
            kneg = -1
            in1(lin1) = -in1(lin1)
        End If

        If (lin1 = 1) Then
            c = in1(1)
            in1(1) = Ci
            out1(1) = Int(c / 2) * kneg
            out2(1) = (c Mod 2) * kneg
            lout1 = 1
            lout2 = 1
            If (Ns = 1) Then
            End If
        Else
            Rs = 0
            For i = lin1 To 1 Step -1
                Lcd = Lcd + 1
                ' Rs is 0 or 1 here, so c stays below 2 * pow when every digit is below pow.
                c = Rs * pow + in1(i)
                tmp(i) = Int(c / 2)
                Rs = c Mod 2
                If (Ns = 1) Then
                End If
            Next i
            in1(lin1) = Ci
            For i1 = 1 To lin1
                out1(i1) = tmp(i1)
            Next i1
            lout1 = lin1
            If (out1(lout1) = 0) Then
                lout1 = lout1 - 1
                If (lout1 = 0) Then
                    lout1 = 1
                End If
            End If
            out1(lout1) = kneg * out1(lout1)
            out2(1) = kneg * Rs
            lout2 = 1
        End If
        If (Ns = 1) Then
            Print_Int_array("Div_2_Int_array  rest " + Str(Rs) + " out1 ", out1, lout1)
        End If
    End Sub
    ''' <summary>
    ''' Factors n by Fermat's method: m rises from the square root until m*m - n is a perfect square
    ''' c*c, giving n = (m - c)(m + c), and lc returns how many m values were tried. For n = 21, the
    ''' first m is 5, ns = 4 and c = 2, so n1 = 3 and n2 = 7.
    ''' </summary>
    Sub FERMAT(n As Object, ByRef lc As Object, ByRef n1 As Object, ByRef n2 As Object)
        Dim m As Object
        Dim ns As Object
        Dim c As Object

        m = Sqrt(n)
        m = Int(m)
        ' A perfect square is tried at its own root first.
        If m * m = n Then m = m - 1
        lc = 0
        Do
            m = m + 1
            ns = m * m - n
            c = Int(Sqrt(ns))
            lc = lc + 1
        Loop Until ((c * c = ns) Or (m + c > n))
        If (c * c = ns) Then
            n1 = m - c
            n2 = m + c
        Else
            n1 = 0 ' (Not factorized)
            n2 = n
        End If
    End Sub

    ''' <summary>
    ''' Finds the greatest common divisor by Euclid's remainder steps, with the larger value first:
    ''' 18 and 12 give remainders 6 and then 0, so the result is 6. If one operand is zero, the
    ''' other is returned. lc counts steps from its passed value, and once it exceeds 1000 the
    ''' function assigns ierr = 1 and returns 0.
    ''' </summary>
    Function GCD(a1 As Object, b1 As Object, lc As Object, ierr As Object) As Object
        Dim gcd1 As Object
        Dim a As Object
        Dim b As Object
        Dim c As Object
        Dim q As Object
        Dim lcount As Object
        Dim Big_num As Object
        Dim d As Object

        Dim odd As Object
        Big_num = 1
        ierr = 0

        If (Big_num = 1) Then
            a = a1
            b = b1
            If (b > a) Then
                c = a
                a = b
                b = c
            End If
            While (b <> 0)
                lc = lc + 1
                ' Int floors the floating quotient, so for non-negative operands c is the
                ' remainder of a divided by b.
                q = Int(a / b)
                c = a - q * b
                a = b
                b = c
                c = 0
                If (lc > 1000) Then
                    ierr = 1
                    gcd1 = 0
                    Return gcd1
                End If
            End While
            gcd1 = a
        Else

            a = a1
            b = b1

            lcount = 1

            odd = 0
            Do
                lcount = lcount + 1
                c = a / lcount

                If (Int(c) * lcount = a) Then
                    d = b / lcount
                    If (Int(d) * lcount = b) Then
                        odd = lcount
                    End If
                    d = b / c
                    If (Int(d) * c = b) Then
                        odd = c
                    End If
                End If

                If (lcount > 1000) Then
                    ierr = 2
                    gcd1 = 0
                    Return gcd1
                End If
            Loop Until (odd > 0 Or (lcount * lcount > a And lcount * lcount > b))
            gcd1 = odd
        End If
        Return gcd1
    End Function
End Module
