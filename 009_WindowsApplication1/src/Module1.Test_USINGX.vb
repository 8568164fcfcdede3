' Compares multi-element numbers held in arrays, formats a Double against a character mask, and
' combines values by repeated calls to MODDP. The comparison functions return 1, -1 or 0. They
' read the lengths first, then the elements from the top index down to index 1, so index 0 never
' takes part. USINGX fills its ByRef out with a padded integer part and a truncated fraction.
' XAMODN records a table of values with weights 1, 2, 4 and so on, then walks that table to make
' up the rest of a, counting calls in lc and flags in ierr.
Partial Module Module1
    ''' <summary>
    ''' Each array's sign comes only from its top element p(lp), and a top element of zero counts as
    ''' positive. With equal signs, the longer array wins, and the sign flips the result: two
    ''' negatives with lp1 = 3 and lp2 = 2 give -1.
    ''' </summary>
    Function Test_array(ByVal p1() As Object, ByVal lp1 As Object, ByVal p2() As Object, ByVal lp2 As Object)
        Dim s1 = 1, s2 = 1
        If p1(lp1) < 0 Then s1 = -1
        If p2(lp2) < 0 Then s2 = -1
        If s1 = 1 And s2 = -1 Then
            Return (1)
        ElseIf s1 = -1 And s2 = 1 Then
            Return (-1)
        Else
            If (lp1 > lp2) Then Return (1 * s1)
            If (lp1 < lp2) Then Return (-1 * s1)
            For i = lp1 To 1 Step -1
                If (Math.Abs(p1(i)) > Math.Abs(p2(i))) Then Return (1 * s1)
                If (Math.Abs(p1(i)) < Math.Abs(p2(i))) Then Return (-1 * s1)
            Next
        End If
        Return (0)
    End Function

    ''' <summary>
    ''' This unsigned form compares the lengths, then the raw element values from the top down, with
    ''' no sign handling.
    ''' </summary>
    Function Test_array_Simple(ByVal p1() As Object, ByVal lp1 As Object, ByVal p2() As Object, ByVal lp2 As Object)

        If (lp1 > lp2) Then
            Return (1)
        ElseIf (lp1 < lp2) Then
            Return (-1)
        Else
            For i = lp1 To 1 Step -1
                If (p1(i) > p2(i)) Then Return (1)
                If (p1(i) < p2(i)) Then Return (-1)
            Next
        End If
        Return (0)
    End Function

    ''' <summary>
    ''' Follows the same rules as Test_array for Long arrays with Integer lengths.
    ''' </summary>
    Function Test_Int_array(ByVal p1() As Long, ByVal lp1 As Integer, ByVal p2() As Long, ByVal lp2 As Integer)
        Dim s1 = 1, s2 = 1
        If p1(lp1) < 0 Then s1 = -1
        If p2(lp2) < 0 Then s2 = -1
        If s1 = 1 And s2 = -1 Then
            Return (1)
        ElseIf s1 = -1 And s2 = 1 Then
            Return (-1)
        Else
            If (lp1 > lp2) Then Return (1 * s1)
            If (lp1 < lp2) Then Return (-1 * s1)
            For i = lp1 To 1 Step -1
                If (Math.Abs(p1(i)) > Math.Abs(p2(i))) Then Return (1 * s1)
                If (Math.Abs(p1(i)) < Math.Abs(p2(i))) Then Return (-1 * s1)
            Next
        End If
        Return (0)
    End Function

    ''' <summary>
    ''' Works like Test_array_Simple over Long arrays, and Test_Int_Simple_array below has an
    ''' identical body.
    ''' </summary>
    Function Test_Int_array_Simple(ByVal p1() As Long, ByVal lp1 As Integer, ByVal p2() As Long, ByVal lp2 As Integer)

        If (lp1 > lp2) Then
            Return (1)
        ElseIf (lp1 < lp2) Then
            Return (-1)
        Else
            For i = lp1 To 1 Step -1
                If (p1(i) > p2(i)) Then Return (1)
                If (p1(i) < p2(i)) Then Return (-1)
            Next
        End If
        Return (0)
    End Function

    Function Test_Int_Simple_array(ByVal p1() As Long, ByVal lp1 As Integer, ByVal p2() As Long, ByVal lp2 As Integer)

        If (lp1 > lp2) Then
            Return (1)
        ElseIf (lp1 < lp2) Then
            Return (-1)
        Else
            For i = lp1 To 1 Step -1
                If (p1(i) > p2(i)) Then Return (1)
                If (p1(i) < p2(i)) Then Return (-1)
            Next
        End If
        Return (0)
    End Function

    Sub USINGX(ByVal inx As Double, ByVal mask1 As String, ByRef out As String)
        ' modified usingx  restored to original
        ' use bach ws to output to allow for carefull checking
        ' seperates the number and tries not to use near 15 digitis of precision

        Dim smask As String, schar As String = "", nmask As Integer
        Dim ls, dmask, p, j, idn As Integer
        Dim tens As Double, z As String = "                    "
        Dim restchar As String = "000000000", restfpt As String
        Dim bug As Integer = 0
        Dim saves = inx

        ' The last '.' or ',' in the mask sets nmask, the places after it, and dmask, the width
        ' before it. With neither, the whole mask is integer width and nmask stays 0, so "###.##"
        ' gives dmask 3 and nmask 2.
        ls = Len(mask1)
        dmask = ls
        nmask = 0
        For j = 1 To ls
            smask = Mid(mask1, j, 1)
            If smask = "." Or smask = "," Then
                nmask = (ls - j)
                dmask = j - 1
            End If
        Next j
        If bug = 1 Then
        End If
        tens = (10 ^ dmask)
        ' A value wider than the mask takes its width from the fraction: 12345.6 with "###.##"
        ' gives dmask 5 and nmask 6-5-1 = 0, so no decimals are written.
        If inx > tens Then
            dmask = (Int(Math.Log10(inx)) + 1)
            nmask = (ls - dmask - 1)
            If bug = 1 Then
            End If
        End If

        ' Above 1e10 the integer part is built in two pieces: Str writes the high part and Format
        ' writes the low ten digits zero-padded. saves then keeps only the remainder below 1e10
        ' plus the fraction.
        If saves > 10000000000.0 Then
            ' changed 1e8 to 1e10 also 8 to 10 in fptx$=stri$(int(x1))
            Dim aa1 = saves / 1.0E+10
            schar = Str(Int(aa1))
            saves -= (Int(aa1) * 1.0E+10)
            Dim ss As String
            ss = Format(Int(saves), "0000000000")
            schar += ss
            idn = Len(schar)
            If bug = 1 Then
            End If
        Else
            ' Str keeps a leading space for positives, and that space counts in idn.
            ' Fix drops the decimals toward zero, so -1.5 keeps -1 and the fraction below is .5.
            schar = Str(Fix(saves))
            ' Fix turns any value between -1 and 0 into 0, which would drop the sign.
            If saves < 0 And saves > -1 Then schar = "-0"
            idn = Len(schar)
            If bug = 1 Then
            End If
        End If
        ' Spaces taken from z pad the integer part to dmask, so 5.25 with "###.##" turns Str's "
        ' 5" into "  5".
        If idn < dmask Then
            If bug = 1 Then
            End If
            Dim s2 As String = Mid(z, 1, (dmask - idn))
            schar = s2 & schar
        End If

        If nmask > 0 Then
            ' Abs keeps the fraction digits positive for negative inputs, because schar already
            ' carries the sign.
            saves = Math.Abs(saves - Fix(saves))
            tens = (10 ^ nmask)
            saves *= (tens)
            ' Decimals are truncated, not rounded, and left-padded with zeros. 0.05 at two places
            ' gives "05". The small lift keeps a product such as 0.29 * 100 = 28.999999999999996
            ' at 29.
            restfpt = Int(saves + 0.000000001)

            ' Zeros from restchar fill the fraction out to nmask digits, up to nine of them.
            p = Len(restfpt)
            If p < nmask Then
                If bug = 1 Then
                End If
                Dim s2 = Mid(restchar, 1, (nmask - p))
                restfpt = s2 & restfpt
            End If
            ' The separator written is always '.', even when the mask used ','.
            out = schar & "." & restfpt
        Else
            out = schar
        End If

    End Sub
    Sub XAMODN(ByVal x, ByVal a, ByVal n, ByRef xsave, ByRef lc, ByRef ierr)
        Dim aitken(), errs() As Object

        Dim im3, m As Object, tsave, delta, aa, ster2

        ReDim aitken(52)
        ReDim errs(52)
        m = 0
        lc = 0
        Dim xs = x
        tsave = a
        ierr = 0
        aa = 0
        ster2 = 0
        Dim vv
        Do
            If m = 0 Then
                ' matching needed if small numbers
                vv = xs


                delta = Int(xs / n)
                xs -= (delta * n)
                If (delta) <> Int((vv - xs) / n) Then
                    ierr = 1
                End If

                ' comparison on inputdata plots 


                ster2 = 1
            Else : xs = MODDP(xs, xs, n, aa)

                If (aa) > 0 Then
                End If

                ' Each later pass passes the previous table value to MODDP as both inputs, counts
                ' the call in lc and doubles the weight ster2.
                lc += 1
                ster2 = ster2 * 2

            End If


            aitken(m) = xs
            errs(m) = ster2
            ' The loop ends once a minus the current weight is below that weight. For a = 13 the
            ' weights 1, 2, 4 and 8 are stored, it stops at 8 with im3 = 5, and xsave is
            ' aitken(3).
            im3 = tsave - ster2
            m += 1

            ' ierr 3 only flags the fiftieth entry; the loop carries on, and the arrays reach
            ' index 52.
            If m = 50 Then
                ierr = 3
            End If


        Loop Until im3 < ster2
        ' error check return for large summation of terms
        xsave = xs

        ' Each inner scan stops at the largest stored weight not above the rest. For a = 13, rest
        ' 5 picks weight 4 and rest 1 picks weight 1, so xsave combines entries 3, 2 and 0. With a
        ' at 1 or less, xsave is just the reduced x.
        If im3 > 0 Then
            Do
                m = 0

                tsave = im3
                Do
                    xs = aitken(m)
                    ster2 = errs(m)
                    im3 = tsave - ster2
                    m += 1

                Loop Until im3 < ster2

                xsave = MODDP(xsave, xs, n, aa)

                If (aa) > 0 Then
                End If

                lc += 1
                ' lc counts the MODDP calls of both phases; passing ardim sets ierr 5, but the
                ' loop still runs until im3 reaches 0.
                If lc > (ardim) Then
                    ' no test of accuracy
                    ' just truncate the series
                    ierr = 5
                End If

            Loop Until im3 = 0

        End If
    End Sub

End Module
