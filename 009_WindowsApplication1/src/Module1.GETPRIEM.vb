' Works on multi-limb integers held in arrays whose element 1 is the least significant limb in
' base pow, with the count of used limbs passed alongside. The Geta_mod2 routines double a
' residue, reduce it modulo n and count the exponent r3 until the residue matches a target
' (Test_Int_array_Simple returns 0), optionally repeating the whole search to time it. The
' GETPRIEM routines step an odd candidate by 2 until trial division by odd divisors finds no
' factor before the divisor's square passes it. Mod_array keeps only the remainder of Div_array.
' The routines read module-level ardim, pow, amax and Geta_mod2_Int_array_test, and write shared
' Getapar1 to Getapar4, two, ltwo and Lcp.
Partial Module Module1

    ' **********************************************************************************************
    '
    ' GETA_MOD2_Int_ARRAY får som input två arrayer
    ' xval och n med längden 1 + lxval respektive 1 + ln.

    Public Sub Geta_mod2_Int_Array(ByVal xval() As Int64, ByVal lxval As Integer, ByVal aa() As Int64, ByRef laa As Integer, ByVal n() As Int64, ByVal ln As Integer, ByVal ierr As Integer)
        Dim icnt, tim2, i, nm1 As Integer
        Dim r3, r4, ll, dw1, dw2, tim1, L As Object
        Dim pa As String = ""

        ' r1 holds the running residue of 2^r3 modulo n, n1 a working copy of the modulus and n2
        ' the difference during subtraction, all sized by the module-level ardim.
        Dim r1() As Int64 = New Int64(ardim) {}
        Dim n1() As Int64 = New Int64(ardim) {}
        Dim n2() As Int64 = New Int64(ardim) {}

        Dim prin As Object
        r3 = 0
        prin = 1
        tim1 = Timer
        ' The search is repeated Geta_mod2_Int_array_test times for timing; a count of 0 means one
        ' ordinary run.
        tim2 = Geta_mod2_Int_array_test
        If tim2 = 0 Then tim2 = 1
        For icnt = 1 To tim2
            For i = 0 To ln
                n1(i) = n(i)
            Next
            ' prin is set back to 0 on every repetition, overriding the 1 above, so the print
            ' calls stay inactive.
            prin = 0
            L = 0
            If prin = 1 Then _
            Print_Int_array("Geta_mod2_Int_array Start " + Str(L) + " xval ", xval, lxval)
            If prin = 1 Then _
            Print_Int_array("Geta_mod2_Int_array Start " + Str(L) + " n ", n, ln)
            ' The residue starts as 2, that is 2^1, with one limb and r3 = 1.
            r1(1) = 2

            nm1 = 1
            ' ll is the parity of the target's lowest limb; a residue whose lowest limb has the
            ' other parity cannot match it.
            ll = xval(1) Mod 2
            r3 = 1
            Do
                r3 = r3 + 1
                dw1 = 0
                ' Doubles r1 from the least significant limb upward, carrying 1 into the next limb
                ' when a doubled limb reaches pow; a carry out of the top limb adds a new limb
                ' holding 1. If pow were 10000, a limb of 6000 would become 2000 and pass 1
                ' upward.
                For i = 1 To nm1
                    r1(i) = dw1 + r1(i) * 2
                    dw1 = 0
                    If r1(i) >= pow Then r1(i) = r1(i) - pow : dw1 = 1

                Next
                If dw1 = 1 Then nm1 = nm1 + 1 : r1(nm1) = 1
                r4 = Test_Int_array_Simple(r1, nm1, n1, ln)
                ' A positive comparison against n1 subtracts n1 once; doubling a value below n
                ' gives less than 2n, so one subtraction brings it back below n.
                If r4 > 0 Then
                    For i = 1 To nm1
                        ' Borrow: when r1's limb is smaller than n1's, 1 is taken from r1's next
                        ' limb in place and pow is added here, so limbs (3, 5) minus (7, 2) give
                        ' pow + 3 - 7 and then 4 - 2.
                        If r1(i) >= n1(i) Then
                            n2(i) = r1(i) - n1(i)
                        Else
                            r1(i + 1) = r1(i + 1) - 1
                            n2(i) = pow + r1(i) - n1(i)
                        End If
                    Next
                    dw2 = 0
                    ' Copies the difference back while scanning from the top, so dw2 ends as the
                    ' index of the highest nonzero limb and becomes the length; a zero difference
                    ' leaves nm1 at 0.
                    For i = nm1 To 1 Step -1
                        If n2(i) > 0 And dw2 = 0 Then dw2 = i
                        r1(i) = n2(i)
                    Next
                    nm1 = dw2

                    ' After a reduction the residue keeps being doubled and reduced, with r3
                    ' counted up and no target comparison, while its low-limb parity differs from
                    ' ll. For n = 11 and target 6, the residue 9 at r3 = 6 is odd, so this loop
                    ' gives 7, 3 and then 6 at r3 = 9.
                    Do While (r1(1) Mod 2) <> ll
                        r3 = r3 + 1
                        dw1 = 0
                        For i = 1 To nm1
                            r1(i) = dw1 + r1(i) * 2
                            dw1 = 0
                            If r1(i) >= pow Then r1(i) = r1(i) - pow : dw1 = 1

                        Next
                        If dw1 = 1 Then nm1 = nm1 + 1 : r1(nm1) = 1
                        r4 = Test_Int_array_Simple(r1, nm1, n1, ln)
                        If r4 > 0 Then
                            For i = 1 To nm1
                                If r1(i) >= n1(i) Then
                                    n2(i) = r1(i) - n1(i)
                                Else
                                    r1(i + 1) = r1(i + 1) - 1
                                    n2(i) = pow + r1(i) - n1(i)
                                End If
                            Next
                            dw2 = 0
                            For i = nm1 To 1 Step -1
                                If n2(i) > 0 And dw2 = 0 Then dw2 = i
                                r1(i) = n2(i)
                            Next
                            nm1 = dw2

                        End If
                    Loop
                End If

                ' The target comparison happens only here; the search stops when it returns 0 or
                ' when r3 passes amax + 1.
                r4 = Test_Int_array_Simple(r1, nm1, xval, lxval)

                If prin = 1 Then Array_Int_Asci(r1, nm1, pa)
            Loop Until r4 = 0 Or r3 > amax + 1

            ' Passing the limit returns at once, leaving aa and laa unchanged and skipping the
            ' timing block.
            If r3 > amax + 1 Then
                Return
            Else
                ' The exponent is stored as a one-limb array.
                aa(1) = r3
                laa = 1
            End If

        Next

        ' dum is the average milliseconds per repetition: Timer's seconds difference times 1000,
        ' divided by tim2. The time and the last exponent go to Getapar1 and Getapar2.
        If Geta_mod2_Int_array_test > 0 Then
            Dim tim3
            Dim dum
            tim3 = Timer
            dum = (tim3 - tim1) * 1000 / tim2
            Getapar1 = Str(dum)
            Getapar2 = Str(r3)
            ierr = 99
        End If


    End Sub

    ' **********************************************************************************************
    '
    ' GETA_MOD2_Int_ARRAY_Simple får som input två arrayer
    ' xval och n med längden 1 + lxval respektive 1 + ln.

    Public Sub Geta_mod2_Int_Array_Simple(ByVal xval() As Int64, ByVal lxval As Integer, ByVal aa() As Int64, ByRef laa As Integer, ByVal n() As Int64, ByVal ln As Integer, ByRef ierr As Integer)
        Dim icnt, tim2, nm1 As Integer
        Dim r3, r4, ll, dw1, dw2, tim1, L As Object
        Dim pa As String = ""
        Dim pc As String = ""
        Dim r1() As Int64 = New Int64(ardim) {}
        Dim n1() As Int64 = New Int64(ardim) {}
        Dim n2() As Int64 = New Int64(ardim) {}
        Dim x1() As Int64 = New Int64(ardim) {}
        Dim prin As Object
        Dim i As Integer
        prin = 0
        r3 = 0
        tim1 = Timer
        tim2 = Geta_mod2_Int_array_test
        If tim2 = 0 Then tim2 = 1
        For icnt = 1 To tim2
            ' Target and modulus are recopied into x1 and n1 on each repetition, and the final
            ' comparison uses x1.
            For i = 0 To lxval
                x1(i) = xval(i)
            Next
            For i = 0 To ln
                n1(i) = n(i)
            Next

            L = 0

            ' Start-up printing is limited to the first repetition, and prin stays 0.
            If icnt = 1 Then
                If prin = 1 Then _
                Print_Int_array("Geta_mod2_Int_array_Simple Start " + Str(L) + " xval ", xval, lxval)
                If prin = 1 Then _
                Print_Int_array("Geta_mod2_Int_array_Simple Start " + Str(L) + " n ", n, ln)

            End If
            ' Same doubling, subtraction, borrow and length steps as Geta_mod2_Int_Array, starting
            ' from 2^1.
            r1(1) = 2

            nm1 = 1
            ll = xval(1) Mod 2
            r3 = 1
            Do
                r3 = r3 + 1
                dw1 = 0
                For i = 1 To nm1
                    r1(i) = dw1 + r1(i) * 2
                    dw1 = 0
                    If r1(i) >= pow Then r1(i) = r1(i) - pow : dw1 = 1

                Next
                If dw1 = 1 Then nm1 = nm1 + 1 : r1(nm1) = 1
                r4 = Test_Int_array_Simple(r1, nm1, n1, ln)
                If r4 > 0 Then
                    For i = 1 To nm1
                        If r1(i) >= n1(i) Then
                            n2(i) = r1(i) - n1(i)
                        Else
                            r1(i + 1) = r1(i + 1) - 1
                            n2(i) = pow + r1(i) - n1(i)
                        End If
                    Next
                    dw2 = 0
                    For i = nm1 To 1 Step -1
                        If n2(i) > 0 And dw2 = 0 Then dw2 = i
                        r1(i) = n2(i)

                    Next
                    nm1 = dw2

                    ' Same parity skip: exponents whose reduced residue has the wrong low-limb
                    ' parity are counted but not compared.
                    Do While (r1(1) Mod 2) <> ll
                        r3 = r3 + 1
                        dw1 = 0
                        For i = 1 To nm1
                            r1(i) = dw1 + r1(i) * 2
                            dw1 = 0
                            If r1(i) >= pow Then r1(i) = r1(i) - pow : dw1 = 1

                        Next
                        If dw1 = 1 Then nm1 = nm1 + 1 : r1(nm1) = 1
                        r4 = Test_Int_array_Simple(r1, nm1, n1, ln)
                        If r4 > 0 Then
                            For i = 1 To nm1
                                If r1(i) >= n1(i) Then
                                    n2(i) = r1(i) - n1(i)
                                Else
                                    r1(i + 1) = r1(i + 1) - 1
                                    n2(i) = pow + r1(i) - n1(i)
                                End If
                            Next
                            dw2 = 0
                            For i = nm1 To 1 Step -1
                                If n2(i) > 0 And dw2 = 0 Then dw2 = i
                                r1(i) = n2(i)
                            Next
                            nm1 = dw2
                        End If
                    Loop
                End If
                r4 = Test_Int_array_Simple(r1, nm1, x1, lxval)
                If prin = 1 And r3 < 10 Then Array_Int_Asci(r1, nm1, pa)
            Loop Until r4 = 0 Or r3 > amax + 1

            ' On passing amax + 1, aa, laa and the timing results are left untouched.
            If r3 > amax + 1 Then
                Return
            Else
                aa(1) = r3
                laa = 1
            End If

        Next

        ' Here the time is formatted by USINGX with "##,####" into Getapar3 and the exponent goes
        ' to Getapar4; ierr is ByRef, so 99 reaches the caller whenever timing ran.
        If Geta_mod2_Int_array_test > 0 Then
            Dim tim3
            Dim dum
            tim3 = Timer
            dum = (tim3 - tim1) * 1000 / tim2
            USINGX(dum, "##,####", pc)
            Getapar3 = pc
            Getapar4 = Str(r3)
            ierr = 99
        End If


    End Sub

    ' **********************************************************************************************
    ' GETPRIEM_array
    '
    ' GETPRIEM_array ger givet argumentet in1 det minsta udda primtalet som är större än eller lika med in1.
    '
    ''' <summary>
    ''' Tries odd divisors n from 3 while n*n &lt;= a, and a composite a moves on by 2. For example,
    ''' 25 fails at 5, 27 fails at 3, and 29 passes once 7*7 &gt; 29. Steps of 2 keep the parity, so
    ''' a1 should be odd.
    ''' </summary>
    Public Sub GETPRIEM(ByVal a1, ByRef a2, ByRef n)
        Dim a
        Dim r1
        a = a1
        ' a2 stays 0 until a prime is found; n goes back to the caller as the last divisor tried,
        ' the first odd n whose square exceeds a2.
        n = 1
        a2 = 0
        Do
            n = 1
            Do
                n = n + 2
                r1 = Int(a / n)
            Loop Until (n * r1 = a) Or (n * n > a)
            If (n * n > a) Then
                a2 = a
                Exit Do
            End If
            a = a + 2
            r1 = Int(a / ardim)
        Loop
    End Sub
    ''' <summary>
    ''' Object-limb version of the prime search: copies in1 into Lar1 as the candidate, tries
    ''' divisors 3, 5, 7 and so on in Lar3, and returns only after a candidate is accepted, with no
    ''' upper bound on candidates.
    ''' </summary>
    Public Sub GETPRIEM_array(ByVal in1() As Object, ByVal lin1 As Object, ByRef out1() As Object, ByRef lout1 As Object)
        Dim r1, r2, r3, r4, r5, r6 As Integer
        Dim r7 As Object
        ' Lar1 is the candidate, Lar3 the trial divisor, Lar4 and Lar5 the quotient and remainder
        ' from Div_array, and Lar6 the divisor squared.
        Dim Lar1() As Object = New Object(ardim) {}
        Dim Lar3() As Object = New Object(ardim) {}
        Dim Lar4() As Object = New Object(ardim) {}
        Dim Lar5() As Object = New Object(ardim) {}
        Dim Lar6() As Object = New Object(ardim) {}
        Lar1(0) = 0
        Lar3(0) = 0
        Lar4(0) = 0
        Lar5(0) = 0
        Lar6(0) = 0
        Dim pa1 As String = ""
        Dim pa2 As String = ""
        Dim dum1 As String = ""
        Dim pr1 As String = ""
        Dim dum2 As String = ""
        Dim pr2 As String = ""
        Dim dum3 As String = ""
        Dim prin As Integer
        prin = 0

        ' Copying starts at element 1, so Lar1(0) keeps the 0 set above.
        For i = 1 To lin1
            Lar1(i) = in1(i)
        Next
        r1 = lin1
        If (prin = 1) Then Array_Asci(Lar1, r1, pa1)

        Lar3(1) = 1
        r2 = 1
        r4 = 1
        ' two and ltwo are module-level and hold the constant 2 as a one-limb array for Add_array.
        two(1) = 2
        ltwo = 1

        Do
            ' Each candidate zeroes all of Lar3, so no high limbs of an earlier larger divisor
            ' remain, and restarts the divisor at 1, which the first addition raises to 3. Lcp
            ' counts divisions for the current candidate and ends holding the count for the
            ' accepted one.
            For i = 0 To ardim
                Lar3(i) = 0
            Next
            Lar3(1) = 1
            r2 = 1
            Lcp = 0

            Do
                Lcp = Lcp + 1
                Add_array(Lar3, r2, two, ltwo, Lar3, r2)
                If (prin = 2) Then Array_Asci(Lar3, r2, pa2)
                r6 = 0
                r5 = 0
                ' r6 and r5 are reset before each division and receive the quotient and remainder
                ' lengths.
                Div_array(Lar1, r1, Lar3, r2, Lar4, r6, Lar5, r5)
                If (prin = 1) Then
                    Array_Asci(Lar4, r6, pr1)
                    Array_Asci(Lar5, r5, pr2)
                End If

                ' The squared divisor in Lar6 is compared with the candidate; r7 = 1 accepts the
                ' candidate below.
                r3 = 0
                Mul_array(Lar3, r2, Lar3, r2, Lar6, r3)
                r7 = Test_array(Lar6, r3, Lar1, r1)
                If (prin = 2) Then Array_Asci(Lar6, r3, dum2)
            Loop Until (Lar5(1) = 0 And r5 = 1) Or r7 = 1

            If (prin = 1) Then Array_Asci(Lar3, r2, dum1)
            If (prin = 1) Then Array_Asci(Lar6, r3, dum2)
            If (prin = 1) Then Array_Asci(Lar4, r6, pr1)
            If (prin = 1) Then Array_Asci(Lar5, r5, pr2)

            ' r7 is checked before the remainder, so a candidate that also had a zero remainder is
            ' still accepted.
            If (r7 = 1) Then
                If (prin = 1) Then Array_Asci(Lar1, r1, dum3)
                For i = 0 To r1
                    out1(i) = Lar1(i)
                Next
                ' out1 receives elements 0 to r1 of the candidate and lout1 its limb count.
                lout1 = r1
                Return

            Else
                ' A zero remainder rejects the candidate; adding 2 keeps its parity, so an odd
                ' start stays odd.
                Add_array(Lar1, r1, two, ltwo, Lar1, r1)
                If (prin = 1) Then Array_Asci(Lar1, r1, pa1)
            End If
        Loop

    End Sub
    ''' <summary>
    ''' Int64 version of GETPRIEM_array with the same loop structure and exit rules; it adds the
    ''' constant 2 through Add_C_Int_array instead of the shared two array.
    ''' </summary>
    Public Sub GETPRIEM_Int_array(ByVal in1() As Int64, ByVal lin1 As Integer, ByRef out1() As Int64, ByRef lout1 As Int64)
        Dim r1, r2, r3, r4, r5, r6 As Integer
        Dim r7 As Object
        Dim Lar1() As Int64 = New Int64(ardim) {}
        Dim Lar3() As Int64 = New Int64(ardim) {}
        Dim Lar4() As Int64 = New Int64(ardim) {}
        Dim Lar5() As Int64 = New Int64(ardim) {}
        Dim Lar6() As Int64 = New Int64(ardim) {}
        Lar1(0) = 0
        Lar3(0) = 0
        Lar4(0) = 0
        Lar5(0) = 0
        Lar6(0) = 0
        Dim pa1 As String = ""
        Dim pa2 As String = ""
        Dim dum1 As String = ""
        Dim pr1 As String = ""
        Dim dum2 As String = ""
        Dim pr2 As String = ""
        Dim dum3 As String = ""
        Dim prin, i As Integer
        prin = 0
        For i = 1 To lin1
            Lar1(i) = in1(i)
        Next
        r1 = lin1
        If (prin = 1) Then Array_Int_Asci(Lar1, r1, pa1)

        Lar3(1) = 1
        r2 = 1
        r4 = 1
        Do
            For i = 0 To ardim
                Lar3(i) = 0
            Next
            Lar3(1) = 1
            r2 = 1
            ' Lcp is reset per candidate and also limits quotient and remainder printing to the
            ' first nine divisions.
            Lcp = 0
            Do
                Lcp = Lcp + 1
                Add_C_Int_array(Lar3, r2, 2, Lar3, r2)
                If (prin = 2) Then Array_Int_Asci(Lar3, r2, pa2)
                r6 = 0
                r5 = 0
                Div_int_array(Lar1, r1, Lar3, r2, Lar4, r6, Lar5, r5)
                If (prin = 1 And Lcp < 10) Then
                    Array_Int_Asci(Lar4, r6, pr1)
                    Array_Int_Asci(Lar5, r5, pr2)

                End If

                r3 = 0

                Mul_Int_array(Lar3, r2, Lar3, r2, Lar6, r3)
                r7 = Test_Int_array(Lar6, r3, Lar1, r1)
                If (prin = 2) Then Array_Int_Asci(Lar6, r3, dum2)
            Loop Until (Lar5(1) = 0 And r5 = 1) Or r7 = 1

            If (prin = 1) Then Array_Int_Asci(Lar3, r2, dum1)
            If (prin = 1) Then Array_Int_Asci(Lar6, r3, dum2)
            If (prin = 1) Then Array_Int_Asci(Lar4, r6, pr1)
            If (prin = 1) Then Array_Int_Asci(Lar5, r5, pr2)

            If (r7 = 1) Then
                If (prin = 1) Then Array_Int_Asci(Lar1, r1, dum3)
                For i = 0 To r1
                    out1(i) = Lar1(i)
                Next
                lout1 = r1
                Return

            Else
                ' Next candidate is the current one plus 2, and divisors restart at 3.
                Add_C_Int_array(Lar1, r1, 2, Lar1, r1)
                If (prin = 1) Then Array_Int_Asci(Lar1, r1, pa1)
            End If
        Loop

    End Sub

    Sub Mathematics()
        ' Overflow limit
        Dim ParmX
        Dim lo As Integer
        ' Six multiplications by 10 would take 1.0E+306 to 1.0E+312, past the Double maximum near
        ' 1.8E+308, so ParmX ends as positive infinity instead of raising an error.
        ParmX = 1.0E+306
        For lo = 1 To 6
            ParmX = ParmX * 10
        Next

        Dim t1
        t1 = 1
        ' Doubling stops only when t1 + 1 compares equal to t1, once 1 is below the spacing of
        ' representable values at t1's size.
        While t1 + 1 <> t1
            t1 = t1 * 2
        End While


    End Sub
    ''' <summary>
    ''' Keeps only the remainder of Div_array in mod3, with its length in dlmod3; the quotient goes
    ''' to the local p5 and its length to dum1, neither reaching the caller.
    ''' </summary>
    Public Sub Mod_array(ByVal a1() As Object, ByVal dla1 As Object, ByVal n2() As Object, ByVal dln2 As Object, ByVal mod3() As Object, ByRef dlmod3 As Object)
        Dim dum1 As Object
        Dim p5() As Object = New Object(ardim) {}
        Dim prin As Object = 0
        If prin = 1 Then Print_array("Mod_array a", a1, dla1)
        If prin = 1 Then Print_array("Mod_array n", n2, dln2)

        dum1 = 0
        Div_array(a1, dla1, n2, dln2, p5, dum1, mod3, dlmod3)

        If prin = 1 Then Print_array("Mod_array p5", p5, dum1)
        If prin = 1 Then Print_array("Mod_array mod", mod3, dlmod3)

    End Sub


End Module
