' Divides one signed multi-digit number by another, each held as an array of base-pow digits with
' the lowest digit at index 1 and the sign on the top digit. Div_array estimates each quotient
' digit in floating point from the leading three digits and adds it into the quotient with
' Add_array. It then rebuilds divisor times quotient with Mul_array and subtracts that from the
' dividend with Sub_array, and finally corrects a last digit that is off by one. The public fields
' are shared state: pow is the base, Lcd counts estimation passes, and frontback_test turns on a
' rebuild check.
Partial Module Module1

    Public pow As Int64
    Public frontback_test
    Public Lcd As Integer
    Public iError As Integer

#Region "Array Math"

    Public Sub Div_array(ByVal in1(), ByVal lin1, ByVal div1(), ByVal ldiv1, ByVal quot(), ByRef lquot, ByVal rest(), ByRef lrest)
        Dim p5 = New Object(100) {}
        Dim q = New Object(100) {}
        Dim in2 = New Object(100) {}
        Dim tt, tdiv0, tdiv1, sig, d2tabs
        Dim sign_in1, sign_div1
        Dim d1, lp5, sign, sign_tdiv0, L1, L2 As Integer
        Dim L As Integer
        Dim sdiv1 As String
        Dim i, j

        L = 0 : sdiv1 = "" : Lcd = 0 : lp5 = 0 : sign = 1
        If L = 1 Then
            Array_Asci(in1, lin1, sdiv1)
            Array_Asci(div1, ldiv1, sdiv1)
        End If
        ' Arrays are passed by reference even when ByVal, so the sign is stripped from the
        ' caller's top digits in place and must be put back afterwards.
        sign_in1 = in1(lin1) : sign_div1 = div1(ldiv1)
        If (sign_in1 < 0) Then
            in1(lin1) = -in1(lin1)
            sign = -1
        End If
        If (sign_div1 < 0) Then
            div1(ldiv1) = -div1(ldiv1)
            sign = sign * -1
        End If

        For i = 0 To lin1
            in2(i) = in1(i)
        Next
        L1 = lin1
        L2 = lin1 - ldiv1
        d1 = L2
        ' With the check on, a divisor whose lowest digit exceeds pow is rejected before any
        ' output is written.
        If (frontback_test = 1 AndAlso div1(1) > pow) Then
            Print_array("Div_array Err" + Str(Lcd) + " div1 ", div1, ldiv1)
            Exit Sub
        End If

        ' A dividend with fewer digits than the divisor gives quotient 0, with length 1, and the
        ' dividend as the remainder.
        If (lin1 < ldiv1) Then
            For j = 1 To lin1
                rest(j) = in1(j)
            Next
            lrest = lin1
            q(1) = 0 : L2 = 1
        Else
            If (ldiv1 = 1) Then
                tdiv0 = div1(ldiv1)
            Else
                ' Reads the top three divisor digits as one scaled value, so 123 in base 10 gives
                ' 1*100 + 2*10 + 3. The value tt below is built the same way from the remainder,
                ' so tt / tdiv0 approximates the whole remaining quotient.
                tdiv0 = div1(ldiv1) * pow ^ (ldiv1 - 1) + div1(ldiv1 - 1) * pow ^ (ldiv1 - 2) + div1(ldiv1 - 2) * pow ^ (ldiv1 - 3)
            End If
            'continue with L1>=L2
            Do
                Lcd = Lcd + 1
                If (L1 = 1) Then
                    tt = in2(L1)
                Else
                    tt = in2(L1) * pow ^ (L1 - 1) + in2(L1 - 1) * pow ^ (L1 - 2) + in2(L1 - 2) * pow ^ (L1 - 3)
                End If

                tdiv1 = tt / tdiv0
                If (tdiv1 < 0) Then
                    sign_tdiv0 = -1
                Else
                    sign_tdiv0 = 1
                    iError = 201
                End If
                If (tdiv1 = 0) Then Exit Do

                tdiv1 = Math.Abs(tdiv1)

                ' Worked with pow 10, 4567 by 123: tt is 4560 and tdiv1 is about 37.07. The first
                ' pass normalises this to 3.707 at position 2, giving quotient 30 and remainder
                ' 877. The next pass gives 7.13 at position 1, then quotient 37 and remainder 16,
                ' and d1 reaching 0 ends the loop.
                sig = tdiv1 / (pow ^ (d1 - 1)) '1.7 -> sig = 0  1.9-> sign = 1
                ' With equal lengths d1 starts at 0, so the estimate is scaled up one place and
                ' the first-pass normalisation lifts it to position 1.
                If d1 = 0 Then sig = tdiv1 * pow
                If (Lcd = 1) Then
                    ' Only the first pass may move the digit position, and that also fixes the
                    ' quotient length L2.
                    If (sig >= pow) Then : sig = sig / pow : d1 = d1 + 1 : L2 = d1 : End If
                    If (d1 > 1 And sig < 1) Then : sig = sig * pow : d1 = d1 - 1 : L2 = d1 : End If
                End If
                ' *** patch for leading 1 in array ***
                If (d1 = 1) Then sig = sig + 0.0001 '7.19

                ' The signed estimate goes in through Add_array, which carries a digit of pow or
                ' more and takes a negative one back off the quotient.
                Dim dig = New Object(100) {}
                dig(d1) = sign_tdiv0 * Int(sig)
                Add_array(q, L2, dig, d1, q, L2)
                If (L = 1) Then Array_Asci(q, L2, sdiv1)

                ' Each pass subtracts divisor times the whole quotient from the original dividend,
                ' so every remainder is exact for the quotient so far.
                Mul_array(div1, ldiv1, q, L2, p5, lp5)

                If (L = 1) Then
                    Array_Asci(in1, lin1, sdiv1)
                    Array_Asci(p5, lp5, sdiv1)
                End If
                Sub_array(in1, lin1, p5, lp5, in2, L1)
                If (L = 1) Then
                    Array_Asci(in2, L1, sdiv1)
                End If
                d1 = d1 - 1

                d2tabs = Math.Abs(tdiv1)
            Loop Until (d2tabs < 1 Or d1 = 0)
            ' A digit lifted past its true value leaves the remainder negative; one step back
            ' corrects both.
            If in2(L1) < 0 Then
                Sub_array(q, L2, one, lone, q, L2)
                Add_array(in2, L1, div1, ldiv1, in2, L1)
            ElseIf Test_Abs_array(in2, L1, div1, ldiv1) >= 0 Then
                ' A digit cut short leaves a whole divisor in the remainder; one step on
                ' corrects both.
                Add_array(q, L2, one, lone, q, L2)
                Sub_array(in2, L1, div1, ldiv1, in2, L1)
            End If
        End If

        in1(lin1) = sign_in1
        div1(ldiv1) = sign_div1

        For i1 As Integer = 0 To L2
            quot(i1) = q(i1)
        Next
        lquot = L2
        For i2 As Integer = 0 To L1
            rest(i2) = in2(i2)
        Next
        lrest = L1
        ' The quotient takes the combined sign of the inputs, the remainder the dividend's.
        quot(lquot) = quot(lquot) * sign
        If sign_in1 < 0 Then rest(lrest) = -rest(lrest)

        If (L = 1) Then
            Print_array("Div_array " + Str(L2) + " out1 ", q, L2)
        End If
        If (L = 1) Then
            Print_array("Div_array " + Str(lrest) + " rest ", rest, lrest)
        End If

        'front-back-test
        If (frontback_test = 1) Then ' For now use 1 for FBT and 4 when not used 
            ' Rebuilds quotient times divisor plus remainder and compares it digit by digit with
            ' the dividend. Any mismatch prints the operands, and End stops the whole program.
            Mul_array(quot, lquot, div1, ldiv1, p5, lp5)
            If (L = 1) Then
                Print_array("Div_array FBT mul" + Str(lp5) + " p5 ", p5, lp5)
            End If
            Add_array(p5, lp5, rest, lrest, p5, lp5)

            If (L = 1) Then
                Print_array("Div_array FBT add" + Str(lp5) + " p5 ", p5, lp5)
            End If
            For i3 As Integer = 0 To lp5
                If (in1(i3) <> p5(i3)) Then
                    Print_array("Div_array Err" + Str(Lcd) + " in1 ", in1, lin1)
                    Print_array("Div_array Err" + Str(Lcd) + " div1 ", div1, ldiv1)
                    Print_array("Div_array Err" + Str(Lcd) + " p5 ", p5, lp5)
                    Print_array("Div_array Err" + Str(Lcd) + " rest ", rest, lrest)
                    Print_array("Div_array Err" + Str(Lcd) + " rem ", q, L2)
                    End
                End If
            Next
        End If

    End Sub

#End Region

End Module
