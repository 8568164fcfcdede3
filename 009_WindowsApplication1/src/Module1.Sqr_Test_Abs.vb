Partial Module Module1

    ''' <summary>
    ''' Digits sit at indices 1 to the length, most significant at the length index. Returns the
    ''' integer root in out2/lout2 and pin minus root squared in prest/lrest. Sqr_Int_array is the
    ''' same routine on Int64 arrays.
    ''' </summary>
    Sub Sqr_array(ByVal pin As Object(), ByVal lin As Object, ByVal out2 As Object(), ByRef lout2 As Object, ByVal prest As Object(), ByRef lrest As Object)

        ' out2 = sqrt(pin)
        '  remainder is ignored

        'out2 /2 + out2 is Newton's method to find the sqrt

        'large precision square root.  Uses Newton's method.  Value out2 normally double
        '   should be within 1  or 2 of the correct value  then uses long division
        'until found. If the remainder is w x 2 is < pin then that is the solution.


        'following the squaring, the remainder should be << the next sqr


        Dim itst As Object
        Dim i, j, Lp5, Lmid, Lquot, Lrem As Integer
        Dim ia2 As Object
        Dim quot As Object()
        Dim imid, p5, rem2 As Object()
        Dim t1, t2, t3 As Object
        Dim MAXL As Integer

        ReDim quot(ardim)
        ReDim imid(ardim)


        ReDim p5(ardim), rem2(ardim)

        MAXL = 0        'optional printing
        ia2 = 1        'imid and quot are the same lengths
        ' Lcs is module-level, so each call resets it, and two calls running at once would share
        ' the counter.
        Lcs = 0         'error trap print
        t1 = 0
        t2 = 0
        t3 = 0

        ' Root digit count: lin = 5 gives Int(3.0) = 3, lin = 4 gives Int(2.5) = 2.
        Lmid = Int(lin / 2 + 0.5)
        For i = 0 To ardim
            imid(i) = 0
            p5(i) = 0
        Next

        If MAXL = 1 Then
            Print_array("Sqr_array " & Str(Lcs) & " pin", pin, lin)
        End If

        If ia2 = 1 Then                      'see if a quick sqr can be taken

            ' Only the top two or three digits feed the estimate; lower digits are dropped, and
            ' the Newton loop corrects the error this leaves.
            If lin = 1 Then
                t1 = pin(lin) * pow ^ (lin - 1) + pin(lin - 1) * pow ^ (lin - 2)
            Else
                t1 = pin(lin) * pow ^ (lin - 1) + pin(lin - 1) * pow ^ (lin - 2) + pin(lin - 2) * pow ^ (lin - 3)
            End If

            ' A zero estimate returns a zero root and remainder at once.
            If t1 = 0 Then      '  work around for FP sqrt Int64 bug
                rem2(1) = 0
                Lrem = 1
                prest(1) = 0
                lrest = 1
                out2(1) = 0 : lout2 = 1
                Exit Sub
            End If

            ' Splits the floating root into base-pow digits. With pow = 100, Lmid = 3 and a root
            ' of 12345.6: 1.23456 gives imid(3) = 1, then 23.456 gives 23, then 45.6 gives 45.
            For j = 1 To Lmid
                If j = 1 Then
                    t2 = Math.Sqrt(t1)
                    t3 = t2 / (pow ^ (Lmid - 1))
                    imid(Lmid) = Int(t3)
                Else
                    t3 = (t3 - Int(t3)) * pow
                    imid(Lmid - j + 1) = Int(t3)
                End If
            Next
            ' Starting above the true root makes the integer Newton steps fall toward it instead
            ' of stalling below it.
            imid(1) = imid(1) + 1           'the sqr Int64 must be larger
            If MAXL = 1 Then

            End If

        Else        '  fall back to the convert and the FP sprt

            Convert_Array_FP(pin, lin, t1)
            t2 = Math.Sqrt(t1)
            Convert_FP_Array(t2, imid, Lmid)

            If MAXL = 1 Then
                Print_array("Sqr_array " & Str(Lcs) & " temp3 ", imid, Lmid)
            End If

        End If

        If MAXL = 1 Then
            Print_array("Sqr_array " & Str(Lcs) & " rem1", imid, Lmid)
        End If
        Mul_array(imid, Lmid, imid, Lmid, p5, Lp5)


        If MAXL = 1 Then
            Print_array("Sqr_array " & Str(Lcs) & " p5 ", p5, Lp5)
        End If
        ' This remainder is overwritten inside the loop and recomputed after it.
        Sub_array(pin, lin, p5, Lp5, prest, lrest) 'compute out2 ^ 2  - remander
        '   Note the Int64 square will not overflow due to the test in part 0

        If MAXL = 1 Then
            Print_array("Sqr_array " & Str(Lcs) & " prest", prest, lrest)
        End If

        ' Each pass does imid = (imid + pin \ imid) \ 2. The cap of 10 passes also ends the loop
        ' when the estimate alternates between two neighbouring values.
        Do
            Lcs = Lcs + 1
            If MAXL = 1 Then        'print input value
                Print_array("Sqr_array " & Str(Lcs) & " in ", pin, lin)
            End If

            If MAXL = 1 Then            'print out2
                Print_array("Sqr_array " & Str(Lcs) & " rem1 ", imid, Lmid)
            End If
            ' prest receives the division remainder, which the halving step then replaces.
            Div_array(pin, lin, imid, Lmid, quot, Lquot, prest, lrest)

            If MAXL = 1 Then
                Print_array("Sqr_array " & Str(Lcs) & " quot ", quot, Lquot)
            End If
            If MAXL = 1 Then        'remainder is ignored
                Print_array("Sqr_array " & Str(Lcs) & " rem ", prest, lrest)
            End If
            Add_array(imid, Lmid, quot, Lquot, quot, Lquot)             'out2 + quot
            If MAXL = 1 Then
                Print_array("Sqr_array " & Str(Lcs) & " p6  ", quot, Lquot)
            End If

            Div_2_array(quot, Lquot, rem2, Lrem, prest, lrest)      'out2 + quot / 2

            If MAXL = 1 Then
                Print_array("Sqr_array " & Str(Lcs) & " rem2  ", rem2, Lrem)
            End If

            ' The comparison must run before rem2 is copied into imid, since it needs the old
            ' estimate.
            itst = Test_Abs_array(imid, Lmid, rem2, Lrem)          'see if the rem converged
            For i = 0 To Lmid
                imid(i) = rem2(i)
            Next
            Lmid = Lrem

            If MAXL = 1 Then
                Print_array("Sqr_array " & Str(Lcs) & " cond " & Str(itst) & " rem1  ", imid, Lmid)
            End If

        Loop Until itst = 0 Or Lcs = 10

        Mul_array(imid, Lmid, imid, Lmid, p5, Lp5)               'check rem
        If MAXL = 1 Then
            Print_array("Sqr_array " & Str(Lcs) & " p5 ", p5, Lp5)
        End If
        ' The final remainder is pin minus the square of the returned root.
        Sub_array(pin, lin, p5, Lp5, prest, lrest)

        If MAXL = 1 Then
            Print_array("Sqr_array " & Str(Lcs) & " prest", prest, lrest)
        End If

        For i = 0 To Lmid      'return out2
            out2(i) = imid(i)
        Next
        lout2 = Lmid

    End Sub
    Sub Sqr_Int_array(ByVal pin() As Int64, ByVal lin As Integer, ByVal out2() As Int64, ByRef lout2 As Integer, ByVal prest() As Int64, ByRef lrest As Integer)

        ' out2 = sqrt(pin)
        '  remainder is ignored

        'out2 /2 + out2 is Newton's method to find the sqrt

        'large precision square root.  Uses Newton's method.  Value out2 normally double
        '   should be within 1  or 2 of the correct value  then uses long division
        'until found. If the remainder is w x 2 is < pin then that is the solution.


        'following the squaring, the remainder should be << the next sqr


        Dim icheck As Object
        Dim i, j, Lp5, Lmid, Lquot, Lrem As Integer
        Dim ia2 As Object
        Dim quot(), imid(), p5(), rem2() As Int64
        Dim t1, t2, t3 As Double
        Dim MAXL As Integer

        ReDim quot(ardim)
        ReDim imid(ardim)


        ReDim p5(ardim), rem2(ardim)
        MAXL = 0        'optional printing
        ia2 = 1        'imid and quot are the same lengths
        t3 = 0
        Lcs = 0         'error trap print
        ' itwo has no size here, so it must already be ReDim'd to at least index 1 before this
        ' runs.
        itwo(1) = 2 : ltwo = 1

        Lmid = Int(lin / 2 + 0.5)
        For i = 0 To ardim
            imid(i) = 0
            p5(i) = 0
        Next

        If MAXL = 1 Then
            Print_Int_array("Sqr_Int_array " & Str(Lcs) & " pin", pin, lin)
        End If

        If ia2 = 1 Then                      'see if a quick sqr can be taken

            If lin = 1 Then
                t1 = pin(lin) * pow ^ (lin - 1) + pin(lin - 1) * pow ^ (lin - 2)
            Else
                t1 = pin(lin) * pow ^ (lin - 1) + pin(lin - 1) * pow ^ (lin - 2) + pin(lin - 2) * pow ^ (lin - 3)
            End If

            If t1 = 0 Then      '  work around for FP sqrt Int64 bug
                rem2(1) = 0
                Lrem = 1
                prest(1) = 0
                lrest = 1
                out2(1) = 0 : lout2 = 1
                Exit Sub
            End If

            For j = 1 To Lmid
                If j = 1 Then
                    t2 = Math.Sqrt(t1)
                    t3 = t2 / pow ^ (Lmid - 1)
                    imid(Lmid) = Int(t3)
                Else
                    t3 = (t3 - Int(t3)) * pow
                    imid(Lmid - j + 1) = Int(t3)
                End If
            Next
            imid(1) = imid(1) + 1           'the sqr Int64 must be larger
            If MAXL = 1 Then

            End If

        Else        '  fall back to the convert and the FP sprt

            Convert_Int_Array_FP(pin, lin, t1)
            t2 = Math.Sqrt(t1)
            Convert_FP_Int_Array(t2, imid, Lmid)

            If MAXL = 1 Then
                Print_Int_array("Sqr_Int_array " & Str(Lcs) & " temp3 ", imid, Lmid)
            End If

        End If

        If MAXL = 1 Then
            Print_Int_array("Sqr_Int_array " & Str(Lcs) & " rem1", imid, Lmid)
        End If
        Mul_Int_array(imid, Lmid, imid, Lmid, p5, Lp5)


        If MAXL = 1 Then
            Print_Int_array("Sqr_Int_array " & Str(Lcs) & " p5  ", p5, Lp5)
        End If
        Sub_Int_array(pin, lin, p5, Lp5, prest, lrest) 'compute out2 ^ 2  - remander
        '   Note the Int64 square will not overflow due to the test in part 0

        If MAXL = 1 Then
            Print_Int_array("Sqr_Int_array " & Str(Lcs) & " prest", prest, lrest + 1)
        End If

        Do
            Lcs = Lcs + 1
            Div_int_array(pin, lin, imid, Lmid, quot, Lquot, prest, lrest)
            If MAXL = 1 Then
                Print_Int_array("Sqr_Int_array " & Str(Lcs) & " quot  ", quot, Lquot)
            End If
            If MAXL = 1 Then
                Print_Int_array("Sqr_Int_array " & Str(Lcs) & " rem  ", prest, lrest)
            End If
            Add_Int_array(imid, Lmid, quot, Lquot, quot, Lquot)
            If MAXL = 1 Then
                Print_Int_array("Sqr_Int_array " & Str(Lcs) & " p6  ", quot, Lquot)
            End If

            Div_2_Int_array(quot, Lquot, rem2, Lrem, prest, lrest)
            If MAXL = 1 Then
                Print_Int_array("Sqr_Int_array " & Str(Lcs) & " rem2 ", rem2, Lrem)
            End If

            icheck = Test_Abs_Int_array(imid, Lmid, rem2, Lrem)
            For i = 0 To Lmid
                imid(i) = rem2(i)
            Next
            Lmid = Lrem

            If MAXL = 1 Then
                Print_Int_array("Sqr_Int_array " & Str(Lcs) & " cond " & Str(icheck) & " rem1  ", imid, Lmid)
            End If

        Loop Until icheck = 0 Or Lcs = 10
        Mul_Int_array(imid, Lmid, imid, Lmid, p5, Lp5)               'check rem
        If MAXL = 1 Then
            Print_Int_array("Sqr_Int_array " & Str(Lcs) & " p5 ", p5, Lp5)
        End If
        Sub_Int_array(pin, lin, p5, Lp5, prest, lrest)

        If MAXL = 1 Then
            Print_Int_array("Sqr_Int_array " & Str(Lcs) & " prest", prest, lrest)
        End If

        For i = 0 To Lmid      'return out2
            out2(i) = imid(i)
        Next
        lout2 = Lmid

    End Sub

    ''' <summary>
    ''' Fixed-step variant: exactly six Newton passes with no convergence test, starting from the
    ''' unadjusted floating estimate.
    ''' </summary>
    Sub Sqr_Int_array_25(ByVal pin() As Int64, ByVal lin As Integer, ByVal rem2() As Int64, ByRef lrem2 As Integer, ByVal prest() As Int64, ByRef lrest As Integer)



        Dim t4, t3, t5 As Object
        Dim t1(), t2(), quot2(), quot4() As Int64
        Dim i, j, lltwo, Lmid, lt1, lt2 As Integer

        ReDim quot2(ardim)
        ReDim quot4(ardim)
        ReDim t1(ardim)
        ReDim t2(ardim)
        Dim MAXL As Integer

        MAXL = 0        'optional printing
        t3 = 0
        itwo(1) = 2 : ltwo = 1
        Lmid = Int(lin / 2 + 0.5)
        For j = 0 To ardim
            t2(j) = 0
            t1(j) = 0
        Next

        If MAXL = 1 Then
            Print_Int_array("Sqr_Int_array " & Str(i) & " pin", pin, lin)
        End If
        If lin = 1 Then
            t4 = pin(lin) * pow ^ (lin - 1) + pin(lin - 1) * pow ^ (lin - 2)
        Else
            t4 = pin(lin) * pow ^ (lin - 1) + pin(lin - 1) * pow ^ (lin - 2) + pin(lin - 2) * pow ^ (lin - 3)
        End If
        If t4 = 0 Then
            rem2(1) = 0 : lrem2 = 1
            prest(1) = 0 : lrest = 1
            Exit Sub
        End If
        If MAXL = 1 Then                 'get an estimate of the sqrt
        End If
        t5 = 0
        For j = 1 To Lmid
            If j = 1 Then
                t3 = Math.Sqrt(t4)
                t5 = t3 / pow ^ (Lmid - 1)
                t2(Lmid) = Int(t5)
                If MAXL = 1 Then
                End If
            Else
                t5 = (t5 - Int(t5)) * pow
                t2(Lmid - j + 1) = Int(t5)
                If MAXL = 1 Then
                End If
            End If
        Next

        i = 0
        ' i runs 1 to 6; the While test lets the sixth pass run and then stops.
        Do   'do the steps i times
            i = i + 1
            If MAXL = 1 Then
                Print_Int_array("Sqr_Int_array " & Str(i) & " rem1", t2, Lmid)
            End If
            Mul_Int_array(t2, Lmid, t2, Lmid, t1, lltwo)             'calculate rem = w x w - R
            If MAXL = 1 Then
                Print_Int_array("Sqr_Int_array " & Str(i) & " pin ", pin, lin)
            End If
            If MAXL = 1 Then
                Print_Int_array("Sqr_Int_array " & Str(i) & " p5  ", t1, lltwo)
            End If
            ' This remainder belongs to the estimate entering the pass, not the one produced by
            ' Div_2 at its end.
            Sub_Int_array(pin, lin, t1, lltwo, prest, lrest)
            If MAXL = 1 Then
                Print_Int_array("Sqr_Int_array " & Str(i) & " prest", prest, lrest + 1)
            End If
            Div_int_array(pin, lin, t2, Lmid, quot2, lt1, quot4, lt2)    'rem/w2

            If MAXL = 1 Then
                Print_Int_array("Sqr_Int_array " & Str(i) & " p6  ", quot2, lt1)
            End If

            Add_Int_array(t2, Lmid, quot2, lt1, quot2, lt1)    ' w + rem/w2

            If MAXL = 1 Then
                Print_Int_array("Sqr_Int_array " & Str(i) & " p6  ", quot2, lt1)
            End If
            Div_2_Int_array(quot2, lt1, t2, Lmid, quot4, lt2)  ' (w + rem/w2) / 2=w2

            If MAXL = 1 Then
                Print_Int_array("Sqr_Int_array " & Str(i) & " rem1  ", t2, Lmid)
            End If
        Loop While i <= 5

        For j = 0 To Lmid
            rem2(j) = t2(j)
        Next
        lrem2 = Lmid
        ' Tries root + 1 in case truncation left the estimate one below the integer root.
        Add_C_Int_array(t2, Lmid, 1, t2, Lmid)
        Mul_Int_array(t2, Lmid, t2, Lmid, t1, lltwo)
        If MAXL = 1 Then
            Print_Int_array("Sqr_Int_array " & Str(i) & " rem  ", t1, lltwo)
        End If
        Sub_Int_array(pin, lin, t1, lltwo, quot2, lt1)
        If MAXL = 1 Then
            Print_Int_array("Sqr_Int_array " & Str(i) & " rest  ", quot2, lt1)
        End If
        ' A non-negative top digit of pin - (t2 + 1)^2 is taken to mean t2 + 1 still fits, so it
        ' replaces the root and remainder. Otherwise prest keeps the remainder computed at the
        ' start of the last pass.
        If quot2(lt1) >= 0 Then
            For j = 0 To Lmid
                rem2(j) = t2(j)
                prest(j) = quot2(j)
            Next
            lrem2 = Lmid
            lrest = lt1
        End If

        If MAXL = 1 Then
            Print_Int_array("Sqr_Int_array " & Str(Lmid) & " rem2 ", rem2, lrem2)

        End If
        If MAXL = 1 Then

            Print_Int_array("Sqr_Int_array " & Str(lrest) & " prest ", prest, lrest)
        End If

    End Sub

    ''' <summary>
    ''' Length decides first, so lengths must carry no leading zero digits; 3 digits against 2
    ''' returns 1 whatever the digits are. Index 0 is never compared, and each digit is compared by
    ''' magnitude.
    ''' </summary>
    Function Test_Abs_array(ByVal p1 As Object(), ByVal lp1 As Object, ByVal p2 As Object(), ByVal lp2 As Object) As Object

        '  test the absolute signed value of p1 to p2   returns 1 if p1 > p2, -1 if p1 < p2,  0 if p1 = p2

        Dim i As Object

        If lp1 <> lp2 Then      'if not the same length then we know
            If lp1 > lp2 Then
                Test_Abs_array = 1
            Else
                Test_Abs_array = -1
            End If

        Else                        'the array are the same length  start from the top and work down until
            '  see if the values differ
            For i = lp1 To 1 Step -1
                    If Math.Abs(p1(i)) > Math.Abs(p2(i)) Then       'p1 > p2
                        Test_Abs_array = 1  'p1 > p2
                        Exit Function
                    End If

                    If Math.Abs(p1(i)) < Math.Abs(p2(i)) Then       'p1 < p2
                        Test_Abs_array = -1
                        Exit Function
                    End If

            Next

            Test_Abs_array = 0      'absolute values are the same

        End If
    End Function

    ''' <summary>
    ''' Any array longer than one digit counts as larger, so p2 is expected to fit in a single
    ''' digit.
    ''' </summary>
    Function Test_Abs_C_Int_array(ByVal p1() As Int64, ByVal lp1 As Integer, ByVal p2 As Int64) As Object

        'test if p1 > p2

        If lp1 > 1 Then
            Test_Abs_C_Int_array = 1
        Else

            If Math.Abs(p1(1)) > Math.Abs(p2) Then
                Test_Abs_C_Int_array = 1    'p1 > p2
            ElseIf Math.Abs(p1(1)) < Math.Abs(p2) Then
                Test_Abs_C_Int_array = -1
            Else
                Test_Abs_C_Int_array = 0
            End If
        End If
    End Function

    ''' <summary>
    ''' Int64 copy of Test_Abs_array with the same length-first rule and the same 1, -1, 0 results.
    ''' </summary>
    Function Test_Abs_Int_array(ByVal p1() As Int64, ByVal lp1 As Integer, ByVal p2() As Int64, ByVal lp2 As Integer) As Object

        '  test the absolute signed value of p1 to p2   returns 1 if p1 > p2, -1 if p1 < p2,  0 if p1 = p2

        Dim i As Integer

        If lp1 <> lp2 Then  'if not the same length then we know
            If lp1 > lp2 Then
                Test_Abs_Int_array = 1
            Else
                Test_Abs_Int_array = -1
            End If

        Else                        'the Int64 arraya are the same length  start from the top and work down until
            '  see if the values differ
            For i = lp1 To 1 Step -1
                If Math.Abs(p1(i)) > Math.Abs(p2(i)) Then       'p1 > p2
                    Test_Abs_Int_array = 1      'p1 > p2
                    Exit Function
                ElseIf Math.Abs(p1(i)) < Math.Abs(p2(i)) Then       'p1 < p2
                    Test_Abs_Int_array = -1
                    Exit Function
                End If
            Next

            Test_Abs_Int_array = 0      'absolute values are the same

        End If
    End Function

End Module
