' Performs long division on numbers held as arrays of base-pow digits. Index l of each array is
' the top digit and carries the number's sign. Div_array estimates each quotient digit in floating
' point from the top three digits of the running remainder and of the divisor, and folds it into
' the quotient with Add_array. It then rebuilds the remainder from the original dividend with
' Mul_array and Sub_array. Lcd counts estimation passes per call, and frontback_test enables a
' check that quotient times divisor plus remainder gives back the dividend.
Option Strict Off
Option Explicit On
Partial Module Module1
    Public pow As Long
    Public Lcd As Integer
    Public frontback_test As Integer
    Public iError As Integer
    ''' <summary>
    ''' in1 and div1 are changed in place: their top digits are made positive for the work and put
    ''' back before the results are copied out. quot and rest are filled from index 0, with their
    ''' lengths in lquot and lrest.
    ''' </summary>
    Public Sub Div_array(ByVal in1() As Object, ByVal lin1 As Object, ByVal div1() As Object, ByVal ldiv1 As Object, ByVal quot() As Object, ByRef lquot As Object, ByVal rest() As Object, ByRef lrest As Object)
        Dim i As Integer
        Dim msg As String
        Dim tmp(100) As Object
        Dim res(100) As Object
        Dim [rem](100) As Object
        Dim absin1, absdiv1 As Object
        Dim tmp1, tmp2, tmp3, tmp4 As Object
        Dim lres, lrem, lcarry, lout1 As Integer
        Dim carry As Integer
        Dim sgnx As Integer
        Dim debug_test As Integer
        debug_test = 0
        msg = ""

        Lcd = 0
        lcarry = 0

        sgnx = 1

        If debug_test = 1 Then
            Array_Asci(in1, lin1, msg)
            Array_Asci(div1, ldiv1, msg)
        End If
        ' The signed top digits are kept so the inputs can be restored and the result signs chosen
        ' at the end.
        absin1 = in1(lin1)
        absdiv1 = div1(ldiv1)

        If absin1 < 0 Then
            in1(lin1) = -in1(lin1)
            sgnx = -1
        End If
        If absdiv1 < 0 Then
            div1(ldiv1) = -div1(ldiv1)
            sgnx = sgnx * -1
        End If

        For k As Object = 0 To lin1
            [rem](k) = in1(k)
        Next

        lout1 = lin1
        ' First guess at the quotient length, which the first pass may move one position up or
        ' down.
        lres = lin1 - ldiv1
        lrem = lres
        ' With the check on, a lowest divisor digit above pow ends the call at once, so quot and
        ' rest are not written.
        If frontback_test = 1 Then
            If div1(1) > pow Then
                Print_array("Div_array Err" & Str(Lcd) & " div1 ", div1, ldiv1)
                Exit Sub
            End If
        End If

        ' A dividend with fewer digits than the divisor gives quotient 0 and the dividend as
        ' remainder.
        If lin1 < ldiv1 Then
            For k As Object = 1 To lin1
                rest(k) = in1(k)
            Next k
            lrest = lin1
            res(1) = 0
            lres = 1
        Else
            If ldiv1 = 1 Then
                tmp2 = div1(ldiv1)
            Else
                ' Approximate divisor value from its top three digits, with lower terms dropped.
                ' For example, with pow 10 and digits 3,2,1 (value 123), this gives 1*100+2*10+3 =
                ' 123.
                tmp2 = div1(ldiv1) * pow ^ (ldiv1 - 1) + div1(ldiv1 - 1) * pow ^ (ldiv1 - 2) + div1(ldiv1 - 2) * pow ^ (ldiv1 - 3)
            End If

            Do
                Lcd = Lcd + 1
                If lout1 = 1 Then
                    tmp1 = [rem](lout1)
                Else
                    ' Same approximation for the current remainder. On the first pass, a dividend
                    ' of 1234 gives 1230, so tmp3 = 1230/123 = 10.
                    tmp1 = [rem](lout1) * pow ^ (lout1 - 1) + [rem](lout1 - 1) * pow ^ (lout1 - 2) + [rem](lout1 - 2) * pow ^ (lout1 - 3)
                End If
                tmp3 = tmp1 / tmp2

                If tmp3 < 0 Then
                    carry = -1
                Else
                    carry = 1
                    ' iError becomes 201 for any non-negative estimate, zero included, because it
                    ' is set before the zero test.
                    iError = 201
                End If
                If tmp3 = 0 Then
                    Exit Do
                End If
                tmp3 = Math.Abs(tmp3)
                ' Scales the estimate to a single digit at position lrem. In the example, lres =
                ' lrem = 4-3 = 1, so tmp4 = 10.
                tmp4 = tmp3 / pow ^ (lrem - 1)
                If lrem = 0 Then tmp4 = tmp3 * pow

                ' Only the first pass corrects an off-by-one length guess. In the example, 10 is
                ' not below pow, so it becomes digit 1 at position 2 and the quotient length grows
                ' to 2.
                If Lcd = 1 Then
                    If tmp4 >= pow Then
                        tmp4 = tmp4 / pow
                        lrem = lrem + 1
                        lres = lrem
                    End If
                    If lrem > 1 And tmp4 < 1 Then
                        tmp4 = tmp4 * pow
                        lrem = lrem - 1
                        lres = lrem
                    End If
                End If

                If lrem = 1 Then
                    ' Nudges the units digit so that a float such as 2.99999 truncates to 3 rather
                    ' than 2.
                    tmp4 = tmp4 + 0.0001
                End If

                If debug_test = 1 Then
                End If
                If debug_test = 1 Then
                End If

                ' The signed estimate goes in through Add_array, which carries a digit of pow or
                ' more and takes a negative one back off the quotient.
                Dim dig(100) As Object
                dig(lrem) = carry * Int(tmp4)
                Add_array(res, lres, dig, lrem, res, lres)
                If debug_test = 1 Then
                    Array_Asci(res, lres, msg)
                End If

                Mul_array(div1, ldiv1, res, lres, tmp, lcarry)
                If debug_test = 1 Then
                    Array_Asci(in1, lin1, msg)
                    Array_Asci(tmp, lcarry, msg)
                End If

                ' The remainder is recomputed from the whole dividend each pass, so the next
                ' estimate sees the full effect of every digit placed so far. In the example, rem
                ' = 1234 - 1230.
                Sub_array(in1, lin1, tmp, lcarry, [rem], lout1)
                If debug_test = 1 Then
                    Array_Asci([rem], lout1, msg)
                End If

                ' The loop ends once the estimate drops below one or no digit positions remain.
                lrem = lrem - 1
            Loop Until Math.Abs(tmp3) < 1 Or lrem = 0
            ' A digit lifted past its true value leaves the remainder negative; one step back
            ' corrects both.
            If [rem](lout1) < 0 Then
                Sub_array(res, lres, one, lone, res, lres)
                Add_array([rem], lout1, div1, ldiv1, [rem], lout1)
            ElseIf Test_Abs_array([rem], lout1, div1, ldiv1) >= 0 Then
                ' A digit cut short leaves a whole divisor in the remainder; one step on
                ' corrects both.
                Add_array(res, lres, one, lone, res, lres)
                Sub_array([rem], lout1, div1, ldiv1, [rem], lout1)
            End If
        End If

        ' Puts back the caller's original signed top digits.
        in1(lin1) = absin1
        div1(ldiv1) = absdiv1

        For i = 0 To lres
            quot(i) = res(i)
        Next

        lquot = lres

        For i = 0 To lout1
            rest(i) = [rem](i)
        Next

        lrest = lout1
        ' The combined sign goes onto the quotient's top digit, the dividend's sign onto the
        ' remainder's.
        quot(lquot) = quot(lquot) * sgnx
        If absin1 < 0 Then rest(lrest) = -rest(lrest)

        If debug_test = 1 Then
            Print_array("Div_array " & Str(lres) & " out1 ", res, lres)
        End If

        If debug_test = 1 Then
            Print_array("Div_array " & Str(lrest) & " rest ", rest, lrest)
        End If

        If frontback_test = 1 Then
            Mul_array(quot, lquot, div1, ldiv1, tmp, lcarry)
            If debug_test = 1 Then
                Print_array("Div_array FBT mul" & Str(lcarry) & " p5 ", tmp, lcarry)
            End If
            Add_array(tmp, lcarry, rest, lrest, tmp, lcarry)
            If debug_test = 1 Then
                Print_array("Div_array FBT add" & Str(lcarry) & " p5 ", tmp, lcarry)
            End If
            For i = 0 To lcarry
                ' Only positions 0 to lcarry are compared. Any mismatch prints the operands and
                ' End stops the whole program.
                If in1(i) <> tmp(i) Then
                    Print_array("Div_array Err" & Str(Lcd) & " in1 ", in1, lin1)
                    Print_array("Div_array Err" & Str(Lcd) & " div1 ", div1, ldiv1)
                    Print_array("Div_array Err" & Str(Lcd) & " p5 ", tmp, lcarry)
                    Print_array("Div_array Err" & Str(Lcd) & " rest ", rest, lrest)
                    Print_array("Div_array Err" & Str(Lcd) & " rem ", res, lres)
                    End
                End If
            Next
        End If

    End Sub
End Module
