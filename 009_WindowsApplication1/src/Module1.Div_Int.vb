' Divides multi-digit numbers stored as digit arrays in base pow, where digit i is weighted by
' pow^(i-1) and the most significant digit sits at the given length index. Both routines estimate
' quotient digits in floating point from the top digits of the remainder and the divisor. They
' rebuild the remainder as the dividend minus the divisor times the quotient so far, using the
' Mul/Sub/Add helpers, and then correct the result by whole units. Div_array_old works on Object
' arrays and can end the program in several places; Div_int_array works on Long arrays and handles
' signs. Both update the module-level counter Lcd, and when frontback_test is 1 they check that
' quotient times divisor plus remainder rebuilds the dividend, ending the program if it does not.
Partial Module Module1


    ''' <summary>
    ''' Leaves the quotient in rem2 with length dlrem2 and the remainder in p6 with length lp6.
    ''' </summary>
    Public Sub Div_array_old(ByVal in1() As Object, ByVal lin1 As Object, ByVal div1() As Object, ByVal ldiv1 As Object, ByVal rem2() As Object, ByRef dlrem2 As Object, ByVal p6() As Object, ByRef lp6 As Object)
        Dim neg, s, lpp, ln, la, s1 As Integer
        Dim p1(), [rem](), p5() As Object
        Dim j, k, a, g, h, d As Object
        Dim neg1, error1 As Integer
        neg = 0
        error1 = 0
        Lcd = 0
        ' A negative top digit in the dividend turns on every trace print below and, through
        ' error1, ends the program once the results are stored.
        If in1(lin1) < 0 Then
            neg = 1
            error1 = 1
        End If
        one(1) = 1
        lone = 1
        ReDim p5(100), [rem](100), p1(100)
        For j = 0 To lin1
            p1(j) = in1(j)
        Next
        ln = lin1
        ' The quotient gets one more digit than the length difference; for example, a 3-digit
        ' dividend over a 2-digit divisor gives la = 2.
        la = ln - ldiv1 + 1
        lpp = la
        For s = 0 To lpp
            [rem](s) = 0
        Next
        If (neg = 1) Then
            Print_array("Div_array Start " + Str(Lcd) + " p1 ", p1, ln)
        End If
        If (neg = 1) Then
            Print_array("Div_array Start " + Str(Lcd) + " div1 ", div1, ldiv1)
        End If
        If frontback_test = 1 Then
            If div1(1) > pow Then
                Print_array("Div_array Err" + Str(Lcd) + " div1 ", div1, ldiv1)
                End
            End If
        End If
        ' When the dividend is shorter than the divisor, the whole dividend becomes the remainder
        ' and the sub returns before rem2 or dlrem2 is written.
        If ln < ldiv1 Then
            For s = 1 To ln
                p6(s) = p1(s)
            Next
            lp6 = ln
            [rem](1) = 0
            la = 1
            Exit Sub
        End If
        If (ln = 1) Then
            ' d is the dividend's top three digits at their true weights, and g is the same for
            ' the divisor, so d/g approximates the whole quotient. When a length is 1, index 0
            ' enters with weight 1/pow. Example with pow=10, dividend 987 and divisor 12, both
            ' with zero index-0 digits: d=987, g=12, h=82.25.
            d = p1(ln) * pow ^ (ln - 1) + p1(ln - 1) * pow ^ (ln - 2)
        Else
            d = p1(ln) * pow ^ (ln - 1) + p1(ln - 1) * pow ^ (ln - 2) + p1(ln - 2) * pow ^ (ln - 3)
        End If
        If ldiv1 = 1 Then
            g = div1(ldiv1) * pow ^ (ldiv1 - 1) + div1(ldiv1 - 1) * pow ^ (ldiv1 - 2)
        Else
            g = div1(ldiv1) * pow ^ (ldiv1 - 1) + div1(ldiv1 - 1) * pow ^ (ldiv1 - 2) + div1(ldiv1 - 2) * pow ^ (ldiv1 - 3)
        End If
        h = d / g
        If h = 0 Then
            [rem](1) = 0
            la = 1
            p6(1) = 0
            lp6 = 0
        End If
        If h < 0 Then
            neg1 = -1
        Else
            neg1 = 1
        End If

        h = Math.Abs(h)
        ' k scales h down to the top quotient position lpp, and a turns its fraction into the next
        ' lower digit. In the example k=8.225 and a=2.25, so rem(2)=8 and rem(1)=2.
        k = h / pow ^ (lpp - 1)
        ' An estimate below one at the top position moves the top digit down a place; la keeps its
        ' value.
        If (k < 1 And lpp > 2) Then
            lpp = lpp - 1
            k = h / pow ^ (lpp - 1)
        End If
        a = (k - Int(k)) * pow
        [rem](lpp) = Int(k)
        If lpp <> 1 Then
            [rem](lpp - 1) = Int(a)
            If (h > 1.0E+50) Then
                End
            End If
            Lcd = 0
            ' In each pass, p6 becomes the untouched p1 minus div1 times the whole quotient so
            ' far. The remainder's top two digits over g then give a correction h, which is placed
            ' one position lower. In the example, 987-984=3 and h=0.25, so nothing is added and
            ' the loop ends.
            Do
                Lcd = Lcd + 1
                If (neg = 1) Then
                    Print_array("Div_array " + Str(Lcd) + " div1", div1, ldiv1)
                End If
                Mul_array(div1, ldiv1, [rem], la, p5, s1)
                If (neg = 1) Then
                    Print_array("Div_array " + Str(Lcd) + " in1 ", p1, ln)
                End If
                If (neg = 1) Then
                    Print_array("Div_array " + Str(Lcd) + " p5 ", p5, s1)
                End If
                Sub_array(p1, ln, p5, s1, p6, lp6)
                If (neg = 1) Then
                    Print_array("Div_array " + Str(Lcd) + " p6 ", p6, lp6 + 1)
                End If

                k = p6(lp6) * pow ^ (lp6 - 1) + p6(lp6 - 1) * pow ^ (lp6 - 2)
                h = k / g

                lpp = lpp - 1
                If h < 0 Then


                    neg1 = -1
                Else
                    neg1 = 1
                End If

                ' The small bias keeps Int from losing a unit when h lands a hair below a whole
                ' number.
                h = Math.Abs(h) + 0.0000001
                k = h / pow ^ (lpp - 1)
                a = (k - Int(k)) * pow

                If (neg1 = 1) Then
                    [rem](lpp) = [rem](lpp) + Int(k)
                    If lpp > 1 Then
                        [rem](lpp - 1) = Int(a + 0.001)
                    End If

                Else
                    ' A negative correction is taken off in borrow form: the lower digit becomes
                    ' pow minus the fraction digit, and the upper digit loses Int(k)+1.
                    If lpp > 1 Then
                        [rem](lpp - 1) = pow - Int(a)
                    End If
                    [rem](lpp) = [rem](lpp) - Int(k) - 1
                End If
            Loop Until (Math.Abs(h) < 1 Or lpp = 1)
        End If
        ' The remainder is recomputed against the final quotient. While it stays negative, the
        ' quotient drops by one and the remainder is rebuilt, at most four times.
        Mul_array(div1, ldiv1, [rem], la, p5, s1)
        Sub_array(p1, ln, p5, s1, p6, lp6)
        Dim count As Integer
        If (p6(lp6) < 0) Then
            count = 0
            Do
                If (neg = 1) Then
                    Print_array("Div_array " + Str(la) + " out1 ", [rem], la)
                End If
                If (neg = 1) Then
                    Print_array("Div_array " + Str((lp6)) + " p6 ", p6, (lp6))
                End If
                Sub_array([rem], la, one, lone, [rem], la)

                Mul_array(div1, ldiv1, [rem], la, p5, s1)

                Sub_array(p1, ln, p5, s1, p6, lp6)
                count = count + 1
            Loop Until p6(lp6) >= 0 Or count = 4
        End If
        If (neg = 1) Then
            Print_array("Div_array " + Str(la) + " out1 ", [rem], la)
        End If
        If (neg = 1) Then
            Print_array("Div_array " + Str((lp6)) + " p6 ", p6, (lp6))
        End If


        ' Checks quotient times divisor plus remainder against the dividend digit by digit from
        ' index 0 to s1; any mismatch prints the operands and ends the program.
        If frontback_test = 1 Then
            Mul_array([rem], la, div1, ldiv1, p5, s1)
            If (neg = 1) Then
                Print_array("Div_array FBT mul" + Str(s1) + " p5 ", p5, s1)
            End If
            Add_array(p5, s1, p6, (lp6), p5, s1)
            If (neg = 1) Then
                Print_array("Div_array FBT add" + Str(s1) + " p5 ", p5, s1)
            End If

            For s = 0 To (s1)
                If p1(s) <> p5(s) Then
                    Print_array("Div_array Err" + Str(Lcd) + " p1 ", p1, ln)
                    Print_array("Div_array Err" + Str(Lcd) + " div1 ", div1, ldiv1)
                    Print_array("Div_array Err" + Str(Lcd) + " p5 ", p5, s1)
                    Print_array("Div_array Err" + Str(Lcd) + " p6 ", p6, (lp6))
                    Print_array("Div_array Err" + Str(Lcd) + " rem ", [rem], la)
                    End
                End If
            Next
        End If


        ' Index 0 is copied as well as the digits 1 to la.
        For s = 0 To (la)
            rem2(s) = [rem](s)
        Next
        dlrem2 = la
        If error1 = 1 Then
            End
        End If
    End Sub

    ''' <summary>
    ''' Splits in1 into the quotient quot and the remainder rest, each with its length returned
    ''' ByRef.
    ''' </summary>
    Public Sub Div_int_array(ByVal in1() As Long, ByVal lin1 As Integer, ByVal div1() As Long, ByVal ldiv1 As Integer, ByVal quot() As Long, ByRef lquot As Integer, ByVal rest() As Long, ByRef lrest As Integer)
        Dim neg, s, lpp, ln, la, j, s1 As Integer
        Dim p1(100) As Long, [rem](100) As Long, p5(100) As Long
        Dim ai, bi As Long
        Dim k, g, h, d As Object
        Dim neg1, neg2 As Integer
        Dim ab As String

        neg = 0
        ab = ""
        Lcd = 0


        s1 = 0
        neg1 = 1

        If (neg = 1) Then
            Array_Int_Asci(in1, lin1, ab)
            Array_Int_Asci(div1, ldiv1, ab)
        End If
        ' The top digits carry the signs. They are saved in ai and bi and made positive in the
        ' caller's own arrays, since array arguments share their elements even ByVal, and they are
        ' put back after the division.
        ai = in1(lin1)
        bi = div1(ldiv1)
        If ai < 0 Then
            in1(lin1) = -in1(lin1)
            neg1 = -1
        End If
        If bi < 0 Then
            div1(ldiv1) = -div1(ldiv1)
            neg1 = neg1 * -1
        End If
        For j = 0 To lin1
            p1(j) = in1(j)
        Next

        ln = lin1
        ' The top quotient position starts at the plain length difference and is corrected on the
        ' first pass below.
        la = lin1 - ldiv1
        lpp = la
        If frontback_test = 1 Then
            If div1(1) > pow Then
                Print_Int_array("Div_Int_array Err" + Str(Lcd) + " div1 ", div1, ldiv1)
                Exit Sub
            End If
        End If
        ' In this case la=1 leaves a zero quotient, and the copy of p1 further down gives the
        ' remainder.
        If lin1 < ldiv1 Then
            For s = 1 To lin1
                rest(s) = in1(s)
            Next
            lrest = lin1
            [rem](1) = 0
            la = 1
        Else
            If (ldiv1 = 1) Then
                g = div1(ldiv1)
            Else
                g = div1(ldiv1) * pow ^ (ldiv1 - 1) + div1(ldiv1 - 1) * pow ^ (ldiv1 - 2) + div1(ldiv1 - 2) * pow ^ (ldiv1 - 3)
            End If
            Do
                Lcd = Lcd + 1
                ' d is recomputed each pass from the current remainder p1, whose length ln shrinks
                ' as Sub_Int_array returns it.
                If (ln = 1) Then
                    d = p1(ln)
                Else
                    d = p1(ln) * pow ^ (ln - 1) + p1(ln - 1) * pow ^ (ln - 2) + p1(ln - 2) * pow ^ (ln - 3)
                End If
                h = d / g
                If h < 0 Then
                    neg2 = -1
                Else
                    neg2 = 1
                    iError = 201
                End If
                If (h = 0) Then
                    Exit Do
                End If
                h = Math.Abs(h)
                k = h / pow ^ (lpp - 1)
                If lpp = 0 Then k = h * pow
                ' On the first pass only, lpp is shifted so that k falls in [1, pow) where
                ' possible, and la becomes the quotient length. Example with pow=10 and 987/12: la
                ' starts at 1, h=82.25 gives k≥10, so k becomes 8.225 and lpp=la=2.
                If (Lcd = 1) Then
                    If (k >= pow) Then
                        k = k / pow
                        lpp = lpp + 1
                        la = lpp
                    End If
                    If (lpp > 1 And k < 1) Then
                        k = k * pow
                        lpp = lpp - 1
                        la = lpp
                    End If

                End If
                If (lpp = 1) Then
                    ' At the units position the nudge keeps Int from dropping a unit to
                    ' floating-point error.
                    k = k + 0.0001
                End If


                ' The signed estimate goes in through Add_Int_array, which carries a digit of pow or
                ' more and takes a negative one back off the quotient.
                Dim dig(100) As Long
                ' dig is a new zeroed array on each pass, so only position lpp is non-zero.
                dig(lpp) = neg2 * Int(k)
                Add_Int_array([rem], la, dig, lpp, [rem], la)

                If (neg = 1) Then
                    Array_Int_Asci([rem], la, ab)
                End If
                Mul_Int_array(div1, ldiv1, [rem], la, p5, s1)
                If (neg = 1) Then
                    Array_Int_Asci(in1, lin1, ab)
                    Array_Int_Asci(p5, s1, ab)
                End If
                ' The remainder is always the sign-stripped in1 minus divisor times the whole
                ' quotient, not a running difference. In the example: 987-12*80=27, then h=2.25
                ' gives digit 2, and 987-984=3.
                Sub_Int_array(in1, lin1, p5, s1, p1, ln)
                If (neg = 1) Then
                    Array_Int_Asci(p1, ln, ab)
                End If

                ' The loop stops once the units digit is placed (lpp reaches 0) or the correction
                ' falls below one.
                lpp = lpp - 1

            Loop Until Math.Abs(h) < 1 Or lpp = 0
            ' A digit lifted past its true value leaves the remainder negative; one step back
            ' corrects both.
            If p1(ln) < 0 Then
                Sub_Int_array([rem], la, ione, lone, [rem], la)
                Add_Int_array(p1, ln, div1, ldiv1, p1, ln)
            ElseIf Test_Abs_Int_array(p1, ln, div1, ldiv1) >= 0 Then
                ' A digit cut short leaves a whole divisor in the remainder; one step on
                ' corrects both.
                Add_Int_array([rem], la, ione, lone, [rem], la)
                Sub_Int_array(p1, ln, div1, ldiv1, p1, ln)
            End If
        End If

        ' Restores the signs removed from the caller's arrays before the results and the check
        ' read them.
        in1(lin1) = ai
        div1(ldiv1) = bi
        ' Index 0 is copied along with the digits 1 to la.
        For j = 0 To (la)
            quot(j) = [rem](j)
        Next
        lquot = la
        For j = 0 To (ln)
            rest(j) = p1(j)
        Next
        lrest = (ln)
        ' The quotient takes the product of the two input signs, the remainder the dividend's.
        quot(lquot) = quot(lquot) * neg1
        If ai < 0 Then rest(lrest) = -rest(lrest)

        If (neg = 1) Then
            Print_Int_array("Div_Int_array " + Str((la)) + " out1 ", [rem], la)
        End If
        If (neg = 1) Then
            Print_Int_array("Div_Int_array " + Str(lrest) + " rest ", rest, lrest)
        End If

        ' Rebuilds the dividend from the signed quotient and remainder and compares it with the
        ' restored signed in1 digit by digit; a mismatch prints every operand and ends the
        ' program.
        If frontback_test = 1 Then
            Mul_Int_array(quot, lquot, div1, ldiv1, p5, s1)

            If (neg = 1) Then
                Print_Int_array("Div_Int_array FBT mul" + Str(s1) + " p5 ", p5, s1)
            End If
            Add_Int_array(p5, s1, rest, lrest, p5, s1)
            If (neg = 1) Then
                Print_Int_array("Div_Int_array FBT add" + Str(s1) + " p5 ", p5, s1)
            End If
            For j = 0 To (s1)
                If in1(j) <> p5(j) Then
                    Print_Int_array("Div_Int_array Err" + Str(Lcd) + " in1 ", in1, lin1)
                    Print_Int_array("Div_Int_array Err" + Str(Lcd) + " div1 ", div1, ldiv1)
                    Print_Int_array("Div_Int_array Err" + Str(Lcd) + " p5 ", p5, s1)
                    Print_Int_array("Div_Int_array Err" + Str(Lcd) + " rest ", rest, lrest)
                    Print_Int_array("Div_Int_array Err" + Str(Lcd) + " rem ", [rem], la)
                    End
                End If
            Next
        End If


    End Sub

End Module
