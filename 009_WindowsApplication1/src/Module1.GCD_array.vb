' Computes the greatest common divisor of two polynomials held as 1-based coefficient arrays by
' the Euclidean remainder sequence, in an Object-typed form and an Int64 form. Each main routine
' copies its inputs, orders the pair with a comparison helper, then loops: it stops when the
' divisor's leading coefficient is zero, otherwise it divides and rebuilds the remainder as
' dividend minus quotient times divisor. It then shifts the divisor and the remainder down a
' place. Module-level repeat counters and the GCDpar text fields are shared with the caller, which
' uses them to request repeated, timed runs and to read back the timings.
Partial Module Module1

    ''' <summary>
    ''' Leaves the GCD in res(1..lres) and the number of division steps in Lc. ierr is 0 on success
    ''' and 1 after 1000 steps without a zero divisor, and it is overwritten with 99 after a timed
    ''' run.
    ''' </summary>
    Public Sub GCD_array(a1() As Object, la1 As Object, b1() As Object, lb1 As Object, _
                         res() As Object, ByRef lres As Object, ByRef Lc As Object, ByRef ierr As Object)
        ' division rest method 
        ' Succesive rests - Polynomial
        Dim l, ac, ad, ae As Integer
        Dim k, m, jj, lrr As Object
        Dim q As Object
        Dim a, b As Object
        ' Buffers hold indices 0 to 100 and coefficients start at index 1, so la1 and lb1 must not
        ' exceed 100.
        Dim xa(100), xb(100), rr(100), rem1(100), quo1(100), lc1, Rem2(100) As Object
        Dim x1, z, timealg, starttime1 As Object
        Dim YY, filename As String
        Dim i, j As Integer
        filename = 0
        YY = ""
        lc1 = 0
        ' A positive GCD_array_test2 hands the whole call to GCD_array_Tests, which reports
        ' per-step times instead of whole-run times.
        If GCD_array_test2 > 0 Then
            GCD_array_Tests(a1, la1, b1, lb1, res, lres, Lc, ierr)
            Exit Sub
        End If
        Dim FILE_SAVE_ As Integer = 0
        starttime1 = Microsoft.VisualBasic.DateAndTime.Timer
        ' j is the number of repetitions, and zero means one run, so the GCD is always computed at
        ' least once.
        j = GCD_array_test
        If j = 0 Then j = 1
        For i = 1 To j
            l = 1
            ' ierr and Lc are reset on each repetition, so the caller sees the values from the
            ' last run.
            ierr = 0
            Lc = 0
            If l = 1 Then
                ' Works on copies so that a1 and b1 are not altered by the swaps and the shifting
                ' below.
                For k = 1 To la1
                    xa(k) = a1(k)
                Next k
                For k = 1 To lb1
                    xb(k) = b1(k)
                Next k
                a = la1
                b = lb1
                ' A positive result from Test_array swaps both contents and lengths, so xa holds
                ' the operand to be divided by xb.
                x1 = Test_array(xb, b, xa, a)
                If x1 > 0 Then
                    For m = 1 To b
                        jj = xa(m)
                        xa(m) = xb(m)
                        xb(m) = jj
                    Next m
                    jj = a
                    a = b
                    b = jj
                End If

                Do
                    Array_Asci(xa, a, filename)
                    If FILE_SAVE_ = 1 Then
                    End If
                    Array_Asci(xb, b, filename)
                    If FILE_SAVE_ = 1 Then
                    End If
                    ' A zero leading divisor coefficient ends the sequence with xa as the GCD.
                    ' Continue For leaves the Do loop and starts the next repetition, with ierr
                    ' still 0.
                    If xb(1) = 0 Then
                        For k = 1 To a
                            res(k) = xa(k)
                        Next k
                        lres = a
                        Continue For
                    End If
                    Lc = Lc + 1
                    ' Div_array returns a quotient (quo1, length ac) and a remainder (rem1, length
                    ' ad). The remainder that is carried forward is recomputed below as xa minus
                    ' quo1 times xb.
                    Div_array(xa, a, xb, b, quo1, ac, rem1, ad)
                    Array_Asci(quo1, ac, filename)
                    If FILE_SAVE_ = 1 Then
                    End If
                    Array_Asci(rem1, ad, filename)
                    If FILE_SAVE_ = 1 Then
                    End If
                    lrr = 0
                    ' lrr and lc1 are zeroed before each call because Mul_array and Sub_array
                    ' return the result lengths through them.
                    Mul_array(quo1, ac, xb, b, rr, lrr)
                    lc1 = 0
                    Sub_array(xa, a, rr, lrr, Rem2, lc1)
                    Array_Asci(Rem2, lc1, filename)
                    If FILE_SAVE_ = 1 Then
                    End If
                    ' The old divisor becomes the dividend and the new remainder becomes the
                    ' divisor. Rem2 is zeroed after copying so the next subtraction starts from
                    ' empty slots.
                    For k = 1 To b
                        xa(k) = xb(k)
                    Next k
                    a = b
                    For k = 1 To lc1
                        xb(k) = Rem2(k)
                        Rem2(k) = 0
                    Next k
                    b = lc1
                Loop Until Lc > 1000
                ierr = 1
            Else

                ' Trial-division search for a common divisor. For k = 2, 3, and so on, when k
                ' divides a, it tests both k and the cofactor q = a/k against b, where Int(x)*k =
                ' a checks for exact division. Example: a=12, b=18, k=2 gives q=6; 2 divides 18 so
                ' ae=2, then 6 divides 18 so ae=6, and the loop ends.
                a = a1
                b = b1
                k = 1
                ae = 0

                Do
                    k = k + 1
                    q = a / k
                    If Int(q) * k = a Then
                        m = b / k
                        If Int(m) * k = b Then ae = k
                        m = b / q

                        If Int(m) * q = b Then ae = q
                    End If

                    ' Gives up with ierr 2 once k passes 1000.
                    If k > 1000 Then
                        ierr = 2
                        Exit Sub
                    End If
                Loop Until ae > 0 Or (k * k > a And k * k > b)

            End If
        Next i
        ' Average milliseconds per repetition. For example, 0.25 s over 50 runs gives 5. It is
        ' stored as text in GCDpar1, with the step count in GCDpar2, and ierr 99 marks the run as
        ' timed.
        If GCD_array_test > 0 Then
            z = Microsoft.VisualBasic.DateAndTime.Timer
            timealg = ((z - starttime1) * 1000) / GCD_array_test
            USINGX(timealg, "#.####", YY)
            GCDpar1 = YY
            GCDpar2 = Str(Lc)
            ierr = 99
        End If
    End Sub

    ''' <summary>
    ''' Int64 counterpart of GCD_array with the same result and ierr conventions. It has no
    ''' trial-division branch, is driven by GCD_Int_array_test and GCD_Int_array_test2, and reports
    ''' into GCDpar3 and GCDpar4.
    ''' </summary>
    Public Sub GCD_Int_array(a1() As Int64, la1 As Integer, b1() As Int64, lb1 As Integer, _
                             res() As Int64, ByRef lres As Integer, ByRef Lc As Integer, ByRef ierr As Integer)
        ' division rest method 
        ' Succesive rests - Polynomial
        Dim a, b, ac, ad, ae As Integer
        Dim jj As Object
        Dim xa(100) As Int64
        Dim xb(100) As Int64
        Dim rem1(100), quo1(100), r1(100), r2(100) As Int64
        Dim x1, z, timealg, starttime1 As Object
        Dim YY, filename As String
        Dim i, j, k, lastnum As Int32
        If GCD_Int_array_test2 > 0 Then
            GCD_Int_array_Tests(a1, la1, b1, lb1, res, lres, Lc, ierr)
            Exit Sub
        End If
        Dim FILE_SAVE_ As Integer = 0
        filename = ""
        lastnum = 0
        YY = ""

        starttime1 = Microsoft.VisualBasic.DateAndTime.Timer
        j = GCD_Int_array_test
        If j = 0 Then j = 1
        For i = 1 To j
            k = 1
            ierr = 0
            Lc = 0
            If k = 1 Then
                For n = 1 To la1
                    xa(n) = a1(n)
                Next n
                For n = 1 To lb1
                    xb(n) = b1(n)
                Next n
                a = la1
                b = lb1
                x1 = Test_Int_array(xb, b, xa, a)

                If x1 > 0 Then
                    For m = 1 To b
                        jj = xa(m)
                        xa(m) = xb(m)
                        xb(m) = jj
                    Next m
                    jj = a
                    a = b
                    b = jj
                End If

                Do
                    Array_Int_Asci(xa, a, filename)
                    If FILE_SAVE_ = 1 Then
                    End If
                    Array_Int_Asci(xb, b, filename)
                    If FILE_SAVE_ = 1 Then
                    End If
                    ' Compares against an Int64 zero because the buffers are Int64.
                    If xb(1) = 0L Then

                        For n = 1 To a
                            res(n) = xa(n)
                        Next n
                        lres = a
                        Continue For
                    End If
                    Lc = Lc + 1
                    Div_int_array(xa, a, xb, b, quo1, ac, rem1, ad)
                    Array_Int_Asci(quo1, ac, filename)
                    If FILE_SAVE_ = 1 Then
                    End If
                    Array_Int_Asci(rem1, ad, filename)
                    If FILE_SAVE_ = 1 Then
                    End If
                    ae = 0
                    ' ae and lastnum are reset each step because the multiply and subtract helpers
                    ' return their result lengths through them.
                    Mul_Int_array(quo1, ac, xb, b, r1, ae)

                    lastnum = 0
                    Sub_Int_array(xa, a, r1, ae, r2, lastnum)
                    Array_Int_Asci(r2, lastnum, filename)
                    If FILE_SAVE_ = 1 Then

                    End If
                    For n = 1 To b
                        xa(n) = xb(n)
                    Next n
                    a = b
                    ' Copies the remainder into xb and clears r2 so the next subtraction starts
                    ' from zeros.
                    For n = 1 To lastnum
                        xb(n) = r2(n)
                        r2(n) = 0L
                    Next n
                    b = lastnum

                Loop Until Lc > 1000
                ierr = 1

            End If
        Next i
        If GCD_Int_array_test > 0 Then
            z = Microsoft.VisualBasic.DateAndTime.Timer
            ' Divides by j, which here equals GCD_Int_array_test, because this block runs only
            ' when that counter is positive.
            timealg = ((z - starttime1) * 1000) / j

            USINGX(timealg, "##.####", YY)
            GCDpar3 = YY
            GCDpar4 = Str(Lc)
            ierr = 99
        End If


    End Sub

    ''' <summary>
    ''' Times the two halves of one Euclidean step separately. It averages the division, then the
    ''' multiply and subtract, over GCD_array_test2 repetitions each, and returns after the first
    ''' step.
    ''' </summary>
    Public Sub GCD_array_Tests(a1() As Object, la1 As Object, b1() As Object, lb1 As Object, _
                         res() As Object, ByRef lres As Object, ByRef Lc As Object, ByRef ierr As Object)
        ' division rest method 
        ' Succesive rests - Polynomial
        Dim l, ac, ad, ae As Integer
        Dim k, m, jj, lrr As Object
        Dim q As Object
        Dim a, b As Object
        Dim xa(100), xb(100), rr(100), rem1(100), quo1(100), lc1, Rem2(100) As Object
        ' kp counts Do rounds across the whole call and is not reset per repetition.
        Dim x1, timealg, timealg2, starttime1, Array_testd2, kp As Object
        Dim YY, serialfile As String
        Dim i, j, rep, FILE_SAVE_ As Integer

        serialfile = ""
        YY = ""
        lc1 = 0
        kp = 0

        j = GCD_array_test2
        If j = 0 Then j = 1
        For i = 1 To j
            l = 1
            ierr = 0
            Lc = 0
            If l = 1 Then
                For k = 1 To la1
                    xa(k) = a1(k)
                Next k
                For k = 1 To lb1
                    xb(k) = b1(k)
                Next k
                a = la1
                b = lb1
                x1 = Test_array(xb, b, xa, a)
                If x1 > 0 Then
                    For m = 1 To b
                        jj = xa(m)
                        xa(m) = xb(m)
                        xb(m) = jj
                    Next m
                    jj = a
                    a = b
                    b = jj
                End If

                Do
                    kp = kp + 1
                    starttime1 = Microsoft.VisualBasic.DateAndTime.Timer
                    ' Each repetition redoes the same division on unchanged xa and xb, so the
                    ' average is the cost of one step. A zero divisor jumps to NextRound, which
                    ' continues the outer loop.
                    For rep = 1 To GCD_array_test2
                        Array_Asci(xa, a, serialfile)
                        If FILE_SAVE_ = 1 Then
                        End If
                        Array_Asci(xb, b, serialfile)
                        If FILE_SAVE_ = 1 Then
                        End If
                        If xb(1) = 0 Then
                            For k = 1 To a
                                res(k) = xa(k)
                            Next k
                            lres = a
                            GoTo NextRound
                        End If
                        Div_array(xa, a, xb, b, quo1, ac, rem1, ad)
                        Array_Asci(quo1, ac, serialfile)
                        If FILE_SAVE_ = 1 Then
                        End If
                        Array_Asci(rem1, ad, serialfile)
                        If FILE_SAVE_ = 1 Then
                        End If
                    Next rep
                    Array_testd2 = Microsoft.VisualBasic.DateAndTime.Timer
                    ' Milliseconds per repetition for the division half.
                    timealg = ((Array_testd2 - starttime1) * 1000) / GCD_array_test2
                    Lc = Lc + 1
                    lrr = 0

                    starttime1 = Microsoft.VisualBasic.DateAndTime.Timer
                    ' Repeats the product and subtraction on the same quotient. lc1 is reset
                    ' inside the loop because Sub_array returns the length through it.
                    For rep = 1 To GCD_array_test2
                        Mul_array(quo1, ac, xb, b, rr, lrr)
                        lc1 = 0
                        Sub_array(xa, a, rr, lrr, Rem2, lc1)
                        Array_Asci(Rem2, lc1, serialfile)
                        If FILE_SAVE_ = 1 Then
                        End If
                    Next rep
                    Array_testd2 = Microsoft.VisualBasic.DateAndTime.Timer
                    timealg2 = ((Array_testd2 - starttime1) * 1000) / GCD_array_test2

                    ' On the first round both averages are formatted with "#,####" into GCDpar1
                    ' and GCDpar2, and the routine returns with ierr 99.
                    If kp = 1 Then
                        USINGX(timealg, "#,####", YY)
                        GCDpar1 = YY
                        USINGX(timealg2, "#,####", YY)
                        GCDpar2 = YY
                        ierr = 99
                        Exit Sub
                    End If

                    For k = 1 To b
                        xa(k) = xb(k)
                    Next k
                    a = b
                    For k = 1 To lc1
                        xb(k) = Rem2(k)
                        Rem2(k) = 0
                    Next k
                    b = lc1

                Loop Until Lc > 1000
                ierr = 1
                Exit Sub

            Else
                ' Same trial-division search as in GCD_array, including the ierr 2 limit at k
                ' above 1000.
                a = a1
                b = b1
                k = 1
                ae = 0

                Do
                    k = k + 1
                    q = a / k
                    If Int(q) * k = a Then
                        m = b / k
                        If Int(m) * k = b Then ae = k
                        m = b / q
                        If Int(m) * q = b Then ae = q
                    End If

                    If k > 1000 Then
                        ierr = 2
                        Exit Sub
                    End If
                Loop Until ae > 0 Or (k * k > a And k * k > b)
            End If
' Reached from the zero-divisor jump, and moves on to the next outer repetition.
NextRound:
        Next i

    End Sub


End Module
