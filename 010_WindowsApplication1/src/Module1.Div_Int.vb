Partial Module Module1

    Public Sub Div_array_old(ByVal in1() As Object, ByVal lin1 As Object, ByVal div1() As Object, ByVal ldiv1 As Object, ByVal quot() As Object, ByRef lquot As Object, ByVal rest() As Object, ByRef lrest As Object)
        ' Work buffers hold indices 0 to 100, so no length may exceed 100.
        Dim out1(100) As Object
        Dim i, j As Object
        Dim in2(100) As Object
        Dim tmp(100) As Object
        Dim tmp1, tmp2 As Object
        Dim ind, lrem, tmp3, lquot1, pcy As Integer
        Dim iSgn1, iSgn As Integer
        Dim a As Integer
        Dim c As String
        Dim t1, t2, trial, t4 As Object

        ' The trace blocks below run only when this is 1.
        ind = 0
        a = 0
        c = ""

        Lcd = 0
        pcy = 0

        iSgn = 1
        '   find signs and remove them for the meantime

        For tmp2 = 0 To lin1
            in2(tmp2) = in1(tmp2)
        Next

        ' The sign is carried on the top digit only, so only that digit is negated. The copy in2
        ' gets the positive dividend.
        i = in1(lin1)
        j = div1(ldiv1)
        If i < 0 Then
            in2(lin1) = -in2(lin1)
            iSgn = -1
        End If

        If j < 0 Then
            ' The array is shared with the caller, so this negation is visible outside until
            ' div1(ldiv1) is set back from j.
            div1(ldiv1) = -div1(ldiv1)
            iSgn = iSgn * -1
        End If

        For tmp1 = 0 To lin1
            rest(tmp1) = in2(tmp1)
        Next

        '   rest will be remainder each time thru' algorithm (new array each time)
        lrem = lin1
        lrest = lin1
        tmp3 = lin1 - ldiv1
        lquot1 = tmp3
        If ind = 1 Then
            Array_Asci(in2, lrem, c)
            Array_Asci(div1, ldiv1, c)
        End If
        If frontback_test = 1 Then
            ' A lowest divisor digit above pow means the array is not in this base, so the
            ' division is abandoned.
            If div1(1) > pow Then
                Print_array("Div_array Err" & Str(Lcd) & " div1 ", div1, ldiv1)
                Exit Sub
            End If
        End If

        '   check for dividing algorithm termination - place quotient digit in qhat and exit

        If lrem < ldiv1 Then
            ' A dividend shorter than the divisor gives a one-digit zero quotient, and the
            ' dividend becomes the remainder.
            For idx As Integer = 1 To lrem
                ' place remainder in rest for exit from the algorithm
                rest(idx) = in2(idx)
            Next
            lrest = lrem
            out1(1) = 0
            tmp3 = 1

        Else

            '   find quotient for first 3 places in division by 3 places

            '   (don't do this stage for 4 places by 4 since need to adjust quotient
            '   upwards at the end)
            If ldiv1 = 1 Then
                t1 = div1(ldiv1)
            Else
                ' Only the top three divisor digits are weighted, at their true place values. With
                ' pow = 1000 and digits 2,7,5 from the top of a 3-digit divisor, t1 = 2*10^6 +
                ' 7*10^3 + 5 = 2007005. The ^ operator returns Double, so t1 and t2 are
                ' approximations and only their ratio is used.
                t1 = div1(ldiv1) * pow ^ (ldiv1 - 1) + div1(ldiv1 - 1) * pow ^ (ldiv1 - 2) + div1(ldiv1 - 2) * pow ^ (ldiv1 - 3)
            End If

            Do
                Lcd += 1

                ' estimate the next quotient digit and put in trial
                If lrest = 1 Then
                    t2 = rest(lrest)
                Else
                    t2 = rest(lrest) * pow ^ (lrest - 1) + rest(lrest - 1) * pow ^ (lrest - 2) + rest(lrest - 2) * pow ^ (lrest - 3)
                End If

                ' trial is about pow^(lrest - ldiv1) times the leading ratio, so its size also
                ' says which quotient position it belongs to.
                trial = t2 / t1

                If trial < 0 Then
                    ' A negative estimate means the remainder went below zero. No digit is added
                    ' at this position.
                    iSgn1 = -1
                Else
                    iSgn1 = 1
                    iError = 201
                End If
                If trial = 0 Then Exit Do

                trial = Math.Abs(trial)
                ' This scales trial down to a single digit at position lquot1. With pow = 1000,
                ' lin1 = 5 and ldiv1 = 2, lquot1 = 3, so trial = 4.2e6 gives t4 = 4.2, a digit of
                ' 4 at out1(3).
                t4 = trial / pow ^ (lquot1 - 1)


                '   quotient estimation algorithm from Knuth's book :-

                '    Let
                'U = u(j+n)pow^(j+n) + u(j+n-1)pow^(j+n-1) + ....+ u1*pow^1 + uo and
                'D = v(n)*pow^(n-1) + v(n-1)*pow^(n-2) + .....+ v1.

                'Then the algorithm is as follows:

                '1) find u(j+n) or u(j+n-1) and v(n) or v(n-1) dependant on n being 1
                '   or 2 respectively.

                '2) Estimate qhat = u(j+n)/v(n) or
                '                 = (u(j+n)*pow^2 + u(j+n-1)) / v(n)*pow + v(n-1)) dependant
                '                on n being 1 or 2.

                '3) REPEAT THREE TEST AT MOST
                If Lcd = 1 Then

                    ' On the first pass only, an estimate of pow or more belongs one position
                    ' higher. For example, t4 = 4200 becomes 4.2 at lquot1 + 1, and tmp3 keeps the
                    ' quotient length in step.
                    If t4 >= pow Then
                        t4 = t4 / pow
                        lquot1 = lquot1 + 1
                        tmp3 = lquot1
                    End If

                    ' An estimate below 1 belongs one position lower. For example, 0.35 becomes
                    ' 350 at lquot1 - 1.
                    If lquot1 > 1 And t4 < 1 Then
                        t4 = t4 * pow
                        lquot1 = lquot1 - 1
                        tmp3 = lquot1
                    End If
                End If

                '   round up calculations for situation trial=0.whatever

                If lquot1 = 1 Then t4 = t4 + 0.0001

                If ind = 1 Then
                End If

                If ind = 1 Then
                End If

                If (iSgn1 = 1) Then
                    ' Elements start as Nothing, which late-bound addition treats as zero.
                    out1(lquot1) = out1(lquot1) + Int(t4)
                End If

                If ind = 1 Then
                    Array_Asci(out1, tmp3, c)
                End If

                ' The divisor is multiplied by the whole quotient found so far, not just the new
                ' digit.
                Mul_array(div1, ldiv1, out1, tmp3, tmp, pcy)

                If ind = 1 Then
                    Array_Asci(in2, lrem, c)
                    Array_Asci(tmp, pcy, c)
                End If

                ' The subtraction is always from the full dividend. Each remainder is therefore
                ' dividend minus divisor times the quotient so far, and estimation errors carry
                ' into the next pass instead of piling up.
                Sub_array(in2, lrem, tmp, pcy, rest, lrest)

                If ind = 1 Then
                    Print_array("Div_array " & Str(Lcd) & " rest ", rest, lrest + 1)

                End If

                ' Move to the next lower quotient position. The loop stops once the remainder is
                ' below about one divisor or no positions are left.
                lquot1 = lquot1 - 1

            Loop Until Math.Abs(trial) < 1 Or lquot1 = 0

        End If

        If ind = 1 Then
            Print_array("Div_array " & Str(tmp3) & " out1 ", out1, tmp3)
        End If

        If (ind = 1) Then
            Print_array("Div_array " & Str(lrest) & " rest ", rest, lrest)
        End If

        '   copy answer to quot now all sign handling is done
        For idx As Integer = 0 To tmp3
            quot(idx) = out1(idx)
        Next

        lquot = tmp3
        ' Quotient and remainder both take the combined sign of dividend and divisor, on their top
        ' digit only.
        quot(lquot) = quot(lquot) * iSgn
        rest(lrest) = rest(lrest) * iSgn

        If frontback_test = 1 Then '   backwards test   (remainder doesn't need to be checked)
            ' The quotient is multiplied by the divisor, the remainder is added, and the sum is
            ' compared digit by digit with the dividend.
            Mul_array(out1, tmp3, div1, ldiv1, tmp, pcy)
            If (ind = 1) Then
                Print_array("Div_array FBT mul" & Str(pcy) & " p5 ", tmp, pcy)
            End If
            Add_array(tmp, pcy, rest, lrest, tmp, pcy)
            If (ind = 1) Then
                Print_array("Div_array FBT add" & Str(pcy) & " p5 ", tmp, pcy)
            End If

            '   check arrary contents
            For idx As Integer = 0 To pcy
                ' On any differing digit, all arrays are printed and End stops the whole program.
                If (in2(idx) <> tmp(idx)) Then
                    Print_array("Div_array Err" & Str(Lcd) & " in2 ", in2, lrem)
                    Print_array("Div_array Err" & Str(Lcd) & " div1 ", div1, ldiv1)
                    Print_array("Div_array Err" & Str(Lcd) & " p5 ", tmp, pcy)
                    Print_array("Div_array Err" & Str(Lcd) & " rest ", rest, lrest)
                    Print_array("Div_array Err" & Str(Lcd) & " rem ", out1, tmp3)
                    End
                End If
            Next
        End If

        '   restore original values (for case of small removal of differences between quotient and dividend
        'arrays
        div1(ldiv1) = j

        If (a = 1) Then
        End If
    End Sub

    Public Sub Div_int_array(ByVal in1() As Long, ByVal lin1 As Integer, ByVal div1() As Long, ByVal ldiv1 As Integer, ByVal quot() As Long, ByRef lquot As Integer, ByVal rest() As Long, ByRef lrest As Integer)
        '   Notes on Division long number by long number
        'NOTE : example for pow = 1000
        '1. use a base of 1000 (here this the variable "pow")
        '2. test divisors with values which represent 2 or 3 base 1000 numbers
        '       constrain trial quotient to < or = "pow"
        '3. position where numbers are added to or taken from dividend array is seperated by difference
        '   of the two lengths of the divisor and the dividend +1 & not between the exact end of the divisor and
        '   the dividend.
        '4. algorithm to find quotient is based on knuths book 3 place by 2 place, the quotient can then be
        '   used for 4 place by 3 place if the quotient calculated in this way is adjusted by dividing by the
        '   pow value before it is used and if, should the adjusted value be less than 1, then it should be increased
        '   by the value of pow.  if it is larger than the value represented by 2 element numbers then it should be incremented.

        Dim tmp1, tmp2 As Long
        ' Object, because the ^ results are Double. The digits themselves stay Long.
        Dim tmp3, tmp4, trial, tmp5 As Object
        Dim tmp6 As Integer
        Dim i1(100) As Long
        Dim i2(100) As Long
        Dim i3(100) As Long
        Dim i4 As Integer
        Dim ind, lrem, lquot1, pcy As Integer
        Dim iSgn1, iSgn As Integer
        Dim c As String

        ind = 0
        c = ""

        Lcd = 0
        pcy = 0
        iSgn = 1
        '   find signs and remove them for the meantime
        If ind = 1 Then
            Array_Int_Asci(in1, lin1, c)
            Array_Int_Asci(div1, ldiv1, c)
        End If
        tmp1 = in1(lin1)
        tmp2 = div1(ldiv1)
        If tmp1 < 0 Then
            ' Unlike Div_array_old, the caller's dividend is negated in place. Its sign is put
            ' back after the loop from tmp1.
            in1(lin1) = -in1(lin1)
            iSgn = -1
        End If

        If tmp2 < 0 Then
            div1(ldiv1) = -div1(ldiv1)
            iSgn = iSgn * -1
        End If
        ' i2 is the working remainder and gets a new value on every pass.
        For i4 = 0 To lin1
            i2(i4) = in1(i4)
        Next
        '   i2 will be remainder each time thru' algorithm (new array each time)
        lrem = lin1
        tmp6 = lin1 - ldiv1
        lquot1 = tmp6
        If frontback_test = 1 Then
            ' A lowest divisor digit above pow means the array is not in this base, so the
            ' division is abandoned.
            If div1(1) > pow Then
                Print_Int_array("Div_Int_array Err" & Str(Lcd) & " div1 ", div1, ldiv1)
                Exit Sub
            End If
        End If
        '   check for dividing algorithm termination - place quotient digit in qhat and exit
        If lin1 < ldiv1 Then
            For i4 = 1 To lin1
                ' place remainder in rest for exit from the algorithm
                rest(i4) = in1(i4)
            Next
            lrest = lin1
            i1(1) = 0
            tmp6 = 1
        Else
            '   find quotient for first 3 places in division by 3 places
            '   (don't do this stage for 4 places by 4 since need to adjust quotient
            '   upwards at the end)
            If ldiv1 = 1 Then
                tmp3 = div1(ldiv1)
            Else
                ' Top three divisor digits at their place values, as in Div_array_old. The result
                ' is a Double approximation.
                tmp3 = div1(ldiv1) * pow ^ (ldiv1 - 1) + div1(ldiv1 - 1) * pow ^ (ldiv1 - 2) + div1(ldiv1 - 2) * pow ^ (ldiv1 - 3)
            End If
            Do
                Lcd = Lcd + 1
                '   estimate the next quotient digit and put in trial
                If lrem = 1 Then
                    tmp4 = i2(lrem)
                Else
                    tmp4 = i2(lrem) * pow ^ (lrem - 1) + i2(lrem - 1) * pow ^ (lrem - 2) + i2(lrem - 2) * pow ^ (lrem - 3)
                End If
                trial = tmp4 / tmp3
                If trial < 0 Then
                    iSgn1 = -1
                Else
                    iSgn1 = 1
                    iError = 201
                End If
                If trial = 0 Then Exit Do
                trial = Math.Abs(trial)
                tmp5 = trial / pow ^ (lquot1 - 1)
                If lquot1 = 0 Then tmp5 = trial * pow
                '   quotient estimation algorithm from Knuth's book :-

                '    Let
                'U = u(j+n)pow^(j+n) + u(j+n-1)pow^(j+n-1) + ....+ u1*pow^1 + uo and
                'D = v(n)*pow^(n-1) + v(n-1)*pow^(n-2) + .....+ v1.

                'Then the algorithm is as follows:

                '1) find u(j+n) or u(j+n-1) and v(n) or v(n-1) dependant on n being 1
                '   or 2 respectively.

                '2) Estimate qhat = u(j+n)/v(n) or
                '                 = (u(j+n)*pow^2 + u(j+n-1)) / v(n)*pow + v(n-1)) dependant
                '                on n being 1 or 2.

                '3) REPEAT THREE TEST AT MOST
                If Lcd = 1 Then
                    ' On the first pass only, the quotient's top position is moved up when the
                    ' estimate is pow or more. tmp6 records the quotient length.
                    If tmp5 >= pow Then
                        tmp5 = tmp5 / pow
                        lquot1 = lquot1 + 1
                        tmp6 = lquot1
                    End If
                    If lquot1 > 1 And tmp5 < 1 Then
                        tmp5 = tmp5 * pow
                        lquot1 = lquot1 - 1
                        tmp6 = lquot1
                    End If
                End If
                '   round up calculations for situation trial=0.whatever
                If lquot1 = 1 Then tmp5 = tmp5 + 0.0001
                If ind = 1 Then
                End If
                If ind = 1 Then
                End If
                ' The signed estimate goes in through Add_Int_array, which carries a digit of pow or
                ' more and takes a negative one back off the quotient.
                Dim dig(100) As Long
                dig(lquot1) = iSgn1 * Int(tmp5)
                Add_Int_array(i1, tmp6, dig, lquot1, i1, tmp6)
                If ind = 1 Then
                    Array_Int_Asci(i1, tmp6, c)
                End If
                Mul_Int_array(div1, ldiv1, i1, tmp6, i3, pcy)
                If ind = 1 Then
                    Array_Int_Asci(in1, lin1, c)
                    Array_Int_Asci(i3, pcy, c)
                End If
                ' The subtraction is from the full dividend in in1 each time, so earlier wrong
                ' digits show up in the new remainder.
                Sub_Int_array(in1, lin1, i3, pcy, i2, lrem)
                If ind = 1 Then
                    Array_Int_Asci(i2, lrem, c)
                End If
                lquot1 = lquot1 - 1
            Loop Until Math.Abs(trial) < 1 Or lquot1 = 0
            ' A digit lifted past its true value leaves the remainder negative; one step back
            ' corrects both.
            If i2(lrem) < 0 Then
                Sub_Int_array(i1, tmp6, ione, lone, i1, tmp6)
                Add_Int_array(i2, lrem, div1, ldiv1, i2, lrem)
            ElseIf Test_Abs_Int_array(i2, lrem, div1, ldiv1) >= 0 Then
                ' A digit cut short leaves a whole divisor in the remainder; one step on
                ' corrects both.
                Add_Int_array(i1, tmp6, ione, lone, i1, tmp6)
                Sub_Int_array(i2, lrem, div1, ldiv1, i2, lrem)
            End If
        End If
        ' return signs to their original arrays
        in1(lin1) = tmp1
        ' The divisor's original signed top digit is put back.
        div1(ldiv1) = tmp2
        '   copy answer to quot now all sign handling is done
        For i4 = 0 To tmp6
            quot(i4) = i1(i4)
        Next
        lquot = tmp6
        ' The remainder is taken from the working array i2, whose length is lrem.
        For i4 = 0 To lrem
            rest(i4) = i2(i4)
        Next
        lrest = lrem
        quot(lquot) *= iSgn
        If tmp1 < 0 Then rest(lrest) = -rest(lrest)
        If ind = 1 Then
            Print_Int_array("Div_Int_array " & Str(tmp6) & " out1 ", i1, tmp6)
        End If
        If ind = 1 Then
            Print_Int_array("Div_Int_array " & Str(lrest) & " rest ", rest, lrest)
        End If
        If frontback_test = 1 Then '   backwards test   (remainder doesn't need to be checkend)
            Mul_Int_array(quot, lquot, div1, ldiv1, i3, pcy)
            If ind = 1 Then
                Print_Int_array("Div_Int_array FBT mul" & Str(pcy) & " p5 ", i3, pcy)
            End If
            Add_Int_array(i3, pcy, rest, lrest, i3, pcy)
            If ind = 1 Then
                Print_Int_array("Div_Int_array FBT add" & Str(pcy) & " p5 ", i3, pcy)
            End If
            '   check arrary contents
            For i4 = 0 To pcy
                ' Any mismatch prints every array and ends the program.
                If in1(i4) <> i3(i4) Then
                    Print_Int_array("Div_Int_array Err" & Str(Lcd) & " in1 ", in1, lin1)
                    Print_Int_array("Div_Int_array Err" & Str(Lcd) & " div1 ", div1, ldiv1)
                    Print_Int_array("Div_Int_array Err" & Str(Lcd) & " p5 ", i3, pcy)
                    Print_Int_array("Div_Int_array Err" & Str(Lcd) & " rest ", rest, lrest)
                    Print_Int_array("Div_Int_array Err" & Str(Lcd) & " rem ", i1, tmp6)
                    End
                End If
            Next i4
        End If
    End Sub

End Module
