' Compares multi-element numbers and formats or exponentiates single values. Each number is held
' in a Long or Object array with elements 1 to lp, and the highest index is most significant. The
' Test_* functions return 1, -1 or 0 by checking length first and then elements from the top down.
' USINGX renders a Double to a digit mask. XAMODN builds a table of repeated MODDP squarings and
' then combines table entries until the exponent is used up.
Partial Module Module1

    ''' <summary>
    ''' Signed comparison where the sign is read only from the top element p(lp); a top element of
    ''' zero counts as positive. Index 0 is never read.
    ''' </summary>
    Public Function Test_Int_array(ByVal p1() As Long, ByVal lp1 As Integer, ByVal p2() As Long, ByVal lp2 As Integer)
        'version fara absolut
        Dim s1 = 1, s2 = 1
        If p1(lp1) < 0 Then s1 = -1
        If p2(lp2) < 0 Then s2 = -1
        If s1 = 1 And s2 = -1 Then
            Test_Int_array = 1
            Exit Function
        End If
        If s1 = -1 And s2 = 1 Then
            Test_Int_array = -1
            Exit Function
        End If
        ' The signs match here. More elements means a larger magnitude, and multiplying by s1
        ' reverses the result for negatives: two negatives with lp1=3 and lp2=2 give -1.
        If lp1 > lp2 Then
            Test_Int_array = 1 * s1
            Exit Function
        End If
        If lp1 < lp2 Then
            Test_Int_array = -1 * s1
            Exit Function
        End If
        ' The first element, from the top down, whose absolute value differs decides the result.
        ' Equal magnitudes in every element fall through to 0.
        For i = lp1 To 1 Step -1
            If Math.Abs(p1(i)) > Math.Abs(p2(i)) Then
                Test_Int_array = 1 * s1
                Exit Function
            End If
            If Math.Abs(p1(i)) < Math.Abs(p2(i)) Then
                Test_Int_array = -1 * s1
                Exit Function
            End If
        Next
        Test_Int_array = 0
        Exit Function

    End Function
    ''' <summary>
    ''' Magnitude-only comparison on late-bound Object values. Length decides before any element is
    ''' read, so a high element of zero would still count as longer.
    ''' </summary>
    Public Function Test_Abs_array(ByVal p1() As Object, ByVal lp1 As Object, ByVal p2() As Object, ByVal lp2 As Object)
        If lp1 <> lp2 Then
            If lp1 > lp2 Then
                Test_Abs_array = 1
                Exit Function
            Else
                Test_Abs_array = -1
                Exit Function
            End If
        Else
            For i = lp1 To 1 Step -1
                If Math.Abs(p1(i)) > Math.Abs(p2(i)) Then
                    Test_Abs_array = 1
                    Exit Function
                End If
                If Math.Abs(p1(i)) < Math.Abs(p2(i)) Then
                    Test_Abs_array = -1
                    Exit Function
                End If
            Next
            Test_Abs_array = 0
        End If
    End Function
    ''' <summary>
    ''' Same magnitude comparison as Test_Abs_Array, typed as Long arrays with Integer lengths.
    ''' </summary>
    Public Function Test_Abs_Int_array(ByVal p1() As Long, ByVal lp1 As Integer, ByVal p2() As Long, ByVal lp2 As Integer)
        If lp1 <> lp2 Then
            If lp1 > lp2 Then
                Test_Abs_Int_array = 1
                Exit Function
            Else
                Test_Abs_Int_array = -1
                Exit Function
            End If
        Else
            For i = lp1 To 1 Step -1
                If Math.Abs(p1(i)) > Math.Abs(p2(i)) Then
                    Test_Abs_Int_array = 1
                    Exit Function
                End If
                If Math.Abs(p1(i)) < Math.Abs(p2(i)) Then
                    Test_Abs_Int_array = -1
                    Exit Function
                End If
            Next
            Test_Abs_Int_array = 0
        End If
    End Function
    ''' <summary>
    ''' Compares an array magnitude with one Long. Any lp1 above 1 returns 1 without reading p1;
    ''' otherwise |p1(1)| is compared with |p2|.
    ''' </summary>
    Public Function Test_Abs_C_Int_array(ByVal p1() As Long, ByVal lp1 As Integer, ByVal p2 As Long)
        If lp1 > 1 Then
            Test_Abs_C_Int_array = 1
            Exit Function
        Else

            If Math.Abs(p1(1)) > Math.Abs(p2) Then
                Test_Abs_C_Int_array = 1
                Exit Function
            End If
            If Math.Abs(p1(1)) < Math.Abs(p2) Then
                Test_Abs_C_Int_array = -1
                Exit Function
            End If
            Test_Abs_C_Int_array = 0
        End If

    End Function
    ''' <summary>
    ''' Signed element comparison without Math.Abs, so the largest index with a different value
    ''' decides by its sign as well.
    ''' </summary>
    Public Function Test_Simple_array(ByVal p1() As Object, ByVal lp1 As Object, ByVal p2() As Object, ByVal lp2 As Object)
        If lp1 > lp2 Then
            Test_Simple_array = 1
            Exit Function
        End If
        If lp1 < lp2 Then
            Test_Simple_array = -1
            Exit Function
        End If
        For i = lp1 To 1 Step -1
            If p1(i) > p2(i) Then
                Test_Simple_array = 1
                Exit Function
            End If
            If p1(i) < p2(i) Then
                Test_Simple_array = -1
                Exit Function
            End If
        Next
        Test_Simple_array = 0
    End Function
    ''' <summary>
    ''' Long-typed copy of Test_Simple_array.
    ''' </summary>
    Public Function Test_Int_Simple_array(ByVal p1() As Long, ByVal lp1 As Integer, ByVal p2() As Long, ByVal lp2 As Integer)
        If lp1 > lp2 Then
            Test_Int_Simple_array = 1
            Exit Function
        End If
        If lp1 < lp2 Then
            Test_Int_Simple_array = -1
            Exit Function
        End If
        For i = lp1 To 1 Step -1
            If p1(i) > p2(i) Then
                Test_Int_Simple_array = 1
                Exit Function
            End If
            If p1(i) < p2(i) Then
                Test_Int_Simple_array = -1
                Exit Function
            End If
        Next
        Test_Int_Simple_array = 0
    End Function
    ''' <summary>
    ''' Writes inx into out with as many integer places as the mask has before its last '.' or ','.
    ''' The fraction gets as many places as follow that separator. Example: 3.25 with mask "##.##"
    ''' gives leftp=2 and rigp=2, Str(3) gives " 3" (length 2, so no padding), the fraction is 25,
    ''' and out is " 3.25".
    ''' </summary>
    Public Sub USINGX(ByVal inx As Double, ByVal mask1 As String, ByRef out As String)
        Dim sn As String, snx As String = ""
        Dim xx As Double
        Dim xn As Integer
        Dim xm As Integer = 0 'update lp is done otherwise
        Dim vir As String
        Dim j As Integer
        Dim y2 As Double
        Dim y As Double = inx
        Dim leftin As String
        Dim leftf As Integer
        vir = "                    "
        leftin = "000000000"


        Dim lex As Integer = Len(mask1)
        Dim leftp As Integer = lex
        Dim rigp As Integer = 0
        ' A later separator overwrites an earlier one. "#,###.##" ends with leftp=5 and rigp=2.
        For j = 1 To lex
            sn = Mid(mask1, j, 1)
            If sn = "." Or sn = "," Then
                rigp = lex - j
                leftp = j - 1
            End If
        Next
        If xm = 1 Then
        End If
        y2 = 10 ^ leftp
        ' A value wider than the mask takes more integer places from the fraction: 12345 with
        ' "##.##" gives leftp=5 and rigp=-1, so no fraction is written.
        If inx > y2 Then

            leftp = Int(Math.Log10(inx)) + 1
            rigp = lex - leftp - 1
            If xm = 1 Then
            End If
        End If

        ' Above 1e10 the integer part is written as a high part plus a fixed 10-digit low part,
        ' and y keeps only the low remainder.
        If y > 10000000000.0# Then
            xx = y / 10000000000.0#
            sn = Str(Int(xx))
            y = y - (Int(xx)) * 10000000000.0#
            snx = Format(Int(y), "0000000000")
            sn = sn + snx
            xn = Len(sn)
            If xm = 1 Then
            End If
        Else
            ' Fix drops the decimals toward zero, so -1.5 keeps -1 and the fraction below is .5.
            sn = Str(Fix(y))
            ' Fix(-0.4) is 0, and Str(0) would print " 0" and drop the sign.
            If y < 0 And y > -1 Then sn = "-0"

            xn = Len(sn)
            If xm = 1 Then
            End If
        End If
        ' Str puts a leading space before non-negative values, and that space counts in xn.
        ' Padding takes spaces from the 20-character vir.
        If xn < leftp Then
            If xm = 1 Then
            End If
            sn = Mid(vir, 1, leftp - xn) + sn
        End If
        If (rigp > 0) Then
            ' The absolute fraction is scaled to rigp digits. The integer part of the result
            ' becomes the decimals.
            y = Math.Abs(y - Fix(y))
            y2 = 10 ^ rigp
            y = y * y2
            ' The small lift keeps a product such as 0.29 * 100 = 28.999999999999996 at 29.
            snx = Int(y + 0.000000001)
            leftf = Len(snx)
            If leftf < rigp Then
                If xm = 1 Then
                End If
                ' Restores the leading zeros that Int dropped, using at most the 9 zeros in
                ' leftin. For example, 0.05 with rigp=2 gives "5", which becomes "05".
                snx = Mid(leftin, 1, rigp - leftf) + snx
            End If

            out = sn + "." + snx

        Else
            out = sn
        End If

    End Sub
    ''' <summary>
    ''' Reduces x by n, then pairs each successive MODDP(xs, xs, n) result in prin with the doubling
    ''' exponent in abse (1, 2, 4, ...). The exponent a is then covered by summing table exponents.
    ''' lc counts the MODDP calls.
    ''' </summary>
    Public Sub XAMODN(ByVal x, ByVal a, ByVal n, ByRef xsave, ByRef lc, ByRef ierr) ' ierr 0=ok 1=n not prime 3 3:a^2(x1+x2+...) mai mic dacat n 4 error modp
        'A.V.AHO, Algorithms for -data structures & computer algorithms , p. 163
        'DISCRETE MATHEMATICS AND ITS APPLICATIONS, Kenneth H. Rosen
        '- page 333 donne Discrete log.
        '- 393 orders and generators for systems of residue classes
        '- 400,Computing of primitive roots in arbitrary finite fields.
        Dim prin(52), abse(52) ' echt max 50 pentru adn
        Dim u, k, ier, dif, q, abi, ip

        ip = 0
        lc = 0
        Dim xs As Object
        xs = x
        u = a
        ierr = 0
        ier = 0
        abi = 0
        Do

            If ip = 0 Then
                q = xs
                k = Int(xs / n)
                xs = xs - k * n
                ' Checks that the quotient recomputed from the reduced value matches k; a mismatch
                ' sets ierr=1.
                If k <> Int((q - xs) / n) Then
                    ierr = 1
                End If
                abi = 1
            Else
                xs = MODDP(xs, xs, n, ier)
                If ier > 0 Then ierr = 4
                lc = lc + 1  ' parcurgerea aici ; asta e de fapt exponentul
                abi = abi * 2
            End If
            prin(ip) = xs   'abi*ln(montgomery factor) sau redus del paper
            abse(ip) = abi
            dif = u - abi
            ip = ip + 1
            ' ierr=3 is set when the table reaches 50 entries, but the loop keeps running; prin
            ' and abse hold up to index 52.
            If ip = 50 Then
                ierr = 3
            End If
        Loop Until dif < abi
        xsave = xs
        If dif > 0 Then
            ' First reduce the exponent u-2^iex by binary methods
            Do Until dif = 0
                ip = 0
                u = dif
                Do
                    xs = prin(ip) ' answer is now xs * x(exponent)
                    abi = abse(ip)
                    dif = u - abi
                    ip = ip + 1
                Loop Until dif < abi
                xsave = MODDP(xsave, xs, n, ier)
                If ier > 0 Then ierr = 4
                lc = lc + 1
                ' ardim limits the total count of MODDP calls and sets ierr=5 when it is exceeded,
                ' but the loop does not stop.
                If lc > ardim Then ierr = 5
            Loop
        End If
    End Sub
End Module
