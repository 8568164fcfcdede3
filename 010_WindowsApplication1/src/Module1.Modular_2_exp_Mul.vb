' Modular exponentiation over multi-block integers held in arrays, where index 1 is the lowest
' block, the length is passed separately and the sign sits on the top block. Each exponentiation
' routine walks the exponent from its low bit. When the low block is odd, it multiplies the
' running result by the current base and reduces modulo n. It then halves the exponent and squares
' the base modulo n, stopping once the exponent is a single zero block. The routines share ardim
' and pow with the rest of the module and rely on Mul, Mod, Div_2 and Add helpers; Mul_array and
' Mul_array_old are the block multipliers behind the Object path.
Partial Module Module1

    ''' <summary>
    ''' Computes baseo^expo mod n33 into result using Int64 blocks; lc returns the number of loop
    ''' passes and ierr is set to 0.
    ''' </summary>
    Sub Modular_exp_Int_array(ByVal baseo() As Int64, ByVal lbaseo As Integer, ByVal expo() As Int64, ByVal lexpo As Integer, ByVal n33() As Int64, ByVal ln3 As Integer, ByVal result() As Int64, ByRef lresult As Integer, ByRef lc As Integer, ByRef ierr As Integer)

        Dim i As Integer
        Dim a(ardim) As Int64, b(ardim) As Int64, c(ardim) As Int64, d(ardim) As Int64
        Dim lgarb As Integer, lgarb1 As Integer, lexpp As Integer, lbasep As Integer
        Dim string1 As String, string2 As String
        Dim print As Integer

        string1 = ""
        string2 = ""
        print = 0

        ione(1) = 1 : lone = 1
        itwo(1) = 2 : ltwo = 1

        ' The exponent and base are copied into c and d so the loop can consume them without
        ' touching the caller's arrays; expo and baseo therefore need at least ardim+1 elements.
        For i = 0 To ardim

            c(i) = expo(i)
            d(i) = baseo(i)

        Next

        lexpp = lexpo
        lbasep = lbaseo

        ' The result starts as the one-block value 1, so a zero exponent leaves result at 1 after
        ' the single pass the loop always makes.
        result(1) = 1 : lresult = 1 : lc = 0

        If print = 2 Then Print_Int_array("Modular_exp_Int_array " & Str(lc) & " expo=a ", expo, lexpo)
        If print = 1 Then Print_Int_array("Modular_exp_Int_array " & Str(lc) & " base=x ", d, lbasep)
        If print = 1 Then Print_Int_array("Modular_exp_Int_array " & Str(lc) & " n ", n33, ln3)

        ierr = 0 : lc = 0

        Do


            ' Only the lowest block is tested, so this matches the parity of the whole exponent
            ' only when the block base pow is even.
            If (c(1) Mod 2) = 1 Then

                If print = 2 Then Print_Int_array("Modular_exp_Int_array " & Str(lc) & " base ", d, lbasep)

                Call Mul_Int_array(result, lresult, d, lbasep, a, lgarb)

                If print = 2 Then Print_Int_array("Modular_exp_Int_array " & Str(lc) & " result*base ", a, lgarb)
                If print = 2 Then Call Array_Int_Asci(a, lgarb, string1)
                If print = 2 Then
                End If

                Call Mod_Int_array(a, lgarb, n33, ln3, result, lresult)


                If print = 1 Then Call Array_Int_Asci(result, lresult, string2)
                If print = 1 Then
                End If
                ' The low block is odd here, hence at least 1, so subtracting 1 never needs a
                ' borrow and leaves an exponent that halves exactly.
                c(1) = c(1) - 1

            End If
            If print = 2 Then Print_Int_array("Modular_exp_Int_array " & Str(lc) & " expp1 ", c, lexpp)

            ' Halves the exponent in place; lexpp shrinks as the top block empties, which the
            ' loop's exit test relies on.
            Call Div_2_Int_array(c, lexpp, c, lexpp, b, lgarb1)
            If print = 2 Then Print_Int_array("Modular_exp_Int_array " & Str(lc) & " expp2 ", c, lexpp)

            ' Squares the current base into the scratch array a, then reduces it back into d, so d
            ' holds base^(2^k) mod n after pass k.
            Call Mul_Int_array(d, lbasep, d, lbasep, a, lgarb)
            Call Mod_Int_array(a, lgarb, n33, ln3, d, lbasep)

            If print = 1 Then Print_Int_array("Modular_exp_Int_array " & Str(lc) & " result ", result, lresult)
            If print = 1 Then Print_Int_array("Modular_exp_Int_array " & Str(lc) & " expp3 ", c, lexpp)

            ' Example with one block: base 3, exponent 5, n 7 gives result 3 (c 5→2), then d=4 (c
            ' 2→1), then result 12 mod 7 = 5 (c 1→0), ending with lc 3 and 3^5 mod 7 = 5.
            lc = lc + 1

        Loop Until c(1) = 0 And lexpp = 1

        If print = 1 Then Print_Int_array("Modular_exp_Int_array " & Str(lc) & " result ", result, lresult)
        If print = 1 Then Print_Int_array("Modular_exp_Int_array " & Str(lc) & " n ", n33, ln3)

        ' A remainder whose top block carries a negative sign is lifted by adding n; the three
        ' identical checks allow at most three additions of n.
        If result(lresult) < 0 Then
            Call Add_Int_array(result, lresult, n33, ln3, result, lresult)
            If print = 1 Then Print_Int_array("Modular_exp_Int_array " & Str(lc) & " result ", result, lresult)
        End If

        If result(lresult) < 0 Then
            Call Add_Int_array(result, lresult, n33, ln3, result, lresult)
            If print = 1 Then Print_Int_array("Modular_exp_Int_array " & Str(lc) & " result ", result, lresult)
        End If

        If result(lresult) < 0 Then
            Call Add_Int_array(result, lresult, n33, ln3, result, lresult)
            If print = 1 Then Print_Int_array("Modular_exp_Int_array " & Str(lc) & " result ", result, lresult)
        End If

    End Sub
    ''' <summary>
    ''' Computes 2^expo mod n33 with the same square-and-multiply loop, on Object arrays whose
    ''' arithmetic is late-bound.
    ''' </summary>
    Sub Modular_2_exp_array(ByVal expo() As Object, ByVal lexpo As Object, ByVal n33() As Object, ByVal ln3 As Object, ByVal result() As Object, ByRef lresult As Object, ByRef lc As Object, ByRef ierr As Object)


        Dim i As Integer
        Dim a(ardim) As Object, b(ardim) As Object, c(ardim) As Object, d(ardim) As Object
        Dim lgarb As Integer, lgarb1 As Integer, lexpp As Integer, lbasep As Integer
        Dim string1 As String, string2 As String
        Dim print As Integer

        string1 = ""
        string2 = ""
        print = 0

        For i = 0 To ardim

            c(i) = expo(i)

        Next

        lexpp = lexpo
        lbasep = 1
        ' The base is fixed at the one-block value 2, so no base array is taken from the caller.
        d(1) = 2
        result(1) = 1 : lresult = 1 : lc = 0

        If print = 2 Then Print_array("Modular_exp_Int_array " & Str(lc) & " expo=a ", expo, lexpo)
        If print = 1 Then Print_array("Modular_exp_array " & Str(lc) & " base=x ", d, lbasep)
        If print = 1 Then Print_array("Modular_exp_array " & Str(lc) & " n ", n33, ln3)

        ierr = 0 : lc = 0

        Do


            ' Same low-block parity test as the Int64 routine, needing an even pow.
            If (c(1) Mod 2) = 1 Then

                If print = 2 Then Print_array("Modular_exp_array " & Str(lc) & " base ", d, lbasep)

                Call Mul_array(result, lresult, d, lbasep, a, lgarb)

                If print = 2 Then Print_array("Modular_exp_array " & Str(lc) & " result*base ", a, lgarb)
                If print = 2 Then Call Array_Asci(a, lgarb, string1)
                If print = 2 Then
                End If

                Call Mod_array(a, lgarb, n33, ln3, result, lresult)


                If print = 1 Then Call Array_Asci(result, lresult, string2)
                If print = 1 Then
                End If
                c(1) = c(1) - 1

            End If
            If print = 2 Then Print_array("Modular_exp_array " & Str(lc) & " expp1 ", c, lexpp)

            ' Halves the Object exponent in place through Div_2_array.
            Call Div_2_array(c, lexpp, c, lexpp, b, lgarb1)
            If print = 2 Then Print_array("Modular_exp_array " & Str(lc) & " expp2 ", c, lexpp)

            Call Mul_array(d, lbasep, d, lbasep, a, lgarb)
            Call Mod_array(a, lgarb, n33, ln3, d, lbasep)

            If print = 1 Then Print_array("Modular_exp_array " & Str(lc) & " result ", result, lresult)
            If print = 1 Then Print_array("Modular_exp_array " & Str(lc) & " expp3 ", c, lexpp)

            lc = lc + 1

        Loop Until c(1) = 0 And lexpp = 1

        If print = 1 Then Print_array("Modular_exp_array " & Str(lc) & " result ", result, lresult)
        If print = 1 Then Print_array("Modular_exp_array " & Str(lc) & " n ", n33, ln3)

        ' Up to three additions of n bring a negative-signed remainder back up, as in the Int64
        ' routine.
        If result(lresult) < 0 Then
            Call Add_array(result, lresult, n33, ln3, result, lresult)
            If print = 1 Then Print_array("Modular_exp_array " & Str(lc) & " result ", result, lresult)
        End If

        If result(lresult) < 0 Then
            Call Add_array(result, lresult, n33, ln3, result, lresult)
            If print = 1 Then Print_array("Modular_exp_array " & Str(lc) & " result ", result, lresult)
        End If

        If result(lresult) < 0 Then
            Call Add_array(result, lresult, n33, ln3, result, lresult)
            If print = 1 Then Print_array("Modular_exp_array " & Str(lc) & " result ", result, lresult)
        End If

    End Sub
    ''' <summary>
    ''' Int64 form of the power-of-two routine: 2^expo mod n33, with the base starting as the single
    ''' block 2.
    ''' </summary>
    Sub Modular_2_exp_Int_array(ByVal expo() As Int64, ByVal lexpo As Integer, ByVal n33() As Int64, ByVal ln3 As Integer, ByVal result() As Int64, ByRef lresult As Integer, ByRef lc As Integer, ByRef ierr As Integer)


        Dim i As Integer
        Dim a(ardim) As Int64, b(ardim) As Int64, c(ardim) As Int64, d(ardim) As Int64
        Dim lgarb As Integer, lgarb1 As Integer, lexpp As Integer, lbasep As Integer
        Dim string1 As String, string2 As String
        Dim print As Integer

        string1 = ""
        string2 = ""
        print = 0

        For i = 0 To ardim

            c(i) = expo(i)

        Next

        lexpp = lexpo
        lbasep = 1
        d(1) = 2
        result(1) = 1 : lresult = 1 : lc = 0

        If print = 2 Then Print_Int_array("Modular_2_exp_Int_array " & Str(lc) & " expo=a ", expo, lexpo)
        If print = 1 Then Print_Int_array("Modular_2_exp_Int_array " & Str(lc) & " base=x ", d, lbasep)
        If print = 1 Then Print_Int_array("Modular_2_exp_Int_array " & Str(lc) & " n ", n33, ln3)

        ierr = 0 : lc = 0

        Do


            If (c(1) Mod 2) = 1 Then

                If print = 2 Then Print_Int_array("Modular_2_exp_Int_array " & Str(lc) & " base ", d, lbasep)

                Call Mul_Int_array(result, lresult, d, lbasep, a, lgarb)

                If print = 2 Then Print_Int_array("Modular_2_exp_Int_array " & Str(lc) & " result*base ", a, lgarb)
                If print = 2 Then Call Array_Int_Asci(a, lgarb, string1)
                If print = 2 Then
                End If

                Call Mod_Int_array(a, lgarb, n33, ln3, result, lresult)


                If print = 1 Then Call Array_Int_Asci(result, lresult, string2)
                If print = 1 Then
                End If
                c(1) = c(1) - 1

            End If
            If print = 2 Then Print_Int_array("Modular_2_exp_Int_array " & Str(lc) & " expp1 ", c, lexpp)

            ' Halves the exponent in place; the loop ends once it is one zero block.
            Call Div_2_Int_array(c, lexpp, c, lexpp, b, lgarb1)
            If print = 2 Then Print_Int_array("Modular_2_exp_Int_array " & Str(lc) & " expp2 ", c, lexpp)

            Call Mul_Int_array(d, lbasep, d, lbasep, a, lgarb)
            Call Mod_Int_array(a, lgarb, n33, ln3, d, lbasep)

            If print = 1 Then Print_Int_array("Modular_2_exp_Int_array " & Str(lc) & " result ", result, lresult)
            If print = 1 Then Print_Int_array("Modular_2_exp_Int_array " & Str(lc) & " expp3 ", c, lexpp)

            lc = lc + 1

        Loop Until c(1) = 0 And lexpp = 1

        If print = 1 Then Print_Int_array("Modular_2_exp_Int_array " & Str(lc) & " result ", result, lresult)
        If print = 1 Then Print_Int_array("Modular_2_exp_Int_array " & Str(lc) & " n ", n33, ln3)

        ' At most three additions of n are made to a result whose top block is negative.
        If result(lresult) < 0 Then
            Call Add_Int_array(result, lresult, n33, ln3, result, lresult)
            If print = 1 Then Print_Int_array("Modular_2_exp_Int_array " & Str(lc) & " result ", result, lresult)
        End If

        If result(lresult) < 0 Then
            Call Add_Int_array(result, lresult, n33, ln3, result, lresult)
            If print = 1 Then Print_Int_array("Modular_2_exp_Int_array " & Str(lc) & " result ", result, lresult)
        End If

        If result(lresult) < 0 Then
            Call Add_Int_array(result, lresult, n33, ln3, result, lresult)
            If print = 1 Then Print_Int_array("Modular_2_exp_Int_array " & Str(lc) & " result ", result, lresult)
        End If


    End Sub
    ''' <summary>
    ''' Multiplies two signed block arrays into out1 by schoolbook multiplication in base pow, with
    ''' the sign handled apart from the magnitudes.
    ''' </summary>
    Sub Mul_array(ByVal in1() As Object, ByVal lin1 As Object, ByVal in2() As Object, ByVal lin2 As Object, ByVal out1() As Object, ByRef lout1 As Object)

        Dim i As Integer, j As Integer, c As Double
        Dim m As Object, n As Object, pos As Integer
        Dim a(ardim) As Object
        Dim y As Double, x As Double, x2 As Double
        Dim asign1 As Object, asign2 As Object
        Dim asign0 As Integer

        Dim print As Integer
        print = 0
        Imask = ""

        asign0 = 1
        ' The top blocks are saved because they carry the signs and are overwritten with their
        ' absolute values below.
        asign1 = in1(lin1)
        asign2 = in2(lin2)

        ' Arrays are references even when passed ByVal, so this negation changes the caller's
        ' array until the top blocks are restored after the product.
        If asign1 < 0 Then
            in1(lin1) = -in1(lin1)
            asign0 = -1
        End If

        If asign2 < 0 Then
            in2(lin2) = Math.Abs(in2(lin2))
            asign0 = -1 * asign0
        End If

        If print = 1 Then Print_array("Mul_array in1", in1, lin1)
        If print = 1 Then Print_array("Mul_array in2", in2, lin2)


        ' A product of lin1 and lin2 blocks fits in at most lin1+lin2 blocks, so that range is
        ' cleared as the accumulator.
        j = lin1 + lin2

        For i = 1 To j

            a(i) = 0

        Next


        ' Example with pow 100: in1 blocks {34,12} (1234) times in2 {56}: m=1 gives 1904, so
        ' a(1)=4 and a(2)=19; m=2 gives 672+19=691, so a(2)=91 and a(3)=6, i.e. 69104.
        For m = 1 To lin1
            For n = 1 To lin2

                pos = m + n - 1

                y = in2(n)
                ' The block product plus the accumulated block is carried through a Double, so pow
                ' must keep pow*pow+pow inside the exactly representable range of a Double.
                c = in1(m) * y + a(pos)

                x = Int(c / pow)
                x2 = c - x * pow
                a(pos) = x2

                ' The high part of the first split is added to the next block and split again so
                ' that block stays below pow.
                c = a(pos + 1) + x
                x = Int(c / pow)
                x2 = c - x * pow
                a(pos + 1) = x2

                ' The carry out of pos+1 is added unsplit to pos+2; later iterations whose pos or
                ' pos+1 reach that index normalise it.
                a(pos + 2) = a(pos + 2) + x

            Next
        Next


        ' Leading zero blocks are trimmed. When both top blocks are non-zero, the product has at
        ' least lin1+lin2-1 blocks, and a zero input gives a zero of length 1.
        Do While j > 1 And a(j) = 0 : j = j - 1 : Loop
        ' The sign goes onto the trimmed top block, so a zero product stays zero whatever the
        ' input signs.
        If asign0 < 1 Then a(j) = a(j) * -1
        ' Restoring the saved top blocks undoes the in-place negation, leaving the caller's inputs
        ' as they were passed.
        in1(lin1) = asign1
        in2(lin2) = asign2

        ' Indexes 0 through j are copied, so out1 needs at least j+1 elements.
        For i = 0 To j

            out1(i) = a(i)

        Next

        lout1 = j

        If print = 1 Then Print_array("Mul_array out1", out1, lout1)
        If print = 1 Then
        End If
    End Sub


    ''' <summary>
    ''' Earlier multiplier with the same block algorithm, using an Int64 carry instead of a Double.
    ''' </summary>
    Sub Mul_array_old(ByVal p1() As Object, ByVal lp1 As Object, ByVal p2() As Object, ByVal lp2 As Object, ByVal out1() As Object, ByRef lout1 As Object)

        Dim i As Object, j As Integer, n As Object, carry As Int64
        Dim garb(ardim) As Object
        Dim garb1 As Int64, garb2 As Int64
        Dim pp1 As Integer
        Dim asign1 As Object, asign2 As Object
        Dim asign0 As Integer

        Dim print As Integer
        print = 0

        asign0 = 1
        asign1 = p1(lp1)
        asign2 = p2(lp2)

        If asign1 < 0 Then
            p1(lp1) = -p1(lp1)
            asign0 = -1
        End If

        If asign2 < 0 Then
            p2(lp2) = Math.Abs(p2(lp2))
            asign0 = -1 * asign0
        End If

        If print = 1 Then Print_array("Mul_array p1", p1, lp1)
        If print = 1 Then Print_array("Mul_array p2", p2, lp2)

        pp1 = 1

        ' One block past lp1+lp2 is cleared so the second carry at j+2 always lands on a zeroed
        ' cell.
        For i = 1 To lp1 + lp2 + 1

            garb(i) = 0

        Next


        For i = 1 To lp1
            For n = 1 To lp2

                j = i + n - 1
                ' The block product and accumulated block are combined in the Int64 carry before
                ' being split by pow.
                carry = p1(i) * p2(n) + garb(j)
                garb2 = Int(carry / pow)
                garb1 = garb2 * pow
                garb(j) = carry - garb1
                carry = garb(j + 1) + garb2
                garb2 = Int(carry / pow)
                garb1 = garb2 * pow
                garb(j + 1) = carry - garb1
                garb(j + 2) = garb(j + 2) + garb2


            Next
        Next

        ' Scans down for the highest positive block; when every block is zero pp1 keeps its
        ' default of 1, giving a one-block zero.
        For i = lp1 + lp2 + 1 To 1 Step -1

            If garb(i) > 0 Then pp1 = i : Exit For

        Next

        For i = 0 To pp1

            out1(i) = garb(i)

        Next

        lout1 = pp1
        ' The sign is applied to the top copied block after the copy, so the internal garb array
        ' stays unsigned.
        If asign0 < 1 Then out1(lout1) = out1(lout1) * -1
        p1(lp1) = asign1
        p2(lp2) = asign2

        If print = 1 Then Print_array("Mul_array p3", garb, pp1)
        If print = 1 Then
        End If


    End Sub

End Module
