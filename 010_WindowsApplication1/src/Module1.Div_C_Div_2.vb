' Divides big integers held in digit arrays, where element k weighs pow^(k-1), element 1 is the
' lowest digit and the top element at the given length carries the sign. The two general routines
' take a floating-point ratio of the leading digits as a first quotient guess. They then multiply
' the guess back with Mul_Int_array or Mul_C_Int_array, subtract it from the dividend with
' Sub_Int_array, and fold each new guess into lower positions, lowering the quotient by one while
' the remainder stays negative. Div_2_array halves by carrying remainders downward. All three
' share module state: pow, ione and lone, Lcd and frontback_test.
Partial Module Module1

    ''' <summary>
    ''' Works on 101-element scratch copies, so operands and results must fit in indexes 0 to 100.
    ''' The quotient length starts as l1 - ldiv1 + 1; for example, 5 dividend digits over 2 divisor
    ''' digits allow 4 quotient digits.
    ''' </summary>
    Public Sub Div_int_array_old(ByVal in1() As Long, ByVal lin1 As Integer, ByVal div1() As Long, ByVal ldiv1 As Integer, ByVal quot() As Long, ByRef lquot As Integer, ByVal rest() As Long, ByRef lrest As Integer)
        'Divide Large integers held in arrays - output is quotient followed by remainder in separate array
        'input as two arrays,
        'output1 quot() a4 a3 a2 a1 a0
        'output2 rest() r3 r2 r1 r0

        Dim k As Integer
        Dim neg As Integer
        Dim extra As Integer
        Dim lrtot As Integer
        Dim l1 As Integer
        Dim l2 As Integer
        Dim i1 As Object
        Dim i2 As Object
        Dim test As Integer
        Dim qin1 As Object
        Dim qlin1 As Object
        Dim qtest As Object
        Dim neg2 As Integer
        Dim in2() As Long
        Dim out1() As Long
        Dim mul1() As Long
        Dim lmul1 As Integer

        neg = 0
        neg2 = 0
        extra = 0
        lmul1 = 0

        ' A negative top digit is not removed before dividing; here it only switches on the debug
        ' printing guarded by neg2.
        If in1(lin1) < 0 Then
            neg2 = 1
            neg = 1
        End If

        ' ione and lone hold the one-digit value one, which the correction loop subtracts from the
        ' quotient.
        ione(1) = 1
        lone = 1

        ReDim out1(100)
        ReDim in2(100)

        ReDim mul1(100)

        For k = 0 To lin1
            in2(k) = in1(k)
        Next
        l1 = lin1
        l2 = l1 - ldiv1 + 1
        lrtot = l2
        If neg2 = 2 Then Print_Int_array("Div_Int_array Start " & Str(extra) & " p1 ", in2, l1)
        If neg2 = 2 Then Print_Int_array("Div_Int_array Start " & Str(extra) & " div1 ", div1, ldiv1)

        If (frontback_test = 1) Then
            ' A divisor whose lowest digit exceeds the base is printed, and the call returns with
            ' the outputs unchanged.
            If div1(1) > pow Then
                Print_Int_array("Div_Int_array Err" & Str(extra) & " div1 ", div1, ldiv1)
                Exit Sub
            End If
        End If

        ' With fewer dividend digits than divisor digits the quotient is zero, and dividend digits
        ' 1 to l1 become the remainder.
        If l1 < ldiv1 Then
            For k = 1 To l1
                rest(k) = in2(k)
            Next
            lrest = l1
            out1(1) = 0
            l2 = 1
            quot(1) = 0 : lquot = 1
            Return
        End If

        ' qin1 approximates the dividend's value from its top three digits, or two when l1 is 1,
        ' where element 0 takes weight pow^-1. qlin1 does the same for the divisor, so qtest =
        ' qin1 / qlin1 is a floating-point first guess of the whole quotient.
        If l1 = 1 Then
            qin1 = in2(l1) * pow ^ (l1 - 1) + in2(l1 - 1) * pow ^ (l1 - 2)
        Else
            qin1 = in2(l1) * pow ^ (l1 - 1) + in2(l1 - 1) * pow ^ (l1 - 2) + in2(l1 - 2) * pow ^ (l1 - 3)
        End If

        If ldiv1 = 1 Then
            qlin1 = div1(ldiv1) * pow ^ (ldiv1 - 1) + div1(ldiv1 - 1) * pow ^ (ldiv1 - 2)
        Else
            qlin1 = div1(ldiv1) * pow ^ (ldiv1 - 1) + div1(ldiv1 - 1) * pow ^ (ldiv1 - 2) + div1(ldiv1 - 2) * pow ^ (ldiv1 - 3)
        End If

        qtest = qin1 / qlin1
        If qtest = 0 Or qlin1 = 0 Then
            out1(1) = 0
            l2 = 1
            rest(1) = 0
            lrest = 1
        End If

        If (qtest < 0) Then
            test = -1
        Else
            test = 1
        End If

        qtest = Math.Abs(qtest)

        ' Splits the guess into the top quotient digit and the one below it. If pow were 100, with
        ' qtest = 12345.6 and lrtot = 3, then i2 = 1.234556, out1(3) = 1, i1 = 23.4556 and out1(2)
        ' = 23.
        i2 = qtest / (pow ^ (lrtot - 1))

        ' A guess below one unit of the top position means the quotient is a digit shorter, so the
        ' split moves down one position; this happens once and only while more than two positions
        ' remain.
        If (i2 < 1 And lrtot > 2) Then
            lrtot = lrtot - 1
            i2 = qtest / (pow ^ (lrtot - 1))
        End If

        i1 = (i2 - Int(i2)) * pow

        out1(lrtot) = Int(i2)
        If lrtot <> 1 Then
            out1(lrtot - 1) = Int(i1)
            If neg2 = 1 Then
            End If
            If neg2 = 1 Then
            End If


            Lcd = 0
            ' Each pass multiplies the divisor by the quotient so far, subtracts that from the
            ' dividend, and estimates how many more divisors fit in what is left. It then moves
            ' down one position and adds that estimate into the quotient there.
            Do
                Lcd = Lcd + 1

                If neg2 = 1 Then Print_Int_array("Div_Int_array " & Str(Lcd) & " out1", out1, l2)

                Call Mul_Int_array(div1, ldiv1, out1, l2, mul1, lmul1)

                If neg2 = 1 Then Print_Int_array("Div_Int_array " & Str(Lcd) & " in1 ", in2, l1)

                If neg2 = 1 Then Print_Int_array("Div_Int_array " & Str(Lcd) & " p5 ", mul1, lmul1)
                Call Sub_Int_array(in2, l1, mul1, lmul1, rest, lrest)

                If neg2 = 1 Then Print_Int_array("Div_Int_array " & Str(Lcd) & " rest ", rest, lrest + 1)

                ' The next estimate uses only the top two digits of the current remainder.
                qin1 = rest(lrest) * pow ^ (lrest - 1) + rest(lrest - 1) * pow ^ (lrest - 2)
                qtest = qin1 / qlin1

                lrtot = lrtot - 1

                If qtest < 0 Then
                    test = -1
                Else
                    test = 1
                End If

                ' The small nudge keeps Int from losing a whole unit when rounding leaves the
                ' estimate just below an integer.
                qtest = Math.Abs(qtest) + 0.0000001
                i2 = qtest / (pow ^ (lrtot - 1))
                i1 = (i2 - Int(i2)) * pow

                ' A negative remainder means the quotient overshot, so the estimate is taken away.
                ' One more than Int(i2) comes off the higher digit, and the lower digit is set to
                ' pow - Int(i1) to borrow back the excess.
                If test = 1 Then
                    out1(lrtot) = out1(lrtot) + Int(i2)
                    If (lrtot > 1) Then out1(lrtot - 1) = Int(i1 + 0.001)
                Else
                    If (lrtot > 1) Then
                        out1(lrtot - 1) = pow - Int(i1)
                    End If
                    out1(lrtot) = out1(lrtot) - Int(i2) - 1
                End If
                If neg2 = 1 Then
                End If
                If neg2 = 1 Then
                End If

            Loop Until Math.Abs(qtest) < 1 Or lrtot = 1
        End If

        ' Recomputes the remainder from the final quotient, since the loop's last update has not
        ' yet been checked.
        Call Mul_Int_array(div1, ldiv1, out1, l2, mul1, lmul1)
        Call Sub_Int_array(in2, l1, mul1, lmul1, rest, lrest)

        'before removing any leading zeros the rest is compared with the divisor
        'and the correct number of divisors subtracted

        If rest(lrest) < 0 Then 'must be less than a divisor not zero or negative
            ' Each pass takes one off the quotient and recomputes the remainder. It stops once the
            ' remainder's top digit is not negative, or after 30 passes.
            k = 0
            Do
                Print_Int_array("Div_Int_array " & Str(k) & " out1 ", out1, l2)
                Print_Int_array("Div_Int_array " & Str(k) & " rest ", rest, lrest)

                ' Lowers the quotient by one in place, then rebuilds the product and remainder
                ' from it.
                Call Sub_Int_array(out1, l2, ione, lone, out1, l2)
                Call Mul_Int_array(div1, ldiv1, out1, l2, mul1, lmul1)
                Call Sub_Int_array(in2, l1, mul1, lmul1, rest, lrest)
                k = k + 1
                If k = 5 Then
                    neg = 1
                End If
            Loop Until rest(lrest) >= 0 Or k = 30
        End If

        If neg2 = 1 Then Print_Int_array("Div_Int_array " & Str(l2) & " out1 ", out1, l2)
        If neg2 = 1 Then Print_Int_array("Div_Int_array " & Str(lrest) & " rest ", rest, lrest)


        ' Element 0 is copied along with digits 1 to l2.
        For k = 0 To l2
            quot(k) = out1(k)
        Next
        lquot = l2

        If frontback_test = 1 Then 'displays screen - halts result

            Mul_Int_array(out1, l2, div1, ldiv1, mul1, lmul1)
            If neg2 = 1 Then Print_Int_array("Div_Int_array FBT mul" & Str(lmul1) & " p5 ", mul1, lmul1)
            Call Add_Int_array(mul1, lmul1, rest, lrest, mul1, lmul1)
            If neg2 = 1 Then Print_Int_array("Div_Int_array FBT add" & Str(lmul1) & " p5 ", mul1, lmul1)

            ' Rebuilds quotient times divisor plus remainder and compares it with the dividend
            ' element by element from 0 to lmul1; any mismatch prints the operands and ends the
            ' whole program.
            For k = 0 To lmul1
                If in2(k) <> mul1(k) Then
                    Print_Int_array("Div_Int_array Err" & Str(extra) & " p1 ", in2, l1)
                    Print_Int_array("Div_Int_array Err" & Str(extra) & " div1 ", div1, ldiv1)
                    Print_Int_array("Div_Int_array Err" & Str(extra) & " p5 ", mul1, lmul1)
                    Print_Int_array("Div_Int_array Err" & Str(extra) & " rest ", rest, lrest)
                    Print_Int_array("Div_Int_array Err" & Str(extra) & " rem ", out1, l2)
                    End
                    Exit Sub
                End If
            Next

        End If

        If neg = 1 Then
        End If

    End Sub

    ''' <summary>
    ''' Divides by one Long divisor and returns the remainder as a single Long. The caller's top
    ''' dividend element is negated and restored within the call, because the array is shared with
    ''' the caller.
    ''' </summary>
    Public Sub Div_C_Int_array(ByVal in1() As Long, ByVal lin1 As Integer, ByVal div1 As Long, ByVal quot() As Long, ByRef lquot As Integer, ByRef rest As Long)
        'Divide Large integers held in arrays by a single divisor - output is quotient followed by remainder
        'output1 quot() a4 a3 a2 a1 a0

        Dim k As Integer
        Dim neg As Integer
        Dim extra As Integer
        Dim lrtot As Integer
        Dim l1 As Integer
        Dim l2 As Integer
        Dim i1 As Object
        Dim i2 As Object
        Dim neg2 As Integer
        Dim test As Integer
        Dim qin1 As Object
        Dim qlin1 As Object
        Dim qtest As Object

        Dim in2() As Long
        Dim out1() As Long
        Dim mul1() As Long
        Dim lmul1 As Integer

        Dim rest1() As Long
        Dim lrest1 As Integer

        Dim retry As Object

        neg = 0
        neg2 = 0
        extra = 0
        retry = 0

        ' A negative sign is removed for the division and put back on the caller's array once it is
        ' copied. This also switches on debug printing.
        If in1(lin1) < 0 Then
            test = -1
            neg = 1
            neg2 = 1
            in1(lin1) = in1(lin1) * -1
        Else
            test = 1
        End If

        ione(1) = 1
        lone = 1


        ReDim mul1(100)
        ReDim out1(100)
        ReDim in2(100)

        ReDim rest1(100)

        For k = 0 To lin1
            in2(k) = in1(k)
        Next
        If neg = 1 Then in1(lin1) = -in1(lin1)
        l1 = lin1
        ' The quotient is given one position fewer than the dividend, but never fewer than one.
        l2 = l1 - 1
        ' A one-digit dividend still gives a one-digit quotient.
        If l2 = 0 Then l2 = 1
        lrtot = l2

        If neg2 = 1 Then
            Print_Int_array("Div_C_Int_array Start " & Str(extra) & " p1 ", in2, l1)
        End If

        If neg2 = 1 Then
        End If

        If (frontback_test = 1) Then
            If div1 > pow Then
                Exit Sub
            End If
        End If

        If l1 = 1 Then
            qin1 = in2(l1) * pow ^ (l1 - 1) + in2(l1 - 1) * pow ^ (l1 - 2)
        Else
            qin1 = in2(l1) * pow ^ (l1 - 1) + in2(l1 - 1) * pow ^ (l1 - 2) + in2(l1 - 2) * pow ^ (l1 - 3)
        End If

        ' With a one-digit divisor, the divisor's value is the divisor itself.
        qlin1 = div1

        qtest = qin1 / qlin1
        ' These shortcuts set the whole result directly and jump to Copy_result, skipping the
        ' refinement loop and the frontback_test check; the sign is still applied there.
        If qtest = 0 Then
            out1(1) = 0
            l2 = 1
            rest = 0
            GoTo Copy_result
        End If

        If qtest < 1 Then
            out1(1) = 0
            l2 = 1
            ' A dividend smaller than the divisor leaves it entire as the remainder, and only
            ' digit 1 is returned.
            rest = in2(1)
            GoTo Copy_result
        End If

        If qtest = 1 Then
            out1(1) = 1
            l2 = 1
            rest = 0
            GoTo Copy_result
        End If

        i2 = qtest / (pow ^ (lrtot - 1))

        If (i2 < 1 And lrtot > 2) Then
            lrtot = lrtot - 1
            i2 = i2 / (pow ^ (lrtot - 1))
        End If

        i1 = (i2 - Int(i2)) * pow
        out1(lrtot) = Int(i2)
        If lrtot <> 1 Then

            out1(lrtot - 1) = Int(i1)

            If neg2 = 1 Then
            End If

            If neg2 = 1 Then
            End If


            ' An estimate above 1.0E+50 ends the program.
            If qtest > 1.0E+50 Then
                End
            End If

            extra = 0
            ' Same estimate-and-correct loop as in Div_int_array_old, but the quotient is
            ' multiplied by the single divisor through Mul_C_Int_array, and no nudge is added
            ' before splitting.
            Do
                extra = extra + 1

                If neg2 = 1 Then Print_Int_array("Div_C_Int_array " & Str(extra) & " out1", out1, l2)
                Call Mul_C_Int_array(out1, l2, div1, mul1, lmul1)

                If neg2 = 1 Then Print_Int_array("Div_C_Int_array " & Str(extra) & " in1 ", in2, l1)
                If neg2 = 1 Then
                    Print_Int_array("Div_C_Int_array " & Str(extra) & " p5 ", mul1, lmul1)
                End If

                Call Sub_Int_array(in2, l1, mul1, lmul1, rest1, lrest1)

                If neg2 = 1 Then Print_Int_array("Div_C_Int_array " & Str(extra) & " rest ", rest1, lrest1 + 1)

                qin1 = rest1(lrest1) * pow ^ (lrest1 - 1) + rest1(lrest1 - 1) * pow ^ (lrest1 - 2)
                qlin1 = div1
                qtest = qin1 / qlin1


                lrtot = lrtot - 1

                If qtest < 0 Then
                    test = -1
                Else
                    test = 1
                End If

                qtest = Math.Abs(qtest)


                i2 = (qtest) / (pow ^ (lrtot - 1))
                i1 = ((i2) - Int(i2)) * pow


                If test = 1 Then
                    out1(lrtot) = out1(lrtot) + Int(i2)
                    If lrtot > 1 Then out1(lrtot - 1) = Int(i1 + 0.001)
                Else
                    If lrtot > 1 Then
                        out1(lrtot - 1) = pow - Int(i1)
                    End If
                    out1(lrtot) = out1(lrtot) - Int(i2) - 1
                End If
                If neg2 = 1 Then
                End If
                If neg2 = 1 Then
                End If

            Loop Until Math.Abs(qtest) < 1 Or lrtot = 1

        End If


        Call Mul_C_Int_array(out1, l2, div1, mul1, lmul1)
        Call Sub_Int_array(in2, l1, mul1, lmul1, rest1, lrest1)

        ' As in Div_int_array_old, a negative remainder lowers the quotient by one per pass,
        ' stopping at a non-negative remainder or after 30 passes.
        If rest1(lrest1) < 0 Then

            retry = 0
            Do
                If neg2 = 1 Then Print_Int_array("Div_C_Int_array " & Str(l2) & " out1 ", out1, l2)
                If neg2 = 1 Then Print_Int_array("Div_C_Int_array " & Str(lrest1) & " rest ", rest1, lrest1)
                Call Sub_Int_array(out1, l2, ione, lone, out1, l2)
                Call Mul_C_Int_array(out1, l2, div1, mul1, lmul1)
                Call Sub_Int_array(in2, l1, mul1, lmul1, rest1, lrest1)
                retry = retry + 1
                ' From the fourth correction on, debug printing stays on for the rest of the call.
                If retry = 4 Then
                    neg2 = 1
                End If
            Loop Until (rest1(lrest1) >= 0 Or retry = 30)
        End If

        ' Only the lowest digit of rest1 is returned as the remainder.
        rest = rest1(1)

        If neg2 = 1 Then Print_Int_array("Div_C_Int_array " & Str(l2) & " out1 ", out1, l2)
        If neg2 = 1 Then Print_Int_array("Div_C_Int_array " & Str(lrest1) & " rest ", rest1, lrest1)

        If frontback_test = 1 Then 'displays screen - halts result

            Call Mul_C_Int_array(out1, l2, div1, mul1, lmul1)
            If neg2 = 1 Then Print_Int_array("Div_C_Int_array FBT mul" & Str(lmul1) & " p5 ", mul1, lmul1)
            Call Add_C_Int_array(mul1, lmul1, rest, mul1, lmul1)
            If neg2 = 1 Then Print_Int_array("Div_C_Int_array FBT add" & Str(lmul1) & " p5 ", mul1, lmul1)

            ' On a mismatch the Exit Sub skips Copy_result, so quot and lquot keep whatever the
            ' caller passed in.
            For k = 0 To lmul1
                If in2(k) <> mul1(k) Then
                    Print_Int_array("Div_C_Int_array Err" & Str(extra) & " p1 ", in2, l1)
                    Print_Int_array("Div_C_Int_array Err" & Str(extra) & " p5 ", mul1, lmul1)
                    Print_Int_array("Div_C_Int_array Err" & Str(extra) & " rem ", out1, l2)
                    Exit Sub
                End If
            Next
        End If

' Reached by both the shortcuts and the full path, so the copy and the sign step always run unless
' the check above exits.
Copy_result:
        For k = 0 To l2
            quot(k) = out1(k)
        Next
        lquot = l2

        ' The quotient takes the dividend's sign, and so does the remainder.
        If neg = 1 Then
            quot(lquot) = -quot(lquot)
            rest = -rest
        End If

        If retry > 4 Then
        End If

    End Sub 'Div_C_Int_array

    ''' <summary>
    ''' Halves an Object digit array, giving the quotient in out1 and the remainder, 0 or 1 with the
    ''' dividend's sign, in out2(1). Lcd ends up counting the digits processed.
    ''' </summary>
    Public Sub Div_2_array(ByVal in1() As Object, ByVal lin1 As Object, ByVal out1() As Object, ByRef lout1 As Object, ByVal out2() As Object, ByRef lout2 As Object)
        Dim i1 As Object
        Dim i2() As Object
        Dim neg As Integer
        Dim point As Object
        Dim test As Integer
        Dim i As Object
        Dim dividend As Object


        ReDim i2(100)

        neg = 0
        i1 = 0
        Lcd = 0

        If neg = 1 Then Print_array("Div_2_array Start " & Str(Lcd) & " in1 ", in1, lin1)

        test = 1
        point = in1(lin1)

        ' The sign is removed from the caller's top element for the division and put back
        ' afterwards, before returning.
        If point < 0 Then
            test = -1
            in1(lin1) = -in1(lin1)
        End If

        ' A single digit is halved directly; for -7 this gives dividend 7, out1(1) = -3 and
        ' out2(1) = -1, so the quotient is cut toward zero.
        If lin1 = 1 Then
            dividend = in1(1)
            in1(1) = point
            out1(1) = Int(dividend / 2) * test
            out2(1) = (dividend Mod 2) * test
            lout1 = 1
            lout2 = 1
            If neg = 1 Then
            End If
        Else

            i1 = 0

            ' Works from the top digit down, carrying the odd unit as pow into the next digit. If
            ' pow were 10, 37 gives 3 -> 1 carry 1, then 17 -> 8 carry 1, so the quotient is 18
            ' and the remainder 1.
            For i = lin1 To 1 Step -1
                Lcd = Lcd + 1
                dividend = i1 * pow + in1(i)
                i2(i) = Int(dividend / 2)
                i1 = (dividend Mod 2)
                If neg = 1 Then
                End If
            Next

            in1(lin1) = point

            For i = 1 To lin1
                out1(i) = i2(i)
            Next

            lout1 = lin1

            ' Halving can leave the top digit zero; only that one leading zero is trimmed, and the
            ' length never goes below one.
            If out1(lout1) = 0 Then
                lout1 = lout1 - 1
                If lout1 = 0 Then lout1 = 1
            End If

            ' The sign goes back on the top quotient digit and on the remainder.
            out1(lout1) = test * out1(lout1)
            out2(1) = test * i1
            lout2 = 1
        End If

        If neg = 1 Then Print_array("Div_2_array  rest " + Str(i1) + " out1 ", out1, lout1)

    End Sub 'Div_2_array

End Module
