' Test and timing routines for multi-digit integers held as digit arrays from index 1 with a
' separate length. The GCD test copies its two operands and orders them. It divides once with
' Div_int_array, checks the result by multiplying back and subtracting, and stores per-repetition
' times in GCDpar3 and GCDpar4. The two Geta_mod2 routines look for the exponent a with 2^a mod n
' equal to xval by doubling a residue and subtracting n. They stop when the residue matches xval
' or a passes amax + 1. The module-level values GCD_Int_array_test2 and Geta_mod2_array_test set
' how often the work repeats for timing.
Option Explicit On
Partial Module Module1


#Region "GCD"

    ''' <summary>
    ''' The first pass of the Do loop always ends the routine. A zero divisor copies x1 into res
    ''' with lres. Otherwise one division is timed and checked, the times go to GCDpar3 and GCDpar4,
    ''' and ierr becomes 99.
    ''' </summary>
    Public Sub GCD_Int_array_Tests(ByVal a1() As Long, ByVal la1 As Integer, ByVal b1() As Long, ByVal lb1 As Integer, _
                            ByVal res() As Long, ByRef lres As Integer, ByRef Lc As Integer, ByRef ierr As Integer)
        Dim j, k, l, m, q, r As Integer
        Dim i, item As Integer
        ' Work arrays are fixed at indexes 0 to 100, so operands and intermediate results must fit
        ' in 100 digits.
        Dim x1(100), Diff(100), y2(100), Rest(100) As Long
        Dim DiffLength As Integer
        Dim a, b, ciGCD, value, Temp, val2, xn As Object
        Dim Log, sTime As String
        Dim val1 As Object
        Dim Dur, Dur2, st, Start_time As Object
        Dim DoTimes As Integer
        Dim Div_Int_arrayOutLength As Integer
        Dim ciDiv_Int_arrayOutRem As Integer
        Dim Div_Int_arrayOutRem(100), Div_Int_arrayOut(100) As Long
        '
        Log = CStr(0)
        sTime = ""
        k = 0
        ' y stays 0, so the empty If y = 1 blocks after each Array_Int_Asci call never run.
        Dim y As Integer = 0
        val1 = 0
        '
        Start_time = Timer()
        ' The whole test repeats DoTimes times, and a zero setting still runs it once.
        DoTimes = GCD_Int_array_test2
        If DoTimes = 0 Then DoTimes = 1
        For i = 1 To DoTimes
            j = 1
            ierr = 0
            Lc = 0
            ' j is set to 1 on every pass, so the Euclidean branch is the one taken.
            If j = 1 Then
                '
                ' Standard Euclidean algorithm.
                '   Repeat
                '       Set w1=x1 mod y1.
                '       Set x1=y1.
                '       Set y1=w1.
                '   Until y1=0
                For item = 1 To la1
                    x1(item) = a1(item)
                Next item
                For item = 1 To lb1
                    y2(item) = b1(item)
                Next item
                l = la1
                m = lb1
                '
                '    Sort the arrays is nessary
                ciGCD = Test_Int_array(y2, m, x1, l)
                ' When Test_Int_array(y2, m, x1, l) returns a positive value, the two operands and
                ' their lengths trade places before dividing.
                If ciGCD > 0 Then
                    For item = 1 To m
                        Temp = x1(item)
                        x1(item) = y2(item)
                        y2(item) = Temp
                    Next item
                    Temp = l : l = m : m = Temp
                End If
                Do
                    ' val1 starts at 0, so on the first pass it is 1 when it reaches the check
                    ' further down.
                    val1 = val1 + 1
                    Start_time = Timer()
                    ' Each repetition redoes the same conversions and division on unchanged
                    ' inputs, so the repetition count only stretches the timed interval and does
                    ' not change the outputs.
                    For q = 1 To GCD_Int_array_test2
                        Call Array_Int_Asci(x1, l, Log)
                        If y = 1 Then
                        End If
                        Call Array_Int_Asci(y2, m, Log)
                        If y = 1 Then
                        End If
                        ' A zero y2 has length 1. On zero, x1 becomes the result in res and lres,
                        ' and ierr stays 0.
                        If y2(1) = 0 And m = 1 Then
                            For item = 1 To l
                                res(item) = x1(item)
                            Next item
                            lres = l
                            Exit Do
                        End If
                        Call Div_int_array(x1, l, y2, m, Div_Int_arrayOut, Div_Int_arrayOutLength, _
                                                       Div_Int_arrayOutRem, _
                                                       ciDiv_Int_arrayOutRem)
                        Call Array_Int_Asci(Div_Int_arrayOut, Div_Int_arrayOutLength, Log)
                        If y = 1 Then
                        End If
                        Call Array_Int_Asci(Div_Int_arrayOutRem, ciDiv_Int_arrayOutRem, Log)
                        If y = 1 Then
                        End If
                    Next q
                    st = Timer()
                    ' Dur is milliseconds per repetition, since Timer gives seconds; 0.5 s over
                    ' 100 repetitions gives 0.5 * 1000 / 100 = 5.
                    Dur = (st - Start_time) * 1000 / GCD_Int_array_test2
                    '
                    Lc = Lc + 1
                    '
                    '----------------------------------------------------
                    '   Test the algortim
                    DiffLength = 0
                    Start_time = Timer()
                    For q = 1 To GCD_Int_array_test2
                        ' The check forms Diff = Div_Int_arrayOut * y2 and then Rest = x1 - Diff
                        ' with length k; for x1 = 17, y2 = 5 and a quotient of 3, Diff is 15 and
                        ' Rest is 2.
                        Call Mul_Int_array(Div_Int_arrayOut, Div_Int_arrayOutLength, y2, m, Diff, DiffLength)
                        ' k is cleared before each subtraction because Sub_Int_array returns the
                        ' length of Rest through it.
                        k = 0
                        Call Sub_Int_array(x1, l, Diff, DiffLength, Rest, k)
                        Call Array_Int_Asci(Rest, k, Log)
                        If y = 1 Then
                        End If
                    Next q
                    st = Timer()
                    Dur2 = (st - Start_time) * 1000 / GCD_Int_array_test2
                    '----------------------------------------------------
                    '
                    '
                    If val1 = 1 Then
                        ' USINGX formats each time with the "#,####" pattern into sTime, and the
                        ' text is then copied to the module-level string.
                        Call USINGX(Dur, "#,####", _
                                         sTime)
                        GCDpar3 = sTime 'Time to perform
                        Call USINGX(Dur2, "#,####", _
                                     sTime)
                        GCDpar4 = sTime 'Time to perform
                        ierr = 99 'Bad test results
                        Exit Sub
                    End If
                    ' This is one Euclid step: the divisor becomes the new dividend and Rest
                    ' becomes the new divisor. Rest is zeroed as it is copied, so (17, 5) turns
                    ' into (5, 2).
                    For item = 1 To m
                        x1(item) = y2(item)
                    Next item
                    l = m
                    '
                    For item = 1 To k
                        y2(item) = Rest(item)
                        Rest(item) = 0
                    Next item
                    m = k
                    '
                    If Lc > 1000 Then
                        ierr = 1
                        Exit Sub
                    End If
                Loop
            Else
                '                    .............................................................................
                '
                '  Trial division.
                '     Set x1=1.
                '     Repeat
                '         Set x1=x1+1.
                '         Set lx=x1 div y1.
                '     Until a common divisor is found or x1^2 exceeds both numbers.
                a = a1 : b = b1
                xn = 1
                r = 0
                Do
                    xn = xn + 1
                    val2 = a / xn
                    If Int(val2) * xn = a Then
                        '  x1*x1 = a
                        value = b / xn
                        If Int(value) * xn = b Then
                            r = CInt(xn)
                        End If
                        value = b / val2
                        If Int(value) * val2 = b Then
                            ' y2*y2 = b
                            r = CInt(val2)
                        End If
                    End If
                    If xn > 1000 Then
                        ierr = 2
                        Exit Sub
                    End If
                Loop Until (r > 0) Or (xn * xn > a And xn * xn > b)
            End If
        Next i
    End Sub
    ''' <summary>
    ''' The array reference aa is copied by ByVal, so writing aa(1) still reaches the caller's
    ''' array. The found exponent is returned there with laa = 1.
    ''' </summary>
    Public Sub Geta_mod2_Array(ByVal xval() As Object, _
                               ByVal lxval As Object, _
                               ByVal aa() As Object, _
                               ByRef laa As Object, _
                               ByVal n() As Object, _
                               ByVal ln As Object)
        '  Purpose
        ' Given a large integer "xval", find adaptively a small integer "aa"
        ' such that 2^a mod n = xval.
        '  ==========================================================
        '	 Finding "a" if "a" is less than amax.
        '	 a. Set x1=2.
        '	 b. Repeat
        '	 c. Set a=a+1 and x1=2*x1 mod n.
        '	 Until x1 = xval or a > amax+1.
        '  ==========================================================
        Dim n1(100), n1Length As Object
        Dim val As Object
        Dim q As Object
        Dim a As Object
        '
        a = 0  '  Nessary for Geta_mod2_Array to run corrrectly
        ' q is fixed at 1, so xval and n are always printed at the start, and n1 is printed once a
        ' exceeds amax - 10.
        q = 1  ' Make q=1 to show messages
        If q = 1 Then
            Call Print_array("Geta_mod2_array Start " + Str(a) + " xval ", xval, lxval)
        End If
        If q = 1 Then
            Call Print_array("Geta_mod2_array Start " + Str(a) + " n ", n, ln)
        End If
        '
        n1(1) = 2
        ' n1 holds 2^a mod n. It starts at 2 with a = 1, and the first doubling gives a = 2, so an
        ' exponent of 1 is never reported.
        n1Length = 1
        a = 1
        Do
            a = a + 1
            ' Multiply x by 2 and return it
            Call Mul_2_array(n1, n1Length, n1, n1Length)
            If q = 1 And a > amax - 10 Then Call Print_array("Geta_mod2_array " + Str(a) + " xn ", n1, n1Length)
            '
            If n1Length = ln Then
                ' After doubling, n is subtracted once when n1 has as many digits as n and
                ' Test_array rates it larger, or when n1 has more digits. One subtraction is
                ' enough while n1 was below n before doubling, because the doubled value is then
                ' below 2n.
                val = Test_array(n1, n1Length, n, ln)
                If val > 0 Then
                    Call Sub_array(n1, n1Length, n, ln, n1, n1Length)
                End If
            Else
                If n1Length > ln Then
                    Call Sub_array(n1, n1Length, n, ln, n1, n1Length)
                End If
            End If
            ' For n = 11 and xval = 5, the residues are 4 at a = 2, 8 at a = 3 and 16 - 11 = 5 at
            ' a = 4. The loop stops with a = 4, matching 2^4 = 16 and 16 mod 11 = 5.
            val = Test_array(n1, n1Length, xval, lxval)
            ' On a miss the loop exits with a = amax + 2, and that value is still stored in aa(1)
            ' below.
            If val = 0 Or a > (amax + 1) Then
                Exit Do
            End If
        Loop
        If a > (amax + 5) Then
            End
        End If
        aa(1) = a : laa = 1
        '
        Exit Sub
    End Sub
    ''' <summary>
    ''' This variant works on local copies of xval and n and does the doubling and subtraction
    ''' inline in base pow. It repeats the whole search Geta_mod2_array_test times for timing, and
    ''' every repetition computes the same a.
    ''' </summary>
    Public Sub Geta_mod2_Array_Simple(ByVal xval() As Object, _
                                     ByVal lxval As Object, _
                                     ByVal aa() As Object, _
                                     ByRef laa As Object, _
                                     ByVal n() As Object, _
                                     ByVal ln As Object, _
                                     ByRef ierr As Object)
        '  Purpose
        ' Given a large integer "xval", find adaptively a small integer "aa"
        ' such that 2^a mod n = xval.
        '  ==========================================================
        '	 Finding "a" if "a" is less than amax.
        '	 a. Set x1=2.
        '	 b. Repeat
        '	 c. Set a=a+1 and x1=2*x1 mod n.
        '	 Until x1 = xval or a > amax+1.
        '  ==========================================================
        Dim x1(100) As Object
        ' x1 is the running residue with its least significant digit at index 1 and LTi digits in
        ' use. xval1 and n1 copy indexes 0 through lxval and ln.
        Dim xval1(100), n1(100), z1(100) As Object
        Dim i, LTi, LTk, j2, j3 As Integer
        Dim j, j1, val As Object
        Dim q As Integer
        Dim Log As String
        Dim LTcilin6 As Object
        Dim ierr1 As Object
        Dim a As Object
        Dim b As String
        Dim t1 As Object
        Dim Start_time, Dur As Object
        Dim item, item2 As Object

        ' ierr1 is 0, so the printing blocks stay off.
        ierr1 = 0  ' Make ierr1=1 to show messages

        a = 0   ' Asign zero to a
        Log = ""
        b = ""
        '
        ' Start timing the loop
        '
        Start_time = Timer()

        q = Geta_mod2_array_test : If q = 0 Then q = 1
        '
        If ierr1 = 1 Then
        End If
        For i = 1 To q
            '
            For item = 0 To lxval
                xval1(item) = xval(item)
            Next item
            For item2 = 0 To ln
                n1(item2) = n(item2)
            Next item2
            a = 0
            ' Starting the loop
            If i = 1 Then
                If ierr1 = 1 Then
                    Call Print_array("Geta_mod2_array_Simple Start " + Str(a) + " xval ", xval, lxval)
                End If
                If ierr1 = 1 Then
                    Call Print_array("Geta_mod2_array_Simple Start " + Str(a) + " n ", n, ln)
                End If
            End If
            '
            ' ----------------------------------------
            x1(1) = 2
            LTi = 1
            ' LTcilin6 is the parity of the target's lowest digit, which is used below to skip
            ' comparisons that cannot match.
            LTcilin6 = xval(1) Mod 2
            a = 1
            Do
                a = a + 1
                ' Multiply x1 by 2 with carry
                j1 = 0
                ' Doubling in base pow with carry: a digit of pow or more after doubling has pow
                ' subtracted and passes 1 to the next digit.
                For LTk = 1 To LTi
                    x1(LTk) = j1 + x1(LTk) * 2
                    j1 = 0
                    If x1(LTk) >= pow Then
                        x1(LTk) = x1(LTk) - pow
                        j1 = 1
                    End If
                Next LTk
                ' A carry out of the top digit adds a new top digit of 1. Taking pow as 10 for the
                ' example, digits (7, 4) meaning 47 become (4, 9), which is 94.
                If j1 = 1 Then
                    LTi = LTi + 1
                    x1(LTi) = 1
                End If
                '
                val = Test_array_Simple(x1, LTi, n1, ln)
                ' When Test_array_Simple rates x1 above n1, n1 is subtracted digit by digit into
                ' z1. A borrow takes 1 from the next higher digit of x1 and adds pow to the
                ' current one.
                If val > 0 Then
                    For j2 = 1 To LTi
                        If x1(j2) >= n1(j2) Then
                            z1(j2) = x1(j2) - n1(j2)
                        Else
                            x1(j2 + 1) = x1(j2 + 1) - 1
                            z1(j2) = pow + x1(j2) - n1(j2)
                        End If
                    Next j2
                    ' The top-down scan sets LTi to the highest nonzero digit of the difference,
                    ' which drops leading zeros. A difference of zero leaves LTi = 0.
                    j = 0
                    For j3 = LTi To 1 Step -1
                        If z1(j3) > 0 And j = 0 Then j = j3
                        x1(j3) = z1(j3)
                    Next j3
                    LTi = j
                    '
                    Do While x1(1) Mod 2 <> LTcilin6
                        ' After a subtraction, doubling and reduction continue here, each step
                        ' counted in a, until the lowest digit's parity equals LTcilin6. A residue
                        ' whose lowest digit has a different parity cannot equal xval, so those
                        ' steps skip the comparison.
                        a = a + 1
                        j1 = 0
                        For LTk = 1 To LTi
                            x1(LTk) = j1 + x1(LTk) * 2
                            j1 = 0
                            If x1(LTk) >= pow Then
                                x1(LTk) = x1(LTk) - pow
                                j1 = 1
                            End If
                        Next LTk
                        If j1 = 1 Then
                            LTi = LTi + 1
                            x1(LTi) = 1
                        End If

                        val = Test_array_Simple(x1, LTi, n1, ln)
                        If val > 0 Then
                            For j2 = 1 To LTi
                                If x1(j2) >= n1(j2) Then
                                    z1(j2) = x1(j2) - n1(j2)
                                Else
                                    x1(j2 + 1) = x1(j2 + 1) - 1

                                    z1(j2) = pow + x1(j2) - n1(j2)
                                End If
                            Next j2
                            j = 0
                            For j3 = LTi To 1 Step -1
                                If z1(j3) > 0 And j = 0 Then j = j3
                                x1(j3) = z1(j3)
                            Next j3
                            LTi = j

                        End If
                    Loop
                End If
                ' The comparison uses the copy xval1, and a result of 0 ends the search.
                val = Test_array_Simple(x1, LTi, xval1, lxval)
                If ierr1 = 1 And a < 10 Then
                    Call Array_Asci(x1, LTi, Log)
                End If
                If val = 0 Or a > (amax + 1) Then '
                    Exit Do
                End If
            Loop
            ' A search that ran past amax + 1 leaves at once from the first repetition. aa, laa,
            ' ierr and the timing values are then left as they were.
            If a > (amax + 1) Then
                Return
            End If
            aa(1) = a : laa = 1
            '  --------------------------------------------------------------------'
            '
        Next i
        ' Stopping time
        If Geta_mod2_array_test > 0 Then
            ' t1 is milliseconds per repetition and is formatted into Getapar1, while Getapar2
            ' gets the last a as text. This happens only when Geta_mod2_array_test is positive.
            Dur = Timer()
            t1 = (Dur - Start_time) * 1000 / q
            Call USINGX(t1, "##,####", b)
            Getapar1 = b  'Put the time for a to run in paramer 1
            Getapar2 = Str(a)
            ierr = 99 'assigen  bad test 
        End If

        Return
    End Sub
#End Region

End Module
