' Computes modular powers with square-and-multiply: 2 to a multi-limb exponent, in Object-array
' and Long-array versions, and a scalar x to the a mod n. Numbers are arrays whose index 1 holds
' the lowest limb in base pow, with the length kept separately and a sign carried by the top limb.
' Each pass multiplies the result by the running base when the exponent is odd, halves the
' exponent, and squares the base; Mul_array and Mul_Int_array form the products and Mod_array and
' Mod_Int_array reduce them by n33. Mul_2_array doubles an array number with carry propagation.
Imports System.Math
Partial Module Module1
    ''' <summary>
    ''' ierr is always set to 0 and lc returns the number of loop passes. With mask fixed at 0, none
    ''' of the print branches run.
    ''' </summary>
    Sub Modular_2_exp_array(ByVal expo() As Object, ByVal lexpo As Object, ByVal n33() As Object, ByVal ln3 As Object, ByVal result() As Object, ByRef lresult As Object, ByRef lc As Object, ByRef ierr As Object)

        'ierr = 0 OK
        'ierr = 1 problem
        'computes result = (2**expo) mod n33

        Dim base(100) As Object
        Dim expp(ardim) As Object
        Dim expp1(ardim) As Object
        Dim a(ardim) As Object
        Dim lbase As Integer
        Dim remainder As Integer
        Dim lexpp As Integer
        Dim lmulout As Integer
        Dim StringA As String = ""
        Dim StringR As String = ""
        Dim mask As Integer = 0 ' 0 no print 1 print 2 debug testing
        Dim l As Integer
        ' The exponent is copied into the local expp1 because the loop halves it in place. This
        ' needs expo to have at least ardim+1 elements.
        For l = 0 To ardim
            expp1(l) = expo(l)
        Next
        lexpp = lexpo
        ' The running base a starts as the one-limb number 2 and result starts as 1.
        lbase = 1
        a(1) = 2
        result(1) = 1
        lresult = 1
        lc = 0

        If mask = 2 Then
            Print_array("Modular_exp_Int_array " + Str(lc) + " expo=a ", expo, lexpo)
        End If
        If mask = 1 Then
            Print_array("Modular_exp_array " + Str(lc) + " base=x ", a, lbase)
        End If
        If mask = 1 Then
            Print_array("Modular_exp_array " + Str(lc) + " n ", n33, ln3)
        End If

        ierr = 0
        lc = 0
        ' Example with one-limb numbers, 2^5 mod 7. Pass 1: result=2, exp 4→2, a=4. Pass 2: exp
        ' 2→1, a=16 mod 7=2. Pass 3: result=4, exp 1→0, a=4. It stops with result 4=32 mod 7 and
        ' lc=3.
        Do

            ' Only the lowest limb's parity is tested. An odd low limb is at least 1, so
            ' subtracting 1 never borrows from higher limbs.
            If expp1(1) Mod 2 = 1 Then
                'result = (result*base) mod n33
                If mask = 2 Then
                    Print_array("Modular_exp_array " + Str(lc) + " base ", a, lbase)
                End If
                Mul_array(result, lresult, a, lbase, base, lmulout)
                If mask = 2 Then
                    Print_array("Modular_exp_array " + Str(lc) + " result*base ", base, lmulout)
                End If
                If mask = 2 Then
                    Array_Asci(base, lmulout, StringA)
                End If
                ' The unreduced product in the scratch array base is reduced by n33 straight back
                ' into result.
                Mod_array(base, lmulout, n33, ln3, result, lresult)
                If mask = 1 Then
                    Array_Asci(result, lresult, StringR)
                End If

                expp1(1) = expp1(1) - 1
            End If
            If mask = 2 Then
                Print_array("Modular_exp_array " + Str(lc) + " expp1 ", expp1, lexpp)
            End If


            ' expp1 and lexpp are passed as both source and destination, so the exponent and its
            ' length are replaced by the halved value.
            Div_2_array(expp1, lexpp, expp1, lexpp, expp, remainder)
            If mask = 2 Then
                Print_array("Modular_exp_array " + Str(lc) + " expp2 ", expp1, lexpp)
            End If
            'base=(base*base) mod n33
            Mul_array(a, lbase, a, lbase, base, lmulout)
            ' The squared base is built in the scratch array base, then reduced by n33 back into
            ' a. The base array is reused as scratch for both products.
            Mod_array(base, lmulout, n33, ln3, a, lbase)
            If mask = 1 Then
                Print_array("Modular_exp_array " + Str(lc) + " result ", result, lresult)
            End If

            If mask = 1 Then
                Print_array("Modular_exp_array " + Str(lc) + " expp3 ", expp1, lexpp)
            End If
            ' The loop keeps going until the exponent is a single limb equal to zero.
            lc = lc + 1



        Loop While expp1(1) <> 0 Or lexpp > 1
        If mask = 1 Then
            Print_array("Modular_exp_array " + Str(lc) + " result ", result, lresult)
        End If
        If mask = 1 Then
            Print_array("Modular_exp_array " + Str(lc) + " n ", n33, ln3)
        End If

        ' A negative top limb marks a negative result; each of the three checks adds n33 once, so
        ' a result is lifted by at most three times n33.
        If result(lresult) < 0 Then
            Add_array(result, lresult, n33, ln3, result, lresult)
            If mask = 1 Then
                Print_array("Modular_exp_array " + Str(lc) + " result ", result, lresult)
            End If
        End If

        If result(lresult) < 0 Then
            Add_array(result, lresult, n33, ln3, result, lresult)
            If mask = 1 Then
                Print_array("Modular_exp_array " + Str(lc) + " result ", result, lresult)
            End If
        End If

        If result(lresult) < 0 Then
            Add_array(result, lresult, n33, ln3, result, lresult)
            If mask = 1 Then
                Print_array("Modular_exp_array " + Str(lc) + " result ", result, lresult)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same algorithm as Modular_2_exp_array on Long arrays, using the Int variants of the
    ''' multiply, reduce, halve and add helpers.
    ''' </summary>
    Sub Modular_2_exp_Int_array(ByVal expo() As Long, ByVal lexpo As Integer, ByVal n33() As Long, ByVal ln3 As Integer, ByVal result() As Long, ByRef lresult As Integer, ByRef lc As Integer, ByRef ierr As Integer)

        'ierr = 0 OK
        'ierr = 1 problem
        'computes result = (2**expo) mod n33
        Dim lbase As Object, remainder As Single
        Dim base(100) As Long
        Dim expp(ardim) As Long
        Dim expp1(ardim) As Long
        Dim a(ardim) As Long
        Dim lexpp As Object
        Dim lmulout As Single
        Dim StringA As String = ""
        Dim StringR As String = ""
        Dim mask As Single = 0 ' 0 no print 1 print 2 debug testing
        Dim l As Integer
        ' The copy is local so that halving the exponent in place leaves the caller's expo
        ' unchanged.
        For l = 0 To ardim
            expp1(l) = expo(l)
        Next
        lexpp = lexpo
        lbase = 1
        a(1) = 2
        result(1) = 1
        lresult = 1
        lc = 0

        If mask = 2 Then
            Print_Int_array("Modular_exp_Int_array " + Str(lc) + " expo=a ", expo, lexpo)
        End If
        If mask = 1 Then
            Print_Int_array("Modular_exp_Int_array " + Str(lc) + " base=x ", a, lbase)
        End If
        If mask = 1 Then
            Print_Int_array("Modular_exp_Int_array " + Str(lc) + " n ", n33, ln3)
        End If

        ierr = 0
        lc = 0
        Do

            ' As in the Object version, an odd low limb is decremented without any borrow.
            If expp1(1) Mod 2 = 1 Then
                'result = (result*base) mod n33
                If mask = 2 Then
                    Print_Int_array("Modular_exp_Int_array " + Str(lc) + " base ", a, lbase)
                End If
                Mul_Int_array(result, lresult, a, lbase, base, lmulout)
                If mask = 2 Then
                    Print_Int_array("Modular_exp_Int_array " + Str(lc) + " result*base ", base, lmulout)
                End If
                If mask = 2 Then
                    Array_Int_Asci(base, lmulout, StringA)
                End If
                Mod_Int_array(base, lmulout, n33, ln3, result, lresult)
                If mask = 1 Then
                    Array_Int_Asci(result, lresult, StringR)
                End If

                expp1(1) = expp1(1) - 1
            End If
            If mask = 2 Then
                Print_Int_array("Modular_2_exp_Int_array " + Str(lc) + " expp1 ", expp1, lexpp)
            End If


            ' Halves the exponent in place; the loop test then checks the new low limb and length.
            Div_2_Int_array(expp1, lexpp, expp1, lexpp, expp, remainder)
            If mask = 2 Then
                Print_Int_array("Modular_2_exp_Int_array " + Str(lc) + " expp2 ", expp1, lexpp)
            End If
            'base=(base*base) mod n33
            Mul_Int_array(a, lbase, a, lbase, base, lmulout)
            Mod_Int_array(base, lmulout, n33, ln3, a, lbase)
            If mask = 1 Then
                Print_Int_array("Modular_2_exp_Int_array " + Str(lc) + " result ", result, lresult)
            End If

            If mask = 1 Then
                Print_Int_array("Modular_2_exp_Int_array " + Str(lc) + " expp3 ", expp1, lexpp)
            End If
            lc = lc + 1


        Loop While expp1(1) <> 0 Or lexpp > 1
        If mask = 1 Then
            Print_Int_array("Modular_2_exp_Int_array " + Str(lc) + " result ", result, lresult)
        End If
        If mask = 1 Then
            Print_Int_array("Modular_2_exp_Int_array " + Str(lc) + " n ", n33, ln3)
        End If

        ' Up to three additions of n33 bring a result with a negative top limb back toward range.
        If result(lresult) < 0 Then
            Add_Int_array(result, lresult, n33, ln3, result, lresult)
            If mask = 1 Then
                Print_Int_array("Modular_2_exp_Int_array " + Str(lc) + " result ", result, lresult)
            End If
        End If

        If result(lresult) < 0 Then
            Add_Int_array(result, lresult, n33, ln3, result, lresult)
            If mask = 1 Then
                Print_Int_array("Modular_2_exp_Int_array " + Str(lc) + " result ", result, lresult)
            End If
        End If

        If result(lresult) < 0 Then
            Add_Int_array(result, lresult, n33, ln3, result, lresult)
            If mask = 1 Then
                Print_Int_array("Modular_2_exp_Int_array " + Str(lc) + " result ", result, lresult)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Scalar square-and-multiply over Object values; MODDP is called with n for every multiply and
    ''' square. lc counts passes and ierr is set to 0 before MODDP receives it.
    ''' </summary>
    Sub modular_pow(ByVal x, ByVal a, ByVal n, ByRef result, ByRef lc, ByRef ierr)
        Dim remainder

        'ierr = 0 OK
        'ierr = 1 problem
        'computes result = (x**a) mod n


        'result = (x^a mod n)
        'base = x
        'exp = a
        result = 1
        Dim exp = a
        Dim base = x
        ierr = 0
        lc = 0

        ' The body runs at least once. With a=0 the remainder is 0 and exp becomes 0, so the loop
        ' stops with result still 1.
        Do
            Dim expp
            ' The remainder is found as exp-2*Int(exp/2); for exp=5, expp=2 and remainder=1.
            expp = Int(exp / 2)
            remainder = exp - 2 * expp
            If (remainder = 1) Then
                result = MODDP(result, base, n, ierr)
                exp = exp - 1
            End If

            ' After an odd step exp is even, so this division is exact; 5 becomes 4 and then 2.
            exp = exp / 2
            base = MODDP(base, base, n, ierr)
            lc = lc + 1


        Loop While (exp <> 0)
    End Sub

    ''' <summary>
    ''' Writes 2*p1 into p2 and sets lp2 to the index of the highest positive limb, or 0 if there is
    ''' none.
    ''' </summary>
    Sub Mul_2_array(ByVal p1() As Object, ByVal lp1 As Object, ByVal p2() As Object, ByRef lp2 As Object)
        Dim mask, l, carry, carry1, modulo As Object
        Dim p3(100) As Long
        mask = 0
        For l = 1 To lp1 + 1
            p3(l) = 0
        Next


        'mult l1
        For l = 1 To lp1 + 1
            carry = 0
            ' Each limb is doubled and added to the carry already stored from the limb below. A
            ' limb of pow-1 becomes 2*pow-2, which splits into a limb of pow-2 and a carry of 1.
            p3(l) = p3(l) + p1(l) * 2
            carry = p3(l)
            'take carry
            modulo = Int(carry / pow)
            carry1 = carry - modulo * pow
            carry = Int(carry / pow)
            p3(l) = carry1

            p3(l + 1) = p3(l + 1) + carry

        Next

        carry = 0
        'find the highest nonzero coeff
        For l = lp1 + 1 To 1 Step -1
            If ((p3(l) > 0) And (carry = 0)) Then
                carry = l

            End If
            p2(l) = p3(l)
        Next
        lp2 = carry
        If mask = 1 Then
            Print_array("Mul 2 array " + Str(lp2) + " p2", p2, lp2)
        End If
        Return

    End Sub

    ''' <summary>
    ''' Schoolbook product of two signed array numbers into out1, with length lout1. The sign of
    ''' each input is read from its top limb.
    ''' </summary>
    Sub Mul_array(ByVal in1() As Object, ByVal lin1 As Object, ByVal in2() As Object, ByVal lin2 As Object, ByVal out1() As Object, ByRef lout1 As Object)

        'can handle negative

        Dim mask, l As Integer
        Dim out2(100) As Object
        Dim lindex, lsum As Integer
        Dim xc, fc, mc As Double
        Dim ain1, ain2 As Object
        Dim lorig As Integer
        mask = 0
        Imask = ""
        lorig = 1
        ' The original top limbs are saved so that the inputs can be made positive for the
        ' multiply and restored afterwards.
        ain1 = in1(lin1)
        ain2 = in2(lin2)
        If ain1 < 0 Then
            in1(lin1) = -in1(lin1)
            lorig = -1

        End If
        ' The test uses the saved ain2, so squaring with the same array passed twice still works.
        ' The top limb is negated once and lorig ends at (-1)*(-1)=1.
        If ain2 < 0 Then
            in2(lin2) = Math.Abs(in2(lin2))
            lorig = lorig * -1

        End If
        If mask = 1 Then
            Print_array("Mul_array in1", in1, lin1)
        End If
        If mask = 1 Then
            Print_array("Mul_array in2", in2, lin2)
        End If

        lsum = lin1 + lin2
        For l = 1 To lsum

            out2(l) = 0
        Next


        ' For each pair of limbs m and n, the product lands at m+n-1. Its overflow is normalised
        ' into the next limb, and any remaining carry is added unnormalised two limbs up.
        For m = 1 To lin1
            For n = 1 To lin2
                lindex = m + n - 1
                mc = in2(n)
                xc = in1(m) * mc + out2(lindex)
                fc = Int(xc / pow)
                out2(lindex) = xc - fc * pow
                xc = out2(lindex + 1) + fc
                fc = Int(xc / pow)
                out2(lindex + 1) = xc - fc * pow
                out2(lindex + 2) = out2(lindex + 2) + fc

            Next


        Next
        ' Leading zero limbs are trimmed. Nonzero top limbs leave at most one; a zero input, such as
        ' a zero quotient, leaves a zero of length 1.
        Do While lsum > 1 And out2(lsum) = 0
            lsum = lsum - 1
        Loop
        ' The sign is applied to the top limb only. For 3 times -4 with pow above 12: out2(1)=12,
        ' lsum trims from 2 to 1, and the result is -12.
        If lorig < 1 Then
            out2(lsum) = out2(lsum) * -1
        End If
        ' Restores the callers' top limbs, including their original signs.
        in1(lin1) = ain1
        in2(lin2) = ain2
        For l = 0 To lsum
            out1(l) = out2(l)
        Next
        lout1 = lsum
        If mask = 1 Then
            Print_array("Mul_array out1", out1, lout1)
        End If
        Return

    End Sub


End Module
